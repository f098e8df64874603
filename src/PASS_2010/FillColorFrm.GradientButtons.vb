' Edits the gradient stops of a fill: stop buttons along a bar can be dragged, selected, inserted
' and removed, and a circle marker, a color split button and a position spin box follow the
' selected stop. Mouse down records where the drag starts and sets _dragState. Each move shifts
' the button by the mouse offset, clamped to 0.._barWidth, and stores the bar fraction in
' _fill.Gradient.Position. Mouse up ends the drag and either selects the stop (right button) or
' inserts one. SetColorStop places a stop from a 0-to-1 position, preset buttons replace the
' gradient or the whole fill, two spin boxes set the fill center, and edits set _isDirty to 1.
Imports Charting
Imports Charting.Charting2
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
  Inherits Form

#Region "GradientButtons"
  Private Sub ButtonMove(ByVal sender As Object, ByVal e As EventArgs)
    Dim XMove As Integer
    Dim NewPosition As Integer
    Dim SaveInternal As Boolean
    Dim MaxPosition As Integer
    MaxPosition = CInt(_barWidth)
    ' Runs only during a left-press drag (_dragState 1) and only while _dragState2 is still 0,
    ' which this method then sets to 1.
    If _dragState = 1 And _dragState2 = 0 Then
      _dragState2 = 1
      Dim Index As Integer = Array.IndexOf(_colorButtons, sender)
      ' Index 0 of _colorButtons is never dragged, and an unknown sender gives -1, so both are
      ' skipped.
      If Index >= 1 Then
        If _lastIndex = 0 Or _lastIndex = Index Then
          _lastIndex = _selectedIndex
          ' XMove is the start X minus the current X, so subtracting it from the start left moves
          ' the button with the mouse. For example, start left 40, start X 300 and current X 320
          ' give XMove -20 and a new left of 60.
          XMove = (_dragStartX - MousePosition.X)

          NewPosition = DirectCast(sender, Button).Left
          ' A button already outside 0..MaxPosition is snapped to the nearest bound, and the mouse
          ' offset is ignored on that move.
          If NewPosition < 0 Then
            NewPosition = 0 : DirectCast(sender, Button).Left = NewPosition
          ElseIf NewPosition > MaxPosition Then
            NewPosition = MaxPosition : DirectCast(sender, Button).Left = NewPosition
          Else
            NewPosition = _buttonStartLeft - XMove

            If NewPosition < 0 Then
              NewPosition = 0
            End If
            If NewPosition > MaxPosition Then
              NewPosition = MaxPosition
            End If
            DirectCast(sender, Button).Left = NewPosition
          End If

          CircleShape.Left = NewPosition + _angleStep
          CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
          If _selectedIndex > 0 Then
            ' The stored position is a fraction of the bar. For example, left 60 on a bar 200 wide
            ' passes 0.3 to GetNewPosition.
            _fill.Gradient.Position(_selectedIndex) = GetNewPosition(NewPosition / _barWidth)
            _isDirty = 1
            ' _isAddingStop is raised while the spin box changes and then restored to its saved
            ' value, so the caller's setting survives.
            SaveInternal = _isAddingStop
            _isAddingStop = True
            SecondSpinBox.Value = CDec(_fill.Gradient.Position(_selectedIndex) * _positionScale)
            _isAddingStop = SaveInternal
          End If
        End If
      End If
    End If
  End Sub

  Private Sub ButtonMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    DirectCast(sender, Button).Cursor = Cursors.Default

    ' Clearing _dragState and _lastIndex lets the next left press start a new drag.
    _dragState = 0
    _lastIndex = 0
    If e.Button = Windows.Forms.MouseButtons.Right Then
      ' The focus comes first, as a left press gives it, so a position typed for the stop selected
      ' so far is applied to that stop (OnStopGotFocus), not to this one.
      DirectCast(sender, Button).Focus()

      Dim Index As Integer = Array.IndexOf(_colorButtons, sender)
      If Index >= 1 Then
        _selectedIndex = Index
        ' Shown as a left click shows it, list included: the focus shows a stop only when it moves.
        SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))

      End If
    Else
      ' Any release other than a right one inserts a stop, then shows and focuses the selected
      ' stop.
      InsertStop()
      SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))

      _colorButtons(_selectedIndex).Focus()
      RefreshStopList()
    End If
  End Sub

  Private Sub ButtonMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    If e.Button = Windows.Forms.MouseButtons.Left Then
      ' A new drag starts only when none is active, and only on stops at index 1 or above.
      If _dragState = 0 Then
        Dim Index As Integer = Array.IndexOf(_colorButtons, sender)
        If Index >= 1 Then
          _selectedIndex = Index
          DirectCast(sender, Button).Cursor = Cursors.SizeWE
          DirectCast(sender, Button).BringToFront()
          _dragState = 1
          _dragStartX = MousePosition.X

          ' The start left is clamped into 0.._barWidth and written back to the button, so each
          ' move measures its offset from a point on the bar.
          _buttonStartLeft = DirectCast(sender, Button).Left
          If _buttonStartLeft < 0 Then _buttonStartLeft = 0
          If _buttonStartLeft > _barWidth Then _buttonStartLeft = CInt(_barWidth)
          DirectCast(sender, Button).Left = _buttonStartLeft

          CircleShape.Left = _buttonStartLeft + _angleStep
          CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
        End If
      End If
    End If
  End Sub

  Private Sub RefreshGradient(ByVal sender As Object, ByVal e As EventArgs) Handles SecondButton.Click
    ' A Static local keeps its value between calls, so a nested click during RemoveStop returns
    ' without doing anything.
    Static _isClosing As Boolean
    ' Removal goes ahead only while the gradient holds more than two stops.
    If _fill.Gradient.N > 2 Then
      If Not _isClosing Then
        _isClosing = True
        RemoveStop()
        _isClosing = False
      End If
    End If
  End Sub

  Private Sub PresetClick(ByVal sender As Object, ByVal e As EventArgs) Handles ConfirmSplitButton.ButtonClicked, ApplySplitButton.ButtonClicked, ColorDropDownButton.ButtonClicked, StyleDropDownButton.ButtonClicked
    Dim SenderSplit As SplitButton = TryCast(sender, SplitButton)
    If SenderSplit IsNot Nothing Then
      ' SelectedIndex is zero-based, and the columns below start at 1.
      Dim Column As Integer = DirectCast(sender, SplitButton).SelectedIndex + 1

      Select Case DirectCast(sender, Button).Name
        Case ConfirmSplitButton.Name
          PlotHelpers.DrawButtonColor(Column, ConfirmSplitButton, _fill.SolidColor)
          PlotHelpers.RenderGradientPreview(0, Color.Blue, 0, SwatchBox, _fill, 0)

        Case ApplySplitButton.Name
          PlotHelpers.DrawButtonColor(Column, ApplySplitButton, _fill.Gradient.Color(_selectedIndex))
          _colorButtons(_selectedIndex).BackColor = _fill.Gradient.Color(_selectedIndex)
          CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
      End Select
    Else
      Dim SenderDropDown As DropDownButton = TryCast(sender, DropDownButton)
      If SenderDropDown IsNot Nothing Then
        Dim Column As Integer = DirectCast(sender, DropDownButton).SelectedIndex + 1

        Select Case DirectCast(sender, Button).Name
          Case ColorDropDownButton.Name
            ' VB evaluates the loop bound once, so RemoveStop is called once for each stop counted
            ' before the loop starts.
            For J As Integer = 1 To _fill.Gradient.N : RemoveStop() : Next
            ' Column 35, for example, reads TertiaryFormats(5). A column outside 1 to 70 leaves
            ' the gradient unchanged, but its stops have already been removed before
            ' LoadFromStructure runs.
            Select Case Column
              Case 1 To 30
                _fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.PrimaryFormats(Column)), GradientStructure)
                RenderHelpers.SortGradients(_fill.Gradient)
              Case 31 To 50
                ' Columns 31 to 50 map to entries 1 to 20 of the saved set, 51 to 70 to the recent set,
                ' as the preset grid draws them.
                _fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.TertiaryFormats(Column - 30)), GradientStructure)
                RenderHelpers.SortGradients(_fill.Gradient)
              Case 51 To 70
                _fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.SecondaryFormats(Column - 50)), GradientStructure)
                RenderHelpers.SortGradients(_fill.Gradient)
            End Select
            LoadFromStructure()

          Case StyleDropDownButton.Name
            For K As Integer = 1 To _fill.Gradient.N : RemoveStop() : Next
            ' Unlike the color presets, these replace the whole _fill. Column 75, for example,
            ' reads AltFills(15).
            Select Case Column
              Case 1 To 60
                _fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(Column)), FillStructure)
              Case 61 To 80
                _fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.AltFills(Column - 60)), FillStructure)
              Case 81 To 100
                _fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.ExtraFills(Column - 80)), FillStructure)
            End Select
            LoadFromStructure()
        End Select
      End If
    End If
    ' Set on every click, including one from a sender of neither type.
    _isDirty = 1
  End Sub

  Private Sub SetColorStop(ByVal Initialize As Boolean, ByVal Index As Integer, ByVal Position As Single, ByVal Color As Color)
    ' Index 0 is never treated as a stop here, so the call does nothing for it.
    If Index > 0 Then
      _selectedIndex = Index
      ' Position is a 0-to-1 fraction of the bar. GetNewPosition's result is stored, while the
      ' button and marker use the raw value. For example, 0.25 on a bar 200 wide puts the button
      ' at 50 and the marker at 50 + _angleStep.
      _fill.Gradient.Position(_selectedIndex) = GetNewPosition(Position)
      CircleShape.Left = CInt(Position * _barWidth + _angleStep)
      CircleShape.FillColor = Color
      _colorButtons(_selectedIndex).Left = CInt(Position * _barWidth)
      _colorButtons(_selectedIndex).BringToFront()
      Dim Interuppt As Boolean = _isAddingStop
      _isAddingStop = True
      ' The spin box shows the position scaled by _positionScale and rounded to a whole number.
      SecondSpinBox.Value = CDec(SpecialFunctions.RoundToDecimals(Position * _positionScale, 0))
      _isAddingStop = Interuppt

      PlotHelpers.DrawButtonColor(0, ApplySplitButton, Color)
      ' Initialize True skips refreshing the stop list.
      If Not Initialize Then
        RefreshStopList()
      End If
    End If
  End Sub
#End Region

  Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles FourthButton.Click
    Close()
  End Sub

  Private Sub CenterXChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ValueSpinBox.ValueChanged
    If _centerXUpdating = 0 Then
      ' The spin box value is offset by 50, so 0 gives X 50 and 10 gives X 60.
      Dim NewPosition As New PointF(CSng(ValueSpinBox.Value + 50), _fill.Center.Y)
      _centerXUpdating = 1
      _centerXUpdating = 0
      _fill.Center.X = NewPosition.X
      _isDirty = 1
    End If
  End Sub

  Private Sub CenterYChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecondSpinBox2.ValueChanged
    If _centerYUpdating = 0 Then
      ' Y is inverted: 100 - (v + 50) equals 50 - v, so 10 gives Y 40.
      Dim NewPosition As New PointF(_fill.Center.X, CSng(100 - (SecondSpinBox2.Value + 50)))
      _centerYUpdating = 1
      _centerYUpdating = 0
      _fill.Center.Y = NewPosition.Y
      _isDirty = 1
    End If
  End Sub

  Private Sub ResetCenter(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click
    ' When the change events fire, the handlers above turn zero on both spin boxes into a center
    ' of (50, 50).
    SecondSpinBox2.Value = 0
    ValueSpinBox.Value = 0
    _isDirty = 1
  End Sub

#Region "GradientButtons"

  Private Sub ApplyColors()
    ' After the color choice, the swatch, the stop button, the marker and the stop's position are
    ' all refreshed from the selected stop's stored color.
    PlotHelpers.ChooseColor(ApplySplitButton, _fill.Gradient.Color(_selectedIndex), _defaultStopCount)
    PlotHelpers.DrawButtonColor(0, ApplySplitButton, _fill.Gradient.Color(_selectedIndex))
    _colorButtons(_selectedIndex).BackColor = _fill.Gradient.Color(_selectedIndex)
    CircleShape.FillColor = _fill.Gradient.Color(_selectedIndex)
    SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))
    _isDirty = 1
  End Sub
#End Region

End Class
End Namespace
