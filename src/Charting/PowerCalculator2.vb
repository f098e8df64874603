' Computes power for two kinds of design. CalculateStratifiedPower applies odds ratios to the
' strata ReadStrataTable builds and takes normal probabilities from summed means and variances;
' StoreResultRow prepares and records that record's inputs. For the statistics record,
' RunIteration passes the inputs to a root solver and may call ProcessStrataStep. That step
' enumerates every 2×2 table through AccumulateTailProbability and ComputeBounds when Threshold is
' at most TrialCount, and otherwise uses closed-form z bounds. NormalizeProportions rebuilds four
' proportions summing to 1 from whichever input Decimals named.
Imports System
Imports System.Math
Imports Microsoft.VisualBasic

Namespace Charting
Partial Module PowerCalculator2

    ''' <summary>
    ''' strata must be filled from index 1 with R1, R2, P2 and NStrata. Working values go back into
    ''' each stratum, and the totals, BetaTrial and PowerTrial go into equiv.
    ''' </summary>
    Public Sub CalculateStratifiedPower(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef strata() As SampleSizeTypes.PASSStrataType)

        Dim gLevel, zCrit, zLower, upperLevel, zUpper, lowerBeta, upperBeta As Double
        Dim stratum, NRows As Integer
        Dim TV, HalfGamma As Double
        Dim Pij, P1, P2, Q1, Q2, Q3, Q4 As Double

        NRows = strata(1).NStrata
        If equiv.CC = 1 Then
            HalfGamma = 0.5
        Else
            HalfGamma = 0.0
        End If
        TV = equiv.M
        equiv.N = 0.0
        equiv.N1 = 0.0
        equiv.N2 = 0.0
        P1 = 0.0
        P2 = 0.0
        Q4 = 0.0
        For stratum = 1 To NRows
            ' P = OR·P2 / (1 − P2 + OR·P2): P2 0.2 with OR1 2 gives 0.4 / 1.2 ≈ 0.333, while OR0 1
            ' leaves 0.2. Group sizes are M scaled by R1 and R2.
            Pij = equiv.OR0 * strata(stratum).P2
            strata(stratum).P10 = Pij / (1.0 - strata(stratum).P2 + Pij)
            Pij = equiv.OR1 * strata(stratum).P2
            strata(stratum).P11 = Pij / (1.0 - strata(stratum).P2 + Pij)
            strata(stratum).N1 = equiv.M * strata(stratum).R1
            strata(stratum).N2 = equiv.M * strata(stratum).R2
            strata(stratum).N = strata(stratum).N1 + strata(stratum).N2
            strata(stratum).W = strata(stratum).N1 * strata(stratum).N2 / strata(stratum).N
            equiv.N = equiv.N + strata(stratum).N
            equiv.N1 = equiv.N1 + strata(stratum).N1
            equiv.N2 = equiv.N2 + strata(stratum).N2
        Next stratum

        ' P1 sums Tj·Sj(1 − Sj)(P11 − P10), with Tj the stratum's share of all subjects and Sj its
        ' first-group share. Q4 sums variances under P11. P2 sums them under the null, using the
        ' pooled rate Pij when OR0 is exactly 1 and a P10/P2 mix otherwise.
        Select Case equiv.OR0

            Case 1.0
                For stratum = 1 To NRows
                    strata(stratum).Tj = strata(stratum).N / equiv.N
                    strata(stratum).Sj = strata(stratum).N1 / strata(stratum).N
                    P1 += strata(stratum).Tj * strata(stratum).Sj * (1.0 - strata(stratum).Sj) * (strata(stratum).P11 - strata(stratum).P2 - (strata(stratum).P10 - strata(stratum).P2))
                    Q1 = strata(stratum).P2 * (1.0 - strata(stratum).P2)
                    Q2 = strata(stratum).P11 * (1.0 - strata(stratum).P11)
                    Pij = strata(stratum).Sj * strata(stratum).P11 + (1.0 - strata(stratum).Sj) * strata(stratum).P2
                    P2 += strata(stratum).Tj * strata(stratum).Sj * (1.0 - strata(stratum).Sj) * Pij * (1.0 - Pij)
                    Q4 += strata(stratum).Tj * strata(stratum).Sj * (1.0 - strata(stratum).Sj) * ((1.0 - strata(stratum).Sj) * Q2 + strata(stratum).Sj * Q1)
                Next stratum
            Case Else
                For stratum = 1 To NRows
                    strata(stratum).Tj = strata(stratum).N / equiv.N
                    strata(stratum).Sj = strata(stratum).N1 / strata(stratum).N
                    Pij = strata(stratum).Sj * strata(stratum).P11 + (1.0 - strata(stratum).Sj) * strata(stratum).P2
                    P1 += strata(stratum).Tj * strata(stratum).Sj * (1.0 - strata(stratum).Sj) * (strata(stratum).P11 - strata(stratum).P2 - (strata(stratum).P10 - strata(stratum).P2))
                    Q1 = strata(stratum).P2 * (1.0 - strata(stratum).P2)
                    Q2 = strata(stratum).P11 * (1.0 - strata(stratum).P11)
                    Q3 = strata(stratum).P10 * (1.0 - strata(stratum).P10)
                    P2 += strata(stratum).Tj * strata(stratum).Sj * (1.0 - strata(stratum).Sj) * ((1.0 - strata(stratum).Sj) * Q3 + strata(stratum).Sj * Q1)
                    Q4 += strata(stratum).Tj * strata(stratum).Sj * (1.0 - strata(stratum).Sj) * ((1.0 - strata(stratum).Sj) * Q2 + strata(stratum).Sj * Q1)
                Next stratum
        End Select
        ' Sums are scaled by N and the variance sums become deviations; Abs keeps Sqrt defined.
        P1 *= equiv.N
        P2 *= equiv.N
        Q4 *= equiv.N
        P2 = Math.Sqrt(Math.Abs(P2))
        Q4 = Math.Sqrt(Math.Abs(Q4))
        ' Constant uses the lower alpha quantile and Ascending the upper; any other alternative
        ' splits alpha over both tails (0.05 gives 0.025 and 0.975).
        Select Case equiv.AltHypo
            Case PASSTrendAlt.Constant
                gLevel = equiv.Alpha
                zCrit = SpecialFunctions2.NormalQuantileIterative(gLevel)
            Case PASSTrendAlt.Ascending
                gLevel = 1.0 - equiv.Alpha
                zCrit = SpecialFunctions2.NormalQuantileIterative(gLevel)
            Case Else
                gLevel = equiv.Alpha / 2.0
                zLower = SpecialFunctions2.NormalQuantileIterative(gLevel)
                upperLevel = 1.0 - gLevel
                zUpper = SpecialFunctions2.NormalQuantileIterative(upperLevel)
        End Select
        ' HalfGamma (0.5 when CC is 1) is added to each numerator. The two-sided result adds both
        ' one-sided probabilities and subtracts 1.
        Select Case equiv.AltHypo
            Case PASSTrendAlt.Constant
                equiv.BetaTrial = SpecialFunctions2.NormalCdf((-zCrit * P2 + P1 + HalfGamma) / Q4)
            Case PASSTrendAlt.Ascending
                equiv.BetaTrial = SpecialFunctions2.NormalCdf((zCrit * P2 - P1 + HalfGamma) / Q4)
            Case Else
                lowerBeta = SpecialFunctions2.NormalCdf((-zLower * P2 + P1 + HalfGamma) / Q4)
                upperBeta = SpecialFunctions2.NormalCdf((zUpper * P2 - P1 + HalfGamma) / Q4)
                equiv.BetaTrial = lowerBeta + upperBeta - 1.0
        End Select
        equiv.PowerTrial = 1.0 - equiv.BetaTrial
    End Sub

    ''' <summary>
    ''' Defaults apply before the copy, so stored and the results column hold the adjusted inputs:
    ''' Alpha 0.05, OR0 1, OR1 1.1, and an OR1 equal to OR0 is raised by 10% (2 and 2 give 2.2).
    ''' Rows 1 to 5 of column J get OR0, OR1, Alpha, Beta and M.
    ''' </summary>
    Public Sub StoreResultRow(ByRef current As PassEquivalenceTypes.PASSEquivRType, ByRef stored As PassEquivalenceTypes.PASSEquivRType, ByRef results(,) As Double)
        current.Finish = 0
        current.iter = 0
        current.Old1 = AppGlobals.MinDoubleLimit
        current.Old2 = AppGlobals.MinDoubleLimit
        If current.Alpha <= 0.0 Then current.Alpha = 0.05
        If current.OR0 <= 0.0 Then current.OR0 = 1.0
        If current.OR1 <= 0.0 Then current.OR1 = 1.1
        If current.OR1 = current.OR0 Then current.OR1 = current.OR0 * 1.1
        current.BetaTrial = current.Beta
        current.Power = 1.0 - current.Beta
        stored = current
        results(1, current.J) = stored.OR0
        results(2, current.J) = stored.OR1
        results(3, current.J) = stored.Alpha
        results(4, current.J) = stored.Beta
        results(5, current.J) = stored.M
    End Sub

    ''' <summary>
    ''' Sums the probability of every table whose four cells add to CInt(total) and that
    ''' ComputeBounds marks as a hit. There are (n + 1)(n + 2)(n + 3)/6 tables, 286 for n = 10, so
    ''' cost grows with the cube of n. EnsureLogTable is called with count before ReferenceValues is
    ''' indexed up to count.
    ''' </summary>
    Public Sub AccumulateTailProbability(ByRef side As Integer, ByRef design As Integer, ByRef oddsA As Double, ByRef oddsB As Double, ByRef oddsC As Double, ByRef oddsD As Double, ByRef total As Double, ByRef ratio As Double, ByRef alpha As Double, ByRef tail As Double, ByRef complement As Double, ByRef panel As PASS_2010.PanelFrm)

        Dim zUpper, zLower As Double
        Dim logA, logB, logC, logD, logTerm, critical As Double
        Dim count, restA, restB, cellA, cellB, cellC, cellD, hit As Integer

        count = CInt(total)
        ExactOddsMath.EnsureLogTable(count)
        logD = Log(oddsD)
        logC = Log(oddsC)
        logB = Log(oddsB)
        logA = Log(oddsA)
        critical = Abs(SpecialFunctions2.NormalQuantileIterative(alpha))
        tail = 0.0
        For cellA = 0 To count
            restA = count - cellA
            If cellA Mod 2 = 0 Then
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1281481) & count & StringTable5.GetResourceId(1281490) & cellA)
            End If
            For cellB = 0 To restA
                restB = restA - cellB
                For cellC = 0 To restB
                    cellD = restB - cellC
                    ' Cells go in as cellD, cellB, cellC, cellA, so ComputeBounds' countA is
                    ' cellD. The log term below pairs cellA with oddsD and cellD with oddsA in the
                    ' same mirrored way.
                    ComputeBounds(side, design, cellD, cellB, cellC, cellA, ratio, zUpper, zLower)
                    hit = 0
                    ' Design 1 tests zUpper alone: side 0 hits below the absolute-quantile cutoff,
                    ' other sides above it. Other designs need both bounds past ±cutoff, oriented
                    ' by zUpper's sign.
                    If design = 1 Then
                        If side = 0 Then
                            If zUpper < critical Then
                                hit = 1
                            End If
                        Else
                            If zUpper > critical Then
                                hit = 1
                            End If
                        End If
                    Else
                        If zUpper > 0.0 Then
                            If zUpper >= critical And zLower <= -critical Then
                                hit = 1
                            End If
                        Else
                            If zLower >= critical And zUpper <= -critical Then
                                hit = 1
                            End If
                        End If
                    End If
                    If hit = 1 Then
                        ' Each hit adds exp(R(n) − R(a) − R(b) − R(c) − R(d) + Σ cell·log odds),
                        ' with R the ReferenceValues entries.
                        logTerm = AppGlobals.ReferenceValues(count) - AppGlobals.ReferenceValues(cellA) - AppGlobals.ReferenceValues(cellC) - AppGlobals.ReferenceValues(cellB) - AppGlobals.ReferenceValues(cellD)
                        logTerm = logTerm + logD * cellA + logC * cellC + logB * cellB + logA * cellD
                        tail = tail + Exp(logTerm)
                    End If
                Next cellC
            Next cellB
        Next cellA
        ' Only side 0 with design 1 returns the hit sum as tail; otherwise the sum becomes
        ' complement and tail is 1 minus it.
        If side = 0 Then
            If design = 1 Then
                complement = 1.0 - tail
            Else
                complement = tail
                tail = 1.0 - tail
            End If
        Else
            complement = tail
            tail = 1.0 - tail
        End If
    End Sub

    ''' <summary>
    ''' Leaves zUpper and zLower unchanged when total or ratio is 0, so the caller keeps earlier
    ''' values. With countB and countC both 0 it reports ±100. A zLower that this design does not
    ''' compute is the MinDoubleLimit sentinel.
    ''' </summary>
    Public Sub ComputeBounds(ByRef side As Integer, ByRef design As Integer, ByRef countA As Integer, ByRef countB As Integer, ByRef countC As Integer, ByRef countD As Integer, ByRef ratio As Double, ByRef zUpper As Double, ByRef zLower As Double)
        Dim limit As Integer
        Dim coefA, coefB, constA, constB, invRatio, invRatioSq, ratioSq As Double
        Dim fracA, fracB, fracC, fracCD, fracBD As Double
        Dim diff, rootA, rootA2, rootB, rootB2, varA, varB As Double
        Dim pooled, pooledAdj, pooledInv, pooledInvAdj As Double
        Dim total As Double = countA + countB + countC + countD
        If total = 0.0 Or ratio = 0.0 Then
            Exit Sub
        End If
        If (countC = 0 And countB = 0) Then
            zUpper = 100.0
            zLower = -100.0
            Exit Sub
        End If
        If (countB = 0 And countC = limit) Then
            If design = 2 Then
                zUpper = 0.0
                zLower = 0.0
            Else
                zUpper = 100.0
                zLower = -100.0
            End If
            Exit Sub
        End If
        If (countC = 0 And countB = limit) Then
            zUpper = 0.0
            zLower = 0.0
            Exit Sub
        End If
        invRatio = 1.0 / ratio
        invRatioSq = invRatio * invRatio
        ratioSq = ratio * ratio
        fracA = countA / total
        fracC = countC / total
        fracB = countB / total
        fracCD = (countC + countD) / total
        fracBD = (countB + countD) / total
        ' Side 0 takes the C minus B share difference and, at +ratio and −ratio, the larger root
        ' of 2x² + coef·x + const = 0, (−coef + √|coef² − 8·const|)/4. Example: total 10, countB
        ' 2, countC 4, ratio 0.1 give diff 0.2, coefA −0.78, constA 0.022, rootA ≈ 0.359, varA ≈
        ' 0.0609, zUpper ≈ 0.3 / 0.247 ≈ 1.22.
        If (side = 0) Then
            diff = fracC - fracB
            coefA = -diff * (1.0 - ratio) - 2.0 * (fracB + ratio)
            coefB = -diff * (1.0 + ratio) - 2.0 * (fracB - ratio)
            constA = ratio * (1.0 + ratio) * fracB
            constB = -ratio * (1.0 - ratio) * fracB
            rootA = (-coefA + Sqrt(Abs(coefA * coefA - 8.0 * constA))) / 4.0
            rootA2 = rootA - ratio
            rootB = (-coefB + Sqrt(Abs(coefB * coefB - 8.0 * constB))) / 4.0
            rootB2 = rootB + ratio
            varA = (rootA + rootA2 - ratioSq) / total
            varB = (rootB + rootB2 - ratioSq) / total
            If varA > 0.0 Then
                zUpper = (diff + ratio) / Sqrt(varA)
            Else
                zUpper = 0.0
            End If
            If (design = 2) Then
                If varB > 0.0 Then
                    zLower = (diff - ratio) / Sqrt(varB)
                Else
                    zLower = 0.0
                End If
            Else
                zLower = AppGlobals.MinDoubleLimit
            End If
        Else
            ' Other sides compare the C+D share with ratio times the B+D share, over a deviation
            ' taken from the quadratic root pooled; design 2 repeats this at 1/ratio. A zero
            ' deviation yields the sentinel instead of a division.
            pooled = -fracCD + ratioSq * (fracBD + fracC + fracC) + Sqrt(Abs((fracCD - ratioSq * fracBD) ^ 2 + 4.0 * ratioSq * fracC * fracB))
            pooled /= 2.0 * ratio * (ratio + 1.0)
            pooledAdj = ratio * pooled - (ratio - 1.0) * (1.0 - fracA)
            zUpper = Sqrt(Abs(ratio * (pooled + pooledAdj)))
            If zUpper > 0.0 Then
                zUpper = Sqrt(total) * (fracCD - ratio * fracBD) / zUpper
            Else
                zUpper = AppGlobals.MinDoubleLimit
            End If
            If (design = 2) Then
                pooledInv = -fracCD + invRatioSq * (fracBD + fracC + fracC) + Sqrt(Abs((fracCD - invRatioSq * fracBD) ^ 2 + 4.0 * invRatioSq * fracC * fracB))
                pooledInv /= 2.0 * invRatio * (invRatio + 1.0)
                pooledInvAdj = invRatio * pooledInv - (invRatio - 1.0) * (1.0 - fracA)
                zLower = Sqrt(Abs(invRatio * (pooledInv + pooledInvAdj)))
                If zLower > 0.0 Then
                    zLower = Sqrt(total) * (fracCD - invRatio * fracBD) / zLower
                Else
                    zLower = AppGlobals.MinDoubleLimit
                End If
            Else
                zLower = AppGlobals.MinDoubleLimit
            End If
        End If
    End Sub

    ''' <summary>
    ''' Packs stats into values(1..23) for BrentRootWithLogging, whose result becomes Threshold.
    ''' Slots 3 and 4 switch on SampleCount exactly as ProcessStrataStep does.
    ''' </summary>
    Public Sub RunIteration(ByRef stats As PowerMath.PassStatistics, ByRef config As PowerMath.PassConfig, ByRef panel As PASS_2010.PanelFrm)
        Dim values(23) As Double
        values(1) = stats.MeanValue
        values(2) = stats.StdDev
        If stats.SampleCount = 0 Then
            values(3) = stats.AlphaValue
            values(4) = stats.BetaValue
        Else
            values(3) = stats.Estimate
            values(4) = stats.StdError
        End If
        values(5) = stats.SampleCount
        values(6) = stats.Threshold
        values(7) = stats.IterationCount
        values(8) = stats.MinEffect
        values(9) = stats.MaxEffect
        values(10) = stats.EffectStep
        values(11) = stats.Variance
        values(12) = stats.PooledVariance
        values(13) = stats.LogLikelihood
        values(14) = stats.ChiSquare
        values(15) = stats.PValue
        values(16) = stats.ConfidenceLevel
        values(17) = stats.Tolerance
        values(18) = stats.Residual
        values(19) = stats.Phase
        values(20) = stats.Weight
        values(21) = stats.Offset
        values(22) = stats.LowerBound
        values(23) = stats.TrialCount
        stats.Threshold = ExactOddsMath.BrentRootWithLogging(21, 1, 3.0, AppGlobals.RowHeight, 1.0, values, config.MarginLeft, panel)
        ' values(22) is read back, so whatever the solver leaves there becomes LowerBound. If it
        ' exceeds StdDev, Threshold goes up by 1 and ProcessStrataStep runs again.
        stats.LowerBound = values(22)
        If values(22) > stats.StdDev Then
            stats.Threshold = stats.Threshold + 1.0
            ProcessStrataStep(stats, panel)
        End If
    End Sub

    Public Sub ProcessStrataStep(ByRef stats As PowerMath.PassStatistics, ByRef panel As PASS_2010.PanelFrm)
        Dim coefA, coefB, constA, constB, rootA, rootB As Double
        Dim scaleA, scaleB, spread, upperZ, lowerZ As Double
        Dim denom, rootTerm, adjust, varTerm, shift, meanTerm As Double

        ' Exact path: SampleCount is the side, Phase the design, BetaValue or StdError the ratio
        ' and MeanValue alpha. tail goes to LowerBound and complement to ConfidenceLevel, and the
        ' method returns before the final assignments.
        If stats.Threshold <= stats.TrialCount Then
            If stats.SampleCount = 0 Then
                AccumulateTailProbability(stats.SampleCount, stats.Phase, stats.MaxEffect, stats.EffectStep, stats.Variance, stats.PooledVariance, stats.Threshold, stats.BetaValue, stats.MeanValue, stats.LowerBound, stats.ConfidenceLevel, panel)
                Exit Sub
            End If
            AccumulateTailProbability(stats.SampleCount, stats.Phase, stats.MaxEffect, stats.EffectStep, stats.Variance, stats.PooledVariance, stats.Threshold, stats.StdError, stats.MeanValue, stats.LowerBound, stats.ConfidenceLevel, panel)
            Exit Sub
        End If
        ' Mirrors ComputeBounds' side-0 quadratics, with AlphaValue as the difference, BetaValue
        ' as ratio and EffectStep as the B share. A non-positive scale falls back to 1, and
        ' crossed bounds give PowerValue 1.
        If stats.SampleCount = 0 Then
            coefA = -stats.AlphaValue * (1.0 - stats.BetaValue) - 2.0 * (stats.EffectStep + stats.BetaValue)
            coefB = -stats.AlphaValue * (1.0 + stats.BetaValue) - 2.0 * (stats.EffectStep - stats.BetaValue)
            constA = stats.BetaValue * (1.0 + stats.BetaValue) * stats.EffectStep
            constB = -stats.BetaValue * (1.0 - stats.BetaValue) * stats.EffectStep
            rootA = (-coefA + Sqrt(Abs(coefA * coefA - 8.0 * constA))) / 4.0
            rootB = (-coefB + Sqrt(Abs(coefB * coefB - 8.0 * constB))) / 4.0
            scaleA = rootA + rootA - stats.BetaValue - stats.BetaValue * stats.BetaValue
            If scaleA > 0.0 Then
                scaleA = Sqrt(Abs((stats.EffectStep + stats.EffectStep + stats.AlphaValue - stats.AlphaValue * stats.AlphaValue) / scaleA))
            Else
                scaleA = 1.0
            End If
            scaleB = rootB + rootB + stats.BetaValue - stats.BetaValue * stats.BetaValue
            If scaleB > 0.0 Then
                scaleB = Sqrt(Abs((stats.EffectStep + stats.EffectStep + stats.AlphaValue - stats.AlphaValue * stats.AlphaValue) / scaleB))
            Else
                scaleB = 1.0
            End If
            spread = Sqrt(Abs(stats.EffectStep + stats.Variance - stats.AlphaValue * stats.AlphaValue) / stats.Threshold)
            upperZ = (stats.BetaValue - stats.AlphaValue) / spread - stats.Weight / scaleB
            lowerZ = (-stats.BetaValue - stats.AlphaValue) / spread + stats.Weight / scaleA
            If upperZ - lowerZ > 0.0 Then
                stats.PowerValue = 1.0 - (SpecialFunctions2.NormalCdf(upperZ) - SpecialFunctions2.NormalCdf(lowerZ))
            Else
                stats.PowerValue = 1.0
            End If
            If stats.AlphaValue > -stats.BetaValue Then
                stats.UpperBound = SpecialFunctions2.NormalCdf(lowerZ)
            Else
                stats.UpperBound = 1.0
            End If
        Else
            ' Mirrors the other side of ComputeBounds with StdError as ratio, using Variance
            ' directly when the denominator is not positive. PowerValue doubles UpperBound up to
            ' 1: 0.3 gives 0.6, 0.7 gives 1.
            denom = 2.0 * stats.StdError * (1.0 + stats.StdError)
            If denom > 0.0 Then
                rootTerm = Sqrt(Abs((stats.Residual - stats.StdError * stats.StdError * stats.Tolerance) ^ 2 + 4.0 * stats.StdError * stats.StdError * stats.Variance * stats.EffectStep))
                denom = (-stats.Residual + stats.StdError * stats.StdError * (stats.Tolerance + stats.Variance + stats.Variance) + rootTerm) / denom
            Else
                denom = stats.Variance
            End If
            adjust = stats.StdError * denom - (stats.StdError - 1.0) * (1.0 - stats.MaxEffect)
            varTerm = ((stats.Estimate + stats.StdError * stats.StdError) * stats.Tolerance - 2.0 * stats.StdError * stats.PooledVariance - (stats.Estimate - stats.StdError) * (stats.Estimate - stats.StdError) * stats.Tolerance * stats.Tolerance) / stats.Threshold
            shift = (stats.Estimate - stats.StdError) * stats.Tolerance
            meanTerm = stats.StdError * (denom + adjust) / stats.Threshold
            upperZ = (stats.Weight * Sqrt(Abs(meanTerm)) - shift) / Sqrt(Abs(varTerm))
            stats.UpperBound = SpecialFunctions2.NormalCdf(upperZ)
            If stats.UpperBound <= 0.5 Then
                stats.PowerValue = stats.UpperBound + stats.UpperBound
            Else
                stats.PowerValue = 1.0
            End If
        End If
        ' Phase 1 reports UpperBound and other phases PowerValue; ConfidenceLevel is its
        ' complement.
        If stats.Phase = 1 Then
            stats.LowerBound = stats.UpperBound
        Else
            stats.LowerBound = stats.PowerValue
        End If
        stats.ConfidenceLevel = 1.0 - stats.LowerBound
    End Sub

    ''' <summary>
    ''' Solves PooledVariance, EffectStep, Variance and MaxEffect so that PooledVariance +
    ''' EffectStep = Tolerance, PooledVariance + Variance = Residual and all four sum to 1, using
    ''' the one extra input IterationCount names. Case 4 gives MaxEffect + PooledVariance, case 5
    ''' gives EffectStep + Variance, and the default gives PooledVariance as a PValue share of
    ''' Tolerance. Example, case 0: Tolerance 0.5, Residual 0.6, PooledVariance 0.3 give EffectStep
    ''' 0.2, Variance 0.3, MaxEffect 0.2.
    ''' </summary>
    Public Sub NormalizeProportions(ByRef stats As PowerMath.PassStatistics)
        Select Case stats.IterationCount
            Case 0
                stats.EffectStep = stats.Tolerance - stats.PooledVariance
                stats.Variance = stats.Residual - stats.PooledVariance
                stats.MaxEffect = 1.0 - stats.PooledVariance - stats.EffectStep - stats.Variance
            Case 1
                stats.EffectStep = 1.0 - stats.Residual - stats.MaxEffect
                stats.Variance = 1.0 - stats.Tolerance - stats.MaxEffect
                stats.PooledVariance = 1.0 - stats.MaxEffect - stats.EffectStep - stats.Variance
            Case 2
                stats.PooledVariance = stats.Tolerance - stats.EffectStep
                stats.Variance = stats.Residual - stats.PooledVariance
                stats.MaxEffect = 1.0 - stats.PooledVariance - stats.EffectStep - stats.Variance
            Case 3
                stats.PooledVariance = stats.Residual - stats.Variance
                stats.EffectStep = stats.Tolerance - stats.PooledVariance
                stats.MaxEffect = 1.0 - stats.PooledVariance - stats.EffectStep - stats.Variance
            Case 4
                stats.EffectStep = (1.0 - stats.LogLikelihood - stats.Residual + stats.Tolerance) / 2.0
                stats.Variance = 1.0 - stats.EffectStep - stats.LogLikelihood
                stats.PooledVariance = stats.Tolerance - stats.EffectStep
                stats.MaxEffect = stats.LogLikelihood - stats.PooledVariance
            Case 5
                stats.Variance = (stats.ChiSquare + stats.Residual - stats.Tolerance) / 2.0
                stats.EffectStep = stats.ChiSquare - stats.Variance
                stats.PooledVariance = stats.Tolerance - stats.EffectStep
                stats.MaxEffect = 1.0 - stats.PooledVariance - stats.ChiSquare
            Case Else
                stats.PooledVariance = stats.PValue * stats.Tolerance
                stats.EffectStep = stats.Tolerance - stats.PooledVariance
                stats.Variance = stats.Residual - stats.PooledVariance
                stats.MaxEffect = 1.0 - stats.PooledVariance - stats.EffectStep - stats.Variance
        End Select
        ' Any result outside 0 to 1 sets RejectCount to 4, replacing an earlier code; e.g.
        ' PooledVariance 0.7 with Tolerance 0.5 makes EffectStep −0.2.
        If (stats.MaxEffect < 0.0 Or stats.MaxEffect > 1.0) Then stats.RejectCount = 4
        If (stats.PooledVariance < 0.0 Or stats.PooledVariance > 1.0) Then stats.RejectCount = 4
        If (stats.EffectStep < 0.0 Or stats.EffectStep > 1.0) Then stats.RejectCount = 4
        If (stats.Variance < 0.0 Or stats.Variance > 1.0) Then stats.RejectCount = 4
    End Sub

End Module
End Namespace
