' Adds two complex numbers held as separate real and imaginary Double parts and writes the sum
' through ByRef outputs.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub AddComplex _
    (ByRef re1 As Double, _
     ByRef im1 As Double, _
     ByRef re2 As Double, _
     ByRef im2 As Double, _
     ByRef sumRe As Double, _
     ByRef sumIm As Double)

        sumRe = re1 + re2
        sumIm = im1 + im2
    End Sub
End Module
End Namespace
