Option Strict Off
Option Explicit On

Namespace Charting
Partial Module SpecialFunctions2
    Public Function WilcoxonSignedRankProbability(ByRef tail As Integer, ByRef n As Integer, ByRef w As Double) As Double
        Dim res As Double
        Dim total As Double
        Dim j As Integer
        Dim wBelow As Double = w
        Dim maxRank As Integer
        Dim cumulative As Single
        Dim k As Integer
        WilcoxonSignedRankProbability = AppGlobals.MinDoubleLimit
        ' Only n <= 38 is evaluated; larger n returns the -1.7E+308 marker.
        If n <= 38 Then
            total = n * (n + 1) / 2
            maxRank = CInt(total)
            If tail = 0 Then
                res = WilcoxonCumulative(0, n, w)
            Else
                wBelow -= 1.0#
                If wBelow < 0 Then
                    res = 1.0#
                Else
                    ' Uses rank-sum symmetry: when the mirrored index is smaller, it evaluates
                    ' there and complements. Example: n = 10, w = 40 gives maxRank 55 and wBelow 39,
                    ' so j = 15 and the result equals WilcoxonCumulative(0, 10, 15).
                    j = CInt(maxRank - wBelow)
                    If j < wBelow Then
                        k = -1
                        j -= 1
                    Else
                        k = 0
                        j = CInt(wBelow)
                    End If
                    ' A negative mirrored index skips the call, and res keeps its default of 0.
                    If j >= 0 Then
                        ' cumulative is Single, so this result carries only single precision.
                        cumulative = CSng(WilcoxonCumulative(0, n, j))
                        If k = -1 Then
                            cumulative = 1.0F - cumulative
                        End If
                        res = 1.0F - cumulative
                    End If
                End If
            End If
            WilcoxonSignedRankProbability = res
        End If
    End Function
    Public Function ComputeTailProbability(ByRef correlation As Double, ByRef sampleSize As Double, ByRef rho As Double) As Double
        ' The series' terms rise to a peak near k = (sampleSize - 3)/2 * rho^2/(1 - rho^2) before they fall, so it needs
        ' about 6000 terms at rho = 0.97 and 97000 at rho = 0.999 before (1 - rho^2)^((sampleSize-1)/2) underflows.
        Dim maxIter As Integer = 100000
        Dim ab, area, gamma, c, di As Double
        ' A zero correlation is replaced before the ±1 checks. Later only ab carries it, but the normal
        ' approximation and the final sign test still read the original correlation.
        If correlation = 0.0# Then
            ab = AppGlobals.MaxValue
        Else
            ab = correlation
        End If
        ' Exact ±1 must return here, because 1 - ab*ab is zero in the divisions below.
        If ab = 1.0# Then
            ComputeTailProbability = 1.0#
            Exit Function
        End If
        If ab = -1.0# Then
            ComputeTailProbability = 0.0#
            Exit Function
        End If
        If rho = 0.0# Then
            gamma = sampleSize - 2.0#
            ' Example: ab = 0.5, sampleSize = 11 gives tv = 0.5 * 3 / 0.866 = 1.732, with gamma = 9 degrees
            ' of freedom.
            Dim tv As Double = ab * Math.Sqrt(sampleSize - 2.0#) / Math.Sqrt(1.0# - ab * ab)
            ComputeTailProbability = IncompleteBetaProbability(tv, gamma)
            Exit Function
        End If
        Dim tt, t2, c0, tn As Double
        tt = rho
        ' The series works on a nonnegative ab, so a negative correlation flips the sign of tt
        ' too. The final step reads the sign of the original correlation and swaps which half of sfbar goes
        ' into f.
        If ab < 0.0# Then
            ab = -ab
            tt = -tt
        End If
        area = 1.77245385090552
        t2 = tt * tt
        c0 = (sampleSize - 1.0#) * 0.5
        c = ab * ab
        di = (sampleSize - 2.0#) * c / (1.0# - c)
        tn = (1.0# - t2) ^ c0
        ' When (1 - rho^2)^((sampleSize-1)/2) underflows to zero the series below is useless, so for sampleSize > 3 a
        ' normal approximation on atanh(correlation) - atanh(rho) with scale sqrt(1/(sampleSize-3)) is used instead.
        ' Example: correlation = 0.5, rho = 0.3, sampleSize = 28 gives (0.5493 - 0.3095) / 0.2 = 1.199.
        If tn = 0.0# Then
            If sampleSize > 3.0# Then
                Dim f1, scale As Double
                f1 = (Math.Log((1.0# + correlation) / (1.0# - correlation)) - Math.Log((1.0# + rho) / (1.0# - rho))) / 2.0#
                scale = Math.Sqrt(1.0# / (sampleSize - 3.0#))
                f1 /= scale
                ComputeTailProbability = NormalCdf(f1)
                Exit Function
            End If
        End If
        Dim lgA, lgB, pTerm, qTerm, betaP, betaQ, x1, x2, sfbar, f, risum As Double
        Dim k1, rn, pNext, qNext, a1, a2, term As Double
        gamma = sampleSize * 0.5
        lgA = SpecialFunctions.LogGamma(gamma)
        lgB = SpecialFunctions.LogGamma(c0)
        pTerm = 0.5 * tn
        qTerm = Math.Exp(lgA - lgB) / area * tt * tn
        gamma = sampleSize - 2.0#
        betaP = BetaTailProbability(di, 1.0#, gamma)
        x1 = di * 0.5
        betaQ = BetaTailProbability(x1, 2.0#, gamma)
        x1 = (sampleSize - 1.0#) * t2 / (1.0# - t2)
        sfbar = BetaTailProbability(x1, 1.0#, sampleSize - 1.0#)
        If tt < 0.0# Then
            f = 0.5 * (1.0# - sfbar)
        Else
            f = 0.5 * (1.0# + sfbar)
        End If
        risum = betaP * pTerm + betaQ * qTerm
        k1 = 0.0#
        Dim n As Integer = 0
        Do
            k1 += 1.0#
            rn = k1 + k1
            pNext = pTerm * (rn + sampleSize - 3.0#) / rn * t2
            qNext = qTerm * (rn + sampleSize - 2.0#) / (rn + 1.0#) * t2
            a1 = rn + 1.0#
            a2 = rn + 2.0#
            x1 = di / a1
            x2 = di / a2
            betaP = BetaTailProbability(x1, a1, gamma)
            betaQ = BetaTailProbability(x2, a2, gamma)
            term = betaP * pNext + betaQ * qNext
            risum += term
            If term > AppGlobals.MaxValue Then
                n = 1
            End If
            pTerm = pNext
            qTerm = qNext
        Loop Until (k1 > maxIter) Or ((Math.Abs(term) < AppGlobals.MaxValue) And (n = 1))
        If correlation >= 0.0# Then
            risum = 1.0# - f + risum
        Else
            If tt > 0.0# Then
                f = 0.5 * (1.0# - sfbar)
            Else
                f = 0.5 * (1.0# + sfbar)
            End If
            risum = 1.0# - risum - f
        End If
        ComputeTailProbability = risum
    End Function
    Public Function FindRootBisection(ByRef target As Double, ByRef sampleSize As Double, ByRef rho As Double) As Object
        Dim r As Double
        If target <= 0.0# Then
            FindRootBisection = -1.0#
            Exit Function
        End If
        If target >= 1.0# Then
            FindRootBisection = 1.0#
            Exit Function
        End If
        If Math.Abs(rho) > 1.0# Then
            FindRootBisection = -1.0#
            Exit Function
        End If
        Dim np, j As Integer
        Dim upr, aj, ib As Double
        np = 1000
        aj = 1.0#
        j = 0
        If sampleSize < 3.0# Then
            FindRootBisection = 1.0#
            Exit Function
        End If
        ib = -1.0#
        upr = 1.0#
        ' Bisects r over [-1, 1], assuming ComputeTailProbability rises with r. Runs at least one and
        ' at most np + 1 evaluations and returns the last midpoint, not the bracket.
        Do
            r = (upr + ib) / 2.0#
            aj = ComputeTailProbability(r, sampleSize, rho)
            j += 1
            If aj < target Then
                ib = r
            ElseIf aj > target Then
                upr = r
            Else
                ib = r
                upr = r
            End If
        Loop While (Math.Abs(target - aj) > AppGlobals.MaxValue) And (j <= np)
        FindRootBisection = r
    End Function
    Public Function ComputeBinomialTail(ByRef size1 As Double, ByRef size2 As Double, ByRef statistic As Double) As Double
        ' size1 or size2 below 1 returns the -1.7E+308 marker.
        ComputeBinomialTail = AppGlobals.MinDoubleLimit
        If (size1 < 1.0#) Or (size2 < 1.0#) Then Exit Function
        ' Index 0 is never read; cells 1 to size2+1 hold one row of the lattice.
        Dim c(CInt(size2 + 1.0#)) As Double
        Dim bn As Double
        Dim lam As Double
        ' Example: size1 = 5, size2 = 4, statistic = 0.5 gives Int(10.5) - 1 = 9. Lattice cells with |size2*t - size1*r|
        ' above bn are zeroed.
        bn = Int(size1 * size2 * statistic + 0.5#) - 1.0#
        c(1) = 1.0#
        Dim m As Integer
        For m = 1 To CInt(size2)
            c(m + 1) = 1.0#
            If CDbl(m) * size1 > bn Then
                c(m + 1) = 0
            End If
        Next m
        Dim t As Integer
        For t = 1 To CInt(size1)
            lam = CDbl(t) / (CDbl(t) + size2)
            If size2 * CDbl(t) > bn Then
                c(1) = 0
            Else
                c(1) = lam * c(1)
            End If
            Dim r As Integer
            For r = 1 To CInt(size2)
                If Math.Abs(size2 * CDbl(t) - size1 * CDbl(r)) > bn Then
                    c(r + 1) = 0
                Else
                    c(r + 1) = c(r) + c(r + 1) * lam
                End If
            Next r
        Next t
        ComputeBinomialTail = 1.0# - c(CInt(size2 + 1.0#))
        Array.Clear(c, 0, c.Length)
    End Function
    Public Sub ComputeIncompleteBetaTerms(ByRef sampleSize As Double, ByRef prob As Double, ByRef alpha As Double, ByRef lo As Double, ByRef hi As Double, ByRef coverage As Double)
        coverage = 0.0#
        Dim meanRank As Double = sampleSize * prob
        Dim level As Double = 1.0# - alpha
        Dim q As Double = 1.0# - prob
        Dim px1, px2, term, termLow, termHigh, odds, invOdds, sumUp, sumDown, sumBoth, fk As Double
        Dim upFlag, downFlag As Integer
        Dim k As Integer
        Dim failFlag As Integer
        ' If (1 - prob)^sampleSize already exceeds alpha, the search is not attempted and all outputs are zeroed.
        If q ^ sampleSize > alpha Then
            failFlag = -1
        Else
            failFlag = 0
        End If
        ' For positive meanRank these are floor(meanRank) and ceil(meanRank): meanRank = 3.4 gives 3 and 4. An integer meanRank = 3
        ' gives the same value twice, so the pair is widened to 2 and 4.
        lo = Math.Abs(Fix(-meanRank))
        hi = Math.Abs(Int(-meanRank))
        If lo = hi Then
            lo = lo - 1.0#
            hi = hi + 1.0#
        End If
        k = 0
        If lo < 1.0# Then
            lo = 1.0#
        End If
        If hi > sampleSize Then
            hi = sampleSize
        End If
        If (lo < sampleSize) And (hi > 1.0#) And (meanRank >= 1.0#) And (failFlag = 0) Then
            Dim b1, b2 As Double
            b1 = IncompleteBetaSeries(q, sampleSize - lo, lo + 1.0#)
            b2 = IncompleteBetaSeries(q, sampleSize - lo + 1.0#, lo)
            coverage = b1 - b2
            term = coverage
            termLow = term
            odds = prob / q
            invOdds = q / prob
            termHigh = term
            For fk = lo + 1.0# To hi - 1.0#
                term = term * odds * (sampleSize - (fk - 1.0#)) / fk
                coverage = coverage + term
                If fk = hi - 1.0# Then
                    termHigh = term
                End If
            Next fk
            ' Grows [lo, hi] outward using the term ratio odds*(sampleSize-k+1)/k. It takes both ends while
            ' the total stays below level, otherwise the larger single side that reaches level. It stops
            ' above level, when neither end can move, or after AppGlobals.ScaleValue passes.
            Do
                If hi < sampleSize Then
                    termHigh = termHigh * odds * (sampleSize - hi + 1.0#) / hi
                    upFlag = -1
                Else
                    upFlag = 0
                End If
                If lo > 1.0# Then
                    termLow = termLow * invOdds * lo / (sampleSize - lo + 1.0#)
                    downFlag = -1
                Else
                    downFlag = 0
                End If
                sumUp = coverage + termHigh
                sumDown = coverage + termLow
                sumBoth = sumDown + termHigh
                If upFlag = -1 Then
                    If downFlag = -1 Then
                        If sumBoth < level Then
                            hi = hi + 1.0#
                            lo = lo - 1.0#
                            coverage = sumBoth
                        ElseIf (sumUp >= level) Or (sumDown >= level) Then
                            If sumUp > sumDown Then
                                coverage = sumUp
                                hi = hi + 1.0#
                            Else
                                coverage = sumDown
                                lo = lo - 1.0#
                            End If
                        Else
                            hi = hi + 1.0#
                            lo = lo - 1.0#
                            coverage = sumBoth
                        End If
                    Else
                        hi = hi + 1.0#
                        coverage = sumUp
                    End If
                ElseIf downFlag = -1 Then
                    lo = lo - 1.0#
                    coverage = sumDown
                Else
                    failFlag = -1
                End If
                k = k + 1
                If k > AppGlobals.ScaleValue Then
                    failFlag = -1
                End If
            Loop Until (coverage > level) Or (failFlag = -1)
            ' Tries dropping the lowest value by recomputing the mass exactly, and keeps the
            ' narrower interval only if it still exceeds level.
            If lo < (hi - 1.0#) Then
                lo = lo + 1.0#
                px1 = 1.0# - IncompleteBetaSeries(prob, lo, sampleSize - lo + 1.0#)
                px2 = 1.0# - IncompleteBetaSeries(prob, hi, sampleSize - hi + 1.0#)
                sumUp = px2 - px1
                If sumUp > level Then
                    coverage = sumUp
                Else
                    lo = lo - 1.0#
                End If
            End If
        Else
            failFlag = -1
        End If
        ' Every failure path reports lo = hi = 0 and coverage = 0.
        If failFlag = -1 Then
            lo = 0
            hi = 0
            coverage = 0.0#
        End If
    End Sub
    Public Function ApproximateQuantile(ByRef prob As Double, ByRef groups As Integer, ByRef df As Double) As Double
        Dim arg As Double = 120.0#
        Dim term1 As Double = 0.8843
        Dim term2 As Double = 0.2368
        Dim term3 As Double = 1.214
        Dim term4 As Double = 1.208
        Dim rt2 As Double = 1.4142
        Dim para, r, ApproxInv, t3 As Double
        ' Maps a two-sided level to one tail: prob = 0.95 gives 0.975. Below 120 for df, small-df
        ' correction terms are added.
        r = 0.5 + 0.5 * prob
        t3 = NormalQuantileIterative(r)
        If df < arg Then t3 += (t3 ^ 3 + t3) / df / 4.0#
        ApproxInv = term1 - term2 * t3
        If df < arg Then ApproxInv = ApproxInv - term3 / df + term4 * t3 / df
        para = t3 * (ApproxInv * Math.Log(CDbl(groups - 1.0#)) + rt2)
        ApproximateQuantile = para
    End Function
    Public Function ComputeNormalIntegral(ByRef df As Double, ByRef critical As Double, ByRef delta As Double, ByRef slope As Double) As Double
        ' df <= 1 or slope <= 0 returns 0 without evaluating.
        If (df <= 1.0#) Or (slope <= 0.0#) Then
            Return 0.0#
        End If
        Dim area, invRoot, k, todom1, angle, b_x, a_x, tm1, mdm, exnu, fmdx, shift, dens As Double
        Dim t1, t2, t3, t4, u, ft, z, w, nu, cumt, r, fk, ratio, om, tm, hterm, zNew As Double
        Dim parity, mode As Integer
        area = 2.506628274631
        invRoot = 0.398942280401433
        k = critical / Math.Sqrt(df)
        todom1 = df / (df + critical * critical)
        angle = Math.Sqrt(todom1)
        b_x = delta * angle
        a_x = delta * k
        tm1 = a_x * todom1
        mdm = tm1 - slope
        exnu = a_x * angle
        fmdx = k * slope
        shift = fmdx - delta
        dens = invRoot * Math.Exp(-0.5 * slope * slope)
        t1 = NormalCdf(exnu)
        u = mdm / angle
        t3 = NormalCdf(u)
        ft = k * angle * invRoot * Math.Exp(-0.5 * b_x * b_x) * (t1 - t3)
        t1 = invRoot * Math.Exp(-0.5 * u * u)
        t2 = invRoot * Math.Exp(-0.5 * exnu * exnu)
        t3 = invRoot * Math.Exp(-0.5 * b_x * b_x)
        z = todom1 * (a_x * ft + k * t3 * (t2 - t1))
        w = -dens * NormalCdf(shift)
        nu = slope * w
        ' Even and odd df use different starting values and scales (sqrt(2*pi) versus 2). The
        ' recurrence adds only terms whose fk parity matches.
        If (df Mod 2.0#) = 0.0# Then
            t1 = -delta
            cumt = NormalCdf(t1)
            r = w + ft
            parity = 0
            mode = 1
        Else
            cumt = NormalCdf(slope)
            t1 = shift / slope
            t2 = OwenT(slope, t1)
            t1 = mdm / (todom1 * delta)
            t3 = OwenT(b_x, t1)
            t4 = OwenT(b_x, k)
            cumt -= 2.0# * (t2 + t3 - t4)
            If delta >= 0.0# Then cumt -= 1.0#
            r = nu + z
            parity = 1
            mode = 2
        End If
        fk = 1.0#
        Do While fk <= df - 2.0#
            fk += 1.0#
            ratio = (fk - 1.0#) / fk
            If fk <= 3.0# Then
                om = 1.0#
            Else
                om = 1.0# / ((fk - 2.0#) * om)
            End If
            tm = om * ratio
            nu = tm * slope * nu
            If fk > 2.0# Then
                hterm = tm * slope * hterm
            Else
                ' The first pass (fk = 2) seeds hterm; later passes scale it, so this branch must
                ' come first.
                hterm = 0.5 * fmdx * todom1 * dens * invRoot * Math.Exp(-0.5 * shift * shift)
            End If
            zNew = ratio * todom1 * (om * a_x * z + ft) - hterm
            ft = z
            z = zNew
            If (fk Mod 2.0#) = parity Then r = r + nu + zNew
        Loop
        Select Case mode
            Case 1
                ComputeNormalIntegral = cumt + area * r
            Case Else
                ComputeNormalIntegral = cumt + 2.0# * r
        End Select
    End Function
    Public Function GammaHalfRatio(ByRef n As Double) As Double
        Dim Gam, s As Double
        ' n = 2 is returned in closed form; n < 2 returns 0.
        If n = 2.0# Then
            GammaHalfRatio = Math.Sqrt(2.0# / AppGlobals.PiValue)
            Exit Function
        ElseIf n < 2.0# Then
            GammaHalfRatio = 0.0#
            Exit Function
        End If
        Dim kper As Integer
        Dim half, arg, j As Double
        half = (n - 2.0#) / 2.0#
        kper = CInt(half)
        arg = CDbl(kper)
        Dim SqrtPi As Double = 0.886226925452758
        ' Builds the gamma ratio by an exact product. Example: n = 5 gives half = 1.5, Gam =
        ' 0.8862 * 1.5 = 1.3293, and s = sqrt(0.5) * 1.3293 = 0.9400.
        If half = arg Then
            Gam = 1.0# / SqrtPi
            For j = 2.0# To half
                Gam *= (j / (j - 0.5))
            Next j
        Else
            Gam = SqrtPi
            For j = 1.0# To half
                Gam *= ((j + 0.5) / j)
            Next j
        End If
        s = Math.Sqrt(2.0# / (n - 1.0#)) * Gam
        GammaHalfRatio = s
    End Function
    Public Function ApproximateLogCoefficient(ByRef n As Integer, ByRef table() As Double) As Double
        Dim z As Double
        ' The table must cover indices 2 to 25. Larger n uses a cubic in ln(n); n <= 1 gives 0.
        If (n <= 25) And (n > 1) Then
            z = table(n)
        ElseIf n > 25 Then
            Dim fac As Double
            fac = Math.Log(n)
            z = 0.05857215 + 1.672633 * fac + -0.1843744 * fac * fac + 0.01195142 * fac * fac * fac
        Else
            z = 0.0#
        End If
        ApproximateLogCoefficient = z
    End Function
    Public Function ApproximateExpCoefficient(ByRef n As Integer, ByRef table() As Double) As Double
        Dim w As Double
        ' The table must cover indices 2 to 25. Larger n uses a power of n; n <= 1 gives 0.
        If (n <= 25) And (n > 1) Then
            w = table(n)
        ElseIf n > 25 Then
            w = Math.Exp(0.05352445 - 0.1231331 * Math.Log(n))
        Else
            w = 0.0#
        End If
        ApproximateExpCoefficient = w
    End Function
    Public Function SqrtComplement(ByRef d As Integer, ByRef value As Double) As Double
        Dim res As Double
        res = 1.0# - value * value
        ' A negative 1 - value^2, from |value| > 1, is clamped to 0 so Sqrt never sees it.
        If res > 0.0# Then
            res = Math.Sqrt(res)
        ElseIf res < 0.0# Then
            res = 0.0#
        End If
        SqrtComplement = res
    End Function
    Public Function TransformDeviate(ByRef kind As Integer, ByRef prob As Double, ByRef shape As Double) As Double
        Dim tr, q, r As Double
        Select Case kind
            Case 1
                r = NormalQuantileIterative(prob)
            Case 2
                r = LogLogLink(prob)
            Case 3
                r = prob
            Case 4
                If prob = 0.0# Then
                    r = 0.0#
                ElseIf prob < 1.0# Then
                    r = -Math.Log(1.0# - prob)
                Else
                    ' prob >= 1 is capped at -ln(1e-8), about 18.42, to keep the log finite.
                    r = -Math.Log(1.0E-08)
                End If
            Case 5
                r = GammaQuantile(prob, shape)
                r = r ^ AppGlobals.OneThird
            Case 6
                r = GammaQuantile(prob, shape)
                ' Doubles the gamma quantile before the cube root, unlike case 5.
                r += r
                r = r ^ AppGlobals.OneThird
            Case 7
                q = prob / 2.0# + 0.5
                r = NormalQuantileIterative(q)
            ' Unrecognised kind returns prob unchanged.
            Case Else
                r = prob
        End Select
        tr = r
        TransformDeviate = tr
    End Function
    ''' <summary>
    ''' Owen's T function T(h, a) = 1/(2π) ∫0..a exp(−h²(1 + x²)/2) / (1 + x²) dx. For |a| ≤ 1 it sums
    ''' the series in powers of a² used in BivariateNormalProbability; a larger |a| goes through
    ''' T(h, a) + T(ah, 1/a) = (Φ(h) + Φ(ah))/2 − Φ(h)Φ(ah). T is even in h and odd in a.
    ''' </summary>
    Public Function OwenT(ByRef h As Double, ByRef a As Double) As Double
        Dim absH As Double = Math.Abs(h)
        Dim absA As Double = Math.Abs(a)
        Dim result As Double
        If absA = 0 Then Return 0
        If absA > 1 Then
            Dim ah As Double = absA * absH
            Dim cdfH As Double = NormalCdf(absH)
            Dim cdfAH As Double = NormalCdf(ah)
            Dim inverse As Double = 1 / absA
            result = (cdfH + cdfAH) / 2 - cdfH * cdfAH - OwenT(ah, inverse)
        Else
            Dim halfH2 As Double = absH * absH / 2
            ' Above h²/2 = 708, e^(−h²/2) is below the smallest normal Double: the Poisson weights
            ' underflow and the series would stop only at its term cap. T, under e^(−h²/2)/8, is 0.
            If halfH2 > 708 Then Return 0
            Dim poissonTerm As Double = Math.Exp(-halfH2)
            Dim remainder As Double = 1 - poissonTerm
            Dim powerTerm As Double = 1
            Dim seriesSum As Double = 0
            Dim term As Double
            Dim j As Integer = 0
            Do
                ' remainder is 1 minus the first j+1 Poisson weights e^(−h²/2)(h²/2)^i/i!.
                term = powerTerm * remainder / (2 * j + 1)
                seriesSum = seriesSum + term
                If Math.Abs(term) <= 1.0E-17 Or j > 2000 Then Exit Do
                j = j + 1
                poissonTerm = poissonTerm * halfH2 / j
                remainder = remainder - poissonTerm
                powerTerm = -powerTerm * absA * absA
            Loop
            result = (Math.Atan(absA) - absA * seriesSum) / (2 * Math.PI)
        End If
        If a < 0 Then result = -result
        Return result
    End Function
    ''' <summary>
    ''' Distribution function P(W ≤ w) of the Wilcoxon signed-rank statistic W for n ranks, counting
    ''' the subsets of 1…n by their sum (2^n equally likely). w below 0 gives 0 and w at or above
    ''' n(n+1)/2 gives 1. The first argument selects the tail; the callers pass 0, the lower one.
    ''' </summary>
    Public Function WilcoxonCumulative(ByRef tail As Integer, ByRef n As Integer, ByRef w As Double) As Double
        Dim maxSum As Integer = n * (n + 1) \ 2
        If w < 0 Then Return 0
        If w >= maxSum Then Return 1
        Dim counts(maxSum) As Double
        Dim rank As Integer, s As Integer
        counts(0) = 1
        For rank = 1 To n
            For s = maxSum To rank Step -1
                counts(s) = counts(s) + counts(s - rank)
            Next
        Next
        Dim total As Double = 0
        For s = 0 To CInt(Int(w))
            total = total + counts(s)
        Next
        Return total / 2.0# ^ n
    End Function
End Module
End Namespace
