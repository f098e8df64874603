Namespace Charting
Module PowerFunctions

#Region "Calculation Subroutines"
    'Calculate TestCritical, Confidence sensitivity
    Public Sub ComputeZCritical(ByRef P2 As SampleSizeTypes.P2Type)
        ' AltHypo picks the tail probability handed to the quantile routine: 1 passes Alpha
        ' itself, 2 passes 1 − Alpha, and any other value passes Alpha / 2 for a two-sided test,
        ' so Alpha = 0.05 gives 0.05, 0.95 and 0.025. Only ZCrit changes here;
        ' ComputeCriticalValues makes the same choice and also sets TCrit, which needs N1 and N2
        ' already filled.
        Dim TempVal As Double
        Select Case P2.AltHypo
            Case 1 : TempVal = P2.Alpha 'Prop2 > (>) Prop1
            Case 2 : TempVal = 1 - P2.Alpha 'Prop2 < (<) Prop1
            Case Else : TempVal = P2.Alpha / 2 '2 sided
        End Select
        P2.ZCrit = SpecialFunctions2.NormalQuantileIterative(TempVal)
    End Sub
    'Calculate TestCritical, Confidence sensitivity, Beta, Actual Alpha
    Public Sub ComputeScenarioPower(ByRef LowerLim As Integer, ByRef MidLim As Integer, ByRef CurrentStudy As Integer, ByRef ActAlpha As Double, _
                        ByRef Beta As Double, ByRef P2 As SampleSizeTypes.P2Type, ByRef DTAR(,) As Double, ByRef Passed As SampleSizeTypes.PassP2Type)

        Dim sctr As Integer
        ' LowerLim and MidLim are always reset to 0, and ActAlpha and Beta are set to the marker
        ' at the end, so callers receive this scenario's results through P2, DTAR and Passed
        ' rather than through these arguments.
        LowerLim = 0
        MidLim = 0 '0 = >=; 1 = <=
        ' AltHypo is copied into P2 first because ComputeCriticalValues, called last, reads the
        ' tail choice from P2.
        P2.AltHypo = Passed.AltHypo
        ' When SolveFor is 2, the H1 proportion is not read from DTAR row 1. It is seeded at the
        ' midpoint below or above P2.P2, depending on Search: with P2.P2 = 0.4 the first search
        ' starts at 0.2 and the second at 0.7. The seed is written back to row 1 so the caller
        ' sees the starting point.
        Select Case Passed.SolveFor
            Case 2
                P2.P2 = DTAR(2, CurrentStudy)
                ' Row 7 holds the null-hypothesis input; when it still holds the marker it is
                ' overwritten in DTAR itself by P2.P2, so later passes over the same study find a
                ' real value there.
                If DTAR(7, CurrentStudy) = (AppGlobals.MinDoubleLimit) Then DTAR(7, CurrentStudy) = P2.P2
                Select Case Passed.Search
                    Case 0 : P2.P1H1.Value = P2.P2 / 2 'First Search
                    Case Else : P2.P1H1.Value = (1 + P2.P2) / 2 'Second Search
                End Select
                DTAR(1, CurrentStudy) = P2.P1H1.Value
                ' The mode 0 call fills P1H0.Value from the row 7 entry, interpreted according to
                ' ParmType and relative to P2.P2.
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(7, CurrentStudy), P2.P2, P2.P1H0.Value, sctr)
            Case Else
                P2.P2 = DTAR(2, CurrentStudy)
                If DTAR(7, CurrentStudy) = (AppGlobals.MinDoubleLimit) Then DTAR(7, CurrentStudy) = P2.P2
                ' Outside SolveFor 2, both the H1 proportion from row 1 and the H0 proportion from
                ' row 7 go through the same mode 0 conversion.
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(1, CurrentStudy), P2.P2, P2.P1H1.Value, sctr)
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(7, CurrentStudy), P2.P2, P2.P1H0.Value, sctr)
        End Select
        ' With mode 2 the conversion takes P1H1.Value and P2.P2 and fills the measure chosen by
        ' the second argument: 1 for difference, 2 for ratio, 3 for odds ratio. Every measure is
        ' therefore available whatever ParmType the user entered. Rows 8 to 11 then hold the H1
        ' proportion and these three measures.
        ProportionMath2.InvertTransform(2, 1, P2.P1H1.Difference, P2.P2, P2.P1H1.Value, sctr)
        ProportionMath2.InvertTransform(2, 2, P2.P1H1.Ratio, P2.P2, P2.P1H1.Value, sctr)
        ProportionMath2.InvertTransform(2, 3, P2.P1H1.OddsRatio, P2.P2, P2.P1H1.Value, sctr)
        DTAR(8, CurrentStudy) = P2.P1H1.Value
        DTAR(9, CurrentStudy) = P2.P1H1.Difference
        DTAR(10, CurrentStudy) = P2.P1H1.Ratio
        DTAR(11, CurrentStudy) = P2.P1H1.OddsRatio

        ' The same three measures are derived for the null proportion and stored in rows 12 to 15,
        ' mirroring rows 8 to 11.
        ProportionMath2.InvertTransform(2, 1, P2.P1H0.Difference, P2.P2, P2.P1H0.Value, sctr)
        ProportionMath2.InvertTransform(2, 2, P2.P1H0.Ratio, P2.P2, P2.P1H0.Value, sctr)
        ProportionMath2.InvertTransform(2, 3, P2.P1H0.OddsRatio, P2.P2, P2.P1H0.Value, sctr)
        DTAR(12, CurrentStudy) = P2.P1H0.Value
        DTAR(13, CurrentStudy) = P2.P1H0.Difference
        DTAR(14, CurrentStudy) = P2.P1H0.Ratio
        DTAR(15, CurrentStudy) = P2.P1H0.OddsRatio
        ' In compare or plot mode every test index from 0 to NumTests is reset. ParmType 0 or 1
        ' activates all of them, ParmType 2 activates only tests 5, 6 and 7, and any other
        ' ParmType activates only tests 5 and 6. Inactive tests get the marker in ActAlpha and
        ' PowerTrial so that later reporting can tell them apart from a real zero.
        If (Passed.ShowCompare Or (Passed.P.ShowPlots >= 2)) Then
            Select Case Passed.ParmType
                Case 0, 1
                    Dim Tt As Integer

                    For Tt = 0 To Passed.NumTests
                        Passed.T(Tt).Active = 1
                        Passed.T(Tt).ActAlpha = 0
                        Passed.T(Tt).PowerTrial = 0
                    Next Tt
                Case 2
                    Dim Tt As Integer

                    For Tt = 0 To Passed.NumTests
                        Select Case Tt
                            Case 5, 6, 7
                                Passed.T(Tt).Active = 1
                                Passed.T(Tt).ActAlpha = 0
                                Passed.T(Tt).PowerTrial = 0
                            Case Else
                                Passed.T(Tt).Active = 0
                                Passed.T(Tt).ActAlpha = (AppGlobals.MinDoubleLimit)
                                Passed.T(Tt).PowerTrial = (AppGlobals.MinDoubleLimit)
                        End Select
                    Next Tt
                Case Else
                    Dim Tt As Integer

                    For Tt = 0 To Passed.NumTests
                        Select Case Tt
                            Case 5, 6
                                Passed.T(Tt).Active = 1
                                Passed.T(Tt).ActAlpha = 0
                                Passed.T(Tt).PowerTrial = 0
                            Case Else
                                Passed.T(Tt).Active = 0
                                Passed.T(Tt).ActAlpha = (AppGlobals.MinDoubleLimit)
                                Passed.T(Tt).PowerTrial = (AppGlobals.MinDoubleLimit)
                        End Select
                    Next Tt
            End Select
        Else
            ' Otherwise only the entry for WhichTest is touched, and every other entry keeps its
            ' previous Active flag and results. For ParmType 2 and above, a WhichTest outside 5 to
            ' 7 is switched off and marked.
            Select Case Passed.ParmType
                Case 0, 1
                    Passed.T(Passed.WhichTest).Active = 1
                    Passed.T(Passed.WhichTest).ActAlpha = 0
                    Passed.T(Passed.WhichTest).PowerTrial = 0
                Case 2
                    Select Case Passed.WhichTest
                        Case 5, 6, 7
                            Passed.T(Passed.WhichTest).Active = 1
                            Passed.T(Passed.WhichTest).ActAlpha = 0
                            Passed.T(Passed.WhichTest).PowerTrial = 0
                        Case Else
                            Passed.T(Passed.WhichTest).Active = 0
                            Passed.T(Passed.WhichTest).ActAlpha = (AppGlobals.MinDoubleLimit)
                            Passed.T(Passed.WhichTest).PowerTrial = (AppGlobals.MinDoubleLimit)
                    End Select
                Case Else
                    Select Case Passed.WhichTest
                        Case 5, 6, 7
                            Passed.T(Passed.WhichTest).Active = 1
                            Passed.T(Passed.WhichTest).ActAlpha = 0
                            Passed.T(Passed.WhichTest).PowerTrial = 0
                        Case Else
                            Passed.T(Passed.WhichTest).Active = 0
                            Passed.T(Passed.WhichTest).ActAlpha = (AppGlobals.MinDoubleLimit)
                            Passed.T(Passed.WhichTest).PowerTrial = (AppGlobals.MinDoubleLimit)
                    End Select
            End Select
        End If
        ' Alpha, Beta and M come from rows 3, 4 and 5; an M below 1, such as 0.5 or 0, is raised
        ' to 1. Row 6 is copied to NRatio only when UseR is 1, although it is passed to
        ' ComputeProportionInterval either way.
        P2.Alpha = DTAR(3, CurrentStudy)
        P2.Beta = DTAR(4, CurrentStudy)
        P2.M = DTAR(5, CurrentStudy)
        If P2.M < 1 Then
            P2.M = 1
        End If
        If (Passed.UseR = 1) Then
            P2.NRatio = DTAR(6, CurrentStudy)
        End If

        ' This call fills N1, N2, M1 and M2 in P2. It has to come before ComputeCriticalValues,
        ' whose t degrees of freedom are taken from N1 + N2.
        ProportionMath.ComputeProportionInterval(Passed.CC, Passed.CC1, Passed.UseR, P2.M, P2.P1H1.Value, P2.P2, DTAR(6, CurrentStudy), P2.N1, P2.N2, P2.M1, P2.M2)
        ' The target power is the complement of the entered Beta, so Beta 0.2 gives Power 0.8.
        P2.Power = 1 - P2.Beta
        ComputeCriticalValues(P2)
        ActAlpha = AppGlobals.MinDoubleLimit
        Beta = AppGlobals.MinDoubleLimit
    End Sub
    'Calculation of the Z and T critical values
    Public Sub ComputeCriticalValues(ByRef P2 As SampleSizeTypes.P2Type)
        ' Uses the same tail choice as ComputeZCritical, so for AltHypo 1 the critical value comes
        ' from the Alpha tail itself, which matches the ZCalc <= ZCrit rejection rule in
        ' ComputeExactPower.
        Dim TempVal As Double
        Select Case P2.AltHypo
            Case 1
                TempVal = P2.Alpha 'Prop2 >(=) Prop1
            Case 2
                TempVal = 1 - P2.Alpha 'Prop2 <(=) Prop1
            Case Else
                TempVal = P2.Alpha / 2 '2 sided
        End Select
        P2.ZCrit = SpecialFunctions2.NormalQuantileIterative(TempVal)
        ' Degrees of freedom are N1 + N2 − 2, truncated by Int, so N1 = 10.5 and N2 = 10 give 18.
        ' Tiny samples such as N1 = N2 = 1 would give 0, so they are raised to 1 and the t
        ' quantile is always called with at least one degree of freedom.
        Dim Tt As Double = Int(P2.N1 + P2.N2 - 2)
        If Tt < 1 Then
            Tt = 1
        End If
        P2.TCrit = SpecialFunctions2.StudentTQuantile(TempVal, Tt)
    End Sub
#End Region

#Region "Exact Calculation"
    'Calculate the test statistics for one table of the exact enumeration
    Public Sub ComputeZStatistics(ByRef X1 As Integer, ByRef X2 As Integer, ByRef N1 As Integer, ByRef N2 As Integer, _
                                  ByRef P2 As SampleSizeTypes.P2Type, ByRef Passed As SampleSizeTypes.PassP2Type)
        ' Lays out the 2×2 table: Theta2 and Gamma are the group sizes, Delta2 their total, Kappa
        ' and Nu the successes, and Lambda and Xi the failures. ZeroMethod and ZeroValue go into
        ' Index and Rho before UpdateCellTotals fills the derived fields read below. Those fields
        ' are Epsilon and Zeta in the role of group proportions, Eta as a common proportion, and
        ' High and Sigma3 as the success and failure totals.
        Dim Cells As PassStructures.ParameterSet
        Cells.Theta2 = N1
        Cells.Gamma = N2
        Cells.Delta2 = N1 + N2
        Cells.Kappa = X1
        Cells.Nu = X2
        Cells.Lambda = N1 - X1
        Cells.Xi = N2 - X2
        Cells.Count = 0
        Cells.Index = Passed.ZeroMethod
        Cells.Rho = Passed.ZeroValue
        ExactOddsMath.UpdateCellTotals(Cells)
        ' Diff is group 1's proportion minus group 2's; the statistics below negate it, so a table
        ' where group 1 is ahead gives a negative value.
        Dim Diff As Double = Cells.Epsilon - Cells.Zeta
        Dim Tt As Integer
        Dim Expected As Double
        Dim PHat1 As Double
        Dim PHat2 As Double
        Dim QHat1 As Double
        Dim QHat2 As Double
        Dim SE As Double
        Dim DiffHat As Double

        ' Every ZCalc starts at the marker. A test that is inactive, has a zero SE or cannot be
        ' computed keeps the marker, and the enumeration loops skip a table for any test whose
        ' statistic holds the marker. T(0) is not assigned in this routine.
        For Tt = 0 To Passed.NumTests
            Passed.T(Tt).ZCalc = (AppGlobals.MinDoubleLimit)
        Next Tt
        ' Tests 1 and 3 use Eta for both arms of the standard error, while tests 2 and 4 use the
        ' separate group proportions. Each statistic is written only when that SE is positive.
        If Passed.T(1).Active Then
            SE = PowerCalculations.ComputeStandardError(Cells.Eta, Cells.Eta, Cells.Theta2, Cells.Gamma, -1)
            If SE > 0 Then
                Passed.T(1).ZCalc = -Diff / SE
            End If
        End If
        If Passed.T(2).Active Then
            SE = PowerCalculations.ComputeStandardError(Cells.Epsilon, Cells.Zeta, Cells.Theta2, Cells.Gamma, -1)
            If SE > 0 Then
                Passed.T(2).ZCalc = -Diff / SE
            End If
        End If
        If Passed.T(3).Active Then
            SE = PowerCalculations.ComputeStandardError(Cells.Eta, Cells.Eta, Cells.Theta2, Cells.Gamma, -1)
            If SE > 0 Then
                ' Tests 3 and 4 shrink |Diff| by the continuity correction 0.5 × (1/N1 + 1/N2) and
                ' then restore the sign. With N1 = N2 = 10 the correction is 0.1, so Diff = 0.3
                ' gives −0.2/SE. A Diff smaller than the correction flips the statistic's sign.
                Passed.T(3).ZCalc = (Math.Abs(-Diff) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / SE * Math.Sign(-Diff)
            End If
        End If
        If Passed.T(4).Active Then
            SE = PowerCalculations.ComputeStandardError(Cells.Epsilon, Cells.Zeta, Cells.Theta2, Cells.Gamma, -1)
            If SE > 0 Then
                Passed.T(4).ZCalc = (Math.Abs(-Diff) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / SE * Math.Sign(-Diff)
            End If
        End If
        If Passed.T(5).Active Then
            ' Test 5 compares Kappa with its expected count under fixed margins, using a variance
            ' with divisor Delta2 − 1, hence the Delta2 > 1 guard. With N1 = N2 = 10 and 8
            ' successes in all, Expected is 4 and the variance is 8·10/20·12·10/20/19 ≈ 1.263, so
            ' Kappa = 6 gives −2/1.124 ≈ −1.78.
            If Cells.Delta2 > 1 Then
                Expected = Cells.Theta2 * Cells.High / Cells.Delta2
                SE = Math.Sqrt(Math.Abs(Cells.High * Cells.Theta2 / Cells.Delta2 * Cells.Sigma3 * Cells.Gamma / Cells.Delta2 / (Cells.Delta2 - 1)))
                If SE > 0 Then
                    Passed.T(5).ZCalc = -(Cells.Kappa - Expected) / SE
                End If
            End If
        End If
        'ChiSquare based on the likelihood ratio
        If Passed.T(6).Active Then
            ' Every cell must be positive because each one enters Math.Log, so a table with any
            ' empty cell keeps the marker for test 6. The next two lines add the n·log n terms of
            ' the four cells and of the total, then subtract those of the four margins. The third
            ' takes the square root of twice that sum, with the sign of Zeta − Epsilon, the same
            ' direction as the other tests.
            If Cells.Kappa > 0 And Cells.Lambda > 0 And Cells.Nu > 0 And Cells.Xi > 0 Then
                Passed.T(6).ZCalc = Cells.Kappa * Math.Log(Cells.Kappa) + Cells.Lambda * Math.Log(Cells.Lambda) + Cells.Nu * Math.Log(Cells.Nu) + Cells.Xi * Math.Log(Cells.Xi)
                Passed.T(6).ZCalc = Passed.T(6).ZCalc + Cells.Delta2 * Math.Log(Cells.Delta2) - Cells.High * Math.Log(Cells.High) - Cells.Sigma3 * Math.Log(Cells.Sigma3) - Cells.Theta2 * Math.Log(Cells.Theta2) - Cells.Gamma * Math.Log(Cells.Gamma)
                Passed.T(6).ZCalc = Math.Sqrt(Math.Abs(Passed.T(6).ZCalc * 2)) * Math.Sign(Cells.Zeta - Cells.Epsilon)
            End If
        End If
        ' Test 7 pools Kappa·(1 − p̂1) + Nu·(1 − p̂2) over N1 + N2 − 2, so it needs at least 3
        ' observations. Smaller tables and a zero SE get 0 rather than the marker, so such tables
        ' are still compared with the critical value.
        If Passed.T(7).Active Then
            PHat1 = Cells.Epsilon
            PHat2 = Cells.Zeta
            QHat1 = 1 - PHat1
            QHat2 = 1 - PHat2
            If (N1 + N2) < 3 Then
                Passed.T(7).ZCalc = 0 'No value can be returned at this time
            Else
                SE = Cells.Kappa * QHat1 + Cells.Nu * QHat2
                SE = SE / (Cells.Theta2 + Cells.Gamma - 2)
                SE = SE * (1 / Cells.Theta2 + 1 / Cells.Gamma)
                SE = Math.Sqrt(Math.Abs(SE))
                DiffHat = PHat1 - PHat2
                If SE > 0 Then
                    Passed.T(7).ZCalc = -DiffHat / SE
                Else
                    Passed.T(7).ZCalc = 0
                End If
            End If
        End If
    End Sub

    'This is the subroutine that does the Exact Binomial Test
    Public Sub ComputeExactPower(ByRef P2 As SampleSizeTypes.P2Type, ByRef PTA As SampleSizeTypes.PassP2Type, ByRef Panel As PASS_2010.PanelFrm)
        Dim Root1 As Double
        Dim Root2 As Double
        ' TRRC holds the running log binomial probability of the current Col successes in group 2.
        ' TRRTH0 and TRRT hold those of the current Row successes in group 1 under H0 and H1. RRC,
        ' RRTH0 and RRT are the matching log odds that advance each sum by one count.
        Dim TRRC As Double
        Dim TRRTH0 As Double
        Dim TRRT As Double
        Dim tvalue1 As Double
        Dim TT As Double
        Dim Correction As Double
        Dim CorrFlag As Double
        Dim Tests As Integer
        Dim Significant As Integer
        Dim K As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim RRTH0 As Double
        Dim RRT As Double
        Dim RRC As Double
        Dim LogN() As Double
        Dim LogPi1H0 As Double
        Dim LogPi1 As Double
        Dim LogPi2 As Double
        Dim CLogPi1H0 As Double
        Dim CLogPi1H1 As Double
        Dim CLogPi2 As Double
        Dim NRows As Integer
        Dim NCols As Integer
        Dim MaxN As Integer
        Dim N1 As Double = P2.N1
        Dim N2 As Double = P2.N2
        Dim EN1 As Double
        Dim Zt As Double
        Dim TTP As Double
        Dim Pwr2 As Double
        Dim SE0 As Double
        Dim SE1 As Double
        Dim SavedNotes As String
        Dim ZAlpha As Double
        Dim DiffVal As Double

        ' The normal approximation is used when either group size exceeds MaxNExact or ForceApprox
        ' is set; otherwise every table is enumerated. ActAlpha is not computed in this branch and
        ' is left at the marker.
        If (((PTA.MaxNExact < N1) Or (PTA.MaxNExact < N2)) Or PTA.ForceApprox) Then
            Select Case PTA.AltHypo
                Case 1
                    tvalue1 = P2.Alpha
                Case 2
                    tvalue1 = 1 - P2.Alpha
                Case Else
                    tvalue1 = P2.Alpha / 2
            End Select
            ' ZAlpha is taken as a magnitude, so the tail is fixed by the formulas below rather
            ' than by the quantile's sign. Correction is half of 1/N1 + 1/N2, for example 0.01 for
            ' N1 = N2 = 50, and counts only where CorrFlag is 1, which is tests 2 and 3.
            ZAlpha = SpecialFunctions2.NormalQuantileIterative(tvalue1)
            Correction = (1 / N1 + 1 / N2) * 0.5
            ZAlpha = Math.Abs(ZAlpha)
            For Tests = 0 To PTA.NumTests
                If PTA.T(Tests).Active Then
                    ' SE0 is the standard error used for the null critical point and SE1 the one
                    ' under the alternative. Tests 0, 4 and 2 build SE0 from EN1, the
                    ' size-weighted mean of the two proportions: N1 = N2 = 50 with 0.6 and 0.4
                    ' gives 0.5. Tests 1 and 3 use the separate-proportion error for both.
                    Select Case Tests
                        Case 0, 4
                            EN1 = (N2 * P2.P2 + N1 * P2.P1H1.Value) / (N1 + N2)
                            SE0 = PowerCalculations.ComputeStandardError(EN1, EN1, N1, N2, -1)
                            SE1 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            DiffVal = P2.P1H1.Value - P2.P2 - P2.P1H0.Difference
                            CorrFlag = 0
                        Case 1
                            SE0 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE1 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            DiffVal = P2.P1H1.Value - P2.P2 - P2.P1H0.Difference
                            CorrFlag = 0
                        Case 2
                            EN1 = (N2 * P2.P2 + N1 * P2.P1H1.Value) / (N1 + N2)
                            SE0 = PowerCalculations.ComputeStandardError(EN1, EN1, N1, N2, -1)
                            SE1 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            DiffVal = P2.P1H1.Value - P2.P2 - P2.P1H0.Difference
                            CorrFlag = 1
                        Case 3
                            SE0 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE1 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            DiffVal = P2.P1H1.Value - P2.P2 - P2.P1H0.Difference
                            CorrFlag = 1
                        Case Else
                            ' Tests 5 and up take null-constrained proportions Root1 and Root2
                            ' from SolveCorrectionRoots, with mode 0, 1 or 2 for difference, ratio
                            ' or odds ratio. The ratio case passes the null ratio to the SE
                            ' routine, and the odds-ratio case uses the log-odds SE together with
                            ' a difference built from the roots.
                            Select Case PTA.ParmType
                                Case 0, 1
                                    PowerCalculations.SolveCorrectionRoots(0, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0.Difference, Root1, Root2)
                                    SE0 = PowerCalculations.ComputeStandardError(Root1, Root2, N1, N2, -1)
                                    SE1 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                                    DiffVal = P2.P1H1.Value - P2.P2 - P2.P1H0.Difference
                                    CorrFlag = 0
                                Case 2
                                    PowerCalculations.SolveCorrectionRoots(1, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0.Ratio, Root1, Root2)
                                    SE0 = PowerCalculations.ComputeStandardError(Root1, Root2, N1, N2, P2.P1H0.Ratio)
                                    SE1 = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, P2.P1H0.Ratio)
                                    DiffVal = P2.P1H1.Value - P2.P2 * P2.P1H0.Ratio
                                    CorrFlag = 0
                                Case Else
                                    PowerCalculations.SolveCorrectionRoots(2, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0.OddsRatio, Root1, Root2)
                                    SE0 = PowerCalculations.ComputeLogOddsStandardError(Root1, Root2, N1, N2)
                                    SE1 = PowerCalculations.ComputeLogOddsStandardError(P2.P1H1.Value, P2.P2, N1, N2)
                                    DiffVal = (P2.P1H1.Value - Root1) / (Root1 * (1 - Root1)) - (P2.P2 - Root2) / (Root2 * (1 - Root2))
                                    CorrFlag = 0
                            End Select
                            ' When the selected test is 6, SE0 of each test handled in this Case
                            ' Else is scaled by sqrt(N / (N − 1)) with N = N1 + N2; N = 20 gives
                            ' about 1.026.
                            If (PTA.WhichTest = 6) Then SE0 = SE0 * Math.Sqrt(Math.Abs((N1 + N2) / (N1 + N2 - 1)))
                    End Select
                    ' AltHypo 1 takes power as NormalCdf((DiffVal − correction − ZAlpha·SE0)/SE1),
                    ' and AltHypo 2 as one minus NormalCdf((DiffVal + correction +
                    ' ZAlpha·SE0)/SE1); the two-sided case adds both tails. With DiffVal = 0.2,
                    ' SE0 = SE1 = 0.1, ZAlpha = 1.645 and no correction, AltHypo 1 gives
                    ' NormalCdf(0.355), about 0.639.
                    Select Case PTA.AltHypo
                        Case 1
                            Zt = SpecialFunctions2.NormalCdf((DiffVal - CorrFlag * Correction - ZAlpha * SE0) / SE1)
                            TT = 1 - Zt
                        Case 2
                            TT = SpecialFunctions2.NormalCdf((DiffVal + CorrFlag * Correction + ZAlpha * SE0) / SE1)
                            Zt = 1 - TT
                        Case Else
                            Zt = SpecialFunctions2.NormalCdf((DiffVal - CorrFlag * Correction - ZAlpha * SE0) / SE1) + 1 - SpecialFunctions2.NormalCdf((DiffVal + CorrFlag * Correction + ZAlpha * SE0) / SE1)
                            TT = 1 - Zt
                    End Select
                    PTA.T(Tests).BetaTrial = TT
                    PTA.T(Tests).PowerTrial = Zt
                    PTA.T(Tests).ActAlpha = (AppGlobals.MinDoubleLimit)
                    ' For ParmType 3, test 7 has all three results replaced by the marker after
                    ' they are computed.
                    If PTA.ParmType = 3 And Tests = 7 Then
                        PTA.T(Tests).BetaTrial = (AppGlobals.MinDoubleLimit)
                        PTA.T(Tests).PowerTrial = (AppGlobals.MinDoubleLimit)
                        PTA.T(Tests).ActAlpha = (AppGlobals.MinDoubleLimit)
                    End If
                End If
            Next Tests
        Else
            ' The exact branch zeroes the accumulators of active tests and gives each its critical
            ' value: test 4 takes the t value and the others the normal one. P2.ZCrit and P2.TCrit
            ' must therefore already be filled by a scenario routine.
            For Tests = 0 To PTA.NumTests
                If PTA.T(Tests).Active Then
                    PTA.T(Tests).BetaTrial = 0
                    PTA.T(Tests).PowerTrial = 0
                    PTA.T(Tests).ActAlpha = 0
                    If Tests = 4 Then
                        PTA.T(Tests).ZCrit = P2.TCrit
                    Else
                        PTA.T(Tests).ZCrit = P2.ZCrit
                    End If
                End If
            Next Tests
            ' LogN(k) caches log k for k from 1 to the larger group size, so each recurrence step
            ' costs two lookups; entry 0 is never read.
            MaxN = CInt(SpecialFunctions.Maximum(N1, N2))
            ReDim LogN(MaxN)
            For K = 1 To MaxN
                LogN(K) = Math.Log(K)
            Next K
            ' CInt rounds fractional group sizes to the nearest integer, with halves going to the
            ' even value, so N1 = 10.5 enumerates 0 to 10 successes.
            NRows = CInt(N1)
            NCols = CInt(N2)
            ' A proportion of exactly 0 or 1 makes Math.Log return negative infinity, which then
            ' flows into the running sums and the exponentials below.
            LogPi2 = Math.Log(P2.P2)
            LogPi1H0 = Math.Log(P2.P1H0.Value)
            LogPi1 = Math.Log(P2.P1H1.Value)
            CLogPi2 = Math.Log(1 - P2.P2)
            CLogPi1H1 = Math.Log(1 - P2.P1H1.Value)
            CLogPi1H0 = Math.Log(1 - P2.P1H0.Value)
            ' The recurrence log P(k) = log P(k − 1) + log(p/(1 − p)) + log(n − k + 1) − log k
            ' steps through the binomial probabilities without factorials. For n = 2 and p = 0.5
            ' it starts at 2·log 0.5 = log 0.25, and the next step adds 0 + log 2 − log 1, giving
            ' log 0.5.
            RRC = LogPi2 - CLogPi2
            RRTH0 = LogPi1H0 - CLogPi1H0
            RRT = LogPi1 - CLogPi1H1
            ' The notes text is saved once, so each progress line, written every 20 rows, replaces
            ' the previous one instead of piling up.
            SavedNotes = Panel.RichTextBox_Notes.Text
            For Row = 0 To NRows 'So we can run a full binomial with given N's
                If (Row Mod 20) = 0 Then
                    RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, SavedNotes & vbNewLine & "Being Run:" & Row & " of " & NRows)
                End If
                ' Row 0 starts both group 1 sums at n·log(1 − p), and later rows advance them by
                ' one count. Group 2's sum restarts for each Row because the whole Col loop runs
                ' inside it.
                If Row = 0 Then
                    TRRTH0 = CLogPi1H0 * NRows
                    TRRT = CLogPi1H1 * NRows
                Else
                    TRRTH0 = TRRTH0 + RRTH0 + LogN(NRows - Row + 1) - LogN(Row)
                    TRRT = TRRT + RRT + LogN(NRows - Row + 1) - LogN(Row)
                End If
                For Col = 0 To NCols
                    If Col = 0 Then
                        TRRC = CLogPi2 * NCols
                    Else
                        TRRC = TRRC + RRC + LogN(NCols - Col + 1) - LogN(Col)
                    End If
                    ' PowerCalculations.ComputeTestStatistics fills each test's ZCalc for the
                    ' table (Row, Col); tests whose ZCalc holds the marker are skipped for this
                    ' table.
                    PowerCalculations.ComputeTestStatistics(Row, Col, NRows, NCols, P2, PTA)
                    For Tests = 0 To PTA.NumTests
                        If (PTA.T(Tests).ZCalc <> (AppGlobals.MinDoubleLimit)) And PTA.T(Tests).Active Then
                            Significant = 0
                            ' AltHypo 1 rejects when ZCalc ≤ ZCrit, AltHypo 2 when ZCalc ≥ ZCrit,
                            ' and the two-sided case when |ZCalc| ≥ |ZCrit|.
                            Select Case P2.AltHypo
                                Case 1
                                    If PTA.T(Tests).ZCalc <= PTA.T(Tests).ZCrit Then Significant = 1
                                Case 2
                                    If PTA.T(Tests).ZCalc >= PTA.T(Tests).ZCrit Then Significant = 1
                                Case Else
                                    If Math.Abs(PTA.T(Tests).ZCalc) >= Math.Abs(PTA.T(Tests).ZCrit) Then Significant = 1
                            End Select
                            If Significant = 1 Then 'Significant is set if the result is significant
                                ' The table's probability is the product of the two binomial
                                ' probabilities, so their logs are added before Math.Exp. The null
                                ' version is added to ActAlpha and the alternative version to
                                ' PowerTrial, and both sums cover rejecting tables only.
                                TTP = Math.Exp(TRRC + TRRTH0) 'Prob of Alpha Error
                                Pwr2 = Math.Exp(TRRC + TRRT) 'Prob of Power
                                PTA.T(Tests).PowerTrial = PTA.T(Tests).PowerTrial + Pwr2
                                PTA.T(Tests).ActAlpha = PTA.T(Tests).ActAlpha + TTP
                            End If 'Test significance
                        End If 'Active
                    Next Tests
                Next Col
            Next Row
            ' After the enumeration, Beta is one minus the summed power, and ActAlpha is capped at
            ' 1 against rounding. Inactive tests get the marker in all three results.
            For Tests = 0 To PTA.NumTests
                If PTA.T(Tests).Active And (PTA.T(Tests).ZCalc <> (AppGlobals.MinDoubleLimit)) Then
                    PTA.T(Tests).BetaTrial = 1 - PTA.T(Tests).PowerTrial
                    If PTA.T(Tests).ActAlpha > 1 Then PTA.T(Tests).ActAlpha = 1
                Else
                    PTA.T(Tests).BetaTrial = (AppGlobals.MinDoubleLimit)
                    PTA.T(Tests).PowerTrial = (AppGlobals.MinDoubleLimit)
                    PTA.T(Tests).ActAlpha = (AppGlobals.MinDoubleLimit)
                End If
            Next Tests
        End If
        ' The selected test's power and beta are copied to P2 for the caller.
        P2.PowerTrial = PTA.T(PTA.WhichTest).PowerTrial
        P2.BetaTrial = PTA.T(PTA.WhichTest).BetaTrial
    End Sub

    ''' <summary>
    ''' Sets ZCrit and TCrit as positive one-sided magnitudes at Alpha, whatever AltHypo holds,
    ''' because the bounded routines compare statistics against plus and minus these magnitudes.
    ''' Degrees of freedom follow the same Int(N1 + N2 − 2) rule as ComputeCriticalValues, with a
    ''' minimum of 1.
    ''' </summary>
    Public Sub ComputeAbsoluteCriticalValues(ByRef P2 As SampleSizeTypes.P2Type)
        P2.ZCrit = Math.Abs(SpecialFunctions2.NormalQuantileIterative(P2.Alpha))
        Dim Tt As Double = Int(P2.N1 + P2.N2 - 2)
        If Tt < 1 Then
            Tt = 1
        End If
        P2.TCrit = Math.Abs(SpecialFunctions2.StudentTQuantile(P2.Alpha, Tt))
    End Sub

    'Calculate the upper and lower test statistics for one table of the exact enumeration
    Public Sub ComputeBoundedZStatistics(ByRef X1 As Integer, ByRef X2 As Integer, ByRef N1 As Integer, ByRef N2 As Integer, _
                                         ByRef P2 As SampleSizeTypes.P2Type, ByRef Passed As SampleSizeTypes.PassP2Type)
        ' Stats carries a table and one null bound to the ProportionIntervals routines for tests 5
        ' to 7; Cells lays out the table exactly as in ComputeZStatistics.
        Dim Stats As LinearModelTypes.TermStatistics
        Dim Cells As PassStructures.ParameterSet
        Cells.Theta2 = N1
        Cells.Gamma = N2
        Cells.Delta2 = N1 + N2
        Cells.Kappa = X1
        Cells.Nu = X2
        Cells.Lambda = N1 - X1
        Cells.Xi = N2 - X2
        Cells.Count = 0
        Cells.Index = Passed.ZeroMethod
        Cells.Rho = Passed.ZeroValue
        ExactOddsMath.UpdateCellTotals(Cells)
        Dim Diff As Double = Cells.Epsilon - Cells.Zeta
        Dim Tt As Integer
        Dim PHat1 As Double
        Dim PHat2 As Double
        Dim QHat1 As Double
        Dim QHat2 As Double
        Dim SE As Double
        Dim DiffHat As Double

        ' Both bound statistics start at the marker, and the bounded loop counts a table for a
        ' test only when neither of them is the marker.
        For Tt = 0 To Passed.NumTests
            Passed.T(Tt).ZCalcU = (AppGlobals.MinDoubleLimit)
            Passed.T(Tt).ZCalcL = (AppGlobals.MinDoubleLimit)
        Next Tt
        ' Tests 0 and 2 use the variance Eta(1 − Eta)(1/N1 + 1/N2), and tests 1 and 3 the
        ' separate-proportion variance; Math.Abs keeps the square root real.
        If Passed.T(0).Active Then
            SE = Math.Sqrt(Math.Abs(Cells.Eta * (1 - Cells.Eta) * (1 / Cells.Theta2 + 1 / Cells.Gamma)))
            If SE > 0 Then
                ' Each statistic is the sample difference shifted by a null bound and then
                ' negated. With Diff = 0.05 and bounds 0.1 and −0.1, ZCalcU is 0.05/SE and ZCalcL
                ' is −0.15/SE.
                Passed.T(0).ZCalcU = -(Diff - P2.P1H0U.Difference) / SE
                Passed.T(0).ZCalcL = -(Diff - P2.P1H0L.Difference) / SE
            End If
        End If
        If Passed.T(1).Active Then
            SE = Math.Sqrt(Math.Abs(Cells.Epsilon * (1 - Cells.Epsilon) / Cells.Theta2 + Cells.Zeta * (1 - Cells.Zeta) / Cells.Gamma))
            If SE > 0 Then
                Passed.T(1).ZCalcU = -(Diff - P2.P1H0U.Difference) / SE
                Passed.T(1).ZCalcL = -(Diff - P2.P1H0L.Difference) / SE
            End If
        End If
        If Passed.T(2).Active Then
            SE = Math.Sqrt(Math.Abs(Cells.Eta * (1 - Cells.Eta) * (1 / Cells.Theta2 + 1 / Cells.Gamma)))
            If SE > 0 Then
                ' The continuity correction works as in ComputeZStatistics, but on the distance
                ' from each bound rather than from zero.
                Passed.T(2).ZCalcU = (Math.Abs(-Diff + P2.P1H0U.Difference) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / SE * Math.Sign(-Diff + P2.P1H0U.Difference)
                Passed.T(2).ZCalcL = (Math.Abs(-Diff + P2.P1H0L.Difference) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / SE * Math.Sign(-Diff + P2.P1H0L.Difference)
            End If
        End If
        If Passed.T(3).Active Then
            SE = Math.Sqrt(Math.Abs(Cells.Epsilon * (1 - Cells.Epsilon) / Cells.Theta2 + Cells.Zeta * (1 - Cells.Zeta) / Cells.Gamma))
            If SE > 0 Then
                Passed.T(3).ZCalcU = (Math.Abs(-Diff + P2.P1H0U.Difference) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / SE * Math.Sign(-Diff + P2.P1H0U.Difference)
                Passed.T(3).ZCalcL = (Math.Abs(-Diff + P2.P1H0L.Difference) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / SE * Math.Sign(-Diff + P2.P1H0L.Difference)
            End If
        End If
        If Passed.T(4).Active Then
            PHat1 = Cells.Epsilon
            PHat2 = Cells.Zeta
            QHat1 = 1 - PHat1
            QHat2 = 1 - PHat2
            ' Test 4 uses the same pooled variance as test 7 in ComputeZStatistics, shifted by
            ' each bound. With fewer than 3 observations only ZCalcU is set to 0, so ZCalcL keeps
            ' the marker and the bounded loop skips the table for test 4.
            If (N1 + N2) < 3 Then
                Passed.T(4).ZCalcU = 0 'No value can be returned at this time
            Else
                SE = Cells.Kappa * QHat1 + Cells.Nu * QHat2
                SE = SE / (Cells.Theta2 + Cells.Gamma - 2)
                SE = SE * (1 / Cells.Theta2 + 1 / Cells.Gamma)
                SE = Math.Sqrt(Math.Abs(SE))
                DiffHat = PHat1 - PHat2 - P2.P1H0U.Difference
                If SE > 0 Then
                    Passed.T(4).ZCalcU = -DiffHat / SE
                Else
                    Passed.T(4).ZCalcU = 0
                End If
                DiffHat = PHat1 - PHat2 - P2.P1H0L.Difference
                If SE > 0 Then
                    Passed.T(4).ZCalcL = -DiffHat / SE
                Else
                    Passed.T(4).ZCalcL = 0
                End If
            End If
        End If

        ' Tests 5, 6 and 7 set Stats.Count to 0, 1 and 2 before calling the ProportionIntervals
        ' routines, and each negates the returned Tau. The cell counts are loaded again before the
        ' lower-bound call, so that call starts from the table's counts whatever the first call
        ' left in Stats.Parameters.
        If Passed.T(5).Active Then
            Stats.Count = 0
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            ' ParmType picks both the field that carries the bound and the routine: Threshold with
            ' ComputeCubicBound for 0 or 1, UpperLimit with ComputeWaldNode for 2, and Psi with
            ' ComputeBetaNode otherwise.
            Select Case P2.ParmType
                Case 0, 1 'Two Props or a diff, Use a Delta input Value
                    Stats.Threshold = P2.P1H0U.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                Case 2 'Use a RR InputValue
                    Stats.UpperLimit = P2.P1H0U.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                Case Else 'Use a Odds Ratio InputValue
                    Stats.Psi = P2.P1H0U.OddsRatio
                    ProportionIntervals.ComputeBetaNode(Stats)
            End Select
            Passed.T(5).ZCalcU = -Stats.Tau 'Adjust the Directionality of the one sided alpha
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case P2.ParmType
                Case 0, 1 'Two Props or a diff, Use a Delta input Value
                    Stats.Threshold = P2.P1H0L.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                Case 2 'Use a RR InputValue
                    Stats.UpperLimit = P2.P1H0L.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                Case Else 'Use a Odds Ratio InputValue
                    Stats.Psi = P2.P1H0L.OddsRatio
                    ProportionIntervals.ComputeBetaNode(Stats)
            End Select
            Passed.T(5).ZCalcL = -Stats.Tau 'Adjust the Directionality of the one sided alpha
        End If
        If Passed.T(6).Active Then
            Stats.Count = 1
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case P2.ParmType
                Case 0, 1 'Two Props or a diff, Use a Delta input Value
                    Stats.Threshold = P2.P1H0U.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                Case 2 'Use a RR InputValue
                    Stats.UpperLimit = P2.P1H0U.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                Case Else 'Use a Odds Ratio InputValue
                    Stats.Psi = P2.P1H0U.OddsRatio
                    ProportionIntervals.ComputeBetaNode(Stats)
            End Select
            Passed.T(6).ZCalcU = -Stats.Tau 'Adjust the Directionality of the one sided alpha
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case P2.ParmType
                Case 0, 1 'Two Props or a diff, Use a Delta input Value
                    Stats.Threshold = P2.P1H0L.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                Case 2 'Use a RR InputValue
                    Stats.UpperLimit = P2.P1H0L.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                Case Else 'Use a Odds Ratio InputValue
                    Stats.Psi = P2.P1H0L.OddsRatio
                    ProportionIntervals.ComputeBetaNode(Stats)
            End Select
            Passed.T(6).ZCalcL = -Stats.Tau 'Adjust the Directionality of the one sided alpha
        End If
        If Passed.T(7).Active Then
            Stats.Count = 2
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case P2.ParmType
                Case 0, 1 'Two Props or a diff, Use a Delta input Value
                    Stats.Threshold = P2.P1H0U.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                    Passed.T(7).ZCalcU = -Stats.Tau 'Adjust the Directionality of the one sided alpha
                Case 2 'Use a RR InputValue
                    Stats.UpperLimit = P2.P1H0U.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                    Passed.T(7).ZCalcU = -Stats.Tau 'Adjust the Directionality of the one sided alpha
                ' For the odds-ratio types, test 7 gets the marker for both bounds, so it never
                ' counts as rejecting in the bounded exact loop.
                Case Else
                    Stats.Psi = P2.P1H0U.OddsRatio
                    Passed.T(7).ZCalcU = (AppGlobals.MinDoubleLimit)
            End Select
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case P2.ParmType
                Case 0, 1 'Two Props or a diff, Use a Delta input Value
                    Stats.Threshold = P2.P1H0L.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                    Passed.T(7).ZCalcL = -Stats.Tau 'Adjust the Directionality of the one sided alpha
                Case 2 'Use a RR InputValue
                    Stats.UpperLimit = P2.P1H0L.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                    Passed.T(7).ZCalcL = -Stats.Tau 'Adjust the Directionality of the one sided alpha
                Case Else
                    Stats.Psi = P2.P1H0L.OddsRatio
                    Passed.T(7).ZCalcL = (AppGlobals.MinDoubleLimit)
            End Select
        End If
    End Sub

    'This is the subroutine that does the Exact Binomial Test between an upper and a lower bound
    Public Sub ComputeBoundedExactPower(ByRef P2 As SampleSizeTypes.P2Type, ByRef PTA As SampleSizeTypes.PassP2Type, ByRef Panel As PASS_2010.PanelFrm)
        Dim RootL1 As Double
        Dim RootU1 As Double
        Dim RootL2 As Double
        Dim RootU2 As Double
        ' Uses the same running log-probability scheme as ComputeExactPower, but with separate H0
        ' sums TRRTH0U and TRRTH0L for the upper and lower null proportions.
        Dim TRRC As Double
        Dim TRRTH0L As Double
        Dim TRRTH0U As Double
        Dim TRRT As Double
        Dim BetaVal As Double
        Dim Correction As Double
        Dim CorrFlag As Double
        Dim Tests As Integer
        Dim K As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim RRTH0L As Double
        Dim RRTH0U As Double
        Dim RRT As Double
        Dim RRC As Double
        Dim LogN() As Double
        Dim LogPi1H0L As Double
        Dim LogPi1H0U As Double
        Dim LogPi1 As Double
        Dim LogPi2 As Double
        Dim CLogPi1H0L As Double
        Dim CLogPi1H0U As Double
        Dim CLogPi1H1 As Double
        Dim CLogPi2 As Double
        Dim NRows As Integer
        Dim NCols As Integer
        Dim MaxN As Integer
        Dim N1 As Double = P2.N1
        Dim N2 As Double = P2.N2
        Dim EN1 As Double
        Dim SigLow As Integer
        Dim SigHigh As Integer
        Dim Power As Double
        Dim SE0L As Double
        Dim SE0U As Double
        Dim SE1L As Double
        Dim SE1U As Double
        Dim SavedNotes As String
        Dim ZLower As Double
        Dim ZUpper As Double
        Dim ZStatU As Double
        Dim DiffL As Double
        Dim DiffU As Double
        Dim ZStatL As Double

        ' In the approximation, ZUpper is forced positive and ZLower negative, both taken at Alpha
        ' without halving, because each bound is tested one-sided. Correction is computed as in
        ' ComputeExactPower.
        If (((PTA.MaxNExact < N1) Or (PTA.MaxNExact < N2)) Or PTA.ForceApprox) Then
            ZUpper = SpecialFunctions2.NormalQuantileIterative(1 - P2.Alpha)
            ZLower = SpecialFunctions2.NormalQuantileIterative(P2.Alpha)
            Correction = (1 / N1 + 1 / N2) * 0.5
            ZUpper = Math.Abs(ZUpper)
            ZLower = -Math.Abs(ZLower)
            For Tests = 0 To PTA.NumTests
                If PTA.T(Tests).Active Then
                    ' Tests 0 to 4 share one SE pair for both bounds and differ only in DiffU and
                    ' DiffL. Tests 5 and up solve separate null-constrained roots for each bound;
                    ' for ratios the bound also enters the SE.
                    Select Case Tests
                        Case 0, 4
                            EN1 = (N2 * P2.P2 + N1 * P2.P1H1.Value) / (N1 + N2)
                            SE0U = PowerCalculations.ComputeStandardError(EN1, EN1, N1, N2, -1)
                            SE0L = SE0U
                            SE1U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE1L = SE1U
                            DiffU = P2.P1H1.Value - P2.P2 - P2.P1H0U.Difference
                            DiffL = P2.P1H1.Value - P2.P2 - P2.P1H0L.Difference
                            CorrFlag = 0
                        Case 1
                            SE0U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE0L = SE0U
                            SE1U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE1L = SE1U
                            DiffU = P2.P1H1.Value - P2.P2 - P2.P1H0U.Difference
                            DiffL = P2.P1H1.Value - P2.P2 - P2.P1H0L.Difference
                            CorrFlag = 0
                        Case 2
                            EN1 = (N2 * P2.P2 + N1 * P2.P1H1.Value) / (N1 + N2)
                            SE0U = PowerCalculations.ComputeStandardError(EN1, EN1, N1, N2, -1)
                            SE0L = SE0U
                            SE1U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE1L = SE1U
                            DiffU = P2.P1H1.Value - P2.P2 - P2.P1H0U.Difference
                            DiffL = P2.P1H1.Value - P2.P2 - P2.P1H0L.Difference
                            CorrFlag = 1
                        Case 3
                            SE0U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE0L = SE0U
                            SE1U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                            SE1L = SE1U
                            DiffU = P2.P1H1.Value - P2.P2 - P2.P1H0U.Difference
                            DiffL = P2.P1H1.Value - P2.P2 - P2.P1H0L.Difference
                            CorrFlag = 1
                        Case Else
                            Select Case PTA.ParmType
                                Case 0, 1
                                    PowerCalculations.SolveCorrectionRoots(0, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0U.Difference, RootU1, RootU2)
                                    PowerCalculations.SolveCorrectionRoots(0, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0L.Difference, RootL1, RootL2)
                                    SE0U = PowerCalculations.ComputeStandardError(RootU1, RootU2, N1, N2, -1)
                                    SE0L = PowerCalculations.ComputeStandardError(RootL1, RootL2, N1, N2, -1)
                                    SE1U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, -1)
                                    SE1L = SE1U
                                    DiffU = P2.P1H1.Value - P2.P2 - P2.P1H0U.Difference
                                    DiffL = P2.P1H1.Value - P2.P2 - P2.P1H0L.Difference
                                    CorrFlag = 0
                                Case 2
                                    PowerCalculations.SolveCorrectionRoots(1, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0U.Ratio, RootU1, RootU2)
                                    PowerCalculations.SolveCorrectionRoots(1, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0L.Ratio, RootL1, RootL2)
                                    SE0U = PowerCalculations.ComputeStandardError(RootU1, RootU2, N1, N2, P2.P1H0U.Ratio)
                                    SE0L = PowerCalculations.ComputeStandardError(RootL1, RootL2, N1, N2, P2.P1H0L.Ratio)
                                    SE1U = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, P2.P1H0U.Ratio)
                                    SE1L = PowerCalculations.ComputeStandardError(P2.P1H1.Value, P2.P2, N1, N2, P2.P1H0L.Ratio)
                                    DiffU = P2.P1H1.Value - P2.P2 * P2.P1H0U.Ratio
                                    DiffL = P2.P1H1.Value - P2.P2 * P2.P1H0L.Ratio
                                    CorrFlag = 0
                                Case Else
                                    PowerCalculations.SolveCorrectionRoots(2, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0U.OddsRatio, RootU1, RootU2)
                                    PowerCalculations.SolveCorrectionRoots(2, N1, N2, P2.P1H1.Value, P2.P2, P2.P1H0L.OddsRatio, RootL1, RootL2)
                                    SE0U = PowerCalculations.ComputeLogOddsStandardError(RootU1, RootU2, N1, N2)
                                    SE0L = PowerCalculations.ComputeLogOddsStandardError(RootL1, RootL2, N1, N2)
                                    SE1U = PowerCalculations.ComputeLogOddsStandardError(P2.P1H1.Value, P2.P2, N1, N2)
                                    SE1L = PowerCalculations.ComputeLogOddsStandardError(P2.P1H1.Value, P2.P2, N1, N2)
                                    DiffU = (P2.P1H1.Value - RootU1) / (RootU1 * (1 - RootU1)) - (P2.P2 - RootU2) / (RootU2 * (1 - RootU2))
                                    DiffL = (P2.P1H1.Value - RootL1) / (RootL1 * (1 - RootL1)) - (P2.P2 - RootL2) / (RootL2 * (1 - RootL2))
                                    CorrFlag = 0
                            End Select
                            If PTA.WhichTest = 6 Then
                                SE0U = SE0U * Math.Sqrt(Math.Abs((N1 + N2) / (N1 + N2 - 1)))
                                SE0L = SE0L * Math.Sqrt(Math.Abs((N1 + N2) / (N1 + N2 - 1)))
                            End If
                    End Select
                    ' Power is the probability mass between the two critical points. With DiffU =
                    ' −0.1, DiffL = 0.1, SE0 = SE1 = 0.05, a z magnitude of 1.645 and no
                    ' correction, ZStatU = −0.355 and ZStatL = 0.355, so Power ≈ 0.639 − 0.361 =
                    ' 0.277.
                    ZStatU = (DiffU + CorrFlag * Correction + ZUpper * SE0U) / SE1U
                    ZStatL = (DiffL - CorrFlag * Correction + ZLower * SE0L) / SE1L
                    Power = SpecialFunctions2.NormalCdf(ZStatL) - SpecialFunctions2.NormalCdf(ZStatU)
                    ' When the bounds are narrow relative to the standard errors, ZStatL can fall
                    ' below ZStatU, so the difference is clipped to the range 0 to 1.
                    If (Power < 0) Then Power = 0
                    If (Power > 1) Then Power = 1
                    BetaVal = 1 - Power
                    PTA.T(Tests).BetaTrial = BetaVal
                    PTA.T(Tests).PowerTrial = Power
                    PTA.T(Tests).ActAlpha = (AppGlobals.MinDoubleLimit)
                    If PTA.ParmType = 3 And Tests = 7 Then
                        PTA.T(Tests).BetaTrial = (AppGlobals.MinDoubleLimit)
                        PTA.T(Tests).PowerTrial = (AppGlobals.MinDoubleLimit)
                        PTA.T(Tests).ActAlpha = (AppGlobals.MinDoubleLimit)
                    End If
                End If
            Next Tests
        Else
            ' The exact branch also zeroes ActAlphaL and ActAlphaU, which collect the size at each
            ' bound separately.
            For Tests = 0 To PTA.NumTests
                If PTA.T(Tests).Active Then
                    PTA.T(Tests).BetaTrial = 0
                    PTA.T(Tests).PowerTrial = 0
                    PTA.T(Tests).ActAlpha = 0
                    PTA.T(Tests).ActAlphaL = 0
                    PTA.T(Tests).ActAlphaU = 0
                    If Tests = 4 Then
                        PTA.T(Tests).ZCrit = P2.TCrit
                    Else
                        PTA.T(Tests).ZCrit = P2.ZCrit
                    End If
                End If
            Next Tests
            MaxN = CInt(SpecialFunctions.Maximum(N1, N2))
            ReDim LogN(MaxN)
            For K = 1 To MaxN
                LogN(K) = Math.Log(K)
            Next K
            NRows = CInt(N1)
            NCols = CInt(N2)
            LogPi2 = Math.Log(P2.P2)
            ' Log probabilities are prepared for both null proportions, so every table is weighted
            ' under each bound in a single pass.
            LogPi1H0U = Math.Log(P2.P1H0U.Value)
            LogPi1H0L = Math.Log(P2.P1H0L.Value)
            LogPi1 = Math.Log(P2.P1H1.Value)
            CLogPi2 = Math.Log(1 - P2.P2)
            CLogPi1H1 = Math.Log(1 - P2.P1H1.Value)
            CLogPi1H0U = Math.Log(1 - P2.P1H0U.Value)
            CLogPi1H0L = Math.Log(1 - P2.P1H0L.Value)
            RRC = LogPi2 - CLogPi2
            RRTH0U = LogPi1H0U - CLogPi1H0U
            RRTH0L = LogPi1H0L - CLogPi1H0L
            RRT = LogPi1 - CLogPi1H1
            SavedNotes = Panel.RichTextBox_Notes.Text
            For Row = 0 To NRows 'So we can run a full binomial with given N's
                If (Row Mod 20) = 0 Then
                    RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, SavedNotes & vbNewLine & "Being Run:" & Row & " of " & NRows)
                End If
                If Row = 0 Then
                    TRRTH0U = CLogPi1H0U * NRows
                    TRRTH0L = CLogPi1H0L * NRows
                    TRRT = CLogPi1H1 * NRows
                Else
                    TRRTH0U = TRRTH0U + RRTH0U + LogN(NRows - Row + 1) - LogN(Row)
                    TRRTH0L = TRRTH0L + RRTH0L + LogN(NRows - Row + 1) - LogN(Row)
                    TRRT = TRRT + RRT + LogN(NRows - Row + 1) - LogN(Row)
                End If
                For Col = 0 To NCols
                    If Col = 0 Then
                        TRRC = CLogPi2 * NCols
                    Else
                        TRRC = TRRC + RRC + LogN(NCols - Col + 1) - LogN(Col)
                    End If
                    ComputeBoundedZStatistics(Row, Col, NRows, NCols, P2, PTA)
                    For Tests = 0 To PTA.NumTests 'NumTests are the number of statistical tests being done on this table
                        If ((PTA.T(Tests).ZCalcL <> (AppGlobals.MinDoubleLimit)) And (PTA.T(Tests).ZCalcU <> (AppGlobals.MinDoubleLimit))) And PTA.T(Tests).Active Then
                            SigHigh = 0
                            SigLow = 0
                            ' A table rejects at the lower bound when −ZCalcL ≥ |ZCrit|, and at
                            ' the upper bound when −ZCalcU ≤ −|ZCrit|. Each side adds its own null
                            ' probability, and power counts only tables that reject at both. With
                            ' a critical magnitude of 1.645, ZCalcL = −2 and ZCalcU = 2 reject at
                            ' both bounds.
                            If (-PTA.T(Tests).ZCalcL >= Math.Abs(PTA.T(Tests).ZCrit)) Then
                                SigLow = 1 'ZValue is significantly >= ZCrit
                                PTA.T(Tests).ActAlphaL = PTA.T(Tests).ActAlphaL + Math.Exp(TRRC + TRRTH0L)
                            End If
                            If (-PTA.T(Tests).ZCalcU <= -Math.Abs(PTA.T(Tests).ZCrit)) Then
                                SigHigh = 1 'ZValue is significantly <= -ZCrit
                                PTA.T(Tests).ActAlphaU = PTA.T(Tests).ActAlphaU + Math.Exp(TRRC + TRRTH0U)
                            End If
                            If SigHigh And SigLow Then
                                PTA.T(Tests).PowerTrial = PTA.T(Tests).PowerTrial + Math.Exp(TRRC + TRRT)
                            End If
                        End If 'Active
                    Next Tests
                Next Col
            Next Row
            For Tests = 0 To PTA.NumTests
                If PTA.T(Tests).Active And (PTA.T(Tests).ZCalc <> (AppGlobals.MinDoubleLimit)) Then
                    PTA.T(Tests).BetaTrial = 1 - PTA.T(Tests).PowerTrial
                    ' ActAlpha is the larger of the two one-sided sizes, capped at 1.
                    PTA.T(Tests).ActAlpha = SpecialFunctions.Maximum(PTA.T(Tests).ActAlphaL, PTA.T(Tests).ActAlphaU)
                    If PTA.T(Tests).ActAlpha > 1 Then PTA.T(Tests).ActAlpha = 1
                Else
                    PTA.T(Tests).BetaTrial = (AppGlobals.MinDoubleLimit)
                    PTA.T(Tests).PowerTrial = (AppGlobals.MinDoubleLimit)
                    PTA.T(Tests).ActAlpha = (AppGlobals.MinDoubleLimit)
                End If
            Next Tests
        End If
        P2.PowerTrial = PTA.T(PTA.WhichTest).PowerTrial
        P2.BetaTrial = PTA.T(PTA.WhichTest).BetaTrial
    End Sub

    'Calculate TestCritical, Beta and the upper and lower bounds of an equivalence scenario
    Public Sub ComputeBoundedScenarioPower(ByRef LowerLim As Integer, ByRef MidLim As Integer, ByRef CurrentStudy As Integer, ByRef ActAlpha As Double, _
                        ByRef Beta As Double, ByRef P2 As SampleSizeTypes.P2Type, ByRef DTAR(,) As Double, ByRef Passed As SampleSizeTypes.PassP2Type)

        Dim sctr As Integer
        ' Works like ComputeScenarioPower but with two null bounds: row 7 gives the upper
        ' proportion P1H0U and row 23 the lower P1H0L. P2.P2 is read before the branch because
        ' both conversions need it.
        LowerLim = 0
        MidLim = 0 '0 = >=; 1 = <=
        P2.AltHypo = Passed.AltHypo
        P2.P2 = DTAR(2, CurrentStudy)
        Select Case Passed.SolveFor
            Case 2
                If DTAR(7, CurrentStudy) = (AppGlobals.MinDoubleLimit) Then DTAR(7, CurrentStudy) = P2.P2
                Select Case Passed.Search
                    Case 0 : P2.P1H1.Value = P2.P2 / 2 'First Search
                    Case Else : P2.P1H1.Value = (1 + P2.P2) / 2 'Second Search
                End Select
                DTAR(1, CurrentStudy) = P2.P1H1.Value
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(7, CurrentStudy), P2.P2, P2.P1H0U.Value, sctr)
                ' Unlike row 7, row 23 gets no marker default here, so it has to hold a value
                ' before this call.
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(23, CurrentStudy), P2.P2, P2.P1H0L.Value, sctr)
            Case Else
                If DTAR(7, CurrentStudy) = (AppGlobals.MinDoubleLimit) Then DTAR(7, CurrentStudy) = P2.P2
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(1, CurrentStudy), P2.P2, P2.P1H1.Value, sctr)
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(7, CurrentStudy), P2.P2, P2.P1H0U.Value, sctr)
                ProportionMath2.InvertTransform(0, Passed.ParmType, DTAR(23, CurrentStudy), P2.P2, P2.P1H0L.Value, sctr)
        End Select
        ProportionMath2.InvertTransform(2, 1, P2.P1H1.Difference, P2.P2, P2.P1H1.Value, sctr)
        ProportionMath2.InvertTransform(2, 2, P2.P1H1.Ratio, P2.P2, P2.P1H1.Value, sctr)
        ProportionMath2.InvertTransform(2, 3, P2.P1H1.OddsRatio, P2.P2, P2.P1H1.Value, sctr)
        DTAR(8, CurrentStudy) = P2.P1H1.Value
        DTAR(9, CurrentStudy) = P2.P1H1.Difference
        DTAR(10, CurrentStudy) = P2.P1H1.Ratio
        DTAR(11, CurrentStudy) = P2.P1H1.OddsRatio

        ' The upper bound's proportion and measures go to rows 12 to 15 and the lower bound's to
        ' rows 17 to 20; rows 8 to 11 still hold the H1 values.
        ProportionMath2.InvertTransform(2, 1, P2.P1H0U.Difference, P2.P2, P2.P1H0U.Value, sctr)
        ProportionMath2.InvertTransform(2, 2, P2.P1H0U.Ratio, P2.P2, P2.P1H0U.Value, sctr)
        ProportionMath2.InvertTransform(2, 3, P2.P1H0U.OddsRatio, P2.P2, P2.P1H0U.Value, sctr)
        DTAR(12, CurrentStudy) = P2.P1H0U.Value
        DTAR(13, CurrentStudy) = P2.P1H0U.Difference
        DTAR(14, CurrentStudy) = P2.P1H0U.Ratio
        DTAR(15, CurrentStudy) = P2.P1H0U.OddsRatio

        ProportionMath2.InvertTransform(2, 1, P2.P1H0L.Difference, P2.P2, P2.P1H0L.Value, sctr)
        ProportionMath2.InvertTransform(2, 2, P2.P1H0L.Ratio, P2.P2, P2.P1H0L.Value, sctr)
        ProportionMath2.InvertTransform(2, 3, P2.P1H0L.OddsRatio, P2.P2, P2.P1H0L.Value, sctr)
        DTAR(17, CurrentStudy) = P2.P1H0L.Value
        DTAR(18, CurrentStudy) = P2.P1H0L.Difference
        DTAR(19, CurrentStudy) = P2.P1H0L.Ratio
        DTAR(20, CurrentStudy) = P2.P1H0L.OddsRatio
        ' The same activation rules as in ComputeScenarioPower apply, keyed on ParmType and on
        ' compare or plot mode.
        If (Passed.ShowCompare Or (Passed.P.ShowPlots >= 2)) Then
            Select Case Passed.ParmType
                Case 0, 1
                    Dim Tt As Integer

                    For Tt = 0 To Passed.NumTests
                        Passed.T(Tt).Active = 1
                        Passed.T(Tt).ActAlpha = 0
                        Passed.T(Tt).PowerTrial = 0
                    Next Tt
                Case 2
                    Dim Tt As Integer

                    For Tt = 0 To Passed.NumTests
                        Select Case Tt
                            Case 5, 6, 7
                                Passed.T(Tt).Active = 1
                                Passed.T(Tt).ActAlpha = 0
                                Passed.T(Tt).PowerTrial = 0
                            Case Else
                                Passed.T(Tt).Active = 0
                                Passed.T(Tt).ActAlpha = (AppGlobals.MinDoubleLimit)
                                Passed.T(Tt).PowerTrial = (AppGlobals.MinDoubleLimit)
                        End Select
                    Next Tt
                Case Else
                    Dim Tt As Integer

                    For Tt = 0 To Passed.NumTests
                        Select Case Tt
                            Case 5, 6
                                Passed.T(Tt).Active = 1
                                Passed.T(Tt).ActAlpha = 0
                                Passed.T(Tt).PowerTrial = 0
                            Case Else
                                Passed.T(Tt).Active = 0
                                Passed.T(Tt).ActAlpha = (AppGlobals.MinDoubleLimit)
                                Passed.T(Tt).PowerTrial = (AppGlobals.MinDoubleLimit)
                        End Select
                    Next Tt
            End Select
        Else
            Select Case Passed.ParmType
                Case 0, 1
                    Passed.T(Passed.WhichTest).Active = 1
                    Passed.T(Passed.WhichTest).ActAlpha = 0
                    Passed.T(Passed.WhichTest).PowerTrial = 0
                Case 2
                    Select Case Passed.WhichTest
                        Case 5, 6, 7
                            Passed.T(Passed.WhichTest).Active = 1
                            Passed.T(Passed.WhichTest).ActAlpha = 0
                            Passed.T(Passed.WhichTest).PowerTrial = 0
                        Case Else
                            Passed.T(Passed.WhichTest).Active = 0
                            Passed.T(Passed.WhichTest).ActAlpha = (AppGlobals.MinDoubleLimit)
                            Passed.T(Passed.WhichTest).PowerTrial = (AppGlobals.MinDoubleLimit)
                    End Select
                Case Else
                    Select Case Passed.WhichTest
                        Case 5, 6, 7
                            Passed.T(Passed.WhichTest).Active = 1
                            Passed.T(Passed.WhichTest).ActAlpha = 0
                            Passed.T(Passed.WhichTest).PowerTrial = 0
                        Case Else
                            Passed.T(Passed.WhichTest).Active = 0
                            Passed.T(Passed.WhichTest).ActAlpha = (AppGlobals.MinDoubleLimit)
                            Passed.T(Passed.WhichTest).PowerTrial = (AppGlobals.MinDoubleLimit)
                    End Select
            End Select
        End If
        ' Alpha, Beta, M and the ratio are read as in ComputeScenarioPower, with M raised to at
        ' least 1.
        P2.Alpha = DTAR(3, CurrentStudy)
        P2.Beta = DTAR(4, CurrentStudy)
        P2.M = DTAR(5, CurrentStudy)
        If P2.M < 1 Then
            P2.M = 1
        End If
        If (Passed.UseR = 1) Then
            P2.NRatio = DTAR(6, CurrentStudy)
        End If
        ProportionMath.ComputeProportionInterval(Passed.CC, Passed.CC1, Passed.UseR, P2.M, P2.P1H1.Value, P2.P2, DTAR(6, CurrentStudy), P2.N1, P2.N2, P2.M1, P2.M2)
        P2.Power = 1 - P2.Beta
        ' The absolute critical values are used because the bounded exact loop compares each
        ' statistic against plus and minus |ZCrit| at the full Alpha.
        ComputeAbsoluteCriticalValues(P2)
        ActAlpha = AppGlobals.MinDoubleLimit
        Beta = AppGlobals.MinDoubleLimit
    End Sub
#End Region

End Module
End Namespace
