' Computes confidence limits and test statistics for a 2×2 table of counts Alpha, Beta, Gamma and
' Delta held in a ModelData.ValueSet. It covers the difference and the ratio of the two marginal
' proportions. ComputeMarginals fills the derived proportions once and marks the set with Index =
' 1, so the other routines either call it or rely on it having run. ComputeConfidenceLimits
' chooses one of six interval methods. ComputeScoreBounds and SolveQuadraticRoot give z statistics
' at a null difference or ratio, and ComputeHypothesisPair and ComputeLogOddsInterval work from
' the off-diagonal counts Beta and Gamma alone. ComputeAllLimits runs most of these for one
' LimitRecord and writes AppGlobals.MinDoubleLimit wherever a result cannot be formed.
Namespace Charting
Module ConfidenceLimits
    ''' <summary>
    ''' Fills limits with a point value and lower and upper limits, using zValue as the normal
    ''' multiplier. Methods 0 to 3 work on the difference Psi = Cutoff − Upsilon, and methods 4 and
    ''' 5 work on the ratio Omega = Cutoff / Upsilon. Any method number outside 0 to 5 leaves all
    ''' three fields at the sentinel.
    ''' </summary>
    Public Sub ComputeConfidenceLimits(ByRef method As Int32, ByRef values As ModelData.ValueSet, ByRef zValue As Double, ByRef limits As ConfidenceTypes.ConLimType)
        Dim lowerDiff, upperStart, crossProduct, correlation As Double
        Dim lowerStart, upperDiff As Double
        Dim tolerance As Double
        Dim lowerLimit, args() As Double
        Dim lowerGap1, upperRoot2 As Double
        Dim upperGap1, upperGap2 As Double
        Dim maxIterations As Int32
        Dim zSquared, quadA, quadB, discriminant, lowerGap2, standardError, quadC, lowerRoot2, upperRoot, lowerRoot, upperLimit As Double
        Dim codeA, codeB As Int32
        ComputeMarginals(values)
        ' MinDoubleLimit acts as the "not available" sentinel; callers compare against it, so
        ' every early exit below leaves these values in place.
        limits.Lower = AppGlobals.MinDoubleLimit
        limits.Upper = AppGlobals.MinDoubleLimit
        limits.Value = AppGlobals.MinDoubleLimit
        ' With no observations the proportions were never derived, so no method can run.
        If values.Epsilon <= 0 Then Exit Sub
        Select Case method
            Case 0
                ' Method 0 solves for each limit with a root search (function code 9) over the
                ' open range of a difference, −0.9999999 to 0.9999999; args(6) selects the lower
                ' (0) or the upper (1) limit.
                ReDim args(6)
                upperStart = 0.9999999
                lowerStart = -upperStart
                limits.Value = values.Psi
                args(1) = values.Tau
                args(2) = values.Phi
                args(3) = values.Psi
                args(4) = values.Epsilon
                args(5) = zValue
                args(6) = 0
                maxIterations = 500
                tolerance = AppGlobals.Epsilon10
                With limits
                    codeA = 9
                    codeB = 0
                    .Lower = ExactOddsMath.BrentRoot(codeA, codeB, lowerStart, upperStart, tolerance, args, maxIterations)
                End With
                ' The bracket is set again so the upper search starts from the same interval as
                ' the lower one.
                upperStart = 0.9999999
                lowerStart = -upperStart
                ' The call below passes codeB then codeA, but their values are swapped too, so it
                ' still sends 9 and 0, as the lower search did.
                args(6) = 1
                With limits
                    codeB = 9
                    codeA = 0
                    .Upper = ExactOddsMath.BrentRoot(codeB, codeA, lowerStart, upperStart, tolerance, args, maxIterations)
                End With
            Case 1
                ' Method 1 builds Wilson limits for each marginal proportion and then combines
                ' their distances from the point estimates, allowing for the correlation between
                ' the two margins.
                limits.Value = values.Psi
                zSquared = zValue * zValue / values.Epsilon
                ' Wilson score limits for the first marginal proportion are the roots of (1 +
                ' z²/N)p² - (2·Cutoff + z²/N)p + Cutoff² = 0. zSquared already holds z²/N.
                ' Example: Cutoff 0.5, N 100, z 1.96 give 0.4038 and 0.5962.
                lowerGap1 = values.Cutoff
                upperGap1 = values.Cutoff
                quadA = 1 + zSquared
                quadB = -values.Cutoff - values.Cutoff - zSquared
                quadC = values.Cutoff * values.Cutoff
                discriminant = quadB * quadB - 4 * quadA * quadC
                If discriminant < 0 Then Exit Sub
                discriminant = Math.Sqrt(discriminant)
                lowerRoot = (-quadB - discriminant) / (quadA + quadA)
                upperRoot = (-quadB + discriminant) / (quadA + quadA)
                If lowerRoot > upperRoot Then SpecialFunctions.SwapDoubles(lowerRoot, upperRoot)
                ' The same quadratic is solved for the second marginal proportion, Upsilon.
                lowerGap2 = values.Upsilon
                upperGap2 = values.Upsilon
                quadA = 1 + zSquared
                quadB = -values.Upsilon - values.Upsilon - zSquared
                quadC = values.Upsilon * values.Upsilon
                discriminant = quadB * quadB - 4 * quadA * quadC
                If discriminant < 0 Then Exit Sub
                discriminant = Math.Sqrt(discriminant)
                lowerRoot2 = (-quadB - discriminant) / (quadA + quadA)
                upperRoot2 = (-quadB + discriminant) / (quadA + quadA)
                If lowerRoot2 > upperRoot2 Then SpecialFunctions.SwapDoubles(lowerRoot2, upperRoot2)
                ' The gaps become distances from each proportion to its own Wilson limits, and
                ' both distances are positive.
                lowerGap1 -= lowerRoot
                lowerGap2 -= lowerRoot2
                upperGap1 = upperRoot - upperGap1
                upperGap2 = upperRoot2 - upperGap2
                ' Product of the four margins (row and column totals); when any margin is zero the
                ' correlation is set to 0 instead of dividing by zero.
                quadB = (values.Param1 + values.Param2) * (values.Param3 + values.Param4) * (values.Param1 + values.Param3) * (values.Param2 + values.Param4)
                If quadB > 0 Then
                    ' Example: counts 40, 20, 10, 30 give 1200 − 200 = 1000, less N/2 = 50 to give
                    ' 950, over √6,000,000 ≈ 2449.5, so the correlation is about 0.388.
                    crossProduct = values.Param1 * values.Param4 - values.Param2 * values.Param3
                    If crossProduct > 0 Then
                        ' Only a positive cross product is shrunk by N/2, and it is floored at 0
                        ' so the correction cannot flip its sign.
                        crossProduct -= values.Epsilon / 2
                        If crossProduct <= 0 Then crossProduct = 0
                    End If
                    correlation = crossProduct / Math.Sqrt(quadB)
                Else
                    correlation = 0
                End If
                ' The lower distance pairs the first margin's lower gap with the second margin's
                ' upper gap, because the difference falls as p1 falls or p2 rises; the upper
                ' distance pairs them the other way.
                lowerDiff = lowerGap1 * lowerGap1 - 2 * correlation * lowerGap1 * upperGap2 + upperGap2 * upperGap2
                If lowerDiff < 0 Then Exit Sub
                lowerDiff = Math.Sqrt(lowerDiff)
                upperDiff = upperGap1 * upperGap1 - 2 * correlation * upperGap1 * lowerGap2 + lowerGap2 * lowerGap2
                If upperDiff < 0 Then Exit Sub
                upperDiff = Math.Sqrt(upperDiff)
                lowerLimit = values.Psi - lowerDiff
                upperLimit = values.Psi + upperDiff
                ' Both limits are clipped to [−1, 1], the possible range of a difference of
                ' proportions.
                If lowerLimit < -1 Then lowerLimit = -1
                If upperLimit > 1 Then upperLimit = 1
                limits.Lower = lowerLimit
                limits.Upper = upperLimit
            Case 2
                ' (Alpha+Delta)(Beta+Gamma) + 4·Beta·Gamma equals (Beta+Gamma)·N − (Beta−Gamma)²,
                ' so this is √((b+c) − (b−c)²/N) / N. Example: counts 40, 20, 10, 30 give √29 /
                ' 100 ≈ 0.0539, and with z = 1.96 the limits are 0.1 ± 0.1055.
                standardError = Math.Sqrt(Math.Abs((values.Alpha + values.Delta) * (values.Beta + values.Gamma) + 4 * values.Beta * values.Gamma) / values.Epsilon) / values.Epsilon
                limits.Value = values.Psi
                limits.Lower = limits.Value - zValue * standardError
                limits.Upper = limits.Value + zValue * standardError
                If limits.Lower < -1 Then limits.Lower = -1
                If limits.Upper > 1 Then limits.Upper = 1
            Case 3
                standardError = Math.Sqrt(Math.Abs((values.Alpha + values.Delta) * (values.Beta + values.Gamma) + 4 * values.Beta * values.Gamma) / values.Epsilon) / values.Epsilon
                limits.Value = values.Psi
                ' Method 3 widens the method 2 limits by 1/N on each side; in the example above
                ' that adds 0.01 to each end.
                limits.Lower = limits.Value - zValue * standardError - 1 / values.Epsilon
                limits.Upper = limits.Value + zValue * standardError + 1 / values.Epsilon
                If limits.Lower < -1 Then limits.Lower = -1
                If limits.Upper > 1 Then limits.Upper = 1
            Case 4
                ' Method 4 searches for each ratio limit with function code 10 between 1e-8 and
                ' 1e7, passing the raw off-diagonal counts, the four proportions, N, z and both
                ' marginal proportions.
                ReDim args(9)
                upperStart = 10000000.0
                lowerStart = 0.00000001
                limits.Value = values.Omega
                args(1) = values.Param2
                args(2) = values.Param3
                args(3) = values.Tau
                args(4) = values.Phi
                args(5) = values.Chi
                args(6) = values.Epsilon
                args(7) = zValue
                args(8) = values.Cutoff
                args(9) = values.Upsilon
                maxIterations = 500
                tolerance = AppGlobals.Epsilon10
                With limits
                    codeA = 10
                    codeB = 0
                    .Lower = ExactOddsMath.BrentRoot(codeA, codeB, lowerStart, upperStart, tolerance, args, maxIterations)
                End With
                ' Negating z in args(7) makes the same search return the upper limit.
                args(7) = -zValue
                With limits
                    codeA = 10
                    codeB = 0
                    .Upper = ExactOddsMath.BrentRoot(codeA, codeB, lowerStart, upperStart, tolerance, args, maxIterations)
                End With
            Case 5
                limits.Value = values.Omega
                ' Ratio limits R are the roots of Upsilon²·R² − (2·Upsilon·Cutoff +
                ' z²(Tau+Phi)/N)·R + Cutoff² = 0. Example: Cutoff 0.6, Upsilon 0.5, Tau 0.2, Phi
                ' 0.1, N 100 and z 1.96 give A = 0.25, B ≈ −0.6115 and C = 0.36, so the roots are
                ' about 0.987 and 1.459 around Omega = 1.2.
                quadA = values.Upsilon * values.Upsilon
                quadC = values.Cutoff * values.Cutoff
                quadB = zValue * zValue / values.Epsilon * (values.Tau + values.Phi)
                quadB = -2 * values.Upsilon * values.Cutoff - quadB
                discriminant = quadB * quadB - 4 * quadA * quadC
                ' A negative discriminant, or Upsilon = 0 (which makes A zero), yields no interval
                ' and both limits get the sentinel.
                If discriminant >= 0 And quadA > 0 Then
                    discriminant = Math.Sqrt(discriminant)
                    lowerRoot = (-quadB - discriminant) / (quadA + quadA)
                    ' A ratio of proportions cannot be negative, so each root is floored at 0.
                    lowerRoot = SpecialFunctions.Maximum(lowerRoot, 0)

                    upperRoot = (-quadB + discriminant) / (quadA + quadA)
                    upperRoot = SpecialFunctions.Maximum(upperRoot, 0)
                    ' When both roots come out exactly 1 the interval is degenerate and both
                    ' limits are reported as unavailable.
                    If upperRoot = 1 And lowerRoot = 1 Then upperRoot = AppGlobals.MinDoubleLimit : lowerRoot = AppGlobals.MinDoubleLimit
                Else

                    lowerRoot = AppGlobals.MinDoubleLimit
                    upperRoot = AppGlobals.MinDoubleLimit
                End If
                limits.Lower = lowerRoot
                limits.Upper = upperRoot
        End Select
    End Sub
    ''' <summary>
    ''' Computes limits with the given method, then gives one conclusion for the full interval and
    ''' one for the upper limit, and p-values at both margins of testBounds. The larger of the two
    ''' p-values is returned as MaxPValue.
    ''' </summary>
    Public Sub ComputeTestLimits(ByRef method As Int32, ByRef statistic As Double, ByRef values As ModelData.ValueSet, ByRef testBounds As ConfidenceTypes.Bounds)
        Dim lowerStatistic, upperStatistic, args() As Double, maxIterations As Int32, tolerance As Double, upperStart, lowerStart As Double
        ' Math.Abs creates a temporary, so the caller's statistic is not changed through the ByRef
        ' parameter.
        ComputeConfidenceLimits(method, values, Math.Abs(statistic), testBounds.Limits)
        ' The interval passes only if it lies inside (LowerMargin, UpperMargin]. A sentinel at
        ' either end selects a third resource string.
        If testBounds.Limits.Lower <> AppGlobals.MinDoubleLimit And testBounds.Limits.Upper <> AppGlobals.MinDoubleLimit Then
            If testBounds.Limits.Lower > testBounds.LowerMargin And testBounds.Limits.Upper <= testBounds.UpperMargin Then
                testBounds.Conclusion = StringTable5.GetResourceId(1170171)
            Else
                testBounds.Conclusion = StringTable5.GetResourceId(323453)
            End If
        Else
            testBounds.Conclusion = StringTable5.GetResourceId(25330)
        End If
        ' This conclusion looks only at the upper limit against UpperMargin.
        If testBounds.Limits.Upper <> AppGlobals.MinDoubleLimit Then
            If testBounds.Limits.Upper <= testBounds.UpperMargin Then
                testBounds.UpperConclusion = StringTable5.GetResourceId(1170171)
            Else
                testBounds.UpperConclusion = StringTable5.GetResourceId(323453)
            End If
        Else
            testBounds.UpperConclusion = StringTable5.GetResourceId(25330)
        End If
        ' args(1) carries the method, args(2) selects the margin side (0 lower, 1 upper), args(3)
        ' the margin itself, and args(4) to args(7) the raw counts.
        ReDim args(8)
        args(1) = method
        args(2) = 0
        args(3) = testBounds.LowerMargin
        args(4) = values.Alpha
        args(5) = values.Beta
        args(6) = values.Gamma
        args(7) = values.Delta
        maxIterations = 500
        tolerance = AppGlobals.Epsilon12
        ' The bracket for function 14 is found first, starting from −10 to 10, and that bracket is
        ' then handed to the root search.
        ExactOddsMath.BracketOddsBounds(14, -10, 10, 1, lowerStart, upperStart, args, maxIterations)
        lowerStatistic = ExactOddsMath.BrentRoot(14, 0, lowerStart, upperStart, tolerance, args, maxIterations)
        ' Methods 1 and 5 take the lower normal tail and the rest take the upper tail. When the
        ' root is unavailable, the p-value falls back to 1 or 0 to match that direction.
        If method = 1 Or method = 5 Then
            If lowerStatistic <> AppGlobals.MinDoubleLimit Then
                testBounds.LowerPValue = SpecialFunctions2.NormalCdf(lowerStatistic)
            Else
                testBounds.LowerPValue = 1
            End If
        Else
            If lowerStatistic <> AppGlobals.MinDoubleLimit Then
                testBounds.LowerPValue = 1 - SpecialFunctions2.NormalCdf(lowerStatistic)
            Else
                testBounds.LowerPValue = 0
            End If
        End If
        ' The same search is repeated at UpperMargin with the side flag set to 1.
        args(3) = testBounds.UpperMargin
        args(2) = 1
        ExactOddsMath.BracketOddsBounds(14, -10, 10, 1, lowerStart, upperStart, args, maxIterations)
        upperStatistic = ExactOddsMath.BrentRoot(14, 0, lowerStart, upperStart, tolerance, args, maxIterations)
        If method = 1 Or method = 5 Then
            If upperStatistic <> AppGlobals.MinDoubleLimit Then
                testBounds.UpperPValue = SpecialFunctions2.NormalCdf(upperStatistic)
            Else
                testBounds.UpperPValue = 1
            End If
        Else
            If upperStatistic <> AppGlobals.MinDoubleLimit Then
                testBounds.UpperPValue = 1 - SpecialFunctions2.NormalCdf(upperStatistic)
            Else
                testBounds.UpperPValue = 0
            End If
        End If
        testBounds.MaxPValue = SpecialFunctions.Maximum(testBounds.LowerPValue, testBounds.UpperPValue)
    End Sub
    ''' <summary>
    ''' Fills test statistics, upper-tail chi-square (1 df) probabilities, ratios and exponentiated
    ''' standard errors, without and with a continuity correction. Only the off-diagonal counts and
    ''' proportions are used. Nothing is written when Beta + Gamma is 0.
    ''' </summary>
    Public Sub ComputeHypothesisPair(ByRef method As Int32, ByRef values As ModelData.ValueSet, ByRef uncorrected As ConfidenceTypes.HypoType, ByRef corrected As ConfidenceTypes.HypoType)
        Dim hypoValue As Double
        If values.Beta + values.Gamma > 0 Then
            ComputeMarginals(values)
            Select Case method
                Case 0
                    ' Method 0 uses (b−c)²/(b+c) and the version with |b−c| reduced by 1. Example:
                    ' b 20 and c 10 give 100/30 ≈ 3.33 and 81/30 = 2.70.
                    uncorrected.Ts = (Math.Abs(values.Beta - values.Gamma)) ^ 2 / (values.Beta + values.Gamma)
                    corrected.Ts = (Math.Abs(values.Beta - values.Gamma) - 1) ^ 2 / (values.Beta + values.Gamma)
                Case Else
                    ' Only uncorrected.HypoValue is read, and it is used for both statistics.
                    hypoValue = uncorrected.HypoValue
                    ' N(|Tau−Phi| − |h|)² / (Tau+Phi − h²). With h = 0 this reduces to
                    ' (b−c)²/(b+c), the method 0 value; the corrected form also subtracts 1/N
                    ' inside the square.
                    uncorrected.Ts = values.Epsilon * (Math.Abs(values.Tau - values.Phi) - Math.Abs(hypoValue)) ^ 2 / (values.Tau + values.Phi - hypoValue * hypoValue)
                    corrected.Ts = values.Epsilon * (Math.Abs(values.Tau - values.Phi) - Math.Abs(hypoValue) - 1 / values.Epsilon) ^ 2 / (values.Tau + values.Phi - hypoValue * hypoValue)
            End Select
            uncorrected.Prob = 1 - SpecialFunctions2.ChiSquareCdf(uncorrected.Ts, 1)
            corrected.Prob = 1 - SpecialFunctions2.ChiSquareCdf(corrected.Ts, 1)
            ' The plain ratio is written only when Gamma > 0. The corrected ratio adds 0.5 to each
            ' count, so it always exists: 20 and 10 give 20.5/10.5 ≈ 1.95.
            If values.Gamma > 0 Then uncorrected.Value = values.Beta / values.Gamma
            corrected.Value = (values.Beta + 1 / 2) / (values.Gamma + 1 / 2)
            If values.Beta > 0 And values.Gamma > 0 Then
                uncorrected.SE = Math.Sqrt(1 / values.Beta + 1 / values.Gamma)
                ' √(1/b + 1/c) is exponentiated onto the ratio scale, for example √0.15 ≈ 0.387
                ' becomes ≈ 1.47. Values of 100 or more get the sentinel, which keeps Math.Exp
                ' from overflowing.
                If uncorrected.SE < 100 Then uncorrected.SE = Math.Exp(uncorrected.SE) Else uncorrected.SE = AppGlobals.MinDoubleLimit
                corrected.SE = Math.Exp(Math.Sqrt(1 / (values.Beta + 1 / 2) + 1 / (1 / 2 + values.Gamma)))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Gives the score z statistic for testing that the ratio Cutoff/Upsilon equals ratio. It first
    ''' estimates a restricted proportion (firstTerm) from a quadratic and then scales √N(Cutoff −
    ''' ratio·Upsilon) by the matching standard error. Example: ratio 1 with Cutoff 0.6, Upsilon
    ''' 0.5, Tau 0.2, Phi 0.1, Chi 0.3 and N 100 gives firstTerm 0.15, a denominator of √0.3 and z ≈
    ''' 1.826, equal to (b−c)/√(b+c).
    ''' </summary>
    Public Sub SolveQuadraticRoot(ByRef values As ModelData.ValueSet, ByRef ratio As Double, ByRef zStatistic As Double)
        Dim root, firstTerm, secondTerm As Double
        Dim ratioSquared As Double
        ratioSquared = ratio * ratio
        root = (values.Cutoff - ratioSquared * values.Upsilon) ^ 2 + 4 * ratioSquared * values.Tau * values.Phi
        ' A negative value is taken as 0 rather than passed to Math.Sqrt.
        If root < 0 Then
            root = 0
        Else
            root = Math.Sqrt(root)
        End If
        root = root - values.Cutoff + ratioSquared * (values.Upsilon + values.Tau + values.Tau)
        ' The divisor 2·ratio·(ratio+1) is zero for ratio 0 or −1.
        firstTerm = root / (2 * ratio * (ratio + 1))
        secondTerm = ratio * firstTerm - (ratio - 1) * (1 - values.Chi)
        root = Math.Sqrt(Math.Abs(ratio * (firstTerm + secondTerm)))
        ' A zero standard error gives z = 0 instead of a division by zero.
        If root > 0 Then
            zStatistic = Math.Sqrt(values.Epsilon) * (values.Cutoff - ratio * values.Upsilon) / root
        Else
            zStatistic = 0
        End If
    End Sub
    ''' <summary>
    ''' Gives limits for the ratio events1/events2 at two-sided level alpha. Both counts must be
    ''' positive; otherwise all three fields keep the sentinel.
    ''' </summary>
    Public Sub ComputeLogOddsInterval(ByRef method As Int32, ByRef events1 As Double, ByRef events2 As Double, ByRef alpha As Double, ByRef limits As ConfidenceTypes.ConLimType)
        Dim lowerRatio, level, degreesA, degreesB, logOdds, upperRatio, zValue, standardError As Double
        limits.Upper = AppGlobals.MinDoubleLimit
        limits.Value = AppGlobals.MinDoubleLimit
        limits.Lower = AppGlobals.MinDoubleLimit
        ' Example: alpha 0.05 gives level 0.975, the upper quantile used for a two-sided 95%
        ' interval.
        level = 1 - alpha / 2
        If events2 > 0 And events1 > 0 Then
            Select Case method

                Case 0
                    ' Method 0 calls SolveInverseRatio with the pair (2·events2+2, 2·events1) for
                    ' the lower limit and (2·events1+2, 2·events2) for the upper limit.
                    degreesA = events2 + events2 + 2
                    degreesB = events1 + events1
                    lowerRatio = SpecialFunctions2.SolveInverseRatio(level, degreesA, degreesB)
                    degreesB = events1 + events1 + 2
                    degreesA = events2 + events2
                    upperRatio = SpecialFunctions2.SolveInverseRatio(level, degreesB, degreesA)

                    ' Each limit steps one count away from the estimate, using events2+1 for the
                    ' lower and events1+1 for the upper, and then scales by its solved value.
                    limits.Lower = events1 / ((events2 + 1) * lowerRatio)
                    limits.Upper = (events1 + 1) / events2 * upperRatio
                    limits.Value = events1 / events2
                Case 1
                    limits.Value = events1 / events2
                    ' Method 1 is symmetric on the log scale. For z = 1.96 with 20 and 10 events,
                    ' it gives ln 2 ± 1.96·√0.15, that is −0.066 and 1.452, which become about
                    ' 0.936 and 4.27 after Math.Exp.
                    logOdds = Math.Log(limits.Value)
                    zValue = SpecialFunctions2.NormalQuantileIterative(level)
                    standardError = Math.Sqrt(1 / events1 + 1 / events2)
                    limits.Lower = logOdds - zValue * standardError
                    ' An exponent of 200 or more gives the sentinel instead of a huge or
                    ' overflowing result.
                    If limits.Lower < 200 Then
                        limits.Lower = Math.Exp(limits.Lower)
                    Else
                        limits.Lower = AppGlobals.MinDoubleLimit
                    End If
                    limits.Upper = logOdds + zValue * standardError
                    If limits.Upper < 200 Then
                        limits.Upper = Math.Exp(limits.Upper)
                    Else
                        limits.Upper = AppGlobals.MinDoubleLimit
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Gives the score z statistic for testing that the difference Psi equals nullValue, using a
    ''' restricted estimate from a quadratic. standardError is written only when the variance is not
    ''' negative, so callers must clear it beforehand to detect failure. Example: null 0 with Psi
    ''' 0.1, Tau 0.2, Phi 0.1 and N 100 gives B = −0.3, restrictedA 0.15, variance 0.003 and z ≈
    ''' 1.826, equal to (b−c)/√(b+c).
    ''' </summary>
    Public Sub ComputeScoreBounds(ByRef values As ModelData.ValueSet, ByRef nullValue As Double, ByRef zStatistic As Double, ByRef standardError As Double)
        Dim coefficientB, coefficientC, root As Double
        Dim negatedNull As Double
        negatedNull = -nullValue
        coefficientB = -values.Psi * (1 - negatedNull) - 2 * (values.Phi + negatedNull)
        coefficientC = negatedNull * (1 + negatedNull) * values.Phi
        ' restrictedA is the larger root of 2x² + Bx + C = 0, since its discriminant is B² − 8C
        ' and the denominator is 2·2; a negative discriminant is treated as 0.
        root = coefficientB * coefficientB - 8 * coefficientC
        If root >= 0 Then
            root = Math.Sqrt(root)
        Else
            root = 0
        End If
        Dim restrictedB, restrictedA As Double
        restrictedA = (-coefficientB + root) / 4
        restrictedB = restrictedA - negatedNull
        Dim variance As Double = (restrictedA + restrictedB - nullValue * nullValue) / values.Epsilon
        ' When the variance is exactly 0 the standard error is 0 and the quotient is not finite;
        ' callers guard against this by testing standardError > 0.
        If variance >= 0 Then
            standardError = Math.Sqrt(variance)
            zStatistic = (values.Psi - nullValue) / standardError
        Else

            zStatistic = 0
        End If
    End Sub
    ''' <summary>
    ''' Derives the row totals (Eta, Iota), the column totals (Zeta, Theta), N (Epsilon), the cell
    ''' proportions, the marginal proportions Cutoff and Upsilon, their difference Psi and their
    ''' ratio Omega.
    ''' </summary>
    Public Sub ComputeMarginals(ByRef values As ModelData.ValueSet)
        ' Index = 1 marks the set as already derived. Count changes made after that are not picked
        ' up unless Index is cleared first, and the flag is set even when N is 0.
        If values.Index = 1 Then Exit Sub
        values.Index = 1
        values.Param1 = values.Alpha
        values.Param2 = values.Beta
        values.Param3 = values.Gamma
        values.Param4 = values.Delta
        values.Eta = values.Alpha + values.Beta
        values.Iota = values.Gamma + values.Delta
        values.Zeta = values.Alpha + values.Gamma
        values.Theta = values.Beta + values.Delta
        values.Epsilon = values.Eta + values.Iota
        If values.Epsilon > 0 Then
            values.Cutoff = values.Eta / values.Epsilon

            values.Sigma = values.Alpha / values.Epsilon

            values.Tau = values.Beta / values.Epsilon

            values.Upsilon = values.Zeta / values.Epsilon

            values.Phi = values.Gamma / values.Epsilon

            values.Chi = values.Delta / values.Epsilon

            ' Cutoff − Upsilon simplifies to (Beta − Gamma)/N, because Alpha cancels.
            values.Psi = values.Cutoff - values.Upsilon
            If values.Upsilon > 0 Then

                ' Omega is 0 when Upsilon is 0, which lets method 5 of ComputeConfidenceLimits
                ' detect the case through its quadratic term.
                values.Omega = values.Cutoff / values.Upsilon
            Else
                values.Omega = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills every interval, test and conclusion of one LimitRecord from its Baseline counts. The
    ''' results that need only the off-diagonal counts are computed first; the rest run only when N
    ''' &gt; 0. Margins come from UpperBound, LowerBound and each component's Skew, the cut-offs
    ''' from Location or Threshold, and the normal multipliers from |Shape| and |Stretch|.
    ''' </summary>
    Public Sub ComputeAllLimits(ByRef record As ModelData.LimitRecord)
        Dim binomialWork, lowerScale, upperScale As Double
        ComputeMarginals(record.Baseline)

        ' Both hypothesis records take the same hypothesized difference, although
        ' ComputeHypothesisPair reads it only from PrimaryHypothesis.
        record.PrimaryHypothesis.HypoValue = record.ComponentDist1.Skew
        record.AltHypothesis.HypoValue = record.ComponentDist1.Skew

        ComputeHypothesisPair(record.Priority, record.Baseline, record.PrimaryHypothesis, record.AltHypothesis)

        ' Binomial limits for Beta out of Beta + Gamma, at the level held in record.Sigma.
        ProportionIntervals.ComputeBinomialLimits(0, record.Baseline.Beta, record.Baseline.Beta + record.Baseline.Gamma, record.Sigma, binomialWork, record.LimitType1)

        ComputeLogOddsInterval(0, record.Baseline.Beta, record.Baseline.Gamma, record.Sigma, record.LimitType2)
        ComputeLogOddsInterval(1, record.Baseline.Beta, record.Baseline.Gamma, record.Sigma, record.LimitType11)

        With record
            ' Results above this exit are still filled when N is 0; the results below need the
            ' derived proportions.
            If .Baseline.Epsilon <= 0 Then Exit Sub
            ' The point values of LimitType3 and LimitType4 are the two marginal proportions, and
            ' binomial method 1 then fills their limits.
            .LimitType3.Value = .Baseline.Cutoff
            .LimitType4.Value = .Baseline.Upsilon
            ProportionIntervals.ComputeBinomialLimits(1, .Baseline.Eta, .Baseline.Epsilon, binomialWork, .Shape, .LimitType3)
            ProportionIntervals.ComputeBinomialLimits(1, .Baseline.Zeta, .Baseline.Epsilon, binomialWork, .Shape, .LimitType4)
            ' Methods 0 to 5 go to LimitType7, 8, 5, 6, 9 and 10 in that order, all with |Shape|
            ' as z.
            ComputeConfidenceLimits(0, .Baseline, Math.Abs(.Shape), .LimitType7)
            ComputeConfidenceLimits(1, .Baseline, Math.Abs(.Shape), .LimitType8)
            ComputeConfidenceLimits(2, .Baseline, Math.Abs(.Shape), .LimitType5)
            ComputeConfidenceLimits(3, .Baseline, Math.Abs(.Shape), .LimitType6)
            ComputeConfidenceLimits(4, .Baseline, Math.Abs(.Shape), .LimitType9)
            ComputeConfidenceLimits(5, .Baseline, Math.Abs(.Shape), .LimitType10)
            ' PrimaryDist and SecondaryDist are the two one-sided score tests for the difference,
            ' at −UpperMargin and +UpperMargin.
            .PrimaryDist.Spread = .Baseline.Psi
            .PrimaryDist.Skew = .UpperBound.UpperMargin
            ' Negating Skew sets the null at −UpperMargin, and the upper-tail p-value then tests
            ' whether the difference is above it.
            ComputeScoreBounds(.Baseline, -.PrimaryDist.Skew, .PrimaryDist.Offset, lowerScale)
            ' lowerScale is still 0 from Dim here, so it turns positive only if ComputeScoreBounds
            ' produced a standard error.
            If lowerScale > 0 Then
                .PrimaryDist.Shape = 1 - SpecialFunctions2.NormalCdf(.PrimaryDist.Offset)
            Else
                .PrimaryDist.Offset = AppGlobals.MinDoubleLimit
                .PrimaryDist.Shape = AppGlobals.MinDoubleLimit
            End If

            .SecondaryDist.Spread = .Baseline.Psi
            .SecondaryDist.Skew = .UpperBound.UpperMargin
            ComputeScoreBounds(.Baseline, .SecondaryDist.Skew, .SecondaryDist.Offset, upperScale)
            If upperScale > 0 Then
                .SecondaryDist.Shape = SpecialFunctions2.NormalCdf(.SecondaryDist.Offset)
            Else
                .SecondaryDist.Offset = AppGlobals.MinDoubleLimit
                .SecondaryDist.Shape = AppGlobals.MinDoubleLimit
            End If
            ' The pair is judged by the larger of its two one-sided p-values.
            .UpperBound.MaxPValue = SpecialFunctions.Maximum(.PrimaryDist.Shape, .SecondaryDist.Shape)
            ComputeConfidenceLimits(0, .Baseline, Math.Abs(.Stretch), .UpperBound.Limits)
            If .UpperBound.Limits.Lower <> AppGlobals.MinDoubleLimit And .UpperBound.Limits.Upper <> AppGlobals.MinDoubleLimit Then
                ' MaxAbsLimit is the interval's farthest distance from 0 on either side.
                .UpperBound.MaxAbsLimit = SpecialFunctions.Maximum(Math.Abs(.UpperBound.Limits.Lower), Math.Abs(.UpperBound.Limits.Upper))
                If .UpperBound.Limits.Lower > .UpperBound.LowerMargin And .UpperBound.Limits.Upper <= .UpperBound.UpperMargin Then
                    .UpperBound.Conclusion = StringTable5.GetResourceId(1170171)
                Else
                    .UpperBound.Conclusion = StringTable5.GetResourceId(323453)
                End If
            Else
                .UpperBound.MaxAbsLimit = AppGlobals.MinDoubleLimit
                .UpperBound.Conclusion = StringTable5.GetResourceId(25330)
            End If
            .TertiaryDist.Skew = .LowerBound.LowerMargin
            ' TertiaryDist and QuaternaryDist apply the same two one-sided approach to the ratio,
            ' at LowerMargin with the upper tail and at UpperMargin with the lower tail.
            SolveQuadraticRoot(.Baseline, .TertiaryDist.Skew, .TertiaryDist.Offset)
            .TertiaryDist.Shape = 1 - SpecialFunctions2.NormalCdf(.TertiaryDist.Offset)
            .QuaternaryDist.Skew = .LowerBound.UpperMargin
            SolveQuadraticRoot(.Baseline, .QuaternaryDist.Skew, .QuaternaryDist.Offset)
            .QuaternaryDist.Shape = SpecialFunctions2.NormalCdf(.QuaternaryDist.Offset)
            .LowerBound.MaxPValue = SpecialFunctions.Maximum(.TertiaryDist.Shape, .QuaternaryDist.Shape)

            ComputeConfidenceLimits(4, .Baseline, Math.Abs(.Stretch), .LowerBound.Limits)

            ' A lower limit of 0 is excluded because the next line takes its reciprocal.
            If .LowerBound.Limits.Lower <> AppGlobals.MinDoubleLimit And .LowerBound.Limits.Lower <> 0 And .LowerBound.Limits.Upper <> AppGlobals.MinDoubleLimit Then
                ' On the ratio scale, the distance below 1 is measured as 1/Lower, so that limits
                ' of 0.5 and 2 count as equally far.
                .LowerBound.MaxAbsLimit = SpecialFunctions.Maximum(1 / .LowerBound.Limits.Lower, .LowerBound.Limits.Upper)
                If .LowerBound.Limits.Lower > .LowerBound.LowerMargin And .LowerBound.Limits.Upper <= .LowerBound.UpperMargin Then
                    .LowerBound.Conclusion = StringTable5.GetResourceId(1170171)
                Else
                    .LowerBound.Conclusion = StringTable5.GetResourceId(323453)
                End If
            Else
                .LowerBound.MaxAbsLimit = AppGlobals.MinDoubleLimit
                .LowerBound.Conclusion = StringTable5.GetResourceId(25330)
            End If
            .ComponentDist2.Spread = .Baseline.Psi
            ' This is the same unpooled standard error as method 2 of ComputeConfidenceLimits,
            ' √((b+c) − (b−c)²/N) / N.
            .ComponentDist2.Kurtosis = Math.Sqrt(Math.Abs(.Baseline.Tau + .Baseline.Phi - .ComponentDist2.Spread * .ComponentDist2.Spread) / .Baseline.Epsilon)
            If .ComponentDist2.Kurtosis > 0 Then
                ' Subtracting 1/(2N) here and adding it in ComputeDist3 moves each z toward its
                ' null, which is a continuity correction.
                .ComponentDist2.Offset = (.ComponentDist2.Spread + .ComponentDist2.Skew - 1 / (.Baseline.Epsilon + .Baseline.Epsilon)) / .ComponentDist2.Kurtosis
                .ComponentDist2.Shape = 1 - SpecialFunctions2.NormalCdf(.ComponentDist2.Offset)
                ' The resource string gets the tested margin appended only when the p-value falls
                ' below this component's Location.
                If .ComponentDist2.Shape < .ComponentDist2.Location Then
                    .ComponentDist2.DistName = StringTable5.GetResourceId(1170178) & -.ComponentDist2.Skew
                Else
                    .ComponentDist2.DistName = StringTable5.GetResourceId(1170191)
                End If
            Else
                .ComponentDist2.Offset = AppGlobals.MinDoubleLimit
                .ComponentDist2.Shape = AppGlobals.MinDoubleLimit
            End If
            .ComponentDist3.Spread = .Baseline.Psi
            .ComponentDist1.Spread = .Baseline.Psi
            ' ComponentDist3 reuses the standard error of ComponentDist2, so it is valid only
            ' after ComputeDist2's block above.
            .ComponentDist3.Kurtosis = .ComponentDist2.Kurtosis
            If .ComponentDist3.Kurtosis > 0 Then
                .ComponentDist3.Offset = (.ComponentDist3.Spread - .ComponentDist3.Skew + 1 / (.Baseline.Epsilon + .Baseline.Epsilon)) / .ComponentDist3.Kurtosis
                .ComponentDist3.Shape = SpecialFunctions2.NormalCdf(.ComponentDist3.Offset)
                If .ComponentDist3.Shape < .ComponentDist3.Location Then
                    .ComponentDist3.DistName = StringTable5.GetResourceId(1170224) & .ComponentDist3.Skew
                Else
                    .ComponentDist3.DistName = StringTable5.GetResourceId(1170191)
                End If
                ' Squaring the one-sided z gives a chi-square statistic with 1 df for
                ' ComponentDist1.
                .ComponentDist1.Offset = .ComponentDist3.Offset * .ComponentDist3.Offset
                .ComponentDist1.Shape = 1 - SpecialFunctions2.ChiSquareCdf(.ComponentDist1.Offset, 1)

                If .ComponentDist1.Shape < .ComponentDist1.Location Then
                    .ComponentDist1.DistName = StringTable5.GetResourceId(1170237) & .ComponentDist1.Skew
                Else
                    .ComponentDist1.DistName = StringTable5.GetResourceId(1170191)
                End If
            Else
                .ComponentDist3.Offset = AppGlobals.MinDoubleLimit
                .ComponentDist3.Shape = AppGlobals.MinDoubleLimit
                .ComponentDist1.Offset = AppGlobals.MinDoubleLimit
                .ComponentDist1.Shape = AppGlobals.MinDoubleLimit
            End If

            .ComponentDist5.Spread = .Baseline.Psi
            ' This reset is needed because ComputeScoreBounds leaves the standard error untouched
            ' on failure, and without it the value from the PrimaryDist call would pass the test
            ' below.
            lowerScale = 0
            ComputeScoreBounds(.Baseline, -.ComponentDist5.Skew, .ComponentDist5.Offset, lowerScale)
            If lowerScale > 0 Then
                .ComponentDist5.Shape = 1 - SpecialFunctions2.NormalCdf(.ComponentDist5.Offset)
                ' ComponentDist5 and ComponentDist6 compare against the record-wide Threshold
                ' instead of their own Location.
                If .ComponentDist5.Shape < .Threshold Then
                    .ComponentDist5.DistName = StringTable5.GetResourceId(1170178) & -.ComponentDist5.Skew
                Else
                    .ComponentDist5.DistName = StringTable5.GetResourceId(1170191)
                End If
            Else
                .ComponentDist5.Offset = AppGlobals.MinDoubleLimit
                .ComponentDist5.Shape = AppGlobals.MinDoubleLimit
            End If
            .ComponentDist6.Spread = .Baseline.Psi
            ' This reset is needed for the same reason, since upperScale still holds the
            ' SecondaryDist result.
            upperScale = 0
            ComputeScoreBounds(.Baseline, .ComponentDist6.Skew, .ComponentDist6.Offset, upperScale)
            If upperScale > 0 Then
                .ComponentDist6.Shape = SpecialFunctions2.NormalCdf(.ComponentDist6.Offset)
                If .ComponentDist6.Shape < .Threshold Then
                    .ComponentDist6.DistName = StringTable5.GetResourceId(1170224) & .ComponentDist6.Skew
                Else
                    .ComponentDist6.DistName = StringTable5.GetResourceId(1170191)
                End If
                .ComponentDist4.Offset = .ComponentDist6.Offset * .ComponentDist6.Offset
                .ComponentDist4.Shape = 1 - SpecialFunctions2.ChiSquareCdf(.ComponentDist4.Offset, 1)
                If .ComponentDist4.Shape < .ComponentDist4.Location Then
                    .ComponentDist4.DistName = StringTable5.GetResourceId(1170237) & .ComponentDist4.Skew
                Else
                    .ComponentDist4.DistName = StringTable5.GetResourceId(1170191)
                End If
            Else
                .ComponentDist6.Offset = AppGlobals.MinDoubleLimit
                .ComponentDist6.Shape = AppGlobals.MinDoubleLimit
                .ComponentDist4.Offset = AppGlobals.MinDoubleLimit
                .ComponentDist4.Shape = AppGlobals.MinDoubleLimit
            End If
            ' ComponentDist7 is a ratio score test at its Skew, with the lower-tail p-value.
            SolveQuadraticRoot(.Baseline, .ComponentDist7.Skew, .ComponentDist7.Offset)
            .ComponentDist7.Shape = SpecialFunctions2.NormalCdf(.ComponentDist7.Offset)
            If .ComponentDist7.Shape < .ComponentDist7.Location Then
                .ComponentDist7.DistName = StringTable5.GetResourceId(1170252) & .ComponentDist7.Skew
            Else
                .ComponentDist7.DistName = StringTable5.GetResourceId(1170191)
            End If
            SolveQuadraticRoot(.Baseline, .ComponentDist8.Skew, .ComponentDist8.Offset)
            ' The upper-tail ratio test is reported only when its z is above the sentinel;
            ' otherwise its p-value gets the sentinel and its name is cleared.
            If .ComponentDist8.Offset > AppGlobals.MinDoubleLimit Then
                .ComponentDist8.Shape = 1 - SpecialFunctions2.NormalCdf(.ComponentDist8.Offset)
                If .ComponentDist8.Shape < .ComponentDist8.Location Then
                    .ComponentDist8.DistName = StringTable5.GetResourceId(1170265) & .ComponentDist8.Skew
                Else
                    .ComponentDist8.DistName = StringTable5.GetResourceId(1170191)
                End If
                ' At a ratio of 0 the divisor in SolveQuadraticRoot is zero, so ComponentDist9
                ' uses (b−c)²/(b+c) from the counts instead of squaring ComponentDist8's z. When b
                ' + c is 0 it falls back to the sentinel.
                If .ComponentDist8.Skew = 0 Then
                    If .Baseline.Beta + .Baseline.Gamma > 0 Then
                        .ComponentDist9.Offset = (Math.Abs(.Baseline.Beta - .Baseline.Gamma)) ^ 2 / (.Baseline.Beta + .Baseline.Gamma)
                        .ComponentDist9.Shape = 1 - SpecialFunctions2.ChiSquareCdf(.ComponentDist9.Offset, 1)
                    Else
                        .ComponentDist9.Offset = AppGlobals.MinDoubleLimit
                        .ComponentDist9.Shape = AppGlobals.MinDoubleLimit
                    End If
                Else
                    .ComponentDist9.Offset = .ComponentDist8.Offset * .ComponentDist8.Offset
                    .ComponentDist9.Shape = 1 - SpecialFunctions2.ChiSquareCdf(.ComponentDist9.Offset, 1)
                End If
                ' The name is written only when a real p-value exists. When the p-value is the
                ' sentinel, DistName keeps whatever it held before.
                If .ComponentDist9.Shape < .ComponentDist9.Location Then
                    If .ComponentDist9.Shape > AppGlobals.MinDoubleLimit Then
                        .ComponentDist9.DistName = StringTable5.GetResourceId(1170278) & .ComponentDist9.Skew
                    End If
                Else
                    If .ComponentDist9.Shape > AppGlobals.MinDoubleLimit Then
                        .ComponentDist9.DistName = StringTable5.GetResourceId(1170191)
                    End If
                End If
            Else
                .ComponentDist8.Shape = AppGlobals.MinDoubleLimit
                .ComponentDist8.DistName = ""
            End If
        End With
    End Sub
End Module
End Namespace
