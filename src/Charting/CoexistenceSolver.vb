Namespace Charting
Module CoexistenceSolver

    ''' <summary>
    ''' Leaves x and y unchanged when the table total or r is zero. Otherwise x is the first score
    ''' limit and y the second, and y is -1.7E+308 when e is not 2.
    ''' </summary>
    Public Sub SolveCoexistenceBounds(ByRef d As Integer, ByRef e As Integer, ByRef g As Integer, ByRef i As Integer, ByRef j As Integer, ByRef o As Integer, ByRef r As Double, ByRef x As Double, ByRef y As Double)

        Dim at, f, h, l, m, p As Double
        Dim n, q, s, t, u, v, w, aa, ab, ac, ad, ae, af As Double
        Dim b As Integer

        ' s is the table total, and every proportion below is divided by it.
        s = CDbl(g + i + j + o)

        If (s = 0.0# Or r = 0.0#) Then
            Exit Sub
        End If


        ' With both off-diagonal counts zero, the fixed pair 100 and -100 is returned in place of
        ' a score.
        If ((j = 0) And (i = 0)) Then
            x = 100.0#
            y = -100.0#

            Exit Sub
        End If


        If ((i = 0) And (j = b)) Then
            If (e = 2) Then
                x = 0.0#
                y = 0.0#
            Else
                x = 100.0#
                y = -100.0#
            End If

            Exit Sub
        End If


        If ((j = 0) And (i = b)) Then
            x = 0.0#
            y = 0.0#

            Exit Sub
        End If


        ' r is nonzero here because of the exit above, so 1/r is finite.
        v = 1.0# / r
        w = v * v
        aa = r * r

        '
        '        SET STARTING VALUES
        '
        t = g / s
        ad = j / s

        u = i / s

        ac = (j + o) / s
        n = (i + o) / s

        If d = 0 Then

            f = ad - u
            q = -f * (1.0# - CDbl(r)) - 2.0# * (u + r)
            m = -f * (1.0# + CDbl(r)) - 2.0# * (u - r)
            af = CDbl(r) * (1.0# + CDbl(r)) * u
            ae = -CDbl(r) * (1.0# - CDbl(r)) * u
            ' Math.Abs keeps Sqrt defined when rounding makes the discriminant slightly negative.
            ab = ((-q + Math.Sqrt(Math.Abs((q * q) - (8.0# * af)))) / 4.0#)

            at = ab - r
            p = ((-m + Math.Sqrt(Math.Abs((m * m) - (8.0# * ae)))) / 4.0#)

            l = p + r

            h = (ab + at - aa) / s
            ae = p + l - aa
            ae = ae / s

            If h > 0.0# Then

                x = (f + CDbl(r)) / Math.Sqrt(h)

            Else

                x = 0.0#

            End If


            If e = 2 Then
                If ae > 0.0# Then

                    y = (f - CDbl(r)) / Math.Sqrt(ae)

                Else

                    y = 0.0#

                    Exit Sub
                End If


            Else

                ' -1.7E+308, near the most negative Double, marks a limit that was not computed.
                y = -1.7E+308

                Exit Sub

            End If


        Else

            ' Math.Abs again keeps the root real if the discriminant rounds below zero.
            q = -ac + aa * (n + ad + ad) + Math.Sqrt(Math.Abs((ac - aa * n) ^ 2 + 4.0# * aa * ad * u))
            q = q / (2.0# * CDbl(r) * (CDbl(r) + 1.0#))
            ab = (CDbl(r) * q) - ((CDbl(r) - 1.0#) * (1.0# - t))

            x = Math.Sqrt(Math.Abs((CDbl(r) * (q + ab))))

            If x > 0.0# Then

                x = (Math.Sqrt(s) * (ac - (CDbl(r) * n))) / x

            Else

                x = -1.7E+308

            End If


            If e = 2 Then
                m = -ac + w * (n + ad + ad) + Math.Sqrt(Math.Abs((ac - w * n) ^ 2 + 4.0# * w * ad * u))
                m = m / (2.0# * v * (v + 1.0#))
                af = (v * m) - ((v - 1.0#) * (1.0# - t))

                y = Math.Sqrt(Math.Abs((v * (m + af))))

                If y > 0.0# Then

                    y = (Math.Sqrt(s) * (ac - (v * n))) / y

                Else

                    y = -1.7E+308

                End If


            Else

                y = -1.7E+308

            End If


        End If

    End Sub


    ''' <summary>
    ''' Enumerates every split of by = CInt(r) into four cell counts and sums the probability of the
    ''' outcomes that reject. For by = 10 that is 286 outcomes.
    ''' </summary>
    Public Sub IntegrateAndReport(ByRef d As Integer, ByRef e As Integer, ByRef g As Double, ByRef i As Double, ByRef j As Double, ByRef o As Double, ByRef r As Double, ByRef x As Double, ByRef y As Double, ByRef [as] As Double, ByRef br As Double, ByRef bs As PASS_2010.PanelFrm)
        Dim ch, ci As Double
        Dim bt, bu, bv, bw, bx As Double
        Dim by As Integer = CInt(r)
        ' The log table must cover by before it is indexed in the inner loop.
        ExactOddsMath.EnsureLogTable(by)
        ' Cell probabilities must be positive. Log(0) is negative infinity, and a zero count would
        ' then turn the term into NaN.
        bw = Math.Log(o)
        bv = Math.Log(j)
        bu = Math.Log(i)
        bt = Math.Log(g)
        Dim bz, ca, cb, cc, cd, ce, cf As Integer
        ' cg is the critical value. Abs makes it the same for y and 1 - y.
        Dim cg As Double = Math.Abs(SpecialFunctions2.NormalQuantileIterative(y))
        [as] = 0.0#

        For ce = 0 To by
            bz = by - ce
            ' A progress note is written on every second value of ce only, to limit panel redraws.
            If ce Mod 2 = 0 Then
                RichTextFormatter.SetFormattedText(bs.RichTextBox_Notes, StringTable5.GetResourceId(1281481) & CStr(by) & StringTable5.GetResourceId(1281490) & CStr(ce))
            End If

            For cc = 0 To bz
                ca = bz - cc

                For cd = 0 To ca
                    cb = ca - cd
                    ' The counts go in as g, i, j, o = cb, cc, cd, ce. The limits come back in ch
                    ' and ci.
                    SolveCoexistenceBounds(d, e, cb, cc, cd, ce, x, ch, ci)
                    cf = 0

                    If e = 1 Then
                        If d = 0 Then
                            If ch < cg Then
                                cf = 1
                            End If
                        Else
                            If ch > cg Then
                                cf = 1
                            End If
                        End If
                    Else
                        ' A two-sided outcome rejects only when the two limits lie beyond cg on
                        ' opposite sides. Which limit must be positive depends on the sign of ch.
                        If ch > 0.0# Then
                            If ch >= cg And ci <= -cg Then
                                cf = 1
                            End If
                        Else
                            If ci >= cg And ch <= -cg Then
                                cf = 1
                            End If
                        End If
                    End If

                    If cf = 1 Then
                        ' Multinomial log-probability: the table term for by minus those for each
                        ' count, plus each count times its log cell probability.
                        bx = AppGlobals.ReferenceValues(by) - AppGlobals.ReferenceValues(ce) - AppGlobals.ReferenceValues(cd) - AppGlobals.ReferenceValues(cc) - AppGlobals.ReferenceValues(cb)
                        bx = bx + bw * ce + bv * cd + bu * cc + bt * cb
                        [as] = [as] + Math.Exp(bx)
                    End If
                Next
            Next
        Next

        ' br and [as] end as a complementary pair. Which of them holds the summed rejection
        ' probability depends on d and e.
        If d = 0 Then
            If e = 1 Then
                br = 1.0# - [as]
            Else
                br = [as]
                [as] = 1.0# - [as]
            End If
        Else
            br = [as]
            [as] = 1.0# - [as]
        End If

    End Sub


    Public Function ComputeComplement(ByRef d As Double, ByRef e As Integer) As Double
        Dim g As Double
        If e = 1 Then
            ' One-sided uses 1 - d and two-sided uses 1 - d/2. For d = 0.05 that is the quantile
            ' of 0.95 versus 0.975.
            g = SpecialFunctions2.NormalQuantileIterative(1.0# - d)
        Else
            g = SpecialFunctions2.NormalQuantileIterative(1.0# - d / 2.0#)
        End If
        Return g
    End Function


    Public Sub EvaluateSearchLimit(ByRef area1 As Double, ByRef area0 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef ratio As Double, ByRef alpha As Double, ByRef beta As Double,
    ByRef altHypo As Integer, ByRef binormalB As Double, ByRef fpr1 As Double, ByRef fpr2 As Double, ByRef dataType As Integer, ByRef maxIters As Integer, _
    ByRef panel As PASS_2010.PanelFrm)
        Dim segment1, segment0, root1, root0, zAlpha As Double
        zAlpha = ComputeComplement(alpha, altHypo)

        segment1 = SpecialFunctions3.MapQuantileToSegment(area1, fpr1, fpr2)

        segment0 = SpecialFunctions3.MapQuantileToSegment(area0, fpr1, fpr2)

        root1 = SpecialFunctions3.ComputeSwitchedRoot(dataType, segment1, ratio, binormalB, fpr1, fpr2, maxIters, panel)
        root0 = SpecialFunctions3.ComputeSwitchedRoot(dataType, segment0, ratio, binormalB, fpr1, fpr2, maxIters, panel)

        ' Result is 1 when the null deviation is unusable, the two mapped values coincide, or the
        ' alternative deviation is not positive.
        If root0 <= 0.0# Or segment1 = segment0 Then
            beta = 1.0#
        ElseIf root1 > 0.0# Then
            ' Standardized distance: the gap scaled by Sqrt(n1), less the critical value times
            ' the null deviation, over the alternative deviation.
            segment1 = Math.Abs(segment1 - segment0) * Math.Sqrt(n1) - (zAlpha * root0)
            segment1 = segment1 / root1

            beta = 1.0# - SpecialFunctions2.NormalCdf(segment1)
        Else
            beta = 1.0#
        End If


    End Sub
End Module
End Namespace
