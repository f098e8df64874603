' Provides standard normal density, distribution and quantile routines, a bivariate normal orthant
' probability, Student t probabilities and quantiles, a robust variance ratio and a shifted
' rejection-region probability. Normal probabilities come from the error function for moderate
' arguments and from the banded log fits of ComputeTailProbabilities beyond them. Quantiles start
' from NormalQuantileApproximation and are then refined by repeated NormalCdf evaluations. The
' Student t routines reduce to the incomplete beta function and fall back to normal routines once
' the degrees of freedom are large. NormalQuantileApproximation keeps its coefficients and
' intermediates in module-level fields, so every caller in the process shares them.
Namespace Charting
    Partial Module SpecialFunctions2
        ''' <summary>
        ''' Coefficients and intermediates of NormalQuantileApproximation, held at module level
        ''' rather than as locals, so their values persist between calls and are shared by all
        ''' callers.
        ''' </summary>
        Private TailCoeff1 As Double
        Private TailCoeff2 As Double
        Private CentralDenomCoeff1 As Double
        Private CentralNumCoeff2 As Double
        Private CentralNumCoeff1 As Double
        Private CentralNumCoeff3 As Double
        Private CentralDenomCoeff3 As Double
        Private ScratchSquare As Double
        Private CentralNumCoeff4 As Double
        Private TailNumCoeff3 As Double
        Private ScratchNumerator As Double
        Private TailDenomCoeff1 As Double
        Private CentralDenomCoeff2 As Double
        Private TailDenomCoeff3 As Double
        Private TailNumCoeff2 As Double
        Private CentralDenomCoeff4 As Double
        Private CenteredProbability As Double

        ''' <summary>
        ''' Standard normal density e^(−x²/2)/√(2π); 0.398942280401433 is 1/√(2π), and −x / 2 * x
        ''' evaluates left to right as −x²/2. At x = 0 it returns 0.3989 and at x = 1 about 0.2420;
        ''' x is passed ByRef but not modified.
        ''' </summary>
        Public Function NormalDensity(ByRef x As Double) As Double
            Dim density As Double
            density = 0.398942280401433 * Math.Exp(-x / 2 * x)
            Return density
        End Function

        ''' <summary>
        ''' Evaluates the standard density at the z-score (x − mean)/standardDeviation. When
        ''' standardDeviation is zero or negative the branch is skipped, no division happens, and
        ''' the unassigned Double returns 0.
        ''' </summary>
        Public Function NormalDensityScaled(ByRef x As Double, ByRef mean As Double, ByRef standardDeviation As Double) As Double
            Dim density As Double
            If (standardDeviation > 0) Then
                Dim z As Double
                z = (x - mean) / standardDeviation
                density = 0.398942280401433 * Math.Exp(-z / 2 * z)
            End If
            Return density
        End Function

        ''' <summary>
        ''' Uses Φ(x) = (1 + erf(x/√2))/2, with 0.707106781186548 as 1/√2; for x = 1, scaled =
        ''' 0.7071, erf ≈ 0.6827 and the result ≈ 0.8413. From |x| = 6.2 on it returns lowerTail
        ''' from the banded tail fit, which after that routine's swap for negative x is the
        ''' lower-tail probability of x itself.
        ''' </summary>
        Public Function NormalCdf(ByRef x As Double) As Double
            Dim probability As Double
            Dim tail As Double
            Dim upperTail As Double
            Dim logTail As Double
            If (Math.Abs(x) < 6.2) Then
                Dim scaled As Double
                scaled = x * 0.707106781186548
                tail = ErrorFunction(scaled)
                probability = (tail + 1) / 2
            Else
                ComputeTailProbabilities(x, tail, upperTail, logTail)
                probability = tail
            End If
            Return probability
        End Function

        ''' <summary>
        ''' Approximates Φ(x) without the error function: t = 1/(1 + 0.2316419·|x|) feeds a
        ''' fifth-degree polynomial that, multiplied by the density, gives the tail beyond |x|. For
        ''' x = 0, t = 1, the coefficients sum to about 1.2533 and 0.3989 × 1.2533 ≈ 0.5. From |x| =
        ''' 7 on the banded tail fit is used instead.
        ''' </summary>
        Public Function NormalCdfApproximation(ByRef x As Double) As Double
            Dim probability As Double
            Dim tail As Double
            Dim upperTail As Double
            Dim logTail As Double
            If (Math.Abs(x) < 7) Then
                Dim absX As Double
                Dim coefficient As Double
                Dim t As Double
                Dim t2 As Double
                Dim t3 As Double
                Dim t4 As Double
                Dim t5 As Double
                Dim density As Double
                If (x >= 0) Then
                    absX = x
                Else
                    absX = -x
                End If
                coefficient = 0.2316419
                t = 1 / (1 + coefficient * absX)
                t2 = t * t
                t3 = t2 * t
                t4 = t3 * t
                t5 = t4 * t
                density = Math.Exp(-x * x / 2) / Math.Sqrt(AppGlobals.TwoPiValue)
                tail = 0.31938153 * t - 0.356563782 * t2 + 1.781477937 * t3
                tail = tail - 1.821255978 * t4 + 1.330274429 * t5
                tail = density * tail
                ' The polynomial gives the tail beyond |x|, so only positive x needs the
                ' complement; zero and negative x return the tail directly.
                If (x > 0) Then
                    probability = 1 - tail
                Else
                    probability = tail
                End If
            Else
                ComputeTailProbabilities(x, tail, upperTail, logTail)
                probability = tail
            End If
            Return probability
        End Function

        ''' <summary>
        ''' Fills the lower tail, upper tail and −log10 of the upper tail for |x| by picking a fit
        ''' band, then swaps the two tails for negative x. In each band up to 500, a ratio of
        ''' polynomials in ln|x| approximates ln(−log10 Q), so negLog10Upper = exp(ratio) and the
        ''' upper tail Q = 10^−negLog10Upper. A NaN argument fails every Is &gt; test and lands in
        ''' the zero case.
        ''' </summary>
        Public Sub ComputeTailProbabilities(ByRef x As Double, ByRef lowerTail As Double, ByRef upperTail As Double, ByRef negLog10Upper As Double)
            Dim denominator As Double
            Dim logX As Double
            Dim logX2 As Double
            Dim logX3 As Double
            Dim numerator As Double
            Dim logX4 As Double

            Dim absX As Double
            absX = Math.Abs(x)
            Select Case (absX)
                ' Beyond 500 the upper tail is taken as exactly 0 and negLog10Upper takes
                ' AppGlobals.MinDoubleLimit instead of a fitted value.
                Case Is > 500
                    lowerTail = 1
                    upperTail = 0
                    negLog10Upper = AppGlobals.MinDoubleLimit
                    Exit Select
                Case Is > 50
                    logX = Math.Log(absX)
                    logX2 = logX * logX
                    logX3 = logX * logX2
                    numerator = -1.52056762193485 + 2.96773441213337 * logX - 1.44382001779369 * logX2 + 0.228231129168052 * _
                        logX3
                    denominator = 1 - 0.634730983769162 * logX + 0.114086977483865 * logX2 + 2.03588440050383E-06 * _
                        logX3
                    negLog10Upper = Math.Exp(numerator / denominator)
                    ' An exactly zero denominator sets the upper tail to 1 instead of raising 10
                    ' to the fitted exponent, which makes the lower tail 0.
                    Select Case (denominator)
                        Case 0
                            upperTail = 1
                            Exit Select
                        Case Else
                            upperTail = 10 ^ -negLog10Upper
                            Exit Select
                    End Select
                    lowerTail = 1 - upperTail
                    Exit Select
                ' Each fit holds for the band it was made for: this one from 5 to 50, the one below
                ' up to 5, past which its error grows (2.7 % of the tail at 7).
                Case Is > 5
                    logX = Math.Log(absX)
                    logX2 = logX * logX
                    logX3 = logX * logX2
                    logX4 = logX * logX3
                    numerator = -0.273089962153085 + 1.00464033418754 * logX - 0.0307512469875223 * logX2 + 0.260803832960317 * _
                        logX3
                    denominator = 1 - 0.111851431336182 * logX + 0.174148530126323 * logX2 - 0.00498463216293608 * _
                        logX3 + 0.00023362658518306 * logX4
                    negLog10Upper = Math.Exp(numerator / denominator)
                    Select Case (denominator)
                        Case 0
                            upperTail = 1
                            Exit Select
                        Case Else
                            upperTail = 10 ^ -negLog10Upper
                            Exit Select
                    End Select
                    lowerTail = 1 - upperTail
                    Exit Select
                ' Also covers |x| below 1, where ln|x| and its powers are negative or alternate in
                ' sign.
                Case Is > 0
                    logX = Math.Log(absX)
                    logX2 = logX * logX
                    logX3 = logX * logX2
                    logX4 = logX * logX3
                    numerator = -0.223702910773072 + 0.920838419910944 * logX - 0.0827689691222387 * logX2 + 0.0238884507017728 * _
                        logX3
                    denominator = 1 - 0.413183133693851 * logX + 0.129619926254674 * logX2 - 0.0151064724493717 * _
                        logX3 + 0.000150258989122557 * logX4
                    negLog10Upper = Math.Exp(numerator / denominator)
                    Select Case (denominator)
                        Case 0
                            upperTail = 1
                            Exit Select
                        Case Else
                            upperTail = 10 ^ -negLog10Upper
                            Exit Select
                    End Select
                    lowerTail = 1 - upperTail
                    Exit Select
                ' Only x = 0 or NaN reaches here: both tails are one half and negLog10Upper is
                ' −SafeLog10(0.5).
                Case Else
                    lowerTail = 0.5
                    upperTail = 0.5
                    negLog10Upper = -SpecialFunctions.SafeLog10(0.5)
            End Select
            ' Mirrors the result for negative x by swapping the tails, using absX as the
            ' temporary, so absX no longer holds |x| afterwards. negLog10Upper is not swapped and
            ' still describes the tail beyond |x|.
            If (x < 0) Then
                absX = lowerTail
                lowerTail = upperTail
                upperTail = absX
            End If
        End Sub

        ''' <summary>
        ''' Thin wrapper over the error-function based NormalCdf, so its results match NormalCdf
        ''' exactly.
        ''' </summary>
        Public Function StandardNormalCdf(ByRef x As Double) As Double
            Dim probability As Double
            probability = NormalCdf(x)
            Return probability
        End Function

        ''' <summary>
        ''' Probability that two standard normal variables with the given correlation both exceed h
        ''' and k. Zero correlation gives the product of the tails and correlations of ±1 use closed
        ''' forms. Otherwise the result is built from the marginal tails plus one Owen's T term per
        ''' nonzero limit, then clamped to [0, 1].
        ''' </summary>
        Public Function BivariateNormalProbability(ByRef h As Double, ByRef k As Double, ByRef correlation As Double) As Double
            Dim twoPi As Double
            Dim sumHK As Double
            Dim result As Double
            Dim precision As Integer
            Dim halfTailH As Double
            Dim halfTailK As Double
            Dim oneMinusR2 As Double
            Dim sqrtOneMinusR2 As Double
            Dim tolerance As Double
            Dim counter As Integer
            Dim angle As Double
            Dim product As Double
            Dim passIndex As Integer
            Dim currentX As Double
            Dim ratio As Double
            Dim doubledTail As Double
            Dim sign As Double
            Dim correction As Double
            Dim absRatioMinusOne As Double
            Dim cdfX As Double
            Dim xSquared As Double
            Dim ratioSquared As Double
            Dim halfX2 As Double
            Dim expTerm As Double
            Dim poissonTerm As Double
            Dim powerTerm As Double
            Dim remainder As Double
            Dim index As Double
            Dim previousIndex As Double
            Dim seriesSum As Double
            Dim limit As Double
            Dim term As Double

            twoPi = AppGlobals.TwoPiValue
            sumHK = h + k
            result = 0
            precision = 15
            ' Half of each upper tail, Φ(−h)/2 and Φ(−k)/2; doubling them later recovers the tails
            ' themselves.
            halfTailH = NormalCdf(-h) / 2
            halfTailK = NormalCdf(-k) / 2
            If (correlation = 0) Then
                ' Independent events: 4 × (Φ(−h)/2) × (Φ(−k)/2) = Φ(−h)·Φ(−k), so h = k = 0 gives
                ' 0.25.
                result = 4 * halfTailH * halfTailK
            Else
                oneMinusR2 = 1 - correlation * correlation
                ' A correlation beyond ±1 returns 0 at once, bypassing the final clamp.
                If (oneMinusR2 < 0) Then
                    Return 0
                End If
                ' Perfect correlation: with −1 the probability is Φ(−h) + Φ(−k) − 1 when h + k < 0
                ' and stays 0 otherwise; with +1 it is the tail beyond the larger limit, so h = 0,
                ' k = 1 gives Φ(−1) ≈ 0.1587.
                If (oneMinusR2 = 0) Then
                    If (correlation < 0) Then
                        If (sumHK < 0) Then
                            result = 2 * (halfTailH + halfTailK) - 1
                        End If
                    ElseIf (h - k < 0) Then
                        result = halfTailK + halfTailK
                    Else
                        result = halfTailH + halfTailH
                    End If
                Else
                    sqrtOneMinusR2 = Math.Sqrt(oneMinusR2)
                    ' precision is fixed at 15 here, so tolerance is twoPi × 1e−15 / 2; the series
                    ' below stops once a term falls under the limit derived from it.
                    If (precision = 15) Then
                        tolerance = twoPi * 1.0E-15 / 2
                    Else
                        tolerance = twoPi / 2
                        For counter = 1 To precision
                            tolerance = tolerance / 10
                        Next
                    End If
                    ' Both limits zero gives the quadrant probability arcsin(ρ)/2π + 1/4, provided
                    ' Atan2 takes y before x so that the angle is arcsin(ρ); ρ = 0.5 gives 1/12 +
                    ' 1/4 = 1/3.
                    If (h = 0 AndAlso k = 0) Then
                        angle = SpecialFunctions.Atan2(correlation, sqrtOneMinusR2)
                        result = angle / twoPi + 0.25
                    Else
                        ' Starts from the marginal part of the orthant formula: half of each
                        ' nonzero tail, less 0.5 when h and k have opposite signs. passIndex −1
                        ' makes the loop handle h first; when h is 0 only the k pass runs.
                        If (h <> 0) Then
                            result = halfTailH
                            product = h * k
                            If (product < 0) Then
                                result = result - 0.5
                            End If
                            If (product <> 0) Then
                                result = result + halfTailK
                            End If
                            passIndex = -1
                        Else
                            result = result + halfTailK
                            passIndex = 1
                        End If
                        ' One pass per nonzero limit: the h pass uses a = (k/h − ρ)/√(1 − ρ²) and
                        ' the k pass the mirrored ratio, each adding ±T(limit, a) with T Owen's T
                        ' function. The loop ends after the k pass, or after the h pass when k is
                        ' 0.
                        Do
                            If (passIndex < 0) Then
                                currentX = -h
                                ratio = (k / h - correlation) / sqrtOneMinusR2
                                doubledTail = halfTailH + halfTailH
                            Else
                                currentX = -k
                                ratio = (h / k - correlation) / sqrtOneMinusR2
                                doubledTail = halfTailK + halfTailK
                            End If
                            sign = -1
                            correction = 0
                            ' a = 0 adds nothing; |a| = 1 uses the closed form a·Φ·(1 − Φ)/2 with
                            ' the doubled tail.
                            If (ratio <> 0) Then
                                absRatioMinusOne = Math.Abs(ratio) - 1
                                If (absRatioMinusOne <> 0) Then
                                    ' For |a| > 1 the powers of a² would grow, so the pass
                                    ' switches to the reciprocal: the limit is multiplied by a, a
                                    ' becomes 1/a, the sign flips, and the tails supply the
                                    ' difference, plus 0.5 when the reciprocal is negative.
                                    If Not (absRatioMinusOne < 0) Then
                                        sign = -sign
                                        currentX = currentX * ratio
                                        cdfX = NormalCdf(currentX)
                                        ratio = 1 / ratio
                                        If (ratio < 0) Then
                                            result = result + 0.5
                                        End If
                                        result = result - (doubledTail + cdfX) / 2 + doubledTail * cdfX
                                    End If
                                    ' Owen's T series for |a| < 1: powerTerm runs 1, −a², a⁴, …,
                                    ' the divisor previousIndex + index runs 1, 3, 5, …, and
                                    ' remainder is 1 − e^(−x²/2) times the running Poisson partial
                                    ' sum, reduced by poissonTerm each step.
                                    xSquared = currentX * currentX
                                    ratioSquared = ratio * ratio
                                    halfX2 = xSquared / 2
                                    expTerm = Math.Exp(-halfX2)
                                    poissonTerm = halfX2 * expTerm
                                    powerTerm = 1
                                    remainder = powerTerm - expTerm
                                    index = powerTerm
                                    seriesSum = 0
                                    previousIndex = seriesSum
                                    ' The sum is later multiplied by the ratio, so dividing the
                                    ' tolerance by |ratio| keeps the final error under tolerance.
                                    limit = Math.Abs(tolerance / ratio)
                                    Do
                                        term = powerTerm * remainder / (previousIndex + index)
                                        seriesSum = seriesSum + term
                                        If Not (Math.Abs(term) - limit > 0) Then Exit Do
                                        previousIndex = index
                                        index = index + 1
                                        remainder = remainder - poissonTerm
                                        poissonTerm = poissonTerm * halfX2 / index
                                        powerTerm = -powerTerm * ratioSquared
                                    Loop
                                    angle = SpecialFunctions.Atan2(ratio, 1)
                                    ' T(x, a) = (atan a − a × series sum)/2π; sign then decides
                                    ' whether it is added or subtracted.
                                    correction = (angle - ratio * seriesSum) / twoPi
                                Else
                                    correction = ratio * doubledTail * (1 - doubledTail) / 2
                                End If
                                result = result + sign * correction
                            End If
                            If (passIndex >= 0 OrElse k = 0) Then Exit Do
                            passIndex = 1
                        Loop
                    End If
                End If
            End If
            ' Rounding in the sums can push the result slightly outside [0, 1], so both ends are
            ' clamped.
            If result < 0 Then
                result = 0
            End If
            If result - 1 > 0 Then
                result = 1
            End If
            Return result
        End Function

        ''' <summary>
        ''' Inverts Φ: starts from NormalQuantileApproximation and applies a third-order correction
        ''' each step, with r = (p − Φ(z))/φ(z) and step r·(1 + (z + (2z² + 1)·r/3)·r/2). It stops
        ''' when the residual measured before the step is under tolerance or after 100 iterations,
        ''' and the final step is still applied. p ≥ 1 returns 9 and p ≤ 0 returns −9.
        ''' </summary>
        Public Function NormalQuantileHalley(ByRef probability As Double) As Double
            Dim estimate As Double
            Dim iteration As Integer
            Dim maxIterations As Integer = 100
            Dim density As Double
            Dim p As Double
            Dim result As Double
            Dim tolerance As Double
            Dim difference As Double
            ' tolerance becomes the smaller of AppGlobals.MaxValue and 1e−32.
            tolerance = AppGlobals.MaxValue
            If (tolerance > 1.0E-32) Then
                tolerance = 1.0E-32
            End If
            p = probability
            If (p >= 1) Then
                result = 9
            ElseIf (p <= 0) Then
                result = -9
            Else
                NormalQuantileApproximation(p, estimate)
                iteration = 0
                Do
                    iteration = iteration + 1
                    Dim stepSize As Double
                    difference = probability - NormalCdf(estimate)
                    density = 0.398942280401433 * Math.Exp(-estimate / 2 * estimate)
                    Dim ratio As Double = difference / density
                    Dim secondOrder As Double = (2 * estimate * estimate + 1) * ratio / 3
                    Dim firstOrder As Double = (estimate + secondOrder) * ratio / 2
                    stepSize = (firstOrder + 1) * ratio
                    estimate = estimate + stepSize
                Loop Until Math.Abs(difference) < tolerance Or iteration >= maxIterations
                result = estimate
            End If
            Return result
        End Function

        ''' <summary>
        ''' Same refinement as NormalQuantileHalley, but tolerance is AppGlobals.MaxValue without
        ''' the 1e−32 cap, so the stopping point rests wholly on that value; one larger than every
        ''' residual ends the loop after a single step.
        ''' </summary>
        Public Function NormalQuantileIterative(ByRef probability As Double) As Double
            Dim estimate As Double
            Dim iteration As Integer
            Dim maxIterations As Integer = 100
            Dim density As Double
            Dim p As Double
            Dim result As Double
            Dim tolerance As Double
            Dim difference As Double
            tolerance = AppGlobals.MaxValue
            p = probability
            'Check Range
            If (p >= 1) Then
                result = 9
            ElseIf (p <= 0) Then
                result = -9
            Else
                NormalQuantileApproximation(p, estimate)
                iteration = 0
                Do
                    iteration = iteration + 1
                    Dim stepSize As Double
                    difference = probability - NormalCdf(estimate)
                    density = 0.398942280401433 * Math.Exp(-estimate / 2 * estimate)
                    Dim ratio As Double = difference / density
                    Dim secondOrder As Double = (2 * estimate * estimate + 1) * ratio / 3
                    Dim firstOrder As Double = (estimate + secondOrder) * ratio / 2
                    stepSize = (firstOrder + 1) * ratio
                    estimate = estimate + stepSize
                Loop Until Math.Abs(difference) < tolerance Or iteration >= maxIterations
                result = estimate
            End If
            Return result
        End Function

        ''' <summary>
        ''' Starting quantile for the refiners: a rational function of q = p − 0.5 in the centre
        ''' (|q| ≤ 0.42) and of r = √(−ln(min(p, 1 − p))) in the tails. Probabilities above 0.999999
        ''' or below 0.000001 return ±5.1 without computing.
        ''' </summary>
        Public Sub NormalQuantileApproximation(ByRef probability As Double, ByRef quantile As Double)
            If (probability > 0.999999) Then
                quantile = 5.1
                Exit Sub
            End If
            If (probability < 0.000001) Then
                quantile = -5.1
                Exit Sub
            End If

            CentralNumCoeff1 = 2.5066282
            CentralNumCoeff2 = -18.6150006
            CentralNumCoeff3 = 41.3911977
            CentralNumCoeff4 = -25.4410605
            CentralDenomCoeff3 = -8.4735109
            CentralDenomCoeff2 = 23.0833674
            CentralDenomCoeff1 = -21.062241
            CentralDenomCoeff4 = 3.1308291
            TailCoeff2 = -2.7871893
            TailCoeff1 = -2.2979648
            TailNumCoeff3 = 4.8501413
            TailNumCoeff2 = 2.3212128
            TailDenomCoeff3 = 3.5438892
            TailDenomCoeff1 = 1.6370678
            CenteredProbability = probability - 0.5
            ' Each Do While acts as an If: its body overwrites CenteredProbability (0.5 here, 0
            ' below) so the condition fails on the next check, and the value is recomputed from
            ' probability before the tail test.
            Do While Math.Abs(CenteredProbability) <= 0.42
                ScratchSquare = CenteredProbability * CenteredProbability
                ' Odd polynomial over even one, q·N(q²)/D(q²) with D a quartic in q²; p = 0.5
                ' gives q = 0 and quantile 0.
                ScratchNumerator = CenteredProbability * (((CentralNumCoeff4 * ScratchSquare + CentralNumCoeff3) * ScratchSquare + CentralNumCoeff2) * ScratchSquare + CentralNumCoeff1)

                quantile = ScratchNumerator / ((((CentralDenomCoeff4 * ScratchSquare + CentralDenomCoeff1) * ScratchSquare + CentralDenomCoeff2) * ScratchSquare + CentralDenomCoeff3) * ScratchSquare + 1)
                CenteredProbability = 0.5
            Loop
            CenteredProbability = probability - 0.5
            ' Example p = 0.975: q = 0.475, r = √(−ln 0.025) ≈ 1.9206, numerator ≈ 27.134,
            ' denominator ≈ 13.845, quantile ≈ 1.960. The value is computed for the smaller tail
            ' and negated when p < 0.5.
            Do While Math.Abs(CenteredProbability) > 0.42
                ScratchSquare = probability
                If (CenteredProbability > 0) Then
                    ScratchSquare = 1 - probability
                End If

                ScratchSquare = Math.Sqrt(-Math.Log(ScratchSquare))
                ScratchNumerator = ((TailNumCoeff2 * ScratchSquare + TailNumCoeff3) * ScratchSquare + TailCoeff1) * ScratchSquare + TailCoeff2
                quantile = ScratchNumerator / ((TailDenomCoeff1 * ScratchSquare + TailDenomCoeff3) * ScratchSquare + 1)
                If (CenteredProbability < 0) Then
                    quantile = -quantile
                End If
                CenteredProbability = 0
            Loop
        End Sub

        ''' <summary>
        ''' Ratio of the ordinary variance about center to a biweight midvariance about the same
        ''' center. Absolute deviations are ranked through order by SortRoutines.ArgSortDoubles to
        ''' find their median; deviations are scaled by 9 times that median, and those with |u| &lt;
        ''' 1 add d²(1 − u²)^4 to weightedSum and (1 − u²)(1 − 5u²) to weightSum. values is read at
        ''' indices 1 to n; result stays 0 for n &lt; 2, a zero median or a non-positive weightSum.
        ''' </summary>
        Public Sub RankStatistic(ByRef n As Integer, ByRef values() As Double, ByRef center As Double, ByRef result As Double)
            Dim index As Integer
            Dim weightFactor As Double
            Dim scaled As Double
            Dim weight As Double
            Dim median As Double
            Dim scale As Double
            Dim absDeviations() As Double
            Dim order() As Integer
            Dim weightSum As Double
            Dim sumSquares As Double
            Dim weightedSum As Double
            Dim deviation As Double

            'Initialisation
            result = 0

            If (n >= 2) Then
                ReDim absDeviations(n)
                ReDim order(n)
                For index = 1 To n
                    order(index) = index
                    absDeviations(index) = Math.Abs(values(index) - center)
                Next
                SortRoutines.ArgSortDoubles(n, absDeviations, order)
                ' Median of the ranked absolute deviations: n = 5 reads position Int(3.25) =
                ' Int(3.5) = 3, while n = 4 averages positions Int(2.75) = 2 and Int(3) = 3.
                median = (absDeviations(order(CInt(Int(0.5 * n + 0.75)))) + absDeviations(order(CInt(Int(0.5 * n + 1))))) / 2
                If (median <> 0) Then
                    median = 9 * median
                    weightedSum = 0
                    weightSum = 0
                    sumSquares = 0
                    For index = 1 To n
                        deviation = values(index) - center
                        scaled = deviation / median
                        deviation = deviation * deviation
                        sumSquares = sumSquares + deviation
                        If (Math.Abs(scaled) < 1) Then
                            scaled = scaled * scaled
                            weightFactor = 1 - 5 * scaled
                            weight = 1 - scaled
                            weightedSum = weightedSum + _
                                deviation * weight * _
                                weight * weight * _
                                weight
                            weightSum = weightSum + _
                                weight * weightFactor
                        End If
                    Next
                    If (weightSum > 0) Then
                        ' n·weightedSum/weightSum² is the biweight midvariance; result becomes
                        ' sumSquares/((n − 1) × that).
                        scale = n / weightSum
                        scale = Math.Abs(scale * (weightedSum / weightSum))
                        result = (n - 1) * scale
                        If (result > 0) Then
                            result = sumSquares / result
                        Else
                            result = 0
                        End If
                    Else
                        result = 0
                    End If
                End If
            End If

            ' Shrinks both work arrays to a single element before returning.
            ReDim absDeviations(0)
            ReDim order(0)
        End Sub

        ''' <summary>
        ''' Two fitted coefficients in L = log10(n − 1), with 2.3025851 ≈ ln 10: first = 10^(0.6376
        ''' − 1.1535L + 0.1266L²) + 0.982, and second uses a different quadratic below n = 50. For n
        ''' = 11, L = 1, first ≈ 10^−0.3893 + 0.982 ≈ 1.390 and second ≈ 10^−0.0748 + 0.982 ≈ 1.824;
        ''' n &lt; 2 gives 1 for both.
        ''' </summary>
        Public Sub ApproximateCoefficients(ByRef n As Double, ByRef firstCoefficient As Double, ByRef secondCoefficient As Double)
            Dim logValue As Double
            If (n < 2) Then
                firstCoefficient = 1
                secondCoefficient = 1
            Else
                logValue = Math.Log(n - 1) / 2.3025851
                firstCoefficient = 0.6376 - 1.1535 * logValue + 0.1266 * logValue * logValue
                firstCoefficient = 10 ^ firstCoefficient + 0.982
                If (n < 50) Then
                    secondCoefficient = 1.9065 - 2.5465 * logValue + 0.5652 * logValue * logValue
                Else
                    secondCoefficient = 0.7824 - 1.1021 * logValue + 0.1021 * logValue * logValue
                End If
                secondCoefficient = 10 ^ secondCoefficient + 0.982
            End If
        End Sub

        ''' <summary>
        ''' erf(|x|) equals the regularized lower incomplete gamma P(1/2, x²) when RegularizedGammaP
        ''' takes the limit first and the shape second; the sign of x is restored afterwards because
        ''' erf is odd.
        ''' </summary>
        Public Function ErrorFunction(ByRef x As Double) As Double
            Dim result As Double
            Dim value As Double
            Dim xSquared As Double
            Dim shape As Double
            xSquared = x * x
            shape = 0.5
            value = RegularizedGammaP(xSquared, shape)
            If (x < 0) Then
                value = -value
            End If
            result = value
            Return result
        End Function

        ''' <summary>
        ''' Student t cumulative probability: with ratio = df/(df + t²), I_ratio(df/2, 1/2) is the
        ''' two-sided tail beyond |t| when IncompleteBetaSeries(x, a, b) is the regularized
        ''' incomplete beta, so t ≥ 0 returns 1 − tail/2 and t &lt; 0 returns tail/2. t = 0 gives
        ''' ratio 1 and 0.5. df = 0 is replaced by 1e−7, and df above 10000 uses Φ(t).
        ''' </summary>
        Public Function IncompleteBetaProbability(ByRef t As Double, ByRef degreesOfFreedom As Double) As Double
            Dim df As Double
            Dim probability As Double
            Dim halfDf As Double
            Dim half As Double
            Dim ratio As Double
            Dim result As Double
            df = degreesOfFreedom
            If (df = 0) Then
                df = 0.0000001
            End If
            If (df > 10000) Then
                probability = NormalCdf(t)
            Else
                halfDf = df / 2 : half = 1 / 2
                ratio = df / (df + t * t)
                probability = IncompleteBetaSeries(ratio, halfDf, half)
                If (t >= 0) Then
                    probability = 1 - probability + probability / 2
                Else
                    probability = probability / 2
                End If
            End If
            result = probability
            Return result
        End Function

        ''' <summary>
        ''' Probability of the rejection region at level probability after moving the distribution
        ''' by shift: mode 0 is two-sided, mode 1 lower-tailed, any other mode upper-tailed. Up to
        ''' 500 degrees of freedom it goes through t-based helpers, above 500 through normal
        ''' quantiles. AppGlobals.FieldCount = 0 or df &lt; 1 returns AppGlobals.MinDoubleLimit.
        ''' </summary>
        Public Function MixtureProbability(ByRef mode As Integer, ByRef shift As Double, ByRef degreesOfFreedom As Double, ByRef probability As Double) As Double
            Dim result As Double
            Dim quantile As Double
            If (AppGlobals.FieldCount <> 0) Then
                If (degreesOfFreedom >= 1) Then
                    If (degreesOfFreedom <= 500) Then
                        Select Case mode
                            Case 0
                                Dim ratio As Double
                                ratio = SolveInverseRatio(1 - probability, 1, degreesOfFreedom)
                                result = 1 - RegularizedBetaCdf(ratio, 1, degreesOfFreedom, shift * shift)
                            Case 1
                                quantile = StudentTQuantile(probability, degreesOfFreedom)
                                result = InterpolateTabulated(quantile, degreesOfFreedom, shift)
                            Case Else
                                quantile = StudentTQuantile(1 - probability, degreesOfFreedom)
                                result = 1 - InterpolateTabulated(quantile, degreesOfFreedom, shift)
                        End Select
                    Else
                        Select Case mode
                            Case 0
                                ' Two-sided normal form: z = Φ⁻¹(1 − p/2) and result = 1 − (Φ(z −
                                ' δ) − Φ(−z − δ)), the mass outside ±z after moving by δ. With δ =
                                ' 0 and p = 0.05, z ≈ 1.96 and the result is 0.05; the one-sided
                                ' modes likewise return p when δ = 0.
                                quantile = NormalQuantileIterative(1 - probability / 2)
                                result = 1 - (NormalCdf(quantile - shift) - NormalCdf(-quantile - shift))
                            Case 1
                                quantile = NormalQuantileIterative(probability)
                                result = NormalCdf(quantile - shift)
                            Case Else
                                quantile = NormalQuantileIterative(1 - probability)
                                result = 1 - NormalCdf(quantile - shift)
                        End Select
                    End If
                Else
                    result = AppGlobals.MinDoubleLimit
                End If
            Else
                result = AppGlobals.MinDoubleLimit
            End If
            Return result
        End Function

        ''' <summary>
        ''' t quantile by symmetry: the beta quantile x from InverseIncompleteBeta(argument, 0.5,
        ''' df/2), with 2p − 1 as the central probability (2(1 − p) − 1 for p &lt; 0.5, negated at
        ''' the end), converts to t = √(df·x/(1 − x)). p ≥ 1 returns 999999, p ≤ 0 or negative df
        ''' returns 0, and df above 600 uses NormalQuantileIterative.
        ''' </summary>
        Public Function StudentTQuantile(ByRef probability As Double, ByRef degreesOfFreedom As Double) As Double
            Dim result As Double
            Dim shape As Double
            Dim halfDf As Double
            Dim argument As Double
            Dim negate As Integer
            Dim betaQuantile As Double
            If (probability >= 1) Then
                result = 999999
                Return result
            End If
            If (probability <= 0) Then
                result = 0
                Return result
            End If
            If (degreesOfFreedom > 600) Then
                result = NormalQuantileIterative(probability)
                Return result
            End If
            If (degreesOfFreedom < 0) Then
                result = 0
                Return result
            End If
            shape = 0.5
            halfDf = degreesOfFreedom / 2
            If (probability >= 0.5) Then
                argument = 2 * probability - 1
                negate = 0
            Else
                negate = -1
                argument = 2 * (1 - probability) - 1
            End If
            betaQuantile = InverseIncompleteBeta(argument, shape, halfDf)
            result = degreesOfFreedom * betaQuantile / (1 - betaQuantile)
            result = Math.Sqrt(result)
            If (negate <> 0) Then
                result = -result
            End If
            Return result
        End Function

        ''' <summary>
        ''' Same computation as StudentTQuantile, except that the normal fallback starts above 20000
        ''' degrees of freedom and uses NormalQuantileHalley with its 1e−32 tolerance.
        ''' </summary>
        Public Function StudentTDeviate(ByRef probability As Double, ByRef degreesOfFreedom As Double) As Double
            Dim result As Double
            Dim shape As Double
            Dim halfDf As Double
            Dim argument As Double
            Dim negate As Integer
            Dim deviate As Double
            Dim betaQuantile As Double
            If (probability >= 1) Then
                result = 999999
                Return result
            End If
            If (probability <= 0) Then
                result = 0
                Return result
            End If
            If (degreesOfFreedom > 20000) Then
                result = NormalQuantileHalley(probability)
                Return result
            End If
            If (degreesOfFreedom < 0) Then
                result = 0
                Return result
            End If
            shape = 0.5
            halfDf = degreesOfFreedom / 2
            If (probability >= 0.5) Then
                argument = 2 * probability - 1
                negate = 0
            Else
                negate = -1
                argument = 2 * (1 - probability) - 1
            End If
            betaQuantile = InverseIncompleteBeta(argument, shape, halfDf)
            deviate = degreesOfFreedom * betaQuantile / (1 - betaQuantile)
            deviate = Math.Sqrt(deviate)
            If (negate <> 0) Then
                deviate = -deviate
            End If
            result = deviate
            Return result
        End Function

        ''' <summary>
        ''' For |shift| &lt; 120 the value comes from BivariateNormalCdfBoxed, converted with CDbl.
        ''' Otherwise whole df calls BivariateNormalCdf directly, and fractional df interpolates
        ''' between Fix(df) and Fix(df) + 1: (1 − f)(lower − upper) + upper = (1 − f)·lower +
        ''' f·upper, so df = 7.25 gives 0.75·F(7) + 0.25·F(8).
        ''' </summary>
        Public Function InterpolateTabulated(ByRef quantile As Double, ByRef degreesOfFreedom As Double, ByRef shift As Double) As Double
            Dim fraction As Double
            Dim wholePart As Double
            Dim interpolated As Double
            Dim lowerValue As Double
            Dim upperValue As Double
            Dim result As Double
            If (Math.Abs(shift) < 120) Then
                interpolated = CDbl(BivariateNormalCdfBoxed(quantile, degreesOfFreedom, shift))
            Else
                wholePart = Fix(degreesOfFreedom)
                fraction = degreesOfFreedom - wholePart
                If fraction = 0 Then
                    interpolated = BivariateNormalCdf(quantile, degreesOfFreedom, shift)
                Else
                    lowerValue = BivariateNormalCdf(quantile, wholePart, shift)
                    upperValue = BivariateNormalCdf(quantile, wholePart + 1, shift)
                    interpolated = (1 - fraction) * (lowerValue - upperValue) + upperValue
                End If
            End If
            result = interpolated
            Return result
        End Function

    End Module
End Namespace
