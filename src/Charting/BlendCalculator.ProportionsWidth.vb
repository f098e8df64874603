' Turns two group proportions and sizes into a two-by-two table of event and non-event counts. It
' asks ComputeDifferenceInterval for confidence limits on the difference of proportions, then
' reduces those limits to a single distance. The table is filled into results first because every
' interval call reads its four cells from there. settings.Maximum picks how the confidence level
' becomes a probability and which distance is taken, while settings.Position picks the method code
' and the results field that receives the interval. The distance ends up in both reportedDistance
' and searchDistance, and the limits and probability go back to the caller through their ByRef
' parameters.
Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' Only confidenceLevel, n1, n2, p1, p2, settings and results are read; probability,
    ''' upperLimit, lowerLimit, distanceToLimit, reportedDistance and searchDistance are written
    ''' back to the caller.
    ''' </summary>
    Public Sub ComputeBlend(ByRef analysisType As Integer, ByRef confidenceLevel As Double, ByRef probability As Double, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef value6 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef value9 As Double, ByRef p1 As Double, ByRef p2 As Double, ByRef value12 As Double, ByRef distanceToLimit As Double, ByRef value14 As Double, ByRef value15 As Double, ByRef value16 As Double, ByRef reportedDistance As Double, ByRef searchDistance As Double, ByRef value19 As Double, ByRef value20 As Double, ByRef settings As SolverOptions, ByRef results As AnalysisOutput, ByRef panel As PASS_2010.PanelFrm)

        ' Group one's counts are p1 times n1 events and the rest non-events, so p1 = 0.6 with n1 =
        ' 50 gives 30 and 20; the counts stay fractional when p1 * n1 is not whole.
        results.Mode = p1 * n1
        results.Range = (1.0# - p1) * n1
        ' Same split for group two; p2 = 0.4 with n2 = 50 gives 20 events and 30 non-events.
        results.Dispersion = p2 * n2
        results.Deviation = (1.0# - p2) * n2
        ' The same four cells are mirrored into guardianangel in table order: group one events,
        ' group one non-events, group two events, group two non-events.
        results.guardianangel.Param1 = results.Mode
        results.guardianangel.Param2 = results.Range
        results.guardianangel.Param3 = results.Dispersion
        results.guardianangel.Param4 = results.Deviation
        results.ColumnOneTotal = n1
        results.ColumnTwoTotal = n2
        ' Row and grand totals; with the example above these are 50 events, 50 non-events and 100
        ' in all.
        results.TotalEvents = results.Mode + results.Dispersion
        results.TotalNonEvents = results.Range + results.Deviation
        results.Epsilon = results.ColumnOneTotal + results.ColumnTwoTotal
        results.Maximum = p1
        results.Median = p2
        ' Pooled proportion of events over both groups, 50 / 100 = 0.5 in the example; when n1 +
        ' n2 is zero this Double division yields NaN rather than throwing.
        results.Variance = (results.Mode + results.Dispersion) / (results.ColumnOneTotal + results.ColumnTwoTotal)

        Dim difference As Double

        ' settings.Maximum chooses the side. 0 gives two limits and the full width, 1 measures
        ' from the observed difference up to the upper limit, and any other value measures from
        ' the lower limit up to that difference.
        Select Case settings.Maximum
            Case 0
                ' The two-sided case splits the leftover confidence across both tails, so a level
                ' of 0.95 becomes 0.975 before the quantile call.
                probability = 1.0# - (1.0# - confidenceLevel) / 2.0#
                ' Math.Abs keeps the multiplier positive whichever sign the quantile routine
                ' returns.
                results.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                ' Position maps to the method code passed to ComputeDifferenceInterval (0 to 3, 1
                ' to 103, 2 to 203, 3 to 2, 4 to 9, 5 to 1, 6 to 0), and each code writes into its
                ' own CaseNResult field, so results of different methods are kept apart. Any other
                ' Position calls nothing and leaves upperLimit and lowerLimit holding what the
                ' caller passed in.
                Select Case settings.Position
                    Case 0
                        ComputeDifferenceInterval(3, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case3Result)
                        upperLimit = results.Case3Result.Upper
                        lowerLimit = results.Case3Result.Lower
                    Case 1
                        ComputeDifferenceInterval(103, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case103Result)
                        upperLimit = results.Case103Result.Upper
                        lowerLimit = results.Case103Result.Lower
                    Case 2
                        ComputeDifferenceInterval(203, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case203Result)
                        upperLimit = results.Case203Result.Upper
                        lowerLimit = results.Case203Result.Lower
                    Case 3
                        ComputeDifferenceInterval(2, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case2Result)
                        upperLimit = results.Case2Result.Upper
                        lowerLimit = results.Case2Result.Lower
                    Case 4
                        ComputeDifferenceInterval(9, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case9Result)
                        upperLimit = results.Case9Result.Upper
                        lowerLimit = results.Case9Result.Lower
                    Case 5
                        ComputeDifferenceInterval(1, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case1Result)
                        upperLimit = results.Case1Result.Upper
                        lowerLimit = results.Case1Result.Lower
                    Case 6
                        ComputeDifferenceInterval(0, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case0Result)
                        upperLimit = results.Case0Result.Upper
                        lowerLimit = results.Case0Result.Lower
                End Select
                ' Full interval width; limits of 0.4 and 0.0 give 0.4.
                distanceToLimit = upperLimit - lowerLimit

            Case 1
                ' The one-sided case uses the confidence level as is, so 0.95 stays 0.95.
                probability = confidenceLevel
                results.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                Select Case settings.Position
                    Case 0
                        ComputeDifferenceInterval(3, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case3Result)
                        upperLimit = results.Case3Result.Upper
                        lowerLimit = results.Case3Result.Lower
                    Case 1
                        ComputeDifferenceInterval(103, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case103Result)
                        upperLimit = results.Case103Result.Upper
                        lowerLimit = results.Case103Result.Lower
                    Case 2
                        ComputeDifferenceInterval(203, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case203Result)
                        upperLimit = results.Case203Result.Upper
                        lowerLimit = results.Case203Result.Lower
                    Case 3
                        ComputeDifferenceInterval(2, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case2Result)
                        upperLimit = results.Case2Result.Upper
                        lowerLimit = results.Case2Result.Lower
                    Case 4
                        ComputeDifferenceInterval(9, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case9Result)
                        upperLimit = results.Case9Result.Upper
                        lowerLimit = results.Case9Result.Lower
                    Case 5
                        ComputeDifferenceInterval(1, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case1Result)
                        upperLimit = results.Case1Result.Upper
                        lowerLimit = results.Case1Result.Lower
                    Case 6
                        ComputeDifferenceInterval(0, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case0Result)
                        upperLimit = results.Case0Result.Upper
                        lowerLimit = results.Case0Result.Lower
                End Select
                ' Observed difference p1 - p2, read back from the copies kept in Maximum and
                ' Median; 0.6 - 0.4 = 0.2.
                difference = results.Maximum - results.Median
                ' Distance from the observed difference up to the upper limit; an upper limit of
                ' 0.38 with difference 0.2 gives 0.18.
                distanceToLimit = upperLimit - difference

            Case Else
                ' Same one-sided probability as the upper case; only the final distance differs.
                probability = confidenceLevel
                results.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                Select Case settings.Position
                    Case 0
                        ComputeDifferenceInterval(3, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case3Result)
                        upperLimit = results.Case3Result.Upper
                        lowerLimit = results.Case3Result.Lower
                    Case 1
                        ComputeDifferenceInterval(103, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case103Result)
                        upperLimit = results.Case103Result.Upper
                        lowerLimit = results.Case103Result.Lower
                    Case 2
                        ComputeDifferenceInterval(203, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case203Result)
                        upperLimit = results.Case203Result.Upper
                        lowerLimit = results.Case203Result.Lower
                    Case 3
                        ComputeDifferenceInterval(2, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case2Result)
                        upperLimit = results.Case2Result.Upper
                        lowerLimit = results.Case2Result.Lower
                    Case 4
                        ComputeDifferenceInterval(9, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case9Result)
                        upperLimit = results.Case9Result.Upper
                        lowerLimit = results.Case9Result.Lower
                    Case 5
                        ComputeDifferenceInterval(1, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case1Result)
                        upperLimit = results.Case1Result.Upper
                        lowerLimit = results.Case1Result.Lower
                    Case 6
                        ComputeDifferenceInterval(0, results.Mode, results.Range, results.Dispersion, results.Deviation, results.Bias, results.Case0Result)
                        upperLimit = results.Case0Result.Upper
                        lowerLimit = results.Case0Result.Lower
                End Select
                difference = results.Maximum - results.Median
                ' Distance from the lower limit up to the observed difference; a lower limit of
                ' 0.02 with difference 0.2 gives 0.18.
                distanceToLimit = difference - lowerLimit
        End Select

        ' Both outputs receive the same value, whichever side was chosen.
        reportedDistance = distanceToLimit
        searchDistance = distanceToLimit
    End Sub

End Module
End Namespace
