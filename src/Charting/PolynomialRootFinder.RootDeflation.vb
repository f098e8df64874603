' Finds the roots of a complex-coefficient polynomial by repeatedly refining and deflating a local
' copy. It then optionally polishes each root against the original coefficients and sorts the
' roots by ascending real part. The local copy holds degree up to 100, and an errorFlag from
' RefineRoot ends the routine early, leaving later roots unset and the list unsorted.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub DeflateRoots _
    (ByRef imagCoef() As Double, _
     ByRef realCoef() As Double, _
     ByRef degree As Integer, _
     ByRef rootsIm() As Double, _
     ByRef rootsRe() As Double, _
     ByRef polish As Integer, _
     ByRef eps As Double, _
     ByRef errorFlag As Integer)

        Dim maxDegree As Integer = 101
        Dim workIm(maxDegree) As Double
        Dim workRe(maxDegree) As Double
        Dim rootIm As Double
        Dim rootRe As Double
        Dim nextIm As Double
        Dim nextRe As Double
        Dim saveIm As Double
        Dim saveRe As Double
        Dim prodRe As Double
        Dim prodIm As Double
        Dim k As Integer
        Dim m As Integer


        For m = 1 To degree + 1
            workRe(m) = realCoef(m)
            workIm(m) = imagCoef(m)
        Next

        For m = degree To 1 Step -1
            ' Each search starts from 0 + 0.01i with polishMode 1, so it stops only on a small
            ' residual, no change, non-shrinking steps or 100 iterations.
            rootIm = 0.01
            rootRe = 0.0#
            errorFlag = 0
            RefineRoot(workIm, workRe, m, rootIm, rootRe, eps, 1, errorFlag)
            If errorFlag = 1 Then
                Exit Sub
            End If

            ' An imaginary part below 2·eps²·|re| is treated as zero, so nearly real roots come
            ' out exactly real.
            If System.Math.Abs(rootIm) <= 2.0# * eps ^ 2.0# * System.Math.Abs(rootRe) Then
                rootIm = 0.0#
            End If

            rootsIm(m) = rootIm
            rootsRe(m) = rootRe
            nextIm = workIm(m + 1)
            nextRe = workRe(m + 1)
            ' Synthetic division by (x − root): each coefficient shifts down one place to hold the
            ' degree m−1 quotient, and the final next, which is the remainder, is dropped.
            For k = m To 1 Step -1
                saveIm = workIm(k)
                saveRe = workRe(k)
                workIm(k) = nextIm
                workRe(k) = nextRe
                MultiplyComplex(rootRe, rootIm, nextRe, nextIm, prodRe, prodIm)
                AddComplex(prodRe, prodIm, saveRe, saveIm, nextRe, nextIm)
            Next
        Next

        If polish = 1 Then
            For m = 1 To degree
                errorFlag = 0
                ' Each root is refined again against the undeflated coefficients.
                RefineRoot(imagCoef, realCoef, degree, rootsIm(m), rootsRe(m), eps, polish, errorFlag)
                If errorFlag > 0 Then
                    Exit Sub
                End If
            Next
        End If

        ' Insertion sort by real part; the <= test keeps roots with equal real parts, such as a
        ' conjugate pair, in their existing order.
        For m = 2 To degree
            rootIm = rootsIm(m)
            rootRe = rootsRe(m)
            k = m - 1
            Do While k >= 1
                If rootsRe(k) <= rootRe Then
                    Exit Do
                End If
                rootsIm(k + 1) = rootsIm(k)
                rootsRe(k + 1) = rootsRe(k)
                k = k - 1
            Loop
            rootsIm(k + 1) = rootIm
            rootsRe(k + 1) = rootRe
        Next
    End Sub
End Module
End Namespace
