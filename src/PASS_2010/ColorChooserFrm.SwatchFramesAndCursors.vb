' Handles the color chooser's swatch outlines and its two mouse-driven pickers: a vertical
' luminosity strip and a hue/saturation square. The Paint handlers redraw a bordered bitmap onto
' whichever swatch PictureBox raised them. They also record a combined swatch index in _greenValue
' and add a thick black border to the one box whose combined index matches _selectedIndex. The
' picker handlers turn the cursor position into HSL channels of _selectedColor, rebuild its RGB
' through HslToColor, and then call SyncNumericBoxes and ApplySelectedColor. Mouse-down sets a
' flag that later moves check, and mouse-up clears it.
Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits Form

#Region " Private Vars "
    ' //Private Variables
#End Region

    ''' <summary>
    ''' Copies the chosen recent swatch's BackColor into all six channels of _selectedColor, with
    ''' HSL derived by RgbToHsl. It then refreshes the numeric boxes and indicators before applying
    ''' the color. The index is not range-checked, so an index outside RecentColorsPB throws.
    ''' </summary>
    Private Sub SelectRecentColor(ByVal index As Integer)
        Dim hsl As New Charting.ColorConversion.HslValue
        Dim backColor As Color = RecentColorsPB(index).BackColor
        hsl = Charting.ColorConversion.RgbToHsl(backColor.R, RecentColorsPB(index).BackColor.G, RecentColorsPB(index).BackColor.B)
        _selectedColor.Red = RecentColorsPB(index).BackColor.R
        _selectedColor.Green = RecentColorsPB(index).BackColor.G
        _selectedColor.Blue = RecentColorsPB(index).BackColor.B
        _selectedColor.Hue = hsl.Hue
        _selectedColor.Saturation = hsl.Saturation
        _selectedColor.Luminosity = hsl.Luminosity
        ' Every channel is set before these calls run, so each of them reads one consistent color.
        SyncNumericBoxes()
        PositionIndicators()
        PositionValueIndicator()
        ApplySelectedColor()
    End Sub

#Region "Private Sub GrowPicBoxes"
    ' //Big Border Rectangle to represent Selected
    ' //Recent PictureBoxes
    Private Sub PaintBasicColorFrame(ByVal sender As Object, ByVal e As EventArgs)
        ' IndexOf gives -1 for a sender not in the array, and the >= 1 test also skips element 0,
        ' so only elements 1 onward are painted. The bitmap takes its size from element 1, which
        ' treats all swatches as the same size.
        Dim LastPB As Integer = Array.IndexOf(BasicColorsPB, sender)
        If LastPB >= 1 Then
            Dim b As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
            Using g As Graphics = Graphics.FromImage(b)

                Const WhiteBorder As Single = 1
                Const BlackBorder As Single = 3

                Dim WhitePen As New Pen(Color.White, WhiteBorder)
                Dim GrayPen As New Pen(Color.LightGray, WhiteBorder)
                Dim BlackPen As New Pen(Color.Black, WhiteBorder)
                Dim BlackPenBorder As New Pen(Color.Black, BlackBorder)

                ' //Set the Last Selected to the Recent Black Selected PB
                _greenValue = LastPB

                ' Picks the thin outline colour by index: 73 through 80 get light gray, the listed
                ' indices get black, and all others get white. Shrinking the rectangle by one
                ' keeps its right and bottom edges inside the bitmap.
                Select Case LastPB
                    Case 73, 74, 75, 76, 77, 78, 79, 80
                        g.DrawRectangle(GrayPen, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
                    Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                        g.DrawRectangle(BlackPen, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
                    Case Else
                        g.DrawRectangle(WhitePen, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
                End Select

                ' The 3-pixel border is drawn over the thin outline only for the box whose index
                ' equals _selectedIndex, so only that swatch looks selected.
                If LastPB = _selectedIndex Then
                    g.DrawRectangle(BlackPenBorder, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
                End If
                WhitePen.Dispose()
                GrayPen.Dispose()
                BlackPen.Dispose()
                BlackPenBorder.Dispose()

            End Using

            BasicColorsPB(LastPB).Image = b
        End If
    End Sub
    ''' <summary>
    ''' Clears _greenValue to -1 and leaves most basic swatches without an image. Only indices 73
    ''' through 80 keep a thin black outline, and the selected swatch still gets the thick border.
    ''' </summary>
    Private Sub PaintBasicColorSwatch(ByVal sender As Object, ByVal e As EventArgs)
        Dim LastPB As Integer = Array.IndexOf(BasicColorsPB, sender)
        If LastPB >= 1 Then
            Dim b As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
            Using g As Graphics = Graphics.FromImage(b)

                Const BlackBorder As Single = 1
                Const BlackBorderLarge As Single = 3

                Dim BlackPen As New Pen(Color.Black, BlackBorder)
                Dim BlackPenLarge As New Pen(Color.Black, BlackBorderLarge)

                ' //Set the Last Selected to the Recent Black Selected PB
                _greenValue = -1

                If LastPB >= 73 AndAlso LastPB <= 80 Then
                    g.DrawRectangle(BlackPen, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
                    BasicColorsPB(LastPB).Image = b
                Else
                    ' The image is cleared before the selection test; when this box is selected,
                    ' the thick border is drawn and the same bitmap is assigned back.
                    BasicColorsPB(LastPB).Image = Nothing
                End If

                If LastPB = _selectedIndex Then
                    g.DrawRectangle(BlackPenLarge, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
                    BasicColorsPB(LastPB).Image = b
                End If
                BlackPen.Dispose()
                BlackPenLarge.Dispose()

            End Using
            ' The bitmap is disposed only when no box kept it, that is when the index is outside
            ' 73 through 80 and is not the selected one.
            If BasicColorsPB(LastPB).Image IsNot b Then b.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Draws a thin black outline and stores the index plus 88 in _greenValue. For example,
    ''' PicBox(3) stores 91 and gets the thick border only when _selectedIndex is 91.
    ''' </summary>
    Private Sub PaintPicBoxSelected(ByVal sender As Object, ByVal e As EventArgs)
        Dim LastPB As Integer = Array.IndexOf(PicBox, sender)
        If LastPB >= 1 Then
            Dim b As New Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
            Using g As Graphics = Graphics.FromImage(b)

                Const Border As Single = 1
                Const LargeBorder As Single = 3

                Dim BlackPen As New Pen(Color.Black, Border)
                Dim BlackPenLarge As New Pen(Color.Black, LargeBorder)

                ' //Set the Last Selected to the Recent Black Selected PB
                _greenValue = LastPB + 88

                g.DrawRectangle(BlackPen, 0, 0, PicBox(1).Width - 1, PicBox(1).Height - 1)

                If LastPB = _selectedIndex - 88 Then
                    g.DrawRectangle(BlackPenLarge, 0, 0, PicBox(1).Width - 1, PicBox(1).Height - 1)
                End If
                BlackPen.Dispose()
                BlackPenLarge.Dispose()
            End Using

            ' The old image is disposed only after the new bitmap is in place, so the box never
            ' shows a disposed image.
            Dim OldImage As Image = PicBox(LastPB).Image
            PicBox(LastPB).Image = b
            If OldImage IsNot Nothing Then OldImage.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Uses a dark gray thin outline and resets _greenValue to -1. The thick border still follows
    ''' the 88 offset, so a selected box keeps its mark.
    ''' </summary>
    Private Sub PaintPicBoxHighlight(ByVal sender As Object, ByVal e As EventArgs)
        Dim LastPB As Integer = Array.IndexOf(PicBox, sender)
        If LastPB >= 1 Then
            Dim b As New Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
            Using g As Graphics = Graphics.FromImage(b)

                Const Border As Single = 1
                Const LargeBorder As Single = 3

                Dim GrayPen As New Pen(Color.DarkGray, Border)
                Dim BlackPenLarge As New Pen(Color.Black, LargeBorder)

                ' //Set the Last Selected to the Recent Black Selected PB
                _greenValue = -1

                g.DrawRectangle(GrayPen, 0, 0, PicBox(1).Width - 1, PicBox(1).Height - 1)

                If LastPB = _selectedIndex - 88 Then
                    g.DrawRectangle(BlackPenLarge, 0, 0, PicBox(1).Width - 1, PicBox(1).Height - 1)
                End If
                GrayPen.Dispose()
                BlackPenLarge.Dispose()
            End Using

            Dim OldImage As Image = PicBox(LastPB).Image
            PicBox(LastPB).Image = b
            If OldImage IsNot Nothing Then OldImage.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Same as the PicBox handler but with an offset of 108. For example, RecentColorsPB(2) stores
    ''' 110 and is thickly bordered when _selectedIndex is 110.
    ''' </summary>
    Private Sub PaintRecentSelected(ByVal sender As Object, ByVal e As EventArgs)
        Dim LastPB As Integer = Array.IndexOf(RecentColorsPB, sender)
        If LastPB >= 1 Then
            Dim b As New Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
            Using g As Graphics = Graphics.FromImage(b)

                Const Border As Single = 1
                Const LargeBorder As Single = 3

                Dim BlackPen As New Pen(Color.Black, Border)
                Dim BlackPenLarge As New Pen(Color.Black, LargeBorder)

                ' //Set the Last Selected to the Recent Black Selected PB
                _greenValue = LastPB + 108

                g.DrawRectangle(BlackPen, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)

                If LastPB = _selectedIndex - 108 Then
                    g.DrawRectangle(BlackPenLarge, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
                End If
                BlackPen.Dispose()
                BlackPenLarge.Dispose()
            End Using

            Dim OldImage As Image = RecentColorsPB(LastPB).Image
            RecentColorsPB(LastPB).Image = b
            If OldImage IsNot Nothing Then OldImage.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Dark gray variant for recent swatches: _greenValue goes to -1, while the selection border
    ''' with the 108 offset is kept.
    ''' </summary>
    Private Sub PaintRecentHighlight(ByVal sender As Object, ByVal e As EventArgs)
        Dim LastPB As Integer = Array.IndexOf(RecentColorsPB, sender)
        If LastPB >= 1 Then
            Dim b As New Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
            Using g As Graphics = Graphics.FromImage(b)

                Const Border As Single = 1
                Const LargeBorder As Single = 3

                Dim GrayPen As New Pen(Color.DarkGray, Border)
                Dim BlackPenLarge As New Pen(Color.Black, LargeBorder)

                ' //Set the Last Selected to the Recent Black Selected PB
                _greenValue = -1

                g.DrawRectangle(GrayPen, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)

                If LastPB = _selectedIndex - 108 Then
                    g.DrawRectangle(BlackPenLarge, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
                End If
                GrayPen.Dispose()
                BlackPenLarge.Dispose()
            End Using

            Dim OldImage As Image = RecentColorsPB(LastPB).Image
            RecentColorsPB(LastPB).Image = b
            If OldImage IsNot Nothing Then OldImage.Dispose()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the swatch images and sets _selectedIndex to -1, so no swatch keeps a thick border,
    ''' then marks area 5 active. MouseIsDown is set before the first update so that later moves
    ''' keep tracking until mouse-up.
    ''' </summary>
    Private Sub OnSpectrumMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SwatchPictureBox.MouseDown
        CreateSwatchImages()
        _selectedIndex = -1
        SetIndicatorsWhite()
        _activeArea = 5
        MouseIsDown = True
        PaintRightArrowButton()
        SwatchPictureBox.Focus()
        UpdateFromSpectrumCursor()
    End Sub
    Private Sub OnSpectrumMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SwatchPictureBox.MouseMove
        ' Moves without a prior mouse-down on the strip are ignored.
        If MouseIsDown Then
            UpdateFromSpectrumCursor()
        End If
    End Sub
    Private Sub OnSpectrumMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SwatchPictureBox.MouseUp
        MouseIsDown = False
        SwatchPictureBox.Focus()
    End Sub
    ''' <summary>
    ''' Reads the screen cursor rather than the event arguments, converts it to strip coordinates
    ''' and clamps it to 0..255. Luminosity is inverted, so the top is 255; a cursor at y 300 clamps
    ''' to 255 and gives luminosity 0.
    ''' </summary>
    Private Sub UpdateFromSpectrumCursor()
        Dim CurPos As Point = Cursor.Position
        CursorY = SwatchPictureBox.PointToClient(CurPos).Y
        If CursorY < 0 Then
            CursorY = 0
        End If
        If CursorY > 255 Then
            CursorY = 255
        End If
        ' The button's Top tracks the clamped Y directly, so its position and luminosity always
        ' add to 255 after this call.
        ColorWheelButton.Top = CursorY
        _selectedColor.Luminosity = 255 - CursorY
        ' Hue and saturation are kept, and only RGB is recomputed from the new luminosity.
        Dim NewColor As Color = Charting.ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
        _selectedColor.Red = NewColor.R
        _selectedColor.Green = NewColor.G
        _selectedColor.Blue = NewColor.B
        SyncNumericBoxes()
        ApplySelectedColor()
    End Sub
    ''' <summary>
    ''' Keeps the Top plus luminosity relationship by moving the button up one pixel as luminosity
    ''' rises by one. The guard stops at 255, so a step from 254 to 255 is the last one taken.
    ''' </summary>
    Private Sub StepSpectrumUp()
        If _selectedColor.Luminosity < 255 Then
            ColorWheelButton.Top = ColorWheelButton.Top - 1
            _selectedColor.Luminosity = _selectedColor.Luminosity + 1
            Dim NewColor As Color = Charting.ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
            _selectedColor.Red = NewColor.R
            _selectedColor.Green = NewColor.G
            _selectedColor.Blue = NewColor.B
            SyncNumericBoxes()
            ApplySelectedColor()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the up step: the button moves down as luminosity falls, and nothing happens once
    ''' it reaches 0.
    ''' </summary>
    Private Sub StepSpectrumDown()
        If _selectedColor.Luminosity > 0 Then
            ColorWheelButton.Top = ColorWheelButton.Top + 1
            _selectedColor.Luminosity = _selectedColor.Luminosity - 1
            Dim NewColor As Color = Charting.ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
            _selectedColor.Red = NewColor.R
            _selectedColor.Green = NewColor.G
            _selectedColor.Blue = NewColor.B
            SyncNumericBoxes()
            ApplySelectedColor()
        End If
    End Sub
    ''' <summary>
    ''' Clears the swatch selection, marks area 4 active and refreshes the display. It then blacks
    ''' out the four indicator boxes' BackColor before tracking starts.
    ''' </summary>
    Private Sub OnQuadMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PreviewPictureBox.MouseDown
        CreateSwatchImages()
        _selectedIndex = -1
        _activeArea = 4
        RefreshDisplay()
        MouseIsDownQuad = True
        HuePictureBox.BackColor = Color.Black
        SamplePictureBox.BackColor = Color.Black
        HuePickerBox.BackColor = Color.Black
        SaturationPickerBox.BackColor = Color.Black
        PreviewPictureBox.Focus()
        UpdateFromQuadCursor()
    End Sub
    Private Sub OnQuadMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PreviewPictureBox.MouseMove
        If MouseIsDownQuad Then
            UpdateFromQuadCursor()
            PreviewPictureBox.Focus()
        End If
    End Sub
    Private Sub OnQuadMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PreviewPictureBox.MouseUp
        MouseIsDownQuad = False
        PreviewPictureBox.Focus()
    End Sub
    ''' <summary>
    ''' Maps the clamped X to hue and the inverted Y to saturation, keeping luminosity. For example,
    ''' client point (300, 40) gives hue 255 and saturation 215.
    ''' </summary>
    Private Sub UpdateFromQuadCursor()
        Dim CurPos As Point = Cursor.Position
        CursorXYY = PreviewPictureBox.PointToClient(CurPos).Y
        CursorXYX = PreviewPictureBox.PointToClient(CurPos).X
        If CursorXYY < 0 Then
            CursorXYY = 0
        End If
        If CursorXYY > 255 Then
            CursorXYY = 255
        End If
        If CursorXYX < 0 Then
            CursorXYX = 0
        End If
        If CursorXYX > 255 Then
            CursorXYX = 255
        End If
        _selectedColor.Hue = CursorXYX
        _selectedColor.Saturation = 255 - CursorXYY
        Dim NewColor As Color = Charting.ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
        _selectedColor.Red = NewColor.R
        _selectedColor.Green = NewColor.G
        _selectedColor.Blue = NewColor.B
        SyncNumericBoxes()
        ' Indicators are moved after the numeric boxes sync and before the color is applied, so
        ' they reflect the new hue and saturation.
        PositionIndicators()
        ApplySelectedColor()
    End Sub
    ''' <summary>
    ''' Advances hue by one and slides the four indicator boxes one pixel right to match. At 255 it
    ''' wraps to hue 0 and moves them back 255 pixels, which undoes the 255 single steps taken since
    ''' 0.
    ''' </summary>
    Private Sub SlideQuadPanels()
        If _selectedColor.Hue < 255 Then
            HuePictureBox.Left = HuePictureBox.Left + 1
            HuePickerBox.Left = HuePickerBox.Left + 1
            SamplePictureBox.Left = SamplePictureBox.Left + 1
            SaturationPickerBox.Left = SaturationPickerBox.Left + 1
            _selectedColor.Hue = _selectedColor.Hue + 1
        Else
            HuePictureBox.Left = HuePictureBox.Left - 255
            HuePickerBox.Left = HuePickerBox.Left - 255
            SamplePictureBox.Left = SamplePictureBox.Left - 255
            SaturationPickerBox.Left = SaturationPickerBox.Left - 255
            _selectedColor.Hue = _selectedColor.Hue - 255
        End If
        Dim NewColor As Color = Charting.ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
        _selectedColor.Red = NewColor.R
        _selectedColor.Green = NewColor.G
        _selectedColor.Blue = NewColor.B
        SyncNumericBoxes()
        ' The colour lines are repainted for the new hue and saturation before the colour is
        ' applied.
        PaintColorLines(_selectedColor.Hue, _selectedColor.Saturation)
        ApplySelectedColor()
    End Sub
End Class
End Namespace
