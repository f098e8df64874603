' Draws one legend entry, or one entry per shown group, for one of five histogram overlay lines:
' the bars, trace line, frequency polygon, normal curve or horizontal mean line. The caller runs
' it in three stages over the same hist.Legend. Stage 1 counts entries and measures text, line
' width and symbol size. Stage 2 records each entry's start position, sizes and height. Stage 3
' draws the entries at positions held in the Legend.Entry records. EntryId, VertPosition and
' MaxBoxHeight on hist.Legend carry state between calls, so each stage's pass must start them from
' the same values for entry indices to match.
Imports System.Math

Namespace Charting
    Partial Module HistogramLayout

        ''' <summary>
        ''' stage selects the pass: 1 measures, 2 records layout and 3 draws. Any other value still
        ''' advances EntryId and VertPosition but measures, records and draws nothing. lineIndex
        ''' picks the overlay, and labelIndex = lineIndex + 1 picks its TLab record, because TLab(0)
        ''' holds the shared defaults. hist is ByRef and gains the new counts, sizes and positions.
        ''' gr is used both to measure text in stage 1 and to draw in stage 3.
        ''' </summary>
        Public Sub DrawLegend(ByVal stage As Integer, ByVal lineIndex As Integer, ByRef hist As HistogramType, ByRef gr As System.Drawing.Graphics)

            Dim lineFill As LineFillType
            ' lineIndex 0 to 4 selects the overlay line. Any other value leaves lineFill
            ' unassigned, and the ActiveLine test below then reads it.
            Select Case lineIndex
                Case 0
                    lineFill = CType(AppHelpers.DeepClone(hist.HP.Histo), LineFillType)
                Case 1
                    lineFill = CType(AppHelpers.DeepClone(hist.DTraceLine), LineFillType)
                Case 2
                    lineFill = CType(AppHelpers.DeepClone(hist.FreqPoly), LineFillType)
                Case 3
                    lineFill = CType(AppHelpers.DeepClone(hist.Normal), LineFillType)
                Case 4
                    lineFill = CType(AppHelpers.DeepClone(hist.MeanLineHort), LineFillType)
            End Select
            ' These locals are filled differently per stage: measured in stage 1, read back from
            ' TLab in stages 2 and 3. The box-height, layout and drawing steps that follow use
            ' them the same way in all stages.
            Dim textHeight, titleHeight, titleWidth, textWidth As Single
            Dim titleLine As TextLineStructure
            Dim column As Integer = 0
            Dim labelText As TextLineStructure
            Dim labelIndex As Integer = lineIndex + 1
            column = 0
            ' An entry is produced only when its label is switched on and the overlay draws either
            ' a line or a fill. Because of this test, the drawing code below never has both
            ' ActiveLine and ActiveFill at 0.
            If hist.Legend.TLab(labelIndex).Show <> 0 And (lineFill.ActiveLine <> 0 Or lineFill.ActiveFill <> 0) Then
                ' titleLine is assigned only when CustomTitle is 1. Every later use of titleLine
                ' sits under the same CustomTitle = 1 test.
                Select Case hist.Legend.TLab(labelIndex).CustomTitle
                    Case 1
                        titleLine = CType(AppHelpers.DeepClone(hist.Legend.TLab(labelIndex).Title), TextLineStructure)
                End Select

                ' ShowByGroups 0 gives a single entry for the overlay. A value of 1 gives one
                ' entry per shown data group, with the group text merged into the label.
                Select Case hist.Legend.TLab(labelIndex).ShowByGroups
                    Case 0
                        ' Column breaks are decided only while measuring. Later stages read the
                        ' resulting entry positions instead of calling AddSection again.
                        If stage = 1 Then LegendLayout.AddSection(column, hist.Legend.TLab(labelIndex).NewColumn, hist.Legend)
                        ' CustomFont 0 starts from the shared TLab(0) text line and may recolour
                        ' it. Any other value takes this overlay's own text line with its own
                        ' colour.
                        Select Case hist.Legend.TLab(labelIndex).CustomFont
                            Case 0
                                labelText = CType(AppHelpers.DeepClone(hist.Legend.TLab(0).TxT), TextLineStructure)
                                ' TLabColorSource 0 keeps the shared text colour. A value of 1
                                ' takes the colour from the overlay's line or from the symbol.
                                Select Case hist.Legend.TLabColorSource
                                    Case 0
                                        labelText.Color = hist.Legend.TLab(0).TxT.Color

                                    Case 1
                                        ' The overlay's line holds only Group(0), the group its
                                        ' sample is drawn with. FillType 0 and 1 use its fill and 2
                                        ' uses group 1's symbol fill. Transparency follows the
                                        ' same source as the colour.
                                        Select Case lineFill.Line.Group(0).FillType
                                            Case 0
                                                labelText.Color = PlotHelpers2.GetFillArgb(lineFill.Line.Group(0).Fill)
                                                labelText.Transparency = lineFill.Line.Group(0).Transparency

                                            Case 1
                                                labelText.Color = PlotHelpers2.GetFillArgb(lineFill.Line.Group(0).Fill)
                                                labelText.Transparency = lineFill.Line.Group(0).Transparency

                                            Case 2
                                                labelText.Color = PlotHelpers2.GetFillArgb(hist.Symbols.Group(1).Fill)
                                                labelText.Transparency = hist.Symbols.Group(1).FillTransparency

                                        End Select

                                End Select

                            Case Else
                                labelText = CType(AppHelpers.DeepClone(hist.Legend.TLab(labelIndex).TxT), TextLineStructure)
                        End Select
                        ' CustomLayout chooses whose layout style is copied onto labelText. It is
                        ' independent of the font choice above, so shared font with own layout is
                        ' possible.
                        Select Case hist.Legend.TLab(labelIndex).CustomLayout
                            Case 0
                                PlotHelpers2.CopyTextLineStyle(hist.Legend.TLab(0).TxT, labelText)
                            Case Else
                                PlotHelpers2.CopyTextLineStyle(hist.Legend.TLab(labelIndex).TxT, labelText)
                        End Select
                        ' Vertical alignment is forced to 0. The label is then always the
                        ' overlay's own text, whatever text line supplied the formatting.
                        labelText.VertAlign = 0
                        labelText.Text = hist.Legend.TLab(labelIndex).TxT.Text
                        ' EntryId advances in every stage, not just stage 1. Stage 2 and stage 3
                        ' therefore reach the same Entry slot that stage 1 counted, provided each
                        ' pass resets EntryId to the same start.
                        hist.Legend.EntryId += 1
                        Select Case stage

                            Case 1
                                ' NumEntries grows only in stage 1, so it counts each entry once
                                ' across the three passes.
                                hist.Legend.NumEntries += 1
                                Select Case hist.Legend.TLab(labelIndex).CustomTitle
                                    Case 1
                                        ' The title is measured into TLab's TitleWidth and
                                        ' TitleHeight. Without a custom title both are zeroed, so
                                        ' stale sizes from an earlier run cannot reserve space.
                                        PlotLayoutHelpers.MeasureTextLine(titleLine, hist.Legend.TLab(labelIndex).TitleWidth, hist.Legend.TLab(labelIndex).TitleHeight, gr)
                                    Case Else
                                        hist.Legend.TLab(labelIndex).TitleWidth = 0.0F
                                        hist.Legend.TLab(labelIndex).TitleHeight = 0.0F
                                End Select
                                titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                ' The label size is stored on TLab for stages 2 and 3. MaxTHeight
                                ' keeps the tallest label seen so far and is later used to nudge
                                ' shorter labels sideways.
                                PlotLayoutHelpers.MeasureTextLine(labelText, hist.Legend.TLab(labelIndex).TWidth, hist.Legend.TLab(labelIndex).THeight, gr)
                                If hist.Legend.TLab(labelIndex).THeight > hist.Legend.MaxTHeight Then hist.Legend.MaxTHeight = hist.Legend.TLab(labelIndex).THeight
                                textWidth = hist.Legend.TLab(labelIndex).TWidth
                                textHeight = hist.Legend.TLab(labelIndex).THeight
                                ' CustomLength 0 uses the shared length in TLab(0). Otherwise the
                                ' overlay's own Length sets how long the sample line is.
                                Select Case hist.Legend.TLab(labelIndex).CustomLength
                                    Case 0
                                        hist.Legend.TLab(labelIndex).LineLength = hist.Legend.TLab(0).Length
                                    Case Else
                                        hist.Legend.TLab(labelIndex).LineLength = hist.Legend.TLab(labelIndex).Length
                                End Select
                                ' Line width precedence: start from the overlay's own line width,
                                ' replace it with TLab(0).Width when TLabWidthSource is 1, then
                                ' with this label's Width when CustomWidth is 1. For example, line
                                ' width 2, shared width 4 and custom width 6 with both switches
                                ' set gives 6.
                                hist.Legend.TLab(labelIndex).LineWidth = lineFill.Line.Group(0).Style.Width
                                Select Case hist.Legend.TLabWidthSource
                                    Case 1
                                        hist.Legend.TLab(labelIndex).LineWidth = hist.Legend.TLab(0).Width
                                End Select
                                Select Case hist.Legend.TLab(labelIndex).CustomWidth
                                    Case 1
                                        hist.Legend.TLab(labelIndex).LineWidth = hist.Legend.TLab(labelIndex).Width
                                End Select
                                ' The single entry always draws with group 0, the only group the
                                ' overlay line holds.
                                lineFill.Line.Grp = 0

                            ' Stage 2 reuses the stage 1 measurements. It also pushes the chosen
                            ' legend line width back onto the line, truncated by CInt.
                            Case 2
                                textWidth = hist.Legend.TLab(labelIndex).TWidth
                                textHeight = hist.Legend.TLab(labelIndex).THeight
                                titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                lineFill.Line.Group(0).Style.Width = CInt(hist.Legend.TLab(labelIndex).LineWidth)

                            ' Stage 3 reads the stored sizes and resets the group index before
                            ' drawing. The line width itself is applied inside the drawing branch
                            ' further down.
                            Case 3
                                textWidth = hist.Legend.TLab(labelIndex).TWidth
                                textHeight = hist.Legend.TLab(labelIndex).THeight
                                titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                lineFill.Line.Grp = 0
                        End Select
                        ' The row box is the taller of the text and 1.2 times the line width. For
                        ' example, text 14 and width 15 gives 18, while width 5 gives 14. With
                        ' VertSpacingType 0, stages 2 and 3 use MaxBoxHeight instead, so all rows
                        ' are equally tall. Any other spacing type leaves boxHeight at 0.
                        Dim boxHeight, widthFactor As Single
                        widthFactor = 1.2F
                        Select Case hist.Legend.VertSpacingType
                            Case 0
                                Select Case stage
                                    Case 1
                                        boxHeight = SpecialFunctions.Maximum(textHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                    Case 2, 3
                                        boxHeight = SpecialFunctions.Maximum(hist.Legend.MaxBoxHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                End Select
                            Case 1
                                boxHeight = SpecialFunctions.Maximum(textHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                        End Select
                        ' If reading the count throws, the upper bound is taken as 0 so the resize
                        ' below still runs. The array grows to EntryId + 10. For example, with
                        ' EntryId 5 and 5 elements it becomes 16 elements, leaving spare slots for
                        ' the next entries.
                        Dim entryUpper As Integer
                        Try
                            entryUpper = hist.Legend.Entry.Count - 1
                        Catch
                            entryUpper = 0
                        End Try
                        If entryUpper < hist.Legend.EntryId Then ReDim Preserve hist.Legend.Entry(hist.Legend.EntryId + 10)
                        Select Case stage
                            Case 1
                                ' In stage 1 the extra gap after this entry is stored on its Entry
                                ' record when ShowVertSpace is on.
                                Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                    Case 0

                                    Case Else
                                        hist.Legend.Entry(hist.Legend.EntryId).VerticalSpace = hist.Legend.TLab(labelIndex).VerticalSpace
                                End Select

                            ' Height is first set to the starting VertPosition. After VertPosition
                            ' advances below, it is turned into the distance moved. WidthSymbol is
                            ' the sample line's length, which stage 3 reads back as symbolWidth.
                            Case 2
                                Dim symbolLength As Single
                                Dim entryIndex As Integer
                                symbolLength = hist.Legend.TLab(labelIndex).LineLength
                                entryIndex = hist.Legend.EntryId
                                hist.Legend.Entry(entryIndex).Height = hist.Legend.VertPosition
                                hist.Legend.Entry(entryIndex).TitleHeight = titleHeight
                                hist.Legend.Entry(entryIndex).TitleWidth = titleWidth
                                hist.Legend.Entry(entryIndex).WidthText = textWidth
                                hist.Legend.Entry(entryIndex).WidthSymbol = symbolLength
                                Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                    Case 0

                                    Case Else
                                        hist.Legend.Entry(entryIndex).VerticalSpace = hist.Legend.TLab(labelIndex).VerticalSpace
                                End Select

                            Case 3
                                ' The chosen legend line width is applied to the line before it is
                                ' drawn.
                                lineFill.Line.Group(0).Style.Width = CInt(hist.Legend.TLab(labelIndex).LineWidth)
                                Dim entryHeight As Single
                                ' With Orientation 1 the entry uses the row's MaxHeight held on
                                ' the Entry record, so entries side by side share one height.
                                ' Otherwise its own boxHeight is used.
                                Select Case hist.Legend.Orientation
                                    Case 1
                                        entryHeight = hist.Legend.Entry(hist.Legend.EntryId).MaxHeight
                                    Case Else
                                        entryHeight = boxHeight
                                End Select
                                Dim symbolWidth As Integer = CInt(hist.Legend.Entry(hist.Legend.EntryId).WidthSymbol)
                                ' Vert, HortSymbol, HortText, SymbolSpace, WidthEntry, MaxHeight
                                ' and MaxTitleHeight are read from the Entry record but never
                                ' written by this method, so they must be set before stage 3.
                                Dim entryTop As Integer = CInt(hist.Legend.Top + hist.Legend.MarginInsideTop + hist.Legend.THeightTitle + hist.Legend.SpacingBefore + hist.Legend.Entry(hist.Legend.EntryId).Vert)
                                ' The title is drawn across the entry width starting at the symbol
                                ' column. In Orientation 0 the line and text move down below it.
                                Select Case hist.Legend.TLab(labelIndex).CustomTitle
                                    Case 1
                                        Dim entryWidth As Single = hist.Legend.Entry(hist.Legend.EntryId).WidthEntry
                                        Dim titleLeft As Single = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol
                                        AxisTextDrawing.DrawRotatedTextMirrored(titleLine, entryWidth, titleHeight, CInt(titleLeft), entryTop, 1, gr)
                                        Select Case hist.Legend.Orientation
                                            Case 0
                                                entryTop = CInt(entryTop + titleHeight)
                                        End Select
                                End Select
                                ' In Orientation 1 every entry moves down by its row's
                                ' MaxTitleHeight, whether or not it has a title of its own, so the
                                ' samples stay aligned across the row.
                                Select Case hist.Legend.Orientation
                                    Case 1
                                        entryTop = CInt(entryTop + hist.Legend.Entry(hist.Legend.EntryId).MaxTitleHeight)
                                End Select
                                ' The sample is centred in SymbolSpace. For example, SymbolSpace
                                ' 40 and WidthSymbol 30 start it 5 right of the symbol column and
                                ' end it 30 later. Vertically it sits at mid-entry.
                                Dim lineY1 As Integer = CInt(entryTop + entryHeight / 2)
                                Dim lineY2 As Integer = lineY1
                                Dim lineLeft As Integer = CInt(hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol)
                                lineLeft = CInt(lineLeft + (hist.Legend.Entry(hist.Legend.EntryId).SymbolSpace - symbolWidth) / 2)
                                Dim lineRight As Integer = lineLeft + symbolWidth
                                Dim fillLine As LineGroupsStructure
                                Dim grpIndex As Integer
                                ' With a fill and no line, only a wide filled band is drawn. With
                                ' a line and no fill, only the line is drawn. With both, the band
                                ' is drawn and then the line along its upper edge.
                                Select Case lineFill.ActiveLine
                                    Case 0
                                        Select Case lineFill.ActiveFill
                                            Case 0

                                            Case Else
                                                ' The fill is drawn as a line whose width is half
                                                ' the entry height, with the overlay's fill and fill
                                                ' transparency, no arrows and pattern choice 1. Its
                                                ' centre is raised by a sixteenth of the height.
                                                fillLine = CType(AppHelpers.DeepClone(lineFill.Line), LineGroupsStructure)
                                                grpIndex = fillLine.Grp
                                                fillLine.Group(grpIndex).Fill = CType(AppHelpers.DeepClone(lineFill.Fill), FillStructure)
                                                fillLine.Group(grpIndex).Transparency = lineFill.FillTransparency
                                                fillLine.Group(grpIndex).Style.Width = CInt(entryHeight / 2)
                                                fillLine.Group(grpIndex).Style.BeginArrow = 0
                                                fillLine.Group(grpIndex).Style.EndArrow = 0
                                                fillLine.Group(grpIndex).Style.Pattern.PatternChoice = 1
                                                lineY1 = CInt(lineY1 - entryHeight / 16)
                                                lineY2 = lineY1
                                                PlotHelpers2.DrawLineSegment(0, lineLeft, lineY1, lineRight, lineY2, fillLine, hist.Symbols, gr)
                                        End Select

                                    Case Else
                                        Select Case lineFill.ActiveFill
                                            Case 0
                                                ' A line-only overlay draws its own line at the
                                                ' vertical centre of the entry.
                                                PlotHelpers2.DrawLineSegment(0, lineLeft, lineY1, lineRight, lineY2, lineFill.Line, hist.Symbols, gr)
                                            Case Else
                                                fillLine = CType(AppHelpers.DeepClone(lineFill.Line), LineGroupsStructure)
                                                grpIndex = fillLine.Grp
                                                fillLine.Group(grpIndex).Fill = CType(AppHelpers.DeepClone(lineFill.Fill), FillStructure)
                                                fillLine.Group(grpIndex).Transparency = lineFill.FillTransparency
                                                fillLine.Group(grpIndex).Style.Width = CInt(entryHeight / 2)
                                                fillLine.Group(grpIndex).Style.BeginArrow = 0
                                                fillLine.Group(grpIndex).Style.EndArrow = 0
                                                fillLine.Group(grpIndex).Style.Pattern.PatternChoice = 1
                                                lineY1 = CInt(lineY1 - entryHeight / 16)
                                                lineY2 = lineY1
                                                PlotHelpers2.DrawLineSegment(0, lineLeft, lineY1, lineRight, lineY2, fillLine, hist.Symbols, gr)
                                                ' For example, with entryHeight 16 the band is
                                                ' centred at top + 7 and is 8 wide, so it spans top
                                                ' + 3 to top + 11. The line is at top + 4 - 1 = top
                                                ' + 3, the band's upper edge.
                                                lineY1 = CInt(entryTop + entryHeight / 4 - entryHeight / 16)
                                                lineY2 = lineY1
                                                PlotHelpers2.DrawLineSegment(0, lineLeft, lineY1, lineRight, lineY2, lineFill.Line, hist.Symbols, gr)
                                        End Select

                                End Select
                                ' Labels shorter than the tallest label move right by 15% of the
                                ' difference. For example, MaxTHeight 20 and textHeight 14 shift
                                ' the text by 0.9.
                                Dim textLeft As Single = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortText
                                If textHeight < hist.Legend.MaxTHeight Then
                                    Dim heightDiff As Single
                                    heightDiff = Abs(hist.Legend.MaxTHeight - textHeight)
                                    textLeft = CSng(textLeft + heightDiff * 0.15)
                                End If
                                ' The text is centred vertically in the entry, using the absolute
                                ' gap so it works whichever is taller. It is drawn in a box
                                ' boxHeight tall.
                                Dim textTop As Integer = CInt(entryTop + Abs(entryHeight - textHeight) / 2)
                                AxisTextDrawing.DrawRotatedTextMirrored(labelText, textWidth, boxHeight, CInt(textLeft), textTop, 1, gr)

                        End Select
                        ' VertPosition advances by the same height used for the box: the entry's
                        ' own box in stage 1, and MaxBoxHeight in stages 2 and 3 with spacing type
                        ' 0.
                        Select Case hist.Legend.VertSpacingType
                            Case 0
                                Select Case stage
                                    Case 1
                                        hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + boxHeight)
                                    Case 2, 3
                                        hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + hist.Legend.MaxBoxHeight)
                                End Select
                            Case 1
                                hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + boxHeight)
                        End Select
                        ' Spacing before and after are added on every entry, and the optional
                        ' vertical gap only in Orientation 0. Stage 2's Height measurement
                        ' therefore includes them.
                        hist.Legend.VertPosition += hist.Legend.SpacingBefore + hist.Legend.SpacingAfter
                        Select Case hist.Legend.Orientation
                            Case 0
                                Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                    Case 0

                                    Case Else
                                        hist.Legend.VertPosition += hist.Legend.TLab(labelIndex).VerticalSpace
                                End Select
                        End Select
                        Select Case stage
                            Case 1
                                ' MaxBoxHeight tracks the tallest box seen so far. Stages 2 and 3
                                ' read it back for spacing type 0.
                                If boxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = boxHeight

                            Case 2
                                If boxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = boxHeight
                                ' This turns Height from the start position into the advance for
                                ' this entry, spacing included.
                                hist.Legend.Entry(hist.Legend.EntryId).Height = hist.Legend.VertPosition - hist.Legend.Entry(hist.Legend.EntryId).Height

                            Case 3

                        End Select

                    ' Group mode scans the shown groups to find the first and last. The title is
                    ' drawn only with the first group's entry, and the extra vertical gap is added
                    ' only after the last.
                    Case 1
                        Dim lastGroup As Integer = 0
                        Dim shownIndex As Integer
                        ' lastGroup ends as the highest shown group index, or 0 when none are
                        ' shown.
                        For shownIndex = 1 To hist.PD.NumGroups
                            Select Case hist.Legend.GLab(shownIndex).Show
                                Case 0

                                Case Else
                                    lastGroup = shownIndex
                            End Select
                        Next shownIndex
                        Dim firstGroup As Integer = 0
                        Dim firstIndex As Integer
                        ' firstGroup is the lowest shown group. For example, with four groups and
                        ' Show flags 0, 1, 0, 1, firstGroup is 2 and lastGroup is 4. If no group
                        ' is shown, the loops below draw nothing.
                        For firstIndex = 1 To hist.PD.NumGroups
                            Select Case hist.Legend.GLab(firstIndex).Show
                                Case 0

                                Case Else
                                    firstGroup = firstIndex
                                    Exit For
                            End Select
                        Next firstIndex
                        ' ShowSymbols 0 draws a plain sample line for each group. A value of 1
                        ' also draws each group's plot symbol on that line.
                        Select Case hist.Legend.TLab(labelIndex).ShowSymbols
                            Case 0
                                column = 0
                                Dim boxHeight, widthFactor As Single
                                Dim groupNo As Integer
                                ' Hidden groups are skipped entirely, so they neither consume an
                                ' EntryId nor advance VertPosition.
                                For groupNo = 1 To hist.PD.NumGroups
                                    Select Case hist.Legend.GLab(groupNo).Show
                                        Case 0

                                        Case Else
                                            Select Case stage
                                                Case 1
                                                    ' Each shown group can start a new section or column
                                                    ' while measuring.
                                                    LegendLayout.AddSection(column, hist.Legend.TLab(labelIndex).NewColumn, hist.Legend)
                                            End Select
                                            ' Points the overlay's line at this group; the line
                                            ' holds group 0 only, whose format each entry takes.
                                            lineFill.Line.Grp = groupNo
                                            Select Case hist.Legend.TLab(labelIndex).CustomFont
                                                Case 0
                                                    labelText = CType(AppHelpers.DeepClone(hist.Legend.TLab(0).TxT), TextLineStructure)
                                                    Select Case hist.Legend.TLabColorSource
                                                        Case 0
                                                            labelText.Color = hist.Legend.TLab(0).TxT.Color

                                                        Case 1
                                                            ' The colour choice mirrors the single entry. With
                                                            ' FillType 2 the colour comes from this group's own
                                                            ' symbol fill rather than group 1's.
                                                            Select Case lineFill.Line.Group(0).FillType
                                                                Case 0
                                                                    labelText.Color = PlotHelpers2.GetFillArgb(lineFill.Line.Group(0).Fill)
                                                                    labelText.Transparency = lineFill.Line.Group(0).Transparency

                                                                Case 1
                                                                    labelText.Color = PlotHelpers2.GetFillArgb(lineFill.Line.Group(0).Fill)
                                                                    labelText.Transparency = lineFill.Line.Group(0).Transparency

                                                                Case 2
                                                                    labelText.Color = PlotHelpers2.GetFillArgb(hist.Symbols.Group(groupNo).Fill)
                                                                    labelText.Transparency = hist.Symbols.Group(groupNo).FillTransparency

                                                            End Select

                                                    End Select

                                                Case Else
                                                    labelText = CType(AppHelpers.DeepClone(hist.Legend.TLab(labelIndex).TxT), TextLineStructure)
                                            End Select
                                            Select Case hist.Legend.TLab(labelIndex).CustomLayout
                                                Case 0
                                                    PlotHelpers2.CopyTextLineStyle(hist.Legend.TLab(0).TxT, labelText)
                                                Case Else
                                                    PlotHelpers2.CopyTextLineStyle(hist.Legend.TLab(labelIndex).TxT, labelText)
                                            End Select
                                            labelText.VertAlign = 0
                                            ' LabelOrder builds the label. 0 gives group text,
                                            ' combining text, overlay text. 1 reverses that order.
                                            ' 2 gives the group text alone and 3 the overlay text
                                            ' alone. For example, group "A", combining " - " and
                                            ' overlay "Normal" give "A - Normal" with order 0.
                                            ' Other values leave the cloned text.
                                            Select Case hist.Legend.TLab(labelIndex).LabelOrder
                                                Case 0
                                                    labelText.Text = hist.Legend.GLab(groupNo).TxT.Text & hist.Legend.TLab(labelIndex).CombiningText & hist.Legend.TLab(labelIndex).TxT.Text

                                                Case 1
                                                    labelText.Text = hist.Legend.TLab(labelIndex).TxT.Text & hist.Legend.TLab(labelIndex).CombiningText & hist.Legend.GLab(groupNo).TxT.Text

                                                Case 2
                                                    labelText.Text = hist.Legend.GLab(groupNo).TxT.Text

                                                Case 3
                                                    labelText.Text = hist.Legend.TLab(labelIndex).TxT.Text

                                            End Select
                                            ' Each shown group is a separate entry with its own
                                            ' EntryId and Entry record.
                                            hist.Legend.EntryId += 1
                                            Select Case stage

                                                Case 1
                                                    hist.Legend.NumEntries += 1
                                                    ' The title is measured for every group. Only the
                                                    ' first shown group takes its size, and the others
                                                    ' get zero, so only one entry reserves room for the
                                                    ' title.
                                                    Select Case hist.Legend.TLab(labelIndex).CustomTitle
                                                        Case 1
                                                            PlotLayoutHelpers.MeasureTextLine(titleLine, hist.Legend.TLab(labelIndex).TitleWidth, hist.Legend.TLab(labelIndex).TitleHeight, gr)

                                                        Case Else
                                                            hist.Legend.TLab(labelIndex).TitleWidth = 0.0F
                                                            hist.Legend.TLab(labelIndex).TitleHeight = 0.0F
                                                    End Select
                                                    Select Case groupNo
                                                        Case firstGroup
                                                            titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                                            titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                                        Case Else
                                                            titleHeight = 0.0F
                                                            titleWidth = 0.0F
                                                    End Select
                                                    ' As with the single entry, the label size and line
                                                    ' settings land on the overlay's single TLab record.
                                                    ' Each group overwrites the previous one, so later
                                                    ' stages see the last group's measurements.
                                                    PlotLayoutHelpers.MeasureTextLine(labelText, hist.Legend.TLab(labelIndex).TWidth, hist.Legend.TLab(labelIndex).THeight, gr)
                                                    If hist.Legend.TLab(labelIndex).THeight > hist.Legend.MaxTHeight Then hist.Legend.MaxTHeight = hist.Legend.TLab(labelIndex).THeight
                                                    textWidth = hist.Legend.TLab(labelIndex).TWidth
                                                    textHeight = hist.Legend.TLab(labelIndex).THeight
                                                    Select Case hist.Legend.TLab(labelIndex).CustomLength
                                                        Case 0
                                                            hist.Legend.TLab(labelIndex).LineLength = hist.Legend.TLab(0).Length
                                                        Case Else
                                                            hist.Legend.TLab(labelIndex).LineLength = hist.Legend.TLab(labelIndex).Length
                                                    End Select
                                                    hist.Legend.TLab(labelIndex).LineWidth = lineFill.Line.Group(0).Style.Width
                                                    Select Case hist.Legend.TLabWidthSource
                                                        Case 1
                                                            hist.Legend.TLab(labelIndex).LineWidth = hist.Legend.TLab(0).Width
                                                    End Select
                                                    Select Case hist.Legend.TLab(labelIndex).CustomWidth
                                                        Case 1
                                                            hist.Legend.TLab(labelIndex).LineWidth = hist.Legend.TLab(labelIndex).Width
                                                    End Select

                                                ' Stages 2 and 3 recompute the title size per group
                                                ' from TLab, keeping the title on the first group's
                                                ' entry only.
                                                Case 2
                                                    textWidth = hist.Legend.TLab(labelIndex).TWidth
                                                    textHeight = hist.Legend.TLab(labelIndex).THeight
                                                    Select Case groupNo
                                                        Case firstGroup
                                                            titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                                            titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                                        Case Else
                                                            titleHeight = 0.0F
                                                            titleWidth = 0.0F
                                                    End Select
                                                    lineFill.Line.Group(0).Style.Width = CInt(hist.Legend.TLab(labelIndex).LineWidth)

                                                Case 3
                                                    textWidth = hist.Legend.TLab(labelIndex).TWidth
                                                    textHeight = hist.Legend.TLab(labelIndex).THeight
                                                    Select Case groupNo
                                                        Case firstGroup
                                                            titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                                            titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                                        Case Else
                                                            titleHeight = 0.0F
                                                            titleWidth = 0.0F
                                                    End Select
                                            End Select
                                            ' Box height follows the same rule as the single
                                            ' entry, with text height and 1.2 times line width, or
                                            ' MaxBoxHeight in later stages.
                                            widthFactor = 1.2F
                                            Select Case hist.Legend.VertSpacingType
                                                Case 0
                                                    Select Case stage
                                                        Case 1
                                                            boxHeight = SpecialFunctions.Maximum(textHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                                        Case 2, 3
                                                            boxHeight = SpecialFunctions.Maximum(hist.Legend.MaxBoxHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                                    End Select
                                                Case 1
                                                    boxHeight = SpecialFunctions.Maximum(textHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                            End Select
                                            ' The entry list grows for this group's entry, as a single entry's does above.
                                            If hist.Legend.Entry.Count - 1 < hist.Legend.EntryId Then ReDim Preserve hist.Legend.Entry(hist.Legend.EntryId + 10)
                                            Select Case stage
                                                Case 1
                                                    ' The optional gap is recorded only on the last
                                                    ' shown group's entry, so it separates the whole
                                                    ' block of group entries from what follows.
                                                    Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                                        Case 0

                                                        Case Else
                                                            Select Case groupNo
                                                                Case lastGroup
                                                                    hist.Legend.Entry(hist.Legend.EntryId).VerticalSpace = hist.Legend.TLab(labelIndex).VerticalSpace

                                                            End Select

                                                    End Select

                                                ' Stage 2 records each group entry's start position
                                                ' and sizes. As before, WidthSymbol is the sample
                                                ' line length.
                                                Case 2
                                                    Dim symbolLength As Single
                                                    Dim entryIndex As Integer
                                                    symbolLength = hist.Legend.TLab(labelIndex).LineLength
                                                    entryIndex = hist.Legend.EntryId
                                                    hist.Legend.Entry(entryIndex).Height = hist.Legend.VertPosition
                                                    hist.Legend.Entry(entryIndex).TitleHeight = titleHeight
                                                    hist.Legend.Entry(entryIndex).TitleWidth = titleWidth
                                                    hist.Legend.Entry(entryIndex).WidthText = textWidth
                                                    hist.Legend.Entry(entryIndex).WidthSymbol = symbolLength
                                                    Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                                        Case 0

                                                        Case Else
                                                            Select Case groupNo
                                                                Case lastGroup
                                                                    hist.Legend.Entry(entryIndex).VerticalSpace = hist.Legend.TLab(labelIndex).VerticalSpace

                                                            End Select

                                                    End Select

                                                Case 3
                                                    Dim lineLength As Integer
                                                    ' This branch takes the line length from TLab rather
                                                    ' than from the Entry's WidthSymbol. Both hold the
                                                    ' same value after stage 2.
                                                    lineLength = CInt(hist.Legend.TLab(labelIndex).LineLength)
                                                    lineFill.Line.Group(0).Style.Width = CInt(hist.Legend.TLab(labelIndex).LineWidth)
                                                    Dim entryHeight As Single
                                                    Select Case hist.Legend.Orientation
                                                        Case 1
                                                            entryHeight = hist.Legend.Entry(hist.Legend.EntryId).MaxHeight
                                                        Case Else
                                                            entryHeight = boxHeight
                                                    End Select
                                                    Dim entryTop As Integer = CInt(hist.Legend.Top + hist.Legend.MarginInsideTop + hist.Legend.THeightTitle + hist.Legend.SpacingBefore + hist.Legend.Entry(hist.Legend.EntryId).Vert)
                                                    ' Only the first shown group draws the title. In
                                                    ' Orientation 0 it pushes that entry's line and text
                                                    ' down by the title height.
                                                    Select Case hist.Legend.TLab(labelIndex).CustomTitle
                                                        Case 1
                                                            Select Case groupNo
                                                                Case firstGroup
                                                                    Dim entryWidth As Single = hist.Legend.Entry(hist.Legend.EntryId).WidthEntry
                                                                    Dim titleLeft As Single = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol
                                                                    AxisTextDrawing.DrawRotatedTextMirrored(titleLine, entryWidth, titleHeight, CInt(titleLeft), entryTop, 1, gr)

                                                                    Select Case hist.Legend.Orientation
                                                                        Case 0
                                                                            entryTop = CInt(entryTop + titleHeight)
                                                                    End Select
                                                            End Select
                                                    End Select
                                                    Select Case hist.Legend.Orientation
                                                        Case 1
                                                            entryTop = CInt(entryTop + hist.Legend.Entry(hist.Legend.EntryId).MaxTitleHeight)
                                                    End Select
                                                    Dim lineY1 As Integer = CInt(entryTop + entryHeight / 2)
                                                    Dim lineY2 As Integer = lineY1
                                                    Dim lineLeft As Integer = CInt(hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol)
                                                    ' The line is centred in the symbol column, as in
                                                    ' the single-entry case. It is drawn with Grp set to
                                                    ' this group.
                                                    lineLeft = CInt(lineLeft + (hist.Legend.Entry(hist.Legend.EntryId).SymbolSpace - lineLength) / 2)
                                                    Dim lineRight As Integer = lineLeft + lineLength
                                                    PlotHelpers2.DrawLineSegment(0, lineLeft, lineY1, lineRight, lineY2, lineFill.Line, hist.Symbols, gr)

                                                    ' Text offset and vertical centring repeat the
                                                    ' single-entry rules.
                                                    Dim textLeft As Single = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortText
                                                    If textHeight < hist.Legend.MaxTHeight Then
                                                        Dim heightDiff As Single
                                                        heightDiff = Abs(hist.Legend.MaxTHeight - textHeight)
                                                        textLeft = CSng(textLeft + heightDiff * 0.15)
                                                    End If
                                                    Dim textTop As Integer = CInt(entryTop + Abs(entryHeight - textHeight) / 2)
                                                    AxisTextDrawing.DrawRotatedTextMirrored(labelText, textWidth, boxHeight, CInt(textLeft), textTop, 1, gr)

                                            End Select
                                            ' VertPosition advances per shown group by the box
                                            ' height plus spacing.
                                            Select Case hist.Legend.VertSpacingType
                                                Case 0
                                                    Select Case stage
                                                        Case 1
                                                            hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + boxHeight)
                                                        Case 2, 3
                                                            hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + hist.Legend.MaxBoxHeight)
                                                    End Select
                                                Case 1
                                                    hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + boxHeight)
                                            End Select
                                            hist.Legend.VertPosition = hist.Legend.VertPosition + hist.Legend.SpacingBefore + hist.Legend.SpacingAfter
                                            Select Case hist.Legend.Orientation
                                                Case 0
                                                    ' The extra gap is added only after the last shown
                                                    ' group, and only in Orientation 0.
                                                    If hist.Legend.TLab(labelIndex).ShowVertSpace <> 0 And groupNo = lastGroup Then hist.Legend.VertPosition = hist.Legend.VertPosition + hist.Legend.TLab(labelIndex).VerticalSpace
                                            End Select
                                            Select Case stage
                                                Case 1
                                                    If boxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = boxHeight
                                                Case 2
                                                    If boxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = boxHeight
                                                    ' Stage 2 converts the stored start position into
                                                    ' this group entry's height.
                                                    hist.Legend.Entry(hist.Legend.EntryId).Height = hist.Legend.VertPosition - hist.Legend.Entry(hist.Legend.EntryId).Height

                                                Case 3
                                            End Select
                                    End Select
                                Next groupNo

                            ' Symbol mode draws each group's line with that group's plot symbol
                            ' centred on it. The symbol's size is settled in stage 1 and kept in
                            ' GLab(groupNo).SymRadiusTrend for the later stages.
                            Case 1
                                column = 0
                                Dim lineBoxHeight, symbolBoxHeight, widthFactor As Single
                                Dim symbolOffset As Integer
                                Dim groupNo As Integer
                                For groupNo = 1 To hist.PD.NumGroups
                                    Select Case hist.Legend.GLab(groupNo).Show
                                        Case 0

                                        Case Else
                                            Select Case stage
                                                Case 1
                                                    LegendLayout.AddSection(column, hist.Legend.TLab(labelIndex).NewColumn, hist.Legend)
                                            End Select
                                            lineFill.Line.Grp = groupNo
                                            Dim symbol As SymbolStructure
                                            ' The symbol is taken from the group's plot symbol
                                            ' through DeepClone on every iteration. The radius and
                                            ' shape changes below are therefore reapplied in each
                                            ' stage.
                                            symbol = CType(AppHelpers.DeepClone(hist.Symbols.Group(groupNo)), SymbolStructure)
                                            Select Case hist.Legend.TLab(labelIndex).CustomFont
                                                Case 0
                                                    labelText = CType(AppHelpers.DeepClone(hist.Legend.TLab(0).TxT), TextLineStructure)
                                                    Select Case hist.Legend.TLabColorSource
                                                        Case 0
                                                            labelText.Color = hist.Legend.TLab(0).TxT.Color

                                                        Case 1
                                                            Select Case lineFill.Line.Group(0).FillType
                                                                Case 0
                                                                    labelText.Color = PlotHelpers2.GetFillArgb(lineFill.Line.Group(0).Fill)
                                                                    labelText.Transparency = lineFill.Line.Group(0).Transparency

                                                                Case 1
                                                                    labelText.Color = PlotHelpers2.GetFillArgb(lineFill.Line.Group(0).Fill)
                                                                    labelText.Transparency = lineFill.Line.Group(0).Transparency

                                                                Case 2
                                                                    labelText.Color = PlotHelpers2.GetFillArgb(hist.Symbols.Group(groupNo).Fill)
                                                                    labelText.Transparency = hist.Symbols.Group(groupNo).FillTransparency

                                                            End Select

                                                    End Select

                                                Case Else
                                                    labelText = CType(AppHelpers.DeepClone(hist.Legend.TLab(labelIndex).TxT), TextLineStructure)
                                            End Select
                                            Select Case hist.Legend.TLab(labelIndex).CustomLayout
                                                Case 0
                                                    PlotHelpers2.CopyTextLineStyle(hist.Legend.TLab(0).TxT, labelText)
                                                Case Else
                                                    PlotHelpers2.CopyTextLineStyle(hist.Legend.TLab(labelIndex).TxT, labelText)
                                            End Select
                                            labelText.VertAlign = 0
                                            Select Case hist.Legend.TLab(labelIndex).LabelOrder
                                                Case 0
                                                    labelText.Text = hist.Legend.GLab(groupNo).TxT.Text & hist.Legend.TLab(labelIndex).CombiningText & hist.Legend.TLab(labelIndex).TxT.Text
                                                Case 1
                                                    labelText.Text = hist.Legend.TLab(labelIndex).TxT.Text & hist.Legend.TLab(labelIndex).CombiningText & hist.Legend.GLab(groupNo).TxT.Text

                                                Case 2
                                                    labelText.Text = hist.Legend.GLab(groupNo).TxT.Text

                                                Case 3
                                                    labelText.Text = hist.Legend.TLab(labelIndex).TxT.Text

                                            End Select
                                            hist.Legend.EntryId += 1
                                            Select Case stage

                                                Case 1
                                                    hist.Legend.NumEntries += 1
                                                    Select Case hist.Legend.TLab(labelIndex).CustomTitle
                                                        Case 1
                                                            PlotLayoutHelpers.MeasureTextLine(titleLine, hist.Legend.TLab(labelIndex).TitleWidth, hist.Legend.TLab(labelIndex).TitleHeight, gr)

                                                        Case Else
                                                            hist.Legend.TLab(labelIndex).TitleWidth = 0.0F
                                                            hist.Legend.TLab(labelIndex).TitleHeight = 0.0F
                                                    End Select
                                                    Select Case groupNo
                                                        Case firstGroup
                                                            titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                                            titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                                        Case Else
                                                            titleHeight = 0.0F
                                                            titleWidth = 0.0F
                                                    End Select
                                                    PlotLayoutHelpers.MeasureTextLine(labelText, hist.Legend.TLab(labelIndex).TWidth, hist.Legend.TLab(labelIndex).THeight, gr)
                                                    If hist.Legend.TLab(labelIndex).THeight > hist.Legend.MaxTHeight Then hist.Legend.MaxTHeight = hist.Legend.TLab(labelIndex).THeight
                                                    textWidth = hist.Legend.TLab(labelIndex).TWidth
                                                    textHeight = hist.Legend.TLab(labelIndex).THeight
                                                    Select Case hist.Legend.TLab(labelIndex).CustomLength
                                                        Case 0
                                                            hist.Legend.TLab(labelIndex).LineLength = hist.Legend.TLab(0).Length
                                                        Case Else
                                                            hist.Legend.TLab(labelIndex).LineLength = hist.Legend.TLab(labelIndex).Length
                                                    End Select
                                                    hist.Legend.TLab(labelIndex).LineWidth = lineFill.Line.Group(0).Style.Width
                                                    Select Case hist.Legend.TLabWidthSource
                                                        Case 1
                                                            hist.Legend.TLab(labelIndex).LineWidth = hist.Legend.TLab(0).Width
                                                    End Select
                                                    Select Case hist.Legend.TLab(labelIndex).CustomWidth
                                                        Case 1
                                                            hist.Legend.TLab(labelIndex).LineWidth = hist.Legend.TLab(labelIndex).Width
                                                    End Select

                                                    Dim globalSizeFactor, groupSizeFactor As Single
                                                    ' SymbolSize values are percentages. The global
                                                    ' factor scales every group, and a group with
                                                    ' CustomSize set adds its own factor. For example,
                                                    ' global 100 and group 50 give factors 1.0 and 0.5.
                                                    globalSizeFactor = CSng(hist.Legend.GLab(0).SymbolSize * 0.01)
                                                    Select Case hist.Legend.GLab(groupNo).CustomSize
                                                        Case 0
                                                            groupSizeFactor = 1.0F
                                                        Case Else
                                                            groupSizeFactor = CSng(hist.Legend.GLab(groupNo).SymbolSize * 0.01)

                                                    End Select
                                                    Dim squareRadius As Single
                                                    ' This radius is tied to the label height. For
                                                    ' example, text 17 with factors 1.0 and 0.5 gives 17
                                                    ' / 3.4 × 0.5 = 2.5.
                                                    squareRadius = CSng(textHeight / 3.4 * globalSizeFactor * groupSizeFactor)
                                                    Select Case hist.Legend.GLabDisplayAsSquares
                                                        Case 0
                                                            ' When not shown as squares, UseActualSymSize 0
                                                            ' keeps the plot symbol's own radius, scaled by both
                                                            ' factors and its PcntSize. UseActualSymSize 1 uses
                                                            ' the text-based radius.
                                                            Select Case hist.Legend.GLabUseActualSymSize
                                                                Case 0
                                                                    Select Case symbol.PcntSize
                                                                        Case Is > 0.0
                                                                            ' For example, radius 6 with factors 1 and 1 and
                                                                            ' PcntSize 50 becomes 3. When PcntSize is not
                                                                            ' positive, the radius comes from
                                                                            ' AppGlobals.SingleScale times the factors instead.
                                                                            ' PcntSize is then set to 100 so the radius is used
                                                                            ' as is.
                                                                            symbol.Radius = CSng(symbol.Radius * globalSizeFactor * groupSizeFactor * symbol.PcntSize * 0.01)
                                                                        Case Else
                                                                            symbol.Radius = AppGlobals.SingleScale * globalSizeFactor * groupSizeFactor
                                                                    End Select
                                                                    symbol.PcntSize = 100.0F

                                                                Case 1
                                                                    symbol.Radius = squareRadius
                                                                    symbol.PcntSize = 100.0F

                                                            End Select

                                                        Case 1
                                                            ' DisplayAsSquares 1 sets shape -4 with no border
                                                            ' and the text-based radius. DisplayAsSquares 2 sets
                                                            ' shape -1 with radius 0.
                                                            symbol.Shape.Value = -4
                                                            symbol.BorderWidth = 0.0F
                                                            symbol.Radius = squareRadius
                                                            symbol.PcntSize = 100.0F

                                                        Case 2
                                                            symbol.Shape.Value = -1
                                                            symbol.BorderWidth = 0.0F
                                                            symbol.Radius = 0.0F
                                                            symbol.PcntSize = 100.0F

                                                    End Select
                                                    ' The final radius is stored per group. Stages 2 and
                                                    ' 3 restore it onto their own clone instead of
                                                    ' repeating the sizing.
                                                    hist.Legend.GLab(groupNo).SymRadiusTrend = symbol.Radius

                                                Case 2
                                                    textWidth = hist.Legend.TLab(labelIndex).TWidth
                                                    textHeight = hist.Legend.TLab(labelIndex).THeight
                                                    Select Case groupNo
                                                        Case firstGroup
                                                            titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                                            titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                                        Case Else
                                                            titleHeight = 0.0F
                                                            titleWidth = 0.0F
                                                    End Select
                                                    lineFill.Line.Group(0).Style.Width = CInt(hist.Legend.TLab(labelIndex).LineWidth)
                                                    ' Stage 2 needs only the radius, because only the
                                                    ' box height depends on the symbol here.
                                                    symbol.Radius = hist.Legend.GLab(groupNo).SymRadiusTrend
                                                    symbol.PcntSize = 100.0F

                                                Case 3
                                                    textWidth = hist.Legend.TLab(labelIndex).TWidth
                                                    textHeight = hist.Legend.TLab(labelIndex).THeight
                                                    Select Case groupNo
                                                        Case firstGroup
                                                            titleHeight = hist.Legend.TLab(labelIndex).TitleHeight
                                                            titleWidth = hist.Legend.TLab(labelIndex).TitleWidth
                                                        Case Else
                                                            titleHeight = 0.0F
                                                            titleWidth = 0.0F
                                                    End Select
                                                    ' Stage 3 restores the radius and reapplies the
                                                    ' square-display shape and border, because the clone
                                                    ' taken this pass still has the plot symbol's
                                                    ' original shape.
                                                    symbol.Radius = hist.Legend.GLab(groupNo).SymRadiusTrend
                                                    symbol.PcntSize = 100.0F
                                                    Select Case hist.Legend.GLabDisplayAsSquares
                                                        Case 1
                                                            symbol.Shape.Value = -4
                                                            symbol.BorderWidth = 0.0F

                                                        Case 2
                                                            symbol.Shape.Value = -1
                                                    End Select
                                            End Select
                                            ' Two heights are kept. The line box uses the usual
                                            ' line-width rule, and the symbol box is the taller of
                                            ' the text and 2.8 times the radius. For example,
                                            ' radius 8 with text 17 gives 22.4, while radius 2.5
                                            ' gives 17.
                                            widthFactor = 1.2F
                                            Select Case hist.Legend.VertSpacingType
                                                Case 0
                                                    Select Case stage
                                                        Case 1
                                                            lineBoxHeight = SpecialFunctions.Maximum(textHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                                            symbolBoxHeight = CSng(SpecialFunctions.Maximum(CDbl(textHeight), symbol.Radius * 2.8))

                                                        Case 2, 3
                                                            lineBoxHeight = SpecialFunctions.Maximum(hist.Legend.MaxBoxHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                                            symbolBoxHeight = CSng(SpecialFunctions.Maximum(CDbl(textHeight), symbol.Radius * 2.8))
                                                    End Select

                                                Case 1
                                                    lineBoxHeight = SpecialFunctions.Maximum(textHeight, hist.Legend.TLab(labelIndex).LineWidth * widthFactor)
                                                    symbolBoxHeight = CSng(SpecialFunctions.Maximum(CDbl(textHeight), symbol.Radius * 2.8))

                                            End Select
                                            Dim halfSymbolHeight As Single
                                            ' Half the symbol box serves as a minimum symbol
                                            ' column width when the sample line is short.
                                            halfSymbolHeight = CSng(symbolBoxHeight * 0.5)
                                            If hist.Legend.Entry.Count - 1 < hist.Legend.EntryId Then ReDim Preserve hist.Legend.Entry(hist.Legend.EntryId + 10)
                                            Select Case stage
                                                Case 1
                                                    Dim lineSpan, symbolSpan As Single
                                                    lineSpan = hist.Legend.TLab(labelIndex).LineLength
                                                    symbolSpan = SpecialFunctions.Maximum(lineSpan, halfSymbolHeight)
                                                    ' The optional gap is recorded on the last shown
                                                    ' group's entry only.
                                                    Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                                        Case 0

                                                        Case Else
                                                            Select Case groupNo
                                                                Case lastGroup
                                                                    hist.Legend.Entry(hist.Legend.EntryId).VerticalSpace = hist.Legend.TLab(labelIndex).VerticalSpace

                                                            End Select

                                                    End Select

                                                Case 2
                                                    Dim lineSpan As Single
                                                    lineSpan = hist.Legend.TLab(labelIndex).LineLength
                                                    Dim symbolSpan As Single
                                                    symbolSpan = SpecialFunctions.Maximum(lineSpan, halfSymbolHeight)
                                                    Dim entryIndex As Integer
                                                    entryIndex = hist.Legend.EntryId
                                                    hist.Legend.Entry(entryIndex).Height = hist.Legend.VertPosition
                                                    hist.Legend.Entry(entryIndex).TitleHeight = titleHeight
                                                    hist.Legend.Entry(entryIndex).TitleWidth = titleWidth
                                                    hist.Legend.Entry(entryIndex).WidthText = textWidth
                                                    hist.Legend.Entry(entryIndex).WidthSymbol = symbolSpan
                                                    Select Case hist.Legend.TLab(labelIndex).ShowVertSpace
                                                        Case 0

                                                        Case Else
                                                            Select Case groupNo
                                                                Case lastGroup
                                                                    hist.Legend.Entry(entryIndex).VerticalSpace = hist.Legend.TLab(labelIndex).VerticalSpace

                                                            End Select

                                                    End Select

                                                Case 3
                                                    ' maxHeight, the taller of the two boxes, is used
                                                    ' below to push shorter text down so it lines up
                                                    ' with the symbol.
                                                    lineFill.Line.Group(0).Style.Width = CInt(hist.Legend.TLab(labelIndex).LineWidth)
                                                    Dim lineLength As Single = hist.Legend.TLab(labelIndex).LineLength
                                                    Dim maxHeight As Single = SpecialFunctions.Maximum(lineBoxHeight, symbolBoxHeight)
                                                    Dim entryHeight As Single
                                                    ' Outside Orientation 1 the entry height is the
                                                    ' symbol box, not the line box.
                                                    Select Case hist.Legend.Orientation
                                                        Case 1
                                                            entryHeight = hist.Legend.Entry(hist.Legend.EntryId).MaxHeight
                                                        Case Else
                                                            entryHeight = symbolBoxHeight
                                                    End Select
                                                    ' The same top is computed as in the other modes,
                                                    ' with the terms summed in a different order.
                                                    Dim entryTop As Integer = CInt(hist.Legend.Top + hist.Legend.MarginInsideTop + hist.Legend.SpacingBefore + hist.Legend.THeightTitle + hist.Legend.Entry(hist.Legend.EntryId).Vert)
                                                    Select Case hist.Legend.TLab(labelIndex).CustomTitle
                                                        Case 1
                                                            Select Case groupNo
                                                                Case firstGroup
                                                                    Dim entryWidth As Single = hist.Legend.Entry(hist.Legend.EntryId).WidthEntry
                                                                    Dim titleLeft As Single = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol
                                                                    AxisTextDrawing.DrawRotatedTextMirrored(titleLine, entryWidth, titleHeight, CInt(titleLeft), entryTop, 1, gr)
                                                                    Select Case hist.Legend.Orientation
                                                                        Case 0
                                                                            entryTop = CInt(entryTop + titleHeight)
                                                                    End Select
                                                            End Select
                                                    End Select
                                                    Select Case hist.Legend.Orientation
                                                        Case 1
                                                            entryTop = CInt(entryTop + hist.Legend.Entry(hist.Legend.EntryId).MaxTitleHeight)
                                                    End Select
                                                    ' The line and the symbol centre sit just above
                                                    ' mid-height, at height / 2.1. For example,
                                                    ' entryHeight 22.4 gives CInt(10.67) = 11. Spacing
                                                    ' type 0 uses the taller of the line box and the
                                                    ' entry height.
                                                    Select Case hist.Legend.VertSpacingType
                                                        Case 1
                                                            symbolOffset = CInt(entryHeight / 2.1)
                                                        Case 0
                                                            symbolOffset = CInt(SpecialFunctions.Maximum(lineBoxHeight, entryHeight) / 2.1)
                                                    End Select
                                                    Dim lineY1 As Integer = entryTop + symbolOffset
                                                    Dim lineY2 As Integer = lineY1
                                                    Dim lineLeft As Integer = CInt(hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol)
                                                    lineLeft = CInt(lineLeft + (hist.Legend.Entry(hist.Legend.EntryId).SymbolSpace - lineLength) / 2)
                                                    Dim lineRight As Integer = CInt(lineLeft + lineLength)
                                                    ' The group's line is centred in the symbol column
                                                    ' at the symbol's height.
                                                    PlotHelpers2.DrawLineSegment(0, lineLeft, lineY1, lineRight, lineY2, lineFill.Line, hist.Symbols, gr)

                                                    Dim textLeft As Single
                                                    textLeft = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortText
                                                    ' Shorter labels shift right by 15% of their height
                                                    ' shortfall, as in the other modes.
                                                    If textHeight < hist.Legend.MaxTHeight Then
                                                        Dim heightDiff As Single
                                                        heightDiff = Abs(hist.Legend.MaxTHeight - textHeight)
                                                        textLeft = CSng(textLeft + heightDiff * 0.15)
                                                    End If
                                                    ' The text is first centred in the entry, then
                                                    ' lowered by half its gap to maxHeight. For example,
                                                    ' top 100, entryHeight 22.4 and text 17 give
                                                    ' CInt(102.7) = 103, then CInt(105.7) = 106.
                                                    Dim textTop As Integer = CInt(entryTop + Abs(entryHeight - textHeight) / 2)
                                                    If textHeight < maxHeight Then
                                                        Dim heightGap As Single
                                                        heightGap = Abs(maxHeight - textHeight)
                                                        textTop = CInt(textTop + heightGap * 0.5)
                                                    End If
                                                    AxisTextDrawing.DrawRotatedTextMirrored(labelText, textWidth, lineBoxHeight, CInt(textLeft), textTop, 1, gr)

                                                    ' The symbol is drawn after the line and text,
                                                    ' centred horizontally in SymbolSpace and vertically
                                                    ' on the line.
                                                    Dim symbolX As Single
                                                    symbolX = hist.Legend.Left + hist.Legend.MarginInsideLeft + hist.Legend.Entry(hist.Legend.EntryId).HortSymbol + hist.Legend.Entry(hist.Legend.EntryId).SymbolSpace / 2
                                                    Dim symbolY As Single = lineY1
                                                    PlotHelpers.DrawSymbol(symbol, symbolX, symbolY, gr)

                                            End Select
                                            ' With spacing type 0 in stage 1, and with spacing
                                            ' type 1, the advance is the taller of the line box
                                            ' and the symbol box. Stages 2 and 3 with type 0 use
                                            ' MaxBoxHeight for uniform rows.
                                            Select Case hist.Legend.VertSpacingType
                                                Case 0
                                                    Select Case stage
                                                        Case 1
                                                            hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + SpecialFunctions.Maximum(lineBoxHeight, symbolBoxHeight))

                                                        Case 2, 3
                                                            hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + hist.Legend.MaxBoxHeight)

                                                    End Select

                                                Case 1
                                                    hist.Legend.VertPosition = CInt(hist.Legend.VertPosition + SpecialFunctions.Maximum(lineBoxHeight, symbolBoxHeight))

                                            End Select
                                            ' Spacing is added for every group entry, and the
                                            ' optional gap only after the last shown group in
                                            ' Orientation 0.
                                            hist.Legend.VertPosition = hist.Legend.VertPosition + hist.Legend.SpacingBefore + hist.Legend.SpacingAfter
                                            Select Case hist.Legend.Orientation
                                                Case 0
                                                    If hist.Legend.TLab(labelIndex).ShowVertSpace <> 0 And groupNo = lastGroup Then hist.Legend.VertPosition = hist.Legend.VertPosition + hist.Legend.TLab(labelIndex).VerticalSpace
                                            End Select
                                            Select Case stage
                                                Case 1
                                                    ' Both box heights feed MaxBoxHeight, so a large
                                                    ' symbol can enlarge every row under spacing type 0.
                                                    If lineBoxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = lineBoxHeight
                                                    If symbolBoxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = symbolBoxHeight

                                                Case 2
                                                    If lineBoxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = lineBoxHeight
                                                    If symbolBoxHeight > hist.Legend.MaxBoxHeight Then hist.Legend.MaxBoxHeight = symbolBoxHeight
                                                    ' As in the other modes, Height becomes the advance
                                                    ' for this group entry.
                                                    hist.Legend.Entry(hist.Legend.EntryId).Height = hist.Legend.VertPosition - hist.Legend.Entry(hist.Legend.EntryId).Height

                                                Case 3

                                            End Select

                                    End Select
                                Next groupNo
                        End Select
                End Select
            End If
        End Sub
    End Module
End Namespace
