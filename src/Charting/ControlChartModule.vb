' Simulates control charts and summarizes how many monitored subgroups each chart takes to signal.
' SetupChartParameters loads one grid column into a ControlChartType and pushes its values into
' both simulations. Sim(0) supplies the preliminary samples. Sim(1) supplies the monitored
' samples, and its N is the number of replications. ComputeRunLengthResults (Xbar, Cusum and EWMA
' tests) or ComputeRSRunLengths (range and SD tests) then store one run length per replication in
' RunLengthResults. The percentile, statistic, format and export routines only read those arrays,
' so they must run after the matching simulation; the trial searches repeat setup, simulation and
' statistics while varying the subgroup size in grid entry 6.
Namespace Charting
	Module ControlChartModule

		''' <summary>
		''' Per-scenario working state. SetupChartParameters fills the inputs and the alpha-derived
		''' quantiles. The run-length routines read N1, MeanLine, SD, NPrelim and ZorProb, then
		''' write run lengths and their summaries into RunLengthResults, which the report and export
		''' routines read back.
		''' </summary>
		<Serializable()> Public Structure ControlChartType
			''' <summary>
			''' Parameter slots 1 to 6. A distribution parameter or mixture weight whose DType is k
			''' takes X(k), so this array carries grid values into the simulated distributions.
			''' </summary>
			Dim X() As Double
			''' <summary>
			''' Alpha1 is the tail probability ComputeAlphaLimits derives from Alpha: Alpha, 1 -
			''' Alpha, or Alpha / 2. CSLow and CSHi are chi-square quantiles on 2 * N1 degrees of
			''' freedom. CSHi is assigned only in the two-sided case.
			''' </summary>
			Dim Alpha, Alpha1, Corr, CSLow, CSHi, FRatio0, CS0, Df1, Df2 As Double
			Dim RunLengthResults As RunLengthHoldType
			''' <summary>
			''' Beta and Power both receive grid entry 5; the trial searches compare the simulated
			''' run-length statistic against Power. D0 is Mean2 - Mean1 as typed in the grid, taken
			''' before the means are replaced by mixture estimates.
			''' </summary>
			Dim Beta, Power, D0, EqLower, EqUpper As Double
			Dim EqType As Integer
			''' <summary>
			''' After setup, Mean1 and Mean2 hold the estimated mixture means of Sim(0) and Sim(1),
			''' not the raw grid values.
			''' </summary>
			Dim Mean1, Mean2, MeanA0, MeanA1, MeanB0, MeanB1 As Double
			Dim Mn0(), Mn1() As Double
			''' <summary>
			''' N1 is the subgroup size from grid entry 6, raised to at least 1; the simulation
			''' routines convert it with CInt, so a fractional size is rounded.
			''' </summary>
			Dim N1, N2 As Double
			Dim N() As Double
			Dim MaxN As Double
			Dim NumQs As Integer
			Dim Q() As Double
			''' <summary>
			''' Xa is the Student t quantile at Alpha1 on N1 - 1 degrees of freedom; it is made
			''' positive for two-sided alternatives.
			''' </summary>
			Dim Xa, Xg, Za As Double
			''' <summary>
			''' Both are reset to AppGlobals.MinDoubleLimit at every setup.
			''' </summary>
			Dim Old1, Old2 As Double
			Dim NIM As Double
			''' <summary>
			''' MeanLine and SD are the specified center and process sigma, read only when
			''' SimParm.CLsSpecBy is 0.
			''' </summary>
			Dim MeanLine As Double
			Dim SD As Double
			''' <summary>
			''' Number of preliminary subgroups drawn to estimate the limits when CLsSpecBy is not
			''' 0.
			''' </summary>
			Dim NPrelim As Double
			''' <summary>
			''' Either a z multiplier or a probability, depending on SimParm.ZorP; the run-length
			''' routines turn it into the limit multiplier Ztail.
			''' </summary>
			Dim ZorProb As Double
		End Structure

		''' <summary>
		''' Settings shared by every scenario, covering simulation, test selection, limits and
		''' report layout. The run-length routines overwrite UCL/LCL and the R and S limit pairs, so
		''' those fields describe the most recent replication.
		''' </summary>
		<Serializable()> Public Structure ControlChartSimType
			Dim SimAlpha As Double
			Dim Sim() As SimulationMethods.SimDataType
			Dim Sim2() As SimulationMethods.SimDataType
			Dim Trim_Renamed As Double
			Dim Test As String
			Dim TestPlotName As String
			Dim NumTests As Integer
			Dim TestType As Integer
			''' <summary>
			''' One flag per test: indices 0 to 6 for the mean charts and 0 to 2 for the range/SD
			''' charts. The trial searches overwrite the array so that only one test runs at a time,
			''' then restore it.
			''' </summary>
			Dim TestActive() As Integer
			Dim TestName() As String
			Dim TestName1() As String
			Dim TestName2() As String
			Dim Str_Renamed() As String
			Dim UseR As Integer
			Dim PercentorAvgStr As String
			''' <summary>
			''' PercentorAvg 0 makes ComputeRunLengthStatistics and ComputeRSStatistics return the
			''' mean run length. Any other value returns the quantile at PercentorAvgVal.
			''' </summary>
			Dim PercentorAvg As Integer
			Dim PercentorAvgVal As Double
			Dim RunLengthStr As String
			Dim AvgMedorPercentileStr1 As String
			''' <summary>
			''' The two report statistics, 1 and 2, are chosen independently: 0 gives the mean run
			''' length, and any other value gives the quantile at the matching
			''' AvgMedorPercentileVal.
			''' </summary>
			Dim IsAvgMedorPercentile1 As Integer
			Dim AvgMedorPercentileVal1 As Double
			Dim AvgMedorPercentileStr2 As String
			Dim IsAvgMedorPercentile2 As Integer
			Dim AvgMedorPercentileVal2 As Double
			Dim NPrelimStr As String
			Dim NPrelim As Integer
			Dim N1Str As String
			Dim N2Str As String
			Dim AltHypo As Integer
			''' <summary>
			''' When SolveFor is 5, every run-length array is allocated and the report shows the two
			''' percentile statistics. Any other value selects the sample-size search layout.
			''' </summary>
			Dim SolveFor As Integer
			Dim HortAxis As Integer
			Dim Grouping As Integer
			Dim Search As Integer
			Dim Statement As Integer
			''' <summary>
			''' CLsSpecBy 0 takes the limits from MeanLine and SD. Any other value re-estimates them
			''' in every replication from preliminary Sim(0) subgroups.
			''' </summary>
			Dim CLsSpecBy As Integer
			''' <summary>
			''' TwoorOne 0 gives two-sided range and SD limits. Any other value sets the lower limit
			''' to 0. A range or standard deviation can never fall below 0, so only the upper limit
			''' can signal.
			''' </summary>
			Dim TwoorOne As Integer
			Dim MeanStr As String
			Dim SDStr As String
			''' <summary>
			''' ZorP 0 treats Chart1.ZorProb as the z multiplier; any other value treats it as a
			''' tail probability that is converted to z.
			''' </summary>
			Dim ZorP As Integer
			Dim ZorPStr As String
			Dim NumPrelimSamps As String
			Dim SDEstimation As Integer
			''' <summary>
			''' Cap on monitored subgroups per replication. A replication with no signal records
			''' this value, so run lengths are censored at it.
			''' </summary>
			Dim MaxRunLength As Integer
			Dim LCL As Double
			Dim UCL As Double
			Dim LCLR As Double
			Dim UCLR As Double
			Dim LCLS As Double
			Dim UCLS As Double
			Dim LCLSProb As Double
			Dim UCLSProb As Double
			''' <summary>
			''' Used for estimated limits with subgroups larger than 1: 0 estimates sigma from the
			''' average range, and any other value from the average subgroup standard deviation.
			''' </summary>
			Dim RangeorSD As Integer
			Dim KStr As String
			Dim HStr As String
			Dim FIRStr As String
			Dim RStr As String
			Dim LStr As String
			''' <summary>
			''' K is the Cusum reference value and H the decision interval, both applied to
			''' standardized subgroup means. FIR is the starting value of both Cusum sums in tests 3
			''' and 4.
			''' </summary>
			Dim K As Double
			Dim H As Double
			Dim FIR As Double
			''' <summary>
			''' R is the EWMA weight on the newest subgroup mean; L multiplies the EWMA limit width.
			''' </summary>
			Dim R As Double
			Dim L As Double
			''' <summary>
			''' When 1, ComputeRunLengthResults recomputes UCL and LCL; otherwise the stored UCL and
			''' LCL are used unchanged by the Xbar rules.
			''' </summary>
			Dim HasShewhart As Integer
			Dim HasShewhartEach() As Integer
			Dim ShowReports As Integer
			Dim ShowCI As Integer
			Dim ShowHistograms As Integer
			Dim ShowDefs As Integer
			Dim ShowRef As Integer
			Dim ShowDetail As Integer
			Dim ShowCompare As Integer
			Dim ShowComparePlots As Integer
			Dim DecimalRptProbs As Integer
			Dim DecimalMeans As Integer
			Dim DecimalES As Integer
			Dim DecimalRatio As Integer
			''' <summary>
			''' Index into AppGlobals.LabelsB that sets the number format of run-length values in
			''' the report.
			''' </summary>
			Dim DecimalRunLength As Integer
			Dim DecimalDistParms As Integer
			Dim DecimalZ As Integer
			Dim Decimal2SidedProb As Integer
			Dim ChartSettings As PassStructures.PassChartType
			Dim PlotSettings As PassStructures.PassPlotType
		End Structure

		''' <summary>
		''' Wraps a single RunLengthHoldType.
		''' </summary>
		<Serializable()> Public Structure RunLength1HoldType
			Dim Results As RunLengthHoldType
		End Structure

		''' <summary>
		''' Holds the run-length simulation output. Each RunLength array has one run length per
		''' replication, indexed 1 to Sim(1).N. For each chart, PercentileVal 1 and 2 are the two
		''' report statistics, and Lo/Hi are their bounds. RunLengthTrial holds the statistic at the
		''' final size of a trial search, and the N fields hold that size.
		''' </summary>
		<Serializable()> Public Structure RunLengthHoldType
			Dim PercentileValXbar1 As Double
			Dim PercentileValXbarLo1 As Double
			Dim PercentileValXbarHi1 As Double
			Dim PercentileValXbar2 As Double
			Dim PercentileValXbarLo2 As Double
			Dim PercentileValXbarHi2 As Double
			Dim PercentileValCusum1 As Double
			Dim PercentileValCusumLo1 As Double
			Dim PercentileValCusumHi1 As Double
			Dim PercentileValCusum2 As Double
			Dim PercentileValCusumLo2 As Double
			Dim PercentileValCusumHi2 As Double
			Dim PercentileValCusumXbar1 As Double
			Dim PercentileValCusumXbarLo1 As Double
			Dim PercentileValCusumXbarHi1 As Double
			Dim PercentileValCusumXbar2 As Double
			Dim PercentileValCusumXbarLo2 As Double
			Dim PercentileValCusumXbarHi2 As Double
			Dim PercentileValFIRCusum1 As Double
			Dim PercentileValFIRCusumLo1 As Double
			Dim PercentileValFIRCusumHi1 As Double
			Dim PercentileValFIRCusum2 As Double
			Dim PercentileValFIRCusumLo2 As Double
			Dim PercentileValFIRCusumHi2 As Double
			Dim PercentileValFIRCusumXbar1 As Double
			Dim PercentileValFIRCusumXbarLo1 As Double
			Dim PercentileValFIRCusumXbarHi1 As Double
			Dim PercentileValFIRCusumXbar2 As Double
			Dim PercentileValFIRCusumXbarLo2 As Double
			Dim PercentileValFIRCusumXbarHi2 As Double
			Dim PercentileValEWMA1 As Double
			Dim PercentileValEWMALo1 As Double
			Dim PercentileValEWMAHi1 As Double
			Dim PercentileValEWMA2 As Double
			Dim PercentileValEWMALo2 As Double
			Dim PercentileValEWMAHi2 As Double
			Dim PercentileValEWMAXbar1 As Double
			Dim PercentileValEWMAXbarLo1 As Double
			Dim PercentileValEWMAXbarHi1 As Double
			Dim PercentileValEWMAXbar2 As Double
			Dim PercentileValEWMAXbarLo2 As Double
			Dim PercentileValEWMAXbarHi2 As Double
			Dim RunLengthTrialXbar As Double
			Dim RunLengthTrialXbarLo As Double
			Dim RunLengthTrialXbarHi As Double
			Dim RunLengthTrialCusum As Double
			Dim RunLengthTrialCusumLo As Double
			Dim RunLengthTrialCusumHi As Double
			Dim RunLengthTrialCusumXbar As Double
			Dim RunLengthTrialCusumXbarLo As Double
			Dim RunLengthTrialCusumXbarHi As Double
			Dim RunLengthTrialFIRCusum As Double
			Dim RunLengthTrialFIRCusumLo As Double
			Dim RunLengthTrialFIRCusumHi As Double
			Dim RunLengthTrialFIRCusumXbar As Double
			Dim RunLengthTrialFIRCusumXbarLo As Double
			Dim RunLengthTrialFIRCusumXbarHi As Double
			Dim RunLengthTrialEWMA As Double
			Dim RunLengthTrialEWMALo As Double
			Dim RunLengthTrialEWMAHi As Double
			Dim RunLengthTrialEWMAXbar As Double
			Dim RunLengthTrialEWMAXbarLo As Double
			Dim RunLengthTrialEWMAXbarHi As Double
			Dim NXbar As Double
			Dim NCusum As Double
			Dim NCusumXbar As Double
			Dim NFIRCusum As Double
			Dim NFIRCusumXbar As Double
			Dim NEWMA As Double
			Dim NEWMAXbar As Double
			Dim Status(,) As Integer
			Dim Sim As SampleSizeTypes.MCSimOutType
			Dim SimCI() As ConfidenceTypes.ConLimType
			''' <summary>
			''' Filled by ComputeRunLengthResults at indices 1 to N; index 0 is allocated but never
			''' written.
			''' </summary>
			Dim RunLengthXbar() As Double
			Dim RunLengthCusum() As Double
			Dim RunLengthCusumXbar() As Double
			Dim RunLengthFIRCusum() As Double
			Dim RunLengthFIRCusumXbar() As Double
			Dim RunLengthEWMA() As Double
			Dim RunLengthEWMAXbar() As Double
			''' <summary>
			''' Filled by ComputeRSRunLengths for the range, SD and probability-limit SD tests.
			''' </summary>
			Dim RunLengthR() As Double
			Dim RunLengthS() As Double
			Dim RunLengthSProb() As Double
			Dim RunLengthTrialR As Double
			Dim RunLengthTrialRLo As Double
			Dim RunLengthTrialRHi As Double
			Dim RunLengthTrialS As Double
			Dim RunLengthTrialSLo As Double
			Dim RunLengthTrialSHi As Double
			Dim RunLengthTrialSProb As Double
			Dim RunLengthTrialSProbLo As Double
			Dim RunLengthTrialSProbHi As Double
			Dim NR As Double
			Dim NS As Double
			Dim NSProb As Double
			Dim PercentileValR1 As Double
			Dim PercentileValRLo1 As Double
			Dim PercentileValRHi1 As Double
			Dim PercentileValR2 As Double
			Dim PercentileValRLo2 As Double
			Dim PercentileValRHi2 As Double
			Dim PercentileValS1 As Double
			Dim PercentileValSLo1 As Double
			Dim PercentileValSHi1 As Double
			Dim PercentileValS2 As Double
			Dim PercentileValSLo2 As Double
			Dim PercentileValSHi2 As Double
			Dim PercentileValSProb1 As Double
			Dim PercentileValSProbLo1 As Double
			Dim PercentileValSProbHi1 As Double
			Dim PercentileValSProb2 As Double
			Dim PercentileValSProbLo2 As Double
			Dim PercentileValSProbHi2 As Double
		End Structure

		''' <summary>
		''' Loads column Row of X2 into Chart1 and prepares both simulations. Entries 1 and 2 are
		''' the means, 4 is alpha, 5 is the target, 6 is the subgroup size and 10 is the
		''' z-or-probability value. Entries 11 and 12 hold either the center and sigma or the
		''' preliminary count. The trial searches write a new size into entry 6 and call this again,
		''' so every derived value is recomputed from the grid each time.
		''' </summary>
		Sub SetupChartParameters(ByRef N1 As Integer, ByRef N2 As Integer, ByRef Row As Integer, ByRef Chart1 As ControlChartType, ByRef X2(,) As Double, ByRef SimParm As ControlChartSimType)

			' The N1 and N2 arguments are only cleared; the subgroup size used by the simulations
			' is Chart1.N1.
			N1 = 0
			N2 = 0
			Chart1.Mean1 = X2(1, Row)
			Chart1.Mean2 = X2(2, Row)
			Chart1.D0 = Chart1.Mean2 - Chart1.Mean1
			Chart1.Alpha = X2(4, Row)
			Chart1.Beta = X2(5, Row)
			Chart1.N1 = X2(6, Row)
			Chart1.ZorProb = X2(10, Row)
			' Power repeats entry 5, the same value as Beta; the trial searches use it as the
			' target level of the run-length statistic.
			Chart1.Power = X2(5, Row)
			Select Case SimParm.CLsSpecBy

				Case 0
					Chart1.MeanLine = X2(11, Row)
					Chart1.SD = X2(12, Row)

				Case Else
					Chart1.NPrelim = X2(11, Row)

			End Select
			' Clamping to 1 keeps the later divisions by Math.Sqrt(n) and the subgroup loops
			' defined when the grid holds 0 or a negative size.
			If Chart1.N1 < 1 Then Chart1.N1 = 1
			' X is sized by Sim(1)'s parameter count, so that count must reach every slot flagged
			' below.
			ReDim Chart1.X(SimParm.Sim(1).P.LenParms)

			' A slot is filled only when either simulation flags it as nonzero. Slots 1 to 3 take
			' entries 1 to 3, and slots 4 to 6 take entries 7 to 9, passing over the alpha, target
			' and size entries.
			If (SimParm.Sim(0).P.P(1) Or SimParm.Sim(1).P.P(1)) <> 0 Then Chart1.X(1) = X2(1, Row)
			If (SimParm.Sim(0).P.P(2) Or SimParm.Sim(1).P.P(2)) <> 0 Then Chart1.X(2) = X2(2, Row)
			If (SimParm.Sim(0).P.P(3) Or SimParm.Sim(1).P.P(3)) <> 0 Then Chart1.X(3) = X2(3, Row)
			If (SimParm.Sim(0).P.P(4) Or SimParm.Sim(1).P.P(4)) <> 0 Then Chart1.X(4) = X2(7, Row)
			If (SimParm.Sim(0).P.P(5) Or SimParm.Sim(1).P.P(5)) <> 0 Then Chart1.X(5) = X2(8, Row)
			If (SimParm.Sim(0).P.P(6) Or SimParm.Sim(1).P.P(6)) <> 0 Then Chart1.X(6) = X2(9, Row)

			' Depends only on Alpha, N1 and AltHypo, so it can run before the distributions are
			' updated.
			ComputeAlphaLimits(Chart1.Alpha, Chart1.Alpha1, Chart1.N1, Chart1.Xa, Chart1.CSLow, Chart1.CSHi, SimParm)

			Chart1.Old1 = AppGlobals.MinDoubleLimit
			Chart1.Old2 = AppGlobals.MinDoubleLimit
			' Both simulations receive the same slots. The assignment must precede the mean
			' estimates below, because those read the updated parameters and weights.
			AssignDistributionParms(Chart1, SimParm.Sim(0))
			AssignDistributionParms(Chart1, SimParm.Sim(1))
			Chart1.Mean2 = Sampler.EstimateMixtureMean(SimParm.Sim(1))
			Chart1.Mean1 = Sampler.EstimateMixtureMean(SimParm.Sim(0))
			' The mixture means are written back into the grid, so a caller reading entries 1 and
			' 2 after setup sees the effective means rather than the typed ones.
			X2(1, Row) = Chart1.Mean1
			X2(2, Row) = Chart1.Mean2

		End Sub

		''' <summary>
		''' Overwrites the distribution parameters and component weights of one simulation with
		''' values from Chart1.X. DType 0 keeps the stored value. A nonzero DType k selects slot k:
		''' for example, DType 4 gives X(4), which SetupChartParameters loaded from grid entry 7.
		''' Chart2 is ByRef, so the simulation passed in is changed in place.
		''' </summary>
		Sub AssignDistributionParms(ByRef Chart1 As ControlChartType, ByRef Chart2 As SimulationMethods.SimDataType)

			Dim i, j, k As Integer
			For i = 1 To Chart2.NComps
				For j = 1 To Chart2.Comp(i).NDist
					For k = 1 To Chart2.Comp(i).Dist(j).NParms
						If Chart2.Comp(i).Dist(j).Parms(k).DType = 0 Then GoTo NextParm
						Chart2.Comp(i).Dist(j).Parms(k).D = Chart1.X(Chart2.Comp(i).Dist(j).Parms(k).DType)
NextParm:
					Next k
				Next j
				If Chart2.Comp(i).Weight.DType = 0 Then GoTo NextComp
				Chart2.Comp(i).Weight.D = Chart1.X(Chart2.Comp(i).Weight.DType)
NextComp:
			Next i
			' Weights are normalized only after every assignment, so weights taken from slots are
			' rescaled together.
			Sampler.NormalizeWeights(Chart2)

		End Sub

		''' <summary>
		''' Derives the tail probability Alpha1 and the chi-square and t quantiles from Alpha.
		''' AltHypo 1 uses the upper tail, 2 the lower, and any other value splits Alpha in half.
		''' For example, Alpha 0.05 two-sided gives Alpha1 0.025, CSLow at 0.025 and CSHi at 0.975.
		''' </summary>
		Sub ComputeAlphaLimits(ByRef Alpha As Double, ByRef Alpha1 As Double, ByRef N1 As Double, ByRef Xa As Double, ByRef CSLow As Double, ByRef CSHi As Double, ByRef SimParm As ControlChartSimType)

			Dim Temp1, Temp2 As Double
			Dim Df1 As Double
			' The chi-square degrees of freedom are twice the subgroup size, so N1 = 5 gives 10.
			Df1 = N1 + N1

			Select Case SimParm.AltHypo

				Case 1
					Alpha1 = Alpha
					CSLow = SpecialFunctions2.ChiSquareQuantile(1 - Alpha, Df1)

				Case 2
					Alpha1 = 1 - Alpha
					CSLow = SpecialFunctions2.ChiSquareQuantile(Alpha, Df1)

				Case Else
					Alpha1 = Alpha / 2
					CSLow = SpecialFunctions2.ChiSquareQuantile(Alpha1, Df1)
					CSHi = SpecialFunctions2.ChiSquareQuantile(1 - Alpha1, Df1)

			End Select
			' The t quantile uses N1 - 1 degrees of freedom. One-sided tests keep its sign, while
			' two-sided tests take the absolute value so Xa is the positive critical value.
			Temp2 = N1 - 1
			Temp1 = SpecialFunctions2.StudentTQuantile(Alpha1, Temp2)
			Select Case SimParm.AltHypo

				Case 1, 2
					Xa = Temp1

				Case Else
					Xa = Math.Abs(Temp1)

			End Select

		End Sub

		''' <summary>
		''' Runs Sim(1).N replications of each active mean-chart test and records how many monitored
		''' subgroups were drawn up to the first signal. Each replication first fixes the limits,
		''' either specified or re-estimated from Sim(0). Each active test then draws subgroups of
		''' size n from Sim(1) until a rule fires or MaxRunLength is reached.
		''' </summary>
		Sub ComputeRunLengthResults(ByRef Chart1 As ControlChartType, ByRef SimParm As ControlChartSimType, ByRef PanelFrm1 As PASS_2010.PanelFrm)

			Dim N11 As Integer
			Dim XBarLine, Stdv As Double
			Dim XPrelim(), X() As Double
			Dim C4, D2 As Double
			Dim RunNo, Ni, k, i, j As Integer
			' n is the subgroup size; setup guarantees Chart1.N1 is at least 1.
			Dim n As Integer = CInt(Chart1.N1)
			Dim RangeSum, SDSum, MaxX, SumX, MinX, RangeX, SampSD As Double
			Dim RunLength As Integer
			Dim SumAvg, RLCusum, RLFIRCusum, RLCusumXbar, RLFIRCusumXbar As Double
			Dim TestNum As Integer
			Dim RLEWMA, CL, LimitWidth, EWMAPrev, CU As Double
			Dim Z, Ztail As Double

			' SolveFor 5 allocates every array so any test can be reported. Otherwise only active
			' tests get fresh arrays, and an inactive test's array keeps its previous contents.
			Select Case SimParm.SolveFor

				Case 5
					ReDim Chart1.RunLengthResults.RunLengthXbar(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthCusum(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthCusumXbar(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthFIRCusum(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthFIRCusumXbar(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthEWMA(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthEWMAXbar(SimParm.Sim(1).N)

				Case Else
					If SimParm.TestActive(0) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthXbar(SimParm.Sim(1).N)
					If SimParm.TestActive(1) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthCusum(SimParm.Sim(1).N)
					If SimParm.TestActive(2) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthCusumXbar(SimParm.Sim(1).N)
					If SimParm.TestActive(3) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthFIRCusum(SimParm.Sim(1).N)
					If SimParm.TestActive(4) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthFIRCusumXbar(SimParm.Sim(1).N)
					If SimParm.TestActive(5) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthEWMA(SimParm.Sim(1).N)
					If SimParm.TestActive(6) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthEWMAXbar(SimParm.Sim(1).N)

			End Select

			' Ztail is the limit multiplier in sigma units. With ZorP 0 it is taken directly.
			' Otherwise ZorProb is a two-sided probability that is halved and converted, so 0.0027
			' gives about 3.
			Select Case SimParm.ZorP

				Case 0
					Ztail = Chart1.ZorProb

				Case Else
					Ztail = Math.Abs(SpecialFunctions2.NormalQuantileIterative(Chart1.ZorProb / 2))

			End Select

			' Specified limits are set once for all replications. With MeanLine 10, SD 2, n 4 and
			' Ztail 3, they are 10 ± 3 * 2 / 2, that is 7 and 13.
			If SimParm.CLsSpecBy = 0 Then
				If SimParm.HasShewhart = 1 Then
					'Shewhart limits from the specified mean and sigma
					SimParm.UCL = Chart1.MeanLine + Ztail * Chart1.SD / Math.Sqrt(n)
					SimParm.LCL = Chart1.MeanLine - Ztail * Chart1.SD / Math.Sqrt(n)
				End If
			End If
			' Number of preliminary subgroups drawn in each replication for estimated limits.
			If SimParm.CLsSpecBy = 1 Then N11 = CInt(Chart1.NPrelim)

			For j = 1 To SimParm.Sim(1).N
				' Every 50 replications, progress is posted to the panel's notes box as resource
				' strings joined with the replication number, the total and the subgroup size.
				If j Mod 50 = 0 Then
					RichTextFormatter.SetFormattedText(PanelFrm1.RichTextBox_Notes, StringTable5.GetResourceId(1053069) & j & StringTable5.GetResourceId(101143) & SimParm.Sim(1).N & StringTable5.GetResourceId(1053092) & n)
					AppHelpers.ShowErrorInReport()
				End If

				' Estimated limits are rebuilt in each replication from fresh Sim(0) draws, so the
				' spread of run lengths includes the error of estimating the center and sigma.
				If SimParm.CLsSpecBy <> 0 Then
					'Shewhart approach with empirically determined mean and sigma
					XBarLine = 0
					' With individual observations (n = 1), a single draw of N11 values is the
					' preliminary data. Sigma is their standard deviation with divisor N11 - 1,
					' divided by GammaHalfRatio(N11), the same divisor used as C4 below.
					If n = 1 Then
						Sampler.FillMeanSamples(N11, SimParm.Sim(0), XPrelim)
						For Ni = 1 To N11
							XBarLine = XBarLine + XPrelim(Ni)
						Next Ni
						XBarLine = XBarLine / N11
						Stdv = 0
						For Ni = 1 To N11
							Stdv = Stdv + (XPrelim(Ni) - XBarLine) ^ 2
						Next Ni
						Stdv = Math.Sqrt(Stdv / (N11 - 1))
						Stdv = Stdv / SpecialFunctions2.GammaHalfRatio(N11)
					Else
						' With subgroups, sigma is either the average range divided by
						' GetRangeFactorD2(n) or the average subgroup SD divided by
						' GammaHalfRatio(n). For example, an average range of 4.652 with n 5 gives
						' 4.652 / 2.326 = 2. XBarLine sums the subgroup means in both branches and
						' is averaged once afterwards.
						If SimParm.RangeorSD = 0 Then
							RangeSum = 0
							For Ni = 1 To N11
								Sampler.FillMeanSamples(n, SimParm.Sim(0), XPrelim)
								SumX = 0
								' Min and max start at the first value, so the range of a
								' single-value subgroup is 0.
								MinX = XPrelim(1)
								MaxX = XPrelim(1)
								For i = 1 To n
									SumX = SumX + XPrelim(i)
									If XPrelim(i) < MinX Then MinX = XPrelim(i)
									If XPrelim(i) > MaxX Then MaxX = XPrelim(i)
								Next i
								RangeX = MaxX - MinX
								RangeSum = RangeSum + RangeX
								SumX = SumX / n
								XBarLine = XBarLine + SumX
							Next Ni
							RangeSum = RangeSum / N11
							D2 = GetRangeFactorD2(n)
							Stdv = RangeSum / D2
						Else
							SDSum = 0
							For Ni = 1 To N11
								Sampler.FillMeanSamples(n, SimParm.Sim(0), XPrelim)
								SumX = 0
								For i = 1 To n
									SumX = SumX + XPrelim(i)
								Next i
								SumX = SumX / n
								SampSD = 0
								For i = 1 To n
									SampSD = SampSD + (XPrelim(i) - SumX) ^ 2
								Next i
								SampSD = Math.Sqrt(SampSD / (n - 1))
								SDSum = SDSum + SampSD
								XBarLine = XBarLine + SumX
							Next Ni
							SDSum = SDSum / N11
							C4 = SpecialFunctions2.GammaHalfRatio(n)
							Stdv = SDSum / C4
						End If
						XBarLine = XBarLine / N11
					End If
					' The Xbar limits switch to the estimated center and sigma only when
					' HasShewhart is 1; otherwise the previous UCL and LCL stay in force.
					If SimParm.HasShewhart = 1 Then
						SimParm.UCL = XBarLine + Ztail * Stdv / Math.Sqrt(n)
						SimParm.LCL = XBarLine - Ztail * Stdv / Math.Sqrt(n)
					End If
				End If

				' Within a replication, each active test draws its own independent sequence of
				' monitored subgroups but shares the limits just set.
				For TestNum = 0 To SimParm.NumTests - 1
					If SimParm.TestActive(TestNum) <> 0 Then
						Select Case TestNum

							Case 0 'Xbar
								' RunLength starts at the cap so a replication that never signals
								' records MaxRunLength.
								RunLength = SimParm.MaxRunLength
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									' The mean chart signals only when a subgroup mean is strictly
									' above UCL or strictly below LCL; a mean equal to a limit
									' does not signal.
									If SumAvg > SimParm.UCL Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg < SimParm.LCL Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthXbar(j) = RunLength

							Case 1 'Cusum
								RunLength = SimParm.MaxRunLength
								' RLFIRCusum and RLFIRCusumXbar carry the previous upper and lower
								' sums between subgroups. Starting them at 0 gives a plain Cusum,
								' whereas tests 3 and 4 start them at FIR.
								RLCusum = 0
								RLCusumXbar = 0
								RLFIRCusum = 0
								RLFIRCusumXbar = 0
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									' The subgroup mean is standardized by the specified or
									' estimated center and sigma / √n, so K and H apply in z
									' units.
									Select Case SimParm.CLsSpecBy

										Case 0
											Z = (SumAvg - Chart1.MeanLine) / (Chart1.SD / Math.Sqrt(n))

										Case Else
											Z = (SumAvg - XBarLine) / (Stdv / Math.Sqrt(n))

									End Select
									' Upper and lower tabular sums, each floored at 0. With K 0.5
									' and standardized means 1.5 then 2.0, the upper sum goes 1.5
									' - 0.5 = 1.0, then 1.0 + 2.0 - 0.5 = 2.5. The lower sum uses
									' -Z, and either sum signals once it strictly exceeds H.
									RLCusum = SpecialFunctions.Maximum(0, Z - SimParm.K + RLFIRCusum)
									RLCusumXbar = SpecialFunctions.Maximum(0, -Z - SimParm.K + RLFIRCusumXbar)
									RLFIRCusum = RLCusum
									RLFIRCusumXbar = RLCusumXbar
									If RLCusum > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
									If RLCusumXbar > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthCusum(j) = RunLength

							' Same Cusum as test 1, with the Xbar limits as a second rule checked
							' after both sums; whichever fires first ends the run.
							Case 2 'Cusum with Xbar limits
								RunLength = SimParm.MaxRunLength
								RLCusum = 0
								RLCusumXbar = 0
								RLFIRCusum = 0
								RLFIRCusumXbar = 0
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									Select Case SimParm.CLsSpecBy

										Case 0
											Z = (SumAvg - Chart1.MeanLine) / (Chart1.SD / Math.Sqrt(n))

										Case Else
											Z = (SumAvg - XBarLine) / (Stdv / Math.Sqrt(n))

									End Select
									RLCusum = SpecialFunctions.Maximum(0, Z - SimParm.K + RLFIRCusum)
									RLCusumXbar = SpecialFunctions.Maximum(0, -Z - SimParm.K + RLFIRCusumXbar)
									RLFIRCusum = RLCusum
									RLFIRCusumXbar = RLCusumXbar
									If RLCusum > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
									If RLCusumXbar > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg > SimParm.UCL Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg < SimParm.LCL Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthCusumXbar(j) = RunLength

							Case 3 'FIR Cusum
								RunLength = SimParm.MaxRunLength
								RLCusum = 0
								RLCusumXbar = 0
								' Head start: both sums begin at FIR. With FIR 2, K 0.5 and a
								' first Z of 1.5, the upper sum is already 1.5 - 0.5 + 2 = 3.0
								' after one subgroup.
								RLFIRCusum = SimParm.FIR
								RLFIRCusumXbar = SimParm.FIR
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									Select Case SimParm.CLsSpecBy

										Case 0
											Z = (SumAvg - Chart1.MeanLine) / (Chart1.SD / Math.Sqrt(n))

										Case Else
											Z = (SumAvg - XBarLine) / (Stdv / Math.Sqrt(n))

									End Select
									RLCusum = SpecialFunctions.Maximum(0, Z - SimParm.K + RLFIRCusum)
									RLCusumXbar = SpecialFunctions.Maximum(0, -Z - SimParm.K + RLFIRCusumXbar)
									RLFIRCusum = RLCusum
									RLFIRCusumXbar = RLCusumXbar
									If RLCusum > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
									If RLCusumXbar > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthFIRCusum(j) = RunLength

							' FIR Cusum combined with the Xbar limits, just as test 2 adds them to
							' the plain Cusum.
							Case 4 'FIR Cusum with Xbar limits
								RunLength = SimParm.MaxRunLength
								RLCusum = 0
								RLCusumXbar = 0
								RLFIRCusum = SimParm.FIR
								RLFIRCusumXbar = SimParm.FIR
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									Select Case SimParm.CLsSpecBy

										Case 0
											Z = (SumAvg - Chart1.MeanLine) / (Chart1.SD / Math.Sqrt(n))

										Case Else
											Z = (SumAvg - XBarLine) / (Stdv / Math.Sqrt(n))

									End Select
									RLCusum = SpecialFunctions.Maximum(0, Z - SimParm.K + RLFIRCusum)
									RLCusumXbar = SpecialFunctions.Maximum(0, -Z - SimParm.K + RLFIRCusumXbar)
									RLFIRCusum = RLCusum
									RLFIRCusumXbar = RLCusumXbar
									If RLCusum > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
									If RLCusumXbar > SimParm.H Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg > SimParm.UCL Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg < SimParm.LCL Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthFIRCusumXbar(j) = RunLength

							Case 5 'EWMA
								RunLength = SimParm.MaxRunLength
								' The EWMA starts from the specified or estimated center line held
								' in EWMAPrev; RLEWMA is overwritten by the first update.
								RLEWMA = 0
								Select Case SimParm.CLsSpecBy

									Case 0
										EWMAPrev = Chart1.MeanLine

									Case Else
										EWMAPrev = XBarLine

								End Select
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									' Each new value is R times the subgroup mean plus (1 - R)
									' times the previous value; with R 0.2, center 10 and a mean
									' of 15, the first value is 11.
									RLEWMA = SimParm.R * SumAvg + (1 - SimParm.R) * EWMAPrev
									EWMAPrev = RLEWMA
									Select Case SimParm.CLsSpecBy

										Case 0
											' The limit width grows with RunNo. With R 0.2 at
											' RunNo 1, the factor is √(0.2 / 1.8 * (1 - 0.8^2)) =
											' √(0.1111 * 0.36) = 0.2. It rises toward √0.1111 ≈
											' 0.333 as RunNo grows, and is then scaled by L *
											' sigma / √n.
											LimitWidth = SimParm.L * (Chart1.SD / Math.Sqrt(n)) * Math.Sqrt(SimParm.R / (2 - SimParm.R) * (1 - (1 - SimParm.R) ^ (2 * RunNo)))
											CL = Chart1.MeanLine - LimitWidth
											CU = Chart1.MeanLine + LimitWidth

										Case Else
											LimitWidth = SimParm.L * (Stdv / Math.Sqrt(n)) * Math.Sqrt(SimParm.R / (2 - SimParm.R) * (1 - (1 - SimParm.R) ^ (2 * RunNo)))
											CL = XBarLine - LimitWidth
											CU = XBarLine + LimitWidth

									End Select
									If RLEWMA > CU Then
										RunLength = RunNo
										Exit For
									End If
									If RLEWMA < CL Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthEWMA(j) = RunLength

							' EWMA with the Xbar limits as an added rule; the EWMA limits are
							' checked first.
							Case Else 'EWMA with Xbar limits
								RunLength = SimParm.MaxRunLength
								RLEWMA = 0
								Select Case SimParm.CLsSpecBy

									Case 0
										EWMAPrev = Chart1.MeanLine

									Case Else
										EWMAPrev = XBarLine

								End Select
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									SumAvg = 0
									For k = 1 To n
										SumAvg = SumAvg + X(k)
									Next k
									SumAvg = SumAvg / n
									RLEWMA = SimParm.R * SumAvg + (1 - SimParm.R) * EWMAPrev
									EWMAPrev = RLEWMA
									Select Case SimParm.CLsSpecBy

										Case 0
											LimitWidth = SimParm.L * (Chart1.SD / Math.Sqrt(n)) * Math.Sqrt(SimParm.R / (2 - SimParm.R) * (1 - (1 - SimParm.R) ^ (2 * RunNo)))
											CL = Chart1.MeanLine - LimitWidth
											CU = Chart1.MeanLine + LimitWidth

										Case Else
											LimitWidth = SimParm.L * (Stdv / Math.Sqrt(n)) * Math.Sqrt(SimParm.R / (2 - SimParm.R) * (1 - (1 - SimParm.R) ^ (2 * RunNo)))
											CL = XBarLine - LimitWidth
											CU = XBarLine + LimitWidth

									End Select
									If RLEWMA > CU Then
										RunLength = RunNo
										Exit For
									End If
									If RLEWMA < CL Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg > SimParm.UCL Then
										RunLength = RunNo
										Exit For
									End If
									If SumAvg < SimParm.LCL Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthEWMAXbar(j) = RunLength

						End Select
					End If
				Next TestNum
			Next j
		End Sub

		''' <summary>
		''' Returns the divisor that turns an average subgroup range into a sigma estimate. Sizes 2
		''' to 25 come from the table, and sizes 1 or less return 0. Larger sizes use a cubic in
		''' ln(n), which gives about 4.085 for n 30.
		''' </summary>
		Function GetRangeFactorD2(ByRef n As Integer) As Double

			Dim FuncReturn, y As Double
			Dim D2a(25) As Double

			D2a(0) = 0
			D2a(1) = 0
			D2a(2) = 1.128
			D2a(3) = 1.693
			D2a(4) = 2.059
			D2a(5) = 2.326
			D2a(6) = 2.534
			D2a(7) = 2.704
			D2a(8) = 2.847
			D2a(9) = 2.97
			D2a(10) = 3.078
			D2a(11) = 3.173
			D2a(12) = 3.258
			D2a(13) = 3.336
			D2a(14) = 3.407
			D2a(15) = 3.472
			D2a(16) = 3.532
			D2a(17) = 3.588
			D2a(18) = 3.64
			D2a(19) = 3.689
			D2a(20) = 3.735
			D2a(21) = 3.778
			D2a(22) = 3.819
			D2a(23) = 3.858
			D2a(24) = 3.895
			D2a(25) = 3.931
			If n <= 25 And n > 1 Then
				FuncReturn = D2a(n)
			ElseIf n <= 25 Then
				FuncReturn = 0
			Else
				y = Math.Log(n)
				FuncReturn = 0.05857215 + 1.672633 * y - 0.1843744 * y * y + 0.01195142 * y * y * y
			End If
			GetRangeFactorD2 = FuncReturn
		End Function

		''' <summary>
		''' Reduces each active mean-chart test's run lengths to the two report statistics and, when
		''' ShowCI is set, their 95% bounds. It reads the arrays ComputeRunLengthResults fills, so
		''' it must run after that routine, and it writes the PercentileVal fields of each test.
		''' </summary>
		Sub ComputePercentileValues(ByRef ccType As ControlChartType, ByRef CCSimParm As ControlChartSimType)

			Dim BetaTerm, UL1, UL2, LL1, LL2, LoIdx, HiIdx As Double
			Dim LT1, LT2, Total As Double
			Dim RunLengths() As Double
			Dim s As Double
			Dim i, k, j As Integer
			For j = 0 To 6
				If CCSimParm.TestActive(j) = 0 Then GoTo Done
				ReDim RunLengths(CCSimParm.Sim(1).N)
				Select Case j

					Case 0
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthXbar)

					Case 1
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthCusum)

					Case 2
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthCusumXbar)

					Case 3
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthFIRCusum)

					Case 4
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthFIRCusumXbar)

					Case 5
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthEWMA)

					Case Else
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthEWMAXbar)

				End Select
				' Orders the run lengths over indices 1 to N; InterpolateQuantile and the
				' order-statistic bounds below index into this ordered array.
				SortRoutines.SortLateBoundArray(CCSimParm.Sim(1).N, RunLengths)

				Select Case CCSimParm.IsAvgMedorPercentile1

					' Mean run length with a normal-approximation 95% interval, mean ± 1.96 s /
					' √N. With N 1000, mean 370 and s 365, the half-width is 1.96 * 365 / 31.62 ≈
					' 22.6.
					Case 0 'Average Run Length
						Total = 0
						For i = 1 To CCSimParm.Sim(1).N
							Total = Total + RunLengths(i)
						Next i
						Total = Total / CCSimParm.Sim(1).N
						LT1 = Total
						If CCSimParm.ShowCI <> 0 Then
							s = 0
							For k = 1 To CCSimParm.Sim(1).N
								s = s + (RunLengths(k) - Total) ^ 2
							Next k
							s = Math.Sqrt(s / (CCSimParm.Sim(1).N - 1))
							LL1 = Total - 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
							UL1 = Total + 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
						End If

					' Quantile of the ordered run lengths. Its 95% bounds are order statistics
					' whose indices come from ComputeIncompleteBetaTerms, clamped to 1..N and
					' rounded by CInt. If the two indices sum to zero or less, both bounds are set
					' to AppGlobals.MinDoubleLimit.
					Case Else 'Median or Percentile Run Length
						LT1 = Interpolation.InterpolateQuantile(1, CCSimParm.AvgMedorPercentileVal1, CCSimParm.Sim(1).N, RunLengths)
						If CCSimParm.ShowCI <> 0 Then
							SpecialFunctions2.ComputeIncompleteBetaTerms(CCSimParm.Sim(1).N, CCSimParm.AvgMedorPercentileVal1, 0.05, LoIdx, HiIdx, BetaTerm)
							If LoIdx + HiIdx > 0 Then
								If LoIdx < 1 Then LoIdx = 1
								If LoIdx > CCSimParm.Sim(1).N Then LoIdx = CCSimParm.Sim(1).N
								LL1 = RunLengths(CInt(LoIdx))
								If HiIdx < 1 Then HiIdx = 1
								If HiIdx > CCSimParm.Sim(1).N Then HiIdx = CCSimParm.Sim(1).N
								UL1 = RunLengths(CInt(HiIdx))
							Else
								LL1 = AppGlobals.MinDoubleLimit
								UL1 = AppGlobals.MinDoubleLimit
							End If
						End If

				End Select

				' The second statistic is chosen independently of the first and reads the same
				' ordered array.
				Select Case CCSimParm.IsAvgMedorPercentile2

					Case 0 'Average Run Length
						Total = 0
						For i = 1 To CCSimParm.Sim(1).N
							Total = Total + RunLengths(i)
						Next i
						Total = Total / CCSimParm.Sim(1).N
						LT2 = Total
						If CCSimParm.ShowCI <> 0 Then
							s = 0
							For k = 1 To CCSimParm.Sim(1).N
								s = s + (RunLengths(k) - Total) ^ 2
							Next k
							s = Math.Sqrt(s / (CCSimParm.Sim(1).N - 1))
							LL2 = Total - 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
							UL2 = Total + 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
						End If

					Case Else 'Median or Percentile Run Length
						LT2 = Interpolation.InterpolateQuantile(1, CCSimParm.AvgMedorPercentileVal2, CCSimParm.Sim(1).N, RunLengths)
						If CCSimParm.ShowCI <> 0 Then
							SpecialFunctions2.ComputeIncompleteBetaTerms(CCSimParm.Sim(1).N, CCSimParm.AvgMedorPercentileVal2, 0.05, LoIdx, HiIdx, BetaTerm)
							If LoIdx + HiIdx > 0 Then
								If LoIdx < 1 Then LoIdx = 1
								If LoIdx > CCSimParm.Sim(1).N Then LoIdx = CCSimParm.Sim(1).N
								LL2 = RunLengths(CInt(LoIdx))
								If HiIdx < 1 Then HiIdx = 1
								If HiIdx > CCSimParm.Sim(1).N Then HiIdx = CCSimParm.Sim(1).N
								UL2 = RunLengths(CInt(HiIdx))
							Else
								LL2 = AppGlobals.MinDoubleLimit
								UL2 = AppGlobals.MinDoubleLimit
							End If
						End If

				End Select

				' Stores the results under test j; the numbering matches the tests in
				' ComputeRunLengthResults.
				Select Case j

					Case 0
						ccType.RunLengthResults.PercentileValXbar1 = LT1
						ccType.RunLengthResults.PercentileValXbarLo1 = LL1
						ccType.RunLengthResults.PercentileValXbarHi1 = UL1
						ccType.RunLengthResults.PercentileValXbar2 = LT2
						ccType.RunLengthResults.PercentileValXbarLo2 = LL2
						ccType.RunLengthResults.PercentileValXbarHi2 = UL2

					Case 1
						ccType.RunLengthResults.PercentileValCusum1 = LT1
						ccType.RunLengthResults.PercentileValCusumLo1 = LL1
						ccType.RunLengthResults.PercentileValCusumHi1 = UL1
						ccType.RunLengthResults.PercentileValCusum2 = LT2
						ccType.RunLengthResults.PercentileValCusumLo2 = LL2
						ccType.RunLengthResults.PercentileValCusumHi2 = UL2

					Case 2
						ccType.RunLengthResults.PercentileValCusumXbar1 = LT1
						ccType.RunLengthResults.PercentileValCusumXbarLo1 = LL1
						ccType.RunLengthResults.PercentileValCusumXbarHi1 = UL1
						ccType.RunLengthResults.PercentileValCusumXbar2 = LT2
						ccType.RunLengthResults.PercentileValCusumXbarLo2 = LL2
						ccType.RunLengthResults.PercentileValCusumXbarHi2 = UL2

					Case 3
						ccType.RunLengthResults.PercentileValFIRCusum1 = LT1
						ccType.RunLengthResults.PercentileValFIRCusumLo1 = LL1
						ccType.RunLengthResults.PercentileValFIRCusumHi1 = UL1
						ccType.RunLengthResults.PercentileValFIRCusum2 = LT2
						ccType.RunLengthResults.PercentileValFIRCusumLo2 = LL2
						ccType.RunLengthResults.PercentileValFIRCusumHi2 = UL2

					Case 4
						ccType.RunLengthResults.PercentileValFIRCusumXbar1 = LT1
						ccType.RunLengthResults.PercentileValFIRCusumXbarLo1 = LL1
						ccType.RunLengthResults.PercentileValFIRCusumXbarHi1 = UL1
						ccType.RunLengthResults.PercentileValFIRCusumXbar2 = LT2
						ccType.RunLengthResults.PercentileValFIRCusumXbarLo2 = LL2
						ccType.RunLengthResults.PercentileValFIRCusumXbarHi2 = UL2

					Case 5
						ccType.RunLengthResults.PercentileValEWMA1 = LT1
						ccType.RunLengthResults.PercentileValEWMALo1 = LL1
						ccType.RunLengthResults.PercentileValEWMAHi1 = UL1
						ccType.RunLengthResults.PercentileValEWMA2 = LT2
						ccType.RunLengthResults.PercentileValEWMALo2 = LL2
						ccType.RunLengthResults.PercentileValEWMAHi2 = UL2

					Case Else
						ccType.RunLengthResults.PercentileValEWMAXbar1 = LT1
						ccType.RunLengthResults.PercentileValEWMAXbarLo1 = LL1
						ccType.RunLengthResults.PercentileValEWMAXbarHi1 = UL1
						ccType.RunLengthResults.PercentileValEWMAXbar2 = LT2
						ccType.RunLengthResults.PercentileValEWMAXbarLo2 = LL2
						ccType.RunLengthResults.PercentileValEWMAXbarHi2 = UL2

				End Select
Done:
			Next j

		End Sub

		''' <summary>
		''' For each originally active mean-chart test, searches for the subgroup size at which the
		''' simulated run-length statistic drops below ccType.Power. Every trial writes the size
		''' into grid entry 6 and reruns setup, simulation and statistics. Count returns the
		''' first-phase outcome for the last test searched: 1 when refinement followed, 2 when the
		''' size passed the cap.
		''' </summary>
		Sub RunTrialSearch(ByRef ccType As ControlChartType, ByRef CCSimParm As ControlChartSimType, ByRef Traces(,) As Double, ByVal Alpha As Double, ByVal Row As Integer, ByRef PanelFrm1 As PASS_2010.PanelFrm, ByRef Count As Integer)

			Dim N1, N2, tn As Integer
			Dim Pow, PowerSim, PowerSimLo, PowerSimHi As Double
			Dim TestActive(CCSimParm.NumTests) As Integer
			Dim Converged, TC, v, MaxN, ti As Integer
			Dim PT, LastPower As Double
			' The caller's flags are saved because each pass clears the array and enables only the
			' test being searched.
			For TC = 0 To CCSimParm.NumTests
				TestActive(TC) = CCSimParm.TestActive(TC)
			Next TC
			ti = 0
			Do
				ReDim CCSimParm.TestActive(CCSimParm.NumTests)
				CCSimParm.TestActive(ti) = 1
				If TestActive(ti) = 0 Then GoTo StoreResults
				PT = 1
				LastPower = 20000
				' The cap on doubling is the Alpha argument converted with CInt.
				MaxN = CInt(Alpha)
				v = 0
				Pow = 8
				Converged = 0
				Count = 0
				' Phase 1 starts at size 8 and doubles while the statistic stays above the target.
				' Once it is at or below, it steps back by half the size on the first trial or a
				' quarter later. For example, 8, 16, 32 with 32 below the target gives 32 - 8 =
				' 24.
				Do
					v = v + 1
					Traces(6, Row) = Pow
					SetupChartParameters(N1, N2, Row, ccType, Traces, CCSimParm)
					ComputeRunLengthResults(ccType, CCSimParm, PanelFrm1)
					ComputeRunLengthStatistics(ti, ccType, CCSimParm, PowerSim, PowerSimLo, PowerSimHi)
					If PowerSim > ccType.Power Then
						If Pow > MaxN Then Count = 2
						If Count = 0 Then Pow = Pow + Pow
					Else
						If v = 1 Then
							tn = CInt(Pow / 2)
						Else
							tn = CInt(Pow / 4)
						End If
						Pow = Pow - tn
						Count = 1
					End If
				Loop Until Count > 0
				' Phase 2 bisects: the step halves each trial, moving down when the statistic is
				' below the target and up otherwise, and the trial that starts with a step of 1 is
				' the last. Continuing the example, trials at 24 (below), 20 (above), 22 (below)
				' and 21 (above) end with a step of CInt(0.5) = 0, leaving 21.
				If Count = 1 Then
					Do
						v = v + 1
						If tn = 1 Then Converged = 1
						Traces(6, Row) = Pow
						SetupChartParameters(N1, N2, Row, ccType, Traces, CCSimParm)
						ComputeRunLengthResults(ccType, CCSimParm, PanelFrm1)
						ComputeRunLengthStatistics(ti, ccType, CCSimParm, PowerSim, PowerSimLo, PowerSimHi)
						tn = CInt(tn / 2)
						If PowerSim < ccType.Power Then
							LastPower = Pow
							Pow = Pow - tn
						Else
							PT = Pow
							Pow = Pow + tn
						End If
					Loop Until Converged > 0
				End If
				' Phase 3 steps up by one while the last statistic is above the target, so the
				' example moves from 21 to 22.
				If Converged = 1 Then
					If PowerSim > ccType.Power Then
						Do
							v = v + 1
							Pow = Pow + 1
							Traces(6, Row) = Pow
							SetupChartParameters(N1, N2, Row, ccType, Traces, CCSimParm)
							ComputeRunLengthResults(ccType, CCSimParm, PanelFrm1)
							ComputeRunLengthStatistics(ti, ccType, CCSimParm, PowerSim, PowerSimLo, PowerSimHi)
						Loop Until PowerSim < ccType.Power
					End If
				End If
' Stores the final statistic, its bounds and the size for test ti.
StoreResults:
				Select Case ti

					Case 0
						ccType.RunLengthResults.RunLengthTrialXbar = PowerSim
						ccType.RunLengthResults.RunLengthTrialXbarLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialXbarHi = PowerSimHi
						ccType.RunLengthResults.NXbar = Pow

					Case 1
						ccType.RunLengthResults.RunLengthTrialCusum = PowerSim
						ccType.RunLengthResults.RunLengthTrialCusumLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialCusumHi = PowerSimHi
						ccType.RunLengthResults.NCusum = Pow

					Case 2
						ccType.RunLengthResults.RunLengthTrialCusumXbar = PowerSim
						ccType.RunLengthResults.RunLengthTrialCusumXbarLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialCusumXbarHi = PowerSimHi
						ccType.RunLengthResults.NCusumXbar = Pow

					Case 3
						ccType.RunLengthResults.RunLengthTrialFIRCusum = PowerSim
						ccType.RunLengthResults.RunLengthTrialFIRCusumLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialFIRCusumHi = PowerSimHi
						ccType.RunLengthResults.NFIRCusum = Pow

					Case 4
						ccType.RunLengthResults.RunLengthTrialFIRCusumXbar = PowerSim
						ccType.RunLengthResults.RunLengthTrialFIRCusumXbarLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialFIRCusumXbarHi = PowerSimHi
						ccType.RunLengthResults.NFIRCusumXbar = Pow

					Case 5
						ccType.RunLengthResults.RunLengthTrialEWMA = PowerSim
						ccType.RunLengthResults.RunLengthTrialEWMALo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialEWMAHi = PowerSimHi
						ccType.RunLengthResults.NEWMA = Pow

					Case Else
						ccType.RunLengthResults.RunLengthTrialEWMAXbar = PowerSim
						ccType.RunLengthResults.RunLengthTrialEWMAXbarLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialEWMAXbarHi = PowerSimHi
						ccType.RunLengthResults.NEWMAXbar = Pow

				End Select
				ti = ti + 1
			Loop Until ti > 6
			' Restores the caller's flags, which the search replaced one test at a time.
			ReDim CCSimParm.TestActive(CCSimParm.NumTests)
			For TC = 0 To CCSimParm.NumTests
				CCSimParm.TestActive(TC) = TestActive(TC)
			Next TC
		End Sub

		''' <summary>
		''' Reduces one test's run lengths to a single statistic: the mean when PercentorAvg is 0,
		''' otherwise the quantile at PercentorAvgVal. Bounds are computed only when ShowCI is set;
		''' otherwise StatLo and StatHi keep whatever the caller passed.
		''' </summary>
		Sub ComputeRunLengthStatistics(ByVal TestNum As Integer, ByRef ccType As ControlChartType, ByRef CCSimParm As ControlChartSimType, ByRef RunLengthStat As Double, ByRef StatLo As Double, ByRef StatHi As Double)

			Dim BetaTerm, LoIdx, HiIdx As Double
			Dim Total As Double
			Dim RunLengths(CCSimParm.Sim(1).N) As Double
			Dim s As Double
			Dim i, k As Integer
			Select Case TestNum

				Case 0
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthXbar)

				Case 1
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthCusum)

				Case 2
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthCusumXbar)

				Case 3
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthFIRCusum)

				Case 4
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthFIRCusumXbar)

				Case 5
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthEWMA)

				Case Else
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthEWMAXbar)

			End Select
			' The ordering over indices 1..N is what the quantile and order-statistic lookups
			' below index into.
			SortRoutines.SortLateBoundArray(CCSimParm.Sim(1).N, RunLengths)
			Select Case CCSimParm.PercentorAvg

				Case 0 'Average Run Length
					Total = 0
					For i = 1 To CCSimParm.Sim(1).N
						Total = Total + RunLengths(i)
					Next i
					Total = Total / CCSimParm.Sim(1).N
					RunLengthStat = Total
					If CCSimParm.ShowCI <> 0 Then
						s = 0
						For k = 1 To CCSimParm.Sim(1).N
							s = s + (RunLengths(k) - Total) ^ 2
						Next k
						s = Math.Sqrt(s / (CCSimParm.Sim(1).N - 1))
						StatLo = Total - 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
						StatHi = Total + 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
					End If

				Case Else 'Percentile Run Length
					' PercentorAvgVal is the quantile level, on the same scale as the 0.5 that
					' ExportRunLengthPercentiles passes for the middle value.
					RunLengthStat = Interpolation.InterpolateQuantile(1, CCSimParm.PercentorAvgVal, CCSimParm.Sim(1).N, RunLengths)
					If CCSimParm.ShowCI <> 0 Then
						SpecialFunctions2.ComputeIncompleteBetaTerms(CCSimParm.Sim(1).N, CCSimParm.PercentorAvgVal, 0.05, LoIdx, HiIdx, BetaTerm)
						If LoIdx + HiIdx > 0 Then
							If LoIdx < 1 Then LoIdx = 1
							If LoIdx > CCSimParm.Sim(1).N Then LoIdx = CCSimParm.Sim(1).N
							StatLo = RunLengths(CInt(LoIdx))
							If HiIdx < 1 Then HiIdx = 1
							If HiIdx > CCSimParm.Sim(1).N Then HiIdx = CCSimParm.Sim(1).N
							StatHi = RunLengths(CInt(HiIdx))
						Else
							StatLo = AppGlobals.MinDoubleLimit
							StatHi = AppGlobals.MinDoubleLimit
						End If
					End If

			End Select
		End Sub

		''' <summary>
		''' Fills report cells for one mean-chart test. With SolveFor 5, X(1) and X(2) get the two
		''' report statistics. Otherwise, X(1) and X(2) get the trial statistic and X(3) gets the
		''' searched size with format LabelsB(0), so X needs index 3.
		''' </summary>
		Sub FormatPercentileRows(ByVal TestNum As Integer, ByRef ccType As ControlChartType, ByRef ccSimParm As ControlChartSimType, ByRef X() As Object)
			Select Case TestNum

				Case 0 'Xbar
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValXbar1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValXbar2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NXbar, AppGlobals.LabelsB(0))
					End If

				Case 1 'Cusum
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValCusum1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValCusum2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialCusum, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialCusum, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NCusum, AppGlobals.LabelsB(0))
					End If

				Case 2 'Cusum with Xbar limits
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValCusumXbar1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValCusumXbar2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialCusumXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialCusumXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NCusumXbar, AppGlobals.LabelsB(0))
					End If

				Case 3 'FIR Cusum
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValFIRCusum1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValFIRCusum2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialFIRCusum, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialFIRCusum, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NFIRCusum, AppGlobals.LabelsB(0))
					End If

				Case 4 'FIR Cusum with Xbar limits
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValFIRCusumXbar1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValFIRCusumXbar2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialFIRCusumXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialFIRCusumXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NFIRCusumXbar, AppGlobals.LabelsB(0))
					End If

				Case 5 'EWMA
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValEWMA1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValEWMA2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialEWMA, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialEWMA, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NEWMA, AppGlobals.LabelsB(0))
					End If

				Case Else 'EWMA with Xbar limits
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValEWMAXbar1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValEWMAXbar2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialEWMAXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialEWMAXbar, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NEWMAXbar, AppGlobals.LabelsB(0))
					End If

			End Select
		End Sub

		''' <summary>
		''' Writes a fixed summary of one test's run lengths. R(1) is the mean, and R(2) to R(10)
		''' are the quantiles at 0.01, 0.05, 0.1, 0.25, 0.5, 0.75, 0.9, 0.95 and 0.99, so R must
		''' reach index 10.
		''' </summary>
		Sub ExportRunLengthPercentiles(ByVal TestNum As Integer, ByRef Hold As RunLengthHoldType, ByRef R() As Double, ByRef ccSimParm As ControlChartSimType)

			Dim Total As Double
			Dim TR(ccSimParm.Sim(1).N) As Double
			Dim i As Integer
			Select Case TestNum

				Case 0
					TR = AppHelpers.DeepClone(Hold.RunLengthXbar)

				Case 1
					TR = AppHelpers.DeepClone(Hold.RunLengthCusum)

				Case 2
					TR = AppHelpers.DeepClone(Hold.RunLengthCusumXbar)

				Case 3
					TR = AppHelpers.DeepClone(Hold.RunLengthFIRCusum)

				Case 4
					TR = AppHelpers.DeepClone(Hold.RunLengthFIRCusumXbar)

				Case 5
					TR = AppHelpers.DeepClone(Hold.RunLengthEWMA)

				Case Else
					TR = AppHelpers.DeepClone(Hold.RunLengthEWMAXbar)

			End Select
			SortRoutines.SortLateBoundArray(ccSimParm.Sim(1).N, TR)
			Total = 0
			For i = 1 To ccSimParm.Sim(1).N
				Total = Total + TR(i)
			Next i
			Total = Total / ccSimParm.Sim(1).N
			R(1) = Total
			R(2) = Interpolation.InterpolateQuantile(1, 0.01, ccSimParm.Sim(1).N, TR)
			R(3) = Interpolation.InterpolateQuantile(1, 0.05, ccSimParm.Sim(1).N, TR)
			R(4) = Interpolation.InterpolateQuantile(1, 0.1, ccSimParm.Sim(1).N, TR)
			R(5) = Interpolation.InterpolateQuantile(1, 0.25, ccSimParm.Sim(1).N, TR)
			R(6) = Interpolation.InterpolateQuantile(1, 0.5, ccSimParm.Sim(1).N, TR)
			R(7) = Interpolation.InterpolateQuantile(1, 0.75, ccSimParm.Sim(1).N, TR)
			R(8) = Interpolation.InterpolateQuantile(1, 0.9, ccSimParm.Sim(1).N, TR)
			R(9) = Interpolation.InterpolateQuantile(1, 0.95, ccSimParm.Sim(1).N, TR)
			R(10) = Interpolation.InterpolateQuantile(1, 0.99, ccSimParm.Sim(1).N, TR)
		End Sub

		''' <summary>
		''' Copies confidence bounds into R. With SolveFor 5, R(1) to R(4) get the low and high
		''' bounds of statistic 1, then of statistic 2; otherwise R(1) and R(2) get the trial-search
		''' bounds.
		''' </summary>
		Sub ExportTrialRunLengthBounds(ByVal TestNum As Integer, ByRef Hold As RunLengthHoldType, ByRef R() As Double, ByRef ccSimParm As ControlChartSimType)

			If ccSimParm.SolveFor = 5 Then
				Select Case TestNum

					Case 0
						R(1) = Hold.PercentileValXbarLo1
						R(2) = Hold.PercentileValXbarHi1
						R(3) = Hold.PercentileValXbarLo2
						R(4) = Hold.PercentileValXbarHi2

					Case 1
						R(1) = Hold.PercentileValCusumLo1
						R(2) = Hold.PercentileValCusumHi1
						R(3) = Hold.PercentileValCusumLo2
						R(4) = Hold.PercentileValCusumHi2

					Case 2
						R(1) = Hold.PercentileValCusumXbarLo1
						R(2) = Hold.PercentileValCusumXbarHi1
						R(3) = Hold.PercentileValCusumXbarLo2
						R(4) = Hold.PercentileValCusumXbarHi2

					Case 3
						R(1) = Hold.PercentileValFIRCusumLo1
						R(2) = Hold.PercentileValFIRCusumHi1
						R(3) = Hold.PercentileValFIRCusumLo2
						R(4) = Hold.PercentileValFIRCusumHi2

					Case 4
						R(1) = Hold.PercentileValFIRCusumXbarLo1
						R(2) = Hold.PercentileValFIRCusumXbarHi1
						R(3) = Hold.PercentileValFIRCusumXbarLo2
						R(4) = Hold.PercentileValFIRCusumXbarHi2

					Case 5
						R(1) = Hold.PercentileValEWMALo1
						R(2) = Hold.PercentileValEWMAHi1
						R(3) = Hold.PercentileValEWMALo2
						R(4) = Hold.PercentileValEWMAHi2

					Case Else
						R(1) = Hold.PercentileValEWMAXbarLo1
						R(2) = Hold.PercentileValEWMAXbarHi1
						R(3) = Hold.PercentileValEWMAXbarLo2
						R(4) = Hold.PercentileValEWMAXbarHi2

				End Select
			Else
				Select Case TestNum

					Case 0
						R(1) = Hold.RunLengthTrialXbarLo
						R(2) = Hold.RunLengthTrialXbarHi

					Case 1
						R(1) = Hold.RunLengthTrialCusumLo
						R(2) = Hold.RunLengthTrialCusumHi

					Case 2
						R(1) = Hold.RunLengthTrialCusumXbarLo
						R(2) = Hold.RunLengthTrialCusumXbarHi

					Case 3
						R(1) = Hold.RunLengthTrialFIRCusumLo
						R(2) = Hold.RunLengthTrialFIRCusumHi

					Case 4
						R(1) = Hold.RunLengthTrialFIRCusumXbarLo
						R(2) = Hold.RunLengthTrialFIRCusumXbarHi

					Case 5
						R(1) = Hold.RunLengthTrialEWMALo
						R(2) = Hold.RunLengthTrialEWMAHi

					Case Else
						R(1) = Hold.RunLengthTrialEWMAXbarLo
						R(2) = Hold.RunLengthTrialEWMAXbarHi

				End Select
			End If
		End Sub

		''' <summary>
		''' Range and SD counterpart of ComputeRunLengthResults. Test 0 is the range chart, 1 the SD
		''' chart with ±Ztail limits, and 2 the SD chart with chi-square probability limits. Limits
		''' come from the specified sigma, or per replication from preliminary Sim(0) subgroups.
		''' Monitored Sim(1) subgroups are drawn until their range or SD leaves the limits or
		''' MaxRunLength is reached.
		''' </summary>
		Sub ComputeRSRunLengths(ByRef Chart1 As ControlChartType, ByRef SimParm As ControlChartSimType, ByRef PanelFrm1 As PASS_2010.PanelFrm)

			Dim N11 As Integer
			Dim XbarSum As Double
			Dim XPrelim(), X() As Double
			Dim C4, ChiLo, ChiHi, D2, D3 As Double
			Dim RunNo, Ni, k, i, j As Integer
			Dim n As Integer = CInt(Chart1.N1)
			Dim RangeSum, SDSum, MaxX, MeanX, MinX, RangeX, SampSD As Double
			Dim RunLength As Integer
			Dim MaxX2, MeanX2, MinX2, RangeX2, SampSD2, SigmaEst As Double
			Dim TestNum As Integer
			Dim Z, Ztail As Double

			Select Case SimParm.SolveFor

				Case 5
					ReDim Chart1.RunLengthResults.RunLengthR(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthS(SimParm.Sim(1).N)
					ReDim Chart1.RunLengthResults.RunLengthSProb(SimParm.Sim(1).N)

				Case Else
					If SimParm.TestActive(0) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthR(SimParm.Sim(1).N)
					If SimParm.TestActive(1) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthS(SimParm.Sim(1).N)
					If SimParm.TestActive(2) <> 0 Then ReDim Chart1.RunLengthResults.RunLengthSProb(SimParm.Sim(1).N)

			End Select

			' Ztail multiplies the range and SD limits, and Z is the tail probability for the
			' chi-square limits. With ZorP 0, z 3 gives Z = 1 - Φ(3) ≈ 0.00135 for either
			' sidedness. Otherwise a two-sided probability is halved, so 0.0027 gives Z 0.00135
			' and Ztail about 3; a one-sided probability is used whole.
			Select Case SimParm.ZorP

				Case 0
					Select Case SimParm.TwoorOne

						Case 0
							Ztail = Chart1.ZorProb
							Z = 1 - SpecialFunctions2.NormalCdf(Math.Abs(Chart1.ZorProb))

						Case Else
							Ztail = Chart1.ZorProb
							Z = 1 - SpecialFunctions2.NormalCdf(Math.Abs(Chart1.ZorProb))

					End Select

				Case Else
					Select Case SimParm.TwoorOne

						Case 0
							Ztail = Math.Abs(SpecialFunctions2.NormalQuantileIterative(Chart1.ZorProb / 2))
							Z = Chart1.ZorProb / 2

						Case Else
							Ztail = Math.Abs(SpecialFunctions2.NormalQuantileIterative(Chart1.ZorProb))
							Z = Chart1.ZorProb

					End Select

			End Select

			' Specified limits are computed once, outside the replication loop, and only for
			' active tests.
			If SimParm.CLsSpecBy = 0 Then
				If SimParm.TestActive(0) <> 0 Then
					'Range chart limits from the specified sigma
					D2 = GetRangeFactorD2(n)
					D3 = GetRangeFactorD3(n)
					' Range limits are d2·σ ± Ztail·d3·σ. With n 5, σ 1 and Ztail 3, this is 2.326
					' ± 2.592, so the upper limit is 4.918 and the lower, -0.266, can never be
					' crossed.
					SimParm.UCLR = D2 * Chart1.SD + Ztail * D3 * Chart1.SD

					Select Case SimParm.TwoorOne

						Case 0
							SimParm.LCLR = D2 * Chart1.SD - Ztail * D3 * Chart1.SD

						Case Else
							SimParm.LCLR = 0

					End Select

				End If
				' SD chart limits are c4·σ ± Ztail·σ·√(1 - c4²), with c4 taken from
				' GammaHalfRatio(n).
				If SimParm.TestActive(1) <> 0 Then
					C4 = SpecialFunctions2.GammaHalfRatio(n)
					SimParm.UCLS = C4 * Chart1.SD + Ztail * Chart1.SD * Math.Sqrt(1 - C4 ^ 2)

					Select Case SimParm.TwoorOne

						Case 0
							SimParm.LCLS = C4 * Chart1.SD - Ztail * Chart1.SD * Math.Sqrt(1 - C4 ^ 2)

						Case Else
							SimParm.LCLS = 0

					End Select

				End If
				' Probability limits are σ·√(χ² / (n - 1)), with χ² the quantiles at tail Z on n -
				' 1 degrees of freedom.
				If SimParm.TestActive(2) <> 0 Then
					ChiHi = SpecialFunctions2.ChiSquareQuantile(1 - Z, n - 1)
					ChiLo = SpecialFunctions2.ChiSquareQuantile(Z, n - 1)
					SimParm.UCLSProb = Chart1.SD * Math.Sqrt(ChiHi / (n - 1))

					Select Case SimParm.TwoorOne

						Case 0
							SimParm.LCLSProb = Chart1.SD * Math.Sqrt(ChiLo / (n - 1))

						Case Else
							SimParm.LCLSProb = 0

					End Select

				End If
			End If
			' Number of preliminary subgroups drawn in each replication for estimated limits.
			If SimParm.CLsSpecBy = 1 Then N11 = CInt(Chart1.NPrelim)

			For j = 1 To SimParm.Sim(1).N
				If j Mod 50 = 0 Then
					RichTextFormatter.SetFormattedText(PanelFrm1.RichTextBox_Notes, StringTable5.GetResourceId(1053069) & j & StringTable5.GetResourceId(101143) & SimParm.Sim(1).N & StringTable5.GetResourceId(1053092) & n)
					AppHelpers.ShowErrorInReport()
				End If

				If SimParm.CLsSpecBy <> 0 Then
					'Limits estimated from preliminary samples
					If SimParm.TestActive(0) <> 0 Then
						' Estimated range limits use R̄, the average range of N11 preliminary
						' subgroups, as the center and R̄ / d2 as sigma, giving R̄ ±
						' Ztail·d3·R̄/d2.
						RangeSum = 0
						For Ni = 1 To N11
							Sampler.FillMeanSamples(n, SimParm.Sim(0), XPrelim)
							MinX = XPrelim(1)
							MaxX = XPrelim(1)
							For i = 1 To n
								If XPrelim(i) < MinX Then MinX = XPrelim(i)
								If XPrelim(i) > MaxX Then MaxX = XPrelim(i)
							Next i
							RangeX = MaxX - MinX
							RangeSum = RangeSum + RangeX
						Next Ni
						RangeSum = RangeSum / N11
						D2 = GetRangeFactorD2(n)
						SigmaEst = RangeSum / D2
						D3 = GetRangeFactorD3(n)
						SimParm.UCLR = RangeSum + Ztail * D3 * SigmaEst

						Select Case SimParm.TwoorOne

							Case 0
								SimParm.LCLR = RangeSum - Ztail * D3 * SigmaEst

							Case Else
								SimParm.LCLR = 0

						End Select

					End If
					If SimParm.TestActive(1) <> 0 Then
						' Estimated SD limits use S̄, the average subgroup SD, as the center and
						' S̄ / c4 as sigma. Each active test draws its own preliminary subgroups,
						' so tests 1 and 2 do not share estimates.
						SDSum = 0
						For Ni = 1 To N11
							Sampler.FillMeanSamples(n, SimParm.Sim(0), XPrelim)
							MeanX = 0
							For i = 1 To n
								MeanX = MeanX + XPrelim(i)
							Next i
							MeanX = MeanX / n
							SampSD = 0
							For i = 1 To n
								SampSD = SampSD + (XPrelim(i) - MeanX) ^ 2
							Next i
							SampSD = Math.Sqrt(SampSD / (n - 1))
							SDSum = SDSum + SampSD
							XbarSum = XbarSum + MeanX
						Next Ni
						SDSum = SDSum / N11
						C4 = SpecialFunctions2.GammaHalfRatio(n)
						SigmaEst = SDSum / C4
						SimParm.UCLS = SDSum + Ztail * SigmaEst * Math.Sqrt(1 - C4 ^ 2)

						Select Case SimParm.TwoorOne

							Case 0
								SimParm.LCLS = SDSum - Ztail * SigmaEst * Math.Sqrt(1 - C4 ^ 2)

							Case Else
								SimParm.LCLS = 0

						End Select

					End If
					If SimParm.TestActive(2) <> 0 Then
						SDSum = 0
						For Ni = 1 To N11
							Sampler.FillMeanSamples(n, SimParm.Sim(0), XPrelim)
							MeanX = 0
							For i = 1 To n
								MeanX = MeanX + XPrelim(i)
							Next i
							MeanX = MeanX / n
							SampSD = 0
							For i = 1 To n
								SampSD = SampSD + (XPrelim(i) - MeanX) ^ 2
							Next i
							SampSD = Math.Sqrt(SampSD / (n - 1))
							SDSum = SDSum + SampSD
							XbarSum = XbarSum + MeanX
						Next Ni
						SDSum = SDSum / N11
						C4 = SpecialFunctions2.GammaHalfRatio(n)
						SigmaEst = SDSum / C4
						' Same chi-square form as the specified probability limits, but applied to
						' the estimated sigma.
						ChiHi = SpecialFunctions2.ChiSquareQuantile(1 - Z, n - 1)
						ChiLo = SpecialFunctions2.ChiSquareQuantile(Z, n - 1)
						SimParm.UCLSProb = SigmaEst * Math.Sqrt(ChiHi / (n - 1))

						Select Case SimParm.TwoorOne

							Case 0
								SimParm.LCLSProb = SigmaEst * Math.Sqrt(ChiLo / (n - 1))

							Case Else
								SimParm.LCLSProb = 0

						End Select

					End If
				End If

				For TestNum = 0 To SimParm.NumTests - 1
					If SimParm.TestActive(TestNum) <> 0 Then
						Select Case TestNum

							Case 0 'Range
								' The range test checks only the spread of each monitored
								' subgroup; a range equal to a limit does not signal.
								RunLength = SimParm.MaxRunLength
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									MinX2 = X(1)
									MaxX2 = X(1)
									For k = 1 To n
										If X(k) < MinX2 Then MinX2 = X(k)
										If X(k) > MaxX2 Then MaxX2 = X(k)
									Next k
									RangeX2 = MaxX2 - MinX2
									If RangeX2 > SimParm.UCLR Then
										RunLength = RunNo
										Exit For
									End If
									If RangeX2 < SimParm.LCLR Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthR(j) = RunLength

							Case 1 'Standard deviation
								' The subgroup SD uses divisor n - 1, matching the preliminary
								' SDs.
								RunLength = SimParm.MaxRunLength
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									MeanX2 = 0
									For k = 1 To n
										MeanX2 = MeanX2 + X(k)
									Next k
									MeanX2 = MeanX2 / n
									SampSD2 = 0
									For k = 1 To n
										SampSD2 = SampSD2 + (X(k) - MeanX2) ^ 2
									Next k
									SampSD2 = Math.Sqrt(SampSD2 / (n - 1))
									If SampSD2 > SimParm.UCLS Then
										RunLength = RunNo
										Exit For
									End If
									If SampSD2 < SimParm.LCLS Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthS(j) = RunLength

							' Same subgroup SD as test 1, compared against UCLSProb and LCLSProb
							' instead.
							Case Else 'Standard deviation with probability limits
								RunLength = SimParm.MaxRunLength
								For RunNo = 1 To SimParm.MaxRunLength
									Sampler.FillMeanSamples(n, SimParm.Sim(1), X)
									MeanX2 = 0
									For k = 1 To n
										MeanX2 = MeanX2 + X(k)
									Next k
									MeanX2 = MeanX2 / n
									SampSD2 = 0
									For k = 1 To n
										SampSD2 = SampSD2 + (X(k) - MeanX2) ^ 2
									Next k
									SampSD2 = Math.Sqrt(SampSD2 / (n - 1))
									If SampSD2 > SimParm.UCLSProb Then
										RunLength = RunNo
										Exit For
									End If
									If SampSD2 < SimParm.LCLSProb Then
										RunLength = RunNo
										Exit For
									End If
								Next RunNo
								Chart1.RunLengthResults.RunLengthSProb(j) = RunLength

						End Select
					End If
				Next TestNum
			Next j
		End Sub

		''' <summary>
		''' Same summaries as ComputePercentileValues for the three range/SD tests. It reads
		''' RunLengthR, RunLengthS and RunLengthSProb, writes the PercentileValR, S and SProb
		''' fields, and must run after ComputeRSRunLengths.
		''' </summary>
		Sub ComputeRSPercentileValues(ByRef ccType As ControlChartType, ByRef CCSimParm As ControlChartSimType)

			Dim BetaTerm, UL1, UL2, LL1, LL2, LoIdx, HiIdx As Double
			Dim LT1, LT2, Total As Double
			Dim RunLengths() As Double
			Dim s As Double
			Dim i, k, j As Integer
			For j = 0 To 2
				If CCSimParm.TestActive(j) = 0 Then GoTo Done
				ReDim RunLengths(CCSimParm.Sim(1).N)
				Select Case j

					Case 0
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthR)

					Case 1
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthS)

					Case Else
						RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthSProb)

				End Select
				' The ordering over indices 1..N supports the quantile and order-statistic
				' lookups.
				SortRoutines.SortLateBoundArray(CCSimParm.Sim(1).N, RunLengths)

				Select Case CCSimParm.IsAvgMedorPercentile1

					Case 0 'Average Run Length
						Total = 0
						For i = 1 To CCSimParm.Sim(1).N
							Total = Total + RunLengths(i)
						Next i
						Total = Total / CCSimParm.Sim(1).N
						LT1 = Total
						If CCSimParm.ShowCI <> 0 Then
							s = 0
							For k = 1 To CCSimParm.Sim(1).N
								s = s + (RunLengths(k) - Total) ^ 2
							Next k
							s = Math.Sqrt(s / (CCSimParm.Sim(1).N - 1))
							LL1 = Total - 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
							UL1 = Total + 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
						End If

					Case Else 'Median or Percentile Run Length
						LT1 = Interpolation.InterpolateQuantile(1, CCSimParm.AvgMedorPercentileVal1, CCSimParm.Sim(1).N, RunLengths)
						If CCSimParm.ShowCI <> 0 Then
							SpecialFunctions2.ComputeIncompleteBetaTerms(CCSimParm.Sim(1).N, CCSimParm.AvgMedorPercentileVal1, 0.05, LoIdx, HiIdx, BetaTerm)
							If LoIdx + HiIdx > 0 Then
								If LoIdx < 1 Then LoIdx = 1
								If LoIdx > CCSimParm.Sim(1).N Then LoIdx = CCSimParm.Sim(1).N
								LL1 = RunLengths(CInt(LoIdx))
								If HiIdx < 1 Then HiIdx = 1
								If HiIdx > CCSimParm.Sim(1).N Then HiIdx = CCSimParm.Sim(1).N
								UL1 = RunLengths(CInt(HiIdx))
							Else
								LL1 = AppGlobals.MinDoubleLimit
								UL1 = AppGlobals.MinDoubleLimit
							End If
						End If

				End Select

				Select Case CCSimParm.IsAvgMedorPercentile2

					Case 0 'Average Run Length
						Total = 0
						For i = 1 To CCSimParm.Sim(1).N
							Total = Total + RunLengths(i)
						Next i
						Total = Total / CCSimParm.Sim(1).N
						LT2 = Total
						If CCSimParm.ShowCI <> 0 Then
							s = 0
							For k = 1 To CCSimParm.Sim(1).N
								s = s + (RunLengths(k) - Total) ^ 2
							Next k
							s = Math.Sqrt(s / (CCSimParm.Sim(1).N - 1))
							LL2 = Total - 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
							UL2 = Total + 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
						End If

					Case Else 'Median or Percentile Run Length
						LT2 = Interpolation.InterpolateQuantile(1, CCSimParm.AvgMedorPercentileVal2, CCSimParm.Sim(1).N, RunLengths)
						If CCSimParm.ShowCI <> 0 Then
							SpecialFunctions2.ComputeIncompleteBetaTerms(CCSimParm.Sim(1).N, CCSimParm.AvgMedorPercentileVal2, 0.05, LoIdx, HiIdx, BetaTerm)
							If LoIdx + HiIdx > 0 Then
								If LoIdx < 1 Then LoIdx = 1
								If LoIdx > CCSimParm.Sim(1).N Then LoIdx = CCSimParm.Sim(1).N
								LL2 = RunLengths(CInt(LoIdx))
								If HiIdx < 1 Then HiIdx = 1
								If HiIdx > CCSimParm.Sim(1).N Then HiIdx = CCSimParm.Sim(1).N
								UL2 = RunLengths(CInt(HiIdx))
							Else
								LL2 = AppGlobals.MinDoubleLimit
								UL2 = AppGlobals.MinDoubleLimit
							End If
						End If

				End Select

				Select Case j

					Case 0
						ccType.RunLengthResults.PercentileValR1 = LT1
						ccType.RunLengthResults.PercentileValRLo1 = LL1
						ccType.RunLengthResults.PercentileValRHi1 = UL1
						ccType.RunLengthResults.PercentileValR2 = LT2
						ccType.RunLengthResults.PercentileValRLo2 = LL2
						ccType.RunLengthResults.PercentileValRHi2 = UL2

					Case 1
						ccType.RunLengthResults.PercentileValS1 = LT1
						ccType.RunLengthResults.PercentileValSLo1 = LL1
						ccType.RunLengthResults.PercentileValSHi1 = UL1
						ccType.RunLengthResults.PercentileValS2 = LT2
						ccType.RunLengthResults.PercentileValSLo2 = LL2
						ccType.RunLengthResults.PercentileValSHi2 = UL2

					Case Else
						ccType.RunLengthResults.PercentileValSProb1 = LT1
						ccType.RunLengthResults.PercentileValSProbLo1 = LL1
						ccType.RunLengthResults.PercentileValSProbHi1 = UL1
						ccType.RunLengthResults.PercentileValSProb2 = LT2
						ccType.RunLengthResults.PercentileValSProbLo2 = LL2
						ccType.RunLengthResults.PercentileValSProbHi2 = UL2

				End Select
Done:
			Next j

		End Sub

		''' <summary>
		''' Applies the RunTrialSearch size search to the three range/SD tests, calling
		''' ComputeRSRunLengths and ComputeRSStatistics in place of the mean-chart routines. Results
		''' go to RunLengthTrialR, S and SProb and to NR, NS and NSProb.
		''' </summary>
		Sub RunRSTrialSearch(ByRef ccType As ControlChartType, ByRef CCSimParm As ControlChartSimType, ByRef Traces(,) As Double, ByVal Alpha As Double, ByVal Row As Integer, ByRef PanelFrm1 As PASS_2010.PanelFrm, ByRef Count As Integer)

			Dim N1, N2, tn As Integer
			Dim Pow, PowerSim, PowerSimLo, PowerSimHi As Double
			Dim TestActive(CCSimParm.NumTests) As Integer
			Dim Converged, TC, v, MaxN, ti As Integer
			Dim PT, LastPower As Double
			For TC = 0 To CCSimParm.NumTests
				TestActive(TC) = CCSimParm.TestActive(TC)
			Next TC
			ti = 0
			Do
				ReDim CCSimParm.TestActive(CCSimParm.NumTests)
				CCSimParm.TestActive(ti) = 1
				If TestActive(ti) = 0 Then GoTo StoreResults
				PT = 1
				LastPower = 20000
				MaxN = CInt(Alpha)
				v = 0
				Pow = 8
				Converged = 0
				Count = 0
				' The same three phases as the mean-chart search: doubling from 8 up to the cap
				' taken from Alpha, bisection with a halving step, then unit steps while the
				' statistic stays above the target.
				Do
					v = v + 1
					Traces(6, Row) = Pow
					SetupChartParameters(N1, N2, Row, ccType, Traces, CCSimParm)
					ComputeRSRunLengths(ccType, CCSimParm, PanelFrm1)
					ComputeRSStatistics(ti, ccType, CCSimParm, PowerSim, PowerSimLo, PowerSimHi)
					If PowerSim > ccType.Power Then
						If Pow > MaxN Then Count = 2
						If Count = 0 Then Pow = Pow + Pow
					Else
						If v = 1 Then
							tn = CInt(Pow / 2)
						Else
							tn = CInt(Pow / 4)
						End If
						Pow = Pow - tn
						Count = 1
					End If
				Loop Until Count > 0
				If Count = 1 Then
					Do
						v = v + 1
						If tn = 1 Then Converged = 1
						Traces(6, Row) = Pow
						SetupChartParameters(N1, N2, Row, ccType, Traces, CCSimParm)
						ComputeRSRunLengths(ccType, CCSimParm, PanelFrm1)
						ComputeRSStatistics(ti, ccType, CCSimParm, PowerSim, PowerSimLo, PowerSimHi)
						tn = CInt(tn / 2)
						If PowerSim < ccType.Power Then
							LastPower = Pow
							Pow = Pow - tn
						Else
							PT = Pow
							Pow = Pow + tn
						End If
					Loop Until Converged > 0
				End If
				If Converged = 1 Then
					If PowerSim > ccType.Power Then
						Do
							v = v + 1
							Pow = Pow + 1
							Traces(6, Row) = Pow
							SetupChartParameters(N1, N2, Row, ccType, Traces, CCSimParm)
							ComputeRSRunLengths(ccType, CCSimParm, PanelFrm1)
							ComputeRSStatistics(ti, ccType, CCSimParm, PowerSim, PowerSimLo, PowerSimHi)
						Loop Until PowerSim < ccType.Power
					End If
				End If
StoreResults:
				Select Case ti

					Case 0
						ccType.RunLengthResults.RunLengthTrialR = PowerSim
						ccType.RunLengthResults.RunLengthTrialRLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialRHi = PowerSimHi
						ccType.RunLengthResults.NR = Pow

					Case 1
						ccType.RunLengthResults.RunLengthTrialS = PowerSim
						ccType.RunLengthResults.RunLengthTrialSLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialSHi = PowerSimHi
						ccType.RunLengthResults.NS = Pow

					Case Else
						ccType.RunLengthResults.RunLengthTrialSProb = PowerSim
						ccType.RunLengthResults.RunLengthTrialSProbLo = PowerSimLo
						ccType.RunLengthResults.RunLengthTrialSProbHi = PowerSimHi
						ccType.RunLengthResults.NSProb = Pow

				End Select
				ti = ti + 1
			Loop Until ti > 2
			' Restores the caller's flags, which the search replaced one test at a time.
			ReDim CCSimParm.TestActive(CCSimParm.NumTests)
			For TC = 0 To CCSimParm.NumTests
				CCSimParm.TestActive(TC) = TestActive(TC)
			Next TC
		End Sub

		''' <summary>
		''' Single statistic for one range/SD test, chosen by PercentorAvg as in
		''' ComputeRunLengthStatistics; the trial search compares it with ccType.Power.
		''' </summary>
		Sub ComputeRSStatistics(ByVal TestNum As Integer, ByRef ccType As ControlChartType, ByRef CCSimParm As ControlChartSimType, ByRef RunLengthStat As Double, ByRef StatLo As Double, ByRef StatHi As Double)

			Dim BetaTerm, LoIdx, HiIdx As Double
			Dim Total As Double
			Dim RunLengths(CCSimParm.Sim(1).N) As Double
			Dim s As Double
			Dim i, k As Integer
			Select Case TestNum

				Case 0
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthR)

				Case 1
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthS)

				Case Else
					RunLengths = AppHelpers.DeepClone(ccType.RunLengthResults.RunLengthSProb)

			End Select
			SortRoutines.SortLateBoundArray(CCSimParm.Sim(1).N, RunLengths)
			Select Case CCSimParm.PercentorAvg

				Case 0 'Average Run Length
					Total = 0
					For i = 1 To CCSimParm.Sim(1).N
						Total = Total + RunLengths(i)
					Next i
					Total = Total / CCSimParm.Sim(1).N
					RunLengthStat = Total
					If CCSimParm.ShowCI <> 0 Then
						s = 0
						For k = 1 To CCSimParm.Sim(1).N
							s = s + (RunLengths(k) - Total) ^ 2
						Next k
						s = Math.Sqrt(s / (CCSimParm.Sim(1).N - 1))
						StatLo = Total - 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
						StatHi = Total + 1.9599639848 * s / Math.Sqrt(CCSimParm.Sim(1).N)
					End If

				Case Else 'Percentile Run Length
					RunLengthStat = Interpolation.InterpolateQuantile(1, CCSimParm.PercentorAvgVal, CCSimParm.Sim(1).N, RunLengths)
					If CCSimParm.ShowCI <> 0 Then
						SpecialFunctions2.ComputeIncompleteBetaTerms(CCSimParm.Sim(1).N, CCSimParm.PercentorAvgVal, 0.05, LoIdx, HiIdx, BetaTerm)
						If LoIdx + HiIdx > 0 Then
							If LoIdx < 1 Then LoIdx = 1
							If LoIdx > CCSimParm.Sim(1).N Then LoIdx = CCSimParm.Sim(1).N
							StatLo = RunLengths(CInt(LoIdx))
							If HiIdx < 1 Then HiIdx = 1
							If HiIdx > CCSimParm.Sim(1).N Then HiIdx = CCSimParm.Sim(1).N
							StatHi = RunLengths(CInt(HiIdx))
						Else
							StatLo = AppGlobals.MinDoubleLimit
							StatHi = AppGlobals.MinDoubleLimit
						End If
					End If

			End Select
		End Sub

		''' <summary>
		''' Report cells for one range/SD test, laid out like FormatPercentileRows.
		''' </summary>
		Sub FormatRSPercentileRows(ByVal TestNum As Integer, ByRef ccType As ControlChartType, ByRef ccSimParm As ControlChartSimType, ByRef X() As Object)
			Select Case TestNum

				Case 0 'Range
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValR1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValR2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialR, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialR, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NR, AppGlobals.LabelsB(0))
					End If

				Case 1 'Standard deviation
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValS1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValS2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialS, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialS, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NS, AppGlobals.LabelsB(0))
					End If

				Case Else 'Standard deviation with probability limits
					If ccSimParm.SolveFor = 5 Then
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValSProb1, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.PercentileValSProb2, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
					Else
						X(1) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialSProb, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(2) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.RunLengthTrialSProb, AppGlobals.LabelsB(ccSimParm.DecimalRunLength))
						X(3) = FormattingHelpers.FormatNumeric(ccType.RunLengthResults.NSProb, AppGlobals.LabelsB(0))
					End If

			End Select
		End Sub

		''' <summary>
		''' Mean and the nine fixed quantiles of one range/SD test's run lengths, written to R(1)
		''' through R(10).
		''' </summary>
		Sub ExportRSPercentiles(ByVal TestNum As Integer, ByRef Hold As RunLengthHoldType, ByRef R() As Double, ByRef ccSimParm As ControlChartSimType)

			Dim Total As Double
			Dim TR(ccSimParm.Sim(1).N) As Double
			Dim i As Integer
			Select Case TestNum

				Case 0
					TR = AppHelpers.DeepClone(Hold.RunLengthR)

				Case 1
					TR = AppHelpers.DeepClone(Hold.RunLengthS)

				Case Else
					TR = AppHelpers.DeepClone(Hold.RunLengthSProb)

			End Select
			SortRoutines.SortLateBoundArray(ccSimParm.Sim(1).N, TR)
			Total = 0
			For i = 1 To ccSimParm.Sim(1).N
				Total = Total + TR(i)
			Next i
			Total = Total / ccSimParm.Sim(1).N
			R(1) = Total
			R(2) = Interpolation.InterpolateQuantile(1, 0.01, ccSimParm.Sim(1).N, TR)
			R(3) = Interpolation.InterpolateQuantile(1, 0.05, ccSimParm.Sim(1).N, TR)
			R(4) = Interpolation.InterpolateQuantile(1, 0.1, ccSimParm.Sim(1).N, TR)
			R(5) = Interpolation.InterpolateQuantile(1, 0.25, ccSimParm.Sim(1).N, TR)
			R(6) = Interpolation.InterpolateQuantile(1, 0.5, ccSimParm.Sim(1).N, TR)
			R(7) = Interpolation.InterpolateQuantile(1, 0.75, ccSimParm.Sim(1).N, TR)
			R(8) = Interpolation.InterpolateQuantile(1, 0.9, ccSimParm.Sim(1).N, TR)
			R(9) = Interpolation.InterpolateQuantile(1, 0.95, ccSimParm.Sim(1).N, TR)
			R(10) = Interpolation.InterpolateQuantile(1, 0.99, ccSimParm.Sim(1).N, TR)
		End Sub

		''' <summary>
		''' Confidence bounds for a range/SD test: four values with SolveFor 5, otherwise the
		''' trial-search pair.
		''' </summary>
		Sub ExportRSTrialBounds(ByVal TestNum As Integer, ByRef Hold As RunLengthHoldType, ByRef R() As Double, ByRef ccSimParm As ControlChartSimType)

			If ccSimParm.SolveFor = 5 Then
				Select Case TestNum

					Case 0
						R(1) = Hold.PercentileValRLo1
						R(2) = Hold.PercentileValRHi1
						R(3) = Hold.PercentileValRLo2
						R(4) = Hold.PercentileValRHi2

					Case 1
						R(1) = Hold.PercentileValSLo1
						R(2) = Hold.PercentileValSHi1
						R(3) = Hold.PercentileValSLo2
						R(4) = Hold.PercentileValSHi2

					Case Else
						R(1) = Hold.PercentileValSProbLo1
						R(2) = Hold.PercentileValSProbHi1
						R(3) = Hold.PercentileValSProbLo2
						R(4) = Hold.PercentileValSProbHi2

				End Select
			Else
				Select Case TestNum

					Case 0
						R(1) = Hold.RunLengthTrialRLo
						R(2) = Hold.RunLengthTrialRHi

					Case 1
						R(1) = Hold.RunLengthTrialSLo
						R(2) = Hold.RunLengthTrialSHi

					Case Else
						R(1) = Hold.RunLengthTrialSProbLo
						R(2) = Hold.RunLengthTrialSProbHi

				End Select
			End If
		End Sub

		''' <summary>
		''' Returns the multiplier d3 that scales sigma into the spread of subgroup ranges. Sizes 2
		''' to 25 are tabulated, sizes 1 or less return 0, and larger sizes use exp(0.05352445 -
		''' 0.1231331·ln n), which gives about 0.694 for n 30.
		''' </summary>
		Function GetRangeFactorD3(ByRef n As Integer) As Double

			Dim FuncReturn As Double
			Dim D3a(25) As Double

			D3a(0) = 0
			D3a(1) = 0
			D3a(2) = 0.853
			D3a(3) = 0.888
			D3a(4) = 0.88
			D3a(5) = 0.864
			D3a(6) = 0.848
			D3a(7) = 0.833
			D3a(8) = 0.82
			D3a(9) = 0.808
			D3a(10) = 0.797
			D3a(11) = 0.787
			D3a(12) = 0.778
			D3a(13) = 0.77
			D3a(14) = 0.763
			D3a(15) = 0.756
			D3a(16) = 0.75
			D3a(17) = 0.744
			D3a(18) = 0.739
			D3a(19) = 0.734
			D3a(20) = 0.729
			D3a(21) = 0.724
			D3a(22) = 0.72
			D3a(23) = 0.716
			D3a(24) = 0.712
			D3a(25) = 0.708

			If n <= 25 And n > 1 Then
				FuncReturn = D3a(n)
			ElseIf n <= 25 Then
				FuncReturn = 0
			Else
				FuncReturn = Math.Exp(0.05352445 - 0.1231331 * Math.Log(n))
			End If
			GetRangeFactorD3 = FuncReturn

		End Function

	End Module
End Namespace
