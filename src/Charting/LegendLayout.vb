' Sizes and draws a chart legend from one shared LegendType record, running the same entry
' routines in three passes. Pass 1 measures titles, label text, symbols and line samples and
' counts entries and column sections; pass 2 stores each entry's widths and vertical advance in
' Entry; pass 3 draws. LayoutLabels handles the legend title and subtitle, and its pass 1 clears
' the counters the entry routines then add to, so it must run before them. DrawEntries visits
' group, fit line, line and symbol entries in the order held by EntryOrder and numbers shown
' entries through EntryId, which is how each pass finds the Entry slot the previous pass wrote.
' LayoutLegend, through ApplyColumnLayout for stacked columns or ComputeColumnLayout for wrapped
' rows, reads what pass 2 stored and writes the Vert, HortSymbol, HortText, SymbolSpace and size
' values that pass 3 draws from. DrawLegend paints fill, frame, titles and entries, and
' UpdateShowLegend sets the ShowLegend flag both of them test.
Namespace Charting
    ''' <summary>
    ''' The module has no fields of its own: every running value (EntryId, VertPosition,
    ''' MaxBoxHeight, MaxTHeight, NumEntries, the section counts) lives on the LegendType passed by
    ''' reference, so each routine sees exactly what the previous one left there.
    ''' </summary>
    Module LegendLayout

        Public Sub InitPlotState(ByRef count As Integer, ByRef plot As Charting2.ScatterPlotType, ByRef symbolTypes As Charting2.SymType())

        End Sub

        ''' <summary>
        ''' Chooses the legend's shape and needs Entry already filled by pass 2; Width and Height
        ''' are left as set by the last layout it tried. For Orientation 0 it tries column counts of
        ''' max(NumColumns, 1) plus 0 to 10, capped at NumEntries, and stops at the first that fits.
        ''' With NumColumns 2 and NumEntries 6, the width search tries 6 columns seven times, then
        ''' 5, 4, 3 and finally 2; the height search tries 2, 3, 4, 5 and then 6. maxWidth is passed
        ''' on by reference but is not changed here or in ComputeColumnLayout.
        ''' </summary>
        Public Sub LayoutLegend(ByRef maxWidth As Integer, ByRef maxHeight As Integer, ByRef legend As Charting2.LegendType)

            'This Subroutine calculates final legend size and plays a key role in getting proportions correct

            Dim temp As Charting2.LegendTempType

            'If legend is active, check position
            If legend.ShowLegend <> 0 Then

                'First set orientation, if necessary
                Select Case legend.EntryDirection
                    ' EntryDirection 0 and 2 force Orientation 0, and 1 forces Orientation 1; any
                    ' other value keeps whatever Orientation already holds, and that value then
                    ' picks the branch below.
                    Case 0, 2
                        legend.Orientation = 0
                    Case 1
                        legend.Orientation = 1
                    Case Else
                End Select

                ' Orientation 1 sizes the legend once through ComputeColumnLayout with no added
                ' columns and returns. Only Orientation 0 goes on to the column search; any other
                ' value returns with Width and Height as they were.
                Select Case legend.Orientation
                    Case 1
                        ComputeColumnLayout(0, maxWidth, legend, temp)
                        Exit Sub
                    Case 0
                    Case Else
                        Exit Sub
                End Select

                ' The width search is used only for EntryDirection 0 with one of the listed
                ' Position values and Inside equal to 0. Every other case searches on height
                ' instead.
                Dim fitToWidth As Boolean = False
                Select Case legend.EntryDirection
                    Case 0
                        Select Case legend.Position
                            Case 0, 1, 2, 3, 4, 5, 13, 14, 15, 16
                                If legend.Inside = 0 Then
                                    fitToWidth = True
                                End If
                            Case Else
                        End Select
                    Case Else
                End Select

                If fitToWidth Then
                    ' Because the count goes down, the layout with the most columns is tried
                    ' first. The first one no wider than maxWidth is therefore the largest tried
                    ' column count that fits.
                    For columns As Integer = 10 To 0 Step -1
                        'Set number of columns
                        ApplyColumnLayout(columns, legend, temp)

                        ' Width includes the inside margins that ApplyColumnLayout adds, so those
                        ' margins count against maxWidth.
                        If legend.Width <= maxWidth Then
                            Exit Sub
                        End If
                    Next

                    ' If no count fits, the final call with 0 added columns stays in effect. That
                    ' gives the fewest columns even though Width still exceeds maxWidth.
                    Exit Sub
                End If

                ' Because the count goes up, the loop keeps the first, and so the smallest, column
                ' count whose Height is at most maxHeight. If none qualifies, the layout from the
                ' last call, with 10 added columns, remains.
                For columns As Integer = 0 To 10
                    'Set number of columns
                    ApplyColumnLayout(columns, legend, temp)

                    If legend.Height <= maxHeight Then
                        Exit Sub
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Paints a legend whose Width, Height and Entry positions LayoutLegend has already set,
        ''' working on the local copy named plot. Nothing is drawn while ShowLegend is 0.
        ''' </summary>
        Public Sub DrawLegend(ByRef plotIn As Charting2.ScatterPlotType, ByRef gr As System.Drawing.Graphics)
            ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
            Dim plot As Charting2.ScatterPlotType = plotIn
            'Draws legend box/frame and its entries

            Dim boxLeft As Integer = plot.Legend.Left
            ' ShowLegend is an integer flag tested as a Boolean here, so any nonzero value draws.
            If plot.Legend.ShowLegend Then

                ' The box spans Left to Left + Width and Top to Top + Height. For Left 10, Top 20,
                ' Width 120 and Height 60, the fill and frame cover x 10 to 130 and y 20 to 80.
                Dim boxRight As Integer = plot.Legend.Left + plot.Legend.Width
                Dim boxBottom As Integer = plot.Legend.Top + plot.Legend.Height
                'Draw fill first
                If plot.Legend.ShowFill Then
                    ' The fill goes first so that the frame, titles and entries drawn afterwards
                    ' paint over it. The legend's Transparency goes to FillPlotArea together with
                    ' its Fill setting.
                    PlotLayoutHelpers.FillPlotArea(plot.Legend.Transparency, plot.Legend.Fill, boxLeft, boxRight, plot.Legend.Top, boxBottom, gr)
                End If

                'If frame selected
                If plot.Legend.ShowFrame Then
                    ' The frame outline takes its transparency from the frame's first line group,
                    ' Group(0), not from the legend.
                    PlotLayoutHelpers.DrawRectangleOutline(plot.Legend.Frame.Group(0).Transparency, plot.Legend.Frame, boxLeft, boxRight, plot.Legend.Top, boxBottom, gr)
                End If

                ' Titles are drawn before entries in pass 3. LayoutLabels also resets VertPosition
                ' to the top inside margin, and the entry routines keep advancing it, but in pass
                ' 3 they position everything from Entry(...).Vert instead.
                LayoutLabels(3, plot.Legend, gr)
                DrawEntries(3, plot, gr)

            End If

        End Sub

        ''' <summary>
        ''' Runs one pass over every kind of entry, handing each routine the same plot so the legend
        ''' counters they share carry across kinds. Pass 1 measures, pass 2 records per-entry sizes
        ''' and pass 3 draws; DrawLegend calls it with 3. Group entries receive only the group
        ''' count, the symbol groups and the legend, while fit line and symbol entries take the
        ''' whole plot.
        ''' </summary>
        Public Sub DrawEntries(ByVal pass As Integer, ByRef plot As Charting2.ScatterPlotType, ByRef gr As System.Drawing.Graphics)

            ' EntryId restarts at 0, so the n-th shown entry gets id n in every pass. Entry(n),
            ' written in passes 1 and 2, is what pass 3 reads back. The set of shown entries must
            ' therefore stay the same between passes. Entry is created here when it is Nothing,
            ' whichever kind of entry comes first.
            plot.Legend.EntryId = 0
            If IsNothing(plot.Legend.Entry) Then ReDim plot.Legend.Entry(0)
            ' EntryOrder(0) to EntryOrder(3) pick the kind handled in each slot: 0 group, 1 fit
            ' line, 2 line and 3 symbol labels. A value outside 0 to 3 leaves that slot empty, and
            ' a kind listed twice is laid out twice with fresh entry ids.
            For i As Integer = 0 To 3
                Select Case plot.Legend.EntryOrder(i)
                    Case 0
                        'Group labels
                        LayoutGroupEntries(pass, plot.PD.NumGroups, plot.Symbols, plot.Legend, gr)
                    Case 1
                        'Fit lines
                        LayoutFitLineEntries(pass, plot, gr)
                    Case 2
                        'Line labels
                        LayoutLineEntries(pass, plot.NumLines, plot.Legend, plot.ExtraLines, plot.Line, plot.Symbols, gr)
                    Case 3
                        'Symbol labels
                        LayoutSymbolEntries(pass, plot, gr)
                    Case Else
                        'Do nothing
                End Select
            Next i

        End Sub

        ''' <summary>
        ''' Lays out or draws one entry for each shown, active line label from VLab(1) to
        ''' VLab(NumVLab), as a short line sample with text beside it and an optional title above.
        ''' Pass 1 stores measurements on VLab(lab), pass 2 copies them into Entry(EntryId), and
        ''' pass 3 draws at the positions the column layout wrote back into Entry.
        ''' </summary>
        Public Sub LayoutLineEntries(ByVal pass As Integer, ByRef numLines As Integer, ByRef legend As Charting2.LegendType, ByRef extraLines As Charting2.ExtraLineStructure(), ByRef lines As Charting2.ActiveLineStructure(), ByRef symbols As Charting2.SymbolGroupsStructure, ByRef gr As System.Drawing.Graphics)

            Dim sectionFlag As Integer = 0
            Dim titleLine As Charting2.TextLineStructure
            Dim textLine As Charting2.TextLineStructure
            Dim textHeight As Single
            Dim titleHeight As Single
            Dim titleWidth As Single
            Dim textWidth As Single
            Dim boxHeight As Single
            Dim active As Integer
            Dim valid As Integer
            Dim lastEntry As Integer
            Dim lineGroups As Charting2.LineGroupsStructure
            Dim widthFactor As Single
            Dim lineLength As Single
            Dim lineLengthInt As Integer
            Dim entryHeight As Single
            Dim entryTop As Integer
            Dim textX As Single
            Dim textY As Integer
            Dim x1, x2, y1, y2 As Integer
            Dim titleX As Single
            Dim titleWidthEntry As Single
            Dim textOffset As Single
            Dim heightDiff As Single
            Dim entryIndex As Integer

            ' sectionFlag is cleared for each label, so AddSection can open at most one new
            ' section per label.
            For lab As Integer = 1 To legend.NumVLab
                sectionFlag = 0
                active = 0
                ' Labels 1 to numLines refer to lines(), and higher labels refer to extraLines(lab
                ' - numLines). With numLines 3, label 5 reads extraLines(2).
                If lab <= numLines Then
                    valid = 0
                    ' A plotted line counts only when all four endpoints pass IsNumeric.
                    ' Multiplying Active by valid then zeroes active whenever any endpoint is not
                    ' numeric, so Active 1 with a non-numeric Y2 gives 0.
                    If IsNumeric(lines(lab).X1) And IsNumeric(lines(lab).X2) And IsNumeric(lines(lab).Y1) And IsNumeric(lines(lab).Y2) Then
                        valid = 1
                    End If
                    active = lines(lab).Active * valid
                Else
                    ' Extra lines have no endpoint check; their Active flag alone decides.
                    active = extraLines(lab - numLines).Active
                End If

                ' An entry is produced only when the label's Show is nonzero and the line is
                ' active. Skipped labels use no EntryId.
                If Not legend.VLab(lab).Show = 0 And Not active = 0 Then
                    'Set legend label values

                    If pass = 1 Then
                        ' Only pass 1 builds sections; the layout routines later read the
                        ' SectionCount it leaves behind.
                        AddSection(sectionFlag, legend.VLab(lab).NewColumn, legend)
                    End If

                    ' titleLine is filled only for a custom title, and every later use of it sits
                    ' behind the same CustomTitle = 1 test.
                    If legend.VLab(lab).CustomTitle = 1 Then
                        titleLine = AppHelpers.DeepClone(legend.VLab(lab).Title)
                    End If

                    If lab <= numLines Then
                        ' Grp and Style.Width are changed on this DeepClone, not on the plotted
                        ' line's own structure.
                        lineGroups = AppHelpers.DeepClone(lines(lab).Line)
                    Else
                        lineGroups = AppHelpers.DeepClone(extraLines(lab - numLines).Line)
                    End If

                    ' Without a custom font, the shared style VLab(0).TxT is the base and
                    ' VLabColorSource picks the colour. Source 0 keeps the shared colour; source 1
                    ' takes the line's group 0 fill, or for FillType 2 the fill and transparency
                    ' of symbol group 0. A custom font takes VLab(lab).TxT whole, colour included.
                    If legend.VLab(lab).CustomFont = 0 Then
                        textLine = AppHelpers.DeepClone(legend.VLab(0).TxT)

                        Select Case legend.VLabColorSource
                            Case 0
                                textLine.Color = legend.VLab(0).TxT.Color
                            Case 1
                                Select Case lineGroups.Group(0).FillType
                                    Case 0
                                        textLine.Color = PlotHelpers2.GetFillArgb(lineGroups.Group(0).Fill)
                                        textLine.Transparency = lineGroups.Group(0).Transparency
                                    Case 1
                                        textLine.Color = PlotHelpers2.GetFillArgb(lineGroups.Group(0).Fill)
                                        textLine.Transparency = lineGroups.Group(0).Transparency
                                    Case 2
                                        'solid color
                                        'Using the color of the symbol group
                                        textLine.Color = PlotHelpers2.GetFillArgb(symbols.Group(0).Fill)
                                        textLine.Transparency = symbols.Group(0).FillTransparency
                                End Select
                        End Select
                    Else
                        textLine = AppHelpers.DeepClone(legend.VLab(lab).TxT)
                    End If

                    ' Layout settings are copied separately from the font choice above, so a label
                    ' may keep the shared font but use its own layout, or the reverse.
                    If legend.VLab(lab).CustomLayout = 0 Then
                        PlotHelpers2.CopyTextLineStyle(legend.VLab(0).TxT, textLine)
                    Else
                        PlotHelpers2.CopyTextLineStyle(legend.VLab(lab).TxT, textLine)
                    End If
                    textLine.VertAlign = 0

                    ' Whichever base style was chosen, the shown text comes from the label's own
                    ' TxT.Text.
                    textLine.Text = legend.VLab(lab).TxT.Text

                    ' EntryId is raised before any Entry access, so ids run from 1 and this
                    ' routine never writes slot 0.
                    legend.EntryId = legend.EntryId + 1

                    Select Case pass
                        ' Pass 1 measures the title and text into VLab(lab) and raises MaxTHeight,
                        ' the tallest label text, which pass 3 uses to shift shorter text to the
                        ' right.
                        Case 1
                            'Get label dimensions
                            legend.NumEntries = legend.NumEntries + 1

                            If legend.VLab(lab).CustomTitle = 1 Then
                                PlotLayoutHelpers.MeasureTextLine(titleLine, legend.VLab(lab).TitleWidth, legend.VLab(lab).TitleHeight, gr)
                            Else
                                ' Without a custom title, the stored title size is set to zero, so
                                ' pass 2 records no title space for this entry.
                                legend.VLab(lab).TitleWidth = 0
                                legend.VLab(lab).TitleHeight = 0
                            End If

                            titleHeight = legend.VLab(lab).TitleHeight
                            titleWidth = legend.VLab(lab).TitleWidth

                            PlotLayoutHelpers.MeasureTextLine(textLine, legend.VLab(lab).TWidth, legend.VLab(lab).THeight, gr)

                            If legend.VLab(lab).THeight > legend.MaxTHeight Then
                                legend.MaxTHeight = legend.VLab(lab).THeight
                            End If

                            textWidth = legend.VLab(lab).TWidth
                            textHeight = legend.VLab(lab).THeight

                            ' The sample length is the shared VLab(0).Length unless CustomLength
                            ' is set.
                            If legend.VLab(lab).CustomLength = 0 Then
                                legend.VLab(lab).LineLength = legend.VLab(0).Length
                            Else
                                legend.VLab(lab).LineLength = legend.VLab(lab).Length
                            End If

                            ' Line width starts from the plotted line's group 0 width. It is
                            ' replaced by VLab(0).Width when VLabWidthSource is 1, and then by the
                            ' label's own Width when CustomWidth is 1, so the custom width wins.
                            ' With a plotted width of 2, a shared width of 3 and a custom width of
                            ' 5, all enabled, LineWidth ends at 5.
                            legend.VLab(lab).LineWidth = lineGroups.Group(0).Style.Width

                            If legend.VLabWidthSource = 1 Then
                                legend.VLab(lab).LineWidth = legend.VLab(0).Width
                            End If

                            If legend.VLab(lab).CustomWidth = 1 Then
                                legend.VLab(lab).LineWidth = legend.VLab(lab).Width
                            End If

                            lineGroups.Grp = 0

                        ' Passes 2 and 3 do not measure again; they reuse the pass 1 sizes stored
                        ' on VLab(lab), so changes to text or font show up only after pass 1 runs
                        ' again.
                        Case 2
                            'Preliminary pass
                            textWidth = legend.VLab(lab).TWidth
                            textHeight = legend.VLab(lab).THeight
                            titleHeight = legend.VLab(lab).TitleHeight
                            titleWidth = legend.VLab(lab).TitleWidth
                            lineGroups.Group(0).Style.Width = CInt(legend.VLab(lab).LineWidth)

                        Case 3
                            'Graphics pass
                            textWidth = legend.VLab(lab).TWidth
                            textHeight = legend.VLab(lab).THeight
                            titleHeight = legend.VLab(lab).TitleHeight
                            titleWidth = legend.VLab(lab).TitleWidth
                            lineGroups.Grp = 0

                    End Select

                    ' The box height is the taller of the text and 1.2 times the line width. Text
                    ' 14 high with a line of width 20 gives max(14, 24) = 24.
                    widthFactor = 1.2

                    ' With VertSpacingType 0, pass 1 uses each entry's own box, but passes 2 and 3
                    ' use MaxBoxHeight, the largest box found in pass 1, so every entry gets the
                    ' same height. VertSpacingType 1 keeps each entry's own box in all passes.
                    Select Case legend.VertSpacingType
                        Case 0
                            Select Case pass
                                Case 1
                                    boxHeight = SpecialFunctions.Maximum(textHeight, legend.VLab(lab).LineWidth * widthFactor)
                                Case 2, 3
                                    boxHeight = legend.MaxBoxHeight
                            End Select

                        Case 1
                            boxHeight = SpecialFunctions.Maximum(textHeight, legend.VLab(lab).LineWidth * widthFactor)

                    End Select

                    ' Entry must already exist here; the callers (DrawEntries, DrawLegendEntries) create
                    ' it when it is Nothing. Once EntryId passes the upper bound, the array grows to EntryId +
                    ' 10 and keeps the earlier values. It is therefore resized once per eleven new
                    ' entries.
                    lastEntry = legend.Entry.Count - 1
                    If lastEntry < legend.EntryId Then
                        ReDim Preserve legend.Entry(legend.EntryId + 10)
                    End If

                    Select Case pass
                        Case 1
                            ' VerticalSpace is written only when ShowVertSpace is set; otherwise
                            ' Entry keeps its earlier value. ComputeColumnLayout also reads this
                            ' value as horizontal padding.
                            If legend.VLab(lab).ShowVertSpace <> 0 Then
                                legend.Entry(legend.EntryId).VerticalSpace = legend.VLab(lab).VerticalSpace
                            Else
                                'Use default spacing between entries
                            End If

                        Case 2
                            lineLength = legend.VLab(lab).LineLength

                            ' Height first holds the VertPosition at the start of the entry. The
                            ' block at the end replaces it with the distance advanced, so
                            ' Entry(n).Height becomes the entry's full vertical footprint
                            ' including spacing.
                            entryIndex = legend.EntryId
                            'save y value
                            legend.Entry(entryIndex).Height = legend.VertPosition
                            legend.Entry(entryIndex).TitleHeight = titleHeight
                            legend.Entry(entryIndex).TitleWidth = titleWidth
                            legend.Entry(entryIndex).WidthText = textWidth
                            ' WidthSymbol is the line sample length. Both column layouts use it as
                            ' this entry's symbol width.
                            legend.Entry(entryIndex).WidthSymbol = lineLength

                            If legend.VLab(lab).ShowVertSpace <> 0 Then
                                legend.Entry(entryIndex).VerticalSpace = legend.VLab(lab).VerticalSpace
                            Else
                                'Use default spacing between entries
                            End If

                        Case 3
                            'Graphics pass
                            lineLengthInt = CInt(legend.VLab(lab).LineLength)
                            lineGroups.Group(0).Style.Width = CInt(legend.VLab(lab).LineWidth)

                            ' In Orientation 1, every entry in a row is centred within the row's
                            ' tallest height, MaxHeight; otherwise the entry's own box height is
                            ' used.
                            If legend.Orientation = 1 Then
                                entryHeight = legend.Entry(legend.EntryId).MaxHeight
                            Else
                                entryHeight = boxHeight
                            End If

                            ' The top starts below the inside margin, the whole title block and
                            ' SpacingBefore, and then adds the layout's Vert. With Top 20, margin
                            ' 4, THeightTitle 16, SpacingBefore 2 and Vert 30, the top is 72.
                            entryTop = CInt(legend.Top + legend.MarginInsideTop + legend.THeightTitle + legend.SpacingBefore + legend.Entry(legend.EntryId).Vert)

                            'If title is to be shown then draw title within box
                            If legend.VLab(lab).CustomTitle = 1 Then
                                ' The label's own title is drawn at the left edge of the symbol
                                ' column and given the entry's WidthEntry as its width.
                                titleWidthEntry = legend.Entry(legend.EntryId).WidthEntry
                                titleX = legend.Left + legend.MarginInsideLeft + legend.Entry(legend.EntryId).HortSymbol

                                AxisTextDrawing.DrawRotatedTextMirrored(titleLine, titleWidthEntry, titleHeight, CInt(titleX), entryTop, 1, gr)

                                ' In Orientation 0, the title belongs to this entry alone, so the
                                ' sample and text move down by its height.
                                If legend.Orientation = 0 Then
                                    entryTop = CInt(entryTop + titleHeight)
                                End If
                            End If

                            ' In Orientation 1, the sample and text drop by the row's tallest
                            ' title instead, so entries stay level across a row whether or not
                            ' they have their own title.
                            If legend.Orientation = 1 Then
                                entryTop = CInt(entryTop + legend.Entry(legend.EntryId).MaxTitleHeight)
                            End If

                            ' The sample is a horizontal line through the middle of the entry
                            ' height. An entryTop of 72 and a height of 24 put it at y 84.
                            y1 = CInt(entryTop + entryHeight / 2)
                            y2 = y1

                            x1 = CInt(legend.Left + legend.MarginInsideLeft + legend.Entry(legend.EntryId).HortSymbol)
                            ' The sample is centred in the column's SymbolSpace. Left 10, margin
                            ' 4, HortSymbol 0, SymbolSpace 40 and length 30 give x1 = 14 + 5 = 19
                            ' and x2 = 49.
                            x1 = CInt(x1 + (legend.Entry(legend.EntryId).SymbolSpace - lineLengthInt) / 2)

                            'the right most x value used to display
                            x2 = x1 + lineLengthInt

                            'display line
                            PlotHelpers2.DrawLineSegment(0, x1, y1, x2, y2, lineGroups, symbols, gr)

                            textX = legend.Left + legend.MarginInsideLeft + legend.Entry(legend.EntryId).HortText

                            ' Text shorter than the tallest legend text shifts right by 15 percent
                            ' of the difference. MaxTHeight 20 and textHeight 14 move it 0.9.
                            If textHeight < legend.MaxTHeight Then
                                textOffset = Math.Abs(legend.MaxTHeight - textHeight)
                                textX = textX + textOffset * 0.15
                            End If

                            ' textY is first centred by half the gap between the entry height and
                            ' the text height, then moved down by another half of the gap between
                            ' box and text. With entryHeight and boxHeight both 24 and text 14,
                            ' textY is entryTop + 5 + 5.
                            textY = CInt(entryTop + Math.Abs(entryHeight - textHeight) / 2)

                            If textHeight < entryHeight Then
                                heightDiff = Math.Abs(boxHeight - textHeight)
                                textY = CInt(textY + heightDiff * 0.5)
                            End If

                            AxisTextDrawing.DrawRotatedTextMirrored(textLine, textWidth, boxHeight, CInt(textX), textY, 1, gr)

                    End Select

                    ' VertPosition advances by the same rule used to pick the box height. Pass 1
                    ' therefore adds up individual boxes, while passes 2 and 3 under
                    ' VertSpacingType 0 step by MaxBoxHeight.
                    Select Case legend.VertSpacingType
                        Case 0
                            Select Case pass
                                Case 1
                                    legend.VertPosition = CInt(legend.VertPosition + boxHeight)
                                Case 2, 3
                                    legend.VertPosition = CInt(legend.VertPosition + legend.MaxBoxHeight)
                            End Select
                        Case 1
                            legend.VertPosition = CInt(legend.VertPosition + boxHeight)
                    End Select

                    'Always add Spacing before and after
                    legend.VertPosition = legend.VertPosition + (legend.SpacingBefore + legend.SpacingAfter)

                    ' The label's own VerticalSpace adds to the vertical advance only in
                    ' Orientation 0. In Orientation 1 it is still stored on Entry for
                    ' ComputeColumnLayout.
                    If legend.Orientation = 0 Then
                        If legend.VLab(lab).ShowVertSpace <> 0 Then
                            legend.VertPosition = legend.VertPosition + legend.VLab(lab).VerticalSpace
                        End If
                    End If

                    ' Passes 1 and 2 both raise MaxBoxHeight. In pass 2 the entry's Height becomes
                    ' its total advance: starting at 100 with a box of 24, SpacingBefore 2,
                    ' SpacingAfter 3 and a shown VerticalSpace of 5, VertPosition ends at 134 and
                    ' Height is 34.
                    Select Case pass
                        Case 1
                            If boxHeight > legend.MaxBoxHeight Then legend.MaxBoxHeight = boxHeight
                        Case 2
                            'For preliminary pass
                            legend.Entry(legend.EntryId).Height = legend.VertPosition - legend.Entry(legend.EntryId).Height
                            If boxHeight > legend.MaxBoxHeight Then legend.MaxBoxHeight = boxHeight
                        Case 3

                    End Select

                End If

            Next lab

        End Sub

        ''' <summary>
        ''' Handles the extra symbol labels SLab(1) to SLab(NumSLab). Each label lab pairs with
        ''' ExtraSymbols.Ref(lab) for its location check and with ExtraSymbols.Group(lab) for its
        ''' look, and is drawn as that symbol with text beside it. The legend radius is worked out
        ''' in pass 1, saved on SLab(lab).SymRadius and restored in the later passes, because each
        ''' pass starts again from a fresh clone of the symbol.
        ''' </summary>
        Public Sub LayoutSymbolEntries(ByVal pass As Integer, ByRef plot As Charting2.ScatterPlotType, ByRef gr As System.Drawing.Graphics)
            'Symbol labels in legend

            Dim sectionFlag As Integer = 0
            Dim titleLine As Charting2.TextLineStructure
            Dim textLine As Charting2.TextLineStructure
            Dim symbol As Charting2.SymbolStructure
            Dim textHeight As Single
            Dim titleHeight As Single
            Dim titleWidth As Single
            Dim textWidth As Single
            Dim boxHeight As Single
            Dim lastEntry As Integer
            Dim sizeScale As Single
            Dim customScale As Single
            Dim followRadius As Single
            Dim squareRadius As Single
            Dim symbolX As Single
            Dim symbolY As Single
            Dim textX As Single
            Dim entryHeight As Single
            Dim textY As Integer
            Dim entryTop As Integer
            Dim titleX As Single
            Dim titleWidthEntry As Single
            Dim heightDiff As Single
            Dim textOffset As Single
            Dim entryIndex As Integer

            For lab As Integer = 1 To plot.Legend.NumSLab

                sectionFlag = 0
                ' Valid is recomputed on every pass and written back onto the plot's Ref(lab). It
                ' is 1 only when both LocationX and LocationY pass IsNumeric.
                plot.ExtraSymbols.Ref(lab).Valid = 0

                If IsNumeric(plot.ExtraSymbols.Ref(lab).LocationX) Then
                    If IsNumeric(plot.ExtraSymbols.Ref(lab).LocationY) Then
                        plot.ExtraSymbols.Ref(lab).Valid = 1
                    End If
                End If

                ' An entry needs Show to be nonzero, Active to be exactly 1 and a valid location.
                If Not plot.Legend.SLab(lab).Show = 0 And plot.ExtraSymbols.Ref(lab).Active = 1 And plot.ExtraSymbols.Ref(lab).Valid = 1 Then

                    If pass = 1 Then
                        AddSection(sectionFlag, plot.Legend.SLab(lab).NewColumn, plot.Legend)
                    End If

                    If plot.Legend.SLab(lab).CustomTitle = 1 Then
                        titleLine = AppHelpers.DeepClone(plot.Legend.SLab(lab).Title)
                    End If

                    ' Each pass clones the symbol again, so every change below to Radius,
                    ' PcntSize, BorderWidth or Shape lasts only for this label in this pass.
                    symbol = AppHelpers.DeepClone(plot.ExtraSymbols.Group(lab))

                    If plot.Legend.SLab(lab).CustomFont = 0 Then
                        textLine = AppHelpers.DeepClone(plot.Legend.SLab(0).TxT)

                        ' Colour source 1 takes the symbol's fill and fill transparency, source 2
                        ' takes its border colour and border transparency, and source 0 keeps the
                        ' shared colour.
                        Select Case plot.Legend.SLabColorSource
                            Case 0
                                textLine.Color = plot.Legend.SLab(0).TxT.Color
                            Case 1
                                textLine.Color = PlotHelpers2.GetFillArgb(symbol.Fill)
                                textLine.Transparency = symbol.FillTransparency
                            Case 2
                                textLine.Color = symbol.BorderColor.ToArgb
                                textLine.Transparency = symbol.BorderColorTransparency
                        End Select
                    Else
                        textLine = AppHelpers.DeepClone(plot.Legend.SLab(lab).TxT)
                    End If

                    If plot.Legend.SLab(lab).CustomLayout = 0 Then
                        PlotHelpers2.CopyTextLineStyle(plot.Legend.SLab(0).TxT, textLine)
                    Else
                        PlotHelpers2.CopyTextLineStyle(plot.Legend.SLab(lab).TxT, textLine)
                    End If

                    textLine.VertAlign = 0

                    textLine.Text = plot.Legend.SLab(lab).TxT.Text

                    plot.Legend.EntryId = plot.Legend.EntryId + 1

                    Select Case pass

                        Case 1
                            'Get label dimensions
                            plot.Legend.NumEntries = plot.Legend.NumEntries + 1

                            'title height and width
                            If plot.Legend.SLab(lab).CustomTitle = 1 Then
                                PlotLayoutHelpers.MeasureTextLine(titleLine, plot.Legend.SLab(lab).TitleWidth, plot.Legend.SLab(lab).TitleHeight, gr)
                            Else
                                plot.Legend.SLab(lab).TitleWidth = 0
                                plot.Legend.SLab(lab).TitleHeight = 0
                            End If

                            titleHeight = plot.Legend.SLab(lab).TitleHeight
                            titleWidth = plot.Legend.SLab(lab).TitleWidth

                            PlotLayoutHelpers.MeasureTextLine(textLine, plot.Legend.SLab(lab).TWidth, plot.Legend.SLab(lab).THeight, gr)
                            If plot.Legend.SLab(lab).THeight > plot.Legend.MaxTHeight Then
                                plot.Legend.MaxTHeight = plot.Legend.SLab(lab).THeight
                            End If

                            textWidth = plot.Legend.SLab(lab).TWidth
                            textHeight = plot.Legend.SLab(lab).THeight

                            ' SymbolSize is a percentage. SLab(0).SymbolSize scales all symbol
                            ' labels, and when CustomSize is set the label's own SymbolSize scales
                            ' it further; values of 100 and 150 give sizeScale 1 and customScale
                            ' 1.5.
                            sizeScale = plot.Legend.SLab(0).SymbolSize * 0.01

                            If plot.Legend.SLab(lab).CustomSize = 0 Then
                                'the default
                                customScale = 1.0
                            Else
                                customScale = plot.Legend.SLab(lab).SymbolSize * 0.01
                            End If

                            Select Case plot.Legend.SLabDisplayAsSquares

                                Case 0

                                    Select Case plot.Legend.SLabUseActualSymSize
                                        Case 0
                                            'Use a fixed symbol size
                                            If symbol.PcntSize > 0.0 Then
                                                ' A positive PcntSize is folded into the radius
                                                ' once, which is why PcntSize can then be set to
                                                ' 100. Radius 5, scales 1 and 1.5 and PcntSize 80
                                                ' give 5 * 1 * 1.5 * 0.8 = 6. Without a positive
                                                ' PcntSize, the radius comes from
                                                ' AppGlobals.SingleScale instead.
                                                symbol.Radius = symbol.Radius * sizeScale * customScale * symbol.PcntSize * 0.01
                                            Else
                                                symbol.Radius = AppGlobals.SingleScale * sizeScale * customScale
                                            End If
                                            symbol.PcntSize = 100.0

                                        Case 1
                                            'Set the symbol radius based on text line height
                                            followRadius = textHeight / 3.4 * sizeScale * customScale
                                            symbol.Radius = followRadius
                                            symbol.PcntSize = 100.0
                                            symbol.BorderWidth = symbol.BorderWidth * (textLine.Font.Size / 12)
                                        Case Else
                                    End Select

                                Case 1
                                    'Convert symbol to a box
                                    squareRadius = textHeight / 3.4 * sizeScale * customScale
                                    symbol.Shape.Value = -4
                                    symbol.BorderWidth = 0
                                    symbol.Radius = squareRadius
                                    symbol.PcntSize = 100.0

                                Case Else
                            End Select

                            ' The saved radius is what passes 2 and 3 reuse; without it they would
                            ' draw with the clone's original radius.
                            plot.Legend.SLab(lab).SymRadius = symbol.Radius

                        Case 2
                            'preliminary pass
                            textWidth = plot.Legend.SLab(lab).TWidth
                            textHeight = plot.Legend.SLab(lab).THeight
                            titleHeight = plot.Legend.SLab(lab).TitleHeight
                            titleWidth = plot.Legend.SLab(lab).TitleWidth

                            ' The saved radius is restored and PcntSize forced to 100. The border
                            ' scaling from pass 1 is applied again because BorderWidth is not
                            ' stored.
                            symbol.Radius = plot.Legend.SLab(lab).SymRadius
                            symbol.PcntSize = 100.0

                            Select Case plot.Legend.SLabDisplayAsSquares
                                Case 0
                                    If plot.Legend.SLabUseActualSymSize = 1 Then
                                        symbol.BorderWidth = symbol.BorderWidth * (textLine.Font.Size / 12)
                                    End If
                                Case 1
                                    symbol.BorderWidth = 0
                                Case Else
                            End Select

                        Case 3
                            'Graphics pass
                            textWidth = plot.Legend.SLab(lab).TWidth
                            textHeight = plot.Legend.SLab(lab).THeight
                            titleHeight = plot.Legend.SLab(lab).TitleHeight
                            titleWidth = plot.Legend.SLab(lab).TitleWidth

                            symbol.Radius = plot.Legend.SLab(lab).SymRadius
                            symbol.PcntSize = 100.0

                            ' Pass 3 applies the square shape and the zero border again, so the
                            ' drawn symbol matches the one sized in pass 1.
                            Select Case plot.Legend.SLabDisplayAsSquares
                                Case 0
                                    If plot.Legend.SLabUseActualSymSize = 1 Then
                                        symbol.BorderWidth = symbol.BorderWidth * (textLine.Font.Size / 12)
                                    End If
                                Case 1
                                    symbol.Shape.Value = -4
                                    symbol.BorderWidth = 0
                                Case Else
                            End Select

                    End Select

                    'calculate symbol box height
                    Select Case plot.Legend.VertSpacingType
                        Case 0
                            Select Case pass
                                Case 1
                                    ' A symbol box is the taller of the text and 2.8 times the
                                    ' radius. Radius 6 with text 14 gives max(14, 16.8) = 16.8.
                                    boxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)
                                Case 2, 3
                                    boxHeight = plot.Legend.MaxBoxHeight
                            End Select

                        Case 1
                            boxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)

                    End Select

                    ' With Entry holding 11 slots (0 to 10), reaching EntryId 11 resizes it to
                    ' slots 0 to 21 and keeps the values already stored.
                    lastEntry = plot.Legend.Entry.Count - 1
                    If lastEntry < plot.Legend.EntryId Then
                        ReDim Preserve plot.Legend.Entry(plot.Legend.EntryId + 10)
                    End If

                    Select Case pass

                        Case 1
                            If plot.Legend.SLab(lab).ShowVertSpace <> 0 Then
                                plot.Legend.Entry(plot.Legend.EntryId).VerticalSpace = plot.Legend.SLab(lab).VerticalSpace
                            Else
                                'Use default spacing between entries
                            End If

                        Case 2
                            'preliminary pass
                            'record actions for symbol dimension calculation based on symbol type
                            entryIndex = plot.Legend.EntryId

                            plot.Legend.Entry(entryIndex).Height = plot.Legend.VertPosition
                            plot.Legend.Entry(entryIndex).TitleHeight = titleHeight
                            plot.Legend.Entry(entryIndex).TitleWidth = titleWidth
                            plot.Legend.Entry(entryIndex).WidthText = textWidth

                            ' For shape -999 the symbol width is measured by
                            ' PlotHelpers.MeasureSymbolHeight. Any other shape gets 2.8 times the
                            ' radius plus the border, so radius 5 and border 1 give 15.
                            Select Case symbol.Shape.Value
                                Case -999
                                    plot.Legend.Entry(entryIndex).WidthSymbol = PlotHelpers.MeasureSymbolHeight(symbol, gr)
                                Case Else
                                    plot.Legend.Entry(entryIndex).WidthSymbol = symbol.Radius * 2.8 + symbol.BorderWidth
                            End Select

                            If plot.Legend.SLab(lab).ShowVertSpace <> 0 Then
                                plot.Legend.Entry(entryIndex).VerticalSpace = plot.Legend.SLab(lab).VerticalSpace
                            Else
                                'Use default spacing between entries
                            End If

                        Case 3
                            'Graphics pass
                            If plot.Legend.Orientation = 1 Then
                                entryHeight = plot.Legend.Entry(plot.Legend.EntryId).MaxHeight
                            Else
                                entryHeight = boxHeight
                            End If

                            entryTop = CInt(plot.Legend.Top + plot.Legend.MarginInsideTop + plot.Legend.THeightTitle + plot.Legend.SpacingBefore + plot.Legend.Entry(plot.Legend.EntryId).Vert)

                            If plot.Legend.SLab(lab).CustomTitle = 1 Then
                                titleWidthEntry = plot.Legend.Entry(plot.Legend.EntryId).WidthEntry
                                titleX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol

                                AxisTextDrawing.DrawRotatedTextMirrored(titleLine, titleWidthEntry, titleHeight, CInt(titleX), entryTop, 1, gr)

                                If plot.Legend.Orientation = 0 Then
                                    entryTop = CInt(entryTop + titleHeight)
                                End If
                            End If

                            If plot.Legend.Orientation = 1 Then
                                entryTop = CInt(entryTop + plot.Legend.Entry(plot.Legend.EntryId).MaxTitleHeight)
                            End If

                            ' Text starts 5 percent of its height below entryTop and moves down by
                            ' half of any spare entry height. Text 14 high in an entry 24 high
                            ' lands at entryTop + 1 (0.7 rounded) + 5.
                            textY = CInt(entryTop + textHeight * 0.05)
                            ' The symbol is centred horizontally in SymbolSpace and placed
                            ' entryHeight / 2.1 below entryTop, a little above the midpoint: for
                            ' an entry 21 high that is 10 rather than 10.5.
                            symbolX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol + plot.Legend.Entry(plot.Legend.EntryId).SymbolSpace / 2
                            symbolY = entryTop + entryHeight / 2.1
                            textX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortText

                            If textHeight < entryHeight Then
                                heightDiff = Math.Abs(entryHeight - textHeight)
                                textY = CInt(textY + heightDiff * 0.5)
                            End If

                            If textHeight < plot.Legend.MaxTHeight Then
                                textOffset = Math.Abs(plot.Legend.MaxTHeight - textHeight)
                                textX = textX + textOffset * 0.15
                            End If

                            ' Text is drawn first and the symbol after it, so where the two
                            ' overlap the symbol is on top.
                            AxisTextDrawing.DrawRotatedTextMirrored(textLine, textWidth, boxHeight, CInt(textX), textY, 1, gr)
                            PlotHelpers.DrawSymbol(symbol, symbolX, symbolY, gr)

                    End Select

                    Select Case plot.Legend.VertSpacingType
                        Case 0
                            Select Case pass
                                Case 1
                                    plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + boxHeight)
                                Case 2, 3
                                    plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + plot.Legend.MaxBoxHeight)
                            End Select
                        Case 1
                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + boxHeight)
                    End Select

                    'Always add Spacing before and after
                    plot.Legend.VertPosition = plot.Legend.VertPosition + (plot.Legend.SpacingBefore + plot.Legend.SpacingAfter)

                    If plot.Legend.Orientation = 0 Then
                        If plot.Legend.SLab(lab).ShowVertSpace <> 0 Then
                            plot.Legend.VertPosition = plot.Legend.VertPosition + plot.Legend.SLab(lab).VerticalSpace
                        End If
                    End If

                    Select Case pass
                        Case 1
                            If boxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = boxHeight
                        Case 2
                            'For preliminary pass
                            plot.Legend.Entry(plot.Legend.EntryId).Height = plot.Legend.VertPosition - plot.Legend.Entry(plot.Legend.EntryId).Height
                            If boxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = boxHeight
                        Case 3
                            'Graphics pass
                    End Select

                End If

            Next lab

        End Sub

        ''' <summary>
        ''' Handles group labels in the order listed by GroupOrder(1 to NumGLab), drawing each
        ''' group's symbol next to its text. symbols arrives by value, and each entry works on a
        ''' DeepClone of symbols.Group(groupIndex). Apart from that order, the GLab settings, a
        ''' different border scale and a third display mode, it follows the same three-pass steps as
        ''' LayoutSymbolEntries.
        ''' </summary>
        Public Sub LayoutGroupEntries(ByVal pass As Integer, ByVal numGroups As Integer, ByVal symbols As Charting2.SymbolGroupsStructure, ByRef legend As Charting2.LegendType, ByRef gr As System.Drawing.Graphics)
            'Group labels in legend

            Dim sectionFlag As Integer = 0
            Dim titleLine As Charting2.TextLineStructure
            Dim textLine As Charting2.TextLineStructure
            Dim symbol As Charting2.SymbolStructure
            Dim textHeight As Single
            Dim titleHeight As Single
            Dim titleWidth As Single
            Dim textWidth As Single
            Dim boxHeight As Single
            Dim groupIndex As Integer
            Dim lastEntry As Integer
            Dim sizeScale As Single
            Dim customScale As Single
            Dim followRadius As Single
            Dim squareRadius As Single
            Dim symbolX As Single
            Dim symbolY As Single
            Dim textX As Single
            Dim entryHeight As Single
            Dim textY As Integer
            Dim entryTop As Integer
            Dim titleX As Single
            Dim titleWidthEntry As Single
            Dim heightDiff As Single
            Dim textOffset As Single
            Dim entryIndex As Integer

            For order As Integer = 1 To legend.NumGLab
                ' groupIndex comes from GroupOrder(order), so GroupOrder values of 3, 1 and 2 put
                ' group 3 first. An entry is made only if that group's label is shown, ShowGroups
                ' is 1 and groupIndex is at most numGroups.
                groupIndex = legend.GroupOrder(order)
                sectionFlag = 0

                'only add legend entries if label is turned on, groups are shown and the group exists
                If Not legend.GLab(groupIndex).Show = 0 And legend.ShowGroups = 1 And groupIndex <= numGroups Then

                    symbol = AppHelpers.DeepClone(symbols.Group(groupIndex))

                    If pass = 1 Then
                        AddSection(sectionFlag, legend.GLab(groupIndex).NewColumn, legend)
                    End If

                    If legend.GLab(groupIndex).CustomTitle = 1 Then
                        titleLine = AppHelpers.DeepClone(legend.GLab(groupIndex).Title)
                    End If

                    If legend.GLab(groupIndex).CustomFont = 0 Then
                        textLine = AppHelpers.DeepClone(legend.GLab(0).TxT)

                        Select Case legend.GLabColorSource
                            Case 0
                                textLine.Color = legend.GLab(0).TxT.Color
                            Case 1
                                'by symbol fill color
                                textLine.Color = PlotHelpers2.GetFillArgb(symbol.Fill)
                                textLine.Transparency = symbol.FillTransparency
                            Case 2
                                textLine.Color = symbol.BorderColor.ToArgb
                                textLine.Transparency = symbol.BorderColorTransparency
                        End Select
                    Else
                        textLine = AppHelpers.DeepClone(legend.GLab(groupIndex).TxT)
                    End If

                    If legend.GLab(groupIndex).CustomLayout = 0 Then
                        PlotHelpers2.CopyTextLineStyle(legend.GLab(0).TxT, textLine)
                    Else
                        PlotHelpers2.CopyTextLineStyle(legend.GLab(groupIndex).TxT, textLine)
                    End If

                    textLine.VertAlign = 0

                    ' Unless CustomLabel is set, the text is the group symbol's own Text rather
                    ' than the label's.
                    If legend.GLab(groupIndex).CustomLabel = 0 Then
                        textLine.Text = symbol.Text
                    Else
                        textLine.Text = legend.GLab(groupIndex).TxT.Text
                    End If

                    legend.EntryId = legend.EntryId + 1

                    Select Case pass

                        Case 1
                            'Get label dimensions
                            legend.NumEntries = legend.NumEntries + 1

                            'title height and width
                            If legend.GLab(groupIndex).CustomTitle = 1 Then
                                PlotLayoutHelpers.MeasureTextLine(titleLine, legend.GLab(groupIndex).TitleWidth, legend.GLab(groupIndex).TitleHeight, gr)
                            Else
                                legend.GLab(groupIndex).TitleWidth = 0
                                legend.GLab(groupIndex).TitleHeight = 0
                            End If

                            titleHeight = legend.GLab(groupIndex).TitleHeight
                            titleWidth = legend.GLab(groupIndex).TitleWidth

                            PlotLayoutHelpers.MeasureTextLine(textLine, legend.GLab(groupIndex).TWidth, legend.GLab(groupIndex).THeight, gr)

                            If legend.GLab(groupIndex).THeight > legend.MaxTHeight Then
                                legend.MaxTHeight = legend.GLab(groupIndex).THeight
                            End If

                            textWidth = legend.GLab(groupIndex).TWidth
                            textHeight = legend.GLab(groupIndex).THeight

                            ' Scaling uses GLab(0).SymbolSize for every group, and the group's own
                            ' SymbolSize only when its CustomSize is set.
                            sizeScale = legend.GLab(0).SymbolSize * 0.01

                            If legend.GLab(groupIndex).CustomSize = 0 Then
                                'the default
                                customScale = 1.0
                            Else
                                customScale = legend.GLab(groupIndex).SymbolSize * 0.01
                            End If

                            Select Case legend.GLabDisplayAsSquares

                                Case 0

                                    Select Case legend.GLabUseActualSymSize

                                        Case 0
                                            'Use a fixed symbol size
                                            If symbol.PcntSize > 0.0 Then
                                                symbol.Radius = symbol.Radius * sizeScale * customScale * symbol.PcntSize * 0.01
                                            Else
                                                symbol.Radius = AppGlobals.SingleScale * sizeScale * customScale
                                            End If
                                            symbol.PcntSize = 100.0

                                        Case 1
                                            'Set the symbol radius based on text line height
                                            followRadius = textHeight / 3.4 * sizeScale * customScale
                                            symbol.Radius = followRadius
                                            symbol.PcntSize = 100.0
                                            ' Here the border scales by font size / 8, not the /
                                            ' 12 used for symbol labels. A border of 2 stays 2
                                            ' with an 8-point font and becomes 3 with a 12-point
                                            ' font.
                                            symbol.BorderWidth = symbol.BorderWidth * (textLine.Font.Size / 8)
                                        Case Else
                                    End Select

                                Case 1
                                    squareRadius = textHeight / 3.4 * sizeScale * customScale
                                    symbol.Shape.Value = -4
                                    symbol.BorderWidth = 0
                                    symbol.Radius = squareRadius
                                    symbol.PcntSize = 100.0

                                ' Mode 2 sets shape -1 with radius 0 and no border, so the symbol
                                ' adds nothing to the box height, which then comes from the text
                                ' alone.
                                Case 2
                                    symbol.Shape.Value = -1
                                    symbol.BorderWidth = 0
                                    symbol.Radius = 0
                                    symbol.PcntSize = 100.0

                            End Select

                            ' SymRadius on GLab(groupIndex) carries the pass 1 radius into passes
                            ' 2 and 3.
                            legend.GLab(groupIndex).SymRadius = symbol.Radius

                        Case 2
                            'preliminary pass
                            textWidth = legend.GLab(groupIndex).TWidth
                            textHeight = legend.GLab(groupIndex).THeight
                            titleHeight = legend.GLab(groupIndex).TitleHeight
                            titleWidth = legend.GLab(groupIndex).TitleWidth

                            ' Pass 2 restores the saved radius and repeats the border scaling; for
                            ' display modes 1 and 2 the border is cleared again.
                            symbol.Radius = legend.GLab(groupIndex).SymRadius
                            symbol.PcntSize = 100.0
                            Select Case legend.GLabDisplayAsSquares
                                Case 0
                                    'symbols, not squares
                                    If legend.GLabUseActualSymSize = 1 Then
                                        symbol.BorderWidth = symbol.BorderWidth * (textLine.Font.Size / 8)
                                    End If
                                Case 1
                                    symbol.BorderWidth = 0
                                Case 2
                                    symbol.BorderWidth = 0
                            End Select

                        Case 3
                            'Graphics pass
                            textWidth = legend.GLab(groupIndex).TWidth
                            textHeight = legend.GLab(groupIndex).THeight
                            titleHeight = legend.GLab(groupIndex).TitleHeight
                            titleWidth = legend.GLab(groupIndex).TitleWidth

                            symbol.Radius = legend.GLab(groupIndex).SymRadius
                            symbol.PcntSize = 100.0

                            ' Pass 3 sets the mode's shape again, -4 for squares and -1 for mode
                            ' 2, because the fresh clone carries the group's own shape.
                            Select Case legend.GLabDisplayAsSquares
                                Case 0
                                    If legend.GLabUseActualSymSize = 1 Then
                                        symbol.BorderWidth = symbol.BorderWidth * (textLine.Font.Size / 8)
                                    End If
                                Case 1
                                    symbol.Shape.Value = -4
                                    symbol.BorderWidth = 0
                                Case 2
                                    symbol.Shape.Value = -1
                                    symbol.BorderWidth = 0
                            End Select

                    End Select

                    'calculate symbol box height
                    Select Case legend.VertSpacingType
                        Case 0
                            Select Case pass
                                Case 1
                                    boxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)
                                Case 2, 3
                                    boxHeight = legend.MaxBoxHeight
                            End Select

                        Case 1
                            boxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)

                    End Select

                    ' Entry is created when it is Nothing. Its single slot 0 then grows through the
                    ' check below.
                    If IsNothing(legend.Entry) Then ReDim legend.Entry(0)
                    lastEntry = legend.Entry.Count - 1
                    If lastEntry < legend.EntryId Then
                        ReDim Preserve legend.Entry(legend.EntryId + 10)
                    End If

                    Select Case pass

                        Case 1
                            If legend.GLab(groupIndex).ShowVertSpace <> 0 Then
                                legend.Entry(legend.EntryId).VerticalSpace = legend.GLab(groupIndex).VerticalSpace
                            Else
                                'Use default spacing between entries
                            End If

                        Case 2
                            'preliminary pass
                            'record actions for symbol dimension calculation based on symbol type
                            entryIndex = legend.EntryId

                            legend.Entry(entryIndex).Height = legend.VertPosition
                            legend.Entry(entryIndex).TitleHeight = titleHeight
                            legend.Entry(entryIndex).TitleWidth = titleWidth
                            legend.Entry(entryIndex).WidthText = textWidth

                            Select Case symbol.Shape.Value
                                Case -999
                                    legend.Entry(entryIndex).WidthSymbol = PlotHelpers.MeasureSymbolHeight(symbol, gr)
                                Case Else
                                    legend.Entry(entryIndex).WidthSymbol = symbol.Radius * 2.8 + symbol.BorderWidth
                            End Select

                            If legend.GLab(groupIndex).ShowVertSpace <> 0 Then
                                legend.Entry(entryIndex).VerticalSpace = legend.GLab(groupIndex).VerticalSpace
                            Else
                                'Use default spacing between entries
                            End If

                        Case 3
                            'Graphics pass
                            If legend.Orientation = 1 Then
                                entryHeight = legend.Entry(legend.EntryId).MaxHeight
                            Else
                                entryHeight = boxHeight
                            End If

                            entryTop = CInt(legend.Top + legend.MarginInsideTop + legend.THeightTitle + legend.SpacingBefore + legend.Entry(legend.EntryId).Vert)

                            If legend.GLab(groupIndex).CustomTitle = 1 Then
                                titleWidthEntry = legend.Entry(legend.EntryId).WidthEntry
                                titleX = legend.Left + legend.MarginInsideLeft + legend.Entry(legend.EntryId).HortSymbol

                                AxisTextDrawing.DrawRotatedTextMirrored(titleLine, titleWidthEntry, titleHeight, CInt(titleX), entryTop, 1, gr)

                                If legend.Orientation = 0 Then
                                    entryTop = CInt(entryTop + titleHeight)
                                End If
                            End If

                            If legend.Orientation = 1 Then
                                entryTop = CInt(entryTop + legend.Entry(legend.EntryId).MaxTitleHeight)
                            End If

                            textX = legend.Left + legend.MarginInsideLeft + legend.Entry(legend.EntryId).HortText
                            textY = CInt(entryTop + textHeight * 0.05)
                            symbolX = legend.Left + legend.MarginInsideLeft + legend.Entry(legend.EntryId).HortSymbol + legend.Entry(legend.EntryId).SymbolSpace / 2
                            symbolY = entryTop + entryHeight / 2.1

                            If textHeight < entryHeight Then
                                heightDiff = Math.Abs(entryHeight - textHeight)
                                textY = CInt(textY + heightDiff * 0.5)
                            End If

                            If textHeight < legend.MaxTHeight Then
                                textOffset = Math.Abs(legend.MaxTHeight - textHeight)
                                textX = textX + textOffset * 0.15
                            End If

                            AxisTextDrawing.DrawRotatedTextMirrored(textLine, textWidth, boxHeight, CInt(textX), textY, 1, gr)
                            PlotHelpers.DrawSymbol(symbol, symbolX, symbolY, gr)

                    End Select

                    Select Case legend.VertSpacingType
                        Case 0
                            Select Case pass
                                Case 1
                                    legend.VertPosition = CInt(legend.VertPosition + boxHeight)
                                Case 2, 3
                                    legend.VertPosition = CInt(legend.VertPosition + legend.MaxBoxHeight)
                            End Select
                        Case 1
                            legend.VertPosition = CInt(legend.VertPosition + boxHeight)
                    End Select

                    'Always add Spacing before and after
                    legend.VertPosition = legend.VertPosition + (legend.SpacingBefore + legend.SpacingAfter)

                    If legend.Orientation = 0 Then
                        If legend.GLab(groupIndex).ShowVertSpace <> 0 Then
                            legend.VertPosition = legend.VertPosition + legend.GLab(groupIndex).VerticalSpace
                        End If
                    End If

                    Select Case pass
                        Case 1
                            If boxHeight > legend.MaxBoxHeight Then legend.MaxBoxHeight = boxHeight
                        Case 2
                            If boxHeight > legend.MaxBoxHeight Then legend.MaxBoxHeight = boxHeight
                            'For preliminary pass
                            legend.Entry(legend.EntryId).Height = legend.VertPosition - legend.Entry(legend.EntryId).Height
                        Case 3
                            'Graphics pass
                    End Select

                End If

            Next order

        End Sub

        ''' <summary>
        ''' Measures and draws the legend title (Label) and subtitle (Label2), stacked down from the
        ''' top inside margin. Its pass 1 clears the sections, entry count, tallest text and box
        ''' heights and title size, so it must run before the entry routines' pass 1. Pass 1 also
        ''' stores the title block's total height in THeightTitle and its width in TWidthTitle;
        ''' passes 2 and 3 measure the lines again, and only pass 3 draws them.
        ''' </summary>
        Public Sub LayoutLabels(ByVal pass As Integer, ByRef legend As Charting2.LegendType, ByRef gr As System.Drawing.Graphics)
            'Title and subtitle are placed here

            Dim labelHeight As Single
            Dim labelWidth As Single

            Dim title, subtitle As Charting2.TextLineStructure

            ' The VertAlign change below is made on these clones, not on legend.Label or
            ' legend.Label2.
            title = AppHelpers.DeepClone(legend.Label)
            subtitle = AppHelpers.DeepClone(legend.Label2)

            title.VertAlign = 0
            subtitle.VertAlign = 0

            Select Case pass
                Case 1
                    ' NumSections 0 with a fresh one-slot SectionCount means AddSection counts
                    ' into section 0 until an entry asks for a new column.
                    legend.NumSections = 0
                    ReDim legend.SectionCount(legend.NumSections)
                    legend.MaxTHeight = 0
                    legend.MaxBoxHeight = 0
                    legend.NumEntries = 0
                    legend.THeightTitle = 0
                    legend.TWidthTitle = 0
            End Select

            ' VertPosition restarts here on every pass, so each pass measures entries from the
            ' same starting point. HortPosition is only the left inside margin, relative to Left.
            legend.VertPosition = legend.Top + legend.MarginInsideTop
            legend.HortPosition = legend.MarginInsideLeft
            'vert spacing gets added only after the title is drawn.

            If Not title.Active = 0 Then

                Select Case pass
                    Case 1
                        PlotLayoutHelpers.MeasureTextLine(title, labelWidth, labelHeight, gr)

                        'this is added to the height prior to getting the number of columns in Pass 1
                        legend.THeightTitle = labelHeight
                        legend.TWidthTitle = labelWidth
                    Case 2
                        PlotLayoutHelpers.MeasureTextLine(title, labelWidth, labelHeight, gr)
                    Case 3
                        PlotLayoutHelpers.MeasureTextLine(title, labelWidth, labelHeight, gr)

                        ' The title box spans the legend's inner width or the widest title,
                        ' whichever is larger. Width 200, inside margins of 5 and 5 and
                        ' TWidthTitle 120 give 190.
                        labelWidth = SpecialFunctions.Maximum((legend.Width - legend.MarginInsideLeft - legend.MarginInsideRight), legend.TWidthTitle)
                        AxisTextDrawing.DrawRotatedTextMirrored(title, labelWidth, labelHeight, legend.Left + legend.HortPosition, legend.VertPosition, 1, gr)
                End Select

                ' Whether or not the title is drawn in this pass, its height moves VertPosition
                ' down so the subtitle and entries start below it.
                legend.VertPosition = CInt(legend.VertPosition + labelHeight)
            End If

            If Not subtitle.Active = 0 Then

                Select Case pass
                    Case 1
                        PlotLayoutHelpers.MeasureTextLine(subtitle, labelWidth, labelHeight, gr)

                        'this is added to the height prior to getting the number of columns in Pass 1
                        legend.THeightTitle = legend.THeightTitle + labelHeight
                        ' THeightTitle adds both heights, while TWidthTitle keeps the wider width.
                        ' A title 12 high and 80 wide over a subtitle 10 high and 95 wide give 22
                        ' and 95.
                        legend.TWidthTitle = SpecialFunctions.Maximum(labelWidth, legend.TWidthTitle)
                    Case 2
                        PlotLayoutHelpers.MeasureTextLine(subtitle, labelWidth, labelHeight, gr)
                    Case 3
                        PlotLayoutHelpers.MeasureTextLine(subtitle, labelWidth, labelHeight, gr)

                        labelWidth = SpecialFunctions.Maximum((legend.Width - legend.MarginInsideLeft - legend.MarginInsideRight), legend.TWidthTitle)
                        AxisTextDrawing.DrawRotatedTextMirrored(subtitle, labelWidth, labelHeight, legend.Left + legend.HortPosition, legend.VertPosition, 1, gr)
                End Select

                legend.VertPosition = CInt(legend.VertPosition + labelHeight)

            End If

        End Sub

        ''' <summary>
        ''' Handles fit line labels TLab(1) to TLab(NumTLab), each tied to one of the plot's fit
        ''' lines. A label gives one legend entry for the whole line when ShowByGroups is 0, or one
        ''' entry per shown group when it is 1, drawn either as a bare line or as a line with the
        ''' group's symbol on it. Per-label sizes live on TLab(lab), and the grouped symbol radius
        ''' lives on GLab(grp).SymRadiusTrend, so passes after the first can rebuild the entries
        ''' from them.
        ''' </summary>
        Public Sub LayoutFitLineEntries(ByVal pass As Integer, ByRef plot As Charting2.ScatterPlotType, ByRef gr As System.Drawing.Graphics)
            'Fit line labels in legend

            Dim sectionFlag As Integer
            Dim titleLine As Charting2.TextLineStructure
            Dim textLine As Charting2.TextLineStructure
            Dim fit As Charting2.LineType
            Dim symbol As Charting2.SymbolStructure
            Dim textHeight As Single
            Dim titleHeight As Single
            Dim titleWidth As Single
            Dim textWidth As Single
            Dim boxHeight As Single
            Dim groupBoxHeight As Single
            Dim lineBoxHeight As Single
            Dim symbolBoxHeight As Single
            Dim maxBoxHeight As Single
            Dim halfSymbolHeight As Single
            Dim symbolOffset As Integer
            Dim lastEntry As Integer
            Dim widthFactor As Single
            Dim lineLength As Single
            Dim symbolSpace As Single
            Dim lineLengthInt As Integer
            Dim entryHeight As Single
            Dim entryTop As Integer
            Dim textX As Single
            Dim textY As Integer
            Dim x1, x2, y1, y2 As Integer
            Dim titleX As Single
            Dim titleWidthEntry As Single
            Dim textOffset As Single
            Dim heightDiff As Single
            Dim symbolX As Single
            Dim symbolY As Single
            Dim sizeScale As Single
            Dim customScale As Single
            Dim followRadius As Single
            Dim firstShownGroup As Integer
            Dim lastShownGroup As Integer
            Dim entryIndex As Integer

            ' Index lab maps to a fixed fit line: 1 RegLine, 2 ResidLine, 3 CLInd, 4 CLMean, 5
            ' Poly, 6 Lowess, 7 MedSmooth, 8 Spline, 9 ConnLine, 10 MeanLineVert and 11
            ' MeanLineHort. Slot 0 is left unset, and a NumTLab above 11 would index past the
            ' array.
            Dim fits(11) As Charting2.LineType
            fits(1) = AppHelpers.DeepClone(plot.RegLine)
            fits(2) = AppHelpers.DeepClone(plot.ResidLine)
            fits(3) = AppHelpers.DeepClone(plot.CLInd)
            fits(4) = AppHelpers.DeepClone(plot.CLMean)
            fits(5) = AppHelpers.DeepClone(plot.Poly)
            fits(6) = AppHelpers.DeepClone(plot.Lowess)
            fits(7) = AppHelpers.DeepClone(plot.MedSmooth)
            fits(8) = AppHelpers.DeepClone(plot.Spline)
            fits(9) = AppHelpers.DeepClone(plot.ConnLine)
            fits(10) = AppHelpers.DeepClone(plot.MeanLineVert)
            fits(11) = AppHelpers.DeepClone(plot.MeanLineHort)

            sectionFlag = 0
            ' sectionFlag is reset for each label, so a fit label opens at most one section even
            ' when it spans several groups.
            For lab As Integer = 1 To plot.Legend.NumTLab
                sectionFlag = 0

                ' The label must be shown and its fit line active. Width and Grp changes are made
                ' on the clone fit, not on fits(lab).
                If Not plot.Legend.TLab(lab).Show = 0 And Not fits(lab).Active = 0 Then

                    fit = AppHelpers.DeepClone(fits(lab))

                    If plot.Legend.TLab(lab).CustomTitle = 1 Then
                        titleLine = AppHelpers.DeepClone(plot.Legend.TLab(lab).Title)
                    End If

                    ' ShowByGroups 0 makes one entry for the line and 1 makes one per shown group;
                    ' any other value makes none.
                    Select Case plot.Legend.TLab(lab).ShowByGroups
                        Case 0
                            'One entry for the whole line
                            If pass = 1 Then
                                AddSection(sectionFlag, plot.Legend.TLab(lab).NewColumn, plot.Legend)
                            End If

                            If plot.Legend.TLab(lab).CustomFont = 0 Then
                                textLine = AppHelpers.DeepClone(plot.Legend.TLab(0).TxT)

                                Select Case plot.Legend.TLabColorSource
                                    Case 0
                                        textLine.Color = plot.Legend.TLab(0).TxT.Color
                                    Case 1
                                        ' Colour source 1 follows the line's FillType: 0 uses line
                                        ' group 1's fill, 1 uses line group 0's fill, and 2 uses
                                        ' symbol group 1's fill and transparency.
                                        Select Case fit.Line.Group(1).FillType
                                            Case 0
                                                textLine.Color = PlotHelpers2.GetFillArgb(fit.Line.Group(1).Fill)
                                                textLine.Transparency = fit.Line.Group(1).Transparency
                                            Case 1
                                                textLine.Color = PlotHelpers2.GetFillArgb(fit.Line.Group(0).Fill)
                                                textLine.Transparency = fit.Line.Group(0).Transparency
                                            Case 2
                                                'solid color of the symbol group
                                                textLine.Color = PlotHelpers2.GetFillArgb(plot.Symbols.Group(1).Fill)
                                                textLine.Transparency = plot.Symbols.Group(1).FillTransparency
                                        End Select
                                End Select
                            Else
                                textLine = AppHelpers.DeepClone(plot.Legend.TLab(lab).TxT)
                            End If

                            If plot.Legend.TLab(lab).CustomLayout = 0 Then
                                PlotHelpers2.CopyTextLineStyle(plot.Legend.TLab(0).TxT, textLine)
                            Else
                                PlotHelpers2.CopyTextLineStyle(plot.Legend.TLab(lab).TxT, textLine)
                            End If
                            textLine.VertAlign = 0

                            textLine.Text = plot.Legend.TLab(lab).TxT.Text

                            plot.Legend.EntryId = plot.Legend.EntryId + 1

                            Select Case pass
                                Case 1
                                    'Get label dimensions
                                    plot.Legend.NumEntries = plot.Legend.NumEntries + 1

                                    If plot.Legend.TLab(lab).CustomTitle = 1 Then
                                        PlotLayoutHelpers.MeasureTextLine(titleLine, plot.Legend.TLab(lab).TitleWidth, plot.Legend.TLab(lab).TitleHeight, gr)
                                    Else
                                        plot.Legend.TLab(lab).TitleWidth = 0
                                        plot.Legend.TLab(lab).TitleHeight = 0
                                    End If

                                    titleHeight = plot.Legend.TLab(lab).TitleHeight
                                    titleWidth = plot.Legend.TLab(lab).TitleWidth

                                    PlotLayoutHelpers.MeasureTextLine(textLine, plot.Legend.TLab(lab).TWidth, plot.Legend.TLab(lab).THeight, gr)

                                    If plot.Legend.TLab(lab).THeight > plot.Legend.MaxTHeight Then
                                        plot.Legend.MaxTHeight = plot.Legend.TLab(lab).THeight
                                    End If

                                    textWidth = plot.Legend.TLab(lab).TWidth
                                    textHeight = plot.Legend.TLab(lab).THeight

                                    If plot.Legend.TLab(lab).CustomLength = 0 Then
                                        plot.Legend.TLab(lab).LineLength = plot.Legend.TLab(0).Length
                                    Else
                                        plot.Legend.TLab(lab).LineLength = plot.Legend.TLab(lab).Length
                                    End If

                                    ' Width priority matches the line labels: the fit line's group
                                    ' 0 width, then TLab(0).Width when TLabWidthSource is 1, then
                                    ' the label's own Width when CustomWidth is 1.
                                    plot.Legend.TLab(lab).LineWidth = fit.Line.Group(0).Style.Width

                                    If plot.Legend.TLabWidthSource = 1 Then
                                        plot.Legend.TLab(lab).LineWidth = plot.Legend.TLab(0).Width
                                    End If

                                    If plot.Legend.TLab(lab).CustomWidth = 1 Then
                                        plot.Legend.TLab(lab).LineWidth = plot.Legend.TLab(lab).Width
                                    End If

                                    fit.Line.Grp = 0
                                Case 2
                                    'preliminary pass
                                    textWidth = plot.Legend.TLab(lab).TWidth
                                    textHeight = plot.Legend.TLab(lab).THeight
                                    titleHeight = plot.Legend.TLab(lab).TitleHeight
                                    titleWidth = plot.Legend.TLab(lab).TitleWidth

                                    fit.Line.Group(0).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)
                                Case 3
                                    'Graphics pass
                                    textWidth = plot.Legend.TLab(lab).TWidth
                                    textHeight = plot.Legend.TLab(lab).THeight
                                    titleHeight = plot.Legend.TLab(lab).TitleHeight
                                    titleWidth = plot.Legend.TLab(lab).TitleWidth

                                    fit.Line.Grp = 0
                            End Select

                            widthFactor = 1.2

                            Select Case plot.Legend.VertSpacingType
                                Case 0
                                    Select Case pass
                                        Case 1
                                            boxHeight = SpecialFunctions.Maximum(textHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                        Case 2, 3
                                            ' Unlike line labels, passes 2 and 3 under
                                            ' VertSpacingType 0 take the larger of MaxBoxHeight
                                            ' and 1.2 times this line's width. MaxBoxHeight 18
                                            ' with width 20 gives 24.
                                            boxHeight = SpecialFunctions.Maximum(plot.Legend.MaxBoxHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                    End Select
                                Case 1
                                    boxHeight = SpecialFunctions.Maximum(textHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                            End Select

                            'reserve 10 additional entries
                            lastEntry = plot.Legend.Entry.Count - 1
                            If lastEntry < plot.Legend.EntryId Then
                                ReDim Preserve plot.Legend.Entry(plot.Legend.EntryId + 10)
                            End If

                            Select Case pass
                                Case 1
                                    If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                        plot.Legend.Entry(plot.Legend.EntryId).VerticalSpace = plot.Legend.TLab(lab).VerticalSpace
                                    Else
                                        'Use default spacing between entries
                                    End If
                                Case 2
                                    'preliminary pass
                                    lineLength = plot.Legend.TLab(lab).LineLength

                                    entryIndex = plot.Legend.EntryId
                                    'save y value
                                    plot.Legend.Entry(entryIndex).Height = plot.Legend.VertPosition
                                    plot.Legend.Entry(entryIndex).TitleHeight = titleHeight
                                    plot.Legend.Entry(entryIndex).TitleWidth = titleWidth
                                    plot.Legend.Entry(entryIndex).WidthText = textWidth
                                    plot.Legend.Entry(entryIndex).WidthSymbol = lineLength

                                    If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                        plot.Legend.Entry(entryIndex).VerticalSpace = plot.Legend.TLab(lab).VerticalSpace
                                    Else
                                        'Use default spacing between entries
                                    End If
                                Case 3
                                    'Graphics pass
                                    fit.Line.Group(0).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)

                                    If plot.Legend.Orientation = 1 Then
                                        entryHeight = plot.Legend.Entry(plot.Legend.EntryId).MaxHeight
                                    Else
                                        entryHeight = boxHeight
                                    End If

                                    ' The sample length here is read back from Entry.WidthSymbol,
                                    ' which pass 2 set to the label's LineLength.
                                    lineLengthInt = CInt(plot.Legend.Entry(plot.Legend.EntryId).WidthSymbol)
                                    entryTop = CInt(plot.Legend.Top + plot.Legend.MarginInsideTop + plot.Legend.THeightTitle + plot.Legend.SpacingBefore + plot.Legend.Entry(plot.Legend.EntryId).Vert)

                                    If plot.Legend.TLab(lab).CustomTitle = 1 Then
                                        titleWidthEntry = plot.Legend.Entry(plot.Legend.EntryId).WidthEntry
                                        titleX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol

                                        AxisTextDrawing.DrawRotatedTextMirrored(titleLine, titleWidthEntry, titleHeight, CInt(titleX), entryTop, 1, gr)

                                        If plot.Legend.Orientation = 0 Then
                                            entryTop = CInt(entryTop + titleHeight)
                                        End If
                                    End If

                                    If plot.Legend.Orientation = 1 Then
                                        entryTop = CInt(entryTop + plot.Legend.Entry(plot.Legend.EntryId).MaxTitleHeight)
                                    End If

                                    y1 = CInt(entryTop + entryHeight / 2)
                                    y2 = y1
                                    x1 = CInt(plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol)
                                    x1 = CInt(x1 + (plot.Legend.Entry(plot.Legend.EntryId).SymbolSpace - lineLengthInt) / 2)
                                    x2 = x1 + lineLengthInt

                                    PlotHelpers2.DrawLineSegment(0, x1, y1, x2, y2, fit.Line, plot.Symbols, gr)

                                    textX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortText

                                    If textHeight < plot.Legend.MaxTHeight Then
                                        textOffset = Math.Abs(plot.Legend.MaxTHeight - textHeight)
                                        textX = textX + textOffset * 0.15
                                    End If

                                    ' Text is centred once by half the gap between entry height
                                    ' and text height, without the second shift used for line
                                    ' labels. An entry 24 high with text 14 high gives entryTop +
                                    ' 5.
                                    textY = CInt(entryTop + Math.Abs(entryHeight - textHeight) / 2)
                                    AxisTextDrawing.DrawRotatedTextMirrored(textLine, textWidth, boxHeight, CInt(textX), textY, 1, gr)
                            End Select

                            Select Case plot.Legend.VertSpacingType
                                Case 0
                                    Select Case pass
                                        Case 1
                                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + boxHeight)
                                        Case 2, 3
                                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + plot.Legend.MaxBoxHeight)
                                    End Select
                                Case 1
                                    plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + boxHeight)
                            End Select

                            'Always add Spacing before and after
                            plot.Legend.VertPosition = plot.Legend.VertPosition + (plot.Legend.SpacingBefore + plot.Legend.SpacingAfter)

                            If plot.Legend.Orientation = 0 Then
                                If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                    plot.Legend.VertPosition = plot.Legend.VertPosition + plot.Legend.TLab(lab).VerticalSpace
                                End If
                            End If

                            Select Case pass
                                Case 1
                                    If boxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = boxHeight
                                Case 2
                                    If boxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = boxHeight
                                    plot.Legend.Entry(plot.Legend.EntryId).Height = plot.Legend.VertPosition - plot.Legend.Entry(plot.Legend.EntryId).Height
                                Case 3
                            End Select

                        Case 1
                            'One entry for each shown group
                            lastShownGroup = 0
                            ' lastShownGroup is the highest-numbered group whose label is shown,
                            ' and firstShownGroup is the lowest. With groups 1 to 4 and labels 2
                            ' and 4 shown they are 4 and 2, and both stay 0 when no label is
                            ' shown.
                            For grp As Integer = 1 To plot.PD.NumGroups
                                If plot.Legend.GLab(grp).Show <> 0 Then
                                    lastShownGroup = grp
                                End If
                            Next

                            firstShownGroup = 0
                            For grp As Integer = 1 To plot.PD.NumGroups
                                If plot.Legend.GLab(grp).Show <> 0 Then
                                    firstShownGroup = grp
                                    Exit For
                                End If
                            Next

                            ' ShowSymbols 0 draws only the line for each group, and 1 adds the
                            ' group's symbol on the line; any other value makes no entries.
                            Select Case plot.Legend.TLab(lab).ShowSymbols
                                Case 0
                                    'Lines only
                                    sectionFlag = 0
                                    ' sectionFlag is cleared once before the group loop, so when
                                    ' NewColumn is set only the first shown group opens a section
                                    ' and the rest are counted into it. Three shown groups make
                                    ' one section of 3.
                                    For grp As Integer = 1 To plot.PD.NumGroups
                                        If plot.Legend.GLab(grp).Show <> 0 Then

                                            If pass = 1 Then
                                                AddSection(sectionFlag, plot.Legend.TLab(lab).NewColumn, plot.Legend)
                                            End If

                                            ' fit.Line.Grp is set to this group; pass 2 sets only
                                            ' group grp's width, while pass 3 sets both group 0
                                            ' and group grp.
                                            fit.Line.Grp = grp

                                            If plot.Legend.TLab(lab).CustomFont = 0 Then
                                                textLine = AppHelpers.DeepClone(plot.Legend.TLab(0).TxT)

                                                Select Case plot.Legend.TLabColorSource
                                                    Case 0
                                                        textLine.Color = plot.Legend.TLab(0).TxT.Color
                                                    Case 1
                                                        ' Colour source 1 here uses the group's own line
                                                        ' fill for FillType 0, line group 0 for FillType 1,
                                                        ' and the group's symbol fill and transparency for
                                                        ' FillType 2.
                                                        Select Case fit.Line.Group(grp).FillType
                                                            Case 0
                                                                textLine.Color = PlotHelpers2.GetFillArgb(fit.Line.Group(grp).Fill)
                                                                textLine.Transparency = fit.Line.Group(grp).Transparency
                                                            Case 1
                                                                textLine.Color = PlotHelpers2.GetFillArgb(fit.Line.Group(0).Fill)
                                                                textLine.Transparency = fit.Line.Group(0).Transparency
                                                            Case 2
                                                                textLine.Color = PlotHelpers2.GetFillArgb(plot.Symbols.Group(grp).Fill)
                                                                textLine.Transparency = plot.Symbols.Group(grp).FillTransparency
                                                        End Select
                                                End Select
                                            Else
                                                textLine = AppHelpers.DeepClone(plot.Legend.TLab(lab).TxT)
                                            End If

                                            If plot.Legend.TLab(lab).CustomLayout = 0 Then
                                                PlotHelpers2.CopyTextLineStyle(plot.Legend.TLab(0).TxT, textLine)
                                            Else
                                                PlotHelpers2.CopyTextLineStyle(plot.Legend.TLab(lab).TxT, textLine)
                                            End If
                                            textLine.VertAlign = 0

                                            ' LabelOrder joins the group label and the fit label.
                                            ' With group text A, CombiningText ": " and fit text
                                            ' Linear, 0 gives A: Linear, 1 gives Linear: A, 2
                                            ' gives just A and 3 gives just Linear; any other
                                            ' value keeps the base style's text.
                                            Select Case plot.Legend.TLab(lab).LabelOrder
                                                Case 0
                                                    Dim groupText As String = plot.Legend.GLab(grp).TxT.Text
                                                    Dim combiningText As String = plot.Legend.TLab(lab).CombiningText
                                                    Dim fitText As String = plot.Legend.TLab(lab).TxT.Text
                                                    textLine.Text = groupText & combiningText & fitText
                                                Case 1
                                                    Dim groupText As String = plot.Legend.GLab(grp).TxT.Text
                                                    Dim combiningText As String = plot.Legend.TLab(lab).CombiningText
                                                    Dim fitText As String = plot.Legend.TLab(lab).TxT.Text
                                                    textLine.Text = fitText & combiningText & groupText
                                                Case 2
                                                    Dim groupText As String = plot.Legend.GLab(grp).TxT.Text
                                                    textLine.Text = groupText
                                                Case 3
                                                    Dim fitText As String = plot.Legend.TLab(lab).TxT.Text
                                                    textLine.Text = fitText
                                            End Select

                                            plot.Legend.EntryId = plot.Legend.EntryId + 1

                                            Select Case pass
                                                Case 1
                                                    plot.Legend.NumEntries = plot.Legend.NumEntries + 1

                                                    If plot.Legend.TLab(lab).CustomTitle = 1 Then
                                                        ' Every shown group measures the same title into
                                                        ' TLab(lab) again, but only firstShownGroup's entry
                                                        ' takes its size.
                                                        PlotLayoutHelpers.MeasureTextLine(titleLine, plot.Legend.TLab(lab).TitleWidth, plot.Legend.TLab(lab).TitleHeight, gr)
                                                    Else
                                                        plot.Legend.TLab(lab).TitleWidth = 0
                                                        plot.Legend.TLab(lab).TitleHeight = 0
                                                    End If

                                                    'Title only above the first shown group
                                                    If grp = firstShownGroup Then
                                                        titleHeight = plot.Legend.TLab(lab).TitleHeight
                                                        titleWidth = plot.Legend.TLab(lab).TitleWidth
                                                    Else
                                                        titleHeight = 0
                                                        titleWidth = 0
                                                    End If

                                                    PlotLayoutHelpers.MeasureTextLine(textLine, plot.Legend.TLab(lab).TWidth, plot.Legend.TLab(lab).THeight, gr)

                                                    If plot.Legend.TLab(lab).THeight > plot.Legend.MaxTHeight Then
                                                        plot.Legend.MaxTHeight = plot.Legend.TLab(lab).THeight
                                                    End If

                                                    textWidth = plot.Legend.TLab(lab).TWidth
                                                    textHeight = plot.Legend.TLab(lab).THeight

                                                    If plot.Legend.TLab(lab).CustomLength = 0 Then
                                                        plot.Legend.TLab(lab).LineLength = plot.Legend.TLab(0).Length
                                                    Else
                                                        plot.Legend.TLab(lab).LineLength = plot.Legend.TLab(lab).Length
                                                    End If

                                                    plot.Legend.TLab(lab).LineWidth = fit.Line.Group(0).Style.Width

                                                    If plot.Legend.TLabWidthSource = 1 Then
                                                        plot.Legend.TLab(lab).LineWidth = plot.Legend.TLab(0).Width
                                                    End If

                                                    If plot.Legend.TLab(lab).CustomWidth = 1 Then
                                                        plot.Legend.TLab(lab).LineWidth = plot.Legend.TLab(lab).Width
                                                    End If
                                                Case 2
                                                    textWidth = plot.Legend.TLab(lab).TWidth
                                                    textHeight = plot.Legend.TLab(lab).THeight

                                                    ' Passes 2 and 3 repeat the first-group test, so the
                                                    ' title height lands only in that group's Entry and
                                                    ' only that group draws the title.
                                                    If grp = firstShownGroup Then
                                                        titleHeight = plot.Legend.TLab(lab).TitleHeight
                                                        titleWidth = plot.Legend.TLab(lab).TitleWidth
                                                    Else
                                                        titleHeight = 0
                                                        titleWidth = 0
                                                    End If

                                                    fit.Line.Group(grp).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)
                                                Case 3
                                                    textWidth = plot.Legend.TLab(lab).TWidth
                                                    textHeight = plot.Legend.TLab(lab).THeight

                                                    If grp = firstShownGroup Then
                                                        titleHeight = plot.Legend.TLab(lab).TitleHeight
                                                        titleWidth = plot.Legend.TLab(lab).TitleWidth
                                                    Else
                                                        titleHeight = 0
                                                        titleWidth = 0
                                                    End If
                                            End Select

                                            widthFactor = 1.2

                                            Select Case plot.Legend.VertSpacingType
                                                Case 0
                                                    Select Case pass
                                                        Case 1
                                                            groupBoxHeight = SpecialFunctions.Maximum(textHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                                        Case 2, 3
                                                            groupBoxHeight = SpecialFunctions.Maximum(plot.Legend.MaxBoxHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                                    End Select
                                                Case 1
                                                    groupBoxHeight = SpecialFunctions.Maximum(textHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                            End Select

                                            ' The entry list grows for this group's entry, as a single fit line's does above.
                                            If plot.Legend.Entry.Count - 1 < plot.Legend.EntryId Then ReDim Preserve plot.Legend.Entry(plot.Legend.EntryId + 10)
                                            Select Case pass
                                                Case 1
                                                    If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                                        ' The label's VerticalSpace goes only to the last
                                                        ' shown group's Entry, so the gap falls after the
                                                        ' whole group block rather than between its lines.
                                                        If grp = lastShownGroup Then
                                                            plot.Legend.Entry(plot.Legend.EntryId).VerticalSpace = plot.Legend.TLab(lab).VerticalSpace
                                                        End If
                                                    End If
                                                Case 2
                                                    lineLength = plot.Legend.TLab(lab).LineLength

                                                    entryIndex = plot.Legend.EntryId
                                                    plot.Legend.Entry(entryIndex).Height = plot.Legend.VertPosition
                                                    plot.Legend.Entry(entryIndex).TitleHeight = titleHeight
                                                    plot.Legend.Entry(entryIndex).TitleWidth = titleWidth
                                                    plot.Legend.Entry(entryIndex).WidthText = textWidth
                                                    plot.Legend.Entry(entryIndex).WidthSymbol = lineLength

                                                    If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                                        If grp = lastShownGroup Then
                                                            plot.Legend.Entry(entryIndex).VerticalSpace = plot.Legend.TLab(lab).VerticalSpace
                                                        End If
                                                    End If
                                                Case 3
                                                    lineLengthInt = CInt(plot.Legend.TLab(lab).LineLength)
                                                    ' Pass 3 sets the label's width on both line group 0
                                                    ' and line group grp before drawing the sample.
                                                    fit.Line.Group(0).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)
                                                    fit.Line.Group(grp).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)

                                                    If plot.Legend.Orientation = 1 Then
                                                        entryHeight = plot.Legend.Entry(plot.Legend.EntryId).MaxHeight
                                                    Else
                                                        entryHeight = groupBoxHeight
                                                    End If

                                                    entryTop = CInt(plot.Legend.Top + plot.Legend.MarginInsideTop + plot.Legend.THeightTitle + plot.Legend.SpacingBefore + plot.Legend.Entry(plot.Legend.EntryId).Vert)

                                                    If plot.Legend.TLab(lab).CustomTitle = 1 AndAlso grp = firstShownGroup Then
                                                        titleWidthEntry = plot.Legend.Entry(plot.Legend.EntryId).WidthEntry
                                                        titleX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol

                                                        AxisTextDrawing.DrawRotatedTextMirrored(titleLine, titleWidthEntry, titleHeight, CInt(titleX), entryTop, 1, gr)

                                                        If plot.Legend.Orientation = 0 Then
                                                            entryTop = CInt(entryTop + titleHeight)
                                                        End If
                                                    End If

                                                    If plot.Legend.Orientation = 1 Then
                                                        entryTop = CInt(entryTop + plot.Legend.Entry(plot.Legend.EntryId).MaxTitleHeight)
                                                    End If

                                                    y1 = CInt(entryTop + entryHeight / 2)
                                                    y2 = y1
                                                    x1 = CInt(plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol)
                                                    x1 = CInt(x1 + (plot.Legend.Entry(plot.Legend.EntryId).SymbolSpace - lineLengthInt) / 2)
                                                    x2 = x1 + lineLengthInt

                                                    PlotHelpers2.DrawLineSegment(0, x1, y1, x2, y2, fit.Line, plot.Symbols, gr)

                                                    textX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortText

                                                    If textHeight < plot.Legend.MaxTHeight Then
                                                        textOffset = Math.Abs(plot.Legend.MaxTHeight - textHeight)
                                                        textX = textX + textOffset * 0.15
                                                    End If

                                                    textY = CInt(entryTop + Math.Abs(entryHeight - textHeight) / 2)
                                                    AxisTextDrawing.DrawRotatedTextMirrored(textLine, textWidth, groupBoxHeight, CInt(textX), textY, 1, gr)
                                            End Select

                                            Select Case plot.Legend.VertSpacingType
                                                Case 0
                                                    Select Case pass
                                                        Case 1
                                                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + groupBoxHeight)
                                                        Case 2, 3
                                                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + plot.Legend.MaxBoxHeight)
                                                    End Select
                                                Case 1
                                                    plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + groupBoxHeight)
                                            End Select

                                            'Always add Spacing before and after
                                            plot.Legend.VertPosition = plot.Legend.VertPosition + (plot.Legend.SpacingBefore + plot.Legend.SpacingAfter)

                                            If plot.Legend.Orientation = 0 Then
                                                ' In Orientation 0 the extra space is likewise added
                                                ' once, after the last shown group.
                                                If Not plot.Legend.TLab(lab).ShowVertSpace = 0 And grp = lastShownGroup Then
                                                    plot.Legend.VertPosition = plot.Legend.VertPosition + plot.Legend.TLab(lab).VerticalSpace
                                                End If
                                            End If

                                            Select Case pass
                                                Case 1
                                                    If groupBoxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = groupBoxHeight
                                                Case 2
                                                    If groupBoxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = groupBoxHeight
                                                    plot.Legend.Entry(plot.Legend.EntryId).Height = plot.Legend.VertPosition - plot.Legend.Entry(plot.Legend.EntryId).Height
                                                Case 3
                                            End Select

                                        End If
                                    Next grp

                                Case 1
                                    'Lines with group symbols
                                    sectionFlag = 0
                                    For grp As Integer = 1 To plot.PD.NumGroups
                                        If plot.Legend.GLab(grp).Show <> 0 Then

                                            If pass = 1 Then
                                                AddSection(sectionFlag, plot.Legend.TLab(lab).NewColumn, plot.Legend)
                                            End If

                                            fit.Line.Grp = grp
                                            ' The group's plotted symbol is cloned for each entry
                                            ' and resized below for the legend.
                                            symbol = AppHelpers.DeepClone(plot.Symbols.Group(grp))

                                            If plot.Legend.TLab(lab).CustomFont = 0 Then
                                                textLine = AppHelpers.DeepClone(plot.Legend.TLab(0).TxT)

                                                Select Case plot.Legend.TLabColorSource
                                                    Case 0
                                                        textLine.Color = plot.Legend.TLab(0).TxT.Color
                                                    Case 1
                                                        Select Case fit.Line.Group(grp).FillType
                                                            Case 0
                                                                textLine.Color = PlotHelpers2.GetFillArgb(fit.Line.Group(grp).Fill)
                                                                textLine.Transparency = fit.Line.Group(grp).Transparency
                                                            Case 1
                                                                textLine.Color = PlotHelpers2.GetFillArgb(fit.Line.Group(0).Fill)
                                                                textLine.Transparency = fit.Line.Group(0).Transparency
                                                            Case 2
                                                                textLine.Color = PlotHelpers2.GetFillArgb(plot.Symbols.Group(grp).Fill)
                                                                textLine.Transparency = plot.Symbols.Group(grp).FillTransparency
                                                        End Select
                                                End Select
                                            Else
                                                textLine = AppHelpers.DeepClone(plot.Legend.TLab(lab).TxT)
                                            End If

                                            If plot.Legend.TLab(lab).CustomLayout = 0 Then
                                                PlotHelpers2.CopyTextLineStyle(plot.Legend.TLab(0).TxT, textLine)
                                            Else
                                                PlotHelpers2.CopyTextLineStyle(plot.Legend.TLab(lab).TxT, textLine)
                                            End If
                                            textLine.VertAlign = 0

                                            Select Case plot.Legend.TLab(lab).LabelOrder
                                                Case 0
                                                    Dim groupText As String = plot.Legend.GLab(grp).TxT.Text
                                                    Dim combiningText As String = plot.Legend.TLab(lab).CombiningText
                                                    Dim fitText As String = plot.Legend.TLab(lab).TxT.Text
                                                    textLine.Text = groupText & combiningText & fitText
                                                Case 1
                                                    Dim groupText As String = plot.Legend.GLab(grp).TxT.Text
                                                    Dim combiningText As String = plot.Legend.TLab(lab).CombiningText
                                                    Dim fitText As String = plot.Legend.TLab(lab).TxT.Text
                                                    textLine.Text = fitText & combiningText & groupText
                                                Case 2
                                                    Dim groupText As String = plot.Legend.GLab(grp).TxT.Text
                                                    textLine.Text = groupText
                                                Case 3
                                                    Dim fitText As String = plot.Legend.TLab(lab).TxT.Text
                                                    textLine.Text = fitText
                                            End Select

                                            plot.Legend.EntryId = plot.Legend.EntryId + 1

                                            Select Case pass
                                                Case 1
                                                    plot.Legend.NumEntries = plot.Legend.NumEntries + 1

                                                    If plot.Legend.TLab(lab).CustomTitle = 1 Then
                                                        PlotLayoutHelpers.MeasureTextLine(titleLine, plot.Legend.TLab(lab).TitleWidth, plot.Legend.TLab(lab).TitleHeight, gr)
                                                    Else
                                                        plot.Legend.TLab(lab).TitleWidth = 0
                                                        plot.Legend.TLab(lab).TitleHeight = 0
                                                    End If

                                                    If grp = firstShownGroup Then
                                                        titleHeight = plot.Legend.TLab(lab).TitleHeight
                                                        titleWidth = plot.Legend.TLab(lab).TitleWidth
                                                    Else
                                                        titleHeight = 0
                                                        titleWidth = 0
                                                    End If

                                                    PlotLayoutHelpers.MeasureTextLine(textLine, plot.Legend.TLab(lab).TWidth, plot.Legend.TLab(lab).THeight, gr)

                                                    If plot.Legend.TLab(lab).THeight > plot.Legend.MaxTHeight Then
                                                        plot.Legend.MaxTHeight = plot.Legend.TLab(lab).THeight
                                                    End If

                                                    textWidth = plot.Legend.TLab(lab).TWidth
                                                    textHeight = plot.Legend.TLab(lab).THeight

                                                    If plot.Legend.TLab(lab).CustomLength = 0 Then
                                                        plot.Legend.TLab(lab).LineLength = plot.Legend.TLab(0).Length
                                                    Else
                                                        plot.Legend.TLab(lab).LineLength = plot.Legend.TLab(lab).Length
                                                    End If

                                                    plot.Legend.TLab(lab).LineWidth = fit.Line.Group(0).Style.Width

                                                    If plot.Legend.TLabWidthSource = 1 Then
                                                        plot.Legend.TLab(lab).LineWidth = plot.Legend.TLab(0).Width
                                                    End If

                                                    If plot.Legend.TLab(lab).CustomWidth = 1 Then
                                                        plot.Legend.TLab(lab).LineWidth = plot.Legend.TLab(lab).Width
                                                    End If

                                                    ' Symbol scaling here uses the group label settings,
                                                    ' GLab(0).SymbolSize and GLab(grp).CustomSize, not
                                                    ' the fit label's settings.
                                                    sizeScale = plot.Legend.GLab(0).SymbolSize * 0.01

                                                    If plot.Legend.GLab(grp).CustomSize = 0 Then
                                                        customScale = 1.0
                                                    Else
                                                        customScale = plot.Legend.GLab(grp).SymbolSize * 0.01
                                                    End If

                                                    ' followRadius is worked out for every display mode
                                                    ' and used both when the symbol follows the text
                                                    ' size and for squares. Text 17 high at scales of 1
                                                    ' gives 5.
                                                    followRadius = textHeight / 3.4 * sizeScale * customScale

                                                    ' Unlike group labels, the follow-text case here
                                                    ' leaves the border width unscaled, and the square
                                                    ' case uses followRadius directly.
                                                    Select Case plot.Legend.GLabDisplayAsSquares
                                                        Case 0
                                                            Select Case plot.Legend.GLabUseActualSymSize
                                                                Case 0
                                                                    If symbol.PcntSize > 0.0 Then
                                                                        symbol.Radius = symbol.Radius * sizeScale * customScale * symbol.PcntSize * 0.01
                                                                    Else
                                                                        symbol.Radius = AppGlobals.SingleScale * sizeScale * customScale
                                                                    End If
                                                                    symbol.PcntSize = 100.0
                                                                Case 1
                                                                    symbol.Radius = followRadius
                                                                    symbol.PcntSize = 100.0
                                                            End Select
                                                        Case 1
                                                            symbol.Shape.Value = -4
                                                            symbol.BorderWidth = 0
                                                            symbol.Radius = followRadius
                                                            symbol.PcntSize = 100.0
                                                        Case 2
                                                            symbol.Shape.Value = -1
                                                            symbol.BorderWidth = 0
                                                            symbol.Radius = 0
                                                            symbol.PcntSize = 100.0
                                                    End Select

                                                    ' SymRadiusTrend keeps this radius apart from
                                                    ' GLab(grp).SymRadius, which LayoutGroupEntries
                                                    ' fills for the same group with its own sizing.
                                                    plot.Legend.GLab(grp).SymRadiusTrend = symbol.Radius
                                                Case 2
                                                    textWidth = plot.Legend.TLab(lab).TWidth
                                                    textHeight = plot.Legend.TLab(lab).THeight

                                                    If grp = firstShownGroup Then
                                                        titleHeight = plot.Legend.TLab(lab).TitleHeight
                                                        titleWidth = plot.Legend.TLab(lab).TitleWidth
                                                    Else
                                                        titleHeight = 0
                                                        titleWidth = 0
                                                    End If

                                                    fit.Line.Group(grp).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)
                                                    symbol.Radius = plot.Legend.GLab(grp).SymRadiusTrend
                                                    symbol.PcntSize = 100.0
                                                Case 3
                                                    textWidth = plot.Legend.TLab(lab).TWidth
                                                    textHeight = plot.Legend.TLab(lab).THeight

                                                    If grp = firstShownGroup Then
                                                        titleHeight = plot.Legend.TLab(lab).TitleHeight
                                                        titleWidth = plot.Legend.TLab(lab).TitleWidth
                                                    Else
                                                        titleHeight = 0
                                                        titleWidth = 0
                                                    End If

                                                    symbol.Radius = plot.Legend.GLab(grp).SymRadiusTrend
                                                    symbol.PcntSize = 100.0

                                                    ' Pass 3 sets the square or mode 2 shape again, with
                                                    ' a zero border for squares; DisplayAsSquares 0
                                                    ' keeps the group's own shape and border.
                                                    Select Case plot.Legend.GLabDisplayAsSquares
                                                        Case 1
                                                            symbol.Shape.Value = -4
                                                            symbol.BorderWidth = 0
                                                        Case 2
                                                            symbol.Shape.Value = -1
                                                    End Select
                                            End Select

                                            widthFactor = 1.2

                                            ' Two boxes are kept: a line box from the text and 1.2
                                            ' times the width, and a symbol box from the text and
                                            ' 2.8 times the radius. With text 14, width 4 and
                                            ' radius 6 they are 14 and 16.8.
                                            Select Case plot.Legend.VertSpacingType
                                                Case 0
                                                    Select Case pass
                                                        Case 1
                                                            lineBoxHeight = SpecialFunctions.Maximum(textHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                                            symbolBoxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)
                                                        Case 2, 3
                                                            lineBoxHeight = SpecialFunctions.Maximum(plot.Legend.MaxBoxHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                                            symbolBoxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)
                                                    End Select
                                                Case 1
                                                    lineBoxHeight = SpecialFunctions.Maximum(textHeight, plot.Legend.TLab(lab).LineWidth * widthFactor)
                                                    symbolBoxHeight = SpecialFunctions.Maximum(textHeight, symbol.Radius * 2.8)
                                            End Select

                                            ' Half the symbol box is the least horizontal room the
                                            ' symbol gets in pass 2.
                                            halfSymbolHeight = symbolBoxHeight * 0.5

                                            If plot.Legend.Entry.Count - 1 < plot.Legend.EntryId Then ReDim Preserve plot.Legend.Entry(plot.Legend.EntryId + 10)
                                            Select Case pass
                                                Case 1
                                                    If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                                        If grp = lastShownGroup Then
                                                            plot.Legend.Entry(plot.Legend.EntryId).VerticalSpace = plot.Legend.TLab(lab).VerticalSpace
                                                        End If
                                                    End If
                                                Case 2
                                                    lineLength = plot.Legend.TLab(lab).LineLength
                                                    ' The symbol space is the longer of the line sample
                                                    ' and half the symbol box. A length of 20 with a box
                                                    ' of 30 keeps 20, and a length of 10 becomes 15.
                                                    symbolSpace = SpecialFunctions.Maximum(lineLength, halfSymbolHeight)

                                                    entryIndex = plot.Legend.EntryId
                                                    plot.Legend.Entry(entryIndex).Height = plot.Legend.VertPosition
                                                    plot.Legend.Entry(entryIndex).TitleHeight = titleHeight
                                                    plot.Legend.Entry(entryIndex).TitleWidth = titleWidth
                                                    plot.Legend.Entry(entryIndex).WidthText = textWidth
                                                    plot.Legend.Entry(entryIndex).WidthSymbol = symbolSpace

                                                    If plot.Legend.TLab(lab).ShowVertSpace <> 0 Then
                                                        If grp = lastShownGroup Then
                                                            plot.Legend.Entry(entryIndex).VerticalSpace = plot.Legend.TLab(lab).VerticalSpace
                                                        End If
                                                    End If
                                                Case 3
                                                    fit.Line.Group(grp).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)
                                                    fit.Line.Group(0).Style.Width = CInt(plot.Legend.TLab(lab).LineWidth)
                                                    lineLength = plot.Legend.TLab(lab).LineLength
                                                    ' maxBoxHeight, the taller of the two boxes, decides
                                                    ' below whether the text gets the extra downward
                                                    ' shift.
                                                    maxBoxHeight = SpecialFunctions.Maximum(lineBoxHeight, symbolBoxHeight)

                                                    If plot.Legend.Orientation = 1 Then
                                                        entryHeight = plot.Legend.Entry(plot.Legend.EntryId).MaxHeight
                                                    Else
                                                        entryHeight = symbolBoxHeight
                                                    End If

                                                    entryTop = CInt(plot.Legend.Top + plot.Legend.MarginInsideTop + plot.Legend.SpacingBefore + plot.Legend.THeightTitle + plot.Legend.Entry(plot.Legend.EntryId).Vert)

                                                    If plot.Legend.TLab(lab).CustomTitle = 1 AndAlso grp = firstShownGroup Then
                                                        titleWidthEntry = plot.Legend.Entry(plot.Legend.EntryId).WidthEntry
                                                        titleX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol

                                                        AxisTextDrawing.DrawRotatedTextMirrored(titleLine, titleWidthEntry, titleHeight, CInt(titleX), entryTop, 1, gr)

                                                        If plot.Legend.Orientation = 0 Then
                                                            entryTop = CInt(entryTop + titleHeight)
                                                        End If
                                                    End If

                                                    If plot.Legend.Orientation = 1 Then
                                                        entryTop = CInt(entryTop + plot.Legend.Entry(plot.Legend.EntryId).MaxTitleHeight)
                                                    End If

                                                    ' The line and the symbol share one y.
                                                    ' VertSpacingType 1 puts it entryHeight / 2.1 below
                                                    ' entryTop; type 0 uses the larger of the line box
                                                    ' and the entry height, so an entry of 21 with a
                                                    ' line box of 24 gives CInt(24 / 2.1) = 11.
                                                    Select Case plot.Legend.VertSpacingType
                                                        Case 1
                                                            symbolOffset = CInt(entryHeight / 2.1)
                                                        Case 0
                                                            symbolOffset = CInt(SpecialFunctions.Maximum(lineBoxHeight, entryHeight) / 2.1)
                                                    End Select

                                                    y1 = entryTop + symbolOffset
                                                    y2 = y1
                                                    x1 = CInt(plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol)
                                                    x1 = CInt(x1 + (plot.Legend.Entry(plot.Legend.EntryId).SymbolSpace - lineLength) / 2)
                                                    x2 = CInt(x1 + lineLength)

                                                    PlotHelpers2.DrawLineSegment(0, x1, y1, x2, y2, fit.Line, plot.Symbols, gr)

                                                    textX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortText

                                                    If textHeight < plot.Legend.MaxTHeight Then
                                                        textOffset = Math.Abs(plot.Legend.MaxTHeight - textHeight)
                                                        textX = textX + textOffset * 0.15
                                                    End If

                                                    textY = CInt(entryTop + Math.Abs(entryHeight - textHeight) / 2)

                                                    ' After centring on the entry height, text shorter
                                                    ' than the taller box moves down by half of that
                                                    ' gap. With entry and box 16.8 and text 14, textY
                                                    ' becomes entryTop + 1 and then + 1 more.
                                                    If textHeight < maxBoxHeight Then
                                                        heightDiff = Math.Abs(maxBoxHeight - textHeight)
                                                        textY = CInt(textY + heightDiff * 0.5)
                                                    End If

                                                    AxisTextDrawing.DrawRotatedTextMirrored(textLine, textWidth, lineBoxHeight, CInt(textX), textY, 1, gr)

                                                    ' The symbol is drawn last, centred in SymbolSpace
                                                    ' on the line's y, so it sits over the middle of the
                                                    ' line sample.
                                                    symbolX = plot.Legend.Left + plot.Legend.MarginInsideLeft + plot.Legend.Entry(plot.Legend.EntryId).HortSymbol + plot.Legend.Entry(plot.Legend.EntryId).SymbolSpace / 2
                                                    symbolY = y1
                                                    PlotHelpers.DrawSymbol(symbol, symbolX, symbolY, gr)
                                            End Select

                                            Select Case plot.Legend.VertSpacingType
                                                Case 0
                                                    Select Case pass
                                                        Case 1
                                                            ' The step is the taller of the two boxes, or
                                                            ' MaxBoxHeight in passes 2 and 3 under
                                                            ' VertSpacingType 0.
                                                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + SpecialFunctions.Maximum(lineBoxHeight, symbolBoxHeight))
                                                        Case 2, 3
                                                            plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + plot.Legend.MaxBoxHeight)
                                                    End Select
                                                Case 1
                                                    plot.Legend.VertPosition = CInt(plot.Legend.VertPosition + SpecialFunctions.Maximum(lineBoxHeight, symbolBoxHeight))
                                            End Select

                                            'Always add Spacing before and after
                                            plot.Legend.VertPosition = plot.Legend.VertPosition + (plot.Legend.SpacingBefore + plot.Legend.SpacingAfter)

                                            If plot.Legend.Orientation = 0 Then
                                                If Not plot.Legend.TLab(lab).ShowVertSpace = 0 And grp = lastShownGroup Then
                                                    plot.Legend.VertPosition = plot.Legend.VertPosition + plot.Legend.TLab(lab).VerticalSpace
                                                End If
                                            End If

                                            Select Case pass
                                                Case 1
                                                    ' Both boxes feed MaxBoxHeight, so a large symbol
                                                    ' can raise the uniform entry height used by every
                                                    ' entry under VertSpacingType 0.
                                                    If lineBoxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = lineBoxHeight
                                                    If symbolBoxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = symbolBoxHeight
                                                Case 2
                                                    If lineBoxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = lineBoxHeight
                                                    If symbolBoxHeight > plot.Legend.MaxBoxHeight Then plot.Legend.MaxBoxHeight = symbolBoxHeight
                                                    plot.Legend.Entry(plot.Legend.EntryId).Height = plot.Legend.VertPosition - plot.Legend.Entry(plot.Legend.EntryId).Height
                                                Case 3
                                            End Select

                                        End If
                                    Next grp
                            End Select
                    End Select

                End If

            Next lab

        End Sub

        ''' <summary>
        ''' Lays entries out in rows for Orientation 1, placing them left to right. A new row starts
        ''' when a section ends, when the row already holds NumColumns entries, or, with NumColumns
        ''' 0, when the next entry would pass the available width. It reads the pass 2 sizes in
        ''' Entry, writes each entry's Vert, HortSymbol, HortText, SymbolSpace, MaxHeight and
        ''' MaxTitleHeight, and then sets Width and Height.
        ''' </summary>
        Public Sub ComputeColumnLayout(ByVal addColumns As Integer, ByRef maxWidth As Integer, ByRef legend As Charting2.LegendType, ByRef temp As Charting2.LegendTempType)

            'Relies on rows already having been set

            Dim startEntry As Integer
            Dim columnCount As Integer
            Dim rowTop As Single
            Dim rowHeight As Single
            Dim totalWidth As Single
            Dim titleTop As Single
            Dim rowTitleHeight As Single
            Dim availWidth As Single
            Dim hortPosition As Single
            Dim rowInSection As Integer
            Dim section As Integer
            Dim entryWidth As Single
            Dim newRow As Boolean
            Dim titleRight As Single
            Dim symbolWidth As Single
            Dim reason As Integer

            ' temp.NumColumns is 4 when NumColumns is 0, otherwise NumColumns plus addColumns
            ' capped at NumEntries. The row breaks below test legend.NumColumns itself.
            If legend.NumColumns = 0 Then
                temp.NumColumns = 4
            Else
                temp.NumColumns = SpecialFunctions.Minimum(legend.NumColumns + addColumns, legend.NumEntries)
            End If

            temp.NumSections = 0
            ' Empty sections are dropped and the rest renumbered from 1: SectionCount 0, 2, 3
            ' becomes temp.SectionCount(1) = 2 and temp.SectionCount(2) = 3 with NumSections 2.
            ' Section 0 is empty when the very first entry asked for a new column.
            ReDim temp.SectionCount(legend.NumSections + 1)
            For sectionIndex As Integer = 0 To legend.NumSections
                If legend.SectionCount(sectionIndex) > 0 Then
                    temp.NumSections = temp.NumSections + 1
                    temp.SectionCount(temp.NumSections) = legend.SectionCount(sectionIndex)
                End If
            Next

            ReDim temp.MaxSymWidth(legend.NumEntries)
            ReDim temp.MaxTextWidth(legend.NumEntries)
            ReDim temp.CumHort(legend.NumEntries)
            ReDim temp.MaxColHeight(legend.NumEntries)

            ' The available width takes both the inside and the outer margins off maxWidth but
            ' never drops below the title width. maxWidth 300 with margins of 5, 5, 10 and 10
            ' gives 270.
            availWidth = maxWidth - legend.MarginInsideRight - legend.MarginInsideLeft - legend.MarginLeft - legend.MarginRight
            availWidth = SpecialFunctions.Maximum(availWidth, legend.TWidthTitle)

            ' totalWidth starts at the title width, so the legend is never narrower than its title
            ' block.
            totalWidth = legend.TWidthTitle
            hortPosition = 0
            rowHeight = 0
            rowTop = 0
            rowTitleHeight = 0
            titleTop = 0

            'add title height, margin on top and margin on bottom
            legend.Height = CInt(legend.MarginInsideBottom + legend.MarginInsideTop + legend.THeightTitle)

            rowInSection = 0
            section = 1
            columnCount = 0

            ' Entries are placed in id order 1 to NumEntries, so the order DrawEntries produced
            ' becomes the reading order of the rows.
            For entry As Integer = 1 To legend.NumEntries
                ' An entry's width is its symbol width, the symbol-to-text margin, its text width
                ' and its VerticalSpace. Values of 20, 4, 50 and 0 give 74.
                symbolWidth = legend.Entry(entry).WidthSymbol + legend.MarginInsideBetweenSymText
                entryWidth = symbolWidth + legend.Entry(entry).WidthText + legend.Entry(entry).VerticalSpace

                rowInSection = rowInSection + 1
                columnCount = columnCount + 1
                newRow = False
                reason = 0

                ' Break rules are tried in order. The end of the current section forces a new row
                ' (reason 1); otherwise a fixed NumColumns breaks after that many entries and
                ' skips the width test (reason 2); otherwise an entry that would cross availWidth
                ' breaks (reason 3); otherwise entry 1 starts the first row (reason 4). With
                ' sections of 2 and 3, entry 3 opens section 2 on a new row.
                If rowInSection > temp.SectionCount(section) Then
                    'start a new section
                    section = section + 1
                    rowInSection = 1
                    newRow = True
                    reason = 1
                ElseIf legend.NumColumns > 0 Then
                    If columnCount > legend.NumColumns Then
                        newRow = True
                    End If
                    reason = 2
                ElseIf hortPosition + legend.MarginInsideBetweenColumns + entryWidth > availWidth Then
                    'entry does not fit in the row
                    newRow = True
                    reason = 3
                ElseIf entry = 1 Then
                    reason = 4
                    newRow = True
                End If

                ' A new row moves rowTop and titleTop down by the previous row's height and title
                ' height and adds both to Height. A section break also adds
                ' MarginBetweenRowSections, except before the first entry.
                If newRow Then
                    rowTop = rowTop + rowHeight
                    titleTop = titleTop + rowTitleHeight

                    If entry > 1 Then
                        If reason = 1 Then
                            rowTop = rowTop + legend.MarginBetweenRowSections
                            legend.Height = legend.Height + legend.MarginBetweenRowSections
                        End If
                    End If

                    legend.Height = CInt(legend.Height + (rowHeight + rowTitleHeight))

                    startEntry = entry
                    ' The row maxima restart from the entry that opens the row, and the column
                    ' count and hortPosition restart with it.
                    rowHeight = legend.Entry(entry).Height
                    rowTitleHeight = legend.Entry(entry).TitleHeight
                    hortPosition = 0
                    columnCount = 1
                End If

                If legend.Entry(entry).Height > rowHeight Then
                    rowHeight = legend.Entry(entry).Height
                End If

                If legend.Entry(entry).TitleHeight > rowTitleHeight Then
                    rowTitleHeight = legend.Entry(entry).TitleHeight
                End If

                ' Every entry so far in the row is rewritten each time, so all of them end with
                ' the row's final tallest height and title and share one Vert.
                For rowEntry As Integer = startEntry To entry
                    legend.Entry(rowEntry).Vert = rowTop + titleTop
                    legend.Entry(rowEntry).MaxHeight = rowHeight
                    legend.Entry(rowEntry).MaxTitleHeight = rowTitleHeight
                Next rowEntry

                ' Horizontal padding comes from the previous entry's VerticalSpace, plus the
                ' column gap and that same space again when this is not the first entry in the
                ' row. A previous space of 4 and a gap of 6 take hortPosition from 74 to 88.
                hortPosition += legend.Entry(entry - 1).VerticalSpace
                If columnCount > 1 Then
                    hortPosition += legend.MarginInsideBetweenColumns + legend.Entry(entry - 1).VerticalSpace
                End If

                ' HortText lies past the symbol width and the symbol-to-text margin; with
                ' hortPosition 88 and symbolWidth 24 it is 112.
                legend.Entry(entry).HortSymbol = hortPosition
                legend.Entry(entry).SymbolSpace = legend.Entry(entry).WidthSymbol
                legend.Entry(entry).HortText = hortPosition + symbolWidth

                ' A title wider than its entry can still widen the legend through titleRight.
                titleRight = legend.Entry(entry).TitleWidth + hortPosition

                hortPosition += entryWidth

                If hortPosition > totalWidth Then
                    totalWidth = hortPosition
                End If

                If titleRight > totalWidth Then
                    totalWidth = titleRight
                End If

            Next

            ' The last row's height is added here, because inside the loop a row's height is added
            ' only when the next row starts.
            legend.Height = CInt(legend.Height + (rowHeight + rowTitleHeight))

            ' Width adds only the inside margins to the widest row or title.
            legend.Width = CInt(totalWidth + legend.MarginInsideRight + legend.MarginInsideLeft)

        End Sub

        ''' <summary>
        ''' Stacks entries top to bottom in columns for Orientation 0. Entries are taken in id
        ''' order, RowsThisColumn(c) of them into column c, and each column is as wide as its widest
        ''' symbol plus widest text plus margin, or its widest title if that is wider. It writes
        ''' Vert, SymbolSpace, HortSymbol, HortText and WidthEntry for each entry and sets Width and
        ''' Height; LayoutLegend calls it once per trial column count, reusing the same temp.
        ''' </summary>
        Public Sub ApplyColumnLayout(ByVal addColumns As Integer, ByRef legend As Charting2.LegendType, ByRef temp As Charting2.LegendTempType)

            ' The column count is NumColumns (at least one; 0 leaves the count to the fit) plus
            ' addColumns, capped at NumEntries. With no entries it is 0, and the legend is sized
            ' from the title block alone.
            temp.NumColumns = SpecialFunctions.Minimum(SpecialFunctions.Maximum(legend.NumColumns, 1) + addColumns, legend.NumEntries)
            temp.NumSections = 0
            ' Sections are compacted exactly as in ComputeColumnLayout, so the partition sees only
            ' nonempty sections.
            ReDim temp.SectionCount(legend.NumSections + 1)
            For sectionIndex As Integer = 0 To legend.NumSections
                If legend.SectionCount(sectionIndex) > 0 Then
                    temp.NumSections = temp.NumSections + 1
                    temp.SectionCount(temp.NumSections) = legend.SectionCount(sectionIndex)
                End If
            Next

            ' PartitionIntegerGroups fills RowsThisColumn from the column count and the section
            ' counts. Entry must have a filled slot for every row it hands out, since the loops
            ' below read one entry per row.
            PlotLayoutHelpers.PartitionIntegerGroups(temp.NumColumns, temp.NumSections, temp.SectionCount, temp.RowsThisColumn)

            ' ReDim without Preserve creates fresh zeroed arrays, so the running maxima, and
            ' CumHort(0) = 0, start clean on each trial.
            ReDim temp.MaxTitleWidth(temp.NumColumns)
            ReDim temp.MaxSymWidth(temp.NumColumns)
            ReDim temp.MaxTextWidth(temp.NumColumns)
            ReDim temp.CumHort(temp.NumColumns)
            ReDim temp.MaxColHeight(temp.NumColumns)

            If temp.NumColumns >= 1 Then
                temp.MaxRows = temp.RowsThisColumn(1)
                legend.Entry(1).Vert = 0
            Else
                temp.MaxRows = 0
            End If

            Dim entry As Integer
            Dim previous As Integer
            Dim columnWidth As Single

            entry = 0

            For column As Integer = 1 To temp.NumColumns
                temp.CumHort(column) = 0

                ' Within a column, each entry's Vert is the previous entry's Vert plus its Height
                ' and TitleHeight, and the first starts at 0. Heights of 24 and 30 with no titles
                ' give Vert values of 0, 24 and 54.
                For row As Integer = 1 To temp.RowsThisColumn(column)
                    entry = entry + 1
                    previous = entry - 1
                    If row = 1 Then
                        legend.Entry(entry).Vert = 0
                    Else
                        legend.Entry(entry).Vert = legend.Entry(previous).Vert + legend.Entry(previous).Height + legend.Entry(previous).TitleHeight
                    End If

                    If temp.MaxTitleWidth(column) < legend.Entry(entry).TitleWidth Then temp.MaxTitleWidth(column) = legend.Entry(entry).TitleWidth
                    If temp.MaxSymWidth(column) < legend.Entry(entry).WidthSymbol Then temp.MaxSymWidth(column) = legend.Entry(entry).WidthSymbol
                    If temp.MaxTextWidth(column) < legend.Entry(entry).WidthText Then temp.MaxTextWidth(column) = legend.Entry(entry).WidthText

                    ' A column's height is the sum of its entries' heights and title heights.
                    temp.MaxColHeight(column) += (legend.Entry(entry).Height + legend.Entry(entry).TitleHeight)
                Next

            Next

            For column As Integer = 1 To temp.NumColumns
                ' A column's width is its widest symbol plus widest text plus
                ' MarginInsideBetweenSymText, unless a title is wider. Values of 30, 60 and 4 give
                ' 94.
                columnWidth = temp.MaxSymWidth(column) + temp.MaxTextWidth(column) + legend.MarginInsideBetweenSymText
                columnWidth = SpecialFunctions.Maximum(columnWidth, temp.MaxTitleWidth(column))

                If temp.CumHort(column) < columnWidth Then temp.CumHort(column) = columnWidth
            Next

            ' CumHort becomes a running right edge, with the gap added after every column but the
            ' last. Widths of 94 and 70 with a gap of 6 give CumHort(1) = 100 and CumHort(2) =
            ' 170.
            For column As Integer = 1 To temp.NumColumns
                temp.CumHort(column) += temp.CumHort(column - 1)
                If column < temp.NumColumns Then temp.CumHort(column) += legend.MarginInsideBetweenColumns
            Next

            temp.MaxHeight = 0
            ' MaxHeight is the tallest column, and it sets the legend height.
            For column As Integer = 1 To temp.NumColumns
                If temp.MaxHeight < temp.MaxColHeight(column) Then
                    temp.MaxHeight = CInt(temp.MaxColHeight(column))
                End If
            Next

            entry = 0
            For column As Integer = 1 To temp.NumColumns
                For row As Integer = 1 To temp.RowsThisColumn(column)
                    entry = entry + 1

                    ' Each entry in column c gets the column's widest symbol as SymbolSpace,
                    ' starts at CumHort(c - 1), places its text after SymbolSpace and the margin,
                    ' and records CumHort(c) as WidthEntry. In column 2 above, HortSymbol is 100,
                    ' and with SymbolSpace 30 and margin 4 HortText is 134.
                    legend.Entry(entry).SymbolSpace = temp.MaxSymWidth(column)
                    legend.Entry(entry).HortSymbol = temp.CumHort(column - 1)
                    legend.Entry(entry).HortText = legend.Entry(entry).HortSymbol + legend.Entry(entry).SymbolSpace + legend.MarginInsideBetweenSymText
                    legend.Entry(entry).WidthEntry = temp.CumHort(column)
                Next
            Next

            ' Width is the right edge of the last column or the title width, whichever is larger,
            ' plus the inside margins.
            legend.Width = CInt(SpecialFunctions.Maximum(legend.TWidthTitle, temp.CumHort(temp.NumColumns)) + legend.MarginInsideRight + legend.MarginInsideLeft)

            ' Height is the inside margins plus the title block plus the tallest column.
            legend.Height = CInt(legend.MarginInsideBottom + legend.MarginInsideTop + legend.THeightTitle + temp.MaxHeight)

        End Sub

        ''' <summary>
        ''' Counts one more entry into the current section, first opening a new section when the
        ''' caller's sectionFlag is still 0 and the entry asks for a new column. Because callers
        ''' clear sectionFlag once per label, entries A (NewColumn 0), B (1) and C (1, on another
        ''' label) give SectionCount 1, 1, 1, while a grouped fit label with NewColumn 1 and three
        ''' groups gives one section of 3. SectionCount must already exist, as LayoutLabels pass 1
        ''' ensures, and ReDim Preserve keeps the earlier counts as the array grows.
        ''' </summary>
        Public Sub AddSection(ByRef sectionFlag As Integer, ByVal newColumn As Integer, ByRef legend As Charting2.LegendType)

            If sectionFlag = 0 And newColumn > 0 Then
                sectionFlag = 1
                legend.NumSections = legend.NumSections + 1
                ReDim Preserve legend.SectionCount(legend.NumSections)
            End If

            legend.SectionCount(legend.NumSections) += 1

        End Sub

        ''' <summary>
        ''' Sets ShowLegend from Active and ActiveOnlyIfMultiGroups. An inactive legend is always
        ''' hidden; when ActiveOnlyIfMultiGroups is nonzero, numGroups 1 hides the legend and 2 or
        ''' more show it. LayoutLegend and DrawLegend both test the result.
        ''' </summary>
        Public Sub UpdateShowLegend(ByVal numGroups As Integer, ByRef legend As Charting2.LegendType)

            Select Case legend.Active
                Case 0
                    legend.ShowLegend = 0
                Case Else

                    Select Case legend.ActiveOnlyIfMultiGroups
                        Case 0
                            legend.ShowLegend = 1
                        Case Else
                            If numGroups > 1 Then
                                legend.ShowLegend = 1
                            Else
                                legend.ShowLegend = 0
                            End If
                    End Select
            End Select

        End Sub

    End Module
End Namespace
