' Estimates by Monte Carlo how often two-sample tests reject, for one design row at a time. A load
' routine reads row r of the A2 table into the simulation record, sets sample sizes and critical
' values, and copies the design into the four sampling components; when NMaster is positive it
' also fills the M0, M1, M0Y and M1Y pools that the run routines later copy from. A run routine
' then draws or copies samples on each iteration, scores each active test on an index 1 pair and
' an index 0 pair, and turns the counts into power, beta and alpha rates in H. RunSimulationPass
' reads Xa, Xg and Za, which ComputeCriticalValues sets, while RunPowerSimulation reads only
' Alpha1 and Xa, which SetCriticalAlpha also sets. AppGlobals.MinDoubleLimit marks any statistic
' or rate that could not be formed.
Imports PASS_2010

Namespace Charting
Module PowerCalculator
    ''' <summary>
    ''' Sets Alpha1 and the t critical value Xa on nu = N1 + N2 - 2 degrees of freedom, so N1 and N2
    ''' must already hold this row's sizes. Example: N1 = 12 and N2 = 8 give nu = 18.
    ''' </summary>
    Sub SetCriticalAlpha(ByRef M1Sim As SimulationMethods.PASSM1SimType, ByRef TSim As SampleSizeTypes.PassTSimType)

        Dim nu As Double

        nu = M1Sim.N1 + M1Sim.N2 - 2

        ' AltHypo 2 asks for the quantile at 1 - Alpha, 1 for the quantile at Alpha, and any other
        ' code splits Alpha over two tails. Example: Alpha = 0.05 gives 0.95, 0.05 or 0.025 in
        ' turn.
        Select Case TSim.AltHypo
            Case 2
                M1Sim.Alpha1 = (1 - M1Sim.Alpha)
            Case 1
                M1Sim.Alpha1 = M1Sim.Alpha
            Case Else
                M1Sim.Alpha1 = M1Sim.Alpha / 2
        End Select

        Dim TC As Double

        TC = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, nu)

        ' One-sided hypotheses keep the quantile's sign, and the two-sided case keeps only its
        ' magnitude. RunPowerSimulation applies Math.Abs to Xa in every branch, so there the sign
        ' does not change the counts.
        Select Case TSim.AltHypo
            Case 1, 2
                M1Sim.Xa = (TC)
            Case Else
                M1Sim.Xa = Math.Abs(TC)
        End Select

    End Sub
    ''' <summary>
    ''' Runs MannWhitneyTest twice on the same M0 and M1 data: once with StDev as the shift and
    ''' AltHypo 1, writing the lower continuity-corrected value into Max_Integers, and once with
    ''' Stdev2 and AltHypo 2, writing the upper value into ZXg. Either output is MinDoubleLimit when
    ''' its run cannot form a statistic.
    ''' </summary>
    Sub RunMannWhitneyTests(ByRef N1 As Integer, ByRef N2 As Integer, ByRef StDev As Double, ByRef Stdev2 As Double, ByRef M0() As Double, ByRef M1() As Double, ByRef Max_Integers As Double, ByRef ZXg As Double)

        MannWhitneyTest(N1, N2, StDev, M0, M1, 1, Max_Integers)
        MannWhitneyTest(N1, N2, Stdev2, M0, M1, 2, ZXg)

    End Sub
    ''' <summary>
    ''' Sets the critical values that RunSimulationPass reads: Xa from the t quantile on N1 + N2 - 2
    ''' degrees of freedom, Xg for test 2 on the reduced degrees of freedom left after trimming, and
    ''' Za from the normal quantile for test 4. Unlike SetCriticalAlpha, this routine sets Alpha1 to
    ''' Alpha itself whatever AltHypo is.
    ''' </summary>
    Sub ComputeCriticalValues(ByRef M1Sim As SimulationMethods.PASSM1SimType, ByRef TSim As SampleSizeTypes.PassTSimType)
        Dim i As Integer
        Dim j As Integer
        Dim nu As Double

        nu = M1Sim.N1 + M1Sim.N2 - 2

        M1Sim.Alpha1 = M1Sim.Alpha

        M1Sim.Xa = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, nu)

        If TSim.TestActive(2) Then
            ' Per-group trim counts are floored and raised to at least 1. This matches the G that
            ' ComputeTestStatistic test 2 derives from the same trim fraction. Example: Trim =
            ' 0.2, N1 = 10 and N2 = 13 give i = 2 and j = 2.
            i = Int(TSim.Trim_Renamed * M1Sim.N1)
            If (i < 1) Then i = 1
            j = Int(TSim.Trim_Renamed * M1Sim.N2)
            If (j < 1) Then j = 1
            ' Each group loses twice its trim count, so nu equals H1 + H2 - 2 with H = N - 2 *
            ' trim count. The example above gives 10 + 13 - 2 - 8 = 13.
            nu = M1Sim.N1 + M1Sim.N2 - 2 - 2 * (i + j)
            ' When trimming leaves less than one degree of freedom, Xg falls back to the untrimmed
            ' Xa, and the quantile is not called with nu below 1.
            If (nu >= 1) Then
                M1Sim.Xg = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, nu)
            Else
                M1Sim.Xg = M1Sim.Xa
            End If
        End If

        ' Za is the standard normal quantile at Alpha1, compared against the statistics of test 4
        ' in RunSimulationPass.
        If TSim.TestActive(4) Then
            M1Sim.Za = SpecialFunctions2.NormalQuantileIterative(M1Sim.Alpha1)
        End If

    End Sub
    ''' <summary>
    ''' Prepares M1Sim and the four sampling components for design row r of A2. Rows 1 and 2 hold
    ''' the two means, 4 alpha, 5 beta and 6 N1; row 9 holds either N2 or an N2-to-N1 ratio, and
    ''' rows 1, 2, 3, 7 and 8 feed parameter slots X(1) to X(5). Icol and k are reset to 0 for the
    ''' caller. After the design is copied into the components, Mean1 and Mean2 are replaced by
    ''' mixture-mean differences, and the equivalence bounds are derived from the new Mean1.
    ''' </summary>
    Sub LoadTrialParameters(ByRef M0() As Double, ByRef M1() As Double, ByRef M0Y() As Double, ByRef M1Y() As Double, ByRef Icol As Integer, ByRef k As Integer, ByRef r As Integer, ByRef M1Sim As SimulationMethods.PASSM1SimType, ByRef A2 As Double(,), ByRef TSim As SampleSizeTypes.PassTSimType, ByRef PanelFrm As PanelFrm)

        Icol = 0
        k = 0

        M1Sim.Mean1 = A2(1, r)
        M1Sim.Mean2 = A2(2, r)

        ' D0 is taken from the table means before they are overwritten further down, so it
        ' reflects row r and not the mixture means.
        M1Sim.D0 = M1Sim.Mean2 - M1Sim.Mean1
        M1Sim.Alpha = A2(4, r)
        M1Sim.Beta = A2(5, r)
        M1Sim.N1 = A2(6, r)
        If (M1Sim.N1 < 1) Then M1Sim.N1 = 1
        If (TSim.UseR = 0) Then
            ' Without UseR, row 9 is N2 itself, truncated toward zero by Fix.
            M1Sim.N2 = Fix(A2(9, r))
        Else
            ' With UseR set, row 9 is a ratio and N2 is N1 times it rounded up. Int of the negated
            ' product floors a negative number, and Math.Abs flips the result back. Example: N1 =
            ' 10 and ratio 1.25 give Int(-12.5) = -13, so N2 = 13.
            M1Sim.N2 = Math.Abs(Int(-M1Sim.N1 * A2(9, r)))
        End If
        ' Both sizes end at least 1, so the one-value-per-group guards downstream still apply but
        ' never see 0 from this routine.
        If (M1Sim.N2 < 1) Then M1Sim.N2 = 1

        ' X is sized to the component parameter count. A slot is filled only when at least one of
        ' the four components flags that parameter in P; otherwise it keeps the 0 that ReDim gives
        ' it.
        ReDim M1Sim.X(TSim.Sim(1).P.LenParms)
        If (TSim.Sim(0).P.P(1) Or TSim.Sim(1).P.P(1) Or TSim.Sim2(0).P.P(1) Or TSim.Sim2(1).P.P(1)) Then M1Sim.X(1) = A2(1, r)
        If (TSim.Sim(0).P.P(2) Or TSim.Sim(1).P.P(2) Or TSim.Sim2(0).P.P(2) Or TSim.Sim2(1).P.P(2)) Then M1Sim.X(2) = A2(2, r)
        If (TSim.Sim(0).P.P(3) Or TSim.Sim(1).P.P(3) Or TSim.Sim2(0).P.P(3) Or TSim.Sim2(1).P.P(3)) Then M1Sim.X(3) = A2(3, r)
        ' Slots 4 and 5 come from rows 7 and 8, skipping rows 4 to 6, which hold alpha, beta and
        ' N1.
        If (TSim.Sim(0).P.P(4) Or TSim.Sim(1).P.P(4) Or TSim.Sim2(0).P.P(4) Or TSim.Sim2(1).P.P(4)) Then M1Sim.X(4) = A2(7, r)
        If (TSim.Sim(0).P.P(5) Or TSim.Sim(1).P.P(5) Or TSim.Sim2(0).P.P(5) Or TSim.Sim2(1).P.P(5)) Then M1Sim.X(5) = A2(8, r)

        ' Power here is the target 1 - Beta from the table; the simulated rates are written to H
        ' by the run routines.
        M1Sim.Power = 1 - M1Sim.Beta
        ' Runs after the sample sizes are final, because the critical values' degrees of freedom
        ' are built from N1 and N2.
        ComputeCriticalValues(M1Sim, TSim)

        M1Sim.Old1 = AppGlobals.MinDoubleLimit
        M1Sim.Old2 = AppGlobals.MinDoubleLimit

        ' The design, including the freshly filled X, reaches all four components before their
        ' mixture means are estimated from them below.
        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim2(0))
        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim2(1))

        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim(0))
        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim(1))

        ' In both run routines the index 1 components feed the power counts and the index 0
        ' components feed the alpha counts.
        M1Sim.MeanA0 = Sampler.EstimateMixtureMean(TSim.Sim(0))
        M1Sim.MeanB0 = Sampler.EstimateMixtureMean(TSim.Sim2(0))
        M1Sim.MeanA1 = Sampler.EstimateMixtureMean(TSim.Sim(1))
        M1Sim.MeanB1 = Sampler.EstimateMixtureMean(TSim.Sim2(1))

        ' Mean2 and Mean1 become differences between the two groups' mixture means for the index 1
        ' and index 0 components, replacing the table values read above.
        M1Sim.Mean2 = M1Sim.MeanA1 - M1Sim.MeanB1
        M1Sim.Mean1 = M1Sim.MeanA0 - M1Sim.MeanB0

        ' Mean1 becomes one equivalence bound, chosen by its sign. The opposite bound keeps the
        ' magnitude of an earlier value or, when that is still the MinDoubleLimit sentinel,
        ' mirrors Mean1. Example: Mean1 = -0.5 with EqLower at the sentinel gives EqLower = -0.5
        ' and EqUpper = 0.5. Mean1 = 0.3 with EqLower = -0.2 gives EqUpper = 0.3 and EqLower =
        ' -0.2.
        If (M1Sim.Mean1 < 0) Then
            ' In the negative branch, the old EqLower is carried over as the candidate upper bound
            ' before EqLower is replaced by Mean1.
            M1Sim.EqUpper = M1Sim.EqLower
            M1Sim.EqLower = M1Sim.Mean1
            If (M1Sim.EqUpper = AppGlobals.MinDoubleLimit) Then
                M1Sim.EqUpper = Math.Abs(M1Sim.EqLower)
            Else
                M1Sim.EqUpper = Math.Abs(M1Sim.EqUpper)
            End If
        Else
            M1Sim.EqUpper = M1Sim.Mean1
            If (M1Sim.EqLower = AppGlobals.MinDoubleLimit) Then
                M1Sim.EqLower = -(Math.Abs(M1Sim.EqUpper))
            Else
                M1Sim.EqLower = -(Math.Abs(M1Sim.EqLower))
            End If
        End If

        ' A positive NMaster means the run routines take samples from pre-generated pools. Each of
        ' the four components fills one ByRef array here, and CopyIndexedSample later copies trial
        ' samples out of those arrays.
        Dim Sim1NT As Integer = TSim.Sim(1).NMaster
        If (Sim1NT > 0) Then
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Welch's Test of the Hypothesis" & ControlChars.CrLf)
                AppHelpers.ShowErrorInReport()
                'now get the trial summaries
            End With
            ' Sim(0) fills M0Y, Sim(1) fills M0, Sim2(0) fills M1Y and Sim2(1) fills M1. The run
            ' routines copy M0 into M1Array, M0Y into M0Array, M1 into M1YArray and M1Y into
            ' M0YArray, so each trial array draws from the same component that FillMeanSamples
            ' would use.
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim(0), M0Y)
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Standard Deviations for Treatments 1 thru k-1 for Group 1")
                AppHelpers.ShowErrorInReport()
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim(1), M0)
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Standard Deviations for Control Treatment for Group 2")
                AppHelpers.ShowErrorInReport()
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim2(0), M1Y)
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Standard Deviations for Secondary Treatment for Group 2")
                AppHelpers.ShowErrorInReport()
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim2(1), M1)
        End If

    End Sub
    ''' <summary>
    ''' Computes a tie-corrected, continuity-corrected normal approximation to the rank-sum test of
    ''' M0 against M1, with each M1 value first passed with StDev through SpecialFunctions.AddExact.
    ''' The result goes to z: AltHypo 2 gives the upper-corrected value, 1 the lower-corrected
    ''' value, and any other code a two-sided magnitude. Fewer than 3 observations in all, an empty
    ''' group, or a spread that is not positive give z = MinDoubleLimit.
    ''' </summary>
    Sub MannWhitneyTest(ByRef N1 As Integer, ByRef N2 As Integer, ByRef StDev As Double, ByRef M0() As Double, ByRef M1() As Double, ByRef AltHypo As Integer, ByRef z As Double)
        Dim mw As New SampleSizeTypes.MannWhitneytype

        Dim v As Double
        Dim RankSum As Double

        ' The per-group arrays are indexed 1 and 2 by group number; slot 0 is not read.
        ReDim mw.N(2)
        ReDim mw.VarName(2)
        ReDim mw.U(2)
        ReDim mw.Wnmean(2)
        ReDim mw.SumRanks(2)

        If ((N1 + N2 < 3) Or (N1 < 1) Or (N2 < 1)) Then
            z = AppGlobals.MinDoubleLimit
            Return
        End If
        Dim t1 As Integer = 1
        Dim t2 As Integer = 2

        Dim Choose As Integer

        Dim nt As Integer

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        nt = N1 + N2

        'now rank all data in M0 and M1 and put into xr(*)
        'order in increasing order

        If N1 > N2 Then
            ' The smaller sample becomes G1; on equal sizes group 1 is chosen.
            mw.G1 = 2
            mw.G2 = 1
        Else
            mw.G1 = 1
            mw.G2 = 2
        End If

        ' Choose is the smaller group and k the other. The smaller group's values fill xr(1) to
        ' xr(N(Choose)) and the other group's follow, so each group's ranks can later be read by
        ' position.
        Choose = mw.G1
        k = mw.G2
        mw.N(1) = N1
        mw.N(2) = N2

        Dim xr() As Double
        ReDim xr(nt)
        Dim h() As Integer
        ReDim h(nt)

        Dim vold As Double

        Dim nc As Integer

        Dim Y() As Object

        For i = 1 To CInt(mw.N(Choose))
            If (Choose = 1) Then
                xr(i) = M0(i)
            Else
                ' Every M1 value goes through AddExact with StDev, whichever group is smaller; M0
                ' values are ranked as they are.
                xr(i) = SpecialFunctions.AddExact(M1(i), StDev)
            End If
        Next i
        j = CInt(mw.N(Choose))

        For i = 1 To CInt(mw.N(k))
            j = j + 1
            If (Choose = 2) Then
                xr(j) = M0(i)
            Else
                xr(j) = SpecialFunctions.AddExact(M1(i), StDev)
            End If
        Next
        ' The loop below treats h(i) as the position in xr of the i-th value in sorted order, so
        ' ranks are stored back by original position.
        SortRoutines.ArgSortDoubles(nt, xr, h)

        Dim ncc As Integer

        '                        tie ranks
        '                      Tied observations are assigned the average of
        '                      the ranks they would have in the sample.
        ReDim Y(nt)
        ' Starting vold one below the first sorted value makes the first observation open a new
        ' run.
        vold = xr(h(1)) - 1
        mw.Multiplicity = 0.0
        mw.NumTieSets = 0.0 '          initialize for ties
        ' Walks the values in sorted order and tracks each run of equal values by its length v and
        ' its rank total RankSum. When a run longer than 1 ends, every member gets the run's
        ' average rank. Example: sorted values 3, 5, 5, 8 get ranks 1, 2.5, 2.5 and 4, with one
        ' tie set and Multiplicity 2 * (4 - 1) = 6.
        For i = 1 To nt
            ncc = h(i)
            Y(ncc) = i ' initial ranks
            nc = i + 1
            If (nc > nt) Then nc = 1
            If (xr(ncc) = vold) Then
                v = v + 1
                RankSum = RankSum + i
                ' A run still open at the last value is closed here; it covers h(nt) back to h(nt
                ' - v + 1).
                If (i = nt) Then
                    If (v > 1) Then
                        RankSum = RankSum / v
                        For j = 0 To CInt(v - 1)
                            Y(h(i - j)) = RankSum
                        Next j
                        mw.NumTieSets = mw.NumTieSets + 1
                        mw.Multiplicity = mw.Multiplicity + v * (v * v - 1)
                    End If
                End If
            Else
                ' The run that just ended covers h(i - 1) back to h(i - v) in sorted order.
                If (v > 1) Then
                    RankSum = RankSum / v
                    For j = 1 To CInt(v)
                        Y(h(i - j)) = RankSum
                    Next
                    ' Multiplicity sums v * (v^2 - 1) over the tie sets, for the variance
                    ' correction below.
                    mw.Multiplicity = mw.Multiplicity + v * (v * v - 1)
                    mw.NumTieSets = mw.NumTieSets + 1
                End If
                v = 1
                vold = xr(ncc)
                RankSum = i
            End If
        Next '                        end of for loop for ties
        ' Y is indexed by xr position, so its first N(Choose) entries are exactly the smaller
        ' group's ranks.
        mw.SumRanks(Choose) = 0.0 '                        obtain sum of ranks for each group
        For i = 1 To CInt(mw.N(Choose))
            mw.SumRanks(Choose) = mw.SumRanks(Choose) + Y(i)
        Next i
        System.Array.Clear(Y, 0, Y.Length)
        ' The other group's rank sum follows from the total of ranks 1 to nt, which averaging ties
        ' leaves unchanged. Example: nt = 7 gives 28 in all.
        mw.SumRanks(k) = nt * (nt + 1.0) / 2.0 - mw.SumRanks(Choose)

        mw.U(Choose) = mw.SumRanks(Choose) - mw.N(Choose) / 2.0 * (mw.N(Choose) + 1)
        mw.U(k) = mw.SumRanks(k) - mw.N(k) / 2.0 * (mw.N(k) + 1)
        nt = CInt(mw.N(Choose) + mw.N(k))

        ' Expected rank sum for a group under no difference: its size times (nt + 1) / 2.
        mw.Wnmean(Choose) = mw.N(Choose) * (nt + 1.0) / 2.0
        mw.Wnmean(k) = mw.N(k) * (nt + 1.0) / 2.0
        ' Variance is N(Choose) * N(k) * (nt + 1) / 12, reduced by the tie term N(Choose) * N(k) *
        ' Multiplicity / (12 * nt * (nt - 1)). Example without ties: sizes 3 and 4 give nt = 7,
        ' Wnmean(Choose) = 12, variance 12 * 4 / 6 = 8 and wnsigma about 2.83.
        mw.wnsigma = mw.Wnmean(Choose) * mw.N(k) / 6.0
        mw.wnsigma = Math.Sqrt(Math.Abs(mw.wnsigma - mw.N(Choose) * mw.N(k) * mw.Multiplicity / 12.0 / nt / (nt - 1.0)))
        ' Not (> 0) also catches NaN. In exact arithmetic, data that are all tied cancel the
        ' variance to zero and land here.
        If Not (mw.wnsigma > 0.0) Then
            z = AppGlobals.MinDoubleLimit
            Exit Sub
        End If
        mw.Z = (mw.SumRanks(Choose) - mw.Wnmean(Choose)) / mw.wnsigma
        ' SumRanks(Choose) belongs to the smaller group. When that group is M1, the difference
        ' points the other way, so it is negated to keep group 1's direction.
        If (Choose = 1) Then
            ' With d the signed rank-sum difference, Lower adds 0.5 and Upper subtracts 0.5 before
            ' scaling. Example: d = 3 and wnsigma = 2 give Lower = 1.75 and Upper = 1.25.
            mw.zcc.Lower = ((mw.SumRanks(Choose) - mw.Wnmean(Choose)) + 0.5) / mw.wnsigma
            mw.zcc.Upper = ((mw.SumRanks(Choose) - mw.Wnmean(Choose)) - 0.5) / mw.wnsigma
        Else
            mw.zcc.Lower = ((mw.Wnmean(Choose) - mw.SumRanks(Choose)) + 0.5) / mw.wnsigma
            mw.zcc.Upper = ((mw.Wnmean(Choose) - mw.SumRanks(Choose)) - 0.5) / mw.wnsigma
        End If
        ' The two-sided value moves |d| 0.5 toward zero and keeps only the magnitude. With d = 3
        ' and wnsigma = 2 it is 1.25, and |d| = 0.2 gives 0.3 / wnsigma, not a negative value.
        mw.zcc.Both = (-Math.Abs(mw.SumRanks(Choose) - mw.Wnmean(Choose)) + 0.5) / mw.wnsigma
        mw.zcc.Both = Math.Abs(mw.zcc.Both)

        ' Uses the same AltHypo codes as SetCriticalAlpha: 2 upper, 1 lower, anything else
        ' two-sided.
        Select Case AltHypo
            Case 2
                z = mw.zcc.Upper
            Case 1
                z = mw.zcc.Lower
            Case Else
                z = mw.zcc.Both
        End Select

    End Sub
    ''' <summary>
    ''' Computes one two-sample statistic for the difference of M0 and M1 against the hypothesized
    ''' difference D0; t picks the test. The tests are 0 pooled t, 1 Welch t, 2 trimmed means with a
    ''' pooled winsorized variance, 3 trimmed means with a Welch-style variance, and 4 the rank test
    ''' through MannWhitneyTest. The statistic goes to Xs1. Tests 1 to 3 write degrees of freedom to
    ''' Nu when they reach that step; tests 0 and 4 do not touch it. AltHypo matters only for test
    ''' 4. Degenerate input yields Xs1 = MinDoubleLimit, and a t outside 0 to 4 leaves Xs1 as it
    ''' was.
    ''' </summary>
    Sub ComputeTestStatistic(ByRef t As Integer, ByRef NMean1 As Integer, ByRef NMean2 As Integer, ByRef D0 As Double, ByRef M0() As Double, ByRef M1() As Double,
                                          ByRef AltHypo As Integer, ByRef Xs1 As Double, ByRef TrimFrac As Double, ByRef Nu As Double)

        Dim G1 As Double
        Dim G2 As Double
        Dim i As Integer
        Dim i1 As Integer

        Dim y1 As Double
        Dim y2 As Double
        Dim s1 As Double
        Dim s2 As Double
        Dim Star As Double
        Dim Ss1 As Double
        Dim Ss2 As Double
        Dim Se As Double
        Dim j As Integer

        G1 = NMean1
        G2 = NMean2

        Select Case t
            Case 0

                ' Needs at least one value per group and three in all, so the pooled denominator
                ' G1 + G2 - 2 is at least 1.
                If (NMean1 + NMean2 < 3 Or NMean1 < 1 Or NMean2 < 1) Then
                    Xs1 = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If

                y1 = 0
                s1 = 0
                For i = 1 To NMean1
                    y1 = y1 + M0(i)
                Next i
                y1 = y1 / G1
                For i = 1 To NMean1
                    Star = M0(i) - y1
                    s1 = s1 + Star * Star
                Next i

                y2 = 0
                s2 = 0
                For i = 1 To NMean2
                    y2 = y2 + M1(i)
                Next i
                y2 = y2 / G2
                For i = 1 To NMean2
                    Star = M1(i) - y2
                    s2 = s2 + Star * Star
                Next i

                ' The pooled variance times (1 / G1 + 1 / G2) is the squared standard error;
                ' Math.Abs keeps the square root's argument non-negative.
                Ss1 = (s1 + s2) / (G1 + G2 - 2)
                Ss1 = Ss1 * (1 / G1 + 1 / G2)
                Ss1 = Math.Sqrt(Math.Abs(Ss1))

                ' A zero standard error, as when every value in both groups is equal, gives the
                ' sentinel instead of a division by zero.
                If (Ss1 > 0) Then
                    Xs1 = (y1 - y2 - D0) / Ss1
                Else
                    Xs1 = AppGlobals.MinDoubleLimit
                End If
                Exit Sub

            Case 1
                If (NMean1 + NMean2 < 3 Or NMean1 < 1 Or NMean2 < 1) Then
                    Xs1 = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                y1 = 0
                s1 = 0
                For i = 1 To NMean1
                    y1 = y1 + M0(i)
                Next i
                y1 = y1 / G1
                For i = 1 To NMean1
                    Star = M0(i) - y1
                    s1 = s1 + Star * Star
                Next i

                y2 = 0
                s2 = 0
                For i = 1 To NMean2
                    y2 = y2 + M1(i)
                Next i
                y2 = y2 / G2
                For i = 1 To NMean2
                    Star = M1(i) - y2
                    s2 = s2 + Star * Star
                Next i


                ' Welch form: each group's sample variance over its size, with Satterthwaite
                ' degrees of freedom in Nu. Example: variances 4 and 9 with 10 values per group
                ' give Ss1 = 0.4, Ss2 = 0.9, Se about 1.14 and Nu = 1.69 / (0.97 / 9), about 15.7.
                s1 = s1 / (G1 - 1)
                s2 = s2 / (G2 - 1)
                Ss1 = s1 / G1
                Ss2 = s2 / G2
                Se = Math.Sqrt(Ss1 + Ss2)
                Nu = (Ss1 + Ss2) ^ 2
                Nu = Nu / (Ss1 * Ss1 / (G1 - 1) + Ss2 * Ss2 / (G2 - 1))

                If (Se > 0) Then
                    Xs1 = (y1 - y2 - D0) / Se
                Else
                    Xs1 = AppGlobals.MinDoubleLimit
                End If
                Exit Sub
            Case 2
                If (NMean1 + NMean2 < 3 Or NMean1 < 1 Or NMean2 < 1) Then
                    Xs1 = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                Dim oops As Integer = 0

                '1.     get ss and means for simulations
                Dim m As SampleSizeTypes.WinsorType()
                ReDim m(2)
                m(1).N = NMean1
                m(2).N = NMean2
                For Ic = 1 To 2
                    ' G is the per-tail trim count, floored and at least 1. i1 and j are the first
                    ' and last kept positions in sorted order, and H is the number kept. Example:
                    ' N = 10 and TrimFrac = 0.2 give G = 2, i1 = 3, j = 8 and H = 6.
                    m(Ic).G = Int(TrimFrac * m(Ic).N)
                    'OK, if we want to trim all data, then m.g should be set to (int(.5*m(ic).n) which is (m(ic).n-m(ic).g-1)
                    'or the smallest integer less than half the sample size
                    If (m(Ic).G < 1) Then m(Ic).G = 1
                    i1 = m(Ic).G + 1
                    j = m(Ic).N - m(Ic).G
                    m(Ic).H = m(Ic).N - (2 * m(Ic).G)
                    ' Fewer than two kept values stops the loop and leads to the sentinel.
                    ' Example: N = 3 has G raised to 1, which leaves H = 1.
                    If (m(Ic).H < 2) Then
                        oops = 1
                        Exit For
                    End If

                    ' Sorting a fresh copy leaves the caller's M0 and M1 in their original order.
                    Dim temp() As Double
                    ReDim temp(m(Ic).N)
                    For Ii = 1 To m(Ic).N
                        If (Ic = 1) Then
                            temp(Ii) = M0(Ii)
                        Else
                            temp(Ii) = M1(Ii)
                        End If
                    Next Ii

                    SortRoutines.SortDoubles(m(Ic).N, temp) '          sort data

                    ' Trimmed sum over sorted positions G + 1 to N - G.
                    m(Ic).SumT = 0
                    For Ii = m(Ic).G + 1 To j
                        m(Ic).SumT = m(Ic).SumT + temp(Ii)
                    Next Ii

                    m(Ic).TMean = m(Ic).SumT / m(Ic).H
                    ' Winsorizing replaces the G lowest values with temp(i1) and the G highest
                    ' with temp(j). The winsorized sum is therefore the trimmed sum plus G copies
                    ' of each end value.
                    m(Ic).SumW = m(Ic).SumT + m(Ic).G * (temp(i1) + temp(j))
                    m(Ic).WMean = m(Ic).SumW / m(Ic).N

                    ' Each end value stands for itself plus G replaced values, hence the weight i1
                    ' = G + 1 on its squared deviation. The loop adds the remaining kept values G
                    ' + 2 to j - 1. With N = 10 and G = 2, temp(3) and temp(8) are weighted 3 and
                    ' temp(4) to temp(7) once.
                    m(Ic).Ss = i1 * (temp(i1) - m(Ic).WMean) * (temp(i1) - m(Ic).WMean)
                    m(Ic).Ss = m(Ic).Ss + i1 * (temp(j) - m(Ic).WMean) * (temp(j) - m(Ic).WMean)
                    For Ii = m(Ic).G + 2 To j - 1
                        m(Ic).Ss = m(Ic).Ss + (temp(Ii) - m(Ic).WMean) * (temp(Ii) - m(Ic).WMean)
                    Next Ii
                Next Ic

                If (oops = 0) Then
                    ' Degrees of freedom use the kept counts, H1 + H2 - 2, matching the Xg that
                    ' ComputeCriticalValues derives from the same trim fraction.
                    Nu = m(1).H + m(2).H - 2 'winsorized nu
                    Ss1 = (m(1).Ss + m(2).Ss) / Nu
                    ' The pooled winsorized sum of squares over Nu, scaled by (1 / H1 + 1 / H2);
                    ' its square root standardizes the difference of trimmed means.
                    Ss1 = Ss1 * (1 / m(1).H + 1 / m(2).H)
                    Ss1 = Math.Sqrt(Math.Abs(Ss1))
                    If (Ss1 > 0) Then
                        Xs1 = (m(1).TMean - m(2).TMean - D0) / Ss1
                    Else
                        Xs1 = AppGlobals.MinDoubleLimit
                    End If
                Else
                    Xs1 = AppGlobals.MinDoubleLimit
                End If
                Exit Sub
            Case 3
                If (NMean1 + NMean2 < 3 Or NMean1 < 1 Or NMean2 < 1) Then
                    Xs1 = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                ' Trimming and winsorized sums are built exactly as in test 2; only the variance
                ' and degrees of freedom below differ.
                Dim oops = 0

                Dim m As SampleSizeTypes.WinsorType()
                ReDim m(2)
                m(1).N = NMean1
                m(2).N = NMean2
                For Ic = 1 To 2
                    m(Ic).G = Int(TrimFrac * m(Ic).N)
                    'OK, if we want to trim all data, then m.g should be set to (int(.5*m(ic).n) which is (m(ic).n-m(ic).g-1)
                    'or the smallest integer less than half the sample size
                    If (m(Ic).G < 1) Then m(Ic).G = 1
                    i1 = m(Ic).G + 1
                    j = m(Ic).N - m(Ic).G
                    m(Ic).H = m(Ic).N - (2 * m(Ic).G)
                    If (m(Ic).H < 2) Then
                        oops = 1
                        Exit For
                    End If

                    Dim temp() As Double
                    ReDim temp(m(Ic).N)
                    For Ii = 1 To m(Ic).N
                        If (Ic = 1) Then
                            temp(Ii) = M0(Ii)
                        Else
                            temp(Ii) = M1(Ii)
                        End If
                    Next Ii

                    SortRoutines.SortDoubles(m(Ic).N, temp) '          sort data

                    m(Ic).SumT = 0
                    For Ii = m(Ic).G + 1 To j
                        m(Ic).SumT = m(Ic).SumT + temp(Ii)
                    Next Ii

                    m(Ic).TMean = m(Ic).SumT / m(Ic).H
                    m(Ic).SumW = m(Ic).SumT + m(Ic).G * (temp(i1) + temp(j))
                    m(Ic).WMean = m(Ic).SumW / m(Ic).N

                    m(Ic).Ss = i1 * (temp(i1) - m(Ic).WMean) * (temp(i1) - m(Ic).WMean)
                    m(Ic).Ss = m(Ic).Ss + i1 * (temp(j) - m(Ic).WMean) * (temp(j) - m(Ic).WMean)
                    For Ii = m(Ic).G + 2 To j - 1
                        m(Ic).Ss = m(Ic).Ss + (temp(Ii) - m(Ic).WMean) * (temp(Ii) - m(Ic).WMean)
                    Next Ii
                Next Ic

                If (oops = 0) Then
                    Se = (m(1).Ss + m(2).Ss) / Nu
                    Se = Se * (1 / m(1).H + 1 / m(2).H)
                    ' Welch form on kept counts: each winsorized sum is divided by H - 1 and then
                    ' by H. Nu is the Satterthwaite value with H - 1 in place of N - 1, and Se is
                    ' the square root of the two terms.
                    s1 = m(1).Ss / (m(1).H - 1)
                    s2 = m(2).Ss / (m(2).H - 1)
                    Ss1 = s1 / m(1).H
                    Ss2 = s2 / m(2).H
                    Se = Math.Sqrt(Ss1 + Ss2)
                    Nu = (Ss1 + Ss2) ^ 2
                    Nu = Nu / (Ss1 * Ss1 / (m(1).H - 1) + Ss2 * Ss2 / (m(2).H - 1))
                    If (Se > 0) Then
                        Xs1 = (m(1).TMean - m(2).TMean - D0) / Se
                    Else
                        Xs1 = AppGlobals.MinDoubleLimit
                    End If
                Else
                    Xs1 = AppGlobals.MinDoubleLimit
                End If
                Exit Sub
            Case 4

                GoTo CentralMoment
            Case Else
                ' Unknown test codes return without touching Xs1, so the caller keeps whatever
                ' value it held.
                Exit Sub
        End Select
CentralMoment:
        ' Test 4 passes D0 in MannWhitneyTest's shift slot, together with AltHypo, and the rank
        ' statistic lands in Xs1.
        MannWhitneyTest(NMean1, NMean2, D0, M0, M1, AltHypo, Xs1)
    End Sub
    ''' <summary>
    ''' Runs TSim.Sim(1).N iterations. Each iteration draws or copies an index 1 pair (M1Array,
    ''' M1YArray) and an index 0 pair (M0Array, M0YArray). For each active test it asks
    ''' StatisticsCalculator.ComputeBounds for Xsimtrial and Nu against EqLower and EqUpper. A
    ''' rejection counts only when Xsimtrial and -Nu both exceed the magnitude of the critical
    ''' value: Xa for test 0, Xg for test 2, Za for test 4, and for tests 1 and 3 a t quantile on
    ''' the returned Xstar1. Counts on the index 1 pair give PowerTrial and counts on the index 0
    ''' pair give AlphaTrial in M1Sim.H.
    ''' </summary>
    Sub RunSimulationPass(ByRef M0() As Double, ByRef M1() As Double, ByRef M0Y() As Double, ByRef M1Y() As Double, ByRef M1Sim As SimulationMethods.PASSM1SimType, ByRef TSim As SampleSizeTypes.PassTSimType, ByRef PanelFrm As PanelFrm)

        ' The Trials arrays count iterations where a statistic could be formed, and the est arrays
        ' count rejections among them. Invalid iterations therefore drop out of the denominator.
        Dim Power_est(TSim.NumTests - 1) As Integer
        Dim Power_Trials(TSim.NumTests - 1) As Integer
        Dim Alpha_est(TSim.NumTests - 1) As Integer
        Dim Alpha_Trials(TSim.NumTests - 1) As Integer

        Dim Xstar As Double
        Dim Nu As Double
        Dim tj As Integer

        Dim Xsimtrial As Double
        Dim Xstar1 As Double
        Dim M1Array() As Double
        Dim M1YArray() As Double
        Dim M0Array() As Double
        Dim M0YArray() As Double
        Dim Nmeans1 As Integer
        Dim Nmeans2 As Integer
        Dim k As Integer
        Dim i1 As Integer
        Dim Icol As Integer
        ReDim M1Sim.H.AlphaTrial(TSim.NumTests - 1)
        ReDim M1Sim.H.BetaTrial(TSim.NumTests - 1)
        ReDim M1Sim.H.PowerTrial(TSim.NumTests - 1)

        Nmeans1 = M1Sim.N1
        Nmeans2 = M1Sim.N2
        TSim.Sim(1).NCnt = 0
        ' NMaster zero means fresh samples on every iteration; otherwise the pools filled by
        ' LoadTrialParameters are copied using NMaster.
        k = TSim.Sim(1).NMaster
        For I1 = 1 To TSim.Sim(1).N
            If (I1 Mod 50 = 0) Then
                With PanelFrm
                    RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "This is " & I1 & " of " & TSim.Sim(1).N & " iterations for N1 = " & Nmeans1 & " and N2 = " & Nmeans2)
                    AppHelpers.ShowErrorInReport()
                End With
            End If
            If (k = 0) Then
                ' Group 1 arrays take N1 values and group 2 arrays take N2 values.
                Sampler.FillMeanSamples(Nmeans1, TSim.Sim(1), M1Array)
                Sampler.FillMeanSamples(Nmeans1, TSim.Sim(0), M0Array)

                Sampler.FillMeanSamples(Nmeans2, TSim.Sim2(1), M1YArray)
                Sampler.FillMeanSamples(Nmeans2, TSim.Sim2(0), M0YArray)
            Else
                Sampler.CopyIndexedSample(k, Nmeans1, M0, M1Array)
                Sampler.CopyIndexedSample(k, Nmeans1, M0Y, M0Array)
                Sampler.CopyIndexedSample(k, Nmeans2, M1, M1YArray)
                Sampler.CopyIndexedSample(k, Nmeans2, M1Y, M0YArray)
            End If

            ' The summary below uses NCnt only to tell whether any iteration ran.
            TSim.Sim(1).NCnt = TSim.Sim(1).NCnt + 1

            For tj = 0 To TSim.NumTests - 1
                ' Tests whose TestActive flag is off keep zero trials and end with MinDoubleLimit
                ' rates.
                If TSim.TestActive(tj) Then
                    Select Case tj
                        Case 0
                            Icol = 0
                            ' Icol selects the test inside ComputeBounds. Nu is compared against
                            ' the critical value just like Xsimtrial, while Xstar1 serves as
                            ' degrees of freedom for tests 1 and 3.
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit)) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' Both conditions must hold. Example with |Xa| = 2: Xsimtrial =
                                ' 2.5 and Nu = -2.3 count as a rejection, while Nu = -1.8 does
                                ' not.
                                If ((Xsimtrial > (Math.Abs(M1Sim.Xa))) And ((-Nu) > Math.Abs(M1Sim.Xa))) Then Power_est(tj) = Power_est(tj) + 1
                            End If
                            Icol = 0
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            ' An invalid index 0 result skips only the alpha count; this
                            ' iteration's power counts are already recorded.
                            If ((Xsimtrial = AppGlobals.MinDoubleLimit) Or (Nu = AppGlobals.MinDoubleLimit)) Then Exit Select

                            Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                            If ((Xsimtrial > (Math.Abs(M1Sim.Xa))) And ((-Nu) > Math.Abs(M1Sim.Xa))) Then
                                Alpha_est(tj) = Alpha_est(tj) + 1
                            End If
                        Case 1
                            Icol = 1
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            ' Tests 1 and 3 also require Xstar1 of at least 1, because the t
                            ' quantile is taken on it.
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) And (Xstar1 >= 1)) Then

                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' The critical value is recomputed for each trial from Xstar1 at
                                ' Alpha1.
                                Xstar = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, Xstar1)
                                If ((Xsimtrial > (Math.Abs(Xstar))) And ((-Nu) > (Math.Abs(Xstar)))) Then Power_est(tj) = Power_est(tj) + 1
                            End If
                            Icol = 1
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) And (Xstar1 >= 1)) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                Xstar = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, Xstar1)
                                If ((Xsimtrial > (Math.Abs(Xstar))) And ((-Nu) > (Math.Abs(Xstar)))) Then
                                    Alpha_est(tj) = Alpha_est(tj) + 1
                                End If
                            End If
                        Case 2
                            Icol = 2
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) And (Xstar1 >= 1)) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' Test 2 compares against the fixed Xg from ComputeCriticalValues
                                ' but still requires Xstar1 of at least 1, like tests 1 and 3.
                                If ((Xsimtrial > (Math.Abs(M1Sim.Xg))) And ((-Nu) > (Math.Abs(M1Sim.Xg)))) Then Power_est(tj) = Power_est(tj) + 1
                            End If
                            Icol = 2
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) And (Xstar1 >= 1)) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                If ((Xsimtrial > (Math.Abs(M1Sim.Xg))) And ((-Nu) > (Math.Abs(M1Sim.Xg)))) Then
                                    Alpha_est(tj) = Alpha_est(tj) + 1
                                End If
                            End If
                        Case 3
                            Icol = 3
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) And (Xstar1 >= 1)) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                Xstar = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, Xstar1)
                                If ((Xsimtrial > (Math.Abs(Xstar))) And ((-Nu) > (Math.Abs(Xstar)))) Then Power_est(tj) = Power_est(tj) + 1
                            End If
                            Icol = 3
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) And (Xstar1 >= 1)) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                Xstar = SpecialFunctions2.StudentTQuantile(M1Sim.Alpha1, Xstar1)
                                If ((Xsimtrial > (Math.Abs(Xstar))) And ((-Nu) > (Math.Abs(Xstar)))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                            End If
                        Case 4
                            Icol = 4
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If (Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' Test 4 compares against the normal quantile Za and has no
                                ' degrees-of-freedom check.
                                If ((Xsimtrial > Math.Abs(M1Sim.Za)) And ((-Nu) > Math.Abs(M1Sim.Za))) Then Power_est(tj) = Power_est(tj) + 1
                            End If
                            Icol = 4
                            StatisticsCalculator.ComputeBounds(Icol, Nmeans1, Nmeans2, M1Sim.EqLower, M1Sim.EqUpper, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, Nu, TSim.Trim_Renamed, Xstar1)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Nu <> AppGlobals.MinDoubleLimit)) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                If ((Xsimtrial > (Math.Abs(M1Sim.Za))) And ((-Nu) > (Math.Abs(M1Sim.Za)))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                            End If
                            Exit Select
                        Case Else
                    End Select
                End If
            Next tj
        Next I1

        ' PowerTrial is Power_est over Power_Trials, BetaTrial is its complement, and AlphaTrial
        ' is Alpha_est over Alpha_Trials. Example: 800 rejections in 950 valid power trials give
        ' PowerTrial 0.842 and BetaTrial 0.158.
        If (TSim.Sim(1).NCnt > 0) Then
            For tj = 0 To TSim.NumTests - 1
                If (Power_Trials(tj) > 0) Then
                    M1Sim.H.PowerTrial(tj) = CDbl(CDbl(Power_est(tj)) / CDbl(Power_Trials(tj)))
                    M1Sim.H.BetaTrial(tj) = 1 - M1Sim.H.PowerTrial(tj)
                Else
                    ' A test with no valid trials gets the sentinel, not 0, in each rate that
                    ' depends on those trials.
                    M1Sim.H.BetaTrial(tj) = AppGlobals.MinDoubleLimit
                    M1Sim.H.PowerTrial(tj) = AppGlobals.MinDoubleLimit
                End If
                If (Alpha_Trials(tj) > 0) Then
                    M1Sim.H.AlphaTrial(tj) = CDbl(CDbl(Alpha_est(tj)) / CDbl(Alpha_Trials(tj)))
                Else
                    M1Sim.H.AlphaTrial(tj) = AppGlobals.MinDoubleLimit
                End If
            Next tj
        Else
            For tj = 0 To TSim.NumTests - 1
                M1Sim.H.BetaTrial(tj) = AppGlobals.MinDoubleLimit
                M1Sim.H.PowerTrial(tj) = AppGlobals.MinDoubleLimit
                M1Sim.H.AlphaTrial(tj) = AppGlobals.MinDoubleLimit
            Next tj
        End If
    End Sub
    ''' <summary>
    ''' Ranking, tie handling and continuity corrections are the same as in MannWhitneyTest. Only
    ''' the value returned for an AltHypo other than 1 or 2 differs.
    ''' </summary>
    Sub MannWhitneyTestAlt(ByRef N1 As Integer, ByRef N2 As Integer, ByRef StDev As Double, ByRef M0() As Double, ByRef M1() As Double, ByRef AltHypo As Integer, ByRef z As Double)
        Dim mw As New SampleSizeTypes.MannWhitneytype

        Dim v As Double
        Dim RankSum As Double

        ReDim mw.N(2)
        ReDim mw.VarName(2)
        ReDim mw.U(2)
        ReDim mw.Wnmean(2)
        ReDim mw.SumRanks(2)

        If ((N1 + N2 < 3) Or (N1 < 1) Or (N2 < 1)) Then
            z = AppGlobals.MinDoubleLimit
            Return
        End If
        Dim t1 As Integer = 1
        Dim t2 As Integer = 2

        Dim Choose As Integer

        Dim nt As Integer

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        nt = N1 + N2

        'now rank all data in M0 and M1 and put into xr(*)
        'order in increasing order

        If N1 > N2 Then
            mw.G1 = 2
            mw.G2 = 1
        Else
            mw.G1 = 1
            mw.G2 = 2
        End If

        Choose = mw.G1
        k = mw.G2
        mw.N(1) = N1
        mw.N(2) = N2

        Dim xr() As Double
        ReDim xr(nt)
        Dim h() As Integer
        ReDim h(nt)

        Dim vold As Double

        Dim nc As Integer

        Dim Y() As Object

        For i = 1 To CInt(mw.N(Choose))
            If (Choose = 1) Then
                xr(i) = M0(i)
            Else
                xr(i) = SpecialFunctions.AddExact(M1(i), StDev)
            End If
        Next i
        j = CInt(mw.N(Choose))

        For i = 1 To CInt(mw.N(k))
            j = j + 1
            If (Choose = 2) Then
                xr(j) = M0(i)
            Else
                xr(j) = SpecialFunctions.AddExact(M1(i), StDev)
            End If
        Next
        SortRoutines.ArgSortDoubles(nt, xr, h)

        Dim ncc As Integer

        '                        tie ranks
        '                      Tied observations are assigned the average of
        '                      the ranks they would have in the sample.
        ReDim Y(nt)
        vold = xr(h(1)) - 1
        mw.Multiplicity = 0.0
        mw.NumTieSets = 0.0 '          initialize for ties
        For i = 1 To nt
            ncc = h(i)
            Y(ncc) = i ' initial ranks
            nc = i + 1
            If (nc > nt) Then nc = 1
            If (xr(ncc) = vold) Then
                v = v + 1
                RankSum = RankSum + i
                If (i = nt) Then
                    If (v > 1) Then
                        RankSum = RankSum / v
                        For j = 0 To CInt(v - 1)
                            Y(h(i - j)) = RankSum
                        Next j
                        mw.NumTieSets = mw.NumTieSets + 1
                        mw.Multiplicity = mw.Multiplicity + v * (v * v - 1)
                    End If
                End If
            Else
                If (v > 1) Then
                    RankSum = RankSum / v
                    For j = 1 To CInt(v)
                        Y(h(i - j)) = RankSum
                    Next
                    mw.Multiplicity = mw.Multiplicity + v * (v * v - 1)
                    mw.NumTieSets = mw.NumTieSets + 1
                End If
                v = 1
                vold = xr(ncc)
                RankSum = i
            End If
        Next '                        end of for loop for ties
        mw.SumRanks(Choose) = 0.0 '                        obtain sum of ranks for each group
        For i = 1 To CInt(mw.N(Choose))
            mw.SumRanks(Choose) = mw.SumRanks(Choose) + Y(i)
        Next i
        System.Array.Clear(Y, 0, Y.Length)
        mw.SumRanks(k) = nt * (nt + 1.0) / 2.0 - mw.SumRanks(Choose)

        mw.U(Choose) = mw.SumRanks(Choose) - mw.N(Choose) / 2.0 * (mw.N(Choose) + 1)
        mw.U(k) = mw.SumRanks(k) - mw.N(k) / 2.0 * (mw.N(k) + 1)
        nt = CInt(mw.N(Choose) + mw.N(k))

        mw.Wnmean(Choose) = mw.N(Choose) * (nt + 1.0) / 2.0
        mw.Wnmean(k) = mw.N(k) * (nt + 1.0) / 2.0
        mw.wnsigma = mw.Wnmean(Choose) * mw.N(k) / 6.0
        mw.wnsigma = Math.Sqrt(Math.Abs(mw.wnsigma - mw.N(Choose) * mw.N(k) * mw.Multiplicity / 12.0 / nt / (nt - 1.0)))
        If Not (mw.wnsigma > 0.0) Then
            z = AppGlobals.MinDoubleLimit
            Exit Sub
        End If
        mw.Z = (mw.SumRanks(Choose) - mw.Wnmean(Choose)) / mw.wnsigma
        If (Choose = 1) Then
            mw.zcc.Lower = ((mw.SumRanks(Choose) - mw.Wnmean(Choose)) + 0.5) / mw.wnsigma
            mw.zcc.Upper = ((mw.SumRanks(Choose) - mw.Wnmean(Choose)) - 0.5) / mw.wnsigma
        Else
            mw.zcc.Lower = ((mw.Wnmean(Choose) - mw.SumRanks(Choose)) + 0.5) / mw.wnsigma
            mw.zcc.Upper = ((mw.Wnmean(Choose) - mw.SumRanks(Choose)) - 0.5) / mw.wnsigma
        End If
        ' Unlike MannWhitneyTest, the two-sided value keeps its sign (group 1's direction), with d
        ' moved 0.5 toward zero. Example: d = -3 gives -2.5 / sigma and d = 3 gives 2.5 / sigma.
        ' d = 0 gives -0.5 / sigma.
        If (mw.zcc.Lower + mw.zcc.Upper) < 0 Then
            mw.zcc.Both = mw.zcc.Lower
        Else
            mw.zcc.Both = mw.zcc.Upper
        End If
        Select Case AltHypo
            Case 2
                z = mw.zcc.Upper
            Case 1
                z = mw.zcc.Lower
            Case Else
                z = mw.zcc.Both
        End Select

    End Sub
    ''' <summary>
    ''' Uses the same iteration and sampling scheme as RunSimulationPass, but scores each active
    ''' test with ComputeTestStatistic against D0 = ASim.Mean1. The counts record non-rejections,
    ''' that is trials whose statistic stays on the accept side of the critical value. The critical
    ''' value is ASim.Xa for test 0, a t quantile at Alpha1 on the returned degrees of freedom for
    ''' tests 1 to 3, and the normal quantile at Alpha1 for test 4.
    ''' </summary>
    Sub RunPowerSimulation(ByRef M0() As Double, ByRef M1() As Double, ByRef M0Y() As Double, ByRef M1Y() As Double, ByRef ASim As SimulationMethods.PASSM1SimType, ByRef TSim As SampleSizeTypes.PassTSimType, ByRef PanelFrm As PanelFrm)

        Dim Power_est(TSim.NumTests - 1) As Integer
        Dim Power_Trials(TSim.NumTests - 1) As Integer
        Dim Alpha_est(TSim.NumTests - 1) As Integer
        Dim Alpha_Trials(TSim.NumTests - 1) As Integer
        Dim S1 As Double
        Dim S2 As Double
        Dim Xstar As Double
        Dim Nu As Double
        Dim Xsimtrial As Double
        Dim tj As Integer
        Dim M0Array() As Double
        Dim M0YArray() As Double
        Dim M1Array() As Double
        Dim M1YArray() As Double
        Dim Nmeans1 As Integer
        Dim Nmeans2 As Integer
        Dim Icol As Integer

        ReDim ASim.H.AlphaTrial(TSim.NumTests - 1)
        ReDim ASim.H.BetaTrial(TSim.NumTests - 1)
        ReDim ASim.H.PowerTrial(TSim.NumTests - 1)

        ' Both load routines set Mean1 to MeanA0 - MeanB0, and that value is the D0 passed to
        ' every test here.
        Nmeans1 = CInt(ASim.N1)
        Nmeans2 = CInt(ASim.N2)
        S1 = ASim.Mean1
        S2 = ASim.Mean2
        TSim.Sim(1).NCnt = 0
        Dim I1 As Integer
        Dim Ickl As Integer

        Ickl = TSim.Sim(1).NMaster
        For I1 = 1 To TSim.Sim(1).N
            '1.      generate simulations and update all cumulative terms
            If (I1 Mod 50 = 0) Then
                With PanelFrm
                    RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "This is " & I1 & " of " & TSim.Sim(1).N & " iterations for N1 = " & Nmeans1 & " and N2 = " & Nmeans2)
                    AppHelpers.ShowErrorInReport()
                End With
            End If

            If (Ickl = 0) Then
                Sampler.FillMeanSamples(Nmeans1, TSim.Sim(1), M1Array)
                Sampler.FillMeanSamples(Nmeans1, TSim.Sim(0), M0Array)

                Sampler.FillMeanSamples(Nmeans2, TSim.Sim2(1), M1YArray)
                Sampler.FillMeanSamples(Nmeans2, TSim.Sim2(0), M0YArray)
            Else
                Sampler.CopyIndexedSample(Ickl, Nmeans1, M0, M1Array)
                Sampler.CopyIndexedSample(Ickl, Nmeans1, M0Y, M0Array)
                Sampler.CopyIndexedSample(Ickl, Nmeans2, M1, M1YArray)
                Sampler.CopyIndexedSample(Ickl, Nmeans2, M1Y, M0YArray)
            End If

            TSim.Sim(1).NCnt = TSim.Sim(1).NCnt + 1

            For tj = 0 To TSim.NumTests - 1
                If TSim.TestActive(tj) Then
                    Select Case tj
                        Case 0
                            Icol = 0
                            ' Xstar receives ComputeTestStatistic's Nu output, its degrees of
                            ' freedom, while the local Nu later holds the critical quantile.
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If (Xsimtrial <> AppGlobals.MinDoubleLimit) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' Acceptance rules by AltHypo: 2 counts Xsimtrial above -|Xa|, 1
                                ' counts it below |Xa|, and two-sided counts |Xsimtrial| below
                                ' |Xa|. Example: two-sided with |Xa| = 2.1, Xsimtrial = -1.3 is
                                ' counted and 2.4 is not.
                                Select Case TSim.AltHypo
                                    Case 2
                                        If (((-(Math.Abs(ASim.Xa))) < Xsimtrial)) Then Power_est(tj) = Power_est(tj) + 1
                                    Case 1
                                        If (((Math.Abs(ASim.Xa)) > Xsimtrial)) Then Power_est(tj) = Power_est(tj) + 1
                                    Case Else
                                        If (((Math.Abs(Xsimtrial)) < (Math.Abs(ASim.Xa)))) Then Power_est(tj) = Power_est(tj) + 1
                                End Select
                            End If

                            Icol = 0
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            ' An invalid index 0 statistic skips the alpha count for this
                            ' iteration only.
                            If (Xsimtrial = AppGlobals.MinDoubleLimit) Then Exit Select

                            Alpha_Trials(tj) = Alpha_Trials(tj) + 1

                            Select Case TSim.AltHypo
                                Case 2
                                    If (((-(Math.Abs(ASim.Xa))) < Xsimtrial)) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                Case 1
                                    If (((Math.Abs(ASim.Xa)) > Xsimtrial)) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                Case Else
                                    If (((Math.Abs(Xsimtrial)) < (Math.Abs(ASim.Xa)))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                            End Select

                        Case 1
                            Icol = 1 '            icol is the output column
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            ' Degrees of freedom below 1 exclude the trial, since the t quantile
                            ' below is computed on Xstar.
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Xstar >= 1)) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' The critical value changes from trial to trial because the Welch
                                ' and trimmed degrees of freedom depend on the sample.
                                Nu = SpecialFunctions2.StudentTQuantile(ASim.Alpha1, Xstar)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Power_est(tj) = Power_est(tj) + 1
                                End Select
                            End If

                            Icol = 1
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If Not ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Xstar >= 1)) Then Exit Select

                            Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                            Nu = SpecialFunctions2.StudentTQuantile(ASim.Alpha1, Xstar)
                            Select Case TSim.AltHypo
                                Case 2
                                    If ((-Math.Abs(Nu)) < Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                Case 1
                                    If ((Math.Abs(Nu)) > Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                Case Else
                                    If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                            End Select

                            Exit Select
                        Case 2
                            Icol = 2 '                icol is the output column

                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Xstar >= 1)) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                Nu = SpecialFunctions2.StudentTQuantile(ASim.Alpha1, Xstar)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Power_est(tj) = Power_est(tj) + 1
                                End Select
                            End If

                            Icol = 2
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Xstar >= 1)) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                Nu = SpecialFunctions2.StudentTQuantile(ASim.Alpha1, Xstar)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                End Select
                            End If
                            Exit Select
                        Case 3
                            Icol = 3 '                icol is the output column
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Xstar >= 1)) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                Nu = SpecialFunctions2.StudentTQuantile(ASim.Alpha1, Xstar)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Power_est(tj) = Power_est(tj) + 1
                                End Select
                            End If
                            Icol = 3
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If ((Xsimtrial <> AppGlobals.MinDoubleLimit) And (Xstar >= 1)) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                Nu = SpecialFunctions2.StudentTQuantile(ASim.Alpha1, Xstar)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                End Select
                            End If
                            Exit Select
                        Case 4
                            Icol = 4
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M1Array, M1YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If (Xsimtrial <> AppGlobals.MinDoubleLimit) Then
                                Power_Trials(tj) = Power_Trials(tj) + 1
                                ' Test 4 uses the same normal quantile on every trial and needs no
                                ' degrees of freedom.
                                Nu = SpecialFunctions2.NormalQuantileIterative(ASim.Alpha1)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Power_est(tj) = Power_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Power_est(tj) = Power_est(tj) + 1
                                End Select
                            End If
                            Icol = 4
                            ComputeTestStatistic(Icol, Nmeans1, Nmeans2, S1, M0Array, M0YArray, TSim.AltHypo, Xsimtrial, TSim.Trim_Renamed, Xstar)
                            If (Xsimtrial <> AppGlobals.MinDoubleLimit) Then
                                Alpha_Trials(tj) = Alpha_Trials(tj) + 1
                                Nu = SpecialFunctions2.NormalQuantileIterative(ASim.Alpha1)
                                Select Case TSim.AltHypo
                                    Case 2
                                        If ((-Math.Abs(Nu)) < Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                    Case 1
                                        If ((Math.Abs(Nu)) > Xsimtrial) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                    Case Else
                                        If ((Math.Abs(Nu)) > (Math.Abs(Xsimtrial))) Then Alpha_est(tj) = Alpha_est(tj) + 1
                                End Select
                            End If
                            Exit Select
                        Case Else
                    End Select
                End If
            Next tj
        Next I1

        ' now summarize trials
        If (TSim.Sim(1).NCnt > 0) Then
            ' Counted trials are non-rejections, so BetaTrial is their share, and PowerTrial and
            ' AlphaTrial are complements. Example: 120 accepted of 1000 index 1 trials give
            ' BetaTrial 0.12 and PowerTrial 0.88, and 950 accepted of 1000 index 0 trials give
            ' AlphaTrial 0.05.
            For tj = 0 To TSim.NumTests - 1
                If (Power_Trials(tj) > 0) Then
                    ASim.H.BetaTrial(tj) = CDbl(CDbl(Power_est(tj)) / CDbl(Power_Trials(tj)))
                    ASim.H.PowerTrial(tj) = 1 - ASim.H.BetaTrial(tj)
                Else
                    ' No valid trials leaves the sentinel in each rate for that test.
                    ASim.H.BetaTrial(tj) = AppGlobals.MinDoubleLimit
                    ASim.H.PowerTrial(tj) = AppGlobals.MinDoubleLimit
                End If
                If (Alpha_Trials(tj) > 0) Then
                    ASim.H.AlphaTrial(tj) = 1 - (CDbl(Alpha_est(tj) / CDbl(Alpha_Trials(tj))))
                Else
                    ASim.H.AlphaTrial(tj) = AppGlobals.MinDoubleLimit
                End If
            Next tj
        Else
            For tj = 0 To TSim.NumTests - 1
                ASim.H.BetaTrial(tj) = AppGlobals.MinDoubleLimit
                ASim.H.PowerTrial(tj) = AppGlobals.MinDoubleLimit
                ASim.H.AlphaTrial(tj) = AppGlobals.MinDoubleLimit
            Next tj
        End If
    End Sub
    ''' <summary>
    ''' Loads row r the same way as LoadTrialParameters, with two differences. Critical values come
    ''' from SetCriticalAlpha, which applies AltHypo to Alpha1 and sets only Xa, and the equivalence
    ''' bounds keep whatever they held before. Mean1 still ends as the index 0 mixture-mean
    ''' difference that RunPowerSimulation uses as D0.
    ''' </summary>
    Sub LoadTrialParametersAlt(ByRef M0() As Double, ByRef M1() As Double, ByRef M0Y() As Double, ByRef M1Y() As Double, ByRef Icol As Integer, ByRef k As Integer, ByRef r As Integer, ByRef M1Sim As SimulationMethods.PASSM1SimType, ByRef A2 As Double(,), ByRef TSim As SampleSizeTypes.PassTSimType, ByRef PanelFrm As PanelFrm)

        Icol = 0
        k = 0

        M1Sim.Mean1 = A2(1, r)
        M1Sim.Mean2 = A2(2, r)

        M1Sim.D0 = M1Sim.Mean2 - M1Sim.Mean1
        M1Sim.Alpha = A2(4, r)
        M1Sim.Beta = A2(5, r)
        M1Sim.N1 = A2(6, r)
        If (M1Sim.N1 < 1) Then M1Sim.N1 = 1
        If (TSim.UseR = 0) Then
            M1Sim.N2 = Fix(A2(9, r))
        Else
            M1Sim.N2 = Math.Abs(Int(-M1Sim.N1 * A2(9, r)))
        End If
        If (M1Sim.N2 < 1) Then M1Sim.N2 = 1

        ReDim M1Sim.X(TSim.Sim(1).P.LenParms)
        If (TSim.Sim(0).P.P(1) Or TSim.Sim(1).P.P(1) Or TSim.Sim2(0).P.P(1) Or TSim.Sim2(1).P.P(1)) Then M1Sim.X(1) = A2(1, r)
        If (TSim.Sim(0).P.P(2) Or TSim.Sim(1).P.P(2) Or TSim.Sim2(0).P.P(2) Or TSim.Sim2(1).P.P(2)) Then M1Sim.X(2) = A2(2, r)
        If (TSim.Sim(0).P.P(3) Or TSim.Sim(1).P.P(3) Or TSim.Sim2(0).P.P(3) Or TSim.Sim2(1).P.P(3)) Then M1Sim.X(3) = A2(3, r)
        If (TSim.Sim(0).P.P(4) Or TSim.Sim(1).P.P(4) Or TSim.Sim2(0).P.P(4) Or TSim.Sim2(1).P.P(4)) Then M1Sim.X(4) = A2(7, r)
        If (TSim.Sim(0).P.P(5) Or TSim.Sim(1).P.P(5) Or TSim.Sim2(0).P.P(5) Or TSim.Sim2(1).P.P(5)) Then M1Sim.X(5) = A2(8, r)

        M1Sim.Power = 1 - M1Sim.Beta
        ' SetCriticalAlpha reads N1 and N2, so it runs only after both are final.
        SetCriticalAlpha(M1Sim, TSim)

        M1Sim.Old1 = AppGlobals.MinDoubleLimit
        M1Sim.Old2 = AppGlobals.MinDoubleLimit

        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim2(0))
        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim2(1))

        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim(0))
        PowerSimulator.CopyDesignToComponents(M1Sim, TSim.Sim(1))

        M1Sim.MeanA0 = Sampler.EstimateMixtureMean(TSim.Sim(0))
        M1Sim.MeanB0 = Sampler.EstimateMixtureMean(TSim.Sim2(0))
        M1Sim.MeanA1 = Sampler.EstimateMixtureMean(TSim.Sim(1))
        M1Sim.MeanB1 = Sampler.EstimateMixtureMean(TSim.Sim2(1))

        M1Sim.Mean2 = M1Sim.MeanA1 - M1Sim.MeanB1
        M1Sim.Mean1 = M1Sim.MeanA0 - M1Sim.MeanB0

        ' Pools are filled with the same component-to-array mapping as in LoadTrialParameters, so
        ' the run routines' copies line up with their fresh draws.
        Dim Sim1NT As Integer = TSim.Sim(1).NMaster
        If (Sim1NT > 0) Then
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Welch's Test of the Hypothesis" & ControlChars.CrLf)
                AppHelpers.ShowErrorInReport()
                'now get the trial summaries
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim(0), M0Y)
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Standard Deviations for Treatments 1 thru k-1 for Group 1")
                AppHelpers.ShowErrorInReport()
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim(1), M0)
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Standard Deviations for Control Treatment for Group 2")
                AppHelpers.ShowErrorInReport()
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim2(0), M1Y)
            With PanelFrm
                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, "Standard Deviations for Secondary Treatment for Group 2")
                AppHelpers.ShowErrorInReport()
            End With
            Sampler.EstimateMeanByIteration(Sim1NT, TSim.Sim2(1), M1)
        End If

    End Sub
End Module
End Namespace
