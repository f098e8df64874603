' Turns two group sizes and proportions into a two-by-two table of expected event and non-event
' counts. It then finds a confidence interval for the difference in proportions and reports how
' wide that interval is. ComputeFlows fills the counts, totals and pooled proportion on the output
' record. It converts the confidence level into a normal critical value according to the sidedness
' in options.Maximum, and passes the four counts and that value to ComputeDifferenceInterval with
' a method code chosen by options.Position. The resulting limits become a width: the full span for
' two-sided, or the gap between the observed difference and the one relevant limit for one-sided.
Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' Reads confidence, n1, n2, difference, p2, options and output, and writes probability,
    ''' upperLimit, lowerLimit, width, widthResult and distance back to the caller. Group one's
    ''' proportion is taken as difference + p2, so difference is how far group one's proportion
    ''' exceeds group two's.
    ''' </summary>
    Public Sub ComputeFlows(ByRef iteration As Integer, ByRef confidence As Double, ByRef probability As Double, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef alpha As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef beta As Double, ByRef difference As Double, ByRef p2 As Double, ByRef p1 As Double, ByRef width As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef target As Double, ByRef widthResult As Double, ByRef distance As Double, ByRef tolerance As Double, ByRef extra As Double, ByRef options As SolverOptions, ByRef output As LinearModelTypes.AnalysisOutput, ByRef panel As PASS_2010.PanelFrm)

        ' Expected counts: Mode and Range are events and non-events in group one, and Dispersion
        ' and Deviation are the same for group two. With p2 = 0.3, difference = 0.2 and n1 = n2 =
        ' 100 these are 50, 50, 30 and 70. Nothing is rounded, so counts can be fractional.
        output.Mode = (difference + p2) * n1
        output.Range = (1 - difference - p2) * n1
        output.Dispersion = p2 * n2
        output.Deviation = (1 - p2) * n2

        ' The same four counts are copied into guardianangel in the order events one, non-events
        ' one, events two, non-events two.
        output.guardianangel.Param1 = output.Mode
        output.guardianangel.Param2 = output.Range
        output.guardianangel.Param3 = output.Dispersion
        output.guardianangel.Param4 = output.Deviation

        ' Totals for the table. In the example above, TotalEvents = 80, TotalNonEvents = 120, and
        ' Epsilon, the grand total, is 200.
        output.ColumnOneTotal = n1
        output.ColumnTwoTotal = n2
        output.TotalEvents = output.Mode + output.Dispersion
        output.TotalNonEvents = output.Range + output.Deviation
        output.Epsilon = output.ColumnOneTotal + output.ColumnTwoTotal
        ' Maximum holds group one's proportion and Median holds group two's. Their gap is reused
        ' further down as the observed difference.
        output.Maximum = difference + p2
        output.Median = p2
        ' Pooled event proportion over both groups, 80 / 200 = 0.4 in the example. If n1 + n2 is
        ' zero, this Double division yields NaN rather than throwing.
        output.Variance = (output.Mode + output.Dispersion) / (output.ColumnOneTotal + output.ColumnTwoTotal)

        Dim diff As Double

        ' options.Maximum picks the sidedness. Any value other than TwoSided or UpperOneSided
        ' falls into the lower one-sided branch at the end.
        Select Case options.Maximum
            Case SolverOptions.Mode2.TwoSided

                ' Splits the uncovered probability across both tails, so confidence 0.95 gives
                ' probability 0.975.
                probability = 1 - (1 - confidence) / 2

                ' Bias keeps the absolute value of the normal quantile at probability, so it is
                ' non-negative whichever sign the quantile routine returns.
                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))

                ' options.Position selects the method code passed to ComputeDifferenceInterval and
                ' the output field that stores its result. Each branch then copies that result's
                ' Upper and Lower out. If Position matches no case, upperLimit and lowerLimit keep
                ' the values the caller passed in.
                Select Case options.Position
                    Case SolverOptions.SubMode.Method0
                        ComputeDifferenceInterval(3, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case3Result)
                        upperLimit = output.Case3Result.Upper : lowerLimit = output.Case3Result.Lower
                    Case SolverOptions.SubMode.Method1
                        ComputeDifferenceInterval(103, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case103Result)
                        upperLimit = output.Case103Result.Upper : lowerLimit = output.Case103Result.Lower
                    Case SolverOptions.SubMode.Method2
                        ComputeDifferenceInterval(203, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case203Result)
                        upperLimit = output.Case203Result.Upper : lowerLimit = output.Case203Result.Lower
                    Case SolverOptions.SubMode.Method3
                        ComputeDifferenceInterval(2, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case2Result)
                        upperLimit = output.Case2Result.Upper : lowerLimit = output.Case2Result.Lower
                    Case SolverOptions.SubMode.Method4
                        ComputeDifferenceInterval(9, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case9Result)
                        upperLimit = output.Case9Result.Upper : lowerLimit = output.Case9Result.Lower
                    Case SolverOptions.SubMode.Method5
                        ComputeDifferenceInterval(1, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case1Result)
                        upperLimit = output.Case1Result.Upper : lowerLimit = output.Case1Result.Lower
                    Case SolverOptions.SubMode.Method6
                        ComputeDifferenceInterval(0, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case0Result)
                        upperLimit = output.Case0Result.Upper : lowerLimit = output.Case0Result.Lower
                End Select

                ' The two-sided width is the full span between the two limits.
                width = upperLimit - lowerLimit

            Case SolverOptions.Mode2.UpperOneSided

                ' One-sided puts the whole uncovered probability in one tail, so confidence 0.95
                ' gives probability 0.95 rather than 0.975.
                probability = confidence

                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))

                Select Case options.Position
                    Case SolverOptions.SubMode.Method0
                        ComputeDifferenceInterval(3, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case3Result)
                        upperLimit = output.Case3Result.Upper : lowerLimit = output.Case3Result.Lower
                    Case SolverOptions.SubMode.Method1
                        ComputeDifferenceInterval(103, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case103Result)
                        upperLimit = output.Case103Result.Upper : lowerLimit = output.Case103Result.Lower
                    Case SolverOptions.SubMode.Method2
                        ComputeDifferenceInterval(203, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case203Result)
                        upperLimit = output.Case203Result.Upper : lowerLimit = output.Case203Result.Lower
                    Case SolverOptions.SubMode.Method3
                        ComputeDifferenceInterval(2, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case2Result)
                        upperLimit = output.Case2Result.Upper : lowerLimit = output.Case2Result.Lower
                    Case SolverOptions.SubMode.Method4
                        ComputeDifferenceInterval(9, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case9Result)
                        upperLimit = output.Case9Result.Upper : lowerLimit = output.Case9Result.Lower
                    Case SolverOptions.SubMode.Method5
                        ComputeDifferenceInterval(1, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case1Result)
                        upperLimit = output.Case1Result.Upper : lowerLimit = output.Case1Result.Lower
                    Case SolverOptions.SubMode.Method6
                        ComputeDifferenceInterval(0, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case0Result)
                        upperLimit = output.Case0Result.Upper : lowerLimit = output.Case0Result.Lower
                End Select

                ' diff works out to (difference + p2) - p2, the observed difference up to
                ' floating-point rounding, which is 0.2 in the example.
                diff = output.Maximum - output.Median

                ' The upper one-sided width is how far the upper limit lies above the observed
                ' difference. lowerLimit is still returned but plays no part here.
                width = upperLimit - diff

            ' All remaining sidedness values are handled as lower one-sided. They use the same
            ' probability and method selection as the upper case.
            Case Else

                probability = confidence

                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))

                Select Case options.Position
                    Case SolverOptions.SubMode.Method0
                        ComputeDifferenceInterval(3, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case3Result)
                        upperLimit = output.Case3Result.Upper : lowerLimit = output.Case3Result.Lower
                    Case SolverOptions.SubMode.Method1
                        ComputeDifferenceInterval(103, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case103Result)
                        upperLimit = output.Case103Result.Upper : lowerLimit = output.Case103Result.Lower
                    Case SolverOptions.SubMode.Method2
                        ComputeDifferenceInterval(203, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case203Result)
                        upperLimit = output.Case203Result.Upper : lowerLimit = output.Case203Result.Lower
                    Case SolverOptions.SubMode.Method3
                        ComputeDifferenceInterval(2, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case2Result)
                        upperLimit = output.Case2Result.Upper : lowerLimit = output.Case2Result.Lower
                    Case SolverOptions.SubMode.Method4
                        ComputeDifferenceInterval(9, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case9Result)
                        upperLimit = output.Case9Result.Upper : lowerLimit = output.Case9Result.Lower
                    Case SolverOptions.SubMode.Method5
                        ComputeDifferenceInterval(1, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case1Result)
                        upperLimit = output.Case1Result.Upper : lowerLimit = output.Case1Result.Lower
                    Case SolverOptions.SubMode.Method6
                        ComputeDifferenceInterval(0, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Case0Result)
                        upperLimit = output.Case0Result.Upper : lowerLimit = output.Case0Result.Lower
                End Select

                diff = output.Maximum - output.Median

                ' The width is measured downward, as how far the lower limit lies below the
                ' observed difference. For example, diff 0.2 and a lower limit of 0.08 give 0.12.
                width = diff - lowerLimit
        End Select

        ' The width is handed back through widthResult and distance as well as through width
        ' itself.
        widthResult = width
        distance = width

    End Sub

End Module
End Namespace
