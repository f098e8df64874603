' Lays out the fill-color dialog for screen scaling and edits its gradient: the angle, adding
' color stops, building the draggable stop buttons, and selecting or deleting stops. Stops live in
' _fill.Gradient's Position and Color arrays, whose upper index is N. The code indexes
' _colorButtons by the same number, so AddGradientStop grows all three together and selects the
' new stop. _ignoreEvents guards the angle handler's own writes to its spin box, and edits set
' _isDirty. Adding a stop first applies any typed position, picks a new position, samples the
' color bar there, then appends and selects the stop.
Imports System.Math
Imports Charting
Imports Charting.Charting2
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
    Inherits System.Windows.Forms.Form

#Region "Declarations "

    ''' <summary>
    ''' Raised only while the angle handler writes a wrapped value back into FirstSpinBox, so the
    ''' ValueChanged it raises does not wrap again.
    ''' </summary>
    Private _ignoreEvents As Boolean

#End Region

#Region "Fill Controls "

    ''' <summary>
    ''' Each block measures a size, scales it, then shrinks the form by the height lost. For
    ''' example, if ThirdButton goes from 30 to 24 pixels high, the form and the footer each lose 6.
    ''' </summary>
    Private Sub LayoutControls()

        Dim k As Integer
        Dim NewLeft As Integer

        ' With scaling off, the designer layout is kept unchanged.
        If Not AppGlobals.AnalysisData.ScalingActive Then Exit Sub

        'set positions
        k = ThirdButton.Height

        ' k holds the height from before scaling, so k minus the new height is the amount to
        ' remove.
        Call ScreenLayoutHelper.ScaleControlLayout(ThirdButton, False)
        Call ScreenLayoutHelper.ScaleControlLayout(FourthButton, False)
        Call ScreenLayoutHelper.ScaleControlLayout(StyleDropDownButton, False)
        Call ScreenLayoutHelper.ScaleControlLayout(CancelButton, False)
        Call ScreenLayoutHelper.ScaleControlLayout(ConfirmSplitButton, False)
        Call ScreenLayoutHelper.ScaleControlLayout(ApplySplitButton, False)

        ' Right-aligns the pair with 5-pixel margins. With a 400-wide footer and a 75-wide button,
        ' FourthButton.Left is 320, and a 75-wide ThirdButton goes to 240.
        FourthButton.Left = FooterPanel.Width - 5 - FourthButton.Width
        FourthButton.Top = FooterPanel.Height - 5 - FourthButton.Height
        ThirdButton.Left = FourthButton.Left - 5 - ThirdButton.Width
        ThirdButton.Top = FourthButton.Top

        'adjust the height of this form
        Me.Height = Me.Height - (k - ThirdButton.Height)

        ' adjust the height
        With FooterPanel
            ' The footer loses the same amount as the form, so the buttons keep their bottom
            ' margin.
            .Height = .Height - (k - ThirdButton.Height)
        End With

        CancelButton.Top = FourthButton.Top
        ' The same measure, scale and shrink pattern is used for both panels, and each loss adds
        ' to the form's height reduction.
        k = SecondPanel.Height     'rescale the panel
        SecondPanel.Height = ScreenLayoutHelper.ScaleY(SecondPanel.Height)
        Me.Height = Me.Height - (k - SecondPanel.Height)
        k = TypePanel.Height     'rescale the panel
        TypePanel.Height = ScreenLayoutHelper.ScaleY(TypePanel.Height)
        Me.Height = Me.Height - (k - TypePanel.Height)

        Call ScreenLayoutHelper.ScaleControlLayout(ColorDropDownButton, False)
        Call ScreenLayoutHelper.ScaleControlLayout(OkButton, False)

        'space the radio buttons evenly
        NewLeft = ScreenLayoutHelper.ScaleX(SecondRadioButton.Left - ThirdRadioButton.Right)
        ' NewLeft is the designer gap between ThirdRadioButton and SecondRadioButton, after
        ' scaling. Both buttons are then chained rightward with that one gap, so a gap of 10 that
        ' scales to 15 separates both pairs by 15.
        SecondRadioButton.Left = ThirdRadioButton.Right + NewLeft
        FirstRadioButton.Left = SecondRadioButton.Right + NewLeft

        'if the screen is larger than needed, then make the form bigger
        If AppGlobals.AnalysisData.ScreenHeight > AppGlobals.AnalysisData.DocumentHeight Then
            ' Only on a screen taller than the document are these controls scaled and chained left
            ' to right with gaps of 9, then 5 pixels.
            Call ScreenLayoutHelper.ScaleControlLayout(SecondComboBox, False)
            Call ScreenLayoutHelper.ScaleControlLayout(FirstComboBox, False)
            Call ScreenLayoutHelper.ScaleControlLayout(SecondButton, False)
            Call ScreenLayoutHelper.ScaleControlLayout(FirstButton, False)
            Call ScreenLayoutHelper.ScaleControlLayout(ThirdComboBox, False)
            SecondButton.Left = FirstComboBox.Right + 9
            FirstButton.Left = SecondButton.Right + 5
            NoteLabel.Left = FirstButton.Right + 5
            ThirdComboBox.Left = NoteLabel.Right + 5

            'widen the form if needed
            If OkButton.Right > SidePanel.Width Then
                ' Widens by the overflow plus 5. For example, OkButton.Right of 420 against a
                ' 400-wide SidePanel adds 25.
                Me.Width = Me.Width + (OkButton.Right - SidePanel.Width + 5)
            End If
            If ThirdComboBox.Right > SidePanel.Width Then
                Me.Width = Me.Width + (ThirdComboBox.Right - SidePanel.Width + 5)
            End If

            ' Keeps each spin box clear of its label, 3 pixels to the right, if scaling made them
            ' overlap.
            If SecondSpinBox.Left < SecondLabel2.Right Then
                SecondSpinBox.Left = SecondLabel2.Right + 3
            End If
            If FirstSpinBox.Left < FirstLabel2.Right Then
                FirstSpinBox.Left = FirstLabel2.Right + 3
            End If

        Else
            'reduce the height if the screen is small
            Me.Height = Me.Height - 20
        End If
        ' Runs in both branches, so the two buttons always end up matching the combo box height.
        SecondButton.Height = FirstComboBox.Height
        FirstButton.Height = SecondButton.Height

    End Sub
#End Region


#Region " Button clicks "


    ''' <summary>
    ''' Wraps the angle so that 360 becomes 0 and -1 becomes 359, then stores it. For a gradient
    ''' type other than 0, it rotates CenterLast about (50,50) by the change from AngleLast and
    ''' shows the result in the center spin boxes.
    ''' </summary>
    Private Sub OnAngleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FirstSpinBox.ValueChanged

        Dim CA As Single
        Dim SA As Single
        Dim TX As Single
        Dim ty As Single
        Dim nangle As Single
        Dim delta As Double

        nangle = CSng(FirstSpinBox.Value)

        'if the angle goes over the maximum, then set it back
        If Not _ignoreEvents Then
            If nangle > 359 Then
                _ignoreEvents = True
                nangle = 0
                FirstSpinBox.Value = CDec(nangle)
                _ignoreEvents = False
            ElseIf nangle < 0 Then
                _ignoreEvents = True
                nangle = 359
                FirstSpinBox.Value = CDec(nangle)
                _ignoreEvents = False
            End If
        End If
        ' Read back from the spin box, so the stored angle is the wrapped one.
        _fill.Angle = CSng(FirstSpinBox.Value)

        'rotate the gradient by adjusting the translation vector
        '        and presto it rotates around the center
        If _fill.GradientType <> 0 Then
            ' Both branches give nangle minus AngleLast, so the value is signed. For example, 30
            ' against a last angle of 90 gives -60.
            If nangle >= _fill.AngleLast Then
                delta = nangle - _fill.AngleLast
            Else
                delta = -Abs(_fill.AngleLast - nangle)
            End If

            SA = -CSng(GraphicsHelpers.SinDegrees(delta))
            CA = CSng(GraphicsHelpers.CosDegrees(delta))

            ' This is a rotation about (50,50). For example, center (70,50) with delta 90 gives SA
            ' -1 and CA 0, so TX is 50 and ty is 30.
            TX = CA * _fill.CenterLast.X - SA * _fill.CenterLast.Y + 50 * (1 - CA + SA)
            ty = SA * _fill.CenterLast.X + CA * _fill.CenterLast.Y + 50 * (1 - CA - SA)
            ' The rotated center is clamped into the allowed offset range before it is shown.
            TX = GraphicsHelpers.ClampValue(TX, _minCenterOffset, _maxCenterOffset)
            ty = GraphicsHelpers.ClampValue(ty, _minCenterOffset, _maxCenterOffset)
            ' The spin boxes show offsets from 50, with Y flipped. The ty of 30 above shows 0 and
            ' 20.
            ValueSpinBox.Value = CDec(TX - 50)
            SecondSpinBox2.Value = CDec(100 - ty - 50)
        End If
        _isDirty = 1

    End Sub

    ''' <summary>
    ''' Bound to FirstButton.Click, so this adds a stop. It uses the typed percentage if there is
    ''' one, otherwise the midpoint of the widest free gap. The new stop's color is sampled from the
    ''' color bar at that position.
    ''' </summary>
    Private Sub OnPositionTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstButton.Click
        ' A position typed for the selected stop is applied to it before the new stop is selected, as
        ' OK does.
        OnPositionValueChanged(RefreshTimer, EventArgs.Empty)

        Dim idx As Integer
        Dim SingleTemp As Single
        Dim index As Integer
        Dim TempColor As Color

        ' The typed percentage is clamped to 0 through 100 with a beep. For example, "150" gives
        ' 1.5, so the text becomes 100 and the position 1.
        If IsNumeric(ThirdComboBox.Text) Then
            SingleTemp = CSng(ThirdComboBox.Text) / 100
            If SingleTemp < 0 Then
                Beep()
                ThirdComboBox.Text = 0
                SingleTemp = 0
            ElseIf SingleTemp > 1 Then
                Beep()
                ThirdComboBox.Text = 100
                SingleTemp = 1
            End If
            SingleTemp = GetNewPosition(SingleTemp)
        Else
            'find the largest gap
            SortRoutines.ArgSortDoubles(_fill.Gradient.N, _fill.Gradient.Position, _sortedIndices)
            ' N is the upper index, so N=0 means one stop and gives 0. N=1 mirrors stop 1's
            ' position, so 0.3 becomes 0.7.
            Select Case _fill.Gradient.N
                Case 0
                    'base the position on the first gradient
                    SingleTemp = 0
                Case 1
                    'put the second gradient on the other side
                    SingleTemp = GetNewPosition(Abs(1 - _fill.Gradient.Position(1)))
                Case Else
                    Dim Largest As Single
                    Dim CurrentDist As Single
                    Dim Position1 As Single
                    Dim Position2 As Single
                    Largest = 0
                    SingleTemp = 0.5
                    ' Walks the gaps from 0 to sorted stop 1, between sorted neighbours, and from
                    ' the last one to 1. For sorted positions 0, 0.2 and 0.9, the gaps are 0.2,
                    ' 0.7 and 0.1, giving 0.55. Because the test is strict, a tie keeps the first
                    ' gap.
                    For index = 0 To _fill.Gradient.N ' For each gradient position
                        If index = 0 Then
                            Position1 = 0
                        Else
                            Position1 = _fill.Gradient.Position(_sortedIndices(index))
                        End If
                        If index = _fill.Gradient.N Then
                            Position2 = 1
                        Else
                            Position2 = _fill.Gradient.Position(_sortedIndices(index + 1))
                        End If
                        CurrentDist = Abs(Position1 - Position2)
                        If CurrentDist > Largest Then
                            Largest = CurrentDist
                            SingleTemp = (Position1 + Position2) / 2
                        End If
                    Next index
                    SingleTemp = GetNewPosition(SingleTemp)
            End Select
        End If

        'Get the color at the new location
        idx = CInt(SingleTemp * _barWidth)
        ' The position is scaled to a pixel column and kept within 1 to _barWidth-1 for GetPixel.
        ' For example, 0.55 on a 200-wide bar gives column 110.
        If idx <= 0 Then
            idx = 1
        End If
        If idx >= _barWidth Then
            idx = CInt(_barWidth - 1)
        End If
        ' The bar image is taken as a Bitmap and sampled on pixel row 15.
        TempColor = CType(ColorPictureBox.Image, Bitmap).GetPixel(idx, 15)

        'add a new gradient handler
        AddGradientStop(SingleTemp, TempColor)
        ' _selectedIndex now points at the stop that AddGradientStop appended.
        InsertStop()
        SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))
    End Sub
    ''' <summary>
    ''' Sorts the existing stops, then appends the new one at index N+1. It makes the new stop the
    ''' selected one and builds its button, with _isAddingStop raised while this runs.
    ''' </summary>
    Private Sub AddGradientStop(ByVal newPosition As Single, ByVal newColor As Color)

        _isAddingStop = True

        SortRoutines.ArgSortDoubles(_fill.Gradient.N, _fill.Gradient.Position, _sortedIndices)
        _fill.Gradient.N += 1
        _selectedIndex = _fill.Gradient.N
        ' Preserve keeps the existing stops, and both arrays are resized to the same upper bound.
        ReDim Preserve _fill.Gradient.Position(_fill.Gradient.N), _fill.Gradient.Color(_fill.Gradient.N)
        _fill.Gradient.Position(_fill.Gradient.N) = GetNewPosition(newPosition)
        _fill.Gradient.Color(_fill.Gradient.N) = newColor
        CreateStopButton(_fill.Gradient.Position(_fill.Gradient.N), _fill.Gradient.Color(_fill.Gradient.N))
        SetColorStop(False, CInt(_fill.Gradient.N), _fill.Gradient.Position(_fill.Gradient.N), _
                         _fill.Gradient.Color(_fill.Gradient.N))
        _isAddingStop = False
        UpdateStopControls()
    End Sub
    ''' <summary>
    ''' Appends a 15 by 18 stop button to FillPanel. Its mouse handlers drive dragging, moving or
    ''' recoloring it marks the form dirty, focusing it selects its stop, and Delete removes a stop.
    ''' </summary>
    Private Sub CreateStopButton(ByVal pPos As Single, ByVal pColor As Color)

        Dim Index As Integer
        Dim tempFontStyle As FontStyle
        Dim TempString As String
        Dim DefaultTextFont As String

        ' The new button goes one past the current upper bound, the slot the code treats as the
        ' new stop's index.
        Index = _colorButtons.GetUpperBound(0)
        Index = Index + 1
        ReDim Preserve _colorButtons(Index)
        _colorButtons(Index) = New ButtonNC
        tempFontStyle = New FontStyle
        tempFontStyle = FontStyle.Regular
        DefaultTextFont = StringTable5.GetResourceId(28276)
        TempString = StringTable5.GetResourceId(28287)
        With _colorButtons(Index)
            .Font = New Font(DefaultTextFont, 7, tempFontStyle)
            .TextAlign = ContentAlignment.BottomCenter
            .ForeColor = Color.Black
            AddHandler .MouseMove, AddressOf ButtonMove
            AddHandler .MouseDown, AddressOf ButtonMouseDown
            AddHandler .MouseUp, AddressOf ButtonMouseUp
            AddHandler .LocationChanged, AddressOf OnStopChanged
            AddHandler .BackColorChanged, AddressOf OnStopChanged
            AddHandler .GotFocus, AddressOf OnStopGotFocus
            AddHandler .KeyUp, AddressOf OnStopKeyUp
            .Width = 15
            .Height = 18
            ' This copies BackColor before pColor is assigned below, so it holds the button's
            ' default back color.
            .FlatAppearance.CheckedBackColor = .BackColor
            ' The handlers are already attached, so setting Left and BackColor here raises
            ' OnStopChanged. For example, position 0.5 on a 200-wide bar puts Left at 100.
            .Left = CInt(pPos * _barWidth)
            .BackColor = pColor
            .Cursor = Cursors.SizeWE
            .FlatStyle = FlatStyle.Standard
            .TabStop = False

            .BringToFront()
            .ContextMenuStrip = FillContextMenu
            ToolTipStyler.SetTipTextSafely(HelpToolTip, _colorButtons(Index), TempString)
        End With

        FillPanel.Controls.Add(_colorButtons(Index))

    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name. The confirm button opens the color chooser with
    ''' _cursorOffset set to 1 during the call, and the apply button applies the colors. Either one
    ''' marks the form dirty.
    ''' </summary>
    Private Sub OnColorButtonClick(ByVal Sender As System.Object, ByVal E As System.EventArgs) Handles ConfirmSplitButton.CustomButtonClicked, ApplySplitButton.CustomButtonClicked
        Select Case CType(Sender, Button).Name
            Case ConfirmSplitButton.Name
                _cursorOffset = 1
                Call PlotHelpers.ChooseColor(ConfirmSplitButton, _fill.SolidColor, _defaultStopCount)
                _cursorOffset = 0
            Case ApplySplitButton.Name
                ApplyColors()
        End Select
        _isDirty = 1
    End Sub
    Private Sub OnStopGotFocus(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' A position typed for the stop selected so far is applied to it first, as OK does; the
        ' typed value reaches the position box only as the focus leaves it, that is now.
        OnPositionValueChanged(RefreshTimer, EventArgs.Empty)

        ' IndexOf gives -1 for an unknown sender, so the test below also skips that case.
        index = Array.IndexOf(_colorButtons, Sender)
        If index >= 1 Then      'don't let the person drag the end points
            _selectedIndex = index
            ' Shown with the stop list too, as a click shows it: an arrow key selects a stop by the focus alone.
            SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))
        End If
    End Sub
    Private Sub OnStopKeyUp(ByVal Sender As System.Object, ByVal e As KeyEventArgs)
        ' Deletion needs N above 2, meaning at least four stops. Afterwards, focus goes to the
        ' button at whatever _selectedIndex holds once RemoveStop returns.
        If e.KeyCode = Keys.Delete AndAlso _fill.Gradient.N > 2 Then
            RemoveStop()
            _colorButtons(_selectedIndex).Focus()
        End If
    End Sub
    ''' <summary>
    ''' Shared by every stop button's LocationChanged and BackColorChanged events.
    ''' </summary>
    Private Sub OnStopChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        _isDirty = 1
    End Sub
#End Region

End Class
End Namespace
