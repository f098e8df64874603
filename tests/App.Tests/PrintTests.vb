Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Charting

Public Class PrintTests
    Inherits WithOwnFolder

    ' The picture window's Print button opens the print window on the picture of its slot
    ' (BigPicFrm.PrintButton_Click hands the slot on through LineCount; PrintingFrm loads that slot's file), which
    ' its page shows.
    <Fact>
    Public Sub PrintButtonOpensThePrintWindowOnTheSlotsPicture()
        Dim savedInput As String = AppGlobals.InputPath
        AppGlobals.InputPath = folder
        ' The start reads the screen's resolution from the panel window.
        AppGlobals.AnalysisData.DpiX = 96
        Dim picture As New PASS_2010.BigPicFrm
        Try
            ShowSlotSevenPicture(picture)
            Dim opened As Boolean
            ' Runs inside the print window's modal loop.
            picture.BeginInvoke(Sub()
                                    Dim printWindow = Application.OpenForms.OfType(Of PASS_2010.PrintingFrm)().FirstOrDefault()
                                    opened = printWindow IsNot Nothing AndAlso printWindow.Visible AndAlso printWindow.textControl1.Text = ChrW(&HFFFC)
                                    If printWindow IsNot Nothing Then printWindow.Close()
                                End Sub)
            picture.PrintButton.PerformClick()
            Assert.True(opened)
        Finally
            picture.Dispose()
            AppGlobals.InputPath = savedInput
        End Try
    End Sub

    ' The print window's own Print button opens the print dialog on its page, and its Preview button the print preview
    ' window (with no printer here, a message follows the preview).
    <Fact>
    Public Sub PrintWindowsPrintAndPreviewButtonsOpenTheirWindows()
        Dim savedInput As String = AppGlobals.InputPath
        AppGlobals.InputPath = folder
        AppGlobals.AnalysisData.DpiX = 96
        Dim shown As New List(Of String)
        Using picture As New PASS_2010.BigPicFrm, closer As New Timer With {.Interval = 300}
            ShowSlotSevenPicture(picture)
            AddHandler closer.Tick, Sub()
                                        For Each modal In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal AndAlso TypeOf f IsNot PASS_2010.PrintingFrm).ToList()
                                            shown.Add(If(TypeOf modal Is PrintPreviewDialog, "Preview", modal.Text))
                                            modal.Close()
                                        Next
                                    End Sub
            ' Runs inside the print window's modal loop.
            picture.BeginInvoke(Sub()
                                    Dim printWindow = Application.OpenForms.OfType(Of PASS_2010.PrintingFrm)().First()
                                    closer.Start()
                                    printWindow.PrintButton.PerformClick()
                                    printWindow.PreviewButton.PerformClick()
                                    printWindow.Close()
                                End Sub)
            Try
                picture.PrintButton.PerformClick()
            Finally
                AppGlobals.InputPath = savedInput
            End Try
        End Using
        Assert.Equal({"Print", "Preview"}, shown.Take(2))
    End Sub

    ' The print window's File > Print to PDF writes its page, the slot's picture, to a PDF file of the name given.
    <Fact>
    Public Sub PrintWindowPrintsToAPdfFileOfTheNameGiven()
        Dim savedInput As String = AppGlobals.InputPath
        AppGlobals.InputPath = folder
        AppGlobals.LanguageCode = folder
        AppGlobals.AnalysisData.DpiX = 96
        Using bmp As New Bitmap(40, 30)
            bmp.Save(Path.Combine(folder, "Temp7.bmp"), Imaging.ImageFormat.Bmp)
        End Using
        AppGlobals.LineCount = 7
        Dim printWindow As PASS_2010.PrintingFrm = My.Forms.PrintingFrm
        Using namer As New Timer With {.Interval = 200}
            AddHandler namer.Tick, Sub()
                                       For Each dialog In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal AndAlso f IsNot printWindow).ToList()
                                           dialog.ActiveControl.Text = "chart"
                                           CType(dialog.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            AddHandler printWindow.Shown, Sub() printWindow.BeginInvoke(Sub()
                                                                           namer.Start()
                                                                           printWindow.Menu_File_PrintToPDF.PerformClick()
                                                                           printWindow.Close()
                                                                       End Sub)
            Try
                printWindow.ShowDialog()
            Finally
                AppGlobals.InputPath = savedInput
            End Try
        End Using
        Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(folder, "chart.pdf")))
    End Sub

    ' The picture window shows the size its picture is drawn at: a wide picture in a square box
    ' fills the width, and the whole box with its keep-proportions tick off.
    <Fact>
    Public Sub PictureWindowShowsTheDrawnWidthThenHeight()
        Using picture As New PASS_2010.BigPicFrm
            picture.PictureBox1.Dock = DockStyle.None
            picture.PictureBox1.Size = New Size(600, 600)
            picture.PictureBox1.BackgroundImage = New Bitmap(300, 200)
            picture.PictureBox1.Tag = 1
            picture.HeightandWidth()
            Assert.Equal("Width: 600 - Height: 400", picture.Label1.Text)
            ' Its keep-proportions tick off, the picture is stretched over the box.
            picture.CheckBox1.Checked = False
            Assert.Equal(ImageLayout.Stretch, picture.PictureBox1.BackgroundImageLayout)
            Assert.Equal("Width: 600 - Height: 600", picture.Label1.Text)
        End Using
    End Sub

    ' The picture window's Save, with the PNG type chosen, writes the slot's picture as a PNG file of its size, in the
    ' folder the typed name gives, also through a "\".
    <Fact>
    Public Sub PictureWindowSavesItsPictureAsPng()
        Dim savedInput As String = AppGlobals.InputPath
        AppGlobals.InputPath = folder
        AppGlobals.LastDirectory = folder
        Directory.CreateDirectory(Path.Combine(folder, "charts"))
        AppGlobals.DefaultTwo = 1
        Using picture As New PASS_2010.BigPicFrm, namer As New Timer With {.Interval = 200}
            ShowSlotSevenPicture(picture)
            AddHandler namer.Tick, Sub()
                                       For Each dialog In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal).ToList()
                                           namer.Stop()
                                           dialog.ActiveControl.Text = "charts\chart"
                                           CType(dialog.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            namer.Start()
            Try
                picture.SaveButton.PerformClick()
            Finally
                AppGlobals.InputPath = savedInput
            End Try
            Using saved As Image = Image.FromFile(Path.Combine(folder, "charts", "chart.png"))
                Assert.Equal(Imaging.ImageFormat.Png, saved.RawFormat)
                Assert.Equal(New Size(40, 30), saved.Size)
            End Using
        End Using
    End Sub

    ' The output window's zoom slider spans the zoom's range: 400%, the largest zoom, puts it at
    ' its right end.
    <Fact>
    Public Sub LargestZoomPutsTheSliderAtItsEnd()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            output.UpdateZoomControls(400)
            Assert.Equal(output.zoomTrackBar.Maximum, output.zoomTrackBar.Value)
        End Using
    End Sub

    ' View > Zoom > 200 moves the zoom slider too, so the zoom-in button steps on from 200% to 210% (it stepped
    ' from the slider's old place, 100%, to 110%).
    <Fact>
    Public Sub ZoomInStepsOnFromAMenuZoom()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            CType(output.GetType().GetProperty("MenuViewZoom200", HiddenMember).GetValue(output), ToolStripMenuItem).PerformClick()
            ' The button's press steps and then waits, taking events, for its release (posted to the window's handle).
            Dim made As IntPtr = output.Handle
            output.BeginInvoke(Sub() CallHidden(output, "ZoomPlusMouseUp", output, EventArgs.Empty))
            CallHidden(output, "ZoomPlusMouseDown", output, EventArgs.Empty)
            Assert.Equal(210, output.textControl1.ZoomFactor)
        End Using
    End Sub

    ' View > Zoom > 200 in the fit-to-width mode leaves that mode, as the zoom buttons do, so showing the tree pane,
    ' which narrows the text, keeps 200% (the text was fitted to its new width again).
    <Fact>
    Public Sub MenuZoomIsKeptWhenTheTreePaneShows()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            AppGlobals.AnalysisData.DpiX = 96
            ReportWriter.GetPageScale(0, output.WidthDivide, output.HeightDivide)
            output.SetPageFitState(PASS_2010.OutputFrm._PageFit.FitToWidth, True)
            CType(output.GetType().GetProperty("MenuViewZoom200", HiddenMember).GetValue(output), ToolStripMenuItem).PerformClick()
            CallHidden(output, "ToggleTreeView")
            Assert.Equal(200, output.textControl1.ZoomFactor)
        End Using
    End Sub

    ' Ctrl pressed in the text and let go in another control (Ctrl held over a click on the tree), whose key-up the
    ' text doesn't see: Fit to Width then stays in its mode (the zoom it set was taken for a Ctrl zoom, and the mode
    ' fell back to normal).
    <Fact>
    Public Sub FitToWidthHoldsAfterCtrlIsLetGoOutsideTheText()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            AppGlobals.AnalysisData.DpiX = 96
            ReportWriter.GetPageScale(0, output.WidthDivide, output.HeightDivide)
            GetType(Control).GetMethod("OnKeyDown", HiddenMember).Invoke(output.textControl1, {New KeyEventArgs(Keys.ControlKey Or Keys.Control)})
            output.SetPageFitState(PASS_2010.OutputFrm._PageFit.FitToWidth, True)
            Assert.Equal(PASS_2010.OutputFrm._PageFit.FitToWidth, output.PageFit)
        End Using
    End Sub

    ' The output window closed while its zoom-in button is held (Alt+F4): the button loses the mouse and never sees the
    ' release, and the held repeat stops there; it ran on in the hidden window, and the press's handler never returned.
    <Fact>
    Public Sub ZoomButtonHeldAsItsWindowClosesStopsRepeating()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            ModalForms.CountClosedWhile(
                Sub()
                    output.Show()
                    output.SecondNcButton.Capture = True
                    Using closing As New Timer With {.Interval = 200}, guard As New Timer With {.Interval = 2000}
                        AddHandler closing.Tick, Sub()
                                                     closing.Stop()
                                                     output.Close()
                                                 End Sub
                        ' Ends the press, as its release would, if nothing else has.
                        AddHandler guard.Tick, Sub() output.TimeFlag = False
                        closing.Start()
                        guard.Start()
                        GetType(Control).GetMethod("OnMouseDown", HiddenMember).Invoke(output.SecondNcButton, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                    End Using
                End Sub)
            ' The press's own step; the repeat starts after 600 ms.
            Assert.Equal(110, output.textControl1.ZoomFactor)
        End Using
    End Sub

    ' The Left key on the zoom slider zooms out by 1% (its one-tick step, 0.1%, was rounded back to 100%).
    <Fact>
    Public Sub ZoomSliderStepsWithTheArrowKeys()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            ' Its Load stops at the window menu's hidden names; the error messages are closed.
            ModalForms.CountClosedWhile(Sub() output.Show())
            output.zoomTrackBar.Focus()
            GetType(Control).GetMethod("OnKeyDown", HiddenMember).Invoke(output.zoomTrackBar, {New KeyEventArgs(Keys.Left)})
            Assert.Equal(99, output.textControl1.ZoomFactor)
        End Using
    End Sub

    ' View > Fit to Window, Fit to Width and the tree pane, chosen while the zoom slider keeps the focus, keep the fit
    ' mode: the zoom they set on the slider was taken for the user's own, which leaves the fit modes.
    <Fact>
    Public Sub FitCommandsWithTheZoomSliderFocusedKeepTheFitMode()
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            AppGlobals.AnalysisData.DpiX = 96
            ReportWriter.GetPageScale(0, output.WidthDivide, output.HeightDivide)
            ModalForms.CountClosedWhile(Sub() output.Show())
            Dim modes As New List(Of PASS_2010.OutputFrm._PageFit)
            For Each item As ToolStripMenuItem In {output.ExitMenuItem, output.SaveMenuItem2, output.ThirdMenuItem}
                output.zoomTrackBar.Focus()
                item.PerformClick()
                modes.Add(output.PageFit)
            Next
            Assert.Equal(New PASS_2010.OutputFrm._PageFit() {PASS_2010.OutputFrm._PageFit.FitToWindow, PASS_2010.OutputFrm._PageFit.FitToWidth, PASS_2010.OutputFrm._PageFit.FitToWidth}, modes.ToArray())
        End Using
    End Sub

    ' On a 144-dpi screen the start scales by 1.03 * 144 / 120; the output window scales itself as it is made
    ' (InitializeWindow) and its Load fits the tool bar to its buttons' height plus 3 (ArrangeToolbarButtons).
    ' The tool bar's buttons and the tree pane's buttons stand whole in their strips.
    <Fact>
    Public Sub ScaledOutputWindowShowsItsToolbarAndTreeButtonsWhole()
        AppGlobals.AnalysisData.ScaleFactorX = 1.236
        AppGlobals.AnalysisData.ScaleFactorY = 1.236
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
                CallHidden(output, "ArrangeToolbarButtons")
                For Each strip As Control In {output.PrimaryPanel, output.PanelNavPane}
                    strip.PerformLayout()
                    Assert.Empty(strip.Controls.Cast(Of Control)().Where(Function(b) b.Dock = DockStyle.None AndAlso Not strip.ClientRectangle.Contains(b.Bounds)).Select(Function(b) b.Name))
                Next
            End Using
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
    End Sub

    ' The picture window on slot 7, whose 40 by 30 picture the program keeps as Temp7.bmp in the work folder
    ' (InputPath), shown.
    Private Sub ShowSlotSevenPicture(ByVal picture As PASS_2010.BigPicFrm)
        Using bmp As New Bitmap(40, 30)
            bmp.Save(Path.Combine(folder, "Temp7.bmp"), Imaging.ImageFormat.Bmp)
            picture.PictureBox1.BackgroundImage = New Bitmap(bmp)
        End Using
        picture.PictureBox1.Tag = 7
        picture.Show()
    End Sub

End Class
