' Dense matrix and vector helpers that work on 1-based arrays, leaving index 0 allocated but
' unused. CholeskyDecompose builds an upper-triangular factor U with U-transpose times U equal to
' A. It adds up the log-determinant and a sign as it goes, and leaves rows with negligible pivots
' at zero. Factorize and ComputeInverse call it and reshape its factor. The Build*Terms routines
' form every product across two to four value lists, with index labels joined by a StringTable5
' separator. The multiply routines apply a lower triangle, or a full matrix with zero vector
' entries skipped.
Namespace Charting
Module MatrixMath
    ''' <summary>
    ''' Runs CholeskyDecompose and drops its sign, log-determinant and error code. It then passes
    ''' the upper factor to MatrixOps.TransposeMatrix to fill transposed.
    ''' </summary>
    Public Sub Factorize(ByRef n As Integer, ByRef a As Double(,), ByRef transposed As Double(,), ByRef factor As Double(,), ByRef tolerance As Double)

        Dim pivotSign, logDet As Double
        Dim errorCode As Integer

        CholeskyDecompose(n, a, factor, tolerance, pivotSign, logDet, errorCode)

        MatrixOps.TransposeMatrix(n, n, factor, transposed)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills the lower triangle of result with the transpose of the Cholesky factor: result(j, i) =
    ''' factor(i, j) for j &gt;= i. The strict upper triangle stays zero. For n = 2, result(2, 1) =
    ''' factor(1, 2). When errorCode is nonzero, result is returned all zeros. When n &lt;= 0,
    ''' result is left untouched.
    ''' </summary>
    Public Sub ComputeInverse(ByRef n As Integer, ByRef a As Double(,), ByRef result As Double(,), ByRef tolerance As Double, ByRef pivotSign As Double, ByRef logDet As Double, ByRef errorCode As Integer)

        Dim factor As Double(,)
        Dim i, j As Integer

        If (n <= 0) Then GoTo pnl_return

        CholeskyDecompose(n, a, factor, tolerance, pivotSign, logDet, errorCode)

        ReDim result(n, n)
        If (errorCode <> 0) Then GoTo pnl_return
        For i = 1 To n

            For j = i To n
                result(j, i) = factor(i, j)
            Next

        Next
pnl_return:

        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills factor row by row. Each row k of U is computed from the rows above it, so rows must be
    ''' done in order 1..n. The log-determinant adds Math.Log of each accepted pivot, that is, of
    ''' the squared diagonal of U. Only the n = 1 branch ever sets errorCode to a nonzero value.
    ''' </summary>
    Public Sub CholeskyDecompose(ByRef n As Integer, ByRef a As Double(,), ByRef factor As Double(,), ByRef tolerance As Double, ByRef pivotSign As Double, ByRef logDet As Double, ByRef errorCode As Integer)

        Dim d As Double
        Dim k, j, m As Integer

        ReDim factor(n, n)

        errorCode = 0
        logDet = 0#

        If (n <= 0) Then GoTo pnl_return

        ' For a 1 x 1 matrix, a(1, 1) = 9 gives logDet = ln 9 and factor(1, 1) = 3. A value of
        ' zero or below sets errorCode = 1 and leaves the factor zero.
        If (n = 1) Then

            'One-Dimension
            If (a(1, 1) > 0#) Then

                'Positive Definite Matrix
                pivotSign = Math.Sign(a(1, 1))
                logDet = Math.Log(a(1, 1))
                factor(1, 1) = Math.Sqrt(Math.Abs(a(1, 1)))
                GoTo pnl_return
            Else
                'Singular Solution or Not Positive Definite
                errorCode = 1
                logDet = 0#
                pivotSign = Math.Sign(a(1, 1))
                GoTo pnl_return
            End If
        End If

        'General Case
        Dim threshold As Double()

        'Determine negligibility threshold.
        ReDim threshold(n)

        ' The threshold is relative to the diagonal unless the diagonal falls below tolerance. For
        ' example, with tolerance 1e-8, a(k, k) = 4 gives a threshold of 4e-8, while a(k, k) =
        ' 1e-10 gives 1e-8.
        For k = 1 To n
            If (a(k, k) < tolerance) Then
                threshold(k) = tolerance
                GoTo next_threshold
            End If
            threshold(k) = tolerance * a(k, k)
next_threshold:
        Next
        ' When the first pivot is negligible, row 1 of the factor stays zero and only the sign is
        ' recorded. Later rows then subtract nothing from row 1.
        d = a(1, 1)
        If (d > threshold(1)) Then GoTo first_pivot
        'Negligible pivot, k = 1
        If (d >= 0#) Then
            pivotSign = (1#)
        Else
            pivotSign = (-1#)
        End If

        For j = 1 To n
            factor(1, j) = (0#)
        Next

        GoTo remaining_pivots

first_pivot:
        logDet = logDet + Math.Log(d)
        If (d >= 0#) Then
            pivotSign = (1.0#)
        Else
            pivotSign = (-1#)
        End If
        factor(1, 1) = Math.Sqrt(Math.Abs(d))
        For j = 2 To n
            factor(1, j) = a(1, j) / factor(1, 1)
        Next

remaining_pivots:
        ' A pivot is tested twice: first the raw diagonal, then the diagonal after subtracting the
        ' squares of the column entries above it. Only a pivot that passes both checks gets a
        ' diagonal and off-diagonal row entries. Otherwise the row stays zero, and the sign flips
        ' if the tested value is negative.
        For k = 2 To n
            d = a(k, k)
            If (d > threshold(k)) Then
                For m = 1 To k - 1
                    d = d - factor(m, k) * factor(m, k)
                Next

                If (d > threshold(k)) Then
                    logDet = logDet + Math.Log(d)
                    If (d < 0#) Then
                        pivotSign = (-pivotSign)
                    End If
                    factor(k, k) = Math.Sqrt(Math.Abs(d))
                    For j = k + 1 To n
                        d = a(k, j)
                        For m = 1 To k - 1
                            d = d - factor(m, k) * factor(m, j)
                        Next
                        factor(k, j) = d / factor(k, k)
                    Next
                Else
                    'Negligible pivot
                    If (d < 0#) Then
                        pivotSign = -pivotSign
                    End If
                End If
            Else
                If (d < 0#) Then
                    pivotSign = -pivotSign
                End If
            End If
        Next
pnl_return:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Forms every product v1*v2*v3*v4, with the last list changing fastest, into slots 1..count. A
    ''' list of length 1 adds no index to the label. For example, with lengths 2, 1, 3, 1, the term
    ''' (i1 = 1, i3 = 2) is labelled "1", then the separator, then "2". When every list has length
    ''' 1, the label is never assigned.
    ''' </summary>
    Public Sub BuildQuadrupleTerms(ByRef n1 As Integer, ByRef values1() As Double, ByRef n2 As Integer, ByRef values2() As Double, ByRef n3 As Integer, ByRef values3() As Double, ByRef n4 As Integer, ByRef values4() As Double, ByRef count As Integer, ByRef products() As Double, ByRef labels() As String)

        Dim v1, v2, v3 As Double
        Dim i1, i2, i3, i4, labelLength As Integer
        Dim idx As Integer

        count = n1 * n2 * n3 * n4
        ReDim products(count)
        ReDim labels(count)
        idx = 0

        For i1 = 1 To n1

            v1 = values1(i1)

            For i2 = 1 To n2
                v2 = values2(i2)

                For i3 = 1 To n3
                    v3 = values3(i3)

                    For i4 = 1 To n4
                        idx = idx + 1
                        products(idx) = (v1 * v2 * v3 * values4(i4))
                        If (n1 > 1) Then
                            labels(idx) = CStr(i1)
                        End If
                        If (n2 > 1) Then
                            ' The separator goes in only when some earlier index is already in the
                            ' label. This stops a label from starting with the separator when the
                            ' leading lists have length 1.
                            labelLength = Len(labels(idx))
                            If (labelLength > 0) Then
                                labels(idx) = labels(idx) & StringTable5.GetResourceId(55867) & CStr(i2)
                            Else
                                labels(idx) = CStr(i2)
                            End If
                        End If
                        If (n3 > 1) Then
                            labelLength = Len(labels(idx))
                            If (labelLength > 0) Then
                                labels(idx) = labels(idx) & StringTable5.GetResourceId(55867) & CStr(i3)
                            Else
                                labels(idx) = CStr(i3)
                            End If
                        End If
                        If (n4 > 1) Then
                            labelLength = Len(labels(idx))
                            If (labelLength > 0) Then
                                labels(idx) = labels(idx) & StringTable5.GetResourceId(55867) & CStr(i4)
                            Else
                                labels(idx) = CStr(i4)
                            End If
                        End If
                    Next
                Next
            Next
        Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Slot idx = (i1 - 1) * n2 + i2. For example, with n2 = 3, the pair (2, 1) goes to slot 4.
    ''' Both indices always appear in the label.
    ''' </summary>
    Public Sub BuildPairTerms(ByRef n1 As Integer, ByRef values1() As Double, ByRef n2 As Integer, ByRef values2() As Double, ByRef count As Integer, ByRef products() As Double, ByRef labels() As String)

        Dim v1 As Double
        Dim i1, i2, idx As Integer

        count = n1 * n2
        ReDim products(count)
        ReDim labels(count)
        idx = 0

        For i1 = 1 To n1

            v1 = values1(i1)

            For i2 = 1 To n2

                idx = idx + 1
                products(idx) = v1 * values2(i2)

                labels(idx) = CStr(i1) & StringTable5.GetResourceId(55867) & CStr(i2)
            Next

        Next
    End Sub

    ''' <summary>
    ''' Same layout as BuildPairTerms with a third list that changes fastest. All three indices
    ''' always appear in the label.
    ''' </summary>
    Public Sub BuildTripleTerms(ByRef n1 As Integer, ByRef values1() As Double, ByRef n2 As Integer, ByRef values2() As Double, ByRef n3 As Integer, ByRef values3() As Double, ByRef count As Integer, ByRef products() As Double, ByRef labels() As String)

        Dim v1, v2 As Double
        Dim i1, i2, i3 As Integer
        Dim idx As Integer

        count = n1 * n2 * n3
        ReDim products(count)
        ReDim labels(count)
        idx = 0

        For i1 = 1 To n1

            v1 = values1(i1)

            For i2 = 1 To n2

                v2 = values2(i2)

                For i3 = 1 To n3
                    idx = idx + 1
                    products(idx) = (v1 * v2 * values3(i3))

                    labels(idx) = CStr(i1) & StringTable5.GetResourceId(55867) & CStr(i2) & StringTable5.GetResourceId(55867) & CStr(i3)

                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reads only entries with j &lt;= i, so the matrix is treated as lower-triangular. For n = 2,
    ''' result(2) = m(2, 1)*v(1) + m(2, 2)*v(2). ReDim zeroes result, which gives each sum its
    ''' starting value. When n &lt; 1, result is left untouched.
    ''' </summary>
    Public Sub MultiplyVector(ByRef n As Integer, ByRef matrix As Double(,), ByRef vector As Double(), ByRef result As Double())

        Dim i, j As Integer

        If (n < 1) Then GoTo pnl_return
        ReDim result(n)
        For i = 1 To n
            For j = 1 To i
                result(i) = result(i) + matrix(i, j) * vector(j)
            Next
        Next

pnl_return:
        Exit Sub
    End Sub

    ''' <summary>
    ''' With mode 0, vector has rows entries and result(i) is the sum over k of matrix(k,
    ''' i)*vector(k), one value per column. With any other mode, vector has cols entries and result
    ''' has one value per row.
    ''' </summary>
    Public Sub MultiplySparseVector(ByRef mode As Integer, ByRef rows As Integer, ByRef cols As Integer, ByRef vector() As Double, ByRef matrix As Double(,), ByRef resultCount As Integer, ByRef result() As Double)

        Dim sum As Double
        Dim k, nonZero(), i, m As Integer
        Dim nonZeroCount As Integer

        If (mode <> 0) Then GoTo by_rows

        'SIZES
        resultCount = cols
        ReDim result(resultCount)

        ReDim nonZero(rows)

        nonZeroCount = 0

        ' Records the positions of the nonzero vector entries so the product loop skips the zero
        ' terms. For example, vector (0, 2, 0) gives nonZero(1) = 2 and a nonZeroCount of 1.
        For k = 1 To rows

            If (vector(k) = 0.0#) Then GoTo next_column_entry
            nonZeroCount = nonZeroCount + 1
            nonZero(nonZeroCount) = k
next_column_entry:
        Next

        'THE ACTUAL COMPUTATION LOOP
        For i = 1 To cols

            sum = 0.0#

            For m = 1 To nonZeroCount
                'LOOP OVER THE NON-ZERO ROW ENTRIES
                k = nonZero(m)
                sum = sum + matrix(k, i) * vector(k)
            Next
            result(i) = sum
        Next

        Exit Sub
by_rows:

        'sizes
        resultCount = rows
        ReDim result(resultCount)

        ReDim nonZero(cols)

        nonZeroCount = 0

        ' This is the same zero-skipping index list, built over the columns for the row-wise
        ' product.
        For k = 1 To cols
            If (vector(k) = 0.0#) Then GoTo next_row_entry
            nonZeroCount = nonZeroCount + 1
            nonZero(nonZeroCount) = k
next_row_entry:
        Next

        'the actual computation loop
        For i = 1 To rows

            sum = 0.0#

            For m = 1 To nonZeroCount

                'loop over the non-zero row entries
                k = nonZero(m)
                sum = sum + matrix(i, k) * vector(k)
            Next

            result(i) = sum
        Next

        Exit Sub
    End Sub

End Module
End Namespace
