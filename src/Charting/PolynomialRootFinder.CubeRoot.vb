' Returns the real cube root for inputs of either sign; for example, -8 gives -2.
Namespace Charting
Partial Module PolynomialRootFinder
    Function CubeRoot _
    (ByRef value As Double) _
    As Double

        Dim result As Double
        Dim third As Double


        third = 1.0# / 3.0#

        If value > 0.0# Then
            result = System.Math.Pow(value, third)
            GoTo L0025
        End If

        If value = 0.0# Then
            result = 0.0#
            GoTo L0025
        End If

        ' Math.Pow returns NaN for a negative base with a fractional exponent, so the magnitude is
        ' rooted and the sign is restored.
        result = -System.Math.Pow(System.Math.Abs(value), third)

L0025:
        CubeRoot = result
    End Function
End Module
End Namespace
