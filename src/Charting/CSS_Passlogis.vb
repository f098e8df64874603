' Reads one column of an input grid into working variables and computes power or sample size for a
' regression slope test, two log-rank survival comparisons and a logistic regression test, all
' through ByRef arguments. Each initializer takes rows 1 upward of InputValues at the given
' Column, zeroes IterationCount and ErrorCode, and seeds Result1 and Result2 with
' AppGlobals.MinDoubleLimit. ComputeLogRankPValue calls ComputeCovariance once per hazard, and
' each of those calls goes to SolveLogRateRoot, which keeps its last answer in Static variables.
' ComputeSampleSize sizes a study and then calls ComputePowerLogRank to get the power at the
' rounded N. ComputeRegressionPower calls ComputeLogisticParameters first, so an odds ratio or P2
' it derives is already set before the z statistic is built.
#Region "Imports"
Imports System.Math
#End Region

Namespace Charting

  Module PopulationStateSetup
    ''' <summary>
    ''' Loads rows 1 to 6 of InputValues(·, Column) into two group probabilities and their
    ''' complements, Alpha, Proportion, a sample size and a count, and resets the loop state.
    ''' </summary>
    Public Sub SetupTwoGroupState(ByRef IterationCount As Integer, ByRef ErrorCode As Integer, ByRef Column As Integer, _
                                  ByRef Result1 As Double, ByRef Result2 As Double, _
                                  ByRef Prob1 As Double, ByRef Prob2 As Double, _
                                  ByRef Complement1 As Double, ByRef Complement2 As Double, _
                                  ByRef Alpha As Double, ByRef Proportion As Double, _
                                  ByRef SampleSize As Double, ByRef Count As Double, _
                                  ByRef InputValues(,) As Double, ByRef ComplementProportion As Double, _
                                  ByRef Settings As PassStructures.ReportSettings)
      IterationCount = 0
      ErrorCode = 0
      Prob1 = InputValues(1, Column)
      Prob2 = InputValues(2, Column)
      Complement1 = 1.0 - Prob1
      Complement2 = 1.0 - Prob2
      Alpha = InputValues(3, Column)
      Proportion = InputValues(4, Column)
      ' Int drops the fraction, so a cell holding 10.7 gives a SampleSize of 10.
      SampleSize = Int(InputValues(5, Column))
      ' When CountInput is not 0, row 6 is a fraction of SampleSize. Abs(Int(-x)) rounds it up:
      ' SampleSize 100 with 0.253 gives Int(-25.3) = -26, so Count is 26.
      If Settings.CountInput = 0 Then
        Count = InputValues(6, Column)
      Else
        Count = Abs(Int(-SampleSize * InputValues(6, Column)))
      End If
      ComplementProportion = 1.0 - Proportion
      ' Both results begin at AppGlobals.MinDoubleLimit, the same value that the calculators below
      ' store when their inputs are out of range.
      Result1 = AppGlobals.MinDoubleLimit
      Result2 = AppGlobals.MinDoubleLimit
    End Sub
  End Module

  Module SingleGroupStateSetup
    ''' <summary>
    ''' Same pattern as SetupTwoGroupState, but rows 1 to 3 are copied unchanged and there is no
    ''' count row. Only Proportion's complement is derived.
    ''' </summary>
    Public Sub SetupSingleGroupState(ByRef IterationCount As Integer, ByRef ErrorCode As Integer, ByRef Column As Integer, _
                                     ByRef Result1 As Double, ByRef Result2 As Double, _
                                     ByRef Value1 As Double, ByRef Value2 As Double, _
                                     ByRef Value3 As Double, ByRef Proportion As Double, _
                                     ByRef SampleSize As Double, ByRef InputValues(,) As Double, _
                                     ByRef ComplementProportion As Double, _
                                     ByRef Settings As PassStructures.ReportSettings)
      IterationCount = 0
      ErrorCode = 0
      Value1 = InputValues(1, Column)
      Value2 = InputValues(2, Column)
      Value3 = InputValues(3, Column)
      Proportion = InputValues(4, Column)
      SampleSize = Int(InputValues(5, Column))
      ComplementProportion = 1.0 - Proportion
      Result1 = AppGlobals.MinDoubleLimit
      Result2 = AppGlobals.MinDoubleLimit
    End Sub
  End Module

  Module LogRankPowerCalculator
    ''' <summary>
    ''' Finds the power of a test on a regression slope. Alpha and N fix a critical value with 1 and
    ''' N-2 degrees of freedom, YValue is turned into a residual SD, and the standardized slope
    ''' difference becomes a noncentrality value. Power and Beta are returned ByRef.
    ''' </summary>
    Public Sub ComputePowerEstimate(ByRef Slope As Double, ByRef XStdDev As Double, ByRef YValue As Double, _
                                    ByRef ResidualSD As Double, ByRef N As Double, ByRef Alpha As Double, _
                                    ByRef Power As Double, ByRef Beta As Double, _
                                    ByRef InputValues(,) As Double, ByRef Settings As PassStructures.ReportSettings)
      Dim QuantileLevel As Double
      Dim NumeratorDF As Double = 1.0
      Dim DenominatorDF As Double = N - 2.0

      ' TestSides 0 uses the 1-Alpha quantile. Otherwise the level is 1-2·Alpha, so Alpha 0.05
      ' gives 0.9. Any Alpha above 0.5 falls back to 0.001 so the level never goes negative.
      If Settings.TestSides = 0 Then
        QuantileLevel = 1.0 - Alpha
      ElseIf Alpha <= 0.5 Then
        QuantileLevel = 1.0 - Alpha * 2.0
      Else
        QuantileLevel = 0.001
      End If

      Dim CriticalValue As Double = SpecialFunctions2.SolveInverseRatio(QuantileLevel, NumeratorDF, DenominatorDF)

      ' EffectSizeType chooses how YValue is read. Case 0 reads it as the SD of Y, case 1 as a
      ' correlation, and any other value as the residual SD itself.
      Select Case Settings.EffectSizeType
        Case 0
          ' Subtracts the variance the slope explains. With YValue 2, Slope 1 and XStdDev 1.5,
          ' this is 4 - 2.25 = 1.75, so ResidualSD is about 1.323. If the result is negative, the
          ' sub reports zero power and leaves at once.
          ResidualSD = YValue * YValue - Slope * Slope * XStdDev * XStdDev
          If ResidualSD >= 0.0 Then
            ResidualSD = Sqrt(ResidualSD)
          Else
            ResidualSD = 0.0
            Power = 0.0
            Beta = 1.0
            Exit Sub
          End If
        Case 1
          If YValue > 0.0 Then
            ' Rebuilds the residual SD from the correlation r. With Slope 1, XStdDev 1 and r 0.5,
            ' this is sqrt(4 - 1), about 1.732. A YValue of 0 or below sets it to 0, and the check
            ' below then gives zero power.
            ResidualSD = Slope * XStdDev * Sqrt(1.0 / YValue / YValue - 1.0)
          Else
            ResidualSD = 0.0
          End If
        Case Else
          ResidualSD = YValue
      End Select

      If ResidualSD > 0.0 Then
        ' The slope difference is measured from Settings.NullSlope, not from 0. It is then squared
        ' and scaled by N: with Slope 1, NullSlope 0, XStdDev 1, ResidualSD 1.732 and N 20, the
        ' value is (1/1.732)^2 × 20, about 6.67.
        Dim NonCentrality As Double = (Slope - Settings.NullSlope) * XStdDev / ResidualSD
        NonCentrality = NonCentrality * NonCentrality * N
        Power = SpecialFunctions2.RegularizedBetaCdf(CriticalValue, NumeratorDF, DenominatorDF, NonCentrality)
        Beta = 1.0 - Power
      Else
        Power = 0.0
        Beta = 1.0
      End If
    End Sub

    ''' <summary>
    ''' Copies rows 1 to 6 of the column into five values and a proportion for a survival design,
    ''' and resets the loop state.
    ''' </summary>
    Public Sub InitializeSurvivalState(ByRef IterationCount As Integer, ByRef ErrorCode As Integer, ByRef Column As Integer, _
                                       ByRef Result1 As Double, ByRef Result2 As Double, _
                                       ByRef Value1 As Double, ByRef Value2 As Double, _
                                       ByRef Value3 As Double, ByRef Value4 As Double, _
                                       ByRef Value5 As Double, ByRef Proportion As Double, _
                                       ByRef InputValues(,) As Double, ByRef ComplementProportion As Double, _
                                       ByRef Settings As PassStructures.ReportSettings)
      IterationCount = 0
      ErrorCode = 0
      Value1 = InputValues(1, Column)
      Value2 = InputValues(2, Column)
      Value3 = InputValues(3, Column)
      Value4 = InputValues(4, Column)
      ' Value4 has a floor of 1, so a cell of 0 or 0.5 is read as 1.
      If Value4 < 1.0 Then
        Value4 = 1.0
      End If
      Value5 = InputValues(5, Column)
      Proportion = InputValues(6, Column)
      ComplementProportion = 1.0 - Proportion
      Result1 = AppGlobals.MinDoubleLimit
      Result2 = AppGlobals.MinDoubleLimit
    End Sub
  End Module

  Module LogRankStatistics
    ''' <summary>
    ''' Turns a percentage into an exponential rate by bisection. Percent 50 gives 0. Above 50, it
    ''' solves for a point m and returns -Log(m)/TimePeriod. Below 50, it searches the rate
    ''' directly. Repeating the same arguments returns the cached rate.
    ''' </summary>
    Public Function SolveLogRateRoot(ByRef TimePeriod As Double, ByRef Percent As Double) As Double
      ' These Static values live across calls and are shared by every caller. ComputeCovariance
      ' calls this twice per hazard, each time with the same AccrualTime and Gamma, so later calls
      ' hit the cache.
      Static LastPercent As Double
      Static LastTime As Double
      Static LastRate As Double

      If TimePeriod = LastTime And Percent = LastPercent Then
        Return LastRate
      End If

      LastTime = TimePeriod
      LastPercent = Percent

      Dim UpperBound, LowerBound, Midpoint, High, Low, HalfWidth, FunctionValue As Double
      Dim Iterations As Integer
      Dim LogTwoValue, Fraction As Double
      Dim Tolerance As Double = 0.0001

      ' The test is exact equality, so only a Percent of exactly 50 gets a zero rate.
      If Percent = 50.0 Then
        LastRate = 0.0
      ElseIf Percent > 50.0 Then
        ' Percent is already above 50 in this branch, so Abs has no effect. Any value above 97 is
        ' capped at a Fraction of 0.97.
        If Abs(Percent) <= 97.0 Then
          Fraction = Abs(Percent) / 100.0
        Else
          Fraction = 0.97
        End If

        ' Each band of Percent has its own starting bracket [Low, High] for m. The brackets widen
        ' sharply as Percent rises, from [1, 3] up to about 1.9E10 above 95.
        Low = 1.0
        If Percent <= 55.0 Then
          High = 3.0
          Low = 1.0
        ElseIf Percent <= 65.0 Then
          High = 3.6
          Low = 1.5
        ElseIf Percent <= 75.0 Then
          High = 11.5
          Low = 3.5
        ElseIf Percent <= 85.0 Then
          High = 94.8
          Low = 11.4
        ElseIf Percent <= 90.0 Then
          High = 1014.0
          Low = 94.7
        ElseIf Percent <= 93.0 Then
          High = 20000.0
          Low = 1013.0
        ElseIf Percent <= 95.0 Then
          High = 1048557.0
          Low = 19957.0
        Else
          High = 19000000000.0
          Low = 1048556.0
        End If

        Iterations = 0
        LogTwoValue = AppGlobals.LogTwo
        Do
          Iterations += 1
          HalfWidth = Abs(High - Low) / 2.0
          Midpoint = Low + HalfWidth
          ' The root m satisfies Fraction·Log(m) + AppGlobals.LogTwo = Log(m + 1). A negative
          ' value moves High down to the midpoint, and anything else moves Low up.
          FunctionValue = Fraction * Log(Midpoint) - Log(Midpoint + 1.0) + LogTwoValue
          If FunctionValue < 0.0 Then
            High = Midpoint
          Else
            Low = Midpoint
          End If
        Loop Until Iterations = 500 Or Abs(0.0 - FunctionValue) < Tolerance

        ' Midpoint is always at least the bracket's Low of 1 or more, so this rate is 0 or
        ' negative for Percent above 50.
        LastRate = -Log(Midpoint) / TimePeriod
      Else
        ' Percent below 1, including 0 and negative values, is read as 1%.
        If Percent >= 1.0 Then
          Fraction = Percent / 100.0
        Else
          Fraction = 0.010000000000000002
        End If

        UpperBound = 1000.0
        LowerBound = 0.0
        Iterations = 0
        Do
          Iterations += 1
          HalfWidth = Abs(UpperBound - LowerBound) / 2.0
          ' Each step moves up by at most 100. The first try is therefore a rate of 100, not 500.
          ' Only when the bracket is narrower than 200 does this become true bisection.
          If HalfWidth > 100.0 Then
            HalfWidth = 100.0
          End If
          LastRate = LowerBound + HalfWidth
          ' The target is 2·Exp(-r·T·Fraction) - Exp(-r·T) = 1. A value above 1 means the rate is
          ' too low, so LowerBound rises.
          FunctionValue = 2.0 * Exp(-LastRate * TimePeriod * Fraction) - Exp(-LastRate * TimePeriod)
          If FunctionValue > 1.0 Then
            LowerBound = LastRate
          Else
            UpperBound = LastRate
          End If
        Loop Until Iterations = 30 Or Abs(1.0 - FunctionValue) < Tolerance
      End If

      Return LastRate
    End Function

    ''' <summary>
    ''' Computes Power and Beta for comparing two exponential hazards with a normal approximation.
    ''' The null SD comes from the pooled hazard and the alternative SD from each group's own
    ''' hazard. Both are weighted by 1/Proportion per group. Shift grows with Sqrt(N).
    ''' </summary>
    Public Sub ComputeLogRankPValue(ByRef N As Double, ByRef Hazard1 As Double, ByRef Hazard2 As Double, _
                                    ByRef AccrualTime As Double, ByRef FollowUpTime As Double, _
                                    ByRef DropRate1 As Double, ByRef DropRate2 As Double, _
                                    ByRef Proportion1 As Double, ByRef Proportion2 As Double, _
                                    ByRef ZAlpha As Double, ByRef Beta As Double, ByRef Power As Double, _
                                    ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      Dim Variance1, Variance2, PooledVariance1, PooledVariance2 As Double

      Call ComputeCovariance(Hazard1, AccrualTime, FollowUpTime, LogRankType.Gamma, DropRate1, Variance1)
      Call ComputeCovariance(Hazard2, AccrualTime, FollowUpTime, LogRankType.Gamma, DropRate2, Variance2)

      Dim NullSD, Shift, AltSD As Double
      ' The pooled hazard is weighted by the allocation: with Proportion1 0.4, Hazard1 0.1 and
      ' Hazard2 0.2, it is 0.04 + 0.12 = 0.16.
      Dim PooledHazard As Double = Proportion1 * Hazard1 + Proportion2 * Hazard2

      ' The pooled terms still use each group's own dropout rate. Only the hazard is pooled.
      Call ComputeCovariance(PooledHazard, AccrualTime, FollowUpTime, LogRankType.Gamma, DropRate1, PooledVariance1)
      Call ComputeCovariance(PooledHazard, AccrualTime, FollowUpTime, LogRankType.Gamma, DropRate2, PooledVariance2)

      NullSD = Sqrt(PooledVariance1 / Proportion1 + PooledVariance2 / Proportion2)
      Shift = Sqrt(N) * (Hazard1 - Hazard2)
      AltSD = Sqrt(Variance1 / Proportion1 + Variance2 / Proportion2)

      ' AltHypo 1 takes the upper tail and AltHypo 2 the lower tail. Any other value adds both
      ' tails, which matches the Alpha/2 quantile that ComputeCriticalValue uses for those values.
      Select Case LogRankType.AltHypo
        Case 1
          Power = SpecialFunctions2.NormalCdf((Shift - ZAlpha * NullSD) / AltSD)
        Case 2
          Power = 1.0 - SpecialFunctions2.NormalCdf((Shift + ZAlpha * NullSD) / AltSD)
        Case Else
          Power = SpecialFunctions2.NormalCdf((Shift - ZAlpha * NullSD) / AltSD) + 1.0 - SpecialFunctions2.NormalCdf((Shift + ZAlpha * NullSD) / AltSD)
      End Select

      Beta = 1.0 - Power
    End Sub

    ''' <summary>
    ''' AltHypo 1 or 2 is one-sided and uses the 1-Alpha quantile. Every other value splits Alpha,
    ''' so Alpha 0.05 asks for the 0.975 quantile.
    ''' </summary>
    Public Sub ComputeCriticalValue(ByRef Alpha As Double, ByRef ZAlpha As Double, ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      Dim QuantileLevel As Double

      Select Case LogRankType.AltHypo
        Case 1, 2
          QuantileLevel = 1.0 - Alpha
        Case Else
          QuantileLevel = 1.0 - Alpha / 2.0
      End Select

      ZAlpha = SpecialFunctions2.NormalQuantileIterative(QuantileLevel)
    End Sub

    ''' <summary>
    ''' Turns a hazard, accrual and follow-up times, an accrual shape and a dropout rate into the
    ''' Variance term that ComputeLogRankPValue uses. A zero shape means uniform accrual, and that
    ''' branch divides by an event probability.
    ''' </summary>
    Public Sub ComputeCovariance(ByRef HazardRate As Double, ByRef AccrualTime As Double, ByRef FollowUpTime As Double, _
                                 ByRef AccrualPercent As Double, ByRef DropoutRate As Double, ByRef Variance As Double)
      Dim Probability As Double
      ' AccrualPercent goes through SolveLogRateRoot. An AccrualPercent of exactly 50 gives a
      ' shape of 0 and takes the uniform branch.
      Dim AccrualShape As Double = SolveLogRateRoot(AccrualTime, AccrualPercent)
      Dim TotalRate As Double
      Dim Rate As Double = HazardRate
      Dim Denominator As Double
      Dim TotalTime As Double = FollowUpTime + AccrualTime

      If AccrualShape = 0.0 Then
        If DropoutRate = 0.0 Then
          If Not (Rate = 0.0) And Not (AccrualTime = 0.0) Then
            ' This is the chance of an event under uniform entry. With Rate 0.1, FollowUpTime 1
            ' and AccrualTime 1: 1 - (e^-0.1 - e^-0.2)/0.1 ≈ 0.139, and Variance ≈ 0.01/0.139 ≈
            ' 0.072.
            Probability = 1.0 - (Exp(-Rate * FollowUpTime) - Exp(-Rate * TotalTime)) / (Rate * AccrualTime)
          Else
            ' A zero rate or zero accrual time sets Probability to 0, and the check below then
            ' turns that into a Variance of 0 instead of dividing by zero.
            Probability = 0.0
          End If
          If Probability <> 0.0 Then
            Variance = Rate * Rate / Probability
          Else
            Variance = 0.0
          End If
        Else
          ' With dropout, events compete with losses, so the exponentials use the combined rate.
          ' The result is then scaled by Rate·TotalRate/Probability.
          TotalRate = Rate + DropoutRate
          If Not (TotalRate = 0.0) And Not (AccrualTime = 0.0) Then
            Probability = 1.0 - (Exp(-TotalRate * FollowUpTime) - Exp(-TotalRate * TotalTime)) / (TotalRate * AccrualTime)
          Else
            Probability = 0.0
          End If
          If Probability <> 0.0 Then
            Variance = Rate / Probability * TotalRate
          Else
            Variance = 0.0
          End If
        End If
      Else
        If DropoutRate = 0.0 Then
          ' This is the non-uniform accrual form. Note that this branch multiplies Rate² by
          ' Probability, where the uniform branch divides by it.
          Probability = AccrualShape * Exp(-Rate * TotalTime) * (1.0 - Exp((Rate - AccrualShape) * AccrualTime))
          ' When Rate equals AccrualShape, the division by (Rate - AccrualShape) is skipped and
          ' Probability is set to 0.5.
          If Rate <> AccrualShape Then
            Probability = Probability / (1.0 - Exp(-AccrualShape * AccrualTime)) / (Rate - AccrualShape)
            Probability = 1.0 / (1.0 + Probability)
          Else
            Probability = 0.5
          End If
          Variance = Rate * Rate * Probability
        Else
          TotalRate = Rate + DropoutRate
          ' Builds the denominator in three steps: the accrual-shaped term, then division by
          ' TotalRate·(TotalRate - AccrualShape)·(1 - e^(-shape·A)), then the share
          ' Rate/TotalRate.
          Denominator = Rate * AccrualShape * Exp(-TotalRate * TotalTime) * (1.0 - Exp((TotalRate - AccrualShape) * AccrualTime))
          Denominator /= TotalRate * (TotalRate - AccrualShape) * (1.0 - Exp(-AccrualShape * AccrualTime))
          Denominator += Rate / TotalRate
          Variance = Rate * Rate / Denominator
        End If
      End If
    End Sub

    ''' <summary>
    ''' Prepares the log-rank power state for one column. If a SolveFor index is set, it first
    ''' writes a starting value into that row, then reads all eight rows, derives the group sizes
    ''' and hazards, and fills ZAlpha through ComputeCriticalValue.
    ''' </summary>
    Public Sub InitializeRegimeParameters(ByRef IterationCount As Integer, ByRef ErrorCode As Integer, ByRef Column As Integer, _
                                          ByRef Result1 As Double, ByRef Result2 As Double, ByRef ZAlpha As Double, _
                                          ByRef Survival1 As Double, ByRef Survival2 As Double, _
                                          ByRef AccrualTime As Double, ByRef FollowUpTime As Double, _
                                          ByRef N As Double, ByRef Proportion1 As Double, ByRef Proportion2 As Double, _
                                          ByRef N1 As Double, ByRef N2 As Double, _
                                          ByRef Hazard1 As Double, ByRef Hazard2 As Double, _
                                          ByRef Beta As Double, ByRef Power As Double, ByRef Alpha As Double, _
                                          ByRef InputValues(,) As Double, ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      IterationCount = 0
      ErrorCode = 0

      ' The unknown gets a seed before it is read back. Survival rows get 0.5, the time rows 1, N
      ' gets 100, and row 7 gets 0.1. SolveFor 6 and values outside 1 to 7 leave InputValues as it
      ' is.
      Select Case LogRankType.SolveFor
        Case 1, 2
          InputValues(LogRankType.SolveFor, Column) = 0.5
        Case 3, 4
          InputValues(LogRankType.SolveFor, Column) = 1.0
        Case 5
          InputValues(LogRankType.SolveFor, Column) = 100.0
        Case 6
        Case 7
          InputValues(LogRankType.SolveFor, Column) = 0.1
      End Select

      Survival1 = InputValues(1, Column)
      Survival2 = InputValues(2, Column)
      AccrualTime = InputValues(3, Column)
      FollowUpTime = InputValues(4, Column)
      N = InputValues(5, Column)
      Proportion1 = InputValues(6, Column)
      Proportion2 = 1.0 - InputValues(6, Column)
      ' Fix rounds toward zero, so group 2 takes the leftover: N 101 with Proportion1 0.5 gives N1
      ' = 50 and N2 = 51.
      N1 = Fix(N * Proportion1)
      N2 = N - N1
      ' Treats the survival value as exponential survival at TimePeriod. A survival of 0.5 gives a
      ' hazard of Log 2 / TimePeriod.
      Hazard1 = -Log(Survival1) / LogRankType.TimePeriod
      Hazard2 = -Log(Survival2) / LogRankType.TimePeriod
      Alpha = InputValues(7, Column)
      Power = InputValues(8, Column)
      Beta = 1.0 - Power

      Call ComputeCriticalValue(Alpha, ZAlpha, LogRankType)

      Result1 = AppGlobals.MinDoubleLimit
      Result2 = AppGlobals.MinDoubleLimit
    End Sub
  End Module

  Module SampleSizeCalculator
    ''' <summary>
    ''' Finds the events needed for TargetPower from the two survival values and the allocation. It
    ''' turns events into a total N, inflates N for Loss1, and then gets the actual power at that
    ''' whole number.
    ''' </summary>
    Public Sub ComputeSampleSize(ByRef N As Double, ByRef Events As Double, ByRef Survival1 As Double, _
                                 ByRef Survival2 As Double, ByRef Proportion1 As Double, ByRef Alpha As Double, _
                                 ByRef HazardRatio As Double, ByRef TargetPower As Double, _
                                 ByRef ActualBeta As Double, ByRef ActualPower As Double, _
                                 ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      Dim ZAlpha As Double
      Dim ValidCount As Integer = 0

      HazardRatio = 0.0
      ' The hazard ratio needs both survival values strictly between 0 and 1 and different from
      ' each other. S1 0.5 and S2 0.7 give Log 0.7/Log 0.5 ≈ 0.515.
      If (Survival1 > 0.0 And Survival1 < 1.0) AndAlso (Survival2 > 0.0 And Survival2 < 1.0) AndAlso Survival1 <> Survival2 Then
        HazardRatio = Log(Survival2) / Log(Survival1)
        ValidCount = 1
      End If

      Dim AllocationRatio As Double = 1.0
      If Proportion1 > 0.0 And Proportion1 < 1.0 Then
        ' AllocationRatio is the group 2 to group 1 size ratio: a Proportion1 of 0.25 gives 3. An
        ' out-of-range proportion keeps 1, but does not count toward ValidCount.
        AllocationRatio = (1.0 - Proportion1) / Proportion1
        ValidCount += 1
      End If

      If ValidCount = 2 Then
        Call ComputeTwoSidedZ(Alpha, ZAlpha, LogRankType)
        Dim ZBeta As Double
        ZBeta = SpecialFunctions2.NormalQuantileIterative(TargetPower)
        ' The events needed grow with (ZAlpha + ZBeta)² and shrink as the hazard ratio moves away
        ' from 1. At a HazardRatio of 1 this line is never reached, because equal survival values
        ' fail the check above.
        Events = (ZAlpha + ZBeta) * (1.0 + AllocationRatio * HazardRatio) / (1.0 - HazardRatio)
        Events = Events * Events / AllocationRatio
        ' Divides events by the overall event chance, with each group's share weighted by
        ' AllocationRatio.
        N = (1.0 + AllocationRatio) * Events / (AllocationRatio * (1.0 - Survival2) + (1.0 - Survival1))
        ' Inflates N for loss and rounds up. For example, 191.05/(1 - 0.1) = 212.28, which becomes
        ' 213. A value already within 0.0001 of a whole number is not bumped.
        N = Int(N / (1.0 - LogRankType.Loss1) + 0.9999)
        Call ComputePowerLogRank(N, Events, Survival1, Survival2, Proportion1, Alpha, HazardRatio, ActualBeta, ActualPower, LogRankType)
      Else
        ' Any invalid input makes N and both outputs AppGlobals.MinDoubleLimit, and Events is left
        ' unset.
        N = AppGlobals.MinDoubleLimit
        ActualPower = AppGlobals.MinDoubleLimit
        ActualBeta = AppGlobals.MinDoubleLimit
      End If
    End Sub

    ''' <summary>
    ''' Reverses the sample-size formula. It builds a z from the expected events at N after loss and
    ''' the hazard ratio, subtracts ZAlpha, and takes the normal CDF as Power.
    ''' </summary>
    Public Sub ComputePowerLogRank(ByRef N As Double, ByRef Events As Double, ByRef Survival1 As Double, _
                                   ByRef Survival2 As Double, ByRef Proportion1 As Double, ByRef Alpha As Double, _
                                   ByRef HazardRatio As Double, ByRef Beta As Double, ByRef Power As Double, _
                                   ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      Dim ZAlpha As Double

      HazardRatio = 0.0
      ' Unlike ComputeSampleSize, equal survival values are allowed here. They give a HazardRatio
      ' of 1, so ZValue reduces to -ZAlpha.
      If (Survival1 > 0.0 And Survival1 < 1.0) AndAlso (Survival2 > 0.0 And Survival2 < 1.0) Then
        HazardRatio = Log(Survival2) / Log(Survival1)
      End If

      Dim EffectiveN As Double
      Dim AllocationRatio As Double = 1.0
      If Proportion1 > 0.0 And Proportion1 < 1.0 Then
        AllocationRatio = (1.0 - Proportion1) / Proportion1
      End If

      If LogRankType.Loss1 > 0.0 And LogRankType.Loss1 < 1.0 Then
        ' Removes the lost fraction and rounds up with +0.999. A Loss1 outside (0, 1) is ignored,
        ' and N is used as given.
        EffectiveN = Int(N * (1.0 - LogRankType.Loss1) + 0.999)
      Else
        EffectiveN = N
      End If

      Dim ZValue As Double = EffectiveN * AllocationRatio * (AllocationRatio * (1.0 - Survival2) + (1.0 - Survival1)) / (1.0 + AllocationRatio)
      ' Abs on the product guards Sqrt against a negative value, and Abs(1 - HazardRatio) makes
      ' the effect direction-free.
      ZValue = Abs(1.0 - HazardRatio) * Sqrt(Abs(ZValue)) / (1.0 + AllocationRatio * HazardRatio)

      Call ComputeTwoSidedZ(Alpha, ZAlpha, LogRankType)

      ZValue -= ZAlpha
      Power = SpecialFunctions2.NormalCdf(ZValue)
      Beta = 1.0 - Power
    End Sub

    Public Sub ComputeTwoSidedZ(ByRef Alpha As Double, ByRef ZAlpha As Double, ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      Dim QuantileLevel As Double

      Select Case LogRankType.AltHypo
        Case 1, 2
          QuantileLevel = 1.0 - Alpha
        Case Else
          QuantileLevel = 1.0 - Alpha / 2.0
      End Select

      ZAlpha = SpecialFunctions2.NormalQuantileIterative(QuantileLevel)
    End Sub

    Public Sub InitializeCovariateState(ByRef IterationCount As Integer, ByRef ErrorCode As Integer, ByRef Column As Integer, _
                                        ByRef Result1 As Double, ByRef Result2 As Double, _
                                        ByRef Survival1 As Double, ByRef Survival2 As Double, _
                                        ByRef Alpha As Double, ByRef Power As Double, _
                                        ByRef Proportion2 As Double, ByRef Proportion1 As Double, _
                                        ByRef N As Double, ByRef InputValues(,) As Double, _
                                        ByRef LogRankType As SampleSizeTypes.PASSLogRankType)
      IterationCount = 0
      ErrorCode = 0
      Survival1 = InputValues(1, Column)
      Survival2 = InputValues(2, Column)
      Alpha = InputValues(3, Column)
      Power = InputValues(4, Column)
      N = InputValues(5, Column)
      Proportion1 = InputValues(6, Column)
      Proportion2 = 1.0 - Proportion1
      Result1 = AppGlobals.MinDoubleLimit
      Result2 = AppGlobals.MinDoubleLimit
    End Sub
  End Module

  Module LogisticPowerCalculator
    ''' <summary>
    ''' Finds power for a logistic regression test on one covariate. A binary covariate (XType 0)
    ''' uses a two-proportion z. Any other XType uses the log odds ratio scaled by
    ''' Sqrt(N·P1·(1-P1)). ReportedPower mirrors Power.
    ''' </summary>
    Public Sub ComputeRegressionPower(ByRef N As Double, ByRef ProportionX As Double, ByRef P1 As Double, _
                                      ByRef P2 As Double, ByRef OddsRatio As Double, ByRef Alpha As Double, _
                                      ByRef Power As Double, ByRef ReportedPower As Double, _
                                      ByRef RegType As SampleSizeTypes.PassLogRegType)
      Dim LogOdds As Double

      If P1 = P2 Then
        ' When the two probabilities are equal, power is just the test level Alpha.
        Power = Alpha
      Else
        Dim PooledP, ZAlpha, ZValue As Double

        ' Here AltHypo 0 is one-sided, and every other value splits Alpha. This differs from the
        ' log-rank modules, where 1 and 2 are the one-sided values.
        If RegType.AltHypo = 0 Then
          ZAlpha = SpecialFunctions2.NormalQuantileIterative(1.0 - Alpha)
        Else
          ZAlpha = SpecialFunctions2.NormalQuantileIterative(1.0 - Alpha / 2.0)
        End If

        ' This may overwrite OddsRatio or P2 through ByRef, so the formulas below see the derived
        ' value.
        Call ComputeLogisticParameters(P1, P2, OddsRatio, LogOdds, RegType.UseR)

        If RegType.XType = 0 Then
          PooledP = (1.0 - ProportionX) * P1 + ProportionX * P2
          ' ProportionX is the share with X = 1 and PooledP their mixed event rate. With
          ' ProportionX 0.5, P1 0.2 and P2 0.3, PooledP is 0.25.
          ZValue = Abs(P1 - P2) * Sqrt(Abs(N * (1.0 - ProportionX))) - ZAlpha * Sqrt(Abs(PooledP * (1.0 - PooledP) / ProportionX))
          ZValue /= Sqrt(Abs(P1 * (1.0 - P1) + P2 * (1.0 - P2) * (1.0 - ProportionX) / ProportionX))
        Else
          ZValue = Abs(LogOdds) * Sqrt(Abs(N * P1 * (1.0 - P1))) - ZAlpha
        End If

        Power = SpecialFunctions2.NormalCdf(ZValue)
      End If

      ReportedPower = Power
    End Sub

    ''' <summary>
    ''' UseR 0 derives the odds ratio from P1 and P2, and any other value derives P2 from P1 and
    ''' OddsRatio. Either way, LogOdds is then set from OddsRatio.
    ''' </summary>
    Public Sub ComputeLogisticParameters(ByRef P1 As Double, ByRef P2 As Double, ByRef OddsRatio As Double, _
                                         ByRef LogOdds As Double, ByRef UseR As Integer)
      If UseR = 0 Then
        If 0.0 < P2 And P2 < 1.0 And 0.0 < P1 And P1 < 1.0 Then
          ' P1 0.2 and P2 0.3 give (0.3/0.7)/(0.2/0.8) ≈ 1.714.
          OddsRatio = P2 / (1.0 - P2) / (P1 / (1.0 - P1))
        Else
          OddsRatio = AppGlobals.MinDoubleLimit
        End If
      Else
        If 0.0 < P1 And P1 < 1.0 And OddsRatio > 0.0 Then
          ' This is the inverse of the line above: OddsRatio 1.714 with P1 0.2 gives 0.343/1.143 ≈
          ' 0.3.
          P2 = OddsRatio * P1 / (1.0 - P1 * (1.0 - OddsRatio))
        Else
          P2 = AppGlobals.MinDoubleLimit
        End If
      End If

      If OddsRatio > 0.0 Then
        LogOdds = Log(OddsRatio)
      Else
        ' An OddsRatio of 0 or less, including the MinDoubleLimit value, gives a fixed LogOdds of
        ' -9 instead of calling Log.
        LogOdds = -9.0
      End If
    End Sub

    ''' <summary>
    ''' Loads the logistic inputs from rows 1 to 7 of the column. Row 2 holds P2 when UseR is 0 and
    ''' the odds ratio otherwise.
    ''' </summary>
    Public Sub InitializeRegressionState(ByRef IterationCount As Integer, ByRef ErrorCode As Integer, ByRef Column As Integer, _
                                         ByRef Result1 As Double, ByRef Result2 As Double, ByRef N As Double, _
                                         ByRef P2 As Double, ByRef Alpha As Double, ByRef OddsRatio As Double, _
                                         ByRef P1 As Double, ByRef ProportionX As Double, ByRef Power As Double, _
                                         ByRef R2Other As Double, ByRef InputValues(,) As Double, _
                                         ByRef ComplementX As Double, ByRef RegType As SampleSizeTypes.PassLogRegType)
      IterationCount = 0
      ErrorCode = 0
      N = InputValues(1, Column)
      If RegType.UseR = 0 Then
        P2 = InputValues(2, Column)
        ' A P2 outside (0, 1) is replaced by 0.1 or 0.9, so the odds ratio can always be formed.
        If P2 <= 0.0 Then
          P2 = 0.1
        End If
        If P2 >= 1.0 Then
          P2 = 0.9
        End If
      Else
        ' P2 is cleared here. ComputeLogisticParameters fills it from OddsRatio later.
        P2 = 0.0
        OddsRatio = InputValues(2, Column)
      End If
      P1 = InputValues(3, Column)
      ProportionX = InputValues(4, Column)
      Power = InputValues(5, Column)
      Alpha = InputValues(6, Column)
      ' Row 7 is given in percent, so 25 becomes 0.25.
      R2Other = InputValues(7, Column) / 100.0
      ComplementX = 1.0 - ProportionX
      Result1 = AppGlobals.MinDoubleLimit
      Result2 = AppGlobals.MinDoubleLimit
    End Sub
  End Module

End Namespace
