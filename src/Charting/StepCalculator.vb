' Relates two ratios, two counts n1 and n2, alpha and beta through
' SpecialFunctions2.SolveInverseRatio and BetaTailProbability, and every such call passes each
' count doubled. ComputeStepResponse gives beta from the other values. SolveRootForE,
' SolveRootForD and ComputeResidual solve for ratio0, ratio1 and alpha. They use a closed form for
' testType 1 and 2, and otherwise call ExactOddsMath.BrentRootWithLogging with the inputs packed
' into a parameter array. RunSearchForG and RunSearchForI scan n1 or n2 with shrinking steps,
' calling ComputeStepResponse at each point and writing progress to the panel's notes box.
Option Strict Off
Option Explicit On
Namespace Charting
Module StepCalculator
	
	''' <summary>
	''' Gets beta at the given counts. Scale is ratio1/ratio0, or ratio1 alone when ratio0 is not
	''' positive, and each critical value is divided by scale before the tail call.
	''' </summary>
	Public Sub ComputeStepResponse(ByRef ratio1 As Double, ByRef ratio0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef testType As Integer, ByRef beta As Double)
		Dim upperBeta As Double
		Dim critical As Double
		Dim upperCritical As Double
		Dim lowerCritical As Double
		Dim scale As Double
		If ratio0 > 0 Then
			scale = ratio1 / ratio0
		Else
			scale = ratio1
		End If
		Select Case testType
			Case 1
				critical = SpecialFunctions2.SolveInverseRatio(alpha, n1 + n1, n2 + n2)
				beta = 1 - SpecialFunctions2.BetaTailProbability(critical / scale, n1 + n1, n2 + n2)
			Case 2
				critical = SpecialFunctions2.SolveInverseRatio(1 - alpha, n1 + n1, n2 + n2)
				beta = SpecialFunctions2.BetaTailProbability(critical / scale, n1 + n1, n2 + n2)
			' Any testType other than 1 or 2 splits alpha into halves and takes beta as the upper
			' tail value minus the lower one.
			Case Else
				upperCritical = SpecialFunctions2.SolveInverseRatio(1 - alpha / 2, n1 + n1, n2 + n2)
				upperBeta = SpecialFunctions2.BetaTailProbability(upperCritical / scale, n1 + n1, n2 + n2)
				lowerCritical = SpecialFunctions2.SolveInverseRatio(alpha / 2, n1 + n1, n2 + n2)
				beta = upperBeta - SpecialFunctions2.BetaTailProbability(lowerCritical / scale, n1 + n1, n2 + n2)
		End Select
	End Sub
	''' <summary>
	''' Finds ratio0 from ratio1, the counts, alpha and beta. For testType 1 and 2 it divides ratio1
	''' by the quotient of the alpha and beta critical values. When the beta critical value is not
	''' positive, ratio0 becomes AppGlobals.MinDoubleLimit instead of dividing by it.
	''' </summary>
	Public Sub SolveRootForE(ByRef ratio1 As Double, ByRef ratio0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef testType As Integer, ByRef beta As Double, ByRef resultCode As Integer, ByRef direction As Integer, ByRef panel As PASS_2010.PanelFrm)
		Dim parameters(7) As Double
		Dim criticalRatio As Double
		Dim betaCritical As Double
		Dim alphaCritical As Double
		Dim probability As Double
		Dim df1 As Double
		Select Case testType
			Case 1
				alphaCritical = SpecialFunctions2.SolveInverseRatio(alpha, n1 + n1, n2 + n2)
				probability = 1 - beta
				df1 = n1 + n1
				betaCritical = SpecialFunctions2.SolveInverseRatio(probability, df1, n2 + n2)
				If betaCritical > 0 Then
					criticalRatio = alphaCritical / betaCritical
					ratio0 = ratio1 / criticalRatio
				Else
					ratio0 = AppGlobals.MinDoubleLimit
				End If
			Case 2
				probability = 1 - alpha
				df1 = n1 + n1
				alphaCritical = SpecialFunctions2.SolveInverseRatio(probability, df1, n2 + n2)
				betaCritical = SpecialFunctions2.SolveInverseRatio(beta, n1 + n1, n2 + n2)
				If betaCritical > 0 Then
					criticalRatio = alphaCritical / betaCritical
					ratio0 = ratio1 / criticalRatio
				Else
					ratio0 = AppGlobals.MinDoubleLimit
				End If
			Case Else
				' Slot 0 stays unused, so the Brent call reads the inputs from slots 1 to 7 and
				' picks its function by code 18.
				parameters(1) = ratio1
				parameters(2) = ratio0
				parameters(3) = n1
				parameters(4) = n2
				parameters(5) = alpha
				parameters(6) = testType
				parameters(7) = beta
				' With direction 0 the search range runs from 1E-08 to just below ratio1. Any
				' other direction searches from just above ratio1 up to 100 times ratio1, so the
				' root must lie on the chosen side.
				If direction = 0 Then
					ratio0 = ExactOddsMath.BrentRootWithLogging(18, 0, CDbl(1.0E-08), ratio1 * 0.9999999, CDbl(1.0E-08), parameters, resultCode, panel)
					GoTo ExitProc
				End If
				ratio0 = ExactOddsMath.BrentRootWithLogging(18, 0, ratio1 * 1.0000001, ratio1 * 100, CDbl(1.0E-08), parameters, resultCode, panel)
		End Select
ExitProc: 
	End Sub
	''' <summary>
	''' Mirrors SolveRootForE but solves for ratio1. The closed form multiplies ratio0 by the
	''' critical quotient, and the Brent search uses code 19 with its range placed around ratio0.
	''' </summary>
	Public Sub SolveRootForD(ByRef ratio1 As Double, ByRef ratio0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef testType As Integer, ByRef beta As Double, ByRef resultCode As Integer, ByRef direction As Integer, ByRef panel As PASS_2010.PanelFrm)
		Dim parameters(7) As Double
		Dim criticalRatio As Double
		Dim betaCritical As Double
		Dim alphaCritical As Double
		Dim probability As Double
		Dim df1 As Double
		Select Case testType
			Case 1
				alphaCritical = SpecialFunctions2.SolveInverseRatio(alpha, n1 + n1, n2 + n2)
				probability = 1 - beta
				df1 = n1 + n1
				betaCritical = SpecialFunctions2.SolveInverseRatio(probability, df1, n2 + n2)
				If betaCritical > 0 Then
					criticalRatio = alphaCritical / betaCritical
					ratio1 = ratio0 * criticalRatio
				Else
					ratio1 = AppGlobals.MinDoubleLimit
				End If
			Case 2
				probability = 1 - alpha
				df1 = n1 + n1
				alphaCritical = SpecialFunctions2.SolveInverseRatio(probability, df1, n2 + n2)
				betaCritical = SpecialFunctions2.SolveInverseRatio(beta, n1 + n1, n2 + n2)
				If betaCritical > 0 Then
					criticalRatio = alphaCritical / betaCritical
					ratio1 = ratio0 * criticalRatio
				Else
					ratio1 = AppGlobals.MinDoubleLimit
				End If
			Case Else
				parameters(1) = ratio1
				parameters(2) = ratio0
				parameters(3) = n1
				parameters(4) = n2
				parameters(5) = alpha
				parameters(6) = testType
				parameters(7) = beta
				If direction = 0 Then
					ratio1 = ExactOddsMath.BrentRootWithLogging(19, 0, CDbl(1.0E-08), ratio0 * 0.9999999, CDbl(1.0E-08), parameters, resultCode, panel)
					GoTo ExitProc
				End If
				ratio1 = ExactOddsMath.BrentRootWithLogging(19, 0, ratio0 * 1.0000001, ratio0 * 100, CDbl(1.0E-08), parameters, resultCode, panel)
		End Select
ExitProc: 
	End Sub
	''' <summary>
	''' Finds n1 by a coarse-to-fine scan with steps of 1000, 100, 10 and 1, up to
	''' AppGlobals.RowHeight. Each pass restarts from the last n1 whose beta stayed at or above
	''' targetBeta, and it stops at the first n1 where beta falls below that target. Since the ByRef
	''' n1 is the loop counter, the caller gets that n1, or the value past RowHeight if no n1
	''' qualified.
	''' </summary>
	Public Sub RunSearchForG(ByRef ratio1 As Double, ByRef ratio0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef allocationRatio As Double, ByRef proportional As Integer, ByRef alpha As Double, ByRef testType As Integer, ByRef targetBeta As Double, ByRef panel As PASS_2010.PanelFrm)
		Dim beta As Double
		Dim stepSize As Double
		Dim start As Double
		Dim lastValue As Double
		start = 1
		stepSize = 1000
		Do While stepSize
			For n1 = start To AppGlobals.RowHeight Step stepSize
				RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1284420) & CSng(n1))
				AppHelpers.ShowErrorInReport()
				If proportional <> 0 Then
					' Math.Abs(Int(-x)) rounds a positive product up. For example, n1 = 7 and
					' allocationRatio = 1.5 give Int(-10.5) = -11, so n2 = 11.
					n2 = Math.Abs(Int(-n1 * allocationRatio))
				Else
					n2 = allocationRatio
				End If
				If n2 < 1 Then
					n2 = 1
				End If
				ComputeStepResponse(ratio1, ratio0, n1, n2, alpha, testType, beta)
				' A negative beta is skipped without moving lastValue.
				If beta >= 0 Then
					If beta < targetBeta Then
						beta = targetBeta
						Exit For
					End If
					lastValue = n1
				End If
			Next n1
			If lastValue > start Then
				start = lastValue
			End If
			' A step of 0 ends the Do While, so the pass with step 1 is the last.
			Select Case stepSize
				Case 1
					stepSize = 0
				Case 10
					stepSize = 1
				Case 100
					stepSize = 10
				Case Else
					stepSize = 100
			End Select
		Loop 
	End Sub
	''' <summary>
	''' Runs the same scan as RunSearchForG, but over n2 with n1 held fixed.
	''' </summary>
	Public Sub RunSearchForI(ByRef ratio1 As Double, ByRef ratio0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef testType As Integer, ByRef targetBeta As Double, ByRef panel As PASS_2010.PanelFrm)
		Dim beta As Double
		Dim stepSize As Double
		Dim start As Double
		Dim lastValue As Double
		start = 1
		stepSize = 1000
		Do While stepSize
			For n2 = start To AppGlobals.RowHeight Step stepSize
				RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1284445) & CSng(n2))
				AppHelpers.ShowErrorInReport()
				ComputeStepResponse(ratio1, ratio0, n1, n2, alpha, testType, beta)
				If beta >= 0 Then
					If beta < targetBeta Then
						beta = targetBeta
						Exit For
					End If
					lastValue = n2
				End If
			Next n2
			If lastValue > start Then
				start = lastValue
			End If
			Select Case stepSize
				Case 1
					stepSize = 0
				Case 10
					stepSize = 1
				Case 100
					stepSize = 10
				Case Else
					stepSize = 100
			End Select
		Loop 
		' Only a scan that ended by dropping below targetBeta leaves beta equal to it. Otherwise
		' n2 and the caller's targetBeta are both overwritten with AppGlobals.MinDoubleLimit.
		If beta = targetBeta Then
			GoTo ExitProc
		End If
		n2 = AppGlobals.MinDoubleLimit
		targetBeta = AppGlobals.MinDoubleLimit
ExitProc: 
	End Sub
	''' <summary>
	''' Solves for alpha given beta. For testType 1 and 2 it multiplies the beta critical value by
	''' the ratio scale and reads alpha from the tail at that point. Otherwise Brent code 17
	''' searches alpha between 1E-07 and 0.9999999.
	''' </summary>
	Public Sub ComputeResidual(ByRef ratio1 As Double, ByRef ratio0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef testType As Integer, ByRef beta As Double, ByRef resultCode As Integer, ByRef panel As PASS_2010.PanelFrm)
		Dim parameters(7) As Double
		Dim critical As Double
		Dim scale As Double
		If ratio0 > 0 Then
			scale = ratio1 / ratio0
		Else
			scale = ratio1
		End If
		Select Case testType
			Case 1
				critical = scale * SpecialFunctions2.SolveInverseRatio(1 - beta, n1 + n1, n2 + n2)
				alpha = SpecialFunctions2.BetaTailProbability(critical, n1 + n1, n2 + n2)
			Case 2
				critical = scale * SpecialFunctions2.SolveInverseRatio(beta, n1 + n1, n2 + n2)
				alpha = 1 - SpecialFunctions2.BetaTailProbability(critical, n1 + n1, n2 + n2)
			Case Else
				parameters(1) = ratio1
				parameters(2) = ratio0
				parameters(3) = n1
				parameters(4) = n2
				parameters(5) = alpha
				parameters(6) = testType
				parameters(7) = beta
				alpha = ExactOddsMath.BrentRootWithLogging(17, 0, CDbl(1.0E-07), 0.9999999R, CDbl(1.0E-08), parameters, resultCode, panel)
		End Select
	End Sub
	''' <summary>
	''' Reads columns 1 to 6 of the row. When proportional is nonzero, column 6 is a ratio and n2 is
	''' n1 times it, rounded up; otherwise column 6 is n2 itself. Both counts are held at 1 or more.
	''' </summary>
	Public Sub LoadStateFromTable(ByRef resultCode As Integer, ByRef iterations As Integer, ByRef row As Integer, ByRef result1 As Double, ByRef result2 As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef value3 As Double, ByRef probability As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef table As Double(,), ByRef complement As Double, ByRef proportional As Integer, ByRef flag As Integer)
		resultCode = 0
		iterations = 0
		value1 = table(1, row)
		value2 = table(2, row)
		value3 = table(3, row)
		probability = table(4, row)
		n1 = table(5, row)
		If n1 < 1 Then
			n1 = 1
		End If
		If proportional = 0 Then
			n2 = table(6, row)
		Else
			n2 = Math.Abs(Int(-n1 * table(6, row)))
		End If
		If n2 < 1 Then
			n2 = 1
		End If
		complement = 1 - probability
		result1 = AppGlobals.MinDoubleLimit
		result2 = AppGlobals.MinDoubleLimit
	End Sub
End Module
End Namespace
