' Sets up and runs an exact sample-size power calculation for sensitivity and specificity, each
' handled as a single proportion. LoadScenario fills the shared parameter record from one column
' of an input grid and then calls AllocateSample. AllocateSample splits N into two groups and,
' through ComputeCriticalValues, sets the cutoffs and actual alpha for each. EvaluatePower has to
' run after that, since it reuses those cutoffs and, through ComputeTestPower, fills beta and
' power for both. Each pass works on a scratch Sens1SubType record that is loaded from the shared
' record and copied back.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace Charting
Module PowerCalculator4
	
	''' <summary>
	''' Returns code unchanged when selector is 0, except that 8 maps to 9; any other selector
	''' leaves result at its default, so ChooseValue(1, 8) gives 0.
	''' </summary>
	Public Function ChooseValue(ByVal selector As Integer, ByVal code As Integer) As Integer
		
		'set up variables
		Dim result As Integer
		
		Dim selectorValue As Integer
		
		selectorValue = selector
		
		If selectorValue = 0 Then
			
			If code = 8 Then
				result = 9
			Else
				result = code
			End If
			
		End If
		
		ChooseValue = result
		
	End Function
	
	''' <summary>
	''' Runs ComputeTestPower twice on one scratch record: first with the sensitivity inputs (Se0,
	''' Se1, N1, R0/R01/R02, AltHypo), then with the specificity ones (Sp0, Sp1, N2, the Sp cutoffs,
	''' AltHypoSp). It expects AllocateSample to have run first, because that call sets the cutoffs
	''' and sizes TSp.
	''' </summary>
	Public Sub EvaluatePower(ByRef params As SampleSizeTypes.Sens1PType, ByRef settings As SampleSizeTypes.Sens1Type)
		'****************************************************************
		'     PROCEDURE Sens1PSub
		'     VERSION:         2002.09.12
		'This sub is used for continuity procedures for single proportion.
		'*****************************************************************
		
		
		'set up variables
		Dim subCalc As SampleSizeTypes.Sens1SubType
		subCalc.AltHypo = settings.AltHypo
		subCalc.PopN = settings.PopN
		subCalc.WhichTest = 0
		subCalc.NumTests = 0
		subCalc.Alpha = params.Alpha
		subCalc.R0 = params.R0
		subCalc.R01 = params.R01
		subCalc.R02 = params.R02
		subCalc.N = params.N1
		subCalc.P0 = params.Se0
		subCalc.P1 = params.Se1
		' NumTests is 0, so ReDim leaves a single cleared element at index 0, and ZCrit has to be
		' copied in after it.
		ReDim subCalc.T(subCalc.NumTests)
		subCalc.T(0).ZCrit = params.T(0).ZCrit
		ComputeTestPower(subCalc)
		params.T(0).Beta = subCalc.T(0).Beta
		params.T(0).Power = subCalc.T(0).Power
		params.BetaTrial = subCalc.BetaTrial
		params.PowerTrial = subCalc.PowerTrial
		
		subCalc.AltHypo = settings.AltHypoSp
		subCalc.Alpha = params.Alpha
		subCalc.R0 = params.R0Sp
		subCalc.R01 = params.R01Sp
		subCalc.R02 = params.R02Sp
		subCalc.N = params.N2
		subCalc.P0 = params.Sp0
		subCalc.P1 = params.Sp1
		' The array is cleared again so sensitivity results do not carry into the specificity
		' pass; both passes take ZCrit from params.T(0).
		ReDim subCalc.T(subCalc.NumTests)
		subCalc.T(0).ZCrit = params.T(0).ZCrit
		ComputeTestPower(subCalc)
		params.TSp(0).Beta = subCalc.T(0).Beta
		params.TSp(0).Power = subCalc.T(0).Power
		params.BetaTrialSp = subCalc.BetaTrial
		params.PowerTrialSp = subCalc.PowerTrial
		
	End Sub
	
	''' <summary>
	''' Turns the cutoffs into beta and power under the alternative proportion P1 by calling
	''' ComputeTailBound at those cutoffs.
	''' </summary>
	Public Sub ComputeTestPower(ByRef calc As SampleSizeTypes.Sens1SubType)
		'****************************************************************
		'     PROCEDURE Sens1PSub1
		'     VERSION:         2002.09.12
		'This sub calculates the power and beta at each value of N
		'****************************************************************
		
		
		'set up variables
		Dim nValue As Integer
		Select Case calc.AltHypo
			' For this hypothesis the bound at R0 is beta, so if it returns 0.2 the power is 0.8.
			Case 1
				calc.BetaTrial = TailProbability.ComputeTailBound(calc.R0, calc.N, calc.P1, calc.PopN)
				calc.PowerTrial = 1 - calc.BetaTrial
				calc.T(0).Beta = calc.BetaTrial
				calc.T(0).Power = 1 - calc.T(0).Beta
			Case 2
				' Here the bound at R0 is read as power instead, so 0.2 gives power 0.2 and beta
				' 0.8.
				calc.PowerTrial = TailProbability.ComputeTailBound(calc.R0, calc.N, calc.P1, calc.PopN)
				calc.BetaTrial = 1 - calc.PowerTrial
				calc.T(0).Beta = calc.BetaTrial
				calc.T(0).Power = calc.PowerTrial
			' Any other AltHypo is two-sided: beta is the bound at R02 less the bound at R01. For
			' example, 0.9 - 0.1 = 0.8 gives power 0.2.
			Case Else
				Dim lowerTail As Double
				lowerTail = TailProbability.ComputeTailBound(calc.R01, calc.N, calc.P1, calc.PopN)
				
				Dim upperTail As Double
				upperTail = TailProbability.ComputeTailBound(calc.R02, calc.N, calc.P1, calc.PopN)
				calc.BetaTrial = upperTail - lowerTail
				calc.PowerTrial = 1 - calc.BetaTrial
				calc.T(0).Beta = calc.BetaTrial
				calc.T(0).Power = calc.PowerTrial
		End Select
		nValue = calc.N
		Dim testIndex As Integer
		' The results are then read back from the slot chosen by WhichTest, so that index must lie
		' within T.
		testIndex = calc.WhichTest
		calc.BetaTrial = calc.T(testIndex).Beta
		calc.PowerTrial = calc.T(testIndex).Power
		calc.ActAlpha = calc.T(testIndex).ActAlpha
		
	End Sub
	
	Public Sub AllocateSample(ByRef params As SampleSizeTypes.Sens1PType, ByRef settings As SampleSizeTypes.Sens1Type)
		'****************************************************************
		'     PROCEDURE S1PExactFunc
		'      Exact Test for 1 Proportion
		'****************************************************************
		
		
		params.N1 = params.N * params.Prev
		params.N2 = params.N - params.N1
		
		'set up variables
		Dim subCalc As SampleSizeTypes.Sens1SubType
		' Sensitivity pass: cutoffs come from the null proportion Se0 over N1.
		ReDim subCalc.T(params.NumTests)
		
		subCalc.WhichTest = 0
		subCalc.Alpha = params.Alpha
		subCalc.AltHypo = settings.AltHypo
		subCalc.N = params.N1
		subCalc.NumTests = 0
		subCalc.P0 = params.Se0
		subCalc.P1 = params.Se1
		subCalc.PopN = settings.PopN
		
		ComputeCriticalValues(subCalc)
		params.R0 = subCalc.R0
		params.R01 = subCalc.R01
		params.R02 = subCalc.R02
		params.ActAlpha = subCalc.ActAlpha
		params.T(0).ActAlpha = subCalc.T(0).ActAlpha
		
		
		ReDim subCalc.T(params.NumTests)
		' params.TSp is sized here, before EvaluatePower writes its specificity results into it.
		ReDim params.TSp(params.NumTests)
		subCalc.WhichTest = 0
		subCalc.Alpha = params.Alpha
		subCalc.AltHypo = settings.AltHypoSp
		subCalc.N = params.N2
		subCalc.NumTests = 0
		subCalc.P0 = params.Sp0
		subCalc.P1 = params.Sp1
		subCalc.PopN = settings.PopN
		
		ComputeCriticalValues(subCalc)
		params.R0Sp = subCalc.R0
		params.R01Sp = subCalc.R01
		params.R02Sp = subCalc.R02
		params.ActAlphaSp = subCalc.ActAlpha
		params.TSp(0).ActAlpha = subCalc.T(0).ActAlpha
		params.ActAlphaSp = subCalc.T(0).ActAlpha
		
	End Sub
	
	''' <summary>
	''' Finds exact integer cutoffs under the null proportion P0 with FindQuantile, then the actual
	''' alpha those cutoffs give, which can differ from the nominal Alpha. When P0 is not above 0,
	''' nothing is set and the cutoffs keep their earlier values.
	''' </summary>
	Public Sub ComputeCriticalValues(ByRef calc As SampleSizeTypes.Sens1SubType)
		'****************************************************************
		'     PROCEDURE Sens1SubExact2
		'     PURPOSE:  This procedure IS used to improve the sensitivity and
		'           specificity calculation and for comparing single proportion
		'           using Exact method.
		'present results for the actual number of alpha
		'****************************************************************
		
		
		'set up variables
		Dim level As Double
		
		Dim upperLevel As Double
		
		Dim zValue As Double
		
		Dim tValue As Double
		
		Dim degrees As Double
		
		If calc.P0 > 0 Then
			Select Case calc.AltHypo
				Case 1
					' Upper-tail test: the cutoff is at the 1 - Alpha quantile, and the actual
					' alpha is one minus the bound at it.
					level = 1 - calc.Alpha
					calc.R0 = CDbl(TailProbability.FindQuantile(level, calc.N, calc.P0, calc.PopN))
					calc.ActAlpha = 1 - TailProbability.ComputeTailBound(calc.R0, calc.N, calc.P0, calc.PopN)
					calc.T(0).ActAlpha = calc.ActAlpha
					zValue = SpecialFunctions2.NormalQuantileIterative(level)
					' Degrees of freedom are N - 1, with a floor of 1.
					If calc.N >= 2 Then
						degrees = calc.N - 1
						tValue = SpecialFunctions2.StudentTQuantile(level, degrees)
					Else
						degrees = 1
						tValue = SpecialFunctions2.StudentTQuantile(level, degrees)
					End If
				Case 2
					level = calc.Alpha
					calc.R0 = CDbl(TailProbability.FindQuantile(level, calc.N, calc.P0, calc.PopN))
					' Lower-tail test: the cutoff is one below the Alpha quantile, floored at 0,
					' and the bound at it is the actual alpha.
					calc.R0 = calc.R0 - 1
					If calc.R0 < 0 Then
						calc.R0 = 0
					End If
					calc.ActAlpha = TailProbability.ComputeTailBound(calc.R0, calc.N, calc.P0, calc.PopN)
					calc.T(0).ActAlpha = calc.ActAlpha
					zValue = SpecialFunctions2.NormalQuantileIterative(level)
					If calc.N >= 2 Then
						degrees = calc.N - 1
						tValue = SpecialFunctions2.StudentTQuantile(level, degrees)
					Else
						degrees = 1
						tValue = SpecialFunctions2.StudentTQuantile(level, degrees)
					End If
				Case Else
					' Two-sided: Alpha 0.05 gives level 0.025 for the lower cutoff (one below its
					' quantile, floored at 0) and 0.975 for the upper one.
					level = calc.Alpha / 2
					calc.R01 = CDbl(TailProbability.FindQuantile(level, calc.N, calc.P0, calc.PopN))
					calc.R01 = calc.R01 - 1
					If calc.R01 < 0 Then
						calc.R01 = 0
					End If
					
					upperLevel = 1 - level
					calc.R02 = CDbl(TailProbability.FindQuantile(upperLevel, calc.N, calc.P0, calc.PopN))
					' Keeping R01 at or below R02 makes the actual alpha below equal to one minus
					' the mass between them.
					If calc.R01 > calc.R02 Then
						SpecialFunctions.SwapDoubles(calc.R01, calc.R02)
					End If
					calc.ActAlpha = 1 - (TailProbability.ComputeTailBound(calc.R02, calc.N, calc.P0, calc.PopN) - TailProbability.ComputeTailBound(calc.R01, calc.N, calc.P0, calc.PopN))
					calc.T(0).ActAlpha = calc.ActAlpha
					zValue = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(level))
					If calc.N >= 2 Then
						degrees = calc.N - 1
						tValue = System.Math.Abs(SpecialFunctions2.StudentTQuantile(level, degrees))
					Else
						degrees = 1
						tValue = System.Math.Abs(SpecialFunctions2.StudentTQuantile(level, degrees))
					End If
			End Select
		End If
		
	End Sub
	
	Public Sub LoadScenario(ByRef column As Integer, ByRef values As Double(,), ByRef params As SampleSizeTypes.Sens1PType, ByRef settings As SampleSizeTypes.Sens1Type)
		'****************************************************************
		'     PROCEDURE InitializeVarsS1P
		'     DATE: 12/27/02
		' This procedure is used to initialize variables in Sens1P's DoCalculate.
		'****************************************************************
		
		
		params.Finish = 0
		params.iter = 0
		' Rows 1 to 8 of the chosen column hold, in order, Se0, Se1, Sp0, Sp1, Prev, N, Alpha and
		' Beta.
		params.Se0 = values(1, column)
		params.Se1 = values(2, column)
		params.Sp0 = values(3, column)
		params.Sp1 = values(4, column)
		params.Prev = values(5, column)
		params.Alpha = values(7, column)
		params.Beta = values(8, column)
		' Beta 0.2 gives a target power of 0.8.
		params.Power = 1 - params.Beta
		params.N = values(6, column)
		' N is held at 1 or more before it is split into groups.
		If params.N < 1 Then params.N = 1
		
		params.Old1 = AppGlobals.MinDoubleLimit
		params.Old2 = AppGlobals.MinDoubleLimit
		' Cutoffs and actual alpha are computed straight away for the loaded values.
		AllocateSample(params, settings)
		
	End Sub
End Module
End Namespace
