Imports System.Drawing
Imports System.Windows.Forms
Imports Charting

Public Class ShapesTests

    ' The fill-colour dialog, opened on a gradient fill as PlotHelpers.EditFill opens it, draws its two
    ' separator lines, and a stop that takes the focus moves the preview circle under it in the stop's
    ' colour (FillColorFrm.SetColorStop).
    <Fact>
    Public Sub FillDialogCircleFollowsTheSelectedStop()
        LicenseChecker.InitializeTables()
        PlotParameterReader.InitializeFills()
        ' Tool tips whose text is a hidden text are looked up in UnitList, which the program fills nowhere.
        If AppGlobals.KeyList Is Nothing Then ReDim AppGlobals.KeyList(999999)
        If AppGlobals.UnitList Is Nothing Then ReDim AppGlobals.UnitList(999999)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Try
            dialog._fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(41)), Charting2.FillStructure)
            dialog.Show()
            Dim lastStop As Control = dialog.FillPanel.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).Last()
            lastStop.Focus()
            Application.DoEvents()
            Dim container As Control = dialog.DrawingContainer
            Using bmp As New Bitmap(container.Width, container.Height)
                container.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                Assert.Equal(Color.DarkGray.ToArgb, bmp.GetPixel(150, 7).ToArgb)
                Assert.Equal(Color.WhiteSmoke.ToArgb, bmp.GetPixel(150, 9).ToArgb)
                Assert.Equal(lastStop.BackColor.ToArgb, bmp.GetPixel(lastStop.Left + 8, 23).ToArgb)
                Assert.NotEqual(lastStop.BackColor.ToArgb, bmp.GetPixel(24, 23).ToArgb)
            End Using
        Finally
            dialog.Dispose()
        End Try
    End Sub

End Class
