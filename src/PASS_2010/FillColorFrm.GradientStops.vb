' Edits the gradient stops and centre of a fill dialog: menu commands apply, thin out, respace,
' reverse or shift the stop colours, a click on the colour bar adds a stop, and drags on two
' picture boxes set the angle and the centre. All of it works on the shared `_fill` structure,
' whose `Gradient` keeps 1-based `Position` and `Color` arrays with `N` stops. `_colorButtons`
' holds one button per stop at the same index, and `_selectedIndex` points into both.
' `LoadFromStructure` copies a fill into the controls, and the colour edits set `_isDirty` to 1.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
    Inherits System.Windows.Forms.Form

#Region "Gradient Stops"
    ''' <summary>
    ''' Picks the command by the sender's `Name`. Every branch must leave `_selectedIndex` inside
    ''' `_colorButtons`, because the focus call after the `Select` uses it.
    ''' </summary>
    Private Sub OnStopPresetClick(d As Object, e As System.EventArgs) Handles FirstMenuItem.Click, SecondMenuItem.Click, FileMenuItem.Click, EditMenuItem.Click, ViewMenuItem.Click, HelpMenuItem.Click
        Dim ItemStr As String = CType(d, System.Windows.Forms.ToolStripMenuItem).Name

        Select Case ItemStr
            Case FirstMenuItem.Name
                ApplyColors()
            Case SecondMenuItem.Name
                ' A gradient never drops below two stops; with two or fewer the command does
                ' nothing.
                If _fill.Gradient.N > 2 Then
                    RemoveStop()
                End If
            Case FileMenuItem.Name
                ' Starts at 1, so the selection falls back to the first stop if no sorted position
                ' matches the saved one.
                Dim i As Integer = 1
                Dim Pos As Single
                ' Sized `N` so that indices 1 to `N` match the gradient; slot 0 stays unused.
                Dim Clr(_fill.Gradient.N) As Color
                Dim Srt(_fill.Gradient.N) As Single
                Dim I2 As Integer()

                For i1 As Integer = 1 To _fill.Gradient.N
                    Srt(i1) = _fill.Gradient.Position(i1)
                    Clr(i1) = _fill.Gradient.Color(i1)
                Next
                ' Saves the selected stop's position so the stop can be found again after sorting
                ' moves it.
                Pos = Srt(_selectedIndex)

                'DO SORT
                Call SortRoutines.ArgSortSingles(_fill.Gradient.N, Srt, I2)

                'RECORRE EL ORDENADO
                For i1 As Integer = 1 To _fill.Gradient.N
                    ' As used here, `I2(i1)` gives the original index of the `i1`-th stop in
                    ' ascending order, so position and colour move together.
                    _fill.Gradient.Position(i1) = Srt(I2(i1))
                    _fill.Gradient.Color(i1) = Clr(I2(i1))
                    ' The match uses a tolerance instead of `=`. When two stops share a position,
                    ' the later one in sorted order wins.
                    If Math.Abs(_fill.Gradient.Position(i1) - Pos) < 0.000001 Then
                        i = i1
                    End If
                Next i1

                ' After sorting, every position is replaced by even spacing, so only the colour
                ' order survives.
                Select Case _fill.Gradient.N
                    Case 0, 1
                    Case 2
                        _fill.Gradient.Position(1) = 0
                        _fill.Gradient.Position(2) = 1
                    Case 3
                        _fill.Gradient.Position(1) = 0
                        _fill.Gradient.Position(2) = 0.5
                        _fill.Gradient.Position(3) = 1
                    Case Else
                        ' For example, with `N` = 5, `dd` is 0.25, and the inner stops get
                        ' `GetNewPosition` of 0.25, 0.5 and 0.75.
                        Dim dd As Single = CSng(1 / (_fill.Gradient.N - 1))
                        _fill.Gradient.Position(1) = 0
                        _fill.Gradient.Position(_fill.Gradient.N) = 1
                        For i1 As Integer = 2 To _fill.Gradient.N - 1
                            _fill.Gradient.Position(i1) = GetNewPosition((i1 - 1) * dd)
                        Next
                End Select

                With _fill.Gradient
                    'BORRAR BOTONES
                    For i1 As Integer = 1 To .N
                        ' The old buttons are disposed before `RebuildStopButtons` reallocates the
                        ' array. That call also resets `_selectedIndex` to 1, so the found index
                        ' is assigned after it.
                        _colorButtons(i1).Dispose()
                    Next
                    RebuildStopButtons()
                    ' The flag stays set for the spin box, shape and combo box updates below and
                    ' is cleared once they are done.
                    _isAddingStop = True
                    _selectedIndex = i

                    'SETEAR NUMERICSTEPS
                    SecondSpinBox.Value = CDec(.Position(_selectedIndex) * _positionScale)

                    ' Moves the marker shape to the selected stop's button, offset by
                    ' `_angleStep`.
                    CircleShape.Left = _colorButtons(_selectedIndex).Left + _angleStep

                    'COLOR SHAPE
                    CircleShape.FillColor = .Color(_selectedIndex)

                    'ACTUALIZAR COMBOBOX
                    FirstComboBox.SelectedIndex = _selectedIndex - 1

                    _isAddingStop = False
                End With

                Call BringColorButtonsToFront()

            ' Reverses the colours and leaves positions untouched; for example, A, B, C becomes C,
            ' B, A.
            Case EditMenuItem.Name
                'INVERTIR EL ARRAY DE COLORS
                Dim Clr(_fill.Gradient.N) As Color
                ' Copies the colours first, because writing in place would overwrite colours that
                ' later steps still read.
                For i1 As Integer = 1 To _fill.Gradient.N
                    Clr(i1) = _fill.Gradient.Color(i1)
                Next

                For i1 As Integer = 1 To _fill.Gradient.N
                    _fill.Gradient.Color(i1) = Clr(_fill.Gradient.N - i1 + 1)
                    _colorButtons(i1).BackColor = _fill.Gradient.Color(i1)
                Next

                ' The selection index is unchanged, but its colour may have moved, so the button
                ' and marker are repainted.
                PlotHelpers.DrawButtonColor(0, ApplySplitButton, _fill.Gradient.Color(_selectedIndex))
                CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
                _isDirty = 1
            ' Shifts colours one stop left with wraparound; for example, A, B, C becomes B, C, A.
            Case ViewMenuItem.Name
                'MOVER SIGUIENTE A LA POSICION ANTERIOR
                Dim Clr(_fill.Gradient.N) As Color
                For i1 As Integer = 1 To _fill.Gradient.N
                    Clr(i1) = _fill.Gradient.Color(i1)
                Next

                For i1 As Integer = 1 To _fill.Gradient.N
                    If i1 + 1 > _fill.Gradient.N Then
                        _fill.Gradient.Color(i1) = Clr(1)
                    Else
                        _fill.Gradient.Color(i1) = Clr(i1 + 1)
                    End If
                    _colorButtons(i1).BackColor = _fill.Gradient.Color(i1)
                Next

                PlotHelpers.DrawButtonColor(0, ApplySplitButton, _fill.Gradient.Color(_selectedIndex))
                CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
                _isDirty = 1
            ' Shifts colours one stop right with wraparound; for example, A, B, C becomes C, A, B.
            Case HelpMenuItem.Name
                'ROTAR EL ARRAY DE COLORS
                Dim Clr(_fill.Gradient.N) As Color
                For i1 As Integer = 1 To _fill.Gradient.N
                    Clr(i1) = _fill.Gradient.Color(i1)
                Next

                For i1 As Integer = 1 To _fill.Gradient.N
                    If i1 - 1 < 1 Then
                        _fill.Gradient.Color(i1) = Clr(_fill.Gradient.N)
                    Else
                        _fill.Gradient.Color(i1) = Clr(i1 - 1)
                    End If
                    _colorButtons(i1).BackColor = _fill.Gradient.Color(i1)
                Next

                PlotHelpers.DrawButtonColor(0, ApplySplitButton, _fill.Gradient.Color(_selectedIndex))
                CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
                _isDirty = 1
        End Select
        ' The focus stays on the selected stop, as after the Delete key, where removed or rebuilt stops took it along.
        _colorButtons(_selectedIndex).Focus()
    End Sub

    ''' <summary>
    ''' The menu item's text is read as a whole number for the spin box, so `CInt` throws on text
    ''' that is not numeric.
    ''' </summary>
    Private Sub OnSizeItemClick(d As Object, e As System.EventArgs)
        SecondSpinBox.Value = CInt(CType(d, System.Windows.Forms.ToolStripMenuItem).Text)
    End Sub

    Private Sub OnWidthItemClick(d As Object, e As System.EventArgs)
        ValueSpinBox.Value = CInt(CType(d, System.Windows.Forms.ToolStripMenuItem).Text)
    End Sub

    Private Sub OnHeightItemClick(d As Object, e As System.EventArgs)
        SecondSpinBox2.Value = CInt(CType(d, System.Windows.Forms.ToolStripMenuItem).Text)
    End Sub

    Private Sub OnOffsetItemClick(d As Object, e As System.EventArgs)
        FirstSpinBox.Value = CInt(CType(d, System.Windows.Forms.ToolStripMenuItem).Text)
    End Sub

    Private Sub OnPictureMouseDown(d As Object, e As System.Windows.Forms.MouseEventArgs) Handles ColorPictureBox.MouseDown

        ' Only left clicks inside the bar's width and the top 30 pixels add a stop. The colour is
        ' sampled from the image, which must be a `Bitmap`.
        If e.Button = Windows.Forms.MouseButtons.Left And e.X < _barWidth And e.Y < 30 Then
            Dim color1 As Color = CType(ColorPictureBox.Image, Bitmap).GetPixel(e.X, e.Y)
            ' Gives a position from 0 up to 1; for example, x = 50 on a 200-pixel bar gives 0.25.
            Dim xp As Single = CSng(e.X / _barWidth)
            AddGradientStop(xp, color1)
            ' The stop is added to the gradient first; then a button is inserted and the new
            ' selected stop is applied with its own position and colour.
            InsertStop()
            SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))
        End If
    End Sub

#End Region

#Region "Gradient Pattern Silo / Sector / Elliptic"

    ''' <summary>
    ''' Shrinks the array to its unused slot 0, then calls `CreateStopButton` once per stop in
    ''' order. The selection resets to the first stop.
    ''' </summary>
    Private Sub RebuildStopButtons()
        ReDim _colorButtons(0)
        FirstComboBox.Items.Clear()
        For i1 As Integer = 1 To _fill.Gradient.N
            CreateStopButton(_fill.Gradient.Position(i1), _fill.Gradient.Color(i1))
        Next

        _selectedIndex = 1
        RefreshStopList()
        ' Skips the spin box when the gradient has no stops.
        If _selectedIndex <= _fill.Gradient.N Then
            SecondSpinBox.Value = CDec(_fill.Gradient.Position(_selectedIndex) * _positionScale)
        End If
    End Sub
    ''' <summary>
    ''' Works only while `_angleDragging` is set by mouse down and not yet cleared by mouse up. The
    ''' result is shifted by 90 degrees and wrapped once into 0 to 360.
    ''' </summary>
    Private Sub OnAngleMouseMove(d As Object, e As System.EventArgs) Handles ColorPreviewBox.MouseMove
        If _angleDragging Then
            Dim Pos As Point = ColorPreviewBox.PointToClient(MousePosition)
            ' DrawGradientPreview centres the ring and its marks at x0 + WidthR / 2, 2 pixels above and left of the
            ' box's middle, so the angle is measured from there.
            Dim halfHeight As Double = ColorPreviewBox.Size.Height / 2 - 2
            Dim halfWidth As Double = ColorPreviewBox.Size.Width / 2 - 2
            Dim x As Double = Pos.X - halfWidth
            Dim y As Double = Pos.Y - halfHeight
            Dim dANGLE As Double = (SpecialFunctions.Atan2(x, y) / Math.PI * 180) - 90
            If dANGLE > 360 Then dANGLE -= 360
            If dANGLE < 0 Then dANGLE += 360
            FirstSpinBox.Value = CDec(dANGLE)

        End If
    End Sub
    ''' <summary>
    ''' Uses the same calculation as the move handler, so a click without a drag also sets the
    ''' angle.
    ''' </summary>
    Private Sub OnAngleMouseDown(d As Object, e As System.EventArgs) Handles ColorPreviewBox.MouseDown
        _angleDragging = True
        ColorPreviewBox.Cursor = Cursors.Cross
        Dim Pos As Point = ColorPreviewBox.PointToClient(MousePosition)
        Dim halfHeight As Double = ColorPreviewBox.Size.Height / 2 - 2
        Dim halfWidth As Double = ColorPreviewBox.Size.Width / 2 - 2
        Dim x As Double = Pos.X - halfWidth
        Dim y As Double = Pos.Y - halfHeight
        Dim dANGLE As Double = (SpecialFunctions.Atan2(x, y) / Math.PI * 180) - 90
        If dANGLE > 360 Then dANGLE -= 360
        If dANGLE < 0 Then dANGLE += 360
        FirstSpinBox.Value = CDec(dANGLE)
    End Sub

    Private Sub OnAngleMouseUp(d As Object, e As System.EventArgs) Handles ColorPreviewBox.MouseUp
        _angleDragging = False
        ColorPreviewBox.Cursor = Cursors.Hand
    End Sub

#End Region

    ''' <summary>
    ''' Fills each button's drop-down when its `GetWindowReady` event fires: first by control type,
    ''' then by name. Both split buttons get the same fill options, and the colour button gets the
    ''' standard palette.
    ''' </summary>
    Private Sub OnStopButtonClick(d As Object, e As System.EventArgs) Handles ConfirmSplitButton.GetWindowReady, ApplySplitButton.GetWindowReady, ColorDropDownButton.GetWindowReady, StyleDropDownButton.GetWindowReady
        If TypeOf d Is SplitButton Then
            Dim splitBtn As SplitButton = CType(d, SplitButton)
            Select Case splitBtn.Name
                Case ApplySplitButton.Name
                    PlotHelpers.ConfigureSplitButtonFills(splitBtn)
                Case ConfirmSplitButton.Name
                    PlotHelpers.ConfigureSplitButtonFills(splitBtn)
            End Select
        ElseIf TypeOf d Is DropDownButton Then
            Dim dropBtn As DropDownButton = CType(d, DropDownButton)
            Select Case dropBtn.Name
                Case StyleDropDownButton.Name
                    PlotHelpers.ConfigureButtonColors(dropBtn)
                Case ColorDropDownButton.Name
                    PlotHelpers.FillStandardPalette(dropBtn)
            End Select
        End If
    End Sub

    Private Sub LoadFromStructure()
        ' Adds 360 until the angle is not negative, so -30 becomes 330; angles above 360 are left
        ' as they are.
        Do While _fill.Angle < 0
            _fill.Angle = _fill.Angle + 360
        Loop
        ' The loaded fill is where the angle box turns the centre from, so showing its angle
        ' leaves its centre in place.
        _fill.AngleLast = _fill.Angle
        _fill.CenterLast = _fill.Center
        FirstSpinBox.Value = CDec(_fill.Angle)
        ' `GradientType` is used directly as the combo box index.
        SecondComboBox.SelectedIndex = _fill.GradientType
        RebuildStopButtons()

        ' The center is stored as a 0..100 percentage, while the spin boxes show the offset from
        ' 50 with Y inverted. For example, Center (70, 20) shows as 20 and 30. They show it for
        ' every brush type, so a fill switched to a path gradient turns about its own center.
        ValueSpinBox.Value = CDec(_fill.Center.X - 50)
        SecondSpinBox2.Value = CDec(100 - _fill.Center.Y - 50)
        ' `BrushType` 0, 1 and 2 check the radio buttons in reverse order; any other value leaves
        ' them as they were.
        Select Case _fill.BrushType
            Case 0
                ThirdRadioButton.Checked = True
            Case 1
                SecondRadioButton.Checked = True
            Case 2
                FirstRadioButton.Checked = True
        End Select

        UpdateControlsEnabled()
        PlotHelpers.DrawButtonColor(-1, ConfirmSplitButton, _fill.SolidColor)

        ' Type 0 uses preview shape 1 and every other type uses shape 0, the same rule as in
        ' `OnGradientTypeChanged`.
        If _fill.GradientType = 0 Then
            ApplyPreviewShape(1)
        Else
            ApplyPreviewShape(0)
        End If

        ApplyBrushType()
        UpdateStopControls()
    End Sub

#Region "Ghost Button Reset"

    ''' <summary>
    ''' `_cursorOffset` chooses what `_fillIndex` is restored into, read as an ARGB value: 0 targets
    ''' the selected stop's colour and 1 the solid colour. Other values only mark the fill dirty.
    ''' </summary>
    Public Sub GhostReset()

        Select Case _cursorOffset
            Case 0
                _fill.Gradient.Color(_selectedIndex) = Color.FromArgb(_fillIndex)
            Case 1
                _fill.SolidColor = Color.FromArgb(_fillIndex)
        End Select

        _isDirty = 1
    End Sub
#End Region

#Region "Combo2 Gradient Modes"
    Private Sub OnGradientTypeChanged(d As Object, e As System.EventArgs) Handles SecondComboBox.SelectedIndexChanged
        ' Ignores index changes until `_hasChanges` is set, so filling the combo box does not
        ' alter the fill.
        If Not _hasChanges Then Exit Sub
        _fill.GradientType = SecondComboBox.SelectedIndex
        Select Case _fill.GradientType

            Case 0
                ApplyPreviewShape(1)
            Case Else
                ApplyPreviewShape(0)

        End Select

        ' Zero in both boxes means a centre of (50, 50) under the offset rule in
        ' `LoadFromStructure`.
        ValueSpinBox.Value = 0
        SecondSpinBox2.Value = 0

        UpdateControlsEnabled()
        _isDirty = 1

    End Sub

#End Region


#Region "MouseEvents Ghost"
    ''' <summary>
    ''' Converts the cursor to a 0 to 100 percentage of the box. For example, x = 140 on a 200-pixel
    ''' box gives 70 and shows as 20.
    ''' </summary>
    Private Sub OnCenterMouseDown(d As Object, e As System.Windows.Forms.MouseEventArgs) Handles SecondPictureBox.MouseDown
        _centerDragging = True
        SecondPictureBox.Cursor = Cursors.Cross
        Dim Pos As Point = SecondPictureBox.PointToClient(MousePosition)
        Pos.X = CInt((Pos.X / SecondPictureBox.Size.Width) * 100)
        Pos.Y = CInt((Pos.Y / SecondPictureBox.Size.Height) * 100)

        ' Points outside `_minCenterOffset` to `_maxCenterOffset` on either axis are ignored. Type
        ' 0 gradients never take a centre from the mouse here.
        If Pos.X >= _minCenterOffset And Pos.Y >= _minCenterOffset And Pos.X <= _maxCenterOffset And Pos.Y <= _maxCenterOffset Then
            If _fill.GradientType <> 0 Then
                ValueSpinBox.Value = Pos.X - 50
                ' Y is inverted: a point at 20 percent down shows as 30.
                SecondSpinBox2.Value = 100 - Pos.Y - 50
            End If
        End If

    End Sub
#End Region

End Class
End Namespace
