Namespace Charting
Module CoexistenceSolver

    ''' <summary>
    ''' Leaves firstScore and secondScore unchanged when the table total or margin is zero.
    ''' Otherwise firstScore is the first score limit and secondScore the second, and secondScore is
    ''' -1.7E+308 when altHypo is not 2.
    ''' </summary>
    Public Sub SolveCoexistenceBounds(ByRef method As Integer, ByRef altHypo As Integer, ByRef count11 As Integer, ByRef count12 As Integer, ByRef count21 As Integer, ByRef count22 As Integer, ByRef margin As Double, ByRef firstScore As Double, ByRef secondScore As Double)

        Dim at, propDiff, h, l, m, p As Double
        Dim col2Prop, q, total, prop11, prop12, inverseMargin, inverseMarginSq, marginSq, ab, row2Prop, prop21, ae, af As Double
        Dim b As Integer

        ' total is the table total, and every proportion below is divided by it.
        total = CDbl(count11 + count12 + count21 + count22)

        If (total = 0.0# Or margin = 0.0#) Then
            Exit Sub
        End If


        ' With both off-diagonal counts zero, the fixed pair 100 and -100 is returned in place of
        ' a score.
        If ((count21 = 0) And (count12 = 0)) Then
            firstScore = 100.0#
            secondScore = -100.0#

            Exit Sub
        End If


        If ((count12 = 0) And (count21 = b)) Then
            If (altHypo = 2) Then
                firstScore = 0.0#
                secondScore = 0.0#
            Else
                firstScore = 100.0#
                secondScore = -100.0#
            End If

            Exit Sub
        End If


        If ((count21 = 0) And (count12 = b)) Then
            firstScore = 0.0#
            secondScore = 0.0#

            Exit Sub
        End If


        ' margin is nonzero here because of the exit above, so 1/margin is finite.
        inverseMargin = 1.0# / margin
        inverseMarginSq = inverseMargin * inverseMargin
        marginSq = margin * margin

        '
        '        SET STARTING VALUES
        '
        prop11 = count11 / total
        prop21 = count21 / total

        prop12 = count12 / total

        row2Prop = (count21 + count22) / total
        col2Prop = (count12 + count22) / total

        If method = 0 Then

            propDiff = prop21 - prop12
            q = -propDiff * (1.0# - CDbl(margin)) - 2.0# * (prop12 + margin)
            m = -propDiff * (1.0# + CDbl(margin)) - 2.0# * (prop12 - margin)
            af = CDbl(margin) * (1.0# + CDbl(margin)) * prop12
            ae = -CDbl(margin) * (1.0# - CDbl(margin)) * prop12
            ' Math.Abs keeps Sqrt defined when rounding makes the discriminant slightly negative.
            ab = ((-q + Math.Sqrt(Math.Abs((q * q) - (8.0# * af)))) / 4.0#)

            at = ab - margin
            p = ((-m + Math.Sqrt(Math.Abs((m * m) - (8.0# * ae)))) / 4.0#)

            l = p + margin

            h = (ab + at - marginSq) / total
            ae = p + l - marginSq
            ae = ae / total

            If h > 0.0# Then

                firstScore = (propDiff + CDbl(margin)) / Math.Sqrt(h)

            Else

                firstScore = 0.0#

            End If


            If altHypo = 2 Then
                If ae > 0.0# Then

                    secondScore = (propDiff - CDbl(margin)) / Math.Sqrt(ae)

                Else

                    secondScore = 0.0#

                    Exit Sub
                End If


            Else

                ' -1.7E+308, near the most negative Double, marks a limit that was not computed.
                secondScore = AppGlobals.MinDoubleLimit

                Exit Sub

            End If


        Else

            ' Math.Abs again keeps the root real if the discriminant rounds below zero.
            q = -row2Prop + marginSq * (col2Prop + prop21 + prop21) + Math.Sqrt(Math.Abs((row2Prop - marginSq * col2Prop) ^ 2 + 4.0# * marginSq * prop21 * prop12))
            q = q / (2.0# * CDbl(margin) * (CDbl(margin) + 1.0#))
            ab = (CDbl(margin) * q) - ((CDbl(margin) - 1.0#) * (1.0# - prop11))

            firstScore = Math.Sqrt(Math.Abs((CDbl(margin) * (q + ab))))

            If firstScore > 0.0# Then

                firstScore = (Math.Sqrt(total) * (row2Prop - (CDbl(margin) * col2Prop))) / firstScore

            Else

                firstScore = AppGlobals.MinDoubleLimit

            End If


            If altHypo = 2 Then
                m = -row2Prop + inverseMarginSq * (col2Prop + prop21 + prop21) + Math.Sqrt(Math.Abs((row2Prop - inverseMarginSq * col2Prop) ^ 2 + 4.0# * inverseMarginSq * prop21 * prop12))
                m = m / (2.0# * inverseMargin * (inverseMargin + 1.0#))
                af = (inverseMargin * m) - ((inverseMargin - 1.0#) * (1.0# - prop11))

                secondScore = Math.Sqrt(Math.Abs((inverseMargin * (m + af))))

                If secondScore > 0.0# Then

                    secondScore = (Math.Sqrt(total) * (row2Prop - (inverseMargin * col2Prop))) / secondScore

                Else

                    secondScore = AppGlobals.MinDoubleLimit

                End If


            Else

                secondScore = AppGlobals.MinDoubleLimit

            End If


        End If

    End Sub


    ''' <summary>
    ''' Enumerates every split of totalCount = CInt(sampleSize) into four cell counts and sums the
    ''' probability of the outcomes that reject. For totalCount = 10 that is 286 outcomes.
    ''' </summary>
    Public Sub IntegrateAndReport(ByRef method As Integer, ByRef altHypo As Integer, ByRef prob11 As Double, ByRef prob12 As Double, ByRef prob21 As Double, ByRef prob22 As Double, ByRef sampleSize As Double, ByRef margin As Double, ByRef alpha As Double, ByRef [as] As Double, ByRef br As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim firstScore, secondScore As Double
        Dim logProb11, logProb12, logProb21, logProb22, logTerm As Double
        Dim totalCount As Integer = CInt(sampleSize)
        ' The log table must cover totalCount before it is indexed in the inner loop.
        ExactOddsMath.EnsureLogTable(totalCount)
        ' Cell probabilities must be positive. Log(0) is negative infinity, and a zero count would
        ' then turn the term into NaN.
        logProb22 = Math.Log(prob22)
        logProb21 = Math.Log(prob21)
        logProb12 = Math.Log(prob12)
        logProb11 = Math.Log(prob11)
        Dim bz, ca, count11, count12, count21, count22, rejected As Integer
        ' Abs makes the critical value the same for alpha and 1 - alpha.
        Dim criticalValue As Double = Math.Abs(SpecialFunctions2.NormalQuantileIterative(alpha))
        [as] = 0.0#

        For count22 = 0 To totalCount
            bz = totalCount - count22
            ' A progress note is written on every second value of count22 only, to limit panel
            ' redraws.
            If count22 Mod 2 = 0 Then
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1281481) & CStr(totalCount) & StringTable5.GetResourceId(1281490) & CStr(count22))
            End If

            For count12 = 0 To bz
                ca = bz - count12

                For count21 = 0 To ca
                    count11 = ca - count21
                    ' The counts go in as count11, count12, count21, count22. The limits come back
                    ' in firstScore and secondScore.
                    SolveCoexistenceBounds(method, altHypo, count11, count12, count21, count22, margin, firstScore, secondScore)
                    rejected = 0

                    If altHypo = 1 Then
                        If method = 0 Then
                            If firstScore < criticalValue Then
                                rejected = 1
                            End If
                        Else
                            If firstScore > criticalValue Then
                                rejected = 1
                            End If
                        End If
                    Else
                        ' A two-sided outcome rejects only when the two limits lie beyond
                        ' criticalValue on opposite sides. Which limit must be positive depends on
                        ' the sign of firstScore.
                        If firstScore > 0.0# Then
                            If firstScore >= criticalValue And secondScore <= -criticalValue Then
                                rejected = 1
                            End If
                        Else
                            If secondScore >= criticalValue And firstScore <= -criticalValue Then
                                rejected = 1
                            End If
                        End If
                    End If

                    If rejected = 1 Then
                        ' Multinomial log-probability: the table term for totalCount minus those for
                        ' each count, plus each count times its log cell probability.
                        logTerm = AppGlobals.ReferenceValues(totalCount) - AppGlobals.ReferenceValues(count22) - AppGlobals.ReferenceValues(count21) - AppGlobals.ReferenceValues(count12) - AppGlobals.ReferenceValues(count11)
                        logTerm = logTerm + logProb22 * count22 + logProb21 * count21 + logProb12 * count12 + logProb11 * count11
                        [as] = [as] + Math.Exp(logTerm)
                    End If
                Next
            Next
        Next

        ' br and [as] end as a complementary pair. Which of them holds the summed rejection
        ' probability depends on method and altHypo.
        If method = 0 Then
            If altHypo = 1 Then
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


    Public Function ComputeComplement(ByRef alpha As Double, ByRef altHypo As Integer) As Double
        Dim zAlpha As Double
        If altHypo = 1 Then
            ' One-sided uses 1 - alpha and two-sided uses 1 - alpha/2. For alpha = 0.05 that is the
            ' quantile of 0.95 versus 0.975.
            zAlpha = SpecialFunctions2.NormalQuantileIterative(1.0# - alpha)
        Else
            zAlpha = SpecialFunctions2.NormalQuantileIterative(1.0# - alpha / 2.0#)
        End If
        Return zAlpha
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
