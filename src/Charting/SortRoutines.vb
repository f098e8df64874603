Namespace Charting
Module SortRoutines

    Public Sub SortDoubles(ByVal d As Integer, ByRef e As Double())

        ' Only e(1) to e(d) are sorted; e(0) is never moved.
        If d > 0 Then
            Array.Sort(e, 1, d)
        End If

    End Sub

    Public Sub ArgSortDoubles(ByVal d As Integer, ByVal e As Double(), ByRef g As Integer())

        Dim i As Integer
        ReDim g(d)
        Dim j() As Double = New Double(0) {}

        ' A copy is sorted so the caller's e keeps its order.
        j = CType(e.Clone(), Double())

        ' g(1..d) lists the positions of e in ascending order of value: e(1..3) = 3, 1, 2 gives
        ' g(1..3) = 2, 3, 1. Ties may come out in any order, e(0) is ignored and g(0) stays 0.
        For i = 1 To d
            g(i) = i
        Next i

        Array.Sort(j, g, 1, d)
        Array.Clear(j, 0, j.Length)

    End Sub

    Public Sub ArgSortSingles(ByVal d As Integer, ByRef e As Single(), ByRef g As Integer())

        Dim i As Integer
        ReDim g(d)
        Dim j() As Single = New Single(0) {}

        j = CType(e.Clone(), Single())

        For i = 1 To d
            g(i) = i
        Next i

        Array.Sort(j, g, 1, d)
        Array.Clear(j, 0, j.Length)

    End Sub

    Public Sub ArgSortInts(ByRef d As Integer, ByVal e As Integer, ByRef g As Integer(), ByRef i As Integer())

        Dim j As Integer
        ReDim i(e)
        Dim k() As Integer = New Integer(0) {}

        k = CType(g.Clone(), Integer())

        For j = 1 To e
            i(j) = j
        Next j

        Array.Sort(k, i, 1, e)

        ' d = 1 reverses the index list into descending order.
        If d = 1 Then
            Dim l() As Integer
            ReDim l(e)

            For j = 1 To e
                l(j) = i(e - j + 1)
            Next j

            i = CType(l.Clone(), Integer())
            Array.Clear(l, 0, l.Length)

        End If

        Array.Clear(k, 0, k.Length)

    End Sub

    Public Sub SortStringCharacters(ByRef d As String)

        Dim e As Integer
        Dim g() As Integer
        Dim i() As Integer
        Dim j As Integer
        e = Len(d)
        ReDim g(e)
        ReDim i(e)

        For j = 1 To e
            ' Characters are sorted by their Unicode code and written back into d in place.
            i(j) = AscW(Mid(d, j, 1))
        Next j

        ArgSortInts(0, e, i, g)

        For j = 1 To e
            Mid(d, j, 1) = ChrW(i(g(j)))
        Next j

        Array.Clear(g, 0, g.Length)
        Array.Clear(i, 0, i.Length)

    End Sub

    Public Sub SortStringsOrdinal(ByRef d As Integer, ByRef e As String())

        Array.Sort(e, 1, d, New PASS_2010.OrdinalComparer())

    End Sub

    Public Sub ArgSortMixedStrings(ByRef d As Integer, ByRef e As Integer, ByRef g As String(), ByRef i As Integer())

        Dim j As Integer
        ReDim i(e)

        Dim k() As Integer
        Dim l() As Integer
        Dim m() As Integer
        Dim n As Integer

        ReDim k(e)
        ReDim l(e)
        ReDim m(e)

        Dim o() As String
        Dim p() As Double

        ReDim o(e)
        ReDim p(e)

        Dim q As Integer
        Dim r As Integer
        Dim s As Integer
        Dim t As Integer

        ' Each cell goes to one of three groups: blank or Nothing, numeric, or other text.
        For q = 1 To e

            If g(q) IsNot Nothing Then

                If IsNumeric(g(q)) Then
                    j += 1
                    p(j) = CDbl(g(q))
                    l(j) = q
                ElseIf g(q) = "" Then
                    n += 1
                    m(n) = q
                Else
                    r += 1
                    o(r) = g(q)
                    k(r) = q
                End If

            Else
                n += 1
                m(n) = q
            End If

        Next q

        ' Output order is blanks in input order, then numbers ascending, then text.
        s = 0

        For t = 1 To n
            s += 1
            i(s) = m(t)
        Next t

        If j > 0 Then

            Array.Sort(p, l, 1, j)

            For t = 1 To j
                s += 1
                i(s) = l(t)
            Next t

        End If

        If r > 0 Then

            ' d = 0 sorts text with PASS_2010.OrdinalComparer; any other value uses the default
            ' comparer, which is culture-aware for strings.
            If d = 0 Then
                Array.Sort(o, k, 1, r, New PASS_2010.OrdinalComparer())
            Else
                Array.Sort(o, k, 1, r)
            End If

            For t = 1 To r
                s += 1
                i(s) = k(t)
            Next t

        End If

        Array.Clear(k, 0, k.Length)
        Array.Clear(l, 0, l.Length)
        Array.Clear(m, 0, m.Length)
        Array.Clear(o, 0, o.Length)
        Array.Clear(p, 0, p.Length)

    End Sub

    Public Sub ReorderObjects(ByVal d As SpreadDefaults.ValueKind, ByRef e As Integer, ByRef g() As Object)

        Dim i As Integer
        Dim j() As Integer = New Integer(e) {}

        Dim k() As Object = New Object(0) {}

        k = CType(g.Clone(), Object())

        ' Text is always compared with PASS_2010.OrdinalComparer here.
        ArgSortVariants(0, e, k, j)

        For i = 1 To e
            g(i) = k(j(i))
        Next i

        Array.Clear(j, 0, j.Length)
        Array.Clear(k, 0, k.Length)

    End Sub

    Public Sub ArgSortObjectsWrapper(ByRef d As SpreadDefaults.ValueKind, ByRef e As Integer, ByRef g() As Object, ByRef i() As Integer)

        ArgSortVariants(0, e, g, i)

    End Sub

    Public Sub ArgSortVariants(ByRef d As Integer, ByRef e As Integer, ByRef g() As Object, ByRef i() As Integer)

        Dim j, n As Integer
        Dim k() As Integer
        Dim l() As Integer
        Dim m() As Integer
        ReDim i(e)
        ReDim k(e)
        ReDim l(e)
        ReDim m(e)

        Dim o() As String
        Dim p() As Double

        ReDim o(e)
        ReDim p(e)

        Dim q As Integer
        Dim r As Integer
        Dim s As Integer
        Dim t As Integer

        For q = 1 To e

            If g(q) IsNot Nothing Then

                ' Dates sort among the numbers by their OLE Automation value and numeric strings
                ' join the numbers; empty strings and any other type land with the blanks.
                Select Case VarType(g(q))
                    Case VariantType.Currency, VariantType.Double, VariantType.Integer, VariantType.Short, VariantType.Single
                        j += 1
                        p(j) = CDbl(g(q))
                        l(j) = q
                    Case VariantType.String
                        If IsNumeric(g(q)) Then
                            j += 1
                            p(j) = CDbl(g(q))
                            l(j) = q
                        Else

                            If g(q) <> "" Then
                                n += 1
                                o(n) = CStr(g(q))
                                k(n) = q
                            Else
                                s += 1
                                m(s) = q
                            End If

                        End If

                    Case VariantType.Date
                        j += 1
                        p(j) = CDate(g(q)).ToOADate()
                        l(j) = q
                    Case Else
                        s += 1
                        m(s) = q
                End Select

            Else
                s += 1
                m(s) = q
            End If

        Next q

        ' Blanks first in input order, then numbers ascending, then text.
        r = 0

        For t = 1 To s
            r += 1
            i(r) = m(t)
        Next t

        If j > 0 Then

            Array.Sort(p, l, 1, j)

            For t = 1 To j
                r += 1
                i(r) = l(t)
            Next t

        End If

        If n > 0 Then

            If d = 0 Then
                Array.Sort(o, k, 1, n, New PASS_2010.OrdinalComparer())
            Else
                Array.Sort(o, k, 1, n)
            End If

            For t = 1 To n
                r += 1
                i(r) = k(t)
            Next t

        End If

        Array.Clear(k, 0, k.Length)
        Array.Clear(l, 0, l.Length)
        Array.Clear(m, 0, m.Length)
        Array.Clear(o, 0, o.Length)
        Array.Clear(p, 0, p.Length)

    End Sub

    Public Sub SortDoublePairs(ByRef d As Integer, ByRef e As Double(), ByRef g As Double(), ByRef i As Integer())

        ' For d below 1 the caller's i is left as it was.
        If d < 1 Then
            Return
        End If

        ReDim i(d)

        Dim l() As Integer
        Dim m() As Integer
        Dim n As Integer
        Dim o() As Double
        Dim r As Integer
        Dim v As Double
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer

        ReDim o(d)
        ReDim l(1)

        If d = 1 Then
            i(1) = 1
            Return
        End If

        ArgSortDoubles(d, e, i)

        ' Walks the primary order, keeping the current run of equal e values at positions w to x
        ' and their g values in o(1..n), then reorders each finished run by g. Example: e = (2, 1,
        ' 2) and g = (5, 0, 3) give i = (2, 3, 1).
        For r = 1 To d

            If r = 1 Then
                v = e(i(r))
                w = 1
                x = 1
                o(1) = g(i(r))
            ElseIf e(i(r)) = v Then
                x = r
                o(x - w + 1) = g(i(r))
            Else
                n = x - w + 1

                If n > 1 Then
                    ArgSortDoubles(n, o, l)
                    ReDim m(n)

                    For y = 1 To n
                        m(y) = i(w + l(y) - 1)
                    Next y

                    For y = w To x
                        i(y) = m(y - w + 1)
                    Next y
                End If

                w = r
                x = r
                v = e(i(r))
                o(1) = g(i(r))
            End If

            ' The last run has no following value to end it, so it is sorted here.
            If r = d Then
                n = x - w + 1

                If n > 1 Then
                    ArgSortDoubles(n, o, l)
                    ReDim m(n)

                    For y = 1 To n
                        m(y) = i(w + l(y) - 1)
                    Next y

                    For y = w To x
                        i(y) = m(y - w + 1)
                    Next y
                End If
            End If
        Next r

    End Sub

    Public Sub ArgSortLateBound(ByVal d As Long, ByRef e As Object, ByRef g() As Long)

        Dim i As Object
        Dim j As Long

        ReDim g(d)
        i = e.Clone()

        For j = 0 To d
            g(j) = j
        Next j

        ' Zero-based: d is the last index, so d + 1 elements are sorted and g ends as the original
        ' positions in sorted order.
        Array.Sort(CType(i, Array), g, 0, CInt(d + 1))

    End Sub

    Public Sub SortLateBoundMultiArray(ByVal d As Long, ByVal e As Long, ByRef g As Object, ByRef i() As Long)

        Dim k() As Object
        Dim l() As PASS_2010.MultiArray
        Dim m As Object
        Dim n As Long
        Dim p As Long

        ReDim i(d)
        ReDim k(e)
        ReDim l(d)
        m = g.Clone()

        For n = 0 To d
            i(n) = n
        Next n

        For n = 0 To d

            For p = 0 To e
                k(p) = g(n, p)
            Next p

            ' Each row becomes one MultiArray, so whole rows are sorted together and i records the
            ' resulting row order.
            l(n) = New PASS_2010.MultiArray(k, e)
        Next n

        Array.Sort(l, i)

    End Sub

    Public Sub SortLateBoundMatrix(ByVal d As Long, ByVal e As Long, ByRef g As Object)

        Dim i() As Long
        Dim j() As Object
        Dim k() As PASS_2010.MultiArray
        Dim l As Object
        Dim m As Long
        Dim n As Long

        ReDim i(d)
        ReDim j(e)
        ReDim k(d)
        ' l keeps the original rows to read from, because g is overwritten row by row below.
        l = g.Clone()

        For m = 0 To d
            i(m) = m
        Next m

        For m = 0 To d

            For n = 0 To e
                j(n) = g(m, n)
            Next n

            k(m) = New PASS_2010.MultiArray(j, e)
        Next m

        Array.Sort(k, i)

        ' Row m of the result is the original row i(m).
        For m = 0 To d

            For n = 0 To e
                g(m, n) = l(i(m), n)
            Next n
        Next m

    End Sub

    Public Sub SortLateBoundArray(ByVal d As Long, ByRef e As Object)

        Array.Sort(CType(e, Array), 0, CInt(d + 1))

    End Sub

    Public Sub ArgSortDoubleRange(ByVal d As Integer, ByVal e As Integer, ByRef g As Double(), ByRef i As Integer())

        Dim j As Integer
        Dim k() As Double

        ReDim i(e)
        k = AppHelpers.DeepClone(g)

        ' Only i(d) to i(e) are filled and sorted; entries below d stay 0.
        For j = d To e
            i(j) = j
        Next j

        Array.Sort(k, i, d, e - d + 1)

    End Sub

    Public Sub QuickSortIndices(ByRef d As Integer, ByRef e As Double(), ByRef g As Integer())

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim o() As Integer
        Dim p() As Integer
        Dim q As Integer
        Dim r As Integer
        Dim s As Integer

        ' Stack of pending subranges, with lower bounds in o and upper bounds in p.
        ReDim o(1600)
        ReDim p(1600)
        ReDim g(d)

        For j = 1 To d
            g(j) = j
        Next j

        j = 1
        q = 1
        i = j
        l = d

20:     If i >= l Then GoTo 130

30:     m = i
        k = CInt((l + i) / 2)
        s = g(k)

        ' Median of three: afterwards e(g(i)) <= pivot <= e(g(l)), which stops the inward scans
        ' before they leave the range.
        If e(g(i)) > e(s) Then
            g(k) = g(i)
            g(i) = s
            s = g(k)
        End If

        n = l

        If e(g(l)) < e(s) Then
            g(k) = g(l)
            g(l) = s
            s = g(k)

            If e(g(i)) > e(s) Then
                g(k) = g(i)
                g(i) = s
                s = g(k)
            End If

        End If

60:     Do
            n -= 1
        Loop While e(g(n)) > e(s)

        r = g(n)

        Do
            m += 1
        Loop While e(g(m)) < e(s)

        If m < n Then
            g(n) = g(m)
            g(m) = r
            GoTo 60
        End If

        ' The larger part is pushed and the smaller one is sorted next, which keeps the stack
        ' depth logarithmic in d.
        If n - i > l - m Then

            o(q) = i
            p(q) = n
            i = m
            q += 1
            GoTo 150

        End If

        o(q) = m
        p(q) = l
        l = n
        q += 1
        GoTo 150

130:    q -= 1

        If q = 0 Then
            Return
        End If

        i = o(q)
        l = p(q)

150:    If l - i >= j Then GoTo 30

        If i = j Then GoTo 20

        i -= 1

        Do
            i += 1

            If i = l Then GoTo 130

            s = g(i + 1)

            If e(g(i)) > e(s) Then
                m = i

                Do
                    g(m + 1) = g(m)
                    m -= 1
                Loop While e(s) < e(g(m))

                g(m + 1) = s
            End If
        Loop

    End Sub

    Public Sub BuildTestPermutation(ByRef d As Integer, ByRef e As Integer, ByRef g As Integer())

        Dim i As Integer

        ReDim g(e)

        Select Case d
            Case 1
                Dim h() As Double
                ReDim h(e)

                ' Two independent random orders are built: g is the permutation itself, and j is a
                ' random order in which to search for swap partners.
                For i = 1 To e
                    h(i) = MersenneRandom.NextDouble()
                Next i

                ArgSortDoubles(e, h, g)

                Dim j() As Integer
                ReDim j(e)

                For i = 1 To e
                    h(i) = MersenneRandom.NextDouble()
                Next i

                ArgSortDoubles(e, h, j)

                For i = 1 To e

                    ' A value still at its own position is a fixed point. Swapping it with another
                    ' fixed point clears both, so the result has no fixed points whenever e is at
                    ' least 2.
                    If i = g(i) Then
                        Dim n As Integer = 0
                        Dim l As Integer

                        For l = 1 To e
                            Dim m As Integer = j(l)

                            If m <> i AndAlso m = g(m) Then
                                SpecialFunctions.SwapIntValues(g(i), g(m))
                                ' Setting i to 0 restarts the outer scan from position 1 after the
                                ' swap.
                                i = 0
                                n = 1

                                Exit For

                            End If

                        Next l

                        If n = 0 Then

                            ' With no second fixed point left, swapping with any other position
                            ' still clears both, because g(p) cannot equal i while g(i) already
                            ' holds i.
                            For l = 1 To e
                                Dim p As Integer = j(l)

                                If p <> i Then
                                    SpecialFunctions.SwapIntValues(g(i), g(p))
                                    Exit For
                                End If
                            Next l
                        End If
                    End If
                Next i
            Case 2
                Dim u As Integer

                ' u falls in 1 to e-1, so every element moves by the same offset; for e = 4 and u
                ' = 1 the result is 2, 3, 4, 1.
                u = CInt(Int(MersenneRandom.NextDouble() * (e - 1)) + 1)

                For i = 1 To e

                    Dim w As Integer = i + u

                    If w > e Then
                        w = w - e
                    End If

                    g(i) = w
                Next i
            Case Else
                ' Sorting uniform random keys gives a random permutation of 1 to e.
                Dim h() As Double
                ReDim h(e)

                For i = 1 To e
                    h(i) = MersenneRandom.NextDouble()
                Next i

                ArgSortDoubles(e, h, g)
        End Select

    End Sub

End Module
End Namespace
