' Provides the numeric core of a power and sample-size tool. It computes two-sample test
' statistics in pooled, Welch, trimmed and rank-based forms, and runs a Monte Carlo
' equivalence-style power simulation whose parameters InitializeSimParams must set before
' RunSimulation runs. It also searches for a sample size by calling ComputeInterval at ever finer
' steps, and loads worksheet settings into a design record whose covariance matrix yields a
' quadratic-form effect size. The routines share state only through ByRef records (T, S1, St, P,
' P2), and AppGlobals.MinDoubleLimit marks a result that could not be computed or an input that
' was left blank.
Option Strict Off
Option Explicit On

Imports PASS_2010

Namespace Charting
    Module StatisticsCalculator

        ''' <summary>
        ''' Tail picks the statistic: 0 pooled-variance, 1 Welch with degrees of freedom returned in
        ''' Adf, 2 trimmed means with pooled winsorized variance, 3 trimmed means with Welch-style
        ''' variance, 4 delegated to a rank-based routine. X1 and X2 are read from index 1 up to N1
        ''' and N2, so element 0 is ignored. ZTest and TTest share one standard error and differ
        ''' only in the hypothesized difference subtracted, D0 or Outcome0. Both receive the
        ''' sentinel when the sample sizes or the variance rule the statistic out.
        ''' </summary>
        Public Sub ComputeBounds(ByRef Tail As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef D0 As Double, ByRef Outcome0 As Double, ByRef X1 As Double(), ByRef X2 As Double(), ByRef NPerGrp As Integer, ByRef ZTest As Double, ByRef TTest As Double, ByRef TrimPct As Double, ByRef Adf As Double)
            Dim V, VN, VN1, VN2 As Double
            Dim Adet, J, R22, R21, R11 As Integer
            Dim SD1, SD2, SumX1, Mean1, SumX2, Mean2, Var2, Var1 As Double
            Dim Winsor0 As SampleSizeTypes.WinsorType()
            Dim XW As Double()
            VN1 = N1
            VN2 = N2
            Select Case Tail
                Case 0
                    ' At least one observation per group and three in total, so the pooled degrees
                    ' of freedom N1 + N2 - 2 are at least 1.
                    If (N1 + N2) < 3 Or N1 < 1 Or N2 < 1 Then
                        ZTest = AppGlobals.MinDoubleLimit
                        TTest = AppGlobals.MinDoubleLimit
                    Else
                        SumX1 = 0
                        Var1 = 0
                        For J = 1 To N1
                            SumX1 = SumX1 + X1(J)
                        Next J
                        Mean1 = SumX1 / VN1
                        For J = 1 To N1
                            V = X1(J) - Mean1
                            Var1 = Var1 + V * V
                        Next J
                        SumX2 = 0
                        Var2 = 0
                        For J = 1 To N2
                            SumX2 = SumX2 + X2(J)
                        Next J
                        Mean2 = SumX2 / VN2
                        For J = 1 To N2
                            V = X2(J) - Mean2
                            Var2 = Var2 + V * V
                        Next J
                        ' Pooled variance is the combined sum of squared deviations over N1 + N2 -
                        ' 2, then scaled by 1/N1 + 1/N2 to give the squared standard error. For
                        ' example, N1 = N2 = 5 with sums of squares 8 and 12 gives 20/8 = 2.5,
                        ' times 0.4 = 1, so the standard error is 1.
                        VN = (Var1 + Var2) / (VN1 + VN2 - 2)
                        VN = VN * (1 / (N1) + 1 / (N2))
                        ' Abs keeps the Sqrt argument nonnegative so VN cannot come out as NaN
                        ' here.
                        VN = System.Math.Sqrt(System.Math.Abs(VN))
                        ' A zero standard error arises when every value in both groups equals its
                        ' group mean; the sentinel is returned instead of dividing by zero.
                        If VN > 0 Then
                            ZTest = Mean1 - Mean2 - D0
                            TTest = Mean1 - Mean2 - Outcome0
                            ZTest = ZTest / VN
                            TTest = TTest / VN
                        Else
                            ZTest = AppGlobals.MinDoubleLimit
                            TTest = AppGlobals.MinDoubleLimit
                        End If
                    End If
                Case 1
                    If (N1 + N2) < 3 Or N1 < 1 Or N2 < 1 Then
                        ZTest = AppGlobals.MinDoubleLimit
                        TTest = AppGlobals.MinDoubleLimit
                    Else
                        SumX1 = 0
                        Var1 = 0
                        For J = 1 To N1
                            SumX1 = SumX1 + X1(J)
                        Next J
                        Mean1 = SumX1 / VN1
                        For J = 1 To N1
                            V = X1(J) - Mean1
                            Var1 = Var1 + V * V
                        Next J
                        SumX2 = 0
                        Var2 = 0
                        For J = 1 To N2
                            SumX2 = SumX2 + X2(J)
                        Next J
                        Mean2 = SumX2 / VN2
                        For J = 1 To N2
                            V = X2(J) - Mean2
                            Var2 = Var2 + V * V
                        Next J
                        ' Despite their names, SD1 and SD2 hold the n - 1 sample variances;
                        ' dividing by n turns Var1 and Var2 into the squared standard errors of
                        ' each mean.
                        SD1 = Var1 / (VN1 - 1)
                        SD2 = Var2 / (VN2 - 1)
                        Var1 = SD1 / VN1
                        Var2 = SD2 / VN2
                        VN = System.Math.Sqrt(Var1 + Var2)
                        ' Welch-Satterthwaite degrees of freedom: (v1 + v2)^2 / (v1^2/(n1 - 1) +
                        ' v2^2/(n2 - 1)). With v1 = v2 = 1 and n1 = n2 = 11 this gives 4 / (0.1 +
                        ' 0.1) = 20.
                        Adf = System.Math.Pow((Var1 + Var2), 2)
                        Adf = Adf / ((Var1 * Var1) / (VN1 - 1) + (Var2 * Var2) / (VN2 - 1))
                        If VN > 0 Then
                            ZTest = Mean1 - Mean2 - D0
                            TTest = Mean1 - Mean2 - Outcome0
                            ZTest = ZTest / VN
                            TTest = TTest / VN
                        Else
                            ZTest = AppGlobals.MinDoubleLimit
                            TTest = AppGlobals.MinDoubleLimit
                        End If
                    End If
                Case 2
                    If (N1 + N2) < 3 Or N1 < 1 Or N2 < 1 Then
                        ZTest = AppGlobals.MinDoubleLimit
                        TTest = AppGlobals.MinDoubleLimit
                    Else
                        ' Adet becomes 1 if either group keeps fewer than two values after
                        ' trimming. Winsor0 is indexed 1 and 2 for the two groups, and slot 0 is
                        ' unused.
                        Adet = 0
                        ReDim Winsor0(2)
                        Winsor0(1).N = N1
                        Winsor0(2).N = N2
                        For J = 1 To 2
                            ' G is the count trimmed from each end: the floor of TrimPct * N,
                            ' raised to 1 when smaller, so at least one value is always cut from
                            ' each end. With N = 5 and TrimPct = 0.1, Int(0.5) = 0 becomes G = 1.
                            Winsor0(J).G = CInt(Int(TrimPct * Winsor0(J).N))
                            If Winsor0(J).G < 1 Then
                                Winsor0(J).G = 1
                            End If
                            ' After sorting, R21 and R11 are the 1-based positions of the smallest
                            ' and largest retained values, and H = N - 2G is the retained count.
                            R21 = Winsor0(J).G + 1
                            R11 = Winsor0(J).N - Winsor0(J).G
                            Winsor0(J).H = Winsor0(J).N - Winsor0(J).G - Winsor0(J).G
                            ' A group with fewer than two retained values cannot give the H - 1
                            ' divisor used later. Exit For skips the second group, and the whole
                            ' result becomes the sentinel.
                            If Winsor0(J).H < 2 Then
                                Adet = 1
                                Exit For
                            End If
                            ' XW is a fresh copy, so sorting never reorders the caller's X1 or X2
                            ' arrays.
                            ReDim XW(Winsor0(J).N)
                            For R22 = 1 To Winsor0(J).N
                                If J = 1 Then
                                    XW(R22) = X1(R22)
                                Else
                                    XW(R22) = X2(R22)
                                End If
                            Next R22
                            ' Trimming is symmetric, so SumT and the boundary positions depend
                            ' only on the values being in order, not on its direction.
                            Call SortRoutines.SortDoubles(Winsor0(J).N, XW)
                            Winsor0(J).SumT = 0
                            For R22 = Winsor0(J).G + 1 To R11
                                Winsor0(J).SumT = Winsor0(J).SumT + XW(R22)
                            Next R22
                            ' TMean is the trimmed mean. SumW is the winsorized sum, in which the
                            ' G values cut at each end are replaced by the nearest retained value
                            ' XW(R21) or XW(R11).
                            Winsor0(J).TMean = Winsor0(J).SumT / Winsor0(J).H
                            Winsor0(J).SumW = Winsor0(J).SumT + Winsor0(J).G * (XW(R21) + XW(R11))
                            Winsor0(J).WMean = Winsor0(J).SumW / Winsor0(J).N
                            ' Winsorized sum of squares: each boundary value is weighted by R21 =
                            ' G + 1 (itself plus the G values it replaces), and the interior
                            ' positions G+2 through R11-1 count once. With N = 10 and TrimPct =
                            ' 0.2: G = 2, H = 6, R21 = 3, R11 = 8, and the terms total 3 + 3 + 4 =
                            ' 10 = N.
                            Winsor0(J).Ss = R21 * (XW(R21) - Winsor0(J).WMean) * (XW(R21) - Winsor0(J).WMean)
                            Winsor0(J).Ss = Winsor0(J).Ss + R21 * (XW(R11) - Winsor0(J).WMean) * (XW(R11) - Winsor0(J).WMean)
                            For R22 = Winsor0(J).G + 2 To R11 - 1
                                Winsor0(J).Ss = Winsor0(J).Ss + (XW(R22) - Winsor0(J).WMean) * (XW(R22) - Winsor0(J).WMean)
                            Next R22
                        Next J
                        If Adet <> 0 Then
                            ZTest = AppGlobals.MinDoubleLimit
                            TTest = AppGlobals.MinDoubleLimit
                        Else
                            ' The pooled form uses retained counts: degrees of freedom H1 + H2 -
                            ' 2, returned in Adf. The squared standard error is (Ss1 + Ss2)/Adf *
                            ' (1/H1 + 1/H2).
                            Adf = Winsor0(1).H + Winsor0(2).H - 2
                            VN = (Winsor0(1).Ss + Winsor0(2).Ss) / Adf
                            VN = VN * (1 / (Winsor0(1).H) + 1 / (Winsor0(2).H))
                            VN = System.Math.Sqrt(System.Math.Abs(VN))
                            If VN > 0 Then
                                ' Trimmed means take the place of ordinary means; the rest matches
                                ' the pooled case.
                                ZTest = Winsor0(1).TMean - Winsor0(2).TMean - D0
                                TTest = Winsor0(1).TMean - Winsor0(2).TMean - Outcome0
                                ZTest = ZTest / VN
                                TTest = TTest / VN
                            Else
                                ZTest = AppGlobals.MinDoubleLimit
                                TTest = AppGlobals.MinDoubleLimit
                            End If
                        End If
                    End If
                Case 3
                    If (N1 + N2) < 3 Or N1 < 1 Or N2 < 1 Then
                        ZTest = AppGlobals.MinDoubleLimit
                        TTest = AppGlobals.MinDoubleLimit
                    Else
                        ' Trimming, sorting, winsorizing and the H < 2 check repeat the pooled
                        ' trimmed case step for step.
                        Adet = 0
                        ReDim Winsor0(2)
                        Winsor0(1).N = N1
                        Winsor0(2).N = N2
                        For J = 1 To 2
                            Winsor0(J).G = CInt(Int(TrimPct * Winsor0(J).N))
                            If Winsor0(J).G < 1 Then
                                Winsor0(J).G = 1
                            End If
                            R21 = Winsor0(J).G + 1
                            R11 = Winsor0(J).N - Winsor0(J).G
                            Winsor0(J).H = Winsor0(J).N - Winsor0(J).G - Winsor0(J).G
                            If Winsor0(J).H < 2 Then
                                Adet = 1
                                Exit For
                            End If
                            ReDim XW(Winsor0(J).N)
                            For R22 = 1 To Winsor0(J).N
                                If J = 1 Then
                                    XW(R22) = X1(R22)
                                Else
                                    XW(R22) = X2(R22)
                                End If
                            Next R22
                            Call SortRoutines.SortDoubles(Winsor0(J).N, XW)
                            Winsor0(J).SumT = 0
                            For R22 = Winsor0(J).G + 1 To R11
                                Winsor0(J).SumT = Winsor0(J).SumT + XW(R22)
                            Next R22
                            Winsor0(J).TMean = Winsor0(J).SumT / Winsor0(J).H
                            Winsor0(J).SumW = Winsor0(J).SumT + Winsor0(J).G * (XW(R21) + XW(R11))
                            Winsor0(J).WMean = Winsor0(J).SumW / Winsor0(J).N
                            Winsor0(J).Ss = R21 * (XW(R21) - Winsor0(J).WMean) * (XW(R21) - Winsor0(J).WMean)
                            Winsor0(J).Ss = Winsor0(J).Ss + R21 * (XW(R11) - Winsor0(J).WMean) * (XW(R11) - Winsor0(J).WMean)
                            For R22 = Winsor0(J).G + 2 To R11 - 1
                                Winsor0(J).Ss = Winsor0(J).Ss + (XW(R22) - Winsor0(J).WMean) * (XW(R22) - Winsor0(J).WMean)
                            Next R22
                        Next J
                        If Adet <> 0 Then
                            ZTest = AppGlobals.MinDoubleLimit
                            TTest = AppGlobals.MinDoubleLimit
                        Else
                            VN = (Winsor0(1).Ss + Winsor0(2).Ss) / Adf
                            VN = VN * (1 / (Winsor0(1).H) + 1 / (Winsor0(2).H))
                            ' Per group, the winsorized variance is Ss/(H - 1), and dividing by H
                            ' gives a squared standard error. V and Var1 are reused as scratch,
                            ' while SD1 and SD2 end up holding the squared standard errors.
                            V = Winsor0(1).Ss / (Winsor0(1).H - 1)
                            Var1 = Winsor0(2).Ss / (Winsor0(2).H - 1)
                            SD1 = V / Winsor0(1).H
                            SD2 = Var1 / Winsor0(2).H
                            VN = System.Math.Sqrt(SD1 + SD2)
                            ' Welch-style degrees of freedom built from the winsorized squared
                            ' standard errors, using H - 1 in place of n - 1; the result replaces
                            ' Adf.
                            Adf = System.Math.Pow((SD1 + SD2), 2)
                            Adf = Adf / ((SD1 * SD1) / (Winsor0(1).H - 1) + (SD2 * SD2) / (Winsor0(2).H - 1))
                            If VN > 0 Then
                                ZTest = Winsor0(1).TMean - Winsor0(2).TMean - D0
                                TTest = Winsor0(1).TMean - Winsor0(2).TMean - Outcome0
                                ZTest = ZTest / VN
                                TTest = TTest / VN
                            Else
                                ZTest = AppGlobals.MinDoubleLimit
                                TTest = AppGlobals.MinDoubleLimit
                            End If
                        End If
                    End If
                Case 4
                    ' The rank-based variant returns ZTest and TTest by reference and leaves Adf
                    ' as it was.
                    PowerCalculator.RunMannWhitneyTests(N1, N2, D0, Outcome0, X1, X2, ZTest, TTest)
            End Select
        End Sub

        Public Sub SetAbsoluteDifference(ByRef Alpha As Double, ByRef SigLevel As Double, ByRef Xa As Double)

            ' The result is the absolute value of the quantile returned for Alpha with SigLevel -
            ' 1 as its second argument. InitializeSimParams passes the sample size N1 here, so
            ' that argument becomes N1 - 1.
            Xa = System.Math.Abs(SpecialFunctions2.StudentTQuantile(Alpha, SigLevel - 1))

        End Sub

        ' ================ Initialize

        Public Sub InitializeSimParams(ByRef GroupA As Integer, ByRef GroupB As Integer, ByRef IRow As Integer, ByRef T As SimulationMethods.PASSM1SimType, ByRef Reqd As Double(,), ByRef St As SimulationMethods.SimDataType(), ByRef S1 As SampleSizeTypes.PassTSimType)

            ' Reads one design from column IRow of Reqd into T, copies it into all four simulation
            ' components, then derives the means and equivalence bounds from those components.
            ' GroupA and GroupB are only zeroed here.
            GroupA = 0 : GroupB = 0 ' Used as a flag 
            ' The Reqd column is positional: rows 1 and 2 are the means, 4 alpha, 5 beta, 6 the
            ' per-trial sample size, 7 and 8 extra parameters, and 9 the correlation.
            T.Mean1 = Reqd(1, IRow)
            T.Mean2 = Reqd(2, IRow)
            ' D0 is taken from the input means before the mixture-mean estimates below overwrite
            ' Mean1 and Mean2.
            T.D0 = T.Mean2 - T.Mean1
            T.Alpha = Reqd(4, IRow)
            T.Beta = Reqd(5, IRow)
            T.N1 = Reqd(6, IRow)
            ' N1 is kept at 1 or more, so RunSimulation draws at least one observation per trial.
            T.N1 = System.Math.Max(T.N1, 1.0#)

            ' T.X is sized from the parameter count of S1.Sim(1). A slot from 1 to 5 is filled
            ' when any of the four components flags that parameter. Slots 4 and 5 read Reqd rows 7
            ' and 8, because rows 4 and 5 hold alpha and beta.
            ReDim T.X(S1.Sim(1).P.LenParms)
            If S1.Sim(0).P.P(1) Or S1.Sim(1).P.P(1) Or St(0).P.P(1) Or St(1).P.P(1) Then T.X(1) = Reqd(1, IRow)
            If S1.Sim(0).P.P(2) Or S1.Sim(1).P.P(2) Or St(0).P.P(2) Or St(1).P.P(2) Then T.X(2) = Reqd(2, IRow)

            If S1.Sim(0).P.P(3) Or S1.Sim(1).P.P(3) Or St(0).P.P(3) Or St(1).P.P(3) Then T.X(3) = Reqd(3, IRow)
            If S1.Sim(0).P.P(4) Or S1.Sim(1).P.P(4) Or St(0).P.P(4) Or St(1).P.P(4) Then T.X(4) = Reqd(7, IRow)
            If S1.Sim(0).P.P(5) Or S1.Sim(1).P.P(5) Or St(0).P.P(5) Or St(1).P.P(5) Then T.X(5) = Reqd(8, IRow)
            T.Corr = Reqd(9, IRow)

            T.Power = 1.0 - T.Beta

            ' The critical value Xa is derived from N1 once here, and every trial in RunSimulation
            ' compares against it.
            Call SetAbsoluteDifference(T.Alpha, T.N1, T.Xa)

            'Start off the search routine

            T.Old1 = AppGlobals.MinDoubleLimit : T.Old2 = AppGlobals.MinDoubleLimit

            ' All four components receive the design before any mean is estimated, so the
            ' estimates below see the current parameters.
            Call PowerSimulator.CopyDesignToComponents(T, St(0))

            Call PowerSimulator.CopyDesignToComponents(T, St(1))

            Call PowerSimulator.CopyDesignToComponents(T, S1.Sim(0))
            Call PowerSimulator.CopyDesignToComponents(T, S1.Sim(1))

            ' The estimates are paired by index. Mean1 is the component-0 difference (S1 minus
            ' St), and Mean2 is the component-1 difference.
            T.MeanA1 = Sampler.EstimateMixtureMean(S1.Sim(1))
            T.MeanB1 = Sampler.EstimateMixtureMean(St(1))
            T.MeanA0 = Sampler.EstimateMixtureMean(S1.Sim(0))
            T.MeanB0 = Sampler.EstimateMixtureMean(St(0))

            T.Mean2 = T.MeanA1 - T.MeanB1
            T.Mean1 = T.MeanA0 - T.MeanB0
            'Set the equivalence bounds from mean1
            If T.Mean1 < 0.0 Then
                ' When Mean1 is negative it becomes the lower bound, and the upper bound mirrors
                ' it unless EqLower already held a value. For example, Mean1 = -0.5 with EqLower
                ' still at the sentinel gives bounds -0.5 and 0.5.
                T.EqUpper = T.EqLower
                T.EqLower = T.Mean1
                If T.EqUpper = AppGlobals.MinDoubleLimit Then
                    T.EqUpper = System.Math.Abs(T.EqLower)
                Else
                    T.EqUpper = System.Math.Abs(T.EqUpper)
                End If
            Else
                ' When Mean1 is nonnegative it becomes the upper bound, and the lower bound is its
                ' negative unless EqLower was already set. For example, Mean1 = 0.3 with EqLower
                ' at the sentinel gives bounds -0.3 and 0.3.
                T.EqUpper = T.Mean1
                If T.EqLower = AppGlobals.MinDoubleLimit Then
                    T.EqLower = -System.Math.Abs(T.EqUpper)
                Else
                    T.EqLower = -System.Math.Abs(T.EqLower)
                End If
            End If

            'Store mean1 for poss use in output
            Reqd(1, IRow) = T.Mean1
            ' Rows 1 and 2 of the Reqd column now hold the derived means rather than the inputs,
            ' so a later call on the same IRow reads these values.
            Reqd(2, IRow) = T.Mean2
        End Sub

        ''' <summary>
        ''' Runs S1.Sim(1).N Monte Carlo trials of K observations each and, for every active test,
        ''' counts how often equivalence is concluded on two data streams. The SumAY stream gives
        ''' power and the SumBY stream gives the rate stored as AlphaTrial. It relies on Xa,
        ''' EqLower, EqUpper and the component setup from InitializeSimParams.
        ''' </summary>
        Public Sub RunSimulation(ByRef AX0 As Double(), ByRef BX0 As Double(), ByRef AX1 As Double(), ByRef BX1 As Double(), ByRef T As SimulationMethods.PASSM1SimType, ByRef S1 As SampleSizeTypes.PassTSimType, ByRef St As SimulationMethods.SimDataType(), ByRef PanelForm1 As PanelFrm)

            Dim J, K, Flag As Integer
            Dim DataObs1, DStDev As Double
            Dim Y1, VDif, PValue As Double
            Dim SumAY, SumBY As Double()
            ' Counters are indexed by test number and start at zero, so an inactive test reports a
            ' rate of 0 whenever trials ran.
            Dim PwrTrialN(S1.NumTests - 1) As Integer
            Dim AltTrialN(S1.NumTests - 1) As Integer
            Dim Test As Integer
            Dim WTest As SampleSizeTypes.WilcoxonType

            ' The result arrays are reallocated on every call, so nothing from a previous run
            ' survives.
            ReDim T.H.AlphaTrial(S1.NumTests - 1)
            ReDim T.H.BetaTrial(S1.NumTests - 1)
            ReDim T.H.PowerTrial(S1.NumTests - 1)
            ' K rounds N1 to the nearest integer for the per-trial sample size.
            K = CInt(T.N1)
            DataObs1 = T.Mean1
            DStDev = DataObs1 - T.Mean2

            ' ====== Monte Carlo simulations: each trial consists of K observations.

            S1.Sim(1).NCnt = 0
            For J = 1 To S1.Sim(1).N 'loop thru simulations

                ' Every 50th trial rewrites the progress note in the panel, then calls
                ' AppHelpers.ShowErrorInReport.
                If J Mod 50 = 0 Then
                    With PanelForm1
                        RichTextFormatter.SetFormattedText(.RichTextBox_Notes, StringTable5.GetResourceId(1053069) & J & StringTable5.GetResourceId(101143) & S1.Sim(1).N & StringTable5.GetResourceId(1053092) & K)
                    End With

                    AppHelpers.ShowErrorInReport()
                End If

                'Generate trial data
                Call Sampler.ComputeDifferences(K, S1.Sim(1), St(1), AX0, AX1, SumAY)
                ' SumAY comes from the component-1 pair and feeds PwrTrialN; SumBY comes from the
                ' component-0 pair and feeds AltTrialN.
                Call Sampler.ComputeDifferences(K, S1.Sim(0), St(0), BX0, BX1, SumBY)
                ' NCnt counts completed trials and becomes the denominator of every rate below.
                S1.Sim(1).NCnt = S1.Sim(1).NCnt + 1

                For Test = 0 To S1.NumTests - 1

                    If S1.TestActive(Test) Then

                        Select Case (Test)

                            Case 0

                                ' Flag is passed by reference, so it is reset before each call.
                                Flag = 0

                                Call SimulationMethods.ComputeMeanSdBounds(Flag, K, T.EqLower, T.EqUpper, SumAY, Y1, VDif)

                                ' A trial counts only when Y1 is above |Xa| and VDif is below
                                ' -|Xa|, so both one-sided comparisons against the two bounds must
                                ' succeed.
                                If Y1 > System.Math.Abs(T.Xa) And -VDif > System.Math.Abs(T.Xa) Then PwrTrialN(Test) = PwrTrialN(Test) + 1

                                Flag = 0

                                Call SimulationMethods.ComputeMeanSdBounds(Flag, K, T.EqLower, T.EqUpper, SumBY, Y1, VDif)

                                If Y1 > System.Math.Abs(T.Xa) And -VDif > System.Math.Abs(T.Xa) Then AltTrialN(Test) = AltTrialN(Test) + 1

                            Case 1

                                'Check left tail, then right tail

                                Call RankTests.ResetWilcoxonResult(WTest)

                                ' Two one-sided signed-rank tests: AltHypo 1 against EqLower
                                ' first, then AltHypo 2 against EqUpper only if the first
                                ' rejected. WTest is reused, so it is reset before every call.
                                WTest.HypoProb = 0.5
                                WTest.AltHypo = 1

                                Flag = 0

                                Call RankTests.ComputeWilcoxonTest(Flag, K, SumAY, T.EqLower, WTest)

                                ' The lower-bound test rejects when Alpha exceeds the Upper field
                                ' of ZccProb, and the upper-bound test below checks the Lower
                                ' field.
                                If T.Alpha > WTest.ZccProb.Upper Then

                                    Call RankTests.ResetWilcoxonResult(WTest)

                                    WTest.HypoProb = 0.5
                                    WTest.AltHypo = 2

                                    Flag = 0

                                    Call RankTests.ComputeWilcoxonTest(Flag, K, SumAY, T.EqUpper, WTest)

                                    If T.Alpha > WTest.ZccProb.Lower Then PwrTrialN(Test) += 1
                                End If

                                Call RankTests.ResetWilcoxonResult(WTest)

                                WTest.HypoProb = 0.5
                                WTest.AltHypo = 1

                                Flag = 0

                                Call RankTests.ComputeWilcoxonTest(Flag, K, SumBY, T.EqLower, WTest)

                                If T.Alpha > WTest.ZccProb.Upper Then

                                    Call RankTests.ResetWilcoxonResult(WTest)

                                    WTest.HypoProb = 0.5
                                    WTest.AltHypo = 2

                                    Flag = 0

                                    Call RankTests.ComputeWilcoxonTest(Flag, K, SumBY, T.EqUpper, WTest)

                                    If T.Alpha > WTest.ZccProb.Lower Then AltTrialN(Test) = AltTrialN(Test) + 1
                                End If

                            Case 2

                                Call RankTests.ResetWilcoxonResult(WTest)

                                WTest.HypoProb = 0.5
                                WTest.AltHypo = 1

                                ' Flag = 1 selects the variant whose result is read from BinomProb
                                ' rather than ZccProb, with the same two-step order of bounds.
                                Flag = 1

                                Call RankTests.ComputeWilcoxonTest(Flag, K, SumAY, T.EqLower, WTest)

                                ' Here the Lower field is checked after the EqLower test and the
                                ' Upper field after the EqUpper test, the reverse of the ZccProb
                                ' pairing above.
                                If T.Alpha > WTest.BinomProb.Lower Then

                                    Call RankTests.ResetWilcoxonResult(WTest)

                                    WTest.HypoProb = 0.5
                                    WTest.AltHypo = 2

                                    Flag = 1

                                    Call RankTests.ComputeWilcoxonTest(Flag, K, SumAY, T.EqUpper, WTest)

                                    If T.Alpha > WTest.BinomProb.Upper Then PwrTrialN(Test) += 1
                                End If

                                Call RankTests.ResetWilcoxonResult(WTest)

                                WTest.HypoProb = 0.5
                                WTest.AltHypo = 1

                                Flag = 1

                                Call RankTests.ComputeWilcoxonTest(Flag, K, SumBY, T.EqLower, WTest)

                                If T.Alpha > WTest.BinomProb.Lower Then

                                    Call RankTests.ResetWilcoxonResult(WTest)

                                    WTest.HypoProb = 0.5
                                    WTest.AltHypo = 2

                                    Flag = 1

                                    Call RankTests.ComputeWilcoxonTest(Flag, K, SumBY, T.EqUpper, WTest)

                                    If T.Alpha > WTest.BinomProb.Upper Then AltTrialN(Test) += 1
                                End If

                            Case 3

                                ' S1.AltHypo is written as a side effect, so after the loop it
                                ' holds whichever alternative was set last.
                                S1.AltHypo = 2
                                ' A randomization p-value using S1.Sim(1).NBS resamples:
                                ' alternative 2 against EqLower, then alternative 1 against
                                ' EqUpper if the first gave p below Alpha.
                                Call SimulationMethods.ComputeRandomizationPValue(K, S1.Sim(1).NBS, S1.AltHypo, T.EqLower, SumAY, PValue)

                                If T.Alpha > PValue Then
                                    S1.AltHypo = 1
                                    Call SimulationMethods.ComputeRandomizationPValue(K, S1.Sim(1).NBS, S1.AltHypo, T.EqUpper, SumAY, PValue)

                                    If T.Alpha > PValue Then PwrTrialN(Test) += 1
                                End If

                                S1.AltHypo = 2
                                Call SimulationMethods.ComputeRandomizationPValue(K, S1.Sim(1).NBS, S1.AltHypo, T.EqLower, SumBY, PValue)

                                If T.Alpha > PValue Then
                                    S1.AltHypo = 1
                                    Call SimulationMethods.ComputeRandomizationPValue(K, S1.Sim(1).NBS, S1.AltHypo, T.EqUpper, SumBY, PValue)

                                    If T.Alpha > PValue Then AltTrialN(Test) += 1
                                End If

                        End Select

                    End If

                Next Test

            Next J

            ' Rates are counts over completed trials. For example, 4100 equivalence conclusions in
            ' 5000 trials gives PowerTrial 0.82 and BetaTrial 0.18.
            If S1.Sim(1).NCnt > 0 Then
                For Test = 0 To S1.NumTests - 1

                    T.H.PowerTrial(Test) = PwrTrialN(Test) / S1.Sim(1).NCnt
                    T.H.BetaTrial(Test) = 1.0 - T.H.PowerTrial(Test)
                    T.H.AlphaTrial(Test) = AltTrialN(Test) / S1.Sim(1).NCnt

                Next Test
            Else
                ' With no trials run, every rate is set to the sentinel rather than divided by
                ' zero.
                For Test = 0 To S1.NumTests - 1

                    T.H.BetaTrial(Test) = AppGlobals.MinDoubleLimit
                    T.H.PowerTrial(Test) = AppGlobals.MinDoubleLimit
                    T.H.AlphaTrial(Test) = AppGlobals.MinDoubleLimit

                Next Test
            End If

        End Sub

        ''' <summary>
        ''' Searches for a sample size by scanning N in steps of 1000, then 100, 10 and 1. Each pass
        ''' restarts from the last N whose computed Beta had not yet dropped below TargetBeta. On
        ''' return, P2.N holds the last value tried.
        ''' </summary>
        Public Sub SearchStepSize(ByRef P2 As Model2.PowerSearchType, ByRef PanelForm1 As PanelFrm)
            Dim I1, XStep, X0, X1 As Double
            Dim Q As Integer
            XStep = 1.0

            ' X1 is the current step and XStep the starting N of each pass. I1, left at zero,
            ' means no N short of the target has been seen yet.
            X1 = 1000.0 : Q = 0 ' Starting values

            Do ' Decade loop

                ' AppGlobals.RowHeight is the upper limit of every scan.
                For X0 = XStep To AppGlobals.RowHeight Step X1

                    P2.N = X0
                    Q += 1
                    With PanelForm1
                        RichTextFormatter.SetFormattedText(.RichTextBox_Notes, Q & StringTable5.GetResourceId(1284420) & CSng(X0))
                    End With

                    AppHelpers.ShowErrorInReport()

                    ' In ratio mode, Abs(Int(-N * ratio)) rounds N * ratio up. For example, N = 7
                    ' with ratio 1.5 gives Int(-10.5) = -11, so N2 = 11.
                    If P2.RatioMode <> 0 Then P2.N2 = System.Math.Abs(Int(-P2.N * P2.AllocationRatio))
                    If P2.N2 < 1.0 Then P2.N2 = 1.0

                    Call ComputeInterval(0, P2)
                    ' A negative Beta is neither accepted nor recorded. Reaching the target stores
                    ' TargetBeta in P2.Beta and ends the pass.
                    If P2.Beta >= 0 Then
                        If P2.Beta < P2.TargetBeta Then
                            P2.Beta = P2.TargetBeta
                            Exit For
                        End If
                        ' I1 keeps the largest N tried so far that still fell short, and the next
                        ' finer pass starts from it.
                        I1 = X0
                    End If
                Next X0
                '======================= Restart from the last value short of the target

                '======================= with a step ten times smaller.

                If I1 > XStep Then XStep = I1
                ' Steps shrink 1000 to 100 (by Case Else), then 10, then 1, then 0, which ends the
                ' loop after the unit-step pass. For example, if step 100 from 1 first meets the
                ' target at 301, the step-10 pass starts at 201.
                Select Case (X1)
                    Case 1 : X1 = 0.0
                    Case 10 : X1 = 1.0
                    Case 100 : X1 = 10.0
                    Case Else : X1 = 100.0
                End Select

            Loop While X1 > 0.0 ' End Decade loop

        End Sub

        Public Sub ComputeInterval(ByRef NITER As Integer, ByRef P1 As Model2.PowerSearchType)

            P1.DF1 = P1.GroupCount
            ' DF1 is the group count, and Lambda starts as EffectSize times EffectScale squared
            ' before being scaled by sample size.
            P1.Lambda = P1.EffectSize * P1.EffectScale * P1.EffectScale

            If P1.DesignType = 1 Then
                ' Design 1 is a single sample: DF2 = N - DF1, and Lambda grows linearly with N.
                P1.DF2 = P1.N - P1.DF1
                P1.Lambda = P1.Lambda * P1.N
            Else
                ' Two samples use DF2 = N + N2 - DF1 - 1 and scale Lambda by N*N2/(N + N2). For
                ' example, N = 20, N2 = 30 and three groups give DF2 = 46 and a factor of 12.
                P1.DF2 = P1.N + P1.N2 - P1.DF1 - 1.0
                P1.Lambda = P1.Lambda * (P1.N * P1.N2) / (P1.N + P1.N2)
            End If

            ' Nonpositive degrees of freedom report zero power rather than calling the
            ' distribution routines.
            If P1.DF1 < 1.0 Or P1.DF2 < 1.0 Then
                P1.Beta = 1.0
                P1.Power = 0.0 : Return
            End If

            ' The critical value is taken at probability 1 - Alpha with noncentrality 0. Beta is
            ' the distribution with noncentrality Lambda evaluated at that point, and Power is its
            ' complement.
            P1.CriticalValue = CDbl(SpecialFunctions2.CriticalValueBoxed(1.0 - P1.Alpha, P1.DF1, P1.DF2, 0.0))
            P1.Beta = SpecialFunctions2.RegularizedBetaCdf(P1.CriticalValue, P1.DF1, P1.DF2, P1.Lambda)

            P1.Power = 1.0 - P1.Beta

        End Sub

        ''' <summary>
        ''' Fills P from worksheet entries addressed by fixed index into D, reading means and
        ''' covariance data either from typed text or from spreadsheet columns. It finishes with the
        ''' quadratic form of the means against the inverted covariance matrix. An error exits early
        ''' with P.ErrorMessage set and EffectSize not computed.
        ''' </summary>
        Public Sub LoadSimulationInputs(ByRef D As PassStructures.WorksheetData(), ByRef P As Model2.DesignInputType, ByRef PanelForm1 As PanelFrm)
            Dim MeanList As Double()
            Dim Items As String()
            Dim Det As Double
            Dim Status, ColCount, ItemCount, RecordCount As Integer
            Dim Cols As Integer()
            Dim Intercept, Slope, Exponent As Double
            Dim I, Col, K, Row, Col2 As Integer
            Dim Df As Double
            Dim MaxVar, Count, Size As Integer
            Dim Corr As Double
            Dim FirstText, LastText As String
            Dim Dist As Double
            Dim Inverse As Double(,)
            Dim Vars As SpreadDefaults.ValueType()
            Dim Record As Object()
            Dim Work As Object(,)
            Dim Arg As String

            P.Plots(1).NP = 5
            P.Plots(1).PowerId = 3

            ' A zero in entry 1 selects report type 3, and any other value selects type 4. The
            ' choice is also kept in ReportTypeSaved.
            If D(1).Values(0) = 0 Then
                P.ReportType = 3
            Else
                P.ReportType = 4
            End If
            P.ReportTypeSaved = P.ReportType
            P.DecimalPlaces = CInt(D(308).Values(0))
            P.N0Item = CInt(D(24).Values(0))
            ' The worksheet stores the design zero-based, so adding 1 makes it 1 or more. Design 1
            ' takes group mode 1 with FixN 0, and every other design takes mode 2 with FixN 1.
            P.DesignType = CInt(D(2).Values(0) + 1)

            If P.DesignType = 1 Then
                P.GroupMode = 1 : P.FixN = 0
            Else
                P.GroupMode = 2 : P.FixN = 1
            End If

            P.ItemSwitch = 1
            P.GroupCount = CInt(SpecialFunctions.ToDoubleSafe(D(3).Values(0)))
            ' Means is used 1-based up to GroupCount, and slot 0 stays unused.
            ReDim P.Means(P.GroupCount)
            P.MeansSpec = Trim(CStr(D(11).Values(0)))

            ' A nonblank range in entry 11 means the means are read from rows 1 through GroupCount
            ' of exactly one spreadsheet column.
            If Len(P.MeansSpec) > 0 Then
                P.MeansFromColumns = 1
                Call CellRangeParser.CollectColumnIndexes(1, P.MeansSpec, ColCount, Cols, PanelForm1.Spreadsheet)
                If ColCount <> 1 Then
                    P.ErrorMessage = StringTable5.GetResourceId(1293939)
                    Exit Sub
                End If

                ReDim Vars(ColCount)
                MaxVar = 0
                For I = 1 To 1
                    Vars(I).VarNo = Cols(I)
                    If MaxVar < Cols(I) Then MaxVar = Cols(I)
                Next I

                ReDim Record(MaxVar)
                For Row = 1 To P.GroupCount
                    Call StatTransferBridge.FillRecordValues(Row, ColCount, Vars, Record, RecordCount, PanelForm1.Spreadsheet)
                    P.Means(Row) = CDbl(Record(Vars(1).VarNo))
                    ' A blank cell reads as the sentinel and is stored as a mean of 0.
                    If P.Means(Row) = AppGlobals.MinDoubleLimit Then P.Means(Row) = 0
                Next Row
            Else
                P.MeansFromColumns = 0
                ReDim P.Means(P.GroupCount)
                ' Otherwise the means come from the text list in entry 4. Only numeric items up to
                ' GroupCount are stored, so missing or non-numeric items leave a 0.
                Arg = UCase(Trim(CStr(D(4).Values(0))))
                Call TextUtilities.ParseSegments(ItemCount, Arg, Items)
                For I = 1 To ItemCount
                    If I <= P.GroupCount AndAlso IsNumeric(Items(I)) Then
                        Call SpecialFunctions.ToDoubleOrZero(Items(I), P.Means(I), Status)
                    End If
                Next I
                If ItemCount < P.GroupCount Then
                    ReDim Preserve P.Means(P.GroupCount)
                End If
            End If

            P.SolveForText = UCase(Trim(CStr(D(6).Values(0))))
            P.TestText = UCase(Trim(CStr(D(7).Values(0))))
            P.HypothesisText = UCase(Trim(CStr(D(8).Values(0))))
            P.AllocationText = UCase(Trim(CStr(D(9).Values(0))))

            ' When the allocation text matches that resource string, the real allocation text
            ' comes from entry 10 and ratio mode is turned on, which SearchStepSize uses to derive
            ' N2.
            If Trim(P.AllocationText) = StringTable5.GetResourceId(318248) Then
                P.AllocationText = UCase(Trim(CStr(D(10).Values(0))))
                P.RatioMode = 1
            Else
                P.RatioMode = 0
            End If

            P.OutputCount = CInt(D(24).Values(0) + 2)
            P.Setting182 = CInt(Math.Abs(D(182).Values(0)))
            P.Setting183 = CInt(Math.Abs(D(183).Values(0)))
            P.Setting193 = CInt(Math.Abs(D(193).Values(0)))
            P.Setting180 = CInt(Math.Abs(D(180).Values(0)))
            P.Charts(1).PowerDisplay = CInt(Math.Abs(D(26).Values(0)))
            P.Plots(1).ShowPlots = CInt(Math.Abs(D(184).Values(0)))
            P.Plots(1).DecimalPltProbs = CInt(D(21).Values(0))
            P.Setting161 = CInt(SpecialFunctions.ToDoubleSafe(Trim(CStr(D(161).Values(0)))))
            P.Setting176 = CInt(SpecialFunctions.ToDoubleSafe(Trim(CStr(D(176).Values(0)))))
            P.LabelA(2) = StringTable5.GetResourceId(1152234)
            P.LabelB(2) = StringTable5.GetResourceId(267932)
            P.LabelC(2) = StringTable5.GetResourceId(267932)

            ' That resource string in entry 175 selects 5000 simulations; otherwise the absolute
            ' integer value is used.
            If D(175).Values(0) = StringTable5.GetResourceId(983137) Then
                P.Simulations = 5000
            Else
                P.Simulations = Math.Abs(CInt(D(175).Values(0)))
            End If

            ' A zero in entry 28 turns simulation off whatever entry 175 says.
            If Math.Abs(D(28).Values(0)) = 0 Then P.Simulations = 0

            P.Setting162 = CInt(SpecialFunctions.ToDoubleSafe(Trim(CStr(D(162).Values(0)))))
            P.Setting191 = CInt(Val(D(191).Values(0)))
            P.FirstSDText = Trim(CStr(D(164).Values(0)))
            P.LastSDText = Trim(CStr(D(164).Values(0)))
            ' The worksheet covariance choice is stored offset by 2. Mode 2 builds the matrix from
            ' standard deviations and a correlation pattern, and any other mode reads it from
            ' spreadsheet columns.
            P.CovarianceMode = CInt(SpecialFunctions.ToDoubleSafe(D(166).Values(0)) + 2)

            Select Case P.CovarianceMode
                Case 2
                    P.CorrPattern = CInt(D(192).Values(0))
                    ' Pattern 0 makes the correlation exponent below always 1, giving equal
                    ' correlation Rho between every pair of groups. Pattern 1 makes the exponent
                    ' equal the lag, so correlation decays as Rho^|I-K|.
                    Select Case P.CorrPattern
                        Case 0
                            P.Delta = 0.0
                            P.Theta = 1.0
                        Case 1
                            P.Delta = 1.0
                            P.Theta = 1.0
                    End Select
                    P.Rho = SpecialFunctions.ToDoubleSafe(D(172).Values(0))
                    P.RhoText = CStr(D(164).Values(0))
                    ' The lag limit is set so high that the lag branch below applies for any
                    ' realistic group count.
                    P.MaxLag = 100000.0
                    P.RhoBeyondLag = P.Rho
                Case Else
                    P.CovColumns = CStr(D(178).Values(0))
                    ' Column mode needs a column range; without one the panel is shown and loading
                    ' stops with an error.
                    If Len(P.CovColumns) = 0 Then
                        Call StatTransferBridge.ShowPanel(PanelForm1, "")
                        P.ErrorMessage = StringTable5.GetResourceId(1294040)
                        Exit Sub
                    End If
            End Select

            Select Case P.CovarianceMode
                Case 2
                    FirstText = UCase(Trim(P.FirstSDText))
                    LastText = UCase(Trim(P.LastSDText))
                    ReDim P.StdDevs(P.GroupCount)

                    ' SpacingMode is not set by this routine, so its value comes from P as passed
                    ' in.
                    Select Case P.SpacingMode
                        Case 0
                            If IsNumeric(FirstText) Then
                                P.StdDevs(1) = SpecialFunctions.AbsoluteNumericValue(FirstText)
                            Else
                                P.StdDevs(1) = 0
                            End If
                            For I = 2 To P.GroupCount
                                P.StdDevs(I) = P.StdDevs(1)
                            Next I
                        Case 1
                            ' Each numeric entry of the parsed series goes to the next group. Once
                            ' the series runs out, K stays at Count and the last value repeats.
                            Count = TextUtilities.ParseNumericSeries(0, FirstText, MeanList)
                            If Count > 0 Then
                                K = 0
                                For I = 1 To P.GroupCount
                                    If Len(MeanList(Math.Min(I, Count))) > 0 Then
                                        If IsNumeric(MeanList(Math.Min(I, Count))) Then
                                            K = K + 1
                                            If K > Count Then K = Count
                                            P.StdDevs(I) = Math.Abs(MeanList(K))
                                        End If
                                    End If
                                Next I
                            End If
                        Case Else
                            If IsNumeric(FirstText) Then
                                P.StdDevs(1) = SpecialFunctions.AbsoluteNumericValue(FirstText)
                            Else
                                P.StdDevs(1) = 0
                            End If
                            If IsNumeric(LastText) Then
                                P.StdDevs(P.GroupCount) = SpecialFunctions.AbsoluteNumericValue(LastText)
                            Else
                                P.StdDevs(P.GroupCount) = 0
                            End If
                            ' Standard deviations are interpolated linearly between the first and
                            ' last group. With five groups, a first value of 2 and a last value of
                            ' 6: Slope = -4/-4 = 1, Intercept = 1, so groups 2 to 4 get 3, 4 and
                            ' 5. One group leaves Slope at 0.
                            Slope = 1 - P.GroupCount
                            If Slope <> 0 Then
                                Slope = (P.StdDevs(1) - P.StdDevs(P.GroupCount)) / Slope
                            End If
                            Intercept = P.StdDevs(1) - Slope
                            For I = 2 To P.GroupCount - 1
                                P.StdDevs(I) = Math.Abs(Intercept + Slope * I)
                            Next I
                    End Select

                    Size = P.GroupCount - 1
                    If Size < 1 Then Size = 1
                    Df = P.GroupCount - 1.0

                    If Len(P.ErrorMessage) > 0 Then Exit Sub

                    ReDim P.Covariance(P.GroupCount, P.GroupCount)
                    ReDim Work(Size, Size)
                    ' The diagonal holds standard deviations at first, because the off-diagonal
                    ' products below need them unsquared.
                    For I = 1 To P.GroupCount
                        P.Covariance(I, I) = P.StdDevs(I)
                    Next I
                    For I = 1 To P.GroupCount
                        For K = I + 1 To P.GroupCount
                            Dist = Math.Abs(I - K)
                            If Dist < P.MaxLag Then
                                ' Correlation is Rho raised to (1 - Delta*(1 - lag))^Theta. With
                                ' Delta = 1, Theta = 1 and Rho = 0.5, groups two apart get 0.5^2 =
                                ' 0.25.
                                Exponent = Math.Pow(1 - P.Delta * (1 - Dist), P.Theta)
                                Corr = Math.Pow(P.Rho, Exponent)
                            Else
                                Corr = P.RhoBeyondLag
                            End If
                            P.Covariance(I, K) = P.Covariance(I, I) * P.Covariance(K, K) * Corr
                            P.Covariance(K, I) = P.Covariance(I, K)
                        Next K
                    Next I
                    ' Only after every off-diagonal entry is set are the diagonal values squared
                    ' into variances; squaring earlier would change the covariances.
                    For I = 1 To P.GroupCount
                        P.Covariance(I, I) = P.Covariance(I, I) * P.Covariance(I, I)
                    Next I

                Case Else
                    Arg = P.CovColumns
                    ' Column mode reads a square block: row R of the spreadsheet against each
                    ' listed column, with negative diagonal entries made positive.
                    Call CellRangeParser.CollectColumnIndexes(1, Arg, P.CovColCount, P.CovCols, PanelForm1.Spreadsheet)
                    If P.CovColCount > 0 Then
                        ReDim Vars(P.CovColCount)
                        MaxVar = 0
                        For I = 1 To P.CovColCount
                            Vars(I).VarNo = P.CovCols(I)
                            If MaxVar < P.CovCols(I) Then MaxVar = P.CovCols(I)
                        Next I

                        ReDim P.CovInput(P.CovColCount, P.CovColCount)
                        ReDim Record(MaxVar)
                        For Row = 1 To P.CovColCount
                            Call StatTransferBridge.FillRecordValues(Row, P.CovColCount, Vars, Record, RecordCount, PanelForm1.Spreadsheet)
                            For Col2 = 1 To P.CovColCount
                                Call SpecialFunctions.ToDoubleOrZero(Record(Vars(Col2).VarNo), P.CovInput(Row, Col2), Status)
                                If Row = Col2 Then
                                    P.CovInput(Row, Row) = Math.Abs(P.CovInput(Row, Row))
                                End If
                            Next Col2
                        Next Row

                        ReDim P.Covariance(P.GroupCount, P.GroupCount)
                        ReDim P.Times(P.GroupCount)
                        ' The read block is stretched to GroupCount by reusing its last row and
                        ' column for higher indices. Each pair takes the upper-triangle cell, then
                        ' the mirrored cell, then 0 when both are blank.
                        For Row = 1 To P.GroupCount
                            P.Times(Row) = Row - 1
                            If Row > P.CovColCount Then
                                I = P.CovColCount
                            Else
                                I = Row
                            End If
                            For Col2 = Row To P.GroupCount
                                If Col2 > P.CovColCount Then
                                    Col = P.CovColCount
                                Else
                                    Col = Col2
                                End If
                                If P.CovInput(I, Col) <> AppGlobals.MinDoubleLimit Then
                                    P.Covariance(Row, Col2) = P.CovInput(I, Col)
                                    P.Covariance(Col2, Row) = P.CovInput(I, Col)
                                ElseIf P.CovInput(Col, I) <> AppGlobals.MinDoubleLimit Then
                                    P.Covariance(Row, Col2) = P.CovInput(Col, I)
                                    P.Covariance(Col2, Row) = P.CovInput(Col, I)
                                Else
                                    P.Covariance(Row, Col2) = 0
                                    P.Covariance(Col2, Row) = 0
                                End If
                            Next Col2
                        Next Row
                    End If
            End Select

            ' EffectSize becomes the quadratic form m' Inverse m over the group means.
            P.EffectSize = 0
            ReDim Inverse(P.GroupCount, P.GroupCount)
            For I = 1 To P.GroupCount
                For K = 1 To P.GroupCount
                    Inverse(I, K) = P.Covariance(I, K)
                Next K
            Next I

            ' Inverse starts as a copy of the covariance matrix and is handed over for inversion.
            ' A returned Det below AppGlobals.MinValue stops loading with an error before the
            ' effect size is formed.
            Call MatrixOps.GaussJordanInvert(Inverse, P.GroupCount, Det, AppGlobals.MinValue)
            If Det < AppGlobals.MinValue Then
                P.ErrorMessage = StringTable5.GetResourceId(1294190)
                Exit Sub
            End If

            ' For example, two groups with identity covariance and means 1 and 2 give 1 + 4 = 5.
            For I = 1 To P.GroupCount
                For K = 1 To P.GroupCount
                    P.EffectSize = P.EffectSize + P.Means(I) * P.Means(K) * Inverse(I, K)
                Next K
            Next I
        End Sub

    End Module
End Namespace
