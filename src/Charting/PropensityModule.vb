' Computes power for a two-group mean comparison under clustering. LoadPropensityParameters reads
' one Params column and floors N and ClusterSize at 1. ComputePropensityBounds then turns the
' standardized difference into a noncentrality value and evaluates InterpolateTabulated on both
' sides of the Student t critical value.
Imports System.Math
Namespace Charting
Module PropensityModule
    Sub ComputePropensityBounds(ByRef Diff As Double, ByRef Rho As Double, ByRef StdDev As Double, ByRef N As Double, ByRef ClusterSize As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef Power As Double, ByRef PassProp1 As SampleSizeTypes.PassProp1Type)
        Dim Effect As Double = Abs(Diff / StdDev)
        Dim Df As Double = 2 * (N - 1)
        Dim SeFactor As Double, NonCentral As Double, TCrit As Double

        TCrit = SpecialFunctions2.StudentTQuantile(1 - Alpha / PassProp1.AltHypo, Df)
        ' The variance factor carries the cluster inflation 1 + (m-1)Rho; with m = 10, Rho = 0.05
        ' and N = 20 it is 2*1.45/200 = 0.0145, so an effect of 0.5 gives NonCentral = 0.5/0.1204,
        ' about 4.15.
        SeFactor = Abs(2 * (1 + (ClusterSize - 1) * Rho) / (N * ClusterSize))
        If SeFactor > 0 Then
            NonCentral = Effect / Sqrt(SeFactor)
        Else
            NonCentral = 0
        End If
        ' Power adds the mass beyond TCrit to the mass below -TCrit, so both tails count.
        Power = 1 - SpecialFunctions2.InterpolateTabulated(TCrit, Df, NonCentral) + SpecialFunctions2.InterpolateTabulated(-TCrit, Df, NonCentral)
        Beta = 1 - Power
    End Sub
    Sub LoadPropensityParameters(ByRef ErrCount As Integer, ByRef IterCount As Integer, ByRef Row As Integer, ByRef Lower As Double, ByRef Upper As Double, ByRef Diff As Double, ByRef Rho As Double, ByRef StdDev As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef N As Double, ByRef ClusterSize As Double, ByRef Params(,) As Double, ByRef Beta As Double, ByRef PassProp1 As SampleSizeTypes.PassProp1Type)
        ErrCount = 0
        IterCount = 0
        Diff = Params(1, Row)
        Rho = Params(2, Row)
        StdDev = Params(3, Row)
        N = Params(4, Row)
        ClusterSize = Params(5, Row)
        If ClusterSize < 1 Then
            ClusterSize = 1
        End If
        If N < 1 Then
            N = 1
        End If
        Alpha = Params(6, Row)
        Power = Params(7, Row)
        Beta = 1 - Power
        Lower = AppGlobals.MinDoubleLimit
        Upper = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
