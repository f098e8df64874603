' Simulates two-group sequential trials with a binary outcome. Each replicate samples 0/1
' indicator arrays, computes a test statistic at every interim look, and passes the resulting
' look-by-replicate matrices to GroupSequentialCalc, which sets boundaries and accumulates alpha
' and power. A LoadParameters routine must run first: it fills SimParms from one column of the
' input Matrix and computes the alpha boundary, and the Run routines then read Mean1, Mean2, N1,
' N2, NIM, D0 and Alpha from SimParms. The statistic routines all count and correct the 2×2 cells
' the same way, and they return AppGlobals.MinDoubleLimit when no statistic can be formed. The
' ComputeProbabilityBounds routines apply the same constrained-estimate formulas to cell counts
' held in a TermStatistics record and write the result to Tau.
Option Strict Off
Option Explicit On

Namespace Charting
	Module TrialSimulation

		''' <summary>
		''' Runs SeqInfo.Sim(1).N replicates of a design with no margin and derives cumulative alpha
		''' and power through GroupSequentialCalc. It stores the final values in SimParms.H at index
		''' SeqInfo.TestType, so TestType must lie between 0 and NumTests − 1.
		''' </summary>
		Public Sub RunSimulation(ByRef Values1 As Double(), ByRef Values2 As Double(), ByRef Values3 As Double(), ByRef Values4 As Double(), ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef SeqInfo As SampleSizeTypes.PassTSimSeqType, ByRef Parms As SampleSizeTypes.SequentialParmsType, ByRef Spending As Double, ByRef ZeroCorrection As Integer, ByRef CorrectionValue As Double, ByRef Frm As PASS_2010.PanelFrm)
			Dim t0 As Double
			Dim U() As Integer
			Dim u1Vary() As Integer
			Dim U2Sim() As Integer
			Dim U2Vary() As Integer
			Dim I, J As Integer
			Dim LogRank As Boolean
			Dim SingleSubject As Boolean
			Dim N1, N2 As Integer
			Dim Tests As Integer
			Dim u1, u2 As Double

			' The flag is passed as the last argument to every GroupSequentialCalc call below, and
			' it is set only when the statistic comes from the TableTests routine (test type 6).
			SingleSubject = False
			If SeqInfo.TestType = 6 Then
				SingleSubject = True
			End If

			Dim T(SeqInfo.NumTests - 1) As Integer
			Dim INT0(SeqInfo.NumTests - 1) As Integer
			Dim INT2(SeqInfo.NumTests - 1) As Integer
			Dim INT3(SeqInfo.NumTests - 1) As Integer
			' ReDim without Preserve clears any results left from a previous call, so each entry
			' starts at zero until the end of this routine fills the TestType slot.
			ReDim SimParms.H.AlphaTrial(SeqInfo.NumTests - 1)
			ReDim SimParms.H.BetaTrial(SeqInfo.NumTests - 1)
			ReDim SimParms.H.PowerTrial(SeqInfo.NumTests - 1)

			' CInt rounds to the nearest integer, with halves going to even: a stored 12.5 becomes
			' 12.
			N1 = CInt(SimParms.N1)
			N2 = CInt(SimParms.N2)
			u1 = SimParms.Mean1
			u2 = SimParms.Mean2

			SeqInfo.Sim(1).NCnt = 0
			Tests = SeqInfo.Sim(1).NMaster
			' Rows are looks and columns are replicates, and index 0 of both is unused. A cell
			' whose statistic came back as the sentinel keeps its default of zero.
			Dim Temp(Parms.NumLooks, SeqInfo.Sim(0).N) As Double
			Dim INt1(Parms.NumLooks, SeqInfo.Sim(0).N) As Double
			ReDim Parms.N1Subs(Parms.NumLooks)
			ReDim Parms.N2Subs(Parms.NumLooks)

			' Interim sizes scale the full size by each look's proportion, rounded up. For
			' example, N1 = 100 with Props(1) = 0.333 gives 33.3, which rounds up to 34.
			For J = 1 To Parms.NumLooks - 1
				Parms.N1Subs(J) = SpecialFunctions.RoundUpWithTolerance(N1 * Parms.Props(J))
				Parms.N2Subs(J) = SpecialFunctions.RoundUpWithTolerance(N2 * Parms.Props(J))
			Next J
			' The last look is set to the full size directly, so rounding can never shorten the
			' final analysis.
			Parms.N1Subs(Parms.NumLooks) = N1
			Parms.N2Subs(Parms.NumLooks) = N2
			For I = 1 To SeqInfo.Sim(1).N
				' Progress is reported on replicates 50, 100, 150 and so on, which avoids
				' redrawing the notes box on every pass.
				If I Mod 50 = 0 Then
					RichTextFormatter.SetFormattedText(Frm.RichTextBox_Notes, "Simulation #" & I & " out of " & SeqInfo.Sim(1).N & ".  N1 = " & N1 & ", N2 = " & N2)
					AppHelpers.ShowErrorInReport()
				End If
				' U is drawn at Mean2 even though it supplies group 1, so U and U2Sim share one
				' proportion, while u1Vary uses Mean1. Each look reads only the first N1Subs(J)
				' entries, which makes the interim data a prefix of the final sample, so
				' statistics at successive looks are correlated as they would be in a real trial.
				Sampler.SampleIndicators(N1, u2, U)
				Sampler.SampleIndicators(N1, u1, u1Vary)
				Sampler.SampleIndicators(N2, u2, U2Sim)
				Sampler.SampleIndicators(N2, u2, U2Vary)
				SeqInfo.Sim(1).NCnt = SeqInfo.Sim(1).NCnt + 1
				For J = 1 To Parms.NumLooks
					' The matrix built from U and U2Sim goes to the alpha-side calculations
					' (ComputeAlphaSpent, ComputeFutilityBoundaries). The matrix built from u1Vary
					' and U2Vary below goes to the power and beta side.
					Call ComputeTestStatistic(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), U, U2Sim, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue)
					If Not t0 = AppGlobals.MinDoubleLimit Then Temp(J, I) = t0
				Next J
				For J = 1 To Parms.NumLooks
					Call ComputeTestStatistic(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), u1Vary, U2Vary, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue)
					If Not t0 = AppGlobals.MinDoubleLimit Then INt1(J, I) = t0
				Next J

			Next I
			' The flag is true exactly when Mean2 is below Mean1, because LoadParameters sets D0
			' to Mean2 − Mean1.
			If SimParms.D0 < 0 Then
				LogRank = True
			Else
				LogRank = False
			End If

			' When SolveFor is 10, only the spent and increment routines run, with no alpha
			' spending and no boundary search. Otherwise the spending must be computed into Parms
			' first, because the boundary routines that follow read Parms.
			Select Case SeqInfo.SolveFor
				Case 10
					If Parms.FutFlag = 0 Then
						Call GroupSequentialCalc.ComputeAlphaSpent(Temp, SeqInfo, Parms, LogRank, SingleSubject)
						Call GroupSequentialCalc.ComputePowerIncrements(INt1, SeqInfo, Parms, LogRank, SingleSubject)
					Else
						' With futility active, the order is reversed: beta spent comes from the
						' power-side matrix, followed by one minus alpha spent from the alpha-side
						' matrix.
						Call GroupSequentialCalc.ComputeBetaSpent(INt1, SeqInfo, Parms, LogRank, SingleSubject)
						Call GroupSequentialCalc.ComputeOneMinusAlphaSpent(Temp, SeqInfo, Parms, LogRank, SingleSubject)
					End If
				Case Else
					If Parms.FutFlag = 0 Then
						If Parms.SimpleOrCustom = 0 Then
							Call GroupSequentialCalc.ComputeAlphaSpending(SimParms.Alpha, Spending, Parms)
						Else
							Call GroupSequentialCalc.ComputeAlphaPercents(SimParms.Alpha, Spending, Parms)
						End If
						Call GroupSequentialCalc.ComputeFutilityBoundaries(Temp, SeqInfo, Parms, LogRank, SingleSubject)
						Call GroupSequentialCalc.ComputeAlphaSpent(Temp, SeqInfo, Parms, LogRank, SingleSubject)
						Call GroupSequentialCalc.ComputePowerIncrements(INt1, SeqInfo, Parms, LogRank, SingleSubject)
					Else
						If Parms.SimpleOrCustom = 0 Then
							Call GroupSequentialCalc.ComputeAlphaSpending(SimParms.Alpha, Spending, Parms)
						Else
							Call GroupSequentialCalc.ComputeAlphaPercents(SimParms.Alpha, Spending, Parms)
						End If
						' When TypeOfFutBoundary is zero, futility bounds come from the alpha-side
						' matrix and efficacy bounds are then searched on the power-side matrix.
						' Any other value runs a single combined search over both matrices.
						If Parms.TypeOfFutBoundary = 0 Then
							Call GroupSequentialCalc.ComputeFutilityBoundaries(Temp, SeqInfo, Parms, LogRank, SingleSubject)
							Call GroupSequentialCalc.SearchEfficacyBoundaries(INt1, SeqInfo, Parms, Frm, LogRank, SingleSubject)
							Call GroupSequentialCalc.ComputeBetaSpent(INt1, SeqInfo, Parms, LogRank, SingleSubject)
							Call GroupSequentialCalc.ComputeOneMinusAlphaSpent(Temp, SeqInfo, Parms, LogRank, SingleSubject)
						Else
							Call GroupSequentialCalc.SearchCombinedBoundaries(Temp, INt1, SeqInfo, Parms, Frm, LogRank, SingleSubject)
							Call GroupSequentialCalc.ComputeBetaSpent(INt1, SeqInfo, Parms, LogRank, SingleSubject)
							Call GroupSequentialCalc.ComputeOneMinusAlphaSpent(Temp, SeqInfo, Parms, LogRank, SingleSubject)
						End If
					End If
			End Select
			' The scan runs back from the last look to the latest one that has a cumulative power.
			' For example, with three looks where PowerCum(3) is the sentinel and PowerCum(2) =
			' 0.8, power is 0.8 and beta is 0.2. If no look has a value, the entry keeps the zero
			' left by the ReDim.
			For J = Parms.NumLooks To 1 Step -1
				If Parms.PowerCum(J) <> AppGlobals.MinDoubleLimit Then
					SimParms.H.PowerTrial(SeqInfo.TestType) = Parms.PowerCum(J)
					Exit For
				End If
			Next J
			If SimParms.H.PowerTrial(SeqInfo.TestType) = AppGlobals.MinDoubleLimit Then
				SimParms.H.BetaTrial(SeqInfo.TestType) = AppGlobals.MinDoubleLimit
			Else
				SimParms.H.BetaTrial(SeqInfo.TestType) = 1 - SimParms.H.PowerTrial(SeqInfo.TestType)
			End If
			' Alpha is taken the same way, from the latest look whose cumulative alpha spent is
			' not the sentinel.
			For J = Parms.NumLooks To 1 Step -1
				If Parms.AlphaSpentCum(J) <> AppGlobals.MinDoubleLimit Then
					SimParms.H.AlphaTrial(SeqInfo.TestType) = Parms.AlphaSpentCum(J)
					Exit For
				End If
			Next J
		End Sub

		''' <summary>
		''' Builds a 2×2 table from the first Count1 and Count2 entries (1-based) of the two samples
		''' and returns one statistic, chosen by TestType, in Statistic. Invalid tables give
		''' AppGlobals.MinDoubleLimit.
		''' </summary>
		Public Sub ComputeTestStatistic(ByRef TestType As Integer, ByRef Count1 As Integer, ByRef Count2 As Integer, ByRef Sample1() As Integer, ByRef Sample2() As Integer, ByRef AltHypo As Integer, ByRef Statistic As Double, ByRef ZeroCorrection As Integer, ByRef CorrectionValue As Double)
			Dim nbar As Double
			Dim T As Integer
			Dim X0 As Double
			Dim X1 As Double
			Dim NTotal As Double
			Dim DOF As Double
			Dim N5 As Double
			Dim PiHat As Double
			Dim Pi1Hat As Double
			Dim Pi2Hat As Double
			Dim SE As Double
			Dim SE0 As Double
			Dim N1 As Double = 0
			Dim N2 As Double = 0
			Dim N3, N4 As Double
			Dim n01, SE1, NVAR As Double
			Dim T1 As ModelData.ParameterSet

			' A nonzero entry counts as a success: N1 and N3 are the successes in groups 1 and 2,
			' and N2 and N4 are the zeros. Index 0 of each sample is never read.
			For T = 1 To Count1
				If Sample1(T) = 0 Then
					N2 = N2 + 1
				Else
					N1 = N1 + 1
				End If
			Next T

			N3 = 0
			N4 = 0
			For T = 1 To Count2
				If Sample2(T) = 0 Then
					N4 = N4 + 1
				Else
					N3 = N3 + 1
				End If
			Next T

			' Mode 1 replaces only the empty cells, while mode 2 adds the value to every cell. For
			' example, with cells 0 and 10 and a value of 0.5, mode 1 gives 0.5 and 10, and mode 2
			' gives 0.5 and 10.5. Any other mode leaves the counts as they are.
			Select Case ZeroCorrection
				Case 1
					If N1 = 0 Then
						N1 = CorrectionValue
					End If
					If N2 = 0 Then
						N2 = CorrectionValue
					End If
					If N3 = 0 Then
						N3 = CorrectionValue
					End If
					If N4 = 0 Then
						N4 = CorrectionValue
					End If
				Case 2
					N1 = N1 + CorrectionValue
					N2 = N2 + CorrectionValue
					N3 = N3 + CorrectionValue
					N4 = N4 + CorrectionValue
			End Select

			' DOF and N5 are the two group totals, and X0 and X1 are the success and failure
			' totals. SE uses the pooled proportion, SE0 uses each group's own proportion, and
			' nbar is half the sum of the reciprocal group sizes. A zero total gives Infinity or
			' NaN here rather than an exception, and the guards below keep those values out of the
			' result for test types 0–3 and 5.
			DOF = N1 + N2
			N5 = N3 + N4
			NTotal = DOF + N5
			X0 = N1 + N3
			X1 = N2 + N4
			PiHat = (N1 + N3) / (DOF + N5)
			SE = Math.Sqrt(PiHat * (1 - PiHat) / DOF + PiHat * (1 - PiHat) / N5)
			Pi1Hat = N1 / DOF
			Pi2Hat = N3 / N5
			SE0 = Math.Sqrt(Pi1Hat * (1 - Pi1Hat) / DOF + Pi2Hat * (1 - Pi2Hat) / N5)
			' For example, group totals of 20 and 30 give nbar = 0.5 × (0.05 + 0.0333) ≈ 0.0417.
			nbar = 0.5 * (1 / DOF + 1 / N5)

			Select Case TestType
				Case 0
					' A table with fewer than three subjects in total, or with an empty group,
					' gives no statistic.
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE > 0 Then
						Statistic = (Pi1Hat - Pi2Hat) / SE
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 1
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE0 > 0 Then
						Statistic = (Pi1Hat - Pi2Hat) / SE0
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 2
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE > 0 Then
						' AltHypo 1 subtracts the correction and AltHypo 2 adds it. Any other
						' value moves the difference toward zero by nbar, whichever its sign.
						Select Case AltHypo
							Case 1
								Statistic = (Pi1Hat - Pi2Hat - nbar) / SE
							Case 2
								Statistic = (Pi1Hat - Pi2Hat + nbar) / SE
							Case Else
								If Pi1Hat - Pi2Hat < 0 Then
									Statistic = (Pi1Hat - Pi2Hat + nbar) / SE
								Else
									Statistic = (Pi1Hat - Pi2Hat - nbar) / SE
								End If
						End Select
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 3
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE0 > 0 Then
						Select Case AltHypo
							Case 1
								Statistic = (Pi1Hat - Pi2Hat - nbar) / SE0
							Case 2
								Statistic = (Pi1Hat - Pi2Hat + nbar) / SE0
							Case Else
								If Pi1Hat - Pi2Hat < 0 Then
									Statistic = (Pi1Hat - Pi2Hat + nbar) / SE0
								Else
									Statistic = (Pi1Hat - Pi2Hat - nbar) / SE0
								End If
						End Select
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 4
					' This compares the group 1 success count with its expected value given the
					' margins, and scales it by the hypergeometric variance. For example, Count1 =
					' Count2 = 10, X0 = 8 and N1 = 7 give an expected count of 4, NVAR = 4 × 6 /
					' 19 ≈ 1.263 and a statistic of about 2.67. When NTotal is 1 or less,
					' Statistic is not assigned and keeps its value on entry.
					n01 = Count1 * X0 / NTotal
					If NTotal > 1 Then
						NVAR = X0 * Count1 / NTotal * (X1 * Count2 / NTotal) / (NTotal - 1)
						SE1 = Math.Sqrt(Math.Abs(NVAR))
						If SE1 > 0 Then
							Statistic = (N1 - n01) / SE1
						Else
							Statistic = AppGlobals.MinDoubleLimit
						End If
					End If
				Case 5
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf NTotal * (N5 * N1 * N2 + DOF * N3 * N4) > 0 Then
						Statistic = (N1 * N4 - N3 * N2) * Math.Sqrt((NTotal - 2) / (NTotal * (N5 * N1 * N2 + DOF * N3 * N4)))
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 6
					' The four cells are passed in the order successes 1, failures 1, successes 2,
					' failures 2. A Count other than 1 after the call means no usable result.
					' AltHypo 1 takes Param8, AltHypo 2 takes Param7 and any other value takes
					' Param9.
					T1 = New ModelData.ParameterSet()
					T1.Param1 = N1
					T1.Param2 = N2
					T1.Param3 = N3
					T1.Param4 = N4
					Call TableTests.ComputeTableTest(T1)
					If T1.Count <> 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					Else
						Select Case AltHypo
							Case 1
								Statistic = T1.Param8
							Case 2
								Statistic = T1.Param7
							Case Else
								Statistic = T1.Param9
						End Select
					End If
			End Select
		End Sub

		''' <summary>
		''' Loads one scenario, taken from column Column of Matrix, into SimParms for RunSimulation.
		''' Mean2 comes from row 2, Alpha and Beta from rows 4 and 5, N1 from row 6 and the group-2
		''' size from row 9. It finishes by computing the alpha boundary.
		''' </summary>
		Public Sub LoadParametersCaseSet(ByVal FunctionType As Integer, ByRef Values1() As Double, ByRef Values2() As Double, ByRef Values3() As Double, ByRef Values4() As Double, ByRef HypoFlag As Integer, ByRef MaxDim As Integer, ByRef Column As Integer, ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef Matrix(,) As Double, ByRef SeqInfo As SampleSizeTypes.PassTSimSeqType, ByRef Frm As PASS_2010.PanelFrm)

			HypoFlag = 0
			MaxDim = 0
			' Row 1 is combined with Mean2 according to FunctionType: taken as Mean1 itself,
			' added, multiplied, or used as an odds ratio. For example, with rows 1 and 2 equal to
			' 2 and 0.3, the last case gives 0.6 / 1.3 ≈ 0.4615, whose odds are twice those of
			' 0.3.
			Select Case FunctionType
				Case 46
					SimParms.Mean1 = Matrix(1, Column)
				Case 47
					SimParms.Mean1 = Matrix(1, Column) + Matrix(2, Column)
				Case 48
					SimParms.Mean1 = Matrix(1, Column) * Matrix(2, Column)
				Case Else
					SimParms.Mean1 = Matrix(1, Column) * Matrix(2, Column) / (1 - Matrix(2, Column) + (Matrix(1, Column) * Matrix(2, Column)))
			End Select
			SimParms.Mean2 = Matrix(2, Column)
			SimParms.D0 = SimParms.Mean2 - SimParms.Mean1
			SimParms.Alpha = Matrix(4, Column)
			SimParms.Beta = Matrix(5, Column)
			SimParms.N1 = Matrix(6, Column)
			If SimParms.N1 < 1 Then SimParms.N1 = 1
			' With UseR nonzero, row 9 scales N1 and the result is rounded up, since Abs(Int(−x))
			' is the ceiling for positive x. For example, N1 = 25 with a scale of 1.5 gives 37.5,
			' and Int(−37.5) = −38, so N2 is 38. Otherwise row 9 is truncated to a whole number.
			' Both results are floored at 1.
			If SeqInfo.UseR = 0 Then
				SimParms.N2 = Fix(Matrix(9, Column))
			Else
				SimParms.N2 = Math.Abs(Int(-SimParms.N1 * Matrix(9, Column)))
			End If
			If SimParms.N2 < 1 Then SimParms.N2 = 1
			' Slots 1 to 5 of X are copied from rows 1, 2, 3, 7 and 8 only when the flag at the
			' same position is nonzero in any of the four simulation parameter sets. Slots that
			' are not copied stay at zero after this ReDim.
			ReDim SimParms.X(SeqInfo.Sim(1).P.LenParms)
			If (SeqInfo.Sim(0).P.P(1) Or SeqInfo.Sim(1).P.P(1) Or SeqInfo.Sim2(0).P.P(1) Or SeqInfo.Sim2(1).P.P(1)) <> 0 Then
				SimParms.X(1) = Matrix(1, Column)
			End If
			If (SeqInfo.Sim(0).P.P(2) Or SeqInfo.Sim(1).P.P(2) Or SeqInfo.Sim2(0).P.P(2) Or SeqInfo.Sim2(1).P.P(2)) <> 0 Then
				SimParms.X(2) = Matrix(2, Column)
			End If
			If (SeqInfo.Sim(0).P.P(3) Or SeqInfo.Sim(1).P.P(3) Or SeqInfo.Sim2(0).P.P(3) Or SeqInfo.Sim2(1).P.P(3)) <> 0 Then
				SimParms.X(3) = Matrix(3, Column)
			End If
			If (SeqInfo.Sim(0).P.P(4) Or SeqInfo.Sim(1).P.P(4) Or SeqInfo.Sim2(0).P.P(4) Or SeqInfo.Sim2(1).P.P(4)) <> 0 Then
				SimParms.X(4) = Matrix(7, Column)
			End If
			If (SeqInfo.Sim(0).P.P(5) Or SeqInfo.Sim(1).P.P(5) Or SeqInfo.Sim2(0).P.P(5) Or SeqInfo.Sim2(1).P.P(5)) <> 0 Then
				SimParms.X(5) = Matrix(8, Column)
			End If
			SimParms.Power = 1 - SimParms.Beta
			' Power is derived before the boundary call. Old1 and Old2 are reset to the sentinel,
			' so no value from an earlier scenario carries over.
			Call GroupSequentialCalc.ComputeAlphaBoundary(SimParms, SeqInfo)
			SimParms.Old1 = AppGlobals.MinDoubleLimit
			SimParms.Old2 = AppGlobals.MinDoubleLimit

		End Sub

		''' <summary>
		''' Same load as LoadParametersCaseSet for the margin designs. It also reads NIM from row
		''' 10, and it maps the FunctionType pairs 50/54, 51/55 and 52/56 onto the three Mean1
		''' formulas, with every other value using the odds form.
		''' </summary>
		Public Sub LoadParametersAltSet(ByVal FunctionType As Integer, ByRef Values1() As Double, ByRef Values2() As Double, ByRef Values3() As Double, ByRef Values4() As Double, ByRef HypoFlag As Integer, ByRef MaxDim As Integer, ByRef Column As Integer, ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef Matrix(,) As Double, ByRef SeqInfo As SampleSizeTypes.PassTSimSeqType, ByRef Frm As PASS_2010.PanelFrm)
			HypoFlag = 0
			MaxDim = 0
			Select Case FunctionType
				Case 50, 54
					SimParms.Mean1 = Matrix(1, Column)
				Case 51, 55
					SimParms.Mean1 = Matrix(1, Column) + Matrix(2, Column)
				Case 52, 56
					SimParms.Mean1 = Matrix(1, Column) * Matrix(2, Column)
				Case Else
					SimParms.Mean1 = Matrix(1, Column) * Matrix(2, Column) / (1 - Matrix(2, Column) + (Matrix(1, Column) * Matrix(2, Column)))
			End Select
			SimParms.Mean2 = Matrix(2, Column)
			SimParms.D0 = SimParms.Mean2 - SimParms.Mean1
			SimParms.Alpha = Matrix(4, Column)
			SimParms.Beta = Matrix(5, Column)
			SimParms.N1 = Matrix(6, Column)
			SimParms.NIM = Matrix(10, Column)
			If SimParms.N1 < 1 Then SimParms.N1 = 1
			If SeqInfo.UseR = 0 Then
				SimParms.N2 = Fix(Matrix(9, Column))
			Else
				SimParms.N2 = Math.Abs(Int(-SimParms.N1 * Matrix(9, Column)))
			End If
			If SimParms.N2 < 1 Then SimParms.N2 = 1
			ReDim SimParms.X(SeqInfo.Sim(1).P.LenParms)
			If (SeqInfo.Sim(0).P.P(1) Or SeqInfo.Sim(1).P.P(1) Or SeqInfo.Sim2(0).P.P(1) Or SeqInfo.Sim2(1).P.P(1)) <> 0 Then
				SimParms.X(1) = Matrix(1, Column)
			End If
			If (SeqInfo.Sim(0).P.P(2) Or SeqInfo.Sim(1).P.P(2) Or SeqInfo.Sim2(0).P.P(2) Or SeqInfo.Sim2(1).P.P(2)) <> 0 Then
				SimParms.X(2) = Matrix(2, Column)
			End If
			If (SeqInfo.Sim(0).P.P(3) Or SeqInfo.Sim(1).P.P(3) Or SeqInfo.Sim2(0).P.P(3) Or SeqInfo.Sim2(1).P.P(3)) <> 0 Then
				SimParms.X(3) = Matrix(3, Column)
			End If
			If (SeqInfo.Sim(0).P.P(4) Or SeqInfo.Sim(1).P.P(4) Or SeqInfo.Sim2(0).P.P(4) Or SeqInfo.Sim2(1).P.P(4)) <> 0 Then
				SimParms.X(4) = Matrix(7, Column)
			End If
			If (SeqInfo.Sim(0).P.P(5) Or SeqInfo.Sim(1).P.P(5) Or SeqInfo.Sim2(0).P.P(5) Or SeqInfo.Sim2(1).P.P(5)) <> 0 Then
				SimParms.X(5) = Matrix(8, Column)
			End If
			SimParms.Power = 1 - SimParms.Beta
			Call GroupSequentialCalc.ComputeAlphaBoundary(SimParms, SeqInfo)
			SimParms.Old1 = AppGlobals.MinDoubleLimit
			SimParms.Old2 = AppGlobals.MinDoubleLimit

		End Sub

		''' <summary>
		''' Margin version of RunSimulation. It shifts group 1 of the alpha-side sample by NIM and
		''' picks one of three statistic routines by FunctionType, passing NIM as the difference,
		''' ratio or odds-ratio margin. The spending and boundary logic matches RunSimulation, with
		''' SolveFor 11 taking the shortened path.
		''' </summary>
		Public Sub RunTrialSimulationWithNim(ByVal FunctionType As Integer, ByRef Values1() As Double, ByRef Values2() As Double, ByRef Values3() As Double, ByRef Values4() As Double, ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef SeqInfo As SampleSizeTypes.PassTSimSeqType, ByRef Parms As SampleSizeTypes.SequentialParmsType, ByRef Spending As Double, ByRef ZeroCorrection As Integer, ByRef CorrectionValue As Double, ByRef Frm As PASS_2010.PanelFrm)
			Dim t0 As Double
			Dim U() As Integer
			Dim u1Vary() As Integer
			Dim U2Sim() As Integer
			Dim U2Vary() As Integer
			Dim I, J As Integer
			Dim LogRank As Boolean
			Dim ExitEarly As Boolean
			Dim N1, N2 As Integer
			Dim NIM As Double
			Dim Tests As Integer
			Dim u1, u2 As Double
			Dim X1 As Double

			' ExitEarly is never changed, so False is what every GroupSequentialCalc call receives
			' as its final flag.
			ExitEarly = False
			Dim T(SeqInfo.NumTests - 1) As Integer
			Dim INT0(SeqInfo.NumTests - 1) As Integer
			Dim INT2(SeqInfo.NumTests - 1) As Integer
			Dim INT3(SeqInfo.NumTests - 1) As Integer
			ReDim SimParms.H.AlphaTrial(SeqInfo.NumTests - 1)
			ReDim SimParms.H.BetaTrial(SeqInfo.NumTests - 1)
			ReDim SimParms.H.PowerTrial(SeqInfo.NumTests - 1)
			N1 = CInt(SimParms.N1)
			N2 = CInt(SimParms.N2)
			NIM = SimParms.NIM
			u1 = SimParms.Mean1
			u2 = SimParms.Mean2

			SeqInfo.Sim(1).NCnt = 0
			Tests = SeqInfo.Sim(1).NMaster
			Dim Temp(Parms.NumLooks, SeqInfo.Sim(0).N) As Double
			Dim INt1(Parms.NumLooks, SeqInfo.Sim(0).N) As Double
			ReDim Parms.N1Subs(Parms.NumLooks)
			ReDim Parms.N2Subs(Parms.NumLooks)

			For J = 1 To Parms.NumLooks - 1
				Parms.N1Subs(J) = SpecialFunctions.RoundUpWithTolerance(N1 * Parms.Props(J))
				Parms.N2Subs(J) = SpecialFunctions.RoundUpWithTolerance(N2 * Parms.Props(J))
			Next J
			Parms.N1Subs(Parms.NumLooks) = N1
			Parms.N2Subs(Parms.NumLooks) = N2
			For I = 1 To SeqInfo.Sim(1).N
				If I Mod 50 = 0 Then
					RichTextFormatter.SetFormattedText(Frm.RichTextBox_Notes, "Simulation #" & I & " out of " & SeqInfo.Sim(1).N & ".  N1 = " & N1 & ", N2 = " & N2)
					AppHelpers.ShowErrorInReport()
				End If
				' Group 1 of the alpha-side sample is drawn at Mean2 moved to the margin, using
				' the same FunctionType grouping as the statistic calls below. For example, with
				' Mean2 = 0.3, a NIM of 0.1 gives 0.4, a NIM of 1.5 gives 0.45 in the ratio case,
				' and a NIM of 2 gives about 0.4615 in the odds case.
				Select Case FunctionType
					Case 50, 51, 54, 55
						X1 = u2 + NIM
						Sampler.SampleIndicators(N1, X1, U)
					Case 52, 56
						X1 = u2 * NIM
						Sampler.SampleIndicators(N1, X1, U)
					Case Else
						X1 = NIM * u2 / (1 - u2 + NIM * u2)
						Sampler.SampleIndicators(N1, X1, U)
				End Select
				Sampler.SampleIndicators(N1, u1, u1Vary)
				Sampler.SampleIndicators(N2, u2, U2Sim)
				Sampler.SampleIndicators(N2, u2, U2Vary)
				SeqInfo.Sim(1).NCnt = SeqInfo.Sim(1).NCnt + 1
				' The FunctionType grouping here must match the sampling grouping above; otherwise
				' the statistic would test a margin different from the one the data were drawn at.
				For J = 1 To Parms.NumLooks
					Select Case FunctionType
						Case 50, 51, 54, 55
							Call ComputeStatisticWithDelta(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), U, U2Sim, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue, NIM)
						Case 52, 56
							Call ComputeStatisticWithRatio(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), U, U2Sim, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue, NIM)
						Case Else
							Call ComputeStatisticSimple(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), U, U2Sim, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue, NIM)
					End Select
					If Not t0 = AppGlobals.MinDoubleLimit Then Temp(J, I) = t0
				Next J

				For J = 1 To Parms.NumLooks
					Select Case FunctionType
						Case 50, 51, 54, 55
							Call ComputeStatisticWithDelta(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), u1Vary, U2Vary, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue, NIM)
						Case 52, 56
							Call ComputeStatisticWithRatio(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), u1Vary, U2Vary, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue, NIM)
						Case Else
							Call ComputeStatisticSimple(SeqInfo.TestType, Parms.N1Subs(J), Parms.N2Subs(J), u1Vary, U2Vary, SeqInfo.AltHypo, t0, ZeroCorrection, CorrectionValue, NIM)
					End Select
					If Not t0 = AppGlobals.MinDoubleLimit Then INt1(J, I) = t0
				Next J

			Next I
			If SimParms.D0 < 0 Then
				LogRank = True
			Else
				LogRank = False
			End If

			' SolveFor 11 takes the shortened path, calling only the spent and increment routines,
			' just as SolveFor 10 does in RunSimulation.
			Select Case SeqInfo.SolveFor
				Case 11
					If Parms.FutFlag = 0 Then
						Call GroupSequentialCalc.ComputeAlphaSpent(Temp, SeqInfo, Parms, LogRank, ExitEarly)
						Call GroupSequentialCalc.ComputePowerIncrements(INt1, SeqInfo, Parms, LogRank, ExitEarly)
					Else
						Call GroupSequentialCalc.ComputeBetaSpent(INt1, SeqInfo, Parms, LogRank, ExitEarly)
						Call GroupSequentialCalc.ComputeOneMinusAlphaSpent(Temp, SeqInfo, Parms, LogRank, ExitEarly)
					End If
				Case Else
					If Parms.FutFlag = 0 Then
						If Parms.SimpleOrCustom = 0 Then
							Call GroupSequentialCalc.ComputeAlphaSpending(SimParms.Alpha, Spending, Parms)
						Else
							Call GroupSequentialCalc.ComputeAlphaPercents(SimParms.Alpha, Spending, Parms)
						End If
						Call GroupSequentialCalc.ComputeFutilityBoundaries(Temp, SeqInfo, Parms, LogRank, ExitEarly)
						Call GroupSequentialCalc.ComputeAlphaSpent(Temp, SeqInfo, Parms, LogRank, ExitEarly)
						Call GroupSequentialCalc.ComputePowerIncrements(INt1, SeqInfo, Parms, LogRank, ExitEarly)
					Else
						If Parms.SimpleOrCustom = 0 Then
							Call GroupSequentialCalc.ComputeAlphaSpending(SimParms.Alpha, Spending, Parms)
						Else
							Call GroupSequentialCalc.ComputeAlphaPercents(SimParms.Alpha, Spending, Parms)
						End If
						If Parms.TypeOfFutBoundary = 0 Then
							Call GroupSequentialCalc.ComputeFutilityBoundaries(Temp, SeqInfo, Parms, LogRank, ExitEarly)
							Call GroupSequentialCalc.SearchEfficacyBoundaries(INt1, SeqInfo, Parms, Frm, LogRank, ExitEarly)
							Call GroupSequentialCalc.ComputeBetaSpent(INt1, SeqInfo, Parms, LogRank, ExitEarly)
							Call GroupSequentialCalc.ComputeOneMinusAlphaSpent(Temp, SeqInfo, Parms, LogRank, ExitEarly)
						Else
							Call GroupSequentialCalc.SearchCombinedBoundaries(Temp, INt1, SeqInfo, Parms, Frm, LogRank, ExitEarly)
							Call GroupSequentialCalc.ComputeBetaSpent(INt1, SeqInfo, Parms, LogRank, ExitEarly)
							Call GroupSequentialCalc.ComputeOneMinusAlphaSpent(Temp, SeqInfo, Parms, LogRank, ExitEarly)
						End If
					End If
			End Select
			' Final power, beta and alpha are picked from the latest look with a value, exactly as
			' at the end of RunSimulation.
			For J = Parms.NumLooks To 1 Step -1
				If Parms.PowerCum(J) <> AppGlobals.MinDoubleLimit Then
					SimParms.H.PowerTrial(SeqInfo.TestType) = Parms.PowerCum(J)
					Exit For
				End If
			Next J
			If SimParms.H.PowerTrial(SeqInfo.TestType) = AppGlobals.MinDoubleLimit Then
				SimParms.H.BetaTrial(SeqInfo.TestType) = AppGlobals.MinDoubleLimit
			Else
				SimParms.H.BetaTrial(SeqInfo.TestType) = 1 - SimParms.H.PowerTrial(SeqInfo.TestType)
			End If
			For J = Parms.NumLooks To 1 Step -1
				If Parms.AlphaSpentCum(J) <> AppGlobals.MinDoubleLimit Then
					SimParms.H.AlphaTrial(SeqInfo.TestType) = Parms.AlphaSpentCum(J)
					Exit For
				End If
			Next J

		End Sub

		''' <summary>
		''' Tests whether the difference in proportions equals Delta, using the same cell counting
		''' and zero correction as ComputeTestStatistic. The TestType numbering here covers 0–7 and
		''' does not match ComputeTestStatistic's numbering.
		''' </summary>
		Public Sub ComputeStatisticWithDelta(ByRef TestType As Integer, ByRef Count1 As Integer, ByRef Count2 As Integer, ByRef Sample1() As Integer, ByRef Sample2() As Integer, ByRef AltHypo As Integer, ByRef Statistic As Double, ByRef ZeroCorrection As Integer, ByRef CorrectionValue As Double, ByVal Delta As Double)
			Dim Root1, Root2 As Double
			Dim nbar As Double
			Dim T As Integer
			Dim X0 As Double
			Dim X1 As Double
			Dim NTotal As Double
			Dim DOF As Double
			Dim N5 As Double
			Dim PiHat As Double
			Dim Pi1Hat As Double
			Dim Pi2Hat As Double
			Dim SE As Double
			Dim SE0 As Double
			Dim N1 As Double = 0
			Dim N2 As Double = 0
			Dim N3, N4 As Double
			Dim a2, b2, c2, c3, Margin, Skew, Tol As Double
			Dim Coef0, Coef1, Coef2, TotalN, Coef3, Pi1, Pi2, Sigma, Sigma3 As Double
			Dim SqrtVar, Var1, Var2, Diff As Double

			For T = 1 To Count1
				If Sample1(T) = 0 Then
					N2 = N2 + 1
				Else
					N1 = N1 + 1
				End If
			Next T

			N3 = 0
			N4 = 0
			For T = 1 To Count2
				If Sample2(T) = 0 Then
					N4 = N4 + 1
				Else
					N3 = N3 + 1
				End If
			Next T
			Select Case ZeroCorrection
				Case 1
					If N1 = 0 Then
						N1 = CorrectionValue
					End If
					If N2 = 0 Then
						N2 = CorrectionValue
					End If
					If N3 = 0 Then
						N3 = CorrectionValue
					End If
					If N4 = 0 Then
						N4 = CorrectionValue
					End If
				Case 2
					N1 = N1 + CorrectionValue
					N2 = N2 + CorrectionValue
					N3 = N3 + CorrectionValue
					N4 = N4 + CorrectionValue
			End Select

			DOF = N1 + N2
			N5 = N3 + N4
			NTotal = DOF + N5
			X0 = N1 + N3
			X1 = N2 + N4
			PiHat = (N1 + N3) / (DOF + N5)
			SE = Math.Sqrt(PiHat * (1 - PiHat) / DOF + PiHat * (1 - PiHat) / N5)
			Pi1Hat = N1 / DOF
			Pi2Hat = N3 / N5
			SE0 = Math.Sqrt(Pi1Hat * (1 - Pi1Hat) / DOF + Pi2Hat * (1 - Pi2Hat) / N5)
			nbar = 0.5 * (1 / DOF + 1 / N5)

			Select Case TestType
				Case 0
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE > 0 Then
						Statistic = (Pi1Hat - Pi2Hat - Delta) / SE
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 1
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE0 > 0 Then
						Statistic = (Pi1Hat - Pi2Hat - Delta) / SE0
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 2
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE > 0 Then
						' Unlike ComputeTestStatistic, there is no sign-dependent case: AltHypo 1
						' subtracts the continuity correction and every other value adds it.
						If AltHypo = 1 Then
							Statistic = (Pi1Hat - Pi2Hat - Delta - nbar) / SE
						Else
							Statistic = (Pi1Hat - Pi2Hat - Delta + nbar) / SE
						End If
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 3
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf SE0 > 0 Then
						If AltHypo = 1 Then
							Statistic = (Pi1Hat - Pi2Hat - Delta - nbar) / SE0
						Else
							Statistic = (Pi1Hat - Pi2Hat - Delta + nbar) / SE0
						End If
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
				Case 4
					If DOF + N5 < 3 Or DOF < 1 Or N5 < 1 Then
						Statistic = AppGlobals.MinDoubleLimit
					ElseIf NTotal * (N5 * N1 * N2 + DOF * N3 * N4) > 0 Then
						' (N1·N4 − N3·N2)/(DOF·N5) equals N1/DOF − N3/N5, the observed difference
						' in proportions. The margin is subtracted from it, and the result is
						' scaled back to the cross-product form before the same scaling as
						' ComputeTestStatistic's type 5.
						Statistic = ((N1 * N4 - N3 * N2) / (DOF * N5) - Delta) * (DOF * N5) * Math.Sqrt((NTotal - 2) / (NTotal * (N5 * N1 * N2 + DOF * N3 * N4)))
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If

				' Types 5–7 first find the pair of group proportions that fits the table best
				' while differing by exactly Margin. This leads to a cubic in Pi2 with
				' coefficients Coef3 through Coef0, and Coef3 is 3 × NTotal. For example, 40
				' subjects give a Coef3 of 120.
				Case 5, 6, 7
					Margin = Delta
					Tol = 0.000001
					a2 = N1
					b2 = N3
					c2 = N2
					c3 = N4
					If NTotal > 1 Then
						TotalN = NTotal
						Coef3 = TotalN + TotalN + TotalN
						Coef2 = (NTotal + N5) * Margin - X0 - NTotal
						Coef1 = (N5 * Margin - NTotal - b2 - b2) * Margin + X0
						Coef0 = Margin * (1 - Margin) * b2
						' The cubic is solved by its trigonometric form. Sigma is the scale of the
						' shifted cubic, and Sigma3 enters the angle as Sigma3 / Sigma³. Giving
						' Sigma the sign of Sigma3 selects which root the cosine formula below
						' produces. Abs before Sqrt stops rounding from producing NaN.
						Sigma = Coef2 / Coef3
						Sigma3 = Sigma * Sigma * Sigma
						Sigma = Sigma * Sigma - Coef1 / Coef3
						Sigma = Math.Sqrt(Math.Abs(Sigma))
						Sigma3 = Sigma3 - Coef1 * Coef2 / 6 / TotalN / TotalN + Coef0 / (TotalN + TotalN)
						If Sigma3 < 0 Then
							Sigma = -Sigma
						End If

						' With Sigma equal to zero, the division is skipped. The angle then no
						' longer matters, because Sigma multiplies the cosine term, so Pi2 becomes
						' −Coef2/Coef3.
						If Sigma <> 0 Then
							a2 = (1 / 3) * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(Sigma3 / Sigma / Sigma / Sigma))
						Else
							a2 = (1 / 3) * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(0.0))
						End If
						Pi2 = 2 * Sigma * Math.Cos(a2) - Coef2 / Coef3
						' Both estimates are clamped to [0, 1]. Pi1 is clamped after the margin is
						' added, so near the edges the pair may no longer differ by exactly
						' Margin.
						If Pi2 > 1 Then Pi2 = 1
						If Pi2 < 0 Then Pi2 = 0

						Pi1 = Pi2 + Margin
						If Pi1 > 1 Then Pi1 = 1
						If Pi1 < 0 Then Pi1 = 0

						Var1 = Pi1 * (1 - Pi1) / DOF
						Var2 = Pi2 * (1 - Pi2) / N5
						' Type 5 uses the constrained variance as it is. Type 6 scales it by
						' NTotal/(NTotal − 1), for example 40/39 ≈ 1.026. Type 7 adds a skewness
						' correction. A non-positive root is replaced by 1 to avoid dividing by
						' zero.
						Select Case TestType
							Case 5
								SqrtVar = Math.Sqrt(Math.Abs(Var1 + Var2))
								If SqrtVar <= 0 Then SqrtVar = 1
								Statistic = (Pi1Hat - Pi2Hat - Margin) / SqrtVar
							Case 6
								SqrtVar = Math.Sqrt(Math.Abs(Var1 + Var2) * (NTotal / (NTotal - 1)))
								If SqrtVar <= 0 Then SqrtVar = 1
								Statistic = (Pi1Hat - Pi2Hat - Margin) / SqrtVar
							Case 7
								SqrtVar = Math.Sqrt(Math.Abs(Var1 + Var2))
								If SqrtVar <= 0 Then SqrtVar = 1
								Diff = (Pi1Hat - Pi2Hat - Margin) / SqrtVar
								If Math.Abs(Var1 + Var2) > 0 Then
									SqrtVar = Math.Pow(Math.Abs(Var1 + Var2), -1.5)
								Else
									SqrtVar = 0
								End If
								' Skew is the third-moment term divided by the variance to the
								' power 1.5 and by 6. When the combined variance is zero, SqrtVar
								' is zero, so the correction vanishes.
								Skew = Var1 * (1 - 2 * Pi1) / DOF - Var2 * (1 - 2 * Pi2) / N5
								Skew = SqrtVar * Skew / 6
								' The quadratic with coefficients −Skew, −1 and Diff + Skew has
								' two roots, and the one nearer the uncorrected Diff is kept. With
								' zero skew this reduces to Diff, so the correction only nudges
								' the plain statistic.
								Call ProportionIntervals.SolveQuadratic(-Skew, -1.0, Diff + Skew, Root1, Root2)
								If Math.Abs(Root1 - Diff) < Math.Abs(Root2 - Diff) Then
									Statistic = Root1
								Else
									Statistic = Root2
								End If
						End Select
					Else
						Statistic = AppGlobals.MinDoubleLimit
					End If
			End Select
		End Sub

		''' <summary>
		''' Tests whether the ratio of group proportions equals Ratio, using constrained estimates
		''' of both proportions under pi1 = Ratio × pi2. TestType 0 is plain, 1 is scaled by
		''' NTotal/(NTotal − 1) and 2 is skew-corrected. Any other type, a sentinel Ratio or a
		''' failed root all leave the sentinel.
		''' </summary>
		Public Sub ComputeStatisticWithRatio(ByRef TestType As Integer, ByRef Count1 As Integer, ByRef Count2 As Integer, ByRef Sample1() As Integer, ByRef Sample2() As Integer, ByRef AltHypo As Integer, ByRef Statistic As Double, ByRef ZeroCorrection As Integer, ByRef CorrectionValue As Double, ByVal Ratio As Double)
			Dim pi2Alt, pi2, Root1, Root2 As Double
			Dim a1, QuadA, b1, QuadB, c1, nbar, QuadC, c3, d1 As Double
			Dim T As Integer
			Dim X0, X1, NTotal, DOF, N5, PiHat, Pi1Hat, pi1, Pi2Hat As Double
			Dim q1, q2, Rho, SE, SE0, root, sqVar, aa, bb As Double
			Dim N1 As Double = 0
			Dim N2 As Double = 0
			Dim N3, N4, e1 As Double

			For T = 1 To Count1
				If Sample1(T) = 0 Then
					N2 = N2 + 1
				Else
					N1 = N1 + 1
				End If
			Next T
			N3 = 0
			N4 = 0
			For T = 1 To Count2
				If Sample2(T) = 0 Then
					N4 = N4 + 1
				Else
					N3 = N3 + 1
				End If
			Next T

			Select Case ZeroCorrection
				Case 1
					If N1 = 0 Then
						N1 = CorrectionValue
					End If
					If N2 = 0 Then
						N2 = CorrectionValue
					End If
					If N3 = 0 Then
						N3 = CorrectionValue
					End If
					If N4 = 0 Then
						N4 = CorrectionValue
					End If
				Case 2
					N1 = N1 + CorrectionValue
					N2 = N2 + CorrectionValue
					N3 = N3 + CorrectionValue
					N4 = N4 + CorrectionValue
			End Select
			DOF = N1 + N2
			N5 = N3 + N4
			NTotal = DOF + N5
			X0 = N1 + N3
			X1 = N2 + N4
			PiHat = (N1 + N3) / (DOF + N5)
			SE = Math.Sqrt(PiHat * (1 - PiHat) / DOF + PiHat * (1 - PiHat) / N5)
			Pi1Hat = N1 / DOF
			Pi2Hat = N3 / N5
			SE0 = Math.Sqrt(Pi1Hat * (1 - Pi1Hat) / DOF + Pi2Hat * (1 - Pi2Hat) / N5)
			nbar = 0.5 * (1 / DOF + 1 / N5)
			a1 = N1
			b1 = N3
			c1 = N2
			c3 = N4
			Statistic = AppGlobals.MinDoubleLimit
			If Ratio <> AppGlobals.MinDoubleLimit Then
				' This quadratic gives the constrained pi2. For example, with Ratio = 1 and 10
				' successes out of 20 in each group, it becomes 40x² − 60x + 20 = 0, whose roots
				' are 0.5 and 1, and 0.5 is the pooled proportion. Only the first returned root is
				' used, and a sentinel value there means no solution.
				QuadA = NTotal * Ratio
				QuadB = -((b1 + DOF) * Ratio + a1 + N5)
				QuadC = X0
				Call ProportionIntervals.SolveQuadratic(QuadA, QuadB, QuadC, pi2, pi2Alt)
				If pi2 <> AppGlobals.MinDoubleLimit Then
					If pi2 < 0 Then pi2 = 0
					If pi2 > 1 Then pi2 = 1
					' pi1 follows from the ratio and is clamped separately, so with a Ratio above
					' 1 and a large pi2 the clamp breaks the exact ratio.
					pi1 = Ratio * pi2
					If pi1 < 0 Then pi1 = 0
					If pi1 > 1 Then pi1 = 1
					aa = pi1 * (1 - pi1) / DOF
					bb = pi2 * (1 - pi2) / N5
					Rho = Ratio
					If NTotal > 1 Then
						Select Case TestType
							Case 0
								' The variance of pi1Hat − Ratio·pi2Hat is aa + Ratio²·bb, built
								' from the constrained estimates rather than the observed ones.
								sqVar = Math.Sqrt(Math.Abs(aa + Rho * Rho * bb))
								If sqVar <= 0 Then sqVar = 1
								Statistic = (Pi1Hat - Pi2Hat * Ratio) / sqVar
							Case 1
								sqVar = Math.Sqrt(Math.Abs(aa + Rho * Rho * bb) * (NTotal / (NTotal - 1)))
								If sqVar <= 0 Then sqVar = 1
								Statistic = (Pi1Hat - Pi2Hat * Ratio) / sqVar
							Case 2
								sqVar = Math.Sqrt(Math.Abs(aa + Rho * Rho * bb))
								If sqVar <= 0 Then sqVar = 1
								e1 = (Pi1Hat - Pi2Hat * Ratio) / sqVar
								q1 = 1 - pi1
								q2 = 1 - pi2
								' The skewness correction needs every constrained proportion
								' strictly inside (0, 1), because it divides by pi1 and pi2. At a
								' boundary the uncorrected e1 is returned.
								If q1 > 0 And q2 > 0 And pi1 > 0 And pi2 > 0 Then
									root = q1 / pi1 / DOF + q2 / pi2 / N5
									d1 = q1 * (q1 - pi1) / Math.Pow(DOF * pi1, 2)

									d1 = d1 - q2 * (q2 - pi2) / Math.Pow(N5 * pi2, 2)
									d1 = d1 / 6 * Math.Pow(root, -1.5)
									Call ProportionIntervals.SolveQuadratic(-d1, -1.0, e1 + d1, Root1, Root2)
									If Math.Abs(Root1 - e1) < Math.Abs(Root2 - e1) Then
										Statistic = Root1
									Else
										Statistic = Root2
									End If
								Else
									Statistic = e1
								End If
						End Select
					End If
				End If
			End If

		End Sub

		''' <summary>
		''' Applies ComputeStatisticWithRatio's method to cell counts stored in Stats.Parameters,
		''' with Stats.UpperLimit as the ratio and Stats.Count selecting the variant. It writes the
		''' constrained proportions to Range and Minimum and the statistic to Tau.
		''' </summary>
		Public Sub ComputeProbabilityBounds(ByRef Stats As LinearModelTypes.TermStatistics)
			Dim Pi1Hat, PRange, Root0, Pi2Hat, Root1, Root2 As Double
			Dim N1, QuadA As Double
			Dim EPSILON As Double = 0.00000000000001
			Dim N3, QuadB, N2, QuadC, N4, Skew As Double
			Dim Tol As Double = 0.000001
			Dim X0, NTotal, N1Tot, N2Tot, PMin As Double
			Dim q1, q2, Ratio, root, sqVar, Var1, Var2, Zeta As Double

			' Kappa and Lambda are group 1's successes and failures, and Nu and Xi are group 2's.
			' The locals are named to match the simulation routines.
			N1 = Stats.Parameters.Kappa
			N3 = Stats.Parameters.Nu
			N2 = Stats.Parameters.Lambda
			N4 = Stats.Parameters.Xi
			X0 = N1 + N3
			N1Tot = N1 + N2
			N2Tot = N3 + N4
			NTotal = N1Tot + N2Tot
			' An empty group leaves its observed proportion at zero instead of dividing by zero.
			If N1Tot > 0 Then
				Pi1Hat = N1 / N1Tot
			End If
			If N2Tot > 0 Then
				Pi2Hat = N3 / N2Tot
			End If
			' Tau is reset first, so every early exit below reports zero rather than a stale
			' value.
			Stats.Tau = 0
			If Stats.UpperLimit <> AppGlobals.MinDoubleLimit Then
				QuadA = NTotal * Stats.UpperLimit
				QuadB = -((N3 + N1Tot) * Stats.UpperLimit + N1 + N2Tot)
				QuadC = X0
				Call ProportionIntervals.SolveQuadratic(QuadA, QuadB, QuadC, PRange, Root0)
				If PRange <> AppGlobals.MinDoubleLimit Then
					If PRange < 0 Then PRange = 0
					If PRange > 1 Then PRange = 1
					PMin = Stats.UpperLimit * PRange
					If PMin < 0 Then PMin = 0
					If PMin > 1 Then PMin = 1
					' Range and Minimum are written only once a root has been found, so on failure
					' they keep their previous contents.
					Stats.Range = PRange
					Stats.Minimum = PMin
					Var1 = Stats.Minimum * (1 - Stats.Minimum) / N1Tot
					Var2 = Stats.Range * (1 - Stats.Range) / N2Tot
					Ratio = Stats.UpperLimit
					If NTotal > 1 Then
						Select Case Stats.Count
							Case 0
								sqVar = Math.Sqrt(Math.Abs(Var1 + Ratio * Ratio * Var2))
								If sqVar <= 0 Then sqVar = 1
								Stats.Tau = (Pi1Hat - Pi2Hat * Stats.UpperLimit) / sqVar
							Case 1
								sqVar = Math.Sqrt(Math.Abs(Var1 + Ratio * Ratio * Var2) * (NTotal / (NTotal - 1)))
								If sqVar <= 0 Then sqVar = 1
								Stats.Tau = (Pi1Hat - Pi2Hat * Stats.UpperLimit) / sqVar
							Case 2
								sqVar = Math.Sqrt(Math.Abs(Var1 + Ratio * Ratio * Var2))
								If sqVar <= 0 Then sqVar = 1
								Zeta = (Pi1Hat - Pi2Hat * Stats.UpperLimit) / sqVar
								q1 = 1 - PMin
								q2 = 1 - PRange
								If q1 > 0 And q2 > 0 And PMin > 0 And PRange > 0 Then
									root = q1 / PMin / N1Tot + q2 / PRange / N2Tot
									Skew = q1 * (q1 - PMin) / Math.Pow(N1Tot * PMin, 2)
									Skew = Skew - q2 * (q2 - PRange) / Math.Pow(N2Tot * PRange, 2)
									Skew = Skew / 6 * Math.Pow(root, -1.5)
									Call ProportionIntervals.SolveQuadratic(-Skew, -1.0, Zeta + Skew, Root1, Root2)
									If Math.Abs(Root1 - Zeta) < Math.Abs(Root2 - Zeta) Then
										Stats.Tau = Root1
									Else
										Stats.Tau = Root2
									End If
								Else
									Stats.Tau = Zeta
								End If
						End Select
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' Tests whether the odds ratio equals OddsRatio, using a score-type statistic built from
		''' constrained proportions whose odds differ by exactly that factor. Only TestType 0 and 1
		''' are handled; any other type, or a non-positive OddsRatio, leaves the sentinel.
		''' </summary>
		Public Sub ComputeStatisticSimple(ByRef TestType As Integer, ByRef Count1 As Integer, ByRef Count2 As Integer, ByRef Sample1() As Integer, ByRef Sample2() As Integer, ByRef AltHypo As Integer, ByRef Statistic As Double, ByRef ZeroCorrection As Integer, ByRef CorrectionValue As Double, ByVal OddsRatio As Double)
			Dim Root1, p2 As Double
			Dim a1, QuadA, b1, QuadB, c1, nbar, QuadC, c3 As Double
			Dim T As Integer
			Dim X0, X1, NTotal, DOF, N5, PiHat, Pi1Hat, p1, Pi2Hat As Double
			Dim q1, q2, SE, SE0, SE1, v1, v2 As Double
			Dim N1 As Double = 0
			Dim N2 As Double = 0
			Dim N3, N4 As Double

			For T = 1 To Count1
				If Sample1(T) = 0 Then
					N2 = N2 + 1
				Else
					N1 = N1 + 1
				End If
			Next T
			N3 = 0
			N4 = 0
			For T = 1 To Count2
				If Sample2(T) = 0 Then
					N4 = N4 + 1
				Else
					N3 = N3 + 1
				End If
			Next T

			Select Case ZeroCorrection
				Case 1
					If N1 = 0 Then
						N1 = CorrectionValue
					End If
					If N2 = 0 Then
						N2 = CorrectionValue
					End If
					If N3 = 0 Then
						N3 = CorrectionValue
					End If
					If N4 = 0 Then
						N4 = CorrectionValue
					End If
				Case 2
					N1 = N1 + CorrectionValue
					N2 = N2 + CorrectionValue
					N3 = N3 + CorrectionValue
					N4 = N4 + CorrectionValue
			End Select
			DOF = N1 + N2
			N5 = N3 + N4
			NTotal = DOF + N5
			X0 = N1 + N3
			X1 = N2 + N4
			PiHat = (N1 + N3) / (DOF + N5)
			SE = Math.Sqrt(PiHat * (1 - PiHat) / DOF + PiHat * (1 - PiHat) / N5)
			Pi1Hat = N1 / DOF
			Pi2Hat = N3 / N5
			SE0 = Math.Sqrt(Pi1Hat * (1 - Pi1Hat) / DOF + Pi2Hat * (1 - Pi2Hat) / N5)
			nbar = 0.5 * (1 / DOF + 1 / N5)
			a1 = N1
			b1 = N3
			c1 = N2
			c3 = N4
			Statistic = AppGlobals.MinDoubleLimit
			If OddsRatio > 0 Then
				' This quadratic gives the constrained p2, and its second returned root is the one
				' used. With OddsRatio = 1 the leading coefficient is zero and the equation
				' reduces to NTotal·p2 = X0, the pooled proportion.
				QuadA = N5 * (OddsRatio - 1)
				QuadB = DOF * OddsRatio + N5 - X0 * (OddsRatio - 1)
				QuadC = -X0
				Call ProportionIntervals.SolveQuadratic(QuadA, QuadB, QuadC, Root1, p2)
				If p2 = AppGlobals.MinDoubleLimit Then
					p1 = AppGlobals.MinDoubleLimit
				Else
					' Clamping to [Epsilon10, NearOne] keeps p2·(1 − p2) away from zero, since the
					' variances below divide by it.
					If p2 < AppGlobals.Epsilon10 Then p2 = AppGlobals.Epsilon10
					If p2 > AppGlobals.NearOne Then p2 = AppGlobals.NearOne
					' p1 = OddsRatio·p2 / (1 + p2·(OddsRatio − 1)) is the proportion whose odds
					' are OddsRatio times those of p2. For example, p2 = 0.3 with an odds ratio of
					' 2 gives 0.6 / 1.3 ≈ 0.4615.
					p1 = 1 + p2 * (OddsRatio - 1)
					If p1 = 0 Then
						p1 = AppGlobals.MinDoubleLimit
					Else
						p1 = p2 * OddsRatio / p1
						If p1 > AppGlobals.NearOne Then p1 = AppGlobals.NearOne
						If p1 < AppGlobals.Epsilon10 Then p1 = AppGlobals.Epsilon10
					End If
				End If
				If p1 > 0 And p2 > 0 Then
					q1 = 1 - p1
					q2 = 1 - p2
					v1 = p1 * q1
					v2 = p2 * q2
					If v1 > 0 And v2 > 0 Then
						Select Case TestType
							' Each group's observed deviation from its constrained proportion is
							' divided by that proportion's variance, and the difference of the two
							' is scaled by the root of 1/(v1·DOF) + 1/(v2·N5). Type 1 multiplies
							' that sum by NTotal/(NTotal − 1) before taking the root.
							Case 0
								SE1 = 1 / (v1 * DOF) + 1 / (v2 * N5)
								SE1 = Math.Sqrt(Math.Abs(SE1))
								If SE1 > 0 Then
									Statistic = (Pi1Hat - p1) / v1 - (Pi2Hat - p2) / v2
									Statistic = Statistic / SE1
								End If
							Case 1
								SE1 = 1 / (v1 * DOF) + 1 / (v2 * N5)
								SE1 = SE1 * NTotal / (NTotal - 1)
								SE1 = Math.Sqrt(Math.Abs(SE1))
								If SE1 > 0 Then
									Statistic = (Pi1Hat - p1) / v1 - (Pi2Hat - p2) / v2
									Statistic = Statistic / SE1
								End If
						End Select
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' Applies ComputeStatisticSimple's odds-ratio method to the cells in Stats.Parameters,
		''' with Stats.Psi as the odds ratio and Stats.Count choosing variant 0 or 1. It stores p2
		''' in Range, p1 in Minimum and the statistic in Tau.
		''' </summary>
		Public Sub ComputeProbabilityBoundsAlt(ByRef Stats As LinearModelTypes.TermStatistics)
			Dim Pi1Hat, p2, Root0, Pi2Hat As Double
			Dim N1, QuadA As Double
			Dim EPSILON As Double = 0.00000000000001
			Dim N3, QuadB, N2, QuadC, N4 As Double
			Dim Tol As Double = 0.000001
			Dim X0, NTotal, N1Tot, N2Tot, p1 As Double
			Dim q1, q2, SE1, v1, v2 As Double

			N1 = Stats.Parameters.Kappa
			N3 = Stats.Parameters.Nu
			N2 = Stats.Parameters.Lambda
			N4 = Stats.Parameters.Xi
			X0 = N1 + N3
			N1Tot = N1 + N2
			N2Tot = N3 + N4
			NTotal = N1Tot + N2Tot
			If N1Tot > 0 Then
				Pi1Hat = N1 / N1Tot
			End If
			If N2Tot > 0 Then
				Pi2Hat = N3 / N2Tot
			End If
			Stats.Tau = 0
			If Stats.Psi > 0 Then
				QuadA = N2Tot * (Stats.Psi - 1)
				QuadB = N1Tot * Stats.Psi + N2Tot - X0 * (Stats.Psi - 1)
				QuadC = -X0
				Call ProportionIntervals.SolveQuadratic(QuadA, QuadB, QuadC, Root0, p2)
				If p2 = AppGlobals.MinDoubleLimit Then
					p1 = AppGlobals.MinDoubleLimit
				Else
					If p2 < AppGlobals.Epsilon10 Then p2 = AppGlobals.Epsilon10
					If p2 > AppGlobals.NearOne Then p2 = AppGlobals.NearOne
					p1 = 1 + p2 * (Stats.Psi - 1)
					If p1 = 0 Then
						p1 = AppGlobals.MinDoubleLimit
					Else
						p1 = p2 * Stats.Psi / p1
						If p1 > AppGlobals.NearOne Then p1 = AppGlobals.NearOne
						If p1 < AppGlobals.Epsilon10 Then p1 = AppGlobals.Epsilon10
					End If
				End If
				' Range and Minimum are updated only when both constrained proportions are
				' positive. Otherwise Tau stays at the zero set above.
				If p1 > 0 And p2 > 0 Then
					Stats.Range = p2
					Stats.Minimum = p1
					q1 = 1 - p1
					q2 = 1 - p2
					v1 = p1 * q1
					v2 = p2 * q2
					If v1 > 0 And v2 > 0 Then
						Select Case Stats.Count
							Case 0
								SE1 = 1 / (v1 * N1Tot) + 1 / (v2 * N2Tot)
								SE1 = Math.Sqrt(Math.Abs(SE1))
								If SE1 > 0 Then
									Stats.Tau = (Pi1Hat - p1) / v1 - (Pi2Hat - p2) / v2
									Stats.Tau = Stats.Tau / SE1
								End If
							Case 1
								SE1 = 1 / (v1 * N1Tot) + 1 / (v2 * N2Tot)
								SE1 = SE1 * NTotal / (NTotal - 1)
								SE1 = Math.Sqrt(Math.Abs(SE1))
								If SE1 > 0 Then
									Stats.Tau = (Pi1Hat - p1) / v1 - (Pi2Hat - p2) / v2
									Stats.Tau = Stats.Tau / SE1
								End If
						End Select
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' Applies the difference-margin cubic from ComputeStatisticWithDelta's types 5–7 to the
		''' cells in Stats.Parameters, with Stats.Threshold as the margin. It writes the constrained
		''' proportions to Range and Minimum and the statistic to Tau. Count values other than 5, 6
		''' and 7 leave Tau as it was on entry.
		''' </summary>
		Public Sub ComputeProbabilityBoundsCubic(ByRef Stats As LinearModelTypes.TermStatistics)
			Dim Root1, Root2 As Double
			Dim N1, N3, N2, N4, Skew As Double
			Dim Tol As Double = 0.000001
			Dim Coef0, Coef1, Coef2, TotalN, Coef3 As Double
			Dim X0, NTotal, N1Tot, N2Tot As Double
			Dim Pi1, Pi1Hat, Pi2, Pi2Hat As Double
			Dim Sigma, Sigma3 As Double
			Dim SqrtVar, Var1, Var2, Diff As Double

			N1 = Stats.Parameters.Kappa
			N3 = Stats.Parameters.Nu
			N2 = Stats.Parameters.Lambda
			N4 = Stats.Parameters.Xi
			X0 = N1 + N3
			N1Tot = N1 + N2
			N2Tot = N3 + N4
			NTotal = N1Tot + N2Tot
			Pi1Hat = N1 / N1Tot
			Pi2Hat = N3 / N2Tot
			If Stats.Parameters.Count = 0 Then
				Call ExactOddsMath.UpdateCellTotals(Stats.Parameters)
			End If
			' The coefficients and the trigonometric solution match ComputeStatisticWithDelta term
			' for term, with N2Tot in place of N5 and N3 in place of b2.
			If NTotal > 1 Then
				TotalN = NTotal
				Coef3 = TotalN + TotalN + TotalN
				Coef2 = (NTotal + N2Tot) * Stats.Threshold - X0 - NTotal
				Coef1 = (N2Tot * Stats.Threshold - NTotal - N3 - N3) * Stats.Threshold + X0
				Coef0 = Stats.Threshold * (1 - Stats.Threshold) * N3
				Sigma = Coef2 / Coef3
				Sigma3 = Sigma * Sigma * Sigma
				Sigma = Sigma * Sigma - Coef1 / Coef3
				Sigma = Math.Sqrt(Math.Abs(Sigma))
				Sigma3 = Sigma3 - Coef1 * Coef2 / 6 / TotalN / TotalN + Coef0 / (TotalN + TotalN)
				If Sigma3 < 0 Then
					Sigma = -Sigma
				End If
				If Sigma <> 0 Then
					' N1 is reused to hold the cosine angle. This is possible because X0 and N1Tot
					' have already captured the cell count, and nothing later reads it.
					N1 = (1 / 3) * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(Sigma3 / Sigma / Sigma / Sigma))
				Else
					N1 = (1 / 3) * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(0.0))
				End If
				Pi2 = 2 * Sigma * Math.Cos(N1) - Coef2 / Coef3
				If Pi2 > 1 Then Pi2 = 1
				If Pi2 < 0 Then Pi2 = 0
				Pi1 = Pi2 + Stats.Threshold
				If Pi1 > 1 Then Pi1 = 1
				If Pi1 < 0 Then Pi1 = 0
				Stats.Range = Pi2
				Stats.Minimum = Pi1
				Var1 = Stats.Minimum * (1 - Stats.Minimum) / N1Tot
				Var2 = Stats.Range * (1 - Stats.Range) / N2Tot
				Select Case Stats.Count
					Case 5
						SqrtVar = Math.Sqrt(Math.Abs(Var1 + Var2))
						If SqrtVar <= 0 Then SqrtVar = 1
						Stats.Tau = (Pi1Hat - Pi2Hat - Stats.Threshold) / SqrtVar
					Case 6
						SqrtVar = Math.Sqrt(Math.Abs(Var1 + Var2) * (NTotal / (NTotal - 1)))
						If SqrtVar <= 0 Then SqrtVar = 1
						Stats.Tau = (Pi1Hat - Pi2Hat - Stats.Threshold) / SqrtVar
					Case 7
						SqrtVar = Math.Sqrt(Math.Abs(Var1 + Var2))
						If SqrtVar <= 0 Then SqrtVar = 1
						Diff = (Pi1Hat - Pi2Hat - Stats.Threshold) / SqrtVar
						If Math.Abs(Var1 + Var2) > 0 Then
							SqrtVar = Math.Pow(Math.Abs(Var1 + Var2), -1.5)
						Else
							SqrtVar = 0
						End If
						Skew = Var1 * (1 - 2 * Pi1) / N1Tot - Var2 * (1 - 2 * Pi2) / N2Tot
						Skew = SqrtVar * Skew / 6
						Call ProportionIntervals.SolveQuadratic(-Skew, -1.0, Diff + Skew, Root1, Root2)
						If Math.Abs(Root1 - Diff) < Math.Abs(Root2 - Diff) Then
							Stats.Tau = Root1
						Else
							Stats.Tau = Root2
						End If
				End Select
			Else
				' With at most one subject, no constrained estimate is attempted and Tau is zero.
				Stats.Tau = 0
			End If
		End Sub

	End Module
End Namespace
