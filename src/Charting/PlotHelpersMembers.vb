Namespace Charting
Partial Module PlotHelpers
    ''' <summary>
    ''' Prefix of the tick mark dialog's title. Its text is not in the sources, so it stays unset.
    ''' </summary>
    Public HIDDEN_LABEL As String

    ''' <summary>
    ''' Corners of a regular polygon of radius around (centerX, centerY), the first at startAngle
    ''' degrees (counterclockwise from the right, Y pointing down), in coords(0 To corners - 1).
    ''' </summary>
    Public Sub ComputePolygonPoints(ByVal corners As Integer, ByVal startAngle As Single, ByVal radius As Single, ByVal centerX As Single, ByVal centerY As Single, ByRef coords() As Drawing.PointF)
        ReDim coords(corners - 1)
        For k As Integer = 0 To corners - 1
            Dim angle As Double = startAngle + k * 360.0# / corners
            coords(k) = New Drawing.PointF(CSng(centerX + radius * GraphicsHelpers.CosDegrees(angle)), CSng(centerY - radius * GraphicsHelpers.SinDegrees(angle)))
        Next
    End Sub

    ''' <summary>
    ''' Joins the points (xValues(k), yValues(k)), k = 0 To count, given in axis units, with the
    ''' line format of group. A segment reaching out of the axis box is cut at its edge (ClipSegmentIntersections), as the
    ''' regression line is (DrawRegressionLine). A curve is drawn as one line over
    ''' each stretch within the box (HistogramLayout.DrawPolyline), so its dashes run on past its points and its arrows
    ''' stand at the stretch's ends; byPiece draws each segment with arrows of its own.
    ''' </summary>
    Public Sub DrawConfidenceLine(ByVal symbolCode As Integer, ByVal count As Integer, ByVal group As Integer, ByVal xValues() As Double, ByVal yValues() As Double, ByVal lines As ChartStructures.LineGroupsStructure, ByVal meta As ChartStructures.MetaType, ByVal symbols As ChartStructures.SymbolGroupsStructure, ByRef graphics As Drawing.Graphics, Optional ByVal byPiece As Boolean = False)
        Dim x1, y1, x2, y2, visible, clipX1, clipY1, clipX2, clipY2 As Integer, run As New List(Of Drawing.Point)
        lines.Grp = group
        For k As Integer = 1 To count
            x1 = CInt(xValues(k - 1) * meta.SlopeX + meta.InterceptX) : y1 = CInt(yValues(k - 1) * meta.SlopeY + meta.InterceptY)
            x2 = CInt(xValues(k) * meta.SlopeX + meta.InterceptX) : y2 = CInt(yValues(k) * meta.SlopeY + meta.InterceptY)
            PlotHelpers.ClipSegmentIntersections(x1, y1, x2, y2, meta.AxisLeft, meta.AxisTop, meta.AxisRight, meta.AxisBottom, visible, clipX1, clipY1, clipX2, clipY2)
            ' A piece cut down to a point (the curve touching the edge from outside) adds nothing.
            Dim within As Boolean = visible = 1 And (clipX1 <> clipX2 Or clipY1 <> clipY2 Or (x1 = x2 And y1 = y2))
            If within And byPiece Then
                PlotHelpers2.DrawLineSegment(If(symbolCode = 0, 2, symbolCode), clipX1, clipY1, clipX2, clipY2, lines, symbols, graphics)
            ElseIf within Then
                If run.Count = 0 Then run.Add(New Drawing.Point(clipX1, clipY1))
                run.Add(New Drawing.Point(clipX2, clipY2))
            End If
            ' A stretch ends where the curve leaves the box.
            If run.Count > 0 And (Not within Or k = count Or clipX2 <> x2 Or clipY2 <> y2) Then HistogramLayout.DrawPolyline(run.ToArray(), lines, graphics, symbols) : run.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Draws one part of an axis (AxisTextDrawing.FT: 4/7 the line, 6/9 the major and minor tick
    ''' marks, 2/3 the major and minor grid lines). Part -1 draws nothing: it records from meta
    ''' where the axis lies, Begin to EndPt along it and Level1 across (at its crossing value of
    ''' the other axis, now that meta's slopes are set; the layout ran before them), and Level2,
    ''' where its reference labels go (PlotLayoutHelpers.DrawAxisLabels), past the outside tick
    ''' marks, the half of the axis line's width that lies outside and the labels' margin on the
    ''' axis's side, as the layout leaves them room: MarginBelow above and left of the box,
    ''' MarginAbove below and right of it (LayoutTextLine puts MarginAbove above or left of a text).
    ''' </summary>
    Public Sub DrawAxisPart(ByVal part As Integer, ByRef axis As ChartStructures.AxisParmsType, ByVal symbols As ChartStructures.SymbolGroupsStructure, ByVal meta As ChartStructures.MetaType, ByRef gr As Drawing.Graphics)
        Dim horizontal As Boolean = axis.WhichAxis = CodeTables.Axis.TOP Or axis.WhichAxis = CodeTables.Axis.BOTTOM
        Dim outward As Integer = If(axis.WhichAxis = CodeTables.Axis.TOP Or axis.WhichAxis = CodeTables.Axis.LEFT, -1, 1)
        Select Case part
            Case -1
                Select Case axis.WhichAxis
                    Case CodeTables.Axis.TOP : axis.Level1 = PlotLayoutHelpers.ComputeExactAxisPosition(axis.CrossesAxis, CInt(axis.ScaleOpposite), CInt(axis.LogBaseIdOpposite), meta.AxisLineTop, meta.AxisLineBottom, meta.InterceptY, meta.SlopeY)
                    Case CodeTables.Axis.BOTTOM : axis.Level1 = PlotLayoutHelpers.ComputeExactAxisPosition(axis.CrossesAxis, CInt(axis.ScaleOpposite), CInt(axis.LogBaseIdOpposite), meta.AxisLineBottom, meta.AxisLineTop, meta.InterceptY, meta.SlopeY)
                    Case CodeTables.Axis.LEFT : axis.Level1 = PlotLayoutHelpers.ComputeExactAxisPosition(axis.CrossesAxis, CInt(axis.ScaleOpposite), CInt(axis.LogBaseIdOpposite), meta.AxisLineLeft, meta.AxisLineRight, meta.InterceptX, meta.SlopeX)
                    Case CodeTables.Axis.RIGHT : axis.Level1 = PlotLayoutHelpers.ComputeExactAxisPosition(axis.CrossesAxis, CInt(axis.ScaleOpposite), CInt(axis.LogBaseIdOpposite), meta.AxisLineRight, meta.AxisLineLeft, meta.InterceptX, meta.SlopeX)
                End Select
                If horizontal Then
                    axis.Begin = meta.AxisLineLeft : axis.EndPt = meta.AxisLineRight
                Else
                    axis.Begin = meta.AxisLineTop : axis.EndPt = meta.AxisLineBottom
                End If
                axis.Level2 = axis.Level1 + outward * (Math.Max(GraphicsHelpers.GetTickmarkLength(axis.TickMajor), GraphicsHelpers.GetTickmarkLength(axis.TickMinor)) + HalfLineWidth(axis) + CInt(If(outward < 0, axis.Ref.Label.MarginBelow, axis.Ref.Label.MarginAbove)))
            Case AxisTextDrawing.FT.Axis_Line, AxisTextDrawing.FT.Axis_Left_Line
                If horizontal Then
                    PlotHelpers2.DrawLineWithEnds(2, axis.Begin, axis.Level1, axis.EndPt, axis.Level1, axis.Line, axis.LineAddEnds, symbols, gr)
                Else
                    PlotHelpers2.DrawLineWithEnds(2, axis.Level1, axis.Begin, axis.Level1, axis.EndPt, axis.Line, axis.LineAddEnds, symbols, gr)
                End If
            Case AxisTextDrawing.FT.Axis_Major_Tick_Marks, AxisTextDrawing.FT.Axis_Left_Major_Tick_Marks
                For k As Integer = 1 To axis.Ref.MajorCount
                    DrawTick(axis, axis.TickMajor, axis.Ref.RefValue(k), horizontal, outward, gr)
                Next
                For k As Integer = 1 To axis.Ref.NumMinorValues
                    DrawTick(axis, axis.TickMinor, axis.Ref.MinorValue(k), horizontal, outward, gr)
                Next
            Case AxisTextDrawing.FT.Axis_Grid_Lines, AxisTextDrawing.FT.Axis_Left_Major_Grid_Lines
                If axis.GridMajor.Active <> 0 Then
                    For k As Integer = 1 To axis.Ref.MajorCount
                        DrawGridLine(axis, axis.GridMajor, axis.Ref.RefValue(k), horizontal, symbols, meta, gr)
                    Next
                End If
                If axis.GridMinor.Active <> 0 Then
                    For k As Integer = 1 To axis.Ref.NumMinorValues
                        DrawGridLine(axis, axis.GridMinor, axis.Ref.MinorValue(k), horizontal, symbols, meta, gr)
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The half of a shown axis line's width that lies on either side of its middle: the labels' position and the
    ''' ticks' length both count it.
    ''' </summary>
    Private Function HalfLineWidth(ByVal axis As ChartStructures.AxisParmsType) As Integer
        Return If(axis.Line.Active <> 0, axis.Line.Group(0).Style.Width \ 2, 0)
    End Function

    ''' <summary>
    ''' One tick mark at value: Length long past the half of the axis line's width on its side (the
    ''' layout keeps the outside ticks' room past it), Width wide; Position 0 outside the axis line,
    ''' 1 inside, 2 across it. AxisFill 0 (the dialog's Auto) takes the axis line's fill and
    ''' transparency, as the tick mark dialog's preview (PlotHelpers.5) does; other values the
    ''' tick's own fill.
    ''' </summary>
    Private Sub DrawTick(ByVal axis As ChartStructures.AxisParmsType, ByVal tick As ChartStructures.TickmarkStructure, ByVal value As Double, ByVal horizontal As Boolean, ByVal outward As Integer, ByRef gr As Drawing.Graphics)
        If tick.Active = 0 Then Exit Sub
        Dim along As Integer = CInt(value * axis.Slope + axis.Intercept)
        If Not AxisTextDrawing.IsWithinBounds(along, axis.Begin, axis.EndPt) Then Exit Sub
        Dim halfLine As Integer = HalfLineWidth(axis)
        Dim outside As Integer = If(tick.Position = 1, 0, CInt(tick.Length) + halfLine)
        Dim inside As Integer = If(tick.Position = 0, 0, CInt(tick.Length) + halfLine)
        Dim fill As ChartStructures.FillStructure = tick.TickFill
        If tick.AxisFill = 0 Then fill = axis.Line.Group(0).Fill : tick.Transparency = axis.Line.Group(0).Transparency
        Dim halfWidth As Integer = Math.Max(tick.Width, 1) \ 2
        ' The tick covers the pixels from its one end to the other, both taken, on either side of the axis line.
        Dim across1 As Integer = axis.Level1 - If(outward < 0, outside, inside), across2 As Integer = axis.Level1 + If(outward < 0, inside, outside) + 1
        If horizontal Then
            PlotLayoutHelpers.FillPlotArea(CInt(tick.Transparency), fill, along - halfWidth, along - halfWidth + Math.Max(tick.Width, 1), across1, across2, gr)
        Else
            PlotLayoutHelpers.FillPlotArea(CInt(tick.Transparency), fill, across1, across2, along - halfWidth, along - halfWidth + Math.Max(tick.Width, 1), gr)
        End If
    End Sub

    ''' <summary>
    ''' A grid line at value across the data box and the axes' extensions beside it (the box the
    ''' interior fill covers), perpendicular to the axis, stretched by the grid's extensions
    ''' (DrawLineWithEnds).
    ''' </summary>
    Private Sub DrawGridLine(ByVal axis As ChartStructures.AxisParmsType, ByVal grid As ChartStructures.GridParmsType, ByVal value As Double, ByVal horizontal As Boolean, ByVal symbols As ChartStructures.SymbolGroupsStructure, ByVal meta As ChartStructures.MetaType, ByRef gr As Drawing.Graphics)
        Dim along As Integer = CInt(value * axis.Slope + axis.Intercept)
        If Not AxisTextDrawing.IsWithinBounds(along, axis.Begin, axis.EndPt) Then Exit Sub
        If horizontal Then
            PlotHelpers2.DrawLineWithEnds(2, along, meta.AxisTop - meta.ExtendYBottom, along, meta.AxisBottom + meta.ExtendYTop, grid.Line, grid.LineAddEnds, symbols, gr)
        Else
            PlotHelpers2.DrawLineWithEnds(2, meta.AxisLeft - meta.ExtendXLeft, along, meta.AxisRight + meta.ExtendXRight, along, grid.Line, grid.LineAddEnds, symbols, gr)
        End If
    End Sub

    ''' <summary>
    ''' Draws one step of the scatter plot (a TotalFunctions value) for the points plot(1 To
    ''' UBound), whose X and Y are data values (put in axis units by the top and left axes'
    ''' scales here) and whose Group runs from 1 to PD.NumGroups:
    ''' the symbols, the lines joining each group's points in x order, the per-group least-squares
    ''' line with its residuals and confidence limits, the group mean lines, the polynomial,
    ''' LOWESS, running-median and spline curves, the data lines, bars and tick marks along the
    ''' axes, and the sunflower cells.
    ''' </summary>
    Public Sub Render(ByVal stepCode As Integer, ByVal plot() As ChartStructures.PlotArrayType, ByRef sp As ChartStructures.ScatterPlotType, ByRef gr As Drawing.Graphics, ByVal worker As System.ComponentModel.BackgroundWorker)
        Dim numGroups As Integer = Math.Max(sp.PD.NumGroups, 1)
        If stepCode = TotalFunctions.SUN_GRAPH Then DrawSunflowers(plot, sp, gr) : Exit Sub
        For group As Integer = 1 To numGroups
            If worker IsNot Nothing AndAlso worker.CancellationPending Then Exit Sub
            Dim n As Integer = 0, xs(UBound(plot)) As Double, ys(UBound(plot)) As Double
            For k As Integer = 1 To UBound(plot)
                If Math.Max(CInt(plot(k).Group), 1) = group Then
                    n += 1 : xs(n) = AxisTextDrawing.ConvertToScaledValue(plot(k).X, sp.AxisTop.Scale, sp.AxisTop.LogBaseId) : ys(n) = AxisTextDrawing.ConvertToScaledValue(plot(k).Y, sp.AxisLeft.Scale, sp.AxisLeft.LogBaseId)
                End If
            Next
            If n = 0 Then Continue For
            ' With fewer than two points no line is fitted (UpdateRegressionStatistics), so a group of
            ' one point gets no regression or residual lines.
            If n < 2 And (stepCode = TotalFunctions.Regression_Line Or stepCode = TotalFunctions.Residual_Line) Then Continue For
            ReDim Preserve xs(n) : ReDim Preserve ys(n)
            Dim stats As ChartStructures.GroupStatistics = Nothing, dataSet As ChartStructures.PlotDataSet = Nothing
            stats.LineType = ChartStructures.Def.Lines.Normal
            stats.OriginX = xs(1) : stats.OriginY = ys(1)
            For k As Integer = 1 To n
                Dim dx As Double = xs(k) - stats.OriginX, dy As Double = ys(k) - stats.OriginY
                stats.Count += 1 : stats.SumX += dx : stats.SumY += dy
                stats.SumXX += dx * dx : stats.SumXY += dx * dy : stats.SumYY += dy * dy
            Next
            UpdateRegressionStatistics(stats, dataSet)
            Dim xOut() As Double = Nothing, yOut() As Double = Nothing, count As Integer = 0, errorCode As Integer = 0
            Select Case stepCode
                Case TotalFunctions.Poly_Data_Point
                    For k As Integer = 1 To n
                        DrawSymbol(sp.Symbols.Group(group), CSng(xs(k) * sp.Meta.SlopeX + sp.Meta.InterceptX), CSng(ys(k) * sp.Meta.SlopeY + sp.Meta.InterceptY), gr)
                    Next
                Case TotalFunctions.Connect_Points
                    SortByX(n, xs, ys)
                    DrawDataLine(n, xs, ys, sp.ConnLine.Line, group, sp, gr, True)
                Case TotalFunctions.Regression_Line
                    DrawRegressionLine(group, gr, stats, sp)
                Case TotalFunctions.Residual_Line
                    sp.ResidLine.Line.Grp = group
                    ' A residual ends on the regression line, which DrawRegressionLine cuts at the left axis's limits.
                    For k As Integer = 1 To n
                        Dim px As Integer = CInt(xs(k) * sp.Meta.SlopeX + sp.Meta.InterceptX)
                        PlotHelpers2.DrawLineWithEnds(2, px, CInt(ys(k) * sp.Meta.SlopeY + sp.Meta.InterceptY), px, CInt(GraphicsHelpers.ClampValue(stats.Intercept + stats.Slope * xs(k), sp.AxisLeft.Ref.Minimum, sp.AxisLeft.Ref.Maximum) * sp.Meta.SlopeY + sp.Meta.InterceptY), sp.ResidLine.Line, sp.ResidLine.LineAddEnds, sp.Symbols, gr)
                    Next
                Case TotalFunctions.Class_Mean
                    DrawConfidenceBands(0, group, stats, gr, sp)
                Case TotalFunctions.Class_Individual
                    DrawConfidenceBands(1, group, stats, gr, sp)
                Case TotalFunctions.Mean_Line_Vertical, TotalFunctions.Mean_Line_Horiz
                    stats.Major = stats.SumX + stats.Count * stats.OriginX : stats.Minor = stats.SumY + stats.Count * stats.OriginY : stats.OnOff = stats.Count
                    If stepCode = TotalFunctions.Mean_Line_Vertical Then DrawGridLine(1, group, stats, sp.MeanLineVert, sp.Meta, sp.AxisLeft, sp.Symbols, gr) Else DrawGridLine(0, group, stats, sp.MeanLineHort, sp.Meta, sp.AxisTop, sp.Symbols, gr)
                Case TotalFunctions.Polygon
                    PlotMath.ComputeRegressionCurve(n, sp.Poly, sp.AxisTop.Ref.Minimum, sp.AxisTop.Ref.Maximum, xs, ys, xOut, yOut, errorCode)
                    If errorCode = 0 Then DrawDataLine(CInt(sp.Poly.NumCalcs), xOut, yOut, sp.Poly.Line, group, sp, gr)
                Case TotalFunctions.LOWESS
                    If n < 3 Then Continue For
                    Dim fit As ChartHelpers.FitContext = Nothing
                    fit.NumPoints = n : fit.Degree = CInt(sp.Lowess.Option1) : fit.SpanFraction = sp.Lowess.Option2 / 100
                    fit.RobustIterations = CInt(sp.Lowess.Option3) : fit.NumOutput = CInt(sp.Lowess.NumCalcs)
                    fit.XMin = xs.Skip(1).Min() : fit.XMax = xs.Skip(1).Max()
                    PlotMath.BuildFitSamples(fit, xs, ys, xOut, yOut, count)
                    DrawDataLine(Math.Max(CInt(sp.Lowess.NumCalcs), 2), xOut, yOut, sp.Lowess.Line, group, sp, gr)
                Case TotalFunctions.Med_Smooth
                    PlotMath.SmoothSeries(n, CInt(sp.MedSmooth.Option1), xs, ys, xOut, yOut, errorCode)
                    If errorCode = 0 Then DrawDataLine(n, xOut, yOut, sp.MedSmooth.Line, group, sp, gr)
                Case TotalFunctions.SPLINE
                    PlotMath.GroupPointsByX(n, CInt(sp.Spline.NumCalcs), CInt(sp.Spline.Option1), xs, ys, xOut, yOut, errorCode)
                    If errorCode = 0 Then DrawDataLine(CInt(sp.Spline.NumCalcs), xOut, yOut, sp.Spline.Line, group, sp, gr)
                Case TotalFunctions.Data_Line
                    For k As Integer = 1 To n
                        Dim px As Integer = CInt(xs(k) * sp.Meta.SlopeX + sp.Meta.InterceptX), py As Integer = CInt(ys(k) * sp.Meta.SlopeY + sp.Meta.InterceptY)
                        DrawDropLine(sp.DataLineBottom, group, px, py, px, sp.AxisBottom.Level1, sp, gr)
                        DrawDropLine(sp.DataLineTop, group, px, py, px, sp.AxisTop.Level1, sp, gr)
                        DrawDropLine(sp.DataLineLeft, group, px, py, sp.AxisLeft.Level1, py, sp, gr)
                        DrawDropLine(sp.DataLineRight, group, px, py, sp.AxisRight.Level1, py, sp, gr)
                    Next
                Case TotalFunctions.Data_Bars
                    For k As Integer = 1 To n
                        Dim px As Integer = CInt(xs(k) * sp.Meta.SlopeX + sp.Meta.InterceptX), py As Integer = CInt(ys(k) * sp.Meta.SlopeY + sp.Meta.InterceptY)
                        DrawDataBar(sp.DataBarBottom, px, py, sp.Meta.AxisBottom, True, sp.Symbols.Group(group).Fill, gr)
                        DrawDataBar(sp.DataBarTop, px, py, sp.Meta.AxisTop, True, sp.Symbols.Group(group).Fill, gr)
                        DrawDataBar(sp.DataBarLeft, py, px, sp.Meta.AxisLeft, False, sp.Symbols.Group(group).Fill, gr)
                        DrawDataBar(sp.DataBarRight, py, px, sp.Meta.AxisRight, False, sp.Symbols.Group(group).Fill, gr)
                    Next
                Case TotalFunctions.Data_Tick
                    For k As Integer = 1 To n
                        DrawDataTick(sp.DataTickBottom, sp.AxisBottom.Line, xs(k) * sp.Meta.SlopeX + sp.Meta.InterceptX, sp.Meta.AxisBottom, 1, True, gr)
                        DrawDataTick(sp.DataTickTop, sp.AxisTop.Line, xs(k) * sp.Meta.SlopeX + sp.Meta.InterceptX, sp.Meta.AxisTop, -1, True, gr)
                        DrawDataTick(sp.DataTickLeft, sp.AxisLeft.Line, ys(k) * sp.Meta.SlopeY + sp.Meta.InterceptY, sp.Meta.AxisLeft, -1, False, gr)
                        DrawDataTick(sp.DataTickRight, sp.AxisRight.Line, ys(k) * sp.Meta.SlopeY + sp.Meta.InterceptY, sp.Meta.AxisRight, 1, False, gr)
                    Next
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Puts (xs(k), ys(k)), k = 1 To n, in x order; points of equal x keep their data order
    ''' (OrderBy is stable, where Array.Sort may reorder ties from 17 points on).
    ''' </summary>
    Private Sub SortByX(ByVal n As Integer, ByRef xs() As Double, ByRef ys() As Double)
        Dim keys() As Double = xs, values() As Double = ys
        Dim rows() As Integer = Enumerable.Range(1, n).OrderBy(Function(k) keys(k)).ToArray()
        xs = {0.0}.Concat(rows.Select(Function(k) keys(k))).ToArray() : ys = {0.0}.Concat(rows.Select(Function(k) values(k))).ToArray()
    End Sub

    ''' <summary>
    ''' Joins (xs(k), ys(k)), k = 1 To n, in axis units, with the line format of group, each piece
    ''' in its own direction (code 16), also a vertical one between points of equal x: a connecting line (byPiece) piece
    ''' by piece, a fitted curve as one line.
    ''' </summary>
    Private Sub DrawDataLine(ByVal n As Integer, ByVal xs() As Double, ByVal ys() As Double, ByVal lines As ChartStructures.LineGroupsStructure, ByVal group As Integer, ByRef sp As ChartStructures.ScatterPlotType, ByRef gr As Drawing.Graphics, Optional ByVal byPiece As Boolean = False)
        Dim x(n - 1) As Double, y(n - 1) As Double
        Array.Copy(xs, 1, x, 0, n) : Array.Copy(ys, 1, y, 0, n)
        DrawConfidenceLine(16, n - 1, group, x, y, lines, sp.Meta, sp.Symbols, gr, byPiece)
    End Sub

    ''' <summary>
    ''' A line from a point to an axis line (Level1, where the axis crosses), in the line format of group and stretched by its extensions
    ''' (DrawLineWithEnds), when the line is active.
    ''' </summary>
    Private Sub DrawDropLine(ByVal line As ChartStructures.LineType, ByVal group As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByRef sp As ChartStructures.ScatterPlotType, ByRef gr As Drawing.Graphics)
        If line.Active = 0 Then Exit Sub
        line.Line.Grp = group
        PlotHelpers2.DrawLineWithEnds(2, x1, y1, x2, y2, line.Line, line.LineAddEnds, sp.Symbols, gr)
    End Sub

    ''' <summary>
    ''' A bar Width wide from an axis edge to a point: across is the bar's centre along the axis,
    ''' reach the point's pixel across it. FillType 1 leaves the bar unfilled and FillType 2 (the bars
    ''' dialog's choice that follows the fill colours) fills it with groupFill, its group's symbol fill.
    ''' </summary>
    Private Sub DrawDataBar(ByVal bar As ChartStructures.BarType, ByVal across As Integer, ByVal reach As Integer, ByVal edge As Integer, ByVal horizontal As Boolean, ByVal groupFill As ChartStructures.FillStructure, ByRef gr As Drawing.Graphics)
        If bar.Active = 0 Then Exit Sub
        Dim half As Integer = Math.Max(bar.Width, 1) \ 2
        Dim left As Integer = If(horizontal, across - half, Math.Min(edge, reach)), right As Integer = If(horizontal, across - half + Math.Max(bar.Width, 1), Math.Max(edge, reach))
        Dim top As Integer = If(horizontal, Math.Min(edge, reach), across - half), bottom As Integer = If(horizontal, Math.Max(edge, reach), across - half + Math.Max(bar.Width, 1))
        If bar.FillType <> 1 Then PlotLayoutHelpers.FillPlotArea(bar.FillTransparency, If(bar.FillType = 2, groupFill, bar.Fill), left, right, top, bottom, gr)
        If bar.BorderWidth > 0 Then
            Using borderPen As New Drawing.Pen(Drawing.Color.FromArgb(AxisTextDrawing.TransparencyToAlpha(bar.BorderColorTransparency), Drawing.Color.FromArgb(bar.BorderColor)), bar.BorderWidth)
                gr.DrawRectangle(borderPen, left, top, right - left, bottom - top)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Sunflower plot: the axis box is cut into NumXBins by NumYBins cells; a cell holding points
    ''' gets a dot at its centre and, for more than one point, one petal per point (at most
    ''' MaxPetals) spread evenly around it, in the sunflower line format.
    ''' </summary>
    Private Sub DrawSunflowers(ByVal plot() As ChartStructures.PlotArrayType, ByRef sp As ChartStructures.ScatterPlotType, ByRef gr As Drawing.Graphics)
        Dim cols As Integer = Math.Max(sp.Sun.NumXBins, 1), rows As Integer = Math.Max(sp.Sun.NumYBins, 1)
        Dim counts(cols, rows) As Integer
        Dim cellWidth As Double = (sp.Meta.AxisRight - sp.Meta.AxisLeft) / cols, cellHeight As Double = (sp.Meta.AxisBottom - sp.Meta.AxisTop) / rows
        If cellWidth <= 0 Or cellHeight <= 0 Then Exit Sub
        For k As Integer = 1 To UBound(plot)
            Dim col As Integer = CInt(Math.Floor((AxisTextDrawing.ConvertToScaledValue(plot(k).X, sp.AxisTop.Scale, sp.AxisTop.LogBaseId) * sp.Meta.SlopeX + sp.Meta.InterceptX - sp.Meta.AxisLeft) / cellWidth))
            Dim row As Integer = CInt(Math.Floor((AxisTextDrawing.ConvertToScaledValue(plot(k).Y, sp.AxisLeft.Scale, sp.AxisLeft.LogBaseId) * sp.Meta.SlopeY + sp.Meta.InterceptY - sp.Meta.AxisTop) / cellHeight))
            counts(Math.Min(Math.Max(col, 0), cols - 1), Math.Min(Math.Max(row, 0), rows - 1)) += 1
        Next
        Dim petal As Double = 0.4 * Math.Min(cellWidth, cellHeight)
        For col As Integer = 0 To cols - 1
            For row As Integer = 0 To rows - 1
                If counts(col, row) = 0 Then Continue For
                Dim cx As Integer = CInt(sp.Meta.AxisLeft + (col + 0.5) * cellWidth), cy As Integer = CInt(sp.Meta.AxisTop + (row + 0.5) * cellHeight)
                Dim petals As Integer = If(counts(col, row) = 1, 0, Math.Min(counts(col, row), Math.Max(sp.Sun.MaxPetals, 1)))
                PlotHelpers2.DrawLineSegment(2, cx - 1, cy, cx + 1, cy, sp.Sun.Line, sp.Symbols, gr)
                For p As Integer = 0 To petals - 1
                    Dim angle As Double = 90 + p * 360.0# / petals
                    ' Code 16 keeps each petal's direction, from the centre out, whichever way it points.
                    PlotHelpers2.DrawLineSegment(16, cx, cy, CInt(cx + petal * GraphicsHelpers.CosDegrees(angle)), CInt(cy - petal * GraphicsHelpers.SinDegrees(angle)), sp.Sun.Line, sp.Symbols, gr)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' A data tick mark at pixel position along one axis, reaching Length from the axis edge
    ''' into the plot (outward -1 for the top and left edges). AxisFill 0 (Auto) takes the fill of
    ''' that axis's line, as the tick mark dialog's preview does; other values the tick's own fill.
    ''' </summary>
    Private Sub DrawDataTick(ByVal tick As ChartStructures.TickmarkStructure, ByVal axisLine As ChartStructures.LineGroupsStructure, ByVal along As Double, ByVal edge As Integer, ByVal outward As Integer, ByVal horizontal As Boolean, ByRef gr As Drawing.Graphics)
        If tick.Active = 0 Then Exit Sub
        If tick.AxisFill = 0 Then tick.TickFill = axisLine.Group(0).Fill : tick.Transparency = axisLine.Group(0).Transparency
        Dim width As Integer = Math.Max(tick.Width, 1), start As Integer = CInt(along) - width \ 2
        ' The tick covers the pixels from the edge to its end, both taken.
        Dim near As Integer = Math.Min(edge, edge - outward * CInt(tick.Length)), far As Integer = Math.Max(edge, edge - outward * CInt(tick.Length)) + 1
        If horizontal Then
            PlotLayoutHelpers.FillPlotArea(CInt(tick.Transparency), tick.TickFill, start, start + width, near, far, gr)
        Else
            PlotLayoutHelpers.FillPlotArea(CInt(tick.Transparency), tick.TickFill, near, far, start, start + width, gr)
        End If
    End Sub
End Module
End Namespace
