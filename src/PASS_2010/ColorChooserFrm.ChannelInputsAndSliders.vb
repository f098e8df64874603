' Lets the user edit the selected colour by nudging hue and saturation one step at a time or by
' typing into three spin boxes, and keeps the RGB and HSL halves of _selectedColor in step. When
' SolidRadioButton is checked the spin boxes hold red, green and blue; otherwise they hold hue,
' saturation and luminosity. Each edit path updates one model, converts it to the other through
' ColorConversion, then calls SyncNumericBoxes and the indicator or repaint helpers, and finally
' ApplySelectedColor. OnFormLoad also runs on every mode toggle, so it reloads the spin boxes and
' relabels them for the new mode.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits Form

#Region " Defined Variables "

#End Region

    ''' <summary>
    ''' Moves hue down by one, shifting the four picture and picker boxes left by one pixel to
    ''' match. At hue 0 it wraps instead: hue becomes 255 and the boxes jump 255 pixels right, so 0
    ''' goes to 255.
    ''' </summary>
    Private Sub SlideLeft()
        If _selectedColor.Hue > 0 Then
            HuePictureBox.Left -= 1
            HuePickerBox.Left -= 1
            SamplePictureBox.Left -= 1
            SaturationPickerBox.Left -= 1

            _selectedColor.Hue -= 1
        Else
            HuePictureBox.Left += 255
            HuePickerBox.Left += 255
            SamplePictureBox.Left += 255
            SaturationPickerBox.Left += 255

            _selectedColor.Hue += 255
        End If

        ' Hue changed, so RGB is rebuilt from HSL. Otherwise the RGB fields would keep the old
        ' colour while the spin boxes and the applied colour used the new hue.
        Dim oCol As System.Drawing.Color = ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
        _selectedColor.Red = oCol.R
        _selectedColor.Green = oCol.G
        _selectedColor.Blue = oCol.B

        SyncNumericBoxes()
        PaintColorLines(_selectedColor.Hue, _selectedColor.Saturation)
        ApplySelectedColor()
    End Sub

    ''' <summary>
    ''' Raises saturation by one, up to 255. The boxes move up, so a smaller Top means higher
    ''' saturation. At 255 nothing moves and nothing is repainted.
    ''' </summary>
    Private Sub SlideUp()
        If _selectedColor.Saturation < 255 Then
            HuePictureBox.Top -= 1
            HuePickerBox.Top -= 1
            SamplePictureBox.Top -= 1
            SaturationPickerBox.Top -= 1

            _selectedColor.Saturation += 1

            Dim oCol As System.Drawing.Color = ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
            _selectedColor.Red = oCol.R
            _selectedColor.Green = oCol.G
            _selectedColor.Blue = oCol.B

            SyncNumericBoxes()
            PaintColorLines(_selectedColor.Hue, _selectedColor.Saturation)
            ApplySelectedColor()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of SlideUp: saturation drops by one and the boxes move down. It stops at 0, with no
    ''' wrap, unlike hue.
    ''' </summary>
    Private Sub SlideDown()
        If _selectedColor.Saturation > 0 Then
            HuePictureBox.Top += 1
            HuePickerBox.Top += 1
            SamplePictureBox.Top += 1
            SaturationPickerBox.Top += 1

            _selectedColor.Saturation -= 1

            Dim oCol As System.Drawing.Color = ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
            _selectedColor.Red = oCol.R
            _selectedColor.Green = oCol.G
            _selectedColor.Blue = oCol.B

            SyncNumericBoxes()
            PaintColorLines(_selectedColor.Hue, _selectedColor.Saturation)
            ApplySelectedColor()
        End If
    End Sub

    Private Sub OnChannelValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RedSpinBox.ValueChanged, GreenSpinBox.ValueChanged, BlueSpinBox.ValueChanged
        ' Counter trace: OnFormLoad sets it to 1, and the next three changes take it to 2, 3 and
        ' 4, where it resets to 0. From then on it stays at 0, so every later change calls
        ' CreateSwatchImages, until the next load sets it back to 1.
        If _blueValue <= 0 Then
            CreateSwatchImages()
        Else
            _blueValue += 1
        End If

        If _blueValue >= 4 Then
            _blueValue = 0
        End If

        ' only enter if number box changed by user
        If CType(sender, System.Windows.Forms.NumericUpDown).Focused = True Then
            ' clamping of the values
            If SolidRadioButton.Checked = True Then
                ' In RGB mode, a red value stepped past the range is pinned at 255 or 0.
                If RedSpinBox.Value = 256 Then RedSpinBox.Value = 255
                If RedSpinBox.Value = -1 Then RedSpinBox.Value = 0
                _selectedColor.Red = CInt(RedSpinBox.Value)
                _selectedColor.Green = CInt(GreenSpinBox.Value)
                _selectedColor.Blue = CInt(BlueSpinBox.Value)
                ' now we do the translations
                Dim oHsl As ColorConversion.HslValue
                oHsl = ColorConversion.RgbToHsl(_selectedColor.Red, _selectedColor.Green, _selectedColor.Blue)
                _selectedColor.Hue = oHsl.Hue
                _selectedColor.Saturation = oHsl.Saturation
                _selectedColor.Luminosity = oHsl.Luminosity
            Else
                ' In HSL mode the red box holds hue, which wraps instead: 256 becomes 0 and -1
                ' becomes 255.
                If RedSpinBox.Value = 256 Then RedSpinBox.Value = 0
                If RedSpinBox.Value = -1 Then RedSpinBox.Value = 255

                _selectedColor.Hue = CInt(RedSpinBox.Value)
                _selectedColor.Saturation = CInt(GreenSpinBox.Value)
                _selectedColor.Luminosity = CInt(BlueSpinBox.Value)

                Dim oCol As System.Drawing.Color = ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
                _selectedColor.Red = oCol.R
                _selectedColor.Green = oCol.G
                _selectedColor.Blue = oCol.B
            End If

            SyncNumericBoxes()
            PositionIndicators()
            PositionValueIndicator()

            ' A typed colour no longer matches any stored entry, so the index is cleared to -1
            ' before the colour is applied.
            _selectedIndex = -1
            ApplySelectedColor()
        End If
    End Sub

    Private Sub OnModeSevenChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RedSpinBox.Enter
        ' Typing in the first spin box makes 7 the active area. The green and blue boxes use 8 and
        ' 9, and OnFormLoad resets it to 6.
        _activeArea = 7

        SetIndicatorsWhite()
        RefreshDisplay()
    End Sub

    Private Sub OnModeEightChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles GreenSpinBox.Enter
        _activeArea = 8

        SetIndicatorsWhite()
        RefreshDisplay()
    End Sub

    Private Sub OnModeNineChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlueSpinBox.Enter
        _activeArea = 9

        SetIndicatorsWhite()
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves any of the three boxes. Out-of-range typed text could bypass the ±1
    ''' clamp in OnChannelValueChanged, so all three are forced into 0..255 here. The colour is then
    ''' recomputed in whichever model the current mode edits.
    ''' </summary>
    Private Sub ClampChannelInputs(ByVal sender As Object, ByVal e As System.EventArgs) Handles RedSpinBox.Leave, GreenSpinBox.Leave, BlueSpinBox.Leave
        ' make sure that the numeric up down is within bounds
        If RedSpinBox.Value > 255 Then RedSpinBox.Value = 255
        If GreenSpinBox.Value > 255 Then GreenSpinBox.Value = 255
        If BlueSpinBox.Value > 255 Then BlueSpinBox.Value = 255
        If RedSpinBox.Value < 0 Then RedSpinBox.Value = 0
        If GreenSpinBox.Value < 0 Then GreenSpinBox.Value = 0
        If BlueSpinBox.Value < 0 Then BlueSpinBox.Value = 0

        If SolidRadioButton.Checked = True Then
            _selectedColor.Red = CInt(RedSpinBox.Value)
            _selectedColor.Green = CInt(GreenSpinBox.Value)
            _selectedColor.Blue = CInt(BlueSpinBox.Value)

            ' now we do the translations
            Dim oHsl As ColorConversion.HslValue
            oHsl = ColorConversion.RgbToHsl(_selectedColor.Red, _selectedColor.Green, _selectedColor.Blue)
            _selectedColor.Hue = oHsl.Hue
            _selectedColor.Saturation = oHsl.Saturation
            _selectedColor.Luminosity = oHsl.Luminosity
        Else
            _selectedColor.Hue = CInt(RedSpinBox.Value)
            _selectedColor.Saturation = CInt(GreenSpinBox.Value)
            _selectedColor.Luminosity = CInt(BlueSpinBox.Value)

            Dim oCol As System.Drawing.Color = ColorConversion.HslToColor(_selectedColor.Hue, _selectedColor.Saturation, _selectedColor.Luminosity)
            _selectedColor.Red = oCol.R
            _selectedColor.Green = oCol.G
            _selectedColor.Blue = oCol.B
        End If

        SyncNumericBoxes()
        PositionIndicators()
        PositionValueIndicator()
        ApplySelectedColor()
    End Sub

    ''' <summary>
    ''' Also runs on each SolidRadioButton change, so switching mode reloads the boxes from the
    ''' other half of _selectedColor and swaps the label texts.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, SolidRadioButton.CheckedChanged
        _blueValue = 1
        _activeArea = 6

        If SolidRadioButton.Checked Then
            RedSpinBox.Value = _selectedColor.Red
            GreenSpinBox.Value = _selectedColor.Green
            BlueSpinBox.Value = _selectedColor.Blue
            TitleLabel.Text = StringTable5.GetResourceId(20718)
            HexLabel.Text = StringTable5.GetResourceId(20727)
            RgbLabel.Text = StringTable5.GetResourceId(20740)
            ' The boxes line up 3 pixels right of the label shown in the current mode. Red and
            ' green copy blue's Left, so all three stay in one column.
            BlueSpinBox.Left = HexLabel.Right + 3
            RedSpinBox.Left = BlueSpinBox.Left
            GreenSpinBox.Left = BlueSpinBox.Left
        Else
            RedSpinBox.Value = _selectedColor.Hue
            GreenSpinBox.Value = _selectedColor.Saturation
            BlueSpinBox.Value = _selectedColor.Luminosity
            TitleLabel.Text = StringTable5.GetResourceId(16023)
            HexLabel.Text = StringTable5.GetResourceId(16047)
            RgbLabel.Text = StringTable5.GetResourceId(16071)
            BlueSpinBox.Left = RgbLabel.Right + 3
            RedSpinBox.Left = BlueSpinBox.Left
            GreenSpinBox.Left = BlueSpinBox.Left
        End If

        ' Widens the form if the column overflows Panel2, with 5 pixels spare. For example, Right
        ' 210 and panel width 200 add 15 to Me.Width.
        If BlueSpinBox.Right > Panel2.Width Then
            Me.Width += BlueSpinBox.Right - Panel2.Width + 5
        End If
    End Sub

    ''' <summary>
    ''' Writes the current model back into the spin boxes, choosing RGB or HSL by mode. Setting
    ''' Value can raise ValueChanged. OnChannelValueChanged acts on that only when the sender has
    ''' focus, so these programmatic writes are normally skipped by its edit logic.
    ''' </summary>
    Private Sub SyncNumericBoxes()
        If SolidRadioButton.Checked Then
            RedSpinBox.Value = _selectedColor.Red
            GreenSpinBox.Value = _selectedColor.Green
            BlueSpinBox.Value = _selectedColor.Blue
        Else
            RedSpinBox.Value = _selectedColor.Hue
            GreenSpinBox.Value = _selectedColor.Saturation
            BlueSpinBox.Value = _selectedColor.Luminosity
        End If
    End Sub

End Class
End Namespace
