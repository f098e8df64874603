Namespace Charting
Module SearchUtilities
    ''' <summary>
    ''' Expects e(1..d) in ascending order. A g below e(1) gives 1 and a g above e(d) gives d.
    ''' Otherwise the result is the lower end j of the final bracket, with e(j) &lt;= g. For
    ''' example, e = {1,3,5,7} and g = 4 gives 2.
    ''' </summary>
    Public Function FindIndexAscending(ByRef d As Integer, ByRef e() As Double, ByRef g As Double) As Integer
        Dim d1 As Integer, j As Integer, k As Integer, k1 As Integer, l As Integer, m As Integer, n As Integer
        If d >= 2 Then GoTo 10
        d1 = 1
        GoTo 60
10:     If g >= e(1) Then GoTo 20
        d1 = 1
        GoTo 60
20:     If g <= e(d) Then GoTo 30
        d1 = d
        GoTo 60
30:     j = 1
        n = d
        m = 0
        k = 0
40:     k1 = k + 1
        ' k counts passes, and the loop stops after 101 even if the bracket is still open. Halving
        ' closes it well before that for any Integer count.
        k = k1
        If n - j > 1 Then GoTo 45
        l = j
        m = 1
        GoTo 56
45:     If n <> j + 1 Then GoTo 50
        l = j
        m = 1
        GoTo 56
50:     l = CInt((j + n) / 2)
        If l <= d Then GoTo 51
        l = d
51:     If l >= 1 Then GoTo 54
        l = 1
54:     If g >= e(l) Then GoTo 55
        n = l
        GoTo 56
55:     j = l
56:     If Not (m = 1 Or k > 100) Then GoTo 40
        d1 = l
60:     FindIndexAscending = d1
    End Function

    ''' <summary>
    ''' Expects values(1..count) in ascending order, as PanelModule passes its sorted unique
    ''' values. A target at or below values(1) gives 1 and a target at or above values(count) gives
    ''' count.
    ''' </summary>
    Public Function FindIndexAscendingInclusive(ByRef count As Integer, ByRef values() As Double, ByRef target As Double) As Integer
        Dim result As Integer, low As Integer, passCount As Integer, nextPassCount As Integer, probe As Integer, done As Integer, high As Integer
        If count >= 2 Then GoTo 10
        result = 1
        GoTo 60
10:     If target > values(1) Then GoTo 20
        result = 1
        GoTo 60
20:     If target < values(count) Then GoTo 30
        result = count
        GoTo 60
30:     low = 1
        high = count
        done = 0
        passCount = 0
40:     nextPassCount = passCount + 1
        passCount = nextPassCount
        If high - low > 1 Then GoTo 45
        probe = low
        done = 1
        GoTo 56
45:     If high <> low + 1 Then GoTo 50
        probe = low
        done = 1
        GoTo 56
50:     probe = CInt((low + high) / 2)
        If probe <= count Then GoTo 51
        probe = count
51:     If probe >= 1 Then GoTo 54
        probe = 1
54:     If target >= values(probe) Then GoTo 55
        high = probe
        GoTo 56
55:     low = probe
56:     If Not (done = 1 Or passCount > 100) Then GoTo 40
        result = probe
60:     FindIndexAscendingInclusive = result
    End Function


    Public Function FindLastEqualIndex(ByRef d As Integer, ByRef e() As Double, ByRef g As Double) As Integer
        Dim d1 As Integer, j As Integer
        Dim k As Integer, n As Double
        ' Later entries are compared with e(k), the entry the lookup found, not with g. The walk
        ' moves forward only while that value repeats.
        k = FindIndexAscending(d, e, g)
        n = e(k)
        j = k
        For d1 = k + 1 To d
            If n = e(d1) Then
                j = d1
            Else
                Exit For
            End If
        Next d1
        FindLastEqualIndex = j
    End Function

    ''' <summary>
    ''' g holds running totals. g(d-1) is the baseline, so each test measures the sum over d..j. The
    ''' baseline is 0 when d &lt;= 1.
    ''' </summary>
    Public Function FindThresholdIndex(ByRef d As Integer, ByRef e As Integer, ByRef g() As Integer, ByRef i As Integer) As Integer
        Dim j As Integer, k As Integer, n As Integer
        k = 0
        If d - 1 > 0 Then
            n = g(d - 1)
        Else
            n = 0
        End If
        ' k keeps j+1 from the last miss. A hit at j > d returns j, a hit at d returns 0, and no
        ' hit returns e+1. An empty range (d > e) returns 0.
        For j = d To e
            If g(j) - n >= i Then
                GoTo 20
            Else
                k = j + 1
            End If
        Next j
20:     FindThresholdIndex = k
    End Function

    ''' <summary>
    ''' Linear scan over ascending e. It returns the index of the last leading entry below g, or 0
    ''' when e(1) &gt;= g.
    ''' </summary>
    Public Function FindLastIndexBelow(ByVal d As Integer, ByVal e() As Double, ByVal g As Double) As Integer
        Dim i As Integer, j As Integer
        i = 0
        For j = 1 To d
            If e(j) >= g Then
                Exit For
            End If
            i = j
        Next j
        FindLastIndexBelow = i
    End Function

    ''' <summary>
    ''' Returns 1, 2 or 3 when d is less than, equal to or greater than e, ordered by the file's
    ''' Option Compare setting.
    ''' </summary>
    Public Function CompareStringsOrdered(ByRef d As String, ByRef e As String) As Integer
        Dim g As Integer, j As Integer
        If d >= e Then GoTo 10
        j = 1
        GoTo 40
10:     If d <= e Then GoTo 30
        j = 3
        GoTo 40
30:     j = 2
40:     g = j
        CompareStringsOrdered = g
    End Function

    ''' <summary>
    ''' Same 1/2/3 codes, but d is compared only with the first Len(d) characters of e, so d = "AB"
    ''' and e = "ABC" give 2. An empty d gives 2 for an empty e and 3 otherwise.
    ''' </summary>
    Public Function CompareWithPrefix(ByRef d As String, ByRef e As String) As Integer
        Dim g As String, j As Integer, k As Integer, k1 As Integer
        k1 = Len(d)
        Select Case k1
            Case 0
                Select Case Len(e)
                    Case 0
                        j = 2
                    Case Else
                        j = 3
                End Select
            Case Else
                g = Left(e, k1)
                If d >= g Then GoTo 80
                j = 1
                GoTo 90
80:             If d <= g Then GoTo 81
                j = 3
                GoTo 90
81:             j = 2
        End Select
90:     k = j
        CompareWithPrefix = k
    End Function

    ''' <summary>
    ''' Number compares both sides as Double only when both are numeric. Otherwise, and for Text and
    ''' Date, the values are compared as strings. Any other kind returns False.
    ''' </summary>
    Public Function AreValuesEqualByKind(ByVal d As SpreadDefaults.ValueKind, ByRef e As Object, ByRef g As Object) As Boolean
        Dim i As String, j As String
        Select Case d
            Case SpreadDefaults.ValueKind.Number
                If IsNumeric(e) And IsNumeric(g) Then GoTo 20
                i = e
                j = g
                If i = j Then
                    AreValuesEqualByKind = True
                End If
                Exit Function
20:             If SpecialFunctions.ToDoubleSafe(e) = SpecialFunctions.ToDoubleSafe(g) Then
                    AreValuesEqualByKind = True
                End If
            Case SpreadDefaults.ValueKind.Text
                i = e
                j = g
                If i = j Then
                    AreValuesEqualByKind = True
                End If
            Case SpreadDefaults.ValueKind.Date
                i = e
                j = g
                If i = j Then
                    AreValuesEqualByKind = True
                End If
        End Select
    End Function


    Function ParseMonth(ByRef d As Object) As Integer
        Dim e As String, g As Double
        Select Case VarType(d)
            Case VariantType.String
                ' Only the first three characters count, upper-cased, so a longer spelling matches
                ' by its prefix. Unmatched text gives 0.
                e = UCase(Left(d, 3))
                Select Case e
                    Case StringTable5.GetResourceId(319807)
                        ParseMonth = 1
                    Case StringTable5.GetResourceId(319814)
                        ParseMonth = 2
                    Case StringTable5.GetResourceId(319821)
                        ParseMonth = 3
                    Case StringTable5.GetResourceId(319828)
                        ParseMonth = 4
                    Case StringTable5.GetResourceId(319835)
                        ParseMonth = 5
                    Case StringTable5.GetResourceId(319842)
                        ParseMonth = 6
                    Case StringTable5.GetResourceId(319849)
                        ParseMonth = 7
                    Case StringTable5.GetResourceId(319856)
                        ParseMonth = 8
                    Case StringTable5.GetResourceId(319863)
                        ParseMonth = 9
                    Case StringTable5.GetResourceId(319870)
                        ParseMonth = 10
                    Case StringTable5.GetResourceId(319877)
                        ParseMonth = 11
                    Case StringTable5.GetResourceId(319884)
                        ParseMonth = 12
                    Case Else
                        ParseMonth = 0
                End Select
            Case Else
                GoTo 40
        End Select
        Exit Function
40:     g = d
        ' Non-string input is converted to Double. Values from 1 to 12 are truncated, so 12.9
        ' gives 12, and anything else gives 0.
        If 1 <= g And g <= 12 Then
            ParseMonth = CInt(Int(g))
        Else
            ParseMonth = 0
        End If
    End Function

    Public Function ComputeMedian(ByRef d As Integer, ByRef e() As Double) As Double
        Dim g As Integer, i As Double, j As Integer
        ' d = 0 returns -1.7E+308 as a no-data result, and d = 1 skips the sort.
        Select Case d
            Case 1
                ComputeMedian = e(1)
            Case 0
                ComputeMedian = AppGlobals.MinDoubleLimit
            Case Else
                ' For odd d, d = 5 gives i = 2.5 and j = 2, so the median is e(3). For even d, d =
                ' 4 averages e(2) and e(3).
                i = d / 2
                j = CInt(Int(d / 2))
                If i = j Then
                    g = 0
                Else
                    g = 1
                End If
                ' The median is read from e after this call, so it relies on e(1..d) ending up
                ' ascending.
                SortRoutines.SortDoubles(d, e)
                Select Case g
                    Case 1
                        ComputeMedian = e(j + 1)
                    Case Else
                        ComputeMedian = (e(j) + e(j + 1)) / 2
                End Select
        End Select
    End Function

End Module
End Namespace
