' Computes group sizes, critical values and power for comparing two proportions, taking its inputs
' from one column of a table. ComputeProportionResults reads the column and fills n1 and n2
' through ComputeProportionInterval. It then passes those sizes to ComputePowerBounds, so the
' interval step must run first. ComputeTestStatistic turns sizes, an effect or margin, and limits
' into power and beta. All values move through ByRef parameters, and settings.TestType and
' settings.AltHypo choose the branch in each routine.
Imports System.Math

Namespace Charting
Module ProportionMath

	''' <summary>
	''' Turns the entered size, plus either a second size (useRatio 0) or a ratio, into group sizes.
	''' With continuityCorrection 0 the adjusted and base sizes are equal. Otherwise the base sizes
	''' keep the uncorrected values and the adjusted ones are shrunk by the correction. Sizes
	''' derived by rounding up are clamped to at least 1.
	''' </summary>
	Public Sub ComputeProportionInterval( _
		ByRef continuityCorrection As Integer, _
		ByRef correctionType As Integer, _
		ByRef useRatio As Integer, _
		ByRef sampleSize As Double, _
		ByRef proportion0 As Double, _
		ByRef proportion1 As Double, _
		ByRef ratioOrN2 As Double, _
		ByRef adjustedN1 As Double, _
		ByRef adjustedN2 As Double, _
		ByRef baseN1 As Double, _
		ByRef baseN2 As Double _
		)

		Dim difference, ratio As Double

		Select Case continuityCorrection
			Case 0
				adjustedN1 = sampleSize
				Select Case useRatio
					Case 0
						adjustedN2 = ratioOrN2
					Case Else
						' Abs(Int(-x)) rounds a positive x up: 10 * 1.25 = 12.5 gives Int(-12.5) =
						' -13 and so 13.
						adjustedN2 = Abs(Int(-adjustedN1 * ratioOrN2))
				End Select
				If (adjustedN2 < 1) Then
					adjustedN2 = 1
				End If
				baseN1 = adjustedN1
				baseN2 = adjustedN2

			Case Else
				baseN1 = sampleSize
				Select Case useRatio
					Case 0
						adjustedN2 = ratioOrN2
						If (adjustedN2 <= 0) Then
							adjustedN2 = 1
						End If
						ratio = adjustedN2 / sampleSize
						baseN2 = adjustedN2
					Case Else
						ratio = ratioOrN2
						baseN2 = Abs(Int(-baseN1 * ratio))
						If (baseN2 < 1) Then
							baseN2 = 1
						End If
				End Select

				difference = Abs((proportion1 - proportion0))

				If (difference > 0) Then
					' With sampleSize 100, ratio 1 and difference 0.1 this is 100 - 2 / 0.2 = 90,
					' and the squaring step below then gives 90 * 90 / 100 = 81 for both groups. A
					' zero difference uses the formula with the difference taken as 1.
					adjustedN1 = (sampleSize - ((ratio + 1) / (2 * ratio * difference)))
				Else
					adjustedN1 = (sampleSize - ((ratio + 1) / (2 * ratio)))
				End If

				' SET MINIMUM SAMPLE SIZE TO 1

				If (adjustedN1 < 0) Then
					adjustedN1 = 0
				End If
				' Squares the reduced size, divides by the entered size and rounds up. The clamp
				' to 0 above keeps a large negative reduction from turning positive when squared.
				adjustedN1 = Abs(Int(-adjustedN1 * adjustedN1 / sampleSize))
				If (adjustedN1 < 1) Then
					adjustedN1 = 1
				End If
				adjustedN2 = Abs(Int(-adjustedN1 * ratio))
				If (adjustedN2 < 1) Then
					adjustedN2 = 1
				End If

		End Select

	End Sub

	Public Sub ComputeTestStatistic( _
		ByRef proportion1 As Double, _
		ByRef proportion2 As Double, _
		ByRef n1 As Double, _
		ByRef n2 As Double, _
		ByRef margin As Double, _
		ByRef effect As Double, _
		ByRef lowerLimit As Double, _
		ByRef upperLimit As Double, _
		ByRef power As Double, _
		ByRef beta As Double, _
		ByRef settings As SampleSizeTypes.PassProp2Type _
		)

		Dim unpooledSE, pooled, lowerCdf, upperCdf, pooledSE As Double

		Select Case settings.TestType
			Case 1
				Dim scale = Math.Sqrt((1 / n1) + (1 / n2))
				Dim zScore As Double

				Select Case settings.AltHypo
					Case 1
						zScore = effect / scale
						power = SpecialFunctions2.NormalCdf(zScore)
						beta = (1 - power)

					Case 2
						zScore = effect / scale
						beta = SpecialFunctions2.NormalCdf(zScore)
						power = (1 - beta)

					Case Else
						Dim upperZ = upperLimit / scale
						Dim lowerZ = lowerLimit / scale

						' The swap keeps upperZ at or above lowerZ, so the difference of the two
						' CDF values is not negative.
						If upperZ < lowerZ Then SpecialFunctions.SwapDoubleValues(upperZ, lowerZ)

						lowerCdf = SpecialFunctions2.NormalCdf(lowerZ)
						upperCdf = SpecialFunctions2.NormalCdf(upperZ)
						power = upperCdf - lowerCdf
						beta = 1 - power
				End Select

			Case Else
				' The margin multiplies the pooled standard error as a plus-or-minus bound, so its
				' sign is dropped. Being ByRef, the caller's value becomes positive too.
				margin = Math.Abs(margin)

				pooled = ((n1 * proportion1) + (n2 * proportion2)) / (n1 + n2)
				pooledSE = Math.Sqrt(pooled * (1 - pooled) * ((1 / n1) + (1 / n2)))
				unpooledSE = Math.Sqrt((proportion1 * (1 - proportion1)) / n1 + (proportion2 * (1 - proportion2)) / n2)

				Select Case settings.AltHypo
					Case 1
						beta = SpecialFunctions2.NormalCdf(((-margin * pooledSE) - (proportion1 - proportion2)) / unpooledSE)
						power = (1 - beta)

					Case 2
						power = SpecialFunctions2.NormalCdf(((margin * pooledSE) - (proportion1 - proportion2)) / unpooledSE)
						beta = (1 - power)
					Case Else
						' Sums the probability below the lower bound and above the upper bound,
						' each measured on the unpooled standard error.
						beta = SpecialFunctions2.NormalCdf(((-margin * pooledSE) - (proportion1 - proportion2)) / unpooledSE) +
							1 - SpecialFunctions2.NormalCdf(((margin * pooledSE) - (proportion1 - proportion2)) / unpooledSE)
						power = (1 - beta)
				End Select

		End Select

	End Sub

	Public Sub ComputePowerBounds( _
		ByRef alpha As Double, _
		ByRef tailAlpha As Double, _
		ByRef proportion1 As Double, _
		ByRef proportion2 As Double, _
		ByRef n1 As Double, _
		ByRef n2 As Double, _
		ByRef zCritical As Double, _
		ByRef center As Double, _
		ByRef lowerLimit As Double, _
		ByRef upperLimit As Double, _
		ByRef settings As SampleSizeTypes.PassProp2Type _
		)

		Dim scale As Double

		' AltHypo 1 uses 1 - alpha, AltHypo 2 uses alpha, and any other value splits alpha over
		' two tails, so alpha 0.05 gives 0.025.
		Select Case settings.AltHypo
			Case 1
				tailAlpha = 1 - alpha
			Case 2
				tailAlpha = alpha
			Case Else
				tailAlpha = alpha / 2
		End Select

		zCritical = SpecialFunctions2.NormalQuantileIterative(tailAlpha)

		' For any TestType other than 1, only tailAlpha and zCritical are set; center and the
		' limits keep their incoming values.
		If settings.TestType = 1 Then
			scale = Math.Sqrt((1 / n1) + (1 / n2))

			Select Case settings.AltHypo
				Case 1, 2
					center = SpecialFunctions.ArcTangentSqrt(proportion1) - SpecialFunctions.ArcTangentSqrt(proportion2) + zCritical * scale
				Case Else
					center = SpecialFunctions.ArcTangentSqrt(proportion1) - SpecialFunctions.ArcTangentSqrt(proportion2)
					upperLimit = center + zCritical * scale
					lowerLimit = center - zCritical * scale
					' A negative zCritical gives reversed limits, and the swap restores lowerLimit
					' <= upperLimit.
					If lowerLimit > upperLimit Then
						SpecialFunctions.SwapDoubleValues(lowerLimit, upperLimit)
					End If
			End Select
		End If

	End Sub

	Public Sub ComputeProportionResults( _
		ByRef statusCode As Integer, _
		ByRef errorCode As Integer, _
		ByRef column As Integer, _
		ByRef resultValue1 As Double, _
		ByRef resultValue2 As Double, _
		ByRef proportion1 As Double, _
		ByRef proportion2 As Double, _
		ByRef alpha As Double, _
		ByRef power As Double, _
		ByRef n1 As Double, _
		ByRef n2 As Double, _
		ByRef sampleSize As Double, _
		ByRef table As Double(,), _
		ByRef beta As Double, _
		ByRef zCritical As Double, _
		ByRef center As Double, _
		ByRef lowerLimit As Double, _
		ByRef upperLimit As Double, _
		ByRef settings As SampleSizeTypes.PassProp2Type _
		)

		Dim tailAlpha, baseN1, baseN2 As Double
		statusCode = 0
		errorCode = 0
		proportion1 = table(1, column)
		proportion2 = table(2, column)
		alpha = table(3, column)
		power = table(4, column)
		sampleSize = table(5, column)

		If (sampleSize < 1) Then
			sampleSize = 1
		End If

		' Row 6 of the column is the second size or the ratio, as settings.UseR selects. The
		' interval step divides by sampleSize, hence the clamp above. baseN1 and baseN2 stay local
		' and are dropped.
		ComputeProportionInterval(settings.CC, settings.CC1, settings.UseR, sampleSize, proportion1, proportion2, table(6, column), n1, n2, baseN1, baseN2)
		beta = 1 - power
		ComputePowerBounds(alpha, tailAlpha, proportion1, proportion2, n1, n2, zCritical, center, lowerLimit, upperLimit, settings)

		resultValue1 = AppGlobals.MinDoubleLimit
		resultValue2 = AppGlobals.MinDoubleLimit
	End Sub

End Module
End Namespace
