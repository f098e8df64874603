' Places the four crosshair markers over the hue/saturation field and the luminosity button from
' the stored selection, and handles the dialog's buttons, its colour-wheel clicks and the frames
' that mark the selected swatch. A wheel press reads the pixel under the mouse, converts it to HSL
' and stores it in _selectedColor. It then syncs the number boxes, moves the markers and calls
' ApplySelectedColor. Accepting moves the main box colour to the front of the recent list, reloads
' the recent swatches, sets MyColor and Cancelled and closes the form. _activeArea is shared state
' that each handler sets to its own area number.
Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    'Functions
    Private Sub PositionIndicators()
        ' The four boxes surround the point (X + Hue, Y + 255 - Saturation), so higher saturation
        ' sits higher: markers above (-9) and below (+5) it, and left (-9) and right (+5) of it.
        ' For example, Hue 120 and Saturation 200 give this top Y + 46 and left X + 119.
        HuePictureBox.Top = PreviewPictureBox.Location.Y + 255 - _selectedColor.Saturation - 9
        HuePictureBox.Left = PreviewPictureBox.Location.X + _selectedColor.Hue - 1

        HuePickerBox.Top = PreviewPictureBox.Location.Y + 255 - _selectedColor.Saturation - 1
        HuePickerBox.Left = PreviewPictureBox.Location.X + _selectedColor.Hue - 9

        SamplePictureBox.Top = PreviewPictureBox.Location.Y + 255 - _selectedColor.Saturation + 5
        SamplePictureBox.Left = PreviewPictureBox.Location.X + _selectedColor.Hue - 1

        SaturationPickerBox.Top = PreviewPictureBox.Location.Y + 255 - _selectedColor.Saturation - 1
        SaturationPickerBox.Left = PreviewPictureBox.Location.X + _selectedColor.Hue + 5

        ' The guide lines are painted from the same hue and saturation, so they stay aligned with
        ' the markers.
        PaintColorLines(_selectedColor.Hue, _selectedColor.Saturation)
    End Sub
    Private Sub PositionValueIndicator()
        ' The position is inverted and not offset by any control: luminosity 255 puts the button
        ' at top 0, and luminosity 0 puts it at 255.
        ColorWheelButton.Top = 255 - _selectedColor.Luminosity
    End Sub
    Private Sub OnOkClick(ByVal d As Object, ByVal e As System.EventArgs)
        AcceptSelectedColor()
    End Sub
    Private Sub AcceptSelectedColor()
        Dim ActiveCol As Integer = 1

        ' The chosen colour must be moved to the front before the loop below reads
        ' SecondaryFormats back. Otherwise the recent swatches would show the list without it.
        ' Color.FromArgb reads each stored Integer as packed ARGB.
        Charting.RenderHelpers.MoveToFront(MainPictureBox.BackColor)
        For ActiveCol = 1 To Charting.AppGlobals.GridSettings.SecondaryCount
            RecentColorsPB(ActiveCol).BackColor = Color.FromArgb(Charting.AppGlobals.GridSettings.SecondaryFormats(ActiveCol))
        Next
        Charting.RenderHelpers.WriteLineGroupSection(1)

        ' Runs before the dialog closes, so later code sees HueSectors equal to the current
        ' DefaultAlpha.
        Charting.ColorConversion.HueSectors = Charting.ColorConversion.DefaultAlpha
        ' MyColor and Cancelled are set before Close, so code that reads them after the dialog
        ' returns sees the accepted result.
        MyColor = MainPictureBox.BackColor
        Cancelled = False
        Me.Close()
    End Sub
    Private Sub OnCancelClick(ByVal d As Object, ByVal e As System.EventArgs)
        ' Puts back the colour held by SecondaryPictureBox, so the main box no longer shows the
        ' unaccepted pick.
        MainPictureBox.BackColor = SecondaryPictureBox.BackColor
        Cancelled = True
        Me.Close()
    End Sub
    Private Sub OnDefineColorClick(ByVal d As Object, ByVal e As System.EventArgs)
        ' The markers turn white and the display is refreshed before the modal dialog opens. The
        ' dialog is disposed once it returns.
        _activeArea = 19
        SetIndicatorsWhite()
        RefreshDisplay()
        Charting.MyServices.DialogFactory.DefineColorForm().ShowDialog()
        Charting.MyServices.DialogFactory.DefineColorForm().Dispose()
    End Sub
    Private Sub OnEditComponentsClick(ByVal d As Object, ByVal e As System.EventArgs)
        _activeArea = 12
        ' The main box colour becomes HighlightColor and is split into HSL. Hue goes to SpinBox3,
        ' saturation to SpinBox2 and luminosity to SpinBox1, and then the wheel is repainted.
        Charting.ColorConversion.HighlightColor = MainPictureBox.BackColor

        Dim tmp As Charting.ColorConversion.HslValue = Charting.ColorConversion.RgbToHsl(Charting.ColorConversion.HighlightColor.R, Charting.ColorConversion.HighlightColor.G, Charting.ColorConversion.HighlightColor.B)
        SpinBox3.Value = tmp.Hue
        SpinBox2.Value = tmp.Saturation
        SpinBox1.Value = tmp.Luminosity
        PaintColorWheel()
    End Sub
    Private Sub OnComponentValueChanged(ByVal d As Object, ByVal e As System.EventArgs)
        ' Convert.ToInt32 rounds a Decimal half to even, so a fractional alpha such as 2.5 becomes
        ' 2.
        Charting.ColorConversion.DefaultAlpha = Convert.ToInt32(AlphaSpinBox.Value)
        PaintColorWheel()
    End Sub
    ''' <summary>
    ''' Despite its name, this runs when AlphaSpinBox gains focus.
    ''' </summary>
    Private Sub OnBasicModeClick(ByVal d As Object, ByVal e As System.EventArgs) Handles AlphaSpinBox.Enter
        _activeArea = 11
    End Sub
    Private Sub OnShowPaletteClick(ByVal d As Object, ByVal e As System.EventArgs)
        _activeArea = 16
        Charting.MyServices.DialogFactory.ColorPaletteForm().ShowDialog()
        Charting.MyServices.DialogFactory.ColorPaletteForm().Dispose()
    End Sub
    Private Sub OnRecentColorClick(ByVal d As Object, ByVal e As System.EventArgs)
        AcceptSelectedColor()
    End Sub
    Private Sub OnBasicColorClick(ByVal d As Object, ByVal e As System.EventArgs)
        AcceptSelectedColor()
    End Sub
    Private Sub OnColorWheelMouseDown(ByVal d As Object, ByVal e As MouseEventArgs) Handles PreviewBox.MouseDown
        'kleinster kreis auf bild: Radius zwischen mittelpunkt und mausposition
        Dim CycleRadius As Double = Math.Sqrt((e.X - PreviewBox.Width / 2) * (e.X - PreviewBox.Width / 2) + (e.Y - PreviewBox.Width / 2) * (e.Y - PreviewBox.Width / 2))
        ' The radius uses Width / 2 for both axes, so the box is treated as square. With width
        ' 200, a press at (190, 100) gives radius 90 and is taken, while (200, 100) gives 100 and
        ' is ignored.
        If CycleRadius >= PreviewBox.Width / 2 Then Exit Sub
        PreviewBox.Focus()
        ' Mouse coordinates index the image directly, so the bitmap must match the box's pixel
        ' size.
        Dim col As Color = CType(PreviewBox.Image, Bitmap).GetPixel(e.X, e.Y)
        Dim tmp As New Charting.ColorConversion.HslValue
        tmp = Charting.ColorConversion.RgbToHsl(col.R, col.G, col.B)
        _selectedColor.Red = col.R
        _selectedColor.Green = col.G
        _selectedColor.Blue = col.B
        _selectedColor.Hue = tmp.Hue
        _selectedColor.Saturation = tmp.Saturation
        _selectedColor.Luminosity = tmp.Luminosity
        ' The number boxes and both indicators are updated from _selectedColor before the swatch
        ' index and area change and the colour is applied.
        SyncNumericBoxes()
        PositionIndicators()
        PositionValueIndicator()
        ' A pick from the wheel belongs to no swatch, so the index is set to -1, and the keyboard
        ' area is the wheel's page (10), as the quad and bar presses take theirs.
        _selectedIndex = -1
        _activeArea = 10
        ApplySelectedColor()
    End Sub
    Private Sub OnColorWheelMouseMove(ByVal d As Object, ByVal e As MouseEventArgs) Handles PreviewBox.MouseDoubleClick
        'kleinster kreis auf bild: Radius zwischen mittelpunkt und mausposition
        Dim CycleRadius As Double = Math.Sqrt((e.X - PreviewBox.Width / 2) * (e.X - PreviewBox.Width / 2) + (e.Y - PreviewBox.Width / 2) * (e.Y - PreviewBox.Width / 2))
        ' A double-click inside the circle accepts the colour that the mouse-down of the same
        ' click already picked.
        If CycleRadius >= PreviewBox.Width / 2 Then Exit Sub
        AcceptSelectedColor()
    End Sub
    Private Sub CreateSwatchImages()

        Dim tmpbmImage1 As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        Dim tmpgrImage1 As Graphics
        tmpgrImage1 = Graphics.FromImage(CType(tmpbmImage1, Image))

        Dim tmpbmImage2 As New Bitmap(RecentColorsPB(1).Width, BasicColorsPB(1).Height)
        Dim tmpgrImage2 As Graphics
        tmpgrImage2 = Graphics.FromImage(CType(tmpbmImage2, Image))

        ' Four frames: black and black again (sized to the recent swatches), then light gray and
        ' white. They stay assigned to the PictureBoxes, so only their Graphics objects are
        ' disposed.
        Dim bmImage1 As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        Dim grImage1 As Graphics
        grImage1 = Graphics.FromImage(CType(bmImage1, Image))

        Dim bmImage2 As New Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
        Dim grImage2 As Graphics
        grImage2 = Graphics.FromImage(CType(bmImage2, Image))

        Dim bmImage3 As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        Dim grImage3 As Graphics
        grImage3 = Graphics.FromImage(CType(bmImage3, Image))

        Dim bmImage4 As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        Dim grImage4 As Graphics
        grImage4 = Graphics.FromImage(CType(bmImage4, Image))

        Dim PenWhite As Pen = New Pen(Color.White, 1)
        Dim PenGray As Pen = New Pen(Color.LightGray, 1)
        Dim PenBlack As Pen = New Pen(Color.Black, 1)
        Dim PenBlackThick As Pen = New Pen(Color.Black, 3)

        tmpgrImage1.DrawRectangle(PenBlackThick, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1) 'bilder sollen alle gleich sein, daher nur BasicColorsPB(1)
        tmpgrImage2.DrawRectangle(PenBlackThick, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
        grImage1.DrawRectangle(PenBlack, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        grImage2.DrawRectangle(PenBlack, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
        grImage3.DrawRectangle(PenGray, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        grImage4.DrawRectangle(PenWhite, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        grImage1.DrawRectangle(PenBlack, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)

        tmpgrImage1.Dispose()
        tmpgrImage2.Dispose()
        grImage1.Dispose()
        grImage2.Dispose()
        grImage3.Dispose()
        grImage4.Dispose()
        PenWhite.Dispose()
        PenGray.Dispose()
        PenBlack.Dispose()
        PenBlackThick.Dispose()
        tmpbmImage1.Dispose()
        tmpbmImage2.Dispose()


        ' Every basic swatch is cleared, and then swatches 73 to 80 get the black frame by
        ' default.
        For ActiveCol = 1 To 88
            BasicColorsPB(ActiveCol).Image = Nothing
        Next

        For ActiveCol = 73 To 80
            BasicColorsPB(ActiveCol).Image = bmImage1
        Next

        ' All 20 PicBox and recent swatches are cleared as well, so no old frame survives.
        For ActiveCol = 1 To 20
            PicBox(ActiveCol).Image = Nothing 'artifact removal
            RecentColorsPB(ActiveCol).Image = Nothing
        Next

        ' Only the swatch equal to _greenValue gets a highlight frame. Values 73 to 80 get gray,
        ' the listed values get black and any other value up to 88 gets white. For example, 20
        ' gives black and 50 gives white.
        For ActiveCol = 1 To 88
            If ActiveCol = _greenValue Then
                Select Case _greenValue
                    Case 73, 74, 75, 76, 77, 78, 79, 80
                        BasicColorsPB(ActiveCol).Image = bmImage3
                        Continue For
                    Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                        BasicColorsPB(ActiveCol).Image = bmImage1
                        Continue For
                    Case Else
                        BasicColorsPB(ActiveCol).Image = bmImage4
                End Select
            End If
        Next

        For ActiveCol = 1 To 20
            ' _greenValue 89 to 108 maps to PicBox 1 to 20, so 95 frames PicBox(7).
            If ActiveCol = _greenValue - 88 Then
                PicBox(ActiveCol).Image = bmImage2
            End If
        Next

        For ActiveCol = 1 To 20
            ' _greenValue 109 to 128 maps to the recent swatches 1 to 20. A value outside 1 to 128
            ' frames nothing in any loop.
            If ActiveCol = _greenValue - 108 Then
                RecentColorsPB(ActiveCol).Image = bmImage2
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the four crosshair markers to white. SetIndicatorsBlack below sets them to black.
    ''' </summary>
    Private Sub SetIndicatorsWhite()
        HuePictureBox.BackColor = Color.White
        SamplePictureBox.BackColor = Color.White
        HuePickerBox.BackColor = Color.White
        SaturationPickerBox.BackColor = Color.White
    End Sub
    Private Sub SetIndicatorsBlack()
        HuePictureBox.BackColor = Color.Black
        SamplePictureBox.BackColor = Color.Black
        HuePickerBox.BackColor = Color.Black
        SaturationPickerBox.BackColor = Color.Black
    End Sub
    ''' <summary>
    ''' Repainting the left arrow button is the only refresh done here.
    ''' </summary>
    Private Sub RefreshDisplay()
        PaintLeftArrowButton()
    End Sub
End Class
End Namespace
