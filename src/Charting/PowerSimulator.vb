Namespace Charting
Module PowerSimulator
    ''' <summary>
    ''' Prepares SimM1 and the four simulation records for a paired-difference run. GrpPrm rows 1,
    ''' 2, 4, 5 and 6 of column GrpIdx supply the two means, alpha, beta and N, and rows 1, 2, 3, 7,
    ''' 8 and 9 supply the design values. Ends by replacing rows 1 and 2 with the mean differences
    ''' implied by the updated mixtures.
    ''' </summary>
    Sub SimulateFourArmPower(ByRef BLoop As Integer, ByRef CntOK As Integer, ByRef GrpIdx As Integer, _
                   ByRef SimM1 As SimulationMethods.PASSM1SimType, _
                   ByRef GrpPrm(,) As Double, ByRef Sim() As SimulationMethods.SimDataType, ByRef PassT As SampleSizeTypes.PassTSimType)
        ' Both counters are handed back to the caller as zero.
        BLoop = 0
        CntOK = 0
        SimM1.Mean1 = GrpPrm(1, GrpIdx)
        SimM1.Mean2 = GrpPrm(2, GrpIdx)
        ' D0 comes from the means as read from GrpPrm, before rows 1 and 2 are overwritten at the
        ' end of this routine, and it is not recomputed from the estimated means.
        SimM1.D0 = SimM1.Mean2 - SimM1.Mean1
        SimM1.Alpha = GrpPrm(4, GrpIdx)
        SimM1.Beta = GrpPrm(5, GrpIdx)
        SimM1.N1 = GrpPrm(6, GrpIdx)
        ' Keeps N at least 1, so that the trial routines get N >= 1 from CInt and
        ' ComputeCriticalValues gets N - 1 >= 0 degrees of freedom; an input of 0.4 becomes 1.
        If SimM1.N1 < 1.0# Then
            SimM1.N1 = 1.0#
        End If

        ' ReDim resets X to indices 0..LenParms, all zero, so a slot whose flags are all zero
        ' stays 0. LenParms must be at least the highest flagged slot (5 here), and at least every
        ' nonzero DType met later in CopyDesignToComponents, or the indexing fails.
        ReDim SimM1.X(PassT.Sim(1).P.LenParms)
        ' A slot is loaded when any of the four records flags it: P(1) flags of 0, 0, 1, 0 combine
        ' to nonzero, so X(1) takes row 1.
        If (PassT.Sim(0).P.P(1) Or PassT.Sim(1).P.P(1) Or Sim(0).P.P(1) Or Sim(1).P.P(1)) <> 0 Then
            SimM1.X(1) = GrpPrm(1, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(2) Or PassT.Sim(1).P.P(2) Or Sim(0).P.P(2) Or Sim(1).P.P(2)) <> 0 Then
            SimM1.X(2) = GrpPrm(2, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(3) Or PassT.Sim(1).P.P(3) Or Sim(0).P.P(3) Or Sim(1).P.P(3)) <> 0 Then
            SimM1.X(3) = GrpPrm(3, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(4) Or PassT.Sim(1).P.P(4) Or Sim(0).P.P(4) Or Sim(1).P.P(4)) <> 0 Then
            ' Slots 4 and 5 come from rows 7 and 8, because rows 4 to 6 hold alpha, beta and N.
            SimM1.X(4) = GrpPrm(7, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(5) Or PassT.Sim(1).P.P(5) Or Sim(0).P.P(5) Or Sim(1).P.P(5)) <> 0 Then
            SimM1.X(5) = GrpPrm(8, GrpIdx)
        End If
        ' Unlike the five slots, the correlation is taken from row 9 whatever the flags say.
        SimM1.Corr = GrpPrm(9, GrpIdx)
        SimM1.Power = 1.0# - SimM1.Beta

        ' Fills Alpha1, Xa, CSLow and CSHi from Alpha, N1 and the hypothesis direction; the trial
        ' routines compare their statistics against these.
        Call ComputeCriticalValues(SimM1.Alpha, SimM1.Alpha1, SimM1.N1, SimM1.Xa, SimM1.CSLow, SimM1.CSHi, PassT)
        ' Both fields are set to the same lower-limit value.
        SimM1.Old1 = AppGlobals.MinDoubleLimit
        SimM1.Old2 = AppGlobals.MinDoubleLimit

        ' X must be complete before this copy, and the copy must come before the mean estimates
        ' below, which read the updated parameters and normalized weights.
        Call CopyDesignToComponents(SimM1, Sim(0))
        Call CopyDesignToComponents(SimM1, Sim(1))
        Call CopyDesignToComponents(SimM1, PassT.Sim(0))
        Call CopyDesignToComponents(SimM1, PassT.Sim(1))

        ' Mean2 becomes the A-minus-B mean difference of the index-1 pair and Mean1 that of the
        ' index-0 pair. For example, MeanA1 = 5 and MeanB1 = 3 give Mean2 = 2, and MeanA0 = MeanB0
        ' = 4 give Mean1 = 0, which the trials then use as the hypothesized value.
        SimM1.MeanA1 = Sampler.EstimateMixtureMean(PassT.Sim(1))
        SimM1.MeanB1 = Sampler.EstimateMixtureMean(Sim(1))
        SimM1.MeanA0 = Sampler.EstimateMixtureMean(PassT.Sim(0))
        SimM1.MeanB0 = Sampler.EstimateMixtureMean(Sim(0))
        SimM1.Mean2 = SimM1.MeanA1 - SimM1.MeanB1
        SimM1.Mean1 = SimM1.MeanA0 - SimM1.MeanB0
        ' Overwrites the inputs, so calling this again for the same GrpIdx would load these
        ' differences into X(1) and X(2) instead of the original means.
        GrpPrm(1, GrpIdx) = SimM1.Mean1
        GrpPrm(2, GrpIdx) = SimM1.Mean2
    End Sub

    ''' <summary>
    ''' Runs PassT.Sim(1).N paired-difference trials and tallies, per active test, how often it
    ''' fails to reject on index-1 data (type II) and on index-0 data. SimM1 must already be
    ''' prepared by SimulateFourArmPower, and frmPanel receives progress text.
    ''' </summary>
    Sub RunPowerTrials(ByRef SampleA1() As Double, ByRef SampleA0() As Double, ByRef SampleB1() As Double, ByRef SampleB0() As Double, _
                       ByRef SimM1 As SimulationMethods.PASSM1SimType, ByRef PassT As SampleSizeTypes.PassTSimType, _
                       ByRef Sim() As SimulationMethods.SimDataType, ByRef frmPanel As PASS_2010.PanelFrm)
        Dim PValue As Double
        Dim Diff0(), Diff1() As Double
        Dim ScaleVal, ZVal, ZAux As Double
        Dim ProbCrit As SampleSizeTypes.WilcoxonType
        Dim Temp, BNBS1, ANBS1, FixedAdjFactor As Double
        Dim I, J As Integer
        Dim BTemp As Double
        Dim N As Integer

        'Local variables to track the outcomes of the decisions being
        'compared to parameter alpha or parameter beta.

        Dim NBetaCnt(0 To PassT.NumTests - 1) As Integer  'Trials: Type II error statistics
        ' Both arrays count trials in which a test does not reject: NBetaCnt on the index-1
        ' samples and NAlphaCnt on the index-0 samples. After the loop they are turned into beta,
        ' power and alpha.
        Dim NAlphaCnt(0 To PassT.NumTests - 1) As Integer 'Trials: Type I error statistics

        ' One slot per test, indices 0..NumTests-1, zeroed by ReDim before any rates are stored.
        ReDim SimM1.H.AlphaTrial(PassT.NumTests - 1)
        ReDim SimM1.H.BetaTrial(PassT.NumTests - 1)
        ReDim SimM1.H.PowerTrial(PassT.NumTests - 1)

        ' CInt rounds to the nearest integer with ties to even, so N1 = 12.5 gives 12 and 13.5
        ' gives 14.
        N = CInt(SimM1.N1)
        ' BTemp is the index-0 mean difference found at setup, and it is passed to every test as
        ' the hypothesized value.
        BTemp = SimM1.Mean1
        Temp = BTemp - SimM1.Mean2

        ' NCnt is reset here and counts finished trials, so it serves as the denominator for the
        ' rates at the end.
        PassT.Sim(1).NCnt = 0
        For I = 1 To PassT.Sim(1).N
            ' Progress text is refreshed at trials 50, 100, 150 and so on.
            If I Mod 50 = 0 Then
                RichTextFormatter.SetFormattedText(frmPanel.RichTextBox_Notes, StringTable5.GetResourceId(1053069) & I & StringTable5.GetResourceId(101143) & PassT.Sim(1).N & StringTable5.GetResourceId(1053092) & N)
                AppHelpers.ShowErrorInReport()
            End If

            ' Fresh samples are drawn for both configurations on each trial, and every active test
            ' in that trial sees the same Diff1 and Diff0.
            Call Sampler.ComputeDifferences(N, PassT.Sim(1), Sim(1), SampleA1, SampleB1, Diff1)
            Call Sampler.ComputeDifferences(N, PassT.Sim(0), Sim(0), SampleA0, SampleB0, Diff0)
            PassT.Sim(1).NCnt += 1
            ' An inactive test keeps both counts at zero, so with NCnt > 0 it reports beta 0,
            ' power 1 and alpha 1.
            For J = 0 To PassT.NumTests - 1
                If PassT.TestActive(J) Then
                    Select Case J
                        Case 0
                            ' Counts a non-rejection when ZVal misses the rejection region: above
                            ' -|Xa| for a lower-tailed test, below |Xa| for an upper-tailed test,
                            ' and |ZVal| < |Xa| for a two-sided test. With Xa = 2 and ZVal = 1.5,
                            ' a two-sided trial counts as a miss.
                            Call SimulationMethods.ComputeEffectEstimate(0, N, BTemp, Diff1, ZVal, ZAux)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If -Math.Abs(SimM1.Xa) < ZVal Then
                                        NBetaCnt(J) += 1
                                    End If
                                Case 1  'upper-tailed test
                                    If Math.Abs(SimM1.Xa) > ZVal Then
                                        NBetaCnt(J) += 1
                                    End If
                                Case Else
                                    If Math.Abs(ZVal) < Math.Abs(SimM1.Xa) Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call SimulationMethods.ComputeEffectEstimate(0, N, BTemp, Diff0, ZVal, ZAux)
                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If -Math.Abs(SimM1.Xa) < ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If
                                Case 1  'upper-tailed test
                                    If Math.Abs(SimM1.Xa) > ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If
                                Case Else
                                    If Math.Abs(ZVal) < Math.Abs(SimM1.Xa) Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select

                        Case 1
                            ' Reset first so that no field left from the previous trial or test
                            ' carries into this call, then set HypoProb and AltHypo, since the
                            ' reset would clear them.
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo

                            ' Mode 0 fills ZccProb with p-values; the trial counts as a miss when
                            ' Alpha is below the p-value for the chosen tail. For example, Alpha
                            ' 0.05 and a p-value of 0.12 give a miss.
                            Call RankTests.ComputeWilcoxonTest(0, N, Diff1, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Lower Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Upper Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < ProbCrit.ZccProb.Both Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo
                            ' The same test on the index-0 differences feeds the alpha tally.
                            Call RankTests.ComputeWilcoxonTest(0, N, Diff0, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Lower Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Upper Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < ProbCrit.ZccProb.Both Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select

                        Case 2
                            ' ----> Binomial test
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo
                            ' Mode 1 fills BinomProb. The lower-tailed branch reads
                            ' BinomProb.Upper and the upper-tailed branch reads BinomProb.Lower,
                            ' which is the reverse of the ZccProb pairing above; both hypothesis
                            ' blocks use the same pairing and must stay in step.
                            Call RankTests.ComputeWilcoxonTest(1, N, Diff1, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Upper Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Lower Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < (ProbCrit.BinomProb.Both) Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo
                            Call RankTests.ComputeWilcoxonTest(1, N, Diff0, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Upper Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Lower Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < (ProbCrit.BinomProb.Both) Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select

                        Case 3
                            ' Both calls take the resample count from PassT.Sim(1).NBS, so the
                            ' index-0 data are resampled the same number of times as the index-1
                            ' data.
                            Call SimulationMethods.ComputeRandomizationPValue(N, PassT.Sim(1).NBS, PassT.AltHypo, BTemp, Diff1, PValue)
                            If SimM1.Alpha < PValue Then
                                NBetaCnt(J) += 1
                            End If

                            'Hypo A
                            Call SimulationMethods.ComputeRandomizationPValue(N, PassT.Sim(1).NBS, PassT.AltHypo, BTemp, Diff0, PValue)
                            If SimM1.Alpha < PValue Then
                                NAlphaCnt(J) += 1
                            End If

                        Case 4 '----- interval test for mean difference
                            ' Runs only for a positive hypothesized value. When BTemp <= 0, the
                            ' else branch adds one to both tallies on every trial, so this test
                            ' reports power 0 and alpha 0.
                            If BTemp > 0 Then
                                ' Mode 1 gives a statistic that is compared with the chi-square
                                ' quantiles from ComputeCriticalValues. In the upper-tailed case
                                ' CSLow holds the 1 - Alpha quantile, which is why that case
                                ' counts a miss below CSLow.
                                Call SimulationMethods.ComputeEffectEstimate(1, N, BTemp, Diff1, ZVal, ZAux)

                                Select Case PassT.AltHypo
                                    Case 2
                                        If SimM1.CSLow < ZVal Then
                                            NBetaCnt(J) += 1
                                        End If

                                    Case 1
                                        If SimM1.CSLow > ZVal Then
                                            NBetaCnt(J) += 1
                                        End If

                                    Case Else
                                        ' Two-sided misses are strictly inside (CSLow, CSHi), so
                                        ' the endpoints count as rejections: with CSLow 10 and
                                        ' CSHi 30, ZVal = 30 is a rejection.
                                        If SimM1.CSLow < ZVal And ZVal < SimM1.CSHi Then
                                            NBetaCnt(J) += 1
                                        End If
                                End Select

                                'Hypo A
                                Call SimulationMethods.ComputeEffectEstimate(1, N, BTemp, Diff0, ZVal, ZAux)
                                Select Case PassT.AltHypo
                                    Case 2
                                        If SimM1.CSLow < ZVal Then
                                            NAlphaCnt(J) += 1
                                        End If

                                    Case 1
                                        If SimM1.CSLow > ZVal Then
                                            NAlphaCnt(J) += 1
                                        End If

                                    Case Else
                                        If SimM1.CSLow < ZVal And ZVal < SimM1.CSHi Then
                                            NAlphaCnt(J) += 1
                                        End If
                                End Select
                            Else
                                'Add Miss to beta count.
                                NBetaCnt(J) += 1

                                'Add Hit to alpha count
                                NAlphaCnt(J) += 1
                            End If

                        Case 5
                            'Loc test (mean)
                            Call SimulationMethods.ComputeEffectEstimate(2, N, BTemp, Diff1, ZVal, ScaleVal)
                            ' Mode 2 returns a scale estimate in ScaleVal, and the factor is 2N
                            ' times that scale: N = 10 and ScaleVal = 1.5 give 30.
                            ' ComputeTailProbability with first argument 0 gives the bound a
                            ' lower-tailed test must stay above, and with 1 the bound an
                            ' upper-tailed test must stay below.
                            FixedAdjFactor = (N + N) * ScaleVal
                            Select Case PassT.AltHypo
                                Case 2
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case 1
                                    ANBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 > ZVal Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case Else
                                    ' The two-sided case splits Alpha between the ends, for
                                    ' example 0.05 into 0.025 for each bound, and counts a miss
                                    ' when ZVal lies strictly between them.
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    BNBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal And ZVal < BNBS1 Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call SimulationMethods.ComputeEffectEstimate(2, N, BTemp, Diff0, ZVal, ScaleVal)
                            ' Scale and factor are recomputed from Diff0, so the index-0 bounds
                            ' depend on the index-0 sample, not on the index-1 one.
                            FixedAdjFactor = (N + N) * ScaleVal
                            Select Case PassT.AltHypo
                                Case 2
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case 1
                                    ANBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 > ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case Else
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    BNBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal And ZVal < BNBS1 Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select
                    End Select
                End If
            Next J

        Next I

        'Prepare for Power Calculations
        If PassT.Sim(1).NCnt > 0 Then
            ' Rates are tallies over completed trials: NCnt = 1000 with 200 misses gives beta 0.2
            ' and power 0.8.
            For J = 0 To PassT.NumTests - 1
                SimM1.H.BetaTrial(J) = NBetaCnt(J) / PassT.Sim(1).NCnt
                SimM1.H.PowerTrial(J) = 1.0# - SimM1.H.BetaTrial(J)
                ' Alpha is the rejection rate on index-0 data, so 950 non-rejections out of 1000
                ' give 0.05.
                SimM1.H.AlphaTrial(J) = 1.0# - NAlphaCnt(J) / PassT.Sim(1).NCnt
            Next J
        Else
            ' With no trials (PassT.Sim(1).N below 1) every rate is set to the lower-limit value
            ' instead of being divided by zero.
            For J = 0 To PassT.NumTests - 1
                SimM1.H.BetaTrial(J) = AppGlobals.MinDoubleLimit
                SimM1.H.PowerTrial(J) = AppGlobals.MinDoubleLimit
                SimM1.H.AlphaTrial(J) = AppGlobals.MinDoubleLimit
            Next J
        End If
    End Sub

    ''' <summary>
    ''' Prepares SimM1 and the two PassT records for a single-sample run. It reads the same GrpPrm
    ''' rows as SimulateFourArmPower, but checks only two flag sets, fills six slots, sets no
    ''' correlation, and writes back plain mixture means instead of differences.
    ''' </summary>
    Sub SimulateTwoArmPower(ByRef BLoop As Integer, ByRef CntOK As Integer, ByRef GrpIdx As Integer, _
                  ByRef SimM1 As SimulationMethods.PASSM1SimType, _
                  ByRef GrpPrm(,) As Double, ByRef PassT As SampleSizeTypes.PassTSimType)
        BLoop = 0
        CntOK = 0
        SimM1.Mean1 = GrpPrm(1, GrpIdx)
        SimM1.Mean2 = GrpPrm(2, GrpIdx)
        SimM1.D0 = SimM1.Mean2 - SimM1.Mean1
        SimM1.Alpha = GrpPrm(4, GrpIdx)
        SimM1.Beta = GrpPrm(5, GrpIdx)
        SimM1.N1 = GrpPrm(6, GrpIdx)
        If SimM1.N1 < 1.0# Then
            SimM1.N1 = 1.0#
        End If

        ' Slots 1 to 6 come from rows 1, 2, 3, 7, 8 and 9; here row 9 goes to X(6), whereas the
        ' four-arm routine puts it into Corr.
        ReDim SimM1.X(PassT.Sim(1).P.LenParms)
        If (PassT.Sim(0).P.P(1) Or PassT.Sim(1).P.P(1)) <> 0 Then
            SimM1.X(1) = GrpPrm(1, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(2) Or PassT.Sim(1).P.P(2)) <> 0 Then
            SimM1.X(2) = GrpPrm(2, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(3) Or PassT.Sim(1).P.P(3)) <> 0 Then
            SimM1.X(3) = GrpPrm(3, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(4) Or PassT.Sim(1).P.P(4)) <> 0 Then
            SimM1.X(4) = GrpPrm(7, GrpIdx)
        End If
        If (PassT.Sim(0).P.P(5) Or PassT.Sim(1).P.P(5)) <> 0 Then
            SimM1.X(5) = GrpPrm(8, GrpIdx)
        End If
        ' When P(6) is flagged, LenParms must be at least 6 for X(6) to exist.
        If (PassT.Sim(0).P.P(6) Or PassT.Sim(1).P.P(6)) <> 0 Then
            SimM1.X(6) = GrpPrm(9, GrpIdx)
        End If
        SimM1.Power = 1.0# - SimM1.Beta

        Call ComputeCriticalValues(SimM1.Alpha, SimM1.Alpha1, SimM1.N1, SimM1.Xa, SimM1.CSLow, SimM1.CSHi, PassT)
        SimM1.Old1 = AppGlobals.MinDoubleLimit
        SimM1.Old2 = AppGlobals.MinDoubleLimit

        ' Only the two PassT records are updated, and this must happen before the means below are
        ' estimated from them.
        Call CopyDesignToComponents(SimM1, PassT.Sim(0))
        Call CopyDesignToComponents(SimM1, PassT.Sim(1))

        ' These are the means of each mixture itself, so the BTemp later used by
        ' RunPowerTrialsForDesign is the index-0 mean.
        SimM1.Mean2 = Sampler.EstimateMixtureMean(PassT.Sim(1))
        SimM1.Mean1 = Sampler.EstimateMixtureMean(PassT.Sim(0))
        GrpPrm(1, GrpIdx) = SimM1.Mean1
        GrpPrm(2, GrpIdx) = SimM1.Mean2
    End Sub

    ''' <summary>
    ''' Derives from Alpha and N the adjusted level Alpha1, the t critical value Xa, and chi-square
    ''' bounds CSLow and CSHi, according to PassT.AltHypo (2 for lower-tailed, 1 for upper-tailed,
    ''' anything else for two-sided).
    ''' </summary>
    Sub ComputeCriticalValues(ByRef Alpha As Double, ByRef Alpha1 As Double, ByRef N As Double, ByRef Xa As Double, _
                              ByRef CSLow As Double, ByRef CSHi As Double, ByRef PassT As SampleSizeTypes.PassTSimType)
        Dim TDF As Double
        ' The chi-square degrees of freedom are twice N: N = 10 gives 20.
        Dim DF As Double = N + N
        Dim TVal As Double

        Select Case PassT.AltHypo
            Case 2  'lower-tailed test
                ' In the lower-tailed case the t quantile is taken at 1 - Alpha (0.95 for Alpha
                ' 0.05) and the chi-square bound at Alpha.
                Alpha1 = 1.0# - Alpha
                CSLow = SpecialFunctions2.ChiSquareQuantile(Alpha, DF)
            Case 1  'upper-tailed test
                Alpha1 = Alpha
                CSLow = SpecialFunctions2.ChiSquareQuantile(1.0# - Alpha, DF)
            Case Else
                Alpha1 = Alpha / 2.0#
                CSLow = SpecialFunctions2.ChiSquareQuantile(Alpha1, DF)
                ' CSHi is set only for two-sided tests; one-tailed calls leave the caller's value
                ' unchanged, and the trial routines read CSHi only in the two-sided branch.
                CSHi = SpecialFunctions2.ChiSquareQuantile(1.0# - Alpha1, DF)
        End Select

        ' N = 1, the smallest value the setup routines allow, gives zero t degrees of freedom.
        TDF = N - 1.0#
        TVal = SpecialFunctions2.StudentTQuantile(Alpha1, TDF)
        Select Case PassT.AltHypo
            Case 1, 2
                ' One-tailed tests keep the signed quantile and two-sided tests its magnitude;
                ' test 0 in the trial routines applies Math.Abs to Xa either way.
                Xa = TVal
            Case Else
                Xa = Math.Abs(TVal)
        End Select
    End Sub

    ''' <summary>
    ''' Runs the same six-test tally as RunPowerTrials on single samples drawn from each PassT
    ''' record, after SimulateTwoArmPower has prepared SimM1.
    ''' </summary>
    Sub RunPowerTrialsForDesign(ByRef SimM1 As SimulationMethods.PASSM1SimType, ByRef PassT As SampleSizeTypes.PassTSimType, _
                                ByRef frmPanel As PASS_2010.PanelFrm)
        Dim PValue, ScaleVal, ZVal, ZAux As Double
        Dim ProbCrit As SampleSizeTypes.WilcoxonType
        Dim Means0(), Means1() As Double
        Dim Temp, BNBS1, ANBS1, FixedAdjFactor As Double
        Dim I, J As Integer
        Dim BTemp As Double
        ' CInt rounds half to even, as in RunPowerTrials.
        Dim N As Integer = CInt(SimM1.N1)

        'Local variables to track the outcomes of the decisions being
        'compared to parameter alpha or parameter beta.

        Dim NBetaCnt(0 To PassT.NumTests - 1) As Integer  'Trials: Type II error statistics
        Dim NAlphaCnt(0 To PassT.NumTests - 1) As Integer 'Trials: Type I error statistics

        ReDim SimM1.H.AlphaTrial(PassT.NumTests - 1)
        ReDim SimM1.H.BetaTrial(PassT.NumTests - 1)
        ReDim SimM1.H.PowerTrial(PassT.NumTests - 1)

        BTemp = SimM1.Mean1
        Temp = BTemp - SimM1.Mean2

        For I = 1 To PassT.Sim(1).N
            ' Progress text is refreshed every 10 trials here, not every 50.
            If I Mod 10 = 0 Then
                RichTextFormatter.SetFormattedText(frmPanel.RichTextBox_Notes, StringTable5.GetResourceId(1053069) & I & StringTable5.GetResourceId(101143) & PassT.Sim(1).N & StringTable5.GetResourceId(1053092) & N)
                AppHelpers.ShowErrorInReport()
            End If

            ' Each record is sampled on its own, with no A/B pairing; Means1 feeds the type II
            ' tally and Means0 the alpha tally.
            Call Sampler.FillMeanSamples(N, PassT.Sim(1), Means1)
            Call Sampler.FillMeanSamples(N, PassT.Sim(0), Means0)
            ' The per-test logic matches RunPowerTrials branch for branch, so a change to one
            ' routine's decision rules must be repeated in the other.
            For J = 0 To PassT.NumTests - 1
                If PassT.TestActive(J) Then
                    Select Case J
                        Case 0
                            Call SimulationMethods.ComputeEffectEstimate(0, N, BTemp, Means1, ZVal, ZAux)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If -Math.Abs(SimM1.Xa) < ZVal Then
                                        NBetaCnt(J) += 1
                                    End If
                                Case 1  'upper-tailed test
                                    If Math.Abs(SimM1.Xa) > ZVal Then
                                        NBetaCnt(J) += 1
                                    End If
                                Case Else
                                    If Math.Abs(ZVal) < Math.Abs(SimM1.Xa) Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call SimulationMethods.ComputeEffectEstimate(0, N, BTemp, Means0, ZVal, ZAux)
                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If -Math.Abs(SimM1.Xa) < ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If
                                Case 1  'upper-tailed test
                                    If Math.Abs(SimM1.Xa) > ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If
                                Case Else
                                    If Math.Abs(ZVal) < Math.Abs(SimM1.Xa) Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select

                        Case 1
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo

                            Call RankTests.ComputeWilcoxonTest(0, N, Means1, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Lower Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Upper Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < ProbCrit.ZccProb.Both Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo
                            Call RankTests.ComputeWilcoxonTest(0, N, Means0, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Lower Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.ZccProb.Upper Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < ProbCrit.ZccProb.Both Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select

                        Case 2
                            ' ----> Binomial test
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo
                            Call RankTests.ComputeWilcoxonTest(1, N, Means1, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Upper Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Lower Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < (ProbCrit.BinomProb.Both) Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call RankTests.ResetWilcoxonResult(ProbCrit)
                            ProbCrit.HypoProb = 0.5
                            ProbCrit.AltHypo = PassT.AltHypo
                            Call RankTests.ComputeWilcoxonTest(1, N, Means0, BTemp, ProbCrit)

                            Select Case PassT.AltHypo
                                Case 2  'lower-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Upper Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case 1  'upper-tailed test
                                    If SimM1.Alpha < ProbCrit.BinomProb.Lower Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case Else
                                    If SimM1.Alpha < (ProbCrit.BinomProb.Both) Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select

                        Case 3
                            ' As in the paired routine, both calls use the index-1 resample count
                            ' NBS.
                            Call SimulationMethods.ComputeRandomizationPValue(N, PassT.Sim(1).NBS, PassT.AltHypo, BTemp, Means1, PValue)
                            If SimM1.Alpha < PValue Then
                                NBetaCnt(J) += 1
                            End If

                            'Hypo A
                            Call SimulationMethods.ComputeRandomizationPValue(N, PassT.Sim(1).NBS, PassT.AltHypo, BTemp, Means0, PValue)
                            If SimM1.Alpha < PValue Then
                                NAlphaCnt(J) += 1
                            End If

                        Case 4 '----- interval test for mean difference
                            ' A non-positive BTemp again records a miss in both tallies on every
                            ' trial, which gives power 0 and alpha 0 for this test.
                            If BTemp > 0 Then
                                Call SimulationMethods.ComputeEffectEstimate(1, N, BTemp, Means1, ZVal, ZAux)

                                Select Case PassT.AltHypo
                                    Case 2
                                        If SimM1.CSLow < ZVal Then
                                            NBetaCnt(J) += 1
                                        End If
                                    Case 1
                                        If SimM1.CSLow > ZVal Then
                                            NBetaCnt(J) += 1
                                        End If
                                    Case Else
                                        If SimM1.CSLow < ZVal And ZVal < SimM1.CSHi Then
                                            NBetaCnt(J) += 1
                                        End If
                                End Select

                                'Hypo A
                                Call SimulationMethods.ComputeEffectEstimate(1, N, BTemp, Means0, ZVal, ZAux)
                                Select Case PassT.AltHypo
                                    Case 2
                                        If SimM1.CSLow < ZVal Then
                                            NAlphaCnt(J) += 1
                                        End If

                                    Case 1
                                        If SimM1.CSLow > ZVal Then
                                            NAlphaCnt(J) += 1
                                        End If

                                    Case Else
                                        If SimM1.CSLow < ZVal And ZVal < SimM1.CSHi Then
                                            NAlphaCnt(J) += 1
                                        End If
                                End Select
                            Else
                                'Add Miss to beta count.
                                NBetaCnt(J) += 1

                                'Add Hit to alpha count
                                NAlphaCnt(J) += 1
                            End If

                        Case 5
                            'Loc test (mean)
                            Call SimulationMethods.ComputeEffectEstimate(2, N, BTemp, Means1, ZVal, ScaleVal)
                            FixedAdjFactor = (N + N) * ScaleVal
                            Select Case PassT.AltHypo
                                Case 2
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case 1
                                    ANBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 > ZVal Then
                                        NBetaCnt(J) += 1
                                    End If

                                Case Else
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    BNBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal And ZVal < BNBS1 Then
                                        NBetaCnt(J) += 1
                                    End If
                            End Select

                            'Hypo A
                            Call SimulationMethods.ComputeEffectEstimate(2, N, BTemp, Means0, ZVal, ScaleVal)
                            FixedAdjFactor = (N + N) * ScaleVal
                            Select Case PassT.AltHypo
                                Case 2
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case 1
                                    ANBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha, ScaleVal, FixedAdjFactor)
                                    If ANBS1 > ZVal Then
                                        NAlphaCnt(J) += 1
                                    End If

                                Case Else
                                    ANBS1 = DistributionFit.ComputeTailProbability(0, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    BNBS1 = DistributionFit.ComputeTailProbability(1, SimM1.Alpha / 2, ScaleVal, FixedAdjFactor)
                                    If ANBS1 < ZVal And ZVal < BNBS1 Then
                                        NAlphaCnt(J) += 1
                                    End If
                            End Select
                    End Select
                End If
            Next J

        Next I

        'Prepare for Power Calculations
        For J = 0 To PassT.NumTests - 1
            ' The denominator is the requested trial count PassT.Sim(1).N, not a counted NCnt, and
            ' there is no lower-limit fallback branch.
            SimM1.H.BetaTrial(J) = NBetaCnt(J) / PassT.Sim(1).N
            SimM1.H.PowerTrial(J) = 1.0# - SimM1.H.BetaTrial(J)
            SimM1.H.AlphaTrial(J) = 1.0# - NAlphaCnt(J) / PassT.Sim(1).N
        Next J
    End Sub

    ''' <summary>
    ''' Returns in ZCrit a critical quantile times the ratio from ModelEvaluator.ComputeRatio,
    ''' divided by the square root of Separation. The quantile is taken at 1 - (1 - Alpha)/2, so
    ''' Alpha = 0.95 gives 0.975.
    ''' </summary>
    Sub ComputeStandardError(ByRef ZCrit As Double, ByRef Alpha As Double, ByRef Separation As Double, ByRef s As Double, ByRef SSep As PassStructures.ReportSettings)
        Dim LambdaP, T, TM1 As Double
        Dim n As Integer

        ' DistType 0 selects a t quantile with Separation - 1 degrees of freedom; any other value
        ' selects the normal quantile.
        n = SSep.DistType
        Select Case n
            Case 0
                TM1 = Separation - 1.0#
                LambdaP = ModelEvaluator.ComputeRatio(s, Separation, SSep.RatioParm)
                ' Separation acts as a count: with 16, the t quantile has 15 degrees of freedom
                ' and the divisor in ZCrit is 4.
                T = SpecialFunctions2.StudentTQuantile(1.0# - (1.0# - Alpha) / 2.0#, TM1)
            Case Else
                LambdaP = ModelEvaluator.ComputeRatio(s, Separation, SSep.RatioParm)
                T = SpecialFunctions2.NormalQuantileIterative(1.0# - (1.0# - Alpha) / 2.0#)
        End Select
        ' ZCrit = T * LambdaP / 4 in the example above; Separation must be positive for the square
        ' root and the division to give a finite result.
        ZCrit = T * LambdaP / Math.Sqrt(Separation)
    End Sub

    ''' <summary>
    ''' Pushes the design values in SimM1.X into every parameter and component weight of SimData
    ''' whose DType is nonzero, then normalizes the weights. DType 0 keeps the stored value, and a
    ''' nonzero DType is an index into X, so each one must be within the bounds of X.
    ''' </summary>
    Sub CopyDesignToComponents(ByRef SimM1 As SimulationMethods.PASSM1SimType, ByRef SimData As SimulationMethods.SimDataType)
        Dim CompIdx, DistIdx, DType, ParmIdx As Integer

        For CompIdx = 1 To SimData.NComps
            For DistIdx = 1 To SimData.Comp(CompIdx).NDist
                For ParmIdx = 1 To SimData.Comp(CompIdx).Dist(DistIdx).NParms
                    DType = SimData.Comp(CompIdx).Dist(DistIdx).Parms(ParmIdx).DType
                    ' A parameter with DType 4 takes X(4), which the setup routines load from
                    ' GrpPrm row 7.
                    If DType <> 0 Then
                        SimData.Comp(CompIdx).Dist(DistIdx).Parms(ParmIdx).D = SimM1.X(DType)
                    End If
                Next ParmIdx
            Next DistIdx
            ' Each component's weight is linked the same way, after all of its distributions'
            ' parameters.
            DType = SimData.Comp(CompIdx).Weight.DType
            If DType <> 0 Then
                SimData.Comp(CompIdx).Weight.D = SimM1.X(DType)
            End If
        Next CompIdx
        ' Normalization runs once, after every weight has been replaced, so that it sees the full
        ' set of new weights.
        Call Sampler.NormalizeWeights(SimData)
    End Sub

    ''' <summary>
    ''' Same walk as CopyDesignToComponents for the PASSM1SimTypeb record; the three copies must
    ''' stay in step when the linking rules change.
    ''' </summary>
    Sub CopyDesignToComponentsB(ByRef SimM1 As SimulationMethods.PASSM1SimTypeb, ByRef SimData As SimulationMethods.SimDataType)
        Dim CompIdx, DistIdx, DType, ParmIdx As Integer

        For CompIdx = 1 To SimData.NComps
            For DistIdx = 1 To SimData.Comp(CompIdx).NDist
                For ParmIdx = 1 To SimData.Comp(CompIdx).Dist(DistIdx).NParms
                    DType = SimData.Comp(CompIdx).Dist(DistIdx).Parms(ParmIdx).DType
                    If DType <> 0 Then
                        SimData.Comp(CompIdx).Dist(DistIdx).Parms(ParmIdx).D = SimM1.X(DType)
                    End If
                Next ParmIdx
            Next DistIdx
            DType = SimData.Comp(CompIdx).Weight.DType
            If DType <> 0 Then
                SimData.Comp(CompIdx).Weight.D = SimM1.X(DType)
            End If
        Next CompIdx
        Call Sampler.NormalizeWeights(SimData)
    End Sub

    ''' <summary>
    ''' Same walk again for the PASSM1SimTypec record; its X must cover every nonzero DType in
    ''' SimData.
    ''' </summary>
    Sub CopyDesignToComponentsC(ByRef SimM1 As SimulationMethods.PASSM1SimTypec, ByRef SimData As SimulationMethods.SimDataType)
        Dim CompIdx, DistIdx, DType, ParmIdx As Integer

        For CompIdx = 1 To SimData.NComps
            For DistIdx = 1 To SimData.Comp(CompIdx).NDist
                For ParmIdx = 1 To SimData.Comp(CompIdx).Dist(DistIdx).NParms
                    DType = SimData.Comp(CompIdx).Dist(DistIdx).Parms(ParmIdx).DType
                    If DType <> 0 Then
                        SimData.Comp(CompIdx).Dist(DistIdx).Parms(ParmIdx).D = SimM1.X(DType)
                    End If
                Next ParmIdx
            Next DistIdx
            DType = SimData.Comp(CompIdx).Weight.DType
            If DType <> 0 Then
                SimData.Comp(CompIdx).Weight.D = SimM1.X(DType)
            End If
        Next CompIdx
        Call Sampler.NormalizeWeights(SimData)
    End Sub
End Module
End Namespace
