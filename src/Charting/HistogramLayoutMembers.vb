Namespace Charting
Partial Module HistogramLayout
    ''' <summary>
    ''' Draws each group's density trace (ComputeDensityTrace, in bar units) over the bars: the
    ''' rows it fills, 1 to NumGroups (0 when there are no groups), whatever the bars pool.
    ''' </summary>
    Public Sub DrawDensityTrace(ByVal lineFill As LineFillType, ByVal histo As HistoParmsType, ByVal meta As Charting2.MetaType, ByVal trace As Charting2.DensityTraceType, ByRef gr As Graphics)
        If trace.TraceDone = 0 Then Exit Sub
        For group As Integer = If(histo.NumGroups = 0, 0, 1) To histo.NumGroups
            Dim xs(trace.NumDensities) As Double, ys(trace.NumDensities) As Double
            For pt As Integer = 1 To trace.NumDensities
                xs(pt) = trace.XY(group, pt).Values : ys(pt) = trace.XY(group, pt).Partner
            Next
            DrawCurve(lineFill, meta, trace.NumDensities, xs, ys, gr)
        Next
    End Sub

    ''' <summary>
    ''' Joins each group's bin midpoints at the heights of their counts; a midpoint past the axis
    ''' maximum (a last bin cut by a typed maximum) stands at the axis end, where its bar ends, and
    ''' one before a typed minimum at the axis start, where its bar starts.
    ''' </summary>
    Public Sub DrawFreqPolygon(ByVal lineFill As LineFillType, ByVal histo As HistoParmsType, ByVal meta As Charting2.MetaType, ByRef gr As Graphics)
        If histo.N < 1 Or histo.NumBins < 1 Then Exit Sub
        For group As Integer = If(histo.NumGroupsActive = 0, 0, 1) To histo.NumGroupsActive
            Dim xs(histo.NumBins) As Double, ys(histo.NumBins) As Double
            For bin As Integer = 1 To histo.NumBins
                xs(bin) = GraphicsHelpers.ClampValue(histo.Bins(group, bin).Midpoint, meta.XMin, meta.XMax) : ys(bin) = histo.Bins(group, bin).Count
            Next
            DrawCurve(lineFill, meta, histo.NumBins, xs, ys, gr)
        Next
    End Sub

    ''' <summary>
    ''' Draws for each group the normal curve of its mean and standard deviation, scaled to its
    ''' count (in the bars' scale, TotalCount times ScaleFactor) times the bin width so that it
    ''' matches the bars, at NumCalcs points across the axis; its peak is MaxNormal's.
    ''' </summary>
    Public Sub DrawNormalCurve(ByVal lineFill As LineFillType, ByVal histo As HistoParmsType, ByVal meta As Charting2.MetaType, ByRef gr As Graphics)
        If histo.N < 1 Or histo.NumBins < 1 Then Exit Sub
        Dim points As Integer = Math.Max(lineFill.NumCalcs, 2)
        For group As Integer = If(histo.NumGroupsActive = 0, 0, 1) To histo.NumGroupsActive
            Dim sd As Double = histo.StdDevs(group), count As Double = histo.TotalCount(group) * histo.ScaleFactor(group)
            If sd <= 0 Or histo.Means(group) = AppGlobals.MinDoubleLimit Then Continue For
            Dim xs(points) As Double, ys(points) As Double
            For pt As Integer = 1 To points
                xs(pt) = meta.XMin + (meta.XMax - meta.XMin) * (pt - 1) / (points - 1)
                Dim z As Double = (xs(pt) - histo.Means(group)) / sd
                ys(pt) = count * histo.BinWidth * Math.Exp(-z * z / 2) / (sd * Math.Sqrt(2 * Math.PI))
            Next
            DrawCurve(lineFill, meta, points, xs, ys, gr)
        Next
    End Sub

    ''' <summary>
    ''' The curve through (xs(k), ys(k)), k = 1 To count, in axis units: the area down to 0, where
    ''' the bars stand (the axis's foot when its minimum lies above 0), in the fill when ActiveFill
    ''' is set, and the line when ActiveLine is set.
    ''' </summary>
    Private Sub DrawCurve(ByVal lineFill As LineFillType, ByVal meta As Charting2.MetaType, ByVal count As Integer, ByVal xs() As Double, ByVal ys() As Double, ByRef gr As Graphics)
        If count < 2 Then Exit Sub
        Dim xScale As Double = Math.Abs(meta.AxisRight - meta.AxisLeft) / If(meta.XMax = meta.XMin, 1, meta.XMax - meta.XMin)
        Dim yScale As Double = Math.Abs(meta.AxisBottom - meta.AxisTop) / If(meta.YMax = meta.YMin, 1, meta.YMax - meta.YMin)
        Dim points(count + 1) As Point
        For k As Integer = 1 To count
            points(k) = New Point(CInt(meta.AxisLeft + (xs(k) - meta.XMin) * xScale), CInt(meta.AxisBottom - (Math.Max(ys(k), meta.YMin) - meta.YMin) * yScale))
        Next
        If lineFill.ActiveFill <> 0 Then
            Dim baseY As Integer = CInt(meta.AxisBottom - (Math.Max(0, meta.YMin) - meta.YMin) * yScale)
            points(0) = New Point(points(1).X, baseY) : points(count + 1) = New Point(points(count).X, baseY)
            Dim fill As Charting2.FillStructure = lineFill.Fill, fillBrush As Brush = Nothing
            fill.Bounds = New RectangleF(Math.Min(points(1).X, points(count).X), meta.AxisTop, Math.Abs(points(count).X - points(1).X) + 1, Math.Abs(meta.AxisBottom - meta.AxisTop) + 1)
            PlotHelpers.CreateFillBrushWithOpacity(1, fill, lineFill.FillTransparency, fillBrush)
            gr.FillPolygon(fillBrush, points)
            fillBrush.Dispose()
        End If
        If lineFill.ActiveLine <> 0 Then
            Dim run(count - 1) As Point
            Array.Copy(points, 1, run, 0, count)
            DrawPolyline(run, lineFill.Line, gr)
        End If
    End Sub

    ''' <summary>
    ''' Draws the points as one line with one pen of the line format, so its dashes run on past the points and its
    ''' arrows stand at its ends; a gradient spans the points' box, as a curve's fill does.
    ''' </summary>
    Public Sub DrawPolyline(ByVal run() As Point, ByVal lines As Charting2.LineGroupsStructure, ByRef gr As Graphics, Optional ByVal symbols As Charting2.SymbolGroupsStructure = Nothing)
        Dim ends As Charting2.LinePointsStructure, pen As Pen = Nothing
        ' A point on the pixel of the one before adds nothing, and at an end it would turn the arrow (more points than
        ' pixels); a curve all on one pixel keeps its two ends.
        run = run.Where(Function(p, k) k = 0 OrElse p <> run(k - 1) OrElse (k = run.Length - 1 AndAlso p = run(0))).ToArray()
        ends.X1 = run.Min(Function(p) p.X) : ends.X2 = run.Max(Function(p) p.X) : ends.Y1 = run.Max(Function(p) p.Y) : ends.Y2 = run.Min(Function(p) p.Y)
        ends.BX1 = ends.X1 : ends.BX2 = ends.X2 : ends.BY1 = ends.Y1 : ends.BY2 = ends.Y2
        GraphicsHelpers.CreateSymbolArrowPen(2, lines, ends, pen, symbols)
        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.DrawLines(pen, run)
        pen.Dispose()
    End Sub
End Module
End Namespace
