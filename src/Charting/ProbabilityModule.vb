' Supplies critical values and power for a one-way layout with covariates. ComputeComplement takes
' a ChiSquareQuantile at 1 - Alpha, ComputeResidual calls SolveInverseRatio, and
' ComputeProbability evaluates RegularizedBetaCdf to get Pwr and its complement Beta. All three
' pick the numerator degrees of freedom the same way: groups minus one when CFlag is 0, and 1
' otherwise. LoadPass1WayParameters reads one column of Params and clamps the inputs that these
' routines subtract from or divide by.
Namespace Charting
Module ProbabilityModule
    Sub ComputeComplement(ByRef Alpha As Double, ByRef Groups As Double, ByRef CritValue As Double, ByRef CFlag As Integer)
        Dim Prob As Double = 1 - Alpha
        Dim Df As Double

        If CFlag = 0 Then
            Df = Groups - 1
        Else
            Df = 1
        End If
        CritValue = SpecialFunctions2.ChiSquareQuantile(Prob, Df)
    End Sub
    Sub ComputeResidual(ByRef Alpha As Double, ByRef Groups As Double, ByRef Total As Double, ByRef Covariates As Double, ByRef CritValue As Double, ByRef CFlag As Integer)
        Dim Prob As Double = 1 - Alpha
        Dim Df1 As Double

        If CFlag = 0 Then
            Df1 = Groups - 1
        Else
            Df1 = 1
        End If
        ' Denominator degrees of freedom are what is left after groups and covariates, e.g. Total
        ' 40, Groups 4, Covariates 2 gives 34.
        Dim Df2 As Double = Total - Groups - Covariates
        CritValue = SpecialFunctions2.SolveInverseRatio(Prob, Df1, Df2)
    End Sub
    Sub ComputeProbability(ByRef FocalArea As Double, ByRef StudyArea As Double, ByRef FocCnt As Double, ByRef AcceptBeta As Double, ByRef AltHypo As Double, ByRef Pwr As Double, ByRef Beta As Double, ByRef Pass1Way As SampleSizeTypes.Pass1WayType)
        Dim R As Double
        Dim BetaFound As Double

        If Pass1Way.CFlag = 0 Then
            R = FocalArea - 1
        Else
            R = 1
        End If


        ' For StudyArea 30, FocalArea 3 and FocCnt 1 this is 26; a value of 0 or less reports
        ' power as 1 without calling the beta routine.
        BetaFound = StudyArea - FocalArea - FocCnt
        If BetaFound <= 0 Then
            Pwr = 1
        Else
            Pwr = SpecialFunctions2.RegularizedBetaCdf(AcceptBeta, R, BetaFound, AltHypo)
        End If

        Beta = 1 - Pwr
    End Sub
    Sub LoadPass1WayParameters(ByRef ErrCount As Integer, ByRef IterCount As Integer, ByRef Row As Integer, ByRef Lower As Double, ByRef Upper As Double, ByRef Alpha As Double, ByRef EffectSize As Double, ByRef StdDev As Double, ByRef Groups As Double, ByRef Covariates As Double, ByRef RSquared As Double, ByRef Params(,) As Double, ByRef Beta As Double, ByRef Target As Double, ByRef Power As Double, ByRef Pass1Way As SampleSizeTypes.Pass1WayType)
        ErrCount = 0
        IterCount = 0
        Alpha = Params(1, Row)
        EffectSize = Params(2, Row)
        StdDev = Params(3, Row)
        Groups = Params(4, Row)
        Target = Params(5, Row)
        Power = Params(6, Row)
        Beta = 1 - Power
        Covariates = Params(7, Row)
        RSquared = Params(8, Row)
        ' Groups and Covariates are floored at 1, EffectSize replaces 0 or negatives with 0.1, and
        ' RSquared is pinned into [0, 0.999999999] so 1 - RSquared never reaches zero.
        If Groups < 1 Then
            Groups = 1
        End If
        If Covariates < 1 Then
            Covariates = 1
        End If
        If EffectSize <= 0 Then
            EffectSize = 0.1
        End If
        If RSquared <= 0 Then
            RSquared = 0
        End If
        If RSquared >= 0.999999999 Then
            RSquared = 0.999999999
        End If
        Lower = AppGlobals.MinDoubleLimit
        Upper = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
