Namespace Charting
    ''' <summary>
    ''' The module has no fields of its own, so all state flows between its routines through the
    ''' ByRef structures PASS, PassT and S. That makes the order in which ComputePowerTrials calls
    ''' them significant.
    ''' </summary>
    Friend Module GroupSequentialCalc
        ''' <summary>
        ''' Holds one look's boundary values for plotting. ShowBoundaryPlot and ShowSignificancePlot
        ''' read an array of these indexed by look, from 1 to S.NumLooks. A Y value equal to
        ''' AppGlobals.MinDoubleLimit makes that look's point be skipped.
        ''' </summary>
        <Serializable()> _
        Public Structure GroupSeqBoundaryPlotType
            Dim TwoSidedSigZ As Double 'the Z-value in which the two-sided rejection area is divided on each side
            Dim SigP As Double 'the significant probability (for both one- and two-sided tests)
            Dim OneSidedSigZ As Double 'the Z-value in which to reject for a one-sided-correct test
            Dim OneSidedFutZ As Double 'the Z-value in which to reject for a one sided-wrong test
            ''' <summary>
            ''' Read only by ShowSignificancePlot, which plots it as the second group beside SigP
            ''' when the test is not two-sided (AltHypo not 3) and S.FutFlag is nonzero. A sentinel
            ''' value drops the point for that look.
            ''' </summary>
            Dim OneSidedFutP As Double
        End Structure

        ''' <summary>
        ''' Needs LoadTrialParameters (or the Simple variant) to have run for the same column,
        ''' because it relies on PASS.N1, PASS.N2, PASS.Mean1, PASS.D0 and, when NMaster &gt; 0, on
        ''' the four filled X pools. S.Props(1..NumLooks) must hold the information fractions of the
        ''' looks. Results go to PASS.H at index PassT.TestType, so TestType must lie in
        ''' 0..NumTests-1. When PassT.SolveFor is 10 or 11, the boundaries already in S.Zb and S.Za
        ''' are reused and only crossings are counted.
        ''' </summary>
        Public Sub ComputePowerTrials(ByRef X1Alt() As Double, ByRef X2Alt() As Double, ByRef X1Null() As Double, ByRef X2Null() As Double, ByRef PASS As SimulationMethods.PASSM1SimType, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByRef AlphaDivisor As Double, ByRef Panel As PASS_2010.PanelFrm)
            'Simulates the trials and computes the group sequential boundaries, the power and the alpha of each look.
            Dim N1, N2, NMaster As Integer
            ' Mns receives each look's statistic from ComputeTestStatistic. ZStats is written only
            ' by the Welch case and is not read here.
            Dim Mns, ZStats As Double
            Dim I, J As Integer
            Dim BeyondMaxN As Boolean
            ' Never changes in this routine, so every callee it is passed to takes its
            ' non-ReSearchPower branches, whose direction is set by PassT.AltHypo and, for
            ' two-sided hypotheses, by BeyondMaxN.
            Dim ReSearchPower As Boolean = False
            Dim Mean1Orig As Double
            ' U1Master and U2Master hold the two groups' samples drawn from the null components,
            ' Sim(0) and Sim2(0). Their statistics go to AlphaStats.
            Dim U1Master() As Double
            Dim U2Master() As Double
            ' Zb1 and Zb2 hold the two groups' samples from the alternative components, Sim(1) and
            ' Sim2(1). Their statistics go to PowerStats. These arrays share only a name prefix
            ' with the boundary array S.Zb.
            Dim Zb1() As Double
            Dim Zb2() As Double
            ' Both are indexed (look, trial). Row 0 and column 0 are never written, because looks
            ' and trials both start at 1.
            Dim AlphaStats(,) As Double
            Dim PowerStats(,) As Double
            ' Cleared on every call, so results of earlier test types in the same arrays are
            ' dropped. Only the entry at PassT.TestType is filled below.
            ReDim PASS.H.AlphaTrial(PassT.NumTests - 1)
            ReDim PASS.H.BetaTrial(PassT.NumTests - 1)
            ReDim PASS.H.PowerTrial(PassT.NumTests - 1)
            ' CInt rounds the Double sample sizes to the nearest integer, with halves going to the
            ' even neighbour. LoadTrialParameters has already clamped both to at least 1.
            N1 = CInt(PASS.N1)
            N2 = CInt(PASS.N2)
            ' After LoadTrialParameters, PASS.Mean1 holds MeanA0 - MeanB0, the difference of the
            ' null components' means. It is subtracted from every mean difference, so that for the
            ' mean-based tests the null statistics are centred on the hypothesised difference.
            Mean1Orig = PASS.Mean1
            PassT.Sim(1).NCnt = 0
            NMaster = PassT.Sim(1).NMaster
            ' Columns are sized by PassT.Sim(0).N while the trial loop runs to PassT.Sim(1).N, so
            ' Sim(0).N must be at least Sim(1).N. Entries whose statistic comes back as the
            ' sentinel keep the zero that ReDim gives them.
            ReDim AlphaStats(S.NumLooks, PassT.Sim(0).N)
            ReDim PowerStats(S.NumLooks, PassT.Sim(0).N)
            ReDim S.N1Subs(S.NumLooks)
            ReDim S.N2Subs(S.NumLooks)
            ' Interim look sizes are the total sizes times the information fraction, passed
            ' through SpecialFunctions.RoundUpWithTolerance. For example, N1 = 40 with Props(1) =
            ' 0.25 gives 10 before that call. The last look is then set to N1 and N2 exactly, so
            ' the final analysis always uses the full samples whatever Props(NumLooks) holds.
            For J = 1 To S.NumLooks - 1
                S.N1Subs(J) = SpecialFunctions.RoundUpWithTolerance(N1 * S.Props(J))
                S.N2Subs(J) = SpecialFunctions.RoundUpWithTolerance(N2 * S.Props(J))
            Next J
            S.N1Subs(S.NumLooks) = N1
            S.N2Subs(S.NumLooks) = N2
            ' One pass per simulated trial. Each trial draws both groups once under the null and
            ' once under the alternative, then evaluates every look on prefixes of those draws.
            For I = 1 To PassT.Sim(1).N
                ' Refreshes the status text every 50 trials, showing the trial count, the total
                ' and both sample sizes.
                If I Mod 50 = 0 Then
                    RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135767) & CStr(I) & StringTable5.GetResourceId(147461) & CStr(PassT.Sim(1).N) & StringTable5.GetResourceId(1135790) & CStr(N1) & StringTable5.GetResourceId(78944) & CStr(N2))
                    AppHelpers.ShowErrorInReport()
                End If

                ' With NMaster = 0, each trial draws fresh samples of full size N1 or N2 from the
                ' component distributions. Otherwise it takes N1 or N2 values out of pools of size
                ' NMaster. LoadTrialParameters fills those pools through EstimateMeanByIteration,
                ' using the same NMaster taken from PassT.Sim(1).
                If NMaster = 0 Then
                    Sampler.FillMeanSamples(N1, PassT.Sim(1), Zb1)
                    Sampler.FillMeanSamples(N1, PassT.Sim(0), U1Master)
                    Sampler.FillMeanSamples(N2, PassT.Sim2(1), Zb2)
                    Sampler.FillMeanSamples(N2, PassT.Sim2(0), U2Master)
                Else
                    Sampler.CopyIndexedSample(NMaster, N1, X1Alt, Zb1)
                    Sampler.CopyIndexedSample(NMaster, N1, X1Null, U1Master)
                    Sampler.CopyIndexedSample(NMaster, N2, X2Alt, Zb2)
                    Sampler.CopyIndexedSample(NMaster, N2, X2Null, U2Master)
                End If

                ' Counts completed trials in the alternative component, after it was reset to zero
                ' before the loop.
                PassT.Sim(1).NCnt = PassT.Sim(1).NCnt + 1

                ' Each look uses only the first N1Subs(J) and N2Subs(J) values of the same trial's
                ' samples, so the looks are nested prefixes of one data set. This is what gives
                ' the per-look statistics the correlation of a real sequential trial. The first
                ' pass works on the null samples and fills AlphaStats.
                For J = 1 To S.NumLooks
                    ComputeTestStatistic(PassT.TestType, S.N1Subs(J), S.N2Subs(J), Mean1Orig, U1Master, U2Master, PassT.AltHypo, Mns, ZStats)
                    ' A sentinel statistic (too few values or zero spread) is not stored. The cell
                    ' keeps 0 and is later compared with the boundaries like any other value.
                    If Mns <> AppGlobals.MinDoubleLimit Then
                        AlphaStats(J, I) = Mns
                    End If
                Next J

                ' Same per-look evaluation on the alternative samples, filling PowerStats for the
                ' power and beta counts.
                For J = 1 To S.NumLooks
                    ComputeTestStatistic(PassT.TestType, S.N1Subs(J), S.N2Subs(J), Mean1Orig, Zb1, Zb2, PassT.AltHypo, Mns, ZStats)
                    If Mns <> AppGlobals.MinDoubleLimit Then
                        PowerStats(J, I) = Mns
                    End If
                Next J
            Next I

            ' PASS.D0 is Mean2 - Mean1 as entered in the parameter column. A negative difference
            ' sets BeyondMaxN, which, for hypotheses other than 1 and 2, makes the boundary
            ' routines use the orientation of AltHypo 1 instead of that of AltHypo 2.
            If PASS.D0 < 0 Then
                BeyondMaxN = True
            Else
                BeyondMaxN = False
            End If
            ' SolveFor 10 or 11 recomputes no boundaries and only counts crossings of the S.Zb and
            ' S.Za already in S. With FutFlag 0 only Zb is used: alpha from the null statistics
            ' and power from the alternative ones. Otherwise both boundaries are replayed on both
            ' statistic sets.
            If PassT.SolveFor = 10 Or PassT.SolveFor = 11 Then
                If S.FutFlag = 0 Then
                    ComputeAlphaSpent(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                    ComputePowerIncrements(PowerStats, PassT, S, BeyondMaxN, ReSearchPower)
                Else
                    ComputeBetaSpent(PowerStats, PassT, S, BeyondMaxN, ReSearchPower)
                    ComputeOneMinusAlphaSpent(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                End If
            Else
                ' All other cases first fill the alpha increments S.Alphab, either from a spending
                ' function (SimpleOrCustom 0) or from custom per-look fractions, and only then
                ' derive boundaries from them.
                If S.FutFlag = 0 Then
                    If S.SimpleOrCustom = 0 Then
                        ComputeAlphaSpending(PASS.Alpha, AlphaDivisor, S)
                    Else
                        ComputeAlphaPercents(PASS.Alpha, AlphaDivisor, S)
                    End If
                    ' Order matters here. ComputeFutilityBoundaries writes S.Zb from the null
                    ' statistics, and both counting calls that follow read S.Zb, so reversing them
                    ' would count against stale or empty boundaries.
                    ComputeFutilityBoundaries(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                    ComputeAlphaSpent(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                    ComputePowerIncrements(PowerStats, PassT, S, BeyondMaxN, ReSearchPower)
                Else
                    If S.SimpleOrCustom = 0 Then
                        ComputeAlphaSpending(PASS.Alpha, AlphaDivisor, S)
                    Else
                        ComputeAlphaPercents(PASS.Alpha, AlphaDivisor, S)
                    End If
                    ' With TypeOfFutBoundary 0, Zb is fixed from the null statistics alone and Za
                    ' is then searched on the alternative statistics with Zb held fixed. Otherwise
                    ' both are searched together, so each Zb also accounts for null trials already
                    ' stopped by Za. In both cases the beta and one-minus-alpha counts must come
                    ' after the search has settled S.Zb and S.Za.
                    Select Case S.TypeOfFutBoundary
                        Case 0
                            ComputeFutilityBoundaries(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                            SearchEfficacyBoundaries(PowerStats, PassT, S, Panel, BeyondMaxN, ReSearchPower)
                            ComputeBetaSpent(PowerStats, PassT, S, BeyondMaxN, ReSearchPower)
                            ComputeOneMinusAlphaSpent(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                        Case Else
                            SearchCombinedBoundaries(AlphaStats, PowerStats, PassT, S, Panel, BeyondMaxN, ReSearchPower)
                            ComputeBetaSpent(PowerStats, PassT, S, BeyondMaxN, ReSearchPower)
                            ComputeOneMinusAlphaSpent(AlphaStats, PassT, S, BeyondMaxN, ReSearchPower)
                    End Select
                End If
            End If

            ' Takes the cumulative power at the last look that has a value. Scanning backwards
            ' matters because later looks can be sentinel, for example after a search ended early
            ' and blanked them.
            For J = S.NumLooks To 1 Step -1
                If S.PowerCum(J) <> AppGlobals.MinDoubleLimit Then
                    PASS.H.PowerTrial(PassT.TestType) = S.PowerCum(J)
                    Exit For
                End If
            Next
            ' Beta is the complement of the power found. It stays sentinel only when the power
            ' itself is sentinel.
            If PASS.H.PowerTrial(PassT.TestType) = AppGlobals.MinDoubleLimit Then
                PASS.H.BetaTrial(PassT.TestType) = AppGlobals.MinDoubleLimit
            Else
                PASS.H.BetaTrial(PassT.TestType) = 1.0# - PASS.H.PowerTrial(PassT.TestType)
            End If
            ' The overall alpha is likewise the cumulative alpha spent at the last look that has a
            ' value. If every look is sentinel, AlphaTrial keeps the zero from ReDim.
            For J = S.NumLooks To 1 Step -1
                If S.AlphaSpentCum(J) <> AppGlobals.MinDoubleLimit Then
                    PASS.H.AlphaTrial(PassT.TestType) = S.AlphaSpentCum(J)
                    Exit For
                End If
            Next

        End Sub

        ''' <summary>
        ''' Loads design column Col of Parms into PASS and the four sampling components, and must
        ''' run before ComputePowerTrials for that column. Rows used: 1 and 2 are the means, 4
        ''' alpha, 5 beta, 6 N1, and 9 either N2 or an N2/N1 ratio. Rows 3, 7 and 8 feed parameter
        ''' slots 3, 4 and 5. NCnt1 and NCnt2 are reset to zero.
        ''' </summary>
        Public Sub LoadTrialParameters(ByRef X1Alt() As Double, ByRef X2Alt() As Double, ByRef X1Null() As Double, ByRef X2Null() As Double, ByRef NCnt1 As Integer, ByRef NCnt2 As Integer, ByRef Col As Integer, ByRef PASS As SimulationMethods.PASSM1SimType, ByRef Parms(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef Panel As PASS_2010.PanelFrm)
            Dim NMaster As Integer
            NCnt1 = 0
            NCnt2 = 0
            PASS.Mean1 = Parms(1, Col)
            PASS.Mean2 = Parms(2, Col)
            ' Taken from the entered means before Mean1 and Mean2 are overwritten with component
            ' means further down, so D0 keeps the user's sign for BeyondMaxN.
            PASS.D0 = PASS.Mean2 - PASS.Mean1
            PASS.Alpha = Parms(4, Col)
            PASS.Beta = Parms(5, Col)
            PASS.N1 = Parms(6, Col)
            ' Sample sizes below 1 are raised to 1, so later divisions by N1 and the look-size
            ' products never see zero.
            If PASS.N1 < 1 Then
                PASS.N1 = 1
            End If
            ' With UseR = 0, row 9 is N2 itself, truncated toward zero by Fix. Otherwise row 9 is
            ' a ratio to N1.
            If PassT.UseR = 0 Then
                PASS.N2 = Fix(Parms(9, Col))
            Else
                ' Negating, flooring with Int and taking the absolute value rounds N1 times the
                ' ratio up. For example, N1 = 10 and ratio 1.25 give -12.5, Int gives -13, and N2
                ' = 13.
                PASS.N2 = Math.Abs(Int(-PASS.N1 * Parms(9, Col)))
            End If
            If PASS.N2 < 1 Then
                PASS.N2 = 1
            End If
            ' PASS.X is sized from the alternative component's parameter count. A slot is filled
            ' only when at least one of the four components flags it in P, and unflagged slots
            ' stay 0. Slots 4 and 5 come from rows 7 and 8, so row numbers and slot numbers differ
            ' past slot 3.
            ReDim PASS.X(PassT.Sim(1).P.LenParms)
            If (PassT.Sim(0).P.P(1) Or PassT.Sim(1).P.P(1) Or PassT.Sim2(0).P.P(1) Or PassT.Sim2(1).P.P(1)) <> 0 Then
                PASS.X(1) = Parms(1, Col)
            End If
            If (PassT.Sim(0).P.P(2) Or PassT.Sim(1).P.P(2) Or PassT.Sim2(0).P.P(2) Or PassT.Sim2(1).P.P(2)) <> 0 Then
                PASS.X(2) = Parms(2, Col)
            End If
            If (PassT.Sim(0).P.P(3) Or PassT.Sim(1).P.P(3) Or PassT.Sim2(0).P.P(3) Or PassT.Sim2(1).P.P(3)) <> 0 Then
                PASS.X(3) = Parms(3, Col)
            End If
            If (PassT.Sim(0).P.P(4) Or PassT.Sim(1).P.P(4) Or PassT.Sim2(0).P.P(4) Or PassT.Sim2(1).P.P(4)) <> 0 Then
                PASS.X(4) = Parms(7, Col)
            End If
            If (PassT.Sim(0).P.P(5) Or PassT.Sim(1).P.P(5) Or PassT.Sim2(0).P.P(5) Or PassT.Sim2(1).P.P(5)) <> 0 Then
                PASS.X(5) = Parms(8, Col)
            End If
            ' Power is the complement of the beta read from row 5.
            PASS.Power = 1.0# - PASS.Beta
            ' Must follow the sample-size clamps above, because the critical value's degrees of
            ' freedom come from N1 + N2.
            ComputeAlphaBoundary(PASS, PassT)
            ' Both are reset to the sentinel for every column loaded.
            PASS.Old1 = AppGlobals.MinDoubleLimit
            PASS.Old2 = AppGlobals.MinDoubleLimit
            ' The design is copied to all four components while PASS.Mean1 and PASS.Mean2 still
            ' hold the column's entered means. The lines after this replace those means.
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim2(0))
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim2(1))
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim(0))
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim(1))
            ' Each component's mixture mean is estimated, then Mean2 becomes the alternative
            ' difference and Mean1 the null difference. For example, MeanA0 = MeanB0 = 10 and
            ' MeanA1 = 12 give Mean1 = 0 and Mean2 = 2. ComputePowerTrials subtracts this Mean1
            ' from every statistic.
            PASS.MeanA0 = Sampler.EstimateMixtureMean(PassT.Sim(0))
            PASS.MeanB0 = Sampler.EstimateMixtureMean(PassT.Sim2(0))
            PASS.MeanA1 = Sampler.EstimateMixtureMean(PassT.Sim(1))
            PASS.MeanB1 = Sampler.EstimateMixtureMean(PassT.Sim2(1))
            PASS.Mean2 = PASS.MeanA1 - PASS.MeanB1
            PASS.Mean1 = PASS.MeanA0 - PASS.MeanB0
            NMaster = PassT.Sim(1).NMaster
            ' Only when pooled sampling is on. Each pool is filled from its own component with a
            ' status message first. X1Null comes from Sim(0), X1Alt from Sim(1), X2Null from
            ' Sim2(0) and X2Alt from Sim2(1), the same pairing that ComputePowerTrials uses when
            ' copying samples out.
            If NMaster > 0 Then
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135813))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim(0), X1Null)
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135842))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim(1), X1Alt)
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135871))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim2(0), X2Null)
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135900))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim2(1), X2Alt)
            End If
        End Sub

        ''' <summary>
        ''' Does the same work as LoadTrialParameters, except that only parameter slots 1 to 3 are
        ''' loaded. Rows 7 and 8 of the column are ignored, and slots 4 and 5 keep the zero from
        ''' ReDim.
        ''' </summary>
        Public Sub LoadTrialParametersSimple(ByRef X1Alt() As Double, ByRef X2Alt() As Double, ByRef X1Null() As Double, ByRef X2Null() As Double, ByRef NCnt1 As Integer, ByRef NCnt2 As Integer, ByRef Col As Integer, ByRef PASS As SimulationMethods.PASSM1SimType, ByRef Parms(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef Panel As PASS_2010.PanelFrm)
            Dim NMaster As Integer
            NCnt1 = 0
            NCnt2 = 0
            PASS.Mean1 = Parms(1, Col)
            PASS.Mean2 = Parms(2, Col)
            PASS.D0 = PASS.Mean2 - PASS.Mean1
            PASS.Alpha = Parms(4, Col)
            PASS.Beta = Parms(5, Col)
            PASS.N1 = Parms(6, Col)
            If PASS.N1 < 1 Then
                PASS.N1 = 1
            End If
            ' N2 is either taken directly, truncated, or computed as N1 times the row 9 ratio
            ' rounded up, exactly as in LoadTrialParameters.
            If PassT.UseR = 0 Then
                PASS.N2 = Fix(Parms(9, Col))
            Else
                PASS.N2 = Math.Abs(Int(-PASS.N1 * Parms(9, Col)))
            End If
            If PASS.N2 < 1 Then
                PASS.N2 = 1
            End If
            ' Only slots 1 to 3 are checked here, each filled from the same-numbered row when any
            ' component flags it.
            ReDim PASS.X(PassT.Sim(1).P.LenParms)
            If (PassT.Sim(0).P.P(1) Or PassT.Sim(1).P.P(1) Or PassT.Sim2(0).P.P(1) Or PassT.Sim2(1).P.P(1)) <> 0 Then
                PASS.X(1) = Parms(1, Col)
            End If
            If (PassT.Sim(0).P.P(2) Or PassT.Sim(1).P.P(2) Or PassT.Sim2(0).P.P(2) Or PassT.Sim2(1).P.P(2)) <> 0 Then
                PASS.X(2) = Parms(2, Col)
            End If
            If (PassT.Sim(0).P.P(3) Or PassT.Sim(1).P.P(3) Or PassT.Sim2(0).P.P(3) Or PassT.Sim2(1).P.P(3)) <> 0 Then
                PASS.X(3) = Parms(3, Col)
            End If
            PASS.Power = 1.0# - PASS.Beta
            ' Runs after the sample sizes are final, for the same reason as in
            ' LoadTrialParameters: the degrees of freedom depend on them.
            ComputeAlphaBoundary(PASS, PassT)
            PASS.Old1 = AppGlobals.MinDoubleLimit
            PASS.Old2 = AppGlobals.MinDoubleLimit
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim2(0))
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim2(1))
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim(0))
            PowerSimulator.CopyDesignToComponents(PASS, PassT.Sim(1))
            PASS.MeanA0 = Sampler.EstimateMixtureMean(PassT.Sim(0))
            PASS.MeanB0 = Sampler.EstimateMixtureMean(PassT.Sim2(0))
            PASS.MeanA1 = Sampler.EstimateMixtureMean(PassT.Sim(1))
            PASS.MeanB1 = Sampler.EstimateMixtureMean(PassT.Sim2(1))
            PASS.Mean2 = PASS.MeanA1 - PASS.MeanB1
            PASS.Mean1 = PASS.MeanA0 - PASS.MeanB0
            NMaster = PassT.Sim(1).NMaster
            If NMaster > 0 Then
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135813))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim(0), X1Null)
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135842))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim(1), X1Alt)
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135871))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim2(0), X2Null)
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135900))
                AppHelpers.ShowErrorInReport()
                Sampler.EstimateMeanByIteration(NMaster, PassT.Sim2(1), X2Alt)
            End If
        End Sub

#Region "Power Routines"

        ''' <summary>
        ''' Sets PASS.Alpha1 and the Student t critical value PASS.Xa on N1 + N2 - 2 degrees of
        ''' freedom. For example, Alpha = 0.05 two-sided with N1 = N2 = 20 gives Alpha1 = 0.025, df
        ''' = 38, and Xa close to 2.024.
        ''' </summary>
        Public Sub ComputeAlphaBoundary(ByRef PASS As SimulationMethods.PASSM1SimType, ByRef PassT As SampleSizeTypes.PassTSimSeqType)
            Dim Df As Double
            Dim CLLo As Double

            Df = PASS.N1 + PASS.N2 - 2.0#

            ' AltHypo 2 takes the quantile at 1 - Alpha, AltHypo 1 at Alpha, and any other value
            ' splits Alpha between two tails.
            Select Case PassT.AltHypo
                Case 2
                    PASS.Alpha1 = 1.0# - PASS.Alpha
                Case 1
                    PASS.Alpha1 = PASS.Alpha
                Case Else 'Account for two-tailed test
                    PASS.Alpha1 = PASS.Alpha / 2.0#
            End Select

            ' For one-sided hypotheses the signed quantile is kept. For the two-sided case its
            ' absolute value is used, so Xa is the positive critical value.
            CLLo = SpecialFunctions2.StudentTQuantile(PASS.Alpha1, Df)
            Select Case PassT.AltHypo
                Case 1, 2
                    PASS.Xa = CLLo
                Case Else
                    PASS.Xa = Math.Abs(CLLo)
            End Select

        End Sub

        ''' <summary>
        ''' Computes one look's statistic from X1(1..N1) and X2(1..N2), arrays read from index 1,
        ''' into Mns. TestType 0 is the pooled-variance t, 1 the separate-variance (Welch) t, 2 is
        ''' delegated to a Mann-Whitney routine, and 3 scales the mean difference as if the variance
        ''' were one. Mean1 is the hypothesised difference subtracted from Mn1 - Mn2. Too few values
        ''' or zero spread gives the sentinel, and only TestType 1 writes ZStats.
        ''' </summary>
        Public Sub ComputeTestStatistic(ByRef TestType As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef Mean1 As Double, ByRef X1() As Double, ByRef X2() As Double, ByRef AltHypo As Integer, ByRef Mns As Double, ByRef ZStats As Double)
            Dim Dev As Double
            Dim J As Integer
            Dim Size1 As Double = N1
            Dim Size2 As Double = N2
            Dim Mn1, Mn2, SP, S1, S2, SS1, SS2 As Double
            Select Case TestType
                Case 0
                    ' At least three values in total and at least one per group are needed;
                    ' otherwise the statistic is the sentinel and nothing else is computed.
                    If N1 + N2 < 3 Or N1 < 1 Or N2 < 1 Then
                        Mns = AppGlobals.MinDoubleLimit
                        Exit Sub
                    End If
                    ' Two passes per group: the first for the sum and mean, the second for the sum
                    ' of squared deviations about that mean.
                    S1 = 0.0#
                    SS1 = 0.0#
                    For J = 1 To N1
                        S1 = S1 + X1(J)
                    Next J
                    Mn1 = S1 / Size1
                    For J = 1 To N1
                        Dev = X1(J) - Mn1
                        SS1 = SS1 + Dev * Dev
                    Next J
                    S2 = 0.0#
                    SS2 = 0.0#
                    For J = 1 To N2
                        S2 = S2 + X2(J)
                    Next J
                    Mn2 = S2 / Size2
                    For J = 1 To N2
                        Dev = X2(J) - Mn2
                        SS2 = SS2 + Dev * Dev
                    Next J
                    ' Pooled variance times (1/N1 + 1/N2), then the square root. For example, X1 =
                    ' {1, 3} and X2 = {0, 0}: SS1 = 2 and SS2 = 0, so the pooled variance is 2/2 =
                    ' 1, times 1/2 + 1/2 gives SP = 1, and with Mean1 = 0 the statistic is 2.
                    SP = (SS1 + SS2) / (Size1 + Size2 - 2.0#)
                    SP = SP * (1.0# / Size1 + 1.0# / Size2)
                    SP = Math.Sqrt(Math.Abs(SP))
                    ' Zero spread in both groups leaves SP = 0, and a sentinel is returned instead
                    ' of dividing by zero.
                    If SP > 0.0# Then
                        Mns = Mn1 - Mn2 - Mean1
                        Mns = Mns / SP
                    Else
                        Mns = AppGlobals.MinDoubleLimit
                    End If

                Case 1
                    If N1 + N2 < 3 Or N1 < 1 Or N2 < 1 Then
                        Mns = AppGlobals.MinDoubleLimit
                        Exit Sub
                    End If
                    S1 = 0.0#
                    SS1 = 0.0#
                    For J = 1 To N1
                        S1 = S1 + X1(J)
                    Next J
                    Mn1 = S1 / Size1
                    For J = 1 To N1
                        Dev = X1(J) - Mn1
                        SS1 = SS1 + Dev * Dev
                    Next J
                    S2 = 0.0#
                    SS2 = 0.0#
                    For J = 1 To N2
                        S2 = S2 + X2(J)
                    Next J
                    Mn2 = S2 / Size2
                    For J = 1 To N2
                        Dev = X2(J) - Mn2
                        SS2 = SS2 + Dev * Dev
                    Next J
                    ' S1 and S2 are reused for each group's sample variance, and SS1 and SS2 then
                    ' for variance divided by group size. The standard error is the square root of
                    ' their sum.
                    S1 = SS1 / (Size1 - 1.0#)
                    S2 = SS2 / (Size2 - 1.0#)
                    SS1 = S1 / Size1
                    SS2 = S2 / Size2
                    SP = Math.Sqrt(SS1 + SS2)
                    ' ZStats receives the Welch-Satterthwaite degrees of freedom. For example,
                    ' variances 4 and 9 with N1 = N2 = 10 give 0.4 and 0.9; 1.3 squared is 1.69,
                    ' divided by (0.16 + 0.81)/9, which is about 15.7.
                    ZStats = (SS1 + SS2) ^ 2.0#
                    ZStats = ZStats / (SS1 * SS1 / (Size1 - 1.0#) + SS2 * SS2 / (Size2 - 1.0#))
                    If SP > 0.0# Then
                        Mns = Mn1 - Mn2 - Mean1
                        Mns = Mns / SP
                    Else
                        Mns = AppGlobals.MinDoubleLimit
                    End If

                Case 2
                    ' No size guard here: N1, N2, Mean1 and AltHypo go straight to
                    ' PowerCalculator.MannWhitneyTestAlt, which alone sets Mns.
                    PowerCalculator.MannWhitneyTestAlt(N1, N2, Mean1, X1, X2, AltHypo, Mns)

                Case 3
                    If N1 + N2 < 3 Or N1 < 1 Or N2 < 1 Then
                        Mns = AppGlobals.MinDoubleLimit
                        Exit Sub
                    End If
                    S1 = 0.0#
                    SS1 = 0.0#
                    For J = 1 To N1
                        S1 = S1 + X1(J)
                    Next J
                    Mn1 = S1 / Size1
                    For J = 1 To N1
                        Dev = X1(J) - Mn1
                        SS1 = SS1 + Dev * Dev
                    Next J
                    S2 = 0.0#
                    SS2 = 0.0#
                    For J = 1 To N2
                        S2 = S2 + X2(J)
                    Next J
                    Mn2 = S2 / Size2
                    For J = 1 To N2
                        Dev = X2(J) - Mn2
                        SS2 = SS2 + Dev * Dev
                    Next J
                    SP = (SS1 + SS2) / (Size1 + Size2 - 2.0#)
                    ' The standard error here is sqrt(1/N1 + 1/N2) alone, so the statistic is the
                    ' mean difference scaled as for observations of unit variance. For example, N1
                    ' = N2 = 8 gives SP = 0.5, and a difference of 1 becomes 2.
                    SP = 1.0# * (1.0# / Size1 + 1.0# / Size2)
                    SP = Math.Sqrt(Math.Abs(SP))
                    If SP > 0.0# Then
                        Mns = Mn1 - Mn2 - Mean1
                        Mns = Mns / SP
                    Else
                        Mns = AppGlobals.MinDoubleLimit
                    End If
            End Select

        End Sub

#End Region

#Region "GroupSeq Routines"

        ''' <summary>
        ''' Fills S.AlphabCum(K) from the chosen spending function at information fraction Props(K),
        ''' and S.Alphab(K) as the increment over the previous look. AlphaUsed is Alpha divided by
        ''' AlphaDivisor. When Props(NumLooks) is 1, every function reaches AlphaUsed at the last
        ''' look.
        ''' </summary>
        Public Sub ComputeAlphaSpending(ByRef Alpha As Double, ByRef AlphaDivisor As Double, ByRef S As SampleSizeTypes.SequentialParmsType)
            Dim AlphaUsed As Double = Alpha / AlphaDivisor
            Dim ExpOne As Double = Math.Exp(1.0#)
            Dim K As Integer
            ReDim S.AlphabCum(S.NumLooks)
            ReDim S.Alphab(S.NumLooks)
            For K = 1 To S.NumLooks
                ' Choices: 0 is the exponential family with parameter AlphaC, which falls back to
                ' linear when AlphaC = 0; 1 is 2(1 - Phi(z/sqrt(t))); 2 is AlphaUsed times ln(1 +
                ' (e - 1)t); 3, 4 and 5 are t to the power 1, 1.5 and 2; and 6 is t to the power
                ' AlphaC. For example, AlphaUsed = 0.05 at t = 0.5 gives 0.025 under choice 3 and
                ' 0.0125 under choice 5.
                Select Case S.AlphaSpendingFunc
                    Case 0
                        If S.AlphaC = 0.0# Then
                            S.AlphabCum(K) = AlphaUsed * S.Props(K)
                        Else
                            S.AlphabCum(K) = AlphaUsed * (1.0# - ExpOne ^ (-S.AlphaC * S.Props(K))) / (1.0# - ExpOne ^ (-S.AlphaC))
                        End If
                    Case 1
                        ' z is the normal quantile at 1 - AlphaUsed/2, so at t = 1 this returns
                        ' AlphaUsed exactly. Early looks spend very little: AlphaUsed = 0.05 at t
                        ' = 0.5 gives z/sqrt(t) of about 2.77 and a cumulative value near 0.0056.
                        S.AlphabCum(K) = 2.0# * (1.0# - SpecialFunctions2.NormalCdf(SpecialFunctions2.NormalQuantileIterative(1.0# - AlphaUsed / 2.0#) / Math.Sqrt(S.Props(K))))
                    Case 2
                        ' Spends more evenly early on: AlphaUsed = 0.05 at t = 0.5 gives 0.05
                        ' times ln(1.859), about 0.031.
                        S.AlphabCum(K) = AlphaUsed * Math.Log(1.0# + (ExpOne - 1.0#) * S.Props(K))
                    Case 3
                        S.AlphabCum(K) = AlphaUsed * S.Props(K)
                    Case 4
                        S.AlphabCum(K) = AlphaUsed * S.Props(K) ^ 1.5
                    Case 5
                        S.AlphabCum(K) = AlphaUsed * S.Props(K) ^ 2.0#
                    Case 6
                        S.AlphabCum(K) = AlphaUsed * S.Props(K) ^ S.AlphaC
                End Select
                ' The first look's increment is its cumulative value, and later ones are
                ' differences. An increment outside [0, 1], for example a negative one when Props
                ' does not increase, is clamped into that range.
                If K = 1 Then
                    S.Alphab(K) = S.AlphabCum(1)
                Else
                    S.Alphab(K) = S.AlphabCum(K) - S.AlphabCum(K - 1)
                End If
                If S.Alphab(K) < 0.0# Or S.Alphab(K) > 1.0# Then
                    S.Alphab(K) = SpecialFunctions.Minimum(1.0#, S.Alphab(K))
                    S.Alphab(K) = SpecialFunctions.Maximum(0.0#, S.Alphab(K))
                End If
            Next K
        End Sub

        ''' <summary>
        ''' Beta counterpart of ComputeAlphaSpending, using Beta, BetaSpendingFunc and BetaC with
        ''' the same seven formulas. The first S.NumFutSkipped looks get no beta boundary.
        ''' </summary>
        Public Sub ComputeBetaSpending(ByRef Beta As Double, ByRef S As SampleSizeTypes.SequentialParmsType)
            Dim ExpOne As Double
            Dim K As Integer
            Dim NumSkipped As Integer = S.NumFutSkipped
            ExpOne = Math.Exp(1.0#)
            ReDim S.BetaaCum(S.NumLooks)
            ReDim S.Betaa(S.NumLooks)
            ' Skipped looks are marked with the sentinel in both arrays, so the boundary searches
            ' leave Za blank there and the cumulative sums skip them.
            For K = 1 To NumSkipped
                S.Betaa(K) = AppGlobals.MinDoubleLimit
                S.BetaaCum(K) = AppGlobals.MinDoubleLimit
            Next K
            For K = NumSkipped + 1 To S.NumLooks
                Select Case S.BetaSpendingFunc
                    Case 0
                        If S.BetaC = 0.0# Then
                            S.BetaaCum(K) = Beta * S.Props(K)
                        Else
                            S.BetaaCum(K) = Beta * (1.0# - ExpOne ^ (-S.BetaC * S.Props(K))) / (1.0# - ExpOne ^ (-S.BetaC))
                        End If
                    Case 1
                        S.BetaaCum(K) = 2.0# * (1.0# - SpecialFunctions2.NormalCdf(SpecialFunctions2.NormalQuantileIterative(1.0# - Beta / 2.0#) / Math.Sqrt(S.Props(K))))
                    Case 2
                        S.BetaaCum(K) = Beta * Math.Log(1.0# + (ExpOne - 1.0#) * S.Props(K))
                    Case 3
                        S.BetaaCum(K) = Beta * S.Props(K)
                    Case 4
                        S.BetaaCum(K) = Beta * S.Props(K) ^ 1.5
                    Case 5
                        S.BetaaCum(K) = Beta * S.Props(K) ^ 2.0#
                    Case 6
                        S.BetaaCum(K) = Beta * S.Props(K) ^ S.BetaC
                End Select
                ' The first unskipped look takes its whole cumulative value as its increment, so
                ' spending that would have fallen in the skipped looks is folded into it. For
                ' example, with one skipped look, linear spending, Beta = 0.2 and Props of 1/3,
                ' 2/3 and 1, the increments are sentinel, about 0.133 and about 0.067.
                If K = NumSkipped + 1 Then
                    S.Betaa(K) = S.BetaaCum(NumSkipped + 1)
                Else
                    S.Betaa(K) = S.BetaaCum(K) - S.BetaaCum(K - 1)
                End If
                ' Increments outside [0, 1] are clamped into that range, as for alpha.
                If S.Betaa(K) < 0.0# Or S.Betaa(K) > 1.0# Then
                    S.Betaa(K) = SpecialFunctions.Minimum(1.0#, S.Betaa(K))
                    S.Betaa(K) = SpecialFunctions.Maximum(0.0#, S.Betaa(K))
                End If
            Next K
        End Sub

        ''' <summary>
        ''' Custom alpha allocation: AlphaPercents(K) is a fraction of AlphaUsed (0.2 means one
        ''' fifth), and a sentinel percent leaves that look without an alpha boundary. For example,
        ''' 0.2, 0.3 and 0.5 with AlphaUsed = 0.05 give increments 0.01, 0.015 and 0.025.
        ''' </summary>
        Public Sub ComputeAlphaPercents(ByRef Alpha As Double, ByRef AlphaDivisor As Double, ByRef S As SampleSizeTypes.SequentialParmsType)
            Dim AlphaUsed As Double = Alpha / AlphaDivisor
            Dim K, M As Integer
            ReDim S.AlphabCum(S.NumLooks)
            ReDim S.Alphab(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.AlphaPercents(K) <> AppGlobals.MinDoubleLimit Then
                    S.Alphab(K) = S.AlphaPercents(K) * AlphaUsed
                Else
                    S.Alphab(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ' Interim cumulative values sum all non-sentinel increments up to and including K. A
            ' look with a sentinel increment gets a sentinel cumulative instead of a running
            ' total.
            For K = 1 To S.NumLooks - 1
                If S.Alphab(K) <> AppGlobals.MinDoubleLimit Then
                    S.AlphabCum(K) = 0.0#
                    For M = 1 To K
                        If S.Alphab(M) <> AppGlobals.MinDoubleLimit Then
                            S.AlphabCum(K) = S.AlphabCum(K) + S.Alphab(M)
                        End If
                    Next M
                Else
                    S.AlphabCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ' The last look's cumulative value is always set to AlphaUsed, whatever the percents
            ' add up to. The last increment is left as computed.
            S.AlphabCum(S.NumLooks) = AlphaUsed
        End Sub

        ''' <summary>
        ''' Same scheme for beta: BetaPercents(K) are fractions of Beta, a sentinel marks a look
        ''' without a beta boundary, interim cumulative values skip sentinels, and the last
        ''' cumulative value is forced to Beta.
        ''' </summary>
        Public Sub ComputeBetaPercents(ByRef Beta As Double, ByRef S As SampleSizeTypes.SequentialParmsType)
            Dim K, M As Integer
            ReDim S.BetaaCum(S.NumLooks)
            ReDim S.Betaa(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.BetaPercents(K) <> AppGlobals.MinDoubleLimit Then
                    S.Betaa(K) = S.BetaPercents(K) * Beta
                Else
                    S.Betaa(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            For K = 1 To S.NumLooks - 1
                If S.Betaa(K) <> AppGlobals.MinDoubleLimit Then
                    S.BetaaCum(K) = 0.0#
                    For M = 1 To K
                        If S.Betaa(M) <> AppGlobals.MinDoubleLimit Then
                            S.BetaaCum(K) = S.BetaaCum(K) + S.Betaa(M)
                        End If
                    Next M
                Else
                    S.BetaaCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            S.BetaaCum(S.NumLooks) = Beta
        End Sub

        ''' <summary>
        ''' Despite its name, this sets the alpha boundary S.Zb(K) at each look from the null
        ''' statistics in Stats, together with its interval ZbL and ZbU and S.ZbActualCL. Za, Betaa
        ''' and BetaaCum are left as sentinels, and AlphabCum is rebuilt from Alphab. S.Alphab must
        ''' already be filled, and the boundaries are computed from look 1 upward because each
        ''' look's trials depend on the previous boundary.
        ''' </summary>
        Public Sub ComputeFutilityBoundaries(ByRef Stats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim K As Integer
            Dim Active() As Boolean
            Dim T, Count, NTrials As Integer
            Dim Prob As Double
            Dim Lo As Double = 0.0#
            Dim Hi As Double = 0.0#
            ' Sorted is zero-based while trials are numbered from 1, hence the T - 1 offsets.
            ' Active(0) is never used.
            NTrials = PassT.Sim(1).N
            Dim Sorted(NTrials - 1) As Double
            ReDim Active(NTrials)
            For K = 1 To NTrials
                Active(K) = True
            Next K
            ' All boundary arrays and PowerInc are re-dimensioned, clearing values from any
            ' earlier column.
            ReDim S.Zb(S.NumLooks)
            ReDim S.ZbL(S.NumLooks)
            ReDim S.ZbU(S.NumLooks)
            ReDim S.ZbActualCL(S.NumLooks)
            ReDim S.PowerInc(S.NumLooks)
            ' At the first look every trial takes part, and Zb(1) is the order statistic that
            ' leaves CInt(Alphab(1) * NTrials) entries on the chosen side of it.
            If S.Alphab(1) <> AppGlobals.MinDoubleLimit Then
                For T = 1 To NTrials
                    Sorted(T - 1) = Stats(1, T)
                Next T
                SortRoutines.SortLateBoundArray(NTrials - 1, Sorted)
                If ReSearchPower Then
                    ' The ReSearchPower branch always counts from the start of Sorted, like
                    ' AltHypo 2.
                    S.Zb(1) = Sorted(CInt(S.Alphab(1) * NTrials))
                    Prob = CInt(S.Alphab(1) * NTrials) / NTrials
                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                Else
                    ' AltHypo 1, and two-sided with BeyondMaxN, count from the end of Sorted;
                    ' AltHypo 2 and the remaining two-sided case count from the start. For
                    ' example, NTrials = 2000 and Alphab(1) = 0.0125 give m = 25: Sorted(25) with
                    ' Prob 0.0125, or Sorted(1974) with Prob 0.9875. CInt rounds halves to even,
                    ' so 12.5 becomes 12.
                    Select Case PassT.AltHypo
                        Case 1
                            S.Zb(1) = Sorted(NTrials - CInt(S.Alphab(1) * NTrials) - 1)
                            Prob = (NTrials - CInt(S.Alphab(1) * NTrials)) / NTrials
                            SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                        Case 2
                            S.Zb(1) = Sorted(CInt(S.Alphab(1) * NTrials))
                            Prob = CInt(S.Alphab(1) * NTrials) / NTrials
                            SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                        Case Else
                            If BeyondMaxN Then
                                S.Zb(1) = Sorted(NTrials - CInt(S.Alphab(1) * NTrials) - 1)
                                Prob = (NTrials - CInt(S.Alphab(1) * NTrials)) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                            Else
                                S.Zb(1) = Sorted(CInt(S.Alphab(1) * NTrials))
                                Prob = CInt(S.Alphab(1) * NTrials) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                            End If
                    End Select
                End If
                ' Lo and Hi come back as positions in Sorted for the boundary's interval. When
                ' both are zero or less, the interval and its level are marked sentinel instead.
                If Lo + Hi > 0.0# Then
                    S.ZbL(1) = Sorted(CInt(Lo))
                    S.ZbU(1) = Sorted(CInt(Hi))
                Else
                    S.ZbL(1) = AppGlobals.MinDoubleLimit
                    S.ZbU(1) = AppGlobals.MinDoubleLimit
                    S.ZbActualCL(1) = AppGlobals.MinDoubleLimit
                End If
            Else
                S.Zb(1) = AppGlobals.MinDoubleLimit
                S.ZbL(1) = AppGlobals.MinDoubleLimit
                S.ZbU(1) = AppGlobals.MinDoubleLimit
                S.ZbActualCL(1) = AppGlobals.MinDoubleLimit
            End If
            ' Later looks use only trials that have not yet crossed a boundary, so each Zb(K) is
            ' taken from the conditional distribution of the statistic given survival, as in a
            ' real sequential trial.
            If S.NumLooks > 1 Then
                For K = 2 To S.NumLooks
                    If S.Alphab(K) <> AppGlobals.MinDoubleLimit Then
                        Count = 0
                        ReDim Sorted(NTrials - 1)
                        For T = 1 To NTrials
                            ' A trial survives look K - 1 only if its statistic there is on the
                            ' non-crossing side of Zb(K - 1) (at most Zb for the count-from-end
                            ' orientation, at least Zb for the other). A trial that fails is
                            ' deactivated for all later looks.
                            If Active(T) Then
                                If ReSearchPower Then
                                    If Stats(K - 1, T) >= S.Zb(K - 1) Then
                                        Count += 1
                                        Sorted(Count - 1) = Stats(K, T)
                                    Else
                                        Active(T) = False
                                    End If
                                Else
                                    Select Case PassT.AltHypo
                                        Case 1
                                            If Stats(K - 1, T) <= S.Zb(K - 1) Then
                                                Count += 1
                                                Sorted(Count - 1) = Stats(K, T)
                                            Else
                                                Active(T) = False
                                            End If
                                        Case 2
                                            If Stats(K - 1, T) >= S.Zb(K - 1) Then
                                                Count += 1
                                                Sorted(Count - 1) = Stats(K, T)
                                            Else
                                                Active(T) = False
                                            End If
                                        Case Else
                                            If BeyondMaxN Then
                                                If Stats(K - 1, T) <= S.Zb(K - 1) Then
                                                    Count += 1
                                                    Sorted(Count - 1) = Stats(K, T)
                                                Else
                                                    Active(T) = False
                                                End If
                                            Else
                                                If Stats(K - 1, T) >= S.Zb(K - 1) Then
                                                    Count += 1
                                                    Sorted(Count - 1) = Stats(K, T)
                                                Else
                                                    Active(T) = False
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                        Next T
                        ' Sorted is trimmed to the survivors before sorting. The position still
                        ' uses CInt(Alphab(K) * NTrials), a share of all trials, while Prob
                        ' divides by Count. For example, with 2000 trials, Alphab(2) = 0.01 and
                        ' 1975 survivors, m = 20 and Prob = 20/1975 under the count-from-start
                        ' orientation.
                        ReDim Preserve Sorted(Count - 1)
                        SortRoutines.SortLateBoundArray(Count - 1, Sorted)
                        If ReSearchPower Then
                            S.Zb(K) = Sorted(CInt(S.Alphab(K) * NTrials))
                            Prob = CInt(S.Alphab(K) * NTrials) / Count
                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                        Else
                            Select Case PassT.AltHypo
                                Case 1
                                    S.Zb(K) = Sorted(Count - CInt(S.Alphab(K) * NTrials) - 1)
                                    Prob = (Count - CInt(S.Alphab(K) * NTrials)) / Count
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                Case 2
                                    S.Zb(K) = Sorted(CInt(S.Alphab(K) * NTrials))
                                    Prob = CInt(S.Alphab(K) * NTrials) / Count
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                Case Else
                                    If BeyondMaxN Then
                                        S.Zb(K) = Sorted(Count - CInt(S.Alphab(K) * NTrials) - 1)
                                        Prob = (Count - CInt(S.Alphab(K) * NTrials)) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                    Else
                                        S.Zb(K) = Sorted(CInt(S.Alphab(K) * NTrials))
                                        Prob = CInt(S.Alphab(K) * NTrials) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                    End If
                            End Select
                        End If
                        If Lo + Hi > 0.0# Then
                            S.ZbL(K) = Sorted(CInt(Lo))
                            S.ZbU(K) = Sorted(CInt(Hi))
                        Else
                            S.ZbL(K) = AppGlobals.MinDoubleLimit
                            S.ZbU(K) = AppGlobals.MinDoubleLimit
                            S.ZbActualCL(K) = AppGlobals.MinDoubleLimit
                        End If
                    Else
                        S.Zb(K) = AppGlobals.MinDoubleLimit
                        S.ZbL(K) = AppGlobals.MinDoubleLimit
                        S.ZbU(K) = AppGlobals.MinDoubleLimit
                        S.ZbActualCL(K) = AppGlobals.MinDoubleLimit
                    End If
                Next K
            End If
            ' Cumulative alpha is rebuilt by summing non-sentinel increments, replacing the
            ' version from the spending step. That version forced the final value, which can
            ' differ when the percents do not sum to one.
            ReDim S.AlphabCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.Alphab(K) <> AppGlobals.MinDoubleLimit Then
                    S.AlphabCum(K) = 0.0#
                    For T = 1 To K
                        If S.Alphab(T) <> AppGlobals.MinDoubleLimit Then
                            S.AlphabCum(K) = S.AlphabCum(K) + S.Alphab(T)
                        End If
                    Next T
                Else
                    S.AlphabCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ' With only Zb set, Za and the beta arrays are marked absent.
            ' SearchEfficacyBoundaries, when called next, re-dimensions and fills Za and Betaa
            ' itself.
            ReDim S.Za(S.NumLooks)
            ReDim S.Betaa(S.NumLooks)
            ReDim S.BetaaCum(S.NumLooks)
            For K = 1 To S.NumLooks
                S.Za(K) = AppGlobals.MinDoubleLimit
                S.Betaa(K) = AppGlobals.MinDoubleLimit
                S.BetaaCum(K) = AppGlobals.MinDoubleLimit
            Next K
        End Sub

        ''' <summary>
        ''' Searches for the beta boundary S.Za on the alternative statistics while keeping S.Zb
        ''' fixed. Each pass sets beta spending at BetaLevel, finds Za(K) look by look from trials
        ''' still between both boundaries, and ends once Za at the last look reaches or passes Zb
        ''' there; that last Za is then set equal to Zb so the two boundaries meet.
        ''' S.EarlyFinishFlag ends as 0 (met), 1 (too few survivors) or 2 (BetaLevel would exceed
        ''' one).
        ''' </summary>
        Public Sub SearchEfficacyBoundaries(ByRef Stats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByRef Panel As PASS_2010.PanelFrm, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim BetaLevel As Double
            Dim Done As Boolean = False
            Dim K, T, Count, M As Integer
            Dim NTrials As Integer = PassT.Sim(1).N
            Dim Prob As Double
            Dim Active() As Boolean
            Dim Lo, Hi As Double
            Dim Sorted() As Double
            ' The first pass uses a single increment of beta, and each failed pass adds one more.
            ' For example, an increment of 0.01 tries 0.01, 0.02 and so on, so the final beta is
            ' the first multiple at which the boundaries meet.
            BetaLevel = S.BetaSearchIncrement
            S.EarlyFinishFlag = 0
            Do While Not Done
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135929) & CStr(BetaLevel))
                AppHelpers.ShowErrorInReport()
                ' Spending is recomputed from scratch each pass, so Betaa, and the BetaaCum
                ' written by the spending routine, always match the current BetaLevel.
                If S.SimpleOrCustom = 0 Then
                    ComputeBetaSpending(BetaLevel, S)
                Else
                    ComputeBetaPercents(BetaLevel, S)
                End If
                Lo = 0.0#
                Hi = 0.0#
                ' Survivor flags and Za arrays restart each pass, because every Za depends on the
                ' Za values of the earlier looks in that same pass.
                ReDim Sorted(NTrials - 1)
                ReDim Active(NTrials)
                For K = 1 To NTrials
                    Active(K) = True
                Next K
                ReDim S.Za(S.NumLooks)
                ReDim S.ZaL(S.NumLooks)
                ReDim S.ZaU(S.NumLooks)
                ReDim S.ZaActualCL(S.NumLooks)
                If S.Betaa(1) <> AppGlobals.MinDoubleLimit Then
                    For T = 1 To NTrials
                        Sorted(T - 1) = Stats(1, T)
                    Next T
                    SortRoutines.SortLateBoundArray(NTrials - 1, Sorted)
                    If ReSearchPower Then
                        ' Za(1) is taken from the opposite end of Sorted to the one Zb uses under
                        ' the same orientation. For example, with the count-from-start Zb
                        ' orientation and m = CInt(Betaa(1) * NTrials), Za is Sorted(NTrials - m -
                        ' 1).
                        S.Za(1) = Sorted(NTrials - CInt(S.Betaa(1) * NTrials) - 1)
                        Prob = (NTrials - CInt(S.Betaa(1) * NTrials)) / NTrials
                        SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                    Else
                        Select Case PassT.AltHypo
                            Case 1
                                S.Za(1) = Sorted(CInt(S.Betaa(1) * NTrials))
                                Prob = CInt(S.Betaa(1) * NTrials) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                            Case 2
                                S.Za(1) = Sorted(NTrials - CInt(S.Betaa(1) * NTrials) - 1)
                                Prob = (NTrials - CInt(S.Betaa(1) * NTrials)) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                            Case Else
                                If BeyondMaxN Then
                                    S.Za(1) = Sorted(CInt(S.Betaa(1) * NTrials))
                                    Prob = CInt(S.Betaa(1) * NTrials) / NTrials
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                                Else
                                    S.Za(1) = Sorted(NTrials - CInt(S.Betaa(1) * NTrials) - 1)
                                    Prob = (NTrials - CInt(S.Betaa(1) * NTrials)) / NTrials
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                                End If
                        End Select
                    End If
                    If Lo + Hi > 0.0# Then
                        S.ZaL(1) = Sorted(CInt(Lo))
                        S.ZaU(1) = Sorted(CInt(Hi))
                    Else
                        S.ZaL(1) = AppGlobals.MinDoubleLimit
                        S.ZaU(1) = AppGlobals.MinDoubleLimit
                        S.ZaActualCL(1) = AppGlobals.MinDoubleLimit
                    End If
                Else
                    S.Za(1) = AppGlobals.MinDoubleLimit
                    S.ZaL(1) = AppGlobals.MinDoubleLimit
                    S.ZaU(1) = AppGlobals.MinDoubleLimit
                    S.ZaActualCL(1) = AppGlobals.MinDoubleLimit
                End If
                ' From look 2 on, only trials that stayed inside the continuation region at the
                ' previous look are used.
                If S.NumLooks > 1 Then
                    For K = 2 To S.NumLooks
                        If S.Betaa(K) <> AppGlobals.MinDoubleLimit Then
                            Count = 0
                            ReDim Sorted(NTrials - 1)
                            For T = 1 To NTrials
                                ' A trial continues if it is on the non-crossing side of Zb(K - 1)
                                ' and of Za(K - 1). When either boundary is the sentinel, only the
                                ' other one is checked. A trial outside is deactivated
                                ' permanently.
                                If Active(T) Then
                                    If ReSearchPower Then
                                        If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K - 1, T) >= S.Zb(K - 1) Then
                                                If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If Stats(K - 1, T) <= S.Za(K - 1) Then
                                                        Count += 1
                                                        Sorted(Count - 1) = Stats(K, T)
                                                    Else
                                                        Active(T) = False
                                                    End If
                                                Else
                                                    Count += 1
                                                    Sorted(Count - 1) = Stats(K, T)
                                                End If
                                            Else
                                                Active(T) = False
                                            End If
                                        Else
                                            If Stats(K - 1, T) <= S.Za(K - 1) Then
                                                Count += 1
                                                Sorted(Count - 1) = Stats(K, T)
                                            Else
                                                Active(T) = False
                                            End If
                                        End If
                                    Else
                                        Select Case PassT.AltHypo
                                            Case 1
                                                If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If Stats(K - 1, T) <= S.Zb(K - 1) Then
                                                        If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                            If Stats(K - 1, T) >= S.Za(K - 1) Then
                                                                Count += 1
                                                                Sorted(Count - 1) = Stats(K, T)
                                                            Else
                                                                Active(T) = False
                                                            End If
                                                        Else
                                                            Count += 1
                                                            Sorted(Count - 1) = Stats(K, T)
                                                        End If
                                                    Else
                                                        Active(T) = False
                                                    End If
                                                Else
                                                    If Stats(K - 1, T) >= S.Za(K - 1) Then
                                                        Count += 1
                                                        Sorted(Count - 1) = Stats(K, T)
                                                    Else
                                                        Active(T) = False
                                                    End If
                                                End If
                                            Case 2
                                                If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If Stats(K - 1, T) >= S.Zb(K - 1) Then
                                                        If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                            If Stats(K - 1, T) <= S.Za(K - 1) Then
                                                                Count += 1
                                                                Sorted(Count - 1) = Stats(K, T)
                                                            Else
                                                                Active(T) = False
                                                            End If
                                                        Else
                                                            Count += 1
                                                            Sorted(Count - 1) = Stats(K, T)
                                                        End If
                                                    Else
                                                        Active(T) = False
                                                    End If
                                                Else
                                                    If Stats(K - 1, T) <= S.Za(K - 1) Then
                                                        Count += 1
                                                        Sorted(Count - 1) = Stats(K, T)
                                                    Else
                                                        Active(T) = False
                                                    End If
                                                End If
                                            Case Else
                                                If BeyondMaxN Then
                                                    If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                        If Stats(K - 1, T) <= S.Zb(K - 1) Then
                                                            If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                                If Stats(K - 1, T) >= S.Za(K - 1) Then
                                                                    Count += 1
                                                                    Sorted(Count - 1) = Stats(K, T)
                                                                Else
                                                                    Active(T) = False
                                                                End If
                                                            Else
                                                                Count += 1
                                                                Sorted(Count - 1) = Stats(K, T)
                                                            End If
                                                        Else
                                                            Active(T) = False
                                                        End If
                                                    Else
                                                        If Stats(K - 1, T) >= S.Za(K - 1) Then
                                                            Count += 1
                                                            Sorted(Count - 1) = Stats(K, T)
                                                        Else
                                                            Active(T) = False
                                                        End If
                                                    End If
                                                Else
                                                    If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                        If Stats(K - 1, T) >= S.Zb(K - 1) Then
                                                            If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                                If Stats(K - 1, T) <= S.Za(K - 1) Then
                                                                    Count += 1
                                                                    Sorted(Count - 1) = Stats(K, T)
                                                                Else
                                                                    Active(T) = False
                                                                End If
                                                            Else
                                                                Count += 1
                                                                Sorted(Count - 1) = Stats(K, T)
                                                            End If
                                                        Else
                                                            Active(T) = False
                                                        End If
                                                    Else
                                                        If Stats(K - 1, T) <= S.Za(K - 1) Then
                                                            Count += 1
                                                            Sorted(Count - 1) = Stats(K, T)
                                                        Else
                                                            Active(T) = False
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    End If
                                End If
                            Next T
                            ' When the survivors are no more than CInt(Betaa(K) * NTrials) + 1,
                            ' the quantile position would fall at or before the start of the
                            ' trimmed array. The search then blanks Za from this look on, sets
                            ' flag 1 and leaves the look loop. For example, with 1000 trials and
                            ' Betaa(K) = 0.05, it stops when 51 or fewer trials remain.
                            If Count <= CInt(S.Betaa(K) * NTrials) + 1 Then
                                S.EarlyFinishFlag = 1
                                For M = K To S.NumLooks
                                    S.Za(M) = AppGlobals.MinDoubleLimit
                                    S.ZaL(M) = AppGlobals.MinDoubleLimit
                                    S.ZaU(M) = AppGlobals.MinDoubleLimit
                                    S.ZaActualCL(M) = AppGlobals.MinDoubleLimit
                                Next M
                                Exit For
                            End If
                            ' As for Zb, the position uses a share of all trials while Prob
                            ' divides by the survivor count, so Za spends the unconditional beta
                            ' increment.
                            ReDim Preserve Sorted(Count - 1)
                            SortRoutines.SortLateBoundArray(Count - 1, Sorted)
                            If ReSearchPower Then
                                S.Za(K) = Sorted(Count - CInt(S.Betaa(K) * NTrials) - 1)
                                Prob = (Count - CInt(S.Betaa(K) * NTrials)) / Count
                                SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                            Else
                                Select Case PassT.AltHypo
                                    Case 1
                                        S.Za(K) = Sorted(CInt(S.Betaa(K) * NTrials))
                                        Prob = CInt(S.Betaa(K) * NTrials) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                    Case 2
                                        S.Za(K) = Sorted(Count - CInt(S.Betaa(K) * NTrials) - 1)
                                        Prob = (Count - CInt(S.Betaa(K) * NTrials)) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                    Case Else
                                        If BeyondMaxN Then
                                            S.Za(K) = Sorted(CInt(S.Betaa(K) * NTrials))
                                            Prob = CInt(S.Betaa(K) * NTrials) / Count
                                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                        Else
                                            S.Za(K) = Sorted(Count - CInt(S.Betaa(K) * NTrials) - 1)
                                            Prob = (Count - CInt(S.Betaa(K) * NTrials)) / Count
                                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                        End If
                                End Select
                            End If
                            If Lo + Hi > 0.0# Then
                                S.ZaL(K) = Sorted(CInt(Lo))
                                S.ZaU(K) = Sorted(CInt(Hi))
                            Else
                                S.ZaL(K) = AppGlobals.MinDoubleLimit
                                S.ZaU(K) = AppGlobals.MinDoubleLimit
                                S.ZaActualCL(K) = AppGlobals.MinDoubleLimit
                            End If
                        Else
                            S.Za(K) = AppGlobals.MinDoubleLimit
                            S.ZaL(K) = AppGlobals.MinDoubleLimit
                            S.ZaU(K) = AppGlobals.MinDoubleLimit
                            S.ZaActualCL(K) = AppGlobals.MinDoubleLimit
                        End If
                    Next K
                End If
                ' Flag 1 ends the search as it stands. Otherwise the last-look boundaries are
                ' compared using the direction that belongs to this orientation.
                If S.EarlyFinishFlag = 1 Then
                    Done = True
                Else
                    If ReSearchPower Then
                        ' The ReSearchPower branch uses the same test as AltHypo 2: Za at or below
                        ' Zb counts as meeting.
                        If S.Za(S.NumLooks) <= S.Zb(S.NumLooks) Then
                            S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                            Done = True
                        ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                            BetaLevel += S.BetaSearchIncrement
                        Else
                            S.EarlyFinishFlag = 2
                            Done = True
                        End If
                    Else
                        Select Case PassT.AltHypo
                            Case 1
                                If S.Za(S.NumLooks) >= S.Zb(S.NumLooks) Then
                                    S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                    Done = True
                                ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                    BetaLevel += S.BetaSearchIncrement
                                Else
                                    S.EarlyFinishFlag = 2
                                    Done = True
                                End If
                            Case 2
                                If S.Za(S.NumLooks) <= S.Zb(S.NumLooks) Then
                                    S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                    Done = True
                                ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                    BetaLevel += S.BetaSearchIncrement
                                Else
                                    S.EarlyFinishFlag = 2
                                    Done = True
                                End If
                            Case Else
                                If BeyondMaxN Then
                                    If S.Za(S.NumLooks) >= S.Zb(S.NumLooks) Then
                                        S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                        Done = True
                                    ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                        BetaLevel += S.BetaSearchIncrement
                                    Else
                                        S.EarlyFinishFlag = 2
                                        Done = True
                                    End If
                                Else
                                    If S.Za(S.NumLooks) <= S.Zb(S.NumLooks) Then
                                        S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                        Done = True
                                    ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                        BetaLevel += S.BetaSearchIncrement
                                    Else
                                        S.EarlyFinishFlag = 2
                                        Done = True
                                    End If
                                End If
                        End Select
                    End If
                End If
            Loop
            ' Cumulative beta is rebuilt from the final pass's increments, skipping sentinels, so
            ' skipped and blanked looks stay sentinel.
            ReDim S.BetaaCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.Betaa(K) <> AppGlobals.MinDoubleLimit Then
                    S.BetaaCum(K) = 0.0#
                    For T = 1 To K
                        If S.Betaa(T) <> AppGlobals.MinDoubleLimit Then
                            S.BetaaCum(K) = S.BetaaCum(K) + S.Betaa(T)
                        End If
                    Next T
                Else
                    S.BetaaCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
        End Sub

        ''' <summary>
        ''' Searches both boundaries together. Each pass recomputes Zb from the null statistics and
        ''' Za from the alternative statistics, and at every look both sets are conditioned on
        ''' surviving both previous boundaries. Zb therefore changes with BetaLevel, unlike in
        ''' SearchEfficacyBoundaries. The stopping rule and the EarlyFinishFlag meanings are the
        ''' same as there, and AlphabCum and BetaaCum are rebuilt at the end.
        ''' </summary>
        Public Sub SearchCombinedBoundaries(ByRef AlphaStats(,) As Double, ByRef PowerStats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByRef Panel As PASS_2010.PanelFrm, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim BetaLevel As Double
            Dim Done As Boolean = False
            Dim K, T, Count, M As Integer
            Dim ActivePower(), ActiveAlpha() As Boolean
            Dim NTrials As Integer = PassT.Sim(1).N
            Dim Prob As Double
            Dim Lo, Hi As Double
            Dim SortedPower(), SortedAlpha() As Double
            BetaLevel = S.BetaSearchIncrement
            S.EarlyFinishFlag = 0
            Do While Not Done
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1135929) & CStr(BetaLevel))
                AppHelpers.ShowErrorInReport()
                If S.SimpleOrCustom = 0 Then
                    ComputeBetaSpending(BetaLevel, S)
                Else
                    ComputeBetaPercents(BetaLevel, S)
                End If
                Lo = 0.0#
                Hi = 0.0#
                ' Separate survivor flags and sorted buffers are kept for the null and alternative
                ' trial sets, since a trial can stop in one set and continue in the other.
                ReDim SortedAlpha(NTrials - 1)
                ReDim SortedPower(NTrials - 1)
                ReDim ActiveAlpha(NTrials)
                ReDim ActivePower(NTrials)
                For K = 1 To NTrials
                    ActiveAlpha(K) = True
                    ActivePower(K) = True
                Next K
                ' Every boundary array is cleared at the start of each pass, because all of them
                ' depend on the current beta level.
                ReDim S.Zb(S.NumLooks)
                ReDim S.ZbL(S.NumLooks)
                ReDim S.ZbU(S.NumLooks)
                ReDim S.ZbActualCL(S.NumLooks)
                ReDim S.PowerInc(S.NumLooks)
                ReDim S.Za(S.NumLooks)
                ReDim S.ZaL(S.NumLooks)
                ReDim S.ZaU(S.NumLooks)
                ReDim S.ZaActualCL(S.NumLooks)
                ' Look 1 for the alpha boundary uses all null trials, with the same position rules
                ' as ComputeFutilityBoundaries.
                If S.Alphab(1) <> AppGlobals.MinDoubleLimit Then
                    For T = 1 To NTrials
                        SortedAlpha(T - 1) = AlphaStats(1, T)
                    Next T
                    SortRoutines.SortLateBoundArray(NTrials - 1, SortedAlpha)
                    If ReSearchPower Then
                        S.Zb(1) = SortedAlpha(CInt(S.Alphab(1) * NTrials))
                        Prob = CInt(S.Alphab(1) * NTrials) / NTrials
                        SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                    Else
                        Select Case PassT.AltHypo
                            Case 1
                                S.Zb(1) = SortedAlpha(NTrials - CInt(S.Alphab(1) * NTrials) - 1)
                                Prob = (NTrials - CInt(S.Alphab(1) * NTrials)) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                            Case 2
                                S.Zb(1) = SortedAlpha(CInt(S.Alphab(1) * NTrials))
                                Prob = CInt(S.Alphab(1) * NTrials) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                            Case Else
                                If BeyondMaxN Then
                                    S.Zb(1) = SortedAlpha(NTrials - CInt(S.Alphab(1) * NTrials) - 1)
                                    Prob = (NTrials - CInt(S.Alphab(1) * NTrials)) / NTrials
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                                Else
                                    S.Zb(1) = SortedAlpha(CInt(S.Alphab(1) * NTrials))
                                    Prob = CInt(S.Alphab(1) * NTrials) / NTrials
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(1))
                                End If
                        End Select
                    End If
                    ' Lo and Hi here come from the Zb call just made. The beta side below makes
                    ' its own call before using them.
                    If Lo + Hi > 0.0# Then
                        S.ZbL(1) = SortedAlpha(CInt(Lo))
                        S.ZbU(1) = SortedAlpha(CInt(Hi))
                    Else
                        S.ZbL(1) = AppGlobals.MinDoubleLimit
                        S.ZbU(1) = AppGlobals.MinDoubleLimit
                        S.ZbActualCL(1) = AppGlobals.MinDoubleLimit
                    End If
                Else
                    S.Zb(1) = AppGlobals.MinDoubleLimit
                    S.ZbL(1) = AppGlobals.MinDoubleLimit
                    S.ZbU(1) = AppGlobals.MinDoubleLimit
                    S.ZbActualCL(1) = AppGlobals.MinDoubleLimit
                End If
                ' Look 1 for the beta boundary uses all alternative trials. It does not depend on
                ' Zb(1), because no trial has stopped yet.
                If S.Betaa(1) <> AppGlobals.MinDoubleLimit Then
                    For T = 1 To NTrials
                        SortedPower(T - 1) = PowerStats(1, T)
                    Next T
                    SortRoutines.SortLateBoundArray(NTrials - 1, SortedPower)
                    If ReSearchPower Then
                        S.Za(1) = SortedPower(NTrials - CInt(S.Betaa(1) * NTrials) - 1)
                        Prob = (NTrials - CInt(S.Betaa(1) * NTrials)) / NTrials
                        SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                    Else
                        Select Case PassT.AltHypo
                            Case 1
                                S.Za(1) = SortedPower(CInt(S.Betaa(1) * NTrials))
                                Prob = CInt(S.Betaa(1) * NTrials) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                            Case 2
                                S.Za(1) = SortedPower(NTrials - CInt(S.Betaa(1) * NTrials) - 1)
                                Prob = (NTrials - CInt(S.Betaa(1) * NTrials)) / NTrials
                                SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                            Case Else
                                If BeyondMaxN Then
                                    S.Za(1) = SortedPower(CInt(S.Betaa(1) * NTrials))
                                    Prob = CInt(S.Betaa(1) * NTrials) / NTrials
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                                Else
                                    S.Za(1) = SortedPower(NTrials - CInt(S.Betaa(1) * NTrials) - 1)
                                    Prob = (NTrials - CInt(S.Betaa(1) * NTrials)) / NTrials
                                    SpecialFunctions2.ComputeIncompleteBetaTerms(NTrials - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(1))
                                End If
                        End Select
                    End If
                    If Lo + Hi > 0.0# Then
                        S.ZaL(1) = SortedPower(CInt(Lo))
                        S.ZaU(1) = SortedPower(CInt(Hi))
                    Else
                        S.ZaL(1) = AppGlobals.MinDoubleLimit
                        S.ZaU(1) = AppGlobals.MinDoubleLimit
                        S.ZaActualCL(1) = AppGlobals.MinDoubleLimit
                    End If
                Else
                    S.Za(1) = AppGlobals.MinDoubleLimit
                    S.ZaL(1) = AppGlobals.MinDoubleLimit
                    S.ZaU(1) = AppGlobals.MinDoubleLimit
                    S.ZaActualCL(1) = AppGlobals.MinDoubleLimit
                End If
                ' Each later look first updates Zb(K) from surviving null trials, then Za(K) from
                ' surviving alternative trials. Both filters use the previous look's Zb and Za, so
                ' the order within a look does not change the result.
                If S.NumLooks > 1 Then
                    For K = 2 To S.NumLooks
                        If S.Alphab(K) <> AppGlobals.MinDoubleLimit Then
                            Count = 0
                            ReDim SortedAlpha(NTrials - 1)
                            For T = 1 To NTrials
                                ' A null trial continues if it is on the non-crossing side of both
                                ' Zb(K - 1) and Za(K - 1), each checked only when it is not the
                                ' sentinel. The direction follows the same orientation rules as in
                                ' SearchEfficacyBoundaries.
                                If ActiveAlpha(T) Then
                                    If ReSearchPower Then
                                        If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                            If AlphaStats(K - 1, T) >= S.Zb(K - 1) Then
                                                If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If AlphaStats(K - 1, T) <= S.Za(K - 1) Then
                                                        Count += 1
                                                        SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                    Else
                                                        ActiveAlpha(T) = False
                                                    End If
                                                Else
                                                    Count += 1
                                                    SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                End If
                                            Else
                                                ActiveAlpha(T) = False
                                            End If
                                        Else
                                            If AlphaStats(K - 1, T) <= S.Za(K - 1) Then
                                                Count += 1
                                                SortedAlpha(Count - 1) = AlphaStats(K, T)
                                            Else
                                                ActiveAlpha(T) = False
                                            End If
                                        End If
                                    Else
                                        Select Case PassT.AltHypo
                                            Case 1
                                                If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If AlphaStats(K - 1, T) <= S.Zb(K - 1) Then
                                                        If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                            If AlphaStats(K - 1, T) >= S.Za(K - 1) Then
                                                                Count += 1
                                                                SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                            Else
                                                                ActiveAlpha(T) = False
                                                            End If
                                                        Else
                                                            Count += 1
                                                            SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                        End If
                                                    Else
                                                        ActiveAlpha(T) = False
                                                    End If
                                                Else
                                                    If AlphaStats(K - 1, T) >= S.Za(K - 1) Then
                                                        Count += 1
                                                        SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                    Else
                                                        ActiveAlpha(T) = False
                                                    End If
                                                End If
                                            Case 2
                                                If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If AlphaStats(K - 1, T) >= S.Zb(K - 1) Then
                                                        If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                            If AlphaStats(K - 1, T) <= S.Za(K - 1) Then
                                                                Count += 1
                                                                SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                            Else
                                                                ActiveAlpha(T) = False
                                                            End If
                                                        Else
                                                            Count += 1
                                                            SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                        End If
                                                    Else
                                                        ActiveAlpha(T) = False
                                                    End If
                                                Else
                                                    If AlphaStats(K - 1, T) <= S.Za(K - 1) Then
                                                        Count += 1
                                                        SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                    Else
                                                        ActiveAlpha(T) = False
                                                    End If
                                                End If
                                            Case Else
                                                If BeyondMaxN Then
                                                    If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                        If AlphaStats(K - 1, T) <= S.Zb(K - 1) Then
                                                            If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                                If AlphaStats(K - 1, T) >= S.Za(K - 1) Then
                                                                    Count += 1
                                                                    SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                                Else
                                                                    ActiveAlpha(T) = False
                                                                End If
                                                            Else
                                                                Count += 1
                                                                SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                            End If
                                                        Else
                                                            ActiveAlpha(T) = False
                                                        End If
                                                    Else
                                                        If AlphaStats(K - 1, T) >= S.Za(K - 1) Then
                                                            Count += 1
                                                            SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                        Else
                                                            ActiveAlpha(T) = False
                                                        End If
                                                    End If
                                                Else
                                                    If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                        If AlphaStats(K - 1, T) >= S.Zb(K - 1) Then
                                                            If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                                If AlphaStats(K - 1, T) <= S.Za(K - 1) Then
                                                                    Count += 1
                                                                    SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                                Else
                                                                    ActiveAlpha(T) = False
                                                                End If
                                                            Else
                                                                Count += 1
                                                                SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                            End If
                                                        Else
                                                            ActiveAlpha(T) = False
                                                        End If
                                                    Else
                                                        If AlphaStats(K - 1, T) <= S.Za(K - 1) Then
                                                            Count += 1
                                                            SortedAlpha(Count - 1) = AlphaStats(K, T)
                                                        Else
                                                            ActiveAlpha(T) = False
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    End If
                                End If
                            Next T
                            ' On the alpha side the test is strict: the search stops only when
                            ' fewer than CInt(Alphab(K) * NTrials) + 1 null trials survive. It
                            ' then blanks both boundaries from this look on and leaves the look
                            ' loop.
                            If Count < CInt(S.Alphab(K) * NTrials) + 1 Then
                                S.EarlyFinishFlag = 1
                                For M = K To S.NumLooks
                                    S.Zb(M) = AppGlobals.MinDoubleLimit
                                    S.Za(M) = AppGlobals.MinDoubleLimit
                                    S.ZbL(M) = AppGlobals.MinDoubleLimit
                                    S.ZaL(M) = AppGlobals.MinDoubleLimit
                                    S.ZbU(M) = AppGlobals.MinDoubleLimit
                                    S.ZaU(M) = AppGlobals.MinDoubleLimit
                                    S.ZbActualCL(M) = AppGlobals.MinDoubleLimit
                                Next M
                                Exit For
                            End If
                            ' Zb(K) is placed using a share of all trials, as in
                            ' ComputeFutilityBoundaries, while Prob is relative to the survivors.
                            ReDim Preserve SortedAlpha(Count - 1)
                            SortRoutines.SortLateBoundArray(Count - 1, SortedAlpha)
                            If ReSearchPower Then
                                S.Zb(K) = SortedAlpha(CInt(S.Alphab(K) * NTrials))
                                Prob = CInt(S.Alphab(K) * NTrials) / Count
                                SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                            Else
                                Select Case PassT.AltHypo
                                    Case 1
                                        S.Zb(K) = SortedAlpha(Count - CInt(S.Alphab(K) * NTrials) - 1)
                                        Prob = (Count - CInt(S.Alphab(K) * NTrials)) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                    Case 2
                                        S.Zb(K) = SortedAlpha(CInt(S.Alphab(K) * NTrials))
                                        Prob = CInt(S.Alphab(K) * NTrials) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                    Case Else
                                        If BeyondMaxN Then
                                            S.Zb(K) = SortedAlpha(Count - CInt(S.Alphab(K) * NTrials) - 1)
                                            Prob = (Count - CInt(S.Alphab(K) * NTrials)) / Count
                                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                        Else
                                            S.Zb(K) = SortedAlpha(CInt(S.Alphab(K) * NTrials))
                                            Prob = CInt(S.Alphab(K) * NTrials) / Count
                                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZbActualCL(K))
                                        End If
                                End Select
                            End If
                            If Lo + Hi > 0.0# Then
                                S.ZbL(K) = SortedAlpha(CInt(Lo))
                                S.ZbU(K) = SortedAlpha(CInt(Hi))
                            Else
                                S.ZbL(K) = AppGlobals.MinDoubleLimit
                                S.ZbU(K) = AppGlobals.MinDoubleLimit
                                S.ZbActualCL(K) = AppGlobals.MinDoubleLimit
                            End If
                        Else
                            S.Zb(K) = AppGlobals.MinDoubleLimit
                            S.ZbL(K) = AppGlobals.MinDoubleLimit
                            S.ZbU(K) = AppGlobals.MinDoubleLimit
                            S.ZbActualCL(K) = AppGlobals.MinDoubleLimit
                        End If
                        ' The beta side repeats the filter on the alternative statistics with its
                        ' own survivor flags, and it runs even when this look has no alpha
                        ' boundary.
                        If S.Betaa(K) <> AppGlobals.MinDoubleLimit Then
                            Count = 0
                            ReDim SortedPower(NTrials - 1)
                            For T = 1 To NTrials
                                If ActivePower(T) Then
                                    If ReSearchPower Then
                                        If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                            If PowerStats(K - 1, T) >= S.Zb(K - 1) Then
                                                If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If PowerStats(K - 1, T) <= S.Za(K - 1) Then
                                                        Count += 1
                                                        SortedPower(Count - 1) = PowerStats(K, T)
                                                    Else
                                                        ActivePower(T) = False
                                                    End If
                                                Else
                                                    Count += 1
                                                    SortedPower(Count - 1) = PowerStats(K, T)
                                                End If
                                            Else
                                                ActivePower(T) = False
                                            End If
                                        Else
                                            If PowerStats(K - 1, T) <= S.Za(K - 1) Then
                                                Count += 1
                                                SortedPower(Count - 1) = PowerStats(K, T)
                                            Else
                                                ActivePower(T) = False
                                            End If
                                        End If
                                    Else
                                        Select Case PassT.AltHypo
                                            Case 1
                                                If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If PowerStats(K - 1, T) <= S.Zb(K - 1) Then
                                                        If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                            If PowerStats(K - 1, T) >= S.Za(K - 1) Then
                                                                Count += 1
                                                                SortedPower(Count - 1) = PowerStats(K, T)
                                                            Else
                                                                ActivePower(T) = False
                                                            End If
                                                        Else
                                                            Count += 1
                                                            SortedPower(Count - 1) = PowerStats(K, T)
                                                        End If
                                                    Else
                                                        ActivePower(T) = False
                                                    End If
                                                Else
                                                    If PowerStats(K - 1, T) >= S.Za(K - 1) Then
                                                        Count += 1
                                                        SortedPower(Count - 1) = PowerStats(K, T)
                                                    Else
                                                        ActivePower(T) = False
                                                    End If
                                                End If
                                            Case 2
                                                If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                    If PowerStats(K - 1, T) >= S.Zb(K - 1) Then
                                                        If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                            If PowerStats(K - 1, T) <= S.Za(K - 1) Then
                                                                Count += 1
                                                                SortedPower(Count - 1) = PowerStats(K, T)
                                                            Else
                                                                ActivePower(T) = False
                                                            End If
                                                        Else
                                                            Count += 1
                                                            SortedPower(Count - 1) = PowerStats(K, T)
                                                        End If
                                                    Else
                                                        ActivePower(T) = False
                                                    End If
                                                Else
                                                    If PowerStats(K - 1, T) <= S.Za(K - 1) Then
                                                        Count += 1
                                                        SortedPower(Count - 1) = PowerStats(K, T)
                                                    Else
                                                        ActivePower(T) = False
                                                    End If
                                                End If
                                            Case Else
                                                If BeyondMaxN Then
                                                    If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                        If PowerStats(K - 1, T) <= S.Zb(K - 1) Then
                                                            If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                                If PowerStats(K - 1, T) >= S.Za(K - 1) Then
                                                                    Count += 1
                                                                    SortedPower(Count - 1) = PowerStats(K, T)
                                                                Else
                                                                    ActivePower(T) = False
                                                                End If
                                                            Else
                                                                Count += 1
                                                                SortedPower(Count - 1) = PowerStats(K, T)
                                                            End If
                                                        Else
                                                            ActivePower(T) = False
                                                        End If
                                                    Else
                                                        If PowerStats(K - 1, T) >= S.Za(K - 1) Then
                                                            Count += 1
                                                            SortedPower(Count - 1) = PowerStats(K, T)
                                                        Else
                                                            ActivePower(T) = False
                                                        End If
                                                    End If
                                                Else
                                                    If S.Zb(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                        If PowerStats(K - 1, T) >= S.Zb(K - 1) Then
                                                            If S.Za(K - 1) <> AppGlobals.MinDoubleLimit Then
                                                                If PowerStats(K - 1, T) <= S.Za(K - 1) Then
                                                                    Count += 1
                                                                    SortedPower(Count - 1) = PowerStats(K, T)
                                                                Else
                                                                    ActivePower(T) = False
                                                                End If
                                                            Else
                                                                Count += 1
                                                                SortedPower(Count - 1) = PowerStats(K, T)
                                                            End If
                                                        Else
                                                            ActivePower(T) = False
                                                        End If
                                                    Else
                                                        If PowerStats(K - 1, T) <= S.Za(K - 1) Then
                                                            Count += 1
                                                            SortedPower(Count - 1) = PowerStats(K, T)
                                                        Else
                                                            ActivePower(T) = False
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    End If
                                End If
                            Next T
                            ' Same early stop as in SearchEfficacyBoundaries, but both boundaries
                            ' are blanked from this look on. That can leave a Zb(K) just computed
                            ' in this pass blanked as well.
                            If Count <= CInt(S.Betaa(K) * NTrials) + 1 Then
                                S.EarlyFinishFlag = 1
                                For M = K To S.NumLooks
                                    S.Zb(M) = AppGlobals.MinDoubleLimit
                                    S.Za(M) = AppGlobals.MinDoubleLimit
                                    S.ZbL(M) = AppGlobals.MinDoubleLimit
                                    S.ZaL(M) = AppGlobals.MinDoubleLimit
                                    S.ZbU(M) = AppGlobals.MinDoubleLimit
                                    S.ZaU(M) = AppGlobals.MinDoubleLimit
                                    S.ZaActualCL(M) = AppGlobals.MinDoubleLimit
                                Next M
                                Exit For
                            End If
                            ReDim Preserve SortedPower(Count - 1)
                            SortRoutines.SortLateBoundArray(Count - 1, SortedPower)
                            If ReSearchPower Then
                                S.Za(K) = SortedPower(Count - CInt(S.Betaa(K) * NTrials) - 1)
                                Prob = (Count - CInt(S.Betaa(K) * NTrials)) / Count
                                SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                            Else
                                Select Case PassT.AltHypo
                                    Case 1
                                        S.Za(K) = SortedPower(CInt(S.Betaa(K) * NTrials))
                                        Prob = CInt(S.Betaa(K) * NTrials) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                    Case 2
                                        S.Za(K) = SortedPower(Count - CInt(S.Betaa(K) * NTrials) - 1)
                                        Prob = (Count - CInt(S.Betaa(K) * NTrials)) / Count
                                        SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                    Case Else
                                        If BeyondMaxN Then
                                            S.Za(K) = SortedPower(CInt(S.Betaa(K) * NTrials))
                                            Prob = CInt(S.Betaa(K) * NTrials) / Count
                                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                        Else
                                            S.Za(K) = SortedPower(Count - CInt(S.Betaa(K) * NTrials) - 1)
                                            Prob = (Count - CInt(S.Betaa(K) * NTrials)) / Count
                                            SpecialFunctions2.ComputeIncompleteBetaTerms(Count - 1, Prob, 0.05, Lo, Hi, S.ZaActualCL(K))
                                        End If
                                End Select
                            End If
                            If Lo + Hi > 0.0# Then
                                S.ZaL(K) = SortedPower(CInt(Lo))
                                S.ZaU(K) = SortedPower(CInt(Hi))
                            Else
                                S.ZaL(K) = AppGlobals.MinDoubleLimit
                                S.ZaU(K) = AppGlobals.MinDoubleLimit
                                S.ZaActualCL(K) = AppGlobals.MinDoubleLimit
                            End If
                        Else
                            S.Za(K) = AppGlobals.MinDoubleLimit
                            S.ZaL(K) = AppGlobals.MinDoubleLimit
                            S.ZaU(K) = AppGlobals.MinDoubleLimit
                            S.ZaActualCL(K) = AppGlobals.MinDoubleLimit
                        End If
                    Next K
                End If
                ' The stopping rule matches SearchEfficacyBoundaries. The last Za is set equal to
                ' the last Zb, which here is the value found in this same pass.
                If S.EarlyFinishFlag = 1 Then
                    Done = True
                Else
                    If ReSearchPower Then
                        If S.Za(S.NumLooks) <= S.Zb(S.NumLooks) Then
                            S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                            Done = True
                        ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                            BetaLevel += S.BetaSearchIncrement
                        Else
                            S.EarlyFinishFlag = 2
                            Done = True
                        End If
                    Else
                        Select Case PassT.AltHypo
                            Case 1
                                If S.Za(S.NumLooks) >= S.Zb(S.NumLooks) Then
                                    S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                    Done = True
                                ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                    BetaLevel += S.BetaSearchIncrement
                                Else
                                    S.EarlyFinishFlag = 2
                                    Done = True
                                End If
                            Case 2
                                If S.Za(S.NumLooks) <= S.Zb(S.NumLooks) Then
                                    S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                    Done = True
                                ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                    BetaLevel += S.BetaSearchIncrement
                                Else
                                    S.EarlyFinishFlag = 2
                                    Done = True
                                End If
                            Case Else
                                If BeyondMaxN Then
                                    If S.Za(S.NumLooks) >= S.Zb(S.NumLooks) Then
                                        S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                        Done = True
                                    ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                        BetaLevel += S.BetaSearchIncrement
                                    Else
                                        S.EarlyFinishFlag = 2
                                        Done = True
                                    End If
                                Else
                                    If S.Za(S.NumLooks) <= S.Zb(S.NumLooks) Then
                                        S.Za(S.NumLooks) = S.Zb(S.NumLooks)
                                        Done = True
                                    ElseIf BetaLevel + S.BetaSearchIncrement <= 1.00001 Then
                                        BetaLevel += S.BetaSearchIncrement
                                    Else
                                        S.EarlyFinishFlag = 2
                                        Done = True
                                    End If
                                End If
                        End Select
                    End If
                End If
            Loop
            ' Both cumulative arrays are rebuilt from the increments of the final pass, skipping
            ' sentinels.
            ReDim S.AlphabCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.Alphab(K) <> AppGlobals.MinDoubleLimit Then
                    S.AlphabCum(K) = 0.0#
                    For T = 1 To K
                        If S.Alphab(T) <> AppGlobals.MinDoubleLimit Then
                            S.AlphabCum(K) = S.AlphabCum(K) + S.Alphab(T)
                        End If
                    Next T
                Else
                    S.AlphabCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ReDim S.BetaaCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.Betaa(K) <> AppGlobals.MinDoubleLimit Then
                    S.BetaaCum(K) = 0.0#
                    For T = 1 To K
                        If S.Betaa(T) <> AppGlobals.MinDoubleLimit Then
                            S.BetaaCum(K) = S.BetaaCum(K) + S.Betaa(T)
                        End If
                    Next T
                Else
                    S.BetaaCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
        End Sub

        ''' <summary>
        ''' Counts, for the alternative statistics, the share of all trials first crossing S.Zb at
        ''' each look, and ignores Za. A trial that crosses is deactivated, so it counts only once.
        ''' PowerCum is the running sum, and all unused beta is assigned to the last look.
        ''' </summary>
        Public Sub ComputePowerIncrements(ByRef Stats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim K As Integer
            Dim Active() As Boolean
            Dim T, Count As Integer
            Dim NTrials As Integer = PassT.Sim(1).N
            ReDim Active(NTrials)
            For K = 1 To NTrials
                Active(K) = True
            Next K
            ReDim S.PowerInc(S.NumLooks)
            For K = 1 To S.NumLooks
                Count = 0
                For T = 1 To NTrials
                    If Active(T) Then
                        ' Crossing rules: the ReSearchPower branch and AltHypo 2 cross below Zb,
                        ' AltHypo 1 crosses above it, and other hypotheses cross when the absolute
                        ' statistic exceeds the absolute boundary.
                        If ReSearchPower Then
                            If Stats(K, T) < S.Zb(K) Then
                                Count += 1
                                Active(T) = False
                            End If
                        Else
                            Select Case PassT.AltHypo
                                Case 1
                                    If Stats(K, T) > S.Zb(K) Then
                                        Count += 1
                                        Active(T) = False
                                    End If
                                Case 2
                                    If Stats(K, T) < S.Zb(K) Then
                                        Count += 1
                                        Active(T) = False
                                    End If
                                Case Else
                                    If Math.Abs(Stats(K, T)) > Math.Abs(S.Zb(K)) Then
                                        Count += 1
                                        Active(T) = False
                                    End If
                            End Select
                        End If
                    End If
                Next T
                ' Shares are relative to all trials, not to the survivors. For example, with 1000
                ' trials, 300 crossings at look 1 and 250 more at look 2 give PowerInc 0.30 and
                ' 0.25, and PowerCum 0.30 and 0.55.
                S.PowerInc(K) = Count / NTrials
            Next K
            ReDim S.PowerCum(S.NumLooks)
            For K = 1 To S.NumLooks
                S.PowerCum(K) = 0.0#
                For T = 1 To K
                    S.PowerCum(K) = S.PowerCum(K) + S.PowerInc(T)
                Next T
            Next K
            ' Without a beta boundary no beta is spent at interim looks, so they get 0. The last
            ' look receives 1 minus the total power.
            ReDim S.BetaSpent(S.NumLooks)
            ReDim S.BetaSpentCum(S.NumLooks)
            For K = 1 To S.NumLooks - 1
                S.BetaSpent(K) = 0.0#
                S.BetaSpentCum(K) = 0.0#
            Next K
            S.BetaSpent(S.NumLooks) = 1.0# - S.PowerCum(S.NumLooks)
            S.BetaSpentCum(S.NumLooks) = 1.0# - S.PowerCum(S.NumLooks)
        End Sub

        ''' <summary>
        ''' Counts null trials first crossing S.Zb at each look, using the same crossing rules as
        ''' ComputePowerIncrements. This gives the simulated alpha spent per look and its running
        ''' total.
        ''' </summary>
        Public Sub ComputeAlphaSpent(ByRef Stats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim K As Integer
            Dim Active() As Boolean
            Dim T, Count As Integer
            Dim NTrials As Integer = PassT.Sim(1).N
            ReDim Active(NTrials)
            For K = 1 To NTrials
                Active(K) = True
            Next K
            ReDim S.AlphaSpent(S.NumLooks)
            For K = 1 To S.NumLooks
                Count = 0
                For T = 1 To NTrials
                    If Active(T) Then
                        If ReSearchPower Then
                            If Stats(K, T) < S.Zb(K) Then
                                Count += 1
                                Active(T) = False
                            End If
                        Else
                            Select Case PassT.AltHypo
                                Case 1
                                    If Stats(K, T) > S.Zb(K) Then
                                        Count += 1
                                        Active(T) = False
                                    End If
                                Case 2
                                    If Stats(K, T) < S.Zb(K) Then
                                        Count += 1
                                        Active(T) = False
                                    End If
                                Case Else
                                    If Math.Abs(Stats(K, T)) > Math.Abs(S.Zb(K)) Then
                                        Count += 1
                                        Active(T) = False
                                    End If
                            End Select
                        End If
                    End If
                Next T
                S.AlphaSpent(K) = Count / NTrials
            Next K
            ReDim S.AlphaSpentCum(S.NumLooks)
            For K = 1 To S.NumLooks
                S.AlphaSpentCum(K) = 0.0#
                For T = 1 To K
                    S.AlphaSpentCum(K) = S.AlphaSpentCum(K) + S.AlphaSpent(T)
                Next T
                ' The running total is capped at 1.
                If S.AlphaSpentCum(K) > 1.0# Then
                    S.AlphaSpentCum(K) = 1.0#
                End If
            Next K
            ' Interim one-minus-alpha entries are 0, and the last look receives 1 minus the total
            ' alpha spent, since without Za no null trial stops for the other reason.
            ReDim S.OneMinusAlphaInc(S.NumLooks)
            ReDim S.OneMinusAlphaCum(S.NumLooks)
            For K = 1 To S.NumLooks - 1
                S.OneMinusAlphaInc(K) = 0.0#
                S.OneMinusAlphaCum(K) = 0.0#
            Next K
            S.OneMinusAlphaInc(S.NumLooks) = 1.0# - S.AlphaSpentCum(S.NumLooks)
            S.OneMinusAlphaCum(S.NumLooks) = 1.0# - S.AlphaSpentCum(S.NumLooks)
        End Sub

        ''' <summary>
        ''' Replays the alternative statistics through both boundaries. A trial crossing Zb adds to
        ''' the power count for that look, and one crossing Za adds to the beta count; either way it
        ''' stops. A look with a sentinel Zb gets a sentinel PowerInc, one with a sentinel Za gets a
        ''' sentinel BetaSpent, and the cumulative arrays skip sentinels.
        ''' </summary>
        Public Sub ComputeBetaSpent(ByRef Stats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim K As Integer
            Dim Active() As Boolean
            Dim T, ZaCount, ZbCount As Integer
            Dim NTrials As Integer = PassT.Sim(1).N
            ReDim Active(NTrials)
            For K = 1 To NTrials
                Active(K) = True
            Next K
            ReDim S.PowerInc(S.NumLooks)
            ReDim S.BetaSpent(S.NumLooks)
            For K = 1 To S.NumLooks
                ZbCount = 0
                ZaCount = 0
                For T = 1 To NTrials
                    If Active(T) Then
                        ' Zb is tested first, so a statistic beyond both boundaries counts as
                        ' power. When Zb is the sentinel, only the Za side is tested.
                        If ReSearchPower Then
                            If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                If Stats(K, T) < S.Zb(K) Then
                                    ZbCount += 1
                                    Active(T) = False
                                ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                    If Stats(K, T) > S.Za(K) Then
                                        ZaCount += 1
                                        Active(T) = False
                                    End If
                                End If
                            ElseIf Stats(K, T) > S.Za(K) Then
                                ZaCount += 1
                                Active(T) = False
                            End If
                        Else
                            Select Case PassT.AltHypo
                                Case 1
                                    If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                        If Stats(K, T) > S.Zb(K) Then
                                            ZbCount += 1
                                            Active(T) = False
                                        ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) < S.Za(K) Then
                                                ZaCount += 1
                                                Active(T) = False
                                            End If
                                        End If
                                    ElseIf Stats(K, T) < S.Za(K) Then
                                        ZaCount += 1
                                        Active(T) = False
                                    End If
                                Case 2
                                    If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                        If Stats(K, T) < S.Zb(K) Then
                                            ZbCount += 1
                                            Active(T) = False
                                        ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) > S.Za(K) Then
                                                ZaCount += 1
                                                Active(T) = False
                                            End If
                                        End If
                                    ElseIf Stats(K, T) > S.Za(K) Then
                                        ZaCount += 1
                                        Active(T) = False
                                    End If
                                Case Else
                                    If BeyondMaxN Then
                                        If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) > S.Zb(K) Then
                                                ZbCount += 1
                                                Active(T) = False
                                            ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                                If Stats(K, T) < S.Za(K) Then
                                                    ZaCount += 1
                                                    Active(T) = False
                                                End If
                                            End If
                                        ElseIf Stats(K, T) < S.Za(K) Then
                                            ZaCount += 1
                                            Active(T) = False
                                        End If
                                    Else
                                        If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) < S.Zb(K) Then
                                                ZbCount += 1
                                                Active(T) = False
                                            ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                                If Stats(K, T) > S.Za(K) Then
                                                    ZaCount += 1
                                                    Active(T) = False
                                                End If
                                            End If
                                        ElseIf Stats(K, T) > S.Za(K) Then
                                            ZaCount += 1
                                            Active(T) = False
                                        End If
                                    End If
                            End Select
                        End If
                    End If
                Next T
                ' Shares are taken over all trials, not survivors, so the increments add up to the
                ' overall power and beta.
                If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                    S.PowerInc(K) = ZbCount / NTrials
                Else
                    S.PowerInc(K) = AppGlobals.MinDoubleLimit
                End If
                If S.Za(K) <> AppGlobals.MinDoubleLimit Then
                    S.BetaSpent(K) = ZaCount / NTrials
                Else
                    S.BetaSpent(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ' A look whose own increment is sentinel gets a sentinel cumulative, even if earlier
            ' looks have values.
            ReDim S.PowerCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.PowerInc(K) <> AppGlobals.MinDoubleLimit Then
                    S.PowerCum(K) = 0.0#
                    For T = 1 To K
                        If S.PowerInc(T) <> AppGlobals.MinDoubleLimit Then
                            S.PowerCum(K) = S.PowerCum(K) + S.PowerInc(T)
                        End If
                    Next T
                Else
                    S.PowerCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ReDim S.BetaSpentCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.BetaSpent(K) <> AppGlobals.MinDoubleLimit Then
                    S.BetaSpentCum(K) = 0.0#
                    For T = 1 To K
                        If S.BetaSpent(T) <> AppGlobals.MinDoubleLimit Then
                            S.BetaSpentCum(K) = S.BetaSpentCum(K) + S.BetaSpent(T)
                        End If
                    Next T
                Else
                    S.BetaSpentCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
        End Sub

        ''' <summary>
        ''' Replays the null statistics through both boundaries. Crossing Zb adds to AlphaSpent, and
        ''' crossing Za adds to OneMinusAlphaInc, the share of null trials stopped on the other
        ''' side. The precedence and sentinel rules are the same as in ComputeBetaSpent.
        ''' </summary>
        Public Sub ComputeOneMinusAlphaSpent(ByRef Stats(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal BeyondMaxN As Boolean, ByVal ReSearchPower As Boolean)
            Dim K As Integer
            Dim Active() As Boolean
            Dim T, ZbCount, ZaCount As Integer
            Dim NTrials As Integer = PassT.Sim(1).N
            ReDim Active(NTrials)
            For K = 1 To NTrials
                Active(K) = True
            Next K
            ReDim S.OneMinusAlphaInc(S.NumLooks)
            ReDim S.AlphaSpent(S.NumLooks)
            For K = 1 To S.NumLooks
                ZaCount = 0
                ZbCount = 0
                For T = 1 To NTrials
                    If Active(T) Then
                        If ReSearchPower Then
                            If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                If Stats(K, T) < S.Zb(K) Then
                                    ZbCount += 1
                                    Active(T) = False
                                ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                    If Stats(K, T) > S.Za(K) Then
                                        ZaCount += 1
                                        Active(T) = False
                                    End If
                                End If
                            ElseIf Stats(K, T) > S.Za(K) Then
                                ZaCount += 1
                                Active(T) = False
                            End If
                        Else
                            Select Case PassT.AltHypo
                                Case 1
                                    If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                        If Stats(K, T) > S.Zb(K) Then
                                            ZbCount += 1
                                            Active(T) = False
                                        ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) < S.Za(K) Then
                                                ZaCount += 1
                                                Active(T) = False
                                            End If
                                        End If
                                    ElseIf Stats(K, T) < S.Za(K) Then
                                        ZaCount += 1
                                        Active(T) = False
                                    End If
                                Case 2
                                    If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                        If Stats(K, T) < S.Zb(K) Then
                                            ZbCount += 1
                                            Active(T) = False
                                        ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) > S.Za(K) Then
                                                ZaCount += 1
                                                Active(T) = False
                                            End If
                                        End If
                                    ElseIf Stats(K, T) > S.Za(K) Then
                                        ZaCount += 1
                                        Active(T) = False
                                    End If
                                Case Else
                                    If BeyondMaxN Then
                                        If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) > S.Zb(K) Then
                                                ZbCount += 1
                                                Active(T) = False
                                            ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                                If Stats(K, T) < S.Za(K) Then
                                                    ZaCount += 1
                                                    Active(T) = False
                                                End If
                                            End If
                                        ElseIf Stats(K, T) < S.Za(K) Then
                                            ZaCount += 1
                                            Active(T) = False
                                        End If
                                    Else
                                        If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                                            If Stats(K, T) < S.Zb(K) Then
                                                ZbCount += 1
                                                Active(T) = False
                                            ElseIf S.Za(K) <> AppGlobals.MinDoubleLimit Then
                                                If Stats(K, T) > S.Za(K) Then
                                                    ZaCount += 1
                                                    Active(T) = False
                                                End If
                                            End If
                                        ElseIf Stats(K, T) > S.Za(K) Then
                                            ZaCount += 1
                                            Active(T) = False
                                        End If
                                    End If
                            End Select
                        End If
                    End If
                Next T
                ' Each rate is taken over all null trials, and it is sentinel where its boundary
                ' is absent at that look.
                If S.Za(K) <> AppGlobals.MinDoubleLimit Then
                    S.OneMinusAlphaInc(K) = ZaCount / NTrials
                Else
                    S.OneMinusAlphaInc(K) = AppGlobals.MinDoubleLimit
                End If
                If S.Zb(K) <> AppGlobals.MinDoubleLimit Then
                    S.AlphaSpent(K) = ZbCount / NTrials
                Else
                    S.AlphaSpent(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ' The cumulative arrays skip sentinel increments, and a sentinel look keeps the
            ' sentinel instead of a running total.
            ReDim S.OneMinusAlphaCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.OneMinusAlphaInc(K) <> AppGlobals.MinDoubleLimit Then
                    S.OneMinusAlphaCum(K) = 0.0#
                    For T = 1 To K
                        If S.OneMinusAlphaInc(T) <> AppGlobals.MinDoubleLimit Then
                            S.OneMinusAlphaCum(K) = S.OneMinusAlphaCum(K) + S.OneMinusAlphaInc(T)
                        End If
                    Next T
                Else
                    S.OneMinusAlphaCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
            ReDim S.AlphaSpentCum(S.NumLooks)
            For K = 1 To S.NumLooks
                If S.AlphaSpent(K) <> AppGlobals.MinDoubleLimit Then
                    S.AlphaSpentCum(K) = 0.0#
                    For T = 1 To K
                        If S.AlphaSpent(T) <> AppGlobals.MinDoubleLimit Then
                            S.AlphaSpentCum(K) = S.AlphaSpentCum(K) + S.AlphaSpent(T)
                        End If
                    Next T
                Else
                    S.AlphaSpentCum(K) = AppGlobals.MinDoubleLimit
                End If
            Next K
        End Sub

        ''' <summary>
        ''' Builds a scatter plot of the per-look Z boundaries from Bounds and writes it into the
        ''' report. The two-sided case plots plus and minus TwoSidedSigZ as two groups, a design
        ''' without a second boundary plots OneSidedSigZ alone, and otherwise OneSidedSigZ and
        ''' OneSidedFutZ form two groups. SavedTop and SavedLeft hold the global margins while
        ''' rendering and are also returned to the caller.
        ''' </summary>
        Public Sub ShowBoundaryPlot(ByRef PlotData() As Charting2.PlotArrayType, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef Bounds() As GroupSeqBoundaryPlotType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal PlotIndex As Integer, ByVal EditIndex As Integer, ByRef Sheets() As PassStructures.WorksheetData, ByRef Panel As PASS_2010.PanelFrm, ByRef Layout As PassStructures.PlotLayout, ByRef Sections() As PassStructures.SectionListType, ByRef SavedTop As Integer, ByRef SavedLeft As Integer, ByRef Rulers() As PassStructures.RulerType, ByRef Notes() As String, ByRef RulerCount As Integer, ByRef FilePrefix As String)
            Dim Parms As Charting2.SpInParmsType
            Dim Look, NumPoints, RulerIndex, Row As Integer
            Dim MetaNames(1) As String
            Dim XVal, YVal, GroupVal As Double
            ' Two groups for the two-sided case or when S.FutFlag is nonzero, and one group
            ' otherwise.
            If PassT.AltHypo = 3 Then
                Parms.NumGroups = 2
            ElseIf S.FutFlag = 0 Then
                Parms.NumGroups = 1
            Else
                Parms.NumGroups = 2
            End If
            ' NumPoints is the most rows possible. PlotData is filled from row 1, so row 0 stays
            ' unused.
            NumPoints = Parms.NumGroups * S.NumLooks
            ReDim Parms.GroupName(Parms.NumGroups)
            Parms.NumRows = 0
            ReDim PlotData(NumPoints)
            For Look = 1 To S.NumLooks
                If PassT.AltHypo = 3 Then
                    XVal = Look
                    YVal = Bounds(Look).TwoSidedSigZ
                    GroupVal = 1.0#
                    ' A point is added only when none of its values is the sentinel, so looks
                    ' without a boundary are left out and the rows stay packed.
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(987537)
                    End If
                    XVal = Look
                    YVal = -Bounds(Look).TwoSidedSigZ
                    GroupVal = 2.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(987526)
                    End If
                ElseIf S.FutFlag = 0 Then
                    XVal = Look
                    YVal = Bounds(Look).OneSidedSigZ
                    GroupVal = 1.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135956)
                    End If
                Else
                    XVal = Look
                    YVal = Bounds(Look).OneSidedSigZ
                    GroupVal = 1.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135956)
                    End If
                    XVal = Look
                    YVal = Bounds(Look).OneSidedFutZ
                    GroupVal = 2.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135983)
                    End If
                End If
            Next Look
            ' PlotData is trimmed to the rows actually written, so the chart never sees empty
            ' trailing rows.
            ReDim Preserve PlotData(Parms.NumRows)
            Parms.Labels.T = StringTable5.GetResourceId(1136010)
            Parms.Labels.T1 = StringTable5.GetResourceId(1136010)
            Parms.Labels.X = StringTable5.GetResourceId(1107933)
            Parms.Labels.Y = StringTable5.GetResourceId(1136037)
            Parms.Labels.G = StringTable5.GetResourceId(1136066)
            RulerIndex = 1
            ' The metafile name is made unique under FilePrefix, and the same name is passed to
            ' the ruler renderer so the report can find the image.
            MetaNames(1) = FileUtilities.GenerateUniqueName(FilePrefix, StringTable5.GetResourceId(987045))
            Parms.MetaFileName = MetaNames(1)
            ' A nonzero value in the edit sheet opens the interactive scatter-plot dialog first,
            ' passing Parms and PlotData through AppHelpers.DeepClone along with the sheet's
            ' settings string.
            Parms.EditInteractive = CInt(Sheets(EditIndex).Values(0))
            Parms.FormType = 14
            If Parms.EditInteractive <> 0 Then
                Dim PlotForm As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                PlotForm._plotInput.SPL = AppHelpers.DeepClone(Parms)
                PlotForm._plotInput.SPL.GraphicsInitType = 2
                PlotForm._plotInput.InString = CStr(Sheets(PlotIndex).Values(0))
                PlotForm._plotInput.XYData = AppHelpers.DeepClone(PlotData)
                My.Forms.ScatterPlotFrm1.ShowDialog()
                ' Only the settings string comes back, and only when the dialog was not cancelled.
                ' The plot drawn below uses that string.
                If Not My.Forms.ScatterPlotFrm1.Cancelled Then
                    Sheets(PlotIndex).Values(0) = PlotForm._plotInput.InString
                End If
                My.Forms.ScatterPlotFrm1.Dispose()
            End If
            AxisTextDrawing.PreparePlot(Parms, PlotData, Sheets(PlotIndex).Values(0))
            RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, Notes(6))
            Layout.CurrentLine = 1
            Layout.CurrentColumn = 1
            If PassT.ShowReports = 1 Then
                ReportWriter.WriteEmptyRow(Layout)
            End If
            ' The global margins and tab position are changed only for rendering the plot ruler
            ' and are restored right after. Skipping the restore would shift all later report
            ' output.
            SavedLeft = AppGlobals.MarginLeft
            SavedTop = AppGlobals.MarginTop
            AppGlobals.MarginLeft = 0
            AppGlobals.MarginTop = 0
            AppGlobals.ProcessData.TabRow = -1
            AppGlobals.ProcessData.TabColumn = -1
            ReportWriter.FlushPageBreak(Layout)
            ReportWriter.RenderSectionRuler(RulerIndex, StringTable5.GetResourceId(1136010), 4, 4, 1, MetaNames, RulerCount, Notes, Rulers, Sections, Layout)
            AppGlobals.MarginTop = SavedTop
            AppGlobals.MarginLeft = SavedLeft
        End Sub

        ''' <summary>
        ''' Same flow as ShowBoundaryPlot, but it plots per-look significance values: SigP alone, or
        ''' SigP with OneSidedFutP as a second group when the test is not two-sided and S.FutFlag is
        ''' nonzero. The Y-axis label and the ruler title use different resources.
        ''' </summary>
        Public Sub ShowSignificancePlot(ByRef PlotData() As Charting2.PlotArrayType, ByRef PassT As SampleSizeTypes.PassTSimSeqType, ByRef Bounds() As GroupSeqBoundaryPlotType, ByRef S As SampleSizeTypes.SequentialParmsType, ByVal PlotIndex As Integer, ByVal EditIndex As Integer, ByRef Sheets() As PassStructures.WorksheetData, ByRef Panel As PASS_2010.PanelFrm, ByRef Layout As PassStructures.PlotLayout, ByRef Sections() As PassStructures.SectionListType, ByRef SavedTop As Integer, ByRef SavedLeft As Integer, ByRef Rulers() As PassStructures.RulerType, ByRef Notes() As String, ByRef RulerCount As Integer, ByRef FilePrefix As String)
            Dim Parms As Charting2.SpInParmsType
            Dim Look, NumPoints, RulerIndex, Row As Integer
            Dim MetaNames(1) As String
            Dim XVal, YVal, GroupVal As Double
            ' Unlike the boundary plot, the two-sided case has a single group, since SigP is one
            ' value per look for both tails.
            If PassT.AltHypo = 3 Then
                Parms.NumGroups = 1
            ElseIf S.FutFlag = 0 Then
                Parms.NumGroups = 1
            Else
                Parms.NumGroups = 2
            End If
            NumPoints = Parms.NumGroups * S.NumLooks
            ReDim Parms.GroupName(Parms.NumGroups)
            Parms.NumRows = 0
            ReDim PlotData(NumPoints)
            For Look = 1 To S.NumLooks
                ' All three branches plot SigP as group 1, and only the last adds the second
                ' group.
                If PassT.AltHypo = 3 Then
                    XVal = Look
                    YVal = Bounds(Look).SigP
                    GroupVal = 1.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135956)
                    End If
                ElseIf S.FutFlag = 0 Then
                    XVal = Look
                    YVal = Bounds(Look).SigP
                    GroupVal = 1.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135956)
                    End If
                Else
                    XVal = Look
                    YVal = Bounds(Look).SigP
                    GroupVal = 1.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135956)
                    End If
                    XVal = Look
                    YVal = Bounds(Look).OneSidedFutP
                    GroupVal = 2.0#
                    If XVal <> AppGlobals.MinDoubleLimit And YVal <> AppGlobals.MinDoubleLimit And GroupVal <> AppGlobals.MinDoubleLimit Then
                        Parms.NumRows = Parms.NumRows + 1
                        Row = Parms.NumRows
                        PlotData(Row).X = XVal
                        PlotData(Row).Y = YVal
                        PlotData(Row).Group = CInt(GroupVal)
                        Parms.GroupName(CInt(GroupVal)) = StringTable5.GetResourceId(1135983)
                    End If
                End If
            Next Look
            ReDim Preserve PlotData(Parms.NumRows)
            Parms.Labels.T = StringTable5.GetResourceId(1136010)
            Parms.Labels.T1 = StringTable5.GetResourceId(1136010)
            Parms.Labels.X = StringTable5.GetResourceId(1107933)
            Parms.Labels.Y = StringTable5.GetResourceId(1121193)
            Parms.Labels.G = StringTable5.GetResourceId(1136066)
            RulerIndex = 1
            MetaNames(1) = FileUtilities.GenerateUniqueName(FilePrefix, StringTable5.GetResourceId(987045))
            Parms.MetaFileName = MetaNames(1)
            Parms.EditInteractive = CInt(Sheets(EditIndex).Values(0))
            Parms.FormType = 14
            ' The interactive edit path is identical to the boundary plot's: copies go to the
            ' dialog, and the settings string is kept only when the dialog is not cancelled.
            If Parms.EditInteractive <> 0 Then
                Dim PlotForm As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                PlotForm._plotInput.SPL = AppHelpers.DeepClone(Parms)
                PlotForm._plotInput.SPL.GraphicsInitType = 2
                PlotForm._plotInput.InString = CStr(Sheets(PlotIndex).Values(0))
                PlotForm._plotInput.XYData = AppHelpers.DeepClone(PlotData)
                My.Forms.ScatterPlotFrm1.ShowDialog()
                If Not My.Forms.ScatterPlotFrm1.Cancelled Then
                    Sheets(PlotIndex).Values(0) = PlotForm._plotInput.InString
                End If
                My.Forms.ScatterPlotFrm1.Dispose()
            End If
            AxisTextDrawing.PreparePlot(Parms, PlotData, Sheets(PlotIndex).Values(0))
            RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, Notes(6))
            Layout.CurrentLine = 1
            Layout.CurrentColumn = 1
            If PassT.ShowReports = 1 Then
                ReportWriter.WriteEmptyRow(Layout)
            End If
            ' Margins are saved into the ByRef arguments, zeroed for rendering, and restored
            ' afterwards, exactly as in the boundary plot.
            SavedLeft = AppGlobals.MarginLeft
            SavedTop = AppGlobals.MarginTop
            AppGlobals.MarginLeft = 0
            AppGlobals.MarginTop = 0
            AppGlobals.ProcessData.TabRow = -1
            AppGlobals.ProcessData.TabColumn = -1
            ReportWriter.FlushPageBreak(Layout)
            ' The ruler title resource differs from the one used by the boundary plot, while the
            ' metafile prefix resource is shared.
            ReportWriter.RenderSectionRuler(RulerIndex, StringTable5.GetResourceId(1136093), 4, 4, 1, MetaNames, RulerCount, Notes, Rulers, Sections, Layout)
            AppGlobals.MarginTop = SavedTop
            AppGlobals.MarginLeft = SavedLeft
        End Sub
#End Region

    End Module
End Namespace
