' Computes confidence limits for one binomial proportion and for comparisons of two proportions
' (difference, ratio and odds ratio), choosing a formula by an integer method code. Both routines
' first set their outputs to AppGlobals.MinDoubleLimit, which this code uses as a "not computed"
' or "unbounded" marker, and then overwrite only what the chosen method yields.
' ComputeDifferenceInterval calls itself with method 2 to bracket the search in its conditional
' method. It hands the iterative methods to ExactOddsMath.SolveOddsBound, passing the four cell
' counts and a signed z in a shared argument array. Results come back through ByRef structures.
Namespace Charting
Partial Module BlendCalculator
    ''' <summary>
    ''' Interval for successes out of total. Method 0 uses alpha, and methods 1 to 4 use zValue
    ''' instead. Any other method code leaves Estimate, Lower and Upper at MinDoubleLimit.
    ''' </summary>
    Public Sub ComputeRatioInterval(ByRef method As Integer, ByRef successes As Double, ByRef total As Double, ByRef alpha As Double, ByRef zValue As Double, ByRef result As IntervalEstimate)
        result.Estimate = AppGlobals.MinDoubleLimit
        result.Lower = AppGlobals.MinDoubleLimit
        result.Upper = AppGlobals.MinDoubleLimit
        ' A zero or negative total, or successes outside 0..total, returns with all three limits
        ' still at the sentinel. StandardError is not reset.
        If total <= 0.0# Or successes < 0.0# Or successes > total Then Exit Sub
        Dim term, prob, lowerCenter, upperCenter, margin, lowerMargin, upperMargin, work, fLower, fUpper, correction, pHat, absZ, zSquared As Double
        Select Case method
            Case 0
                ' work is the failure count, so this branch needs at least one success and at
                ' least one failure.
                work = total - successes
                If successes > 0.0# And work > 0.0# Then
                    prob = 1.0# - alpha / 2.0#
                    ' These two calls and the limits below have the shape of the exact
                    ' Clopper-Pearson bounds written with ratio quantiles: the lower limit uses
                    ' arguments 2(n-x+1) and 2x, and the upper limit uses 2(x+1) and 2(n-x).
                    fLower = SpecialFunctions2.SolveInverseRatio(prob, work + work + 2.0#, successes + successes)
                    fUpper = SpecialFunctions2.SolveInverseRatio(prob, successes + successes + 2.0#, work + work)
                    result.Estimate = successes / total
                    result.Lower = successes / (successes + (work + 1.0#) * fLower)
                    result.Upper = (successes + 1.0#) * fUpper / (work + (successes + 1.0#) * fUpper)
                Else
                    If total > 0.0# Then
                        ' With no successes the lower limit is pinned at 0 and the upper limit is
                        ' 1-(alpha/2)^(1/n). For alpha=0.05 and n=10, exp(ln(0.025)/10)=0.6915,
                        ' giving Upper=0.3085.
                        If successes = 0.0# Then
                            term = Math.Log(alpha / 2.0#) / total
                            result.Estimate = 0.0#
                            result.Lower = 0.0#
                            result.Upper = 1.0# - Math.Exp(term)
                        Else
                            ' With all successes this mirrors the zero case:
                            ' Lower=(alpha/2)^(1/n), for example 0.6915 for n=10 and alpha=0.05,
                            ' and Upper is pinned at 1.
                            term = Math.Log(alpha / 2.0#) / total
                            result.Estimate = 1.0#
                            result.Lower = Math.Exp(term)
                            result.Upper = 1.0#
                        End If
                    End If
                End If
            ' Wilson score interval, (2np+z² ± z·sqrt(z²+4np(1-p)))/(2(n+z²)). For x=5, n=10 and
            ' z=1.96: term=13.8416, margin=7.292 and work=27.6832, giving 0.2366 to 0.7634.
            Case 1
                absZ = Math.Abs(zValue)
                zSquared = absZ * absZ
                pHat = successes / total
                result.Estimate = pHat
                term = 2.0# * total * pHat + zSquared
                margin = absZ * Math.Sqrt(zSquared + 4.0# * total * pHat * (1.0# - pHat))
                work = 2.0# * (total + zSquared)
                result.Lower = (term - margin) / work
                result.Upper = (term + margin) / work
                If result.Lower < 0.0# Then result.Lower = 0.0#
                If result.Upper > 1.0# Then result.Upper = 1.0#
            ' Continuity-corrected Wilson interval: the centres move by -1 and +1, and the
            ' radicands carry -2 and +2 corrections, so the limits are wider than in method 1.
            Case 2
                absZ = Math.Abs(zValue)
                zSquared = absZ * absZ
                pHat = successes / total
                result.Estimate = pHat
                lowerCenter = 2.0# * total * pHat + zSquared - 1.0#
                upperCenter = 2.0# * total * pHat + zSquared + 1.0#
                lowerMargin = absZ * Math.Sqrt(zSquared - 2.0# - 1.0# / total + 4.0# * pHat * (total * (1.0# - pHat) + 1.0#))
                upperMargin = absZ * Math.Sqrt(zSquared + 2.0# - 1.0# / total + 4.0# * pHat * (total * (1.0# - pHat) - 1.0#))
                work = 2.0# * (total + zSquared)
                result.Lower = (lowerCenter - lowerMargin) / work
                result.Upper = (upperCenter + upperMargin) / work
                If result.Lower < 0.0# Then result.Lower = 0.0#
                If result.Upper > 1.0# Then result.Upper = 1.0#
            ' Wald interval p ± z·SE, clipped to [0,1]. zValue is used with its sign here, while
            ' methods 1 and 2 take its absolute value.
            Case 3
                result.Estimate = successes / total
                result.StandardError = Math.Sqrt(result.Estimate * (1.0# - result.Estimate) / total)
                result.Lower = result.Estimate - zValue * result.StandardError
                If result.Lower < 0.0# Then result.Lower = 0.0#
                result.Upper = result.Estimate + zValue * result.StandardError
                If result.Upper > 1.0# Then result.Upper = 1.0#
            Case 4
                ' Wald interval widened by the continuity correction 1/(2n), for example 0.025
                ' when n=20.
                correction = 1.0# / (total + total)
                result.Estimate = successes / total
                result.StandardError = Math.Sqrt(result.Estimate * (1.0# - result.Estimate) / total)
                result.Lower = result.Estimate - zValue * result.StandardError - correction
                If result.Lower < 0.0# Then result.Lower = 0.0#
                result.Upper = result.Estimate + zValue * result.StandardError + correction
                If result.Upper > 1.0# Then result.Upper = 1.0#
        End Select
    End Sub

    ''' <summary>
    ''' Two-sample limits from cell counts: successes and failures of each sample. Methods 0–3 and 9
    ''' bound the difference p1-p2, methods 5, 6, 8 and 19 bound the ratio p1/p2, and method 20
    ''' bounds the odds ratio. SE is filled only by methods 0 and 1.
    ''' </summary>
    Public Sub ComputeDifferenceInterval(ByRef method As Integer, ByRef successes1 As Double, ByRef failures1 As Double, ByRef successes2 As Double, ByRef failures2 As Double, ByRef zValue As Double, ByRef result As ConfidenceTypes.ConLimType)
        Dim subResult As ConfidenceTypes.ConLimType
        Dim highBound As Double

        result.Value = AppGlobals.MinDoubleLimit
        result.Lower = AppGlobals.MinDoubleLimit
        result.Upper = AppGlobals.MinDoubleLimit
        result.SE = AppGlobals.MinDoubleLimit
        Dim quadA, quadB, quadC, lowerDist As Double, spare As Double
        spare = 0.0#

        Dim lowBound, midBound, upperDist As Double, solverArgs() As Double, lower1, lower2 As Double
        Dim maxIter As Integer

        Dim totalCount As Double
        Dim n1, n2 As Double
        Dim p1, p2, adjP1, adjP2 As Double
        Dim q1, q2 As Double
        Dim root, spread, ratio As Double
        Dim tolerance, upper1, upper2, whole1, wholeFail1, whole2, wholeFail2, zSquared As Double

        n1 = successes1 + failures1
        n2 = successes2 + failures2
        ' An empty sample returns with every field at MinDoubleLimit.
        If n1 <= 0.0# Or n2 <= 0.0# Then Exit Sub

        totalCount = n1 + n2
        p1 = successes1 / n1
        p2 = successes2 / n2

        Select Case method
            Case 0 'normal approximation to difference between two proportions
                result.Value = p1 - p2
                ' The limits are computed only when both samples have a success; otherwise only
                ' Value is set. A negative zValue is handled by swapping the signs, so Lower still
                ' ends up below Upper.
                If successes1 > 0.0# And successes2 > 0.0# Then
                    result.SE = Math.Sqrt(p1 * (1.0# - p1) / n1 + p2 * (1.0# - p2) / n2)
                    If zValue > 0.0# Then
                        result.Lower = result.Value - zValue * result.SE
                        result.Upper = result.Value + zValue * result.SE
                    Else
                        result.Lower = result.Value + zValue * result.SE
                        result.Upper = result.Value - zValue * result.SE
                    End If
                    If result.Upper > 1.0# Then result.Upper = 1.0#
                    If result.Lower < -1.0# Then result.Lower = -1.0#
                End If
            Case 1 'continuity corrected normal approximation to difference between two proportions
                result.Value = p1 - p2
                If successes1 > 0.0# And successes2 > 0.0# Then
                    result.SE = Math.Sqrt(p1 * (1.0# - p1) / n1 + p2 * (1.0# - p2) / n2)
                    If zValue > 0.0# Then
                        ' The continuity correction is 0.5(1/n1+1/n2). For n1=n2=10 that adds 0.1
                        ' to each side.
                        result.Lower = result.Value - zValue * result.SE - 0.5 * (1.0# / n1 + 1.0# / n2)
                        result.Upper = result.Value + zValue * result.SE + 0.5 * (1.0# / n1 + 1.0# / n2)
                    Else
                        result.Lower = result.Value + zValue * result.SE - 0.5 * (1.0# / n1 + 1.0# / n2)
                        result.Upper = result.Value - zValue * result.SE + 0.5 * (1.0# / n1 + 1.0# / n2)
                    End If
                    If result.Upper > 1.0# Then result.Upper = 1.0#
                    If result.Lower < -1.0# Then result.Lower = -1.0#
                End If
            Case 2 'normal theory interval based on quadratic limits for difference between two proportions
                result.Value = p1 - p2
                zSquared = zValue * zValue
                ' The roots of (n+z²)p² - (2x+z²)p + x²/n = 0 are the Wilson score limits of a
                ' single proportion. They are solved once per sample.
                quadA = n1 + zSquared
                quadB = -(successes1 + successes1) - zSquared
                quadC = successes1 * successes1 / n1
                ' Abs keeps a discriminant that rounding drives slightly negative from producing
                ' NaN.
                root = Math.Sqrt(Math.Abs(quadB * quadB - 4.0# * quadA * quadC))
                lower1 = (-quadB - root) / (quadA + quadA)
                upper1 = (-quadB + root) / (quadA + quadA)
                quadA = n2 + zSquared
                quadB = -(successes2 + successes2) - zSquared
                quadC = successes2 * successes2 / n2
                root = Math.Sqrt(Math.Abs(quadB * quadB - 4.0# * quadA * quadC))
                lower2 = (-quadB - root) / (quadA + quadA)
                upper2 = (-quadB + root) / (quadA + quadA)
                ' The lower distance pairs sample 1's lower root with sample 2's upper root, and
                ' the upper distance pairs them the other way, matching the direction each limit
                ' moves p1-p2.
                lowerDist = zValue * Math.Sqrt(Math.Abs(lower1 * (1.0# - lower1) / n1 + upper2 * (1.0# - upper2) / n2))
                upperDist = zValue * Math.Sqrt(Math.Abs(upper1 * (1.0# - upper1) / n1 + lower2 * (1.0# - lower2) / n2))
                result.Lower = result.Value - lowerDist
                result.Upper = result.Value + upperDist
            Case 3, 103, 203 'conditional limits for comparing two independently binomial samples
                ' Degenerate tables (no successes in either sample, no failures in either, or
                ' perfectly opposite samples) get closed-form limits and skip the solver.
                If successes1 = 0.0# And successes2 = 0.0# Then
                    zSquared = zValue * zValue
                    result.Value = 0.0#
                    result.Lower = -zSquared / (n2 + zSquared)
                    result.Upper = zSquared / (n1 + zSquared)
                    Exit Select
                End If
                If failures1 = 0.0# And failures2 = 0.0# Then
                    zSquared = zValue * zValue
                    result.Value = 0.0#
                    result.Lower = -zSquared / (n1 + zSquared)
                    result.Upper = zSquared / (n2 + zSquared)
                    Exit Select
                End If
                If successes1 = 0.0# And failures2 = 0.0# Then
                    zSquared = zValue * zValue
                    result.Value = -1.0#
                    result.Lower = -1.0#
                    result.Upper = -(n1 + n2 - zSquared) / (n1 + n2 + zSquared)
                    Exit Select
                End If
                If failures1 = 0.0# And successes2 = 0.0# Then
                    zSquared = zValue * zValue
                    result.Value = 1.0#
                    result.Lower = (n1 + n2 - zSquared) / (n1 + n2 + zSquared)
                    result.Upper = 1.0#
                    Exit Select
                End If
                'conditional limits for prob1 - prob2
                result.Value = p1 - p2
                ' The method 2 limits only seed the bracket for the root search. subResult is
                ' filled by the recursive call.
                ComputeDifferenceInterval(2, successes1, failures1, successes2, failures2, zValue, subResult)
                midBound = result.Value
                If subResult.Lower <> AppGlobals.MinDoubleLimit Then
                    ' The bracket is pushed out past the approximate limit by its distance from
                    ' the estimate. For Value=0.2 and subResult.Lower=0.05, the bracket starts at
                    ' 0.05-0.15=-0.1, then it is clipped to -NearOne.
                    lowBound = subResult.Lower - Math.Abs(result.Value - subResult.Lower)
                Else
                    lowBound = -AppGlobals.NearOne
                End If
                If lowBound < -AppGlobals.NearOne Then lowBound = -AppGlobals.NearOne
                If subResult.Upper <> AppGlobals.MinDoubleLimit Then
                    highBound = subResult.Upper + Math.Abs(result.Value - subResult.Upper)
                    If highBound > AppGlobals.NearOne Then highBound = AppGlobals.NearOne
                Else
                    highBound = AppGlobals.NearOne
                End If
                If highBound > AppGlobals.NearOne Then highBound = AppGlobals.NearOne

                ' solverArgs uses indices 1 to 5: the four counts, then z. Element 5 carries +|z|
                ' when seeking the lower limit and -|z| when seeking the upper limit.
                ReDim solverArgs(6)
                solverArgs(1) = successes1
                solverArgs(2) = failures1
                solverArgs(3) = successes2
                solverArgs(4) = failures2
                solverArgs(5) = Math.Abs(zValue)

                maxIter = 500
                tolerance = AppGlobals.Epsilon10
                If result.Value <> -1.0# Then
                    ' The method code is passed through unchanged, so 3, 103 and 203 each reach
                    ' the solver with their own code.
                    result.Lower = ExactOddsMath.SolveOddsBound(method, 0, lowBound, midBound, tolerance, solverArgs, maxIter)
                Else
                    result.Lower = -1.0#
                End If
                solverArgs(5) = -(Math.Abs(zValue))
                If result.Value <> 1.0# Then
                    result.Upper = ExactOddsMath.SolveOddsBound(method, 0, midBound, highBound, tolerance, solverArgs, maxIter)
                Else
                    result.Upper = 1.0#
                End If
                ' A failed upper search, with the estimate essentially at 1, is reported as 1
                ' rather than left at the sentinel.
                If result.Upper = AppGlobals.MinDoubleLimit Then If result.Value > 0.9999 Then result.Upper = 1.0#
            Case 5 'log-scale limits for ratio of proportions
                ' Log-scale ratio limits, ratio·exp(±z·sqrt(1/x1-1/n1+1/x2-1/n2)). A zero success
                ' count is replaced by 0.5, which is why its 1/x term appears as 2.
                If successes1 = 0.0# Then
                    If successes2 = 0.0# Then
                        ' With no successes in either sample the ratio is undefined. Only Lower=0
                        ' is reported.
                        result.Value = AppGlobals.MinDoubleLimit
                        result.Lower = 0.0#
                        result.Upper = AppGlobals.MinDoubleLimit
                    Else
                        ratio = 0.5 / n1 / p2
                        result.Value = ratio
                        spread = 2.0# - 1.0# / n1 + 1.0# / successes2 - 1.0# / n2
                        spread = Math.Sqrt(Math.Abs(spread)) * Math.Abs(zValue)
                        result.Lower = 0.0#
                        ' Spreads of 50 or more leave Upper at the sentinel instead of reporting a
                        ' huge multiple of the ratio.
                        If spread < 50.0# Then
                            result.Upper = ratio * Math.Exp(spread)
                        Else
                            result.Upper = AppGlobals.MinDoubleLimit
                        End If
                    End If
                Else
                    If successes2 = 0.0# Then
                        ratio = p1 / (0.5 / n2)
                        result.Value = ratio
                        spread = 1.0# / successes1 - 1.0# / n1 + 2.0# - 1.0# / n2
                        spread = Math.Sqrt(Math.Abs(spread)) * Math.Abs(zValue)
                        result.Lower = ratio * Math.Exp(-spread)
                        ' With no successes in sample 2 the ratio has no finite upper limit, so
                        ' Upper stays at the sentinel.
                        result.Upper = AppGlobals.MinDoubleLimit
                    Else
                        If failures1 > 0.0# Or failures2 > 0.0# Then
                            ratio = p1 / p2
                            result.Value = ratio
                            spread = 1.0# / successes1 - 1.0# / n1 + 1.0# / successes2 - 1.0# / n2
                            spread = Math.Sqrt(Math.Abs(spread)) * Math.Abs(zValue)
                            result.Lower = ratio * Math.Exp(-spread)
                            If spread < 50.0# Then
                                result.Upper = ratio * Math.Exp(spread)
                            Else
                                result.Upper = AppGlobals.MinDoubleLimit
                            End If
                        Else
                            ' When both samples have no failures, each success count is reduced by
                            ' 0.5. For n1=n2=10, both adjusted proportions are 0.95 and the ratio
                            ' is 1.
                            adjP1 = (n1 - 0.5) / n1
                            adjP2 = (n2 - 0.5) / n2
                            ratio = adjP1 / adjP2
                            result.Value = ratio
                            spread = 1.0# / (successes1 - 0.5) - 1.0# / n1 + 1.0# / (successes2 - 0.5) - 1.0# / n2
                            spread = Math.Sqrt(Math.Abs(spread)) * Math.Abs(zValue)
                            result.Lower = ratio * Math.Exp(-spread)
                            If spread < 50.0# Then
                                result.Upper = ratio * Math.Exp(spread)
                            Else
                                result.Upper = AppGlobals.MinDoubleLimit
                            End If
                        End If
                    End If
                End If
            Case 6 'log-scale limits for ratio of proportions with 0.5 added to the counts
                ' The counts are truncated to whole numbers before 0.5 is added. For 3 successes
                ' and 7 failures: n1=10.5 and adjP1=3.5/10.5=0.3333.
                whole1 = Int(successes1)
                wholeFail1 = Int(failures1)
                whole2 = Int(successes2)
                wholeFail2 = Int(failures2)

                n1 = whole1 + wholeFail1
                n2 = whole2 + wholeFail2
                If n1 <= 0.0# Or n2 <= 0.0# Then Exit Sub

                totalCount = n1 + n2
                p1 = whole1 / n1
                p2 = whole2 / n2

                ' Only 0.5 is added to each total, the same amount added to each success count.
                n1 += 0.5
                n2 += 0.5
                adjP1 = (whole1 + 0.5) / n1
                adjP2 = (whole2 + 0.5) / n2
                ratio = adjP1 / adjP2
                result.Value = ratio
                spread = 1.0# / (whole1 + 0.5) - 1.0# / n1 + 1.0# / (whole2 + 0.5) - 1.0# / n2
                spread = Math.Sqrt(Math.Abs(spread)) * Math.Abs(zValue)
                result.Lower = ratio * Math.Exp(-spread)
                If spread < 50.0# Then
                    result.Upper = ratio * Math.Exp(spread)
                Else
                    result.Upper = AppGlobals.MinDoubleLimit
                End If
            Case 8 'iterated limits for ratio of proportions
                If p2 > 0.0# Then result.Value = p1 / p2
                ' Needs every cell positive; otherwise only Value is set, and only when p2>0. This
                ' method stores z² in solverArgs(5), not the signed |z| used elsewhere.
                If successes1 > 0.0# And failures1 > 0.0# And successes2 > 0.0# And failures2 > 0.0# Then
                    ReDim solverArgs(6)
                    solverArgs(1) = successes1
                    solverArgs(2) = failures1
                    solverArgs(3) = successes2
                    solverArgs(4) = failures2
                    solverArgs(5) = zValue * zValue

                    maxIter = 500
                    tolerance = AppGlobals.Epsilon10
                    lowBound = 0.000000001
                    highBound = p1 / p2
                    ' The lower search runs from 1e-9 to the point estimate with solver code 6,
                    ' and the upper search runs from the estimate to 1e9 with code 8. Neither uses
                    ' the method argument.
                    result.Lower = ExactOddsMath.SolveOddsBound(6, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                    lowBound = p1 / p2
                    highBound = 1000000000.0#
                    result.Upper = ExactOddsMath.SolveOddsBound(8, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                End If
            ' Continuity-corrected Wilson limits for each sample, combined by square-and-add: each
            ' distance is the root of the summed squared gaps between the estimates and the
            ' opposite limits.
            Case 9 'quadratic with continuity correction limits for difference between two proportions
                result.Value = p1 - p2
                zSquared = zValue * zValue
                quadA = n1 + zSquared
                quadB = -(successes1 + successes1) - zSquared + 1.0#
                quadC = successes1 * successes1 / n1 + 1.0# / (4.0# * n1) - successes1 / n1
                root = Math.Sqrt(Math.Abs(quadB * quadB - 4.0# * quadA * quadC))
                lower1 = (-quadB - root) / (quadA + quadA)
                quadB = -(successes1 + successes1) - zSquared - 1.0#
                quadC = successes1 * successes1 / n1 + 1.0# / (4.0# * n1) + successes1 / n1
                root = Math.Sqrt(Math.Abs(quadB * quadB - 4.0# * quadA * quadC))
                upper1 = (-quadB + root) / (quadA + quadA)
                quadA = n2 + zSquared
                quadB = -(successes2 + successes2) - zSquared + 1.0#
                quadC = successes2 * successes2 / n2 + 1.0# / (4.0# * n2) - successes2 / n2
                root = Math.Sqrt(Math.Abs(quadB * quadB - 4.0# * quadA * quadC))
                lower2 = (-quadB - root) / (quadA + quadA)
                quadB = -(successes2 + successes2) - zSquared - 1.0#
                quadC = successes2 * successes2 / n2 + 1.0# / (4.0# * n2) + successes2 / n2
                root = Math.Sqrt(Math.Abs(quadB * quadB - 4.0# * quadA * quadC))
                upper2 = (-quadB + root) / (quadA + quadA)
                lowerDist = Math.Sqrt(Math.Abs(((successes1 / n1) - lower1) ^ 2.0# + (upper2 - (successes2 / n2)) ^ 2.0#))
                upperDist = Math.Sqrt(Math.Abs(((successes1 / n1) - upper1) ^ 2.0# + (lower2 - (successes2 / n2)) ^ 2.0#))
                result.Lower = result.Value - lowerDist
                result.Upper = result.Value + upperDist
            Case 19, 119, 219 'iterated limits for ratio of proportions
                If p2 > 0.0# Then result.Value = p1 / p2

                ReDim solverArgs(6)
                solverArgs(1) = successes1
                solverArgs(2) = failures1
                solverArgs(3) = successes2
                solverArgs(4) = failures2
                solverArgs(5) = Math.Abs(zValue)

                maxIter = 500
                tolerance = AppGlobals.Epsilon10

                ' Here an unbounded upper limit is reported as LargeValue1, not as MinDoubleLimit.
                If successes1 = 0 And successes2 = 0 Then
                    result.Value = 0
                    result.Lower = 0
                    result.Upper = AppGlobals.LargeValue1
                ElseIf successes1 = 0 Then
                    result.Value = 0
                    result.Lower = 0
                    solverArgs(5) = -(Math.Abs(zValue))
                    ' With x1=0 the estimate is 0, so the upper search spans 0 to 1e9.
                    lowBound = p1 / p2
                    highBound = 1000000000.0#
                    result.Upper = ExactOddsMath.SolveOddsBound(method, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                ElseIf successes2 = 0 Then
                    ' With x2=0 the ratio is infinite. The lower search uses a narrower 1e-9 to
                    ' 1000 bracket, and Value and Upper are set to LargeValue1.
                    lowBound = 0.000000001
                    highBound = 1000.0#
                    result.Lower = ExactOddsMath.SolveOddsBound(method, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                    result.Upper = AppGlobals.LargeValue1
                    result.Value = AppGlobals.LargeValue1
                Else
                    lowBound = 0.000000001
                    highBound = p1 / p2
                    result.Lower = ExactOddsMath.SolveOddsBound(method, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                    solverArgs(5) = -(Math.Abs(zValue))
                    lowBound = p1 / p2
                    highBound = 1000000000.0#
                    result.Upper = ExactOddsMath.SolveOddsBound(method, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                End If
            Case 20, 120 'iterated limits for odds ratio
                ' The odds ratio is p1·q2/(p2·q1), set only when its divisors are nonzero.
                q1 = 1.0# - p1
                q2 = 1.0# - p2
                If p2 > 0.0# And q1 > 0.0# Then result.Value = p1 * q2 / p2 / q1

                ReDim solverArgs(6)
                solverArgs(1) = successes1
                solverArgs(2) = failures1
                solverArgs(3) = successes2
                solverArgs(4) = failures2
                solverArgs(5) = Math.Abs(zValue)

                maxIter = 500
                tolerance = AppGlobals.Epsilon10

                ' If sample 1 has no successes and sample 2 is mixed, the odds ratio is 0 with no
                ' upper limit. Any other count at 0 or n returns all sentinels, so the solver
                ' below always gets a finite positive estimate.
                If successes1 = 0 And successes2 > 0 And successes2 < n2 Then
                    result.Lower = 0
                    result.Upper = AppGlobals.MinDoubleLimit
                    result.Value = 0
                    Exit Select
                ElseIf successes1 = 0 Or successes1 = n1 Or successes2 = 0 Or successes2 = n2 Then
                    result.Lower = AppGlobals.MinDoubleLimit
                    result.Upper = AppGlobals.MinDoubleLimit
                    result.Value = AppGlobals.MinDoubleLimit
                    Exit Select
                End If
                lowBound = 0.000000001
                If p2 > 0.0# And q1 > 0.0# Then highBound = p1 * q2 / p2 / q1
                result.Lower = ExactOddsMath.SolveOddsBound(method, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
                solverArgs(5) = -(Math.Abs(zValue))
                lowBound = p1 * q2 / p2 / q1
                highBound = 1000000000.0#
                result.Upper = ExactOddsMath.SolveOddsBound(method, 0, lowBound, highBound, tolerance, solverArgs, maxIter)
        End Select

        ' Limits that come back reversed, for example from a negative zValue in methods 2 and 9,
        ' are swapped when both are real.
        If result.Lower <> AppGlobals.MinDoubleLimit And result.Upper <> AppGlobals.MinDoubleLimit Then If result.Lower > result.Upper Then SpecialFunctions.SwapDoubles(result.Lower, result.Upper)

        Select Case method
            ' Only these difference methods are clipped to [-1,1]. Ratio and odds methods keep
            ' their own scale, and sentinel values are left untouched.
            Case 1, 2, 3, 4, 9
                If result.Lower <> AppGlobals.MinDoubleLimit And result.Lower < -1.0# Then result.Lower = -1.0#
                If result.Upper <> AppGlobals.MinDoubleLimit And result.Upper > 1.0# Then result.Upper = 1.0#
        End Select
    End Sub


    ''' <summary>
    ''' Output of ComputeRatioInterval. StandardError is written only by its Wald methods, 3 and 4.
    ''' </summary>
    Public Structure IntervalEstimate
        Dim Lower As Double
        Dim Estimate As Double
        Dim Scale As Double
        Dim Upper As Double
        Dim StandardError As Double
    End Structure
End Module
End Namespace
