Imports System.Drawing
Imports Charting

Public Class ColourTests

    ' A preset colour scheme replaces the legend's colours and shows exactly the colours it uses
    ' (PanelColorizer.LoadColorScheme on the legend record RenderHelpers.AllocateLegend builds).
    <Fact>
    Public Sub ColourSchemeSetsItsColoursAndShowsOnlyThose()
        Dim source As PassStructures.SubgroupData
        RenderHelpers.AllocateLegend(source)
        For index As Integer = 0 To 10
            source.Values(index) = 1
        Next
        Dim target As PassStructures.SubgroupData
        PanelColorizer.LoadColorScheme(4, target, source)
        Assert.Equal(3, target.ColorCount)
        Assert.Equal(RGB(0, 0, 255), target.Colors(1).ColorValue)
        Assert.Equal(RGB(255, 255, 0), target.Colors(2).ColorValue)
        Assert.Equal(RGB(255, 0, 0), target.Colors(3).ColorValue)
        Assert.Equal({1, 1, 1, 1, 0, 0, 0, 0, 0, 0, 0}, target.Values)
    End Sub

    ' A colour carried into a colour page (RGB 1, HSV 3, HSI 4, XYZ 5) comes back from that
    ' page's channels alone, to within the pages' 0..255 steps (RenderHelpers.SetCounterBounds).
    <Theory>
    <InlineData(1)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    Public Sub ColourComesBackFromEachColourPage(space As Integer)
        Dim entry As PassStructures.GroupEntry
        RenderHelpers.AllocateRowCells(entry)
        entry.ColorValue = RGB(200, 40, 90)
        RenderHelpers.SetCounterBounds(-1, space, entry)
        Dim page As PassStructures.GroupEntry
        RenderHelpers.AllocateRowCells(page)
        page.Channels(space).Values = entry.Channels(space).Values
        RenderHelpers.SetCounterBounds(space, -1, page)
        Dim back As Color = ColorTranslator.FromOle(page.ColorValue)
        Assert.InRange(CInt(back.R), 197, 203)
        Assert.InRange(CInt(back.G), 37, 43)
        Assert.InRange(CInt(back.B), 87, 93)
    End Sub

    ' A gradient between two colours given as colour values blends their RGB channels
    ' (the palette's gradient style: SetCounterBounds to RGB, then FillInterpolatedRow).
    <Fact>
    Public Sub GradientBlendsBetweenItsTwoColours()
        Dim stops(2) As PassStructures.GroupEntry
        RenderHelpers.AllocateRowCells(stops(1))
        RenderHelpers.AllocateRowCells(stops(2))
        stops(1).ColorValue = RGB(0, 0, 0)
        stops(2).ColorValue = RGB(200, 100, 250)
        RenderHelpers.SetCounterBounds(-1, 1, stops(1))
        RenderHelpers.SetCounterBounds(-1, 1, stops(2))
        Dim colors() As Integer = Nothing
        RenderHelpers.FillInterpolatedRow(3, 2, stops, colors)
        Assert.Equal({0, RGB(0, 0, 0), RGB(100, 50, 125), RGB(200, 100, 250)}, colors)
    End Sub

    ' The colour chooser's recent colours (AppGlobals.GridSettings.SecondaryFormats, 20 after the
    ' palette's defaults): a chosen colour goes first and the ones before its old place shift down.
    <Fact>
    Public Sub ChosenColourLeadsTheRecentColours()
        PlotParameterReader.ApplyDefaultStyles()
        Assert.Equal(20, AppGlobals.GridSettings.SecondaryFormats.Length - 1)
        RenderHelpers.MoveToFront(Color.Red)
        RenderHelpers.MoveToFront(Color.Blue)
        RenderHelpers.MoveToFront(Color.Red)
        Assert.Equal(Color.Red.ToArgb, AppGlobals.GridSettings.SecondaryFormats(1))
        Assert.Equal(Color.Blue.ToArgb, AppGlobals.GridSettings.SecondaryFormats(2))
    End Sub

End Class
