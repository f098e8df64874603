' Turns logistic-regression inputs into a tail probability returned in Ratio.
' LoadLogisticParameters first fills the scalars from one column of Params. ComputeLogisticOutput
' takes its critical value from the 1 - AltHypo quantile. ComputeLogisticRate gets its critical
' value from ComputeHalfAdjustedValue, which halves the level when the PassLogReg.AltHypo flag is
' nonzero. Both subtract that value from |Obs*Expect|*Sqrt(|AdjFlag*Prev*(1-Prob)|) and pass the
' result to NormalCdf.
Imports System.Math
Namespace Charting
Module LogisticModule
    Sub ComputeLogisticOutput(ByRef Obs As Double, ByRef Expect As Double, ByRef Prev As Double, ByRef Prob As Double, ByRef AdjFlag As Double, ByRef Ratio As Double, ByRef AltHypo As Double, ByRef PassLogReg As SampleSizeTypes.PassLogRegType)
        Dim u As Double, ZCrit As Double, ClstTerm As Double
        ' A zero Obs skips all normal arithmetic and returns AltHypo unchanged as Ratio.
        If Obs = 0.0# Then
            Ratio = AltHypo
        Else
            u = 1 - AltHypo
            ZCrit = SpecialFunctions2.NormalQuantileIterative(u)
            ClstTerm = Abs(Obs * Expect) * Sqrt(Abs(AdjFlag * Prev * (1 - Prob))) - ZCrit
            ' Flag 0 keeps a single upper tail; any other value doubles it, so a tail of 0.03 is
            ' reported as 0.06.
            If PassLogReg.AltHypo = 0 Then
                Ratio = 1 - SpecialFunctions2.NormalCdf(ClstTerm)
            Else
                Ratio = 2 * (1 - SpecialFunctions2.NormalCdf(ClstTerm))
            End If
        End If
    End Sub
    Sub ComputeLogisticRate(ByRef Obs As Double, ByRef Expect As Double, ByRef Prev As Double, ByRef Prob As Double, ByRef AdjFlag As Double, ByRef AltHypo As Double, ByRef Ratio As Double, ByRef PassLogReg As SampleSizeTypes.PassLogRegType)
        Dim ClstTerm As Double
        If Obs = 0.0# Then
            Ratio = AltHypo
        Else
            ComputeHalfAdjustedValue(AltHypo, PassLogReg.AltHypo, ClstTerm)
            ClstTerm = Abs(Obs * Expect) * Sqrt(Abs(AdjFlag * Prev * (1 - Prob))) - ClstTerm
            Ratio = 1 - SpecialFunctions2.NormalCdf(ClstTerm)
        End If
    End Sub
    Sub ComputeHalfAdjustedValue(ByRef u As Double, ByRef AltHypo As Integer, ByRef LapHi As Double)
        ' u is the level: flag 0 takes the 1 - u quantile, otherwise 1 - u/2, so u = 0.05 asks for
        ' the 0.95 or the 0.975 point.
        If AltHypo = 0 Then
            LapHi = SpecialFunctions2.NormalQuantileIterative(1 - u)
        Else
            LapHi = SpecialFunctions2.NormalQuantileIterative(1 - u / 2)
        End If
    End Sub
    Sub LoadLogisticParameters(ByRef ErrCount As Integer, ByRef IterCount As Integer, ByRef Row As Integer, ByRef Lower As Double, ByRef Upper As Double, ByRef SampleSize As Double, ByRef OddsRatio As Double, ByRef Prevalence As Double, ByRef RSquared As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef AltValue As Double, ByRef Params(,) As Double, ByRef Beta As Double, ByRef PassLogReg As SampleSizeTypes.PassLogRegType)
        ErrCount = 0
        IterCount = 0
        SampleSize = Params(1, Row)
        OddsRatio = Params(2, Row)
        Alpha = Params(3, Row)
        Power = Params(4, Row)
        AltValue = Params(5, Row)
        Prevalence = Params(6, Row)
        RSquared = Params(7, Row)
        ' Beta is overwritten only for a positive Power; otherwise the passed-in Beta stays as it
        ' was.
        If Power > 0 Then
            Beta = 1 - Power
        End If
        Lower = AppGlobals.MinDoubleLimit
        Upper = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
