' Builds an expected two-group event table from the group sizes, the second group's proportion and
' a ratio, then finds an interval for that ratio and turns it into one distance. ComputeFluxes
' first fills the four cells and the totals on output and copies the cells into
' output.guardianangel. It then picks the sidedness from solver.Maximum and the interval routine
' from solver.Position. ComputeDifferenceInterval, ComputeLimits or ComputeEstimates gets those
' cells, directly or through guardianangel, and its limits are read back into upperLimit and
' lowerLimit. The order matters: cells and Bias must be set before any interval routine runs.
Namespace Charting
Partial Module BlendCalculator
    ''' <summary>
    ''' Everything is passed ByRef, so callers see the new values of probability, upperLimit,
    ''' lowerLimit, width, upperDistance and lowerDistance, as well as the filled output. If
    ''' solver.Position matches none of the listed methods, upperLimit and lowerLimit keep whatever
    ''' the caller passed in, and width is computed from those values.
    ''' </summary>
    Public Sub ComputeFluxes(ByRef row As Integer, ByRef confidenceLevel As Double, ByRef probability As Double, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef power As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef beta As Double, ByRef ratio As Double, ByRef p2 As Double, ByRef p1 As Double, ByRef width As Double, ByRef ratio0 As Double, ByRef ratio1 As Double, ByRef delta As Double, ByRef upperDistance As Double, ByRef lowerDistance As Double, ByRef alpha As Double, ByRef scale As Double, ByRef solver As BlendCalculator.SolverOptions, ByRef output As LinearModelTypes.AnalysisOutput, ByRef panel As PASS_2010.PanelFrm)
        ' Group one's event proportion is ratio * p2, so with n1 = 100, p2 = 0.2 and ratio = 1.5
        ' this cell is 30 and the next is 70; group two gives 20 and 80 with n2 = 100.
        output.Mode = ratio * p2 * n1
        output.Range = (1.0 - ratio * p2) * n1
        output.Dispersion = p2 * n2
        output.Deviation = (1.0 - p2) * n2
        ' ComputeEstimates receives only guardianangel, so the four cells must be copied here
        ' before the Method3 branch runs.
        output.guardianangel.Param1 = output.Mode
        output.guardianangel.Param2 = output.Range
        output.guardianangel.Param3 = output.Dispersion
        output.guardianangel.Param4 = output.Deviation
        output.ColumnOneTotal = n1
        output.ColumnTwoTotal = n2
        ' Event and non-event totals sum each row across groups; with the numbers above they are
        ' 50 and 150, and Epsilon is 200.
        output.TotalEvents = output.Mode + output.Dispersion
        output.TotalNonEvents = output.Range + output.Deviation
        output.Epsilon = output.ColumnOneTotal + output.ColumnTwoTotal
        ' Maximum holds group one's proportion and Median holds group two's, so their quotient
        ' later gives back the ratio (0.3 / 0.2 = 1.5).
        output.Maximum = ratio * p2
        output.Median = p2
        ' This is the pooled event proportion, 50 / 200 = 0.25 in the example; it is NaN when n1 +
        ' n2 is zero.
        output.Variance = (output.Mode + output.Dispersion) / (output.ColumnOneTotal + output.ColumnTwoTotal)
        Dim ratioEstimate As Double
        Dim methodCode As Integer
        ' Besides TwoSided and UpperOneSided, every other value of solver.Maximum falls to Case
        ' Else and is handled as a lower one-sided interval.
        Select Case solver.Maximum
            Case BlendCalculator.SolverOptions.Mode2.TwoSided
                ' Splits the remaining tail across both ends: confidenceLevel 0.95 gives
                ' probability 0.975, and Bias is the absolute quantile there.
                probability = 1.0 - (1.0 - confidenceLevel) / 2.0
                output.Bias = Math.Abs(Charting.SpecialFunctions2.NormalQuantileIterative(probability))
                ' For two-sided intervals Param5 gets the full tail, 1 - 0.95 = 0.05.
                output.guardianangel.Param5 = 1.0 - confidenceLevel
                ' Methods 19, 119, 219 and 5 share ComputeDifferenceInterval, which tells them
                ' apart by methodCode and writes into its own Interval field on output; Method6
                ' uses ComputeLimits and Method3 uses ComputeEstimates.
                Select Case solver.Position
                    Case BlendCalculator.SolverOptions.SubMode.Method19
                        methodCode = 19
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval19)
                        upperLimit = output.Interval19.Upper
                        lowerLimit = output.Interval19.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method119
                        methodCode = 119
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval119)
                        upperLimit = output.Interval119.Upper
                        lowerLimit = output.Interval119.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method219
                        methodCode = 219
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval219)
                        upperLimit = output.Interval219.Upper
                        lowerLimit = output.Interval219.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method5
                        methodCode = 5
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval5)
                        upperLimit = output.Interval5.Upper
                        lowerLimit = output.Interval5.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method6
                        methodCode = 6
                        Charting.BlendCalculator.ComputeLimits(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval6)
                        upperLimit = output.Interval6.Upper
                        lowerLimit = output.Interval6.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method3
                        methodCode = 3
                        ' Method3 reads its inputs from guardianangel and returns the limits in
                        ' Param28 (upper) and Param29 (lower).
                        Charting.BlendCalculator.ComputeEstimates(methodCode, output.guardianangel)
                        upperLimit = output.guardianangel.Param28
                        lowerLimit = output.guardianangel.Param29

                End Select
                ' Two-sided width is the full span between the limits.
                width = upperLimit - lowerLimit

                Exit Select
            Case BlendCalculator.SolverOptions.Mode2.UpperOneSided
                ' One-sided intervals put the whole tail at one end, so probability is the
                ' confidence level itself.
                probability = confidenceLevel
                output.Bias = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                ' Param5 is doubled for one-sided intervals: 0.95 gives 2 * 0.05 = 0.1, which
                ' matches the two-sided tail at confidence 0.90.
                output.guardianangel.Param5 = 2.0 * (1.0 - confidenceLevel)
                Select Case solver.Position
                    Case BlendCalculator.SolverOptions.SubMode.Method19
                        methodCode = 19
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval19)
                        upperLimit = output.Interval19.Upper
                        lowerLimit = output.Interval19.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method119
                        methodCode = 119
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval119)
                        upperLimit = output.Interval119.Upper
                        lowerLimit = output.Interval119.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method219
                        methodCode = 219
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval219)
                        upperLimit = output.Interval219.Upper
                        lowerLimit = output.Interval219.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method5
                        methodCode = 5
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval5)
                        upperLimit = output.Interval5.Upper
                        lowerLimit = output.Interval5.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method6
                        methodCode = 6
                        Charting.BlendCalculator.ComputeLimits(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval6)
                        upperLimit = output.Interval6.Upper
                        lowerLimit = output.Interval6.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method3
                        methodCode = 3
                        Charting.BlendCalculator.ComputeEstimates(methodCode, output.guardianangel)
                        upperLimit = output.guardianangel.Param28
                        lowerLimit = output.guardianangel.Param29

                End Select
                ' Equals ratio whenever p2 is not zero; if p2 is zero, Maximum is also zero and 0
                ' / 0 yields NaN, which then carries into width.
                ratioEstimate = output.Maximum / output.Median
                ' Upper one-sided width runs from the point estimate up to the upper limit; the
                ' lower limit is not used in the width.
                width = upperLimit - ratioEstimate

                Exit Select

            Case Else
                ' Same probability and Param5 set-up as the upper one-sided case; only the width
                ' formula below differs.
                probability = confidenceLevel
                output.Bias = Math.Abs(Charting.SpecialFunctions2.NormalQuantileIterative(probability))
                output.guardianangel.Param5 = 2.0 * (1.0 - confidenceLevel)
                Select Case solver.Position
                    Case BlendCalculator.SolverOptions.SubMode.Method19
                        methodCode = 19
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval19)
                        upperLimit = output.Interval19.Upper
                        lowerLimit = output.Interval19.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method119
                        methodCode = 119
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval119)
                        upperLimit = output.Interval119.Upper
                        lowerLimit = output.Interval119.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method219
                        methodCode = 219
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval219)
                        upperLimit = output.Interval219.Upper
                        lowerLimit = output.Interval219.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method5
                        methodCode = 5
                        Charting.BlendCalculator.ComputeDifferenceInterval(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval5)
                        upperLimit = output.Interval5.Upper
                        lowerLimit = output.Interval5.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method6
                        methodCode = 6
                        Charting.BlendCalculator.ComputeLimits(methodCode, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.Interval6)
                        upperLimit = output.Interval6.Upper
                        lowerLimit = output.Interval6.Lower

                        Exit Select
                    Case BlendCalculator.SolverOptions.SubMode.Method3
                        methodCode = 3
                        Charting.BlendCalculator.ComputeEstimates(methodCode, output.guardianangel)
                        upperLimit = output.guardianangel.Param28
                        lowerLimit = output.guardianangel.Param29

                End Select
                ratioEstimate = output.Maximum / output.Median
                ' Lower one-sided width runs from the lower limit up to the point estimate, so
                ' with estimate 1.5 and lower limit 1.1 it is 0.4.
                width = ratioEstimate - lowerLimit
        End Select
        ' Both distances get the same width in every mode, so for two-sided intervals each holds
        ' the full span, not half of it.
        upperDistance = width
        lowerDistance = width
    End Sub
End Module
End Namespace
