' Gamma-family probability routines, built around RegularizedGammaP. That function picks a power
' series below shape + 1 and a continued fraction above it, then clamps the result to [0, 1]; the
' chi-square, noncentral chi-square and scaled gamma functions all reduce to it. The quantile
' functions invert a monotone CDF by stepping out from 1 to bracket the target and then bisecting
' until the CDF is within AppGlobals.MaxValue of it. The module-level LogGamma and Digamma
' evaluate digamma and trigamma by recurrence plus asymptotic series, and InverseGamma bisects on
' LogGamma. Weibull, logistic, extreme-value, Poisson and negative binomial functions are
' closed-form or direct sums. Invalid input returns sentinels such as 0, 999 or
' AppGlobals.MinDoubleLimit rather than raising.
Imports System.Math

Namespace Charting
Partial Module SpecialFunctions2
	''' <summary>
	''' Inverts SeriesProbability for a target probability by secant steps. ApproximateQuantile
	''' supplies the starting point and a second guess, and the loop allows up to 19 more
	''' evaluations. The result is the latest secant estimate.
	''' </summary>
	Public Function BrentInverseSolve(ByRef prob As Double, ByRef df As Integer, ByRef param As Double) As Double

		Dim diffLow, diffHigh As Double
		Dim iteration As Integer
		Dim maxIterations As Integer = 20
		Dim probLow As Double
		Dim probHigh As Double
		Dim tolerance As Double = 0.000001
		Dim valueLow, valueHigh, estimate As Double
		Dim result As Double = 0
		Dim dfValue, seriesResult As Double
		Dim invalid As Boolean

		estimate = 0
		' Out-of-range param or df returns 0, while a prob outside [0, 1] returns the
		' MinDoubleLimit sentinel instead.
		invalid = param < 1 Or df < 2
		If invalid Then
			Return result
		End If
		invalid = prob < 0 Or prob > 1.0#
		If invalid Then
			result = AppGlobals.MinDoubleLimit
			Return result
		End If

		'   These are the interval endpoints
		valueLow = ApproximateQuantile(prob, df, param)
		' dfValue carries df into SeriesProbability as a Double. Whatever it holds afterwards is
		' written back into the ByRef df, so the caller's variable is updated too.
		dfValue = df
		seriesResult = SeriesProbability(valueLow, dfValue, param)
		df = dfValue
		probLow = seriesResult
		estimate = valueLow
		result = valueLow
		' If the first guess already matches within 1E-6, it is returned without any secant steps.
		If Abs(probLow - prob) < tolerance Then
			Return result
		End If

		'   Now calculate a third value, inside the interval
		If probLow > prob Then
			' When the first guess overshoots, the second target is placed past prob by three
			' quarters of the gap. For prob 0.5 and probLow 0.6 this gives 0.875 − 0.45 = 0.425.
			probHigh = 1.75 * prob - 0.75 * probLow
		End If
		If probLow < prob Then
			' When the first guess undershoots, the step is scaled by the remaining room (1 −
			' prob)/(1 − probLow). For prob 0.5 and probLow 0.4 this gives 0.5 + 0.1·0.5/0.6·0.75
			' = 0.5625. probLow < prob ≤ 1 here, so the divisor is never zero.
			probHigh = prob + (prob - probLow) * (1.0 - prob) / (1.0 - probLow) * 0.75
		End If
		' Clamps the second target into [0, 0.9999999] so ApproximateQuantile gets a valid
		' probability.
		If probHigh < 0 Then
			probHigh = 0
		End If
		If probHigh > 1 Then
			probHigh = 0.9999999
		End If

		valueHigh = ApproximateQuantile(probHigh, df, param)
		For iteration = 2 To maxIterations
			dfValue = df
			seriesResult = SeriesProbability(valueHigh, dfValue, param)
			df = dfValue
			probHigh = seriesResult
			diffLow = probLow - prob
			diffHigh = probHigh - prob
			' This is the zero of the line through (valueLow, diffLow) and (valueHigh, diffHigh).
			' If the two residuals are equal, the previous estimate is kept rather than dividing
			' by zero.
			If (diffHigh - diffLow) <> 0 Then
				estimate = (diffHigh * valueLow - diffLow * valueHigh) / (diffHigh - diffLow)
			End If
			result = estimate
			' The point with the smaller residual becomes the retained endpoint, so valueLow
			' always holds the best point found so far.
			If Abs(diffLow) >= Abs(diffHigh) Then
				valueLow = valueHigh
				probLow = probHigh
			End If
			' The stopping test uses the retained point with a looser 5E-6 tolerance, but the
			' function returns the new estimate set just above.
			If Abs(probLow - prob) < 5 * tolerance Then
				Exit For
			End If
			valueHigh = estimate
			result = estimate
		Next iteration

		Return result
	End Function
	''' <summary>
	''' Regularized lower incomplete gamma P(shape, x). For x ≤ 0 or shape = 0, p keeps its default
	''' 0, so the result is 0.
	''' </summary>
	Public Function RegularizedGammaP(ByRef x As Double, ByRef shape As Double) As Double

		Dim p, result As Double
		' Near the mean the series' terms fall off over about 8 standard deviations (8 * Sqrt(shape) terms):
		' 1000 cut a shape of 1E5 short (Pr(X <= 1E5) = 0.49963 for 0.50042); 100000 cover shapes to about 1E8.
		Dim maxIterations As Integer = 100000

		' The series converges quickly for x below shape + 1, and the continued fraction does so
		' above it. The continued fraction yields the upper tail, hence 1 minus it.
		If (x <= 0) Or (shape = 0) Then
			result = 0
		ElseIf x < shape + 1.0# Then
			'   For small x, use series expansion
			p = GammaSeriesLower(shape, x, maxIterations)
		Else
			'   For larger x, use continued fraction
			p = 1.0# - GammaContinuedFraction(shape, x, maxIterations)
		End If
		' Clamping keeps rounding in either method from giving a probability outside [0, 1].
		If p > 1.0# Then
			p = 1
		End If
		If p < 0 Then
			p = 0
		End If
		result = p

		Return result
	End Function
	''' <summary>
	''' Brackets the root starting from 1, stepping up by stepSize or halving down, then bisects.
	''' One iteration count of at most 4000 covers both phases. prob &lt;= 0 gives 0, and prob &gt; 1
	''' gives 999.
	''' </summary>
	Public Function GammaQuantile(ByRef prob As Double, ByRef shape As Double) As Double

		Dim result As Double
		Dim iterations As Integer
		Dim maxIterations As Integer = 4000
		Dim probCurrent, current, stepSize, upper As Double
		Dim lower As Double
		' The step grows with shape, so large shapes bracket in few probes: shape 600 steps by
		' 100, while any shape below 100 steps by 15.
		If shape < 100 Then
			stepSize = 15.0#
		Else
			stepSize = shape / 6.0#
		End If

		iterations = 0
		current = 1.0#
		If prob <= 0 Then
			result = 0
			Return result
		End If

		If prob > 1.0# Then
			result = 999
			Return result
		End If

		probCurrent = RegularizedGammaP(current, shape)
		iterations = iterations + 1
		If probCurrent < prob Then
			' While stepping up, lower stays at 1 and upper moves to each new probe at 1 + 2·step,
			' 1 + 3·step, and so on. The bisection therefore starts from [1, first probe with P ≥
			' prob].
			lower = current
			upper = current + stepSize
			Do While (probCurrent < prob) And iterations <= maxIterations
				current = upper + stepSize
				probCurrent = RegularizedGammaP(current, shape)
				iterations = iterations + 1
				upper = current
			Loop
		ElseIf probCurrent > prob Then
			' While halving down, upper stays at 1 and lower follows each halved probe. The
			' bisection starts from [first probe with P ≤ prob, 1].
			upper = current
			lower = current
			Do While (probCurrent > prob) And iterations <= maxIterations
				current = lower * 0.5
				probCurrent = RegularizedGammaP(current, shape)
				iterations = iterations + 1
				lower = current
			Loop
		Else
			upper = current
			lower = current
		End If

		' Bisection shares the iteration count with the bracketing loops, so a long bracketing
		' phase leaves fewer bisection steps. An exact hit collapses the interval onto current.
		Do While (Abs(prob - probCurrent) > AppGlobals.MaxValue) And (iterations <= maxIterations)
			current = (upper + lower) / 2.0#
			probCurrent = RegularizedGammaP(current, shape)
			iterations = iterations + 1
			If (probCurrent < prob) Then
				lower = current
			ElseIf (probCurrent > prob) Then
				upper = current
			Else
				lower = current
				upper = current
			End If
		Loop
		result = current

		Return result
	End Function
	''' <summary>
	''' Sums x^n/(shape(shape+1)…(shape+n)) until a term drops below AppGlobals.MaxValue relative to
	''' the sum, then multiplies by x^shape·e^−x/exp(SpecialFunctions.LogGamma(shape)). x must be
	''' positive for Log(x).
	''' </summary>
	Public Function GammaSeriesLower(ByRef shape As Double, ByRef x As Double, ByRef maxIterations As Integer) As Double

		'   Series expansion for the incomplete gamma function
		Dim denominator, result As Double
		Dim logGammaShape As Double = SpecialFunctions.LogGamma(shape)
		Dim iteration As Integer
		Dim sum, term As Double

		denominator = shape
		sum = 1.0# / shape
		term = sum
		iteration = 1
		Do
			iteration = iteration + 1
			denominator = denominator + 1.0#
			' For shape 1 and x 0.5, the terms run 1, 0.25, 0.0417, … to a sum of about 1.2974.
			' Times 0.5·e^−0.5 = 0.3033, this gives 0.3935 = 1 − e^−0.5, with Γ(1) = 1.
			term = term * x / denominator
			sum = sum + term
		Loop Until (Abs(term) < Abs(sum) * AppGlobals.MaxValue) Or (iteration > maxIterations)

		result = sum * Exp(0 - x + shape * Log(x) - logGammaShape)

		Return result
	End Function
	''' <summary>
	''' Evaluates the continued fraction for the upper tail through two running recurrences
	''' (numerator and denominator). Both are multiplied by scale = 1/numerator each step so they
	''' cannot overflow. estimate = denominator/numerator is the current convergent.
	''' </summary>
	Public Function GammaContinuedFraction(ByRef shape As Double, ByRef x As Double, ByRef maxIterations As Integer) As Double

		'   continued fraction for the incomplete gamma function
		Dim prevNumerator, numerator, termIndex, shapeDiff, weightedIndex, prevDenominator, denominator, scale, estimate, result As Double
		Dim logGammaShape As Double = SpecialFunctions.LogGamma(shape)
		Dim previousEstimate As Double = 0
		Dim iteration As Integer
		prevNumerator = 1.0#
		numerator = x
		prevDenominator = 0

		denominator = 1.0#
		scale = 1.0#

		For iteration = 1 To maxIterations
			termIndex = iteration
			shapeDiff = termIndex - shape
			prevNumerator = (numerator + prevNumerator * shapeDiff) * scale
			prevDenominator = (denominator + prevDenominator * shapeDiff) * scale
			weightedIndex = termIndex * scale
			numerator = x * prevNumerator + weightedIndex * numerator
			denominator = x * prevDenominator + weightedIndex * denominator
			' A zero numerator skips rescaling and the convergence test for that step. If it is
			' never nonzero, estimate stays 0 and the result is 0.
			If numerator <> 0 Then
				scale = 1.0# / numerator
				estimate = denominator * scale
				If estimate <> 0 Then
					If Abs((estimate - previousEstimate) / estimate) < AppGlobals.MaxValue Then
						Exit For
					End If
				End If
				previousEstimate = estimate
			End If
		Next iteration

		' Same prefactor as GammaSeriesLower. The product is the upper tail that RegularizedGammaP
		' subtracts from 1.
		result = Exp(0 - x + shape * Log(x) - logGammaShape) * estimate
		GammaContinuedFraction = result

		Return GammaContinuedFraction
	End Function
	''' <summary>
	''' Treats scale as the mean of a gamma with the given shape. For shape 2, scale 4 and x 4, it
	''' evaluates P(2, 2) = 1 − 3e^−2 ≈ 0.594. A zero scale falls back to shape·x.
	''' </summary>
	Public Function ScaledGammaCdf(ByRef x As Double, ByRef shape As Double, ByRef scale As Double) As Double

		'-----------------------------------------------------------------
		'Find the gamma integral from 0 to given z
		'-----------------------------------------------------------------
		Dim scaledX As Double
		If (scale <> 0) Then
			scaledX = shape * x / scale
		Else
			scaledX = shape * x
		End If

		Return RegularizedGammaP(scaledX, shape)

	End Function
	''' <summary>
	''' Inverse of ScaledGammaCdf: the unit-scale quantile times scale/shape, returned boxed as
	''' Object. A zero shape multiplies by scale alone.
	''' </summary>
	Public Function ScaledGammaQuantile(ByRef prob As Double, ByRef shape As Double, ByRef scale As Double) As Object

		'-----------------------------------------------------------------
		'Find z given the gamma integral from 0 to z
		'-----------------------------------------------------------------
		Dim quantile As Double
		quantile = GammaQuantile(prob, shape)
		If (shape <> 0) Then
			Return quantile * scale / shape
		Else
			Return quantile * scale
		End If
	End Function
	''' <summary>
	''' Despite its name, computes the digamma function ψ(x). It uses ψ(x) = ψ(x+1) − 1/x to raise x
	''' to at least 8.5, then ln x − 1/(2x) minus the even Bernoulli series in 1/x².
	''' </summary>
	Public Function LogGamma(ByRef x As Double) As Double

		'----------------------------------------------------------------
		' Reference: Algorithm AS 103 J. R. Stat. Soc. Series C,
		' vol. 25, pp 396-8 (1976)
		'----------------------------------------------------------------
		Dim series, coef1, coef2, coef3, coef4, coef5 As Double
		Dim coef6, coef7, coef8, coef9 As Double
		'   Use Stirling's series for large x
		coef1 = 1.0# / 12.0#
		coef2 = 1.0# / 120.0#
		coef3 = 1.0# / 252.0#
		coef4 = 1.0# / 240.0#
		coef5 = 5.0# / 660.0#
		coef6 = 691.0# / 32760.0#
		coef7 = 1.0# / 12.0#
		coef8 = 3617.0# / 8160.0#
		coef9 = 43867.0# / 14364.0#
		LogGamma = 0

		Dim value As Double
		value = x
		' Nonpositive input returns 0 instead of a pole value.
		If value <= 0 Then
			LogGamma = 0
			Exit Function
		End If

		'   Perform recursion until x>= 8.5
		Dim invValue As Double
		' For x ≤ 1 it recurses once on x + 1. For example, ψ(1) = ψ(2) − 1 = 0.4228 − 1 =
		' −0.5772.
		If value <= 1 Then
			LogGamma = LogGamma(value + 1) - 1.0# / value
			Exit Function

		End If

		LogGamma = 0
		While value < 8.5
			LogGamma = LogGamma - 1.0# / value
			value = value + 1.0#
		End While

		invValue = 1.0# / value
		LogGamma = LogGamma + Log(value) - 0.5 * invValue
		invValue = invValue * invValue
		' The nested form evaluates the alternating series from the innermost coefficient outward,
		' one power of 1/x² per level.
		series = coef7 - invValue * (coef8 - invValue * coef9)
		series = coef5 - invValue * (coef6 - invValue * series)
		series = coef3 - invValue * (coef4 - invValue * series)
		LogGamma = LogGamma - invValue * (coef1 - invValue * (coef2 - invValue * series))
		Return LogGamma

	End Function
	''' <summary>
	''' Bisects on the digamma values from LogGamma, which increase with x.
	''' </summary>
	Public Function InverseGamma(ByRef value As Double) As Double

		'-------------------------------------------------------
		'returns the inverse of the digamma
		'function at x. Uses bisection to get the inverse. Since
		'the digamma is monotonic this works well.
		'-------------------------------------------------------
		Dim current As Double
		Dim iteration As Integer
		Dim result, threshold As Double
		Dim maxIterations As Integer
		Dim upper, lower, tolerance, midpoint As Double
		maxIterations = 1000
		' 0.422784335098467 is ψ(2). Targets below it lie in (0, 2), and the rest lie above 2.
		threshold = 0.422784335098467
		tolerance = AppGlobals.Epsilon10
		If value < threshold Then
			lower = 0.0#
			upper = 2.0#
		ElseIf value < 700 Then
			lower = 2.0#
			' ψ(x) is close to ln x, so e^value + 10 exceeds the root.
			upper = Exp(value) + 10
		Else
			' At 700 and above, Exp(value) would come near the Double overflow limit, so a fixed
			' 1E300 is returned without searching.
			result = 1.0E+300
			GoTo FINIS
		End If

		iteration = 0
		' Stops when the midpoint's digamma is within Epsilon10 of the target, or after 1000
		' halvings.
		Do
			iteration = iteration + 1
			midpoint = (lower + upper) / 2
			current = LogGamma(midpoint)
			If current < value Then
				lower = midpoint
			Else
				upper = midpoint
			End If
		Loop Until Abs(current - value) < tolerance Or iteration > maxIterations
		result = midpoint
FINIS:
		InverseGamma = result

		Return InverseGamma
	End Function
	''' <summary>
	''' Despite its name, computes the trigamma function ψ′(x). It uses ψ′(x) = ψ′(x+1) + 1/x² to
	''' raise x to at least 5, then the asymptotic series 1/x + 1/(2x²) + Σ B₂ₖ/x^(2k+1).
	''' Nonpositive x returns 0.
	''' </summary>
	Public Function Digamma(ByRef x As Double) As Double

		'----------------------------------------------------------------
		' Reference: Algorithm AS 121 J. R. Stat. Soc. Series C,
		' vol. 27, pp 364-6 (1978)
		'----------------------------------------------------------------
		Dim series As Double
		Dim coef1, coef2, coef3, coef4, coef5, coef6, coef7, coef8 As Double
		Dim coef9, invSquare As Double

		coef1 = 1.0# / 6.0#
		coef2 = -1.0# / 30.0#
		coef3 = 1.0# / 42.0#
		coef4 = coef2
		coef5 = 5.0# / 66.0#
		coef6 = -691.0# / 2730.0#
		coef7 = 7.0# / 6.0#
		coef8 = -3617.0# / 510.0#
		coef9 = 43867.0# / 798.0#
		Digamma = 0
		If x <= 0 Then
			Exit Function
		End If

		Dim value As Double
		value = x
		If value < 1 Then
			Digamma = Digamma(1.0# + value) + 1.0# / (value * value)
			Exit Function
		End If

		Digamma = 0
		' For x = 1, the loop adds 1 + 1/4 + 1/9 + 1/16 ≈ 1.4236 and the series gives ψ′(5) ≈
		' 0.2213. Their sum, 1.6449, equals π²/6.
		Do While value < 5
			Digamma = Digamma + 1.0# / (value * value)
			value = value + 1.0#
		Loop

		invSquare = 1.0# / (value * value)
		series = coef7 + invSquare * (coef8 + invSquare * coef9)
		series = coef5 + invSquare * (coef6 + invSquare * series)
		series = coef3 + invSquare * (coef4 + invSquare * series)
		series = coef1 + invSquare * (coef2 + invSquare * series)
		Digamma = Digamma + 0.5 * invSquare + (1.0# + invSquare * series) / value
		Return Digamma
	End Function
	Public Function ChiSquareCdf(ByRef chiSquare As Double, ByRef df As Double) As Double

		'**   NOTE: Calculates alpha/2 and beta/2.  It's more efficient that way
		Dim result As Double
		Dim halfDf, halfChiSquare As Double
		' Chi-square with df degrees of freedom is gamma with shape df/2 at chiSquare/2. For
		' chiSquare 2 and df 2, this is P(1, 1) = 1 − e^−1 ≈ 0.632.
		If (chiSquare > 0) And (df > 0) Then
			halfDf = df / 2
			halfChiSquare = chiSquare / 2
			result = RegularizedGammaP(halfChiSquare, halfDf)
		Else
			result = 0
		End If
		ChiSquareCdf = result

		Return ChiSquareCdf
	End Function
	Public Function ChiSquareQuantile(ByRef prob As Double, ByRef df As Double) As Double

		'This routine calculates inverse of important function that is
		'on the average between 0 and 1.  The binary search algorithm
		'is reasonable
		'--------------------------------------------------------------------------------
		Dim result, halfDf As Double
		halfDf = df / 2
		If prob <= 0 Then
			result = 0
			Return result
		End If
		' The endpoints return fixed values, 0 and 99999999, because the bracketing search cannot
		' reach them.
		If prob >= 1.0# Then
			result = 99999999
			Return result
		End If
		' Doubling the gamma quantile undoes the halving in ChiSquareCdf. For prob 0.632 and df 2,
		' GammaQuantile(0.632, 1) ≈ 1, giving 2.
		result = 2 * GammaQuantile(prob, halfDf)
		Return result
	End Function
	''' <summary>
	''' Poisson mixture of central chi-square CDFs. Weight j is e^−λ/2·(λ/2)^j/j! with λ =
	''' noncentrality, applied to the CDF at df + 2j degrees of freedom. Both the weights and the
	''' CDF decrements are built in logs.
	''' </summary>
	Public Function NoncentralChiSquareCdf(ByRef chiSquare As Double, ByRef df As Double, ByRef noncentrality As Double) As Double
		'------------------------------------------------------------------------------------
		'Find chi-square p.value given degree of freedom and observed chi-square
		'------------------------------------------------------------------------------------
		Dim started As Integer
		Dim halfDf, halfDfMinusOne, halfLambda, logGammaHalfDf, logHalfLambda, logPoisson, logTerm, logChiSquare, maxTerms As Double
		Dim poissonWeight, centralCdf, term, total As Double

		If (chiSquare <= 0) Or (df <= 0) Then
			NoncentralChiSquareCdf = 0
			Exit Function

		End If

		' With no noncentrality, the mixture has a single term, so the central CDF is used
		' directly.
		If noncentrality <= 0.0# Then
			NoncentralChiSquareCdf = ChiSquareCdf(chiSquare, df)
			Exit Function

		End If

		maxTerms = 30000.0#      ' maximum number of terms
		halfLambda = noncentrality / 2.0#
		halfDf = df / 2.0#
		logPoisson = 0 - halfLambda
		logHalfLambda = Log(halfLambda)
		poissonWeight = Exp(logPoisson)

		centralCdf = ChiSquareCdf(chiSquare, df)
		logGammaHalfDf = SpecialFunctions.LogGamma(halfDf)
		halfDfMinusOne = halfDf - 1.0#
		logChiSquare = Log(chiSquare)
		' Log of (x/2)^(df/2−1)·e^−x/2/exp(SpecialFunctions.LogGamma(df/2)), the starting
		' decrement for stepping the central CDF up by two degrees of freedom.
		logTerm = halfDfMinusOne * (logChiSquare - Log(2.0#)) - chiSquare / 2.0# - logGammaHalfDf
		term = Exp(logTerm)
		total = poissonWeight * centralCdf
		started = 0
		Dim termIndex As Double
		For termIndex = 1 To maxTerms
			logPoisson = logHalfLambda - Log(termIndex) + logPoisson
			poissonWeight = Exp(logPoisson)
			' Adding ln x − ln(df + 2j − 2) multiplies the decrement by x/(df + 2j − 2).
			' Subtracting it from centralCdf moves that CDF from df + 2j − 2 to df + 2j degrees of
			' freedom.
			logTerm = logTerm + logChiSquare - Log(df + 2.0# * termIndex - 2.0#)
			term = Exp(logTerm)
			centralCdf = -term + centralCdf
			total = total + poissonWeight * centralCdf

			'   This is a sum of positive terms, so we can do this test
			If started = 0 Then
				If poissonWeight > 0 Then
					started = 1
				End If

			ElseIf poissonWeight = 0 Then
				Exit For
			End If
		Next termIndex
		If total < 0 Then
			total = 0
		End If
		If total > 1.0# Then
			total = 1.0#
		End If
		NoncentralChiSquareCdf = total

		Return NoncentralChiSquareCdf
	End Function
	''' <summary>
	''' Same bracket-then-bisect scheme as GammaQuantile, applied to NoncentralChiSquareCdf, with a
	''' 2000-evaluation budget.
	''' </summary>
	Public Function NoncentralChiSquareQuantile(ByRef prob As Double, ByRef df As Double, ByRef noncentrality As Double) As Double

		'------------------------------------------------------------------------------------
		'Find critical value given prob. (p.value) and degree of freedom
		'CHIdf(1-p.value)=Chi
		'------------------------------------------------------------------------------------
		Dim iterations, maxIterations As Integer
		Dim probCurrent, current, upper, lower, stepSize As Double
		If (prob <= 0) Or (df <= 0) Then
			NoncentralChiSquareQuantile = 0
			Exit Function
		End If

		If prob > 1.0# Then
			NoncentralChiSquareQuantile = 999999.0#
			Exit Function
		End If
		maxIterations = 2000
		iterations = 0
		current = 1.0#
		probCurrent = NoncentralChiSquareCdf(current, df, noncentrality)
		iterations = iterations + 1
		' The step follows df + noncentrality, which is the distribution's mean: 8 below 100,
		' otherwise one sixth of it.
		stepSize = df + noncentrality
		If stepSize < 100 Then
			stepSize = 8.0#
		Else
			stepSize = stepSize / 6.0#
		End If

		If probCurrent < prob Then
			lower = current
			upper = current + stepSize
			Do While (probCurrent < prob) And iterations <= maxIterations
				current = upper + stepSize
				probCurrent = NoncentralChiSquareCdf(current, df, noncentrality)
				iterations = iterations + 1
				upper = current
			Loop
		ElseIf probCurrent > prob Then
			upper = current
			lower = current
			Do While probCurrent > prob
				current = lower * 0.5
				probCurrent = NoncentralChiSquareCdf(current, df, noncentrality)
				iterations = iterations + 1
				lower = current
			Loop
		Else
			upper = current
			lower = current
		End If

		' Bisection stops when the CDF is within AppGlobals.MaxValue of prob or the shared
		' iteration budget is spent.
		Do While (Abs(prob - probCurrent) > AppGlobals.MaxValue And (iterations <= maxIterations))
			current = (upper + lower) / 2.0#
			probCurrent = NoncentralChiSquareCdf(current, df, noncentrality)
			iterations = iterations + 1
			If probCurrent < prob Then
				lower = current
			ElseIf probCurrent > prob Then
				upper = current
			Else
				lower = current
				upper = current
			End If

		Loop
		NoncentralChiSquareQuantile = current

		Return NoncentralChiSquareQuantile
	End Function
	''' <summary>
	''' upperTail = 0 gives P(X ≤ count). Any other value gives P(X ≥ count) as 1 − P(X ≤ count −
	''' 1). Terms are built as e^−mean·mean^k/k! in logs.
	''' </summary>
	Public Function PoissonCdf(ByVal upperTail As Integer, ByVal count As Double, ByVal mean As Double) As Double

		'---------------------------------------------------------------------
		' Reference: Algorithm AS 228 Appl. Statist. Vol. 36
		'---------------------------------------------------------------------
		Dim lastCount, logTerm, logMean As Double
		Dim total As Double
		If mean <= 0.0# Then
			Return 0
		End If
		If count < 0 Then
			Return 0
		End If
		logMean = Log(mean)
		total = 0.0#
		' For mean 2 and count 1, the lower tail is e^−2(1 + 2) ≈ 0.406. The upper tail sums only
		' k = 0, giving 1 − e^−2 ≈ 0.865. Upper with count 0 sums nothing and returns 1.
		If upperTail = 0 Then
			lastCount = count
		Else
			lastCount = count - 1.0#
		End If

		Dim k As Double
		If lastCount >= 0 Then
			' A fractional count is truncated by the loop. Count 2.5 sums k = 0, 1 and 2.
			For k = 0 To lastCount
				If k > 0 Then
					logTerm = logTerm + logMean - Log(k)
				Else
					logTerm = 0 - mean

				End If
				total = total + Exp(logTerm)

			Next k

		End If

		If upperTail <> 0 Then
			total = 1.0# - total
		End If
		If total < 0 Then
			total = 0
		End If
		If total > 1.0# Then
			total = 1.0#
		End If
		Return total

	End Function
	''' <summary>
	''' The lower tail returns the smallest k whose cumulative probability exceeds prob. The upper
	''' tail returns the smallest m with P(X ≥ m) &lt; prob. Both scans stop at
	''' AppGlobals.RowHeight.
	''' </summary>
	Public Function PoissonQuantile(ByVal upperTail As Integer, ByVal prob As Double, ByVal mean As Double) As Double
		'-----------------------------------------------------------------------
		'  Algorithm AS 228 Appl.Statist. (1987) Vol. 36
		'-----------------------------------------------------------------------------
		Dim result As Double = 0
		Dim k, target As Double
		Dim logMean, logTerm, cumulative As Double

		If upperTail = 0 Then
			target = prob
			logMean = Log(mean)
			logTerm = 0.0# - mean
			cumulative = Exp(logTerm)
			' For mean 2 and prob 0.5, the cumulative values run 0.135, 0.406, 0.677, so k = 2 is
			' returned.
			If cumulative > target Then
				result = 0
			Else
				result = 1.0#
				For k = 1 To AppGlobals.RowHeight
					logTerm = logTerm + logMean - Log(k)
					cumulative = cumulative + Exp(logTerm)
					If cumulative > target Then
						result = k
						Exit For
					End If
				Next k
			End If
		Else
			' F(k) > 1 − prob is the same as P(X ≥ k + 1) < prob, hence the +1 below. For mean 2
			' and prob 0.5, k = 2 is reached and 3 is returned.
			target = 1.0# - prob
			For k = 0 To AppGlobals.RowHeight
				If k = 0 Then
					logMean = Log(mean)
					logTerm = 0.0# - mean
					cumulative = Exp(logTerm)
				Else
					logTerm = logTerm + logMean - Log(k)
					cumulative = cumulative + Exp(logTerm)
				End If
				result = k
				If cumulative > target Then
					Exit For
				End If
			Next k
			result = result + 1
		End If
		If result < 0 Then
			result = 0
		End If
		PoissonQuantile = result
		Return PoissonQuantile

	End Function
	''' <summary>
	''' Rate form 1 − exp(−(rate·x)^shape). Any nonpositive rate or shape, or negative x, returns
	''' MinDoubleLimit. For rate 0.5, shape 2 and x 2, it gives 1 − e^−1 ≈ 0.632.
	''' </summary>
	Public Function WeibullCdf(ByRef x As Double, ByRef rate As Double, ByRef shape As Double) As Double

		'This function calculates the distribution function for the
		'Weibull distribution
		'-----------------------------------------------------------------------

		If rate <= 0.0# Then
			WeibullCdf = AppGlobals.MinDoubleLimit
		ElseIf shape <= 0.0# Then
			WeibullCdf = AppGlobals.MinDoubleLimit
		ElseIf x < 0.0# Then
			WeibullCdf = AppGlobals.MinDoubleLimit
		ElseIf shape = 1.0# Then
			WeibullCdf = 1.0# - System.Math.Exp(0 - rate * x)
		Else
			WeibullCdf = 1.0# - System.Math.Exp(0 - System.Math.Pow(rate * x, shape))
		End If
	End Function
	''' <summary>
	''' Inverse of WeibullCdf: (−ln(1 − prob))^(1/shape)/rate, so 0.632 with rate 0.5 and shape 2
	''' maps back to 2. prob = 1 is excluded because ln 0 is unbounded.
	''' </summary>
	Public Function WeibullQuantile(ByRef prob As Double, ByRef rate As Double, ByRef shape As Double) As Double

		If (rate <= 0.0#) Then
			WeibullQuantile = AppGlobals.MinDoubleLimit
		ElseIf (shape <= 0.0#) Then
			WeibullQuantile = AppGlobals.MinDoubleLimit

		ElseIf (prob < 0.0#) Or (prob >= 1.0#) Then
			WeibullQuantile = AppGlobals.MinDoubleLimit
		ElseIf shape = 1.0# Then
			WeibullQuantile = (-Log(1.0# - prob)) / rate
		Else
			WeibullQuantile = (-Log(1.0# - prob)) ^ (1.0# / shape) / rate
		End If

		Return WeibullQuantile
	End Function
	Public Function LogisticCdf(ByRef x As Double) As Double

		' Beyond ±300 it returns exactly 1 or 0. At +300 the formula already rounds to 1, and at
		' −300 it would be about 5E−131.
		If x > 300 Then
			LogisticCdf = 1
		ElseIf x < -300 Then
			LogisticCdf = 0
		Else
			LogisticCdf = 1 / (1 + Exp(-x))

		End If
	End Function
	''' <summary>
	''' The endpoints clamp to ±20 instead of infinities. LogisticCdf(20) is within about 2E−9 of 1.
	''' </summary>
	Public Function Logit(ByRef prob As Double) As Double

		'********************************************************************
		'This is the inverse of the logistic function
		'********************************************************************
		If prob <= 0 Then
			Logit = -20.0#
		ElseIf prob >= 1.0# Then
			Logit = 20.0#
		Else
			Logit = Log(prob / (1.0# - prob))
		End If
	End Function
	''' <summary>
	''' Complementary log-log CDF. At 300 and above, exp(−e^x) is already 0 in Double, so 1 is
	''' returned directly.
	''' </summary>
	Public Function ExtremeValueCdf(ByRef x As Double) As Double


		If x < 300 Then
			ExtremeValueCdf = 1.0# - Exp(0 - Exp(x))
		Else
			ExtremeValueCdf = 1.0#
		End If
	End Function
	''' <summary>
	''' For prob 0.632, −ln(1 − prob) ≈ 1 and the result is 0, matching ExtremeValueCdf(0). The
	''' endpoints clamp to ±20.
	''' </summary>
	Public Function LogLogLink(ByRef prob As Double) As Double

		'***********************************************************************
		'This is the inverse of the extreme value function, for
		'the complementary function, use 1 minus the extreme value function
		'***********************************************************************
		If prob <= 0 Then
			LogLogLink = -20.0#
		ElseIf prob >= 1.0# Then
			LogLogLink = 20.0#
		Else
			LogLogLink = Log(0 - Log(1.0# - prob))
		End If
	End Function
	''' <summary>
	''' CDF of failures before the successes-th success, each trial succeeding with probability
	''' prob. Terms grow by the pmf ratio (k + r − 1)/k·(1 − prob) from p^r. Unlike the other sums,
	''' the total is not clamped.
	''' </summary>
	Public Function NegativeBinomialCdf(ByRef count As Double, ByRef successes As Double, ByRef prob As Double) As Double

		'This is to calculate the distribution function for the negative
		'binomial distribution
		'****************************************************************************
		Dim term, logTerm, logFailure, total As Double

		If successes < 1.0# Then
			NegativeBinomialCdf = 0
		ElseIf prob <= 0.0# Then
			NegativeBinomialCdf = 0
		ElseIf prob >= 1.0# Then
			NegativeBinomialCdf = 1
		ElseIf count < 0.0# Then
			NegativeBinomialCdf = 0
		Else
			logFailure = Log(1.0# - prob)
			logTerm = Log(prob) * successes
			term = Exp(logTerm)
			total = term

			If count > 0.0# Then
				Dim k As Double

				' For r = 2, prob 0.5 and count 1, this gives 0.25 + 0.25·2·0.5 = 0.5. A
				' fractional count is truncated by the loop.
				For k = 1 To count
					'This is the log of the negative binomial pdf
					logTerm = logTerm + Log(k + successes - 1.0#) - Log(k) + logFailure
					term = Exp(logTerm)
					total = total + term
				Next k

			End If

			NegativeBinomialCdf = total

		End If



	End Function
End Module
End Namespace
