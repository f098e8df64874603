' Finds the complex roots of a real polynomial of the given degree. It loads 1-based coefficients
' into complex work arrays and hands them to DeflateRoots with polishing on, which returns the
' roots sorted by real part. Coefficient k multiplies x^(k-1), matching RefineRoot's Horner loop.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub FindRoots _
    (ByRef mode As Integer, _
     ByRef degree As Integer, _
     ByRef eps As Double, _
     ByRef coefficients() As Double, _
     ByRef rootsRe() As Double, _
     ByRef rootsIm() As Double, _
     ByRef errorFlag As Integer)

        Dim workRe(degree + 1) As Double
        Dim workIm(degree + 1) As Double
        Dim k As Integer
        Dim foundRe(degree) As Double
        Dim foundIm(degree) As Double


        If mode = 0 Then
            For k = 1 To degree + 1
                ' Mode 0 overrides the constant term with 1; other modes copy every coefficient as
                ' given.
                If k <= 1 Then
                    workRe(k) = 1.0#
                Else
                    workRe(k) = coefficients(k)
                End If
                workIm(k) = 0.0#
            Next
        Else
            For k = 1 To degree + 1
                workRe(k) = coefficients(k)
                workIm(k) = 0.0#
            Next
        End If

        errorFlag = 0
        DeflateRoots(workIm, workRe, degree, foundIm, foundRe, 1, eps, errorFlag)

        For k = 1 To degree
            ' Any error from DeflateRoots zeroes every output root instead of returning a partial
            ' set.
            If errorFlag = 0 Then
                rootsRe(k) = foundRe(k)
                rootsIm(k) = foundIm(k)
            Else
                rootsRe(k) = 0.0#
                rootsIm(k) = 0.0#
            End If
        Next
    End Sub
End Module
End Namespace
