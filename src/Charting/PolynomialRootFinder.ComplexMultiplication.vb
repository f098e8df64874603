' Multiplies two complex numbers given as real and imaginary parts; for example, (1+2i)(3+4i) =
' -5+10i.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub MultiplyComplex _
    (ByRef re1 As Double, _
     ByRef im1 As Double, _
     ByRef re2 As Double, _
     ByRef im2 As Double, _
     ByRef prodRe As Double, _
     ByRef prodIm As Double)

        prodRe = re1 * re2 - im1 * im2
        prodIm = re1 * im2 + im1 * re2
    End Sub
End Module
End Namespace
