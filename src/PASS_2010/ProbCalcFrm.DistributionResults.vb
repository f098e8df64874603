' Computes probabilities for the distribution chosen by AppGlobals.ProbIndex and shows them on the
' form. Parameters come from ParmValueBoxes and the point or probability from RegInputBoxes. The
' raw text is written back into the matching AppGlobals.ProbCalcTypes entry, and each value is
' converted with SpecialFunctions.NormalizeNumericString into 1-based Double arrays.
' RadioButtonNC16 chooses between the forward branch, which turns a point into cumulative values,
' and the inverse branch, which turns a probability into a point. Each branch dispatches on the
' distribution index to SpecialFunctions2 or TailProbability and fills RegOutputBoxes, whose
' meaning per box changes from case to case.
Option Strict Off
Option Explicit On
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class ProbCalcFrm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Each Case checks its own parameter and input ranges and writes nothing if a check fails.
	''' Because the output boxes are cleared first, bad input shows up as empty outputs, with no
	''' message.
	''' </summary>
	Private Sub ShowAutoDist1()
        Dim LowerA, UpperA As Double
		Dim Per As Double
		Dim Z As Double
		Dim F1 As Double
		Dim F2 As Double
        Dim p1 As Double
        ' PVal holds the distribution parameters and PVal1 the point or probability inputs. Both
        ' are resized below and used from index 1, so slot 0 is never read. F1, F2 and ACoef are
        ' passed to ComputeTailProbabilities in the Normal case and read back after that call.
        Dim ACoef, PVal(0), PVal1(0) As Double
        Dim Form1 As String
        ' A format pattern from the resource table, used only when the Normal case shows results
        ' for a very large Z.
        Form1 = StringTable5.GetResourceId(268622)
        Dim i As Integer
        ' DistNum picks the ProbCalcTypes entry, while both Select statements test
        ' AppGlobals.ProbIndex directly, so the two must match.
        Dim DistNum As Integer = AppGlobals.ProbIndex
        ' Box 4 is never written below, and no case writes more than three boxes, so clearing all
        ' four stops results from an earlier run from lingering.
        For i = 1 To 4
            CType(RegOutputBoxes(i), TextBox).Text = ""
        Next i
		' NumDistParms sets how many parameter boxes are read, so ParmValueBoxes must have at
		' least that many entries. The text is kept in DistParmValue before conversion, so the
		' entry holds what the user typed.
		ReDim PVal(AppGlobals.ProbCalcTypes(DistNum).NumDistParms)
		For i = 1 To AppGlobals.ProbCalcTypes(DistNum).NumDistParms
			AppGlobals.ProbCalcTypes(DistNum).DistParmValue(i) = CType(ParmValueBoxes(i), TextBox).Text
			PVal(i) = SpecialFunctions.NormalizeNumericString(AppGlobals.ProbCalcTypes(DistNum).DistParmValue(i))
		Next i
		' Checked means forward mode, which reads NumRegInputs values into RegInValue. Otherwise
		' the Else branch reads NumInvInputs values into InvInValue, and that count may differ.
		If CType(RadioButtonNC16, RadioButton).Checked Then
			ReDim PVal1(AppGlobals.ProbCalcTypes(DistNum).NumRegInputs)
			For i = 1 To AppGlobals.ProbCalcTypes(DistNum).NumRegInputs
				AppGlobals.ProbCalcTypes(DistNum).RegInValue(i) = CType(RegInputBoxes(i), TextBox).Text
				PVal1(i) = SpecialFunctions.NormalizeNumericString(AppGlobals.ProbCalcTypes(DistNum).RegInValue(i))
			Next i

            Select Case AppGlobals.ProbIndex
                Case 1 ' Beta
                    ' The third parameter must be non-negative: zero selects the three-argument
                    ' routine, and any positive value selects the four-argument series. The point
                    ' must lie in [0, 1]. Box 1 gets the result and box 2 its complement.
                    If PVal(1) > 0.0# And PVal(2) > 0.0# And PVal(3) >= 0.0# And PVal1(1) >= 0.0# And PVal1(1) <= 1.0# Then
                        If PVal(3) = 0 Then
                            Per = SpecialFunctions2.IncompleteBetaSeries(PVal1(1), PVal(1), PVal(2))
                        Else
                            Per = SpecialFunctions2.PoissonGammaSeries(PVal1(1), PVal(1), PVal(2), PVal(3))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 2 'Binomial
                    ' Per is the value at x, and p1 the value at x − 1, so box 1 gets their
                    ' difference. Boxes 2 and 3 get Per and 1 − Per. At x = 0 the second call is
                    ' made at −1.
                    If PVal(1) >= 1 And PVal(2) > 0 And PVal(2) < 1 And PVal1(1) >= 0 And PVal1(1) <= PVal(1) Then
                        Per = TailProbability.RegularizedBeta(0, PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(3), TextBox).Text = CStr(1 - Per)
                        p1 = TailProbability.RegularizedBeta(0, PVal1(1) - 1, PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per - p1)
                    End If

                Case 3
                    ' Only the correlation parameter is checked. Both coordinates PVal1(1) and
                    ' PVal1(2) pass unchecked, and a single joint value goes to box 1.
                    If PVal(1) > -1 And PVal(1) < 1 Then
                        Per = SpecialFunctions2.BivariateNormalProbability(PVal1(1), PVal1(2), PVal(1))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 4 ' Chi-squared
                    ' A second parameter of exactly 0 selects the central routine. Any positive
                    ' value goes to the noncentral one with the same degrees of freedom.
                    If PVal(1) >= 1 And PVal(2) >= 0 And PVal1(1) >= 0 Then
                        If PVal(2) = 0 Then
                            Per = SpecialFunctions2.ChiSquareCdf(PVal1(1), PVal(1))
                        Else
                            Per = SpecialFunctions2.NoncentralChiSquareCdf(PVal1(1), PVal(1), PVal(2))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 5 ' Correlation
                    If PVal(1) >= 3 And PVal(2) > -1 And PVal(2) < 1 And PVal1(1) >= -1 And PVal1(1) <= 1 Then
                        Per = SpecialFunctions2.ComputeTailProbability(PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 6 ' F distribution
                    ' Both degrees of freedom must be at least 1. A zero third parameter takes the
                    ' three-argument routine.
                    If PVal(1) >= 1 And PVal(2) >= 1 And PVal(3) >= 0 And PVal1(1) >= 0 Then
                        If PVal(3) = 0 Then
                            Per = SpecialFunctions2.BetaTailProbability(PVal1(1), PVal(1), PVal(2))
                        Else
                            Per = SpecialFunctions2.RegularizedBetaCdf(PVal1(1), PVal(1), PVal(2), PVal(3))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 7 ' Gamma
                    If PVal(1) > 0 And PVal(2) > 0 And PVal1(1) >= 0 Then
                        ' Dividing the point by PVal(2) makes it a scale factor. For example, x =
                        ' 6 with PVal(2) = 2 evaluates RegularizedGammaP at 3 with shape PVal(1).
                        ' The inverse Gamma case multiplies by the same factor.
                        Per = SpecialFunctions2.RegularizedGammaP(PVal1(1) / PVal(2), PVal(1))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 8 ' Normal
                    If PVal(2) > 0 Then
                        ' Standardizes the point. For example, mean 100, SD 15 and x = 130 give Z
                        ' = 2.
                        Z = (PVal1(1) - PVal(1)) / PVal(2)
                        Per = SpecialFunctions2.NormalCdf(Z)
                        ' Picks the display by |Z|. Below 7, box 2 shows NormalCdf and box 3 its
                        ' complement. From 7 to 38, or above 500, the two tails from
                        ' ComputeTailProbabilities are shown as plain text. Between 38 and 500,
                        ' values are formatted with Form1. For example, Z = 40 is formatted, while
                        ' Z = 600 uses CStr.
                        If Math.Abs(Z) <= 38 Or Math.Abs(Z) > 500 Then
                            If Math.Abs(Z) < 7 Then
                                CType(RegOutputBoxes(1), TextBox).Text = CStr(Z)
                                CType(RegOutputBoxes(2), TextBox).Text = CStr(Per)
                                CType(RegOutputBoxes(3), TextBox).Text = CStr(1 - Per)
                            Else
                                SpecialFunctions2.ComputeTailProbabilities(Z, F1, F2, ACoef)
                                CType(RegOutputBoxes(1), TextBox).Text = CStr(Z)
                                CType(RegOutputBoxes(2), TextBox).Text = CStr(F1)
                                CType(RegOutputBoxes(3), TextBox).Text = CStr(F2)
                            End If
                        Else
                            SpecialFunctions2.ComputeTailProbabilities(Z, F1, F2, ACoef)
                            ' For very large |Z|, the tail on the far side is shown as ACoef in
                            ' parentheses. It goes in box 2 when Z is negative and in box 3 when Z
                            ' is positive, while the other box shows F2 or F1 formatted.
                            If Z < 0 Then
                                CType(RegOutputBoxes(1), TextBox).Text = Format(Z, Form1)
                                CType(RegOutputBoxes(2), TextBox).Text = " ( " + Format(ACoef, Form1) + " ) "
                                CType(RegOutputBoxes(3), TextBox).Text = Format(F2, Form1)
                            Else
                                CType(RegOutputBoxes(1), TextBox).Text = Format(Z, Form1)
                                CType(RegOutputBoxes(2), TextBox).Text = Format(F1, Form1)
                                CType(RegOutputBoxes(3), TextBox).Text = " ( " + Format(ACoef, Form1) + " ) "
                            End If
                        End If
                    End If

                Case 9
                    If PVal(1) >= 1 Then
                        If PVal(2) = 0 Then
                            Per = SpecialFunctions2.IncompleteBetaProbability(PVal1(1), PVal(1))
                        Else
                            Per = SpecialFunctions2.InterpolateTabulated(PVal1(1), PVal(1), PVal(2))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 10
                    ' All four values are truncated to integers first, so 3.7 counts as 3.
                    PVal1(1) = Int(PVal1(1))
                    PVal(1) = Int(PVal(1))
                    PVal(2) = Int(PVal(2))
                    PVal(3) = Int(PVal(3))
                    ' LowerA is max(0, PVal(2) − PVal(1) + PVal(3)) and UpperA is min(PVal(2),
                    ' PVal(3)). With 20, 8 and 15, x must lie from 3 to 8. Outside that range
                    ' nothing is shown.
                    LowerA = PVal(2) - PVal(1) + PVal(3)
                    If LowerA < 0 Then LowerA = 0
                    If PVal(3) < PVal(2) Then
                        UpperA = PVal(3)
                    Else
                        UpperA = PVal(2)
                    End If

                    If LowerA <= PVal1(1) And PVal1(1) <= UpperA And PVal(1) >= 1 And PVal(2) >= 1 And PVal(2) <= PVal(1) And PVal(3) >= 1 And PVal(3) <= PVal(1) Then
                        Per = SpecialFunctions2.ComputeBoundedProbability(PVal1(1), PVal(1), PVal(2), PVal(3))
                        p1 = SpecialFunctions2.ComputeBoundedProbability(PVal1(1) - 1, PVal(1), PVal(2), PVal(3))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per - p1)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(3), TextBox).Text = CStr(1 - Per)
                    End If

                Case 11
                    ' Truncates the count parameter and the point. Then the same x versus x − 1
                    ' difference as Binomial fills boxes 1 to 3.
                    PVal(1) = Int(PVal(1))
                    PVal1(1) = Int(PVal1(1))
                    If PVal(1) >= 1 And PVal(2) > 0 And PVal(2) < 1 And PVal1(1) >= 0 Then
                        Per = SpecialFunctions2.NegativeBinomialCdf(PVal1(1), PVal(1), PVal(2))
                        p1 = SpecialFunctions2.NegativeBinomialCdf(PVal1(1) - 1, PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per - p1)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(3), TextBox).Text = CStr(1 - Per)
                    End If

                Case 12
                    ' Only the point is truncated, so the rate PVal(1) may be fractional. The
                    ' outputs follow the same mass, cumulative and complement layout.
                    PVal1(1) = Int(PVal1(1))
                    If PVal(1) > 0 And PVal1(1) >= 0 Then
                        Per = SpecialFunctions2.PoissonCdf(0, PVal1(1), PVal(1))
                        p1 = SpecialFunctions2.PoissonCdf(0, PVal1(1) - 1, PVal(1))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per - p1)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(3), TextBox).Text = CStr(1 - Per)
                    End If

                Case 13
                    If PVal(1) > 0 And PVal(2) > 0 And PVal1(1) >= 0 Then
                        Per = SpecialFunctions2.WeibullCdf(PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 14
                    ' Both parameters are truncated, and PVal(2) is limited to 2 through 500. The
                    ' two are passed in swapped order, and box 1 shows one minus the quadrature
                    ' result.
                    PVal(1) = Int(PVal(1))
                    PVal(2) = Int(PVal(2))
                    If PVal(1) >= 1 And PVal(2) >= 2 And PVal(2) <= 500 And PVal1(1) >= 0 Then
                        Per = 1 - SpecialFunctions2.LogConcentrationQuadrature(PVal1(1), PVal(2), PVal(1))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 15
                    ' The last clause reduces to PVal(2) >= PVal(1).
                    If PVal(1) >= 1 And PVal(2) >= 1 And PVal1(1) >= 0 And PVal(2) - PVal(1) + 1 >= 1 Then
                        Per = SpecialFunctions2.BinomialDensity(PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

                Case 16
                    ' PVal(3) and PVal(4) must be strictly ordered, with PVal(3) below PVal(4).
                    ' The solver also receives the form itself as its last argument.
                    If PVal(3) < PVal(4) And PVal(2) > 0 Then
                        Per = SpecialFunctions2.SolveParameterBound(PVal1(1), PVal(1), PVal(2), PVal(3), PVal(4), Me)
                        ' A root search without a bracket (x below a bounded lower end, or above the 0.99999
                        ' quantile where ComputePowerLawIntegral holds) gives no result, as in the SD estimator.
                        If Per = AppGlobals.MinDoubleLimit Then Exit Select
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(1 - Per)
                    End If

            End Select
		Else
			' Inverse mode reuses RegInputBoxes, but the count and storage come from NumInvInputs
			' and InvInValue.
			ReDim PVal1(AppGlobals.ProbCalcTypes(DistNum).NumInvInputs)
			For i = 1 To AppGlobals.ProbCalcTypes(DistNum).NumInvInputs
				AppGlobals.ProbCalcTypes(DistNum).InvInValue(i) = CType(RegInputBoxes(i), TextBox).Text
				PVal1(i) = SpecialFunctions.NormalizeNumericString(AppGlobals.ProbCalcTypes(DistNum).InvInValue(i))
			Next i

            ' ProbIndex values 3, 10, 11 and 12 match no Case here, so in inverse mode their
            ' outputs stay blank.
            Select Case AppGlobals.ProbIndex
                Case 1 ' Beta
                    If PVal(1) > 0.0# And PVal(2) > 0.0# And PVal(3) >= 0.0# And PVal1(1) >= 0.0# And PVal1(1) <= 1.0# Then
                        If PVal(3) = 0 Then
                            ' Same parameter split as forward Beta. A zero third parameter uses
                            ' the three-argument inverse. The probability may be exactly 0 or 1.
                            Per = SpecialFunctions2.InverseIncompleteBeta(PVal1(1), PVal(1), PVal(2))
                        Else
                            Per = SpecialFunctions2.InversePoissonGammaSeries(PVal1(1), PVal(1), PVal(2), PVal(3))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 2 'Binomial
                    If PVal(1) >= 1 And PVal(2) > 0 And PVal(2) < 1 And PVal1(1) >= 0 And PVal1(1) <= 1 Then
                        Per = TailProbability.SeriesTailProbability(0, PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                        ' Box 2 shows PVal(1) minus the result. For example, PVal(1) = 20 and a
                        ' result of 7 give 13.
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(PVal(1) - Per)
                    End If

                Case 4 ' Chi-squared
                    ' The probability must lie in [0, 1), so 1 is rejected here, while inverse
                    ' Beta accepts it.
                    If PVal(1) >= 1 And PVal(2) >= 0 And PVal1(1) >= 0 And PVal1(1) < 1 Then
                        If PVal(2) = 0 Then
                            Per = SpecialFunctions2.ChiSquareQuantile(PVal1(1), PVal(1))
                        Else
                            Per = SpecialFunctions2.NoncentralChiSquareQuantile(PVal1(1), PVal(1), PVal(2))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 5 ' Correlation
                    ' The probability range is [0, 1], narrower than the [−1, 1] range the forward
                    ' Correlation case allows for its point.
                    If PVal(1) >= 3 And PVal(2) > -1 And PVal(2) < 1 And PVal1(1) >= 0 And PVal1(1) <= 1 Then
                        Per = CDbl(SpecialFunctions2.FindRootBisection(PVal1(1), PVal(1), PVal(2)))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 6 ' F distribution
                    ' As in forward F, a zero third parameter selects the three-argument solver.
                    ' Otherwise the boxed critical-value routine is used and converted with CDbl.
                    If PVal(1) >= 1 And PVal(2) >= 1 And PVal(3) >= 0 And PVal1(1) >= 0 And PVal1(1) < 1 Then
                        If PVal(3) = 0 Then
                            Per = SpecialFunctions2.SolveInverseRatio(PVal1(1), PVal(1), PVal(2))
                        Else
                            Per = CDbl(SpecialFunctions2.CriticalValueBoxed(PVal1(1), PVal(1), PVal(2), PVal(3)))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 7 ' Gamma
                    If PVal(1) > 0 And PVal(2) > 0 And PVal1(1) >= 0 And PVal1(1) < 1 Then
                        ' The quantile is computed for shape PVal(1) alone and then multiplied by
                        ' the scale PVal(2), mirroring the division in forward Gamma.
                        Per = SpecialFunctions2.GammaQuantile(PVal1(1), PVal(1)) * PVal(2)
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 8 ' Normal
                    ' Both ends are excluded because the standard quantile is unbounded at 0 and
                    ' 1. For example, p = 0.975 gives Z ≈ 1.96, and with mean 100 and SD 15, box 2
                    ' shows about 129.4.
                    If PVal(2) > 0 And PVal1(1) > 0 And PVal1(1) < 1 Then
                        Z = SpecialFunctions2.NormalQuantileHalley(PVal1(1))
                        Per = Z * PVal(2) + PVal(1)
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Z)
                        CType(RegOutputBoxes(2), TextBox).Text = CStr(Per)
                    End If

                Case 9
                    ' A zero second parameter takes the direct deviate routine. Any other value,
                    ' including a negative one, goes to the bisection solver.
                    If PVal(1) >= 1 And PVal1(1) > 0 And PVal1(1) < 1 Then
                        If PVal(2) = 0 Then
                            Per = SpecialFunctions2.StudentTDeviate(PVal1(1), PVal(1))
                        Else
                            Per = SpecialFunctions2.SolveByBisection(PVal1(1), PVal(1), PVal(2))
                        End If

                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 13
                    If PVal(1) > 0 And PVal(2) > 0 And PVal1(1) >= 0 And PVal1(1) < 1 Then
                        Per = SpecialFunctions2.WeibullQuantile(PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 14
                    ' Truncation and the 2 to 500 limit match forward case 14, and the same
                    ' swapped argument order is used.
                    PVal(1) = Int(PVal(1))
                    PVal(2) = Int(PVal(2))
                    If PVal(1) >= 1 And PVal(2) >= 2 And PVal(2) <= 500 And PVal1(1) > 0 And PVal1(1) < 1 Then
                        Per = SpecialFunctions2.BrentInverseSolve(PVal1(1), PVal(2), PVal(1))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 15
                    ' Unlike forward case 15, the input is also bounded to [0, 1], which treats it
                    ' as a probability.
                    If PVal(1) >= 1 And PVal(2) >= 1 And PVal1(1) >= 0 And PVal1(1) <= 1 And PVal(2) - PVal(1) + 1 >= 1 Then
                        Per = SpecialFunctions2.BetaBinomialDensity(PVal1(1), PVal(1), PVal(2))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

                Case 16
                    ' The bounds must be ordered and PVal(2) positive, as in forward case 16. The
                    ' probability lies in [0, 1), and the result goes straight to box 1 with no
                    ' sentinel check.
                    If PVal(3) < PVal(4) And PVal(2) > 0 And PVal1(1) >= 0 And PVal1(1) < 1 Then
                        Per = SpecialFunctions2.ComputePowerLawIntegral(PVal1(1), PVal(1), PVal(2), PVal(3), PVal(4))
                        CType(RegOutputBoxes(1), TextBox).Text = CStr(Per)
                    End If

            End Select
		End If
	End Sub
End Class
End Namespace
