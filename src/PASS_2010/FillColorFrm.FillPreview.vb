' Handles the preview side of a fill-editing dialog: dragging a gradient center inside a shaped
' preview box, drawing an angle dial, rendering the current fill into preview images, switching
' the brush type, re-sorting or removing gradient stops, and confirming or opening a save dialog.
' Most methods read or write the shared _fill structure, whose gradient stops live in 1-based
' Position and Color arrays of N entries. Stop edits keep those arrays in step with _colorButtons
' and _selectedIndex. UpdateFillPreview writes the spin-box center and angle into _fill before
' rendering. Confirming applies any pending typed stop position, stores the angle and sorts before
' closing.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
	Inherits System.Windows.Forms.Form

	'USED to varify a click in a color bar if the mouse is move in the pictureboc

    Private Sub PreviewMouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SecondPictureBox.MouseMove
        ' Only acts while a center drag is under way; the flag is cleared on mouse-up below.
        If _centerDragging = False Then Exit Sub
        Dim PosOfCursor As System.Drawing.Point = SecondPictureBox.PointToClient(MousePosition)
        ' Cursor coordinates become percentages of the box size, e.g. X 45 in a 90-wide box gives
        ' 45/90*100 = 50.
        PosOfCursor.X = CInt(PosOfCursor.X / SecondPictureBox.Size.Width * 100)
        PosOfCursor.Y = CInt(PosOfCursor.Y / SecondPictureBox.Size.Height * 100)

        ' A cursor outside the min/max offset range on either axis is ignored, so the center
        ' cannot be dragged past those limits.
        If Not (PosOfCursor.X >= _minCenterOffset And _
                        PosOfCursor.Y >= _minCenterOffset And _
                        PosOfCursor.X <= _maxCenterOffset And _
                        PosOfCursor.Y <= _maxCenterOffset) Then Exit Sub

        ' The spin boxes hold offsets from the middle, with Y inverted so up is positive: a cursor
        ' at (70%, 20%) gives 20 and 100-20-50 = 30. UpdateFillPreview reverses this, giving
        ' CenterLast (70, 20).
        If _fill.GradientType <> 0 Then
            ValueSpinBox.Value = CDec(PosOfCursor.X - 50)
            SecondSpinBox2.Value = CDec(100 - PosOfCursor.Y - 50)
        End If

    End Sub

    ''' <summary>
    ''' Runs on mouse-up and ends the center drag.
    ''' </summary>
    Private Sub PreviewMouseLeave(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SecondPictureBox.MouseUp
        _centerDragging = False
        SecondPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    ''' <summary>
    ''' Num 0 gives a 90x90 box clipped to an ellipse. Num 1 gives a 64x64 box clipped to a 61x61
    ''' square. Any other value leaves the box unchanged.
    ''' </summary>
    Private Sub ApplyPreviewShape(ByVal Num As Integer)
        Select Case Num
            Case 0
                With SecondPictureBox
                    .Size = New Size(90, 90)
                    .Location = New Point(24, 22)
                End With
                Using Path As New GraphicsPath(FillMode.Winding)
                    Path.AddEllipse(0, 0, SecondPictureBox.Size.Width, SecondPictureBox.Size.Height)
                    SecondPictureBox.Region = New Drawing.Region(Path)
                End Using
            Case 1
                With SecondPictureBox
                    .Size = New Size(64, 64)
                    .Location = New Point(38, 37)
                End With
                Using Path As New GraphicsPath(FillMode.Winding)
                    Dim RectCircle As RectangleF
                    RectCircle = New RectangleF(0, 0, SecondPictureBox.Size.Width - 3, SecondPictureBox.Size.Height - 3)
                    Path.AddRectangle(RectCircle)
                    SecondPictureBox.Region = New Drawing.Region(Path)
                End Using
        End Select
    End Sub
    Private Sub ConfirmButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ThirdButton.Click
        ' A stop position typed just before the click is applied here, not left to the next tick.
        OnPositionValueChanged(RefreshTimer, EventArgs.Empty)
        ' The angle is copied and the gradient stops and fills are sorted before closing, so the
        ' caller sees ordered data with DialogCancelled False.
        _fill.Angle = CSng(FirstSpinBox.Value)
        Call RenderHelpers.SortGradients(_fill.Gradient)
        Call RenderHelpers.SortFills(_fill)
        DialogCancelled = False
        Me.Close()
    End Sub
    'Drawing circle

    Private Sub DrawGradientPreview()
        ' Draws an angle dial: a double-ringed ellipse, a solid dot at the current spin-box angle,
        ' and eight outlined markers every 45 degrees.
        Dim myImage As New Bitmap(ColorPreviewBox.Width, ColorPreviewBox.Height)
        'Draw image in memory
        Using g As Graphics = Graphics.FromImage(myImage)
            g.SmoothingMode = SmoothingMode.AntiAlias

            g.Clear(AppGlobals.GridSettings.PlotAreaColor)
            Dim ClrBlack As Color = Color.Gray
            Using GradientPen As New Pen(Color.Gray, 10)
                ' The compound array paints only the 0.85–0.99 band of the 10-pixel pen width,
                ' giving a thin ring.
                GradientPen.CompoundArray = New Single() {0.85F, 0.99F}
                Using GradientTrans As New Pen(ClrBlack, 10)
                    ' Two bands at the pen's edges (0–0.1 and 0.9–1) draw the dial outline as a
                    ' double line.
                    GradientTrans.CompoundArray = New Single() {0.0F, 0.1F, 0.9F, 1.0F}
                    Dim x0, y0, HeightR, WidthR, X, Y As Integer, angle As Double, ang As Double
                    x0 = 10 : y0 = 10 : HeightR = ColorPreviewBox.Size.Height - 24 : WidthR = ColorPreviewBox.Size.Width - 24
                    g.DrawEllipse(GradientTrans, x0, y0, WidthR, HeightR)
                    angle = CDbl(FirstSpinBox.Value)

                    Select Case _fill.Nodes
                        Case 3
                            ang = 90
                        Case 4
                            ang = 45
                        Case 5
                            ang = 18
                        Case 7
                            ang = 40
                        Case 6
                            ang = 0
                    End Select

                    ' Maps the angle onto the ellipse. With WidthR 76 and x0 10, angle 0 gives X =
                    ' (76+76+10)/2 = 81 and angle 180 gives 5. Y subtracts the sine, so positive
                    ' angles go up on screen.
                    X = CInt(((WidthR + WidthR * GraphicsHelpers.CosDegrees(angle)) + x0) / 2)
                    Y = CInt(((HeightR - HeightR * GraphicsHelpers.SinDegrees(angle)) + y0) / 2)
                    g.FillEllipse(Brushes.Black, X, Y, 10, 10)

                    For angle = 0 To 359 Step 45
                        X = CInt(((WidthR + WidthR * GraphicsHelpers.CosDegrees(angle)) + x0) / 2)
                        Y = CInt(((HeightR - HeightR * GraphicsHelpers.SinDegrees(angle)) + y0) / 2)
                        g.DrawEllipse(GradientPen, X, Y, 10, 10)
                    Next angle
                    ColorPreviewBox.Image = myImage
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Renders the fill into ColorPictureBox, then into the gradient and swatch previews.
    ''' </summary>
    Private Sub UpdateFillPreview()
        'determine curent bounds of picturebox1
        Dim myImage As New Bitmap(ColorPictureBox.Width, ColorPictureBox.Height)
        'Draw image in memory
        Using g As Graphics = Graphics.FromImage(myImage)
            Dim myBrush As Brush

            ' An empty gradient gets one stop at position 0, coloured from the first colour
            ' button, so brush creation has a colour to use. The arrays are sized N+1 because
            ' index 0 is unused.
            If _fill.Gradient.N = 0 Then
                'necessary precaution
                _fill.Gradient.N = 1
                ReDim _fill.Gradient.Color(_fill.Gradient.N)
                ReDim _fill.Gradient.Position(_fill.Gradient.N)

                _fill.Gradient.Position(1) = 0
                _fill.Gradient.Color(1) = _colorButtons(1).BackColor
            End If


            'parameters of gradient Center definition
            _fill.CenterLast.X = CSng(ValueSpinBox.Value + 50)
            ' Inverse of the mouse-drag mapping: spin value 30 becomes Y = 100-(30+50) = 20.
            _fill.CenterLast.Y = CSng(100 - (SecondSpinBox2.Value + 50))
            _fill.AngleLast = CSng(FirstSpinBox.Value)

            _fill.Bounds.X = 0
            _fill.Bounds.Y = 0
            _fill.Bounds.Height = ColorPictureBox.Height
            _fill.Bounds.Width = ColorPictureBox.Width
            ' IsColorBar is True only while the brush is created. With BrushType 0 no brush is
            ' drawn, the bitmap stays blank and the flag stays True.
            _fill.IsColorBar = True
            If _fill.BrushType <> 0 Then
                Call PlotHelpers.CreateFillBrushWithOpacity(0, _fill, 0, myBrush)
                _fill.IsColorBar = False
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.FillRectangle(myBrush, _fill.Bounds)
                myBrush.Dispose()
            End If
        End Using
        ColorPictureBox.Image = myImage
        ' For a path brush, the stop buttons are raised again after the image is replaced.
        If _fill.BrushType = 2 Then
            BringColorButtonsToFront()
        End If

        ' Bounds X and Y are saved, set to -1 for the two preview renders, then restored. The
        ' path-brush preview receives AppHelpers.DeepClone(_fill), while the swatch render
        ' receives _fill itself.
        Dim SAVEBounds_X As Single = _fill.Bounds.X
        Dim SAVEBounds_Y As Single = _fill.Bounds.Y
        _fill.Bounds.X = -1
        _fill.Bounds.Y = -1

        If _fill.BrushType = 2 Then
            Call PlotHelpers.RenderGradientPreview(0, Color.Blue, 0, SecondPictureBox, AppHelpers.DeepClone(_fill), 0)
        End If
        Call PlotHelpers.RenderGradientPreview(1, Color.Blue, 0, SwatchBox, _fill, 0)
        _fill.Bounds.X = SAVEBounds_X
        _fill.Bounds.Y = SAVEBounds_Y
    End Sub
    Private Sub BrushTypeChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ThirdRadioButton.CheckedChanged, SecondRadioButton.CheckedChanged, FirstRadioButton.CheckedChanged
        ' Radio changes are ignored while _hasChanges is False.
        If _hasChanges = False Then Exit Sub
        ' Dispatches on the sender's Name and acts only for the button becoming checked. The
        ' mapping is Third→0 (none), Second→1 (linear), First→2 (path).
        Dim Index As String = DirectCast(eventSender, System.Windows.Forms.RadioButton).Name
        Select Case Index
            Case ThirdRadioButton.Name
                If ThirdRadioButton.Checked = True Then
                    _fill.BrushType = 0
                    ApplyBrushType()
                End If
            Case SecondRadioButton.Name
                If SecondRadioButton.Checked = True Then
                    _fill.BrushType = 1
                    ApplyBrushType()
                End If
            Case FirstRadioButton.Name
                If FirstRadioButton.Checked = True Then
                    _fill.BrushType = 2
                    ApplyBrushType()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows the linear panel only for type 1 and the gradient controls only for type 2. Every call
    ''' marks the form dirty, including for types outside 0–2.
    ''' </summary>
    Private Sub ApplyBrushType()
        Select Case _fill.BrushType
            Case 0               'NO BRUSH
                SetPanelVisible(False)
                SetGradientControlsVisible(False)
            Case 1               'LINEAR BRUSH
                SetPanelVisible(True)
                SetGradientControlsVisible(False)
            Case 2               'PATH BRUSH
                SetPanelVisible(False)
                SetGradientControlsVisible(True)
                Call BringColorButtonsToFront()
        End Select

        _isDirty = 1
    End Sub

    Private Sub UpdateStopControls()
        ' The remove button and its menu item are enabled only when there are more than two stops.
        If _fill.Gradient.N <= 2 Then
            SecondButton.Enabled = False
            SecondMenuItem.Enabled = False
        Else
            SecondButton.Enabled = True
            SecondMenuItem.Enabled = True
        End If
    End Sub

    Private Sub InsertStop()

        Dim LastSelectedMember As Integer

		' Needs a selected stop and at least two stops. The stops are re-sorted by position, and
		' the selection and each stop's button follow the stop to its new index, so a button
		' clicked as a typed position is applied (OnStopGotFocus) still stands for its stop; the
		' index's tab order stays with the index, so the arrow keys go from stop to stop by position.
		If _selectedIndex > 0 And _fill.Gradient.N > 1 Then
			
			
			' ArgSortDoubles leaves myOrder(i) as the original index of the i-th smallest
			' position. For positions {0.8, 0.2, 0.5} it gives {2, 3, 1}, so a selected stop 1
			' becomes stop 3.
			Dim myOrder() As Integer
            Dim Position(_fill.Gradient.N) As Double
            Dim ColorArray(_fill.Gradient.N) As System.Drawing.Color
            Dim buttons() As ButtonNC = CType(_colorButtons.Clone(), ButtonNC())
            ' Tab indexes are captured by slot before reordering; empty slots give 0.
            Dim tabs() As Integer = Array.ConvertAll(buttons, Function(b) If(b Is Nothing, 0, b.TabIndex))
			Dim i, j As Integer

			j = 0
			For i = 1 To _fill.Gradient.N
				j = j + 1
                Position(j) = _fill.Gradient.Position(i)
				ColorArray(j) = _fill.Gradient.Color(i)
			Next i

            'update position and orders

            Call SortRoutines.ArgSortDoubles(_fill.Gradient.N, Position, myOrder)
            ReDim _fill.Gradient.Position(_fill.Gradient.N)
            ReDim _fill.Gradient.Color(_fill.Gradient.N)
            'update color
            For i = 1 To _fill.Gradient.N
                If _selectedIndex = myOrder(i) Then LastSelectedMember = i
                _fill.Gradient.Position(i) = Position(myOrder(i))
                _fill.Gradient.Color(i) = ColorArray(myOrder(i))
                _colorButtons(i) = buttons(myOrder(i))
                _colorButtons(i).TabIndex = tabs(i)
                _colorButtons(i).BackColor = _fill.Gradient.Color(i)
                ' Each button's Left is its position scaled by _barWidth, e.g. 0.5 * 200 = 100.
                _colorButtons(i).Left = CInt(_fill.Gradient.Position(i) * _barWidth)
            Next i
			_selectedIndex = LastSelectedMember
		End If


	End Sub

	''' <summary>
	''' Drops the selected stop, disposes every stop button, re-sorts the remaining stops, rebuilds
	''' the buttons and reselects a stop.
	''' </summary>
	Private Sub RemoveStop()

        If _fill.Gradient.N >= 1 Then

            If (_selectedIndex > 0) And (_fill.Gradient.N >= 1) Then

                ' The copy arrays hold N-1 stops at indexes 1..NewN, skipping the selected one.
                Dim NewN As Integer = _fill.Gradient.N - 1
                Dim copyPosition(NewN) As Double
                Dim copyColor(NewN) As System.Drawing.Color
                Dim i, j As Integer
                Dim myOrder() As Integer

                j = 0
                For i = 1 To _fill.Gradient.N
                    If i <> _selectedIndex Then
                        j = j + 1
                        copyPosition(j) = _fill.Gradient.Position(i)
                        copyColor(j) = _fill.Gradient.Color(i)
                    End If
                    'Kill Current object in visible collection
                    _colorButtons(i).Dispose()
                Next i
                'update position and orders
                Call SortRoutines.ArgSortDoubles(NewN, copyPosition, myOrder)
                _fill.Gradient.N = NewN
                ReDim _fill.Gradient.Position(_fill.Gradient.N), _fill.Gradient.Color(_fill.Gradient.N)


                'update color
                For i = 1 To _fill.Gradient.N
                    _fill.Gradient.Position(i) = copyPosition(myOrder(i))
                    _fill.Gradient.Color(i) = copyColor(myOrder(i))
                Next i

                ' _selectedIndex is saved across RebuildStopButtons and restored. It is then
                ' clamped to the new count, e.g. removing stop 3 of 3 selects stop 2.
                Dim mem As Integer = _selectedIndex
                'update color
                RebuildStopButtons()
                _selectedIndex = mem

                If _selectedIndex > _fill.Gradient.N Then _selectedIndex = _fill.Gradient.N
                'Select previous member
                Call SetColorStop(False, _selectedIndex, _fill.Gradient.Position(_selectedIndex), _fill.Gradient.Color(_selectedIndex))

            ElseIf _fill.Gradient.N = 1 And _selectedIndex = 1 Then
                _colorButtons(1).Dispose()
            End If
        End If
        ' Refreshes the remove controls for the new stop count.
        Call UpdateStopControls()
    End Sub

	''' <summary>
	''' Opens the save dialog with a DeepClone of the fill, reset to angle 0, path brush and
	''' gradient type 0. The modal dialog is disposed afterwards, so the next access through
	''' My.Forms gets a fresh instance.
	''' </summary>
	Private Sub ShowAdvancedDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
        My.Forms.SaveGradientFrm._fillStructure = AppHelpers.DeepClone(_fill)
        With My.Forms.SaveGradientFrm
            ._fillStructure.Angle = 0
            ._fillStructure.BrushType = 2
            ._fillStructure.GradientType = 0
        End With
        Call My.Forms.SaveGradientFrm.ShowDialog()
        My.Forms.SaveGradientFrm.Dispose()

    End Sub
End Class
End Namespace
