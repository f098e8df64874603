' Computes distribution probabilities and their inverses for charting from series, incomplete-beta
' transforms and numerical quadrature. BivariateNormalCdf and BivariateNormalCdfBoxed each
' evaluate a probability in t, df and delta: the first by a finite recurrence plus OwenT, the
' second by a Poisson-weighted incomplete beta series with a boxed result. BetaTailProbability and
' SolveInverseRatio map an F-style ratio to and from a beta variate. ComputeTailProbability chains
' SolveInverseRatio into RegularizedBetaCdf, which CriticalValueBoxed inverts. SolveByBisection
' inverts InterpolateTabulated, and LogConcentrationQuadrature hands small or narrow cases to
' SeriesProbability and complements its result.
Namespace Charting
Partial Module SpecialFunctions2
    ''' <summary>
    ''' For integer df, builds a finite series from paired even and odd recurrence terms, then adds
    ''' a normal tail for even df or an OwenT correction for odd df. None of the ByRef arguments is
    ''' written to.
    ''' </summary>
    Public Function BivariateNormalCdf(ByRef t As Double, ByRef df As Double, ByRef delta As Double) As Double
        ' The reflected call has delta > 0, so the recursion goes only one level deep.
        If delta < 0 Then
            Return 1 - BivariateNormalCdf(-t, df, -delta)
        End If
        Dim shiftA As Double, factor As Double, bRatio As Double, deltaScaledT As Double, deltaRootB As Double
        Dim maxTerms As Double, epsilon As Double, nu As Double
        Dim evenIndex As Double, oddIndex As Double, oddTerm As Double, evenTerm As Double
        Dim invSqrtTwoPi As Double, invTwoPi As Double, piScale As Double, upperIndex As Double
        Dim parity As Integer, k As Integer
        Dim rootB As Double, seriesSum As Double, owenTerm As Double
        piScale = AppGlobals.TwoPiValue
        invTwoPi = 1 / piScale
        invSqrtTwoPi = 1 / Math.Sqrt(piScale)
        ' piScale is reused: from here on it holds the square root of TwoPiValue, the factor that
        ' the even-df return applies to seriesSum.
        piScale = 1 / invSqrtTwoPi
        epsilon = 0.00000000001
        maxTerms = 33
        nu = df
        ' Above 1400 df a normal approximation replaces the series. The mean is
        ' delta·sqrt(nu/2)·Γ((nu−1)/2)/Γ(nu/2), taken from LogGamma differences so that it does
        ' not overflow, and the variance is nu(1+delta²)/(nu−2) minus the mean squared.
        If df > 1400 Then
            shiftA = Math.Sqrt(0.5 * nu) * Math.Exp(SpecialFunctions.LogGamma(0.5 * (nu - 1)) - SpecialFunctions.LogGamma(0.5 * nu)) * delta
            Return NormalCdf((t - shiftA) / Math.Sqrt(nu * (1 + delta * delta) / (nu - 2) - shiftA * shiftA))
        End If
        ' Example: t = 2, df = 4 gives shiftA = 1, bRatio = 4/8 = 0.5 and rootB ≈ 0.7071.
        parity = CInt(df Mod 2)
        shiftA = t / Math.Sqrt(nu)
        bRatio = nu / (nu + t * t)
        rootB = Math.Sqrt(bRatio)
        deltaScaledT = delta * shiftA
        deltaRootB = delta * rootB
        seriesSum = 0
        ' With one df the series is empty, which is the odd-df return below with seriesSum = 0.
        If df = 1 Then
            Return 1 - NormalCdf(deltaRootB) + 2 * (seriesSum + OwenT(deltaRootB, shiftA))
        End If
        evenTerm = 0
        ' oddTerm is built from evenTerm, so these two lines must run in this order. Only the term
        ' matching parity seeds seriesSum.
        evenTerm = shiftA * rootB * Math.Exp(-0.5 * deltaRootB * deltaRootB) * NormalCdf(shiftA * deltaRootB) * invSqrtTwoPi
        oddTerm = bRatio * deltaScaledT * evenTerm
        oddTerm += bRatio * shiftA * invTwoPi * Math.Exp(-0.5 * delta * delta)
        If parity = 0 Then
            seriesSum = evenTerm
        End If
        If parity = 1 Then
            seriesSum = oddTerm
        End If
        ' k runs 2, 4, …, df − 2, so df 4 and 5 get one pass, df 6 and 7 get two, and df 2 and 3
        ' keep only the starting term.
        If df >= 4 Then
            upperIndex = df - 2
            factor = 1
            evenIndex = 2
            For k = 2 To CInt(upperIndex) Step 2
                oddIndex = evenIndex - 1
                ' Each pass advances the even term from the previous odd term, then the odd term
                ' from the even term just computed.
                evenTerm = bRatio * (deltaScaledT * factor * oddTerm + evenTerm) * oddIndex / evenIndex
                ' factor is reciprocated twice per pass, folding in oddIndex and then evenIndex.
                ' It goes 1 → 1 → 0.5 in the first pass, then 2/3 → 3/8 in the second.
                factor = 1 / (factor * oddIndex)
                oddTerm = bRatio * (deltaScaledT * factor * evenTerm + oddTerm) * evenIndex / (evenIndex + 1)
                If parity = 0 Then
                    seriesSum += evenTerm
                End If
                If parity = 1 Then
                    seriesSum += oddTerm
                End If
                factor = 1 / (factor * evenIndex)
                evenIndex += 2
            Next
        End If
        ' Even df uses the tail at delta plus the scaled sum. Odd df uses the tail at delta·rootB
        ' plus twice the sum plus OwenT(delta·rootB, t/√df).
        If parity = 0 Then
            Return 1 - NormalCdf(delta) + seriesSum * piScale
        End If
        owenTerm = OwenT(deltaRootB, shiftA)
        Return 1 - NormalCdf(deltaRootB) + 2 * (seriesSum + owenTerm)
    End Function
    ''' <summary>
    ''' Returns a boxed Double: a Poisson-weighted sum of incomplete beta values in x = t²/(t² +
    ''' df), plus 1 − NormalCdf(delta). df ≤ 0 gives 0. For negative t, delta is negated and the
    ''' result is complemented at the end.
    ''' </summary>
    Public Function BivariateNormalCdfBoxed(ByRef t As Double, ByRef df As Double, ByRef delta As Double) As Object
        Dim maxIterations As Double
        Dim tolerance As Double
        Dim sqrtTwoOverPi As Double
        Dim logSqrtPi As Double
        Dim probability As Double
        Dim tSign As Integer
        Dim deltaSign As Integer
        Dim absT As Double
        Dim absDelta As Double
        Dim termIndex As Double
        Dim tSquared As Double
        Dim xRatio As Double
        Dim logX As Double
        Dim deltaSquared As Double
        Dim logDeltaSquared As Double
        Dim logEven As Double
        Dim logOdd As Double
        Dim poissonEven As Double
        Dim poissonOdd As Double
        Dim remainder As Double
        Dim aParam As Double
        Dim halfDf As Double
        Dim oneMinusX As Double
        Dim logGammaHalfDf As Double
        Dim work As Double
        Dim logGammaSum As Double
        Dim logBeta As Double
        Dim betaEven As Double
        Dim logPower As Double
        Dim logEvenTerm As Double
        Dim betaOdd As Double
        Dim logOddTerm As Double
        Dim errorBound As Double
        Dim tail As Double
        ' The series stops once its error bound is at or below AppGlobals.MaxValue, or after 10000
        ' terms.
        maxIterations = 10000
        tolerance = AppGlobals.MaxValue
        sqrtTwoOverPi = 0.797884560802865
        logSqrtPi = 0.5723649429247
        probability = 0
        If df > 0 Then
            ' deltaSign then records whether the adjusted delta is negative, so that the logs
            ' below can use its absolute value.
            If t < 0 Then
                tSign = -1
                absT = -t
                absDelta = -delta
            Else
                absT = t
                absDelta = delta
                tSign = 0
            End If
            If absDelta < 0 Then
                deltaSign = -1
                absDelta = -absDelta
            Else
                deltaSign = 0
            End If
            termIndex = 1
            tSquared = t * t
            ' x lies in [0, 1), and at t = 0 the series is skipped, leaving only the tail.
            ' Example: t = 2, df = 4 gives x = 0.5.
            xRatio = tSquared / (tSquared + df)
            If xRatio > 0 Then
                logX = Math.Log(xRatio)
                If absDelta <> 0 Then
                    deltaSquared = absDelta * absDelta
                    logDeltaSquared = Math.Log(deltaSquared)
                    ' The even weight starts at e^(−delta²/2)/2 and the odd weight at
                    ' sqrtTwoOverPi·|delta| times that. Later steps multiply them by delta²/(2j)
                    ' and delta²/(2j+1), kept in logs. A negative adjusted delta makes every odd
                    ' weight negative.
                    logEven = Math.Log(0.5) - 0.5 * deltaSquared
                    logOdd = Math.Log(sqrtTwoOverPi) + logEven + Math.Log(absDelta)
                    poissonEven = Math.Exp(logEven)
                    poissonOdd = Math.Exp(logOdd)
                    If deltaSign <> 0 Then
                        poissonOdd = -poissonOdd
                    End If
                Else
                    ' With delta = 0 only the first even weight (0.5) is nonzero. logEven stays −∞
                    ' and remainder becomes 0, so the loop exits after one pass and the result is
                    ' 0.5·betaEven + 0.5.
                    deltaSquared = 0
                    logEven = Double.NegativeInfinity
                    logOdd = Double.NegativeInfinity
                    poissonEven = 0.5 * Math.Exp(0)
                    poissonOdd = 0
                End If
                ' remainder is the even Poisson mass not yet summed. Each new even weight reduces
                ' it, and it scales the error bound.
                remainder = 0.5 - poissonEven
                aParam = 0.5
                halfDf = 0.5 * df
                oneMinusX = 1 - xRatio
                logGammaHalfDf = SpecialFunctions.LogGamma(halfDf)
                work = aParam + halfDf
                logGammaSum = SpecialFunctions.LogGamma(work)
                logBeta = logSqrtPi + logGammaHalfDf - logGammaSum
                ' betaEven starts from IncompleteBetaSeries(x, 1/2, df/2) and betaOdd from 1 − (1
                ' − x)^(df/2). logEvenTerm and logOddTerm are the logs of the amounts each one
                ' drops as its first parameter rises by one.
                betaEven = IncompleteBetaSeries(xRatio, aParam, halfDf)
                logPower = halfDf * Math.Log(oneMinusX)
                logEvenTerm = Math.Log(2) + logPower + aParam * logX - logBeta
                betaOdd = 1 - oneMinusX ^ halfDf
                logOddTerm = Math.Log(halfDf) + logX + logPower
                probability = poissonEven * betaEven + poissonOdd * betaOdd

                ' Each pass first lowers both beta values by their current term, then advances the
                ' term logs and adds the next weighted pair.
                Do
                    aParam += 1
                    betaEven -= Math.Exp(logEvenTerm)
                    betaOdd -= Math.Exp(logOddTerm)
                    work = aParam + halfDf
                    logEvenTerm = logEvenTerm + logX + Math.Log((work - 1) / aParam)
                    logOddTerm = logOddTerm + logX + Math.Log((work - 0.5) / (aParam + 0.5))
                    work = termIndex + termIndex
                    logEven = logEven + logDeltaSquared - Math.Log(work)
                    logOdd = logOdd + logDeltaSquared - Math.Log(work + 1)
                    poissonEven = Math.Exp(logEven)
                    poissonOdd = Math.Exp(logOdd)
                    If deltaSign <> 0 Then
                        poissonOdd = -poissonOdd
                    End If
                    remainder -= poissonEven
                    termIndex += 1
                    probability = probability + poissonEven * betaEven + poissonOdd * betaOdd
                    ' The bound is twice the unsummed even mass times the next even beta value, so
                    ' it shrinks as the Poisson weights are used up.
                    errorBound = remainder * (betaEven - Math.Exp(logEvenTerm))
                    errorBound += errorBound
                Loop While errorBound > tolerance And termIndex <= maxIterations
            End If
            If deltaSign = -1 Then
                absDelta = -absDelta
            End If
            tail = 1 - NormalCdf(absDelta)
            probability += tail
            ' Complementing happens before clamping, so overshoot past 0 or 1 is cut off in either
            ' case.
            If tSign <> 0 Then
                probability = 1 - probability
            End If
            If probability < 0 Then
                probability = 0
            End If
            If probability > 1 Then
                probability = 1
            End If
        End If
        Return probability
    End Function
    ''' <summary>
    ''' Searches for an estimate at which InterpolateTabulated reaches target, assuming its value
    ''' rises with estimate. Out-of-range input returns −999999 or 999999.
    ''' </summary>
    Public Function SolveByBisection(ByRef target As Double, ByRef df1 As Double, ByRef df2 As Double) As Double
        Dim iterations As Integer
        If target < 0 Or df1 <= 0 Then
            Return -999999
        End If
        If target > 1 Then
            Return 999999
        End If
        Dim maxIterations As Integer
        Dim value As Double
        Dim estimate As Double
        Dim highBound As Double
        Dim lowBound As Double
        maxIterations = 1000
        ' Going up, lowBound stays at 3 while probes run 7, 9, 11, …; a target first met at 9
        ' gives the bracket [3, 9]. Going down, highBound stays at 3 and probes run 1, −1, ….
        estimate = 3
        value = InterpolateTabulated(estimate, df1, df2)
        iterations += 1
        If value < target Then
            lowBound = estimate
            highBound = estimate + 2
            Do While value < target
                estimate = highBound + 2
                value = InterpolateTabulated(estimate, df1, df2)
                iterations += 1
                highBound = estimate
            Loop
        ElseIf value > target Then
            highBound = estimate
            lowBound = estimate
            Do While value > target
                estimate = lowBound - 2
                value = InterpolateTabulated(estimate, df1, df2)
                iterations += 1
                lowBound = estimate
            Loop
        Else
            highBound = estimate
            lowBound = estimate
        End If
        ' The bisection has its own 1000 evaluations: counted with the bracketing probes, 2 apart from 3, they left
        ' none for a quantile above about 2000 (1 df, noncentrality 30, p = 0.99: 2395 for 2393.59).
        iterations = 0
        ' If bracketing ended exactly on target, this loop does not run and the last probe is
        ' returned.
        Do While Math.Abs(target - value) > AppGlobals.MaxValue And iterations <= maxIterations
            estimate = (highBound + lowBound) / 2
            value = InterpolateTabulated(estimate, df1, df2)
            iterations += 1
            If value < target Then
                lowBound = estimate
            ElseIf value > target Then
                highBound = estimate
            Else
                lowBound = estimate
                highBound = estimate
            End If
        Loop
        Return estimate
    End Function
    ''' <summary>
    ''' Returns I_x(d1/2, d2/2) with x = d1·f/(d2 + d1·f), the beta form of the F-ratio distribution
    ''' function. Nonpositive df returns 1 and nonpositive fValue returns 0.
    ''' </summary>
    Public Function BetaTailProbability(ByRef fValue As Double, ByRef numeratorDf As Double, ByRef denominatorDf As Double) As Double
        If numeratorDf <= 0 Or denominatorDf <= 0 Then
            Return 1
        End If
        If fValue <= 0 Then
            Return 0
        End If
        Dim firstDf As Double, secondDf As Double, ratio As Double
        firstDf = numeratorDf
        secondDf = denominatorDf
        ratio = fValue
        ' Uses P(F(d1,d2) ≤ f) = 1 − P(F(d2,d1) ≤ 1/f). Example: f = 2, d1 = 10, d2 = 5 gives x =
        ' 2.5/12.5 = 0.2 and a result of 1 − I_0.2(2.5, 5).
        If firstDf > secondDf Then
            SpecialFunctions.SwapDoubleValues(firstDf, secondDf)
            ratio = 1 / ratio
        End If
        Dim result As Double
        result = IncompleteBetaSeries(firstDf * ratio / (secondDf + firstDf * ratio), firstDf / 2, secondDf / 2)
        If numeratorDf = firstDf Then
            Return result
        End If
        Return 1 - result
    End Function
    ''' <summary>
    ''' Inverts BetaTailProbability's transform as f = d2·x/(d1·(1 − x)). Example: x = 0.5, d1 = 2,
    ''' d2 = 4 gives f = 2. p ≥ 1, or x reaching 1, returns 999.
    ''' </summary>
    Public Function SolveInverseRatio(ByRef probability As Double, ByRef numeratorDf As Double, ByRef denominatorDf As Double) As Double
        Dim betaValue As Double
        If probability <= 0 Then
            Return 0
        End If
        If numeratorDf <= 0 Or denominatorDf <= 0 Then
            Return 0
        End If
        If probability >= 1 Then
            Return 999
        End If
        betaValue = InverseIncompleteBeta(probability, numeratorDf / 2, denominatorDf / 2)
        If betaValue < 1 Then
            Return denominatorDf * betaValue / (numeratorDf * (1 - betaValue))
        End If
        Return 999
    End Function
    ''' <summary>
    ''' Takes the ratio at 1 − alpha from SolveInverseRatio and returns 1 − RegularizedBetaCdf
    ''' there, with noncentrality numeratorDf·effectSize (3 and 0.5 give 1.5). Invalid input,
    ''' including count ≤ 0, yields 0.
    ''' </summary>
    Public Function ComputeTailProbability(ByRef effectSize As Double, ByRef numeratorDf As Double, ByRef denominatorDf As Double, ByRef count As Double, ByRef alpha As Double) As Double
        If numeratorDf <= 0 Or denominatorDf <= 0 Or effectSize < 0 Or count <= 0 Or alpha <= 0 Or alpha >= 1 Then
            Return 0
        End If
        Dim criticalValue As Double, confidence As Double, noncentrality As Double
        confidence = 1 - alpha
        criticalValue = SolveInverseRatio(confidence, numeratorDf, denominatorDf)
        noncentrality = numeratorDf * effectSize
        Return 1 - RegularizedBetaCdf(criticalValue, numeratorDf, denominatorDf, noncentrality)
    End Function
    ''' <summary>
    ''' Maps fValue to x = d1·f/(d1·f + d2) and passes it to PoissonGammaSeries with the halved dfs.
    ''' Invalid input returns 0, and fValue = 0 gives x = 0.
    ''' </summary>
    Public Function RegularizedBetaCdf(ByRef fValue As Double, ByRef numeratorDf As Double, ByRef denominatorDf As Double, ByRef noncentrality As Double) As Double
        If fValue < 0 Then
            Return 0
        End If
        If numeratorDf <= 0 Or denominatorDf <= 0 Or noncentrality < 0 Then
            Return 0
        End If
        Dim halfNumeratorDf As Double, halfDenominatorDf As Double, ratio As Double
        halfNumeratorDf = numeratorDf / 2
        halfDenominatorDf = denominatorDf / 2
        ratio = numeratorDf * fValue
        If ratio + denominatorDf > 0 Then
            ratio /= ratio + denominatorDf
            Return PoissonGammaSeries(ratio, halfNumeratorDf, halfDenominatorDf, noncentrality)
        End If
        Return 1
    End Function
    ''' <summary>
    ''' The ratio is (d2/d1)·x/(1 − x). Invalid input and x = 1 return a Double 0.0, but p ≥ 1
    ''' returns an Integer 999999, so callers unboxing the result see both types.
    ''' </summary>
    Public Function CriticalValueBoxed(ByRef probability As Double, ByRef numeratorDf As Double, ByRef denominatorDf As Double, ByRef noncentrality As Double) As Object
        If probability <= 0 Or numeratorDf <= 0 Or denominatorDf <= 0 Or noncentrality < 0 Then
            Return 0.0
        End If
        If probability >= 1 Then
            Return 999999
        End If
        Dim betaValue As Double
        betaValue = InversePoissonGammaSeries(probability, numeratorDf / 2, denominatorDf / 2, noncentrality)
        If 1 - betaValue <> 0 Then
            Return denominatorDf / numeratorDf * betaValue / (1 - betaValue)
        End If
        Return 0.0
    End Function
    ''' <summary>
    ''' Returns an upper-tail probability for q by Simpson's rule over w. For each w, an inner
    ''' Simpson sum gives the probability that the range of groups standard normals is at most w.
    ''' One minus that, divided by w, is weighted by a df-dependent factor in w/q, and the work
    ''' stays in logs to avoid overflow.
    ''' </summary>
    Public Function LogConcentrationQuadrature(ByRef q As Double, ByRef groups As Double, ByRef df As Double) As Double
        Dim ratio As Double, probDiff As Double, scaleLimit As Double, logBound As Double, underflowLimit As Double
        Dim index As Integer
        Dim innerWeight As Double
        Dim innerPoints As Integer
        Dim innerStep As Double, innerLower As Double, innerUpper As Double
        Dim innerIndex As Integer
        Dim logConstant As Double, logInvSqrtTwoPi As Double, logTwoGroups As Double, weight As Double
        Dim outerPoints As Integer
        Dim stepSize As Double, lowerLimit As Double, upperLimit As Double, innerSum As Double
        Dim logTerm As Double
        Dim innerTerm As Double
        Dim halfWidth As Double
        Dim logDensity As Double
        Dim term As Double
        Dim total As Double, point As Double, scaled As Double, logTotal As Double, z As Double
        ' Both grids have an odd number of points, as Simpson's rule needs; the finer inner grid
        ' is used for few df with many groups.
        If df <= 4 And groups > 20 Then
            outerPoints = 33
            innerPoints = 33
        Else
            outerPoints = 33
            innerPoints = 17
        End If
        If q <= 0 Then
            Return 1
        End If
        logInvSqrtTwoPi = -0.918938533204672
        underflowLimit = 90
        ' logConstant does not depend on w, so it is added once after summing.
        logConstant = Math.Log(2) + df * Math.Log(Math.Sqrt(AppGlobals.PiValue * df) / 4.0#) - SpecialFunctions.LogGamma(df / 2)
        ' scaleLimit is the smaller of df and 100·ln(q + 1). Example: q = 3, df = 10 gives
        ' halfWidth ≈ 5.2 + 1.5 − 2.303 − 0.577 ≈ 3.82, a window of [0, 6.82] with its low end
        ' clipped at 0, and a step of ≈ 0.213.
        logBound = Math.Log(q + 1) * 100.0#
        If df <= logBound Then
            scaleLimit = df
        Else
            scaleLimit = logBound
        End If
        halfWidth = 5.2 + q * 0.5 - Math.Log(scaleLimit) - 1 / Math.Sqrt(q)
        ' SeriesProbability's result is complemented here to give this routine's upper tail.
        If halfWidth < 0 Or q < 1 Then
            Return 1 - SeriesProbability(q, groups, df)
        End If
        If halfWidth < 0.15 Then
            halfWidth = 0.15
        End If
        lowerLimit = q - halfWidth
        If lowerLimit < 0 Then
            lowerLimit = 0
        End If
        upperLimit = q + halfWidth
        stepSize = (upperLimit - lowerLimit) / (outerPoints - 1)
        weight = 0
        total = 0
        ' Starting at index 2 leaves out the first node, at lowerLimit, which can be 0.
        For index = 2 To outerPoints
            point = lowerLimit + stepSize * (index - 1)
            scaled = point / q
            logDensity = (logInvSqrtTwoPi - scaled * scaled / 2 + Math.Log(4.0# * scaled)) * df
            innerSum = 0
            ' The inner integral runs over z from w/2 to w/2 + 8. Terms whose log is below −90
            ' count as 0.
            innerLower = point / 2
            innerUpper = innerLower + 8
            innerStep = (innerUpper - innerLower) / (innerPoints - 1)
            innerWeight = 0
            logTwoGroups = Math.Log(groups + groups)
            For innerIndex = 1 To innerPoints
                z = (innerIndex - 1) * innerStep + innerLower
                innerTerm = 0
                probDiff = StandardNormalCdf(z) - StandardNormalCdf(z - point)
                If probDiff > 0 Then
                    logTerm = logInvSqrtTwoPi - z * z / 2 + Math.Log(probDiff) * (groups - 1) + logTwoGroups
                    If logTerm + underflowLimit > 0 Then
                        innerTerm = Math.Exp(logTerm)
                    End If
                End If
                ' Weights run 1, 4, 2, 4, …, 4, 1. The test reads the previous weight, so
                ' innerWeight must carry over between iterations.
                If innerIndex = 1 Or innerIndex = innerPoints Then
                    innerWeight = 1
                ElseIf innerIndex = 2 Or innerWeight = 2 Then
                    innerWeight = 4
                Else
                    innerWeight = 2
                End If
                If probDiff > 0 Then
                    innerSum += innerWeight * innerTerm
                End If
            Next
            innerSum = innerStep * innerSum / 3
            ' Adds (2Φ(w/2) − 1)^groups, the part of the range probability outside the integral.
            innerSum = innerSum + (2 * (StandardNormalCdf(point / 2) - 0.5)) ^ groups
            term = 0
            ratio = (1 - innerSum) / point
            If ratio > 0 Then
                logDensity += Math.Log(ratio)
                If logDensity + underflowLimit > 0 Then
                    term = Math.Exp(logDensity)
                End If
            End If
            ' Index 1 is never reached here, so the weights run 4, 2, 4, …, 4, 1.
            If index = 1 Or index = outerPoints Then
                weight = 1
            ElseIf index = 2 Or weight = 2 Then
                weight = 4
            Else
                weight = 2
            End If
            total += weight * term
        Next
        ' Applies the Simpson factor step/3 and logConstant in logs. A zero sum gives 0.
        If total > 0 And stepSize > 0 Then
            logTotal = Math.Log(stepSize) + Math.Log(total) - Math.Log(3.0#) + logConstant
            total = Math.Exp(logTotal)
        Else
            total = 0
        End If
        If total < 0 Then
            total = 0
        End If
        If total > 1 Then
            total = 1
        End If
        Return total
    End Function
    ''' <summary>
    ''' Sums, over normal points z = ln(groups)/2 ± k·halfWidth, a normal density times (Φ(z) − Φ(z
    ''' − s))^(groups − 1). Above 100000 df only s = q is used. Otherwise each z also sums over s =
    ''' q·e^(±k·stepScale) with df-dependent log weights.
    ''' </summary>
    Public Function SeriesProbability(ByRef q As Double, ByRef groups As Double, ByRef df As Double) As Double
        Dim stepScale As Double
        Dim logFactor As Double, expTerm As Double, halfWidth As Double, point As Double, center As Double, offset As Double, logStep As Double
        Dim k As Integer, slot As Integer, blockSize As Integer, minSlots As Integer, blockStart As Integer, outer As Integer
        Dim maxOuter As Integer, minOuter As Integer
        Dim innerTolerance As Double, outerTolerance As Double, innerTerm As Double, outerTerm As Double, previousTerm As Double, olderTerm As Double, upperTail As Double
        Dim total As Double
        Dim scaledPoints() As Object
        Dim exponent As Double, result As Double, widthFactor As Double, halfDf As Double, largeDfLimit As Double
        Dim logWeights(30) As Object
        ReDim scaledPoints(30)
        outerTolerance = 0.000001
        innerTolerance = 0.0000003
        widthFactor = 0.45
        largeDfLimit = 100000.0#
        blockSize = 15
        minSlots = 3
        ' The outer passes step halfWidth either side of ln(groups)/2, and 15 left out part of the upper tail from 10
        ' groups on (500 groups, q = 10: 0.99985 for 0.9999998) and of the bulk for thousands (the SD estimator's median
        ' range of 10000: 7.839 for 7.662); with 30 the stop on two small terms ends the sum to 10000 groups.
        maxOuter = 30
        minOuter = 7
        result = 0
        total = 0
        If df < 1 Or groups < 2 Or q <= 0 Then
            Return result
        End If
        ' Example: 10 groups give halfWidth = 0.45·10^(−0.2) ≈ 0.284, centred at ln(10)/2 ≈ 1.151.
        halfWidth = widthFactor * groups ^ (-0.2)
        center = Math.Log(groups) / 2
        exponent = groups - 1
        logFactor = Math.Log(groups * halfWidth * 0.39894228)
        Dim logDensity As Double
        Dim probDiff As Double
        ' For finite df the inner step is 0.45/√df (0.225 for df = 4). logFactor becomes a
        ' df-dependent constant, fixed for df 1 and 2, times the step widths of both sums.
        If df <= largeDfLimit Then
            stepScale = widthFactor * df ^ (-0.5)
            halfDf = df * 0.5
            If df = 1 Then
                logFactor = 0.193064705
            ElseIf df = 2 Then
                logFactor = 0.293525326
            Else
                logFactor = Math.Sqrt(halfDf) * 0.318309886 / (1 + ((-0.00268132716 / halfDf + 0.00347222222) / halfDf + 0.0833333333) / halfDf)
            End If
            logFactor = Math.Log(logFactor * groups * halfWidth * stepScale)
        End If
        ' Pass 1 evaluates the centre alone. Pass n evaluates centre ± (n − 1)·halfWidth, because
        ' the Do loop flips the sign and repeats only while offset is positive.
        offset = halfWidth
        ' scaledPoints and logWeights depend only on q, df and k, so they are filled once and
        ' reused for every later point. −1.0 marks a slot that is not yet computed.
        scaledPoints(1) = -1.0
        scaledPoints(blockSize + 1) = -1.0
        previousTerm = 1
        olderTerm = 1
        For outer = 1 To maxOuter
            offset -= halfWidth
            Do
                offset = -offset
                point = center + offset
                outerTerm = 0
                ' After seven passes, once the older of the last two outer terms is at or below
                ' 1e-6, a point is skipped and counts as 0.
                If olderTerm > outerTolerance Or outer <= minOuter Then
                    ' The s = q node computed here has log weight df·(0 + 0.5 − 0.5) = 0.
                    logDensity = logFactor - point * point * 0.5
                    upperTail = 1 - StandardNormalCdf(point)
                    probDiff = 1 - StandardNormalCdf(point - q) - upperTail
                    If probDiff > 0 Then
                        outerTerm = Math.Exp(logDensity + exponent * Math.Log(probDiff))
                    End If
                    If df <= largeDfLimit Then
                        blockStart = -blockSize
                        Do
                            ' With stepScale positive, slots 1–15 get positive exponents. The
                            ' first sign flip fills slots 16–30 with negative ones, and the second
                            ' flip leaves stepScale positive for the next point.
                            blockStart += blockSize
                            For k = 1 To blockSize
                                slot = k + blockStart
                                ' Computing a slot marks the next slot in its block with −1.0, so
                                ' that slot is filled on first use.
                                If scaledPoints(slot) <= 0.0 Then
                                    logStep = stepScale * k
                                    If k < blockSize Then
                                        scaledPoints(slot + 1) = -1.0
                                    End If
                                    expTerm = Math.Exp(logStep)
                                    scaledPoints(slot) = q * expTerm
                                    ' For u = k·stepScale the log weight df·(u + 0.5 − e^(2u)/2)
                                    ' is 0 at u = 0 and falls on both sides.
                                    logWeights(slot) = df * (logStep + 0.5 - expTerm * expTerm * 0.5)
                                End If
                                innerTerm = 0
                                probDiff = 1 - StandardNormalCdf(point - scaledPoints(slot)) - upperTail
                                If probDiff > 0 Then
                                    innerTerm = Math.Exp(logDensity + logWeights(slot) + exponent * Math.Log(probDiff))
                                End If
                                outerTerm += innerTerm
                                ' A block stops at the first inner term at or below 3e-7, except
                                ' in slots 1–3 during the first seven passes.
                                If innerTerm <= innerTolerance Then
                                    If slot > minSlots Or outer > minOuter Then
                                        Exit For
                                    End If
                                End If
                            Next
                            stepScale = -stepScale
                        Loop While stepScale < 0
                    End If
                End If
                total += outerTerm
                ' Exit For leaves both the Do and the For once two consecutive outer terms are at
                ' or below 1e-6.
                If outer > minOuter And outerTerm <= outerTolerance And previousTerm <= outerTolerance Then
                    Exit For
                End If
                olderTerm = previousTerm
                previousTerm = outerTerm
            Loop While offset > 0
        Next
        If total < 0 Then
            total = 0
        End If
        If total > 1 Then
            total = 1
        End If
        result = total
        Return result
    End Function
End Module
End Namespace
