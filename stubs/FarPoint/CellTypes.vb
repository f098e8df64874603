' Replacement of the outside spreadsheet grid control: the cell types that paint and edit cells, and the
' text box that edits a cell.
Namespace FarPoint.Win.Spread.CellType
    ''' <summary>
    ''' Paints a value as text, formatted by FormatString when it is a number, and moves values between
    ''' a cell and its editor; numeric editor text comes back as a Double.
    ''' </summary>
    Public Class GeneralCellType
        Private _formatString As String = ""
        ''' <summary>The text box editing a cell with this type, set by the grid while it edits.</summary>
        Friend EditorControl As GeneralEditor

        Public Property NumberFormat As Globalization.NumberFormatInfo
        Public Property IsDateFormat As Boolean

        Public Overridable Property FormatString As String
            Get
                Return _formatString
            End Get
            Set(ByVal value As String)
                _formatString = value
            End Set
        End Property

        ''' <summary>The text a value is shown as.</summary>
        Friend Function FormatValue(ByVal value As Object) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is Date AndAlso IsDateFormat AndAlso _formatString <> "" Then
                Return CDate(value).ToString(_formatString)
            End If
            If TypeOf value Is IFormattable AndAlso Not TypeOf value Is Date AndAlso IsNumeric(value) AndAlso _formatString <> "" Then
                Try
                    Return CType(value, IFormattable).ToString(_formatString, If(NumberFormat, Globalization.NumberFormatInfo.CurrentInfo))
                Catch ex As FormatException
                End Try
            End If
            Return CStr(value)
        End Function

        Public Overridable Sub PaintCell(ByVal g As Graphics, ByVal r As Rectangle, ByVal appearance As Appearance, ByVal value As Object, ByVal isSelected As Boolean, ByVal isLocked As Boolean, ByVal zoomFactor As Single)
            Dim text As String = FormatValue(value)
            If text = "" Then Return
            ' Of a text with more characters than the cell has pixels only as many are measured and drawn: no fewer fill the cell, and
            ' Mono lays out the whole text at every measure and draw (a cell of 20,000 lines kept the grid painting for minutes).
            If text.Length > r.Width Then text = text.Substring(0, r.Width)
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
            Select Case appearance.HorizontalAlignment
                Case CellHorizontalAlignment.Center, CellHorizontalAlignment.Justify
                    flags = flags Or TextFormatFlags.HorizontalCenter
                Case CellHorizontalAlignment.Right
                    flags = flags Or TextFormatFlags.Right
                Case Else
                    ' General: numbers to the right, text to the left.
                    If IsNumeric(value) AndAlso Not TypeOf value Is String Then flags = flags Or TextFormatFlags.Right
            End Select
            ' Text that fits the cell (the program's number painter measures against the cell's whole width) but not within
            ' the margins and the text's padding is drawn without them, so that no digit or minus sign is cut off. Mono draws such
            ' text a pixel left of its box and clips a last letter's overhang (t, f), so the box starts a pixel in and isn't clipped.
            Dim box As Rectangle = Rectangle.Inflate(r, -2, 0), tight As New Rectangle(r.X + 1, r.Y, r.Width - 1, r.Height)
            If TextRenderer.MeasureText(g, text, appearance.Font, Size.Empty, flags).Width > box.Width AndAlso TextRenderer.MeasureText(g, text, appearance.Font, Size.Empty, flags Or TextFormatFlags.NoPadding).Width <= tight.Width Then
                box = tight
                flags = flags Or TextFormatFlags.NoPadding Or TextFormatFlags.NoClipping
            End If
            TextRenderer.DrawText(g, text, appearance.Font, box, appearance.ForeColor, flags)
        End Sub

        Public Overridable Sub SetEditorValue(ByVal value As Object)
            If EditorControl Is Nothing Then Return
            EditorControl.Text = If(value Is Nothing, "", CStr(value))
            EditorControl.SelectAll()
        End Sub

        ''' <summary>Empty text gives Nothing, numeric text a Double, other text the text.</summary>
        Public Overridable Function GetEditorValue() As Object
            If EditorControl Is Nothing OrElse EditorControl.Text = "" Then Return Nothing
            If IsNumeric(EditorControl.Text) Then Return CDbl(EditorControl.Text)
            Return EditorControl.Text
        End Function
    End Class

    ''' <summary>A cell type whose editor hands its text back unchanged, up to MaxLength characters.</summary>
    Public Class TextCellType
        Inherits GeneralCellType

        Public Property MaxLength As Integer = 255

        Public Overrides Sub SetEditorValue(ByVal value As Object)
            If EditorControl IsNot Nothing Then EditorControl.MaxLength = MaxLength
            MyBase.SetEditorValue(value)
        End Sub

        Public Overrides Function GetEditorValue() As Object
            If EditorControl Is Nothing OrElse EditorControl.Text = "" Then Return Nothing
            Return EditorControl.Text
        End Function
    End Class

    ''' <summary>The text box in which a cell is edited; the menu the program sets as its ContextMenuStrip is the one it opens.</summary>
    Public Class GeneralEditor
        Inherits TextBox

        Public Sub New()
            ' Mono's text box brings its own menu, which would open instead of the program's.
            ContextMenu = Nothing
            ' Mono holds a one-line box to its font's height, too low for the foot of g, j, p, q and y; a box of lines takes the height set.
            Multiline = True
            WordWrap = False
        End Sub

        ''' <summary>Pastes the clipboard's text up to its first line break, as a one-line text box does (Mono's pastes the breaks too).</summary>
        Public Shadows Sub Paste()
            If Clipboard.ContainsText() Then SelectedText = Clipboard.GetText().Split({ControlChars.Cr, ControlChars.Lf})(0)
        End Sub

        ' Shift+Insert pastes so too, and Ctrl+V where no menu of the program takes it (the SD estimator's grid): Mono's box pasted the breaks.
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = (Keys.Shift Or Keys.Insert) Then Paste() : Return True
            If MyBase.ProcessCmdKey(msg, keyData) Then Return True
            If keyData = (Keys.Control Or Keys.V) Then Paste() : Return True
            Return False
        End Function

        ''' <summary>Types a character as its key does: Mono's box undoes typing, not text set by code.</summary>
        Friend Sub TypeKey(ByVal key As Char)
            Dim m As Message = Message.Create(Handle, &H102, New IntPtr(AscW(key)), IntPtr.Zero)
            WndProc(m)
        End Sub

        ' A line break typed (Ctrl+Enter, Ctrl+M) breaks no line, as in a one-line box.
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            e.Handled = e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ControlChars.Lf
            MyBase.OnKeyPress(e)
        End Sub

        ' Page Up and Page Down leave the editor's text as it is, as the framework's one-line box does (Mono's put the caret
        ' past the end of a one-character text, so the next key typed or Backspace threw, and the program ended).
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then e.Handled = True
        End Sub
    End Class
End Namespace
