' Fills a ParameterSet from the four cell counts in Param1 to Param4 and the value in Param5. Each
' call first derives row, column and overall proportions and a continuity-corrected log-scale
' ratio with its limits. estimateType then picks one further interval to write. Cases 0, 1, 2 and
' 6 compute their limits inline from the counts and zcl. Case 3 refines the ratio limits by Newton
' iteration over a MomentSums record that ProportionIntervals.UpdateQuadraticRoots refreshes on
' each pass, and cases 4 and 5 hand the counts to ConfidenceLimits, ProportionIntervals and
' ExactOddsMath.
Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' estimateType picks the single interval estimate to fill (0 to 6). The proportions and Woolf
    ''' limits are computed for every estimateType.
    ''' </summary>
    Sub ComputeEstimates(ByRef estimateType As Integer, ByRef estimates As ModelData.ParameterSet)

        ' a1 to d1 are reused: first as the counts plus correction, then overwritten with counts
        ' plus 0.5 in cases 1 and 2, and with sums and products of counts in case 6.
        Dim a1, b1, c1, d1 As Double
        Dim i, iter As Integer
        Dim correction As Double
        Dim h As DesignTypes.MomentSums
        Dim tolerance As Double
        Dim zcl, z2 As Double
        Dim idum As Double
        Dim cpssing As Integer

        ' Each proportion is written only when its denominator is positive, so a zero margin
        ' leaves the field's earlier value. With counts 10, 20, 5, 40 the five results are 10/15,
        ' 40/60, 10/30, 40/45 and 15/75.
        If (estimates.Param1 + estimates.Param3 > 0) Then estimates.Param16 = estimates.Param1 / (estimates.Param1 + estimates.Param3)
        If (estimates.Param2 + estimates.Param4 > 0) Then estimates.Param17 = estimates.Param4 / (estimates.Param2 + estimates.Param4)
        If (estimates.Param1 + estimates.Param2 > 0) Then estimates.Param18 = estimates.Param1 / (estimates.Param1 + estimates.Param2)
        If (estimates.Param3 + estimates.Param4 > 0) Then estimates.Param19 = estimates.Param4 / (estimates.Param3 + estimates.Param4)
        If (estimates.Param1 + estimates.Param2 + estimates.Param3 + estimates.Param4 > 0) Then estimates.Param20 = (estimates.Param1 + estimates.Param3) / (estimates.Param1 + estimates.Param2 + estimates.Param3 + estimates.Param4)

        If (estimates.Param17 <> 1) Then estimates.Param21 = estimates.Param16 / (1 - estimates.Param17)


        ' zcl multiplies every standard error below, and z2 is the squared target that case 3
        ' drives its Newton iterations toward.
        zcl = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(estimates.Param5 / 2))
        z2 = zcl * zcl
        correction = estimates.Param6
        ' A correction of zero falls back to 0.5, which keeps b1 and c1 positive for the divisions
        ' that follow when counts are zero and no correction is supplied.
        If correction = 0 Then correction = 0.5
        a1 = estimates.Param1 + correction
        b1 = estimates.Param2 + correction
        c1 = estimates.Param3 + correction
        d1 = estimates.Param4 + correction

        ' For counts 10, 20, 5, 40 and correction 0.5, Param22 = 10.5/20.5 and Param23 = 5.5/40.5,
        ' so Param24 = 425.25/112.75 = 3.77 and its log Param30 = 1.33.
        estimates.Param22 = a1 / b1
        estimates.Param23 = c1 / d1
        estimates.Param24 = estimates.Param22 / estimates.Param23
        estimates.Param30 = System.Math.Log(estimates.Param24)
        ' Same example: the reciprocals sum to 0.3505, giving 0.592. With zcl of 1.96, the log
        ' limits are 1.33 ± 1.16, so Param28 = 12.0 and Param29 = 1.18.
        estimates.Param34 = System.Math.Sqrt((1 / a1) + (1 / b1) + (1 / c1) + (1 / d1))
        estimates.Param25 = estimates.Param24 * estimates.Param34
        estimates.Param31 = estimates.Param30 + zcl * estimates.Param34
        estimates.Param32 = estimates.Param30 - zcl * estimates.Param34
        estimates.Param28 = System.Math.Exp(estimates.Param31)
        estimates.Param29 = System.Math.Exp(estimates.Param32)

        ' Param26 and Param27 keep these limits after case 3 overwrites Param28 and Param29 with
        ' its iterated values.
        estimates.Param26 = estimates.Param28
        estimates.Param27 = estimates.Param29

        ' There is no Case Else, so any other estimateType leaves only the fields computed above.
        Select Case estimateType
            Case 0
                ' MinDoubleLimit marks the result as not computed and stays in place when any
                ' count is zero.
                estimates.LimitType1.Lower = AppGlobals.MinDoubleLimit
                estimates.LimitType1.Upper = AppGlobals.MinDoubleLimit
                estimates.LimitType1.SE = AppGlobals.MinDoubleLimit
                estimates.LimitType1.Value = AppGlobals.MinDoubleLimit
                If estimates.Param1 > 0 And estimates.Param2 > 0 And estimates.Param3 > 0 And estimates.Param4 > 0 Then

                    ' With counts 10, 20, 5, 40 the value is 4 and the SE is 4·√0.375 = 2.45. With
                    ' zcl of 1.96 the lower limit 4 − 4.80 is negative and is clamped to 0 below,
                    ' and the upper limit is 8.80.
                    estimates.LimitType1.Value = estimates.Param1 / estimates.Param2 * estimates.Param4 / estimates.Param3
                    estimates.LimitType1.SE = estimates.LimitType1.Value * System.Math.Sqrt((1 / estimates.Param1) + (1 / estimates.Param2) + (1 / estimates.Param3) + (1 / estimates.Param4))
                    estimates.LimitType1.Lower = estimates.LimitType1.Value - System.Math.Abs(zcl) * estimates.LimitType1.SE
                    estimates.LimitType1.Upper = estimates.LimitType1.Value + System.Math.Abs(zcl) * estimates.LimitType1.SE

                    If estimates.LimitType1.Lower < 0 Then estimates.LimitType1.Lower = 0
                End If

            Case 1

                estimates.LimitType2.Lower = AppGlobals.MinDoubleLimit
                estimates.LimitType2.Upper = AppGlobals.MinDoubleLimit
                estimates.LimitType2.SE = AppGlobals.MinDoubleLimit
                estimates.LimitType2.Value = AppGlobals.MinDoubleLimit

                ' This case always adds 0.5 and ignores Param6, so no positivity check is needed
                ' before dividing.
                a1 = estimates.Param1 + 0.5
                b1 = estimates.Param2 + 0.5
                c1 = estimates.Param3 + 0.5
                d1 = estimates.Param4 + 0.5
                estimates.LimitType2.Value = a1 / b1 * d1 / c1
                estimates.LimitType2.SE = estimates.LimitType2.Value * System.Math.Sqrt((1 / a1) + (1 / b1) + (1 / c1) + (1 / d1))
                estimates.LimitType2.Lower = estimates.LimitType2.Value - System.Math.Abs(zcl) * estimates.LimitType2.SE
                estimates.LimitType2.Upper = estimates.LimitType2.Value + System.Math.Abs(zcl) * estimates.LimitType2.SE

                If estimates.LimitType2.Lower < 0 Then
                    estimates.LimitType2.Lower = 0
                End If

            Case 2
                estimates.LimitType3.Lower = AppGlobals.MinDoubleLimit
                estimates.LimitType3.Upper = AppGlobals.MinDoubleLimit
                estimates.LimitType3.SE = AppGlobals.MinDoubleLimit
                estimates.LimitType3.Value = AppGlobals.MinDoubleLimit

                a1 = estimates.Param1 + 0.5
                b1 = estimates.Param2 + 0.5
                c1 = estimates.Param3 + 0.5
                d1 = estimates.Param4 + 0.5
                ' The ratio, its limits and the SE are built on the log scale, and only the limits
                ' and value are exponentiated afterwards.
                estimates.LimitType3.Value = System.Math.Log(a1 / b1 * d1 / c1)
                estimates.LimitType3.SE = System.Math.Sqrt((1 / a1) + (1 / b1) + (1 / c1) + (1 / d1))
                estimates.LimitType3.Lower = estimates.LimitType3.Value - System.Math.Abs(zcl) * estimates.LimitType3.SE
                estimates.LimitType3.Upper = estimates.LimitType3.Value + System.Math.Abs(zcl) * estimates.LimitType3.SE

                estimates.LimitType3.Lower = System.Math.Exp(estimates.LimitType3.Lower)
                ' A log upper limit of 100 or more is reported as 99999 instead of being
                ' exponentiated; the lower limit has no such cap.
                If estimates.LimitType3.Upper < 100 Then
                    estimates.LimitType3.Upper = System.Math.Exp(estimates.LimitType3.Upper)
                Else
                    estimates.LimitType3.Upper = 99999
                End If
                ' Value is exponentiated last because the limits above were computed from its log
                ' form.
                estimates.LimitType3.Value = System.Math.Exp(estimates.LimitType3.Value)


            Case 3

                ' These MomentSums fields hold the margins: a+b, a+c, c+d, b+d and the total, in
                ' that order.
                With h
                    .SumCubes = estimates.Param1 + estimates.Param2
                    .Covariance = estimates.Param3 + estimates.Param1
                    .SumProducts = estimates.Param3 + estimates.Param4
                    .Correlation = estimates.Param4 + estimates.Param2
                    .Count = estimates.Param2 + estimates.Param3 + estimates.Param1 + estimates.Param4
                End With

                ' Param35 is (a/(a+b)) / (c/(c+d)): for the example counts, 10·45/(5·30) = 3.0. It
                ' is left unchanged when c is zero.
                If estimates.Param3 > 0 Then
                    estimates.Param35 = estimates.Param1 * h.SumProducts / (estimates.Param3 * h.SumCubes)
                End If

                ' Up to 100 Newton steps on SumSquares. The loop exits early once Quartile is
                ' within 1e-7 of zero, and otherwise keeps the value after the last pass.
                iter = 100
                tolerance = 0.0000001
                ' The search for the lower limit starts from the Woolf lower limit computed
                ' earlier.
                h.SumSquares = estimates.Param29
                For i = 1 To iter

                    ' Each pass calls UpdateQuadraticRoots before reading M2, M3, M4, Mean,
                    ' Largest and Smallest, so those values always follow the current SumSquares.
                    ProportionIntervals.UpdateQuadraticRoots(h)
                    ' If any of the four values is not positive, the pass does nothing and
                    ' SumSquares stays the same for the rest of the loop.
                    If h.M2 > 0 And h.M4 > 0 And h.M3 > 0 And h.Mean > 0 Then
                        h.Total = 1 / h.M2 + 1 / h.M3 + 1 / h.M4 + 1 / h.Mean

                        ' Quartile is zero when Total times the squared gap between a and M2, less
                        ' 0.5, equals z2; the lower search uses −0.5 and the upper search uses
                        ' +0.5.
                        h.Quartile = h.Total * Math.Pow(estimates.Param1 - h.M2 - 0.5, 2) - z2

                        If System.Math.Abs(h.Quartile) < tolerance Then
                            Exit For
                        End If

                        ' Median, Skewness and Dispersion together form the slope of Quartile that
                        ' divides the Newton step.
                        h.Median = 1 / (2 * (h.SumSquares - 1) ^ 2)
                        h.Median = h.Median * (h.Largest - h.Count - (h.SumSquares - 1) / h.Largest * (h.Smallest * (h.SumCubes + h.Covariance) - 2 * h.SumCubes * h.Covariance * (h.SumSquares + h.SumSquares - 1)))
                        h.Skewness = ((1 / h.M3) ^ 2) + ((1 / h.M4) ^ 2) - ((1 / h.M2) ^ 2) - ((1 / h.Mean) ^ 2)
                        h.Dispersion = h.Median * ((estimates.Param1 - h.M2 - 0.5) ^ 2 * h.Skewness - (2 * h.Total * (estimates.Param1 - h.M2 - 0.5)))


                        h.SumSquares = h.SumSquares - (h.Quartile / h.Dispersion)

                        ' A step that would make SumSquares zero or negative restarts it at one
                        ' tenth of the Woolf lower limit.
                        If h.SumSquares <= 0 Then
                            h.SumSquares = estimates.Param29 * 0.1
                        End If
                    End If
                Next i
                ' Param29 now holds the iterated lower limit in place of the Woolf value.
                estimates.Param29 = h.SumSquares

                ' SumSquares exactly 1 gives a result of 1 directly, without calling
                ' UpdateQuadraticRoots.
                If h.SumSquares = 1 Then
                    estimates.Param37 = 1
                Else

                    ProportionIntervals.UpdateQuadraticRoots(h)

                    If h.M4 > 0 And h.SumCubes > 0 Then
                        estimates.Param37 = h.M2 * h.SumProducts / (h.M4 * h.SumCubes)
                    End If
                End If

                ' The second search starts from the Woolf upper limit and uses +0.5. It reuses h,
                ' whose fields are refreshed on its first pass.
                h.SumSquares = estimates.Param28

                For i = 1 To iter

                    ProportionIntervals.UpdateQuadraticRoots(h)
                    If h.M2 > 0 And h.M4 > 0 And h.M3 > 0 And h.Mean > 0 Then
                        h.Total = 1 / h.M2 + 1 / h.M3 + 1 / h.M4 + 1 / h.Mean

                        h.Quartile = h.Total * Math.Pow(estimates.Param1 - h.M2 + 0.5, 2) - z2

                        If System.Math.Abs(h.Quartile) < tolerance Then
                            Exit For
                        End If

                        h.Median = 1 / (2 * (h.SumSquares - 1) ^ 2)
                        h.Median = h.Median * (h.Largest - h.Count - (h.SumSquares - 1) / h.Largest * (h.Smallest * (h.SumCubes + h.Covariance) - 2 * h.SumCubes * h.Covariance * (h.SumSquares + h.SumSquares - 1)))
                        h.Skewness = ((1 / h.M3) ^ 2) + ((1 / h.M4) ^ 2) - ((1 / h.M2) ^ 2) - ((1 / h.Mean) ^ 2)
                        h.Dispersion = h.Median * ((estimates.Param1 - h.M2 + 0.5) ^ 2 * h.Skewness - (2 * h.Total * (estimates.Param1 - h.M2 + 0.5)))


                        h.SumSquares = h.SumSquares - (h.Quartile / h.Dispersion)

                        ' A non-positive step here restarts at 1.1 times the Woolf upper limit.
                        If h.SumSquares <= 0 Then
                            h.SumSquares = estimates.Param28 * 1.1
                        End If
                    End If
                Next i
                estimates.Param28 = h.SumSquares

                If h.SumSquares = 1 Then
                    estimates.Param36 = 1
                Else
                    ProportionIntervals.UpdateQuadraticRoots(h)
                    If h.M4 > 0 And h.SumCubes > 0 Then
                        estimates.Param36 = h.M2 * h.SumProducts / (h.M4 * h.SumCubes)
                    End If
                End If


            Case 4
                ' The counts are copied both to the Cell fields and to Baseline, which
                ' ComputeMarginals and the later calls read.
                estimates.Limits.CellA = estimates.Param1
                estimates.Limits.CellB = estimates.Param2
                estimates.Limits.CellC = estimates.Param3
                estimates.Limits.CellD = estimates.Param4
                estimates.Limits.Baseline.Alpha = estimates.Param1
                estimates.Limits.Baseline.Beta = estimates.Param2
                estimates.Limits.Baseline.Gamma = estimates.Param3
                estimates.Limits.Baseline.Delta = estimates.Param4
                estimates.Limits.Alpha = estimates.Param5
                ConfidenceLimits.ComputeMarginals(estimates.Limits.Baseline)

                ' Both hypotheses get the same HypoValue, taken from ComponentDist1.Skew after
                ' ComputeMarginals has run.
                estimates.Limits.PrimaryHypothesis.HypoValue = estimates.Limits.ComponentDist1.Skew
                estimates.Limits.AltHypothesis.HypoValue = estimates.Limits.ComponentDist1.Skew
                ConfidenceLimits.ComputeHypothesisPair(estimates.Limits.Priority, estimates.Limits.Baseline, estimates.Limits.PrimaryHypothesis, estimates.Limits.AltHypothesis)
                cpssing = 0
                ' The binomial limits use only b successes out of b+c trials, and they are written
                ' to Limits.LimitType1, not to estimates.LimitType1.
                ProportionIntervals.ComputeBinomialLimits(cpssing, estimates.Limits.Baseline.Beta, estimates.Limits.Baseline.Beta + estimates.Limits.Baseline.Gamma, estimates.Limits.Alpha, idum, estimates.Limits.LimitType1)
                cpssing = 0
                ' cpssing 0 goes with LimitType2 and 1 with LimitType11.
                ConfidenceLimits.ComputeLogOddsInterval(cpssing, estimates.Limits.Baseline.Beta, estimates.Limits.Baseline.Gamma, estimates.Limits.Alpha, estimates.Limits.LimitType2)
                cpssing = 1
                ConfidenceLimits.ComputeLogOddsInterval(cpssing, estimates.Limits.Baseline.Beta, estimates.Limits.Baseline.Gamma, estimates.Limits.Alpha, estimates.Limits.LimitType11)

            Case 5
                ' The exact routine writes LimitType4.Lower and Upper directly from Param5 and the
                ' four counts.
                ExactOddsMath.ComputeOddsRatioLimits(estimates.Param5, estimates.Param1, estimates.Param2, estimates.Param3, estimates.Param4, estimates.LimitType4.Lower, estimates.LimitType4.Upper)

                ' LimitType3.Value is set in this routine only when estimateType is 2, so here it
                ' carries whatever an earlier call left.
                estimates.LimitType4.Value = estimates.LimitType3.Value
                ' SE is set to the not-computed sentinel because this case produces no standard
                ' error.
                estimates.LimitType4.SE = AppGlobals.MinDoubleLimit

            Case 6

                estimates.LimitType5.Lower = AppGlobals.MinDoubleLimit
                estimates.LimitType5.Upper = AppGlobals.MinDoubleLimit
                estimates.LimitType5.SE = AppGlobals.MinDoubleLimit
                estimates.LimitType5.Value = AppGlobals.MinDoubleLimit
                If estimates.Param1 > 0 And estimates.Param2 > 0 And estimates.Param3 > 0 And estimates.Param4 > 0 Then

                    ' This requires all counts positive; with 10, 20, 5, 40 the value is ln 4 =
                    ' 1.386.
                    estimates.LimitType5.Value = System.Math.Log(estimates.Param1 / estimates.Param2 * estimates.Param4 / estimates.Param3)

                    ' a1 and b1 are the diagonal and off-diagonal sums, and c1 and d1 are the
                    ' matching products.
                    a1 = estimates.Param1 + estimates.Param4
                    b1 = estimates.Param3 + estimates.Param2
                    c1 = estimates.Param1 * estimates.Param4
                    d1 = estimates.Param3 * estimates.Param2

                    ' Example: a1=50, b1=25, c1=400, d1=100 gives 0.0625 + 0.1875 + 0.125 = 0.375,
                    ' so the SE is 0.612. The log limits are 1.386 ± 1.20 for zcl of 1.96.
                    estimates.LimitType5.SE = a1 / (2 * c1) + (a1 * d1 + b1 * c1) / (2 * c1 * d1) + (b1 * d1) / (2 * d1 * d1)
                    estimates.LimitType5.SE = System.Math.Sqrt(estimates.LimitType5.SE)
                    estimates.LimitType5.Lower = estimates.LimitType5.Value - System.Math.Abs(zcl) * estimates.LimitType5.SE
                    estimates.LimitType5.Upper = estimates.LimitType5.Value + System.Math.Abs(zcl) * estimates.LimitType5.SE

                    estimates.LimitType5.Lower = System.Math.Exp(estimates.LimitType5.Lower)
                    ' As in case 2, a log upper limit of 100 or more becomes 99999, and Value is
                    ' exponentiated only after both limits.
                    If estimates.LimitType5.Upper < 100 Then
                        estimates.LimitType5.Upper = System.Math.Exp(estimates.LimitType5.Upper)
                    Else
                        estimates.LimitType5.Upper = 99999
                    End If
                    estimates.LimitType5.Value = System.Math.Exp(estimates.LimitType5.Value)

                End If

        End Select
    End Sub

End Module
End Namespace
