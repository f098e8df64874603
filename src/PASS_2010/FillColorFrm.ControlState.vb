' Manages the fill-color dialog's control state: the gradient stop list, the enabling and
' visibility of controls, and a refresh driven by a timer. Edits don't redraw straight away. The
' position spin box sets _positionState and other changes set _isDirty, and each RefreshTimer tick
' applies the pending position and then redraws if _isDirty is 1. _selectedIndex is a 1-based stop
' number shared by the combo box, the color buttons and the tick handler.
Imports System.ComponentModel
Imports Controls
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes the DeepClone of _fill to the save dialog, shows that dialog modally, then disposes
    ''' it.
    ''' </summary>
    Private Sub OnSaveButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        MyServices.DialogFactory.GetSaveFillFrm()._fillData = CType(AppHelpers.DeepClone(_fill), Charting2.FillStructure)
        MyServices.DialogFactory.GetSaveFillFrm().ShowDialog()
        MyServices.DialogFactory.GetSaveFillFrm().Dispose()
    End Sub
    ''' <summary>
    ''' Buttons are raised in index order from 1 to N. The selected one is raised again so it ends
    ''' above any overlapping stop, and CircleShape goes above all of them.
    ''' </summary>
    Private Sub BringColorButtonsToFront()
        Dim Counter As Integer
        For Counter = 1 To _fill.Gradient.N
            _colorButtons(Counter).BringToFront()
        Next
        _colorButtons(_selectedIndex).BringToFront()
        CircleShape.BringToFront()
    End Sub
    ''' <summary>
    ''' Only sets the flag. The redraw happens on the next timer tick.
    ''' </summary>
    Private Sub MarkUpdateRequested()
        _isDirty = 1
    End Sub
    Private Sub SetGradientControlsVisible(ByVal visible As Boolean)
        GradientPanel.Visible = visible
        If visible = True Then
            ColorDropDownButton.Visible = True
            OkButton.Visible = True
        Else
            ColorDropDownButton.Visible = False
            OkButton.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' A GradientType of 0 means a solid fill, which disables the gradient-only controls. Any other
    ''' value enables them.
    ''' </summary>
    Private Sub UpdateControlsEnabled()
        Dim SolidStatus As Boolean
        Select Case _fill.GradientType
            Case 0 'Solid
                SolidStatus = False
            Case Else 'Gradient
                SolidStatus = True
        End Select
        InfoLabel.Enabled = SolidStatus
        ValueSpinBox.Enabled = SolidStatus
        TitleLabel.Enabled = SolidStatus
        SecondSpinBox2.Enabled = SolidStatus
        ValueLabel.Enabled = SolidStatus
        ResetButton.Enabled = SolidStatus
    End Sub
    Private Sub SetPanelVisible(ByVal visible As Boolean)
        SolidFillPanel.Visible = visible
    End Sub

    Private Sub RefreshStopList()
        Dim NumberInList As Integer
        NumberInList = FirstComboBox.Items.Count
        ' _isDragging stays True while the list is rebuilt, so OnStopSelected ignores the
        ' SelectedIndexChanged events raised by Clear and by setting SelectedIndex.
        _isDragging = True
        FirstComboBox.Items.Clear()
        If _fill.Gradient.N > 0 Then
            Dim Counter As Integer
            Dim Colorstring As String
            Dim Temp As Single
            For Counter = 1 To _fill.Gradient.N
                Colorstring = StringTable5.GetResourceId(28637) & Counter.ToString
                FirstComboBox.Items.Add(Colorstring)
            Next
            If _selectedIndex > 0 Then
                Temp = _fill.Gradient.Position(_selectedIndex) * _positionScale
                ' The combo box is 0-based and stops are 1-based, so stop 3 selects item 2.
                FirstComboBox.SelectedIndex = _selectedIndex - 1
            End If
        End If
        _isDragging = False
    End Sub
    Private Sub OnStopSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstComboBox.SelectedIndexChanged
        If _isDragging = True Then Exit Sub
        Dim GradientNumber As Integer
        'Find the number after the text
        GradientNumber = CInt(FirstComboBox.Text.Remove(0, 5))
        ' A number outside 1 to N leaves the selection unchanged.
        If GradientNumber <= 0 Then Exit Sub
        If GradientNumber > _fill.Gradient.N Then Exit Sub
        _selectedIndex = GradientNumber
        Dim Temp As Single
        Temp = _fill.Gradient.Position(GradientNumber)
        'Actually change the color
        SetColorStop(False, GradientNumber, Temp, _fill.Gradient.Color(GradientNumber))
    End Sub
    ''' <summary>
    ''' Records only that the position changed, and does nothing while _isAddingStop is set. The
    ''' timer tick applies the change.
    ''' </summary>
    Private Sub OnEditStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondSpinBox.ValueChanged
        If _isAddingStop = True Then Exit Sub
        _positionState = 1
    End Sub
    Private Sub OnPositionValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' A _dragState2 of 1 is reset to 0 on every tick.
        If _dragState2 = 1 Then _dragState2 = 0
        Dim NewPosition As Single
        If _positionState = 1 Then
            ' The spin box holds the position times _positionScale. With a scale of 100, a value
            ' of 45 becomes 0.45 before it is rounded and clamped.
            NewPosition = GetNewPosition(Convert.ToSingle(SecondSpinBox.Value) / _positionScale)
            If _isAddingStop = False AndAlso _selectedIndex > 0 Then
                _fill.Gradient.Position(_selectedIndex) = NewPosition
                InsertStop()
                SetColorStop(False, _selectedIndex, NewPosition, _fill.Gradient.Color(_selectedIndex))
                _isDirty = 1
            End If
            ' The flag is cleared even when no stop is selected, so an old edit is not applied on
            ' a later tick.
            _positionState = 0
        End If
        If _isDirty = 1 Then
            DrawGradientPreview()
            UpdateFillPreview()
            _isDirty = 0
            ' Sends the updated fill on only after both previews are redrawn.
            AxisTextDrawing.ApplyFillStructure(_hasChanges, _pickedColorIndex, _fill)
        End If
    End Sub
    ''' <summary>
    ''' Rounds X with RoundToDecimalsSingle to 2 decimals, then clamps the result to 0 to 1. For
    ''' example, 0.456 gives 0.46 and 1.237 gives 1.
    ''' </summary>
    Public Function GetNewPosition(ByVal X As Single) As Double
        GetNewPosition = SpecialFunctions.RoundToDecimalsSingle(X, 2)
        If GetNewPosition < 0 Then GetNewPosition = 0
        If GetNewPosition > 1 Then GetNewPosition = 1
        Return GetNewPosition
    End Function

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub
    ''' <summary>
    ''' The cursor shows a cross only while the left button is held. Other buttons leave it
    ''' unchanged.
    ''' </summary>
    Private Sub SetCrossCursorOnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ColorPictureBox.MouseDown
        Select Case e.Button
            Case MouseButtons.Left
                ColorPictureBox.Cursor = Cursors.Cross
        End Select
    End Sub
    Private Sub SetHandCursorOnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ColorPictureBox.MouseUp
        Select Case e.Button
            Case MouseButtons.Left
                ColorPictureBox.Cursor = Cursors.Hand
        End Select
    End Sub

End Class
End Namespace
