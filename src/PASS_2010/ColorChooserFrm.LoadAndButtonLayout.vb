' Runs when the color chooser loads: it builds the controls, loads `MyColor` into the preview
' boxes and the RGB and HSL fields of `_selectedColor`, and then draws the pickers and syncs the
' numeric boxes. `_isBusy` is set only at the end of the first load, so component creation,
' tooltip setup and the named-color list happen once per form instance. `LayoutButtons` runs last,
' after every control exists, and rescales and realigns controls only when scaling is active.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form


    Private Sub TryNoOp()
        Try

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Runs on the form's Load event and resets `Cancelled` to True on every load.
    ''' </summary>
    Private Sub CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cancelled = True
        ' `_isBusy` stays False until the end of the first load, so a later Load skips rebuilding
        ' the controls.
        If _isBusy = False Then

            InitializeComponent()

            ToolTipStyler.ConfigureToolTip(Me.ToolTip1, Me)

            Me.ListBoxNamedColors.AddKnownColors()

        End If

        Me.TabPage1.BackColor = AppGlobals.GridSettings.BackgroundColor
        Me.TabPage2.BackColor = AppGlobals.GridSettings.BackgroundColor
        Me.TabPage3.BackColor = AppGlobals.GridSettings.BackgroundColor

        Me.MainPictureBox.BackColor = MyColor
        Me.SecondaryPictureBox.BackColor = Me.MainPictureBox.BackColor
        ' The RGB parts must be stored before the HSL conversion below, because it reads them.
        _selectedColor.Red = Me.MainPictureBox.BackColor.R
        _selectedColor.Green = Me.MainPictureBox.BackColor.G
        _selectedColor.Blue = Me.MainPictureBox.BackColor.B

        Me.HuePictureBox.BackColor = Color.White
        Me.SamplePictureBox.BackColor = Color.White
        Me.HuePickerBox.BackColor = Color.White
        Me.SaturationPickerBox.BackColor = Color.White
        Dim MyTempHSL As ColorConversion.HslValue
        ' HSL is derived from the RGB just stored, so both forms of `_selectedColor` describe the
        ' same color before the drawing calls run.
        MyTempHSL = ColorConversion.RgbToHsl(_selectedColor.Red, _selectedColor.Green, _selectedColor.Blue)
        _selectedColor.Hue = MyTempHSL.Hue
        _selectedColor.Saturation = MyTempHSL.Saturation
        _selectedColor.Luminosity = MyTempHSL.Luminosity

        TryNoOp()
        CreateRecentColorBoxes()
        CreateShadeBoxes()
        With Me
            .PaintGradient(PreviewPictureBox)
            PaintLeftArrowButton()
            SetNumericValuesFromColor()
            PaintColorWheel()
            SyncNumericBoxes()
            PositionIndicators()
            PositionValueIndicator()

            LayoutButtons()

            _isBusy = True
        End With

    End Sub

    ''' <summary>
    ''' Records the height of the confirm button before scaling, so the change in height can resize
    ''' the panel and the form.
    ''' </summary>
    Private Sub LayoutButtons()
        ' Scaling is applied only when ScalingActive is True.
        If AppGlobals.AnalysisData.ScalingActive = False Then Exit Sub

        Dim MyHeight As Integer
        MyHeight = Me.ConfirmButton.Height

        ScreenLayoutHelper.ScaleControlLayout(Me.ConfirmButton, False)
        ScreenLayoutHelper.ScaleControlLayout(Me.CancelButton, False)
        ScreenLayoutHelper.ScaleControlLayout(Me.OkButton, False)

        ' Right-aligns Cancel 5 px inside `Panel3`, with Confirm 5 px to its left; `OkButton` is
        ' scaled but not moved.
        Me.CancelButton.Left = Me.Panel3.Width - 5 - Me.CancelButton.Width
        Me.ConfirmButton.Left = Me.CancelButton.Left - 5 - Me.ConfirmButton.Width

        ' With a 30 px button that scales to 36 px, the subtraction gives -6, so `Panel3` and the
        ' form each grow by 6 px.
        Me.Panel3.Height = Me.Panel3.Height - (MyHeight - Me.ConfirmButton.Height)
        Me.Height = Me.Height - (MyHeight - Me.ConfirmButton.Height)

        Me.ListBoxNamedColors.ItemHeight = ScreenLayoutHelper.ScaleY(Me.ListBoxNamedColors.ItemHeight)

        ScreenLayoutHelper.ScaleControlLayout(Me.SpinBox1, False)
        ScreenLayoutHelper.ScaleControlLayout(Me.SpinBox3, False)
        ScreenLayoutHelper.ScaleControlLayout(Me.SpinBox2, False)

        ' Each spin box column lines up 3 px to the right of its label.
        Me.SpinBox1.Left = Me.Label4.Right + 3
        Me.SpinBox3.Left = Me.SpinBox1.Left
        Me.SpinBox2.Left = Me.SpinBox1.Left

        ScreenLayoutHelper.ScaleControlLayout(Me.AlphaSpinBox, False)
        Me.AlphaSpinBox.Left = Me.ValueLabel.Right + 3

        ScreenLayoutHelper.ScaleControlLayout(Me.BlueSpinBox, False)
        ScreenLayoutHelper.ScaleControlLayout(Me.RedSpinBox, False)
        ScreenLayoutHelper.ScaleControlLayout(Me.GreenSpinBox, False)

        Me.BlueSpinBox.Left = Me.RgbLabel.Right + 3
        Me.RedSpinBox.Left = Me.BlueSpinBox.Left
        Me.GreenSpinBox.Left = Me.BlueSpinBox.Left

        Me.SolidRadioButton.Top = Me.TransparentRadioButton.Top + Me.TransparentRadioButton.Height - 1
        Me.HeaderLabel.Top = Me.OptionsPanel.Top - 3 - Me.HeaderLabel.Height
        Me.ValueLabel2.Top = Me.OptionsPanel.Bottom + 2

        Me.NameLabel.Top = Me.Swatch29.Top - 3 - Me.NameLabel.Height
        Me.PreviewLabel.Top = Me.PictureBox162.Top - 3 - Me.PreviewLabel.Height

        Dim MyTempWidth As Integer
        MyTempWidth = Me.BlueSpinBox.Right
        ' Widens the form by the overflow plus 5 px. For example, a right edge of 310 against a
        ' panel width of 300 adds 15 px.
        If MyTempWidth > Me.Panel2.Width Then
            Me.Width = Me.Width + (Me.BlueSpinBox.Right - Me.Panel2.Width + 5)
        End If

        ' Moves `AlphaSpinBox` so that it ends 2 px before `ResetButton`. A right edge of 250 with
        ' Reset at 245 shifts it 7 px left.
        If Me.AlphaSpinBox.Right > Me.ResetButton.Left Then
            Me.AlphaSpinBox.Left = Me.AlphaSpinBox.Left - (Me.AlphaSpinBox.Right - Me.ResetButton.Left + 2)
        End If
    End Sub


End Class
End Namespace
