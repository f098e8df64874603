' Draws a histogram's bars and outlines onto a Graphics surface from bin totals that are already
' computed, and fills a scatter-plot input with grouped rows. DrawHistogram maps each bin's
' Lower/Upper bounds and GroupCum/GroupCumBefore totals from the meta axis limits into pixel
' boxes. It then takes one of two paths: either per-group filled bars joined by one stepped
' polyline per group, or one outlined box per group in each bin. Colours come from the histogram's
' own fill and line styles, or from the symbol groups when the colour-source switches are 1.
' PopulateScatterPlot sizes the scatter arrays from the data limits and numbers their rows group
' by group.
Namespace Charting
Partial Module HistogramLayout

    ''' <summary>
    ''' Draws each bin of each group as a box scaled from the meta axis limits into the plot area.
    ''' InteriorLines 0 fills each group's bar up to its GroupCum (stacked for type 1, overlapping
    ''' otherwise) plus one stepped outline per group; InteriorLines 1 outlines each bin's bar, the
    ''' groups stacked within each bin for types 1 and 2.
    ''' </summary>
    Public Sub DrawHistogram(ByVal histoParms As HistoParmsType, ByVal meta As Charting2.MetaType, ByVal values() As Double, ByVal groupIds() As Integer, ByVal rowIds() As Integer, ByVal symbols As Charting2.SymbolGroupsStructure, ByRef gr As Graphics)

        ' Axis spans in data units, which are later divided into the plot's pixel spans to give
        ' pixels per unit.
        Dim xRange, yRange As Double
        Dim fillStyle As Charting2.FillStructure
        Dim lineStyle As Charting2.LineGroupsStructure

        With histoParms

            ' With no data counted there is nothing to scale, so the method draws nothing.
            If .N < 1 Then Exit Sub


            ' VertHort is forced to 1, so only the vertical-bar branch of the Select below ever
            ' runs.
            .VertHort = 1

            ' Math.Abs keeps the scale positive when the limits are reversed, and a zero span
            ' becomes 1 so the divisions below cannot divide by zero; XMin 5 and XMax 5 give
            ' xRange 1.
            xRange = Math.Abs(meta.XMax - meta.XMin)
            If xRange = 0 Then xRange = 1
            yRange = Math.Abs(meta.YMax - meta.YMin)
            If yRange = 0 Then yRange = 1

            Select Case .VertHort

                Case 1

                    ' The drawing box is copied from the meta axis rectangle, so bars are placed
                    ' in the same frame as the axes.
                    .TopEdge = meta.AxisTop
                    .BottomEdge = meta.AxisBottom
                    .LeftEdge = meta.AxisLeft
                    .RightEdge = meta.AxisRight

                    Dim originX, originY, extendRight, extendBottom As Object
                    originY = -meta.ExtendXLeft
                    extendRight = meta.ExtendXRight
                    extendBottom = 0
                    originX = 0

                    Dim dceiling As Double, dfloor As Double
                    ' Both spans are in pixels; dceiling is the plot height and dfloor is the plot
                    ' width.
                    dceiling = Math.Abs(.TopEdge - .BottomEdge)
                    dfloor = Math.Abs(.RightEdge - .LeftEdge)

                    Dim ddeltaY As Double, ddeltaX As Double

                    ' Both ranges are positive by now, so each delta is pixels per data unit;
                    ' TopEdge 50, BottomEdge 250, YMin -2 and YMax 8 give ddeltaY 200/10 = 20.
                    If yRange > 0 Then ddeltaY = dceiling / yRange Else ddeltaY = 0
                    If xRange > 0 Then ddeltaX = dfloor / xRange Else ddeltaX = 0

                    ' Integer copies of the edges used for the vertical placement of bars.
                    Dim topEdge, bottomEdge As Integer
                    topEdge = .TopEdge
                    bottomEdge = .BottomEdge

                    Dim GroupStart As Integer
                    GroupStart = 1
                    ' With no active groups, only the pooled row 0 of Bins is drawn; otherwise
                    ' rows 1 to NumGroupsActive are drawn and row 0 is skipped.
                    If .NumGroupsActive = 0 Then GroupStart = 0

                    Dim top, bottom, left, right, binSlots, baseLine As Integer, bin, group As Integer

                    Select Case .InteriorLines

                        Case 0

                            ' Each group keeps two slots per bin: slots 1..NumBins hold the bar's
                            ' left x and top y, and slots NumBins+1..2*NumBins hold its right x
                            ' and bottom y, for the outline pass below.
                            binSlots = .NumBins * 2
                            Dim xCoords(,) As Integer, yCoords(,) As Integer
                            ReDim xCoords(.NumGroupsActive, binSlots)
                            ReDim yCoords(.NumGroupsActive, binSlots)

                            For bin = 1 To .NumBins

                                Dim Sort() As Integer, Index() As Integer, sortedIndex As Integer

                                ' Sort and Index are rebuilt for every bin because the paint order
                                ' depends on that bin's heights.
                                ReDim Sort(.NumGroupsActive)
                                ReDim Index(.NumGroupsActive)

                                If GroupStart = 0 Then
                                    Index(0) = 0
                                Else
                                    ' A stack's running totals rise with the group, so stacked bars
                                    ' sort by group, the last first: a group with nothing in the bin
                                    ' (its stack as tall as the one below) stays under that one.
                                    For group = GroupStart To .NumGroupsActive
                                        ' Sort holds Integers, so a height is rounded to whole
                                        ' pixels, and two groups within half a pixel of each other
                                        ' count as equal.
                                        Sort(group) = If(.HistoType = 1, group, .Bins(group, bin).GroupCum * ddeltaY)
                                    Next
                                    ' Fills are painted in the order the sort gives for this bin's
                                    ' bar heights in pixels (proportions are below 1), tallest
                                    ' first, so where bars overlap the later group covers the
                                    ' earlier one.
                                    SortRoutines.ArgSortInts(1, .NumGroupsActive, Sort, Index)
                                End If

                                ' Groups are visited in the sorted order, so with NumGroupsActive
                                ' 0 only group 0 is drawn.
                                For sortedIndex = GroupStart To .NumGroupsActive

                                    group = Index(sortedIndex)

                                    ' A bin edge outside a typed bottom-axis minimum or maximum
                                    ' stands at that axis end, as the typed maximum ends the last bin.
                                    left = CInt(.LeftEdge + (GraphicsHelpers.ClampValue(.Bins(group, bin).Upper, meta.XMin, meta.XMax) - meta.XMin) * ddeltaX)
                                    ' Lower is clamped the same way as Upper; with XMin 0, XMax
                                    ' 10, LeftEdge 100 and ddeltaX 20, a bound of 2.5 maps to x
                                    ' 150 and a bound of 12 to 300.
                                    right = CInt(.LeftEdge + (GraphicsHelpers.ClampValue(.Bins(group, bin).Lower, meta.XMin, meta.XMax) - meta.XMin) * ddeltaX)

                                    Select Case .Faces

                                        Case 0

                                            Select Case .Position

                                                Case 0 'top

                                                    ' Position 0 with Faces 0 hangs the bar down from
                                                    ' the top edge; with ddeltaY 20, a GroupCum of 3
                                                    ' reaches 60 pixels below it.
                                                    top = CInt(topEdge + .Bins(group, bin).GroupCum * ddeltaY)
                                                    bottom = topEdge + 0
                                                    baseLine = topEdge

                                                Case 1 'bottom

                                                    top = bottomEdge - 0
                                                    ' Position 1 grows the bar up from the bottom edge,
                                                    ' and that edge is also the baseline the outline
                                                    ' closes on.
                                                    bottom = CInt(bottomEdge - .Bins(group, bin).GroupCum * ddeltaY)
                                                    baseLine = bottomEdge

                                            End Select

                                        Case 1

                                            Select Case .Position

                                                Case 0 'top

                                                    ' The bar rises from 0, or from the left axis's
                                                    ' minimum at the bottom edge when that lies above
                                                    ' 0; a count below it stays there, as the curves'
                                                    ' points do.
                                                    top = CInt(bottomEdge - (Math.Max(0, meta.YMin) - meta.YMin) * ddeltaY)
                                                    ' With YMin -2, ddeltaY 20 and BottomEdge 250, the
                                                    ' foot lands at 250 - 2*20 = 210 and a GroupCum of 3
                                                    ' reaches 250 - 5*20 = 150.
                                                    bottom = CInt(bottomEdge - (Math.Max(.Bins(group, bin).GroupCum, meta.YMin) - meta.YMin) * ddeltaY)
                                                    baseLine = top

                                                Case 1 'bottom

                                                    top = topEdge + 0
                                                    ' Faces 1 with Position 1 hangs the bar from the top
                                                    ' edge, like Faces 0 with Position 0 but with its
                                                    ' top and bottom the other way round.
                                                    bottom = CInt(topEdge + .Bins(group, bin).GroupCum * ddeltaY)
                                                    baseLine = topEdge

                                            End Select

                                    End Select

                                    ' These four values are what the outline pass reads back, so
                                    ' their slot layout must match its reads.
                                    xCoords(group, bin) = left
                                    yCoords(group, bin) = top
                                    xCoords(group, bin + .NumBins) = right
                                    yCoords(group, bin + .NumBins) = bottom

                                    ' Fills are painted in the sorted order, so each later group
                                    ' paints over the overlap of the ones before it.
                                    If .Histo.ActiveFill Then

                                        Select Case .FillColorSource

                                            Case 0
                                                PlotLayoutHelpers.FillPlotArea(.Histo.FillTransparency, .Histo.Fill, left, right, top, bottom, gr)

                                            Case 1
                                                ' Pooled bars (HistoType 2) take symbol group 1's colours, as below.
                                                fillStyle = AppHelpers.DeepClone(symbols.Group(If(.HistoType = 2, 1, group)).Fill)
                                                ' The fill is cloned before use, so the symbol
                                                ' group's own fill is not shared with the drawing
                                                ' call.
                                                PlotLayoutHelpers.FillPlotArea(.Histo.FillTransparency, fillStyle, left, right, top, bottom, gr)

                                        End Select

                                    End If

                                Next sortedIndex

                            Next bin

                            'CIRCUMFERENCE-CORNERS

                            Dim lastCorner As Integer
                            Dim Corners() As Point
                            Dim cornerCount As Integer
                            ' At most four points per bin are added, since the first bin adds
                            ' three or four and every other bin adds three; NumBins 5 therefore
                            ' needs at most 16 points.
                            cornerCount = .NumBins * 4

                            Dim lastGroup As Integer
                            ' One open polyline is built and drawn per group, from that group's
                            ' stored coordinates.
                            For lastGroup = GroupStart To .NumGroupsActive

                                ' AddPolygonPoint advances this counter before storing, so after
                                ' the bins it holds the last used index.
                                Dim lastCornerIndex As Integer = -1 'first element is 0

                                ' Corners is rebuilt for each group, so points from the previous
                                ' group cannot carry over.
                                ReDim Corners(cornerCount)

                                For bin = 1 To .NumBins

                                    ' The outline takes its left x from the Lower slot and its
                                    ' right x from the Upper slot, the opposite way round from the
                                    ' fill pass's names.
                                    left = xCoords(lastGroup, bin + .NumBins)
                                    right = xCoords(lastGroup, bin)

                                    Select Case .Position
                                        Case 0
                                            Select Case .Faces
                                                Case 0 'front
                                                    ' In each of the four Position and Faces cases, the
                                                    ' height read back is the bar's far end (its
                                                    ' GroupCum level), and top and bottom are set equal
                                                    ' so each bin gives a flat tread.
                                                    top = yCoords(lastGroup, bin)
                                                    bottom = yCoords(lastGroup, bin)
                                                Case 1 'rear
                                                    top = yCoords(lastGroup, bin + .NumBins)
                                                    bottom = yCoords(lastGroup, bin + .NumBins)
                                            End Select
                                        Case 1
                                            Select Case .Faces
                                                Case 0 'front
                                                    top = yCoords(lastGroup, bin + .NumBins)
                                                    bottom = yCoords(lastGroup, bin + .NumBins)
                                                Case 1 'rear
                                                    top = yCoords(lastGroup, bin + .NumBins)
                                                    bottom = yCoords(lastGroup, bin + .NumBins)
                                            End Select
                                    End Select

                                    ' The first bin starts the outline on the baseline and the
                                    ' last bin returns to it. Middle bins first add a vertical
                                    ' step at the previous bin's height. A single bin is both.
                                    Select Case bin
                                        Case 1
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, left, baseLine, Corners)
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, left, top, Corners)
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, right, bottom, Corners)
                                            ' With a single bin, Case 1 matches first, so the
                                            ' point back down to the baseline is added here; Case
                                            ' .NumBins never runs for it.
                                            If bin = .NumBins Then ChartRenderer.AddPolygonPoint(lastCornerIndex, right, baseLine, Corners)
                                        Case .NumBins
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, left, top, Corners)
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, right, bottom, Corners)
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, right, baseLine, Corners)
                                        Case Else
                                            ' lastCorner still holds the previous bin's height, so
                                            ' this point draws the riser at the shared edge before
                                            ' the new tread.
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, left, lastCorner, Corners)
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, left, top, Corners)
                                            ChartRenderer.AddPolygonPoint(lastCornerIndex, right, bottom, Corners)
                                    End Select

                                    ' The height is kept for the next bin's riser; bin 1 never
                                    ' reads it, so a value left by the previous group does no
                                    ' harm.
                                    lastCorner = top
                                Next 'bin

                                ' At least two points are needed to draw a segment.
                                If lastCornerIndex > 0 Then

                                    If .Histo.ActiveLine Then

                                        ' Trimming to the used points keeps DrawClippedPolyline
                                        ' from drawing the unused trailing elements, which would
                                        ' be at (0,0).
                                        ReDim Preserve Corners(lastCornerIndex)

                                        Dim linePen As Pen, lineGroups As Charting2.LineGroupsStructure
                                        ' The line style is cloned so that swapping in a symbol
                                        ' colour for one group does not change .Histo.Line for the
                                        ' next group.
                                        lineGroups = AppHelpers.DeepClone(.Histo.Line)
                                        Select Case .LineColorSource
                                            Case 1
                                                lineGroups.Group(0).Fill = AppHelpers.DeepClone(symbols.Group(If(.HistoType = 2, 1, lastGroup)).Fill)
                                        End Select

                                        ' The pen is created with placeholder settings and is
                                        ' handed to DrawLineSegment along with the line style
                                        ' before it is used.
                                        linePen = New Pen(Color.Black, 1)
                                        PlotHelpers.DrawLineSegment(0, .LeftEdge, .RightEdge, .TopEdge, .BottomEdge, lineGroups, symbols, linePen)
                                        ' The baseline is passed along with the points, so the
                                        ' polyline can be clipped relative to where the bars
                                        ' stand.
                                        PlotHelpers.DrawClippedPolyline(.VertHort, baseLine, lastCornerIndex, Corners, linePen, gr)
                                        ' The pen is disposed for each group after that group's
                                        ' outline, as a new one is made for each.
                                        linePen.Dispose()

                                    End If

                                End If

                            Next 'lastGroup

                        ' Each bin box spans from GroupCumBefore to GroupCum, so the groups stack
                        ' on top of one another in every bin for types 1 and 2.
                        Case 1  'LINES

                            ' Each group's box runs from GroupCumBefore to GroupCum, so unlike the
                            ' fill pass it is a single slab within the stack.
                            For bin = 1 To .NumBins

                                ' Overlaid bars are painted tallest first in each bin, as with
                                ' interior lines off, so a shorter bar is not hidden behind a taller one.
                                Dim Sort(.NumGroupsActive) As Integer, Index() As Integer
                                For group = GroupStart To .NumGroupsActive
                                    ' Overlaid bars (HistoType 0) sort by pixel height; stacked
                                    ' ones sort by -group, which puts no group's slab on top of
                                    ' another since slabs do not overlap.
                                    Sort(group) = If(.HistoType = 0, .Bins(group, bin).GroupCum * ddeltaY, -group)
                                Next
                                SortRoutines.ArgSortInts(1, .NumGroupsActive, Sort, Index)
                                For sortedIndex As Integer = GroupStart To .NumGroupsActive
                                    group = Index(sortedIndex)
                                    ' group2 selects the symbol colours: pooled bars (HistoType 2)
                                    ' always use symbol group 1.
                                    Dim group2 As Integer = group
                                    If .HistoType = 2 Then group2 = 1


                                    ' These are assigned to Integer without CInt, and the implicit
                                    ' conversion rounds the same way, to the nearest even number
                                    ' on a tie.
                                    left = .LeftEdge + (GraphicsHelpers.ClampValue(.Bins(group, bin).Upper, meta.XMin, meta.XMax) - meta.XMin) * ddeltaX
                                    right = .LeftEdge + (GraphicsHelpers.ClampValue(.Bins(group, bin).Lower, meta.XMin, meta.XMax) - meta.XMin) * ddeltaX

                                    Select Case .Faces

                                        Case 0

                                            Select Case .Position

                                                Case 0 'top

                                                    ' Position 0 with Faces 0 hangs the slab from the
                                                    ' top edge, from the previous total down to this
                                                    ' group's total.
                                                    top = topEdge + .Bins(group, bin).GroupCum * ddeltaY
                                                    bottom = topEdge + .Bins(group, bin).GroupCumBefore * ddeltaY

                                                Case 1 'bottom

                                                    top = bottomEdge - .Bins(group, bin).GroupCumBefore * ddeltaY
                                                    bottom = bottomEdge - .Bins(group, bin).GroupCum * ddeltaY

                                            End Select

                                        Case 1

                                            Select Case .Position

                                                Case 0 'top

                                                    ' Both ends are clamped at YMin; with BottomEdge
                                                    ' 250, ddeltaY 20, YMin 0, GroupCumBefore 2 and
                                                    ' GroupCum 5, the slab spans y 210 to 150.
                                                    top = bottomEdge - (Math.Max(.Bins(group, bin).GroupCumBefore, meta.YMin) - meta.YMin) * ddeltaY
                                                    bottom = bottomEdge - (Math.Max(.Bins(group, bin).GroupCum, meta.YMin) - meta.YMin) * ddeltaY

                                                Case 1 'bottom

                                                    ' This branch hangs from the top edge, the same as
                                                    ' Faces 0 with Position 0.
                                                    top = topEdge + .Bins(group, bin).GroupCumBefore * ddeltaY
                                                    bottom = topEdge + .Bins(group, bin).GroupCum * ddeltaY

                                            End Select

                                    End Select


                                    ' The fill comes before the outline, so the outline is drawn
                                    ' on top of its own slab.
                                    If .Histo.ActiveFill Then

                                        Select Case .FillColorSource

                                            Case 0
                                                PlotLayoutHelpers.FillPlotArea(.Histo.FillTransparency, .Histo.Fill, left, right, top, bottom, gr)

                                            Case 1
                                                ' The symbol fill is cloned so the shared symbol
                                                ' style is not handed to the drawing call.
                                                fillStyle = AppHelpers.DeepClone(symbols.Group(group2).Fill)
                                                PlotLayoutHelpers.FillPlotArea(.Histo.FillTransparency, fillStyle, left, right, top, bottom, gr)

                                        End Select

                                    End If


                                    ' A group with nothing in the bin above its foot (0, the stack below or the
                                    ' axis minimum) gets no outline, as the outline pass above draws none along the base.
                                    If .Histo.ActiveLine AndAlso .Bins(group, bin).GroupCum > Math.Max(.Bins(group, bin).GroupCumBefore, meta.YMin) Then

                                        Dim LineStyleID As Integer
                                        ' The frame side from the current orientation, position
                                        ' and faces is passed to DrawSymbolShape with the box.
                                        LineStyleID = ChartRenderer.GetFrameSide(.VertHort, .Position, .Faces)

                                        Select Case .LineColorSource

                                            Case 0

                                                ' The transparency always comes from .Histo.Line
                                                ' group 0, even when the colour comes from a symbol
                                                ' group.
                                                PlotLayoutHelpers.DrawSymbolShape(.Histo.Line.Group(0).Transparency, .Histo.Line, left, right, top, bottom, LineStyleID, gr)

                                            Case 1

                                                ' The line style is cloned before its colour is
                                                ' replaced, so .Histo.Line keeps its own fill for
                                                ' later groups.
                                                lineStyle = AppHelpers.DeepClone(.Histo.Line)
                                                lineStyle.Group(0).Fill = AppHelpers.DeepClone(symbols.Group(group2).Fill)
                                                PlotLayoutHelpers.DrawSymbolShape(.Histo.Line.Group(0).Transparency, lineStyle, left, right, top, bottom, LineStyleID, gr)


                                        End Select

                                    End If

                                Next 'group

                            Next 'bin

                    End Select

            End Select

        End With

    End Sub

    ''' <summary>
    ''' The limits and the scatter input are both passed ByRef; only the scatter input is written
    ''' to.
    ''' </summary>
    Public Sub PopulateScatterPlot(ByRef limits As Charting2.DataLimitsType, ByRef scatterIn As Charting2.ScatterPlotInType)
        Dim group, Point As Integer
        Dim x, y As Double
        Dim row As Integer
        With limits 'DataLimits
            With scatterIn.SPL
                .NumGroups = limits.NumGroups
                ' Rows are numbered from 1, so the ReDim leaves element 0 unused; 3 groups of 4
                ' points give rows 1 to 12.
                .NumRows = limits.NumGroups * limits.NumPointsPerGroup
                ReDim scatterIn.XYData(.NumRows)
            End With
            ' These two locals hold the X lower and upper limits, whatever their names say, and
            ' the same pair is passed to every ComputeAxisStep call.
            x = limits.XMin
            y = limits.XMax
            Dim IntsOnly As Integer = limits.XIntsOnly

            ' GroupName is also indexed from 1, matching the group numbers stored in the rows.
            ReDim scatterIn.SPL.GroupName(limits.NumGroups)
            row = 0

            For group = 1 To limits.NumGroups

                ' Each name is a resource string followed by the group number.
                scatterIn.SPL.GroupName(group) = StringTable5.GetResourceId(72598) & group.ToString

                For Point = 1 To limits.NumPointsPerGroup

                    ' row runs on across groups, so group 2 of 4-point groups fills rows 5 to 8;
                    ' zero groups or zero points leave every row empty.
                    row = row + 1

                    With scatterIn.XYData(row)
                        .Group = group
                        ' Only Group and X are set here; nothing in this method writes a Y value.
                        .X = AxisTextDrawing.ComputeAxisStep(x, y, IntsOnly)
                    End With

                Next 'Point

            Next 'group
        End With

    End Sub

End Module
End Namespace
