Imports System.Drawing
Imports System.Windows.Forms
Imports Charting

Public Class ColourTests
    Inherits WithOwnFolder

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

    ' The HSV page's hue runs 0..255 round the circle, so its top value (360 degrees) is red as
    ' 0 is, not magenta (RenderHelpers.SetCounterBounds from page 3).
    <Fact>
    Public Sub HsvPageHueAtTheTopOfItsRangeIsRed()
        Dim page As PassStructures.GroupEntry
        RenderHelpers.AllocateRowCells(page)
        page.Channels(3).Values = {255, 255, 255}
        RenderHelpers.SetCounterBounds(3, -1, page)
        Assert.Equal(RGB(255, 0, 0), page.ColorValue)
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

    ' Each group and level of a colour page keeps its own values: setting one group's colour and one
    ' level leaves the others as they were (RenderHelpers.AllocatePageArrays).
    <Fact>
    Public Sub PageGroupsAndLevelsKeepTheirOwnValues()
        Dim options As PassStructures.ProjectOptions
        RenderHelpers.AllocatePageArrays(options)
        options.Groups(2).ColorValue = RGB(200, 40, 90)
        RenderHelpers.SetCounterBounds(-1, 1, options.Groups(2))
        options.Levels(2).Values(0) = 7
        Assert.Equal({200, 40, 90}, options.Groups(2).Channels(1).Values)
        Assert.Equal({0, 0, 0}, options.Groups(1).Channels(1).Values)
        Assert.Equal({0, 0, 0}, options.Levels(1).Values)
    End Sub

    ' The palette groups' rebuild, the last step of the colour page's palette rebuilds
    ' (RenderHelpers.BuildPaletteGroups), runs through; it set up its blend pair in the groups list,
    ' past that list's end.
    <Fact>
    Public Sub PaletteGroupsRebuildRunsThrough()
        Dim options As PassStructures.ProjectOptions
        Assert.Null(Record.Exception(Sub() RenderHelpers.BuildPaletteGroups(options, Nothing)))
    End Sub

    ' The windows' heading panels (ScreenLayoutHelper.ApplyPanelBackground: GradientImages' panel style 2) take a
    ' background that runs from opaque grey 247 at the top to 220 at the bottom.
    <Fact>
    Public Sub PanelBackgroundRunsFromLightToDarkerGrey()
        Using panel As New Panel With {.Width = 100, .Height = 40}
            ScreenLayoutHelper.ApplyPanelBackground(panel)
            Dim background As Bitmap = CType(panel.BackgroundImage, Bitmap)
            For Each row In {New With {.Y = 1, .Grey = 246}, New With {.Y = 38, .Grey = 221}}
                Dim pixel As Color = background.GetPixel(50, row.Y)
                Assert.Equal(255, CInt(pixel.A))
                Assert.InRange(CInt(pixel.G), row.Grey - 2, row.Grey + 2)
            Next
        End Using
    End Sub

    ' The colour chooser's recent colours (AppGlobals.GridSettings.SecondaryFormats, 20 after the
    ' palette's defaults): a chosen colour goes first and the ones before its old place shift down.
    ' A new settings file's recent and saved colours are opaque white, as their readers (the chooser's
    ' swatches, the colour grids) take them as ARGB; RenderHelpers.InitColorTables gave them white with alpha 0.
    <Fact>
    Public Sub ChosenColourLeadsTheRecentColours()
        PlotParameterReader.ApplyDefaultStyles()
        Assert.Equal(20, AppGlobals.GridSettings.SecondaryFormats.Length - 1)
        Assert.Equal(Color.White.ToArgb, AppGlobals.GridSettings.SecondaryFormats(20))
        Assert.Equal(Color.White.ToArgb, AppGlobals.GridSettings.TertiaryFormats(20))
        RenderHelpers.MoveToFront(Color.Red)
        RenderHelpers.MoveToFront(Color.Blue)
        RenderHelpers.MoveToFront(Color.Red)
        Assert.Equal(Color.Red.ToArgb, AppGlobals.GridSettings.SecondaryFormats(1))
        Assert.Equal(Color.Blue.ToArgb, AppGlobals.GridSettings.SecondaryFormats(2))
    End Sub

    ' The colour chooser, opened as PlotHelpers.ChooseColor opens it: a press on its hue and
    ' saturation quad picks that point's colour, OK hands it back and leads the recent colours with
    ' it; opened again, Cancel leaves the colour as it was.
    <Fact>
    Public Sub ChooserHandsBackThePointPickedInItsQuad()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim savedPointer As Point = Cursor.Position
        Dim pressAt As New Point(40, 30)
        Dim quadPress = Sub(dialog As PASS_2010.ColorChooserFrm)
                            Dim quad As PictureBox = dialog.PreviewPictureBox
                            dialog.TabControl1.SelectedIndex = 1
                            Cursor.Position = quad.PointToScreen(pressAt)
                            Dim press As New MouseEventArgs(MouseButtons.Left, 1, pressAt.X, pressAt.Y, 0)
                            CallHidden(quad, "OnMouseDown", press)
                            CallHidden(quad, "OnMouseUp", press)
                            dialog.ConfirmButton.PerformClick()
                        End Sub
        Try
            Dim chosen As Color = Color.FromArgb(0, 0, 200)
            Dim lum As Integer = ColorConversion.RgbToHsl(0, 0, 200).Luminosity
            WhenChooserShows(quadPress, chosen)
            Dim expected As Color = ColorConversion.HslToColor(pressAt.X, 255 - pressAt.Y, lum)
            Assert.Equal(expected.ToArgb, chosen.ToArgb)
            Assert.Equal(expected.ToArgb, AppGlobals.GridSettings.SecondaryFormats(1))
            WhenChooserShows(Sub(dialog) dialog.CancelButton.PerformClick(), chosen)
            Assert.Equal(expected.ToArgb, chosen.ToArgb)
        Finally
            Cursor.Position = savedPointer
        End Try
    End Sub

    ' The chooser's palette button keeps the wheel's slices (SaveSlicesFrm) in its 20 custom colours; the
    ' wheel's segment box stepped up past 20 stops there, so the palette is saved whole, a slice a colour.
    <Fact>
    Public Sub ChooserSavesAWheelSteppedPastTwentySlices()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim slices As New List(Of Integer)
        Dim failure As Exception = Nothing
        WhenChooserShows(Sub(dialog)
                             Try
                                 dialog.TabControl1.SelectedIndex = 3
                                 For press As Integer = 1 To 20 : dialog.AlphaSpinBox.UpButton() : Next
                                 Dim save As PASS_2010.SaveSlicesFrm = My.Forms.SaveSlicesFrm
                                 AddHandler save.Shown, Sub() save.OKBtn.PerformClick()
                                 dialog.ResetButton.PerformClick()
                                 slices.AddRange(ColorConversion.Palette.Skip(1).Select(Function(c) c.ToArgb))
                             Catch ex As Exception
                                 failure = ex
                             Finally
                                 dialog.CancelButton.PerformClick()
                             End Try
                         End Sub, Color.Red)
        Assert.Null(failure)
        Assert.Equal(slices, AppGlobals.GridSettings.TertiaryFormats.Skip(1))
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it on a screen that the program scales (not
    ' 120 DPI): its pages are picked by tabs at least a line of text high, and after its Load lines the
    ' custom-colour page's boxes up beside their labels (OnFormLoad, LayoutButtons), each channel, wheel
    ' and segments box is the control the user reaches at its middle, and its Cancel button ends 5 pixels
    ' from the right of the window-wide button strip (Panel3), where the Load aligns it.
    <Fact>
    Public Sub ChooserShowsItsTabsAndEachBoxItLinesUp()
        SetUpChooserTables()
        Dim scaling As Boolean = AppGlobals.AnalysisData.ScalingActive
        Dim scaleX As Single = AppGlobals.AnalysisData.ScaleFactorX, scaleY As Single = AppGlobals.AnalysisData.ScaleFactorY
        Dim unreachable As New List(Of String)
        Dim cancelGap As Integer
        Try
            AppGlobals.AnalysisData.ScalingActive = True
            AppGlobals.AnalysisData.ScaleFactorX = 0.824
            AppGlobals.AnalysisData.ScaleFactorY = 0.824
            WhenChooserShows(Sub(dialog)
                                 For Each box As Control In {dialog.RedSpinBox, dialog.GreenSpinBox, dialog.BlueSpinBox, dialog.SpinBox1, dialog.SpinBox3, dialog.SpinBox2, dialog.AlphaSpinBox}
                                     Dim page As ScrollableControl = CType(box.Parent, ScrollableControl)
                                     If TypeOf page Is TabPage Then dialog.TabControl1.SelectedTab = CType(page, TabPage)
                                     page.ScrollControlIntoView(box)
                                     Dim middle As Point = page.PointToClient(box.PointToScreen(New Point(box.Width \ 2, box.Height \ 2)))
                                     If page.GetChildAtPoint(middle) IsNot box Then unreachable.Add(box.Name)
                                 Next
                                 For index As Integer = 0 To dialog.TabControl1.TabCount - 1
                                     If dialog.TabControl1.GetTabRect(index).Height < dialog.TabControl1.Font.Height Then unreachable.Add(dialog.TabControl1.TabPages(index).Name)
                                 Next
                                 cancelGap = dialog.ClientSize.Width - dialog.CancelButton.Right
                                 dialog.CancelButton.PerformClick()
                             End Sub, Color.Blue)
        Finally
            AppGlobals.AnalysisData.ScalingActive = scaling
            AppGlobals.AnalysisData.ScaleFactorX = scaleX
            AppGlobals.AnalysisData.ScaleFactorY = scaleY
        End Try
        Assert.Empty(unreachable)
        Assert.Equal(5, cancelGap)
    End Sub

    ' The colour chooser on a screen of 144 DPI, which the program scales by 1.236: the Load widens its red, green and
    ' blue boxes by that scale from where they stand beside their labels (OnFormLoad), and each still leaves the
    ' shades, the recent colours and their labels beside it whole.
    <Fact>
    Public Sub ChooserChannelBoxesLeaveTheShadesWholeOnALargerScale()
        SetUpChooserTables()
        Dim scaling As Boolean = AppGlobals.AnalysisData.ScalingActive
        Dim scaleX As Single = AppGlobals.AnalysisData.ScaleFactorX, scaleY As Single = AppGlobals.AnalysisData.ScaleFactorY
        Dim covered As New List(Of String)
        Try
            AppGlobals.AnalysisData.ScalingActive = True
            AppGlobals.AnalysisData.ScaleFactorX = 1.236
            AppGlobals.AnalysisData.ScaleFactorY = 1.236
            WhenChooserShows(Sub(dialog)
                                 For Each box As Control In {dialog.RedSpinBox, dialog.GreenSpinBox, dialog.BlueSpinBox}
                                     covered.AddRange(box.Parent.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso Not TypeOf c Is NumericUpDown AndAlso c.Bounds.IntersectsWith(box.Bounds)).Select(Function(c) box.Name & "/" & c.Name))
                                 Next
                                 dialog.CancelButton.PerformClick()
                             End Sub, Color.Blue)
        Finally
            AppGlobals.AnalysisData.ScalingActive = scaling
            AppGlobals.AnalysisData.ScaleFactorX = scaleX
            AppGlobals.AnalysisData.ScaleFactorY = scaleY
        End Try
        Assert.Empty(covered)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it: after a click on a basic colour, Down frames
    ' the colour below it and Right the one beside it, as ProcessCmdKey numbers the 88 basic colours down
    ' 11 columns of 8 (each column one hue, light to dark); after a click on a shade, Down frames the one
    ' below it in the shades' two rows of ten.
    <Fact>
    Public Sub ChooserArrowKeysFrameTheNeighbouringSwatch()
        SetUpChooserTables()
        Dim moves As New List(Of String)
        WhenChooserShows(Sub(dialog)
                             Dim framed As Func(Of Control) = Function()
                                                                  Dim index As Integer = CInt(GetHidden(dialog, "_selectedIndex"))
                                                                  Return If(index > 88, dialog.PicBox(index - 88), dialog.BasicColorsPB(index))
                                                              End Function
                             For Each swatch As Control In {dialog.BasicColorsPB(1), dialog.PicBox(1)}
                                 Click(swatch)
                                 For Each key As Keys In If(swatch Is dialog.PicBox(1), {Keys.Down}, {Keys.Down, Keys.Right})
                                     Dim before As Point = framed().Location
                                     CallHidden(dialog, "ProcessCmdKey", New Message, key)
                                     Dim after As Point = framed().Location
                                     moves.Add(key.ToString() & ": " & Math.Sign(after.X - before.X) & "," & Math.Sign(after.Y - before.Y))
                                 Next
                             Next
                             dialog.CancelButton.PerformClick()
                         End Sub, Color.Blue)
        Assert.Equal({"Down: 0,1", "Right: 1,0", "Down: 0,1"}, moves)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it, on its wheel page: after a click on a recent colour, a
    ' press on the wheel (its colour, no swatch's) leaves the recent grid, so an arrow key then moves no frame there.
    <Fact>
    Public Sub ChooserArrowKeyAfterAWheelPressLeavesTheSwatchGrids()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim handled As Object = Nothing
        WhenChooserShows(Sub(dialog)
                             dialog.TabControl1.SelectedIndex = 3
                             Click(dialog.RecentColorsPB(1))
                             Dim centre As Integer = dialog.PreviewBox.Width \ 2
                             CallHidden(dialog.PreviewBox, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, centre + 20, centre, 0))
                             Try
                                 handled = CallHidden(dialog, "ProcessCmdKey", New Message, Keys.Right)
                             Catch ex As Exception
                                 handled = If(ex.InnerException, ex).GetType().Name
                             End Try
                             dialog.CancelButton.PerformClick()
                         End Sub, Color.Blue)
        Assert.Equal(False, handled)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it: after a click on a recent colour, a pick from the named
    ' colours (no swatch's colour) leaves the recent grid, so the mouse passing over that swatch brings back no frame.
    <Fact>
    Public Sub ChooserNamedColourPickLeavesNoFrameOnTheRecentColourClickedBefore()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim framed As Boolean = True
        WhenChooserShows(Sub(dialog)
                             Click(dialog.RecentColorsPB(2))
                             dialog.TabControl1.SelectedIndex = 1
                             dialog.ListBoxNamedColors.SelectedIndex = 0
                             CallHidden(dialog.RecentColorsPB(2), "OnMouseLeave", EventArgs.Empty)
                             framed = CType(dialog.RecentColorsPB(2).Image, Bitmap).GetPixel(1, 1).A > 0
                             dialog.CancelButton.PerformClick()
                         End Sub, Color.Blue)
        Assert.False(framed)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it: a click on a basic, shade or recent colour while a channel
    ' box has the keyboard focus chooses the colour of the swatch clicked (the box's values it sets are no typing).
    <Fact>
    Public Sub ChooserSwatchClickWithAChannelBoxFocusedChoosesTheSwatchColour()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim wrong As New List(Of String)
        WhenChooserShows(Sub(dialog)
                             For Each swatch As Control In {dialog.BasicColorsPB(5), dialog.PicBox(1), dialog.RecentColorsPB(1)}
                                 Click(dialog.BasicColorsPB(20))
                                 dialog.RedSpinBox.Focus()
                                 Click(swatch)
                                 Dim chosen As Color = dialog.MainPictureBox.BackColor
                                 If Color.FromArgb(chosen.R, chosen.G, chosen.B) <> Color.FromArgb(swatch.BackColor.R, swatch.BackColor.G, swatch.BackColor.B) Then wrong.Add(swatch.Name & ": " & chosen.ToString())
                             Next
                             dialog.CancelButton.PerformClick()
                         End Sub, Color.Blue)
        Assert.Empty(wrong)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it: a press on the hue and saturation quad, on the luminosity
    ' bar (RGB mode) and on the wheel (RGB mode) chooses the same colour whether or not a channel box had the keyboard
    ' focus before it.
    <Fact>
    Public Sub ChooserPressWithAChannelBoxFocusedChoosesThePointsColour()
        SetUpChooserTables()
        Dim differ As New List(Of Integer)
        Dim savedPointer As Point = Cursor.Position
        WhenChooserShows(Sub(dialog)
                             Dim centre As Integer = dialog.PreviewBox.Width \ 2
                             Dim targets() As Control = {dialog.PreviewPictureBox, dialog.SwatchPictureBox, dialog.PreviewBox}
                             Dim points() As Point = {New Point(40, 60), New Point(5, 40), New Point(centre + 60, centre)}
                             For i As Integer = 0 To 2
                                 dialog.SolidRadioButton.Checked = i > 0
                                 dialog.TabControl1.SelectedIndex = If(i < 2, 2, 3)
                                 Cursor.Position = targets(i).PointToScreen(points(i))
                                 Dim chosen As New List(Of Color)
                                 For Each box As Control In {dialog.ConfirmButton, dialog.RedSpinBox}
                                     Click(dialog.BasicColorsPB(If(i = 1, 5, 20)))
                                     box.Focus()
                                     CallHidden(targets(i), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, points(i).X, points(i).Y, 0))
                                     CallHidden(targets(i), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, points(i).X, points(i).Y, 0))
                                     chosen.Add(dialog.MainPictureBox.BackColor)
                                 Next
                                 If chosen(0) <> chosen(1) Then differ.Add(i)
                             Next
                             dialog.CancelButton.PerformClick()
                         End Sub, Color.Blue)
        Cursor.Position = savedPointer
        Assert.Empty(differ)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it on its first page: Tab walks its areas on to the Cancel
    ' button, the tab strip and then the first basic colour, rather than staying on the tab strip.
    <Fact>
    Public Sub ChooserTabReachesTheBasicColoursOnItsFirstPage()
        SetUpChooserTables()
        Dim reached As Boolean = False
        WhenChooserShows(Sub(dialog)
                             For press As Integer = 1 To 20
                                 CallHidden(dialog, "ProcessCmdKey", New Message, Keys.Tab)
                                 If dialog.BasicColorsPB(1).Focused Then reached = True : Exit For
                             Next
                             dialog.CancelButton.PerformClick()
                         End Sub, Color.Red)
        Assert.True(reached)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it: a basic colour (BasicColors(37), made from hue 130,
    ' saturation 255 and luminosity 106) shows those numbers in the hue, saturation and luminosity boxes, so leaving
    ' the boxes, which makes the colour again from their numbers (ClampChannelInputs), keeps it.
    <Fact>
    Public Sub ChooserKeepsABasicColourThroughItsHslBoxes()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim chosen As Color = Color.Blue
        WhenChooserShows(Sub(dialog)
                             dialog.TabControl1.SelectedIndex = 1
                             Click(dialog.BasicColorsPB(37))
                             For Each box As Control In {dialog.RedSpinBox, dialog.GreenSpinBox, dialog.BlueSpinBox, dialog.RedSpinBox}
                                 box.Focus()
                                 Application.DoEvents()
                             Next
                             dialog.ConfirmButton.PerformClick()
                         End Sub, chosen)
        Assert.Equal(Color.FromArgb(0, 200, 212).ToArgb, chosen.ToArgb)
    End Sub

    ' The colour chooser's wheel page, as its press code maps it: a press in the wheel's (PreviewBox, drawn and
    ' hit-tested about half its width on both axes) lower corner, off the drawn wheel, picks no colour, so OK hands
    ' back the colour it opened with; the hue and saturation quad and the luminosity bar map a press's offset in them
    ' to 0..255 (UpdateFromQuadCursor, UpdateFromSpectrumCursor), so the quad's far corner (hue 255, saturation 0)
    ' and the bar's foot (luminosity 0) are on them, where the user can press; the luminosity arrow, whose Top is
    ' 255 less the luminosity (PositionValueIndicator), points beside the bar at the bar's row for it.
    <Fact>
    Public Sub ChooserWheelPageTakesThePressesItMaps()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim scaling As Boolean = AppGlobals.AnalysisData.ScalingActive
        Dim missed As New List(Of String)
        Try
            AppGlobals.AnalysisData.ScalingActive = False
            Dim chosen As Color = Color.FromArgb(0, 0, 200)
            WhenChooserShows(Sub(dialog)
                                 Dim page As TabPage = dialog.TabPage2
                                 dialog.TabControl1.SelectedTab = page
                                 For Each target As KeyValuePair(Of PictureBox, Point) In {New KeyValuePair(Of PictureBox, Point)(dialog.PreviewPictureBox, New Point(255, 255)), New KeyValuePair(Of PictureBox, Point)(dialog.SwatchPictureBox, New Point(100, 255))}
                                     Dim at As Point = target.Key.Parent.PointToClient(target.Key.PointToScreen(target.Value))
                                     If target.Key.Parent.GetChildAtPoint(at) IsNot target.Key Then missed.Add(target.Key.Name)
                                 Next
                                 Dim bar As PictureBox = dialog.SwatchPictureBox
                                 Dim tip As Point = dialog.ColorWheelButton.PointToScreen(New Point(2, 9))
                                 Dim row As Point = bar.PointToScreen(New Point(bar.Width, 255 - ColorConversion.RgbToHsl(0, 0, 200).Luminosity))
                                 If tip.Y <> row.Y OrElse tip.X < row.X OrElse tip.X > row.X + 10 Then missed.Add(dialog.ColorWheelButton.Name)
                                 Dim wheel As PictureBox = dialog.PreviewBox
                                 Dim press As New MouseEventArgs(MouseButtons.Left, 1, 10, wheel.Height - 10, 0)
                                 CallHidden(wheel, "OnMouseDown", press)
                                 dialog.ConfirmButton.PerformClick()
                             End Sub, chosen)
            Assert.Equal(Color.FromArgb(0, 0, 200).ToArgb, chosen.ToArgb)
        Finally
            AppGlobals.AnalysisData.ScalingActive = scaling
        End Try
        Assert.Empty(missed)
    End Sub

    ' The chooser's luminosity bar shows the colour's luminosity on the row its arrow points at, and its hue and
    ' saturation quad the colour's hue and saturation (at the quad's luminosity, 130) where the cross-hair stands,
    ' the rows a press there maps to.
    <Fact>
    Public Sub ChooserBarAndQuadShowTheColourAtTheirMarks()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim chosen As Color = Color.FromArgb(200, 60, 30)
        Dim hsl = ColorConversion.RgbToHsl(200, 60, 30)
        Dim shown As New List(Of Integer)
        WhenChooserShows(Sub(dialog)
                             dialog.TabControl1.SelectedTab = dialog.TabPage2
                             Dim bar As PictureBox = dialog.SwatchPictureBox
                             Dim tip As Point = bar.PointToClient(dialog.ColorWheelButton.PointToScreen(New Point(2, 9)))
                             shown.Add(CType(bar.BackgroundImage, Bitmap).GetPixel(100, tip.Y).ToArgb)
                             Dim cross As Point = dialog.HuePickerBox.Location + New Size(9, 1) - CType(dialog.PreviewPictureBox.Location, Size)
                             shown.Add(CType(dialog.PreviewPictureBox.BackgroundImage, Bitmap).GetPixel(cross.X, cross.Y).ToArgb)
                             dialog.CancelButton.PerformClick()
                         End Sub, chosen)
        Assert.Equal({ColorConversion.HslToColor(hsl.Hue, hsl.Saturation, hsl.Luminosity).ToArgb, ColorConversion.HslToColor(hsl.Hue, hsl.Saturation, 130).ToArgb}, shown)
    End Sub

    ' The colour chooser and the symbol dialog, which PlotHelpers.ChooseColor and EditShape dispose after each pick,
    ' and the SD estimator, disposed as it closes, dispose their tool tip with them, whose window would otherwise
    ' stay open.
    <Fact>
    Public Sub DisposedWindowsDisposeTheirToolTipWithThem()
        Dim disposed As New List(Of String)
        Dim chooser As New PASS_2010.ColorChooserFrm
        AddHandler chooser.ToolTip1.Disposed, Sub() disposed.Add("chooser")
        chooser.Dispose()
        Dim symbols As New PASS_2010.ShapeFrm
        AddHandler symbols.HelpToolTip.Disposed, Sub() disposed.Add("symbols")
        symbols.Dispose()
        Dim estimator As New PASS_2010.SigmaFrm
        AddHandler estimator.InfoToolTip.Disposed, Sub() disposed.Add("estimator")
        estimator.Dispose()
        Assert.Equal({"chooser", "symbols", "estimator"}, disposed)
    End Sub

    ' The colour chooser, as PlotHelpers.ChooseColor opens it: a double-click on the wheel takes the colour under the
    ' pointer and hands it back, and one on a named colour hands that back, as a double-click on a swatch does.
    <Fact>
    Public Sub ChooserDoubleClicksOnTheWheelAndANamedColourHandItBack()
        SetUpChooserTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim chosen As Color = Color.FromArgb(200, 100, 50)
        Dim expected As Integer
        WhenChooserShows(Sub(dialog)
                             dialog.TabControl1.SelectedIndex = 3
                             Dim wheel As PictureBox = dialog.PreviewBox
                             Dim press As New MouseEventArgs(MouseButtons.Left, 2, wheel.Width * 7 \ 8, wheel.Height \ 2, 0)
                             expected = CType(wheel.Image, Bitmap).GetPixel(press.X, press.Y).ToArgb
                             CallHidden(wheel, "OnMouseDown", press)
                             CallHidden(wheel, "OnMouseDoubleClick", press)
                             If dialog.Cancelled Then dialog.CancelButton.PerformClick()
                         End Sub, chosen)
        Assert.Equal(expected, chosen.ToArgb)
        WhenChooserShows(Sub(dialog)
                             dialog.TabControl1.SelectedIndex = 1
                             dialog.ListBoxNamedColors.SelectedIndex = dialog.ListBoxNamedColors.Items.IndexOf("Aquamarine")
                             CallHidden(dialog.ListBoxNamedColors, "OnDoubleClick", EventArgs.Empty)
                             If dialog.Cancelled Then dialog.CancelButton.PerformClick()
                         End Sub, chosen)
        Assert.Equal(Color.Aquamarine.ToArgb, chosen.ToArgb)
    End Sub

    ' The gradient palettes with fewer recent gradients (10) than saved ones (20): the fill dialog's colour drop-down
    ' (PlotHelpers.FillStandardPalette) and the fill split button's (ConfigureAltSplitButton) draw each block over its
    ' own count, so the 30 presets and the 30 gradients fill buttons 1 to 60, and no more.
    <Fact>
    Public Sub GradientPalettesDrawEachBlockOverItsOwnCount()
        Dim saved = AppGlobals.PrintSettings
        Try
            PlotParameterReader.InitializeGradients()
            AppGlobals.PrintSettings.SecondaryCount = 10
            ReDim Preserve AppGlobals.PrintSettings.SecondaryFormats(10)
            Dim splitButton As New Controls.SplitButton
            PlotHelpers.ConfigureAltSplitButton(splitButton)
            Using dialog As New PASS_2010.FillColorFrm
                Click(dialog.ColorDropDownButton)
                For Each grid In {splitButton.DDWT, dialog.ColorDropDownButton.DDWT}
                    Assert.Equal(Enumerable.Range(1, 60), Enumerable.Range(1, 70).Where(Function(i) grid.B(i).Image IsNot Nothing))
                Next
            End Using
        Finally
            AppGlobals.PrintSettings = saved
        End Try
    End Sub

    ' The fill tables the chooser's Load reads, and the help tables that its tagged controls look up.
    Private Sub SetUpChooserTables()
        PlotParameterReader.InitializeFills()
        EmptyHelpTables()
    End Sub

    ' Opens the colour chooser on the colour as PlotHelpers.ChooseColor opens it, and acts on it once it shows.
    Private Sub WhenChooserShows(act As Action(Of PASS_2010.ColorChooserFrm), ByRef color As Color)
        Using timer As New Timer With {.Interval = 300}
            AddHandler timer.Tick, Sub()
                                       Dim dialog = Application.OpenForms.OfType(Of PASS_2010.ColorChooserFrm)().FirstOrDefault()
                                       If dialog Is Nothing OrElse Not dialog.Visible Then Exit Sub
                                       timer.Stop()
                                       act(dialog)
                                   End Sub
            timer.Start()
            PlotHelpers.ChooseColor(New Button, color, 0)
        End Using
    End Sub

End Class
