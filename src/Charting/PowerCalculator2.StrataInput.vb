' Turns worksheet cells into the records the power routines read. ReadInputSettings fills a
' PassConfig from fixed cell positions, with procedureId choosing the MarginTop/Priority values
' and which text fields are read. LoadParametersFromRow then copies parts of that config into a
' PassStatistics record and adds one column of a parameter table. ReadStrataTable separately
' expands four-row cell groups into per-stratum records. Config.Decimals picks both the label text
' and the row-5 field, so both places must keep the same split.
Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
Partial Module PowerCalculator2

    ''' <summary>
    ''' Reads 15 groups of four rows from firstRow on (repeats, first ratio, second ratio,
    ''' proportion), so group g starts at firstRow + 4(g − 1). A counting pass sizes the array and a
    ''' second pass fills it. With no qualifying group, strataCount stays 0 and strata is left
    ''' untouched, so callers must check the count.
    ''' </summary>
    Public Sub ReadStrataTable(ByRef strataCount As Integer, ByRef firstRow As Integer, ByRef strata() As SampleSizeTypes.PASSStrataType, ByRef cells() As PassStructures.WorksheetData)
        Dim cellText, separator As String
        Dim groupIndex, groupNumber As Integer
        Dim StrataRowStart, repeats, stratumIndex, copyIndex, separatorPos As Integer
        Dim ratioOne, ratioTwo, proportion, parsedValue As Double
        strataCount = 0

        StrataRowStart = firstRow - 1
        For groupIndex = 1 To 15 Step 1
            StrataRowStart += 1
            repeats = Math.Abs(CInt(cells(StrataRowStart).Values(0)))
            StrataRowStart += 1
            ratioOne = Math.Abs(CDbl(cells(StrataRowStart).Values(0)))
            StrataRowStart += 1
            If IsNumeric(cells(StrataRowStart).Values(0)) Then
                ratioTwo = Math.Abs(CDbl(cells(StrataRowStart).Values(0)))
            Else
                ' The counting pass only needs ratioTwo to be positive, and the fill pass always
                ' yields ratioOne times a positive multiplier. Both passes therefore accept the
                ' same groups, and the fill stays within strataCount.
                ratioTwo = ratioOne
            End If
            StrataRowStart += 1
            proportion = Math.Abs(CDbl(cells(StrataRowStart).Values(0)))
            If repeats > 0 And ratioOne > 0 And ratioTwo > 0 And proportion > 0 Then
                strataCount = strataCount + repeats
            End If
        Next groupIndex
        If strataCount = 0 Then Exit Sub
        ReDim strata(strataCount)

        StrataRowStart = firstRow - 1
        stratumIndex = 0
        separator = StringTable5.GetResourceId(310750)
        groupNumber = 0
        For groupIndex = 1 To 15 Step 1
            StrataRowStart += 1
            repeats = Math.Abs(CInt(cells(StrataRowStart).Values(0)))
            StrataRowStart += 1
            ratioOne = Math.Abs(CDbl(cells(StrataRowStart).Values(0)))
            StrataRowStart += 1
            If IsNumeric(cells(StrataRowStart).Values(0)) Then
                ratioTwo = Math.Abs(CDbl(cells(StrataRowStart).Values(0)))
            Else
                ' The text is converted by a Strings function named in the string table, called
                ' late bound. Empty text becomes the separator, so InStr returns 1 and the
                ' multiplier is 1.
                cellText = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable5.GetResourceId(305328), New Object() {cells(StrataRowStart).Values(0)}, Nothing, Nothing, Nothing))
                If Len(cellText) = 0 Then cellText = separator
                separatorPos = InStr(cellText, separator)
                ' The multiplier is the whole text when no separator is found, 1 when the text
                ' starts with it, and otherwise the part before it; unparsable or non-positive
                ' values become 1. Example: ratioOne 2 with 3 before the separator gives ratioTwo
                ' 6.
                Select Case separatorPos
                    Case 0
                        If IsNumeric(cellText) Then
                            ratioTwo = Math.Abs(SpecialFunctions.ToDoubleSafe(cellText))
                            If ratioTwo <= 0.0 Then ratioTwo = 1.0
                        Else
                            ratioTwo = 1.0
                        End If
                    Case 1
                        ratioTwo = 1.0
                    Case Else
                        cellText = Left(cellText, separatorPos - 1)
                        If IsNumeric(cellText) Then
                            parsedValue = Math.Abs(SpecialFunctions.ToDoubleSafe(cellText))
                            If parsedValue = 0.0 Then parsedValue = 1.0
                            ratioTwo = parsedValue
                        Else
                            ratioTwo = 1.0
                        End If
                End Select
                If ratioTwo <= 0.0 Then ratioTwo = 1.0
                ratioTwo = ratioOne * ratioTwo
            End If
            StrataRowStart += 1
            proportion = Math.Abs(CDbl(cells(StrataRowStart).Values(0)))
            ' Proportions of 1 or more become 0.5 only in this pass; the value stays positive, so
            ' the count is unchanged.
            If proportion >= 1.0 Then proportion = 0.5
            If repeats > 0 And ratioOne > 0 And ratioTwo > 0 And proportion > 0 Then
                ' Grp numbers qualifying groups only, and each repeat becomes its own stratum with
                ' First 1 on the first copy. Example: repeats 2, 0, 1 give strataCount 3; strata 1
                ' and 2 have Grp 1 (First 1, then 0) and stratum 3 has Grp 2. Index 0 is never
                ' filled.
                groupNumber += 1
                For copyIndex = 1 To repeats Step 1
                    stratumIndex += 1
                    If copyIndex = 1 Then
                        strata(stratumIndex).First = 1
                    Else
                        strata(stratumIndex).First = 0
                    End If
                    strata(stratumIndex).R1 = ratioOne
                    strata(stratumIndex).R2 = ratioTwo
                    strata(stratumIndex).P2 = proportion
                    strata(stratumIndex).NStrata = strataCount
                    strata(stratumIndex).Grp = groupNumber
                    strata(stratumIndex).MStrata = repeats
                Next copyIndex
            End If
        Next groupIndex
    End Sub

    ''' <summary>
    ''' Rows 1 to 7 of the given column supply Tolerance, two branch-dependent values, Threshold,
    ''' the row-5 input, MeanValue and StdDev. flagOne and flagTwo are only reset. RejectCount
    ''' records a failed input check: 1, 2 or 3 here, or 4 later from NormalizeProportions.
    ''' </summary>
    Public Sub LoadParametersFromRow(ByRef flagOne As Integer, ByRef flagTwo As Integer, ByRef column As Integer, ByRef stats As PowerMath.PassStatistics, ByRef table(,) As Double, ByRef config As PowerMath.PassConfig)
        flagOne = 0
        flagTwo = 0
        ' TrialCount (from Seed) is the size limit for exact enumeration in ProcessStrataStep, and
        ' IterationCount (from Decimals) is the selector NormalizeProportions switches on.
        stats.TrialCount = config.Seed
        stats.IterationCount = config.Decimals
        stats.SampleCount = config.MarginTop
        stats.Phase = config.Priority
        stats.Tolerance = table(1, column)
        stats.RejectCount = 0
        ' MarginTop 0 reads BetaValue and AlphaValue with Residual = Tolerance + AlphaValue;
        ' otherwise it reads StdError and Estimate with Residual = Tolerance × Estimate. Phase 1
        ' rejects AlphaValue ≤ −BetaValue; other phases reject |AlphaValue| ≥ BetaValue, e.g.
        ' BetaValue 0.2 with AlphaValue −0.25.
        If config.MarginTop = 0 Then
            stats.BetaValue = table(2, column)
            stats.AlphaValue = table(3, column)
            stats.Residual = stats.Tolerance + stats.AlphaValue
            If stats.Phase = 1 Then
                If stats.AlphaValue <= -stats.BetaValue Then
                    stats.RejectCount = 1
                End If
            Else
                If Math.Abs(stats.AlphaValue) >= stats.BetaValue Then
                    stats.RejectCount = 2
                End If
            End If
        Else
            stats.StdError = table(2, column)
            stats.Estimate = table(3, column)
            stats.Residual = stats.Tolerance * stats.Estimate
            If stats.StdError >= 1.0 Then
                stats.RejectCount = 3
            End If
        End If
        stats.Threshold = table(4, column)
        stats.MinEffect = table(5, column)
        Select Case config.Decimals
            Case 0 : stats.PooledVariance = table(5, column)
            Case 1 : stats.MaxEffect = table(5, column)
            Case 2 : stats.EffectStep = table(5, column)
            Case 3 : stats.Variance = table(5, column)
            Case 4 : stats.LogLikelihood = table(5, column)
            Case 5 : stats.ChiSquare = table(5, column)
            Case Else : stats.PValue = table(5, column)
        End Select
        stats.MeanValue = table(6, column)
        ' Weight and Offset are normal quantiles of 1 − value. Offset is skipped when PageWidth is
        ' 7 and then keeps its earlier value.
        stats.Weight = SpecialFunctions2.NormalQuantileIterative(1.0 - stats.MeanValue)
        stats.StdDev = table(7, column)
        If config.PageWidth <> 7 Then
            stats.Offset = SpecialFunctions2.NormalQuantileIterative(1.0 - stats.StdDev)
        End If
        If stats.StdDev = AppGlobals.MinDoubleLimit Then
            stats.ConfidenceLevel = AppGlobals.MinDoubleLimit
        Else
            stats.ConfidenceLevel = 1.0 - stats.StdDev
        End If
    End Sub


    ''' <summary>
    ''' Cell indexes are fixed positions in the worksheet grid. procedureId selects the pair of
    ''' settings fields and the MarginTop/Priority pair.
    ''' </summary>
    ''' <summary>
    ''' The side of the tested value on which no effect lies: Below when the first field holds 0.
    ''' </summary>
    Public Enum NoEffectSideType
        Below = 0
        Above = 1
    End Enum

    ''' <summary>
    ''' Cell indexes are fixed. procedureId 168 reads MarginTop from cell 3 and Priority as cell 8 +
    ''' 1, and fills all four text fields. 235 and 237 set MarginTop 0 with FileName/NotesText,
    ''' while 236 and any other id set MarginTop 1 with Description/ExportFormat. 235 and 236 use
    ''' Priority 1; the rest use 2.
    ''' </summary>
    Public Sub ReadInputSettings(ByRef procedureId As Integer, ByRef cells() As PassStructures.WorksheetData, ByRef config As PowerMath.PassConfig)
        Dim seriesIndex As Integer

        If cells(1).Values(0) = 0 Then
            config.PageWidth = NoEffectSideType.Below
        Else
            config.PageWidth = NoEffectSideType.Above
        End If
        Select Case procedureId
            Case 168
                config.MarginTop = cells(3).Values(0)
                config.Priority = cells(8).Values(0) + 1
                config.FileName = UCase(Trim(cells(4).Values(0)))
                config.NotesText = UCase(Trim(cells(5).Values(0)))
                config.Description = UCase(Trim(cells(6).Values(0)))
                config.ExportFormat = UCase(Trim(cells(7).Values(0)))
            Case 235
                config.MarginTop = 0
                config.Priority = 1
                config.FileName = UCase(Trim(cells(4).Values(0)))
                config.NotesText = UCase(Trim(cells(5).Values(0)))
            Case 236
                config.MarginTop = 1
                config.Priority = 1
                config.Description = UCase(Trim(cells(6).Values(0)))
                config.ExportFormat = UCase(Trim(cells(7).Values(0)))
            Case 237
                config.MarginTop = 0
                config.Priority = 2
                config.FileName = UCase(Trim(cells(4).Values(0)))
                config.NotesText = UCase(Trim(cells(5).Values(0)))
            Case Else
                config.MarginTop = 1
                config.Priority = 2
                config.Description = UCase(Trim(cells(6).Values(0)))
                config.ExportFormat = UCase(Trim(cells(7).Values(0)))
        End Select

        config.OutputPath = UCase(Trim(cells(2).Values(0)))
        config.ChartTitle = UCase(Trim(cells(9).Values(0)))
        config.XAxisTitle = UCase(Trim(cells(142).Values(0)))
        config.HeaderText = UCase(Trim(cells(164).Values(0)))
        config.Decimals = cells(161).Values(0)
        config.Caption = UCase(Trim(cells(162).Values(0)))
        config.FontSize = cells(23).Values(0)
        config.LineWidth = cells(24).Values(0)
        config.TickCount = Math.Abs(cells(11).Values(0))
        config.AxisMin = Math.Abs(cells(47).Values(0))
        config.PlotKind.ShowPlots = Math.Abs(cells(12).Values(0))
        config.Precision = cells(20).Values(0)
        config.Rows = cells(22).Values(0)
        config.Columns = cells(143).Values(0)
        config.PlotKind.DecimalPltProbs = cells(21).Values(0)
        ' Absolute value, falling back to AppGlobals.ImageIndex when 0 or above 1,000,000 (−250
        ' gives 250); RunIteration passes it to the root solver.
        config.MarginLeft = CInt(SpecialFunctions.AbsoluteNumericValue(cells(45).Values(0)))
        If config.MarginLeft <= 0 Then config.MarginLeft = AppGlobals.ImageIndex
        If config.MarginLeft > 1000000 Then config.MarginLeft = AppGlobals.ImageIndex

        config.Seed = CInt(SpecialFunctions.AbsoluteNumericValue(cells(163).Values(0)))
        If config.Seed <= 0 Then config.Seed = 1
        config.Units = Trim(cells(13).Values(0))

        ' A cell equal to the string-table entry gives 5000, any other value its absolute integer.
        ' A zero in cell 28 is checked afterwards and overrides both.
        If cells(46).Values(0) = StringTable5.GetResourceId(983137) Then
            config.PageHeight = 5000
        Else
            config.PageHeight = Math.Abs(CInt(cells(46).Values(0)))
        End If

        If Math.Abs(cells(28).Values(0)) = 0 Then config.PageHeight = 0
        ' Slots 0 to 10 come from cells 150 to 160, and slot 11 stays Nothing. MarginTop 1 moves
        ' the names in slots 9 and 10 into slots 2 and 3.
        config.SeriesNames = New String(11) {}
        For seriesIndex = 0 To 10 Step 1
            config.SeriesNames(seriesIndex) = cells(150 + seriesIndex).Values(0)
        Next seriesIndex
        If config.MarginTop = 1 Then
            config.SeriesNames(2) = config.SeriesNames(9)
            config.SeriesNames(3) = config.SeriesNames(10)
        End If
        ' The writes below reach index 7, so PlotKind.NP must be at least 7; slot 4 alone gets 0.
        ReDim config.SampleSizes(config.PlotKind.NP)
        config.SampleSizes(1) = config.PlotKind.DecimalPltProbs
        config.SampleSizes(2) = config.PlotKind.DecimalPltProbs
        config.SampleSizes(3) = config.PlotKind.DecimalPltProbs
        config.SampleSizes(4) = 0
        config.SampleSizes(5) = config.PlotKind.DecimalPltProbs
        config.SampleSizes(6) = config.PlotKind.DecimalPltProbs
        config.SampleSizes(7) = config.PlotKind.DecimalPltProbs
        config.PlotKind.PowerId = 7

        ' A ±1 at the PowerDisplay cell renames the power series (slot 7) after slot NP + 1.
        If Math.Abs(cells(config.ChartKind.PowerDisplay).Values(0)) = 1 Then
            config.SeriesNames(config.PlotKind.PowerId) = config.SeriesNames(config.PlotKind.NP + 1)
        End If
        Select Case config.Decimals
            Case 0
                config.LabelText = StringTable5.GetResourceId(1281505)
            Case 1
                config.LabelText = StringTable5.GetResourceId(1281512)
            Case 2
                config.LabelText = StringTable5.GetResourceId(1281519)
            Case 3
                config.LabelText = StringTable5.GetResourceId(1281526)
            Case 4
                config.LabelText = StringTable5.GetResourceId(1281533)
            Case 5
                config.LabelText = StringTable5.GetResourceId(1281548)
            Case Else
                config.LabelText = StringTable5.GetResourceId(1281563)
        End Select

        If UCase(config.SeriesNames(5)) = StringTable5.GetResourceId(1281576) Then config.SeriesNames(5) = config.LabelText

        ' The footer in the non-zero branch uses the same string-table entry that ReadStrataTable
        ' uses as its separator.
        If config.MarginTop = 0 Then
            config.LegendText = StringTable5.GetResourceId(1171717)
            config.FooterText = StringTable5.GetResourceId(2702)
        Else
            config.LegendText = StringTable5.GetResourceId(1019549)
            config.FooterText = StringTable5.GetResourceId(310750)
        End If
    End Sub


End Module
End Namespace
