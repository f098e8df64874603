' Divides one complex number by another by multiplying by the denominator's conjugate over its
' squared modulus; for example, (1+2i)/(3+4i) = 0.44+0.08i. A zero denominator gives 0+0i instead
' of raising an error.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub DivideComplex _
    (ByRef numRe As Double, _
     ByRef numIm As Double, _
     ByRef denRe As Double, _
     ByRef denIm As Double, _
     ByRef quotRe As Double, _
     ByRef quotIm As Double)

        Dim denominator As Double


        ' When both real parts are zero, the quotient is the purely real ratio numIm/denIm.
        If numRe = 0.0# And denRe = 0.0# Then
            quotRe = numIm / denIm
            quotIm = 0.0#
            GoTo L004e
        End If

        If denRe * denRe + denIm * denIm > 0.0# Then
            denominator = denRe * denRe + denIm * denIm
            quotRe = (denRe * numRe + denIm * numIm) / denominator
            quotIm = (denRe * numIm - denIm * numRe) / denominator
            GoTo L004e
        End If

        quotRe = 0.0#
        quotIm = 0.0#

L004e:
    End Sub
End Module
End Namespace
