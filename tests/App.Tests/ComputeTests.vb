Imports Charting

' Reference values were worked out apart from the program: the binomial sums exactly with rational
' arithmetic (Python fractions), Owen's T by numerical quadrature of its defining integral (mpmath,
' 30 digits), and the signed-rank count by listing all 2^10 subsets of the ranks 1…10.
Public Class ComputeTests

    Public Sub New()
        ' The precision setting the start reads into MaxValue; the series stop at MaxValue / 100.
        AppGlobals.MaxValue = 0.000000000001
    End Sub

    ' One-proportion exact test, upper alternative (AltHypo 1), n = 30, p0 = 0.5, alpha = 0.05:
    ' P(X ≤ 18) = 0.89976 < 0.95 ≤ P(X ≤ 19) = 0.95063, so the critical count is 19 (the two-sided
    ' level 0.975 would give 20) and the actual alpha is P(X ≥ 20) = 26504551 / 536870912 = 0.0493686.
    <Fact>
    Public Sub ExactProportionTestGivesCriticalCountAndActualAlpha()
        Dim settings As New SampleSizeTypes.PassProp1Type
        settings.AltHypo = 1
        settings.PopN = 0
        Dim alpha As Double = 0.05, actualAlpha As Double, n As Double = 30, p0 As Double = 0.5
        Dim bound As Double, lowerBound As Double, upperBound As Double
        ProportionMath2.ComputeExactBounds(alpha, actualAlpha, n, p0, bound, lowerBound, upperBound, settings)
        Assert.Equal(19.0, bound)
        Assert.Equal(26504551.0 / 536870912.0, actualAlpha, 9)
    End Sub

    ' Sign-test tables of RankTests: with p = 0.3 and n = 10, P(X ≤ 3) = 0.6496107184 and
    ' P(X = 3) = 0.2668279320; the first look-up builds the tables.
    <Fact>
    Public Sub RankTestTablesHoldBinomialCumulativeAndPointProbabilities()
        AppGlobals.SampleIndex = 0
        AppGlobals.MeanValue = 0.3
        AppGlobals.DeviationValue = 0.5
        Assert.Equal(0.6496107184, RankTests.LookupExactProbability(3, 10, 1), 9)
        Assert.Equal(0.266827932, RankTests.LookupApproxProbability(3, 10, 1), 9)
    End Sub

    ' Signed-rank upper tail for 10 ranks: 119 of the 1024 subsets have a rank sum of at least 40
    ' (by symmetry, at most 15), so P(W ≥ 40) = 0.1162109375 (kept in single precision there).
    <Fact>
    Public Sub SignedRankUpperTailCountsRankSums()
        Assert.Equal(0.1162109375, SpecialFunctions2.WilcoxonSignedRankProbability(1, 10, 40.0), 6)
    End Sub

    ' Owen's T: T(0.5, 0.5) = 0.0644886028475 by the series, T(1, 2) = 0.0784681869931 through the
    ' reciprocal identity, and T is odd in a and even in h. T(150, 1) = Φ(150)(1 − Φ(150))/2 is 0 in
    ' double precision (the noncentral t with δ = 150 at t = √df uses it).
    <Fact>
    Public Sub OwenTMatchesItsIntegral()
        Assert.Equal(0.0644886028475038, SpecialFunctions2.OwenT(0.5, 0.5), 12)
        Assert.Equal(0.0784681869930841, SpecialFunctions2.OwenT(1.0, 2.0), 12)
        Assert.Equal(-0.0784681869930841, SpecialFunctions2.OwenT(-1.0, -2.0), 12)
        Assert.Equal(0.0, SpecialFunctions2.OwenT(150.0, 1.0), 15)
    End Sub

    ' Odds-ratio score at psi = 1: the restricted probabilities are both the pooled 19/60, so for
    ' 12 of 30 against 7 of 30 the statistic is the pooled z, (0.4 - 0.2333) / 0.12011 = 1.38764.
    <Fact>
    Public Sub OddsRatioScoreAtOneIsThePooledZ()
        Dim stats As LinearModelTypes.TermStatistics
        stats.Parameters.Kappa = 12
        stats.Parameters.Nu = 18
        stats.Parameters.Lambda = 7
        stats.Parameters.Xi = 23
        stats.Psi = 1
        stats.Count = 0
        ProportionIntervals.ComputeBetaNode(stats)
        Assert.Equal(1.38764028885197, stats.Tau, 9)
    End Sub

    ' With noncentrality 0 the noncentral t is the central t: P(T ≤ 2) with 10 df is
    ' 1 − I(10/14; 5, 1/2) / 2 = 0.963305982614630 (mpmath).
    <Fact>
    Public Sub NoncentralTWithZeroShiftIsTheCentralT()
        Assert.Equal(0.96330598261463, SpecialFunctions2.InterpolateTabulated(2.0, 10.0, 0.0), 9)
    End Sub

    ' Partial binormal area: the integral of phi(x) Phi(0.5 + 1.5 x) between the normal quantiles of
    ' 0.1 and 0.9 is 0.506558032313999 (Simpson's rule, 200000 steps).
    <Fact>
    Public Sub BoundaryRootIntegratesThePartialBinormalArea()
        Assert.Equal(0.506558032313999, SpecialFunctions3.EstimateBoundaryRoot(0.5, 1.5, 0.1, 0.9), 9)
    End Sub

    ' Rank-sum z with group 1 (10, 11, 12) above group 2 (1, 2): group 1 holds ranks 3 to 5, so its rank
    ' sum 12 is 3 above its mean 9, with sigma = sqrt(3 * 2 * 6 / 12) = sqrt(3). The upper z is
    ' (3 - 0.5) / sqrt(3) in group 1's direction, also when group 2 is the smaller one that is ranked.
    <Fact>
    Public Sub RankSumZFollowsGroupOneWhenGroupTwoIsSmaller()
        Dim m0() As Double = {0, 10, 11, 12}, m1() As Double = {0, 1, 2}
        Dim n1 As Integer = 3, n2 As Integer = 2, shift As Double = 0, upper As Integer = 2, z As Double
        PowerCalculator.MannWhitneyTest(n1, n2, shift, m0, m1, upper, z)
        Assert.Equal(2.5 / Math.Sqrt(3), z, 12)
        PowerCalculator.MannWhitneyTestAlt(n1, n2, shift, m0, m1, upper, z)
        Assert.Equal(2.5 / Math.Sqrt(3), z, 12)
    End Sub

    ' Log-rank sample size (Freedman): S1 = 0.5 and S2 = √0.5 give HR = 0.5; equal groups, two-sided alpha 0.05
    ' and power 0.8 need (1.95996 + 0.84162)² × (1.5 / 0.5)² = 70.64 events, divided by the mean event
    ' probability (0.5 + 0.29289) / 2 that is N = 178.2, rounded up to 179, whose power is 0.80179.
    <Fact>
    Public Sub LogRankSampleSizeReachesThePower()
        Dim logRank As New SampleSizeTypes.PASSLogRankType
        Dim n, events, hazardRatio, actualBeta, actualPower As Double
        SampleSizeCalculator.ComputeSampleSize(n, events, 0.5, Math.Sqrt(0.5), 0.5, 0.05, hazardRatio, 0.8, actualBeta, actualPower, logRank)
        Assert.Equal(179.0, n)
        Assert.Equal(0.80179, actualPower, 5)
    End Sub

    ' Exact conditional limits of the odds ratio for the table 1, 1, 1, 1 at alpha 0.01: P(X ≥ 1) =
    ' (4ψ + ψ²) / (1 + 4ψ + ψ²) = 0.005 gives ψ = 0.00125588709 and, by symmetry, the upper limit 1 / ψ =
    ' 796.24992. Both lie more than ten times beyond the Woolf starting limits.
    <Fact>
    Public Sub ExactOddsRatioLimitsAreFoundBeyondATenfoldStep()
        Dim lower, upper As Double
        ExactOddsMath.ComputeOddsRatioLimits(0.01, 1.0, 1.0, 1.0, 1.0, lower, upper)
        Assert.Equal(0.00125588709, lower, 9)
        Assert.Equal(796.2499, upper, 3)
    End Sub

    ' Williams-type sample size for a small effect: Delta 0.0002, Sigma 1, 3 groups, power 0.9 need
    ' N = 2 × ((1.71686 + 1.28155) / 0.0002)² = 449523366, where the degrees of freedom 3 (N - 1) pass the
    ' Integer range while the search brackets N.
    <Fact>
    Public Sub WilliamsSampleSizeSearchPassesTheIntegerRange()
        Dim t As PassStructures.WilliamsStructure
        t.Delta = 0.0002 : t.Sigma = 1 : t.G = 3 : t.Power = 0.9 : t.AlphaType = CriticalValueTables.AlphaRule.AlphaRuleNone
        CriticalValueTables.SearchSampleSize(t)
        Assert.InRange(t.N, 449523366.0, 449523400.0)
        Assert.True(t.Power >= 0.9)
    End Sub

    ' A supplied solution (InFlag 1) whose G matrix for a random effect with one level has variances 1 and 1 and
    ' covariance 2 (determinant 1 - 4 = -3) is rejected on each of its two tries; every try reads the same three
    ' supplied values, so the level keeps them, the pool is marked bad and its likelihood is -1E+20. The second try
    ' read on past the three values and the end of TmU2.
    <Fact>
    Public Sub RejectedSuppliedGIsReadAgainFromTheSameValuesOnEachTry()
        Dim model As MixedModelData.MxM_Type
        model.InFlag = 1 : model.NumGReTries = 2 : model.NumRandom = 1 : model.Azero = 0.000000000001
        ReDim model.GR(1)
        With model.GR(1)
            .NumGrpLevels = 1 : .NumGU = 3 : .NumGUDiag = 2 : .OffDiag = 1
            ReDim .Guids(3)
            For unit As Integer = 1 To 3
                .Guids(unit).NumTrms = If(unit = 3, 2, 1)
                ReDim .Guids(unit).Terms2(2)
                .Guids(unit).Terms2(1).GUid = If(unit = 3, 1, unit)
                .Guids(unit).Terms2(2).GUid = 2
            Next
        End With
        ReDim model.Pool(0)
        model.Pool(0).TmU2 = {0, 1, 1, 2}
        ReDim model.Pool(0).GR(1)
        ReDim model.Pool(0).GR(1).Groups(1)
        ReDim model.Pool(0).GR(1).Groups(1).ParmG(3)
        Dim panel As PASS_2010.PanelFrm = Nothing
        ModelMath.EvaluatePoolMember(0, model, panel)
        Assert.Equal({0.0, 0.0, 0.0, 2.0}, model.Pool(0).GR(1).Groups(1).ParmG)
        Assert.Equal(0, model.Pool(0).GOkay)
        Assert.Equal(-1.0E+20, model.Pool(0).Likelihood)
    End Sub

End Class
