' Turns an odds ratio, a second-group proportion and two group sizes into the four expected cell
' counts of a two-by-two table. It stores those counts and their totals in output, then derives an
' interval width from a pair of confidence limits. SolvePhase fills output and its guardianangel
' member first, sets output.Bias and guardianangel.Param5 from the confidence level, then picks a
' limit routine by options.Position and reads the upper and lower limits back out of output.
' options.Maximum decides whether the result is the full span of the limits or the distance from
' the odds ratio to one limit. Results reach the caller only through ByRef arguments and the
' shared output structure.
Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' Every argument is ByRef. The ones written back are probability, upperLimit, lowerLimit,
    ''' width, outputWidth1 and outputWidth2, along with the fields of output. n1 and n2 become the
    ''' column totals, and oddsRatio with proportion2 fixes the first column's proportion.
    ''' </summary>
    Public Sub SolvePhase(ByRef index As Integer, ByRef confidenceLevel As Double, ByRef probability As Double, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef arg6 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef arg9 As Double, ByRef oddsRatio As Double, ByRef proportion2 As Double, ByRef arg12 As Double, ByRef width As Double, ByRef arg14 As Double, ByRef arg15 As Double, ByRef arg16 As Double, ByRef outputWidth1 As Double, ByRef outputWidth2 As Double, ByRef arg19 As Double, ByRef arg20 As Double, ByRef options As SolverOptions, ByRef output As LinearModelTypes.AnalysisOutput, ByRef panel As PASS_2010.PanelFrm)
        Dim referenceValue As Double
        ' proportion1 is the proportion whose odds equal oddsRatio times the odds of proportion2.
        ' For proportion2 = 0.2 and oddsRatio = 2, odds2 = 0.25 and proportion1 = 0.5 / 1.5 ≈
        ' 0.333. A proportion2 of 1 makes odds2 infinite in Double arithmetic rather than raising
        ' an error.
        Dim odds2 As Double = proportion2 / (1 - proportion2)
        Dim proportion1 As Double = oddsRatio * odds2 / (1 + oddsRatio * odds2)
        ' These are the expected cell counts: events and non-events in column one, then in column
        ' two. With n1 = n2 = 100 and the numbers above, the cells are about 33.3, 66.7, 20 and
        ' 80.
        output.Mode = proportion1 * n1
        output.Range = (1 - proportion1) * n1
        output.Dispersion = proportion2 * n2
        output.Deviation = (1 - proportion2) * n2
        ' The same four cells are copied into guardianangel because ComputeEstimates receives only
        ' that member, so they must be set before any of its calls below.
        output.guardianangel.Param1 = output.Mode
        output.guardianangel.Param2 = output.Range
        output.guardianangel.Param3 = output.Dispersion
        output.guardianangel.Param4 = output.Deviation
        output.ColumnOneTotal = n1
        output.ColumnTwoTotal = n2
        ' These are the row and grand totals; continuing the example, 53.3 events, 146.7
        ' non-events and 200 in all.
        output.TotalEvents = output.Mode + output.Dispersion
        output.TotalNonEvents = output.Range + output.Deviation
        output.Epsilon = output.ColumnOneTotal + output.ColumnTwoTotal
        output.Maximum = proportion1
        output.Median = proportion2
        ' This is the pooled event proportion, 53.3 / 200 ≈ 0.267 in the example.
        output.Variance = (output.Mode + output.Dispersion) / (output.ColumnOneTotal + output.ColumnTwoTotal)
        ' options.Maximum picks the form of the result. A value of 0 gives the full distance
        ' between the limits, 1 gives the distance from oddsRatio up to the upper limit, and any
        ' other value gives the distance from the lower limit up to oddsRatio.
        Select Case options.Maximum
            Case 0
                ' Case 0 splits what the confidence level leaves over: a confidenceLevel of 0.95
                ' gives probability 0.975 and Param5 0.05.
                probability = 1 - (1 - confidenceLevel) / 2
                ' output.Bias must be set here because the ComputeDifferenceInterval branches pass
                ' it along with the four cells.
                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                output.guardianangel.Param5 = 1 - confidenceLevel
                ' options.Position picks the limit routine and where its result is read.
                ' ComputeEstimates with a numeric code leaves its limits in a guardianangel
                ' member, while codes 20 and 120 go to ComputeDifferenceInterval, which is given
                ' output.minds or output.bipolar. A Position outside 0 to 7 runs no branch, so
                ' upperLimit and lowerLimit keep whatever the caller passed in.
                Select Case options.Position
                    Case 0
                        Dim estimateType As Integer = 5
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType4.Upper
                        lowerLimit = output.guardianangel.LimitType4.Lower
                    Case 1
                        Dim estimateType As Integer = 20
                        ComputeDifferenceInterval(estimateType, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.minds)
                        upperLimit = output.minds.Upper
                        lowerLimit = output.minds.Lower
                    Case 2
                        Dim estimateType As Integer = 120
                        ComputeDifferenceInterval(estimateType, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.bipolar)
                        upperLimit = output.bipolar.Upper
                        lowerLimit = output.bipolar.Lower
                    Case 3
                        Dim estimateType As Integer = 3
                        ComputeEstimates(estimateType, output.guardianangel)
                        ' This routine's limits are read from Param28 and Param29 rather than from
                        ' a LimitType member.
                        upperLimit = output.guardianangel.Param28
                        lowerLimit = output.guardianangel.Param29
                    Case 4
                        Dim estimateType As Integer = 2
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType3.Upper
                        lowerLimit = output.guardianangel.LimitType3.Lower
                    Case 5
                        Dim estimateType As Integer = 6
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType5.Upper
                        lowerLimit = output.guardianangel.LimitType5.Lower
                    Case 6
                        Dim estimateType As Integer = 0
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType1.Upper
                        lowerLimit = output.guardianangel.LimitType1.Lower
                    Case 7
                        Dim estimateType As Integer = 1
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType2.Upper
                        lowerLimit = output.guardianangel.LimitType2.Lower
                End Select
                ' Width here is the full span, since both limits come from the same call above.
                width = upperLimit - lowerLimit
            Case 1
                ' Cases 1 and Else use confidenceLevel itself. A level of 0.95 gives probability
                ' 0.95 and Param5 = 2 * 0.05 = 0.1, which is twice the case 0 value for the same
                ' level.
                probability = confidenceLevel
                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                output.guardianangel.Param5 = 2 * (1 - confidenceLevel)
                Select Case options.Position
                    Case 0
                        Dim estimateType As Integer = 5
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType4.Upper
                        lowerLimit = output.guardianangel.LimitType4.Lower
                    Case 1
                        Dim estimateType As Integer = 20
                        ComputeDifferenceInterval(estimateType, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.minds)
                        upperLimit = output.minds.Upper
                        lowerLimit = output.minds.Lower
                    Case 2
                        Dim estimateType As Integer = 120
                        ComputeDifferenceInterval(estimateType, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.bipolar)
                        upperLimit = output.bipolar.Upper
                        lowerLimit = output.bipolar.Lower
                    Case 3
                        Dim estimateType As Integer = 3
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.Param28
                        lowerLimit = output.guardianangel.Param29
                    Case 4
                        Dim estimateType As Integer = 2
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType3.Upper
                        lowerLimit = output.guardianangel.LimitType3.Lower
                    Case 5
                        Dim estimateType As Integer = 6
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType5.Upper
                        lowerLimit = output.guardianangel.LimitType5.Lower
                    Case 6
                        Dim estimateType As Integer = 0
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType1.Upper
                        lowerLimit = output.guardianangel.LimitType1.Lower
                    Case 7
                        Dim estimateType As Integer = 1
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType2.Upper
                        lowerLimit = output.guardianangel.LimitType2.Lower
                End Select
                ' Only the upper limit enters the width: it is how far that limit lies above
                ' oddsRatio. For an upper limit of 3.1 and oddsRatio 2 the width is 1.1, while
                ' lowerLimit is still written back to the caller.
                referenceValue = oddsRatio
                width = upperLimit - referenceValue
            Case Else
                probability = confidenceLevel
                output.Bias = Math.Abs(SpecialFunctions2.NormalQuantileIterative(probability))
                output.guardianangel.Param5 = 2 * (1 - confidenceLevel)
                Select Case options.Position
                    Case 0
                        Dim estimateType As Integer = 5
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType4.Upper
                        lowerLimit = output.guardianangel.LimitType4.Lower
                    Case 1
                        Dim estimateType As Integer = 20
                        ComputeDifferenceInterval(estimateType, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.minds)
                        upperLimit = output.minds.Upper
                        lowerLimit = output.minds.Lower
                    Case 2
                        Dim estimateType As Integer = 120
                        ComputeDifferenceInterval(estimateType, output.Mode, output.Range, output.Dispersion, output.Deviation, output.Bias, output.bipolar)
                        upperLimit = output.bipolar.Upper
                        lowerLimit = output.bipolar.Lower
                    Case 3
                        Dim estimateType As Integer = 3
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.Param28
                        lowerLimit = output.guardianangel.Param29
                    Case 4
                        Dim estimateType As Integer = 2
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType3.Upper
                        lowerLimit = output.guardianangel.LimitType3.Lower
                    Case 5
                        Dim estimateType As Integer = 6
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType5.Upper
                        lowerLimit = output.guardianangel.LimitType5.Lower
                    Case 6
                        Dim estimateType As Integer = 0
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType1.Upper
                        lowerLimit = output.guardianangel.LimitType1.Lower
                    Case 7
                        Dim estimateType As Integer = 1
                        ComputeEstimates(estimateType, output.guardianangel)
                        upperLimit = output.guardianangel.LimitType2.Upper
                        lowerLimit = output.guardianangel.LimitType2.Lower
                End Select
                ' This mirrors case 1: width is how far oddsRatio lies above the lower limit, so a
                ' lower limit of 1.2 with oddsRatio 2 gives 0.8.
                referenceValue = oddsRatio
                width = referenceValue - lowerLimit
        End Select
        ' Both output widths receive the same value whichever branch ran. A Position outside 0 to
        ' 7 leaves width computed from the caller's incoming limits.
        outputWidth1 = width
        outputWidth2 = width
    End Sub

End Module
End Namespace
