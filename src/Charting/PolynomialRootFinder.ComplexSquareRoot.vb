' Computes a complex square root as sqrt(|z|) times the cosine and sine of half the angle from
' SpecialFunctions.Atan2(im, re). Non-negative reals take a direct Math.Sqrt shortcut.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub SqrtComplex _
    (ByRef re As Double, _
     ByRef im As Double, _
     ByRef rootRe As Double, _
     ByRef rootIm As Double)

        Dim modulus As Double
        Dim angle As Double


        If im = 0.0# And re >= 0.0# Then
            rootIm = 0.0#
            rootRe = System.Math.Sqrt(re)
            GoTo L0041
        End If

        ' Below 1e150 the squares cannot overflow; larger inputs use sqrt(|re| + |im|) as an
        ' approximate modulus instead.
        If (System.Math.Abs(re) < 1.0E+150) And (System.Math.Abs(im) < 1.0E+150) Then
            modulus = System.Math.Sqrt(System.Math.Sqrt(re * re + im * im))
        Else
            modulus = System.Math.Sqrt(System.Math.Abs(re) + System.Math.Abs(im))
        End If

        angle = SpecialFunctions.Atan2(im, re)

        rootRe = modulus * System.Math.Cos(angle / 2.0#)

        rootIm = modulus * System.Math.Sin(angle / 2.0#)

L0041:
    End Sub
End Module
End Namespace
