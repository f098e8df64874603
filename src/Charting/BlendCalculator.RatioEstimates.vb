Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' d picks the single interval estimate to fill (0 to 6). The proportions and Woolf limits are
    ''' computed for every d.
    ''' </summary>
    Sub ComputeEstimates(ByRef d As Integer, ByRef e As ModelData.ParameterSet)

        Dim a1, b1, c1, d1 As Double
        Dim i, iter As Integer
        Dim x As Double
        Dim h As DesignTypes.MomentSums
        Dim tl As Double
        Dim zcl, z2 As Double
        Dim idum As Double
        Dim cpssing As Integer

        ' Each proportion keeps its earlier value when its denominator is zero.
        If (e.Param1 + e.Param3 > 0) Then e.Param16 = e.Param1 / (e.Param1 + e.Param3)
        If (e.Param2 + e.Param4 > 0) Then e.Param17 = e.Param4 / (e.Param2 + e.Param4)
        If (e.Param1 + e.Param2 > 0) Then e.Param18 = e.Param1 / (e.Param1 + e.Param2)
        If (e.Param3 + e.Param4 > 0) Then e.Param19 = e.Param4 / (e.Param3 + e.Param4)
        If (e.Param1 + e.Param2 + e.Param3 + e.Param4 > 0) Then e.Param20 = (e.Param1 + e.Param3) / (e.Param1 + e.Param2 + e.Param3 + e.Param4)

        If (e.Param17 <> 1) Then e.Param21 = e.Param16 / (1 - e.Param17)


        ' Param5 is split across two tails, so Param5 = 0.05 gives 1.96. Abs makes the sign of the
        ' quantile irrelevant.
        zcl = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(e.Param5 / 2))
        z2 = zcl * zcl
        x = e.Param6
        ' A correction of 0 becomes 0.5, so when Param6 is not negative, no corrected cell is zero
        ' in the ratio, log or reciprocals. Counts 10, 20, 5, 15 give 10.5*15.5/(20.5*5.5) = 1.44.
        If x = 0 Then x = 0.5
        a1 = e.Param1 + x
        b1 = e.Param2 + x
        c1 = e.Param3 + x
        d1 = e.Param4 + x

        e.Param22 = a1 / b1
        e.Param23 = c1 / d1
        e.Param24 = e.Param22 / e.Param23
        e.Param30 = System.Math.Log(e.Param24)
        e.Param34 = System.Math.Sqrt((1 / a1) + (1 / b1) + (1 / c1) + (1 / d1))
        ' Ratio times the log-scale SE gives a delta-method SE on the ratio scale.
        e.Param25 = e.Param24 * e.Param34
        e.Param31 = e.Param30 + zcl * e.Param34
        e.Param32 = e.Param30 - zcl * e.Param34
        e.Param28 = System.Math.Exp(e.Param31)
        e.Param29 = System.Math.Exp(e.Param32)

        ' Keep the Woolf limits here, because the iterative case overwrites Param28 and Param29
        ' with its own results.
        e.Param26 = e.Param28
        e.Param27 = e.Param29

        Select Case d
            Case 0
                ' These values remain when any cell is zero, because the case then computes
                ' nothing.
                e.LimitType1.Lower = -1.7E+308
                e.LimitType1.Upper = -1.7E+308
                e.LimitType1.SE = -1.7E+308
                e.LimitType1.Value = -1.7E+308
                If e.Param1 > 0 And e.Param2 > 0 And e.Param3 > 0 And e.Param4 > 0 Then

                    e.LimitType1.Value = e.Param1 / e.Param2 * e.Param4 / e.Param3
                    e.LimitType1.SE = e.LimitType1.Value * System.Math.Sqrt((1 / e.Param1) + (1 / e.Param2) + (1 / e.Param3) + (1 / e.Param4))
                    e.LimitType1.Lower = e.LimitType1.Value - System.Math.Abs(zcl) * e.LimitType1.SE
                    e.LimitType1.Upper = e.LimitType1.Value + System.Math.Abs(zcl) * e.LimitType1.SE

                    ' The ratio-scale interval can reach below zero, so it is clamped at 0.
                    If e.LimitType1.Lower < 0 Then e.LimitType1.Lower = 0
                End If

            Case 1

                e.LimitType2.Lower = -1.7E+308
                e.LimitType2.Upper = -1.7E+308
                e.LimitType2.SE = -1.7E+308
                e.LimitType2.Value = -1.7E+308

                ' Always adds 0.5, whatever Param6 is, and there is no check for zero cells.
                a1 = e.Param1 + 0.5
                b1 = e.Param2 + 0.5
                c1 = e.Param3 + 0.5
                d1 = e.Param4 + 0.5
                e.LimitType2.Value = a1 / b1 * d1 / c1
                e.LimitType2.SE = e.LimitType2.Value * System.Math.Sqrt((1 / a1) + (1 / b1) + (1 / c1) + (1 / d1))
                e.LimitType2.Lower = e.LimitType2.Value - System.Math.Abs(zcl) * e.LimitType2.SE
                e.LimitType2.Upper = e.LimitType2.Value + System.Math.Abs(zcl) * e.LimitType2.SE

                If e.LimitType2.Lower < 0 Then
                    e.LimitType2.Lower = 0
                End If

            Case 2
                e.LimitType3.Lower = -1.7E+308
                e.LimitType3.Upper = -1.7E+308
                e.LimitType3.SE = -1.7E+308
                e.LimitType3.Value = -1.7E+308

                a1 = e.Param1 + 0.5
                b1 = e.Param2 + 0.5
                c1 = e.Param3 + 0.5
                d1 = e.Param4 + 0.5
                e.LimitType3.Value = System.Math.Log(a1 / b1 * d1 / c1)
                e.LimitType3.SE = System.Math.Sqrt((1 / a1) + (1 / b1) + (1 / c1) + (1 / d1))
                e.LimitType3.Lower = e.LimitType3.Value - System.Math.Abs(zcl) * e.LimitType3.SE
                e.LimitType3.Upper = e.LimitType3.Value + System.Math.Abs(zcl) * e.LimitType3.SE

                e.LimitType3.Lower = System.Math.Exp(e.LimitType3.Lower)
                ' An upper log limit of 100 or more is reported as 99999 instead of being
                ' exponentiated.
                If e.LimitType3.Upper < 100 Then
                    e.LimitType3.Upper = System.Math.Exp(e.LimitType3.Upper)
                Else
                    e.LimitType3.Upper = 99999
                End If
                e.LimitType3.Value = System.Math.Exp(e.LimitType3.Value)


            Case 3

                With h
                    .SumCubes = e.Param1 + e.Param2
                    .Covariance = e.Param3 + e.Param1
                    .SumProducts = e.Param3 + e.Param4
                    .Correlation = e.Param4 + e.Param2
                    .Count = e.Param2 + e.Param3 + e.Param1 + e.Param4
                End With

                If e.Param3 > 0 Then
                    ' Ratio of row proportions a/(a+b) over c/(c+d). Counts 10, 20, 5, 15 give
                    ' 0.333/0.25 = 1.33. Left unchanged when c is 0.
                    e.Param35 = e.Param1 * h.SumProducts / (e.Param3 * h.SumCubes)
                End If

                iter = 100
                tl = 0.0000001
                h.SumSquares = e.Param29
                ' Newton search starting at the Woolf lower limit. It stops when the summed
                ' reciprocals times the squared corrected deviation is within 1e-7 of z squared,
                ' or after 100 passes. A pass where any root is not positive changes nothing.
                For i = 1 To iter

                    ProportionIntervals.UpdateQuadraticRoots(h)
                    If h.M2 > 0 And h.M4 > 0 And h.M3 > 0 And h.Mean > 0 Then
                        h.Total = 1 / h.M2 + 1 / h.M3 + 1 / h.M4 + 1 / h.Mean

                        h.Quartile = h.Total * Math.Pow(e.Param1 - h.M2 - 0.5, 2) - z2

                        If System.Math.Abs(h.Quartile) < tl Then
                            Exit For
                        End If

                        h.Median = 1 / (2 * (h.SumSquares - 1) ^ 2)
                        h.Median = h.Median * (h.Largest - h.Count - (h.SumSquares - 1) / h.Largest * (h.Smallest * (h.SumCubes + h.Covariance) - 2 * h.SumCubes * h.Covariance * (h.SumSquares + h.SumSquares - 1)))
                        h.Skewness = ((1 / h.M3) ^ 2) + ((1 / h.M4) ^ 2) - ((1 / h.M2) ^ 2) - ((1 / h.Mean) ^ 2)
                        h.Dispersion = h.Median * ((e.Param1 - h.M2 - 0.5) ^ 2 * h.Skewness - (2 * h.Total * (e.Param1 - h.M2 - 0.5)))


                        ' A step to zero or below restarts at a tenth of the Woolf lower limit,
                        ' which keeps the search on positive ratios.
                        h.SumSquares = h.SumSquares - (h.Quartile / h.Dispersion)

                        If h.SumSquares <= 0 Then
                            h.SumSquares = e.Param29 * 0.1
                        End If
                    End If
                Next i
                ' Written back even when the 100 passes end without meeting the tolerance.
                e.Param29 = h.SumSquares

                If h.SumSquares = 1 Then
                    e.Param37 = 1
                Else

                    ' Roots are refreshed at the final value, because the last pass may have moved
                    ' it after its roots were taken.
                    ProportionIntervals.UpdateQuadraticRoots(h)

                    If h.M4 > 0 And h.SumCubes > 0 Then
                        e.Param37 = h.M2 * h.SumProducts / (h.M4 * h.SumCubes)
                    End If
                End If

                h.SumSquares = e.Param28

                For i = 1 To iter

                    ProportionIntervals.UpdateQuadraticRoots(h)
                    If h.M2 > 0 And h.M4 > 0 And h.M3 > 0 And h.Mean > 0 Then
                        h.Total = 1 / h.M2 + 1 / h.M3 + 1 / h.M4 + 1 / h.Mean

                        ' The upper search uses +0.5 where the lower search used -0.5, so the
                        ' continuity correction goes the opposite way.
                        h.Quartile = h.Total * Math.Pow(e.Param1 - h.M2 + 0.5, 2) - z2

                        If System.Math.Abs(h.Quartile) < tl Then
                            Exit For
                        End If

                        h.Median = 1 / (2 * (h.SumSquares - 1) ^ 2)
                        h.Median = h.Median * (h.Largest - h.Count - (h.SumSquares - 1) / h.Largest * (h.Smallest * (h.SumCubes + h.Covariance) - 2 * h.SumCubes * h.Covariance * (h.SumSquares + h.SumSquares - 1)))
                        h.Skewness = ((1 / h.M3) ^ 2) + ((1 / h.M4) ^ 2) - ((1 / h.M2) ^ 2) - ((1 / h.Mean) ^ 2)
                        h.Dispersion = h.Median * ((e.Param1 - h.M2 + 0.5) ^ 2 * h.Skewness - (2 * h.Total * (e.Param1 - h.M2 + 0.5)))


                        h.SumSquares = h.SumSquares - (h.Quartile / h.Dispersion)

                        If h.SumSquares <= 0 Then
                            ' Here a non-positive step restarts just above the Woolf upper limit.
                            h.SumSquares = e.Param28 * 1.1
                        End If
                    End If
                Next i
                e.Param28 = h.SumSquares

                If h.SumSquares = 1 Then
                    e.Param36 = 1
                Else
                    ProportionIntervals.UpdateQuadraticRoots(h)
                    If h.M4 > 0 And h.SumCubes > 0 Then
                        e.Param36 = h.M2 * h.SumProducts / (h.M4 * h.SumCubes)
                    End If
                End If


            Case 4
                e.Limits.CellA = e.Param1
                e.Limits.CellB = e.Param2
                e.Limits.CellC = e.Param3
                e.Limits.CellD = e.Param4
                e.Limits.Baseline.Alpha = e.Param1
                e.Limits.Baseline.Beta = e.Param2
                e.Limits.Baseline.Gamma = e.Param3
                e.Limits.Baseline.Delta = e.Param4
                e.Limits.Alpha = e.Param5
                ConfidenceLimits.ComputeMarginals(e.Limits.Baseline)

                e.Limits.PrimaryHypothesis.HypoValue = e.Limits.ComponentDist1.Skew
                e.Limits.AltHypothesis.HypoValue = e.Limits.ComponentDist1.Skew
                ConfidenceLimits.ComputeHypothesisPair(e.Limits.Priority, e.Limits.Baseline, e.Limits.PrimaryHypothesis, e.Limits.AltHypothesis)
                cpssing = 0
                ' Only the discordant cells are used here: B successes out of B+C trials.
                ProportionIntervals.ComputeBinomialLimits(cpssing, e.Limits.Baseline.Beta, e.Limits.Baseline.Beta + e.Limits.Baseline.Gamma, e.Limits.Alpha, idum, e.Limits.LimitType1)
                cpssing = 0
                ' cpssing 0 goes with LimitType2 and 1 with LimitType11.
                ConfidenceLimits.ComputeLogOddsInterval(cpssing, e.Limits.Baseline.Beta, e.Limits.Baseline.Gamma, e.Limits.Alpha, e.Limits.LimitType2)
                cpssing = 1
                ConfidenceLimits.ComputeLogOddsInterval(cpssing, e.Limits.Baseline.Beta, e.Limits.Baseline.Gamma, e.Limits.Alpha, e.Limits.LimitType11)

            Case 5
                ExactOddsMath.ComputeOddsRatioLimits(e.Param5, e.Param1, e.Param2, e.Param3, e.Param4, e.LimitType4.Lower, e.LimitType4.Upper)

                ' LimitType3.Value is set in this routine only when d is 2, so here it carries
                ' whatever an earlier call left.
                e.LimitType4.Value = e.LimitType3.Value
                e.LimitType4.SE = -1.7E+308

            Case 6

                e.LimitType5.Lower = -1.7E+308
                e.LimitType5.Upper = -1.7E+308
                e.LimitType5.SE = -1.7E+308
                e.LimitType5.Value = -1.7E+308
                If e.Param1 > 0 And e.Param2 > 0 And e.Param3 > 0 And e.Param4 > 0 Then

                    e.LimitType5.Value = System.Math.Log(e.Param1 / e.Param2 * e.Param4 / e.Param3)

                    a1 = e.Param1 + e.Param4
                    b1 = e.Param3 + e.Param2
                    c1 = e.Param1 * e.Param4
                    d1 = e.Param3 * e.Param2

                    ' Variance of the log ratio built from the sums a+d and b+c and the products
                    ' ad and bc. For counts 10, 20, 5, 15 it is 25/300 + 6250/30000 + 25/200 =
                    ' 0.417, so SE = 0.645 around log 1.5.
                    e.LimitType5.SE = a1 / (2 * c1) + (a1 * d1 + b1 * c1) / (2 * c1 * d1) + (b1 * d1) / (2 * d1 * d1)
                    e.LimitType5.SE = System.Math.Sqrt(e.LimitType5.SE)
                    e.LimitType5.Lower = e.LimitType5.Value - System.Math.Abs(zcl) * e.LimitType5.SE
                    e.LimitType5.Upper = e.LimitType5.Value + System.Math.Abs(zcl) * e.LimitType5.SE

                    e.LimitType5.Lower = System.Math.Exp(e.LimitType5.Lower)
                    If e.LimitType5.Upper < 100 Then
                        e.LimitType5.Upper = System.Math.Exp(e.LimitType5.Upper)
                    Else
                        e.LimitType5.Upper = 99999
                    End If
                    e.LimitType5.Value = System.Math.Exp(e.LimitType5.Value)

                End If

        End Select
    End Sub

End Module
End Namespace
