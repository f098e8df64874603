' Discrete and beta-family distribution routines: joint binomial and cumulative hypergeometric
' probabilities, the incomplete beta ratio and its inverse, a Poisson mixture of beta ratios with
' its inverse, power-law integrals, and a mixture-parameter estimator. IncompleteBetaSeries feeds
' InverseIncompleteBeta and PoissonGammaSeries, which InversePoissonGammaSeries bisects in turn,
' while HypergeometricSeriesSum supplies both series in ComputePowerLawIntegral.
' SolveParameterBound and EstimateMixtureParameters pack their inputs into a 1-based parameters
' array and pass it, with a function code (22 or 23), first to ExactOddsMath.FindSignChangeBounds
' to bracket a root and then to ExactOddsMath.BrentRootWithLogging to refine it. Arrays throughout
' are read from index 1, and AppGlobals.MinDoubleLimit serves both as a failure result and as an
' input sentinel.
Namespace Charting
    Partial Friend Module SpecialFunctions2

#Region "Statistical Distributions - Discrete and Beta Routines"

        '--------------------------------------------------------------------------
        ' Probability of two independent binomial outcomes.
        '--------------------------------------------------------------------------
        Public Function BivariateBinomialProbability(ByRef successes1 As Double, ByRef successes2 As Double, _
                ByRef trials1 As Double, ByRef trials2 As Double, _
                ByRef prob1 As Double, ByRef prob2 As Double) As Double
            ' Stays 0 for every rejected input, so a caller cannot tell invalid parameters from a
            ' true zero probability.
            Dim result As Double = 0.0

            ' Probabilities must lie strictly inside (0,1) because the four logarithms below are
            ' taken of p and 1 - p.
            If trials1 <= 0.0 Or trials2 <= 0.0 Or prob1 <= 0.0 Or prob1 >= 1.0 Or prob2 <= 0.0 Or prob2 >= 1.0 Then
                Return result
            End If

            ' VB Int floors toward negative infinity, so 3.7 becomes 3 and -0.5 becomes -1; counts
            ' and trials are treated as whole numbers from here on.
            Dim k1 As Double = Int(successes1)
            Dim k2 As Double = Int(successes2)
            Dim n1 As Double = Int(trials1)
            Dim n2 As Double = Int(trials2)
            Dim logP1 As Double = Math.Log(prob1)
            Dim logQ1 As Double = Math.Log(1.0 - prob1)
            Dim logP2 As Double = Math.Log(prob2)
            Dim logQ2 As Double = Math.Log(1.0 - prob2)
            ' The binomial coefficients stay in log form so large trial counts are combined before
            ' any exponentiation can overflow.
            Dim logComb1 As Double = ExactOddsMath.LogCombination(n1, k1)
            Dim logComb2 As Double = ExactOddsMath.LogCombination(n2, k2)
            ' Log of p1^k1·q1^(n1-k1)·p2^k2·q2^(n2-k2); with both log coefficients zero, n1 = n2 =
            ' 1, k1 = k2 = 1 and p = 0.5 give exp(2·ln 0.5) = 0.25.
            Dim logLikelihood As Double = k1 * logP1 + k2 * logP2 + (n1 - k1) * logQ1 + (n2 - k2) * logQ2
            Dim logProb As Double = logComb1 + logComb2 + logLikelihood

            ' A log probability at or above zero can only come from rounding, so the result is
            ' capped at 1.0 rather than exponentiated.
            If logProb < 0.0 Then
                result = Math.Exp(logProb)
            Else
                result = 1.0
            End If

            Return result
        End Function

        '--------------------------------------------------------------------------
        ' Cumulative hypergeometric probability with the arguments held in range.
        '--------------------------------------------------------------------------
        Public Function ComputeBoundedProbability(ByRef count As Double, ByRef populationSize As Double, _
                ByRef successCount As Double, ByRef sampleSize As Double) As Double
            ' Sums C(sample,k)·C(total-sample, successes-k)/C(total, successes) over every
            ' feasible k up to count, which is P(K <= count) for a hypergeometric draw.
            Dim result As Double = 0.0
            Dim upper As Double = count
            Dim total As Double = populationSize
            Dim sample As Double = sampleSize
            Dim successes As Double = successCount
            Dim term As Double
            Dim r As Double
            Dim items As Double
            Dim logSum As Double
            Dim logTerm As Double
            Dim lowerBound As Double
            Dim top As Double
            Dim k As Double

            ' Sizes are clamped rather than rejected: successes and sample cannot exceed the
            ' population, and count cannot exceed either, so count 10 with sample 5 and successes
            ' 3 becomes 3.
            If total <= 0.0 Then Return result
            If successes <= 0.0 Then Return result
            If successes > total Then successes = total
            If sample <= 0.0 Then Return result
            If sample > total Then sample = total
            If upper < 0.0 Then Return result
            If upper > sample Then upper = sample
            If upper > successes Then upper = successes

            Dim cumulative As Double = 0.0
            ' Smallest feasible k: with total 10, sample 8 and successes 5, at least 3 successes
            ' must land in the sample, so the sum starts at 3.
            If sample + successes - total > 0.0 Then
                lowerBound = sample + successes - total
            Else
                lowerBound = 0.0
            End If

            ' The Double loop counter steps by 1; when upper is below lowerBound the body never
            ' runs.
            For k = lowerBound To upper
                top = sample
                items = k
                ' Each of the three blocks builds log C(top, items) as the sum over r of log((top
                ' - r + 1)/r); items of zero leave the sum at 0, i.e. C = 1.
                logSum = 0.0
                If items > 0.0 Then
                    For r = 1.0 To items
                        logSum = logSum + Math.Log(top - r + 1.0) - Math.Log(r)
                    Next
                End If
                logTerm = logSum

                top = total - sample
                items = successes - k
                logSum = 0.0
                If items > 0.0 Then
                    For r = 1.0 To items
                        logSum = logSum + Math.Log(top - r + 1.0) - Math.Log(r)
                    Next
                End If
                logTerm = logTerm + logSum

                ' The denominator log C(total, successes) does not depend on k but is rebuilt on
                ' each pass, so cost grows with both the range of k and the sizes.
                top = total
                items = successes
                logSum = 0.0
                If items > 0.0 Then
                    For r = 1.0 To items
                        logSum = logSum + Math.Log(top - r + 1.0) - Math.Log(r)
                    Next
                End If
                logTerm = logTerm - logSum

                ' For total 10, sample 5, successes 3 and count 1: k = 0 gives 10/120 and k = 1
                ' gives 50/120, so the result is 0.5.
                term = Math.Exp(logTerm)
                cumulative = cumulative + term
            Next

            ' An empty range of k yields a probability of exactly zero.
            If upper < lowerBound Then
                term = 0.0
                cumulative = 0.0
            End If

            result = cumulative
            Return result
        End Function

        '--------------------------------------------------------------------------
        ' Incomplete beta ratio by series expansion.
        '--------------------------------------------------------------------------
        Public Function IncompleteBetaSeries(ByRef x As Double, ByRef a As Double, ByRef b As Double) As Double
            ' Capped at 100000 counted steps by the check inside the loop.
            Dim iterations As Integer = 0
            ' Used both as an absolute bound on a term and, scaled by the running sum, as a
            ' relative one.
            Dim tolerance As Double = AppGlobals.MaxValue / 100.0

            If x <= 0.0 Then Return 0.0
            If x >= 1.0 Then Return 1.0
            If a <= 0.0 Or b <= 0.0 Then Return 0.0

            Dim sum As Double
            Dim psq As Double = a + b
            ' log B(a,b) from the three log-gamma values; it is taken before psq is advanced
            ' inside the loop.
            Dim logBeta As Double = SpecialFunctions.LogGamma(a) + SpecialFunctions.LogGamma(b) - SpecialFunctions.LogGamma(psq)
            Dim cx As Double = 1.0 - x
            Dim xx As Double
            Dim pp As Double
            Dim qq As Double
            Dim swapped As Integer

            ' The series is run directly when x <= a/(a+b); otherwise the identity I_x(a,b) = 1 -
            ' I_(1-x)(b,a) is used, and swapped = -1 marks that the result must be complemented.
            ' With a = 2, b = 3 and x = 0.5, psq·x = 2.5 exceeds 2, so the swapped form is taken.
            If a >= psq * x Then
                xx = x
                pp = a
                qq = b
                swapped = 0
            Else
                xx = cx
                cx = x
                pp = b
                qq = a
                swapped = -1
            End If

            Dim term As Double = 1.0
            Dim ai As Double = 1.0
            sum = 1.0
            ' Number of steps that use the finite factor qq - ai; once ns goes negative the factor
            ' switches to the running psq.
            Dim ns As Double = Int(qq + cx * psq)
            ' While ns is positive each term carries xx/cx; when ns reaches 0 the ratio falls back
            ' to xx alone.
            Dim ratio As Double = xx / cx
            Dim temp As Double = qq - ai
            If ns = 0.0 Then ratio = xx

            Do
                ' Each term is the previous one times temp·ratio/(pp + ai), where temp is qq - ai
                ' during the first phase and the growing psq afterwards.
                term = term * temp * ratio / (pp + ai)
                sum = sum + term
                temp = Math.Abs(term)
                ' Stops only when the newest term is small both absolutely and relative to the
                ' accumulated sum.
                If temp <= tolerance And temp <= tolerance * sum Then Exit Do
                ai = ai + 1.0
                ns = ns - 1.0
                If ns >= 0.0 Then
                    iterations = iterations + 1
                    ' Only steps taken while ns is non-negative count toward the cap. Near the mean these
                    ' terms fall off over about 8 standard deviations of the binomial count, which the
                    ' calculator's binomial (I_(1-p)(n - x, x + 1)) reaches with millions of trials: 2000
                    ' steps cut 3000000 trials at 0.5 short of the mean; 100000 cover some 6E8 trials.
                    If iterations >= 100000 Then Exit Do
                    temp = qq - ai
                    If ns = 0.0 Then ratio = xx
                Else
                    ' From here psq no longer equals a + b; it is reused as a counter that rises
                    ' by one per step.
                    temp = psq
                    psq = psq + 1.0
                End If
            Loop

            ' The prefactor xx^pp·cx^(qq-1)/B(a,b) is built in logs.
            temp = Math.Exp(pp * Math.Log(xx) + (qq - 1.0) * Math.Log(cx) - logBeta)

            ' Multiplies the series by the prefactor and divides by pp to give I_xx(pp, qq).
            sum = sum * temp / pp
            ' Undoes the symmetry swap chosen above.
            If swapped = -1 Then sum = 1.0 - sum

            Return sum
        End Function

        '--------------------------------------------------------------------------
        ' Inverse of the incomplete beta ratio by bisection.
        '--------------------------------------------------------------------------
        Public Function InverseIncompleteBeta(ByRef p As Double, ByRef a As Double, ByRef b As Double) As Double
            Dim mid As Double

            If p <= 0.0 Then Return 0.0
            If p >= 1.0 Then Return 1.0
            If a <= 0.0 Or b <= 0.0 Then Return 0.0

            ' 200 halvings bound the search; the width passes 1E-30 after roughly 100 of them.
            Dim maxIterations As Integer = 200
            ' Tolerance is AppGlobals.MaxValue / 100, but never more than 1E-30.
            Dim tolerance As Double = AppGlobals.MaxValue / 100.0
            If tolerance > 1.0E-30 Then tolerance = 1.0E-30

            Dim iterations As Integer = 0
            Dim low As Double = 0.0
            Dim high As Double = 1.0
            ' fLow and fHigh hold I(x) - p at the bracket ends, where I(0) = 0 and I(1) = 1.
            Dim fLow As Double = -p
            Dim fHigh As Double = 1.0 - p
            Dim cdf As Double
            Dim diff As Double
            Dim width As Double

            If fLow * fHigh > 0.0 Then Return 0.0

            Do While iterations < maxIterations
                iterations = iterations + 1
                mid = (low + high) / 2.0
                cdf = IncompleteBetaSeries(mid, a, b)
                diff = cdf - p
                ' A residual with the same sign as at low means the root lies above mid, so the
                ' lower end moves up.
                If diff * fLow > 0.0 Then
                    low = mid
                    fLow = diff
                Else
                    high = mid
                    fHigh = diff
                End If
                width = high - low
                ' Both the bracket width and the residual must meet the tolerance; if the residual
                ' never does at double precision, the loop runs to the cap.
                If width <= tolerance And Math.Abs(diff) <= tolerance Then Return mid
            Loop

            ' After the cap the last midpoint is returned as the estimate.
            Return mid
        End Function

        '--------------------------------------------------------------------------
        ' Noncentral beta distribution as a Poisson mixture of beta terms.
        '--------------------------------------------------------------------------
        Public Function PoissonGammaSeries(ByRef x As Double, ByRef a As Double, ByRef b As Double, ByRef lambda As Double) As Double
            Dim logHalfLambda As Double
            ' The loop continues while the tail bound stays above this threshold.
            Dim errMax As Double = AppGlobals.MaxValue
            Dim maxIterations As Integer = 10000

            ' Negative lambda or nonpositive shapes return 0; x at or beyond the ends of (0,1)
            ' returns 0 or 1.
            If lambda < 0.0 Or a <= 0.0 Or b <= 0.0 Then Return 0.0
            If x <= 0.0 Then Return 0.0
            If x >= 1.0 Then Return 1.0

            Dim halfLambda As Double = lambda * 0.5
            If lambda > 0.0 Then logHalfLambda = Math.Log(halfLambda)

            Dim logX As Double = Math.Log(x)
            Dim ab As Double = a + b
            Dim logGammaA As Double = SpecialFunctions.LogGamma(a)
            Dim logGammaB As Double = SpecialFunctions.LogGamma(b)
            Dim logGammaAB As Double = SpecialFunctions.LogGamma(ab)
            Dim logBeta As Double = logGammaA + logGammaB - logGammaAB
            Dim betaCdf As Double = IncompleteBetaSeries(x, a, b)
            ' Log of x^a·(1-x)^b/(a·B(a,b)), the amount by which I_x(a,b) exceeds I_x(a+1,b).
            Dim logGx As Double = a * Math.Log(x) + b * Math.Log(1.0 - x) - logBeta - Math.Log(a)
            Dim gx As Double = Math.Exp(logGx)
            Dim logWeight As Double = -halfLambda
            ' The j = 0 Poisson weight e^(-lambda/2) multiplies I_x(a,b) to start the sum.
            Dim weight As Double = Math.Exp(-halfLambda)
            Dim count As Double = 0.0
            Dim first As Double = weight * betaCdf
            ' Probability mass of the Poisson weights not yet used, used to bound the omitted
            ' tail.
            Dim remaining As Double = 1.0 - weight
            Dim sum As Double = first
            ab = a + b

            Dim errBound As Double
            Dim logTerm As Double
            Do
                count = count + 1.0
                ' Steps I_x(a+j-1,b) to I_x(a+j,b) by subtracting the current gx.
                betaCdf = betaCdf - gx
                ' gx advances by the ratio x·(a+b+j-1)/(a+j), which follows from
                ' B(a+j,b)/B(a+j+1,b) = (a+b+j)/(a+j).
                logGx = logGx + logX + Math.Log((ab + count - 1.0) / (a + count))
                gx = Math.Exp(logGx)
                ' With lambda = 0 the sum stays at I_x(a,b) and remaining is 0, so the bound is 0
                ' and the loop ends after one pass.
                If lambda > 0.0 Then
                    ' The Poisson weight for j is formed in logs as the previous one times
                    ' (lambda/2)/j.
                    logWeight = logWeight + logHalfLambda - Math.Log(count)
                    remaining = remaining - Math.Exp(logWeight)
                    logTerm = Math.Log(betaCdf) + logWeight
                    sum = sum + Math.Exp(logTerm)
                End If
                ' Since I_x(a+j,b) falls as j rises, the next ratio times the unused weight bounds
                ' every later term; at most 10000 terms are taken.
                errBound = (betaCdf - gx) * remaining
            Loop While count < maxIterations And errBound > errMax

            Return sum
        End Function

        '--------------------------------------------------------------------------
        ' Inverse of the noncentral beta distribution by bisection.
        '--------------------------------------------------------------------------
        Public Function InversePoissonGammaSeries(ByRef p As Double, ByRef a As Double, ByRef b As Double, ByRef lambda As Double) As Double
            If p <= 0.0 Then Return 0.0
            If p >= 1.0 Then Return 1.0
            If a <= 0.0 Or b <= 0.0 Or lambda < 0.0 Then Return 0.0

            Dim maxCount As Integer = 1000
            Dim count As Integer = 0
            Dim mid As Double = 0.5
            Dim high As Double
            Dim low As Double
            ' The first probe at x = 0.5 decides which half of (0,1) holds the root; an exact hit
            ' collapses the bracket to a point.
            Dim cdf As Double = PoissonGammaSeries(mid, a, b, lambda)
            count = count + 1

            If cdf < p Then
                low = mid
                high = 1.0
            ElseIf cdf > p Then
                high = mid
                low = 0.0
            Else
                high = mid
                low = mid
            End If

            ' Stops when the residual is within AppGlobals.MaxValue or after about 1000
            ' evaluations of PoissonGammaSeries, each of which runs its own series.
            Do While Math.Abs(p - cdf) > AppGlobals.MaxValue And count <= maxCount
                mid = (high + low) / 2.0
                cdf = PoissonGammaSeries(mid, a, b, lambda)
                count = count + 1
                ' Bisection relies on the probability rising with x: a value below p moves the
                ' lower end up.
                If cdf < p Then
                    low = mid
                ElseIf cdf > p Then
                    high = mid
                Else
                    low = mid
                    high = mid
                End If
            Loop

            ' Returns the last probe, whether or not the residual test was met.
            Return mid
        End Function

        '--------------------------------------------------------------------------
        ' Binomial density through the beta tail probability.
        '--------------------------------------------------------------------------
        Public Function BinomialDensity(ByRef x As Double, ByRef k As Integer, ByRef n As Double) As Double
            ' Nonpositive x, fewer than one trial or k below 1 return 0.
            If x <= 0.0 Or n < 1.0 Or k < 1 Then Return 0.0

            Dim a As Double = k
            ' With k above n, b = n - k + 1 is at most 0, so n = 5 and k = 7 give b = -1 and
            ' return 0.
            Dim b As Double = n - k + 1.0
            If b <= 0.0 Then Return 0.0

            ' x is rescaled by b/(n·k) before the beta tail call; n = 10, k = 2 and x = 1 give b =
            ' 9 and 9/20 = 0.45.
            Dim scaled As Double = b / n / k * x
            Return BetaTailProbability(scaled, a, b)
        End Function

        '--------------------------------------------------------------------------
        ' Beta-binomial density through the inverse ratio.
        '--------------------------------------------------------------------------
        Public Function BetaBinomialDensity(ByRef x As Double, ByRef k As Integer, ByRef n As Double) As Double
            If x <= 0.0 Or n < 1.0 Or k < 1 Then Return 0.0
            ' x of 1 or more returns the magnitude of AppGlobals.MinDoubleLimit.
            If x >= 1.0 Then Return Math.Abs(AppGlobals.MinDoubleLimit)

            Dim a As Double = k
            Dim b As Double = n - k + 1.0
            If b <= 0.0 Then Return 0.0

            Dim ratio As Double = SolveInverseRatio(x, a, b)
            ' Multiplying by n·k/b reverses the b/(n·k) scaling applied in BinomialDensity.
            Return ratio * n * k / b
        End Function

        '--------------------------------------------------------------------------
        ' Finds a parameter bound by bracketing and root finding.
        '--------------------------------------------------------------------------
        Public Function SolveParameterBound(ByRef target As Double, ByRef reference As Double, ByRef scale As Double, _
                ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef owner As Form) As Double
            Dim bracketB As Double
            Dim bracketA As Double
            Dim maxIterations As Integer

            ' An empty or inverted interval returns AppGlobals.MinDoubleLimit as a failure flag.
            If lowerLimit >= upperLimit Then Return AppGlobals.MinDoubleLimit

            ' Slots 1 to 5 carry reference, scale, the two limits and target to the function
            ' evaluated under code 22.
            Dim parameters(6) As Double
            parameters(1) = reference
            parameters(2) = scale
            parameters(3) = lowerLimit
            parameters(4) = upperLimit
            parameters(5) = target

            Dim count As Integer
            Dim starts() As Double

            ' A target below the reference is bracketed among starts from 0 to 0.5, one above it
            ' among starts from 0.5 crowding toward 1, and one equal to it gets 0.5 directly.
            If target < reference Then
                count = 6
                ReDim starts(count)
                starts(1) = 0.0
                starts(2) = 0.1
                starts(3) = 0.2
                starts(4) = 0.3
                starts(5) = 0.4
                starts(6) = 0.5
                ExactOddsMath.FindSignChangeBounds(22, count, starts, bracketA, bracketB, parameters, maxIterations, owner)
            ElseIf target > reference Then
                count = 11
                ReDim starts(count)
                starts(1) = 0.5
                starts(2) = 0.6
                starts(3) = 0.7
                starts(4) = 0.8
                starts(5) = 0.9
                starts(6) = 0.99
                starts(7) = 0.9999
                starts(8) = 0.99999
                starts(9) = 0.999999
                starts(10) = 0.9999999
                starts(11) = 0.99999999
                ExactOddsMath.FindSignChangeBounds(22, count, starts, bracketA, bracketB, parameters, maxIterations, owner)
            Else
                Return 0.5
            End If

            ' Brent's search gets its own 500-iteration cap and AppGlobals.Epsilon10 tolerance.
            maxIterations = 500
            Dim tolerance As Double = AppGlobals.Epsilon10
            ' target is ByRef, so the caller's variable is overwritten with the root that is also
            ' returned.
            target = ExactOddsMath.BrentRootWithLogging(22, 0, bracketA, bracketB, tolerance, parameters, maxIterations, owner)
            Return target
        End Function

        '--------------------------------------------------------------------------
        ' Integral of a power-law expression evaluated through series sums.
        '--------------------------------------------------------------------------
        Public Function ComputePowerLawIntegral(ByRef value As Double, ByRef offset As Double, ByRef coefficient As Double, _
                ByRef exponent1 As Double, ByRef exponent2 As Double) As Double
            Dim x As Double = value
            If x < 0.0 Then x = 0.0
            ' x is held in [0, 0.99999], which keeps x^power2 below 1 for the series.
            If x > 0.99999 Then x = 0.99999

            ' Requires exponent2 above exponent1 so that power2 is positive; otherwise
            ' AppGlobals.MinDoubleLimit is returned.
            If exponent1 >= exponent2 Then Return AppGlobals.MinDoubleLimit

            Dim maxTerms As Integer = 100000000
            Dim tolerance As Double = AppGlobals.Epsilon10
            Dim power1 As Double = 1.0 - exponent1
            ' A zero power1 would divide by zero below, so it is replaced by the tolerance.
            If power1 = 0.0 Then power1 = tolerance
            Dim power2 As Double = exponent2 - exponent1
            Dim half As Double = 0.5
            Dim xPower1 As Double

            ' At x = 0 a negative power1 (exponent1 above 1) gives x^power1 = +Infinity, the
            ' distribution's unbounded lower tail.
            If x > 0.0 Or power1 < 0.0 Then
                xPower1 = x ^ power1
            Else
                xPower1 = 0.0
            End If

            Dim halfPower1 As Double = half ^ power1
            Dim xPower2 As Double = x ^ power2
            Dim halfPower2 As Double = half ^ power2
            ' Both series sum t^k/(seriesParam + k) with t = x^power2 or 0.5^power2, both below 1.
            Dim seriesParam As Double = 1.0 + power1 / power2
            Dim seriesX As Double = HypergeometricSeriesSum(xPower2, seriesParam, tolerance, maxTerms)
            Dim seriesHalf As Double = HypergeometricSeriesSum(halfPower2, seriesParam, tolerance, maxTerms)

            ' The expression F(t) = t^power1/(coefficient·power1)·(1 + power1·t^power2/power2·S)
            ' is taken at x and at 0.5 and differenced, so x = 0.5 returns offset exactly.
            Dim result As Double = offset + xPower1 / (coefficient * power1) * (1.0 + power1 * xPower2 / power2 * seriesX)
            result = result - halfPower1 / (coefficient * power1) * (1.0 + power1 * halfPower2 / power2 * seriesHalf)
            Return result
        End Function

        '--------------------------------------------------------------------------
        ' Estimates the location, scale and shape parameters of the mixture.
        '--------------------------------------------------------------------------
        Public Sub EstimateMixtureParameters(ByRef valueCount As Integer, ByRef values() As Double, ByRef valueWeights() As Double, _
                ByRef pointCount As Integer, ByRef probabilities() As Double, ByRef observed() As Double, ByRef frequencies() As Double, _
                ByRef location As Double, ByRef scale As Double, ByRef shape As Double, ByRef power As Double, _
                ByRef panel As PASS_2010.PanelFrm)
            Dim initialScale As Double
            Dim bracketHigh As Double
            Dim bracketLow As Double

            ' With one point or none, location is values(1) and scale, power and shape fall back
            ' to 1, 1 and 0.
            If pointCount <= 1 Then
                location = values(1)
                scale = 1.0
                power = 1.0
                shape = 0.0
                Exit Sub
            End If

            ' Layout for code 23: slots 1 to 4 hold pointCount, location, scale and shape, slot 6
            ' the offset 10 where probabilities start, slot 7 where they end, and frequencies
            ' follow, filling exactly 10 + 2·pointCount slots.
            Dim parameters(pointCount * 2 + 10) As Double
            parameters(1) = pointCount
            parameters(2) = location
            parameters(3) = initialScale
            parameters(4) = shape

            Dim index As Integer
            Dim position As Integer = 10
            parameters(6) = position
            For index = 1 To pointCount
                position = position + 1
                parameters(position) = probabilities(index)
            Next
            parameters(7) = position
            For index = 1 To pointCount
                position = position + 1
                parameters(position) = frequencies(index)
            Next

            Dim startCount As Integer = 7
            Dim starts(startCount) As Double
            ' Trial points for the root all exceed 1 and spread from just above 1 to 50.1.
            starts(1) = 1.00000001
            starts(2) = 1.001
            starts(3) = 1.01
            starts(4) = 1.999
            starts(5) = 5.0
            starts(6) = 10.1
            starts(7) = 50.1
            Dim maxIterations As Integer = 500
            ExactOddsMath.FindSignChangeBounds(23, startCount, starts, bracketLow, bracketHigh, parameters, maxIterations, panel)

            Dim tolerance As Double = 1.0E-13
            Dim root As Double = ExactOddsMath.BrentRootWithLogging(23, 0, bracketLow, bracketHigh, tolerance, parameters, maxIterations, panel)

            ' A root equal to AppGlobals.MinDoubleLimit marks failure and is copied to all four
            ' outputs.
            If root = AppGlobals.MinDoubleLimit Then
                shape = AppGlobals.MinDoubleLimit
                power = AppGlobals.MinDoubleLimit
                location = AppGlobals.MinDoubleLimit
                scale = AppGlobals.MinDoubleLimit
                Exit Sub
            End If

            ' Slot 4 is read back after the search rather than from the local shape.
            Dim weightedShape As Double = parameters(4)
            ' Shape follows from the root r and slot value w as r²·w/(1 - r·w) - 1, and power is r
            ' + shape.
            shape = root * root * weightedShape / (1.0 - root * weightedShape) - 1.0
            power = root + shape

            Dim sumLogObserved As Double = 0.0
            Dim sumLogProb As Double = 0.0
            Dim sumLogComplement As Double = 0.0
            Dim totalFrequency As Double = 0.0
            Dim complement As Double

            For index = 1 To pointCount
                totalFrequency = totalFrequency + frequencies(index)
                ' Nonpositive observations, probabilities or complements are left out of their log
                ' sums, but their frequencies still count in totalFrequency.
                If observed(index) > 0.0 Then
                    sumLogObserved = sumLogObserved + Math.Log(observed(index)) * frequencies(index)
                End If
                If probabilities(index) > 0.0 Then
                    sumLogProb = sumLogProb + Math.Log(probabilities(index)) * frequencies(index)
                End If
                complement = 1.0 - probabilities(index) ^ root
                If complement > 0.0 Then
                    sumLogComplement = sumLogComplement + Math.Log(complement) * frequencies(index)
                End If
            Next

            ' Scale is exp of the frequency-weighted mean of log observed - shape·log p - log(1 -
            ' p^root); a mean of 200 or more gives 1000000 in place of exp.
            scale = (sumLogObserved - shape * sumLogProb - sumLogComplement) / totalFrequency
            If scale < 200.0 Then
                scale = Math.Exp(scale)
            Else
                scale = 1000000.0
            End If

            sumLogObserved = 0.0
            totalFrequency = totalFrequency / 2.0
            sumLogProb = Int(totalFrequency)

            Dim cumulative(valueCount) As Double
            Dim ranks(valueCount) As Integer
            For index = 1 To valueCount
                ranks(index) = index
                ' cumulative(0) is zero by default, so each entry is the running total of
                ' valueWeights up to that index.
                cumulative(index) = valueWeights(index) + cumulative(index - 1)
            Next
            ' Location comes from InterpolateQuantile at 0.5 over the values with identity ranks
            ' and these running weight totals.
            location = Interpolation.InterpolateQuantile(1, 0.5, valueCount, values, ranks, 1, cumulative)

            weightedShape = 0.0
            sumLogProb = 0.0
            totalFrequency = 0.0
            Dim prob As Double
            Dim logProb As Double
            Dim ratio As Double
            For index = 1 To pointCount
                totalFrequency = totalFrequency + frequencies(index)
                prob = probabilities(index)
                If prob < 1.0 And prob > 0.0 Then
                    logProb = Math.Log(prob)
                    sumLogProb = sumLogProb + logProb * frequencies(index)
                    ratio = logProb / (1.0 - prob ^ (-root))
                    weightedShape = weightedShape + ratio * frequencies(index)
                End If
            Next

            Dim gradientShape As Double = totalFrequency / (shape + 1.0) + totalFrequency / (root + shape + 1.0) + sumLogProb
            Dim gradientPower As Double = -totalFrequency / root + totalFrequency / (root + shape + 1.0) + weightedShape
        End Sub

        '--------------------------------------------------------------------------
        ' Score of the shape parameter and the weighted log ratio.
        '--------------------------------------------------------------------------
        Public Sub EstimateShapeParameter(ByRef count As Integer, ByRef frequencies() As Double, ByRef probabilities() As Double, _
                ByRef shape As Double, ByRef gradient As Double, ByRef weightedRatio As Double)
            Dim prob As Double
            Dim denominator As Double
            Dim index As Integer
            Dim logProb As Double
            Dim term As Double
            Dim total As Double
            Dim sumLog As Double = 0.0

            weightedRatio = 0.0
            total = 0.0

            ' Builds frequency-weighted means of log p and of log p/(1 - p^(-shape)); a
            ' probability of exactly 1 makes that denominator 0, so it is skipped while its
            ' frequency still counts.
            For index = 1 To count
                prob = probabilities(index)
                total = total + frequencies(index)
                If prob <= 1.0 And prob > 0.0 Then
                    logProb = Math.Log(prob)
                    sumLog = sumLog + logProb * frequencies(index)
                    term = Math.Exp(shape * logProb)
                    If term > 0.0 Then
                        term = 1.0 - 1.0 / term
                        If term <> 0.0 Then
                            term = logProb / term
                            weightedRatio = weightedRatio + term * frequencies(index)
                        End If
                    End If
                End If
            Next

            ' With zero total frequency both sums stay unnormalised.
            If total > 0.0 Then
                weightedRatio = weightedRatio / total
                sumLog = sumLog / total
            End If

            ' With w the mean ratio and s the shape, d = (s²w + sw - 1)/(1 - sw) equals s²w/(1 -
            ' sw) - 1, the same form EstimateMixtureParameters uses to turn its root into shape.
            denominator = 1.0 - shape * weightedRatio
            If denominator = 0.0 Then
                gradient = 0.0
            Else
                denominator = (shape * shape * weightedRatio + shape * weightedRatio - 1.0) / denominator
                If denominator = 0.0 Then
                    gradient = 0.0
                ElseIf denominator = -1.0 Then
                    gradient = 0.0
                Else
                    ' The score is 1/(d+1) + 1/(s+d+1) + mean log p; a d of 0 or -1, or a zero
                    ' first denominator, sets it to 0.
                    gradient = 1.0 / (denominator + 1.0) + 1.0 / (shape + denominator + 1.0) + sumLog
                End If
            End If
        End Sub

        '--------------------------------------------------------------------------
        ' Sum of the series z^k / (c + k) for k = 0, 1, 2, ...
        '--------------------------------------------------------------------------
        Public Function HypergeometricSeriesSum(ByRef z As Double, ByRef c As Double, ByRef tolerance As Double, ByRef maxTerms As Integer) As Double
            Dim sum As Double = 0.0
            ' For |z| above 1 the terms grow, so 0 is returned without summing.
            If Math.Abs(z) > 1.0 Then Return sum

            Dim previous As Double = 0.0
            Dim powerOfZ As Double = 1.0
            Dim denominator As Double = c
            ' The k = 0 term 1/c; c = 0 gives an infinite result in Double arithmetic.
            sum = 1.0 / c

            Dim term As Double
            Dim index As Integer
            For index = 1 To maxTerms
                denominator = denominator + 1.0
                powerOfZ = powerOfZ * z
                term = powerOfZ / denominator
                sum = sum + term
                ' Stops when a term falls below tolerance or no longer changes the Double sum; z =
                ' 0.5 and c = 1 converge to 2·ln 2, about 1.386.
                If sum = previous Or Math.Abs(term) < tolerance Then Exit For
                previous = sum
            Next

            Return sum
        End Function

        '--------------------------------------------------------------------------
        ' Chooses the asymptotic term or the integral by method.
        '--------------------------------------------------------------------------
        Public Function SelectDistributionMethod(ByRef method As Integer, ByRef value As Double, ByRef param1 As Double, _
                ByRef param2 As Double, ByRef param3 As Double) As Double
            Dim result As Double
            ' The AppGlobals.MinDoubleLimit sentinel as input yields 1.0 without calling either
            ' routine.
            If value = AppGlobals.MinDoubleLimit Then Return 1.0

            ' Method 0 selects ComputeAsymptoticTerm; any other value selects EvaluateIntegral.
            If method = 0 Then
                result = ComputeAsymptoticTerm(value, param1, param2, param3)
            Else
                result = EvaluateIntegral(value, param1, param2, param3)
            End If

            Return result
        End Function

#End Region

    End Module
End Namespace
