' Computes a point estimate and confidence limits that compare two binomial samples, each given as
' a count of successes and a count of failures. The estimate is a difference, a ratio or an odds
' ratio of the two proportions, chosen by a numeric method code. Some codes use closed-form
' formulas. Others pass a bracket, a tolerance and an iteration cap to
' ExactOddsMath.SolveOddsBound once for each limit. Two further routines turn a confidence level
' into a normal deviate or alpha, call a one-sample interval routine, and report an interval width
' so that a sample-size search can use it as its target.
Namespace Charting
Partial Module BlendCalculator
    ''' <summary>
    ''' Resets the result fields to AppGlobals.MinDoubleLimit, which later code treats as "not
    ''' computed", then fills them according to the method code. x1/f1 and x2/f2 are the success and
    ''' failure counts of the two samples. If either sample total is zero or negative, the routine
    ''' returns with all four fields still at the sentinel. After the method-specific step, limits
    ''' that come out reversed are swapped, and the difference methods are clamped to [-1, 1].
    ''' </summary>
    Public Sub ComputeLimits(
 ByRef method As Integer,
 ByRef x1 As Double,
 ByRef f1 As Double,
 ByRef x2 As Double,
 ByRef f2 As Double,
 ByRef z As Double,
 ByRef limits As ConfidenceTypes.ConLimType
)
        Dim diffLim As ConfidenceTypes.ConLimType
        Dim hi As Double
        Dim lo As Double
        Dim mid As Double
        Dim qa As Double
        Dim qb As Double
        Dim qc As Double
        Dim lowDist As Double
        Dim highDist As Double
        Dim searchParams() As Double
        Dim low1 As Double
        Dim low2 As Double
        Dim up1 As Double
        Dim up2 As Double
        Dim maxIter As Integer
        Dim n1 As Double
        Dim n2 As Double
        Dim p1 As Double
        Dim p2 As Double
        Dim adjP1 As Double
        Dim adjP2 As Double
        Dim q1 As Double
        Dim q2 As Double
        Dim root As Double
        Dim logSE As Double
        Dim ratio As Double
        Dim tol As Double
        Dim c1 As Double
        Dim c2 As Double
        Dim c3 As Double
        Dim c4 As Double
        Dim zSq As Double
        Dim modeArg As Integer
        Dim subArg As Integer

        limits.Value = AppGlobals.MinDoubleLimit
        limits.Lower = AppGlobals.MinDoubleLimit
        limits.Upper = AppGlobals.MinDoubleLimit
        limits.SE = AppGlobals.MinDoubleLimit

        n1 = x1 + f1
        n2 = x2 + f2
        If n1 <= 0 Or n2 <= 0 Then
            Return
        End If
        p1 = x1 / n1
        p2 = x2 / n2

        Select Case method
            Case 0
                ' Wald interval for p1 - p2. Lower, Upper and SE are computed only when both
                ' success counts are positive; otherwise they stay at the sentinel. Example:
                ' x1=40, f1=60, x2=20, f2=80 gives 0.2 ± 1.96·√(0.0024+0.0016) = 0.2 ± 0.124,
                ' which is [0.076, 0.324].
                limits.Value = p1 - p2
                If x1 > 0 And x2 > 0 Then
                    limits.SE = Math.Sqrt(p1 * (1 - p1) / n1 + p2 * (1 - p2) / n2)
                    ' Testing the sign of z lets a negative deviate still give Lower below Upper.
                    If z > 0 Then
                        limits.Lower = limits.Value - z * limits.SE
                        limits.Upper = limits.Value + z * limits.SE
                    Else
                        limits.Lower = limits.Value + z * limits.SE
                        limits.Upper = limits.Value - z * limits.SE
                    End If
                    If limits.Upper > 1 Then
                        limits.Upper = 1
                    End If
                    If limits.Lower < -1 Then
                        limits.Lower = -1
                    End If
                End If

            Case 1
                limits.Value = p1 - p2
                If x1 > 0 And x2 > 0 Then
                    limits.SE = Math.Sqrt(p1 * (1 - p1) / n1 + p2 * (1 - p2) / n2)
                    If z > 0 Then
                        ' Same as code 0, but each side is widened by the continuity correction
                        ' 0.5·(1/n1 + 1/n2).
                        limits.Lower = limits.Value - z * limits.SE - 0.5 * (1 / n1 + 1 / n2)
                        limits.Upper = limits.Value + z * limits.SE + 0.5 * (1 / n1 + 1 / n2)
                    Else
                        limits.Lower = limits.Value + z * limits.SE - 0.5 * (1 / n1 + 1 / n2)
                        limits.Upper = limits.Value - z * limits.SE + 0.5 * (1 / n1 + 1 / n2)
                    End If
                    If limits.Upper > 1 Then
                        limits.Upper = 1
                    End If
                    If limits.Lower < -1 Then
                        limits.Lower = -1
                    End If
                End If

            Case 2
                ' Finds the Wilson score limits of each proportion as the two roots of (n+z²)p² −
                ' (2x+z²)p + x²/n = 0. It then combines the lower limit of one sample with the
                ' upper limit of the other to get each distance from the difference.
                limits.Value = p1 - p2
                zSq = z * z
                qa = n1 + zSq
                qb = -x1 - x1 - zSq
                qc = x1 * x1 / n1
                ' Abs keeps the square root defined when rounding makes the discriminant slightly
                ' negative. The same guard appears in the later Abs calls.
                root = Math.Sqrt(Math.Abs(qb * qb - 4 * qa * qc))
                low1 = (-qb - root) / (qa + qa)
                up1 = (-qb + root) / (qa + qa)
                qa = n2 + zSq
                qb = -x2 - x2 - zSq
                qc = x2 * x2 / n2
                root = Math.Sqrt(Math.Abs(qb * qb - 4 * qa * qc))
                low2 = (-qb - root) / (qa + qa)
                up2 = (-qb + root) / (qa + qa)
                lowDist = z * Math.Sqrt(Math.Abs(low1 * (1 - low1) / n1 + up2 * (1 - up2) / n2))
                highDist = z * Math.Sqrt(Math.Abs(up1 * (1 - up1) / n1 + low2 * (1 - low2) / n2))
                limits.Lower = limits.Value - lowDist
                limits.Upper = limits.Value + highDist

            Case 3, 103, 203
                ' Boundary tables, where both samples are all failures, all successes, or at
                ' opposite extremes, get closed-form limits built only from z² and the sample
                ' sizes. The searched branch below is used only when none of these patterns match.
                If x1 = 0 And x2 = 0 Then
                    zSq = z * z
                    limits.Value = 0
                    limits.Lower = -zSq / (n2 + zSq)
                    limits.Upper = zSq / (n1 + zSq)
                ElseIf f1 = 0 And f2 = 0 Then
                    zSq = z * z
                    limits.Value = 0
                    limits.Lower = -zSq / (n1 + zSq)
                    limits.Upper = zSq / (n2 + zSq)
                ElseIf x1 = 0 And f2 = 0 Then
                    zSq = z * z
                    limits.Value = -1
                    limits.Lower = -1
                    limits.Upper = -(n1 + n2 - zSq) / (n1 + n2 + zSq)
                ElseIf f1 = 0 And x2 = 0 Then
                    zSq = z * z
                    limits.Value = 1
                    limits.Lower = (n1 + n2 - zSq) / (n1 + n2 + zSq)
                    limits.Upper = 1
                Else
                    limits.Value = p1 - p2
                    modeArg = 2
                    ' The score interval from ComputeDifferenceInterval (mode 2) gives a starting
                    ' bracket. Each bound is pushed outward by its distance from the estimate,
                    ' then limited to ±NearOne. If that routine left a bound at the sentinel,
                    ' ±NearOne is used directly.
                    ComputeDifferenceInterval(modeArg, x1, f1, x2, f2, z, diffLim)
                    mid = limits.Value
                    If diffLim.Lower = AppGlobals.MinDoubleLimit Then
                        lo = -AppGlobals.NearOne
                    Else
                        lo = diffLim.Lower - Math.Abs(limits.Value - diffLim.Lower)
                    End If
                    If lo < -AppGlobals.NearOne Then
                        lo = -AppGlobals.NearOne
                    End If
                    If diffLim.Upper = AppGlobals.MinDoubleLimit Then
                        hi = AppGlobals.NearOne
                    Else
                        hi = diffLim.Upper + Math.Abs(limits.Value - diffLim.Upper)
                        If hi > AppGlobals.NearOne Then
                            hi = AppGlobals.NearOne
                        End If
                    End If
                    If hi > AppGlobals.NearOne Then
                        hi = AppGlobals.NearOne
                    End If

                    ' Element 0 is unused. Elements 1 to 4 carry the four counts, and element 5
                    ' carries the signed deviate. It is positive for the lower-limit search and
                    ' negated before the upper-limit search.
                    ReDim searchParams(6)
                    searchParams(1) = x1
                    searchParams(2) = f1
                    searchParams(3) = x2
                    searchParams(4) = f2
                    searchParams(5) = Math.Abs(z)
                    maxIter = 500
                    tol = AppGlobals.Epsilon10

                    If limits.Value = -1 Then
                        limits.Lower = -1
                    Else
                        modeArg = 0
                        ' The lower limit is searched between lo and the point estimate, and the
                        ' upper limit between the point estimate and hi. An estimate already at -1
                        ' or 1 skips the search on that side.
                        limits.Lower = ExactOddsMath.SolveOddsBound(method, modeArg, lo, mid, tol, searchParams, maxIter)
                    End If

                    searchParams(5) = -Math.Abs(z)
                    If limits.Value = 1 Then
                        limits.Upper = 1
                    Else
                        modeArg = 0
                        limits.Upper = ExactOddsMath.SolveOddsBound(method, modeArg, mid, hi, tol, searchParams, maxIter)
                    End If

                    ' If the upper search returns the sentinel while the estimate is essentially
                    ' 1, the upper limit is set to 1.
                    If limits.Upper = AppGlobals.MinDoubleLimit Then
                        If limits.Value > 0.9999 Then
                            limits.Upper = 1
                        End If
                    End If
                End If

            Case 5
                ' Ratio of proportions on the log scale, with an SE of √(1/x1 − 1/n1 + 1/x2 −
                ' 1/n2). A zero success count is replaced by 0.5, which is why the term 2 (=1/0.5)
                ' appears. Example: x1=0, f1=10, x2=5, f2=5 gives a ratio of 0.5/10/0.5 = 0.1 with
                ' a lower limit of 0.
                If x1 = 0 Then
                    If x2 = 0 Then
                        ' Both success counts are zero, so the ratio is undefined. Only the lower
                        ' limit, 0, is reported.
                        limits.Value = AppGlobals.MinDoubleLimit
                        limits.Lower = 0
                        limits.Upper = AppGlobals.MinDoubleLimit
                    Else
                        ratio = 0.5 / n1 / p2
                        limits.Value = ratio
                        logSE = 2 - 1 / n1 + 1 / x2 - 1 / n2
                        logSE = Math.Sqrt(Math.Abs(logSE)) * Math.Abs(z)
                        limits.Lower = 0
                        ' Once the log-scale half-width reaches 50, the upper limit is left at the
                        ' sentinel instead of multiplying by exp(logSE).
                        If logSE < 50 Then
                            limits.Upper = ratio * Math.Exp(logSE)
                        Else
                            limits.Upper = AppGlobals.MinDoubleLimit
                        End If
                    End If
                Else
                    If x2 = 0 Then
                        ratio = p1 / (0.5 / n2)
                        limits.Value = ratio
                        logSE = 1 / x1 - 1 / n1 + 2 - 1 / n2
                        logSE = Math.Sqrt(Math.Abs(logSE)) * Math.Abs(z)
                        limits.Lower = ratio * Math.Exp(-logSE)
                        ' A zero second proportion leaves the ratio without a finite upper limit.
                        limits.Upper = AppGlobals.MinDoubleLimit
                    ElseIf f1 > 0 Or f2 > 0 Then
                        ratio = p1 / p2
                        limits.Value = ratio
                        logSE = 1 / x1 - 1 / n1 + 1 / x2 - 1 / n2
                        logSE = Math.Sqrt(Math.Abs(logSE)) * Math.Abs(z)
                        limits.Lower = ratio * Math.Exp(-logSE)
                        If logSE < 50 Then
                            limits.Upper = ratio * Math.Exp(logSE)
                        Else
                            limits.Upper = AppGlobals.MinDoubleLimit
                        End If
                    Else
                        ' This branch is reached only when both failure counts are zero, so both
                        ' proportions equal 1. Half a success is removed from each sample to keep
                        ' the log-SE terms finite.
                        adjP1 = (n1 - 0.5) / n1
                        adjP2 = (n2 - 0.5) / n2
                        ratio = adjP1 / adjP2
                        limits.Value = ratio
                        logSE = 1 / (x1 - 0.5) - 1 / n1 + 1 / (x2 - 0.5) - 1 / n2
                        logSE = Math.Sqrt(Math.Abs(logSE)) * Math.Abs(z)
                        limits.Lower = ratio * Math.Exp(-logSE)
                        If logSE < 50 Then
                            limits.Upper = ratio * Math.Exp(logSE)
                        Else
                            limits.Upper = AppGlobals.MinDoubleLimit
                        End If
                    End If
                End If

            Case 6
                ' Adds 0.5 to each success count and to each total before taking the ratio and its
                ' log-scale SE. This keeps zero counts from producing a division by zero.
                c1 = x1
                c2 = f1
                c3 = x2
                c4 = f2
                n1 = c1 + c2
                n2 = c3 + c4
                If n1 <= 0 Or n2 <= 0 Then
                    Return
                End If
                p1 = c1 / n1
                p2 = c3 / n2
                n1 += 0.5
                n2 += 0.5
                adjP1 = (c1 + 0.5) / n1
                adjP2 = (c3 + 0.5) / n2
                ratio = adjP1 / adjP2
                limits.Value = ratio
                logSE = 1 / (c1 + 0.5) - 1 / n1 + 1 / (c3 + 0.5) - 1 / n2
                logSE = Math.Sqrt(Math.Abs(logSE)) * Math.Abs(z)
                limits.Lower = ratio * Math.Exp(-logSE)
                If logSE < 50 Then
                    limits.Upper = ratio * Math.Exp(logSE)
                Else
                    limits.Upper = AppGlobals.MinDoubleLimit
                End If

            Case 8
                ' Ratio of proportions with searched limits, computed only when all four cells are
                ' positive. element 5 holds z² here, not the signed deviate. The lower search uses
                ' mode 6 between 1e-9 and the estimate, and the upper search uses mode 8 between
                ' the estimate and 1e9.
                If p2 > 0 Then
                    limits.Value = p1 / p2
                End If
                If x1 > 0 And f1 > 0 And x2 > 0 And f2 > 0 Then
                    ReDim searchParams(6)
                    searchParams(1) = x1
                    searchParams(2) = f1
                    searchParams(3) = x2
                    searchParams(4) = f2
                    searchParams(5) = z * z
                    maxIter = 500
                    tol = AppGlobals.Epsilon10
                    lo = 0.000000001
                    hi = p1 / p2
                    modeArg = 6
                    subArg = 0
                    limits.Lower = ExactOddsMath.SolveOddsBound(modeArg, subArg, lo, hi, tol, searchParams, maxIter)
                    lo = p1 / p2
                    hi = 1000000000.0
                    modeArg = 8
                    subArg = 0
                    limits.Upper = ExactOddsMath.SolveOddsBound(modeArg, subArg, lo, hi, tol, searchParams, maxIter)
                End If

            Case 9
                limits.Value = p1 - p2
                zSq = z * z
                qa = n1 + zSq
                qb = -x1 - x1 - zSq + 1
                qc = x1 * x1 / n1 + 1 / (4 * n1) - x1 / n1
                root = Math.Sqrt(Math.Abs(qb * qb - 4 * qa * qc))
                low1 = (-qb - root) / (qa + qa)
                qb = -x1 - x1 - zSq - 1
                qc = x1 * x1 / n1 + 1 / (4 * n1) + x1 / n1
                root = Math.Sqrt(Math.Abs(qb * qb - 4 * qa * qc))
                up1 = (-qb + root) / (qa + qa)
                qa = n2 + zSq
                qb = -x2 - x2 - zSq + 1
                qc = x2 * x2 / n2 + 1 / (4 * n2) - x2 / n2
                root = Math.Sqrt(Math.Abs(qb * qb - 4 * qa * qc))
                low2 = (-qb - root) / (qa + qa)
                qb = -x2 - x2 - zSq - 1
                qc = x2 * x2 / n2 + 1 / (4 * n2) + x2 / n2
                root = Math.Sqrt(Math.Abs(qb * qb - 4 * qa * qc))
                up2 = (-qb + root) / (qa + qa)
                lowDist = Math.Sqrt(Math.Abs((x1 / n1 - low1) ^ 2 + (up2 - x2 / n2) ^ 2))
                highDist = Math.Sqrt(Math.Abs((x1 / n1 - up1) ^ 2 + (low2 - x2 / n2) ^ 2))
                limits.Lower = limits.Value - lowDist
                limits.Upper = limits.Value + highDist

            Case 19, 119, 219
                ' Ratio of proportions searched with the caller's method code. When x1 = 0, the
                ' lower limit and the estimate are 0. When x2 = 0, the upper limit and the
                ' estimate are AppGlobals.LargeValue1. When both are 0, no search runs.
                If p2 > 0 Then
                    limits.Value = p1 / p2
                End If
                ReDim searchParams(6)
                searchParams(1) = x1
                searchParams(2) = f1
                searchParams(3) = x2
                searchParams(4) = f2
                searchParams(5) = Math.Abs(z)
                maxIter = 500
                tol = AppGlobals.Epsilon10
                ' With x1 = 0 and x2 > 0, only the upper limit is searched. It starts at p1/p2,
                ' which is 0, and runs up to 1e9.
                If x1 = 0 Then
                    If x2 = 0 Then
                        limits.Value = 0
                        limits.Lower = 0
                        limits.Upper = AppGlobals.LargeValue1
                    Else
                        limits.Value = 0
                        limits.Lower = 0
                        searchParams(5) = -Math.Abs(z)
                        lo = p1 / p2
                        hi = 1000000000.0
                        subArg = 0
                        limits.Upper = ExactOddsMath.SolveOddsBound(method, subArg, lo, hi, tol, searchParams, maxIter)
                    End If
                Else
                    If x2 = 0 Then
                        ' With x2 = 0 the ratio is unbounded, so the lower limit is searched over
                        ' a fixed bracket of 1e-9 to 1000.
                        lo = 0.000000001
                        hi = 1000
                        subArg = 0
                        limits.Lower = ExactOddsMath.SolveOddsBound(method, subArg, lo, hi, tol, searchParams, maxIter)
                        limits.Upper = AppGlobals.LargeValue1
                        limits.Value = AppGlobals.LargeValue1
                    Else
                        lo = 0.000000001
                        hi = p1 / p2
                        subArg = 0
                        limits.Lower = ExactOddsMath.SolveOddsBound(method, subArg, lo, hi, tol, searchParams, maxIter)
                        searchParams(5) = -Math.Abs(z)
                        lo = p1 / p2
                        hi = 1000000000.0
                        subArg = 0
                        limits.Upper = ExactOddsMath.SolveOddsBound(method, subArg, lo, hi, tol, searchParams, maxIter)
                    End If
                End If

            Case 20, 120
                ' Odds ratio p1·q2 / (p2·q1). Example: x1=3, f1=7, x2=5, f2=5 gives
                ' 0.3·0.5/0.5/0.7 ≈ 0.4286, which becomes the upper end of the lower-limit bracket
                ' and the lower end of the upper-limit bracket.
                q1 = 1 - p1
                q2 = 1 - p2
                If p2 > 0 And q1 > 0 Then
                    limits.Value = p1 * q2 / p2 / q1
                End If
                ReDim searchParams(6)
                searchParams(1) = x1
                searchParams(2) = f1
                searchParams(3) = x2
                searchParams(4) = f2
                searchParams(5) = Math.Abs(z)
                maxIter = 500
                tol = AppGlobals.Epsilon10
                ' Zero successes in the first sample, with the second sample mixed, give an
                ' estimate and lower limit of 0 and an unreported upper limit. Any other table
                ' with an empty or full cell leaves all three fields at the sentinel.
                If x1 = 0 And x2 > 0 And x2 < n2 Then
                    limits.Lower = 0
                    limits.Upper = AppGlobals.MinDoubleLimit
                    limits.Value = 0
                ElseIf x1 = 0 Or x1 = n1 Or x2 = 0 Or x2 = n2 Then
                    limits.Lower = AppGlobals.MinDoubleLimit
                    limits.Upper = AppGlobals.MinDoubleLimit
                    limits.Value = AppGlobals.MinDoubleLimit
                Else
                    ' Both samples here are strictly mixed, so p2 and q1 are positive and hi is
                    ' always assigned before the first search.
                    lo = 0.000000001
                    If p2 > 0 And q1 > 0 Then
                        hi = p1 * q2 / p2 / q1
                    End If
                    subArg = 0
                    limits.Lower = ExactOddsMath.SolveOddsBound(method, subArg, lo, hi, tol, searchParams, maxIter)
                    searchParams(5) = -Math.Abs(z)
                    lo = p1 * q2 / p2 / q1
                    hi = 1000000000.0
                    subArg = 0
                    limits.Upper = ExactOddsMath.SolveOddsBound(method, subArg, lo, hi, tol, searchParams, maxIter)
                End If
        End Select

        ' The swap is skipped when either limit is the sentinel, because comparing against it
        ' would mis-order a real value.
        If Not (limits.Lower = AppGlobals.MinDoubleLimit) And Not (limits.Upper = AppGlobals.MinDoubleLimit) Then
            If limits.Lower > limits.Upper Then
                SpecialFunctions.SwapDoubles(limits.Lower, limits.Upper)
            End If
        End If

        ' Only codes 1, 2, 3, 4 and 9 are clamped here. Codes 103 and 203 share the code-3
        ' formulas but are not clamped at this step.
        Select Case method
            Case 1, 2, 3, 4, 9
                If limits.Lower <> AppGlobals.MinDoubleLimit Then
                    If limits.Lower < -1 Then
                        limits.Lower = -1
                    End If
                End If
                If limits.Upper <> AppGlobals.MinDoubleLimit Then
                    If limits.Upper > 1 Then
                        limits.Upper = 1
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Converts a confidence level into a normal deviate and alpha, then passes the expected
    ''' success count n·p to ComputeRatioInterval. The width it reports depends on settings.Sides:
    ''' the full interval width for 0, Upper − p for 1, and p − Lower for any other value.
    ''' </summary>
    Public Sub ComputeOneProportionBound(
 ByRef width As Double,
 ByRef confidence As Double,
 ByRef n As Double,
 ByRef p As Double,
 ByRef settings As SampleSizeTypes.CIOnePropType,
 ByRef interval As IntervalEstimate
)
        '
        '  Used in Root Finding for determining sample size.
        '  Parameter is the value of the normal deviate Z (NormalP), and not the MOE.
        '
        Dim count As Double
        Dim alpha As Double
        Dim zValue As Double

        ' n·p need not be a whole number, since n and p come from the sample-size search.
        count = n * p
        Select Case settings.Sides
            Case 0
                ' Two-sided: at 0.95 confidence the deviate is the 0.975 quantile and alpha is
                ' 0.05.
                zValue = SpecialFunctions2.NormalQuantileIterative((1 + confidence) / 2)
                alpha = 1 - confidence
                ComputeRatioInterval(settings.Method, count, n, alpha, zValue, interval)
                width = interval.Upper - interval.Lower
            Case 1
                ' One-sided: at 0.95 confidence the deviate is the 0.95 quantile and alpha is
                ' doubled to 0.10. This matches the alpha of a two-sided interval that has the
                ' same tail on each side.
                zValue = SpecialFunctions2.NormalQuantileIterative(confidence) '   same as Sides = 2
                alpha = 2 * (1 - confidence)
                ComputeRatioInterval(settings.Method, count, n, alpha, zValue, interval)
                width = interval.Upper - p
            Case Else
                zValue = SpecialFunctions2.NormalQuantileIterative(confidence)
                alpha = 2 * (1 - confidence)
                ComputeRatioInterval(settings.Method, count, n, alpha, zValue, interval)
                width = p - interval.Lower
        End Select
    End Sub

    ''' <summary>
    ''' Same Sides handling as ComputeOneProportionBound, but it calls ComputeCorrelationInterval
    ''' with n and p and copies the bounds into interval. For a one-sided request, the unused side
    ''' is fixed at -1 or 1.
    ''' </summary>
    Public Sub ComputeOneProportionInterval(
 ByRef width As Double,
 ByRef confidence As Double,
 ByRef n As Double,
 ByRef p As Double,
 ByRef settings As SampleSizeTypes.CIOnePropType,
 ByRef interval As IntervalEstimate
)
        '
        '  Used in Root Finding of prob for determining sample size.
        '  Parameter is the value of the normal deviate Z (NormalP), and not the MOE.
        '  This routine computes both lower and upper CI's.
        '
        Dim work1 As Double
        Dim alpha As Double
        Dim work2 As Double
        Dim lower As Double
        Dim upper As Double
        Dim work3 As Double
        Dim work4 As Double

        Select Case settings.Sides
            Case 0
                alpha = 1 - confidence
                ' Only lower and upper are read back. work1 to work4 receive the other outputs and
                ' are not used afterward.
                ComputeCorrelationInterval(n, p, alpha, work1, work2, lower, upper, work3, work4, 0.00001, 1)
                width = upper - lower
                interval.Upper = upper
                interval.Lower = lower
            Case 1
                alpha = 2 * (1 - confidence)
                ComputeCorrelationInterval(n, p, alpha, work1, work2, lower, upper, work3, work4, 0.00001, 1)
                ' Upper one-sided: the reported width is the distance above p, and the lower bound
                ' is set to -1.
                width = upper - p
                interval.Upper = upper
                interval.Lower = -1
            Case Else
                alpha = 2 * (1 - confidence)
                ComputeCorrelationInterval(n, p, alpha, work1, work2, lower, upper, work3, work4, 0.00001, 1)
                ' Lower one-sided: the reported width is the distance below p, and the upper bound
                ' is set to 1.
                width = p - lower
                interval.Upper = 1
                interval.Lower = lower
        End Select

    End Sub

End Module
End Namespace
