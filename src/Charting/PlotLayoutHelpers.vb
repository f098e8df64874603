Imports System.Drawing.Drawing2D

Namespace Charting
''' <summary>
''' Measuring, layout and rectangle drawing shared by the scatter plot, the histogram, the border
''' plots and the legend. Pixel positions follow the layout code: Y grows downward, left/right and
''' top/bottom may come in either order. Transparencies are percentages (0 opaque, 100 clear).
''' </summary>
Module PlotLayoutHelpers

    ''' <summary>
    ''' Size of the line's text in its own font, in the units of gr.
    ''' </summary>
    Public Sub MeasureTextLine(ByRef line As ChartStructures.TextLineStructure, ByRef width As Single, ByRef height As Single, ByRef gr As Graphics)
        Dim style As FontStyle = FontStyle.Regular
        If line.Font.Bold Then style = style Or FontStyle.Bold
        If line.Font.Italics Then style = style Or FontStyle.Italic
        If line.Font.Underline Then style = style Or FontStyle.Underline
        Using textFont As New Font(line.Font.FontName, line.Font.Size, style)
            Dim size As SizeF = gr.MeasureString(line.Text, textFont)
            width = size.Width
            height = size.Height
        End Using
    End Sub

    ''' <summary>
    ''' Slope and intercept of the straight map that sends dataMin to pixelMin and dataMax to
    ''' pixelMax: pixel = value * slope + intercept.
    ''' </summary>
    Public Sub ComputeLinearFit(ByVal dataMin As Double, ByVal dataMax As Double, ByVal pixelMin As Double, ByVal pixelMax As Double, ByRef intercept As Double, ByRef slope As Double)
        slope = (pixelMax - pixelMin) / (dataMax - dataMin)
        intercept = pixelMin - slope * dataMin
    End Sub

    ''' <summary>
    ''' Pixel of the midpoint of value1 and value2 on a map made by ComputeLinearFit.
    ''' </summary>
    Public Function EvaluateLinear(ByVal value1 As Double, ByVal value2 As Double, ByVal intercept As Double, ByVal slope As Double) As Double
        Return (value1 + value2) / 2 * slope + intercept
    End Function

    ''' <summary>
    ''' Where an axis line is drawn. A numeric crossesAxis puts it at that value of the opposite
    ''' axis, kept between the two axis lines; any other text leaves it at axisLine.
    ''' </summary>
    Public Function ComputeExactAxisPosition(ByVal crossesAxis As String, ByVal scaleOpposite As Integer, ByVal logBaseIdOpposite As Integer, ByVal axisLine As Integer, ByVal axisLineOpposite As Integer, ByVal intercept As Double, ByVal slope As Double) As Integer
        If Not IsNumeric(crossesAxis) Then Return axisLine
        Dim position As Double = AxisTextDrawing.ConvertToScaledValue(CDbl(crossesAxis), scaleOpposite, logBaseIdOpposite) * slope + intercept
        position = Math.Max(position, Math.Min(axisLine, axisLineOpposite))
        position = Math.Min(position, Math.Max(axisLine, axisLineOpposite))
        Return CInt(position)
    End Function

    ''' <summary>
    ''' Sets the band of a border plot that sits on this side (0 top or left, 1 bottom or right):
    ''' cursor moves past marginBefore, the band (leftOrTop, width wide, plus its frame, drawn
    ''' on the band's edges, half of it each side) and marginAfter. Inactive plots and plots on
    ''' the other side leave everything unchanged.
    ''' </summary>
    Public Sub LayoutBorderSegment(ByRef cursor As Integer, ByVal active As Integer, ByVal position As Integer, ByVal side As Integer, ByVal marginBefore As Integer, ByRef leftOrTop As Double, ByVal width As Integer, ByVal frameWidth As Integer, ByVal marginAfter As Integer)
        If active = 0 Or position <> side Then Exit Sub
        cursor = cursor + marginBefore
        leftOrTop = cursor + frameWidth \ 2
        cursor = cursor + width + frameWidth + marginAfter
    End Sub

    ''' <summary>
    ''' The same for a border box plot: one box per group (one pooled box for GroupType 1), spaced
    ''' by MarginBetween and the boxes' frame width, as DrawBoxPlot steps them. The outside margin
    ''' comes first on side 0.
    ''' </summary>
    Public Sub LayoutBorderBox(ByRef cursor As Integer, ByRef box As ChartStructures.BorderBoxPlotType, ByVal side As Integer, ByVal numGroups As Integer)
        If box.Active = 0 Or box.Position <> side Then Exit Sub
        Dim boxes As Integer = numGroups
        If box.GroupType = 1 Then boxes = 1
        If side = 0 Then cursor = cursor + box.MarginOutside Else cursor = cursor + box.MarginInside
        box.FrameLeftOrTop = cursor
        box.BoxLeftOrTop = cursor
        cursor = cursor + boxes * box.BoxWidth + (boxes - 1) * (box.MarginBetween + box.BoxFrame.Group(0).Style.Width)
        box.FrameRightOrBottom = cursor
        If side = 0 Then cursor = cursor + box.MarginInside Else cursor = cursor + box.MarginOutside
    End Sub

    ''' <summary>
    ''' Lays out a scatter plot with the histogram layout, which places the titles, axes and
    ''' legend the two share. The border plots of each side (BorderOrderHort above and below,
    ''' BorderOrderVert left and right) take a band between the axis labels and the legend and
    ''' titles of that side, as the histogram's own border plots do.
    ''' </summary>
    Public Sub LayoutPlotArea(ByRef sp As ChartStructures.ScatterPlotType, ByRef gr As Graphics)
        ' The room of each side's border plots: top, bottom, left, right.
        Dim band(3) As Integer
        For side As Integer = 0 To 1
            LayoutBorderPlots(band(side), sp.BorderOrderHort, side, sp.PD.NumGroups, sp.BorderDotHort, sp.BorderDTraceHort, sp.BorderHistoHort, sp.BorderBoxHort)
            LayoutBorderPlots(band(2 + side), sp.BorderOrderVert, side, sp.PD.NumGroups, sp.BorderDotVert, sp.BorderDTraceVert, sp.BorderHistoVert, sp.BorderBoxVert)
        Next
        Dim layout As HistogramLayout.HistogramType
        layout.AxisTop = sp.AxisTop : layout.AxisBottom = sp.AxisBottom
        layout.AxisLeft = sp.AxisLeft : layout.AxisRight = sp.AxisRight
        layout.BorderOrderHort = New Integer() {-1, -1}
        layout.Labs = sp.Labs : layout.Legend = sp.Legend : layout.Meta = sp.Meta : layout.PD = sp.PD
        ' The bands are laid out with the borders, then what lies outside them moves back out.
        layout.PD.BorderTop += band(0) : layout.PD.BorderBottom += band(1) : layout.PD.BorderLeft += band(2) : layout.PD.BorderRight += band(3)
        HistogramLayout.LayoutPlotArea(layout, gr)
        ' Whether the legend lies outside the box on the top, bottom, left, right (positions as the layout reads them).
        Dim legendOut As Boolean = layout.Legend.ShowLegend <> 0 And layout.Legend.Inside = 0, legendPos As Integer = CInt(layout.Legend.Position)
        Dim legendOn() As Boolean = {legendOut And Array.IndexOf({0, 1, 2, 13, 14}, legendPos) >= 0, legendOut And Array.IndexOf({3, 4, 5, 15, 16}, legendPos) >= 0,
                                     legendOut And Array.IndexOf({6, 7, 8, 13, 15}, legendPos) >= 0, legendOut And Array.IndexOf({9, 10, 11, 14, 16}, legendPos) >= 0}
        With layout.Meta
            .PlotTop -= band(0) : .TitleTop1 -= band(0) : .TitleTop2 -= band(0)
            .PlotLeft -= band(2) : .TitleLeft1 -= band(2) : .TitleLeft2 -= band(2)
            Dim topStart As Integer = .PlotTop + MeasureOuterSide(layout.Labs.TitleTop1, layout.Labs.TitleTop2, legendOn(0), layout.Legend.MarginTop, layout.Legend.Height, layout.Legend.MarginBottom, gr)
            Dim bottomStart As Integer = .PlotBottom - MeasureOuterSide(layout.Labs.TitleBottom1, layout.Labs.TitleBottom2, legendOn(1), layout.Legend.MarginTop, layout.Legend.Height, layout.Legend.MarginBottom, gr)
            Dim leftStart As Integer = .PlotLeft + MeasureOuterSide(layout.Labs.TitleLeft1, layout.Labs.TitleLeft2, legendOn(2), layout.Legend.MarginLeft, layout.Legend.Width, layout.Legend.MarginRight, gr)
            Dim rightStart As Integer = .PlotRight - MeasureOuterSide(layout.Labs.TitleRight1, layout.Labs.TitleRight2, legendOn(3), layout.Legend.MarginLeft, layout.Legend.Width, layout.Legend.MarginRight, gr)
            .PlotBottom += band(1) : .TitleBottom1 += band(1) : .TitleBottom2 += band(1)
            .PlotRight += band(3) : .TitleRight1 += band(3) : .TitleRight2 += band(3)
            If legendOn(0) Then layout.Legend.Top -= band(0)
            If legendOn(1) Then layout.Legend.Top += band(1)
            If legendOn(2) Then layout.Legend.Left -= band(2)
            If legendOn(3) Then layout.Legend.Left += band(3)
            LayoutBorderPlots(topStart, sp.BorderOrderHort, 0, sp.PD.NumGroups, sp.BorderDotHort, sp.BorderDTraceHort, sp.BorderHistoHort, sp.BorderBoxHort)
            LayoutBorderPlots(bottomStart, sp.BorderOrderHort, 1, sp.PD.NumGroups, sp.BorderDotHort, sp.BorderDTraceHort, sp.BorderHistoHort, sp.BorderBoxHort)
            LayoutBorderPlots(leftStart, sp.BorderOrderVert, 0, sp.PD.NumGroups, sp.BorderDotVert, sp.BorderDTraceVert, sp.BorderHistoVert, sp.BorderBoxVert)
            LayoutBorderPlots(rightStart, sp.BorderOrderVert, 1, sp.PD.NumGroups, sp.BorderDotVert, sp.BorderDTraceVert, sp.BorderHistoVert, sp.BorderBoxVert)
        End With
        layout.PD.BorderTop = sp.PD.BorderTop : layout.PD.BorderBottom = sp.PD.BorderBottom : layout.PD.BorderLeft = sp.PD.BorderLeft : layout.PD.BorderRight = sp.PD.BorderRight
        sp.AxisTop = layout.AxisTop : sp.AxisBottom = layout.AxisBottom
        sp.AxisLeft = layout.AxisLeft : sp.AxisRight = layout.AxisRight
        sp.Labs = layout.Labs : sp.Legend = layout.Legend : sp.Meta = layout.Meta : sp.PD = layout.PD
    End Sub

    ''' <summary>
    ''' Moves cursor past the border plots of one side (0 top or left, 1 bottom or right) in the
    ''' order the editor lists them (codes 0 dot, 1 density trace, 2 histogram, 3 box), the first
    ''' nearest the axis box, setting where each band starts.
    ''' </summary>
    Private Sub LayoutBorderPlots(ByRef cursor As Integer, ByVal order() As Integer, ByVal side As Integer, ByVal numGroups As Integer, ByRef dot As ChartStructures.BorderDotPlotType, ByRef trace As ChartStructures.BorderDTraceType, ByRef histo As ChartStructures.BorderHistoType, ByRef box As ChartStructures.BorderBoxPlotType)
        For n As Integer = 0 To UBound(order)
            Select Case order(If(side = 0, UBound(order) - n, n))
                Case 0 : LayoutBorderSegment(cursor, dot.Active, dot.Position, side, If(side = 0, dot.MarginOutside, dot.MarginInside), dot.LeftOrTop, dot.Width, dot.Frame.Group(0).Style.Width, If(side = 0, dot.MarginInside, dot.MarginOutside))
                Case 1 : LayoutBorderSegment(cursor, trace.Active, trace.Position, side, If(side = 0, trace.MarginOutside, trace.MarginInside), trace.LeftOrTop, trace.Width, trace.PlotFrame.Group(0).Style.Width, If(side = 0, trace.MarginInside, trace.MarginOutside))
                Case 2 : LayoutBorderSegment(cursor, histo.Active, histo.Position, side, If(side = 0, histo.MarginOutside, histo.MarginInside), histo.LeftOrTop, CInt(histo.Width), histo.PlotFrame.Group(0).Style.Width, If(side = 0, histo.MarginInside, histo.MarginOutside))
                Case 3 : LayoutBorderBox(cursor, box, side, numGroups)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Room that two titles and, when it lies on that side, the legend take (LayoutTextLine).
    ''' </summary>
    Private Function MeasureOuterSide(ByVal title1 As ChartStructures.TextLineStructure, ByVal title2 As ChartStructures.TextLineStructure, ByVal withLegend As Boolean, ByVal marginBefore As Integer, ByVal size As Double, ByVal marginAfter As Integer, ByRef gr As Graphics) As Integer
        Dim cursor, textTop As Integer
        AxisTextDrawing.LayoutTextLine(cursor, textTop, gr, title1)
        AxisTextDrawing.LayoutTextLine(cursor, textTop, gr, title2)
        If withLegend Then cursor = cursor + marginBefore : cursor = cursor + size + marginAfter
        Return cursor
    End Function

    ''' <summary>
    ''' Draws the reference labels RefLab(1..MajorCount) at their values RefValue along the axis
    ''' (pixel = value * Slope + Intercept), beside the axis at Level2 (PlotHelpers.DrawAxisPart
    ''' sets it): above a top axis, below a bottom one, left of a left one and right of a right one.
    ''' </summary>
    Public Sub DrawAxisLabels(ByVal axis As ChartStructures.AxisParmsType, ByRef gr As Graphics)
        Dim width, height As Single, along As Integer
        Dim label As ChartStructures.TextLineStructure = axis.Ref.Label
        For i As Integer = 1 To axis.Ref.MajorCount
            label.Text = axis.Ref.RefLab(i)
            MeasureTextLine(label, width, height, gr)
            along = CInt(axis.Ref.RefValue(i) * axis.Slope + axis.Intercept)
            Select Case axis.WhichAxis
                Case CodeTables.Axis.TOP : AxisTextDrawing.DrawRotatedText(label, width, height, along, axis.Level2, 2, gr)
                Case CodeTables.Axis.BOTTOM : AxisTextDrawing.DrawRotatedText(label, width, height, along, axis.Level2, 3, gr)
                Case CodeTables.Axis.LEFT : AxisTextDrawing.DrawRotatedText(label, width, height, axis.Level2, along, 0, gr)
                Case CodeTables.Axis.RIGHT : AxisTextDrawing.DrawRotatedText(label, width, height, axis.Level2, along, 1, gr)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Fills the rectangle with the fill, its bounds set to the rectangle.
    ''' </summary>
    Public Sub FillPlotArea(ByVal transparency As Integer, ByVal fill As ChartStructures.FillStructure, ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer, ByRef gr As Graphics)
        Dim area As RectangleF = ToRectangle(left, right, top, bottom)
        If area.Width <= 0 Or area.Height <= 0 Then Exit Sub
        Dim fillBrush As Brush = Nothing
        fill.Bounds = area
        PlotHelpers.CreateFillBrushWithOpacity(1, fill, transparency, fillBrush)
        gr.FillRectangle(fillBrush, area)
        fillBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Outlines the rectangle with the first line format of lines, in its dash pattern.
    ''' </summary>
    Public Sub DrawRectangleOutline(ByVal transparency As Integer, ByVal lines As ChartStructures.LineGroupsStructure, ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer, ByRef gr As Graphics)
        Dim area As RectangleF = ToRectangle(left, right, top, bottom)
        Using linePen As Pen = CreateOutlinePen(transparency, lines, area)
            gr.DrawRectangle(linePen, area.X, area.Y, area.Width, area.Height)
        End Using
    End Sub

    ''' <summary>
    ''' Outlines a bar on three sides, leaving open the side it stands on: openSide 0 right,
    ''' 1 left (bars along a vertical axis), 2 bottom, 3 top (bars along a horizontal axis), as
    ''' ChartRenderer.GetFrameSide gives it.
    ''' </summary>
    Public Sub DrawSymbolShape(ByVal transparency As Integer, ByVal lines As ChartStructures.LineGroupsStructure, ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer, ByVal openSide As Integer, ByRef gr As Graphics)
        Dim area As RectangleF = ToRectangle(left, right, top, bottom)
        Dim x1 As Single = area.Left, x2 As Single = area.Right, y1 As Single = area.Top, y2 As Single = area.Bottom
        Using linePen As Pen = CreateOutlinePen(transparency, lines, area)
            If openSide <> 3 Then gr.DrawLine(linePen, x1, y1, x2, y1)
            If openSide <> 2 Then gr.DrawLine(linePen, x1, y2, x2, y2)
            If openSide <> 1 Then gr.DrawLine(linePen, x1, y1, x1, y2)
            If openSide <> 0 Then gr.DrawLine(linePen, x2, y1, x2, y2)
        End Using
    End Sub

    Private Function ToRectangle(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer) As RectangleF
        Return New RectangleF(Math.Min(left, right), Math.Min(top, bottom), Math.Abs(right - left), Math.Abs(bottom - top))
    End Function

    Private Function CreateOutlinePen(ByVal transparency As Integer, ByVal lines As ChartStructures.LineGroupsStructure, ByVal area As RectangleF) As Pen
        Dim format As ChartStructures.LineFormatStructure = lines.Group(0)
        Dim lineFill As ChartStructures.FillStructure = format.Fill
        Dim lineBrush As Brush = Nothing
        lineFill.Bounds = New RectangleF(area.X - format.Style.Width, area.Y - format.Style.Width, area.Width + 2 * format.Style.Width + 1, area.Height + 2 * format.Style.Width + 1)
        PlotHelpers.CreateFillBrushWithOpacity(1, lineFill, transparency, lineBrush)
        CreateOutlinePen = New Pen(lineBrush, Math.Max(format.Style.Width, 1))
        PlotHelpers.ApplyDashPattern(format.Style.Pattern.PatternChoice, CreateOutlinePen)
        lineBrush.Dispose()
    End Function

    ''' <summary>
    ''' Splits the legend's entries, counted per section in sectionCount(1..numSections), into
    ''' numColumns columns of consecutive entries; rowsThisColumn(1..numColumns) receives the
    ''' lengths. Each section (a label set with NewColumn) starts a column of its own, and the
    ''' spare columns go one at a time to the section with the longest columns, whose entries are
    ''' then spread evenly, the first columns taking the extra ones. With fewer columns than
    ''' sections the entries are spread evenly over the columns regardless of sections.
    ''' </summary>
    Public Sub PartitionIntegerGroups(ByVal numColumns As Integer, ByVal numSections As Integer, ByVal sectionCount() As Integer, ByRef rowsThisColumn() As Integer)
        ReDim rowsThisColumn(Math.Max(numColumns, 0))
        If numColumns < 1 Then Exit Sub
        Dim total As Integer
        For section As Integer = 1 To numSections
            total = total + sectionCount(section)
        Next
        If numColumns < numSections Or numSections < 1 Then
            SpreadEvenly(total, numColumns, 1, rowsThisColumn)
            Exit Sub
        End If
        Dim columns(numSections) As Integer
        For section As Integer = 1 To numSections
            columns(section) = 1
        Next
        For spare As Integer = numSections + 1 To numColumns
            Dim widest As Integer = 0
            For section As Integer = 1 To numSections
                If sectionCount(section) > columns(section) AndAlso (widest = 0 OrElse -Int(-sectionCount(section) / columns(section)) > -Int(-sectionCount(widest) / columns(widest))) Then widest = section
            Next
            If widest = 0 Then Exit For
            columns(widest) = columns(widest) + 1
        Next
        Dim first As Integer = 1
        For section As Integer = 1 To numSections
            SpreadEvenly(sectionCount(section), columns(section), first, rowsThisColumn)
            first = first + columns(section)
        Next
    End Sub

    Private Sub SpreadEvenly(ByVal count As Integer, ByVal columns As Integer, ByVal first As Integer, ByRef rowsThisColumn() As Integer)
        For column As Integer = 0 To columns - 1
            rowsThisColumn(first + column) = count \ columns
            If column < count Mod columns Then rowsThisColumn(first + column) = rowsThisColumn(first + column) + 1
        Next
    End Sub

    ''' <summary>
    ''' The device-handle form of PlotHelpers.DrawSymbol, called by the handle-based heat map code
    ''' (Charting.vb). No Graphics stands behind such a handle, so, like the other handle forms
    ''' (PlotHelpers2.DrawPlot, FillMarker, ResetFillValues), it draws nothing.
    ''' </summary>
    Public Sub DrawSymbol(ByVal handle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal symbol As ChartStructures.SymType, ByVal size As Integer)
    End Sub

    ''' <summary>
    ''' The brush form of PlotHelpers2.ResetPen: its callers set the record's colour and pattern
    ''' before it (RenderHelpers.CreateBrushesAndPens), and, as the pen form, it leaves the record
    ''' as they set it.
    ''' </summary>
    Public Sub ResetBrush(ByRef brush As ChartStructures.BrushType)
    End Sub

End Module
End Namespace
