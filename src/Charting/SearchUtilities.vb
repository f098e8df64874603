Namespace Charting
Module SearchUtilities
    ''' <summary>
    ''' Expects values(1..count) in ascending order. A target below values(1) gives 1 and a target above values(count) gives count.
    ''' Otherwise the result is the lower end low of the final bracket, with values(low) &lt;= target. For
    ''' example, values = {1,3,5,7} and target = 4 gives 2.
    ''' </summary>
    Public Function FindIndexAscending(ByRef count As Integer, ByRef values() As Double, ByRef target As Double) As Integer
        Dim result As Integer, low As Integer, passCount As Integer, nextPassCount As Integer, probe As Integer, done As Integer, high As Integer
        If count >= 2 Then GoTo 10
        result = 1
        GoTo 60
10:     If target >= values(1) Then GoTo 20
        result = 1
        GoTo 60
20:     If target <= values(count) Then GoTo 30
        result = count
        GoTo 60
30:     low = 1
        high = count
        done = 0
        passCount = 0
40:     nextPassCount = passCount + 1
        ' passCount counts passes, and the loop stops after 101 even if the bracket is still open. Halving
        ' closes it well before that for any Integer count.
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
60:     FindIndexAscending = result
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


    Public Function FindLastEqualIndex(ByRef count As Integer, ByRef values() As Double, ByRef target As Double) As Integer
        Dim index As Integer, lastIndex As Integer
        Dim foundIndex As Integer, foundValue As Double
        ' Later entries are compared with values(foundIndex), the entry the lookup found, not with target. The walk
        ' moves forward only while that value repeats.
        foundIndex = FindIndexAscending(count, values, target)
        foundValue = values(foundIndex)
        lastIndex = foundIndex
        For index = foundIndex + 1 To count
            If foundValue = values(index) Then
                lastIndex = index
            Else
                Exit For
            End If
        Next index
        FindLastEqualIndex = lastIndex
    End Function

    ''' <summary>
    ''' cumulativeCounts holds running totals. cumulativeCounts(firstIndex-1) is the baseline, so each test measures the sum over firstIndex..j. The
    ''' baseline is 0 when firstIndex &lt;= 1.
    ''' </summary>
    Public Function FindThresholdIndex(ByRef firstIndex As Integer, ByRef lastIndex As Integer, ByRef cumulativeCounts() As Integer, ByRef threshold As Integer) As Integer
        Dim j As Integer, result As Integer, baseline As Integer
        result = 0
        If firstIndex - 1 > 0 Then
            baseline = cumulativeCounts(firstIndex - 1)
        Else
            baseline = 0
        End If
        ' result keeps j+1 from the last miss. A hit at j > firstIndex returns j, a hit at firstIndex returns 0, and no
        ' hit returns lastIndex+1. An empty range (firstIndex > lastIndex) returns 0.
        For j = firstIndex To lastIndex
            If cumulativeCounts(j) - baseline >= threshold Then
                GoTo 20
            Else
                result = j + 1
            End If
        Next j
20:     FindThresholdIndex = result
    End Function

    ''' <summary>
    ''' Linear scan over ascending values. It returns the index of the last leading entry below target, or 0
    ''' when values(1) &gt;= target.
    ''' </summary>
    Public Function FindLastIndexBelow(ByVal count As Integer, ByVal values() As Double, ByVal target As Double) As Integer
        Dim result As Integer, j As Integer
        result = 0
        For j = 1 To count
            If values(j) >= target Then
                Exit For
            End If
            result = j
        Next j
        FindLastIndexBelow = result
    End Function

    ''' <summary>
    ''' Returns 1, 2 or 3 when first is less than, equal to or greater than second, ordered by the file's
    ''' Option Compare setting.
    ''' </summary>
    Public Function CompareStringsOrdered(ByRef first As String, ByRef second As String) As Integer
        Dim result As Integer, code As Integer
        If first >= second Then GoTo 10
        code = 1
        GoTo 40
10:     If first <= second Then GoTo 30
        code = 3
        GoTo 40
30:     code = 2
40:     result = code
        CompareStringsOrdered = result
    End Function

    ''' <summary>
    ''' Same 1/2/3 codes, but prefix is compared only with the first Len(prefix) characters of text, so prefix = "AB"
    ''' and text = "ABC" give 2. An empty prefix gives 2 for an empty text and 3 otherwise.
    ''' </summary>
    Public Function CompareWithPrefix(ByRef prefix As String, ByRef text As String) As Integer
        Dim head As String, code As Integer, result As Integer, prefixLength As Integer
        prefixLength = Len(prefix)
        Select Case prefixLength
            Case 0
                Select Case Len(text)
                    Case 0
                        code = 2
                    Case Else
                        code = 3
                End Select
            Case Else
                head = Left(text, prefixLength)
                If prefix >= head Then GoTo 80
                code = 1
                GoTo 90
80:             If prefix <= head Then GoTo 81
                code = 3
                GoTo 90
81:             code = 2
        End Select
90:     result = code
        CompareWithPrefix = result
    End Function

    ''' <summary>
    ''' Number compares both sides as Double only when both are numeric. Otherwise, and for Text and
    ''' Date, the values are compared as strings. Any other kind returns False.
    ''' </summary>
    Public Function AreValuesEqualByKind(ByVal kind As SpreadDefaults.ValueKind, ByRef first As Object, ByRef second As Object) As Boolean
        Dim firstText As String, secondText As String
        Select Case kind
            Case SpreadDefaults.ValueKind.Number
                If IsNumeric(first) And IsNumeric(second) Then GoTo 20
                firstText = first
                secondText = second
                If firstText = secondText Then
                    AreValuesEqualByKind = True
                End If
                Exit Function
20:             If SpecialFunctions.ToDoubleSafe(first) = SpecialFunctions.ToDoubleSafe(second) Then
                    AreValuesEqualByKind = True
                End If
            Case SpreadDefaults.ValueKind.Text
                firstText = first
                secondText = second
                If firstText = secondText Then
                    AreValuesEqualByKind = True
                End If
            Case SpreadDefaults.ValueKind.Date
                firstText = first
                secondText = second
                If firstText = secondText Then
                    AreValuesEqualByKind = True
                End If
        End Select
    End Function


    Function ParseMonth(ByRef value As Object) As Integer
        Dim abbrev As String, number As Double
        Select Case VarType(value)
            Case VariantType.String
                ' Only the first three characters count, upper-cased, so a longer spelling matches
                ' by its prefix. Unmatched text gives 0.
                abbrev = UCase(Left(value, 3))
                Select Case abbrev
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
40:     number = value
        ' Non-string input is converted to Double. Values from 1 to 12 are truncated, so 12.9
        ' gives 12, and anything else gives 0.
        If 1 <= number And number <= 12 Then
            ParseMonth = CInt(Int(number))
        Else
            ParseMonth = 0
        End If
    End Function

    Public Function ComputeMedian(ByRef count As Integer, ByRef values() As Double) As Double
        Dim oddFlag As Integer, half As Double, middle As Integer
        ' count = 0 returns -1.7E+308 as a no-data result, and count = 1 skips the sort.
        Select Case count
            Case 1
                ComputeMedian = values(1)
            Case 0
                ComputeMedian = AppGlobals.MinDoubleLimit
            Case Else
                ' For odd count, count = 5 gives half = 2.5 and middle = 2, so the median is values(3). For even count, count =
                ' 4 averages values(2) and values(3).
                half = count / 2
                middle = CInt(Int(count / 2))
                If half = middle Then
                    oddFlag = 0
                Else
                    oddFlag = 1
                End If
                ' The median is read from values after this call, so it relies on values(1..count) ending up
                ' ascending.
                SortRoutines.SortDoubles(count, values)
                Select Case oddFlag
                    Case 1
                        ComputeMedian = values(middle + 1)
                    Case Else
                        ComputeMedian = (values(middle) + values(middle + 1)) / 2
                End Select
        End Select
    End Function

End Module
End Namespace
