Namespace Charting
Partial Module AxisTextDrawing
    ''' <summary>
    ''' Axis parts drawn by PlotHelpers.DrawAxisPart, and the directions of the extra lines drawn
    ''' by DrawExtraLines (3 vertical, 5 horizontal).
    ''' </summary>
    Public Enum FT
        Axis_Grid_Lines = 2
        Axis_Left_Major_Grid_Lines = 3
        Axis_Numeric_Labelel = 3
        Axis_Line = 4
        Axis_Left_Numeric_Labelel = 5
        Axis_Major_Tick_Marks = 6
        Axis_Left_Line = 7
        Axis_Left_Major_Tick_Marks = 9
    End Enum

    ''' <summary>
    ''' Titles of the drawing steps, one a TotalFunctions value (FillStringTable), and the prefix
    ''' of generated group names. Their texts are not in the sources, so they stay unset.
    ''' </summary>
    Public gs_ChartTitle_0, gs_ScatterPlotTitle_1, gs_SortOrder_2, gs_SortOrder_3, gs_SortOrder_4, gs_SortOrder_5, gs_SortOrder_6,
        gs_SortOrder_7, gs_SortOrder_8, gs_SortOrder_9, gs_SortOrder_10, gs_DotSizeRowTitle_1, gs_DotSizeRowTitle_2, gs_DotSizeRowTitle_3,
        gs_DotSizeRowTitle_4, gs_DotSizeTitle_1, gs_DotSizeTitle_2, gs_DotSizeTitle_3, gs_DotSizeTitle_4, gs_GraphTitle_0,
        gs_DotSizeRowTitle_5, gs_DotSizeRowTitle_6, gs_DotSizeRowTitle_7, gs_DotSizeTitle_5, gs_DotSizeTitle_6, gs_DotSizeTitle_7,
        gs_DotSizeTitle_8, gs_DotSizeTitle_9, gs_DotSizeTitle_10, gs_ChartTitle_2, gs_AgglomerativeClustering_1, gs_VarGroup As String

    ''' <summary>
    ''' Alpha (255 opaque to 0 clear) of a transparency percentage (0 to 100), as
    ''' PlotHelpers.CreateFillBrushWithOpacity maps it: 40 gives 153.
    ''' </summary>
    Public Function TransparencyToAlpha(ByVal transparency As Double) As Integer
        Return CInt(255 - transparency * 2.55)
    End Function

    ''' <summary>
    ''' True when value lies between the two bounds, given in either order, ends included.
    ''' </summary>
    Public Function IsWithinBounds(ByVal value As Double, ByVal bound1 As Double, ByVal bound2 As Double) As Boolean
        Return value >= Math.Min(bound1, bound2) And value <= Math.Max(bound1, bound2)
    End Function

    ''' <summary>
    ''' Draws a title or axis label of the left (side 0) or right (side 1) of a chart in the band
    ''' the layout keeps for it from x rightward, one text height wide (LayoutTextLine): turned to
    ''' read upward (Rotation 0, the left titles' default) or downward (2, the right titles'),
    ''' placed between top and bottom by HortAlign. Rotation 3 keeps an axis label flat, from x
    ''' at the VertPosition the layout sets for it. ShiftH moves the text right and ShiftV up on
    ''' the page, as they move the top and bottom titles, whichever way the text is turned.
    ''' </summary>
    Public Sub DrawTextLine(ByVal line As ChartStructures.TextLineStructure, ByVal x As Integer, ByVal top As Integer, ByVal bottom As Integer, ByVal side As Integer, ByRef gr As Drawing.Graphics)
        Dim width, height As Single
        If line.Rotation = 3 Then
            line.HortAlign = 0 : line.VertAlign = 0
            DrawTextLine(gr, line, x, line.VertPosition, x, line.VertPosition, 0, 0)
            Exit Sub
        End If
        PlotLayoutHelpers.MeasureTextLine(line, width, height, gr)
        Dim state As Drawing.Drawing2D.GraphicsState = gr.Save()
        gr.TranslateTransform(line.ShiftH, -line.ShiftV) : line.ShiftH = 0 : line.ShiftV = 0
        If line.Rotation = 2 Then
            gr.TranslateTransform(x + height, Math.Min(top, bottom)) : gr.RotateTransform(90)
        Else
            gr.TranslateTransform(x, Math.Max(top, bottom)) : gr.RotateTransform(-90)
        End If
        ' Turned, the text runs along the band from 0 and its glyphs stand from 0 across it; a text
        ' longer than the band wraps within it, cut to one line, as DrawClippedText keeps the top
        ' and bottom titles to their span.
        DrawClippedText(line, 0, Math.Abs(bottom - top), 0, Math.Abs(bottom - top), 0, 0, gr)
        gr.Restore(state)
    End Sub
End Module
End Namespace
