' Runs a Monte Carlo study of pairwise comparisons in a one-way design, plus two small helpers
' that read a results column and turn a ratio of two scales into power and beta.
' InitializeTrialState must run first: it reads one column of the results matrix into the design,
' derives per-group sample sizes, fills the critical values in design.Q through
' ComputeCriticalValues, and optionally builds master arrays of values. RunSimulation then draws
' null and alternative data each trial, either fresh or resampled from those masters, and passes
' each set to TallyTestPairs, which adds to counters in design.H.Sim. After the last trial,
' RunSimulation turns those counters into per-pair and per-trial power, beta and alpha rates.
Imports System.math

Namespace Charting
Module SimulationKernels

    ''' <summary>
    ''' Scores one trial's data for one test. Only pairs of group 1 with each later group are
    ''' tested, because every outer loop runs from 1 to 1. Each testable pair adds 1 to NCount, and
    ''' adds 1 to PCount when its statistic is at or below criticalValues(testIndex). In decisions,
    ''' 1 marks a rejection, 0 none and -1 a pair that could not be tested. Decisions are then
    ''' crossed with status into a 2x2 table indexed (truth, decision), and the table is added to
    ''' the running totals in details(testIndex).
    ''' </summary>
    Public Sub TallyTestPairs(ByRef testIndex As Integer, ByRef alpha As Double, ByRef numGroups As Integer, ByRef data As Double(,), ByRef groupN As Double(), ByRef criticalValues As Double(), ByRef pairCritical As Double(,), ByRef status As Integer(,), ByRef details As SampleSizeTypes.MCSimDetailType())
        Dim distances As Double(,)
        Dim decisions As Integer(,)
        Dim table As Integer(,)
        Dim grp, first, second, truth, decision, obs As Integer

        Dim counts() As Integer
        Dim means() As Double
        Dim mse, sse, stat As Double

        Select Case testIndex
            Case 0
                ' The arrays are sized numGroups + 1 so that counts(0) can collect the total
                ' observation count across groups.
                ReDim means(numGroups)
                ReDim counts(numGroups)
                For grp = 1 To numGroups
                    ' The group size arrives as a Double and is converted to an integer so it can
                    ' bound the observation loop.
                    counts(grp) = CShort(groupN(grp))
                    counts(0) += counts(grp)
                    For obs = 1 To counts(grp)
                        means(grp) += data(grp, obs)
                    Next obs
                Next grp
                For grp = 1 To numGroups
                    ' Dividing by a zero group size gives a non-finite mean; such pairs are then
                    ' kept out of the test by the groupN > 0 check below.
                    means(grp) = means(grp) / groupN(grp)
                Next grp
                sse = 0.0
                For grp = 1 To numGroups
                    For obs = 1 To counts(grp)
                        Dim dev As Double
                        dev = data(grp, obs) - means(grp)
                        sse += dev * dev
                    Next obs
                Next grp
                ' Pooled within-group variance with total N minus the number of groups as divisor;
                ' for 3 groups of 5 observations, sse is divided by 12.
                mse = sse / (counts(0) - numGroups)
                ReDim decisions(numGroups, numGroups)
                For first = 1 To 1
                    For second = first + 1 To numGroups
                        ' A pair is tested only when the pooled variance is positive and both
                        ' groups have observations; otherwise it is marked -1, so it adds nothing
                        ' to NCount or to the 2x2 table.
                        If (mse > 0.0) And (groupN(first) > 0.0) And (groupN(second) > 0.0) Then
                            details(testIndex).NCount(first, second) += 1
                            ' Example: means 10 and 7, mse 4, 5 observations in each group gives
                            ' sqrt(4 * 0.4) = 1.265 and a statistic of about 2.37.
                            stat = Abs((means(first) - means(second)) / Math.Sqrt(mse * ((1.0 / groupN(first)) + (1.0 / groupN(second)))))
                            If stat <= criticalValues(testIndex) Then
                                details(testIndex).PCount(first, second) += 1
                            Else
                                decisions(first, second) = 1
                            End If
                        Else
                            decisions(first, second) = -1
                        End If
                        ' Mirrored so that decisions stays symmetric.
                        decisions(second, first) = decisions(first, second)
                    Next second
                Next first
            Case 1
                ' Here the statistic is read straight from distances(first, second), filled by
                ' ComputePairwiseDistances; only the group sizes are checked, not a variance.
                ModelAnalysis.ComputePairwiseDistances(1, numGroups, data, groupN, distances)
                ReDim decisions(numGroups, numGroups)
                For first = 1 To 1
                    For second = first + 1 To numGroups
                        If (groupN(first) > 0.0) And (groupN(second) > 0.0) Then
                            details(testIndex).NCount(first, second) += 1
                            stat = distances(first, second)
                            If stat <= criticalValues(testIndex) Then
                                details(testIndex).PCount(first, second) += 1
                            Else
                                decisions(first, second) = 1
                            End If
                        Else
                            decisions(first, second) = -1
                        End If
                        decisions(second, first) = decisions(first, second)
                    Next second
                Next first
            Case 2
        End Select

        ' A fresh 2x2 table each call, so only this trial's pairs are counted before they are
        ' added to Cnt.
        ReDim table(1, 1)
        For first = 1 To 1
            For second = first + 1 To numGroups
                truth = status(first, second)
                decision = decisions(first, second)
                ' table(0,0) counts equal pairs kept, (1,1) true differences found, (0,1) false
                ' rejections and (1,0) missed differences; untestable pairs are skipped.
                If decision >= 0 Then table(truth, decision) += 1
            Next second
        Next first
        details(testIndex).Cnt(0, 0) += table(0, 0)
        details(testIndex).Cnt(1, 1) += table(1, 1)
        details(testIndex).Cnt(0, 1) += table(0, 1)
        details(testIndex).Cnt(1, 0) += table(1, 0)
        ' Trial-level tallies: Pairs(0) counts trials with at least one true difference found,
        ' Pairs(1) trials with no true difference missed, Pairs(2) trials with any rejection at
        ' all.
        If table(1, 1) > 0 Then details(testIndex).Pairs(0) += 1
        If table(1, 0) = 0 Then details(testIndex).Pairs(1) += 1
        If (table(0, 1) > 0) Or (table(1, 1) > 0) Then details(testIndex).Pairs(2) += 1
        ' Pairs(3) counts every call, so it is the denominator RunSimulation divides the other
        ' three by.
        details(testIndex).Pairs(3) += 1
    End Sub

    ''' <summary>
    ''' Fills critical(0) and critical(1), one value per test; the Case 2 branch writes nothing.
    ''' </summary>
    Public Sub ComputeCriticalValues(ByRef alpha As Double, ByRef numGroups As Integer, ByRef sampleSizes() As Double, ByRef critical() As Double)

        Dim adjAlpha As Double
        Dim grp, testIdx As Integer
        Dim sizes(numGroups) As Integer

        For grp = 1 To numGroups
            sizes(grp) = CInt(sampleSizes(grp))
        Next

        ' The first and last group sizes are swapped before use: sizes 10, 20, 30 are passed on as
        ' 30, 20, 10; sizes(0) stays 0.
        sizes(1) = CInt(sampleSizes(numGroups))
        sizes(numGroups) = CInt(sampleSizes(1))

        For testIdx = 0 To 1
            Select Case testIdx
                Case 0
                    ' 1 - alpha is passed as the confidence level, and the result is written into
                    ' critical(0) by reference.
                    RankTests.ComputeDistributionCoefficients(3, numGroups, (1.0 - alpha), sizes, critical(testIdx))
                Case 1
                    ' Alpha is divided by 2(k - 1); with alpha 0.05 and 3 groups adjAlpha is
                    ' 0.0125, so the quantile is taken at 0.9875.
                    adjAlpha = alpha / (numGroups + numGroups - 2)
                    critical(testIdx) = SpecialFunctions2.NormalQuantileIterative(1.0 - adjAlpha)
                Case 2
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Runs nullGroups(1).N trials for the design prepared by InitializeTrialState, which supplies
    ''' design.N, design.MaxN, design.Q and, when used, the master arrays. Null data is scored into
    ''' design.H.Sim.Al and alternative data into design.H.Sim.Pwr.
    ''' </summary>
    Public Sub RunSimulation(ByRef nullMaster(,) As Double, ByRef altMaster(,) As Double, ByRef design As SimulationMethods.PASSM1SimTypeb, ByRef settings As SampleSizeTypes.Pass1WaySimType, ByRef nullGroups() As SimulationMethods.SimDataType, ByRef altGroups() As SimulationMethods.SimDataType, ByRef panel As PASS_2010.PanelFrm)
        Dim df As Double
        Dim grp, first As Integer
        Dim second As Object
        Dim pick, obs, trial, n, trials, masterSize As Integer
        Dim tukeyCrit As Double(,)
        Dim sizeText As String
        Dim avg As Double
        Dim test As Integer
        Dim value As Double
        Dim nullData, altData As Double(,)
        Dim samples() As Double

        ' The per-test counters are reallocated here, so counts from any earlier run are cleared.
        ReDim design.H.Sim.Al(settings.NumTests - 1)
        ReDim design.H.Sim.Pwr(settings.NumTests - 1)
        For test = 0 To settings.NumTests - 1
            ReDim design.H.Sim.Al(test).Cnt(1, 1)
            ReDim design.H.Sim.Al(test).Pairs(3)
            ReDim design.H.Sim.Al(test).PCount(settings.NGroups, settings.NGroups)
            ReDim design.H.Sim.Al(test).NCount(settings.NGroups, settings.NGroups)
            ReDim design.H.Sim.Pwr(test).Cnt(1, 1)
            ReDim design.H.Sim.Pwr(test).Pairs(3)
            ReDim design.H.Sim.Pwr(test).PCount(settings.NGroups, settings.NGroups)
            ReDim design.H.Sim.Pwr(test).NCount(settings.NGroups, settings.NGroups)
        Next

        ReDim design.H.AlphaTrial(settings.NumTests - 1, settings.NGroups, settings.NGroups)
        ReDim design.H.BetaTrial(settings.NumTests - 1, settings.NGroups, settings.NGroups)
        ReDim design.H.PowerTrial(settings.NumTests - 1, settings.NGroups, settings.NGroups)

        ReDim design.H.Status(settings.NGroups, settings.NGroups)

        ' A pair (1, second) is marked truly different when the alternative means differ by more
        ' than MinDiff; means 5 and 5.3 with MinDiff 0.2 give 1. All other pairs stay 0.
        For first = 1 To 1
            For second = first + 1 To settings.NGroups
                If Abs(altGroups(first).Mean - altGroups(second).Mean) > settings.MinDiff Then
                    design.H.Status(first, second) = 1
                    design.H.Status(second, first) = 1
                End If
            Next
        Next

        ' Filled only when test 2 is active, with the two group sizes minus 2 as degrees of
        ' freedom; the matrix is passed to TallyTestPairs as pairCritical.
        If settings.TestActive(2) <> 0 Then
            ReDim tukeyCrit(settings.NGroups, settings.NGroups)
            For first = 1 To 1
                For second = first + 1 To settings.NGroups
                    df = design.N(first) + design.N(second) - 2
                    tukeyCrit(first, second) = SpecialFunctions2.BrentInverseSolve(1.0 - settings.Alpha, settings.NGroups, df)
                    tukeyCrit(second, first) = tukeyCrit(first, second)
                Next
            Next
        End If

        ' NCnt on group 1 counts completed trials and becomes the divisor after the loop.
        nullGroups(1).NCnt = 0

        ' A master size of 0 selects fresh sampling each trial; a positive size resamples from the
        ' master arrays built by InitializeTrialState.
        masterSize = nullGroups(1).NMaster
        ' Sized by MaxN so that the largest group's sample fits in each row.
        ReDim nullData(settings.NGroups, design.MaxN)
        ReDim altData(settings.NGroups, design.MaxN)
        ' Running totals across trials start from zero.
        For grp = 1 To settings.NGroups
            nullGroups(grp).MeanT = 0.0
            nullGroups(grp).SumT = 0.0
            nullGroups(grp).CntT = 0.0
            nullGroups(grp).SST = 0.0
            altGroups(grp).MeanT = 0.0
            altGroups(grp).SumT = 0.0
            altGroups(grp).CntT = 0.0
            altGroups(grp).SST = 0.0
        Next

        For trial = 1 To nullGroups(1).N

            ' Every 20th trial the notes panel shows the trial count and each group's size.
            If (trial Mod 20) = 0 Then

                sizeText = ""

                For grp = 1 To settings.NGroups
                    sizeText = sizeText & StringTable5.GetResourceId(1246197) & grp & StringTable5.GetResourceId(76574) & design.N(grp)
                Next grp

                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1135767) & trial & StringTable5.GetResourceId(147461) & nullGroups(1).N & StringTable5.GetResourceId(1246202) & sizeText)
                AppHelpers.ShowErrorInReport()

            End If

            'Initial calculations for trial
            Select Case masterSize
                Case 0
                    For grp = 1 To settings.NGroups
                        'Simulate data
                        n = CInt(design.N(grp))
                        Sampler.FillMeanSamples(n, nullGroups(grp), samples)
                        ' Despite their names, MeanData collects the sum and SDData the sum of
                        ' squares of the trial's values.
                        nullGroups(grp).MeanData = 0.0
                        nullGroups(grp).SDData = 0.0
                        For obs = 1 To n
                            value = samples(obs)
                            nullData(grp, obs) = value
                            nullGroups(grp).MeanData = nullGroups(grp).MeanData + value
                            nullGroups(grp).SDData = nullGroups(grp).SDData + value * value
                        Next obs

                        Sampler.FillMeanSamples(n, altGroups(grp), samples)
                        altGroups(grp).MeanData = 0.0
                        altGroups(grp).SDData = 0.0
                        For obs = 1 To n
                            value = samples(obs)
                            altData(grp, obs) = value
                            altGroups(grp).MeanData = altGroups(grp).MeanData + value
                            altGroups(grp).SDData = altGroups(grp).SDData + value * value
                        Next obs

                    Next grp

                Case Else
                    For grp = 1 To settings.NGroups
                        'Get sample from CONTRAST MASTER file
                        n = CInt(design.N(grp))
                        nullGroups(grp).MeanData = 0.0
                        nullGroups(grp).SDData = 0.0
                        For obs = 1 To n
                            ' Draws with replacement, uniformly from positions 1 to masterSize.
                            pick = MersenneRandom.NextInt32Inclusive(1, masterSize)
                            value = nullMaster(grp, pick)
                            nullData(grp, obs) = value
                            nullGroups(grp).MeanData = nullGroups(grp).MeanData + value
                            nullGroups(grp).SDData = nullGroups(grp).SDData + value * value
                        Next obs

                        altGroups(grp).MeanData = 0.0
                        altGroups(grp).SDData = 0.0
                        For obs = 1 To n
                            pick = MersenneRandom.NextInt32Inclusive(1, masterSize)
                            value = altMaster(grp, pick)
                            altData(grp, obs) = value
                            altGroups(grp).MeanData = altGroups(grp).MeanData + value
                            altGroups(grp).SDData = altGroups(grp).SDData + value * value
                        Next obs
                    Next grp
            End Select

            'Initial calculations for trial C...
            For grp = 1 To settings.NGroups
                ' SumT and SST pile up sums and sums of squares, while MeanT adds each trial's
                ' mean; with sums 50 and 60 over two trials of n = 10, MeanT is 11 here and 5.5
                ' after the division below.
                nullGroups(grp).SumT = nullGroups(grp).SumT + nullGroups(grp).MeanData
                nullGroups(grp).CntT = nullGroups(grp).CntT + design.N(grp)
                nullGroups(grp).SST = nullGroups(grp).SST + nullGroups(grp).SDData
                avg = nullGroups(grp).MeanData / design.N(grp)
                nullGroups(grp).MeanT = nullGroups(grp).MeanT + avg

                altGroups(grp).SumT = altGroups(grp).SumT + altGroups(grp).MeanData
                altGroups(grp).CntT = altGroups(grp).CntT + design.N(grp)
                altGroups(grp).SST = altGroups(grp).SST + altGroups(grp).SDData
                avg = altGroups(grp).MeanData / design.N(grp)
                altGroups(grp).MeanT = altGroups(grp).MeanT + avg

            Next grp

            nullGroups(1).NCnt = nullGroups(1).NCnt + 1

            For test = 0 To settings.NumTests - 1
                If settings.TestActive(test) <> 0 Then
                    Select Case test
                        Case 0
                            ' Each active test scores the alternative data into Pwr and the null
                            ' data into Al, using design.Q as critical values and the same status
                            ' labels; tests above index 1 fall into Case Else and get no counts.
                            TallyTestPairs(test, settings.Alpha, settings.NGroups, altData, design.N, design.Q, tukeyCrit, design.H.Status, design.H.Sim.Pwr)
                            TallyTestPairs(test, settings.Alpha, settings.NGroups, nullData, design.N, design.Q, tukeyCrit, design.H.Status, design.H.Sim.Al)
                        Case 1
                            TallyTestPairs(test, settings.Alpha, settings.NGroups, altData, design.N, design.Q, tukeyCrit, design.H.Status, design.H.Sim.Pwr)
                            TallyTestPairs(test, settings.Alpha, settings.NGroups, nullData, design.N, design.Q, tukeyCrit, design.H.Status, design.H.Sim.Al)
                        Case Else
                    End Select
                End If
            Next test

        Next trial

        ' With no completed trial the rates cannot be formed, and the Else branch fills every cell
        ' with MinDoubleLimit.
        If nullGroups(1).NCnt > 0 Then
            nullGroups(0).NCnt = nullGroups(1).NCnt
            trials = nullGroups(1).NCnt
            For grp = 1 To settings.NGroups
                nullGroups(grp).NCnt = trials
                altGroups(grp).NCnt = trials
                nullGroups(grp).MeanT = nullGroups(grp).MeanT / trials
                altGroups(grp).MeanT = altGroups(grp).MeanT / trials

            Next grp
            ' Called once per hypothesis, after the per-group trial counts and average means are
            ' set.
            PowerSimulation.ComputePooledStatistics(settings.NGroups, nullGroups)
            PowerSimulation.ComputePooledStatistics(settings.NGroups, altGroups)

            For test = 0 To settings.NumTests - 1
                If settings.TestActive(test) <> 0 Then
                    For first = 1 To settings.NGroups - 1
                        For second = first + 1 To settings.NGroups
                            ' Pairs never tested get MinDoubleLimit; since counts are only made
                            ' for pairs with group 1, every pair of two later groups takes this
                            ' branch.
                            If design.H.Sim.Pwr(test).NCount(first, second) <= 0 Then
                                design.H.BetaTrial(test, first, second) = AppGlobals.MinDoubleLimit
                                design.H.PowerTrial(test, first, second) = AppGlobals.MinDoubleLimit
                            Else
                                ' Beta is the share of tests not rejected; 80 of 200 gives beta
                                ' 0.4 and power 0.6.
                                design.H.BetaTrial(test, first, second) = design.H.Sim.Pwr(test).PCount(first, second) / design.H.Sim.Pwr(test).NCount(first, second)
                                design.H.PowerTrial(test, first, second) = 1.0 - design.H.BetaTrial(test, first, second)
                            End If
                            design.H.BetaTrial(test, second, first) = design.H.BetaTrial(test, first, second)
                            design.H.PowerTrial(test, second, first) = design.H.PowerTrial(test, first, second)
                        Next
                    Next
                    ' Row 0 holds trial-level rates: (0,0) is the share of trials finding at least
                    ' one true difference and (0,1) the share finding all of them.
                    design.H.PowerTrial(test, 0, 0) = design.H.Sim.Pwr(test).Pairs(0) / design.H.Sim.Pwr(test).Pairs(3)
                    design.H.PowerTrial(test, 0, 1) = design.H.Sim.Pwr(test).Pairs(1) / design.H.Sim.Pwr(test).Pairs(3)
                    design.H.BetaTrial(test, 0, 0) = 1.0 - design.H.PowerTrial(test, 0, 0)
                    design.H.BetaTrial(test, 0, 1) = 1.0 - design.H.PowerTrial(test, 0, 1)
                End If
            Next

            'Create TrialAlpha, TrialBeta, TrialPower matrices
            For test = 0 To settings.NumTests - 1
                If settings.TestActive(test) <> 0 Then
                    For first = 1 To settings.NGroups - 1
                        For second = first + 1 To settings.NGroups
                            If design.H.Sim.Al(test).NCount(first, second) <= 0 Then
                                design.H.AlphaTrial(test, first, second) = AppGlobals.MinDoubleLimit
                            Else
                                ' Under the null the rejection share is the alpha estimate; 10
                                ' rejections in 200 tests give 0.05.
                                design.H.AlphaTrial(test, first, second) = 1.0 - design.H.Sim.Al(test).PCount(first, second) / design.H.Sim.Al(test).NCount(first, second)
                            End If
                        Next
                    Next
                    ' The share of null trials with any rejection at all.
                    design.H.AlphaTrial(test, 0, 0) = design.H.Sim.Al(test).Pairs(2) / design.H.Sim.Al(test).Pairs(3)
                End If
            Next
        Else
            ' Every cell, row and column 0 included, is set to MinDoubleLimit.
            For test = 0 To settings.NumTests - 1
                For first = 0 To settings.NGroups
                    For second = 0 To settings.NGroups
                        design.H.BetaTrial(test, first, second) = AppGlobals.MinDoubleLimit
                        design.H.PowerTrial(test, first, second) = AppGlobals.MinDoubleLimit
                        design.H.AlphaTrial(test, first, second) = AppGlobals.MinDoubleLimit
                    Next
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prepares the design from one column of the results matrix and must run before RunSimulation,
    ''' which depends on the sample sizes, critical values and master arrays set here.
    ''' </summary>
    Public Sub InitializeTrialState(ByRef nullMaster(,) As Double, ByRef altMaster(,) As Double, ByRef errorCode As Integer, ByRef warningCode As Integer, ByRef column As Integer, ByRef design As SimulationMethods.PASSM1SimTypeb, ByRef results(,) As Double, ByRef settings As SampleSizeTypes.Pass1WaySimType, ByRef nullGroups() As SimulationMethods.SimDataType, ByRef altGroups() As SimulationMethods.SimDataType, ByRef panel As PASS_2010.PanelFrm)

        Dim grp, obs, masterSize As Integer
        Dim values() As Double

        errorCode = 0
        warningCode = 0

        ' X is sized by the parameter count held on group 1's parameters.
        ReDim design.X(nullGroups(1).P.LenParms)
        ReDim design.Mn0(settings.NGroups)
        ReDim design.Mn1(settings.NGroups)
        ReDim design.N(settings.NGroups)

        ' Row 4 holds alpha and row 5 power; settings.Alpha is set too, so RunSimulation and
        ' TallyTestPairs see the same level.
        design.Alpha = results(4, column)
        settings.Alpha = design.Alpha
        design.Power = results(5, column)
        design.Beta = 1.0 - results(5, column)
        ' Rows 1-3 and 7-9 feed X(1) to X(6), each only when PUsed flags it.
        If settings.PUsed(1) = 1 Then design.X(1) = results(1, column)
        If settings.PUsed(2) = 1 Then design.X(2) = results(2, column)
        If settings.PUsed(3) = 1 Then design.X(3) = results(3, column)
        If settings.PUsed(4) = 1 Then design.X(4) = results(7, column)
        If settings.PUsed(5) = 1 Then design.X(5) = results(8, column)
        If settings.PUsed(6) = 1 Then design.X(6) = results(9, column)

        'Calculate relative sample sizes

        design.MaxN = 0.0
        For grp = 1 To settings.NGroups
            ' Rounds the product up: base size 10 with Ri 1.25 gives 12.5, Int(-12.5) = -13, so
            ' 13. Any size below 1 is raised to 1.
            design.N(grp) = Abs(Int(-results(6, column) * settings.Ri(grp)))
            If design.N(grp) < 1 Then design.N(grp) = 1
            ' N(0) starts at zero from the ReDim and collects the total, while MaxN keeps the
            ' largest group.
            design.N(0) = design.N(0) + design.N(grp)
            If design.MaxN < design.N(grp) Then design.MaxN = design.N(grp)
        Next grp

        design.Power = 1.0 - design.Beta

        ' Q has room for 26 values, but ComputeCriticalValues writes only Q(0) and Q(1).
        design.NumQs = 25
        ReDim design.Q(0 To design.NumQs)
        ' Must follow the sample-size loop because it reads design.N.
        SimulationKernels.ComputeCriticalValues(design.Alpha, settings.NGroups, design.N, design.Q)

        design.Old1 = AppGlobals.MinDoubleLimit : design.Old2 = AppGlobals.MinDoubleLimit

        For grp = 1 To settings.NGroups
            ' Each group's null and alternative components are copied from the design before their
            ' mixture means are estimated.
            PowerSimulator.CopyDesignToComponentsB(design, nullGroups(grp))
            PowerSimulator.CopyDesignToComponentsB(design, altGroups(grp))
            design.Mn0(grp) = Sampler.EstimateMixtureMean(nullGroups(grp)) 'Pass1way
            design.Mn1(grp) = Sampler.EstimateMixtureMean(altGroups(grp)) 'Pass1way
            nullGroups(grp).Ni = CInt(design.N(grp))
            altGroups(grp).Ni = CInt(design.N(grp))
            ' N-weighted overall means: sizes 10 and 20 with means 1 and 4 give (10 + 80) / 30 =
            ' 3.
            design.Mn0(0) = design.Mn0(0) + (design.N(grp) * design.Mn0(grp))  'Pass1way
            design.Mn1(0) = design.Mn1(0) + (design.N(grp) * design.Mn1(grp))  'Pass1way
        Next grp

        If design.N(0) > 0.0 Then design.Mn0(0) = design.Mn0(0) / design.N(0)  'Pass1way
        If design.N(0) > 0.0 Then design.Mn1(0) = design.Mn1(0) / design.N(0)  'Pass1way
        nullGroups(0).Mean = design.Mn0(0)
        altGroups(0).Mean = design.Mn1(0)

        'Get simulated data to print if needed - SimData() and SimData2()
        masterSize = nullGroups(1).NMaster
        ' Masters are built only for a positive NMaster; each group gets masterSize values per
        ' hypothesis, which RunSimulation resamples.
        If masterSize > 0 Then

            ReDim nullMaster(settings.NGroups, masterSize)
            For grp = 1 To settings.NGroups

                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1246209) & grp)
                AppHelpers.ShowErrorInReport()

                Sampler.EstimateMeanByIteration(masterSize, nullGroups(grp), values)
                For obs = 1 To masterSize
                    nullMaster(grp, obs) = values(obs)
                Next obs
            Next grp

            ReDim altMaster(settings.NGroups, masterSize)
            For grp = 1 To settings.NGroups
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1246234) & grp)
                AppHelpers.ShowErrorInReport()

                Sampler.EstimateMeanByIteration(masterSize, altGroups(grp), values)
                For obs = 1 To masterSize
                    altMaster(grp, obs) = values(obs)
                Next obs
            Next grp
        End If

    End Sub

    ''' <summary>
    ''' Gives power and beta for a ratio of two scales from two samples, with degrees of freedom n -
    ''' 1 held at least 1.
    ''' </summary>
    Public Sub ComputeAlternativePower(ByRef scale1 As Double, ByRef scale2 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef beta As Double, ByRef power As Double, ByRef settings As SampleSizeTypes.PassProp1Type)
        Dim df1, df2, ratio As Double
        Dim critical, lowerCrit, upperCrit, lowerProb, upperProb As Double

        df1 = n1 - 1.0
        If df1 < 1.0 Then df1 = 1.0
        df2 = n2 - 1.0
        If df2 < 1.0 Then df2 = 1.0
        ratio = scale1 / scale2
        ' When VScale is 1 the ratio is squared: scales 2 and 1 give 4.
        If settings.VScale = 1 Then ratio *= ratio
        Select Case settings.AltHypo
            ' AltHypo 1 uses the upper critical value and AltHypo 2 the lower one; any other value
            ' splits alpha between both tails, with beta the probability between the two scaled
            ' critical values, taken at 0.025 and 0.975 for alpha 0.05.
            Case 1
                critical = SpecialFunctions2.SolveInverseRatio(1.0 - alpha, df1, df2) * ratio
                beta = SpecialFunctions2.BetaTailProbability(critical, df1, df2)
                power = 1.0 - beta
            Case 2
                critical = SpecialFunctions2.SolveInverseRatio(alpha, df1, df2) * ratio
                power = SpecialFunctions2.BetaTailProbability(critical, df1, df2)
                beta = 1.0 - power
            Case Else
                lowerCrit = SpecialFunctions2.SolveInverseRatio(alpha / 2.0, df1, df2) * ratio
                upperCrit = SpecialFunctions2.SolveInverseRatio(1.0 - alpha / 2.0, df1, df2) * ratio
                lowerProb = SpecialFunctions2.BetaTailProbability(lowerCrit, df1, df2)
                upperProb = SpecialFunctions2.BetaTailProbability(upperCrit, df1, df2)
                beta = upperProb - lowerProb
                power = 1.0 - beta
        End Select
    End Sub

    Public Sub ReadTrialParameters(ByRef errorCode As Integer, ByRef warningCode As Integer, ByRef column As Integer, ByRef result1 As Double, ByRef result2 As Double, ByRef param1 As Double, ByRef param2 As Double, ByRef param3 As Double, ByRef alpha As Double, ByRef ratio As Double, ByRef n As Double, ByRef results As Double(,), ByRef confidence As Double, ByRef settings As SampleSizeTypes.PassProp1Type)

        errorCode = 0
        warningCode = 0
        param1 = results(1, column)
        param2 = results(2, column)
        param3 = results(3, column)
        alpha = results(4, column)
        confidence = 1.0 - alpha
        ratio = results(5, column)
        If settings.UseR = 0 Then
            n = results(6, column)
        Else
            ' Rounds the scaled size up: ratio 1.5 and base 7 give 10.5, so 11.
            n = Abs(Int(-ratio * results(6, column)))
        End If
        If n < 1.0 Then n = 1.0
        ' Both results start at MinDoubleLimit until the caller computes them.
        result1 = AppGlobals.MinDoubleLimit
        result2 = AppGlobals.MinDoubleLimit
    End Sub

End Module
End Namespace
