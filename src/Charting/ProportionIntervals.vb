' Computes confidence limits for a single binomial proportion, and test statistics for comparing
' two independent proportions by difference, ratio or odds ratio, taking the 2×2 counts from
' TermStatistics.Parameters. ComputeCriticalValue dispatches on a method code either to plain Wald
' formulas or to the score routines ComputeCubicBound, ComputeWaldNode and ComputeBetaNode. Those
' routines solve for restricted proportions and leave the statistic in Tau. For an exact tail
' probability, MinimizeBrent starts from the grid result of BracketMinimum and repeatedly calls
' ComputeTailTable, which enumerates tables of the same group sizes and sums probabilities from
' AccumulateLogIntegral and ComputeBetaIntegral. The routines talk through ByRef arguments and
' TermStatistics fields: Threshold, UpperLimit or Psi carry the null value, Count selects the
' variance variant, and Range and Minimum hold the restricted estimates.
Namespace Charting
Module ProportionIntervals

#Region "Limit Methods"

    ' --------------------------------------------------------------------

    Sub UpdateQuadraticRoots(ByRef TBL As DesignTypes.MomentSums)
        ' Works on the caller's MomentSums in place. M2 is the minus-sign root, (Smallest −
        ' Largest) / (2·SumSquares − 2), of (SumSquares − 1)·x² − Smallest·x +
        ' SumCubes·Covariance·SumSquares = 0. M3, M4 and Mean are then shifted from SumCubes,
        ' Covariance and Correlation by that root.
        AppHelpers.ShowErrorInReport()
        With TBL
            ' With SumSquares equal to 1 the divisor 2·SumSquares − 2 would be zero, so every
            ' field is left as it was.
            If .SumSquares = 1 Then Exit Sub

            .Smallest = .SumSquares * (.SumCubes + .Covariance) + (.SumProducts - .Covariance)
            .Largest = Math.Sqrt(.Smallest * .Smallest - 4 * .SumCubes * .Covariance * .SumSquares * (.SumSquares - 1))
            .M2 = (.Smallest - .Largest) / (.SumSquares + .SumSquares - 2)
            .M3 = .SumCubes - .M2
            .M4 = .Covariance - .M2
            .Mean = .Correlation - .SumCubes + .M2

        End With

    End Sub

    ' --------------------------------------------------------------------
    ' Real roots of a*x^2 + b*x + c = 0; a linear equation when a is zero
    ' --------------------------------------------------------------------

    Sub SolveQuadratic(ByRef a As Single, ByRef b As Single, ByRef c As Single, ByRef root1 As Single, ByRef root2 As Single)
        ' Single-precision counterpart of the Double overload; NegativeInfinity marks a root that
        ' does not exist. Example: a = 1, b = −3, c = 2 gives disc = 1, root1 = (3 − 1)/2 = 1 and
        ' root2 = (3 + 1)/2 = 2.
        Dim twoA, disc As Single

        root1 = Single.NegativeInfinity
        root2 = Single.NegativeInfinity
        If a = 0 Then
            ' With a and b both zero there is no equation to solve, so both roots keep the marker.
            If b = 0 Then Exit Sub
            ' The linear case fills only root1, and root2 keeps the marker.
            root1 = -c / b
            Exit Sub
        End If

        twoA = a + a
        disc = CSng(b * b - 4.0 * a * c)
        ' A negative discriminant leaves both roots at the marker.
        If disc >= 0.0 And Not (a = 0.0) Then
            disc = CSng(Math.Sqrt(disc))
            ' root1 takes the minus sign of the square root, so it is the smaller root when a is
            ' positive.
            root1 = (-b - disc) / twoA
            root2 = (-b + disc) / twoA
        End If

    End Sub

    ' --------------------------------------------------------------------

    Sub SolveQuadratic(ByRef a As Double, ByRef b As Double, ByRef c As Double, ByRef root1 As Double, ByRef root2 As Double)
        Dim twoA, disc As Double

        ' Callers compare root1 against AppGlobals.MinDoubleLimit to detect that no real root
        ' exists, so this marker must be the one they test.
        root1 = AppGlobals.MinDoubleLimit
        root2 = AppGlobals.MinDoubleLimit
        If a = 0 Then
            If b = 0 Then Exit Sub
            ' Only root1 is filled in the linear case; ComputeBetaNode relies on this and copies
            ' root1 into root2 itself.
            root1 = -c / b
            Exit Sub
        End If

        twoA = a + a
        ' A negative discriminant skips the block below and leaves both roots at the marker; a = 0
        ' cannot reach it because of the early exit.
        disc = b * b - 4.0 * a * c
        If disc >= 0.0 And Not (a = 0.0) Then
            disc = Math.Sqrt(disc)
            ' As in the Single overload, root1 is the minus-sign root and root2 the plus-sign
            ' root.
            root1 = (-b - disc) / twoA
            root2 = (-b + disc) / twoA
        End If

    End Sub

    ' --------------------------------------------------------------------
    ' Limits for one proportion:
    '   0 = exact, 1 = score, 2 = Wald, 3 = Wald with continuity correction
    ' --------------------------------------------------------------------

    Sub ComputeBinomialLimits(ByRef method As Integer, ByRef x As Double, ByRef n As Double, ByRef alpha As Double, ByRef z As Double, ByRef lim As ConfidenceTypes.ConLimType)
        Dim r, y, failures, denom, fLower, fUpper, correction, p, zAbs, zSquared As Double
        Dim prob, df1, df2 As Double

        With lim
            ' Value, Lower and Upper start at the marker, so rejected input (n ≤ 0, or x outside
            ' 0..n) and an unlisted method return the marker in all three.
            .Value = AppGlobals.MinDoubleLimit
            .Lower = AppGlobals.MinDoubleLimit
            .Upper = AppGlobals.MinDoubleLimit
            If n <= 0 Or x < 0 Or x > n Then Exit Sub

            Select Case method
                Case 0
                    failures = n - x
                    ' Both counts must be positive so that every degree of freedom below is
                    ' nonzero. The limits take the form x / (x + (n − x + 1)·fLower) and (x +
                    ' 1)·fUpper / ((n − x) + (x + 1)·fUpper). fLower and fUpper come from
                    ' SolveInverseRatio at probability 1 − alpha/2, with degrees of freedom 2(n −
                    ' x + 1), 2x and 2(x + 1), 2(n − x).
                    If x > 0 And failures > 0 Then
                        prob = 1 - alpha / 2
                        df1 = failures + failures + 2
                        df2 = x + x
                        fLower = SpecialFunctions2.SolveInverseRatio(prob, df1, df2)
                        df2 = x + x + 2
                        df1 = failures + failures
                        fUpper = SpecialFunctions2.SolveInverseRatio(prob, df2, df1)
                        .Value = x / n
                        .Lower = x / (x + (failures + 1) * fLower)
                        .Upper = (x + 1) * fUpper / (failures + (x + 1) * fUpper)
                    ElseIf n > 0 Then
                        If x = 0 Then
                            ' Closed form for x = 0: the upper limit is 1 − (alpha/2)^(1/n). For
                            ' alpha = 0.05 and n = 10 that is 1 − 0.6915 = 0.3085.
                            r = Math.Log(alpha / 2) / n
                            .Value = 0
                            .Lower = 0
                            .Upper = 1 - Math.Exp(r)
                        Else
                            r = Math.Log(alpha / 2) / n
                            .Value = 1
                            ' Mirror of the x = 0 case: with x = n the lower limit is
                            ' (alpha/2)^(1/n), e.g. 0.6915 for alpha = 0.05 and n = 10.
                            .Lower = Math.Exp(r)
                            .Upper = 1
                        End If
                    End If

                Case 1
                    ' Score limits (2np + z² ± z·sqrt(z² + 4np(1 − p))) / (2(n + z²)), with the
                    ' sign of z dropped. Example x = 5, n = 10, z = 1.96 gives r = 13.84, y =
                    ' 7.29, denom = 27.68 and limits 0.237 and 0.763.
                    zAbs = Math.Abs(z)
                    zSquared = zAbs * zAbs
                    p = x / n
                    .Value = p
                    r = 2 * n * p + zSquared
                    y = zAbs * Math.Sqrt(zSquared + 4 * n * p * (1 - p))
                    denom = 2 * (n + zSquared)
                    .Lower = (r - y) / denom
                    .Upper = (r + y) / denom
                    ' Clamping keeps both limits inside [0, 1].
                    If .Lower < 0 Then .Lower = 0
                    If .Upper > 1 Then .Upper = 1

                Case 2
                    .Value = x / n
                    ' SE is written only by methods 2 and 3; methods 0 and 1 leave whatever the
                    ' caller's structure held.
                    .SE = Math.Sqrt(.Value * (1 - .Value) / n)
                    .Lower = .Value - z * .SE
                    If .Lower < 0 Then .Lower = 0
                    .Upper = .Value + z * .SE
                    If .Upper > 1 Then .Upper = 1

                Case 3
                    ' The correction 1/(2n) widens both sides before clamping; for n = 20 it adds
                    ' 0.025 to each.
                    correction = 1 / (n + n)
                    .Value = x / n
                    .SE = Math.Sqrt(.Value * (1 - .Value) / n)
                    .Lower = .Value - z * .SE - correction
                    If .Lower < 0 Then .Lower = 0
                    .Upper = .Value + z * .SE + correction
                    If .Upper > 1 Then .Upper = 1
            End Select

        End With

    End Sub

    ' --------------------------------------------------------------------
    ' Exact limits below 10000 observations, score limits above
    ' --------------------------------------------------------------------

    Sub ComputeLimitsByCount(ByRef alpha As Double, ByRef n As Integer, ByRef count As Integer, ByRef lim As ConfidenceTypes.ConLimType)
        Dim z As Double
        Dim total As Double
        ' The Integer arguments are copied into Double locals because ComputeBinomialLimits takes
        ' Double ByRef arguments.
        Dim successes As Double = count
        Dim method As Integer
        Dim prob As Double

        total = n
        ' Below 10000 observations the exact method runs and z stays 0, which method 0 never
        ' reads.
        If n < 10000 Then
            method = 0
            ComputeBinomialLimits(method, successes, total, alpha, z, lim)
        Else
            prob = 1 - alpha / 2
            ' z is computed from 1 − alpha/2 by NormalQuantileIterative; the score method needs it
            ' in addition to the counts.
            z = SpecialFunctions2.NormalQuantileIterative(prob)
            method = 1
            ComputeBinomialLimits(method, successes, total, alpha, z, lim)
        End If

    End Sub

    ' --------------------------------------------------------------------
    ' Brent's minimization of the negative tail probability
    ' --------------------------------------------------------------------

    Sub MinimizeBrent(ByRef delta As Double, ByRef stats As LinearModelTypes.TermStatistics, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef xBest As Double, ByRef fBest As Double)
        ' Searches the nuisance value for the largest tail probability from ComputeTailTable
        ' (method 0, difference) by minimizing its negation, fX = −SkewValue. lo and hi form the
        ' shrinking bracket. pointX is the best point so far, pointW the second best, and pointV
        ' the previous pointW.
        Dim stepD As Double = 0
        Dim p, q, rTerm As Double
        Dim iter As Integer
        Dim maxIter As Integer = 100
        ' golden is (3 − √5)/2, the golden-section fraction used whenever a parabolic step is
        ' rejected.
        Dim golden As Double = 0.381966
        Dim pointX, pointU, pointV, pointW, xm, lo, hi, mid, stepE, eTemp As Double
        Dim fX, fU, fV, fW, tol1, tol2 As Double
        Dim absTol As Double = AppGlobals.Epsilon10
        Dim relTol As Double
        Dim parabolic As Boolean
        Dim tableMethod As Integer

        relTol = 1.0E-11
        mid = (lowerBound + upperBound) / 2
        lo = SpecialFunctions.Minimum(lowerBound, upperBound)
        hi = SpecialFunctions.Maximum(lowerBound, upperBound)
        ' pointV and pointW keep the midpoint after pointX is replaced by the grid result, while
        ' fV and fW copy fX. Because stepE starts at 0, the first iteration takes a golden-section
        ' step instead of a parabolic fit.
        pointV = mid
        pointW = pointV
        pointX = pointV
        stepE = 0
        ' The grid search supplies the starting point and its tail probability and sets
        ' stats.Threshold itself; Threshold is set again before every evaluation.
        BracketMinimum(delta, stats, lowerBound, upperBound, xBest, fBest)
        stats.Threshold = delta
        pointX = xBest
        ' fBest from the grid is a positive probability, so its negation turns the search into a
        ' minimization.
        fX = -fBest
        fV = fX
        fW = fX

        For iter = 1 To maxIter
            xm = 0.5 * (lo + hi)
            tol1 = relTol * Math.Abs(pointX) + absTol
            tol2 = 2 * tol1
            ' The loop stops when pointX lies within tol2 − (hi − lo)/2 of the bracket midpoint,
            ' i.e. once the bracket has shrunk to about 4·tol1, or after maxIter = 100 iterations.
            If Math.Abs(pointX - xm) <= tol2 - 0.5 * (hi - lo) Then Exit For

            parabolic = False
            If Math.Abs(stepE) > tol1 Then
                ' A parabola is fitted through pointX, pointW and pointV, and the proposed step is
                ' p/q.
                rTerm = (pointX - pointW) * (fX - fV)
                q = (pointX - pointV) * (fX - fW)
                p = (pointX - pointV) * q - (pointX - pointW) * rTerm
                q = 2 * (q - rTerm)
                If q > 0 Then p = -p
                q = Math.Abs(q)
                eTemp = stepE
                stepE = stepD
                ' The parabolic step is accepted only if it is shorter than half the step before
                ' last and lands strictly inside (lo, hi); otherwise the golden-section branch
                ' below runs.
                If Not (Math.Abs(p) >= Math.Abs(0.5 * q * eTemp) Or p <= q * (lo - pointX) Or p >= q * (hi - pointX)) Then
                    parabolic = True
                    stepD = p / q
                    pointU = pointX + stepD
                    ' A trial point closer than tol2 to either end is replaced by a step of tol1
                    ' toward the bracket midpoint.
                    If pointU - lo < tol2 Or hi - pointU < tol2 Then
                        If xm - pointX < 0 Then
                            stepD = -Math.Abs(tol1)
                        Else
                            stepD = Math.Abs(tol1)
                        End If
                    End If
                End If
            End If

            If Not parabolic Then
                ' The golden-section step moves into the larger of the two segments on either side
                ' of pointX.
                If pointX >= xm Then
                    stepE = lo - pointX
                Else
                    stepE = hi - pointX
                End If
                stepD = golden * stepE
            End If

            ' Steps shorter than tol1 are lengthened to tol1, so consecutive evaluations are never
            ' closer than that.
            If Math.Abs(stepD) >= tol1 Then
                pointU = pointX + stepD
            ElseIf stepD < 0 Then
                pointU = pointX - Math.Abs(tol1)
            Else
                pointU = pointX + Math.Abs(tol1)
            End If

            stats.Threshold = delta
            tableMethod = 0
            ' Each evaluation enumerates every table, so the search costs up to 100 times (n1 +
            ' 1)(n2 + 1) score computations plus the grid.
            ComputeTailTable(tableMethod, pointU, stats)
            fU = -stats.SkewValue

            ' A trial point at least as good becomes pointX, and the bracket is cut at the old
            ' pointX. Otherwise the trial point trims the bracket on its own side and may replace
            ' pointW or pointV.
            If fU <= fX Then
                If pointU >= pointX Then
                    lo = pointX
                Else
                    hi = pointX
                End If
                pointV = pointW
                fV = fW
                pointW = pointX
                fW = fX
                pointX = pointU
                fX = fU
            Else
                If pointU < pointX Then
                    lo = pointU
                Else
                    hi = pointU
                End If
                If fU <= fW Or pointW = pointX Then
                    pointV = pointW
                    fV = fW
                    pointW = pointU
                    fW = fU
                ElseIf fU <= fV Or pointV = pointX Or pointV = pointW Then
                    pointV = pointU
                    fV = fU
                End If
            End If
        Next

        ' stats keeps the fields of the last trial point, which need not be xBest; fBest is handed
        ' back as a positive tail probability.
        xBest = pointX
        fBest = -fX

    End Sub

    ' --------------------------------------------------------------------
    ' Grid search for the starting point of the minimization
    ' --------------------------------------------------------------------

    Sub BracketMinimum(ByRef delta As Double, ByRef stats As LinearModelTypes.TermStatistics, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef xBest As Double, ByRef fBest As Double)
        Dim span As Double
        Dim i As Integer
        Dim stepSize As Double
        Dim steps As Integer
        Dim point, hi As Double
        ' Evaluates the tail probability on an even grid from lo to hi and returns the grid point
        ' with the largest value, which MinimizeBrent uses as its start.
        Dim lo As Double = SpecialFunctions.Minimum(lowerBound, upperBound)
        Dim tableMethod As Integer

        hi = SpecialFunctions.Maximum(lowerBound, upperBound)
        span = hi - lo
        ' Wider intervals get more points: a span above 1 gives 15, above 0.5 gives 10, otherwise
        ' 5.
        If span > 1 Then
            steps = 15
        ElseIf span > 0.5 Then
            steps = 10
        Else
            steps = 5
        End If

        ' point starts one step below lo, so the first increment lands on lo and the last on hi. A
        ' span of 0.4 with 5 points gives lo, lo + 0.1, …, hi. When lo equals hi, stepSize is 0
        ' and every point is lo.
        stepSize = (hi - lo) / (steps - 1)
        point = lo - stepSize
        ' Threshold must be in place before ComputeTailTable reads it as the null difference.
        stats.Threshold = delta
        ' The midpoint is evaluated first and kept on ties, since a grid point replaces it only
        ' when strictly larger.
        xBest = (lowerBound + upperBound) / 2
        tableMethod = 0
        ComputeTailTable(tableMethod, xBest, stats)
        fBest = stats.SkewValue

        For i = 1 To steps
            point += stepSize
            tableMethod = 0
            ComputeTailTable(tableMethod, point, stats)
            If stats.SkewValue > fBest Then
                fBest = stats.SkewValue
                xBest = point
            End If
        Next

    End Sub

    ' --------------------------------------------------------------------
    ' Score statistic for a ratio of two proportions
    ' --------------------------------------------------------------------

    Sub ComputeWaldNode(ByRef stats As LinearModelTypes.TermStatistics)
        Dim p1, root1, root2, p2, z1, z2 As Double
        Dim qa, a As Double
        Dim b, qb, c, d, skew As Double

        ' Cells of the 2×2 table: Kappa and Nu are events and non-events of group 1, Lambda and Xi
        ' those of group 2. An empty group leaves its proportion at 0.
        a = stats.Parameters.Kappa
        b = stats.Parameters.Lambda
        c = stats.Parameters.Nu
        d = stats.Parameters.Xi
        Dim events As Double = a + b
        Dim total As Double
        Dim n1 As Double = a + c
        Dim n2 As Double = b + d
        total = n1 + n2
        If n1 > 0 Then p1 = a / n1
        If n2 > 0 Then p2 = b / n2

        ' Tau is cleared first, so every early exit reports a statistic of 0.
        stats.Tau = 0
        If stats.UpperLimit = AppGlobals.MinDoubleLimit Then Exit Sub

        ' Under the null ratio R = UpperLimit, the restricted second proportion is a root of
        ' N·R·x² − ((b + n1)R + a + n2)·x + (a + b) = 0; the minus-sign root, root1, is used.
        qa = total * stats.UpperLimit
        qb = -((b + n1) * stats.UpperLimit + a + n2)
        Dim qc As Double = events
        ' When R is 0, qa is 0 and SolveQuadratic returns the linear solution in root1.
        SolveQuadratic(qa, qb, qc, root1, root2)
        If root1 = AppGlobals.MinDoubleLimit Then Exit Sub
        If root1 < 0 Then root1 = 0
        If root1 > 1 Then root1 = 1

        ' The restricted first proportion is R times the second, so the pair satisfies the null
        ' ratio; both are clamped to [0, 1].
        Dim p1Restricted As Double = stats.UpperLimit * root1
        If p1Restricted < 0 Then p1Restricted = 0
        If p1Restricted > 1 Then p1Restricted = 1

        ' Range holds the restricted second proportion and Minimum the first; ComputeTailTable
        ' reads them when p is −2.
        stats.Range = root1
        stats.Minimum = p1Restricted

        Dim q1, q2, ratio, v, se As Double
        Dim var1 As Double = stats.Minimum * (1 - stats.Minimum) / n1
        Dim var2 As Double = stats.Range * (1 - stats.Range) / n2
        ratio = stats.UpperLimit
        If Not (total > 1) Then Exit Sub

        ' Count picks the variant: 0 is the plain score, 1 inflates the variance by N/(N − 1), and
        ' 2 adds a skewness correction; any other value leaves Tau at 0. The se ≤ 0 guards replace
        ' a zero standard error by 1.
        Select Case stats.Count
            Case 0
                se = Math.Sqrt(Math.Abs(var1 + ratio * ratio * var2))
                If se <= 0 Then se = 1
                ' The numerator p1 − R·p2 measures how far the observed proportions are from the
                ' null ratio.
                stats.Tau = (p1 - p2 * stats.UpperLimit) / se

            Case 1
                se = Math.Sqrt(Math.Abs(var1 + ratio * ratio * var2) * (total / (total - 1)))
                If se <= 0 Then se = 1
                stats.Tau = (p1 - p2 * stats.UpperLimit) / se

            Case 2
                se = Math.Sqrt(Math.Abs(var1 + ratio * ratio * var2))
                If se <= 0 Then se = 1
                Dim z As Double = (p1 - p2 * stats.UpperLimit) / se
                q1 = 1 - p1Restricted
                q2 = 1 - root1
                ' The corrected statistic t solves −skew·t² − t + (z + skew) = 0, and the root
                ' nearer z is kept. With skew = 0 the equation is linear: root1 = z and root2 is
                ' the marker, so Tau = z.
                If q1 > 0 And q2 > 0 And p1Restricted > 0 And root1 > 0 Then
                    v = q1 / p1Restricted / n1 + q2 / root1 / n2
                    skew = q1 * (q1 - p1Restricted) / (n1 * p1Restricted) ^ 2
                    skew -= q2 * (q2 - root1) / (n2 * root1) ^ 2
                    skew = skew / 6 * v ^ (-1.5)
                    Dim sa As Double = -skew
                    Dim sb As Double = -1
                    Dim sc As Double = z + skew
                    SolveQuadratic(sa, sb, sc, z1, z2)
                    If Math.Abs(z1 - z) < Math.Abs(z2 - z) Then
                        stats.Tau = z1
                    Else
                        stats.Tau = z2
                    End If
                Else
                    ' If either restricted proportion is 0 or 1, the uncorrected z is kept.
                    stats.Tau = z
                End If
        End Select

    End Sub

    ' --------------------------------------------------------------------
    ' Score statistic for an odds ratio
    ' --------------------------------------------------------------------

    Sub ComputeBetaNode(ByRef stats As LinearModelTypes.TermStatistics)
        Dim p1, root2, root1, p2 As Double
        Dim qa, a As Double
        Dim b, qb, c, d As Double

        a = stats.Parameters.Kappa
        b = stats.Parameters.Lambda
        c = stats.Parameters.Nu
        d = stats.Parameters.Xi
        Dim events As Double = a + b
        Dim total As Double
        Dim n1 As Double = a + c
        Dim n2 As Double = b + d
        total = n1 + n2
        If n1 > 0 Then p1 = a / n1
        If n2 > 0 Then p2 = b / n2

        stats.Tau = 0
        ' The null odds ratio Psi must be positive; otherwise Tau stays 0.
        If Not (stats.Psi > 0) Then Exit Sub

        ' Under the null odds ratio, the restricted second proportion solves n2(Psi − 1)x² +
        ' (n1·Psi + n2 − (a + b)(Psi − 1))x − (a + b) = 0, and root2 is used.
        qa = n2 * (stats.Psi - 1)
        qb = n1 * stats.Psi + n2 - events * (stats.Psi - 1)
        Dim qc As Double = -events
        SolveQuadratic(qa, qb, qc, root1, root2)
        ' With Psi = 1 the equation is linear and only root1 is filled, so it is copied; it equals
        ' the pooled proportion (a + b)/N, e.g. 8/20 = 0.4 for a = 3, c = 7, b = 5, d = 5.
        If qa = 0 Then root2 = root1

        Dim p1Restricted As Double
        If root2 = AppGlobals.MinDoubleLimit Then
            p1Restricted = AppGlobals.MinDoubleLimit
        Else
            ' Clamping into [Epsilon10, NearOne] keeps v1 and v2 positive for the divisions below.
            If root2 < AppGlobals.Epsilon10 Then root2 = AppGlobals.Epsilon10
            If root2 > AppGlobals.NearOne Then root2 = AppGlobals.NearOne
            ' The first proportion follows from the odds relation p1/(1 − p1) = Psi·p2/(1 − p2),
            ' i.e. p1 = Psi·p2 / (1 + p2(Psi − 1)).
            p1Restricted = 1 + root2 * (stats.Psi - 1)
            If p1Restricted = 0 Then
                p1Restricted = AppGlobals.MinDoubleLimit
            Else
                p1Restricted = root2 * stats.Psi / p1Restricted
                If p1Restricted > AppGlobals.NearOne Then p1Restricted = AppGlobals.NearOne
                If p1Restricted < AppGlobals.Epsilon10 Then p1Restricted = AppGlobals.Epsilon10
            End If
        End If

        If Not (p1Restricted > 0 And root2 > 0) Then Exit Sub
        stats.Range = root2
        stats.Minimum = p1Restricted

        Dim q1 As Double = 1 - p1Restricted
        Dim q2 As Double = 1 - root2
        Dim se As Double
        Dim v1 As Double = p1Restricted * q1
        Dim v2 As Double = root2 * q2
        If Not (v1 > 0 And v2 > 0) Then Exit Sub

        ' Count 0 is the plain score and 1 inflates the variance by N/(N − 1); other values leave
        ' Tau at 0. Continuing the Psi = 1 example: v1 = v2 = 0.24, the numerator is (0.3 −
        ' 0.4)/0.24 − (0.5 − 0.4)/0.24 = −0.833, se = sqrt(2/2.4) = 0.913, and Tau = −0.913.
        Select Case stats.Count
            Case 0
                se = 1 / (v1 * n1) + 1 / (v2 * n2)
                se = Math.Sqrt(Math.Abs(se))
                If Not (se > 0) Then Exit Sub
                stats.Tau = (p1 - p1Restricted) / v1 - (p2 - root2) / v2
                stats.Tau = stats.Tau / se

            Case 1
                se = 1 / (v1 * n1) + 1 / (v2 * n2)
                se = se * total / (total - 1)
                se = Math.Sqrt(Math.Abs(se))
                If Not (se > 0) Then Exit Sub
                stats.Tau = (p1 - p1Restricted) / v1 - (p2 - root2) / v2
                stats.Tau = stats.Tau / se
        End Select

    End Sub

    ' --------------------------------------------------------------------
    ' Score statistic for a difference of two proportions
    ' --------------------------------------------------------------------

    Sub ComputeCubicBound(ByRef stats As LinearModelTypes.TermStatistics)
        Dim z1, z2 As Double
        Dim a, b, c, d, skew As Double

        a = stats.Parameters.Kappa
        b = stats.Parameters.Lambda
        c = stats.Parameters.Nu
        d = stats.Parameters.Xi
        Dim coefL0, coefL1, coefL2, nn, threeN As Double
        Dim events As Double = a + b
        Dim total As Double
        Dim n1 As Double = a + c
        Dim n2 As Double = b + d
        total = n1 + n2
        Dim p1Restricted As Double
        Dim p1 As Double = a / n1
        Dim p2Restricted As Double
        Dim p2 As Double = b / n2

        ' UpdateCellTotals runs only when Parameters.Count is 0; ComputeTailTable resets Count to
        ' 0 before each table.
        If stats.Parameters.Count = 0 Then ExactOddsMath.UpdateCellTotals(stats.Parameters)

        ' With fewer than 2 observations Tau is 0, and Range and Minimum keep their previous
        ' values.
        If Not (total > 1) Then
            stats.Tau = 0
            Exit Sub
        End If

        nn = total
        threeN = nn + nn + nn
        ' These are the coefficients of N·x³ + L2·x² + L1·x + L0 = 0, whose root is the restricted
        ' second proportion under the null difference δ = Threshold. Here L2 = (n1 + 2n2)δ − N −
        ' (a + b), L1 = (n2δ − N − 2b)δ + (a + b) and L0 = bδ(1 − δ).
        coefL2 = (total + n2) * stats.Threshold - events - total
        coefL1 = (n2 * stats.Threshold - total - b - b) * stats.Threshold + events
        coefL0 = stats.Threshold * (1 - stats.Threshold) * b

        ' The root is taken in trigonometric form. u and w are built from the coefficients scaled
        ' by 3N, u takes the sign of w, and the estimate is 2u·cos(angle) − L2/(3N).
        Dim u As Double = coefL2 / threeN
        Dim w As Double = u * u * u
        u = u * u - coefL1 / threeN
        u = Math.Sqrt(Math.Abs(u))
        w = w - coefL1 * coefL2 / 6 / nn / nn + coefL0 / (nn + nn)
        If w < 0 Then u = -u

        Dim angle, se, v1, v2, z As Double
        Dim ratio As Double
        ' When u is 0 the ratio w/u³ cannot be formed, so 0 is used in its place.
        If u <> 0 Then
            ratio = w / u / u / u
            angle = (1 / 3) * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(ratio))
        Else
            ratio = 0
            angle = (1 / 3) * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(ratio))
        End If

        p2Restricted = 2 * u * Math.Cos(angle) - coefL2 / threeN
        If p2Restricted > 1 Then p2Restricted = 1
        If p2Restricted < 0 Then p2Restricted = 0
        ' The restricted first proportion is the second plus δ, clamped to [0, 1].
        p1Restricted = p2Restricted + stats.Threshold
        If p1Restricted > 1 Then p1Restricted = 1
        If p1Restricted < 0 Then p1Restricted = 0

        stats.Range = p2Restricted
        stats.Minimum = p1Restricted
        v1 = stats.Minimum * (1 - stats.Minimum) / n1
        v2 = stats.Range * (1 - stats.Range) / n2

        ' The variants match ComputeWaldNode (0 plain, 1 variance times N/(N − 1), 2
        ' skewness-corrected), here comparing p1 − p2 with δ.
        Select Case stats.Count
            Case 0
                se = Math.Sqrt(Math.Abs(v1 + v2))
                If se <= 0 Then se = 1
                stats.Tau = (p1 - p2 - stats.Threshold) / se

            Case 1
                se = Math.Sqrt(Math.Abs(v1 + v2) * (total / (total - 1)))
                If se <= 0 Then se = 1
                stats.Tau = (p1 - p2 - stats.Threshold) / se

            Case 2
                se = Math.Sqrt(Math.Abs(v1 + v2))
                If se <= 0 Then se = 1
                z = (p1 - p2 - stats.Threshold) / se
                If Math.Abs(v1 + v2) > 0 Then
                    ' se is reused to hold (v1 + v2)^(−1.5) for scaling the skewness term; it is 0
                    ' when the variance is 0, so the correction then vanishes.
                    se = Math.Abs(v1 + v2) ^ (-1.5)
                Else
                    se = 0
                End If
                skew = v1 * (1 - 2 * p1Restricted) / n1 - v2 * (1 - 2 * p2Restricted) / n2
                skew = se * skew / 6
                Dim sa As Double = -skew
                Dim sb As Double = -1
                Dim sc As Double = z + skew
                ' As in ComputeWaldNode, the corrected value solves −skew·t² − t + (z + skew) = 0
                ' and the root nearer z wins; with skew 0 it returns z.
                SolveQuadratic(sa, sb, sc, z1, z2)
                If Math.Abs(z1 - z) < Math.Abs(z2 - z) Then
                    stats.Tau = z1
                Else
                    stats.Tau = z2
                End If
        End Select

    End Sub

    ' --------------------------------------------------------------------
    ' Sums the probabilities of all tables whose statistic is at least
    ' as extreme as the observed one
    ' --------------------------------------------------------------------

    Sub ComputeTailTable(ByRef method As Integer, ByRef p As Double, ByRef stats As LinearModelTypes.TermStatistics)
        Dim j As Object

        ' Resetting Count and calling UpdateCellTotals refreshes the derived totals before High
        ' and Sigma3 are read as the two group sizes.
        stats.Parameters.Count = 0
        ExactOddsMath.UpdateCellTotals(stats.Parameters)

        ' Method 0 scores a difference held in Threshold, and any other method a ratio held in
        ' UpperLimit. The observed table's statistic is saved in Rho as the tail cut-off.
        If method = 0 Then
            ComputeCubicBound(stats)
            stats.Rho = stats.Tau
            ' p = −2 takes the observed table's restricted estimates as the proportions. Any other
            ' p is the second proportion, and the first is p + Threshold (difference) or
            ' p·UpperLimit (ratio), each clamped to [0, 1].
            If p = -2 Then
                stats.KurtosisValue = stats.Minimum
                stats.ModeValue = stats.Range
            Else
                stats.ModeValue = p
                If stats.ModeValue > 1 Then stats.ModeValue = 1
                If stats.ModeValue < 0 Then stats.ModeValue = 0
                stats.KurtosisValue = p + stats.Threshold
                If stats.KurtosisValue > 1 Then stats.KurtosisValue = 1
                If stats.KurtosisValue < 0 Then stats.KurtosisValue = 0
            End If
        Else
            ComputeWaldNode(stats)
            stats.Rho = stats.Tau
            If p = -2 Then
                stats.KurtosisValue = stats.Minimum
                stats.ModeValue = stats.Range
            Else
                stats.ModeValue = p
                If stats.ModeValue > 1 Then stats.ModeValue = 1
                If stats.ModeValue < 0 Then stats.ModeValue = 0
                stats.KurtosisValue = p * stats.UpperLimit
                If stats.KurtosisValue > 1 Then stats.KurtosisValue = 1
                If stats.KurtosisValue < 0 Then stats.KurtosisValue = 0
            End If
        End If

        ' The four logs are computed once and reused for every table. A proportion of 0 or 1 gets
        ' −999999 instead, and ComputeBetaIntegral then takes its p ≤ 0 or p ≥ 1 branch, which
        ' does not read that log.
        If stats.KurtosisValue > 0 Then
            stats.StdDev = Math.Log(stats.KurtosisValue)
        Else
            stats.StdDev = -999999
        End If
        If stats.ModeValue > 0 Then
            stats.Covariance = Math.Log(stats.ModeValue)
        Else
            stats.Covariance = -999999
        End If
        If stats.KurtosisValue < 1 Then
            stats.Correlation = Math.Log(1 - stats.KurtosisValue)
        Else
            stats.Correlation = -999999
        End If
        If stats.ModeValue < 1 Then
            stats.Regression = Math.Log(1 - stats.ModeValue)
        Else
            stats.Regression = -999999
        End If

        Dim i As Integer
        Dim n1 As Integer = CInt(stats.Parameters.High)
        Dim n2 As Integer = CInt(stats.Parameters.Sigma3)
        stats.SkewValue = 0
        Dim work As LinearModelTypes.TermStatistics
        ' The loops cover every table with the same group sizes, with i events out of n1 and j out
        ' of n2, (n1 + 1)(n2 + 1) tables in all; group sizes 3 and 4 give 20.
        For i = 0 To n1
            For j = 0 To n2
                work = stats
                work.Parameters.Kappa = i
                work.Parameters.Lambda = j
                work.Parameters.Nu = n1 - i
                work.Parameters.Xi = n2 - j
                work.Parameters.Count = 0
                ExactOddsMath.UpdateCellTotals(work.Parameters)
                If method = 0 Then
                    ComputeCubicBound(work)
                Else
                    ComputeWaldNode(work)
                End If
                ' A table enters the tail when its statistic is at least as large in absolute
                ' value as the observed one, with Epsilon10 allowing for rounding. Its probability
                ' under the fixed proportions is then added to SkewValue.
                If Math.Abs(work.Rho) <= Math.Abs(work.Tau) + AppGlobals.Epsilon10 Then
                    AccumulateLogIntegral(work)
                    stats.SkewValue = stats.SkewValue + work.Phi
                End If
            Next
        Next

    End Sub

    ' --------------------------------------------------------------------
    ' Probability of one table as the product of two binomial terms
    ' --------------------------------------------------------------------

    Sub AccumulateLogIntegral(ByRef stats As LinearModelTypes.TermStatistics)
        Dim logTotal, logP1, logP2 As Double
        ' Int truncates the trial and event counts to whole numbers for the binomial terms.
        Dim v1 As Double = Int(stats.Parameters.High)
        Dim v2 As Double = Int(stats.Parameters.Kappa)

        ' logP1 is the binomial log-probability of Kappa events in High trials at KurtosisValue,
        ' and logP2 that of Lambda events in Sigma3 trials at ModeValue; both use the logs cached
        ' by ComputeTailTable.
        logP1 = ComputeBetaIntegral(v1, stats.KurtosisValue, stats.StdDev, stats.Correlation, v2)
        v2 = Int(stats.Parameters.Sigma3)
        v1 = Int(stats.Parameters.Lambda)
        logP2 = ComputeBetaIntegral(v2, stats.ModeValue, stats.Covariance, stats.Regression, v1)
        logTotal = logP1 + logP2
        ' A sum of 0 or more is capped at probability 1. Example: one event in 2 trials at 0.5 in
        ' each group gives log 0.5 twice, so Phi = 0.25.
        If logTotal < 0 Then
            stats.Phi = Math.Exp(logTotal)
        Else
            stats.Phi = 1
        End If

    End Sub

    ' --------------------------------------------------------------------
    ' Test statistics for two proportions, selected by method:
    '   0, 1          difference, with and without continuity correction
    '   3, 103, 203   difference, score
    '   7, 8          ratio, from the roots of the likelihood equation
    '   19, 119, 219  ratio, score
    '   20, 120       odds ratio, score
    ' --------------------------------------------------------------------

    Sub ComputeCriticalValue(ByRef method As Integer, ByRef events1 As Double, ByRef nonEvents1 As Double, ByRef events2 As Double, ByRef nonEvents2 As Double, ByRef delta As Double, ByRef stat As Double, ByRef skew As Double)
        Dim status As Integer
        Dim stats As LinearModelTypes.TermStatistics
        Dim dist As Double
        Dim coef(4) As Double
        Dim imagParts() As Double
        Dim i, best As Integer
        Dim n1, n2, total, bestDist, pA, pB, invRatio As Double
        Dim degree As Integer
        Dim p1, p2, q1, q2 As Double
        Dim realParts(4) As Double
        imagParts = New Double(4) {}

        ' The proportions are computed before the Select for every method, whether or not that
        ' method uses them.
        n1 = events1 + nonEvents1
        n2 = events2 + nonEvents2
        p1 = events1 / n1
        p2 = events2 / n2
        total = n1 + n2
        Dim scale, varSum, diff, sdRoot As Double
        Dim rootMode As Integer
        Dim tolerance As Double

        ' An unlisted method leaves stat as passed, and only method 8 writes skew.
        Select Case method
            Case 0
                ' Unpooled Wald statistic (p1 − p2 − delta) / sqrt(p1q1/n1 + p2q2/n2). Both groups
                ' need at least one event, otherwise the marker is returned.
                diff = p1 - p2 - delta
                If events1 > 0 And events2 > 0 Then
                    scale = Math.Sqrt(p1 * (1 - p1) / n1 + p2 * (1 - p2) / n2)
                    stat = diff / scale
                Else
                    stat = AppGlobals.MinDoubleLimit
                End If

            Case 1
                diff = p1 - p2
                If events1 > 0 And events2 > 0 Then
                    scale = Math.Sqrt(p1 * (1 - p1) / n1 + p2 * (1 - p2) / n2)
                    ' The continuity correction 0.5(1/n1 + 1/n2) is added when delta is positive
                    ' and subtracted otherwise; for n1 = n2 = 10 it is 0.1.
                    If delta > 0 Then
                        stat = (diff - delta + 0.5 * (1 / n1 + 1 / n2)) / scale
                    Else
                        stat = (diff - delta - 0.5 * (1 / n1 + 1 / n2)) / scale
                    End If
                Else
                    stat = AppGlobals.MinDoubleLimit
                End If

            ' The difference score comes from ComputeCubicBound, and the hundreds digit of the
            ' method selects its variant through Count.
            Case 3, 103, 203
                stats.Parameters.Kappa = events1
                stats.Parameters.Nu = nonEvents1
                stats.Parameters.Lambda = events2
                stats.Parameters.Xi = nonEvents2
                stats.Threshold = delta
                Select Case method
                    Case 3
                        stats.Count = 0
                    Case 103
                        stats.Count = 1
                    Case 203
                        stats.Count = 2
                End Select
                ComputeCubicBound(stats)
                stat = stats.Tau

            Case 7
                ' The null ratio is inverted, and coef(3), coef(2) and coef(1) mirror qa, qb and
                ' qc of ComputeWaldNode with R = 1/delta. FindRoots returns candidates in
                ' realParts and imagParts, which are read from index 1 to degree.
                invRatio = 1 / delta
                degree = 2
                coef(3) = total * invRatio
                coef(2) = -((events1 + n2) * invRatio + events2 + n1)
                coef(1) = events1 + events2
                rootMode = 1
                tolerance = AppGlobals.Epsilon10
                PolynomialRootFinder.FindRoots(rootMode, degree, tolerance, coef, realParts, imagParts, status)
                best = 0
                bestDist = 100
                For i = 1 To degree
                    ' A root qualifies when it is real within 1e−7, lies in [0, 1] and gives pB =
                    ' root/delta strictly inside (0, 1). The qualifying root nearest the observed
                    ' (p1, p2) by summed absolute distance wins. bestDist starts at 100, above any
                    ' possible distance (at most 2), so a qualifying root is always taken.
                    If 0 <= realParts(i) And realParts(i) <= 1 And Math.Abs(imagParts(i)) < 1.0E-7 Then
                        pB = realParts(i) * invRatio
                        If 0 < pB And pB < 1 Then
                            dist = Math.Abs(p1 - realParts(i)) + Math.Abs(p2 - realParts(i) * invRatio)
                            If bestDist > dist Then
                                bestDist = dist
                                best = i
                            End If
                        End If
                    End If
                Next
                ' With no qualifying root the marker is returned.
                If best > 0 Then
                    pA = realParts(best)
                    pB = pA * invRatio
                    q1 = 1 - pA
                    q2 = 1 - pB
                    ' varSum is q1/(n1·pA) + q2/(n2·pB), and diff is reused to hold
                    ' 1/(invRatio²·varSum).
                    varSum = q1 / (n1 * pA) + q2 / (n2 * pB)
                    diff = 1 / (invRatio * invRatio * varSum)
                    sdRoot = Math.Sqrt(Math.Abs(diff))
                    scale = (events2 - n2 * pB) / q2
                    stat = scale / (invRatio * sdRoot)
                Else
                    stat = AppGlobals.MinDoubleLimit
                End If

            Case 8
                invRatio = 1 / delta
                degree = 2
                coef(3) = total * invRatio
                coef(2) = -((events1 + n2) * invRatio + events2 + n1)
                coef(1) = events1 + events2
                rootMode = 1
                tolerance = AppGlobals.Epsilon10
                PolynomialRootFinder.FindRoots(rootMode, degree, tolerance, coef, realParts, imagParts, status)
                best = 0
                bestDist = 100
                For i = 1 To degree
                    If 0 <= realParts(i) And realParts(i) <= 1 And Math.Abs(imagParts(i)) < 1.0E-7 Then
                        pB = realParts(i) * invRatio
                        If 0 < pB And pB < 1 Then
                            dist = Math.Abs(p1 - realParts(i)) + Math.Abs(p2 - realParts(i) * invRatio)
                            If bestDist > dist Then
                                bestDist = dist
                                best = i
                            End If
                        End If
                    End If
                Next
                If best > 0 Then
                    pA = realParts(best)
                    pB = pA * invRatio
                    q1 = 1 - pA
                    q2 = 1 - pB
                    varSum = q1 / (n1 * pA) + q2 / (n2 * pB)
                    diff = 1 / (invRatio * invRatio * varSum)
                    sdRoot = Math.Sqrt(Math.Abs(diff))
                    ' Only this method writes skew: (q2(q2 − pB)/(n2·pB)² − q1(q1 −
                    ' pA)/(n1·pA)²)·varSum^(−1.5).
                    skew = q2 * (q2 - pB) / (n2 * pB) ^ 2
                    skew = skew - q1 * (q1 - pA) / (n1 * pA) ^ 2
                    skew = skew * varSum ^ (-1.5)
                    scale = (events2 - n2 * pB) / sdRoot
                    stat = scale / Math.Sqrt(diff)
                Else
                    stat = AppGlobals.MinDoubleLimit
                End If

            ' The ratio score comes from ComputeWaldNode with delta as the null ratio; 19, 119 and
            ' 219 map to Count 0, 1 and 2.
            Case 19, 119, 219
                stats.Parameters.Kappa = events1
                stats.Parameters.Nu = nonEvents1
                stats.Parameters.Lambda = events2
                stats.Parameters.Xi = nonEvents2
                stats.UpperLimit = delta
                Select Case method
                    Case 19
                        stats.Count = 0
                    Case 119
                        stats.Count = 1
                    Case 219
                        stats.Count = 2
                End Select
                ComputeWaldNode(stats)
                stat = stats.Tau

            ' The odds-ratio score comes from ComputeBetaNode with delta as the null odds ratio;
            ' only Count 0 and 1 exist for it.
            Case 20, 120
                stats.Parameters.Kappa = events1
                stats.Parameters.Nu = nonEvents1
                stats.Parameters.Lambda = events2
                stats.Parameters.Xi = nonEvents2
                stats.Psi = delta
                Select Case method
                    Case 20
                        stats.Count = 0
                    Case 120
                        stats.Count = 1
                End Select
                ComputeBetaNode(stats)
                stat = stats.Tau
        End Select

    End Sub

    ' --------------------------------------------------------------------
    ' Log of the binomial probability of k events in n trials
    ' --------------------------------------------------------------------

    Function ComputeBetaIntegral(ByRef n As Double, ByRef p As Double, ByRef logP As Double, ByRef logQ As Double, ByRef k As Double) As Double
        Dim logComb, logTerms As Double
        Dim result As Double

        ' Returns log C(n, k) + k·logP + (n − k)·logQ. The logs are passed in rather than derived
        ' from p, so ComputeTailTable computes them once for all tables. With no trials the result
        ' is 0, i.e. probability 1.
        If n <= 0 Then
            result = 0
        ElseIf p <= 0 Then
            ' At p = 0 only k = 0 has probability 1 (log 0). Any other k gets −999999, which
            ' Math.Exp in AccumulateLogIntegral turns into 0.
            If k <= 0 Then
                result = 0
            Else
                result = -999999
            End If
        ElseIf p >= 1 Then
            ' At p = 1 only k ≥ n has probability 1; any smaller k gets −999999.
            If k >= n Then
                result = 0
            Else
                result = -999999
            End If
        Else
            logComb = ExactOddsMath.LogCombination(n, k)
            logTerms = k * logP + (n - k) * logQ
            result = logComb + logTerms
        End If

        Return result
    End Function

    ' --------------------------------------------------------------------
    ' Score statistic for a ratio of proportions and, for method 1, its skewness
    ' --------------------------------------------------------------------

    Sub ComputeSkewTail(ByRef method As Integer, ByRef ratio As Double, ByRef events1 As Double, ByRef nonEvents1 As Double, ByRef events2 As Double, ByRef nonEvents2 As Double, ByRef stat As Double, ByRef skew As Double)
        Dim expected, colA, n1, n2, total, colB, p1, p2, q1, q2, varSum, skewSum As Double
        Dim x1 As Double = events1
        Dim x2 As Double = events2

        n1 = events1 + nonEvents1
        n2 = events2 + nonEvents2
        ' colA pairs group 1's size with group 2's events, and colB group 2's size with group 1's
        ' events.
        colA = n1 + x2
        colB = n2 + x1
        total = n1 + n2
        ' Under the null ratio R, the restricted first proportion is the minus-sign root of N·x² −
        ' (R(n1 + x2) + n2 + x1)·x + R(x1 + x2) = 0; Math.Abs keeps the square root real.
        p1 = ratio * colA + colB
        p1 -= Math.Sqrt(Math.Abs((ratio * colA + colB) ^ 2 - 4 * ratio * total * (x1 + x2)))
        p1 /= 2 * total
        q1 = 1 - p1
        expected = n1 * p1
        ' The statistic is returned squared, on a chi-square scale, unlike the signed values of
        ' ComputeCriticalValue.
        stat = x1 - expected

        If expected > 0 And q1 > 0 Then
            ' (x1 − n1·p1)² is divided by n1·p1·q1 when that is positive; otherwise it stays
            ' unscaled.
            stat = stat * stat / (expected * q1)
        Else
            stat = stat * stat
        End If

        If q1 > 0 Then
            ' The result is multiplied by 1 + n1(R − p1)/(n2·q1); when q1 is not positive, the
            ' division by q1 is dropped.
            stat = stat * (1 + n1 * (ratio - p1) / (n2 * q1))
        Else
            stat = stat * (1 + n1 * (ratio - p1))
        End If

        ' Skewness is computed only for method 1 with p1 strictly inside (0, 1); otherwise skew
        ' keeps the caller's value. p2 = p1/R recovers the second proportion.
        If method = 1 And p1 > 0 And p1 < 1 Then
            p2 = p1 / ratio
            q2 = 1 - p2
            varSum = q1 / (n1 * p1) + q2 / (n2 * p2)
            skewSum = q1 * (q1 - p1) / (n1 * p1) ^ 2
            skewSum -= q2 * (q2 - p2) / (n2 * p2) ^ 2
            skew = (1 / varSum) ^ 1.5 * skewSum
        End If

    End Sub

#End Region

End Module
End Namespace
