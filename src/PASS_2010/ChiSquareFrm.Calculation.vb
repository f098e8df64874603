' Computes a Pearson chi-square statistic from grid data and writes the results into the form's
' text boxes. Independence mode reads a contingency table from ActiveSheet. Goodness-of-fit mode
' reads observed and expected pairs from columns 1 and 2 of SheetView. Both modes report the
' statistic, the square root of the statistic divided by the total, and an upper-tail probability
' from ChiSquareCdf. Result boxes are cleared before the early exits, so invalid input leaves them
' blank rather than stale.
Option Strict Off
Option Explicit On

Namespace PASS_2010
Partial Public NotInheritable Class ChiSquareFrm
	Inherits Form

	Private Sub CalculateChiSquare(ByVal T0 As ChiSquareFrm.CalculationMode)
		Dim Temp As Double
		Dim ChiSq As Double
		Dim Prob, DF As Double
		Dim Row, Col As Integer
		Dim MaxCol, MaxRow As Integer
		Dim MaxERow, MaxECol As Integer
		Dim Cntngncy(,) As Double
		Dim V As Object
		Dim ExpectedValue As Double
		Dim I, J As Integer
		ReDim Cntngncy(0, 0)
		Select Case T0
			Case ChiSquareFrm.CalculationMode.Independence
				MaxRow = ActiveSheet.NonEmptyRowCount
				MaxCol = ActiveSheet.NonEmptyColumnCount
				' Index 0 holds the margins: row totals in column 0, column totals in row 0, and
				' the grand total at (0,0).
				ReDim Cntngncy(MaxRow, MaxCol)
				MaxERow = 0
				MaxECol = 0
				For Col = 1 To MaxCol
					For Row = 1 To MaxRow
						V = Charting.StatTransferBridge.GetCellValue(ActiveSheet, Row, Col)
						Cntngncy(Row, Col) = 0
						If Not Len(V) <= 0 Then
							If IsNumeric(V) Then
								Cntngncy(Row, Col) = Math.Abs(CDbl(V))
								' only count columns which are not entirely zeros
								If Cntngncy(Row, Col) > 0 Then
									' The extent is the bounding box of positive cells, so
									' all-zero rows or columns beyond it are ignored.
									If Col > MaxECol Then
										MaxECol = Col
									End If
									If Row > MaxERow Then
										MaxERow = Row
									End If
									' get the row totals
									Cntngncy(Row, 0) = Cntngncy(Row, 0) + Cntngncy(Row, Col)
									' get the column totals
									Cntngncy(0, Col) = Cntngncy(0, Col) + Cntngncy(Row, Col)
									' get the overall total
									Cntngncy(0, 0) = Cntngncy(0, 0) + Cntngncy(Row, Col)
								Else
									Cntngncy(Row, Col) = 0
								End If
							End If
						End If
					Next Row
				Next Col

				'All input entered. The rest is automatic calculation.
				TotalTextBox.Text = ""
				ExpectedTextBox.Text = ""
				ResultTextBox.Text = ""
				SampleTextBox.Text = ""

				NameTextBox.Text = CStr(Cntngncy(0, 0))
				DegreesTextBox.Text = CStr(MaxERow)
				ValueTextBox.Text = CStr(MaxECol)

				ChiSq = 0.0
				' A table needs at least 2x2 positive extent and a positive total; otherwise only
				' the total and extent are shown.
				If Not (MaxERow >= 2 And MaxECol >= 2 And Cntngncy(0, 0) > 0) Then Exit Sub
				For Row = 1 To MaxERow
					For Col = 1 To MaxECol
						' For example, a row total of 30, a column total of 20 and a grand total
						' of 100 give E = 6.
						ExpectedValue = Cntngncy(Row, 0) * Cntngncy(0, Col) / Cntngncy(0, 0)
						' An all-zero row or column inside the extent has a zero margin; skipping
						' it avoids division by zero.
						If ExpectedValue > 0 Then
							ChiSq = ChiSq + (Math.Pow(ExpectedValue - Cntngncy(Row, Col), 2)) / ExpectedValue
						End If

					Next Col
				Next Row
				' For example, 3 rows by 4 columns gives 6.
				DF = CDbl(MaxERow - 1) * CDbl(MaxECol - 1)
				If (DF < 1) Then DF = 0
				ExpectedTextBox.Text = CStr(DF)
				TotalTextBox.Text = Charting.FormattingHelpers.FormatNumeric(ChiSq, Charting.AppGlobals.LabelsA(6))

				If (DF > 0) Then
					' For example, a chi-square of 4 with a total of 100 gives 0.2.
					Temp = Math.Sqrt(Math.Abs(ChiSq / Cntngncy(0, 0)))
					ResultTextBox.Text = Format((Temp), Charting.AppGlobals.LabelsA(6))
					Prob = 1 - Charting.SpecialFunctions2.ChiSquareCdf(ChiSq, DF)
					SampleTextBox.Text = Format((Prob), Charting.AppGlobals.LabelsA(6))
				End If
			Case ChiSquareFrm.CalculationMode.GoodnessOfFit
				'Goodness of Fit
				Dim FTotalFreq As Integer
				Dim FSum, FDF, ActualValue, A1, Pvalue As Double
				Dim Expected() As Double
				Dim Actual() As Double
				MaxRow = SheetView.NonEmptyRowCount
				ReDim Actual(MaxRow)
				ReDim Expected(MaxRow)
				FTotalFreq = 0
				FSum = 0.0
				A1 = 0.0
				For I = 1 To MaxRow
					V = Charting.StatTransferBridge.GetCellValue(SheetView, I, 1)
					If Not Len(V) <= 0 Then
						If IsNumeric(V) Then
							ActualValue = Math.Abs(CDbl(V))
							V = Charting.StatTransferBridge.GetCellValue(SheetView, I, 2)
							If Not Len(V) <= 0 Then
								If IsNumeric(V) Then
									ExpectedValue = Math.Abs(CDbl(V))
									FSum = FSum + ExpectedValue
									' Pairs with zero expected weight are dropped; kept pairs are
									' packed from index 1, counted by FTotalFreq.
									If ExpectedValue > 0 Then
										FTotalFreq = FTotalFreq + 1
										Actual(FTotalFreq) = ActualValue
										Expected(FTotalFreq) = ExpectedValue
										A1 = A1 + ActualValue
									End If
								End If
							End If
						End If
					End If
				Next I
				'All Frequencies Entered. Begin the calculation.
				V = SpinBox.Value
				Pvalue = 0.0
				Pvalue = Math.Abs(CDbl(V))
				' For example, 5 categories with a spin value of 1 give 3 degrees of freedom.
				FDF = FTotalFreq - 1.0 - Pvalue
				TextBoxOne.Text = CStr(FTotalFreq)
				TextBoxFive.Text = CStr(FDF)
				TextBoxSix.Text = ""
				TextBoxThree.Text = ""
				TextBoxFour.Text = ""
				TextBoxTwo.Text = CStr(A1)
				If Not (FSum > 0) Then Exit Sub
				For J = 1 To FTotalFreq
					' Turns the weights into proportions; for example, weights 1, 1, 2 become
					' 0.25, 0.25, 0.5.
					Expected(J) = Expected(J) / FSum
				Next J
				ChiSq = 0.0
				' Needs at least one degree of freedom and a nonzero observed total, or the result
				' boxes stay blank.
				If Not (FDF >= 1 And A1 > 0) Then Exit Sub
				For J = 1 To FTotalFreq
					' Expected count is the observed total times the proportion; for example, 80 ×
					' 0.25 = 20.
					ExpectedValue = A1 * Expected(J)
					ChiSq = ChiSq + (Math.Pow(ExpectedValue - Actual(J), 2)) / ExpectedValue
				Next J
				TextBoxSix.Text = Charting.FormattingHelpers.FormatNumeric(ChiSq, Charting.AppGlobals.LabelsA(6))
				Temp = Math.Sqrt(Math.Abs(ChiSq / A1))
				TextBoxFour.Text = Format((Temp), Charting.AppGlobals.LabelsA(6))
				If (FDF > 0) Then
					Prob = 1 - Charting.SpecialFunctions2.ChiSquareCdf(ChiSq, FDF)
					TextBoxThree.Text = Format((Prob), Charting.AppGlobals.LabelsA(6))
				End If
		End Select
	End Sub

	Private Sub ShowSecondaryForm(ByVal d1 As Object, ByVal e1 As System.EventArgs)
		Charting.MyServices.DialogFactory.KeyValueForm().Show()
	End Sub

	Private Enum CalculationMode
		Independence = 0
		GoodnessOfFit = 1
	End Enum
End Class
End Namespace
