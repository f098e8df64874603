' Replacement of the outside custom control library "Controls": the controls that add nothing
' the program uses to the Windows Forms control they stand for.

Namespace Controls

    Public Class PanelNC
        Inherits Panel

        ' Scale changes a panel's padding and margin with its bounds, as the framework's ScaleControl does (Mono scales
        ' the bounds alone, so at the program's 96-dpi scale a docked panel kept its full padding at each edge, and the
        ' survival converter's right-hand boxes ran past their page).
        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            ScaleSpacing(Me, factor)
            MyBase.ScaleControl(factor, specified)
        End Sub

        Friend Shared Sub ScaleSpacing(ByVal panel As Control, ByVal factor As SizeF)
            Dim scaled = Function(p As Padding) New Padding(CInt(Math.Round(p.Left * factor.Width)), CInt(Math.Round(p.Top * factor.Height)), CInt(Math.Round(p.Right * factor.Width)), CInt(Math.Round(p.Bottom * factor.Height)))
            panel.Padding = scaled(panel.Padding)
            panel.Margin = scaled(panel.Margin)
        End Sub

        ' An auto-sized panel takes the size its controls need, those anchored to its right or bottom edge included, as
        ' the framework counts them; Mono leaves those out, so a docked strip of right-anchored buttons shrank to nothing.
        ' A control anchored to the far edge alone keeps its distance from that edge, as the framework's anchoring does:
        ' counted by its margin instead, the strip shrank (or grew) by the difference at each layout once a scaled form's
        ' gap no longer matched the unscaled margin, and its buttons ran off its top.
        Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
            Dim preferred As Size = MyBase.GetPreferredSize(proposedSize)
            If Not AutoSize Then Return preferred
            For Each child As Control In Controls
                If (child.Anchor And (AnchorStyles.Left Or AnchorStyles.Top)) = (AnchorStyles.Left Or AnchorStyles.Top) Then Continue For
                If Visible AndAlso Not child.Visible Then Continue For
                Dim keepsRight As Boolean = (child.Anchor And (AnchorStyles.Left Or AnchorStyles.Right)) = AnchorStyles.Right
                Dim keepsBottom As Boolean = (child.Anchor And (AnchorStyles.Top Or AnchorStyles.Bottom)) = AnchorStyles.Bottom
                preferred = New Size(Math.Max(preferred.Width, If(keepsRight, Width, child.Right + child.Margin.Right + Padding.Right)), Math.Max(preferred.Height, If(keepsBottom, Height, child.Bottom + child.Margin.Bottom + Padding.Bottom)))
            Next
            Return preferred
        End Function

        ' A control of a scrolling panel, also one inside a panel on it, is scrolled into view as it takes the focus, as the
        ' framework's scrolling containers do (Mono left it where it was, so Tab reached the fields below the shown part of a
        ' procedure panel's tab, or of a tool's page inside its scrolling panel, and the typing went into a field out of sight).
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ScrollIntoViewOnEnter(Me, e.Control)
        End Sub

        Friend Shared Sub ScrollIntoViewOnEnter(ByVal panel As ScrollableControl, ByVal control As Control)
            AddHandler control.Enter, Sub(s, e) If panel.IsHandleCreated Then panel.BeginInvoke(New MethodInvoker(Sub() ScrollIntoView(panel, CType(s, Control))))
            AddHandler control.ControlAdded, Sub(s, e) ScrollIntoViewOnEnter(panel, e.Control)
            For Each child As Control In control.Controls
                ScrollIntoViewOnEnter(panel, child)
            Next
        End Sub

        ' The control that takes the focus is scrolled into view by as little as it takes, as the framework scrolls, not the
        ' panel that holds it (the rows' panels, as wide as the page, moved it sideways); Mono's ScrollControlIntoView reads
        ' a control's place in its own parent, so it left a control inside a row's panel out of sight. The scroll is read
        ' from the bars: Mono's AutoScrollPosition is the display rectangle's place, its padding and heading included.
        Private Shared Sub ScrollIntoView(ByVal panel As ScrollableControl, ByVal control As Control)
            If panel.IsDisposed OrElse Not panel.AutoScroll OrElse Not control.CanSelect OrElse Not panel.Contains(control) Then Return
            ' A container the focus went on into (a tab control) is left to the control in it that took the focus: the scroll
            ' waits for the focus to be placed, as a container enters before the control in it.
            Dim focused As Control = FocusedIn(panel)
            If focused IsNot control AndAlso control.Contains(focused) Then Return
            Dim r As Rectangle = panel.RectangleToClient(control.Parent.RectangleToScreen(control.Bounds))
            Dim view As Size = panel.ClientSize - New Size(If(panel.VerticalScroll.Visible, SystemInformation.VerticalScrollBarWidth, 0), If(panel.HorizontalScroll.Visible, SystemInformation.HorizontalScrollBarHeight, 0))
            panel.AutoScrollPosition = New Point(panel.HorizontalScroll.Value + IntoView(r.Left, r.Right, view.Width), panel.VerticalScroll.Value + IntoView(r.Top, r.Bottom, view.Height))
        End Sub

        ' How far to scroll for the span from first to last to stand in a view of the given length: to its start where it
        ' starts before the view or is longer than it, to its end where it ends past the view.
        Private Shared Function IntoView(ByVal first As Integer, ByVal last As Integer, ByVal view As Integer) As Integer
            If first < 0 OrElse last - first > view Then Return first
            Return Math.Max(0, last - view)
        End Function

        ' A scroll bar that a layout hides goes back to 0 with the content, as the framework's does: Mono put the content
        ' back at the top but kept the hidden bar's value, and counted it into the scroll range when the bar came back, so
        ' the main window's procedure buttons, filled again after a scroll, could be scrolled that far past their end.
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If AutoScroll AndAlso Not VScroll Then VerticalScroll.Value = 0
            If AutoScroll AndAlso Not HScroll Then HorizontalScroll.Value = 0
        End Sub

        ' A notch of the wheel scrolls the panel by its delta in pixels, as the framework's panel does, unless the focused
        ' control in it takes the notch itself (Mono scrolled 200 pixels a notch, and also when a spin, combo or list box
        ' in the panel had just stepped on the same notch, so the page moved away from under the value being wheeled); a grid
        ' takes it also while its cell editor has the focus. The scroll is read from the bars, not from Mono's
        ' AutoScrollPosition, which holds the padding (see ScrollIntoView).
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If Not ScrollByWheel(Me, VScroll, e) Then MyBase.OnMouseWheel(e)
        End Sub

        ' The wheel's handling above for any panel; False where the panel doesn't scroll vertically.
        Friend Shared Function ScrollByWheel(ByVal panel As ScrollableControl, ByVal scrolls As Boolean, ByVal e As MouseEventArgs) As Boolean
            If Not scrolls Then Return False
            Dim focused As Control = FocusedIn(panel)
            If focused IsNot panel AndAlso panel.Contains(focused) AndAlso (TypeOf focused Is UpDownBase OrElse TypeOf focused Is ListControl OrElse TypeOf focused Is TreeView OrElse TypeOf focused Is DataGridView OrElse TypeOf focused.Parent Is DataGridView OrElse TypeOf focused Is TrackBar) Then Return True
            panel.AutoScrollPosition = New Point(panel.HorizontalScroll.Value, panel.VerticalScroll.Value - e.Delta)
            Return True
        End Function

        ' The control that has the focus in the panel's form, a spin box's own box taken as the spin box.
        Private Shared Function FocusedIn(ByVal panel As Control) As Control
            Dim focused As Control = panel.FindForm()?.ActiveControl
            While TypeOf focused Is ContainerControl AndAlso Not TypeOf focused Is UpDownBase AndAlso CType(focused, ContainerControl).ActiveControl IsNot Nothing
                focused = CType(focused, ContainerControl).ActiveControl
            End While
            Return focused
        End Function
    End Class

    ' Mono lays a button's or label's caption out with StringFormatFlags.LineLimit, and libgdiplus then draws no line that
    ' the layout rectangle is too low to hold whole, where the framework draws the line clipped: a line of the 8.25-point
    ' font takes 14 pixels at 96 dpi and a button's layout is 8 pixels lower than the button, so at the start's 96-dpi
    ' scale (0.824) the 21-pixel buttons of the scatter editor and the shape dialog and the 13-pixel labels showed blank.
    Friend Module Captions
        ' Where libgdiplus fits no line of the caption into Mono's layout rectangle (a zero height is no limit to it), that
        ' rectangle grown about the text's alignment to the height of one line, for the caption to be drawn there as Mono
        ' draws it; else Rectangle.Empty.
        Friend Function GrownLayout(ByVal control As Control, ByVal g As Graphics, ByVal layout As Rectangle, ByVal align As ContentAlignment) As Rectangle
            Dim lines As Integer
            If control.Text = "" OrElse layout.Width <= 0 OrElse layout.Height = 0 Then Return Rectangle.Empty
            Using limit As New StringFormat(StringFormatFlags.LineLimit)
                g.MeasureString(control.Text, control.Font, layout.Size, limit, 0, lines)
                If lines > 0 Then Return Rectangle.Empty
                Dim height As Integer = CInt(Math.Ceiling(g.MeasureString(control.Text, control.Font, New SizeF(layout.Width, Short.MaxValue), limit, 0, lines).Height / Math.Max(lines, 1)))
                Return New Rectangle(layout.Left, layout.Top + (layout.Height - height) * Placement(align, True) \ 2, layout.Width, height)
            End Using
        End Function

        ' 0, 1 or 2 for an alignment's left, centre or right (top, middle or bottom), as StringAlignment and, times 4
        ' for the vertical, TextFormatFlags number them.
        Friend Function Placement(ByVal align As ContentAlignment, ByVal vertical As Boolean) As Integer
            Return If((align And If(vertical, &H70, &H222)) <> 0, 1, If((align And If(vertical, &H700, &H444)) <> 0, 2, 0))
        End Function

        ' A button's caption where Mono drops it: Mono lays it out in the button less its padding and 4 pixels at each
        ' edge, at least a font's height high, and draws it through TextRenderer with its alignment's flags. A button
        ' that shows an image is left as Mono draws it: the only ones whose caption Mono drops are the shape dialog's
        ' symbol buttons, whose caption is the designer code's placeholder name, and it covered the symbols. A wholly
        ' transparent image narrower than the button (the scatter editor's blank layout icons) shows nothing, so it counts
        ' as none; the symbols fill their buttons, the empty one too.
        Friend Sub DrawButtonCaption(ByVal button As ButtonBase, ByVal g As Graphics)
            Dim shown As Bitmap = TryCast(button.Image, Bitmap)
            If button.Image IsNot Nothing AndAlso Not (shown IsNot Nothing AndAlso shown.Width < button.ClientSize.Width AndAlso Linq.Enumerable.Range(0, shown.Width * shown.Height).All(Function(i) shown.GetPixel(i Mod shown.Width, i \ shown.Width).A = 0)) Then Return
            Dim p As Padding = button.Padding
            Dim layout As Rectangle = GrownLayout(button, g, New Rectangle(p.Left + 4, p.Top + 4, button.ClientSize.Width - p.Horizontal - 8, Math.Max(button.ClientSize.Height - p.Vertical - 8, button.Font.Height)), button.TextAlign)
            If layout.IsEmpty Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.TextBoxControl Or CType(Placement(button.TextAlign, False) Or Placement(button.TextAlign, True) * 4, TextFormatFlags)
            If button.Enabled Then
                TextRenderer.DrawText(g, button.Text, button.Font, layout, button.ForeColor, flags)
            Else
                ControlPaint.DrawStringDisabled(g, button.Text, button.Font, button.BackColor, layout, flags)
            End If
        End Sub
    End Module

    Public Class LabelNC
        Inherits Label

        ' The caption shows clipped where Mono would drop it (see Captions); Mono lays a label's caption out in the label
        ' less its padding and draws it with DrawString.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim layout As Rectangle = Captions.GrownLayout(Me, e.Graphics, New Rectangle(Padding.Left, Padding.Top, ClientSize.Width - Padding.Horizontal, ClientSize.Height - Padding.Vertical), TextAlign)
            If layout.IsEmpty Then Return
            Using format As New StringFormat(StringFormatFlags.LineLimit) With {.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show, .Alignment = CType(Captions.Placement(TextAlign, False), StringAlignment), .LineAlignment = CType(Captions.Placement(TextAlign, True), StringAlignment)}
                If Enabled Then
                    Using brush As New SolidBrush(ForeColor)
                        e.Graphics.DrawString(Text, Font, brush, layout, format)
                    End Using
                Else
                    ControlPaint.DrawStringDisabled(e.Graphics, Text, Font, BackColor, layout, format)
                End If
            End Using
        End Sub

        ' The text is drawn opaque, as ButtonNC's is (the text dialog's preview label takes the line's transparency
        ' as alpha, and Mono drew it faded, or not at all at full transparency).
        Public Overrides Property ForeColor As Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal value As Color)
                MyBase.ForeColor = If(value.IsEmpty, value, Color.FromArgb(255, value))
            End Set
        End Property
    End Class

    Public Class ButtonNC
        Inherits Button

        ' The text is drawn opaque, whatever the colour's alpha, as the framework draws it (through GDI); the
        ' procedure panel colours its buttons and check boxes from a table of packed RGB values, whose alpha is
        ' 0, and Mono drew those captions invisible.
        Public Overrides Property ForeColor As Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal value As Color)
                MyBase.ForeColor = If(value.IsEmpty, value, Color.FromArgb(255, value))
            End Set
        End Property

        ' The caption shows clipped where Mono would drop it (see Captions).
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Captions.DrawButtonCaption(Me, e.Graphics)
        End Sub

        ' An arrow key, also with Shift, moves to the next or previous control among the button's siblings, as the
        ' framework's containers move it (Mono's split container sent it to the other pane, the procedure panel's notes;
        ' with Shift, Mono's panels left the focus where it was).
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Return MoveAmongSiblings(Me, keyData) OrElse MyBase.ProcessDialogKey(keyData)
        End Function

        Friend Shared Function MoveAmongSiblings(ByVal control As Control, ByVal keyData As Keys) As Boolean
            keyData = keyData And Not Keys.Shift
            Select Case keyData
                Case Keys.Up, Keys.Left, Keys.Down, Keys.Right
                    Return control.Parent IsNot Nothing AndAlso control.Parent.SelectNextControl(control, keyData = Keys.Down OrElse keyData = Keys.Right, False, False, True)
            End Select
            Return False
        End Function
    End Class

    Public Class CheckBoxNC
        Inherits CheckBox

        ' The text is drawn opaque and arrow keys move among the siblings, as ButtonNC's.
        Public Overrides Property ForeColor As Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal value As Color)
                MyBase.ForeColor = If(value.IsEmpty, value, Color.FromArgb(255, value))
            End Set
        End Property

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Return ButtonNC.MoveAmongSiblings(Me, keyData) OrElse MyBase.ProcessDialogKey(keyData)
        End Function
    End Class

    Public Class PictureBoxNC
        Inherits PictureBox

        ' As Dock goes to None, Mono takes back the bounds last set on the box without resizing its window, and a later
        ' setting of that size changes nothing: the box takes its window's bounds and sets those it holds again, so a
        ' picture shown at its size (the chart display's Exact Size) isn't left in a window the size of the view.
        Protected Overrides Sub OnDockChanged(ByVal e As EventArgs)
            If Dock = DockStyle.None AndAlso IsHandleCreated Then
                Dim held As Rectangle = Bounds
                UpdateBounds()
                SetBoundsCore(held.X, held.Y, held.Width, held.Height, BoundsSpecified.None)
            End If
            MyBase.OnDockChanged(e)
        End Sub
    End Class

    Public Class SpinBoxNC
        Inherits NumericUpDown

        ' Whether the box shows text other than its value: set as its text changes, cleared as it shows its value (Mono's
        ' UserEdit doesn't tell typed text).
        Private _typed As Boolean

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            _typed = True
            MyBase.OnTextChanged(e)
        End Sub

        ' A number shown anew starts the undo of the box's text anew, as the framework's box empties its undo at a set text
        ' (Mono's kept the steps typed before: Ctrl+Z after an arrow emptied the box, and the next brought back a number
        ' typed over, or one never typed, which the box then took).
        Protected Overrides Sub UpdateEditText()
            Dim shown As String = Text
            MyBase.UpdateEditText()
            _typed = False
            If Text <> shown Then CType(Controls(1), TextBox).ClearUndo()
        End Sub

        ' A typed number is taken at the decimals the box shows, as it shows it (the framework's box shows 2.5 typed in a
        ' box of whole numbers as 3 and kept 2.5, which the program's CInt read as 2).
        Protected Overrides Sub ValidateEditText()
            Dim typed As Boolean = _typed
            MyBase.ValidateEditText()
            If typed Then Value = Math.Round(Value, DecimalPlaces, MidpointRounding.AwayFromZero)
        End Sub

        ' A press on the arrows takes the focus, as the code reads Focused to tell a user's change
        ' (Mono leaves it where it was), and steps from a number typed in the box, as the framework's
        ' box does (Mono stepped from the value before the typing). The arrow keys and the wheel step a focused box without
        ' taking the focus anew, as there: the focus taken again had the typed number taken while the box read as unfocused
        ' (the colour chooser's hue box, 256 typed and Up, stayed at 256 with the hue unchanged, where the framework's gives 1).
        Public Overrides Sub UpButton()
            If MouseButtons <> MouseButtons.None Then Focus()
            If _typed Then ValidateEditText()
            MyBase.UpButton()
        End Sub

        Public Overrides Sub DownButton()
            If MouseButtons <> MouseButtons.None Then Focus()
            If _typed Then ValidateEditText()
            MyBase.DownButton()
        End Sub

        ' Page Up and Page Down leave the box's text as it is, as in the framework (see TextBoxNC).
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then e.Handled = True
        End Sub

        ' Escape or Enter while the right-click menu of the box's text is shown closes or picks on that menu alone, as in
        ' TextBoxNC (Mono's went on to the window's Cancel or OK button, so the add rows/columns dialog closed). A right click
        ' on the text takes the focus to the box first, where no menu of the program's is set, as TextBoxNC's does (Mono's left
        ' it in another box, which took the keys, so Escape on the menu closed the axis-extension dialog).
        Private ReadOnly _menu As OwnMenuWatch

        Public Sub New()
            _menu = New OwnMenuWatch(If(Controls.Count < 2, Nothing, Controls(1)))
            If Controls.Count = 2 Then AddHandler Controls(1).MouseDown, Sub(s, e) If e.Button = MouseButtons.Right AndAlso ContextMenuStrip Is Nothing AndAlso ContextMenu Is Nothing AndAlso Not ContainsFocus Then Focus()
            If Controls.Count = 2 Then AddHandler Controls(1).MouseUp, Sub(s, e) TextBoxNC.KeepSelectionInText(CType(s, TextBox))
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Return MyBase.ProcessCmdKey(msg, keyData) OrElse _menu.Takes(keyData)
        End Function

        ' The wheel steps the value only without Shift or Alt held, and the system's wheel lines a notch, as in the framework's
        ' box (Mono's stepped with them, and once a notch: the tick mark dialog's width 1 went to 2 where the framework's gives 4).
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If (ModifierKeys And (Keys.Shift Or Keys.Alt)) <> Keys.None Then Return
            For i As Integer = 1 To SystemInformation.MouseWheelScrollLines * Math.Abs(e.Delta) \ 120
                MyBase.OnMouseWheel(e)
            Next
        End Sub

        ' The first focus that comes without a mouse press selects the number, so typing replaces it, as the framework's
        ' box does (Mono's box never focuses its text box, which would select it, so a 5 typed over 0 gave 50); so does one
        ' that a right press gives, as the framework's box takes the focus for its menu once the button is up.
        Private _selectionSet As Boolean

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If _selectionSet Then Return
            _selectionSet = True
            If MouseButtons = MouseButtons.None OrElse MouseButtons = MouseButtons.Right Then [Select](0, Text.Length)
        End Sub

        ' A typed number is taken when the focus leaves the box, as the framework's box takes it (Mono takes it only
        ' at Enter or when the form validates its active control, so a number typed before clicking another box was lost).
        ' An untouched box keeps its value, as there: one the code set finer than the box shows stays as set.
        ' A press elsewhere has Mono raise Leave before the focus moves, where the framework's box has lost the focus by then:
        ' so the box reads as unfocused while it takes the number and raises Leave (the colour chooser, which reads Focused
        ' to tell a user's change, wrapped a hue of 256 typed to 0 at a click, where its Leave clamps it to 255, as after Tab).
        Private _pressedAway As Boolean

        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused AndAlso Not _pressedAway
            End Get
        End Property

        ' Left with no mouse button down for its own container, the box takes the focus back, as the grid does: Mono's activation
        ' of a window sets its active control anew from the top, and where the box stands in two split containers (the table of
        ' means) the inner one kept the focus and the keys typed were lost.
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            _pressedAway = MouseButtons <> MouseButtons.None
            If _typed Then ValidateEditText()
            MyBase.OnLeave(e)
            _pressedAway = False
            Dim container As Control = If(Parent Is Nothing, Nothing, CType(Parent.GetContainerControl(), Control))
            If MouseButtons = MouseButtons.None AndAlso container IsNot Nothing Then BeginInvoke(New MethodInvoker(Sub() If Not IsDisposed AndAlso container.Focused Then Focus()))
        End Sub

        ' So when the focus goes to another window, as the framework's box takes it at its lost focus (Mono's takes it there
        ' only after a change its UserEdit counts, which misses the first after a number taken as typed: 3 typed over the
        ' chi-square calculator's 2 and a click on another window left its df stale).
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            If _typed Then ValidateEditText()
            MyBase.OnLostFocus(e)
        End Sub

        ' The number ends where the arrows begin (Mono lays its box under them, so a right-aligned
        ' number was hidden).
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If Controls.Count = 2 AndAlso TypeOf Controls(1) Is TextBox Then Controls(1).Width = Math.Max(0, Controls(0).Left - Controls(1).Left)
        End Sub
    End Class

    Public Class RadioButtonNC
        Inherits RadioButton

        ' An arrow key, also with Shift, moves to the next or previous control of the same container and, on an option
        ' button, chooses it, as the framework's buttons do (Mono's arrow keys leave the focus and the choice where they were).
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Dim key As Keys = keyData And Not Keys.Shift
            If Parent Is Nothing OrElse (key <> Keys.Up AndAlso key <> Keys.Down AndAlso key <> Keys.Left AndAlso key <> Keys.Right) Then Return MyBase.ProcessDialogKey(keyData)
            ButtonNC.MoveAmongSiblings(Me, keyData)
            For Each sibling As Control In Parent.Controls
                If sibling.Focused AndAlso TypeOf sibling Is RadioButton AndAlso CType(sibling, RadioButton).AutoCheck Then CType(sibling, RadioButton).PerformClick()
            Next
            Return True
        End Function
    End Class

    Public Class ComboBoxNC
        Inherits ComboBox

        ' Escape with the list dropped down closes the list, as in the framework (Mono's went on to the window's Cancel
        ' button, so the text layout dialog closed and dropped its changes).
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return (DroppedDown AndAlso keyData = Keys.Escape) OrElse MyBase.IsInputKey(keyData)
        End Function

        ' F4, Alt+Down and Alt+Up drop the list down, or close it, as in the framework (Mono's combo box leaves F4 alone,
        ' takes Alt+Up for Up and drops the list again at Alt+Down, so neither closed it: its own handler is left out there).
        ' Enter with the list dropped takes the item the pointer highlights in it, as the framework's list does (Mono's closed
        ' the list on the item chosen before).
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim altArrow As Boolean = e.KeyData = (Keys.Alt Or Keys.Up) OrElse e.KeyData = (Keys.Alt Or Keys.Down)
            If e.KeyData = Keys.Enter AndAlso DroppedDown Then
                Const Members As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
                Dim list As Object = GetType(ComboBox).GetField("listbox_ctrl", Members).GetValue(Me)
                Dim highlighted As Integer = CInt(list.GetType().GetProperty("HighlightedIndex", Members).GetValue(list))
                If highlighted >= 0 Then SelectedIndex = highlighted
            End If
            If e.KeyData = Keys.F4 OrElse altArrow Then DroppedDown = Not DroppedDown : e.Handled = True
            If Not altArrow Then MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>
    ''' Mono's own right-click menu of a text box (a private field of its TextBox), watched: while it is shown, Escape and
    ''' Enter are its keys, which Mono let go on to the window's Cancel or OK button after the menu had them.
    ''' </summary>
    Friend Class OwnMenuWatch
        Private _shown As Boolean

        Public Sub New(ByVal box As Control)
            Dim field As Reflection.FieldInfo = GetType(TextBox).GetField("menu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim menu As ContextMenu = If(field Is Nothing OrElse box Is Nothing, Nothing, TryCast(field.GetValue(box), ContextMenu))
            If menu Is Nothing Then Return
            AddHandler menu.Popup, Sub() _shown = True
            AddHandler menu.Collapse, Sub() _shown = False
        End Sub

        ''' <summary>Whether the menu is shown and the key is one it takes.</summary>
        Public Function Takes(ByVal keyData As Keys) As Boolean
            Return _shown AndAlso (keyData = Keys.Escape OrElse keyData = Keys.Enter)
        End Function
    End Class

    Public Class TextBoxNC
        Inherits TextBox

        ' The box's own right-click menu takes the focus to the box, and Escape while it is shown closes the menu alone, as the
        ' framework's box does (Mono's menu left the focus where it was and let the key go on to the window's Cancel button,
        ' so the SD estimator closed and dropped the values typed in it); Enter there picks the item alone (Mono's went on to
        ' the default button, so the variable dialog closed with OK).
        Private ReadOnly _menu As OwnMenuWatch

        Public Sub New()
            _menu = New OwnMenuWatch(Me)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Right AndAlso ContextMenuStrip Is Nothing AndAlso ContextMenu Is Nothing AndAlso Not Focused Then
                ' With its selection as it was: Mono selects the whole text as a box first takes the focus, the framework not at
                ' a click. It is set again only where the focus changed it, as setting it scrolls the box to its caret.
                Dim start As Integer = SelectionStart, length As Integer = SelectionLength
                Focus()
                If SelectionStart <> start OrElse SelectionLength <> length Then [Select](start, length)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return _menu.Takes(keyData) OrElse MyBase.IsInputKey(keyData)
        End Function

        ' A click or a drag that ends on the pixel just past the text's end leaves the caret or the selection one character
        ' past it (Mono's own box does so, also a plain one), so the next key typed, Backspace or Delete threw and the program
        ' ended (a spin box's number was never taken): the selection is brought back within the text, to its end.
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            KeepSelectionInText(Me)
        End Sub

        Friend Shared Sub KeepSelectionInText(ByVal box As TextBox)
            Dim start As Integer = Math.Min(box.SelectionStart, box.TextLength)
            If Not box.Multiline AndAlso box.SelectionStart + box.SelectionLength > box.TextLength Then box.Select(start, box.TextLength - start)
            ' In a multi-line box the same pixel at the end of an earlier line of one character, or Up or Down onto such a line
            ' from where its character ends, leaves the caret past the line's break (a character typed went to the next line's
            ' start, Backspace took the break) or between its CR and LF (a character typed went between them, or was lost): the
            ' caret and the selection's ends are brought back to their line's end, the last line's the text's end, the
            ' selection's direction kept. (Mono counts 2 more in its SelectionLength for each line break selected, so a drag
            ' over lines ending near the text's end was taken as running past it, and the selection was stretched to the end.)
            If Not box.Multiline Then Return
            Const Members As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
            Dim doc As Object = GetType(TextBoxBase).GetField("document", Members).GetValue(box)
            For Each name As String In {"caret", "selection_start", "selection_end", "selection_anchor"}
                Dim mark As ValueType = CType(doc.GetType().GetField(name, Members).GetValue(doc), ValueType)
                Dim line As Object = mark.GetType().GetField("line", Members).GetValue(mark)
                If line Is Nothing Then Continue For
                Dim lineEnd As Integer = CInt(line.GetType().GetMethod("TextLengthWithoutEnding", Members).Invoke(line, Nothing))
                If CInt(mark.GetType().GetField("pos", Members).GetValue(mark)) <= lineEnd Then Continue For
                mark.GetType().GetField("pos", Members).SetValue(mark, lineEnd)
                doc.GetType().GetField(name, Members).SetValue(doc, mark)
            Next
        End Sub

        ' A paste (Ctrl+V, Shift+Insert, the right-click Paste) or the right-click Delete is a user's edit by the time its
        ' TextChanged comes, as in the framework (Mono, which makes them through SelectedText, sets Modified only after a
        ' paste and not at all for Delete, so the handlers that take only user edits dropped them). A one-line box takes a
        ' pasted text up to its first line break, as the framework's does (Mono's took the breaks too).
        Public Overrides Property SelectedText As String
            Get
                Return MyBase.SelectedText
            End Get
            Set(ByVal value As String)
                Modified = True
                If Not Multiline AndAlso value IsNot Nothing Then value = value.Split({ControlChars.Cr, ControlChars.Lf})(0)
                MyBase.SelectedText = value
            End Set
        End Property

        ' Text set by the program starts the box's undo anew, as in the framework (Mono kept the steps typed before, which
        ' then undid at places the new text no longer had: a value typed over a survival conversion box's result came back
        ' cut, so its recalculation took a wrong number); the text the box holds set again keeps them, as there.
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                Dim changed As Boolean = value <> MyBase.Text
                MyBase.Text = value
                If changed Then ClearUndo()
            End Set
        End Property

        ' Page Up and Page Down leave a one-line box, or a text of one line, as it is, as in the framework (Mono's put the
        ' caret past the end of a one-character text, so the next key typed or Backspace threw, and the program ended).
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If (Not Multiline OrElse Lines.Length < 2) AndAlso (e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown) Then e.Handled = True
        End Sub

        ' After a key with Ctrl the caret stands where the box reports it (Mono's word and page moves left it after a line's
        ' break on that line, so a following Delete threw, and the program ended), and a selection made backwards stays so
        ' (Select anchors it at its start, so Ctrl pressed alone gave its other end to the next Shift with an arrow key). It is
        ' made again as long as its text: Mono's SelectionLength counts 2 more for each line break in it, so Ctrl+X or Ctrl+C
        ' over lines took 2 characters more for each break, and so did a character typed over the selection after Ctrl. Mono's
        ' Select first sets the end from the new start and the length it set last, and an end then set on that end's line at the
        ' start's column drops the selection: the length is let go first (SelectionLength 0), as after Shift+Up from the last
        ' line, Ctrl+C and Shift+Down a second Ctrl+C copied nothing and left nothing selected.
        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg <> &H100 OrElse Not Multiline Then Return
            If (ModifierKeys And Keys.Control) = 0 Then KeepSelectionInText(Me) : Return
            Dim doc As Object = GetType(TextBoxBase).GetField("document", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Me)
            Dim field = Function(n As String) doc.GetType().GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Ctrl+Left from a line's start puts the caret at the end of the line before (after its break; for a wrapped line the
            ' same place in the text), so the step below took it back there and it could not get past: the key is taken once
            ' more, as the framework's box moves on to the word before (past an empty line it is left as it was), from before the
            ' break, as a space before it was taken for the word's start.
            Dim member = Function(o As Object, n As String) o.GetType().GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)
            Dim caret As Object = member(doc, "caret"), lineText As String = member(member(caret, "line"), "text").ToString()
            If m.WParam.ToInt32() = Keys.Left AndAlso lineText.Trim(ControlChars.Cr, ControlChars.Lf) <> "" AndAlso CInt(member(caret, "pos")) = lineText.Length Then
                KeepSelectionInText(Me)
                GetType(TextBoxBase).GetMethod("ProcessKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Me, {Keys.Left Or ModifierKeys})
            End If
            Dim backward As Boolean = CBool(field("selection_end_anchor").GetValue(doc)), start As Integer = SelectionStart, length As Integer = SelectedText.Length
            SelectionLength = 0
            [Select](start, length)
            If backward Then
                field("caret").SetValue(doc, field("selection_start").GetValue(doc))
                field("selection_anchor").SetValue(doc, field("selection_end").GetValue(doc))
                field("selection_end_anchor").SetValue(doc, True)
            End If
        End Sub
    End Class

    Public Class ListBoxNC
        Inherits ListBox

        ' A key looks the items up by the character it types, as in the framework. Mono's list box reads the key's code as the
        ' character when the key goes down, so the keypad's 4, the code of "d", picked an item beginning with d, the Russian
        ' layout's "а" one beginning with F, the French "é" one beginning with 2, and a letter made with a dead key one
        ' beginning with ü; its look-up is left out, and the character is looked up as it comes.
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If Not e.Control AndAlso Not e.Alt AndAlso Char.IsLetterOrDigit(ChrW(e.KeyCode)) Then e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Char.IsControl(e.KeyChar) Then Return
            Dim found As Integer = FindString(e.KeyChar, SelectedIndex)
            If found <> -1 Then SelectedIndex = found
        End Sub

        ' An arrow key with Shift or Ctrl is the list's, as the plain one is and as in the framework (Mono's list asks
        ' with the modifiers, so the dialog took it: in the colour chooser Shift+Down moved the focus to the tab control).
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return MyBase.IsInputKey(keyData And Not (Keys.Shift Or Keys.Control))
        End Function
    End Class

    Public Class TabControlNC
        Inherits TabControl

        ' Its pages' padding scales with them, as PanelNC's does.
        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            For Each page As TabPage In TabPages
                PanelNC.ScaleSpacing(page, factor)
            Next
            MyBase.ScaleControl(factor, specified)
        End Sub

        ' Ctrl+Tab and Ctrl+Page Down turn to the next page, with Shift or Ctrl+Page Up to the one before, also from a
        ' control on a page, as the framework's tab control does (Mono turns them only while its tab strip has the focus).
        ' They are taken as the framework takes them, in the preview of a key that the control on the page and the
        ' dialog keys left alone, so the spreadsheet grid's Ctrl+Tab still goes on to the next control.
        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            Const WM_KEYDOWN As Integer = &H100
            If m.Msg = WM_KEYDOWN AndAlso TabCount > 0 AndAlso Not Focused Then
                Select Case CType(m.WParam.ToInt32(), Keys) Or ModifierKeys
                    Case Keys.Control Or Keys.Tab, Keys.Control Or Keys.Next
                        SelectedIndex = (SelectedIndex + 1) Mod TabCount
                        Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab, Keys.Control Or Keys.Prior
                        SelectedIndex = (SelectedIndex + TabCount - 1) Mod TabCount
                        Return True
                End Select
            End If
            Return MyBase.ProcessKeyPreview(m)
        End Function
    End Class

    ' The tip goes with the window whose controls it serves: Windows destroys a tip's window with the form that owns it,
    ' while Mono keeps it, and through it the closed form, so each window so opened stayed in memory. Once every
    ' control given a tip here is disposed, the tip is disposed too. A tip shown is hidden once the pointer is off its
    ' control, as Windows' tip checks while it shows; Mono hid it only when the control saw the pointer leave, which a
    ' dialog opened over it (from the keyboard) kept it from seeing, so the tip stayed over the dialog and after it.
    Public Class ToolTipNC
        Inherits ToolTip
        Private ReadOnly _tipped As New HashSet(Of Control)
        Private WithEvents _watch As New Timer With {.Interval = 100}
        Private _shownFor As Control

        Public Sub New()
            AddHandler Popup, AddressOf OnTipPopup
        End Sub

        Private Sub OnTipPopup(ByVal sender As Object, ByVal e As PopupEventArgs)
            _shownFor = e.AssociatedControl
            RemoveHandler _shownFor.MouseLeave, AddressOf OnShownLeave
            AddHandler _shownFor.MouseLeave, AddressOf OnShownLeave
            _watch.Start()
        End Sub

        ' The control saw the pointer leave, so Mono hides the tip itself (a Hide now would stop the next control's tip).
        Private Sub OnShownLeave(ByVal sender As Object, ByVal e As EventArgs)
            _watch.Stop()
        End Sub

        Private Sub OnWatchTick(ByVal sender As Object, ByVal e As EventArgs) Handles _watch.Tick
            If _shownFor.RectangleToScreen(_shownFor.ClientRectangle).Contains(Control.MousePosition) Then Exit Sub
            _watch.Stop()
            Hide(_shownFor)
        End Sub

        Public Shadows Sub SetToolTip(ByVal control As Control, ByVal caption As String)
            MyBase.SetToolTip(control, caption)
            If _tipped.Add(control) Then AddHandler control.Disposed, AddressOf OnTippedDisposed
        End Sub

        Private Sub OnTippedDisposed(ByVal sender As Object, ByVal e As EventArgs)
            _tipped.Remove(CType(sender, Control))
            If _tipped.Count = 0 Then Dispose()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _watch.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' Fills its container unless the designer docks it otherwise (the forms set Dock only where it isn't Fill).
    Public Class PanelBlueBorder
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub

        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            PanelNC.ScaleSpacing(Me, factor)
            MyBase.ScaleControl(factor, specified)
        End Sub
    End Class

    Public Class PanelBlueTop
        Inherits Panel
    End Class

    ' Fills its container unless the designer docks it otherwise (the forms set Dock only where it isn't Fill).
    Public Class PanelFormBack
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub

        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            PanelNC.ScaleSpacing(Me, factor)
            MyBase.ScaleControl(factor, specified)
        End Sub
    End Class

    Public Class ButtonGreen
        Inherits Button

        ' An arrow key, also with Shift, moves among the button's siblings, as ButtonNC's (Mono's split container sent it to
        ' the other pane, the procedure panel's notes).
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Return ButtonNC.MoveAmongSiblings(Me, keyData) OrElse MyBase.ProcessDialogKey(keyData)
        End Function
    End Class

    Public Class ButtonRed
        Inherits Button
    End Class

End Namespace
