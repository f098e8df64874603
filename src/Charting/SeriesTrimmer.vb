' Cleans the input lists for a two-group design screen and computes power, sample size or
' detectable difference from z values given by NormalQuantileIterative and NormalCdf.
' TrimSeriesArrays removes zero entries from the 1-based eta, group and N lists in place and
' shrinks each array. ComputeTrialStatistics treats solveFor as the choice of which ByRef argument
' is the output, and LoadTrialParameters refills those arguments from a grid row.
Namespace Charting
Module SeriesTrimmer

	Public Sub TrimSeriesArrays(ByRef tad As SampleSizeTypes.PassTADType, ByRef etaCount As Integer, ByRef etas() As Double, ByRef ngCount As Integer, ByRef ngs() As Double, ByRef nCount As Integer, ByRef ns() As Double, ByRef errorMessage As String)

		'PURPOSE: Drop from the lists any values that are zero.

		Dim count As Short
		Dim index, shiftIndex As Integer

		If tad.SolveFor <> 5 Then
			count = etaCount
			' The loop limit is fixed at the starting count, so Exit For stops the loop once
			' deletions shrink the list. After a removal, later items shift left and index steps
			' back so the moved item is checked as well: 3, 0, 0, 5 becomes 3, 5 with count 2.
			' SolveFor 5 skips this list.
			For index = 1 To count
				If index > etaCount Then Exit For
				If etas(index) = 0.0 Then
					For shiftIndex = index + 1 To etaCount
						etas(shiftIndex - 1) = etas(shiftIndex)
					Next shiftIndex
					etaCount = etaCount - 1
					' If a list empties, the message is set and the sub returns at once, leaving
					' that array unresized and any later lists untrimmed.
					If etaCount = 0 Then errorMessage = StringTable5.GetResourceId(1220471) : Exit Sub
					index = index - 1
				End If
			Next index
			' This keeps elements 0 to etaCount and drops the stale copies that shifting left at
			' the end.
			ReDim Preserve etas(etaCount)
		End If

		'Now drop from the list any zero values
		count = ngCount
		For index = 1 To count
			If index > ngCount Then Exit For
			If ngs(index) = 0.0 Then
				For shiftIndex = index + 1 To ngCount
					ngs(shiftIndex - 1) = ngs(shiftIndex)
				Next shiftIndex
				ngCount = ngCount - 1
				If ngCount = 0 Then errorMessage = StringTable5.GetResourceId(1220580) : Exit Sub
				index = index - 1
			End If
		Next index
		ReDim Preserve ngs(ngCount)

		'Now drop from the list any N=0 values
		count = nCount
		For index = 1 To count
			If index > nCount Then Exit For
			If ns(index) = 0.0 Then
				For shiftIndex = index + 1 To nCount
					ns(shiftIndex - 1) = ns(shiftIndex)
				Next shiftIndex
				nCount = nCount - 1
				If nCount = 0 Then errorMessage = StringTable5.GetResourceId(1220724) : Exit Sub
				index = index - 1
			End If
		Next index
		ReDim Preserve ns(nCount)

	End Sub

	''' <summary>
	''' solveFor 1 writes probability, 2 writes n1 (and n2 when UseR is set), and any other value
	''' writes difference. A variance equal to MinDoubleLimit skips the math and writes that marker
	''' to the output. A nonzero TestType builds zAlpha from 1 − alpha/2, otherwise from 1 − alpha.
	''' </summary>
	Public Sub ComputeTrialStatistics(ByRef solveFor As Integer, ByRef n1 As Double, ByRef n2 As Double, ByRef ratio As Double, ByRef difference As Double, ByRef variance As Double, ByRef alpha As Double, ByRef probability As Double, ByRef tad As SampleSizeTypes.PassTADType)
		Dim nRequired, denominator, numerator, proportion, zStat, total, zAlpha, zBeta, arg As Double

		Select Case solveFor
			Case 1
				If variance <> AppGlobals.MinDoubleLimit Then
					total = n1 + n2
					proportion = n1 / total
					' Example: n1 = n2 = 50, difference 1 and variance 4 give proportion 0.5,
					' numerator 25 and zStat = sqrt(25/4) = 2.5.
					numerator = total * (difference ^ 2) * (proportion - proportion ^ 2)
					zStat = Math.Sqrt(numerator / variance)
					If tad.TestType <> 0 Then
						arg = 1 - alpha / 2
						zAlpha = SpecialFunctions2.NormalQuantileIterative(arg)
					Else
						arg = 1 - alpha
						zAlpha = SpecialFunctions2.NormalQuantileIterative(arg)
					End If
					arg = zStat - zAlpha
					probability = 1 - SpecialFunctions2.NormalCdf(arg)
				Else
					probability = AppGlobals.MinDoubleLimit
				End If
			Case 2
				If variance <> AppGlobals.MinDoubleLimit Then
					If tad.TestType <> 0 Then
						arg = 1 - alpha / 2
						zAlpha = SpecialFunctions2.NormalQuantileIterative(arg)
					Else
						arg = 1 - alpha
						zAlpha = SpecialFunctions2.NormalQuantileIterative(arg)
					End If
					arg = 1 - probability
					zBeta = SpecialFunctions2.NormalQuantileIterative(arg)
					Select Case tad.UseR
						Case 0
							' With n2 fixed, n1 = nRequired·n2/(n2 − nRequired) solves 1/n1 + 1/n2
							' = 1/nRequired. Abs(Int(−x)) rounds a positive x up, so 12.3 becomes
							' 13.
							nRequired = ((zAlpha + zBeta) ^ 2) * variance / difference ^ 2
							n1 = nRequired * n2 / (n2 - nRequired)
							n1 = Math.Abs(Int(-n1))
						Case Else
							' Proportion is n1's share of the total, so ratio 1 gives 0.5. The
							' total is rounded up, then split into n1 and n2 = n1·ratio, each also
							' rounded up.
							proportion = 1 / (1 + ratio)
							numerator = ((zAlpha + zBeta) ^ 2) * variance
							denominator = (proportion - proportion ^ 2) * (difference ^ 2)
							total = Math.Abs(Int(-numerator / denominator))
							n1 = Math.Abs(Int(-total / (1 + ratio)))
							n2 = Math.Abs(Int(-n1 * ratio))
					End Select
				Else
					n1 = AppGlobals.MinDoubleLimit
					' Without UseR, n2 is an input, so only n1 receives the marker.
					If tad.UseR <> 0 Then
						n2 = AppGlobals.MinDoubleLimit
					End If
				End If
			Case Else
				If variance <> AppGlobals.MinDoubleLimit Then
					total = n1 + n2
					proportion = n1 / total
					If tad.TestType <> 0 Then
						arg = 1 - alpha / 2
						zAlpha = SpecialFunctions2.NormalQuantileIterative(arg)
					Else
						arg = 1 - alpha
						zAlpha = SpecialFunctions2.NormalQuantileIterative(arg)
					End If
					arg = 1 - probability
					zBeta = SpecialFunctions2.NormalQuantileIterative(arg)
					numerator = ((zAlpha + zBeta) ^ 2) * variance
					denominator = (proportion - proportion ^ 2) * total
					' This inverts the solveFor 1 relation by finding the difference at which
					' zStat equals zAlpha + zBeta.
					difference = Math.Sqrt(numerator / denominator)
				Else
					difference = AppGlobals.MinDoubleLimit
				End If
		End Select
	End Sub

	Public Sub LoadTrialParameters(ByRef row As Integer, ByRef testCode As Integer, ByRef value5 As Double, ByRef value6 As Double, ByRef value7 As Double, ByRef value8 As Double, ByRef beta As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef ratio As Double, ByRef gridValues(,) As Double, ByRef power As Double, ByRef tad As SampleSizeTypes.PassTADType)
		'PURPOSE: Fill in the study design screen variables with
		'  values from selected row of the Grid.

		beta = gridValues(1, row)
		n1 = Fix(gridValues(2, row))
		ratio = gridValues(3, row)
		' Column 3 holds n2 itself when UseR is 0, and otherwise a ratio from which n2 is rounded
		' up. Fix truncates stored sizes toward zero, and n2 is floored at 1.
		If tad.UseR = 0 Then
			n2 = Fix(gridValues(3, row))
		Else
			n2 = Math.Abs(Int(-n1 * ratio))
		End If
		If n2 < 1 Then
			n2 = 1
		End If
		testCode = CInt(gridValues(4, row))
		value5 = gridValues(5, row)
		value6 = gridValues(6, row)
		value7 = gridValues(7, row)
		value8 = gridValues(8, row)
		power = 1 - beta
	End Sub

End Module
End Namespace
