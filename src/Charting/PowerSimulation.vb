' Runs a Monte Carlo simulation of power and significance level for comparing several groups, and
' adds two helpers that work on chi-square results and stored result columns. A caller first runs
' one of the Initialize subs. It sets group sizes, critical values and design parameters from one
' column of the design matrix X, and fills the null (Data0) and alternative (Data1) value pools
' when Summary0(1).NMaster is positive. The matching simulation sub then repeats Summary0(1).N
' trials, drawing one sample per group under both hypotheses and tallying the active tests.
' ComputePooledStatistics condenses the accumulated sums, and AppGlobals.MinDoubleLimit marks any
' figure that could not be computed.
Option Strict Off
Option Explicit On
Imports Charting.SampleSizeTypes
Imports Charting.SimulationMethods
Namespace Charting
Module PowerSimulation
    'Simulation support for more Than 2 groups
    Public Sub ComputeSimulationResults(ByRef Data0(,) As Double, ByRef Data1(,) As Double, _
                                            ByRef Sim As PASSM1SimTypeb, _
                                            ByRef PInfo As Pass1WaySimType, _
                                            ByRef Summary0() As SimDataType, _
                                            ByRef Summary1() As SimDataType, ByRef form As PASS_2010.PanelFrm)
        ' AL is the size of each pre-generated pool per group; when it is zero, every trial
        ' samples straight from the group distributions instead.
        Dim AL, i, j, N, Mm, NN As Integer
        ' jj is declared Object, so the loops over it are late-bound under Option Strict Off, but
        ' it still indexes the arrays as a whole number.
        Dim jj As Object
        Dim StNum As String
        Dim Df, T As Double
        Dim DelQ As Double
        Dim X() As Double
        Dim ChiC(,) As Double
        ' Each test gets its own tally record for null data (Al) and for alternative data (Pwr).
        ' The pair matrices run 0..NGroups so that groups can be indexed from 1.
        ReDim Sim.H.Sim.Al(PInfo.NumTests - 1)
        ReDim Sim.H.Sim.Pwr(PInfo.NumTests - 1)

        For Tst As Integer = 0 To PInfo.NumTests - 1
            ReDim Sim.H.Sim.Al(Tst).Cnt(1, 1)
            ReDim Sim.H.Sim.Al(Tst).Pairs(3)
            ReDim Sim.H.Sim.Al(Tst).PCount(PInfo.NGroups, PInfo.NGroups)
            ReDim Sim.H.Sim.Al(Tst).NCount(PInfo.NGroups, PInfo.NGroups)
            ReDim Sim.H.Sim.Pwr(Tst).Cnt(1, 1)
            ReDim Sim.H.Sim.Pwr(Tst).Pairs(3)
            ReDim Sim.H.Sim.Pwr(Tst).PCount(PInfo.NGroups, PInfo.NGroups)
            ReDim Sim.H.Sim.Pwr(Tst).NCount(PInfo.NGroups, PInfo.NGroups)
        Next Tst


        ' Result matrices are indexed (test, group, group). Row and column 0 are left for the
        ' overall figures that are set after the trial loop.
        ReDim Sim.H.AlphaTrial(PInfo.NumTests - 1, PInfo.NGroups, PInfo.NGroups)
        ReDim Sim.H.BetaTrial(PInfo.NumTests - 1, PInfo.NGroups, PInfo.NGroups)
        ReDim Sim.H.PowerTrial(PInfo.NumTests - 1, PInfo.NGroups, PInfo.NGroups)
        ReDim Sim.H.Status(PInfo.NGroups, PInfo.NGroups)
        ' Status marks a pair with 1 in both directions when its alternative means differ by more
        ' than MinDiff. For example, means 5.0 and 5.3 with MinDiff 0.2 mark the pair, while 5.0
        ' and 5.1 leave the zero from ReDim.
        For i = 1 To PInfo.NGroups - 1
            For jj = i + 1 To PInfo.NGroups
                If Math.Abs(Summary1(i).Mean - Summary1(jj).Mean) > PInfo.MinDiff Then
                    Sim.H.Status(i, jj) = 1
                    Sim.H.Status(jj, i) = 1
                End If
            Next jj
        Next i

        ' ChiC is filled only when test 2 is active; otherwise it stays unallocated when passed on
        ' to ComputePairwiseStatistics.
        If PInfo.TestActive(2) Then
            ReDim ChiC(PInfo.NGroups, PInfo.NGroups)
            For i = 1 To PInfo.NGroups - 1
                For jj = i + 1 To PInfo.NGroups
                    ' Degrees of freedom come from both group sizes, for example 10 + 12 - 2 = 20.
                    ' The value found is mirrored so that ChiC is symmetric.
                    Df = Sim.N(i) + Sim.N(jj) - 2
                    ChiC(i, jj) = SpecialFunctions2.BrentInverseSolve(1 - PInfo.Alpha, PInfo.NGroups, Df)
                    ChiC(jj, i) = ChiC(i, jj)
                Next jj
            Next i
        End If
        ' Summary0(1).NCnt counts completed trials and is reset here before the loop.
        Summary0(1).NCnt = 0
        AL = Summary0(1).NMaster
        ' Scratch matrices hold one trial's sample per group in columns 1..Sim.MaxN. Columns past
        ' N(i) are never written, because the group sizes are fixed for the whole run.
        Dim Data0S(,) As Double = New Double(PInfo.NGroups, Sim.MaxN) {}
        Dim Data1S(,) As Double = New Double(PInfo.NGroups, Sim.MaxN) {}
        ' Clear the run accumulators for both hypotheses so that earlier runs do not leak into the
        ' averages.
        For i = 1 To PInfo.NGroups
            Summary0(i).MeanT = 0
            Summary0(i).SumT = 0
            Summary0(i).CntT = 0
            Summary0(i).SST = 0
            Summary1(i).MeanT = 0
            Summary1(i).SumT = 0
            Summary1(i).CntT = 0
            Summary1(i).SST = 0
        Next

        ' Summary0(1).N is the number of trials to simulate.
        For L As Integer = 1 To Summary0(1).N

            ' A progress line is written every 20 trials. StNum joins the sizes with no separator,
            ' for example "N1=10N2=12".
            If L Mod 20 = 0 Then
                StNum = ""
                For i = 1 To PInfo.NGroups
                    StNum = StNum & "N" & i & "=" & Sim.N(i)
                Next i
                Call RichTextFormatter.SetFormattedText(form.RichTextBox_Notes, "Sim#" & L & " - " & Summary0(1).N & vbTab & StNum)
                Call AppHelpers.ShowErrorInReport()
            End If
            ' With no pool, FillMeanSamples produces N fresh values per group into X(1..N), first
            ' for the null description and then for the alternative one.
            If AL = 0 Then
                For i = 1 To PInfo.NGroups

                    N = Sim.N(i)
                        Call Sampler.FillMeanSamples(N, Summary0(i), X)
                        ' MeanData holds the running sum and SDData the running sum of squares;
                        ' the division into a mean happens only when the trial is folded into the
                        ' totals.
                        Summary0(i).MeanData = 0
                        Summary0(i).SDData = 0
                        For j = 1 To N
                            DelQ = X(j)
                            Data0S(i, j) = DelQ
                            Summary0(i).MeanData = Summary0(i).MeanData + DelQ
                            Summary0(i).SDData = Summary0(i).SDData + DelQ * DelQ
                        Next j
                        Call Sampler.FillMeanSamples(N, Summary1(i), X)
                        Summary1(i).MeanData = 0
                        Summary1(i).SDData = 0
                        For j = 1 To N
                            DelQ = X(j)
                            Data1S(i, j) = DelQ
                            Summary1(i).MeanData = Summary1(i).MeanData + DelQ
                            Summary1(i).SDData = Summary1(i).SDData + DelQ * DelQ
                        Next j
                Next i
            Else
                ' With a pool, values are drawn with replacement from columns 1..AL of Data0 and
                ' Data1, which matches the layout built in InitializeSimulationInputs. The null
                ' and alternative draws are independent.
                For i = 1 To PInfo.NGroups
                    N = Sim.N(i)
                    Summary0(i).MeanData = 0
                    Summary0(i).SDData = 0
                    For j = 1 To N
                        Mm = MersenneRandom.NextInt32Inclusive(1, AL)
                        DelQ = Data0(i, Mm)
                        Data0S(i, j) = DelQ
                        Summary0(i).MeanData = Summary0(i).MeanData + DelQ
                        Summary0(i).SDData = Summary0(i).SDData + DelQ * DelQ
                    Next j
                    Summary1(i).MeanData = 0
                    Summary1(i).SDData = 0
                    For j = 1 To N
                        Mm = MersenneRandom.NextInt32Inclusive(1, AL)
                        DelQ = Data1(i, Mm)
                        Data1S(i, j) = DelQ
                        Summary1(i).MeanData = Summary1(i).MeanData + DelQ
                        Summary1(i).SDData = Summary1(i).SDData + DelQ * DelQ
                    Next j
                Next i
            End If
            ' Fold this trial into the run totals. For example, trial values 2, 4 and 6 give
            ' MeanData 12 and SDData 56, add 3 to CntT, and add T = 4 to MeanT, which is later
            ' averaged over trials.
            For i = 1 To PInfo.NGroups
                Summary0(i).SumT = Summary0(i).SumT + Summary0(i).MeanData
                Summary0(i).CntT = Summary0(i).CntT + Sim.N(i)
                Summary0(i).SST = Summary0(i).SST + Summary0(i).SDData
                T = Summary0(i).MeanData / Sim.N(i)
                Summary0(i).MeanT = Summary0(i).MeanT + T
                Summary1(i).SumT = Summary1(i).SumT + Summary1(i).MeanData
                Summary1(i).CntT = Summary1(i).CntT + Sim.N(i)
                Summary1(i).SST = Summary1(i).SST + Summary1(i).SDData
                T = Summary1(i).MeanData / Sim.N(i)
                Summary1(i).MeanT = Summary1(i).MeanT + T
            Next i

            Summary0(1).NCnt = Summary0(1).NCnt + 1
            ' Each active test is run on the alternative sample into the Pwr tallies and on the
            ' null sample into the Al tallies. Test indices above 2 are not handled by the Select,
            ' even when active.
            For Tst As Integer = 0 To PInfo.NumTests - 1
                If PInfo.TestActive(Tst) Then
                    ' The three cases make identical calls; only the Tst value passed along
                    ' differs between them.
                    Select Case Tst
                        Case 0 ' ANOVA
                            Call SimulationMethods.ComputePairwiseStatistics(Tst, PInfo.Alpha, PInfo.NGroups, Data1S, Sim.N, Sim.Q, ChiC, Sim.H.Status, Sim.H.Sim.Pwr)
                            Call SimulationMethods.ComputePairwiseStatistics(Tst, PInfo.Alpha, PInfo.NGroups, Data0S, Sim.N, Sim.Q, ChiC, Sim.H.Status, Sim.H.Sim.Al)
                        Case 1 ' NP ANOVA
                            Call SimulationMethods.ComputePairwiseStatistics(Tst, PInfo.Alpha, PInfo.NGroups, Data1S, Sim.N, Sim.Q, ChiC, Sim.H.Status, Sim.H.Sim.Pwr)
                            Call SimulationMethods.ComputePairwiseStatistics(Tst, PInfo.Alpha, PInfo.NGroups, Data0S, Sim.N, Sim.Q, ChiC, Sim.H.Status, Sim.H.Sim.Al)
                        Case 2 ' Friedman
                            Call SimulationMethods.ComputePairwiseStatistics(Tst, PInfo.Alpha, PInfo.NGroups, Data1S, Sim.N, Sim.Q, ChiC, Sim.H.Status, Sim.H.Sim.Pwr)
                            Call SimulationMethods.ComputePairwiseStatistics(Tst, PInfo.Alpha, PInfo.NGroups, Data0S, Sim.N, Sim.Q, ChiC, Sim.H.Status, Sim.H.Sim.Al)
                    End Select
                End If
            Next Tst

        Next L

        ' Results are formed only if at least one trial ran; otherwise control falls through to
        ' the sentinel fill at the end.
        If Summary0(1).NCnt > 0 Then
            Summary0(0).NCnt = Summary0(1).NCnt
            NN = Summary0(1).NCnt
            For i = 1 To PInfo.NGroups
                Summary0(i).NCnt = NN
                Summary1(i).NCnt = NN
                ' MeanT becomes the average of the per-trial group means.
                Summary0(i).MeanT = Summary0(i).MeanT / NN
                Summary1(i).MeanT = Summary1(i).MeanT / NN
            Next i
            Call ComputePooledStatistics(PInfo.NGroups, Summary0)
            Call ComputePooledStatistics(PInfo.NGroups, Summary1)

            For Tst As Integer = 0 To PInfo.NumTests - 1
                If PInfo.TestActive(Tst) Then
                    For i = 1 To PInfo.NGroups - 1
                        For jj = i + 1 To PInfo.NGroups
                            ' Beta is the share PCount/NCount from the alternative tallies. For
                            ' example, 150 of 1000 gives Beta 0.15 and power 0.85. A pair with no
                            ' counted trials gets the sentinel for both figures.
                            If Sim.H.Sim.Pwr(Tst).NCount(i, jj) > 0 Then
                                Sim.H.BetaTrial(Tst, i, jj) = Sim.H.Sim.Pwr(Tst).PCount(i, jj) / Sim.H.Sim.Pwr(Tst).NCount(i, jj)
                                Sim.H.PowerTrial(Tst, i, jj) = 1 - Sim.H.BetaTrial(Tst, i, jj)
                            Else
                                Sim.H.BetaTrial(Tst, i, jj) = AppGlobals.MinDoubleLimit
                                Sim.H.PowerTrial(Tst, i, jj) = AppGlobals.MinDoubleLimit
                            End If

                            ' Mirror each pair's figures so that lookups work in either order.
                            Sim.H.BetaTrial(Tst, jj, i) = Sim.H.BetaTrial(Tst, i, jj)
                            Sim.H.PowerTrial(Tst, jj, i) = Sim.H.PowerTrial(Tst, i, jj)
                        Next jj
                    Next i
                    ' Row 0 holds overall power figures, formed from the Pairs counters divided by
                    ' Pairs(3); the beta figures are their complements.
                    Sim.H.PowerTrial(Tst, 0, 0) = Sim.H.Sim.Pwr(Tst).Pairs(0) / Sim.H.Sim.Pwr(Tst).Pairs(3)
                    Sim.H.PowerTrial(Tst, 0, 1) = Sim.H.Sim.Pwr(Tst).Pairs(1) / Sim.H.Sim.Pwr(Tst).Pairs(3)
                    Sim.H.BetaTrial(Tst, 0, 0) = 1 - Sim.H.PowerTrial(Tst, 0, 0)
                    Sim.H.BetaTrial(Tst, 0, 1) = 1 - Sim.H.PowerTrial(Tst, 0, 1)
                End If
            Next

            For Tst As Integer = 0 To PInfo.NumTests - 1
                If PInfo.TestActive(Tst) Then
                    For i = 1 To PInfo.NGroups - 1
                        For jj = i + 1 To PInfo.NGroups

                            If Sim.H.Sim.Al(Tst).NCount(i, jj) > 0 Then
                                ' Alpha for a pair is 1 - PCount/NCount on null data. For example,
                                ' 950 of 1000 gives 0.05.
                                Sim.H.AlphaTrial(Tst, i, jj) = 1 - Sim.H.Sim.Al(Tst).PCount(i, jj) / Sim.H.Sim.Al(Tst).NCount(i, jj)
                            Else
                                Sim.H.AlphaTrial(Tst, i, jj) = AppGlobals.MinDoubleLimit
                            End If
                        Next jj
                    Next i
                    ' The overall alpha uses the Pairs(2) counter over the same Pairs(3) total.
                    Sim.H.AlphaTrial(Tst, 0, 0) = Sim.H.Sim.Al(Tst).Pairs(2) / Sim.H.Sim.Al(Tst).Pairs(3)

                End If
            Next
            ' Exit here so that the computed results are not overwritten by the sentinel loop
            ' below.
            Exit Sub
        End If

        ' When no trials ran, every entry, including row and column 0, is set to the sentinel.
        For Tst As Integer = 0 To PInfo.NumTests - 1
            For i = 0 To PInfo.NGroups

                For jj = 0 To PInfo.NGroups
                    Sim.H.BetaTrial(Tst, i, jj) = AppGlobals.MinDoubleLimit
                    Sim.H.PowerTrial(Tst, i, jj) = AppGlobals.MinDoubleLimit
                    Sim.H.AlphaTrial(Tst, i, jj) = AppGlobals.MinDoubleLimit
                Next jj
            Next i
        Next

    End Sub
    ''' <summary>
    ''' Prepares a pairwise simulation from column DataIndex of X. It sets alpha and power, copies
    ''' the design parameters, sets the group sizes and the Q table, estimates the group means, and
    ''' builds the resampling pools when NMaster is positive.
    ''' </summary>
    Public Sub InitializeSimulationInputs(ByRef Data0(,) As Double, ByRef Data1(,) As Double, _
                                            ByRef Ni As Integer, ByRef Ni2 As Integer, _
                                            ByRef DataIndex As Integer, ByRef Sim As PASSM1SimTypeb, ByRef X(,) As Double, _
                                            ByRef PInfo As Pass1WaySimType, _
                                            ByRef Summary0() As SimDataType, _
                                            ByRef Summary1() As SimDataType, ByRef form As PASS_2010.PanelFrm)
        Dim i, j As Integer

        Dim AL As Integer
        Dim DataX() As Double
        ' Ni and Ni2 are always returned as zero.
        Ni = 0
        Ni2 = 0
        ' Sim.X is sized by group 1's parameter length. Each ReDim here zeroes its array, so the
        ' element-0 sums below start from 0.
        ReDim Sim.X(Summary0(1).P.LenParms)
        ReDim Sim.Mn0(PInfo.NGroups)
        ReDim Sim.Mn1(PInfo.NGroups)
        ReDim Sim.N(PInfo.NGroups)
        ' In column DataIndex, row 4 holds alpha and row 5 holds power, so Beta is its complement.
        ' Rows 1-3 and 7-9 hold parameters 1-6, and row 6 holds the base sample size.
        Sim.Alpha = X(4, DataIndex)
        PInfo.Alpha = Sim.Alpha
        Sim.Power = X(5, DataIndex)
        Sim.Beta = 1 - X(5, DataIndex)
        ' A parameter is copied only when its PUsed flag is 1; otherwise its Sim.X entry keeps the
        ' zero from ReDim.
        If (PInfo.PUsed(1) = 1) Then
            Sim.X(1) = X(1, DataIndex)
        End If
        If (PInfo.PUsed(2) = 1) Then
            Sim.X(2) = X(2, DataIndex)
        End If
        If (PInfo.PUsed(3) = 1) Then
            Sim.X(3) = X(3, DataIndex)
        End If
        If (PInfo.PUsed(4) = 1) Then
            Sim.X(4) = X(7, DataIndex)
        End If
        If (PInfo.PUsed(5) = 1) Then
            Sim.X(5) = X(8, DataIndex)
        End If
        If (PInfo.PUsed(6) = 1) Then
            Sim.X(6) = X(9, DataIndex)
        End If

        Sim.MaxN = 0
        For i = 1 To PInfo.NGroups
            ' Int rounds down, so Abs(Int(-x)) is the ceiling of a positive x. For example, size
            ' 20 with ratio 0.52 gives 10.4, which becomes 11.
            Sim.N(i) = Math.Abs(Int(-X(6, DataIndex) * PInfo.Ri(i)))
            ' Each group gets at least one observation, even for a zero ratio or size.
            If Sim.N(i) < 1 Then
                Sim.N(i) = 1
            End If
            Sim.N(0) = Sim.N(0) + Sim.N(i)
            ' MaxN sets the column count of the per-trial scratch matrices in the simulation subs.
            If Sim.MaxN < Sim.N(i) Then
                Sim.MaxN = Sim.N(i)
            End If
        Next i

        Sim.Power = 1 - Sim.Beta
        Sim.NumQs = 25
        ReDim Sim.Q(Sim.NumQs)
        ' The parentheses around PInfo.NGroups make VB pass a temporary copy, so the call cannot
        ' change it. The Q table is built from alpha, the group count and the total size N(0).
        Call OneWayPassCalc.ComputeCategoryProbabilities(Sim.Alpha, (PInfo.NGroups), Sim.N(0), Sim.Q)
        Sim.Old1 = AppGlobals.MinDoubleLimit
        Sim.Old2 = AppGlobals.MinDoubleLimit
        For i = 1 To PInfo.NGroups
            ' Each group's summaries receive the design before their mixture means are estimated
            ' from it.
            Call PowerSimulator.CopyDesignToComponentsB(Sim, Summary0(i))
            Call PowerSimulator.CopyDesignToComponentsB(Sim, Summary1(i))
            Sim.Mn0(i) = Sampler.EstimateMixtureMean(Summary0(i))
            Sim.Mn1(i) = Sampler.EstimateMixtureMean(Summary1(i))
            Summary0(i).Ni = Sim.N(i)
            Summary1(i).Ni = Sim.N(i)
            ' The overall mean is weighted by group size. For example, sizes 10 and 20 with means
            ' 1 and 4 give (10 + 80) / 30 = 3.
            Sim.Mn0(0) = Sim.Mn0(0) + Sim.N(i) * Sim.Mn0(i)
            Sim.Mn1(0) = Sim.Mn1(0) + Sim.N(i) * Sim.Mn1(i)
        Next i
        If Sim.N(0) > 0 Then
            Sim.Mn0(0) = Sim.Mn0(0) / Sim.N(0)
            Sim.Mn1(0) = Sim.Mn1(0) / Sim.N(0)
        End If
        ' The weighted overall means are also stored in element 0 of each summary array.
        Summary0(0).Mean = Sim.Mn0(0)
        Summary1(0).Mean = Sim.Mn1(0)

        AL = Summary0(1).NMaster
        If AL > 0 Then

            ' The pools are sized (NGroups, AL), with each group's AL values placed in columns
            ' 1..AL. DataX is refilled for every group.
            ReDim Data0(PInfo.NGroups, AL)
            For i = 1 To PInfo.NGroups
                Call RichTextFormatter.SetFormattedText(form.RichTextBox_Notes, "Generate Data0 i=" & i)
                Call AppHelpers.ShowErrorInReport()
                Call Sampler.EstimateMeanByIteration(AL, Summary0(i), DataX)
                For j = 1 To AL
                    Data0(i, j) = DataX(j)
                Next j
            Next i
            ReDim Data1(PInfo.NGroups, AL)
            For i = 1 To PInfo.NGroups
                Call RichTextFormatter.SetFormattedText(form.RichTextBox_Notes, "Generate Data1 i=" & i)
                Call AppHelpers.ShowErrorInReport()
                Call Sampler.EstimateMeanByIteration(AL, Summary1(i), DataX)
                For j = 1 To AL
                    Data1(i, j) = DataX(j)
                Next j
            Next i
        End If

    End Sub
    ''' <summary>
    ''' Turns the per-group run sums into standard deviations, then fills element 0 with the
    ''' size-weighted mean of the group Means, the weighted spread of those means (Sm) and the
    ''' pooled within-group SD (SdT).
    ''' </summary>
    Public Sub ComputePooledStatistics(ByRef NGroups As Integer, ByRef S() As SimDataType)
        Dim i As Integer
        Dim T, W, XI, XX, Sx, Sxi, sdT, Dev As Double
        XI = 0
        XX = 0
        Sxi = 0
        Sx = 0
        sdT = 0
        T = 0
        W = 0
        ' XI totals the group sizes, XX the size-weighted means, and T the total count of
        ' simulated values.
        For i = 1 To NGroups
            XI = XI + S(i).Ni
            XX = XX + S(i).Ni * S(i).Mean
            T = T + S(i).CntT
            sdT = sdT + S(i).SumT
            S(i).SdT = S(i).SST - S(i).SumT / S(i).CntT * S(i).SumT
            ' Sxi accumulates the raw sums of squares before each group's value is turned into an
            ' SD.
            Sxi = Sxi + S(i).SdT
            If S(i).CntT > 0 Then
                S(i).SdT = Math.Sqrt(Math.Abs(S(i).SdT / (S(i).CntT - 1)))
            End If
        Next i
        ' This is the spread of the design means around their weighted grand mean. For example,
        ' two groups of 10 with means 0 and 2 give XX = 1 and Sx = sqrt(0.5·1 + 0.5·1) = 1.
        If XI > 0 Then
            XX = XX / XI
            Sx = 0
            For i = 1 To NGroups
                Dev = S(i).Mean - XX
                W = S(i).Ni / XI
                Sx = Sx + W * Dev * Dev
            Next i
            Sx = Math.Sqrt(Math.Abs(Sx))
        End If
        ' The pooled within-group SD divides all the groups' sums of squares by the total count
        ' minus one.
        Sxi = Math.Sqrt(Math.Abs(Sxi / (T - 1)))
        S(0).Mean = XX
        S(0).Sm = Sx
        S(0).SdT = Sxi
    End Sub

    'Simulation support for more Than 2 groups

    Public Sub RunTrialSimulation(ByRef Data0(,) As Double, ByRef Data1(,) As Double, _
                                            ByRef Sim As PASSM1SimType, _
                                            ByRef PInfo As Pass1WaySimType, _
                                            ByRef Summary0() As SimDataType, _
                                            ByRef Summary1() As SimDataType, _
                                            ByRef form As PASS_2010.PanelFrm)
        ' Runs the omnibus version of the simulation: the same trial sampling as
        ' ComputeSimulationResults, but each active test yields one statistic per trial, which is
        ' compared with the single critical value prepared by InitializeFRatioSimulationInputs.
        Dim F As Double
        Dim X() As Double
        ' Counters are kept per test index. The NumTrials counters skip trials in which a test
        ' returned the sentinel.
        Dim NumRejects0(PInfo.NumTests - 1) As Integer
        Dim NumTrials0(PInfo.NumTests - 1) As Integer
        Dim NumRejects1(PInfo.NumTests - 1) As Integer
        Dim NumTrials1(PInfo.NumTests - 1) As Integer

        ' The result arrays here have one entry per test, unlike the pair matrices of the other
        ' simulation sub.
        ReDim Sim.H.AlphaTrial(PInfo.NumTests - 1)
        ReDim Sim.H.BetaTrial(PInfo.NumTests - 1)
        ReDim Sim.H.PowerTrial(PInfo.NumTests - 1)

        Summary0(1).NCnt = 0
        Dim AL As Integer = Summary0(1).NMaster
        Dim Data0S(,) As Double = New Double(PInfo.NGroups, Sim.MaxN) {}
        Dim Data1S(,) As Double = New Double(PInfo.NGroups, Sim.MaxN) {}

        For i As Integer = 1 To PInfo.NGroups
            Summary0(i).MeanT = 0
            Summary0(i).SumT = 0
            Summary0(i).CntT = 0
            Summary0(i).SST = 0
            Summary1(i).MeanT = 0
            Summary1(i).SumT = 0
            Summary1(i).CntT = 0
            Summary1(i).SST = 0
        Next

        For L As Integer = 1 To Summary0(1).N

            ' A progress line is written every 50 trials.
            If L Mod 50 = 0 Then
                Dim StNum As String = ""
                For i As Integer = 1 To PInfo.NGroups
                    StNum = StNum & "N" & i & "=" & Sim.N(i)
                Next i
                Call RichTextFormatter.SetFormattedText(form.RichTextBox_Notes, "Sim#" & L & " - " & Summary0(1).N & vbTab & StNum)
                Call AppHelpers.ShowErrorInReport()
            End If
            If AL = 0 Then

                For i As Integer = 1 To PInfo.NGroups
                    Dim N As Integer = Sim.N(i)
                    Call Sampler.FillMeanSamples(N, Summary0(i), X)
                    Summary0(i).MeanData = 0
                    Summary0(i).SDData = 0
                    For j As Integer = 1 To N
                        Dim DelQ As Double = X(j)
                        Data0S(i, j) = DelQ
                        Summary0(i).MeanData = Summary0(i).MeanData + DelQ
                        Summary0(i).SDData = Summary0(i).SDData + DelQ * DelQ
                    Next j
                    Call Sampler.FillMeanSamples(N, Summary1(i), X)
                    Summary1(i).MeanData = 0
                    Summary1(i).SDData = 0
                    For j As Integer = 1 To N
                        Dim DelQ As Double = X(j)
                        Data1S(i, j) = DelQ
                        Summary1(i).MeanData = Summary1(i).MeanData + DelQ
                        Summary1(i).SDData = Summary1(i).SDData + DelQ * DelQ
                    Next j
                Next i
            Else
                For i As Integer = 1 To PInfo.NGroups
                    Dim N As Integer = Sim.N(i)
                    Summary0(i).MeanData = 0
                    Summary0(i).SDData = 0
                    For j As Integer = 1 To N
                        ' The pool index is drawn from 1..AL, with replacement.
                        Dim DelQ As Double = Data0(i, MersenneRandom.NextInt32Inclusive(1, AL))
                        Data0S(i, j) = DelQ
                        Summary0(i).MeanData = Summary0(i).MeanData + DelQ
                        Summary0(i).SDData = Summary0(i).SDData + DelQ * DelQ
                    Next j
                    Summary1(i).MeanData = 0
                    Summary1(i).SDData = 0
                    For j As Integer = 1 To N
                        Dim DelQ As Double = Data1(i, MersenneRandom.NextInt32Inclusive(1, AL))
                        Data1S(i, j) = DelQ
                        Summary1(i).MeanData = Summary1(i).MeanData + DelQ
                        Summary1(i).SDData = Summary1(i).SDData + DelQ * DelQ
                    Next j
                Next i
            End If
            For i As Integer = 1 To PInfo.NGroups
                Summary0(i).SumT = Summary0(i).SumT + Summary0(i).MeanData
                Summary0(i).CntT = Summary0(i).CntT + Sim.N(i)
                Summary0(i).SST = Summary0(i).SST + Summary0(i).SDData
                Dim T As Double = Summary0(i).MeanData / Sim.N(i)
                Summary0(i).MeanT = Summary0(i).MeanT + T
                Summary1(i).SumT = Summary1(i).SumT + Summary1(i).MeanData
                Summary1(i).CntT = Summary1(i).CntT + Sim.N(i)
                Summary1(i).SST = Summary1(i).SST + Summary1(i).SDData
                T = Summary1(i).MeanData / Sim.N(i)
                Summary1(i).MeanT = Summary1(i).MeanT + T
            Next i

            Summary0(1).NCnt = Summary0(1).NCnt + 1
            For Tst As Integer = 0 To PInfo.NumTests - 1
                If PInfo.TestActive(Tst) Then

                    ' Only test indices 0 and 1 are handled. Any other active test keeps zero
                    ' counts and ends with sentinel results.
                    Select Case Tst
                        Case 0
                            Call RankTests.ComputeAnovaStatistic(PInfo.NGroups, Data1S, Sim.N, F)
                            ' A sentinel F means the statistic could not be computed, so the trial
                            ' is not counted.
                            If F <> AppGlobals.MinDoubleLimit Then
                                NumTrials1(Tst) = NumTrials1(Tst) + 1
                                ' NumRejects counts trials whose statistic falls below FRatio0,
                                ' that is, trials that do not exceed the critical value.
                                If F < Sim.FRatio0 Then NumRejects1(Tst) = NumRejects1(Tst) + 1
                            End If

                            Call RankTests.ComputeAnovaStatistic(PInfo.NGroups, Data0S, Sim.N, F)
                            If F <> AppGlobals.MinDoubleLimit Then
                                NumTrials0(Tst) = NumTrials0(Tst) + 1
                                If F < Sim.FRatio0 Then NumRejects0(Tst) = NumRejects0(Tst) + 1
                            End If
                        Case 1
                            ' The ComputeKruskalWallis statistic is compared with CS0 in the same
                            ' way.
                            Call RankTests.ComputeKruskalWallis(PInfo.NGroups, Data1S, Sim.N, F)
                            If F <> AppGlobals.MinDoubleLimit Then
                                NumTrials1(Tst) = NumTrials1(Tst) + 1
                                If F < Sim.CS0 Then NumRejects1(Tst) = NumRejects1(Tst) + 1
                            End If
                            Call RankTests.ComputeKruskalWallis(PInfo.NGroups, Data0S, Sim.N, F)
                            If F <> AppGlobals.MinDoubleLimit Then
                                NumTrials0(Tst) = NumTrials0(Tst) + 1
                                If F < Sim.CS0 Then NumRejects0(Tst) = NumRejects0(Tst) + 1
                            End If
                    End Select

                End If
            Next Tst

        Next L

        If Summary0(1).NCnt > 0 Then
            Summary0(0).NCnt = Summary0(1).NCnt
            Dim NN As Integer = Summary0(1).NCnt
            For j As Integer = 1 To PInfo.NGroups
                Summary0(j).NCnt = NN
                Summary1(j).NCnt = NN
                Summary0(j).MeanT = Summary0(j).MeanT / NN
                Summary1(j).MeanT = Summary1(j).MeanT / NN
            Next j
            Call ComputePooledStatistics(PInfo.NGroups, Summary0)
            Call ComputePooledStatistics(PInfo.NGroups, Summary1)
            ' For example, if 200 of 1000 alternative trials fall below the critical value, Beta
            ' is 0.2 and power is 0.8.
            For Tst As Integer = 0 To PInfo.NumTests - 1
                If NumTrials1(Tst) > 0 Then
                    Sim.H.BetaTrial(Tst) = NumRejects1(Tst) / NumTrials1(Tst)
                    Sim.H.PowerTrial(Tst) = 1 - Sim.H.BetaTrial(Tst)
                Else
                    Sim.H.BetaTrial(Tst) = AppGlobals.MinDoubleLimit
                    Sim.H.PowerTrial(Tst) = AppGlobals.MinDoubleLimit
                End If
                If NumTrials0(Tst) > 0 Then
                    ' For example, 960 of 1000 null trials below the critical value give an alpha
                    ' of 0.04.
                    Sim.H.AlphaTrial(Tst) = 1 - NumRejects0(Tst) / NumTrials0(Tst)
                Else
                    Sim.H.AlphaTrial(Tst) = AppGlobals.MinDoubleLimit
                End If
            Next Tst
            Exit Sub
        End If

        ' When no trials ran, every test gets the sentinel.
        For Tst As Integer = 0 To PInfo.NumTests - 1
            Sim.H.BetaTrial(Tst) = AppGlobals.MinDoubleLimit
            Sim.H.PowerTrial(Tst) = AppGlobals.MinDoubleLimit
            Sim.H.AlphaTrial(Tst) = AppGlobals.MinDoubleLimit
        Next Tst
    End Sub
    ''' <summary>
    ''' Prepares RunTrialSimulation. It differs from InitializeSimulationInputs in four ways: Beta
    ''' is read directly from row 5, critical values are computed instead of the Q table,
    ''' CopyDesignToComponents is used, and neither PInfo.Alpha nor element 0's Mean is set.
    ''' </summary>
    Public Sub InitializeFRatioSimulationInputs(ByRef Data0(,) As Double, ByRef Data1(,) As Double, _
                                            ByRef Ni As Integer, ByRef Ni2 As Integer, _
                                            ByRef DataIndex As Integer, ByRef Sim As PASSM1SimType, ByRef X(,) As Double, _
                                            ByRef PInfo As Pass1WaySimType, _
                                            ByRef Summary0() As SimDataType, _
                                            ByRef Summary1() As SimDataType, _
                                            ByRef form As PASS_2010.PanelFrm)
        Dim i, j As Integer
        Dim AL As Integer
        Dim DataX() As Double
        Ni = 0
        Ni2 = 0
        ReDim Sim.X(Summary0(1).P.LenParms)
        ReDim Sim.Mn0(PInfo.NGroups)
        ReDim Sim.Mn1(PInfo.NGroups)
        ReDim Sim.N(PInfo.NGroups)
        Sim.Alpha = X(4, DataIndex)
        Sim.Beta = X(5, DataIndex)
        If (PInfo.PUsed(1) = 1) Then
            Sim.X(1) = X(1, DataIndex)
        End If
        If (PInfo.PUsed(2) = 1) Then
            Sim.X(2) = X(2, DataIndex)
        End If
        If (PInfo.PUsed(3) = 1) Then
            Sim.X(3) = X(3, DataIndex)
        End If
        If (PInfo.PUsed(4) = 1) Then
            Sim.X(4) = X(7, DataIndex)
        End If
        If (PInfo.PUsed(5) = 1) Then
            Sim.X(5) = X(8, DataIndex)
        End If
        If (PInfo.PUsed(6) = 1) Then
            Sim.X(6) = X(9, DataIndex)
        End If
        Sim.MaxN = 0
        For i = 1 To PInfo.NGroups
            ' Same ceiling rounding as before: size times ratio is rounded up, with a floor of 1.
            Sim.N(i) = Math.Abs(Int(-X(6, DataIndex) * PInfo.Ri(i)))
            If Sim.N(i) < 1 Then
                Sim.N(i) = 1
            End If
            Sim.N(0) = Sim.N(0) + Sim.N(i)
            If Sim.MaxN < Sim.N(i) Then
                Sim.MaxN = Sim.N(i)
            End If
        Next i

        Sim.Power = 1 - Sim.Beta
        ' FRatio0 depends on the total size N(0); CS0 is computed without any sample size. Both
        ' use CFlag and are the critical values used by RunTrialSimulation.
        Call OneWayPassCalc.ComputePassBoundA(Sim.Alpha, (PInfo.NGroups), Sim.N(0), Sim.FRatio0, PInfo.CFlag)
        Call OneWayPassCalc.ComputePassBoundB(Sim.Alpha, (PInfo.NGroups), Sim.CS0, PInfo.CFlag)
        Sim.Old1 = AppGlobals.MinDoubleLimit
        Sim.Old2 = AppGlobals.MinDoubleLimit
        For i = 1 To PInfo.NGroups
            Call PowerSimulator.CopyDesignToComponents(Sim, Summary0(i))
            Call PowerSimulator.CopyDesignToComponents(Sim, Summary1(i))
            Sim.Mn0(i) = Sampler.EstimateMixtureMean(Summary0(i))
            Sim.Mn1(i) = Sampler.EstimateMixtureMean(Summary1(i))
            Summary0(i).Ni = Sim.N(i)
            Summary1(i).Ni = Sim.N(i)
            Sim.Mn0(0) = Sim.Mn0(0) + Sim.N(i) * Sim.Mn0(i)
            Sim.Mn1(0) = Sim.Mn1(0) + Sim.N(i) * Sim.Mn1(i)
        Next i
        If Sim.N(0) > 0 Then
            Sim.Mn0(0) = Sim.Mn0(0) / Sim.N(0)
            Sim.Mn1(0) = Sim.Mn1(0) / Sim.N(0)
        End If
        AL = Summary0(1).NMaster


        If AL > 0 Then

            ' Pools are laid out as in InitializeSimulationInputs: (NGroups, AL), with columns
            ' 1..AL.
            ReDim Data0(PInfo.NGroups, AL)
            For i = 1 To PInfo.NGroups
                Call RichTextFormatter.SetFormattedText(form.RichTextBox_Notes, "Generate Data0 i=" & i)
                Call AppHelpers.ShowErrorInReport()
                Call Sampler.EstimateMeanByIteration(AL, Summary0(i), DataX)
                For j = 1 To AL
                    Data0(i, j) = DataX(j)
                Next j
            Next i
            ReDim Data1(PInfo.NGroups, AL)
            For i = 1 To PInfo.NGroups
                Call RichTextFormatter.SetFormattedText(form.RichTextBox_Notes, "Generate Data1 i=" & i)
                Call AppHelpers.ShowErrorInReport()
                Call Sampler.EstimateMeanByIteration(AL, Summary1(i), DataX)
                For j = 1 To AL
                    Data1(i, j) = DataX(j)
                Next j
            Next
        End If
    End Sub

    ''' <summary>
    ''' Computes a chi-square-based power when the assumed scale Sig0T differs from the true scale
    ''' Sig1T. ParmOut returns the complement of PwrOut.
    ''' </summary>
    Public Sub ComputeAlternativePower(ByRef Sig0T As Double, ByRef Sig1T As Double, ByRef Ni As Double, _
                                  ByRef Beta As Double, ByRef ParmOut As Double, ByRef PwrOut As Double, _
                                  ByRef PP1 As PassProp1Type)
        Dim Nu0 As Double
        ' The degrees of freedom are Ni - 1 when PP1.Known is 0 and Ni otherwise (for example, 15
        ' gives 14), with a floor of 1.
        If PP1.Known = 0 Then
            Nu0 = Ni - 1
        Else
            Nu0 = Ni
        End If
        If Nu0 < 1 Then Nu0 = 1
        ' rer rescales the critical values. When VScale is 1 the ratio is squared, so scales 2 and
        ' 1 give 4.
        Dim rer As Double = Sig0T / Sig1T
        If PP1.VScale = 1 Then
            rer = rer * rer
        End If
        Dim TA As Double
        Dim FValA As Double
        Dim F1 As Double
        Dim F2 As Double
        Select Case PP1.AltHypo
            ' Case 1 scales the upper-tail critical value, and power is the probability above it.
            ' Case 2 uses the lower tail, and power is the probability below it.
            Case 1
                F1 = 1 - Beta
                FValA = SpecialFunctions2.ChiSquareQuantile(F1, Nu0) * rer
                ParmOut = SpecialFunctions2.ChiSquareCdf(FValA, Nu0)
                PwrOut = 1 - ParmOut
            Case 2
                FValA = SpecialFunctions2.ChiSquareQuantile(Beta, Nu0) * rer
                PwrOut = SpecialFunctions2.ChiSquareCdf(FValA, Nu0)
                ParmOut = 1 - PwrOut
            ' The two-sided case scales both critical values, at Beta/2 and 1 - Beta/2. ParmOut is
            ' the probability between them and power is the rest. When rer is 1 and the quantile
            ' and CDF calls invert each other, every case gives a power equal to Beta.
            Case Else
                ' here Beta holds Alpha and beta is unknown
                F1 = Beta / 2
                F2 = SpecialFunctions2.ChiSquareQuantile(F1, Nu0) * rer
                F1 = 1 - Beta / 2
                TA = SpecialFunctions2.ChiSquareQuantile(F1, Nu0) * rer
                F1 = SpecialFunctions2.ChiSquareCdf(F2, Nu0)
                F2 = SpecialFunctions2.ChiSquareCdf(TA, Nu0)
                ParmOut = F2 - F1
                PwrOut = 1 - ParmOut
        End Select
    End Sub

    ''' <summary>
    ''' Reads column k of ResultArray: rows 1-3 into N0, N1 and N2, row 4 into Px with its
    ''' complement PnX, and row 5 into Beta. It resets the counters and marks ParmIn and ParmOut as
    ''' not yet computed.
    ''' </summary>
    Public Sub LoadPassProperties(ByRef n As Integer, ByRef ni2 As Integer, ByRef k As Integer, _
                                  ByRef ParmIn As Double, ByRef ParmOut As Double, _
                                  ByRef N0 As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef Px As Double, _
                                  ByRef Beta As Double, ByRef ResultArray(,) As Double, ByRef PnX As Double, _
                                  ByRef PP1 As PassProp1Type)

        n = 0
        ni2 = 0
        N0 = ResultArray(1, k)
        N1 = ResultArray(2, k)
        N2 = ResultArray(3, k)
        Px = ResultArray(4, k)
        PnX = 1 - Px
        Beta = ResultArray(5, k)
        ' Beta is capped at 1, so a stored value above 1 cannot leave a complement below zero.
        If Beta > 1 Then
            Beta = 1
        End If
        ' Both parameters start at the sentinel until a later computation fills them.
        ParmIn = AppGlobals.MinDoubleLimit
        ParmOut = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
