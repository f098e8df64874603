Imports System.Drawing
Imports Charting

Public Class ChartTests

    ' A scatter plot step draws each point's symbol at the pixel its values map to
    ' (AxisTextDrawing.DrawScatterPlot hands the points to PlotHelpers.Render).
    <Fact>
    Public Sub PointsAreDrawnWhereTheirValuesMap()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.PD.NumGroups = 1
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 10, 110, sp.Meta.InterceptX, sp.Meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 110, 10, sp.Meta.InterceptY, sp.Meta.SlopeY)
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "2" : points(1).Y = "8" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Poly_Data_Point, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(30, 30).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(90, 90).ToArgb)
        End Using
    End Sub

    ' Legend entries fill columns section by section: a label set marked NewColumn starts a
    ' column of its own and spare columns go to the longest section.
    <Fact>
    Public Sub LegendSectionsStartTheirOwnColumns()
        Dim rows() As Integer = Nothing
        PlotLayoutHelpers.PartitionIntegerGroups(3, 2, {0, 5, 1}, rows)
        Assert.Equal({0, 3, 2, 1}, rows)
        PlotLayoutHelpers.PartitionIntegerGroups(1, 2, {0, 5, 1}, rows)
        Assert.Equal({0, 6}, rows)
    End Sub

    ' A crossing typed as a number puts the axis line at that value of the other axis, kept
    ' between the two axis lines; other text leaves it where the layout put it.
    <Fact>
    Public Sub AxisCrossingStaysBetweenTheAxisLines()
        Assert.Equal(150, PlotLayoutHelpers.ComputeExactAxisPosition("5", 1, 0, 100, 400, 100, 10))
        Assert.Equal(400, PlotLayoutHelpers.ComputeExactAxisPosition("99", 1, 0, 100, 400, 100, 10))
        Assert.Equal(100, PlotLayoutHelpers.ComputeExactAxisPosition("", 1, 0, 100, 400, 100, 10))
    End Sub

    ' A fill record is read back in SerializeFill's field order; a short one gives a solid white fill.
    <Fact>
    Public Sub FillRecordIsReadInItsFieldOrder()
        Dim fill As Charting2.FillStructure
        PlotParameterReader.ReadFillSettings("1<Fill>2<Fill>7<Fill>45<Fill>30<Fill>70<Fill>-16776961<Fill>", fill)
        Assert.Equal(2, fill.BrushType)
        Assert.Equal(7, fill.GradientType)
        Assert.Equal(45, fill.Angle)
        Assert.Equal(New PointF(30, 70), fill.Center)
        Assert.Equal(Color.Blue.ToArgb, fill.SolidColor.ToArgb)
        PlotParameterReader.ReadFillSettings("", fill)
        Assert.Equal(1, fill.BrushType)
        Assert.Equal(Color.White.ToArgb, fill.SolidColor.ToArgb)
    End Sub

End Class
