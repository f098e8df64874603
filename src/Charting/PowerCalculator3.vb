' Estimates the power of comparing two proportions for the test selected by tests.WhichTest. It
' uses a normal approximation, or enumerates every pair of binomial outcomes exactly when both
' group sizes fit under MaxNExact. LoadScenario must run first: it loads AltHypo, the proportions,
' Alpha, Beta and Prevalence from one input column, passes the N1 and N2 fields to ProportionMath,
' and sets ZCrit through ComputeCriticalZ. During enumeration, ComputeTestStatistics is called
' once per outcome pair to score the active tests. Results land in tests.T(WhichTest) and are
' copied back to the scenario's PowerTrial and BetaTrial.
Imports PASS_2010
Imports Charting.SampleSizeTypes

Namespace Charting
    Friend Module PowerCalculator3
        Public Sub EvaluateTests(ByRef scenario As Sens2PType, ByRef tests As Sens2Type, ByRef panel As PanelFrm)
            Dim quantileArg As Double
            Dim betaValue As Double
            Dim exactParams As PassP2CType
            Dim powerValue As Double
            Dim seNull As Double
            Dim seAlt As Double
            Dim logProb2 As Double
            Dim logProbNull As Double
            Dim logProbAlt As Double
            Dim difference As Double
            Dim correction As Double
            Dim useCorrection As Double
            Dim rejected As Integer
            Dim logIndex As Integer
            Dim count1 As Integer
            Dim count2 As Integer
            Dim logOddsNull As Double
            Dim logOddsAlt As Double
            Dim logOdds2 As Double
            Dim logTable As Double()
            Dim logP1Null As Double
            Dim logP1Alt As Double
            Dim logP2 As Double
            Dim logQ1Null As Double
            Dim logQ1Alt As Double
            Dim logQ2 As Double
            Dim n1 As Integer
            Dim n2 As Integer
            Dim maxN As Integer
            Dim size1 As Double
            Dim size2 As Double
            Dim pooled As Double
            Dim probNull As Double
            Dim probAlt As Double
            Dim notesText As String
            Dim zAlpha As Double
            Dim zLower As Double
            Dim zUpper As Double
            Dim lowerTail As Double
            Dim exactN1 As Integer
            Dim exactN2 As Integer
            Dim testIndex As Integer
            ' Group sizes are the totals times Prevalence, rounded by CInt but kept as Double. For
            ' example, N1 300, N2 150 and Prevalence 0.2 give 60 and 30.
            size1 = CInt(scenario.N1 * scenario.Prevalence)
            size2 = CInt(scenario.N2 * scenario.Prevalence)
            ' The approximation is used when either group exceeds MaxNExact or ForceApprox is set;
            ' otherwise outcomes are enumerated exactly.
            If tests.MaxNExact < size1 Or tests.MaxNExact < size2 Or tests.ForceApprox Then
                Select Case tests.AltHypo
                    Case 1
                        quantileArg = scenario.Alpha
                    Case 2
                        quantileArg = 1 - scenario.Alpha
                    Case 3
                        quantileArg = scenario.Alpha / 2
                End Select
                zAlpha = SpecialFunctions2.NormalQuantileIterative(quantileArg)
                ' This continuity correction is applied only where useCorrection is 1. With sizes
                ' 60 and 30 it is 0.5 * (1/60 + 1/30) = 0.025.
                correction = (1 / size1 + 1 / size2) * 0.5
                ' Only the magnitude is kept, so AltHypo 1 and AltHypo 2 give the same distance.
                ' The tail direction comes from the signs in the power formulas below.
                zAlpha = Math.Abs(zAlpha)
                If tests.T(tests.WhichTest).Active Then
                    Select Case tests.WhichTest
                        ' Tests 7, 1 and 6 put the size-weighted pooled proportion in the null
                        ' standard error and use no correction. For example, sizes 20 and 40 with
                        ' proportions 0.3 and 0.2 pool to (8 + 6) / 60 ≈ 0.233.
                        Case 7, 1, 6
                            pooled = (size2 * scenario.P2 + size1 * scenario.P1H1.Value) / (size1 + size2)
                            seNull = PowerCalculations.ComputeStandardError(pooled, pooled, size1, size2, -1)
                            seAlt = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            difference = scenario.P1H1.Value - scenario.P2
                            useCorrection = 0
                        ' Test 2 uses the unpooled standard error under both hypotheses.
                        Case 2
                            seNull = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            seAlt = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            difference = scenario.P1H1.Value - scenario.P2
                            useCorrection = 0
                        ' Tests 0 and 3 follow the pooled case but subtract the continuity
                        ' correction.
                        Case 0, 3
                            pooled = (size2 * scenario.P2 + size1 * scenario.P1H1.Value) / (size1 + size2)
                            seNull = PowerCalculations.ComputeStandardError(pooled, pooled, size1, size2, -1)
                            seAlt = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            difference = scenario.P1H1.Value - scenario.P2
                            useCorrection = 1
                        ' Test 4 is the unpooled case with the continuity correction.
                        Case 4
                            seNull = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            seAlt = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            difference = scenario.P1H1.Value - scenario.P2
                            useCorrection = 1
                        ' Test 5 scales both standard errors by sqrt(N / (N - 1)) with N = size1 +
                        ' size2, e.g. sqrt(90/89) ≈ 1.0056 for sizes 60 and 30.
                        Case 5
                            pooled = (size2 * scenario.P2 + size1 * scenario.P1H1.Value) / (size1 + size2)
                            seNull = PowerCalculations.ComputeStandardError(pooled, pooled, size1, size2, -1)
                            seNull = seNull * Math.Sqrt((size1 + size2) / (size1 + size2 - 1))
                            seAlt = PowerCalculations.ComputeStandardError(scenario.P1H1.Value, scenario.P2, size1, size2, -1)
                            seAlt = seAlt * Math.Sqrt((size1 + size2) / (size1 + size2 - 1))
                            difference = scenario.P1H1.Value - scenario.P2
                            useCorrection = 0
                        Case Else
                            useCorrection = 0
                    End Select
                    Select Case tests.AltHypo
                        Case 1
                            ' For AltHypo 1, power is NormalCdf((difference - correction - zAlpha
                            ' * seNull) / seAlt). AltHypo 2 instead takes beta as NormalCdf of the
                            ' upper bound and power as its complement.
                            zLower = (difference - useCorrection * correction - zAlpha * seNull) / seAlt
                            powerValue = SpecialFunctions2.NormalCdf(zLower)
                            betaValue = 1 - powerValue
                        Case 2
                            zUpper = (difference + useCorrection * correction + zAlpha * seNull) / seAlt
                            betaValue = SpecialFunctions2.NormalCdf(zUpper)
                            powerValue = 1 - betaValue
                        Case 3
                            zLower = (difference - useCorrection * correction - zAlpha * seNull) / seAlt
                            ' The two-sided power sums both tails, NormalCdf(zLower) plus 1 -
                            ' NormalCdf(zUpper), with zAlpha taken from Alpha / 2.
                            lowerTail = SpecialFunctions2.NormalCdf(zLower) + 1
                            zUpper = (difference + useCorrection * correction + zAlpha * seNull) / seAlt
                            powerValue = lowerTail - SpecialFunctions2.NormalCdf(zUpper)
                            betaValue = 1 - powerValue
                    End Select
                    tests.T(tests.WhichTest).BetaTrial = betaValue
                    tests.T(tests.WhichTest).PowerTrial = powerValue
                    ' The approximation yields no attained size, so ActAlpha is set to the
                    ' sentinel.
                    tests.T(tests.WhichTest).ActAlpha = AppGlobals.MinDoubleLimit
                End If
            Else
                ' In the exact branch, test 0 is handled by dedicated routines rather than by the
                ' enumeration below. This branch reads scenario.AltHypo, which LoadScenario copied
                ' from tests.AltHypo.
                If tests.T(0).Active Then
                    Select Case scenario.AltHypo
                        Case 1
                            exactN1 = CInt(size1)
                            exactN2 = CInt(size2)
                            ExactTestMath2.ComputeExactProbability(exactN1, exactN2, scenario.P1H1.Value, scenario.P2, scenario.Alpha, tests.T(0).PowerTrial)
                            tests.T(0).BetaTrial = 1 - tests.T(0).PowerTrial
                            tests.T(0).ActAlpha = AppGlobals.MinDoubleLimit
                        ' The other one-sided direction reuses the same routine with the two
                        ' groups and their proportions swapped.
                        Case 2
                            exactN2 = CInt(size2)
                            exactN1 = CInt(size1)
                            ExactTestMath2.ComputeExactProbability(exactN2, exactN1, scenario.P2, scenario.P1H1.Value, scenario.Alpha, tests.T(0).PowerTrial)
                            tests.T(0).BetaTrial = 1 - tests.T(0).PowerTrial
                            tests.T(0).ActAlpha = AppGlobals.MinDoubleLimit
                        ' Two-sided parameters go into a PassP2CType record with ID 1, and the
                        ' routine returns both Power and the attained ActAlpha.
                        Case 3
                            exactParams.N1 = size1
                            exactParams.N2 = size2
                            exactParams.P1 = scenario.P1H1.Value
                            exactParams.P2 = scenario.P2
                            exactParams.TargetAlpha = scenario.Alpha
                            exactParams.ID = 1
                            PowerCalculations.ComputeExactPower(exactParams)
                            tests.T(0).BetaTrial = 1 - exactParams.Power
                            tests.T(0).PowerTrial = exactParams.Power
                            tests.T(0).ActAlpha = exactParams.ActAlpha
                            tests.T(0).ZCrit = AppGlobals.MinDoubleLimit
                    End Select
                Else
                    ' An inactive test 0 gets sentinels so its fields are not read as real
                    ' results.
                    tests.T(0).PowerTrial = AppGlobals.MinDoubleLimit
                    tests.T(0).BetaTrial = AppGlobals.MinDoubleLimit
                    tests.T(0).ActAlpha = AppGlobals.MinDoubleLimit
                End If
                ' Tests above 0 are scored by enumeration. An active test has its accumulators
                ' zeroed and its ZCrit copied from the scenario, so repeated calls do not add to
                ' earlier totals.
                If tests.WhichTest > 0 Then
                    testIndex = tests.WhichTest
                    If tests.T(testIndex).Active Then
                        tests.T(testIndex).BetaTrial = 0
                        tests.T(testIndex).PowerTrial = 0
                        tests.T(testIndex).ActAlpha = 0
                        tests.T(testIndex).ZCrit = scenario.ZCrit
                    End If
                    ' logTable(i) holds ln i for i from 1 to the larger size. Index 0 is never
                    ' read, because the recurrences only use count >= 1 and n - count + 1 >= 1.
                    maxN = CInt(SpecialFunctions.Maximum(size1, size2))
                    ReDim logTable(maxN)
                    For logIndex = 1 To maxN
                        logTable(logIndex) = Math.Log(logIndex)
                    Next logIndex
                    n1 = CInt(size1)
                    n2 = CInt(size2)
                    ' These are log probabilities and log odds for group 2, for group 1 under the
                    ' null (P1H0) and for group 1 under the alternative (P1H1).
                    logP2 = Math.Log(scenario.P2)
                    logP1Null = Math.Log(scenario.P1H0.Value)
                    logP1Alt = Math.Log(scenario.P1H1.Value)
                    logQ2 = Math.Log(1 - scenario.P2)
                    logQ1Alt = Math.Log(1 - scenario.P1H1.Value)
                    logQ1Null = Math.Log(1 - scenario.P1H0.Value)
                    logOdds2 = logP2 - logQ2
                    logOddsNull = logP1Null - logQ1Null
                    logOddsAlt = logP1Alt - logQ1Alt
                    ' The notes text is captured once, so each progress message replaces the last
                    ' one instead of piling up.
                    notesText = panel.RichTextBox_Notes.Text
                    For count1 = 0 To n1
                        ' Progress appears every 20 values of count1, e.g. at 0, 20 and 40 when n1
                        ' is 50.
                        If count1 Mod 20 = 0 Then
                            RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notesText & Chr(10) & "a = " & count1 & " b = " & n1)
                        End If
                        ' Binomial log probabilities are stepped rather than recomputed: ln P(k) =
                        ' ln P(k-1) + ln(p/q) + ln(n-k+1) - ln k. For n = 3, P(0) = q^3 and P(1) =
                        ' q^3 * (p/q) * 3 / 1 = 3pq^2.
                        If count1 = 0 Then
                            logProbNull = logQ1Null * n1
                            logProbAlt = logQ1Alt * n1
                        Else
                            logProbNull = logProbNull + logOddsNull + logTable(n1 - count1 + 1) - logTable(count1)
                            logProbAlt = logProbAlt + logOddsAlt + logTable(n1 - count1 + 1) - logTable(count1)
                        End If
                        ' Group 2's recurrence restarts from q^n2 on every pass of count1.
                        For count2 = 0 To n2
                            If count2 = 0 Then
                                logProb2 = logQ2 * n2
                            Else
                                logProb2 = logProb2 + logOdds2 + logTable(n2 - count2 + 1) - logTable(count2)
                            End If
                            ' This fills ZCalc for the active tests at this table. A sentinel left
                            ' in the selected test's ZCalc means its statistic is undefined, and
                            ' such tables are skipped.
                            ComputeTestStatistics(count1, count2, n1, n2, scenario, tests)
                            If tests.T(tests.WhichTest).ZCalc <> AppGlobals.MinDoubleLimit And tests.T(tests.WhichTest).Active Then
                                rejected = 0
                                ' Rejection matches the signed ZCrit from ComputeCriticalZ: lower
                                ' tail for AltHypo 1, upper tail for 2, and |ZCalc| >= |ZCrit| for
                                ' the two-sided case.
                                Select Case scenario.AltHypo
                                    Case 1
                                        If tests.T(tests.WhichTest).ZCalc <= tests.T(tests.WhichTest).ZCrit Then rejected = 1
                                    Case 2
                                        If tests.T(tests.WhichTest).ZCalc >= tests.T(tests.WhichTest).ZCrit Then rejected = 1
                                    Case 3
                                        If Math.Abs(tests.T(tests.WhichTest).ZCalc) >= Math.Abs(tests.T(tests.WhichTest).ZCrit) Then rejected = 1
                                End Select
                                ' Each rejecting table adds its joint probability under the
                                ' alternative to PowerTrial and under the null to ActAlpha. The
                                ' sums give exact power and attained size.
                                If rejected = 1 Then
                                    probNull = Math.Exp(logProb2 + logProbNull)
                                    probAlt = Math.Exp(logProb2 + logProbAlt)
                                    tests.T(tests.WhichTest).PowerTrial = tests.T(tests.WhichTest).PowerTrial + probAlt
                                    tests.T(tests.WhichTest).ActAlpha = tests.T(tests.WhichTest).ActAlpha + probNull
                                End If
                            End If
                        Next count2
                    Next count1
                    ' Beta is the complement of the summed power, and ActAlpha is capped at 1.
                    If tests.T(tests.WhichTest).Active Then
                        tests.T(tests.WhichTest).BetaTrial = 1 - tests.T(tests.WhichTest).PowerTrial
                        If tests.T(tests.WhichTest).ActAlpha > 1 Then tests.T(tests.WhichTest).ActAlpha = 1
                    End If
                End If
            End If
            ' Whichever branch ran, the selected test's figures are copied back, so an inactive
            ' test returns whatever values it already held.
            scenario.PowerTrial = tests.T(tests.WhichTest).PowerTrial
            scenario.BetaTrial = tests.T(tests.WhichTest).BetaTrial
        End Sub
        ''' <summary>
        ''' Resets the counters and loads one column of inputs: rows 1 and 2 hold the proportions, 3
        ''' Alpha, 4 Beta, 5 M, 6 the ratio and 7 Prevalence. Both Old values start at the sentinel.
        ''' </summary>
        Public Sub LoadScenario(ByRef finish As Integer, ByRef iteration As Integer, ByRef column As Integer, ByRef old1 As Double, ByRef old2 As Double, ByRef scenario As Sens2PType, ByRef inputs As Double(,), ByRef tests As Sens2Type)
            finish = 0
            iteration = 0
            scenario.AltHypo = tests.AltHypo
            Select Case tests.SolveFor
                Case 2
                    scenario.P1 = inputs(1, column)
                    Select Case tests.Search
                        ' When SolveFor is 2, P2 starts halfway between P1 and 0 (Search 0) or
                        ' between P1 and 1, so P1 0.4 gives 0.2 or 0.7. That start is written back
                        ' to row 2 of inputs.
                        Case 0
                            scenario.P2 = scenario.P1 / 2
                        Case Else
                            scenario.P2 = (1 + scenario.P1) / 2
                    End Select
                    scenario.P1H1.Value = scenario.P1
                    inputs(2, column) = scenario.P2
                    ' The null hypothesis puts group 1 at P2, so P1H0 equals P2 in both branches.
                    scenario.P1H0.Value = scenario.P2
                Case Else
                    scenario.P1 = inputs(1, column)
                    scenario.P1H1.Value = scenario.P1
                    scenario.P2 = inputs(2, column)
                    scenario.P1H0.Value = scenario.P2
            End Select
            ' The selected test is forced active and its accumulators are cleared before any
            ' evaluation.
            tests.T(tests.WhichTest).Active = 1
            tests.T(tests.WhichTest).ActAlpha = 0
            tests.T(tests.WhichTest).PowerTrial = 0
            scenario.Alpha = inputs(3, column)
            scenario.Beta = inputs(4, column)
            scenario.M = inputs(5, column)
            scenario.Prevalence = inputs(7, column)
            ' M below 1 is raised to 1. The ratio row is stored in NRatio only when UseR is 1, but
            ' it is passed to ProportionMath either way.
            If scenario.M < 1 Then scenario.M = 1
            If tests.UseR = 1 Then scenario.NRatio = inputs(6, column)
            ' This passes the correction flags, M, both proportions and the ratio, along with the
            ' N1, N2, M1 and M2 fields. EvaluateTests later scales N1 and N2 by Prevalence.
            ProportionMath.ComputeProportionInterval(tests.CC, tests.CC1, tests.UseR, scenario.M, scenario.P1H1.Value, scenario.P2, inputs(6, column), scenario.N1, scenario.N2, scenario.M1, scenario.M2)
            scenario.Power = 1 - scenario.Beta
            ' ZCrit depends on Alpha and AltHypo, so it is computed after both are loaded.
            ComputeCriticalZ(scenario)
            old1 = AppGlobals.MinDoubleLimit
            old2 = AppGlobals.MinDoubleLimit
        End Sub
        ''' <summary>
        ''' Gives the signed critical value used by the enumeration. With Alpha 0.05 and a standard
        ''' normal quantile, AltHypo 1 gives about -1.645, 2 about +1.645 and 3 about -1.96. Any
        ''' other AltHypo leaves the argument at 0.
        ''' </summary>
        Public Sub ComputeCriticalZ(ByRef scenario As Sens2PType)
            Dim quantileArg As Double
            Select Case scenario.AltHypo
                Case 1
                    quantileArg = scenario.Alpha
                Case 2
                    quantileArg = 1 - scenario.Alpha
                Case 3
                    quantileArg = scenario.Alpha / 2
            End Select
            scenario.ZCrit = SpecialFunctions2.NormalQuantileIterative(quantileArg)
        End Sub
        ''' <summary>
        ''' Builds one 2x2 table from count1 of n1 and count2 of n2, and lets
        ''' ExactOddsMath.UpdateCellTotals derive Epsilon, Zeta, Eta, High and Sigma3 from it. It
        ''' then scores each active test among T(1) to T(6).
        ''' </summary>
        Public Sub ComputeTestStatistics(ByRef count1 As Integer, ByRef count2 As Integer, ByRef n1 As Integer, ByRef n2 As Integer, ByRef scenario As Sens2PType, ByRef tests As Sens2Type)
            Dim cells As PassStructures.ParameterSet
            Dim standardError As Double
            Dim expected As Double
            ' Theta2 and Gamma are the group sizes, Delta2 their sum, Kappa and Nu the counts, and
            ' Lambda and Xi the complements. For example, 3 of 10 and 5 of 12 give Delta2 22,
            ' Lambda 7 and Xi 7.
            cells.Theta2 = n1
            cells.Gamma = n2
            cells.Delta2 = n1 + n2
            cells.Kappa = count1
            cells.Nu = count2
            cells.Lambda = n1 - count1
            cells.Xi = n2 - count2
            cells.Count = 0
            ' ZeroMethod and ZeroValue are passed to UpdateCellTotals as Index and Rho.
            cells.Index = tests.ZeroMethod
            cells.Rho = tests.ZeroValue
            ExactOddsMath.UpdateCellTotals(cells)
            Dim difference As Double = cells.Epsilon - cells.Zeta
            ' Only the selected test's ZCalc is reset here. If its standard error is not positive
            ' it keeps the sentinel, and EvaluateTests skips the table.
            tests.T(tests.WhichTest).ZCalc = AppGlobals.MinDoubleLimit
            ' Tests 1 and 3 pass Eta for both groups to the standard error, while tests 2 and 4
            ' pass Epsilon and Zeta. Each statistic is -difference over that error, so it is
            ' positive when Zeta exceeds Epsilon.
            If tests.T(1).Active Then
                standardError = PowerCalculations.ComputeStandardError(cells.Eta, cells.Eta, cells.Theta2, cells.Gamma, -1)
                If standardError > 0 Then tests.T(1).ZCalc = -difference / standardError
            End If
            If tests.T(2).Active Then
                standardError = PowerCalculations.ComputeStandardError(cells.Epsilon, cells.Zeta, cells.Theta2, cells.Gamma, -1)
                If standardError > 0 Then tests.T(2).ZCalc = -difference / standardError
            End If
            ' Tests 3 and 4 shrink |difference| by 0.5 * (1/n1 + 1/n2) and then restore the sign.
            ' For example, difference -0.2 with n1 10 and n2 20 gives (0.2 - 0.075) / standard
            ' error.
            If tests.T(3).Active Then
                standardError = PowerCalculations.ComputeStandardError(cells.Eta, cells.Eta, cells.Theta2, cells.Gamma, -1)
                If standardError > 0 Then tests.T(3).ZCalc = (Math.Abs(-difference) - 0.5 * (1 / cells.Theta2 + 1 / cells.Gamma)) / standardError * Math.Sign(-difference)
            End If
            If tests.T(4).Active Then
                standardError = PowerCalculations.ComputeStandardError(cells.Epsilon, cells.Zeta, cells.Theta2, cells.Gamma, -1)
                If standardError > 0 Then tests.T(4).ZCalc = (Math.Abs(-difference) - 0.5 * (1 / cells.Theta2 + 1 / cells.Gamma)) / standardError * Math.Sign(-difference)
            End If
            ' Test 5 compares Kappa with n1 * High / total, using variance High * n1 * Sigma3 * n2
            ' / (total^2 * (total - 1)). That formula needs a total above 1.
            If tests.T(5).Active Then
                If cells.Delta2 > 1 Then
                    expected = cells.Theta2 * cells.High / cells.Delta2
                    standardError = Math.Sqrt(Math.Abs(cells.High * cells.Theta2 / cells.Delta2 * cells.Sigma3 * cells.Gamma / cells.Delta2 / (cells.Delta2 - 1)))
                    If standardError > 0 Then tests.T(5).ZCalc = -(cells.Kappa - expected) / standardError
                End If
            End If
            ' Test 6 needs all four cells positive because each enters as x ln x. The cell terms
            ' plus total ln total, minus the High, Sigma3 and group-size terms, are doubled,
            ' square-rooted and signed by Zeta - Epsilon.
            If tests.T(6).Active Then
                If cells.Kappa > 0 And cells.Lambda > 0 And cells.Nu > 0 And cells.Xi > 0 Then
                    tests.T(6).ZCalc = cells.Kappa * Math.Log(cells.Kappa) + cells.Lambda * Math.Log(cells.Lambda) + cells.Nu * Math.Log(cells.Nu) + cells.Xi * Math.Log(cells.Xi)
                    tests.T(6).ZCalc = tests.T(6).ZCalc + cells.Delta2 * Math.Log(cells.Delta2) - cells.High * Math.Log(cells.High) - cells.Sigma3 * Math.Log(cells.Sigma3) - cells.Theta2 * Math.Log(cells.Theta2) - cells.Gamma * Math.Log(cells.Gamma)
                    tests.T(6).ZCalc = Math.Sqrt(Math.Abs(tests.T(6).ZCalc * 2)) * Math.Sign(cells.Zeta - cells.Epsilon)
                End If
            End If
        End Sub
    End Module
End Namespace
