Namespace Charting
Partial Friend Module ChartRenderer
    ''' <summary>
    ''' Border density trace: one trace per group (one for all data without groups) of the
    ''' values X (in the order SortNum, groups GroupId), between Bound1 and Bound2 along the axis,
    ''' in the band Width wide from LeftOrTop that the layout gives it: left of the axis box
    ''' (Position 0) or right (1) for a vertical trace (VertHort 0), above (0) or below (1) for a
    ''' horizontal one. Traces rise from the band's outer side (Faces 0) or the side nearest the plot
    ''' (1), as the border histogram's bars do (ChartRenderer.DrawHistogram).
    ''' </summary>
    Public Sub PlotDTrace(ByVal BorderDT As BorderDTraceType, ByVal Meta As MetaType, ByVal X As Double(), ByVal SortNum As Integer(), ByVal GroupId As Integer(), ByVal Symbols As SymbolGroupsStructure, ByRef g As Graphics)
        If BorderDT.N < 2 Then Exit Sub
        Dim parms As HistogramLayout.HistoParmsType, trace As DensityTraceType
        parms.N = BorderDT.N : parms.NumGroups = BorderDT.NumGroups
        trace.NumDensities = Math.Max(BorderDT.NumCalcs, 2) : trace.DensityPercent = BorderDT.PcntData
        trace.XMin = BorderDT.XMin : trace.XMax = BorderDT.XMax : trace.Wide = -1
        HistogramLayout.ComputeDensityTrace(parms, X, SortNum, GroupId, trace)
        If trace.TraceDone = 0 Then Exit Sub

        Dim vertical As Boolean = BorderDT.VertHort = 0, inner, outer As Integer
        inner = CInt(If(BorderDT.Position = 0, BorderDT.LeftOrTop + BorderDT.Width, BorderDT.LeftOrTop))
        outer = If(BorderDT.Position = 0, inner - BorderDT.Width, inner + BorderDT.Width)
        Dim baseLine As Integer = If(BorderDT.Faces = 0, outer, inner), rise As Integer = If(BorderDT.Faces = 0, inner - outer, outer - inner)
        ' The band's fill and frame reach across the axes' extensions, as the other border plots' do.
        Dim bandStart As Integer = CInt(BorderDT.Bound1 - If(vertical, Meta.ExtendYBottom, Meta.ExtendXLeft)), bandEnd As Integer = CInt(BorderDT.Bound2 + If(vertical, Meta.ExtendYTop, Meta.ExtendXRight))
        If BorderDT.ShowPlotFill <> 0 Then
            If vertical Then
                PlotLayoutHelpers.FillPlotArea(BorderDT.PlotFillTransparency, BorderDT.PlotFill, inner, outer, bandStart, bandEnd, g)
            Else
                PlotLayoutHelpers.FillPlotArea(BorderDT.PlotFillTransparency, BorderDT.PlotFill, bandStart, bandEnd, inner, outer, g)
            End If
        End If

        Dim range As Double = If(BorderDT.XMax = BorderDT.XMin, 1, BorderDT.XMax - BorderDT.XMin)
        For group As Integer = If(BorderDT.NumGroups = 0, 0, 1) To BorderDT.NumGroups
            Dim points(trace.NumDensities + 1) As Point
            For pt As Integer = 1 To trace.NumDensities
                ' Values grow upward on a vertical trace and rightward on a horizontal one.
                Dim along As Integer = CInt(If(vertical, BorderDT.Bound2 - (trace.XY(group, pt).Values - BorderDT.XMin) * (BorderDT.Bound2 - BorderDT.Bound1) / range,
                                               BorderDT.Bound1 + (trace.XY(group, pt).Values - BorderDT.XMin) * (BorderDT.Bound2 - BorderDT.Bound1) / range))
                Dim across As Integer = CInt(baseLine + trace.XY(group, pt).Partner * rise)
                points(pt) = If(vertical, New Point(across, along), New Point(along, across))
            Next
            points(0) = If(vertical, New Point(baseLine, points(1).Y), New Point(points(1).X, baseLine))
            points(trace.NumDensities + 1) = If(vertical, New Point(baseLine, points(trace.NumDensities).Y), New Point(points(trace.NumDensities).X, baseLine))
            Dim colorGroup As Integer = Math.Max(group, 1)
            If BorderDT.ShowDTFill <> 0 Then
                Dim fill As FillStructure = If(BorderDT.FillColorSource = 1, Symbols.Group(colorGroup).Fill, BorderDT.DTFill), fillBrush As Brush = Nothing
                fill.Bounds = New RectangleF(Math.Min(inner, outer), Math.Min(BorderDT.Bound1, BorderDT.Bound2), Math.Abs(outer - inner) + 1, Math.Abs(BorderDT.Bound2 - BorderDT.Bound1) + 1)
                If Not vertical Then fill.Bounds = New RectangleF(fill.Bounds.Y, fill.Bounds.X, fill.Bounds.Height, fill.Bounds.Width)
                PlotHelpers.CreateFillBrushWithOpacity(1, fill, BorderDT.DTFillTransparency, fillBrush)
                g.FillPolygon(fillBrush, points)
                fillBrush.Dispose()
            End If
            If BorderDT.ShowDTFrame <> 0 Then
                Dim frame As LineGroupsStructure = BorderDT.DTFrame
                If BorderDT.LineColorSource = 1 Then frame.Group = CType(frame.Group.Clone(), LineFormatStructure()) : frame.Group(0).Fill = Symbols.Group(colorGroup).Fill
                Dim run(trace.NumDensities - 1) As Point
                Array.Copy(points, 1, run, 0, trace.NumDensities)
                HistogramLayout.DrawPolyline(run, frame, g)
            End If
        Next
        ' The band's frame is drawn after the traces so it stays on top of them, as the other border plots' frames.
        If BorderDT.ShowPlotFrame <> 0 Then
            ' Base only (ShowFrameBaseOnly, ticked beside the band's frame) draws the band's side the traces rise from, as
            ' the border histogram's base-only frame does.
            If BorderDT.ShowFrameBaseOnly <> 0 Then
                If vertical Then HistogramLayout.DrawLineSegment(baseLine, bandStart, baseLine, bandEnd, BorderDT.PlotFrame, g) Else HistogramLayout.DrawLineSegment(bandStart, baseLine, bandEnd, baseLine, BorderDT.PlotFrame, g)
            ElseIf vertical Then
                PlotLayoutHelpers.DrawRectangleOutline(BorderDT.PlotFrame.Group(0).Transparency, BorderDT.PlotFrame, inner, outer, bandStart, bandEnd, g)
            Else
                PlotLayoutHelpers.DrawRectangleOutline(BorderDT.PlotFrame.Group(0).Transparency, BorderDT.PlotFrame, bandStart, bandEnd, inner, outer, g)
            End If
        End If
    End Sub
End Module
End Namespace
