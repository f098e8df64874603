' Probability routines for charting: a tail probability built from binomial-weighted chi-square
' terms with a normal fallback, a solver that inverts that fallback, a circular (angular)
' cumulative distribution, Bessel-function helpers, fitted curves and a table lookup.
' EvaluateIntegral hands large or out-of-range cases to ComputeAsymptoticTerm. SolveForThreshold
' inverts ComputeAsymptoticTerm's formula in closed form and uses that inverse to bracket a Brent
' search. ComputeAngularTerm wraps its angle with ComputeRemainderFromPeriod, and
' ComputeModifiedBesselIn calls itself at order 0 to normalise higher orders. The routines share
' no mutable state; they read only AppGlobals constants, including the MinDoubleLimit sentinel.
Namespace Charting
Partial Module SpecialFunctions2

    ''' <summary>
    ''' Returns 1 minus a normalised double sum. For each k the inner j-sum alternates in sign, and
    ''' the outer sum weights each k by C(count, k).
    ''' </summary>
    Public Function EvaluateIntegral(ByRef threshold As Double, ByRef count As Double, ByRef scale As Double, ByRef shift As Double) As Double
        Dim result As Double
        Dim degrees As Double
        Dim signedSum As Double
        Dim sign As Integer

        ' MinDoubleLimit marks a missing threshold, and the result is then 0.
        If threshold = AppGlobals.MinDoubleLimit Then
            result = 0#
            GoTo Label0700
        End If

        ' From 30 upward the exact sum is skipped and only the normal approximation is used.
        If count >= 30# Then
            result = ComputeAsymptoticTerm(threshold, count, scale, shift)
            GoTo Label0700
        End If

        Dim term, chiValue, offset As Double
        Dim k, j As Double
        Dim total As Double
        total = 0#

        ' The counter is a Double, so a fractional count runs k up to its integer part, and a
        ' count below 1 skips the loop entirely.
        For k = 1 To count
            degrees = k + k
            signedSum = 0#
            ' The sign flips before it is first used, so the j = 0 term is added and the signs
            ' then alternate.
            sign = -1

            For j = 0 To k
                offset = count - k + j
                sign = -sign
                term = Math.Exp(ExactOddsMath.LogCombination(k, j) - shift / scale * offset)
                ' Example: count = 2, k = 1, j = 0 gives offset 1 and degrees 2, so chiValue =
                ' 2/scale * (threshold - shift).
                chiValue = degrees / scale * (threshold - shift / k * offset)

                ' When chiValue is not positive the chi-square survival factor is left out, which
                ' is the same as taking it to be 1.
                If chiValue > 0# Then
                    term *= (1# - ChiSquareCdf(chiValue, degrees))
                End If

                signedSum += term * sign
            Next

            total += Math.Exp(ExactOddsMath.LogCombination(count, k)) * signedSum
        Next

        ' Divides by 1 - exp(-count*shift/scale) to normalise the sum before the range check and
        ' the complement.
        total /= 1# - Math.Exp(-count * shift / scale)

        ' Out-of-range sums fall back to the normal approximation, stored as 1 minus it. The
        ' complement below then returns exactly ComputeAsymptoticTerm, the same as the count >= 30
        ' branch.
        If total < 0# Or total > 1# Then
            total = 1# - ComputeAsymptoticTerm(threshold, count, scale, shift)
        End If

        ' Clamps to [0, 1] so that the complement at the end also stays in [0, 1].
        If total < 0# Then
            total = 0#
        End If

        If total > 1# Then
            total = 1#
        End If

        total = 1# - total
        result = total

Label0700:

        Return result
    End Function

    ''' <summary>
    ''' A normal approximation: with d = (threshold - scale)/scale and decay = exp(-shift/scale), it
    ''' returns NormalCdf(d*sqrt(count*(1-decay)) / spread). Example: threshold = scale gives d = 0
    ''' and spread = 1, so the result is NormalCdf(0).
    ''' </summary>
    Public Function ComputeAsymptoticTerm(ByRef threshold As Double, ByRef count As Double, ByRef scale As Double, ByRef shift As Double) As Double
        Dim zValue, spread, decay, complement As Double
        Dim result As Double
        result = 0#

        If threshold = AppGlobals.MinDoubleLimit Then
            GoTo Label0700
        End If

        Dim deviation As Double
        deviation = (threshold - scale) / scale

        decay = Math.Abs(Math.Exp(-shift / scale))

        ' A decay that underflows to 0 is replaced so that Math.Log(decay) below stays finite.
        If decay = 0# Then
            decay = AppGlobals.Epsilon10
        End If

        complement = Math.Abs(1# - decay)

        zValue = deviation * Math.Sqrt(count * complement)

        ' The variance term has the form 1 - 2*d*decay*ln(decay)/(1-decay) + decay*d². Abs before
        ' Sqrt stops a negative value from producing NaN.
        spread = 2# * deviation * decay * Math.Log(decay) / complement

        spread = Math.Sqrt(Math.Abs(1# - spread + decay * deviation * deviation))
        result = NormalCdf(zValue / spread)
Label0700:

        Return result
    End Function

    ''' <summary>
    ''' Finds the threshold at which ComputeAsymptoticTerm, with target as count, mean as scale and
    ''' rate as shift, equals probability. Mode 0, or a target above 50, solves in closed form;
    ''' otherwise a Brent search runs inside a closed-form bracket.
    ''' </summary>
    Public Function SolveForThreshold(ByRef mode As Integer, ByRef probability As Double, ByRef target As Double, ByRef mean As Double, ByRef rate As Double, ByRef panel As PASS_2010.PanelFrm) As Double
        Dim parameters() As Double
        Dim squared, coefC, lowerValue, coefB As Double
        ReDim parameters(4)

        Dim result, tolerance As Double
        Dim maxIterations As Integer
        Dim decay As Double
        Dim upperRoot, coefA, discriminant, lowerRoot, complement, rootA, rootB As Double
        Dim lowerProbability, upperProbability, upperValue As Double

        'final use
        If mode = 0 Or target > 50# Then
            ' Closed form: squaring z/spread = quantile for the deviation d gives a quadratic a*d²
            ' + b*d + c = 0, built from the same decay and complement as ComputeAsymptoticTerm.
            decay = Math.Abs(Math.Exp(-rate / mean))
            complement = Math.Abs(1# - decay)

            Dim quantile As Double
            quantile = NormalQuantileIterative(probability)
            squared = quantile * quantile

            ' a = decay*q² - target*(1-decay), b = -2*q²*decay*ln(decay)/(1-decay), c = q², where
            ' q is the normal quantile of probability.
            coefA = decay * squared - target * complement
            coefB = -2# * squared * decay * Math.Log(decay) / complement
            coefC = squared

            discriminant = (coefB * coefB) - (4# * coefA * coefC)

            ' A negative discriminant is treated as zero, so both roots collapse to the vertex
            ' -b/(2a).
            If discriminant >= 0# Then
                discriminant = Math.Sqrt(discriminant)
            Else
                discriminant = 0#
            End If

            ' When a is 0 both deviations become 0, so the result is mean itself.
            If coefA <> 0# Then
                rootA = (-coefB + discriminant) / (coefA + coefA)
                rootB = (-coefB - discriminant) / (coefA + coefA)
            Else
                rootA = 0#
                rootB = 0#
            End If

            upperRoot = mean * (1# + rootA)
            lowerRoot = mean * (1# + rootB)
            rootA = (upperRoot - mean) / mean
            rootB = (lowerRoot - mean) / mean

            ' z/spread has the sign of d, so the chosen root's deviation must share the quantile's
            ' sign; otherwise the other root is used.
            If (rootA > 0# And quantile > 0#) Or (rootA < 0# And quantile < 0#) Then
                result = upperRoot
            Else
                result = lowerRoot
            End If

            GoTo Label0700
        End If

        'initial use

        parameters(1) = target
        ' Slot 0 of parameters is not filled; the solver reads slots 1 to 4.
        parameters(2) = mean
        parameters(3) = rate
        parameters(4) = probability
        tolerance = 1.0E-08

        ' The bracket uses probabilities 0.1 either side of the target, kept strictly inside (0,
        ' 1).
        lowerProbability = probability - 0.1
        If (lowerProbability <= 0#) Then
            lowerProbability = 0.000000001
        End If

        upperProbability = probability + 0.1
        If (upperProbability >= 1#) Then
            upperProbability = 0.9999999999999
        End If

        maxIterations = 500
        ' Passing mode 0 makes each recursive call take the closed-form branch, so there is no
        ' further recursion.
        lowerValue = SolveForThreshold(0, lowerProbability, target, mean, rate, panel)
        upperValue = SolveForThreshold(0, upperProbability, target, mean, rate, panel)

        ' If the closed-form ends come out reversed, the upper end is widened to 5 times the lower
        ' end.
        If (upperValue < lowerValue) Then
            upperValue = lowerValue * 5.0#
        End If

        ' Searches the bracket to a tolerance of 1e-8 in at most 500 iterations, using solver
        ' function 11 with the parameters array.
        result = ExactOddsMath.BrentRootWithLogging(11, 0, lowerValue, upperValue, tolerance, parameters, maxIterations, panel)

        ' A MinDoubleLimit return means the search failed, and the closed-form answer at the
        ' target probability is used instead.
        If result = AppGlobals.MinDoubleLimit Then
            result = SolveForThreshold(0, probability, target, mean, rate, panel)
        End If

        If result < 0# Then
            result = 0#
        End If

Label0700:
        Return result
    End Function

    ''' <summary>
    ''' Returns -ln(1 - value), with -20 for value ≤ 0 and 20 for value ≥ 1 so the log is never
    ''' taken at or past its pole. Example: 0.5 gives about 0.693.
    ''' </summary>
    Public Function NegativeLogComplement(ByRef value As Double) As Double

        Dim result As Double

        If (value <= 0#) Then
            result = -20#
            GoTo Label1030
        End If

        If (value >= 1#) Then
            result = 20#
            GoTo Label1030
        End If

        result = -Math.Log(1# - value)

Label1030:
        Return result
    End Function

    ''' <summary>
    ''' Returns exp(-46.19 * v^1.489 * exp(-1.269 v)) for 0 &lt; v ≤ 1, 1 for v ≤ 0 and 0 above 1.
    ''' Example: v = 1 gives exp(-12.99), about 2.3e-6.
    ''' </summary>
    Public Function ApplyPowerExpDecay(ByRef value As Double) As Double

        Dim result As Double

        If (value > 1#) Then
            result = 0#
            GoTo Label0740
        End If

        If (value <= 0#) Then
            result = 1#
            GoTo Label0740
        End If

        result = -46.1913029579083 * value ^ 1.48929742695118 * Math.Exp(-1.26869667624556 * value)
        result = Math.Exp(result)

Label0740:

        Return result
    End Function

    ''' <summary>
    ''' Writes an estimate for probability into estimate and a degrees-corrected copy of it into
    ''' quantile; both ByRef arguments are outputs.
    ''' </summary>
    Public Sub ComputeRationalApproximation(ByRef degrees As Double, _
ByRef probability As Double, ByRef estimate As Double, _
ByRef quantile As Double)
        Dim parameters() As Double
        Dim square As Double
        Dim cube As Double

        ' Probabilities up to 0.99999 go to the root search at Label0780, and larger ones go to
        ' the cubic formula.
        If (probability <= 0.99999) Then
            GoTo Label0780
        End If

        If (probability < 0.53) Then
            square = probability * probability
            cube = square * probability

            estimate = probability + probability + cube + (0.8333333333333334 * cube * probability * probability)
            GoTo Label0790
        End If

        If (probability < 0.85) Then
            estimate = -0.04 + (1.39 * probability) + (0.43 / (1# - probability))

            GoTo Label0790
        End If

        ' cas approx. valable pour p > 0.9

        square = probability * probability
        cube = square * probability

        ' p³ - 4p² + 3p = p(p-1)(p-3), which tends to 0 as p approaches 1. Example: p = 0.999995
        ' gives about 1e-5, so the reciprocal estimate is about 1e5.
        estimate = cube - (4# * square) + (3# * probability)

        ' An exactly zero cubic would make the reciprocal divide by zero, so 99 is used instead.
        If (estimate <> 0#) Then
            estimate = (1# / estimate)
        Else
            estimate = 99#
        End If

        GoTo Label0790

Label0780:

        'allocation
        ReDim parameters(10)
        parameters(1) = probability

        ' Root search with solver function 22 over [1e-5, 1e8] to a tolerance of 1e-13 in at most
        ' 100 iterations; probability is passed in slot 1.
        estimate = ExactOddsMath.BrentRoot(22, 0, 0.00001, 100000000.0#, 1.0E-13, parameters, 100)

Label0790:

        quantile = estimate

        ' For 15 or fewer degrees the estimate is shrunk. Example: degrees 10 and quantile 1 gives
        ' 1 - 0.2 = 0.8; degrees 10 and quantile 4 gives 0.9 * 81/101 * 4 ≈ 2.89.
        If (degrees <= 15#) Then

            If (quantile < 2#) Then
                quantile -= (2# / (degrees * quantile))

                If (quantile < 0#) Then
                    quantile = 0#
                End If
            Else
                Dim ratio As Double
                ratio = (degrees - 1#) / degrees
                Dim correction As Double
                correction = ((degrees - 1#) / ((degrees * degrees) + 1#)) * (degrees - 1#)
                quantile = ratio * correction * quantile
            End If
        End If
    End Sub

    ''' <summary>
    ''' Despite the name, returns the ratio I1(x)/I0(x), using the same order-1 series for the
    ''' numerator and order-0 series for the denominator as ComputeModifiedBesselIn. Example: x =
    ''' 3.75 gives 2.0747/9.1190 * 3.75 ≈ 0.853.
    ''' </summary>
    Public Function ComputeModifiedBesselI0(ByRef x As Double) As Double

        Dim result, denominator, numerator As Double
        Dim t2, t3, t4, t5, t6, t7, t8, t10, t12 As Double

        Dim t As Double
        t = x / 3.75

        If (x <= 3.75) Then

            t2 = t * t
            t4 = t2 * t2 'z4
            t6 = t4 * t2 'z6
            t8 = t6 * t2 'z8
            t10 = t8 * t2 'z10
            t12 = t10 * t2 'z12

            denominator = 1# + 3.5156229 * t2 + 3.0899424 * t4 + 1.2067592 * t6
            denominator = denominator + (0.2659732 * t8) + (0.0360768 * t10) + (0.0045813 * t12)

            numerator = 0.5 + (0.87890594 * t2) + (0.51498869 * t4) + (0.15084934 * t6)
            numerator = numerator + (0.02658733 * t8) + (0.00301532 * t10) + (0.00032411 * t12)
            ' The order-1 series gives I1(x)/x, so it is multiplied by x. At x = 0 the result is
            ' 0.
            result = (numerator / denominator) * x

            GoTo Label1330
        End If

        'x > 3.75

        t2 = t * t
        t3 = t2 * t 'z3
        t4 = t2 * t2 'z4
        t5 = t2 * t3 'z5
        t6 = t4 * t2 'z6
        t7 = t4 * t3 'z7
        t8 = t6 * t2 'z8

        denominator = 0.39894228 + (0.01328592 / t)
        denominator = denominator + (0.00225319 / t2) - (0.00157565 / t3)
        denominator = denominator + (0.00916281 / t4) - (0.02057706 / t5)
        denominator = denominator + (0.02635537 / t6) - (0.01647633 / t7)
        denominator += (0.00392377 / t8)

        numerator = 0.39894228 - (0.03988024 / t)
        numerator = numerator - (0.00362018 / t2) + (0.00163801 / t3)
        numerator = numerator - (0.01031555 / t4) + (0.02282967 / t5)
        numerator = numerator - (0.02895312 / t6) + (0.01787654 / t7)
        numerator -= (0.00420059 / t8)
        ' Both asymptotic series share the factor exp(x)/sqrt(x), which cancels in the ratio, so
        ' large x cannot overflow here.
        result = numerator / denominator

Label1330:
        Return result
    End Function

    ''' <summary>
    ''' Returns exp(-1.994 * (ln v)^0.9216 * v^1.6925) for 1 &lt; v ≤ 5, 1 for v ≤ 1 and 0 above 5.
    ''' Example: v = e gives exp(-10.84), about 2e-5.
    ''' </summary>
    Public Function ComputeLogPowerApproximation(ByRef value As Double) As Double

        Dim result As Double

        If (value > 5#) Then
            result = 0#
            GoTo Label1440
        End If

        If (value <= 1#) Then
            result = 1#
            GoTo Label1440
        End If

        result = -1.99444034711576 * (Math.Log(value) ^ 0.921608917602672) * Math.Exp(1.69246025695334 * Math.Log(value))
        result = Math.Exp(result)

Label1440:

        Return result
    End Function

    ''' <summary>
    ''' Circular distribution function of the offset startValue - endValue with concentration kappa.
    ''' A zero offset gives 0.5, and the result approaches 0 and 1 as the offset nears -π and π.
    ''' Large kappa uses a normal approximation; smaller kappa uses a Bessel-ratio series.
    ''' </summary>
    Public Function ComputeAngularTerm(ByRef info As Integer, ByRef startValue As Double, ByRef endValue As Double, ByRef kappa As Double) As Double

        Dim a0, a1, a2, ja, v, cn As Double
        Dim jj As Integer
        Dim rtc, f2 As Double
        Dim k As Integer
        Dim rn, p, dk, span, sn, sinK As Double
        Dim cps As Double
        Dim rtw As Double
        Dim xlam, sumTerm, theta, result As Double

        'compute the integral of the distribution function between
        'al and beta

        cps = AppGlobals.TwoPiValue

        ' With info = 0 the offset is used as radians; otherwise it is converted from degrees.
        If info = 0 Then
            'distance
            dk = startValue - endValue
        Else
            'angle
            dk = (startValue - endValue) / 360 * cps
        End If

        ' With no concentration the distribution is uniform, giving offset/2π, which is then
        ' clamped to [0, 1].
        If kappa <= 0 Then
            result = dk / cps
            GoTo Label1650
        End If

        span = dk

        a0 = 12
        a1 = 0.8
        a2 = 8
        ja = 1
        f2 = 10.5
        rtw = 56
        rtc = kappa

        ' Shifting by π and reducing modulo 2π maps the offset into [0, 2π). The remainder keeps
        ' the sign of its input, hence the correction below.
        xlam = ComputeRemainderFromPeriod(span + AppGlobals.PiValue, cps)

        If xlam < 0 Then
            xlam += cps
        End If

        'entre cps et pi avant
        theta = xlam - AppGlobals.PiValue

        ' Above 10.5 a normal approximation in sin(theta/2) replaces the series.
        If rtc > f2 Then

            '/* t est grand */

            v = 24 * rtc
            sumTerm = v - rtw
            p = Math.Sqrt((54 / (347 / sumTerm + 26 - v) - 6 + v) / 6)
            rtc = Math.Sin(theta * 0.5) * p
            sn = rtc * rtc
            sumTerm = sumTerm - sn + 3
            theta = (v - sn - sn - 16) / 3
            theta = ((sn + 1.75) * sn + 83.5) / sumTerm - theta
            result = NormalCdf(rtc - sn / (theta * theta) * rtc)
            GoTo Label1650
        End If

        'series repr.gen.qd t est petit

        sumTerm = 0

        If rtc > 0 Then

            ' The series length grows with kappa. Example: kappa = 1 gives CInt(0.8 - 4 + 12) = 9
            ' terms.
            jj = CInt(rtc * a1 - a2 / (rtc + ja) + a0)

            rn = jj

            ' sinK and cn start at sin(jj*theta) and cos(jj*theta), and each pass steps them down
            ' one multiple of theta using the angle-difference identities.
            sn = Math.Sin(theta)
            v = Math.Cos(theta)
            theta = rn * theta
            sinK = Math.Sin(theta)
            cn = Math.Cos(theta)
            p = 0
            ' rtc now holds 2/kappa, so the loop's p = 1/(n*2/kappa + p) is a backward continued
            ' fraction for successive Bessel ratios.
            rtc = 2 / rtc

            For k = 2 To jj
                rn -= 1
                theta = sinK
                sinK = sinK * v - cn * sn
                cn = cn * v + theta * sn
                p = 1 / (rn * rtc + p)
                sumTerm = (sinK / rn + sumTerm) * p
            Next
        End If

        ' xlam/2 is the uniform part. Example: a zero offset gives theta = 0, every sine term 0,
        ' and (π/2)/π = 0.5.
        result = (xlam * 0.5 + sumTerm) / AppGlobals.PiValue

Label1650:

        ' Clamps every branch's result into [0, 1].
        If result < 0 Then
            result = 0#
        End If

        If result > 1 Then
            result = 1#
        End If
        Return result
    End Function

    ''' <summary>
    ''' Root search over [-π, π] with solver function 21, tolerance 1e-13 and at most 100
    ''' iterations; location, concentration and probability go in slots 1 to 3.
    ''' </summary>
    Public Function IntegrateOverRange(ByRef probability As Double, ByRef location As Double, ByRef concentration As Double) As Double
        Dim result As Double
        Dim parameters(10) As Double
        parameters(1) = location
        parameters(2) = concentration
        parameters(3) = probability
        result = ExactOddsMath.BrentRoot(21, 0, -AppGlobals.PiValue, AppGlobals.PiValue, 1.0E-13, parameters, 100)

        Return result
    End Function

    ''' <summary>
    ''' Maps a statistic to a tail probability between 0.5 and 0.005 by log-linear interpolation
    ''' across eight thresholds that depend on |shape|.
    ''' </summary>
    Public Function InterpolateTableValue(ByRef statistic As Double, ByRef shape As Double) As Double

        Dim probability As Double
        Dim index As Integer
        Dim absShape As Double
        absShape = Math.Abs(shape)

        Dim excess05, excess10, excess15, excess20 As Double
        Dim count As Integer
        count = 8

        Dim upperProbability, lowerProbability, slope As Double
        Dim thresholds(), lowerTable(), upperTable() As Double
        Dim result As Double

        Dim probabilities() As Double
        ReDim probabilities(count)
        ReDim thresholds(count)
        ReDim upperTable(count)
        ReDim lowerTable(count)

        probabilities(1) = 0.5
        probabilities(2) = 0.25
        probabilities(3) = 0.15
        probabilities(4) = 0.1
        probabilities(5) = 0.05
        probabilities(6) = 0.025
        probabilities(7) = 0.01
        probabilities(8) = 0.005

        'Recherche de N valeurs dans une table de valeurs
        'Interpolation de valeurs et calcul de la variable reduite

        excess05 = (absShape - 0.5) * Math.Abs(CInt(absShape >= 0.5))
        ' CInt(True) is -1 in VB, so Abs(CInt(cond)) is 1 or 0 and each excess term equals max(0,
        ' |shape| - c).
        excess10 = (absShape - 1.0) * Math.Abs(CInt(absShape >= 1.0))
        excess15 = (absShape - 1.5) * Math.Abs(CInt(absShape >= 1.5))
        excess20 = (absShape - 2.0) * Math.Abs(CInt(absShape >= 2.0))
        lowerTable(1) = 0.047
        lowerTable(2) = 0.067
        lowerTable(3) = 0.082
        lowerTable(4) = 0.093
        lowerTable(5) = 0.113
        lowerTable(6) = 0.132
        lowerTable(7) = 0.158
        lowerTable(8) = 0.178
        upperTable(1) = 0.048
        upperTable(2) = 0.069
        upperTable(3) = 0.084
        upperTable(4) = 0.096
        upperTable(5) = 0.117
        upperTable(6) = 0.137
        upperTable(7) = 0.164
        upperTable(8) = 0.184

        ' Up to |shape| = 4 the thresholds are piecewise linear. At 4 they meet lowerTable; for
        ' example thresholds(1) = 0.03 + 0.008 + 0.021 - 0.012 = 0.047.
        If (absShape <= 4) Then
            'Approximation pour obtenir les valeurs PI(i)
            thresholds(1) = 0.03 + (0.002 * absShape) + (0.006 * excess05) -
                (0.006 * excess20)
            thresholds(2) = 0.04 + (0.004 * absShape) + (0.01 * excess05) -
                (0.004 * excess15) - (0.007 * excess20)
            thresholds(3) = 0.046 + (0.008 * absShape) + (0.01 * excess05) -
                (0.002 * excess10) - (0.002 * excess15) -
                (0.01 * excess20)
            thresholds(4) = 0.052 + (0.008 * absShape) + (0.012 * excess05) +
                (0.002 * excess10) - (0.008 * excess15) -
                (0.0095 * excess20)
            thresholds(5) = 0.061 + (0.01 * absShape) + (0.016 * excess05) -
                (0.008 * excess15) - (0.012 * excess20)
            thresholds(6) = 0.069 + (0.016 * absShape) + (0.014 * excess05) +
                (0.002 * excess10) - (0.01 * excess15) -
                (0.0155 * excess20)
            thresholds(7) = 0.081 + (0.018 * absShape) + (0.022 * excess05) -
                (0.004 * excess10) - (0.008 * excess15) -
                (0.02 * excess20)
            thresholds(8) = 0.09 + (0.02 * absShape) + (0.024 * excess05) -
                (0.014 * excess15) - (0.0205 * excess20)
        Else
            ' Beyond 4 each threshold moves from lowerTable toward upperTable with weight 1 -
            ' 4/|shape|. Example: |shape| = 8 gives thresholds(1) = 0.0475.
            For index = 1 To count
                thresholds(index) = lowerTable(index) +
                    (upperTable(index) - lowerTable(index)) * (1# - (4 / absShape))
            Next
        End If

        ' Statistics outside the table get the end probabilities 0.5 and 0.005.
        If (statistic < thresholds(1)) Then
            probability = 0.5
        Else
            If (statistic > thresholds(count)) Then
                probability = 0.005
            Else
                For index = 1 To count
                    If (statistic = thresholds(index)) Then
                        probability = probabilities(index)
                        GoTo Label2060
                    End If

                    ' Statistics at or above thresholds(1) are handled before the loop, and
                    ' equality returns first, so index - 1 is at least 1 here. Example: midway
                    ' between thresholds 4 and 5 gives sqrt(0.1*0.05) ≈ 0.0707.
                    If (statistic < thresholds(index)) Then
                        lowerProbability = probabilities(index - 1)
                        upperProbability = probabilities(index)
                        slope = (SpecialFunctions.LogNatural(upperProbability) - SpecialFunctions.LogNatural(lowerProbability)) / (thresholds(index) - thresholds(index - 1))
                        probability = SpecialFunctions.LogNatural(lowerProbability) + (slope * (statistic - thresholds(index - 1)))

                        If (probability > 1#) Then
                            probability = 1#
                        End If

                        probability = Math.Exp(probability)

                        If (probability > 1#) Then
                            probability = 1#
                        End If

                        GoTo Label2060
                    End If
                Next
            End If
        End If

Label2060:

        If (probability > 1#) Then
            probability = 1#
        End If

        If (probability < 0#) Then
            probability = 0#
        End If

        result = probability

        Return result
    End Function

    ''' <summary>
    ''' Fix truncates toward zero, so the remainder has the sign of value. Example: -1 with period
    ''' 2π stays -1. A zero period returns 0.
    ''' </summary>
    Public Function ComputeRemainderFromPeriod(ByRef value As Double, ByRef period As Double) As Double
        'returns value modulo period
        Dim result, quotient As Double
        Dim wholeQuotient As Integer

        If period <> 0.0# Then
            quotient = Fix(value / period)

            ' Below 1e7 the quotient fits in an Integer, so CInt cannot overflow; larger quotients
            ' use the Double directly.
            If Math.Abs(quotient) < 10000000.0# Then
                wholeQuotient = CInt(quotient)
                result = value - (wholeQuotient * period)
            Else
                result = value - (quotient * period)
            End If

        Else
            result = 0.0#
        End If

        Return result
    End Function

    ''' <summary>
    ''' Adds or subtracts 2π until the angle lies in [0, 2π]; an angle equal to 2π is left
    ''' unchanged. Example: -1 becomes about 5.283. The loop runs about |angle|/2π times.
    ''' </summary>
    Public Function NormalizeAngleTwoPi(ByRef angle As Double) As Double

        Dim twoPi, normalized As Double
        twoPi = AppGlobals.TwoPiValue

        normalized = angle

        If angle < 0 Then

            While normalized < 0
                normalized += twoPi
            End While
        ElseIf angle > twoPi Then

            While normalized > twoPi
                normalized -= twoPi
            End While
        End If

        Return normalized

    End Function

    'Calcul fonction de bessel
    Public Function ComputeModifiedBesselIn(ByRef n As Integer, ByRef x As Double) As Double
        ' Modified Bessel function I_n(x). Orders 0 and 1 use fitted series, and other orders use
        ' downward recurrence normalised by I0(x).
        Dim result As Double
        Dim t, t2, t3, t4, t5, t6, t7, t8, t10, t12 As Double

        Select Case n
            Case 0
                ' Non-positive x returns 0 for orders 0 and 1.
                If (x <= 0#) Then
                    result = 0#

                    GoTo Label2660
                End If

                t = x / 3.75

                If (x <= 3.75) Then
                    t2 = t * t
                    t4 = t2 * t2
                    t6 = t4 * t2
                    t8 = t6 * t2
                    t10 = t8 * t2
                    t12 = t10 * t2

                    result = 1 + (3.5156229 * t2) + (3.0899424 * t4) + (1.2067592 * t6)
                    result = result + (0.2659732 * t8) + (0.0360768 * t10) + (0.0045813 * t12)
                    GoTo Label2650
                End If

                'x > 3.75

                If (x <= 700#) Then

                    t2 = t * t
                    t3 = t2 * t
                    t4 = t2 * t2
                    t5 = t2 * t3
                    t6 = t4 * t2
                    t7 = t4 * t3
                    t8 = t6 * t2

                    result = 0.39894228 + (0.01328592 / t)
                    result = result + (0.00225319 / t2) - (0.00157565 / t3)
                    result = result + (0.00916281 / t4) - (0.02057706 / t5)
                    result = result + (0.02635537 / t6) - (0.01647633 / t7)
                    result += (0.00392377 / t8)

                    ' The bracketed series approximates I0(x)*sqrt(x)*exp(-x), so it is scaled
                    ' back here.
                    result = result / Math.Sqrt(x) * Math.Exp(x)
                Else
                    ' Above 700 the value is capped at exp(700), which keeps it below the Double
                    ' overflow point near exp(709.8).
                    result = Math.Exp(700#)
                End If

Label2650:
                GoTo Label2660

            Case 1
                If (x <= 0#) Then
                    result = 0#
                    GoTo Label2660
                End If

                t = x / 3.75

                If (x <= 3.75) Then
                    t2 = t * t
                    t4 = t2 * t2
                    t6 = t4 * t2
                    t8 = t6 * t2
                    t10 = t8 * t2
                    t12 = t10 * t2
                    result = 0.5 + (0.87890594 * t2) + (0.51498869 * t4) + (0.15084934 * t6)
                    result = result + (0.02658733 * t8) + (0.00301532 * t10) + (0.00032411 * t12)
                    result *= x
                    GoTo Label2660
                End If

                If (x <= 700#) Then
                    t2 = t * t
                    t3 = t2 * t
                    t4 = t2 * t2
                    t5 = t2 * t3
                    t6 = t4 * t2
                    t7 = t4 * t3
                    t8 = t6 * t2

                    result = 0.39894228 - (0.03988024 / t)
                    result = result - (0.00362018 / t2) + (0.00163801 / t3)
                    result = result - (0.01031555 / t4) + (0.02282967 / t5)
                    result = result - (0.02895312 / t6) + (0.01787654 / t7)
                    result -= (0.00420059 / t8)
                    ' Dividing by exp(-x) is the same as multiplying by exp(x).
                    result = (result / Math.Sqrt(x)) / Math.Exp(-x)
                Else
                    result = Math.Exp(700#)
                End If

                GoTo Label2660
        End Select

        'x > 0
        If (x = 0#) Then
            result = 0#
            GoTo Label2660
        End If

        Dim accuracy As Integer
        Dim bigNumber, smallNumber, twoOverX, besselNext, besselCurrent, besselPrevious As Double

        accuracy = 40
        bigNumber = 10000000000.0
        smallNumber = AppGlobals.Epsilon10
        twoOverX = 2.0# / x

        besselNext = 0#
        besselCurrent = 1#
        result = 0#

        Dim startIndex As Integer
        ' Starts well above n so that errors from the arbitrary start values die out. Example: n =
        ' 2 gives 2*(2 + Int(sqrt(80))) = 2*(2 + 8) = 20.
        startIndex = CInt(2 * (n + Int(Math.Sqrt(accuracy * n))))
        Dim j As Integer

        For j = startIndex To 1 Step -1
            ' Applies I(j-1) = I(j+1) + (2j/x)*I(j), stepping down one order on each pass.
            besselPrevious = besselNext + (j * twoOverX * besselCurrent)
            besselNext = besselCurrent
            besselCurrent = besselPrevious

            ' When the values grow past 1e10, all three are rescaled together; only their ratios
            ' matter after the final normalisation.
            If (Math.Abs(besselCurrent) > bigNumber) Then
                result *= smallNumber
                besselCurrent *= smallNumber
                besselNext *= smallNumber
            End If

            ' After the shift, besselNext holds order j, so order n is captured here.
            If (j = n) Then
                result = besselNext
            End If
        Next

        ' besselCurrent ends at order 0, so scaling by the true I0(x) turns the captured value
        ' into I_n(x).
        result = (result * ComputeModifiedBesselIn(0, x)) / besselCurrent

Label2660:

        Return result
    End Function
End Module
End Namespace
