' Replacement of the outside custom control library "Controls": the buttons that open a popup
' grid of image or text buttons (SplitButton, DropDownButton, DropDownButtonOrange) and that
' popup grid itself, which the program reaches as the button's DDWT.

Namespace Controls

    ''' <summary>A button that opens the popup grid DDWT when clicked. GetWindowReady is raised just
    ''' before the grid opens, so that its handler can size the grid and fill DDWT.B(1 ...
    ''' ButtonCount). Picking a cell sets SelectedIndex (0 for B(1)) and raises ButtonClicked; the
    ''' custom button under the grid raises CustomButtonClicked.</summary>
    Public MustInherit Class PopupGridButton
        Inherits Button

        Public ReadOnly DDWT As New DDWTWindow()
        Public popupHelper As Object
        Private _selectedIndex As Integer = -1
        Private _pressClosedGrid As Boolean

        Public Event GetWindowReady As EventHandler
        Public Event ButtonClicked As EventHandler
        Public Event CustomButtonClicked As EventHandler

        ' An arrow key, also with Shift, moves among the button's siblings, as ButtonNC's (Mono's form moved nothing
        ' inside a panel); F4 opens the grid, as it drops a drop-down's list down.
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.F4 Then PerformClick() : Return True
            Return ButtonNC.MoveAmongSiblings(Me, keyData) OrElse MyBase.ProcessDialogKey(keyData)
        End Function

        ''' <summary>The 0-based index of the last cell picked in the grid; -1 before any pick.</summary>
        Public ReadOnly Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
        End Property

        Public Property ButtonCount As Integer
            Get
                Return DDWT.ButtonCount
            End Get
            Set(value As Integer)
                DDWT.ButtonCount = value
            End Set
        End Property

        Public Property ButtonHeight As Integer
            Get
                Return DDWT.ButtonHeight
            End Get
            Set(value As Integer)
                DDWT.ButtonHeight = value
            End Set
        End Property

        Public Property ButtonWidth As Integer
            Get
                Return DDWT.ButtonWidth
            End Get
            Set(value As Integer)
                DDWT.ButtonWidth = value
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return DDWT.ColumnCount
            End Get
            Set(value As Integer)
                DDWT.ColumnCount = value
            End Set
        End Property

        Public Property SeparatorHeight As Integer
            Get
                Return DDWT.SeparatorHeight
            End Get
            Set(value As Integer)
                DDWT.SeparatorHeight = value
            End Set
        End Property

        Public Property ButtonTextColor As Color
            Get
                Return DDWT.ButtonTextColor
            End Get
            Set(value As Color)
                DDWT.ButtonTextColor = value
            End Set
        End Property

        Public Property CustomButtonShow As Boolean
            Get
                Return DDWT.CustomButtonShow
            End Get
            Set(value As Boolean)
                DDWT.CustomButtonShow = value
            End Set
        End Property

        ' A press on the button while its grid is open closes the grid, as a drop-down's button does: Mono closes the grid
        ' before the press reaches the button, whose click opened it again.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _pressClosedGrid = DDWT.ClosedOnOwner
            DDWT.ClosedOnOwner = False
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _pressClosedGrid = False
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If _pressClosedGrid Then Exit Sub
            RaiseEvent GetWindowReady(Me, EventArgs.Empty)
            DDWT.Open(Me, AddressOf OnCellPicked, AddressOf OnCustomPicked)
        End Sub

        Private Sub OnCellPicked(index As Integer)
            _selectedIndex = index - 1
            RaiseEvent ButtonClicked(Me, EventArgs.Empty)
        End Sub

        Private Sub OnCustomPicked()
            RaiseEvent CustomButtonClicked(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Draws the drop-down arrow at the right edge.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x As Integer = Width - 10
            Dim y As Integer = Height \ 2 - 1
            If x < 4 Then Exit Sub
            Dim arrow() As Point = {New Point(x - 3, y), New Point(x + 4, y), New Point(x, y + 4)}
            e.Graphics.FillPolygon(If(Enabled, Brushes.Black, Brushes.Gray), arrow)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then DDWT.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The colour and style grid button of the chart dialogs.</summary>
    Public Class SplitButton
        Inherits PopupGridButton

        Public Property CustomButtonHeight As Integer
            Get
                Return DDWT.CustomButtonHeight
            End Get
            Set(value As Integer)
                DDWT.CustomButtonHeight = value
            End Set
        End Property

        Public Property CustomButtonText As String
            Get
                Return DDWT.CustomButtonText
            End Get
            Set(value As String)
                DDWT.CustomButtonText = value
            End Set
        End Property

        Public Property SeparatorColor As Color
            Get
                Return DDWT.SeparatorColor
            End Get
            Set(value As Color)
                DDWT.SeparatorColor = value
            End Set
        End Property

        Public Property LabelBackgroundColor As Color
            Get
                Return DDWT.LabelBackgroundColor
            End Get
            Set(value As Color)
                DDWT.LabelBackgroundColor = value
            End Set
        End Property

        Public Property LabelForeColor As Color
            Get
                Return DDWT.LabelForeColor
            End Get
            Set(value As Color)
                DDWT.LabelForeColor = value
            End Set
        End Property

        Public Property LabelLayoutString As String
            Get
                Return DDWT.LabelLayoutString
            End Get
            Set(value As String)
                DDWT.LabelLayoutString = value
            End Set
        End Property

        Public Property LabelTextString As String
            Get
                Return DDWT.LabelTextString
            End Get
            Set(value As String)
                DDWT.LabelTextString = value
            End Set
        End Property

        Public Property ButtonTextFont As Font
            Get
                Return DDWT.ButtonTextFont
            End Get
            Set(value As Font)
                DDWT.ButtonTextFont = value
            End Set
        End Property
    End Class

    ''' <summary>The grid button of the line, fill and symbol dialogs.</summary>
    Public Class DropDownButton
        Inherits PopupGridButton

        ''' <summary>Width in pixels of the frame around the popup grid.</summary>
        Public Property BorderWidth As Integer
            Get
                Return DDWT.BorderWidth
            End Get
            Set(value As Integer)
                DDWT.BorderWidth = value
            End Set
        End Property

        ''' <summary>Kept as set; the grid's layout comes from ButtonCount and ColumnCount.</summary>
        Public Property ButtonLayoutString As String
    End Class

    ''' <summary>The orange drop-down button of the main windows' tool bars.</summary>
    Public Class DropDownButtonOrange
        Inherits DropDownButton
    End Class

    ''' <summary>One cell of the popup grid: the image its button shows.</summary>
    Public Structure DDWTCell
        Public Image As Image
    End Structure

    ''' <summary>The popup grid: ButtonCount buttons showing B(1).Image ... B(ButtonCount).Image in
    ''' ColumnCount columns, under a label strip (the first text of the "~"-separated
    ''' LabelTextString) and over an optional custom button. B keeps its images between openings;
    ''' the program may also ReDim it itself to clear them.</summary>
    Public Class DDWTWindow
        Implements IDisposable

        Public B() As DDWTCell = {}
        Private _buttonCount As Integer

        Public ButtonHeight As Integer
        Public ButtonWidth As Integer
        Public ButtonHeightInc As Integer
        Public ButtonWidthInc As Integer
        Public ColumnCount As Integer = 1
        Public SeparatorHeight As Integer
        Public SeparatorColor As Color = SystemColors.ControlLight
        Public LabelLayoutString As String = ""
        Public LabelTextString As String = ""
        Public LabelBackgroundColor As Color = SystemColors.Control
        Public LabelForeColor As Color = SystemColors.ControlText
        Public LabelFont As Font
        Public ButtonTextString As String = ""
        Public ButtonTextColor As Color = SystemColors.ControlText
        Public ButtonTextFont As Font
        Public CustomButtonShow As Boolean
        Public CustomButtonText As String = ""
        Public CustomButtonHeight As Integer
        Public CustomButtonImageAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public CustomButtonPadding As Padding
        Friend BorderWidth As Integer = 1

        Private _popup As GridDropDown
        Private _panel As Panel
        Private _customButton As Button
        Private ReadOnly _cells As New List(Of Button)
        Private _onPick As Action(Of Integer)
        Private _onCustom As Action
        ' The cell the keys are on (from 1; ButtonCount + 1 is the custom button), 0 before the first key.
        Private _current As Integer
        ' Closed by a press on the button that opened it.
        Friend ClosedOnOwner As Boolean

        ''' <summary>The number of grid buttons. B grows to hold B(0) ... B(ButtonCount + 1): the
        ''' line-style menus fill one image past their count.</summary>
        Public Property ButtonCount As Integer
            Get
                Return _buttonCount
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If B Is Nothing OrElse B.Length < value + 2 Then ReDim Preserve B(value + 1)
                _buttonCount = value
            End Set
        End Property

        ''' <summary>The button of grid cell number index (from 1), made on first use.</summary>
        Private Function Cell(index As Integer) As Button
            While _cells.Count < index
                Dim number As Integer = _cells.Count + 1
                Dim c As New Button()
                c.FlatStyle = FlatStyle.Flat
                c.FlatAppearance.BorderColor = SystemColors.ControlLight
                c.Margin = Padding.Empty
                c.Padding = Padding.Empty
                c.BackColor = SystemColors.Control
                c.ImageAlign = ContentAlignment.MiddleCenter
                AddHandler c.Click, Sub() Pick(number)
                _cells.Add(c)
            End While
            Return _cells(index - 1)
        End Function

        Private Sub Pick(index As Integer)
            Close()
            If _onPick IsNot Nothing Then _onPick(index)
        End Sub

        Private Sub PickCustom()
            Close()
            If _onCustom IsNot Nothing Then _onCustom()
        End Sub

        Private Sub Close()
            If _popup IsNot Nothing AndAlso _popup.Visible Then _popup.ClosePicked()
        End Sub

        ''' <summary>Lays the grid out from the current settings and shows it under owner.</summary>
        Friend Sub Open(owner As Control, onPick As Action(Of Integer), onCustom As Action)
            _onPick = onPick
            _onCustom = onCustom
            If _popup Is Nothing Then
                _panel = New Panel()
                _customButton = New Button()
                AddHandler _customButton.Click, Sub() PickCustom()
                Dim host As New ToolStripControlHost(_panel)
                host.Margin = Padding.Empty
                host.Padding = Padding.Empty
                _popup = New GridDropDown()
                _popup.KeyHandler = AddressOf OnKey
                _popup.Padding = Padding.Empty
                _popup.Items.Add(host)
                AddHandler _popup.Closed, Sub(sender, e) ClosedOnOwner = e.CloseReason = ToolStripDropDownCloseReason.AppClicked AndAlso owner.RectangleToScreen(owner.ClientRectangle).Contains(Control.MousePosition)
            End If
            Layout(owner.Font)
            MarkCurrent(0)
            _popup.Show(owner, New Point(0, owner.Height))
        End Sub

        ' The arrow keys go from cell to cell (Up and Down a row, past the last row to the custom button), Home and End to
        ' the first and the last, and Enter picks the cell they are on, as a drop-down's items take them: the cells stand
        ' in one hosted panel, which holds no focus, so no key reached them. Tab and Shift+Tab go to the next and previous
        ' cell, as they go from item to item in a drop-down; F4 closes the grid.
        Private Function OnKey(keyData As Keys) As Boolean
            Dim columns As Integer = Math.Max(1, ColumnCount)
            If keyData = Keys.Tab Then keyData = Keys.Right Else If keyData = (Keys.Shift Or Keys.Tab) Then keyData = Keys.Left
            Select Case keyData
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Home, Keys.End
                    Dim last As Integer = _buttonCount + If(CustomButtonShow, 1, 0)
                    Dim target As Integer = _current + If(keyData = Keys.Left, -1, If(keyData = Keys.Right, 1, If(keyData = Keys.Up, -columns, columns)))
                    If _current = 0 OrElse keyData = Keys.Home Then target = 1
                    If keyData = Keys.End Then target = last
                    If target > _buttonCount Then target = last
                    If target >= 1 Then MarkCurrent(target)
                Case Keys.Enter
                    If _current > _buttonCount Then PickCustom() Else If _current > 0 Then Pick(_current)
                Case Keys.F4
                    Close()
                Case Else
                    Return False
            End Select
            Return True
        End Function

        Private Sub MarkCurrent(index As Integer)
            For i As Integer = 1 To _buttonCount + 1
                Dim b As Button = If(i > _buttonCount, _customButton, Cell(i))
                b.FlatAppearance.BorderColor = If(i = index, SystemColors.Highlight, If(i > _buttonCount, Color.Empty, SystemColors.ControlLight))
                b.FlatAppearance.BorderSize = If(i = index, 2, 1)
            Next
            _current = index
        End Sub

        Private Sub Layout(ownerFont As Font)
            _panel.SuspendLayout()
            For i As Integer = _panel.Controls.Count - 1 To 0 Step -1
                If TypeOf _panel.Controls(i) Is Label Then _panel.Controls(i).Dispose()
            Next
            _panel.Controls.Clear()
            Dim border As Integer = Math.Max(0, BorderWidth)
            Dim columns As Integer = Math.Max(1, ColumnCount)
            Dim rows As Integer = (_buttonCount + columns - 1) \ columns
            Dim texts() As String = If(ButtonTextString, "").Split("~"c)
            Dim textFont As Font = If(ButtonTextFont, ownerFont)
            Dim cellWidth As Integer = If(ButtonWidth > 0, ButtonWidth, 24) + ButtonWidthInc
            Dim cellHeight As Integer = If(ButtonHeight > 0, ButtonHeight, If(ButtonTextString <> "", textFont.Height + 4, 24)) + ButtonHeightInc
            Dim gridWidth As Integer = columns * cellWidth
            Dim y As Integer = border

            Dim heading As String = ""
            For Each part As String In If(LabelTextString, "").Split("~"c)
                If part <> "" Then heading = part : Exit For
            Next
            If heading <> "" Then
                Dim label As New Label()
                label.AutoSize = False
                label.Text = heading
                label.Font = If(LabelFont, ownerFont)
                label.ForeColor = LabelForeColor
                label.BackColor = LabelBackgroundColor
                label.TextAlign = ContentAlignment.MiddleLeft
                label.SetBounds(border, y, gridWidth, label.Font.Height + 6)
                _panel.Controls.Add(label)
                y += label.Height
                y = AddSeparator(border, y, gridWidth)
            End If

            For i As Integer = 1 To _buttonCount
                Dim button As Button = Cell(i)
                button.Image = If(B IsNot Nothing AndAlso i < B.Length, B(i).Image, Nothing)
                button.Text = If(i - 1 < texts.Length, texts(i - 1), "")
                button.Font = textFont
                button.ForeColor = ButtonTextColor
                button.TextAlign = ContentAlignment.MiddleLeft
                button.SetBounds(border + ((i - 1) Mod columns) * cellWidth, y + ((i - 1) \ columns) * cellHeight, cellWidth, cellHeight)
                _panel.Controls.Add(button)
            Next
            y += rows * cellHeight

            If CustomButtonShow Then
                y = AddSeparator(border, y, gridWidth)
                _customButton.Text = CustomButtonText
                _customButton.Font = If(ButtonTextFont, ownerFont)
                _customButton.ForeColor = ButtonTextColor
                _customButton.ImageAlign = CustomButtonImageAlign
                _customButton.TextAlign = ContentAlignment.MiddleCenter
                _customButton.Padding = CustomButtonPadding
                _customButton.FlatStyle = FlatStyle.Flat
                _customButton.BackColor = SystemColors.Control
                _customButton.SetBounds(border, y, gridWidth, If(CustomButtonHeight > 0, CustomButtonHeight, 24))
                _panel.Controls.Add(_customButton)
                y += _customButton.Height
            End If

            _panel.BackColor = If(border > 0, SystemColors.ControlDark, SystemColors.Control)
            _panel.Size = New Size(gridWidth + 2 * border, y + border)
            _panel.ResumeLayout()
        End Sub

        Private Function AddSeparator(x As Integer, y As Integer, width As Integer) As Integer
            If SeparatorHeight <= 0 Then Return y
            Dim line As New Label()
            line.AutoSize = False
            line.BackColor = SeparatorColor
            line.SetBounds(x, y, width, SeparatorHeight)
            _panel.Controls.Add(line)
            Return y + SeparatorHeight
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _popup IsNot Nothing Then
                _popup.Dispose()
                _popup = Nothing
            End If
            For Each c As Button In _cells
                c.Dispose()
            Next
            _cells.Clear()
        End Sub
    End Class

    ' The popup that holds the grid. A pick closes it as a clicked item closes a drop-down, which gives the keyboard
    ' back to the dialog: Mono keeps it with a drop-down that is only closed, so keys went nowhere after a pick until
    ' the user clicked into the dialog again.
    Friend Class GridDropDown
        Inherits ToolStripDropDown

        Friend KeyHandler As Func(Of Keys, Boolean)

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Return KeyHandler(keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Friend Sub ClosePicked()
            Close(ToolStripDropDownCloseReason.ItemClicked)
            OnItemClicked(New ToolStripItemClickedEventArgs(Items(0)))
        End Sub
    End Class

End Namespace
