' Supports a one-proportion test: it converts effect sizes to proportions and back, sets up a
' search row, and works out power and actual alpha. Effects are read as a direct value, a
' difference, a ratio or an odds ratio against a baseline. The setup routines read columns 1 to 6
' of a criteria row into a PASSProp1aType record. ComputeMainResults then fills its exact
' rejection counts and critical values. EvaluateTrials needs those fields and scores the exact
' test in T(0) and the normal-approximation tests in T(1) onward. MinDoubleLimit is passed through
' as a sentinel that stands for "no value".
Namespace Charting
    Module ProportionMath2
        ''' <summary>
        ''' Only mode 0 does anything; for any other mode the proportion is left as it was.
        ''' </summary>
        Public Sub TransformEffect(ByRef mode As Integer, ByRef effectType As Integer, ByRef baseline As Double, ByRef effect As Double, ByRef proportion As Double)
            If mode = 0 Then
                If effect = AppGlobals.MinDoubleLimit Or baseline = AppGlobals.MinDoubleLimit Then
                    proportion = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                Select Case effectType
                    Case 0
                        proportion = effect
                    Case 1
                        proportion = effect + baseline
                    Case 2
                        proportion = effect * baseline
                    Case Else
                        'Odds ratio
                        proportion = effect * baseline / (1 - baseline)
                        proportion = proportion / (1 + proportion)
                End Select
                ' The result is kept strictly inside (0, 1) so that later variance and tail calls
                ' get a usable proportion.
                If proportion <= 0 Then proportion = 0.00000001
                If proportion >= 1 Then proportion = 0.99999999
            End If
        End Sub

        Public Sub TransformEffectPair(ByRef mode As Integer, ByRef effectType As Integer, ByRef baseline As Double, ByRef effect As Double, ByRef lowerProportion As Double, ByRef upperProportion As Double)
            If mode = 0 Then
                If effect = AppGlobals.MinDoubleLimit Or baseline = AppGlobals.MinDoubleLimit Then
                    lowerProportion = AppGlobals.MinDoubleLimit
                    upperProportion = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                ' Each effect form gives a pair of limits around the baseline, one on each side. A
                ' difference is subtracted and added, a ratio divides and multiplies, and an odds
                ' ratio uses both the effect and its reciprocal.
                Select Case effectType
                    Case 0
                        upperProportion = effect
                        lowerProportion = baseline
                    Case 1
                        lowerProportion = baseline - effect
                        upperProportion = baseline + effect
                    Case 2
                        lowerProportion = baseline / effect
                        upperProportion = baseline * effect
                    Case Else
                        'Odds ratio
                        lowerProportion = effect * baseline / (1 - baseline)
                        lowerProportion = lowerProportion / (1 + lowerProportion)
                        upperProportion = 1 / effect * baseline / (1 - baseline)
                        upperProportion = upperProportion / (1 + upperProportion)
                End Select
                ' An odds ratio above 1 puts the first result above the second: with a baseline of
                ' 0.5 and an effect of 2 the results are 2/3 and 1/3. The swap puts them back in
                ' order.
                If lowerProportion > upperProportion Then SpecialFunctions.SwapDoubles(lowerProportion, upperProportion)
                ' Limits are clamped to the range 0.000001 to 0.999999; a baseline of 0.5 with a
                ' ratio of 2 gives an upper value of 1.0, which is clamped to 0.999999.
                If lowerProportion <= 0 Then lowerProportion = 0.000001
                If upperProportion <= 0 Then upperProportion = 0.000001
                If lowerProportion >= 1 Then lowerProportion = 0.999999
                If upperProportion >= 1 Then upperProportion = 0.999999
            End If
        End Sub

        Public Sub SetupTestParameters(ByRef row As Integer, ByRef criteria As Double(,), ByRef state As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
            state.Finish = 0
            state.iter = 0
            ' Column 6 holds the baseline. Column 1 is read through MarginType as the null
            ' proportion, and column 2 through ParmType as the alternative proportion.
            TransformEffect(0, settings.MarginType, criteria(6, row), criteria(1, row), state.P0)
            TransformEffect(0, settings.ParmType, criteria(6, row), criteria(2, row), state.P1)
            state.N = criteria(3, row)
            If state.N < 1 Then state.N = 1
            state.Alpha = criteria(4, row)
            state.Beta = criteria(5, row)
            state.Power = 1 - state.Beta
            state.Old1 = AppGlobals.MinDoubleLimit
            state.Old2 = AppGlobals.MinDoubleLimit
            ' This has to run last, because it reads P0, N and Alpha, which are set just above.
            ComputeMainResults(state, settings)
        End Sub

        ''' <summary>
        ''' The mode chooses which of proportion, baseline and effect is solved from the other two.
        ''' boundFlag reports a clamp: 1 for the low end and 2 for the high end.
        ''' </summary>
        Public Sub InvertTransform(ByRef mode As Integer, ByRef effectType As Integer, ByRef effect As Double, ByRef baseline As Double, ByRef proportion As Double, ByRef boundFlag As Integer)
            boundFlag = 0
            If mode = 0 Then
                'Proportion from effect and baseline
                If effect = AppGlobals.MinDoubleLimit Then
                    proportion = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                Select Case effectType
                    Case 0
                        proportion = effect
                    Case 1
                        proportion = effect + baseline
                        ' For a difference or a ratio, clamping the proportion also rewrites the
                        ' caller's effect so that the two still agree. A baseline of 0.5 with a
                        ' difference of 0.6 becomes a proportion of 0.99999999, an effect of
                        ' 0.49999999, and boundFlag 2.
                        If proportion <= 0 Then
                            proportion = 0.00000001
                            effect = proportion - baseline
                            boundFlag = 1
                        End If
                        If proportion >= 1 Then
                            proportion = 0.99999999
                            effect = proportion - baseline
                            boundFlag = 2
                        End If
                    Case 2
                        proportion = effect * baseline
                        If proportion <= 0 Then
                            proportion = 0.00000001
                            effect = proportion / baseline
                            boundFlag = 1
                        End If
                        If proportion >= 1 Then
                            proportion = 0.99999999
                            effect = proportion / baseline
                            boundFlag = 2
                        End If
                    Case Else
                        proportion = effect * baseline / (1 - baseline)
                        proportion = proportion / (1 + proportion)
                End Select
            ElseIf mode = 1 Then
                'Baseline from effect and proportion
                If effect = AppGlobals.MinDoubleLimit Then
                    baseline = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                Select Case effectType
                    Case 0
                        baseline = effect
                    Case 1
                        baseline = proportion - effect
                    Case 2
                        ' An effect of zero gives a baseline of 1, which the clamp below turns
                        ' into 0.99999999 with boundFlag 2.
                        If effect = 0 Then
                            baseline = 1
                        Else
                            baseline = proportion / effect
                        End If
                    Case Else
                        ' The proportion's odds are divided by the odds ratio to give the
                        ' baseline's odds.
                        baseline = 1 / effect * proportion / (1 - proportion)
                        baseline = baseline / (1 + baseline)
                End Select
                If baseline <= 0 Then
                    baseline = 0.00000001
                    boundFlag = 1
                End If
                If baseline >= 1 Then
                    baseline = 0.99999999
                    boundFlag = 2
                End If
            Else
                'Effect from baseline and proportion
                If baseline = AppGlobals.MinDoubleLimit Or proportion = AppGlobals.MinDoubleLimit Then
                    effect = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                Select Case effectType
                    Case 0
                        effect = proportion
                    Case 1
                        effect = proportion - baseline
                    Case 2
                        If baseline = 0 Then
                            effect = AppGlobals.MinDoubleLimit
                        Else
                            effect = proportion / baseline
                        End If
                    Case Else
                        ' The odds ratio needs finite odds on both sides. A proportion of 2/3 and
                        ' a baseline of 0.5 give 2 / 1 = 2; otherwise the sentinel is returned.
                        If proportion < 1 And baseline < 1 And baseline > 0 Then
                            effect = proportion / (1 - proportion)
                            effect = effect / (baseline / (1 - baseline))
                        Else
                            effect = AppGlobals.MinDoubleLimit
                        End If
                End Select
            End If
        End Sub

        Public Sub EvaluateTrials(ByRef state As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
            Dim betaAtCount As Double, alphaAtCount As Double
            ' AltHypo 1 is the upper-tailed test and 2 the lower-tailed test; any other value is
            ' two-sided. ComputeTailBound at the rejection counts from ComputeMainResults, taken
            ' under P1, gives the exact test's beta and power in T(0).
            Select Case settings.AltHypo
                Case 1
                    state.BetaTrial = TailProbability.ComputeTailBound(state.R0, state.N, state.P1, settings.PopN)
                    state.PowerTrial = 1 - state.BetaTrial
                    state.T(0).Beta = state.BetaTrial
                    state.T(0).Power = 1 - state.T(0).Beta
                Case 2
                    state.PowerTrial = TailProbability.ComputeTailBound(state.R0, state.N, state.P1, settings.PopN)
                    state.BetaTrial = 1 - state.PowerTrial
                    state.T(0).Beta = state.BetaTrial
                    state.T(0).Power = state.PowerTrial
                Case Else
                    Dim lowerTail As Double = TailProbability.ComputeTailBound(state.R01, state.N, state.P1, settings.PopN)
                    Dim upperTail As Double = TailProbability.ComputeTailBound(state.R02, state.N, state.P1, settings.PopN)
                    ' In the two-sided case, beta is the tail value at R02 minus the tail value at
                    ' R01, which is the acceptance band under P1.
                    state.BetaTrial = upperTail - lowerTail
                    state.PowerTrial = 1 - state.BetaTrial
                    state.T(0).Beta = state.BetaTrial
                    state.T(0).Power = state.PowerTrial
            End Select

            Dim testIndex As Integer, accepted As Integer, successCount As Integer, trialCount As Integer, betaDone As Integer, alphaDone As Integer
            ' CInt rounds a fractional N to the nearest whole number of trials.
            trialCount = CInt(state.N)
            ' Every success count from 0 to N is enumerated only when the approximate tests are
            ' wanted. T must hold indices 1 to 5, because all five statistics are written on each
            ' pass.
            If settings.ComputeAllTests Or settings.WhichTest <> 0 Then
                For testIndex = 1 To state.NumTests
                    state.T(testIndex).Beta = 0
                    state.T(testIndex).ActAlpha = 0
                Next
                For successCount = 0 To trialCount
                    ComputeTestStatistics(successCount, state.P0, state.N, state.T(1).ZCalc, state.T(2).ZCalc, state.T(3).ZCalc, state.T(4).ZCalc, state.T(5).ZCalc)
                    betaDone = 0
                    alphaDone = 0
                    For testIndex = 1 To state.NumTests
                        accepted = 0
                        Select Case settings.AltHypo
                            Case 1
                                If state.T(testIndex).ZCalc <= state.T(testIndex).ZCrit Then accepted = 1
                            Case 2
                                If state.T(testIndex).ZCalc >= state.T(testIndex).ZCrit Then accepted = 1
                            Case Else
                                ' Each test's acceptance region: at or below the critical value,
                                ' at or above it (for alpha as the level, that value is usually
                                ' negative), or within plus or minus it.
                                If state.T(testIndex).ZCalc >= -state.T(testIndex).ZCrit And state.T(testIndex).ZCalc <= state.T(testIndex).ZCrit Then accepted = 1
                        End Select
                        If accepted = 1 Then
                            ' The two flags make the per-count probabilities under P1 and P0 be
                            ' computed once per count. Every test that accepts this count then
                            ' reuses them.
                            If betaDone = 0 Then
                                betaDone = 1
                                betaAtCount = TailProbability.ComputeExactProbability(0, successCount, trialCount, state.P1)
                            End If
                            If alphaDone = 0 Then
                                alphaDone = 1
                                alphaAtCount = TailProbability.ComputeExactProbability(0, successCount, trialCount, state.P0)
                            End If
                            state.T(testIndex).Beta = state.T(testIndex).Beta + betaAtCount
                            state.T(testIndex).ActAlpha = state.T(testIndex).ActAlpha + alphaAtCount
                        End If
                    Next
                Next
                For testIndex = 1 To state.NumTests
                    ' The sums are capped at 1. ActAlpha then becomes 1 minus the accepted mass
                    ' under P0, which is the test's rejection rate under the null.
                    If state.T(testIndex).Beta > 1 Then state.T(testIndex).Beta = 1
                    state.T(testIndex).Power = 1 - state.T(testIndex).Beta
                    If state.T(testIndex).ActAlpha > 1 Then state.T(testIndex).ActAlpha = 1
                    state.T(testIndex).ActAlpha = 1 - state.T(testIndex).ActAlpha
                Next
            End If
            ' When WhichTest is 0, these read T(0), which is the exact test filled in above.
            state.BetaTrial = state.T(settings.WhichTest).Beta
            state.PowerTrial = state.T(settings.WhichTest).Power
            state.ActAlpha = state.T(settings.WhichTest).ActAlpha
        End Sub

        Public Sub ComputeAltPower(ByRef alpha As Double, ByRef proportion As Double, ByRef sampleSize As Double, ByRef bound As Double, ByRef lowerBound As Double, ByRef upperBound As Double,
                                   ByRef beta As Double, ByRef power As Double, ByRef settings As SampleSizeTypes.PassProp1Type)
            ' This matches the first block of EvaluateTrials, but takes the bounds and the
            ' proportion as arguments instead of the state record.
            Select Case settings.AltHypo
                Case 1
                    beta = TailProbability.ComputeTailBound(bound, sampleSize, proportion, settings.PopN)
                    power = 1 - beta
                Case 2
                    power = TailProbability.ComputeTailBound(bound, sampleSize, proportion, settings.PopN)
                    beta = 1 - power
                Case Else
                    Dim lowerTail As Double = TailProbability.ComputeTailBound(lowerBound, sampleSize, proportion, settings.PopN)
                    Dim upperTail As Double = TailProbability.ComputeTailBound(upperBound, sampleSize, proportion, settings.PopN)
                    beta = upperTail - lowerTail
                    power = 1 - beta
            End Select
        End Sub

        Public Sub ComputeExactBounds(ByRef alpha As Double, ByRef actualAlpha As Double, ByRef sampleSize As Double, ByRef proportion As Double, ByRef bound As Double,
                                      ByRef lowerBound As Double, ByRef upperBound As Double, ByRef settings As SampleSizeTypes.PassProp1Type)
            ' A zero proportion leaves every output as it was.
            If proportion = 0 Then Exit Sub
            Dim level As Double
            Select Case settings.AltHypo
                Case 1
                    level = 1 - alpha
                    bound = CDbl(TailProbability.FindQuantile(level, sampleSize, proportion, settings.PopN))
                    actualAlpha = 1 - TailProbability.ComputeTailBound(bound, sampleSize, proportion, settings.PopN)
                Case 2
                    level = alpha
                    bound = CDbl(TailProbability.FindQuantile(level, sampleSize, proportion, settings.PopN))
                    ' Stepping one count below the quantile keeps that count outside the lower
                    ' rejection region; a quantile of 0 would give -1, so the bound is held at 0.
                    bound = bound - 1
                    If bound < 0 Then bound = 0
                    actualAlpha = TailProbability.ComputeTailBound(bound, sampleSize, proportion, settings.PopN)
                Case Else
                    ' Alpha is split evenly between the tails. The lower bound is stepped down the
                    ' same way as the lower-tailed case, and the bounds are swapped if they cross.
                    level = alpha / 2
                    lowerBound = CDbl(TailProbability.FindQuantile(level, sampleSize, proportion, settings.PopN))
                    lowerBound = lowerBound - 1
                    If lowerBound < 0 Then lowerBound = 0
                    upperBound = CDbl(TailProbability.FindQuantile(1 - level, sampleSize, proportion, settings.PopN))
                    If lowerBound > upperBound Then SpecialFunctions.SwapDoubleValues(lowerBound, upperBound)
                    ' The actual alpha is 1 minus the tail-value difference between the two bounds
                    ' under the null proportion.
                    actualAlpha = 1 - (TailProbability.ComputeTailBound(upperBound, sampleSize, proportion, settings.PopN) - TailProbability.ComputeTailBound(lowerBound, sampleSize, proportion, settings.PopN))
            End Select
        End Sub

        Public Sub ComputeMainResults(ByRef state As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
            Dim tCrit As Double, zCrit As Double
            Dim level As Double, upperLevel As Double
            Dim testIndex As Integer
            Dim df As Double
            ' When P0 is 0 or below, nothing is computed. The rejection counts stay as they were,
            ' and zCrit and tCrit keep their default of zero, so every test gets a critical value
            ' of 0.
            If state.P0 > 0 Then
                Select Case settings.AltHypo
                    Case 1
                        level = 1 - state.Alpha
                        state.R0 = CDbl(TailProbability.FindQuantile(level, state.N, state.P0, settings.PopN))
                        state.ActAlpha = 1 - TailProbability.ComputeTailBound(state.R0, state.N, state.P0, settings.PopN)
                        state.T(0).ActAlpha = state.ActAlpha
                        zCrit = SpecialFunctions2.NormalQuantileIterative(level)
                        ' The t quantile uses N - 1 degrees of freedom, with at least 1, so that N
                        ' = 1 still gets a finite quantile.
                        If state.N >= 2 Then
                            df = state.N - 1
                            tCrit = SpecialFunctions2.StudentTQuantile(level, df)
                        Else
                            df = 1
                            tCrit = SpecialFunctions2.StudentTQuantile(level, df)
                        End If
                    Case 2
                        level = state.Alpha
                        state.R0 = CDbl(TailProbability.FindQuantile(level, state.N, state.P0, settings.PopN))
                        state.R0 = state.R0 - 1
                        If state.R0 < 0 Then state.R0 = 0
                        state.ActAlpha = TailProbability.ComputeTailBound(state.R0, state.N, state.P0, settings.PopN)
                        state.T(0).ActAlpha = state.ActAlpha
                        zCrit = SpecialFunctions2.NormalQuantileIterative(level)
                        If state.N >= 2 Then
                            df = state.N - 1
                            tCrit = SpecialFunctions2.StudentTQuantile(level, df)
                        Else
                            df = 1
                            tCrit = SpecialFunctions2.StudentTQuantile(level, df)
                        End If
                    Case Else
                        level = state.Alpha / 2
                        state.R01 = CDbl(TailProbability.FindQuantile(level, state.N, state.P0, settings.PopN))
                        state.R01 = state.R01 - 1
                        If state.R01 < 0 Then state.R01 = 0
                        upperLevel = 1 - level
                        state.R02 = CDbl(TailProbability.FindQuantile(upperLevel, state.N, state.P0, settings.PopN))
                        If state.R01 > state.R02 Then SpecialFunctions.SwapDoubles(state.R01, state.R02)
                        state.ActAlpha = 1 - (TailProbability.ComputeTailBound(state.R02, state.N, state.P0, settings.PopN) - TailProbability.ComputeTailBound(state.R01, state.N, state.P0, settings.PopN))
                        state.T(0).ActAlpha = state.ActAlpha
                        ' Both two-sided critical values are stored as magnitudes. For example,
                        ' alpha 0.05 gives a level of 0.025 and a zCrit of about 1.96, and
                        ' EvaluateTrials compares against plus and minus that value.
                        zCrit = Math.Abs(SpecialFunctions2.NormalQuantileIterative(level))
                        If state.N >= 2 Then
                            df = state.N - 1
                            tCrit = Math.Abs(SpecialFunctions2.StudentTQuantile(level, df))
                        Else
                            df = 1
                            tCrit = Math.Abs(SpecialFunctions2.StudentTQuantile(level, df))
                        End If
                End Select
            End If
            For testIndex = 1 To state.NumTests
                Select Case testIndex
                    Case 1, 2, 3, 4
                        state.T(testIndex).ZCrit = zCrit
                    ' Test 5 is the statistic whose standard error uses n - 1 (zUnbiased from
                    ' ComputeTestStatistics), so it is compared with the t quantile; every other
                    ' test uses the normal quantile.
                    Case 5
                        state.T(testIndex).ZCrit = tCrit
                    Case Else
                        state.T(testIndex).ZCrit = zCrit
                End Select
            Next
        End Sub

        Public Sub ComputeTestStatistics(ByRef successCount As Integer, ByRef p0 As Double, ByRef sampleSize As Double, ByRef zNull As Double, ByRef zNullCorrected As Double,
                                         ByRef zSample As Double, ByRef zSampleCorrected As Double, ByRef zUnbiased As Double)
            ' A sample size of zero or less, or a null proportion outside (0, 1), gives a zero
            ' null standard error, so all five statistics are set to zero.
            If sampleSize <= 0 Or p0 <= 0 Or p0 >= 1 Then
                zNull = 0
                zNullCorrected = 0
                zSample = 0
                zSampleCorrected = 0
                zUnbiased = 0
                Exit Sub
            End If
            Dim correction As Double, adjustedP As Double
            Dim sampleP As Double = successCount / sampleSize
            ' Counts of 0 or n are moved half a success inward so that the sample-based variance
            ' is not zero: n = 20 with 0 successes gives 0.025.
            If successCount = 0 Then
                adjustedP = 0.5 / sampleSize
            ElseIf successCount = CInt(sampleSize) Then
                adjustedP = 1 - 0.5 / sampleSize
            Else
                adjustedP = sampleP
            End If
            Dim variance As Double
            Dim nullSE As Double = Math.Sqrt(p0 * (1 - p0) / sampleSize)
            Dim sampleSE As Double
            Dim unbiasedSE As Double
            If sampleSize >= 1 Then
                variance = adjustedP * (1 - adjustedP)
                sampleSE = Math.Sqrt(variance / sampleSize)
                If sampleSize > 1 Then
                    unbiasedSE = Math.Sqrt(variance / (sampleSize - 1))
                Else
                    unbiasedSE = sampleSE
                End If
            Else
                ' A sample size between 0 and 1 falls back to the null standard error for both
                ' sample-based statistics.
                sampleSE = nullSE
                unbiasedSE = nullSE
            End If
            'Continuity correction
            If adjustedP <= p0 Then
                correction = 0.5 / sampleSize
            Else
                correction = -0.5 / sampleSize
            End If
            ' The correction is dropped when it would carry the estimate past p0. Example: n = 20,
            ' p0 = 0.5 and 12 successes give 0.6 - 0.025. zNullCorrected = 0.075 / 0.1118 ≈ 0.67,
            ' while zNull uses the raw proportion: 0.1 / 0.1118 ≈ 0.89.
            If Math.Abs(adjustedP - p0) < Math.Abs(correction) Then correction = 0
            zNull = (sampleP - p0) / nullSE
            zNullCorrected = (adjustedP - p0 + correction) / nullSE
            zSample = (adjustedP - p0) / sampleSE
            zSampleCorrected = (adjustedP - p0 + correction) / sampleSE
            zUnbiased = (adjustedP - p0) / unbiasedSE
        End Sub

        Public Sub LoadRowParameters(ByRef finished As Integer, ByRef iteration As Integer, ByRef row As Integer, ByRef old1 As Double, ByRef old2 As Double,
                                     ByRef p0 As Double, ByRef p1 As Double, ByRef alpha As Double, ByRef beta As Double, ByRef sampleSize As Double,
                                     ByRef criteria As Double(,), ByRef power As Double, ByRef bound As Double, ByRef lowerBound As Double, ByRef upperBound As Double,
                                     ByRef settings As SampleSizeTypes.PassProp1Type)
            Dim actualAlpha As Double
            finished = 0
            iteration = 0
            ' Columns 1 to 5 hold the null proportion, the alternative proportion, the sample
            ' size, alpha and beta; alpha is taken as stored, with no clamping.
            p0 = criteria(1, row)
            p1 = criteria(2, row)
            sampleSize = criteria(3, row)
            If sampleSize < 1 Then sampleSize = 1
            alpha = criteria(4, row)
            beta = criteria(5, row)
            power = 1 - beta
            ' Only the bounds are kept; the actual alpha worked out here is thrown away.
            ComputeExactBounds(alpha, actualAlpha, sampleSize, p0, bound, lowerBound, upperBound, settings)
            old1 = AppGlobals.MinDoubleLimit
            old2 = AppGlobals.MinDoubleLimit
        End Sub

        Public Sub InitializeSearchState(ByRef row As Integer, ByRef criteria As Double(,), ByRef state As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
            Dim boundFlag As Integer
            state.Finish = 0
            state.iter = 0
            ' When solving for P0, the search starts halfway between P1 and the end chosen by
            ' Search. P1 = 0.4 gives 0.2 when Search is 0, or 0.7 otherwise.
            If settings.SolveFor = 1 Then
                state.P1 = criteria(2, row)
                If settings.Search = 0 Then
                    state.P0 = state.P1 / 2
                Else
                    state.P0 = (1 + state.P1) / 2
                End If
                ' This overwrites the row's column 1 with P1.
                criteria(1, row) = state.P1
            Else
                state.P0 = criteria(1, row)
                ' The criteria element is passed by reference. A clamp inside InvertTransform, for
                ' a difference or a ratio, can therefore rewrite the stored effect in column 2;
                ' the returned boundFlag is not used.
                InvertTransform(0, settings.ParmType, criteria(2, row), state.P0, state.P1, boundFlag)
            End If
            state.N = criteria(3, row)
            If state.N < 1 Then state.N = 1
            state.Alpha = criteria(4, row)
            state.Beta = criteria(5, row)
            state.Power = 1 - state.Beta
            state.Old1 = AppGlobals.MinDoubleLimit
            state.Old2 = AppGlobals.MinDoubleLimit
            ' This runs last, after P0, N and Alpha are set, as in SetupTestParameters.
            ComputeMainResults(state, settings)
        End Sub

    End Module
End Namespace
