Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' This fills output with the expected counts for the planned proportions, runs the selected
    ''' interval method and returns the resulting width. The confidence, difference, p2, n1, n2 and
    ''' options arguments drive the result. The interval limits, probability and width are written
    ''' back through their ByRef arguments.
    ''' </summary>
    Public Sub ComputeFlows(ByRef iteration As Integer, ByRef confidence As Double, ByRef probability As Double, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef alpha As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef beta As Double, ByRef difference As Double, ByRef p2 As Double, ByRef p1 As Double, ByRef width As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef target As Double, ByRef widthResult As Double, ByRef distance As Double, ByRef tolerance As Double, ByRef extra As Double, ByRef options As SolverOptions, ByRef output As LinearModelTypes.AnalysisOutput, ByRef panel As PASS_2010.PanelFrm)

        ' These are the expected cell counts, with p1 taken as difference + p2. For example,
        ' difference 0.1, p2 0.3 and n1 = n2 = 100 give 40 and 60 in group 1 and 30 and 70 in
        ' group 2. They are not rounded, so they can be fractional.
        output.Mode = (difference + p2) * n1
        output.Range = (1 - difference - p2) * n1
        output.Dispersion = p2 * n2
        output.Deviation = (1 - p2) * n2

        output.Counts.Mode = output.Mode
        output.Counts.Range = output.Range
        output.Counts.Dispersion = output.Dispersion
        output.Counts.Deviation = output.Deviation

        output.GroupSize1 = n1
        output.GroupSize2 = n2
        output.Successes = output.Mode + output.Dispersion
        output.Failures = output.Range + output.Deviation
        output.Epsilon = output.GroupSize1 + output.GroupSize2
        output.Maximum = difference + p2
        output.Median = p2
        ' This is the pooled success proportion: (40 + 30) / 200 = 0.35 in the example above. It
        ' divides by zero when both group sizes are zero.
        output.Variance = (output.Mode + output.Dispersion) / (output.GroupSize1 + output.GroupSize2)

        Dim diff As Double

        Select Case options.Maximum
            Case SolverOptions.Mode2.TwoSided

                ' A two-sided interval splits alpha across both tails. For example, confidence
                ' 0.95 gives probability 0.975 and a quantile near 1.96.
                probability = 1 - (1 - confidence) / 2

                ' Math.Abs keeps the multiplier non-negative whatever sign the quantile routine
                ' returns.
                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))

                ' If Position matches no case, upperLimit and lowerLimit keep the values the
                ' caller passed in, and the width is built from those. Each method writes to its
                ' own Interval slot, so results from other methods stay in output.
                Select Case options.Position
                    Case SolverOptions.SubMode.Method0
                        ComputeDifferenceInterval(3, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval0)
                        upperLimit = output.Interval0.Upper : lowerLimit = output.Interval0.Lower
                    Case SolverOptions.SubMode.Method1
                        ComputeDifferenceInterval(103, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval1)
                        upperLimit = output.Interval1.Upper : lowerLimit = output.Interval1.Lower
                    Case SolverOptions.SubMode.Method2
                        ComputeDifferenceInterval(203, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval2)
                        upperLimit = output.Interval2.Upper : lowerLimit = output.Interval2.Lower
                    Case SolverOptions.SubMode.Method3
                        ComputeDifferenceInterval(2, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval3)
                        upperLimit = output.Interval3.Upper : lowerLimit = output.Interval3.Lower
                    Case SolverOptions.SubMode.Method4
                        ComputeDifferenceInterval(9, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval4)
                        upperLimit = output.Interval4.Upper : lowerLimit = output.Interval4.Lower
                    Case SolverOptions.SubMode.Method5
                        ComputeDifferenceInterval(1, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval5)
                        upperLimit = output.Interval5.Upper : lowerLimit = output.Interval5.Lower
                    Case SolverOptions.SubMode.Method6
                        ComputeDifferenceInterval(0, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval6)
                        upperLimit = output.Interval6.Upper : lowerLimit = output.Interval6.Lower
                End Select

                ' This is the full two-sided width, upper minus lower.
                width = upperLimit - lowerLimit

            Case SolverOptions.Mode2.UpperOneSided

                ' A one-sided limit puts all of alpha in one tail. For example, confidence 0.95
                ' gives a quantile near 1.645.
                probability = confidence

                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))

                Select Case options.Position
                    Case SolverOptions.SubMode.Method0
                        ComputeDifferenceInterval(3, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval0)
                        upperLimit = output.Interval0.Upper : lowerLimit = output.Interval0.Lower
                    Case SolverOptions.SubMode.Method1
                        ComputeDifferenceInterval(103, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval1)
                        upperLimit = output.Interval1.Upper : lowerLimit = output.Interval1.Lower
                    Case SolverOptions.SubMode.Method2
                        ComputeDifferenceInterval(203, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval2)
                        upperLimit = output.Interval2.Upper : lowerLimit = output.Interval2.Lower
                    Case SolverOptions.SubMode.Method3
                        ComputeDifferenceInterval(2, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval3)
                        upperLimit = output.Interval3.Upper : lowerLimit = output.Interval3.Lower
                    Case SolverOptions.SubMode.Method4
                        ComputeDifferenceInterval(9, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval4)
                        upperLimit = output.Interval4.Upper : lowerLimit = output.Interval4.Lower
                    Case SolverOptions.SubMode.Method5
                        ComputeDifferenceInterval(1, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval5)
                        upperLimit = output.Interval5.Upper : lowerLimit = output.Interval5.Lower
                    Case SolverOptions.SubMode.Method6
                        ComputeDifferenceInterval(0, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval6)
                        upperLimit = output.Interval6.Upper : lowerLimit = output.Interval6.Lower
                End Select

                ' diff equals the input difference up to rounding, since Maximum is difference +
                ' p2 and Median is p2. A one-sided width is the distance from this point estimate
                ' to the single computed limit, not upper minus lower.
                diff = output.Maximum - output.Median

                width = upperLimit - diff

            ' This branch handles the lower one-sided case and any other Mode2 value. The width
            ' runs from the lower limit up to the point estimate.
            Case Else

                probability = confidence

                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))

                Select Case options.Position
                    Case SolverOptions.SubMode.Method0
                        ComputeDifferenceInterval(3, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval0)
                        upperLimit = output.Interval0.Upper : lowerLimit = output.Interval0.Lower
                    Case SolverOptions.SubMode.Method1
                        ComputeDifferenceInterval(103, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval1)
                        upperLimit = output.Interval1.Upper : lowerLimit = output.Interval1.Lower
                    Case SolverOptions.SubMode.Method2
                        ComputeDifferenceInterval(203, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval2)
                        upperLimit = output.Interval2.Upper : lowerLimit = output.Interval2.Lower
                    Case SolverOptions.SubMode.Method3
                        ComputeDifferenceInterval(2, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval3)
                        upperLimit = output.Interval3.Upper : lowerLimit = output.Interval3.Lower
                    Case SolverOptions.SubMode.Method4
                        ComputeDifferenceInterval(9, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval4)
                        upperLimit = output.Interval4.Upper : lowerLimit = output.Interval4.Lower
                    Case SolverOptions.SubMode.Method5
                        ComputeDifferenceInterval(1, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval5)
                        upperLimit = output.Interval5.Upper : lowerLimit = output.Interval5.Lower
                    Case SolverOptions.SubMode.Method6
                        ComputeDifferenceInterval(0, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval6)
                        upperLimit = output.Interval6.Upper : lowerLimit = output.Interval6.Lower
                End Select

                diff = output.Maximum - output.Median

                width = diff - lowerLimit
        End Select

        ' Both outputs always receive the same width.
        widthResult = width
        distance = width

    End Sub

End Module
End Namespace
