' Returns arcsin(value) in radians using asin x = atan(x / sqrt(1 − x²)); for example, 0.5 gives
' atan(0.577) ≈ π/6.
Namespace Charting
Partial Module PolynomialRootFinder
    Function ArcSine _
    (ByRef value As Double) _
    As Double

        Dim result As Double

        ' Inputs at or beyond ±1 clamp to ±AppGlobals.HalfPiValue, which also keeps the
        ' square-root argument positive.
        If value >= 1.0# Then
            result = AppGlobals.HalfPiValue
            GoTo L004f
        End If

        If value <= -1.0# Then
            result = -AppGlobals.HalfPiValue
            GoTo L004f
        End If

        If value = 0.0# Then
            result = 0.0#
            GoTo L004f
        End If

        If value > 0.0# Then
            result = System.Math.Atan(value / System.Math.Sqrt(1.0# - value * value))
            GoTo L004f
        End If

        ' Negative inputs use the odd symmetry asin(−x) = −asin(x).
        result = -System.Math.Atan(System.Math.Abs(value) / System.Math.Sqrt(1.0# - value * value))

L004f:
        ArcSine = result
    End Function
End Module
End Namespace
