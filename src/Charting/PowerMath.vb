Imports PASS_2010

Namespace Charting
Friend Module PowerMath
    Structure PassStatistics
        Dim MeanValue As Double
        Dim StdDev As Double
        Dim LowerBound As Double
        Dim UpperBound As Double
        Dim PowerValue As Double
        Dim AlphaValue As Double
        Dim BetaValue As Double
        Dim TrialCount As Integer
        Dim RejectCount As Integer
        Dim SampleCount As Integer
        Dim Threshold As Double
        Dim IterationCount As Integer
        Dim MinEffect As Double
        Dim MaxEffect As Double
        Dim EffectStep As Double
        Dim Variance As Double
        Dim PooledVariance As Double
        Dim LogLikelihood As Double
        Dim ChiSquare As Double
        Dim PValue As Double
        Dim ConfidenceLevel As Double
        Dim Tolerance As Double
        Dim Residual As Double
        Dim Estimate As Double
        Dim StdError As Double
        Dim Phase As Integer
        Dim Weight As Double
        Dim Offset As Double
    End Structure
    Structure PassConfig
        Dim ChartTitle As String
        Dim XAxisTitle As String
        Dim ChartKind As PassStructures.PassChartType
        Dim NotesText As String
        Dim Rows As Integer
        Dim Columns As Integer
        Dim Precision As Integer
        Dim FileName As String
        Dim Seed As Integer
        Dim SampleSizes() As Integer
        Dim LineWidth As Integer
        Dim FontSize As Integer
        Dim FontName As String
        Dim MarginLeft As Integer
        Dim MarginTop As Integer
        Dim LegendText As String
        Dim FooterText As String
        Dim HeaderText As String
        Dim LabelText As String
        Dim Caption As String
        Dim Decimals As Integer
        Dim PlotKind As PassStructures.PassPlotType
        Dim SeriesNames() As String
        Dim OutputPath As String
        Dim ExportFormat As String
        Dim Description As String
        Dim Units As String
        Dim AxisMin As Integer
        Dim AxisMax As Integer
        Dim TickCount As Integer
        Dim Priority As Integer
        Dim PageWidth As Integer
        Dim PageHeight As Integer
        Dim Order As Integer
    End Structure
    ''' <summary>
    ''' Splits alpha across comparisonCount contrasts and two tails, then writes the matching
    ''' critical value into criticalValues(0), the only element set. The error df is N - k, summed
    ''' over groups 1..groupCount as sampleSizes(i) - 1, and element 0 is skipped. Example: alpha
    ''' 0.05 with 5 contrasts gives 0.005, and three groups of 10 give df 27, so the value is the
    ''' 0.995 t quantile with 27 df.
    ''' </summary>
    Public Sub ComputeAlphaAdjust(
                 ByRef alpha As Double,
                 ByRef adjustedAlpha As Double,
                 ByRef groupCount As Integer,
                 ByRef comparisonCount As Integer,
                 ByRef sampleSizes() As Double,
                 ByRef criticalValues() As Double)

        Dim degreesOfFreedom As Double = 0 '  Error degrees of freedom
        Dim groupIndex As Integer '  Index of groups
        adjustedAlpha = alpha / comparisonCount / 2
        For groupIndex = 1 To groupCount
            degreesOfFreedom = degreesOfFreedom + sampleSizes(groupIndex) - 1 '  Some were count N-1, some counted N
        Next groupIndex
        ' When every group has one observation df is 0 and the t quantile has no meaning, so the
        ' normal quantile is used instead; the absolute value keeps the critical value positive
        ' for comparison with |C|/SE.
        If degreesOfFreedom > 0 Then
            criticalValues(0) = Math.Abs(SpecialFunctions2.StudentTQuantile(1 - adjustedAlpha, degreesOfFreedom)) '  Convert it to the t distribution value
        Else
            criticalValues(0) = Math.Abs(SpecialFunctions2.NormalQuantileIterative((1 - adjustedAlpha)))
        End If
    End Sub

    '	Routine for evaluating the simulation values for a single N.

    Public Sub TallySimulation(
               ByRef alpha As Double,
                ByRef adjustedAlpha As Double,
                ByRef testActive() As Integer,
                ByRef contrasts As PassEquivalenceTypes.WorkArrays,
                ByRef data(,) As Double,
                ByRef sampleSizes() As Double,
                ByRef criticalValues() As Double,
                ByRef status() As Integer,
                ByRef details() As SampleSizeTypes.MCSimDetailTypec)

        ' Tests one data set: data(g, o) holds group g's observations in rows 1..ColumnCount and
        ' columns 1..sampleSizes(g), and row and column 0 are not read. Only details entries of
        ' active tests change: NCount and PCount per contrast, the 2x2 Cnt table and the Pairs
        ' counters, all added to, so they must be sized and zeroed before the first call.
        Dim standardError As Double '  Standard error of the contrast
        Dim counts(,) As Integer '  Temporary counters

        Dim pooledVariance, contrast, statistic As Double '  Statistics: pooled variance, C, |C|/SE
        Dim truthFlag, rejectFlag, smallGroupFlag As Integer
        Dim groupIndex, obsIndex, contrastIndex, testIndex As Integer
        Dim groupMean() As Double '  Group means
        Dim groupN() As Integer '  Sample sizes
        ' Index 0 of groupN gathers the total sample size; index 0 of groupMean is not used.
        ReDim groupMean(contrasts.ColumnCount), groupN(contrasts.ColumnCount)

        Dim degreesOfFreedom, tCritical As Double '  df, Tcrit
        Dim contrastVariance, termSumSquares, term, deviation As Double
        Dim rejected(,) As Integer '  1 flags rejection, -1 an unusable test
        ' Zeroed on every call, so a contrast left at 0 was tested and not rejected; row 0 belongs
        ' to the pooled test and row 1 to the separate-variance test.
        ReDim rejected(1, contrasts.Iterations)
        Dim groupVariance(contrasts.ColumnCount) As Double

        Dim sumSquares As Double '  SSQ

        '	Compute group means
        For groupIndex = 1 To contrasts.ColumnCount
            ' CShort narrows the size to Short, so a size above 32767 raises an overflow.
            groupN(groupIndex) = CShort(sampleSizes(groupIndex))
            groupN(0) = groupN(0) + groupN(groupIndex)
            For obsIndex = 1 To groupN(groupIndex)
                groupMean(groupIndex) = groupMean(groupIndex) + data(groupIndex, obsIndex)
            Next obsIndex
        Next groupIndex
        '	Scale
        For groupIndex = 1 To contrasts.ColumnCount
            groupMean(groupIndex) = groupMean(groupIndex) / sampleSizes(groupIndex)
        Next groupIndex
        '	Compute pooled variance
        sumSquares = 0
        For groupIndex = 1 To contrasts.ColumnCount
            For obsIndex = 1 To groupN(groupIndex)
                deviation = data(groupIndex, obsIndex) - groupMean(groupIndex)
                deviation = deviation * deviation
                sumSquares = sumSquares + deviation
                ' The same squared deviations feed the pooled SSQ and each group's own sum, which
                ' becomes a sample variance with divisor n-1 only when the group has more than one
                ' observation; a one-observation group keeps variance 0.
                groupVariance(groupIndex) = groupVariance(groupIndex) + deviation
            Next obsIndex
            If sampleSizes(groupIndex) > 1 Then groupVariance(groupIndex) = groupVariance(groupIndex) / (sampleSizes(groupIndex) - 1)
        Next groupIndex
        ' Pooled variance is SSQ over N - k. Example: three groups of 10 with SSQ 54 give 54/27 =
        ' 2.
        pooledVariance = sumSquares / (groupN(0) - contrasts.ColumnCount)

        '  Analysis of variance for group effects
        If testActive(0) Then
            ' Test 0 divides each contrast C = sum c_i * mean_i by sqrt(MSE * sum c_i^2/n_i) and
            ' compares it with the single Bonferroni critical value in criticalValues(0).
            testIndex = 0
            For contrastIndex = 1 To contrasts.Iterations
                If pooledVariance > 0 Then '  Trap for identically 0 residuals
                    ' NCount counts only data sets where the test could be evaluated; a
                    ' non-positive pooled variance flags the contrast -1 and leaves NCount
                    ' unchanged.
                    details(testIndex).NCount(contrastIndex) = details(testIndex).NCount(contrastIndex) + 1
                    contrast = 0
                    standardError = 0
                    smallGroupFlag = 0 '  flag for N=1
                    '  Must be careful the way this is computed
                    For groupIndex = 1 To contrasts.ColumnCount
                        contrast = contrast + groupMean(groupIndex) * contrasts.Values(contrastIndex, groupIndex)
                        ' Groups of size 0 add nothing to the variance factor, which avoids
                        ' dividing by their size.
                        If sampleSizes(groupIndex) > 0 Then
                            standardError = standardError + contrasts.Values(contrastIndex, groupIndex) / sampleSizes(groupIndex) * contrasts.Values(contrastIndex, groupIndex)
                        Else
                            smallGroupFlag = 1 '  N=1
                        End If
                    Next groupIndex
                    standardError = Math.Sqrt(Math.Abs(standardError * pooledVariance))
                    '  Evaluate
                    If standardError > 0 Then
                        statistic = Math.Abs(contrast / standardError)
                        ' PCount counts non-rejections, which RunPassAnalysis turns into beta on
                        ' alternative data and into one minus alpha on null data. Example: weights
                        ' (1,-1), means 5 and 3, n 10 each and MSE 2 give SE = sqrt(2*0.2) = 0.632
                        ' and a statistic of 3.16, rejecting whenever the critical value is below
                        ' that.
                        If statistic <= criticalValues(testIndex) Then
                            details(testIndex).PCount(contrastIndex) = details(testIndex).PCount(contrastIndex) + 1
                            '  No need to accumulate significant test results
                        Else
                            rejected(testIndex, contrastIndex) = 1
                        End If
                    Else
                        rejected(testIndex, contrastIndex) = -1
                    End If
                Else
                    rejected(testIndex, contrastIndex) = -1 '  Anova estimate is 0, which is not useful
                End If
            Next contrastIndex
        End If

        ' Test 1 does not pool. Each group of size above 1 adds c_i^2 s_i^2 / n_i to the contrast
        ' variance V. The Welch-Satterthwaite df V^2 / sum(term^2/(n_i-1)) picks a critical value
        ' for this contrast and data set, still at the adjusted alpha.
        If testActive(1) Then
            '	Comparisons between the groups
            testIndex = 1
            For contrastIndex = 1 To contrasts.Iterations

                contrast = 0
                contrastVariance = 0
                termSumSquares = 0 '  Sum and Sum of squares of group estimates
                For groupIndex = 1 To contrasts.ColumnCount
                    contrast = contrast + groupMean(groupIndex) * contrasts.Values(contrastIndex, groupIndex)
                    If sampleSizes(groupIndex) > 1 Then
                        term = contrasts.Values(contrastIndex, groupIndex) * contrasts.Values(contrastIndex, groupIndex) * groupVariance(groupIndex) / sampleSizes(groupIndex)
                        contrastVariance = contrastVariance + term
                        termSumSquares = termSumSquares + term * term / (sampleSizes(groupIndex) - 1)
                    End If
                Next groupIndex
                If termSumSquares > 0 Then
                    ' Example: weights (1,-1), n 10 and 10, variances 4 and 9 give terms 0.4 and
                    ' 0.9, V = 1.3, a sum of 0.97/9 = 0.1078 and df = 1.69/0.1078 ≈ 15.7.
                    degreesOfFreedom = contrastVariance / termSumSquares * contrastVariance
                Else
                    ' With no usable group term, df falls back to the total N minus the group
                    ' count, read from sampleSizes(0), which InitializePassTrial fills with the
                    ' total.
                    degreesOfFreedom = Math.Abs(sampleSizes(0) - contrasts.ColumnCount)
                End If
                ' Unlike test 0, NCount advances for every contrast here. A contrast later flagged
                ' -1 therefore lowers PCount/NCount exactly as a rejection would.
                details(testIndex).NCount(contrastIndex) = details(testIndex).NCount(contrastIndex) + 1
                If contrastVariance > 0 And degreesOfFreedom > 0 Then '  Trap for cases where 0 variance because of a constant residual
                    tCritical = Math.Abs(SpecialFunctions2.StudentTQuantile(1 - adjustedAlpha, degreesOfFreedom))
                    standardError = Math.Sqrt(Math.Abs(contrastVariance))
                    statistic = Math.Abs(contrast / standardError)
                    If statistic <= tCritical Then
                        details(testIndex).PCount(contrastIndex) = details(testIndex).PCount(contrastIndex) + 1
                    Else
                        '  Flags rejection
                        rejected(testIndex, contrastIndex) = 1
                    End If
                Else
                    '  Contrast estimate is zero variance, which is not useful
                    rejected(testIndex, contrastIndex) = -1
                End If
            Next contrastIndex
        End If

        '  Look at crosstables for group and contrast effects
        For testIndex = 0 To 1
            ' For each active test, cross-tabulates each contrast's truth (status 1 for a true
            ' effect) against its outcome (1 reject, 0 not), leaving out -1 outcomes. counts is
            ' reallocated per test, so it covers only this data set before being added into Cnt.
            If testActive(testIndex) Then

                '  Initialize the counter for testing
                ReDim counts(1, 1)

                '  Determine if the null hypothesis is true
                '  Keep track of whenever the p value rejects
                For contrastIndex = 1 To contrasts.Iterations

                    ' status is indexed 1..Iterations and must hold only 0 or 1, since it is used
                    ' directly as a row of counts.
                    truthFlag = status(contrastIndex)
                    rejectFlag = rejected(testIndex, contrastIndex)
                    '  Remember this is really reject vs NOT reject
                    '  keep track of patterns
                    If rejectFlag >= 0 Then counts(truthFlag, rejectFlag) = counts(truthFlag, rejectFlag) + 1
                Next contrastIndex
                details(testIndex).Cnt(0, 0) = details(testIndex).Cnt(0, 0) + counts(0, 0)
                details(testIndex).Cnt(1, 1) = details(testIndex).Cnt(1, 1) + counts(1, 1)
                details(testIndex).Cnt(0, 1) = details(testIndex).Cnt(0, 1) + counts(0, 1)
                details(testIndex).Cnt(1, 0) = details(testIndex).Cnt(1, 0) + counts(1, 0)

                '  Some special counters
                If counts(1, 1) > 0 Then details(testIndex).Pairs(0) = details(testIndex).Pairs(0) + 1
                ' Per data set, Pairs(0) counts those where at least one true effect was rejected.
                ' Pairs(1) counts those where no true effect went unrejected, including data sets
                ' with no true effect at all. Pairs(2) counts those with any rejection, and
                ' Pairs(3) counts every data set, the shared denominator. Example: true effects on
                ' contrasts 1 and 2 with only contrast 1 rejected add to Pairs(0), Pairs(2) and
                ' Pairs(3) but not Pairs(1).
                If counts(1, 0) = 0 Then details(testIndex).Pairs(1) = details(testIndex).Pairs(1) + 1
                If counts(0, 1) > 0 Or counts(1, 1) > 0 Then details(testIndex).Pairs(2) = details(testIndex).Pairs(2) + 1
                details(testIndex).Pairs(3) = details(testIndex).Pairs(3) + 1
            End If
        Next testIndex

    End Sub
    ''' <summary>
    ''' Runs nullGroups(1).N trials at the group sizes in sim.N. It tallies null data sets into
    ''' sim.H.Sim.Al and alternative data sets into sim.H.Sim.Pwr, then converts both into
    ''' sim.H.AlphaTrial, BetaTrial and PowerTrial. nullData and altData are read only when NMaster
    ''' is positive.
    ''' </summary>
    Public Sub RunPassAnalysis(
         ByRef nullData(,) As Double,
         ByRef altData(,) As Double,
         ByRef sim As SimulationMethods.PASSM1SimTypec,
         ByRef design As SampleSizeTypes.Pass1WaySimType,
         ByRef nullGroups() As SimulationMethods.SimDataType,
         ByRef altGroups() As SimulationMethods.SimDataType,
         ByRef panel As PanelFrm)

        Dim samples() As Double '  Generated data 
        Dim testIndex As Integer '  tests
        Dim groupIndex As Integer '  groups
        Dim sampleIndex As Integer '  Resampled observation
        Dim value As Double

        ' Reallocating every tally array also zeroes it, so nothing carries over from an earlier
        ' run; PCount and NCount are indexed by contrast 1..Iterations.
        ReDim sim.H.Sim.Al(design.NumTests - 1)
        ReDim sim.H.Sim.Pwr(design.NumTests - 1)
        For testIndex = 0 To design.NumTests - 1
            ReDim sim.H.Sim.Al(testIndex).Cnt(1, 1)
            ReDim sim.H.Sim.Al(testIndex).Pairs(3)
            ReDim sim.H.Sim.Al(testIndex).PCount(design.Con.Iterations)
            ReDim sim.H.Sim.Al(testIndex).NCount(design.Con.Iterations)
            ReDim sim.H.Sim.Pwr(testIndex).Cnt(1, 1)
            ReDim sim.H.Sim.Pwr(testIndex).Pairs(3)
            ReDim sim.H.Sim.Pwr(testIndex).PCount(design.Con.Iterations)
            ReDim sim.H.Sim.Pwr(testIndex).NCount(design.Con.Iterations)
        Next testIndex

        ' Rows are test 0 and test 1; columns 1..Iterations hold per-contrast ratios, while
        ' columns 0 and Iterations+1 hold family-level ones.
        ReDim sim.H.AlphaTrial(1, design.Con.Iterations + 1)
        ReDim sim.H.BetaTrial(1, design.Con.Iterations + 1)
        ReDim sim.H.PowerTrial(1, design.Con.Iterations + 1)
        ReDim sim.H.Status(design.Con.Iterations)
        ' Truth is decided once from the alternative means, and the same status vector is used for
        ' both null and alternative tallies. Example: means 5, 3, 3 with weights (1,-1,0) give 2,
        ' a true effect when MinDiff is 1.
        For contrastIndex As Integer = 1 To design.Con.Iterations
            value = 0
            For groupIndex = 1 To design.NGroups
                value = value + altGroups(groupIndex).Mean * design.Con.Values(contrastIndex, groupIndex)
            Next groupIndex
            ' Only a contrast of alternative means whose size is strictly above MinDiff is a true
            ' effect; a value whose size is at or below MinDiff leaves Status at 0.
            If Math.Abs(value) > design.MinDiff Then sim.H.Status(contrastIndex) = 1
        Next contrastIndex


        ' Counts completed trials during the loop; after the loop it is copied to every group.
        nullGroups(1).NCnt = 0

        ' Chooses the data source: 0 generates fresh observations each trial, while a positive
        ' value resamples from the first resampleCount columns of nullData and altData.
        Dim resampleCount As Integer = nullGroups(1).NMaster

        ' Sized by the largest group so every group fits. Only columns 1..sim.N(g) of row g are
        ' refilled each trial, and TallySimulation reads no further than that.
        Dim nullSample(design.NGroups, sim.MaxN) As Double
        Dim altSample(design.NGroups, sim.MaxN) As Double

        ' Clears the across-trial accumulators that the summary step adds into.
        For groupIndex = 1 To design.NGroups

            nullGroups(groupIndex).MeanT = 0
            nullGroups(groupIndex).SumT = 0
            nullGroups(groupIndex).CntT = 0
            nullGroups(groupIndex).SST = 0

            altGroups(groupIndex).MeanT = 0
            altGroups(groupIndex).SumT = 0
            altGroups(groupIndex).CntT = 0
            altGroups(groupIndex).SST = 0

        Next groupIndex

        For trial As Integer = 1 To nullGroups(1).N
            '  Print some information to the screen
            If trial Mod 20 = 0 Then
                ' Every 20th trial the notes box gets a progress line with the current group
                ' sizes.
                Dim sizes As String = ""
                For groupIndex = 1 To design.NGroups
                    sizes = sizes + "N(" & groupIndex & ")=" & sim.N(groupIndex)
                Next
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, vbCrLf & "Simulate " & trial & " of " & nullGroups(1).N & " " & sizes)
                AppHelpers.ShowErrorInReport()
            End If

            Select Case resampleCount
                Case 0
                    '  Generate the data
                    For groupIndex = 1 To design.NGroups
                        ' Fills samples from index 1 for the null component and then the
                        ' alternative component of this group. samples is reused, so each copy
                        ' into nullSample or altSample must finish before the next fill.
                        Dim groupSize As Integer = sim.N(groupIndex)
                        '  Compute mean and sd
                        Sampler.FillMeanSamples(groupSize, nullGroups(groupIndex), samples)
                        nullGroups(groupIndex).MeanData = 0
                        nullGroups(groupIndex).SDData = 0
                        For obsIndex As Integer = 1 To groupSize
                            value = samples(obsIndex)
                            nullSample(groupIndex, obsIndex) = value
                            ' Within a trial MeanData holds the running sum and SDData the running
                            ' sum of squares, not a mean or an SD.
                            nullGroups(groupIndex).MeanData = nullGroups(groupIndex).MeanData + value
                            nullGroups(groupIndex).SDData = nullGroups(groupIndex).SDData + (value * value)
                        Next obsIndex

                        Sampler.FillMeanSamples(groupSize, altGroups(groupIndex), samples)
                        altGroups(groupIndex).MeanData = 0
                        altGroups(groupIndex).SDData = 0
                        For obsIndex As Integer = 1 To groupSize
                            value = samples(obsIndex)
                            altSample(groupIndex, obsIndex) = value
                            altGroups(groupIndex).MeanData = altGroups(groupIndex).MeanData + value
                            altGroups(groupIndex).SDData = altGroups(groupIndex).SDData + (value * value)
                        Next obsIndex
                    Next groupIndex

                Case Else

                    For groupIndex = 1 To design.NGroups
                        Dim groupSize As Integer = sim.N(groupIndex)
                        nullGroups(groupIndex).MeanData = 0
                        nullGroups(groupIndex).SDData = 0
                        For obsIndex As Integer = 1 To groupSize
                            ' Resamples with replacement, each index uniform on 1..resampleCount
                            ' inclusive. Example: resampleCount 500 and group size 12 make 12
                            ' independent picks from 500 stored values.
                            sampleIndex = MersenneRandom.NextInt32Inclusive(1, resampleCount)
                            value = nullData(groupIndex, sampleIndex)
                            nullSample(groupIndex, obsIndex) = value
                            nullGroups(groupIndex).MeanData = nullGroups(groupIndex).MeanData + value
                            nullGroups(groupIndex).SDData = nullGroups(groupIndex).SDData + (value * value)
                        Next obsIndex

                        altGroups(groupIndex).MeanData = 0
                        altGroups(groupIndex).SDData = 0
                        For obsIndex As Integer = 1 To groupSize
                            sampleIndex = MersenneRandom.NextInt32Inclusive(1, resampleCount)
                            value = altData(groupIndex, sampleIndex)
                            altSample(groupIndex, obsIndex) = value
                            altGroups(groupIndex).MeanData = altGroups(groupIndex).MeanData + value
                            altGroups(groupIndex).SDData = altGroups(groupIndex).SDData + (value * value)
                        Next obsIndex
                    Next groupIndex

            End Select

            '	Compute summary statistics
            '	Data first

            For groupIndex = 1 To design.NGroups
                ' SumT and SST gather raw sums and sums of squares across trials, CntT the
                ' observation count, and MeanT the sum of per-trial means, divided by the trial
                ' count after the loop.
                nullGroups(groupIndex).SumT = nullGroups(groupIndex).SumT + nullGroups(groupIndex).MeanData
                nullGroups(groupIndex).CntT = nullGroups(groupIndex).CntT + CDbl(sim.N(groupIndex))
                nullGroups(groupIndex).SST = nullGroups(groupIndex).SST + nullGroups(groupIndex).SDData
                value = nullGroups(groupIndex).MeanData / sim.N(groupIndex)
                nullGroups(groupIndex).MeanT = nullGroups(groupIndex).MeanT + value

                altGroups(groupIndex).SumT = altGroups(groupIndex).SumT + altGroups(groupIndex).MeanData
                altGroups(groupIndex).CntT = altGroups(groupIndex).CntT + CDbl(sim.N(groupIndex))
                altGroups(groupIndex).SST = altGroups(groupIndex).SST + altGroups(groupIndex).SDData
                value = altGroups(groupIndex).MeanData / sim.N(groupIndex)
                altGroups(groupIndex).MeanT = altGroups(groupIndex).MeanT + value
            Next groupIndex

            '	The number used in the simulation
            nullGroups(1).NCnt = nullGroups(1).NCnt + 1

            '	Do the detailed analysis
            TallySimulation(design.Alpha, design.Alpha1, design.TestActive, design.Con, altSample, sim.N, sim.Q, sim.H.Status, sim.H.Sim.Pwr)
            ' With the call above, alternative data go to sim.H.Sim.Pwr and null data to
            ' sim.H.Sim.Al, both judged against sim.Q(0) and the same status vector.
            TallySimulation(design.Alpha, design.Alpha1, design.TestActive, design.Con, nullSample, sim.N, sim.Q, sim.H.Status, sim.H.Sim.Al)

        Next trial

        ' When at least one trial ran, averages and ratios are formed; otherwise result columns
        ' from 1 on receive the MinDoubleLimit sentinel.
        If nullGroups(1).NCnt > 0 Then
            nullGroups(0).NCnt = nullGroups(1).NCnt
            Dim trialCount As Integer = nullGroups(1).NCnt
            For groupIndex = 1 To design.NGroups
                nullGroups(groupIndex).NCnt = trialCount
                altGroups(groupIndex).NCnt = trialCount
                ' MeanT becomes the average of the per-trial sample means.
                nullGroups(groupIndex).MeanT = nullGroups(groupIndex).MeanT / trialCount
                altGroups(groupIndex).MeanT = altGroups(groupIndex).MeanT / trialCount
            Next groupIndex
            Call PowerSimulation.ComputePooledStatistics(design.NGroups, nullGroups)
            Call PowerSimulation.ComputePooledStatistics(design.NGroups, altGroups)
            For testIndex = 0 To design.NumTests - 1
                If design.TestActive(testIndex) Then
                    For contrastIndex As Integer = 1 To design.Con.Iterations
                        ' Beta is the share of evaluated alternative data sets that did not
                        ' reject, and power is its complement. Example: NCount 1000 with PCount
                        ' 200 gives beta 0.2 and power 0.8. A never-evaluated contrast gets the
                        ' sentinel instead of a division by zero.
                        If sim.H.Sim.Pwr(testIndex).NCount(contrastIndex) > 0 Then
                            sim.H.BetaTrial(testIndex, contrastIndex) = sim.H.Sim.Pwr(testIndex).PCount(contrastIndex) / sim.H.Sim.Pwr(testIndex).NCount(contrastIndex)
                            sim.H.PowerTrial(testIndex, contrastIndex) = 1 - sim.H.BetaTrial(testIndex, contrastIndex)
                        Else
                            sim.H.BetaTrial(testIndex, contrastIndex) = AppGlobals.MinDoubleLimit
                            sim.H.PowerTrial(testIndex, contrastIndex) = AppGlobals.MinDoubleLimit
                        End If
                        sim.H.BetaTrial(testIndex, contrastIndex) = sim.H.BetaTrial(testIndex, contrastIndex)
                        sim.H.PowerTrial(testIndex, contrastIndex) = sim.H.PowerTrial(testIndex, contrastIndex)
                    Next contrastIndex
                    ' Column 0 is the share of data sets with at least one true effect rejected,
                    ' and column Iterations+1 the share with every true effect rejected. Pairs(3)
                    ' rises once per trial for an active test, so it is positive in this branch.
                    sim.H.PowerTrial(testIndex, 0) = sim.H.Sim.Pwr(testIndex).Pairs(0) / sim.H.Sim.Pwr(testIndex).Pairs(3)
                    sim.H.PowerTrial(testIndex, design.Con.Iterations + 1) = sim.H.Sim.Pwr(testIndex).Pairs(1) / sim.H.Sim.Pwr(testIndex).Pairs(3)
                    sim.H.BetaTrial(testIndex, 0) = 1 - sim.H.PowerTrial(testIndex, 0)
                    sim.H.BetaTrial(testIndex, design.Con.Iterations + 1) = 1 - sim.H.PowerTrial(testIndex, design.Con.Iterations + 1)
                End If '  Active test
            Next testIndex
            For testIndex = 0 To design.NumTests - 1
                If design.TestActive(testIndex) Then
                    For contrastIndex As Integer = 1 To design.Con.Iterations
                        ' On null data, per-contrast alpha is the rejection rate 1 -
                        ' PCount/NCount. Example: 990 non-rejections in 1000 evaluated data sets
                        ' give 0.01.
                        If sim.H.Sim.Al(testIndex).NCount(contrastIndex) > 0 Then
                            sim.H.AlphaTrial(testIndex, contrastIndex) = 1 - sim.H.Sim.Al(testIndex).PCount(contrastIndex) / sim.H.Sim.Al(testIndex).NCount(contrastIndex)
                        Else
                            sim.H.AlphaTrial(testIndex, contrastIndex) = AppGlobals.MinDoubleLimit
                        End If
                    Next contrastIndex
                    ' Column 0 is the share of null data sets with any rejection; column
                    ' Iterations+1 of AlphaTrial is not set here.
                    sim.H.AlphaTrial(testIndex, 0) = sim.H.Sim.Al(testIndex).Pairs(2) / sim.H.Sim.Al(testIndex).Pairs(3)
                End If '  Active test
            Next testIndex

        Else
            ' Column 0 keeps its zeroed value, while all other columns of every test receive the
            ' sentinel.
            For testIndex = 0 To design.NumTests - 1
                For contrastIndex As Integer = 1 To design.Con.Iterations + 1
                    sim.H.BetaTrial(testIndex, contrastIndex) = AppGlobals.MinDoubleLimit
                    sim.H.PowerTrial(testIndex, contrastIndex) = AppGlobals.MinDoubleLimit
                    sim.H.AlphaTrial(testIndex, contrastIndex) = AppGlobals.MinDoubleLimit
                Next
            Next
        End If


    End Sub
    ''' <summary>
    ''' Reads one trial setting from column column of parameters. Alpha comes from row 4 and target
    ''' power from row 5, and rows 1, 2, 3, 7, 8 and 9 go into sim.X where design.PUsed flags them.
    ''' Row 6 scales the group sizes.
    ''' </summary>
    Public Sub InitializePassTrial(
         ByRef nullData(,) As Double,
         ByRef altData(,) As Double,
         ByRef firstFlag As Integer,
         ByRef secondFlag As Integer,
         ByRef column As Integer,
         ByRef sim As SimulationMethods.PASSM1SimTypec,
         ByRef parameters(,) As Double,
         ByRef design As SampleSizeTypes.Pass1WaySimType,
         ByRef nullGroups() As SimulationMethods.SimDataType,
         ByRef altGroups() As SimulationMethods.SimDataType,
         ByRef panel As PanelFrm)

        Dim samples() As Double
        firstFlag = 0
        secondFlag = 0

        ' ReDim clears these arrays, so sim.N(0) and the index-0 mean sums start from zero before
        ' being accumulated below.
        ReDim sim.X(nullGroups(1).P.LenParms)
        ReDim sim.Mn0(design.NGroups)
        ReDim sim.Mn1(design.NGroups)
        ReDim sim.N(design.NGroups)

        sim.Alpha = parameters(4, column)
        design.Alpha = sim.Alpha
        sim.Power = parameters(5, column)
        ' Beta is the complement of the requested power; sim.Power is later set again from it,
        ' giving the same value.
        sim.Beta = 1 - parameters(5, column)

        If design.PUsed(1) = 1 Then
            sim.X(1) = parameters(1, column)
        End If

        If design.PUsed(2) = 1 Then
            sim.X(2) = parameters(2, column)
        End If

        If design.PUsed(3) = 1 Then
            sim.X(3) = parameters(3, column)
        End If

        If design.PUsed(4) = 1 Then
            sim.X(4) = parameters(7, column)
        End If

        If design.PUsed(5) = 1 Then
            sim.X(5) = parameters(8, column)
        End If

        If design.PUsed(6) = 1 Then
            sim.X(6) = parameters(9, column)
        End If

        Dim groupIndex As Integer '  Loop counters
        sim.MaxN = 0
        ' Int floors toward minus infinity, so flooring the negated product and taking the
        ' absolute value rounds parameters(6, column) * design.Ri(g) up. Example: 20 * 0.52 = 10.4
        ' gives Int(-10.4) = -11 and a size of 11. Sizes below 1 become 1; sim.N(0) collects the
        ' total and sim.MaxN the largest.
        For groupIndex = 1 To design.NGroups
            '  Compute N from var -n * w=r_i^2
            sim.N(groupIndex) = Math.Abs(Int(-parameters(6, column) * design.Ri(groupIndex)))
            If sim.N(groupIndex) < 1 Then sim.N(groupIndex) = 1
            sim.N(0) = sim.N(0) + sim.N(groupIndex)
            If sim.MaxN < sim.N(groupIndex) Then sim.MaxN = sim.N(groupIndex)
        Next groupIndex

        sim.Power = 1 - sim.Beta

        ' Q gets 26 slots, but ComputeAlphaAdjust writes only Q(0), the critical value the pooled
        ' test reads.
        sim.NumQs = 25
        ReDim sim.Q(sim.NumQs)

        ' Uses the sizes just computed, so the error df is sim.N(0) minus the group count.
        ComputeAlphaAdjust(sim.Alpha, design.Alpha1, design.NGroups, design.Con.Iterations, sim.N, sim.Q)

        sim.Old1 = AppGlobals.MinDoubleLimit
        sim.Old2 = AppGlobals.MinDoubleLimit

        For groupIndex = 1 To design.NGroups
            PowerSimulator.CopyDesignToComponentsC(sim, nullGroups(groupIndex))
            PowerSimulator.CopyDesignToComponentsC(sim, altGroups(groupIndex))
            '  Store the means and the data that we generated under the null hypothesis
            sim.Mn0(groupIndex) = Sampler.EstimateMixtureMean(nullGroups(groupIndex))
            sim.Mn1(groupIndex) = Sampler.EstimateMixtureMean(altGroups(groupIndex))
            nullGroups(groupIndex).Ni = CInt(sim.N(groupIndex))
            altGroups(groupIndex).Ni = CInt(sim.N(groupIndex))
            ' The overall means are N-weighted averages of the group means, divided by the total
            ' below. Example: sizes 10 and 20 with means 1 and 4 give (10 + 80)/30 = 3.
            sim.Mn0(0) = sim.Mn0(0) + sim.N(groupIndex) * sim.Mn0(groupIndex)
            sim.Mn1(0) = sim.Mn1(0) + sim.N(groupIndex) * sim.Mn1(groupIndex)

        Next groupIndex

        ' With at least one group, each size is at least 1, so the total is positive and the
        ' division is reached.
        If sim.N(0) > 0 Then
            sim.Mn0(0) = sim.Mn0(0) / sim.N(0)
            sim.Mn1(0) = sim.Mn1(0) / sim.N(0)
        End If

        nullGroups(0).Mean = sim.Mn0(0)
        altGroups(0).Mean = sim.Mn1(0)

        '  Generate the data to test
        Dim masterCount As Integer = nullGroups(1).NMaster
        Dim obsIndex As Integer '  Loop counters

        ' Pools of masterCount values per group are built only when NMaster is positive; with 0,
        ' nullData and altData stay untouched and RunPassAnalysis generates fresh data every
        ' trial.
        If masterCount > 0 Then

            ReDim nullData(design.NGroups, masterCount)
            For groupIndex = 1 To design.NGroups
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, vbCrLf & "Group " & groupIndex)
                AppHelpers.ShowErrorInReport()
                ' samples is refilled for each group, so its values are copied into row g before
                ' the next call replaces them.
                Sampler.EstimateMeanByIteration(masterCount, nullGroups(groupIndex), samples)
                For obsIndex = 1 To masterCount
                    nullData(groupIndex, obsIndex) = samples(obsIndex)
                Next obsIndex
            Next groupIndex

            ReDim altData(design.NGroups, masterCount)
            For groupIndex = 1 To design.NGroups
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, vbCrLf & "Group " & groupIndex)
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(masterCount, altGroups(groupIndex), samples)
                For obsIndex = 1 To masterCount
                    altData(groupIndex, obsIndex) = samples(obsIndex)
                Next obsIndex
            Next groupIndex

        End If

    End Sub

End Module
End Namespace
