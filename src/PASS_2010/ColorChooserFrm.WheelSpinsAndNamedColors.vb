' Handlers for the spin boxes, tab control and named-colour list on the colour chooser form. Spin
' box changes rebuild a colour from the three spin values, store it in _secondaryColorState and
' ColorConversion.HighlightColor, and repaint the wheel. Picking a named colour fills
' _selectedColor with both RGB and HSL values, then moves the numeric boxes and indicators to
' match. Focus and tab changes record which area is active in _activeArea.
Imports System.ComponentModel
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    ' Changed values are immediately redrawn.
    Private Sub ClampChannelValues(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox3.ValueChanged
        ' Stepping one past either end wraps around: 256 becomes 0 and -1 becomes 255. Setting
        ' Value raises ValueChanged again, so the handler runs once more with the in-range value.
        If CType(SpinBox3, NumericUpDown).Value = 256 Then CType(SpinBox3, NumericUpDown).Value = 0
        If CType(SpinBox3, NumericUpDown).Value = -1 Then CType(SpinBox3, NumericUpDown).Value = 255
        UpdateColorFromChannels()
    End Sub
    Private Sub HandleColorWheelChanged(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox2.ValueChanged
        UpdateColorFromChannels()
    End Sub
    Private Sub HandleBrightnessChanged(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox1.ValueChanged
        UpdateColorFromChannels()
    End Sub
    ''' <summary>
    ''' Shared by all three spin box handlers, so a change to any one of them gives the same
    ''' recalculation and repaint.
    ''' </summary>
    Private Sub UpdateColorFromChannels()
        ' Nothing is recalculated or drawn until ColorWheelLoadFlag is true.
        If Not ColorWheelLoadFlag Then Exit Sub
        Dim NewColor As Color
        ' The spin values are passed in the order SpinBox3, SpinBox2, SpinBox1.
        NewColor = ColorConversion. _
            HslToColor(CDbl(CType(SpinBox3, NumericUpDown).Value), CDbl(CType(SpinBox2, NumericUpDown).Value), CDbl(CType(SpinBox1, NumericUpDown).Value))

        _secondaryColorState.Red = NewColor.R 'Red...
        _secondaryColorState.Green = NewColor.G 'Green...
        _secondaryColorState.Blue = NewColor.B 'Blue...
        ' The highlight colour is set before PaintColorWheel, so the repaint uses the new colour.
        ColorConversion.HighlightColor = Color.FromArgb(_secondaryColorState.Red, _secondaryColorState.Green, _secondaryColorState.Blue)
        PaintColorWheel()


    End Sub

    Private Sub SetActiveStep13(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox3.Enter
        ' Entering a spin box records its area number (13, 14 or 15) as the active one.
        _activeArea = 13
    End Sub
    Private Sub SetActiveStep14(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox2.Enter
        _activeArea = 14
    End Sub
    Private Sub SetActiveStep15(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox1.Enter
        _activeArea = 15
    End Sub

    Private Sub OnTabSelectionChanged(ByVal d As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' SelectedIndex is zero-based, so the first tab gives 1. An index outside 0 to 3 falls to
        ' Case Else and changes nothing.
        _columnCount = CType(TabControl1, TabControl).SelectedIndex + 1
        Select Case _columnCount
            Case 1
                _activeArea = 1
                SetIndicatorsWhite()
                RefreshDisplay()
            Case 2
                ' The second and third tabs only set the active area, without resetting the
                ' indicators or redrawing.
                _activeArea = 22
            Case 3
                _activeArea = 3
            Case 4
                _activeArea = 10
                SetIndicatorsWhite()
                RefreshDisplay()
            Case Else
        End Select
    End Sub

    Private Sub OnOptionsChanged(ByVal d As Object, ByVal e As System.EventArgs)
        RefreshDisplay()
        SetIndicatorsWhite()
    End Sub
    Private Sub OnApplyChanged(ByVal d As Object, ByVal e As System.EventArgs)
        RefreshDisplay()
        SetIndicatorsWhite()
    End Sub

    Private Sub ValidateClosing(ByVal d As Object, ByVal e As CancelEventArgs) _
        Handles Me.HelpButtonClicked
        Dim Message As String = ""
        ' An empty message and 0 are handed to ApplyLabelTemplate. The CancelEventArgs is not
        ' used.
        LabelFormatter.ApplyLabelTemplate(Message, 0)
    End Sub


    Private Sub ApplySelectedColor(ByVal d As Object, ByVal e As System.EventArgs) Handles ListBoxNamedColors.SelectedIndexChanged
        Dim ColorTuple As New ColorConversion.HslValue
        Dim NewColor As Color = ListBoxNamedColors.SelectedColor

        ' HSL is worked out from the list's colour, so the HSL and RGB fields of _selectedColor
        ' describe the same colour.
        ColorTuple = ColorConversion. _
            RgbToHsl(NewColor.R, ListBoxNamedColors.SelectedColor.G, ListBoxNamedColors.SelectedColor.B)

        _selectedColor.Red = ListBoxNamedColors.SelectedColor.R
        _selectedColor.Green = ListBoxNamedColors.SelectedColor.G
        _selectedColor.Blue = ListBoxNamedColors.SelectedColor.B
        _selectedColor.Hue = ColorTuple.Hue
        _selectedColor.Saturation = ColorTuple.Saturation
        _selectedColor.Luminosity = ColorTuple.Luminosity

        ' The numeric boxes and indicators are updated only after every field of _selectedColor
        ' has been set.
        SyncNumericBoxes()
        PositionIndicators()
        PositionValueIndicator()
        ' A named colour belongs to no swatch, so the index is set to -1, as a pick from the wheel.
        _selectedIndex = -1
        ' Calls the parameterless overload with the state built above.
        ApplySelectedColor()

    End Sub

    Private Sub HandleNoOpClick(ByVal d As Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub SetActiveStep23(ByVal d As Object, ByVal e As System.EventArgs) Handles ListBoxNamedColors.Enter
        _activeArea = 23
    End Sub

    Private Sub HandleNavigateNext(ByVal d As Object, ByVal e As System.EventArgs) Handles ListBoxNamedColors.DoubleClick
        ' Double-clicking a named colour accepts it straight away.
        AcceptSelectedColor()
    End Sub


End Class
End Namespace
