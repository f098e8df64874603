' Solves for group sizes, for one of the two areas, or for beta when area1 is compared with area0,
' using table columns as input. ComputeRocParameters unpacks a column into areas, alpha, power and
' group sizes. SolveRocSearch and ComputeSampleSizeSearch find the unknown, either in closed form
' or by putting every input into slots 1 to 12 of an array handed to
' ExactOddsMath.BrentRootWithLogging, whose first argument picks what is solved. Slot 13 is read
' back as the beta reached. ComputeRocAreaDifference gives beta for fixed sizes.
Imports PASS_2010

Namespace Charting
Module RocMath
	''' <summary>
	''' solveFor 1 and 2 search for area1 below and above area0, and 3 and 4 search for area0 below
	''' and above area1; any other value changes nothing. Bounds are scaled by factors a hair off 1,
	''' so the search interval excludes the other area.
	''' </summary>
	Public Sub ComputeSampleSizeSearch(ByRef solveFor As Integer, ByRef area1 As Double, ByRef area0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef ratio As Double, ByRef alpha As Double, ByRef beta As Double, ByRef settings As SampleSizeTypes.PassROC2Type, ByRef panel As PanelFrm)

		Dim searchData(13) As Double

		Select Case solveFor
			Case 1
				' Slot 0 is never used; slots 1 to 12 keep this same order in every branch of both
				' search routines.
				searchData(1) = area1 : searchData(2) = area0 : searchData(3) = n1
				searchData(4) = n2 : searchData(5) = ratio : searchData(6) = alpha
				searchData(7) = beta : searchData(8) = settings.AltHypo : searchData(9) = settings.B
				searchData(10) = settings.FPR1 : searchData(11) = settings.FPR2 : searchData(12) = settings.DataType

				' Searches area1 between just above 0.5 and just below area0, to a tolerance of
				' 1e-8.
				area1 = ExactOddsMath.BrentRootWithLogging(4, 0, 0.50000001, area0 * 0.999999999, 0.00000001, searchData, settings.MaxIters, panel)
				beta = searchData(13)
			Case 2
				searchData(1) = area1 : searchData(2) = area0 : searchData(3) = n1
				searchData(4) = n2 : searchData(5) = ratio : searchData(6) = alpha
				searchData(7) = beta : searchData(8) = settings.AltHypo : searchData(9) = settings.B
				searchData(10) = settings.FPR1 : searchData(11) = settings.FPR2 : searchData(12) = settings.DataType

				area1 = ExactOddsMath.BrentRootWithLogging(4, 0, area0 * 1.000000001, 0.99999999, 0.00000001, searchData, settings.MaxIters, panel)
				beta = searchData(13)
			Case 3
				searchData(1) = area1 : searchData(2) = area0 : searchData(3) = n1
				searchData(4) = n2 : searchData(5) = ratio : searchData(6) = alpha
				searchData(7) = beta : searchData(8) = settings.AltHypo : searchData(9) = settings.B
				searchData(10) = settings.FPR1 : searchData(11) = settings.FPR2 : searchData(12) = settings.DataType

				area0 = ExactOddsMath.BrentRootWithLogging(5, 0, 0.50000001, area1 * 0.999999999, 0.00000001, searchData, settings.MaxIters, panel)
				beta = searchData(13)

			Case 4
				searchData(1) = area1 : searchData(2) = area0 : searchData(3) = n1
				searchData(4) = n2 : searchData(5) = ratio : searchData(6) = alpha
				searchData(7) = beta : searchData(8) = settings.AltHypo : searchData(9) = settings.B
				searchData(10) = settings.FPR1 : searchData(11) = settings.FPR2 : searchData(12) = settings.DataType

				area0 = ExactOddsMath.BrentRootWithLogging(5, 0, area1 * 1.000000001, 0.99999999, 0.00000001, searchData, settings.MaxIters, panel)
				beta = searchData(13)
		End Select
	End Sub
	Public Sub ComputeRocParameters(ByRef statusCode As Integer, ByRef errorCode As Integer, ByRef column As Integer, ByRef resultValue1 As Double, ByRef resultValue2 As Double, ByRef area1 As Double, ByRef area0 As Double, ByRef alpha As Double, ByRef power As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef ratio As Double, ByRef table As Double(,), ByRef beta As Double, ByRef settings As SampleSizeTypes.PassROC2Type)
		statusCode = 0
		errorCode = 0
		area1 = table(1, column)
		area0 = table(2, column)
		alpha = table(3, column)
		power = table(4, column)

		If settings.UseR = 0 Then
			n1 = table(5, column)
			If n1 < 1 Then n1 = 1

			n2 = table(6, column)
			If n2 < 1 Then n2 = 1
			' Ratio is recomputed from the clamped sizes, so 40 and 60 give 1.5.
			ratio = n2 / n1
		Else
			n1 = table(5, column)
			If n1 < 1 Then n1 = 1

			ratio = table(6, column)
			If ratio <= 0 Then ratio = 1

			' n2 is not rounded here: n1 50 with ratio 1.3 gives 65, while n1 7 gives 9.1.
			n2 = ratio * n1
		End If

		beta = 1 - power
		resultValue1 = AppGlobals.MinDoubleLimit
		resultValue2 = AppGlobals.MinDoubleLimit

	End Sub
	Public Sub ComputeRocAreaDifference(ByRef area1 As Double, ByRef area0 As Double, ByRef sampleSize As Double, ByRef sampleSize2 As Double, ByRef ratio As Double, ByRef beta As Double, ByRef alpha As Double, ByRef settings As SampleSizeTypes.PassROC2Type, ByRef panel As PanelFrm)

		Dim segment1, segment0, root1, root0, statistic, zAlpha As Double

		' One-sided for AltHypo 1 and two-sided otherwise, as in SolveRocSearch.
		zAlpha = CoexistenceSolver.ComputeComplement(alpha, settings.AltHypo)

		segment1 = SpecialFunctions3.MapQuantileToSegment(area1, settings.FPR1, settings.FPR2)

		segment0 = SpecialFunctions3.MapQuantileToSegment(area0, settings.FPR1, settings.FPR2)

		root1 = SpecialFunctions3.ComputeSwitchedRoot(settings.DataType, segment1, ratio, settings.B, settings.FPR1, settings.FPR2, settings.MaxIters, panel)

		root0 = SpecialFunctions3.ComputeSwitchedRoot(settings.DataType, segment0, ratio, settings.B, settings.FPR1, settings.FPR2, settings.MaxIters, panel)

		' A non-positive root0 or equal segments leave no usable statistic, and beta is reported
		' as 1, meaning power 0.
		If root0 <= 0 Or segment1 = segment0 Then
			beta = 1
		Else
			' Only sampleSize enters directly; ratio acts through the two roots. The shifted
			' difference is scaled by root1 before the normal CDF gives the power.
			statistic = ((Math.Abs(segment1 - segment0) * Math.Sqrt(sampleSize)) - (zAlpha * root0))

			If root1 > 0 Then
				statistic = statistic / root1

				beta = 1 - SpecialFunctions2.NormalCdf(statistic)

			Else
				beta = 1
			End If
		End If

	End Sub
	Public Sub SolveRocSearch(ByRef solveFor As Integer, ByRef area1 As Double, ByRef area0 As Double _
	, ByRef n1 As Double, ByRef n2 As Double, ByRef ratio As Double _
	, ByRef alpha As Double, ByRef beta As Double _
	, ByRef settings As SampleSizeTypes.PassROC2Type, ByRef panel As PanelFrm)
		Dim achievedBeta As Double
		Dim searchData(13) As Double, segment1 As Double, segment0 As Double, root1 As Double, root0 As Double, zAlpha As Double, zBeta As Double, powerTarget As Double
		Select Case solveFor
			Case 0
				segment1 = SpecialFunctions3.MapQuantileToSegment(area1, settings.FPR1, settings.FPR2)

				segment0 = SpecialFunctions3.MapQuantileToSegment(area0, settings.FPR1, settings.FPR2)

				root1 = SpecialFunctions3.ComputeSwitchedRoot(settings.DataType, segment1, ratio, settings.B, settings.FPR1, settings.FPR2, settings.MaxIters, panel)

				root0 = SpecialFunctions3.ComputeSwitchedRoot(settings.DataType, segment0, ratio, settings.B, settings.FPR1, settings.FPR2, settings.MaxIters, panel)

				' Without a positive root1 or a difference between segments the formula below has
				' no solution, so both sizes are marked with MinDoubleLimit and beta is left as
				' given.
				If root1 <= 0 Or segment1 = segment0 Then
					n1 = AppGlobals.MinDoubleLimit
					n2 = AppGlobals.MinDoubleLimit
					Exit Select
				End If

				zAlpha = CoexistenceSolver.ComputeComplement(alpha, settings.AltHypo)

				powerTarget = 1 - beta

				zBeta = SpecialFunctions2.NormalQuantileIterative(powerTarget)

				' Closed-form start. With zAlpha 1.96, root0 0.5, zBeta 0.84, root1 0.6 and
				' segments 0.1 apart, this is 1.484 / 0.1 = 14.84. Squared and floored, that gives
				' n1 220 and, with ratio 1, n2 220.
				n1 = (zAlpha * root0 + zBeta * root1) / (segment1 - segment0)

				' Squaring removes the sign of segment1 - segment0, so either order of the areas
				' gives a positive size.
				n1 = Int(n1 * n1)
				n2 = Int(ratio * n1)

				CoexistenceSolver.EvaluateSearchLimit(area1, area0, n1, n2, ratio, alpha, achievedBeta, settings.AltHypo, settings.B, settings.FPR1, settings.FPR2, settings.DataType, settings.MaxIters, panel)

				' Flooring can undershoot. When the beta reached exceeds the target, n1 rises by
				' one, just once, and beta is overwritten by what n1 + 1 achieves; otherwise the
				' achieved beta replaces the target.
				If achievedBeta > beta Then
					n1 = n1 + 1
					n2 = Int(ratio * n1)
					CoexistenceSolver.EvaluateSearchLimit(area1, area0, n1, n2, ratio, alpha, beta, settings.AltHypo, settings.B, settings.FPR1, settings.FPR2, settings.DataType, settings.MaxIters, panel)
				Else
					beta = achievedBeta
				End If
			Case 1
				searchData(1) = area1 : searchData(2) = area0 : searchData(3) = n1
				searchData(4) = n2 : searchData(5) = ratio : searchData(6) = alpha
				searchData(7) = beta : searchData(8) = settings.AltHypo : searchData(9) = settings.B
				searchData(10) = settings.FPR1 : searchData(11) = settings.FPR2 : searchData(12) = settings.DataType

				' Searches n1 from 2 to AppGlobals.RowHeight with tolerance 1. n2 keeps its input
				' value, so ratio is recomputed from it afterwards.
				n1 = ExactOddsMath.BrentRootWithLogging(2, 1, 2.0, AppGlobals.RowHeight, 1.0, searchData, settings.MaxIters, panel)

				beta = searchData(13)
				If n1 > 0 Then
					ratio = n2 / n1
				Else
					n1 = AppGlobals.MinDoubleLimit
					ratio = AppGlobals.MinDoubleLimit
				End If

			Case 2
				searchData(1) = area1 : searchData(2) = area0 : searchData(3) = n1
				searchData(4) = n2 : searchData(5) = ratio : searchData(6) = alpha
				searchData(7) = beta : searchData(8) = settings.AltHypo : searchData(9) = settings.B
				searchData(10) = settings.FPR1 : searchData(11) = settings.FPR2 : searchData(12) = settings.DataType

				' The same search for n2, chosen by selector 3, with n1 held fixed.
				n2 = ExactOddsMath.BrentRootWithLogging(3, 1, 2.0, AppGlobals.RowHeight, 1.0, searchData, settings.MaxIters, panel)

				beta = searchData(13)
				If n2 > 0 Then
					ratio = n2 / n1
				Else
					n2 = AppGlobals.MinDoubleLimit
					ratio = AppGlobals.MinDoubleLimit
				End If

		End Select
	End Sub


End Module
End Namespace
