' Replacement of the outside rich-text control: the text control itself, a RichTextBox inside a Control.
Imports System.Windows.Forms

Namespace TXTextControl

    ''' <summary>
    ''' A rich-text control holding one document: text with fonts, sizes, bold, colours, paragraph
    ''' alignment and tab stops, pictures, named targets, a header, page size and margins (1/100 inch),
    ''' zoom, printing, and Save / Load / Append in RTF and plain text (export to PDF, DOCX and HTML).
    ''' Text positions count characters from 0; the line break is one character.
    ''' </summary>
    Public Class TextControl
        Inherits Control

        Friend Const ImageChar As Char = ChrW(&HFFFC)
        Friend ReadOnly Editor As ImageTextBox
        Friend InputFormat As TextFormat
        Friend ReadOnly TabMarks As New List(Of TabMark)
        ''' <summary>Where the character format changes, in text order.</summary>
        Friend ReadOnly FormatMarks As New List(Of FormatMark)
        Friend ReadOnly LinkMarks As New List(Of LinkMark)
        Private ReadOnly _selection As Selection
        Private ReadOnly _targets As DocumentTargetCollection
        Private ReadOnly _images As ImageCollection
        Private ReadOnly _headers As New HeaderFooterCollection()
        Private _pageSize As New Size(850, 1100)
        Private _pageMargins As New PageMargins(100, 100, 100, 100)
        Private _landscape As Boolean
        Private _zoom As Integer = 100
        ''' <summary>The zoom the box shows the text at.</summary>
        Private _shownZoom As Integer = 100
        Private _viewMode As ViewMode = ViewMode.PageView
        Private _lastLength As Integer
        ''' <summary>The selection (start, length) at the last key pressed: what the user's edit typed over (Mono's box moves the selection before it tells of the change).</summary>
        Private _selectedBefore As Point
        Private _ownEdit As Boolean
        Private _dirty As Boolean
        Private _allowUndo As Boolean = True
        ''' <summary>The document as it stood before each edit kept for Undo, and before each undone one for Redo (Mono's box undoes an insertion one character too far).</summary>
        Private ReadOnly _undo As New List(Of DocState)
        Private ReadOnly _redo As New List(Of DocState)
        Private Const UndoLevels As Integer = 100
        ''' <summary>Above 0 while an edit already kept for Undo goes on.</summary>
        Private _undoHold As Integer
        ''' <summary>True while the user types on: the characters typed since the last kept state undo together.</summary>
        Private _typing As Boolean
        ''' <summary>Where the caret stands after the last character typed.</summary>
        Private _typedEnd As Integer
        Private _ruler As RulerBar
        ''' <summary>Where the font dialog set the format of the text typed next, with nothing selected; -1 when it didn't.</summary>
        Private _typedFormatAt As Integer = -1
        ''' <summary>True while the text is read out for a file; the input position moves then without events.</summary>
        Friend Reading As Boolean

        Public Event Changed As EventHandler
        Public Event InputPositionChanged As EventHandler
        Public Event PageFormatChanged As EventHandler
        Public Event Zoomed As EventHandler
        Public Event VScroll As EventHandler
        Public Event ImageRightClicked As ImageEventHandler
        Public Event ImageDoubleClicked As EventHandler
        Public Event HypertextLinkClicked As HypertextLinkEventHandler
        Public Event DocumentLinkClicked As DocumentLinkEventHandler

        Public Sub New()
            Editor = New ImageTextBox(Me)
            Editor.Dock = DockStyle.Fill
            Editor.HideSelection = False
            Editor.WordWrap = False
            ' The Tab key puts a tab in the text, as in a word processor, rather than moving the focus on.
            Editor.AcceptsTab = True
            Editor.BorderStyle = System.Windows.Forms.BorderStyle.None
            Controls.Add(Editor)
            ' The box inside takes the focus; the control itself is no tab stop, so Ctrl+Shift+Tab from the box leaves it.
            TabStop = False
            InputFormat = New TextFormat(Font.Name, Font.SizeInPoints, False, Color.Black)
            _selection = New Selection(Me)
            _targets = New DocumentTargetCollection(Me)
            _images = New ImageCollection(Me)
            AddHandler Editor.TextChanged, AddressOf OnEditorTextChanged
            AddHandler Editor.SelectionChanged, Sub(s, e)
                                                    If Reading Then Return
                                                    RaiseEvent InputPositionChanged(Me, EventArgs.Empty)
                                                    If _ruler IsNot Nothing Then _ruler.Invalidate()
                                                End Sub
            AddHandler Editor.VScroll, Sub(s, e) RaiseEvent VScroll(Me, EventArgs.Empty)
            AddHandler Editor.HScroll, Sub(s, e) If _ruler IsNot Nothing Then _ruler.Invalidate()
            AddHandler Editor.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler Editor.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler Editor.KeyDown, AddressOf OnEditorKeyDown
            AddHandler Editor.KeyPress, AddressOf OnEditorKeyPress
            AddHandler Editor.MouseDown, Sub(s, e) _typing = False
            AddHandler Editor.MouseUp, AddressOf OnEditorMouseUp
            AddHandler Editor.DoubleClick, AddressOf OnEditorDoubleClick
            ' The box marks web addresses in the text as links and reports a click on one.
            AddHandler Editor.LinkClicked, Sub(s, e) RaiseEvent HypertextLinkClicked(Me, New HypertextLinkEventArgs(New HypertextLink With {.Target = e.LinkText}))
        End Sub

#Region "Text and format"

        Public Property InputPosition As InputPosition
            Get
                Return New InputPosition(Me, Editor.SelectionStart)
            End Get
            Set(ByVal value As InputPosition)
                Dim pos As Integer = value.TextPosition
                If value.PageLineColumn IsNot Nothing Then pos = PositionOf(value.PageLineColumn(0), value.PageLineColumn(1), value.PageLineColumn(2))
                Editor.Select(Math.Max(0, Math.Min(pos, Editor.TextLength)), 0)
            End Set
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return _selection
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return Editor.Text
            End Get
            Set(ByVal value As String)
                AsOneEdit(Sub()
                              ResetContents()
                              InsertText(value, New TextFormat(InputFormat))
                          End Sub)
            End Set
        End Property

        Public Overrides Property Font As Font
            Get
                Return MyBase.Font
            End Get
            Set(ByVal value As Font)
                MyBase.Font = value
                Editor.Font = value
                If InputFormat IsNot Nothing Then InputFormat = New TextFormat(value.Name, value.SizeInPoints, value.Bold, InputFormat.Color)
            End Set
        End Property

        ''' <summary>Replaces the selection by text in the given format; the input position goes after it.</summary>
        Friend Sub InsertText(ByVal value As String, ByVal format As TextFormat)
            value = If(value, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            Dim start As Integer = Editor.SelectionStart
            ReplaceRange(start, Editor.SelectionLength, value)
            If value.Length > 0 Then ApplyFormat(start, value.Length, format)
            Editor.Select(start + value.Length, 0)
            Editor.MeasureWidth()
        End Sub

        ''' <summary>Replaces a range of the text, moving the targets, pictures and tab marks behind it.</summary>
        Friend Sub ReplaceRange(ByVal start As Integer, ByVal length As Integer, ByVal value As String)
            SaveUndo()
            _ownEdit = True
            Try
                Editor.Select(start, length)
                Editor.SelectedText = value
            Finally
                _ownEdit = False
            End Try
            ShiftAnchors(start, length, value.Length)
            _lastLength = Editor.TextLength
            MarkChanged()
        End Sub

        ''' <summary>
        ''' Inserts RTF through the box's own reader, which is quick; True when the box then holds the
        ''' expected text there, otherwise the insertion is taken out again.
        ''' </summary>
        Friend Function InsertRtf(ByVal start As Integer, ByVal expected As String, ByVal rtf As String) As Boolean
            Dim before As Integer = Editor.TextLength
            Dim ok As Boolean
            SaveUndo()
            _ownEdit = True
            Try
                Editor.Select(start, 0)
                Editor.SelectedRtf = rtf
                ok = Editor.TextLength - before = expected.Length AndAlso Editor.Text.Substring(start, expected.Length) = expected
                ' A last line break put in as SelectedRtf ends no line (the text after it shows on that line); a plain one in its place does.
                ' Compared by code: a culture's comparison ignores a picture's placeholder after the break.
                If ok AndAlso expected.EndsWith(vbLf, StringComparison.Ordinal) Then
                    Editor.Select(start + expected.Length - 1, 1)
                    Editor.SelectedText = vbLf
                End If
            Catch ex As Exception When TypeOf ex Is NullReferenceException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is InvalidOperationException
                ok = False
            End Try
            If Not ok AndAlso Editor.TextLength > before Then
                Editor.Select(start, Editor.TextLength - before)
                Editor.SelectedText = ""
            End If
            _ownEdit = False
            If ok Then
                ShiftAnchors(start, 0, expected.Length)
                _lastLength = Editor.TextLength
                MarkChanged()
            End If
            Return ok
        End Function

        ''' <summary>Gives a range its format: on screen, and as format marks (the box shows formats but cannot tell them back quickly).</summary>
        Friend Sub ApplyFormat(ByVal start As Integer, ByVal length As Integer, ByVal format As TextFormat)
            ShowFormat(start, length, format)
            MarkFormat(start, length, format)
        End Sub

        ''' <summary>Shows a range of the box in a format at the zoom; the range is left selected and its marks stay.</summary>
        Private Sub ShowFormat(ByVal start As Integer, ByVal length As Integer, ByVal format As TextFormat)
            Editor.Select(start, length)
            Editor.SelectionFont = ShownFont(format)
            Editor.SelectionColor = format.Color
            ' Mono's box, formatting text at the end of the text, gives the one character before it, where that has a format of
            ' its own (a picture's placeholder), the format before that, and the picture's line shrank to a line of text. Before
            ' a line break, another picture or other text on its line, the placeholder is shown again; so is a lone character in a
            ' format of its own (after a picture, or given one by the user): Mono's box types on after it in the format before it.
            ' The box measures only a range's first line again (the lines after where its height changes), so the text after the
            ' line break, put in in the picture's font, is given its colour again: measured in that font, it scrolled the box sideways.
            Dim picture As Boolean = _images.Items.Any(Function(i) i.Position = start - 1)
            If start + length = Editor.TextLength AndAlso (picture OrElse start > 1 AndAlso Not FormatAt(start - 2).SameAs(FormatAt(start - 1)) AndAlso Not (vbLf & ImageChar).Contains(Editor.Text(start - 1))) Then
                Dim breakAfter As Boolean = picture AndAlso (vbLf & ImageChar).Contains(Strings.Left(Editor.SelectedText, 1))
                Editor.Select(start - 1, 0)
                ShowFormat(start - 1, 1, FormatAt(start - 1))
                If breakAfter Then
                    Editor.Select(start + 1, length - 1)
                    Editor.SelectionColor = format.Color
                End If
                Editor.Select(start, length)
            End If
        End Sub

        ''' <summary>The font a format is shown in at the zoom (the box under Mono does not zoom its text itself), in whole points as DisplayRtf gives them.</summary>
        Private Function ShownFont(ByVal format As TextFormat) As Font
            Return New Font(format.FontName, Math.Max(1, CInt(format.Size * _zoom / 100.0F)), If(format.Bold, FontStyle.Bold, FontStyle.Regular) Or format.Styles, GraphicsUnit.Point)
        End Function

        ''' <summary>Shows the text in the fonts of its format marks at the zoom, with its paragraph alignments; the text and its marks stay.</summary>
        Private Sub ShowFormats()
            Dim all As String = Editor.Text
            ' An empty box shows the text typed next at the zoom (its own font is unzoomed).
            If all = "" Then Editor.SelectionFont = ShownFont(InputFormat) : Return
            Dim keepStart As Integer = Editor.SelectionStart, keepLength As Integer = Editor.SelectionLength, backward As Boolean = Editor.Backward
            Reading = True
            _ownEdit = True
            ShowText(all, ReadAligns(all))
            Editor.Select(keepStart, keepLength)
            Editor.Backward = backward
            _ownEdit = False
            Reading = False
        End Sub

        ''' <summary>
        ''' Puts a text into the box in the fonts of the format marks at the zoom, with its paragraph alignments. The box
        ''' takes the whole text as RTF with the sizes scaled, which is quick (put in as SelectedRtf, a last line break
        ''' would end no line); should it not give the same text back, the text goes in plain and the formats and
        ''' alignments are set range by range.
        ''' </summary>
        Private Sub ShowText(ByVal all As String, ByVal aligns As List(Of System.Windows.Forms.HorizontalAlignment))
            Dim bounds As New List(Of Integer) From {0}
            bounds.AddRange(FormatMarks.Select(Function(m) m.Position).Where(Function(x) x > 0 AndAlso x < all.Length))
            bounds.Add(all.Length)
            Dim runs As New List(Of Tuple(Of Integer, Integer, TextFormat))
            For i As Integer = 0 To bounds.Count - 2
                If bounds(i + 1) > bounds(i) Then runs.Add(Tuple.Create(bounds(i), bounds(i + 1), FormatAt(bounds(i))))
            Next
            Try
                Editor.Rtf = RtfReader.DisplayRtf(all, runs, aligns, _zoom / 100.0F)
            Catch ex As Exception When TypeOf ex Is NullReferenceException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is InvalidOperationException
            End Try
            If Editor.Text <> all Then
                Editor.Text = all
                For Each r In runs
                    ' Mono's box throws when a font is set on a range selected straight after another; the caret goes to its start first.
                    Editor.Select(r.Item1, 0)
                    ShowFormat(r.Item1, r.Item2 - r.Item1, r.Item3)
                Next
                Dim p As Integer = 0
                For Each a As System.Windows.Forms.HorizontalAlignment In aligns
                    Editor.Select(p, 0)
                    Editor.SelectionAlignment = a
                    p = all.IndexOf(vbLf, p) + 1
                Next
            End If
            ShowPicturesBeforePictures(0, all, runs)
        End Sub

        ''' <summary>Shows again the placeholders of pictures standing just before another picture or other text on their line in text
        ''' the box took as RTF: Mono's reader gives each the format before it, so pictures side by side made their line only as tall
        ''' as the last of them, and a picture with text after it as a line of text.</summary>
        Friend Sub ShowPicturesBeforePictures(ByVal at As Integer, ByVal all As String, ByVal runs As List(Of Tuple(Of Integer, Integer, TextFormat)))
            For Each r In runs.Where(Function(x) x.Item2 - x.Item1 = 1 AndAlso x.Item2 < all.Length AndAlso all(x.Item1) = ImageChar AndAlso all(x.Item2) <> vbLf(0))
                Editor.Select(at + r.Item1, 0)
                ShowFormat(at + r.Item1, 1, r.Item3)
            Next
        End Sub

        ''' <summary>Records the format of a range in the format marks.</summary>
        Friend Sub MarkFormat(ByVal start As Integer, ByVal length As Integer, ByVal format As TextFormat)
            Dim after As TextFormat = FormatAt(start + length)
            FormatMarks.RemoveAll(Function(m) m.Position >= start AndAlso m.Position <= start + length)
            Dim i As Integer = FormatMarks.FindIndex(Function(m) m.Position > start)
            If i < 0 Then i = FormatMarks.Count
            FormatMarks.Insert(i, New FormatMark With {.Position = start, .Format = format})
            FormatMarks.Insert(i + 1, New FormatMark With {.Position = start + length, .Format = after})
        End Sub

        ''' <summary>Applies the input format to selected text (a format set on an empty selection waits for the next text).</summary>
        Friend Sub FormatSelection()
            If Editor.SelectionLength = 0 Then Return
            Dim start As Integer = Editor.SelectionStart, length As Integer = Editor.SelectionLength, backward As Boolean = Editor.Backward
            SaveUndo()
            ' A picture's placeholder keeps its size, which makes its line as tall as the picture.
            Dim pictures = _images.Items.Where(Function(i) i.Position >= start AndAlso i.Position < start + length).Select(Function(i) Tuple.Create(i.Position, FormatAt(i.Position).Size)).ToList()
            ApplyFormat(start, length, New TextFormat(InputFormat))
            For Each p In pictures
                ApplyFormat(p.Item1, 1, New TextFormat(InputFormat) With {.Size = p.Item2})
            Next
            Editor.Select(start, length)
            Editor.Backward = backward
            MarkChanged()
        End Sub

        ''' <summary>The format of the character at a position: that of the last format mark at or before it.</summary>
        Friend Function FormatAt(ByVal position As Integer) As TextFormat
            Dim lo As Integer = 0, hi As Integer = FormatMarks.Count - 1, found As TextFormat = DefaultFormat
            Do While lo <= hi
                Dim mid As Integer = (lo + hi) \ 2
                If FormatMarks(mid).Position <= position Then
                    found = FormatMarks(mid).Format
                    lo = mid + 1
                Else
                    hi = mid - 1
                End If
            Loop
            Return found
        End Function

        ''' <summary>
        ''' The place of a picture that text put between <paramref name="at"/> and <paramref name="after"/> follows: just before
        ''' it, or before the line break ending its line when the text stands on an empty line after it; -1 where no picture stands.
        ''' </summary>
        Private Function PictureBefore(ByVal at As Integer, ByVal after As Integer) As Integer
            If _images.Items.Count = 0 OrElse at = 0 Then Return -1
            Dim all As String = Editor.Text
            Dim picture As Integer = If(all(at - 1) = vbLf(0) AndAlso (after = all.Length OrElse all(after) = vbLf(0)), at - 2, at - 1)
            Return If(_images.Items.Any(Function(i) i.Position = picture), picture, -1)
        End Function

        ''' <summary>The format of the text before the picture (or pictures side by side) at <paramref name="picture"/>.</summary>
        Private Function FormatBefore(ByVal picture As Integer) As TextFormat
            Return FormatAt(Editor.Text.Substring(0, picture).TrimEnd(ImageChar).Length - 1)
        End Function

        ''' <summary>The format of text that no mark reaches.</summary>
        Private ReadOnly Property DefaultFormat As TextFormat
            Get
                Return New TextFormat(Font.Name, Font.SizeInPoints, False, Color.Black)
            End Get
        End Property

        Private Sub OnEditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _ownEdit Then Return
            ' An edit by the user: the selection gave way to the characters before the caret, or the text changed by delta
            ' characters just before the caret.
            Dim delta As Integer = Editor.TextLength - _lastLength
            If _selectedBefore.Y > 0 AndAlso _selectedBefore.X + _selectedBefore.Y <= _lastLength AndAlso Editor.SelectionStart = _selectedBefore.X + _selectedBefore.Y + delta Then
                ShiftAnchors(_selectedBefore.X, _selectedBefore.Y, Math.Max(0, _selectedBefore.Y + delta))
                If Editor.SelectionStart > _selectedBefore.X AndAlso Editor.SelectionStart = Editor.TextLength Then ShowTyped(_selectedBefore.X, Editor.SelectionStart - _selectedBefore.X)
                _selectedBefore = New Point(Editor.SelectionStart, 0)
            ElseIf delta > 0 Then
                ShiftAnchors(Editor.SelectionStart - delta, 0, delta)
                Dim at As Integer = Editor.SelectionStart - delta, picture As Integer = PictureBefore(at, at + delta)
                If at = _typedFormatAt Then
                    _typedFormatAt = Editor.SelectionStart
                    ApplyFormat(_typedFormatAt - delta, delta, New TextFormat(InputFormat))
                    Editor.Select(_typedFormatAt, 0)
                ElseIf picture >= 0 AndAlso Editor.Text(at) <> vbLf(0) Then
                    ' Text typed after a picture (or pictures side by side), or on an empty line after it, takes the format before
                    ' it, not its placeholder's picture-high size (the line break after the picture keeps that size, as its line).
                    ApplyFormat(at, delta, New TextFormat(FormatBefore(picture)))
                    Editor.Select(at + delta, 0)
                ElseIf at + delta = Editor.TextLength Then
                    ShowTyped(at, delta)
                End If
            ElseIf delta < 0 Then
                ShiftAnchors(Editor.SelectionStart, -delta, 0)
            End If
            If Editor.SelectionStart <> _typedFormatAt Then _typedFormatAt = -1
            _lastLength = Editor.TextLength
            ' Typed text keeps the horizontal scroll bar's range at the widest line's (the box took the typed line's width alone).
            Editor.MeasureWidth()
            MarkChanged()
        End Sub

        ''' <summary>Shows characters just typed in the format they take: at the end of a text the box showed anew (after a zoom change), typed
        ''' there or over a selection reaching it, Mono's box shows them in its own font, unzoomed.</summary>
        Private Sub ShowTyped(ByVal start As Integer, ByVal length As Integer)
            ShowFormat(start, length, FormatAt(start))
            Editor.Select(start + length, 0)
        End Sub

        Friend Sub MarkChanged()
            _dirty = True
            ' An emptied box types in its own font, unzoomed: the text typed takes the default format, so it shows that at the zoom.
            If Editor.TextLength = 0 Then Editor.SelectionFont = ShownFont(DefaultFormat)
            Editor.Invalidate()
            ' The paragraph at the caret may hold other tabs now (an Undo moves no caret that stands where it stood).
            If _ruler IsNot Nothing Then _ruler.Invalidate()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Moves every anchor behind an edit that removed some characters at start and inserted others.</summary>
        Private Sub ShiftAnchors(ByVal start As Integer, ByVal removed As Integer, ByVal inserted As Integer)
            Dim delta As Integer = inserted - removed
            For Each img As Image In _images.Items.ToList()
                If img.Position >= start + removed Then
                    img.Position += delta
                ElseIf img.Position >= start Then
                    _images.Items.Remove(img)
                End If
            Next
            For Each t As DocumentTarget In _targets.Items.ToList()
                If t.Position >= start + removed AndAlso (t.Position > start OrElse removed > 0) Then
                    t.Position += delta
                ElseIf t.Position >= start AndAlso removed > 0 Then
                    _targets.Items.Remove(t)
                End If
            Next
            For Each l As LinkMark In LinkMarks.ToList()
                If l.Position >= start + removed Then
                    l.Position += delta
                ElseIf l.Position >= start AndAlso removed > 0 Then
                    LinkMarks.Remove(l)
                End If
            Next
            For Each m As TabMark In TabMarks
                If m.Position >= start + removed AndAlso (m.Position > start OrElse removed > 0) Then
                    m.Position += delta
                ElseIf m.Position > start Then
                    m.Position = start
                End If
            Next
            ' Inserted text takes the format before it (at a paragraph's start with text after it, the one after it, as the box
            ' shows it); of the format marks in a deleted range, the last one stays.
            For Each m As FormatMark In FormatMarks
                If m.Position >= start + removed AndAlso Not (removed = 0 AndAlso m.Position = start AndAlso start + inserted < Editor.TextLength AndAlso (start = 0 OrElse Editor.Text(start - 1) = vbLf(0))) Then
                    m.Position += delta
                ElseIf m.Position > start Then
                    m.Position = start
                End If
            Next
            For k As Integer = FormatMarks.Count - 2 To 0 Step -1
                If FormatMarks(k).Position >= FormatMarks(k + 1).Position Then FormatMarks.RemoveAt(k)
            Next
        End Sub

#End Region

#Region "Paragraphs and tabs"

        ''' <summary>First and last position (the line break's) of the paragraph at a position.</summary>
        Friend Function ParagraphBounds(ByVal position As Integer, Optional ByVal t As String = Nothing) As Integer()
            If t Is Nothing Then t = Editor.Text
            position = Math.Min(position, t.Length)
            Dim s As Integer = If(position = 0, 0, t.LastIndexOf(vbLf, position - 1) + 1)
            Dim e As Integer = t.IndexOf(vbLf, position)
            Return New Integer() {s, If(e < 0, t.Length, e)}
        End Function

        ''' <summary>The tab stops of the paragraph at a position.</summary>
        Friend Function TabsAt(ByVal position As Integer, Optional ByVal text As String = Nothing) As TabMark
            Dim paraEnd As Integer = ParagraphBounds(position, text)(1)
            Dim found As TabMark = Nothing
            For Each m As TabMark In TabMarks.OrderBy(Function(x) x.Position)
                If m.Position <= paraEnd Then found = m
            Next
            Return If(found, New TabMark With {.Positions = New Integer() {}, .Types = New TabType() {}})
        End Function

        ''' <summary>Sets the tab positions (twips) or types from the paragraph at the input position on.</summary>
        Friend Sub SetTabs(ByVal positions As Integer(), ByVal types As TabType())
            Dim bounds = ParagraphBounds(Editor.SelectionStart)
            Dim mark As TabMark = TabMarks.FirstOrDefault(Function(m) m.Position >= bounds(0) AndAlso m.Position <= bounds(1))
            If mark Is Nothing Then
                Dim before As TabMark = TabsAt(Editor.SelectionStart)
                mark = New TabMark With {.Position = Editor.SelectionStart, .Positions = before.Positions, .Types = before.Types}
                TabMarks.Add(mark)
            End If
            If positions IsNot Nothing Then mark.Positions = positions
            If types IsNot Nothing Then mark.Types = types
            Try
                Editor.SelectionTabs = mark.Positions.Where(Function(p) p > 0).Distinct().OrderBy(Function(p) p).Select(Function(p) CInt(p / 15)).ToArray()
            Catch ex As NotImplementedException
            End Try
            If _ruler IsNot Nothing Then _ruler.Invalidate()
        End Sub

#End Region

#Region "Lines, pages and scrolling"

        Public ReadOnly Property Lines As LineCollection
            Get
                Return New LineCollection(Editor)
            End Get
        End Property

        Private ReadOnly Property TwipsPerPixel As Single
            Get
                ShowZoom()
                Using g As Graphics = Editor.CreateGraphics()
                    Return 1440.0F / g.DpiY * 100 / _zoom
                End Using
            End Get
        End Property

        ''' <summary>Vertical place of a position in the text, in pixels from the top of the text.</summary>
        Private Function DocumentY(ByVal position As Integer) As Integer
            ShowZoom()
            Return Editor.GetPositionFromCharIndex(position).Y - Editor.GetPositionFromCharIndex(0).Y
        End Function

        ''' <summary>Height in pixels of the text that fits on one page.</summary>
        Private ReadOnly Property PageTextHeight As Single
            Get
                Dim h As Integer = If(_landscape, Math.Min(_pageSize.Width, _pageSize.Height), _pageSize.Height)
                Return Math.Max(1, (h - _pageMargins.Top - _pageMargins.Bottom) * 14.4F / TwipsPerPixel)
            End Get
        End Property

        Friend Function PageOf(ByVal position As Integer) As Integer
            Return 1 + CInt(Math.Floor(DocumentY(position) / PageTextHeight))
        End Function

        Friend Function LocationOf(ByVal position As Integer) As Point
            Dim tp As Single = TwipsPerPixel
            Return New Point(CInt(Editor.GetPositionFromCharIndex(position).X * tp), CInt(PageViewY(DocumentY(position) * tp)))
        End Function

        ''' <summary>Twips from the top of the page view, where the pages stand one below another, PageSize.Height apart and a gap
        ''' of 567 twips (as the output window counts them), each page's text below its top margin; textY is in twips from the top of the text.</summary>
        Private Function PageViewY(ByVal textY As Single) As Single
            Dim onPage As Single = PageTextHeight * TwipsPerPixel, page As Integer = CInt(Math.Floor(textY / onPage))
            Return page * (_pageSize.Height * 14.4F + 567) + _pageMargins.Top * 14.4F + (textY - page * onPage)
        End Function

        ''' <summary>The text's place (twips from its top) shown at a place of the page view; a margin or gap shows the next page's text.</summary>
        Private Function TextY(ByVal pageViewY As Single) As Single
            Dim onPage As Single = PageTextHeight * TwipsPerPixel, pitch As Single = _pageSize.Height * 14.4F + 567
            Dim page As Integer = CInt(Math.Floor(pageViewY / pitch))
            Return page * onPage + Math.Max(0, Math.Min(onPage, pageViewY - page * pitch - _pageMargins.Top * 14.4F))
        End Function

        ''' <summary>The position of a column on a line (from 1) of a page.</summary>
        Private Function PositionOf(ByVal page As Integer, ByVal line As Integer, ByVal column As Integer) As Integer
            Dim top As Single = (Math.Max(1, page) - 1) * PageTextHeight
            Dim count As Integer = Editor.GetLineFromCharIndex(Editor.TextLength) + 1
            ' Searched by halves, as the box finds a line's place by walking its lines from the top.
            Dim first As Integer = 0, last As Integer = count - 1
            Do While first < last
                Dim middle As Integer = (first + last) \ 2
                If DocumentY(Editor.GetFirstCharIndexFromLine(middle)) < top Then first = middle + 1 Else last = middle
            Loop
            Dim n As Integer = Math.Min(count - 1, first + Math.Max(1, line) - 1)
            Return Math.Min(Editor.TextLength, Editor.GetFirstCharIndexFromLine(n) + column)
        End Function

        Public ReadOnly Property Pages As Integer
            Get
                Return PageOf(Editor.TextLength)
            End Get
        End Property

        ''' <summary>The scrolled place of the page view, in twips.</summary>
        Public Property ScrollLocation As Point
            Get
                ShowZoom()
                Return New Point(0, CInt(PageViewY(-Editor.GetPositionFromCharIndex(0).Y * TwipsPerPixel)))
            End Get
            Set(ByVal value As Point)
                Dim y As Single = TextY(Math.Max(0, value.Y)) / TwipsPerPixel
                Dim count As Integer = Editor.GetLineFromCharIndex(Editor.TextLength) + 1
                ' Searched by halves, as in PositionOf (a click on a section of a 230-page report held the window 4.5 s).
                Dim line As Integer = 0, last As Integer = count - 1
                Do While line < last
                    Dim middle As Integer = (line + last + 1) \ 2
                    If DocumentY(Editor.GetFirstCharIndexFromLine(middle)) <= y Then line = middle Else last = middle - 1
                Loop
                ' A line begun on the page before is that page's (PageOf), so the page at y starts with the next line.
                If line < count - 1 AndAlso DocumentY(Editor.GetFirstCharIndexFromLine(line)) < Math.Floor((y + 0.5F) / PageTextHeight) * PageTextHeight Then line += 1
                Dim start As Integer = Editor.SelectionStart, length As Integer = Editor.SelectionLength
                Editor.Select(Editor.TextLength, 0)
                Editor.ScrollToCaret()
                Editor.Select(Editor.GetFirstCharIndexFromLine(line), 0)
                Editor.ScrollToCaret()
                Editor.Select(start, length)
            End Set
        End Property

        ''' <summary>Zoom in percent, 10 to 400.</summary>
        Public Property ZoomFactor As Integer
            Get
                Return _zoom
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(10, Math.Min(400, value))
                If value = _zoom Then Return
                _zoom = value
                ' Showing the text anew takes a while; it waits until the window is free (a held zoom button steps on
                ' meanwhile and sees its release) or until a place in the text is read.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ShowZoom)) Else ShowZoom()
                RaiseEvent Zoomed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Shows the text at the zoom set, unless it is shown so already.</summary>
        Private Sub ShowZoom()
            If _shownZoom = _zoom OrElse IsDisposed Then Return
            _shownZoom = _zoom
            ' The text is put in anew, which scrolled the box to its top; the line at the top stays there.
            Dim topLine As Integer = Editor.FirstVisibleLine
            ShowFormats()
            Editor.ScrollToLine(topLine)
            Editor.Invalidate()
            If _ruler IsNot Nothing Then _ruler.Invalidate()
        End Sub

        Public Property ViewMode As ViewMode
            Get
                Return _viewMode
            End Get
            Set(ByVal value As ViewMode)
                _viewMode = value
                Editor.WordWrap = False
                Editor.Invalidate()
            End Set
        End Property

#End Region

#Region "Page format"

        ''' <summary>Page size in 1/100 inch.</summary>
        Public Property PageSize As Size
            Get
                Return _pageSize
            End Get
            Set(ByVal value As Size)
                _pageSize = value
                RaiseEvent PageFormatChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Page margins in 1/100 inch.</summary>
        Public Property PageMargins As PageMargins
            Get
                Return _pageMargins
            End Get
            Set(ByVal value As PageMargins)
                _pageMargins = value
                RaiseEvent PageFormatChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Landscape As Boolean
            Get
                Return _landscape
            End Get
            Set(ByVal value As Boolean)
                _landscape = value
                RaiseEvent PageFormatChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The page size as printed, in 1/100 inch.</summary>
        Friend ReadOnly Property PrintedPageSize As Size
            Get
                Dim w As Integer = _pageSize.Width, h As Integer = _pageSize.Height
                If _landscape = (h > w) Then Return New Size(h, w)
                Return New Size(w, h)
            End Get
        End Property

        Public ReadOnly Property HeadersAndFooters As HeaderFooterCollection
            Get
                Return _headers
            End Get
        End Property

        ''' <summary>Shows the page setup dialog and takes the page size and margins chosen. The dialog lists the printer's papers
        ''' and hands back one of them, so the page's paper goes in as the printer's paper of its size; the printer's "Custom"
        ''' has no size, and the page keeps its own then. Mono's dialog shows margins in whole millimetres, so a margin that
        ''' comes back within that rounding of its old value keeps the old value; where the region doesn't count in metric units,
        ''' the dialog shows and reads tenths of an inch, and a margin that comes back as its old value to the tenth keeps it too.</summary>
        Public Sub SectionFormatDialog(ByVal page As Integer)
            Using dlg As New PageSetupDialog()
                dlg.PageSettings = New Drawing.Printing.PageSettings()
                Dim w As Integer = _pageSize.Width, h As Integer = _pageSize.Height
                Try
                    dlg.PageSettings.PaperSize = If(dlg.PageSettings.PrinterSettings.PaperSizes.Cast(Of Drawing.Printing.PaperSize)().FirstOrDefault(Function(p) Math.Abs(p.Width - w) <= 5 AndAlso Math.Abs(p.Height - h) <= 5),
                                                    New Drawing.Printing.PaperSize("Custom", w, h))
                Catch ex As Drawing.Printing.InvalidPrinterException
                    MessageBox.Show(Me, ex.Message)
                    Return
                End Try
                dlg.PageSettings.Margins = New Drawing.Printing.Margins(_pageMargins.Left, _pageMargins.Right, _pageMargins.Top, _pageMargins.Bottom)
                dlg.PageSettings.Landscape = _landscape
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim m = dlg.PageSettings.Margins, paper = dlg.PageSettings.PaperSize
                Dim kept = Function(chosen As Integer, old As Integer) If(Math.Abs(chosen - old) <= 2 OrElse (Not Globalization.RegionInfo.CurrentRegion.IsMetric AndAlso chosen = Math.Round(old / 10) * 10), old, chosen)
                If paper.Width > 0 AndAlso paper.Height > 0 Then _pageSize = New Size(paper.Width, paper.Height)
                _pageMargins = New PageMargins(kept(m.Left, _pageMargins.Left), kept(m.Top, _pageMargins.Top), kept(m.Right, _pageMargins.Right), kept(m.Bottom, _pageMargins.Bottom))
                Landscape = dlg.PageSettings.Landscape
            End Using
        End Sub

#End Region

#Region "Targets and pictures"

        Public ReadOnly Property DocumentTargets As DocumentTargetCollection
            Get
                Return _targets
            End Get
        End Property

        Public Property DocumentTargetMarkers As Boolean

        Public ReadOnly Property Images As ImageCollection
            Get
                Return _images
            End Get
        End Property

        ''' <summary>Puts a picture at a position: one placeholder character, sized so its line is as tall as the picture.</summary>
        Friend Sub InsertImage(ByVal image As Image, ByVal position As Integer)
            Editor.Select(Math.Min(position, Editor.TextLength), 0)
            Dim at As Integer = Editor.SelectionStart
            Dim f As New TextFormat(InputFormat) With {.Size = Math.Max(1, Math.Min(1500, image.SizeInPoints.Height / 1.17F))}
            InsertText(ImageChar, f)
            image.Position = at
            _images.Items.Add(image)
        End Sub

        Private Function ImageAt(ByVal location As Point) As Image
            Return _images.Items.FirstOrDefault(Function(i) Editor.ImageBounds(i).Contains(location))
        End Function

        Private Sub OnEditorMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim img As Image = ImageAt(e.Location)
            If img Is Nothing Then
                ' The box gives the caret place nearest the point; the character under it is the one before where that lies right of it.
                Dim at As Integer = Editor.GetCharIndexFromPosition(e.Location)
                If at > 0 AndAlso Editor.GetPositionFromCharIndex(at).X > e.X AndAlso Editor.GetPositionFromCharIndex(at - 1).Y = Editor.GetPositionFromCharIndex(at).Y Then at -= 1
                If e.Button = MouseButtons.Left AndAlso Editor.SelectionLength = 0 Then OnLinkClick(at)
                Return
            End If
            Editor.Select(img.Position, 1)
            If e.Button = MouseButtons.Right Then RaiseEvent ImageRightClicked(Me, New ImageEventArgs)
        End Sub

        ''' <summary>A click on the text of a link to a target of this document raises DocumentLinkClicked.</summary>
        Private Sub OnLinkClick(ByVal position As Integer)
            Dim link As LinkMark = LinkMarks.FirstOrDefault(Function(l) position >= l.Position AndAlso position < l.Position + l.Length)
            If link Is Nothing Then Return
            Dim target As DocumentTarget = _targets.Items.FirstOrDefault(Function(t) t.TargetName = link.TargetName)
            If target IsNot Nothing Then RaiseEvent DocumentLinkClicked(Me, New DocumentLinkEventArgs(New DocumentLink(Me, target)))
        End Sub

        Private Sub OnEditorDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim img As Image = ImageAt(Editor.PointToClient(Cursor.Position))
            If img Is Nothing Then Return
            Editor.Select(img.Position, 1)
            RaiseEvent ImageDoubleClicked(Me, EventArgs.Empty)
        End Sub

#End Region

#Region "Editing"

        Public Overloads Sub [Select](ByVal start As Integer, ByVal length As Integer)
            Editor.Select(start, length)
        End Sub

        Public Sub SelectAll()
            Editor.SelectAll()
        End Sub

        ''' <summary>Deletes the selected text.</summary>
        Public Sub Clear()
            ' With nothing selected (Cut or Delete) nothing goes, and no step is kept to undo.
            If Editor.SelectionLength > 0 Then ReplaceRange(Editor.SelectionStart, Editor.SelectionLength, "")
        End Sub

        ''' <summary>Empties the document and its targets, pictures, tabs and headers; the empty document, as at creation, holds no change.</summary>
        Public Sub ResetContents()
            SaveUndo()
            _ownEdit = True
            ' Mono's box empties its text with the selection's ends left on the old lines, and a scroll bar that goes then reads them.
            Editor.Select(0, 0)
            Editor.Clear()
            _ownEdit = False
            _targets.Items.Clear()
            _images.Items.Clear()
            TabMarks.Clear()
            FormatMarks.Clear()
            LinkMarks.Clear()
            _headers.Clear()
            _lastLength = 0
            InputFormat = New TextFormat(Font.Name, Font.SizeInPoints, False, Color.Black)
            ' A font chosen at the caret of the old document is not the format of text typed in the new one.
            _typedFormatAt = -1
            ' Text typed in the emptied box is shown at the zoom, as the text before was.
            ShowFormats()
            Editor.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left
            MarkChanged()
            _dirty = False
        End Sub

        Public Sub Cut()
            Copy()
            Clear()
        End Sub

        ''' <summary>The picture copied last; pasted while the clipboard holds its image, it keeps its data (a chart's metafile) and scaling.</summary>
        Private Shared _copiedPicture As Image

        ''' <summary>The text copied last, with its formats (from a position in it on) and pictures (at a position in it); pasted
        ''' so while the clipboard holds that text (the clipboard holds it plain).</summary>
        Private Shared _copiedText As String
        Private Shared _copiedFormats As List(Of FormatMark)
        Private Shared _copiedPictures As List(Of Image)
        Private Shared _copiedTabs As List(Of TabMark)
        Private Shared _copiedAligns As List(Of System.Windows.Forms.HorizontalAlignment)

        ''' <summary>Copies the selected text, or the selected picture as an image.</summary>
        Public Sub Copy()
            Dim picture As Image = _images.GetItem()
            If picture IsNot Nothing Then
                Clipboard.SetImage(System.Drawing.Image.FromStream(New IO.MemoryStream(picture.ToPng())))
                _copiedPicture = picture
            ElseIf Editor.SelectionLength > 0 Then
                Editor.Copy()
                Dim start As Integer = Editor.SelectionStart
                _copiedText = Editor.SelectedText
                ' Other windows and programs get the text without the pictures' placeholders, as a plain-text save writes it; pictures
                ' alone keep them (the clipboard takes no empty text), and that text too pastes back here.
                If _copiedText.Contains(ImageChar) AndAlso _copiedText.Trim(ImageChar) <> "" Then Clipboard.SetText(_copiedText.Replace(ImageChar, ""))
                _copiedFormats = New List(Of FormatMark) From {New FormatMark With {.Format = FormatAt(start)}}
                _copiedFormats.AddRange(FormatMarks.Where(Function(m) m.Position > start AndAlso m.Position < start + _copiedText.Length).Select(Function(m) New FormatMark With {.Position = m.Position - start, .Format = m.Format}))
                _copiedPictures = _images.Items.Where(Function(i) i.Position >= start AndAlso i.Position < start + _copiedText.Length).Select(Function(i) i.CopyAt(i.Position - start)).ToList()
                _copiedTabs = New List(Of TabMark) From {New TabMark With {.Positions = TabsAt(start).Positions, .Types = TabsAt(start).Types}}
                _copiedTabs.AddRange(TabMarks.Where(Function(m) m.Position > start AndAlso m.Position < start + _copiedText.Length).Select(Function(m) New TabMark With {.Position = m.Position - start, .Positions = m.Positions, .Types = m.Types}))
                ' The alignments of the paragraphs whose line breaks are copied. Reading them moves the selection; Mono's box
                ' gets its caret and anchor back too, so Shift with an arrow key moves the same end of the selection as before.
                Dim all As String = Editor.Text, backward As Boolean = Editor.Backward
                Reading = True
                _copiedAligns = ReadAligns(all).Skip(all.Substring(0, start).Count(Function(c) c = vbLf(0))).Take(_copiedText.Count(Function(c) c = vbLf(0))).ToList()
                Editor.Select(start, _copiedText.Length)
                Editor.Backward = backward
                Reading = False
            End If
        End Sub

        Public Sub Paste()
            If Clipboard.ContainsText() Then
                Dim pasted As String = Clipboard.GetText().Replace(vbCrLf, vbLf)
                If pasted = Strings.Replace(_copiedText, ImageChar, "") OrElse pasted = _copiedText Then
                    AsOneEdit(Sub() PasteCopiedText())
                Else
                    ' A picture's placeholder character in copied text comes without its picture.
                    InsertText(pasted.Replace(ImageChar, ""), New TextFormat(InputFormat))
                End If
            ElseIf Clipboard.ContainsImage() Then
                Dim clip As System.Drawing.Image = Clipboard.GetImage()
                Dim img As Image
                ' Mono's clipboard tells of the image it holds but gives none back; the picture copied here is the one.
                If _copiedPicture IsNot Nothing AndAlso (clip Is Nothing OrElse clip.Size = _copiedPicture.Picture.Size) Then
                    img = _copiedPicture.CopyAt(0)
                ElseIf clip Is Nothing Then
                    Return
                Else
                    Dim ms As New IO.MemoryStream()
                    clip.Save(ms, Imaging.ImageFormat.Png)
                    img = New Image With {.Data = ms.ToArray()}
                End If
                img.LoadPicture()
                ' The picture takes the selection's place, as pasted text does.
                AsOneEdit(Sub()
                              InsertText("", New TextFormat(InputFormat))
                              InsertImage(img, Editor.SelectionStart)
                          End Sub)
            End If
        End Sub

        ''' <summary>Puts the text copied last in place of the selection, in its formats and with its pictures.</summary>
        Private Sub PasteCopiedText()
            Dim at As Integer = Editor.SelectionStart
            InsertText(_copiedText, New TextFormat(InputFormat))
            For k As Integer = 0 To _copiedFormats.Count - 1
                Dim ends As Integer = If(k < _copiedFormats.Count - 1, _copiedFormats(k + 1).Position, _copiedText.Length)
                ' Mono's box throws when a font is set on a range selected straight after another; the caret goes to its start first.
                Editor.Select(at + _copiedFormats(k).Position, 0)
                ApplyFormat(at + _copiedFormats(k).Position, ends - _copiedFormats(k).Position, New TextFormat(_copiedFormats(k).Format))
            Next
            For Each p As Image In _copiedPictures
                Dim img As Image = p.CopyAt(at + p.Position)
                img.LoadPicture()
                _images.Items.Add(img)
            Next
            ' Whole paragraphs pasted keep their tabs and alignments; the text after the last one keeps the tabs it had.
            If _copiedText.Contains(vbLf) Then
                Dim after As TabMark = TabsAt(at + _copiedText.Length)
                TabMarks.AddRange(_copiedTabs.Select(Function(m) New TabMark With {.Position = at + m.Position, .Positions = m.Positions, .Types = m.Types}))
                TabMarks.Add(New TabMark With {.Position = at + _copiedText.Length, .Positions = after.Positions, .Types = after.Types})
                Dim k As Integer = -1
                For Each a As System.Windows.Forms.HorizontalAlignment In _copiedAligns
                    k = _copiedText.IndexOf(vbLf, k + 1)
                    Editor.Select(at + k, 0)
                    If Editor.SelectionAlignment <> a Then Editor.SelectionAlignment = a
                Next
            End If
            Editor.Select(at + _copiedText.Length, 0)
            Editor.Invalidate()
        End Sub

        Public Sub Undo()
            StepHistory(_undo, _redo)
        End Sub

        Public Sub Redo()
            StepHistory(_redo, _undo)
        End Sub

        ''' <summary>Puts back the last state kept in one history, keeping the document as it stands in the other.</summary>
        Private Sub StepHistory(ByVal source As List(Of DocState), ByVal target As List(Of DocState))
            If source.Count = 0 Then Return
            ' Typing after an Undo or Redo is a new edit, kept as a step of its own.
            _typing = False
            target.Add(CaptureState())
            RestoreState(source(source.Count - 1))
            source.RemoveAt(source.Count - 1)
        End Sub

        ''' <summary>Keeps the document as it stands for Undo, before an edit; not while undo is off or an edit already kept goes on.</summary>
        Friend Sub SaveUndo()
            _typing = False
            If Not _allowUndo OrElse _undoHold > 0 Then Return
            _undo.Add(CaptureState())
            If _undo.Count > UndoLevels Then _undo.RemoveAt(0)
            _redo.Clear()
        End Sub

        ''' <summary>Runs an edit made of several changes as one step of Undo.</summary>
        Private Sub AsOneEdit(ByVal edit As Action)
            SaveUndo()
            _undoHold += 1
            Try
                edit()
            Finally
                _undoHold -= 1
            End Try
        End Sub

        Private Function CaptureState() As DocState
            Dim s As New DocState With {.Text = Editor.Text, .SelStart = Editor.SelectionStart, .SelLength = Editor.SelectionLength}
            s.Formats = FormatMarks.Select(Function(m) New FormatMark With {.Position = m.Position, .Format = m.Format}).ToList()
            s.Tabs = TabMarks.Select(Function(m) New TabMark With {.Position = m.Position, .Positions = m.Positions, .Types = m.Types}).ToList()
            s.Links = LinkMarks.Select(Function(m) New LinkMark With {.Position = m.Position, .Length = m.Length, .TargetName = m.TargetName}).ToList()
            s.Targets = _targets.Items.Select(Function(t) New KeyValuePair(Of DocumentTarget, Integer)(t, t.Position)).ToList()
            s.Images = _images.Items.Select(Function(i) New KeyValuePair(Of Image, Integer)(i, i.Position)).ToList()
            Reading = True
            s.Aligns.AddRange(ReadAligns(s.Text))
            Editor.Select(s.SelStart, s.SelLength)
            Reading = False
            Return s
        End Function

        ''' <summary>
        ''' The alignment of each paragraph of the text shown. Reading one means selecting it, which is slow; so only the
        ''' paragraphs that start right of the leftmost start, or whose line the box holds as not left-aligned, are read, unless
        ''' that one is not left-aligned itself.
        ''' </summary>
        Friend Function ReadAligns(ByVal all As String) As List(Of System.Windows.Forms.HorizontalAlignment)
            Dim aligns As New List(Of System.Windows.Forms.HorizontalAlignment)
            Dim starts As New List(Of Integer)
            Dim p As Integer = 0
            Do
                starts.Add(p)
                p = all.IndexOf(vbLf, p) + 1
            Loop While p > 0
            ' Mono's box finds a character's place by walking its lines from the top, so the places are read from its lines in
            ' one pass where it has them (saving a 230-page report, or keeping a step of Undo in it, read them for seconds).
            Dim notLeft As New List(Of Boolean)
            Dim xs As List(Of Integer) = If(Editor.LineStartXs(starts.Count, notLeft), starts.Select(Function(i) Editor.GetPositionFromCharIndex(i).X).ToList())
            Dim leftX As Integer = xs.Min()
            Editor.Select(starts(xs.IndexOf(leftX)), 0)
            Dim readAll As Boolean = Editor.SelectionAlignment <> System.Windows.Forms.HorizontalAlignment.Left
            For k As Integer = 0 To starts.Count - 1
                ' A centred or right-aligned line as wide as the box, and every line of a box not laid out yet, starts at the left edge too.
                If readAll OrElse xs(k) > leftX OrElse (notLeft.Count > k AndAlso notLeft(k)) Then
                    Editor.Select(starts(k), 0)
                    aligns.Add(Editor.SelectionAlignment)
                Else
                    aligns.Add(System.Windows.Forms.HorizontalAlignment.Left)
                End If
            Next
            Return aligns
        End Function

        ''' <summary>Puts a kept state back: its text with its formats and paragraph alignments, anchors and selection.</summary>
        Private Sub RestoreState(ByVal s As DocState)
            _ownEdit = True
            Reading = True
            FormatMarks.Clear()
            FormatMarks.AddRange(s.Formats)
            ShowText(s.Text, s.Aligns)
            TabMarks.Clear()
            TabMarks.AddRange(s.Tabs)
            LinkMarks.Clear()
            LinkMarks.AddRange(s.Links)
            _targets.Items.Clear()
            For Each t In s.Targets
                t.Key.Position = t.Value
                _targets.Items.Add(t.Key)
            Next
            _images.Items.Clear()
            For Each i In s.Images
                i.Key.Position = i.Value
                _images.Items.Add(i.Key)
            Next
            _lastLength = Editor.TextLength
            Editor.Select(s.SelStart, s.SelLength)
            Reading = False
            _ownEdit = False
            MarkChanged()
        End Sub

        ''' <summary>Keys that edit the text keep the document for Undo first; characters typed one after another undo together.</summary>
        Private Sub OnEditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            _selectedBefore = New Point(Editor.SelectionStart, Editor.SelectionLength)
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    ' Backspace at the start or Delete at the end takes nothing out, and keeps no step.
                    If Editor.SelectionLength > 0 OrElse If(e.KeyCode = Keys.Back, Editor.SelectionStart > 0, Editor.SelectionStart < Editor.TextLength) Then SaveUndo()
                Case Keys.Tab
                    ' Mono's box puts the tab in before it tells of the key, so the step is kept here.
                    SaveUndo()
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    _typing = False
            End Select
        End Sub

        Private Sub OnEditorKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If e.KeyChar = vbBack OrElse (AscW(e.KeyChar) < 32 AndAlso e.KeyChar <> vbCr) Then Return
            ' A character typed over a selection, or away from the last one typed (after Select All or Find), starts a new step.
            If Not _typing OrElse Editor.SelectionLength > 0 OrElse Editor.SelectionStart <> _typedEnd Then SaveUndo()
            _typing = True
            _typedEnd = Editor.SelectionStart + 1
        End Sub

        Public ReadOnly Property CanCopy As Boolean
            Get
                Return Editor.SelectionLength > 0
            End Get
        End Property

        Public ReadOnly Property CanPaste As Boolean
            Get
                Return Clipboard.ContainsText() OrElse Clipboard.ContainsImage()
            End Get
        End Property

        Public ReadOnly Property CanUndo As Boolean
            Get
                Return _allowUndo AndAlso _undo.Count > 0
            End Get
        End Property

        Public ReadOnly Property CanRedo As Boolean
            Get
                Return _allowUndo AndAlso _redo.Count > 0
            End Get
        End Property

        Public ReadOnly Property UndoActionName As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property RedoActionName As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>While False, edits are not kept for undo.</summary>
        Public Property AllowUndo As Boolean
            Get
                Return _allowUndo
            End Get
            Set(ByVal value As Boolean)
                _allowUndo = value
                _undo.Clear()
                _redo.Clear()
            End Set
        End Property

        ''' <summary>True after a change since the last save or load.</summary>
        Public ReadOnly Property DocumentDirty As Boolean
            Get
                Return _dirty
            End Get
        End Property

        ''' <summary>Asks for a text and selects its next occurrence after the input position. Letters are compared
        ''' one for one without case, so an occurrence is as long as the text asked for.</summary>
        Public Sub Find()
            Dim what As String = ""
            If Not AskText("Find what:", "Find", what) OrElse what = "" Then Return
            Dim at As Integer = Editor.Text.IndexOf(what, Math.Min(Editor.TextLength, Editor.SelectionStart + Editor.SelectionLength), StringComparison.OrdinalIgnoreCase)
            If at < 0 Then at = Editor.Text.IndexOf(what, StringComparison.OrdinalIgnoreCase)
            If at < 0 Then
                MessageBox.Show(Me, "The text was not found.", "Find")
                Return
            End If
            Editor.Select(at, what.Length)
            Editor.ScrollToCaret()
        End Sub

        ''' <summary>Asks for a text and its replacement and replaces every occurrence.</summary>
        Public Sub Replace()
            Dim what As String = "", [with] As String = ""
            If Not AskText("Find what:", "Replace", what) OrElse what = "" Then Return
            If Not AskText("Replace with:", "Replace", [with]) Then Return
            ' A text that isn't there is replaced nowhere, and no step is kept to undo.
            Dim at As Integer = Editor.Text.IndexOf(what, StringComparison.OrdinalIgnoreCase)
            If at < 0 Then Return
            AsOneEdit(Sub()
                          Do While at >= 0
                              Dim f As TextFormat = FormatAt(at)
                              Editor.Select(at, what.Length)
                              InsertText([with], f)
                              at = Editor.Text.IndexOf(what, at + [with].Length, StringComparison.OrdinalIgnoreCase)
                          Loop
                      End Sub)
        End Sub

        ''' <summary>Asks for a text (Enter takes it, Escape cancels); False when the user cancels, so an empty
        ''' answer is told from a cancelled one.</summary>
        Private Function AskText(ByVal prompt As String, ByVal title As String, ByRef answer As String) As Boolean
            Using dlg As New Form With {.Text = title, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(360, 90)}
                Dim box As New TextBox With {.Location = New Point(10, 30), .Width = 340}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(194, 58)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(275, 58)}
                dlg.Controls.AddRange(New Control() {New Label With {.Text = prompt, .Location = New Point(10, 8), .AutoSize = True}, box, ok, cancel})
                dlg.AcceptButton = ok
                dlg.CancelButton = cancel
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
                answer = box.Text
                Return True
            End Using
        End Function

        ''' <summary>Shows the font dialog, starting from the selection's format (with nothing selected, that of the text typed at the caret), and applies the font chosen to the selection and the text set next.</summary>
        Public Function FontDialog() As DialogResult
            Using dlg As New System.Windows.Forms.FontDialog()
                ' A picture's placeholder gives no format: a selection starts from its first text, and text typed after a picture (or
                ' on an empty line after it) takes the format before the picture.
                Dim at As Integer = Editor.SelectionStart, picture As Integer = PictureBefore(at, at), current As TextFormat
                If Editor.SelectionLength > 0 Then
                    current = FormatAt(at + Editor.SelectedText.Length - Editor.SelectedText.TrimStart(ImageChar).Length)
                ElseIf at = _typedFormatAt Then
                    current = InputFormat
                ElseIf picture >= 0 Then
                    current = FormatBefore(picture)
                Else
                    Dim all As String = Editor.Text
                    current = FormatAt(at - If(at = 0 OrElse all(at - 1) = vbLf(0) AndAlso at < all.Length, 0, 1))
                End If
                dlg.ShowColor = True
                dlg.Font = current.ToFont()
                dlg.Color = current.Color
                ' Mono's dialog shows a font by the face that stands for it and in whole sizes (Arial at 10.5 points as Nimbus Sans
                ' at 10, 1 point as 10): a face or size left as shown keeps the text's own name and size.
                Dim shown As Font = dlg.Font
                Dim result As DialogResult = dlg.ShowDialog(Me)
                If result = DialogResult.OK Then
                    InputFormat = New TextFormat(If(dlg.Font.Name = shown.Name, current.FontName, dlg.Font.Name), If(dlg.Font.SizeInPoints = shown.SizeInPoints, current.Size, dlg.Font.SizeInPoints),
                                                 dlg.Font.Bold, dlg.Color) With {.Styles = dlg.Font.Style And Not FontStyle.Bold}
                    FormatSelection()
                    _typedFormatAt = If(Editor.SelectionLength > 0, -1, Editor.SelectionStart)
                End If
                Return result
            End Using
        End Function

#End Region

#Region "Look"

        Public Property RulerBar As RulerBar
            Get
                Return _ruler
            End Get
            Set(ByVal value As RulerBar)
                _ruler = value
                If value IsNot Nothing Then value.Linked = Me
            End Set
        End Property

        Public ReadOnly Property DisplayColors As New DisplayColors()

        Public Property TextBackColor As Color
            Get
                Return Editor.BackColor
            End Get
            Set(ByVal value As Color)
                Editor.BackColor = value
            End Set
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return If(Editor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle, BorderStyle.FixedSingle, CType(0, BorderStyle))
            End Get
            Set(ByVal value As BorderStyle)
                Editor.BorderStyle = If(value = BorderStyle.FixedSingle, System.Windows.Forms.BorderStyle.FixedSingle, System.Windows.Forms.BorderStyle.None)
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Select Case Editor.ScrollBars
                    Case RichTextBoxScrollBars.None : Return ScrollBars.None
                    Case RichTextBoxScrollBars.Horizontal : Return ScrollBars.Horizontal
                    Case RichTextBoxScrollBars.Vertical : Return ScrollBars.Vertical
                    Case Else : Return ScrollBars.Both
                End Select
            End Get
            Set(ByVal value As ScrollBars)
                Select Case value
                    Case ScrollBars.None : Editor.ScrollBars = RichTextBoxScrollBars.None
                    Case ScrollBars.Horizontal : Editor.ScrollBars = RichTextBoxScrollBars.Horizontal
                    Case ScrollBars.Vertical : Editor.ScrollBars = RichTextBoxScrollBars.Vertical
                    Case Else : Editor.ScrollBars = RichTextBoxScrollBars.Both
                End Select
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Editor.Focus()
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
            MyBase.OnForeColorChanged(e)
            Editor.ForeColor = ForeColor
        End Sub

#End Region

#Region "Files and printing"

        ''' <summary>Saves the document in a format; settings, when given, supply the page format and get the file and format written.</summary>
        Public Sub Save(ByVal fileName As String, ByVal streamType As StreamType, Optional ByVal settings As SaveSettings = Nothing)
            If settings IsNot Nothing Then
                If settings.PageMargins IsNot Nothing Then _pageMargins = settings.PageMargins
                If Not settings.PageSize.IsEmpty Then _pageSize = settings.PageSize
            End If
            Select Case streamType
                Case StreamType.RichTextFormat
                    IO.File.WriteAllText(fileName, RtfWriter.Write(Me), System.Text.Encoding.ASCII)
                Case StreamType.PlainText
                    IO.File.WriteAllText(fileName, Editor.Text.Replace(ImageChar, "").Replace(vbLf, vbCrLf), System.Text.Encoding.UTF8)
                Case StreamType.HTMLFormat
                    ' The converter writes CSS numbers in the user's culture ("10,5pt" under a decimal comma), which
                    ' browsers drop, so it runs in the invariant culture.
                    Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                    Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
                    Try
                        IO.File.WriteAllText(fileName, RtfPipe.Rtf.ToHtml(RtfWriter.Write(Me, True)), System.Text.Encoding.UTF8)
                    Finally
                        Threading.Thread.CurrentThread.CurrentCulture = culture
                    End Try
                Case StreamType.WordprocessingML
                    WordWriter.Write(Me, fileName)
                Case StreamType.AdobePDF
                    PdfWriter.Write(Me, fileName)
                Case Else
                    Throw New NotSupportedException("This control does not write the " & streamType.ToString() & " format.")
            End Select
            If streamType = StreamType.RichTextFormat Then _dirty = False
            If settings IsNot Nothing Then
                settings.SavedFile = fileName
                settings.SavedStreamType = streamType
            End If
        End Sub

        ''' <summary>Replaces the document by a file in RTF or plain text.</summary>
        Public Sub Load(ByVal fileName As String, ByVal streamType As StreamType, Optional ByVal settings As LoadSettings = Nothing)
            ' A document read from a file starts a new history of Undo.
            _undoHold += 1
            Try
                ' An RTF file that can't be read, or whose RTF doesn't parse, leaves the document as it was; plain text empties it first.
                If streamType = StreamType.RichTextFormat Then
                    RtfReader.Read(Me, ReadRtf(fileName), True, AddressOf ResetContents)
                Else
                    ResetContents()
                    ReadFile(fileName, streamType, True)
                End If
            Finally
                _undoHold -= 1
            End Try
            _undo.Clear()
            _redo.Clear()
            Editor.Select(0, 0)
            _dirty = False
            If settings IsNot Nothing Then
                settings.LoadedFile = fileName
                settings.PageMargins = _pageMargins
                settings.PageSize = _pageSize
            End If
        End Sub

        ''' <summary>Adds a file in RTF or plain text at the end of the document.</summary>
        Public Sub Append(ByVal fileName As String, ByVal streamType As StreamType, ByVal settings As AppendSettings)
            Editor.Select(Editor.TextLength, 0)
            AsOneEdit(Sub() ReadFile(fileName, streamType, False))
        End Sub

        Private Sub ReadFile(ByVal fileName As String, ByVal streamType As StreamType, ByVal takePageFormat As Boolean)
            Select Case streamType
                Case StreamType.RichTextFormat
                    RtfReader.Read(Me, ReadRtf(fileName), takePageFormat)
                Case StreamType.PlainText
                    InsertText(IO.File.ReadAllText(fileName), New TextFormat(InputFormat))
                Case Else
                    Throw New NotSupportedException("This control does not read the " & streamType.ToString() & " format.")
            End Select
        End Sub

        ''' <summary>The text of an RTF file; a file that doesn't start as RTF does is refused, as a rich-text box refuses it.
        ''' Its bytes are read in code page 1252, one character a byte (not in Encoding.Default, which is UTF-8 under Mono), for the
        ''' reader to decode in the file's code pages as it decodes its \'xx escapes.</summary>
        Private Shared Function ReadRtf(ByVal fileName As String) As String
            Dim rtf As String = IO.File.ReadAllText(fileName, System.Text.Encoding.GetEncoding(1252))
            If Not rtf.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal) Then Throw New ArgumentException("The file is not in the RTF format: " & fileName)
            Return rtf
        End Function

        Friend Sub SetPageFormat(ByVal size As Size, ByVal margins As PageMargins)
            _pageSize = size
            _pageMargins = margins
            RaiseEvent PageFormatChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Prints the document after the print dialog, all pages or the range chosen in it.</summary>
        Public Sub Print(ByVal docName As String)
            Using doc As Drawing.Printing.PrintDocument = PageRenderer.CreatePrintDocument(Me, docName)
                Try
                    Using dlg As New PrintDialog()
                        dlg.Document = doc
                        dlg.UseEXDialog = True
                        dlg.AllowSomePages = True
                        doc.PrinterSettings.MinimumPage = 1
                        doc.PrinterSettings.MaximumPage = PageRenderer.Layout(Me).PageCount
                        doc.PrinterSettings.FromPage = 1
                        doc.PrinterSettings.ToPage = doc.PrinterSettings.MaximumPage
                        If dlg.ShowDialog(Me) = DialogResult.OK Then doc.Print()
                    End Using
                Catch ex As Drawing.Printing.InvalidPrinterException
                    MessageBox.Show(Me, ex.Message, docName)
                Catch ex As Exception When doc.PrinterSettings.PrintToFile AndAlso String.IsNullOrEmpty(doc.PrinterSettings.PrintFileName)
                    ' With Print to file ticked, Cancel in the file name dialog throws (Mono's print controller, as the framework's
                    ' spooler does): nothing prints.
                End Try
            End Using
        End Sub

        Public Sub PrintPreview(ByVal docName As String)
            Using doc As Drawing.Printing.PrintDocument = PageRenderer.CreatePrintDocument(Me, docName)
                Try
                    Using dlg As New PrintPreviewDialog()
                        dlg.Document = doc
                        dlg.ShowDialog(Me)
                    End Using
                Catch ex As Drawing.Printing.InvalidPrinterException
                    MessageBox.Show(Me, ex.Message, docName)
                End Try
            End Using
        End Sub

#End Region

    End Class

    ''' <summary>The RichTextBox inside the control; it draws the pictures over their placeholder characters.</summary>
    Friend Class ImageTextBox
        Inherits RichTextBox
        Private ReadOnly _owner As TextControl

        Friend Sub New(ByVal owner As TextControl)
            _owner = owner
            If VerticalBar IsNot Nothing Then AddHandler VerticalBar.Scroll, AddressOf OnArrowScroll
            ' The box measures a picture's line by its placeholder character alone; each time it measures the text anew,
            ' the text's width is widened to the pictures' right edges, so the horizontal scroll bar reaches a wide picture.
            Dim doc As Object = Document
            If doc IsNot Nothing Then doc.GetType().GetEvent("WidthChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)?.GetAddMethod(True).Invoke(doc, {New EventHandler(AddressOf QueueWidenToPictures)})
        End Sub

        ''' <summary>Widens the text to its pictures once the window is free, once for all the width changes made till then
        ''' (a long report written row by row changes the width at each write).</summary>
        Private Sub QueueWidenToPictures(ByVal sender As Object, ByVal e As EventArgs)
            If _widenPending OrElse Not IsHandleCreated Then Return
            _widenPending = True
            BeginInvoke(New MethodInvoker(Sub()
                                              _widenPending = False
                                              WidenToPictures()
                                          End Sub))
        End Sub
        Private _widenPending As Boolean

        ''' <summary>The scroll bar's arrows move the text a line of the text as shown, as the framework's box does (Mono's
        ''' box steps them by one pixel).</summary>
        Private Sub OnArrowScroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
            If e.Type <> ScrollEventType.SmallIncrement AndAlso e.Type <> ScrollEventType.SmallDecrement Then Return
            Dim bar As ScrollBar = VerticalBar, line As Integer = FirstVisibleLine
            If e.Type = ScrollEventType.SmallIncrement Then line += 1 Else If GetPositionFromCharIndex(GetFirstCharIndexFromLine(line)).Y >= 0 Then line -= 1
            line = Math.Max(0, Math.Min(GetLineFromCharIndex(TextLength), line))
            ' A line taller than the view (a large picture) is passed a view at a time, so none of it is skipped.
            Dim stepBy As Integer = Math.Max(-bar.LargeChange, Math.Min(bar.LargeChange, GetPositionFromCharIndex(GetFirstCharIndexFromLine(line)).Y))
            e.NewValue = Math.Max(bar.Minimum, Math.Min(bar.Maximum - bar.LargeChange + 1, bar.Value + stepBy))
        End Sub

        ''' <summary>Takes the text's width as at least the right edge of its widest picture.</summary>
        Private Sub WidenToPictures()
            Dim doc As Object = Document, flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            If IsDisposed OrElse doc Is Nothing Then Return
            Dim right As Integer = _owner.Images.Items.Select(Function(i) ImageBounds(i).Right + HorizontalOffset).DefaultIfEmpty(0).Max()
            Dim width As Reflection.FieldInfo = doc.GetType().GetField("document_x", flags)
            If right <= CInt(width.GetValue(doc)) Then Return
            width.SetValue(doc, right)
            GetType(TextBoxBase).GetMethod("CalculateScrollBars", flags).Invoke(Me, Nothing)
        End Sub

        ''' <summary>The selection's length in characters of Text (Mono's box counts each line break in it twice).</summary>
        Public Overrides Property SelectionLength As Integer
            Get
                Return SelectedText.Length
            End Get
            Set(ByVal value As Integer)
                MyBase.SelectionLength = value
            End Set
        End Property

        ''' <summary>Where a picture shows, in client pixels.</summary>
        Friend Function ImageBounds(ByVal img As Image) As Rectangle
            Dim p As Point = GetPositionFromCharIndex(img.Position)
            Dim s As SizeF = img.SizeInPoints
            Using g As Graphics = CreateGraphics()
                Return New Rectangle(p.X, p.Y, CInt(s.Width * g.DpiX / 72 * _owner.ZoomFactor / 100), CInt(s.Height * g.DpiY / 72 * _owner.ZoomFactor / 100))
            End Using
        End Function

        Protected Overrides Sub WndProc(ByRef m As Message)
            ' The editing keys go to the control's own Undo, Redo, Cut, Copy and Paste, which keep its marks, its pictures and its
            ' history; so do Shift+Delete, Ctrl+Insert and Shift+Insert (Mono's box did them itself, keeping no step to undo, and
            ' a picture went as its placeholder character).
            If m.Msg = &H100 Then
                Select Case Control.ModifierKeys Or CType(m.WParam.ToInt32() And &HFFFF, Keys)
                    Case Keys.Control Or Keys.Z : _owner.Undo() : Return
                    Case Keys.Control Or Keys.Y : _owner.Redo() : Return
                    Case Keys.Control Or Keys.X, Keys.Shift Or Keys.Delete : _owner.Cut() : Return
                    Case Keys.Control Or Keys.C, Keys.Control Or Keys.Insert : _owner.Copy() : Return
                    Case Keys.Control Or Keys.V, Keys.Shift Or Keys.Insert : _owner.Paste() : Return
                    Case Keys.PageDown, Keys.PageUp
                        ' Mono's box scrolled a page but left the caret, so what was typed next went in a page away; the caret
                        ' now goes with the view, or to the end (start) where the view goes no further.
                        Dim p As Point = GetPositionFromCharIndex(SelectionStart), top As Integer = FirstVisibleLine
                        MyBase.WndProc(m)
                        [Select](If(FirstVisibleLine <> top, GetCharIndexFromPosition(p), If(CInt(m.WParam) = Keys.PageDown, TextLength, 0)), 0)
                        Return
                    Case Keys.Shift Or Keys.PageDown, Keys.Shift Or Keys.PageUp
                        ' Mono's box scrolled a page and selected nothing; the selection goes a page of lines (as many as the view
                        ' shows, as PageDown moves the caret), as Shift with the arrow keys takes it line by line.
                        Dim arrow As Message = Message.Create(m.HWnd, m.Msg, New IntPtr(If(CInt(m.WParam) = Keys.PageDown, Keys.Down, Keys.Up)), m.LParam)
                        For i As Integer = 1 To Math.Max(1, GetLineFromCharIndex(GetCharIndexFromPosition(New Point(0, ClientSize.Height - 1))) - FirstVisibleLine) : MyBase.WndProc(arrow) : Next
                        Return
                End Select
            End If
            MyBase.WndProc(m)
            ' After a key with Ctrl the caret stands where the box reports it (see the text box stand-in's WndProc), and a
            ' selection made backwards stays so (Ctrl pressed alone gave its other end to the next Shift with an arrow key).
            If m.Msg = &H100 AndAlso Control.ModifierKeys = Keys.Control Then
                Dim wasBackward As Boolean = Backward
                [Select](SelectionStart, SelectionLength)
                Backward = wasBackward
            End If
            If m.Msg = &HF AndAlso _owner.Images.Items.Count > 0 Then
                Using g As Graphics = CreateGraphics()
                    DrawImages(g)
                End Using
            End If
        End Sub

        ' Ctrl with the wheel zooms; the wheel alone scrolls a notch by the system's wheel lines, as the framework's box
        ' does (Mono's box scrolled it by 15 pixels, about a line).
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                _owner.ZoomFactor = _owner.ZoomFactor + If(e.Delta > 0, 10, -10)
                Return
            End If
            Dim lines As Integer = SystemInformation.MouseWheelScrollLines * e.Delta \ 120
            If SystemInformation.MouseWheelScrollLines < 0 Then lines = Math.Sign(e.Delta) * ClientSize.Height \ Font.Height
            ScrollToLine(FirstVisibleLine - lines)
        End Sub

        ''' <summary>The line at the view's top; a picture's line there too (the box finds the line below it, as its
        ''' placeholder character has no width).</summary>
        Friend ReadOnly Property FirstVisibleLine As Integer
            Get
                Dim line As Integer = GetLineFromCharIndex(GetCharIndexFromPosition(Point.Empty))
                If line > 0 AndAlso GetPositionFromCharIndex(GetFirstCharIndexFromLine(line)).Y > 0 Then line -= 1
                Return line
            End Get
        End Property

        ''' <summary>The box's vertical scroll bar (Mono's own, which it keeps private); Nothing where there is none.</summary>
        Friend ReadOnly Property VerticalBar As ScrollBar
            Get
                Return TryCast(GetType(TextBoxBase).GetField("vscroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Me), ScrollBar)
            End Get
        End Property

        ''' <summary>The place across of each line's first character, as GetPositionFromCharIndex gives it (under a horizontal scroll
        ''' all are shifted alike, by twice the scroll, which leaves their order as it is), read from the lines of
        ''' Mono's document (one a paragraph, as the box doesn't wrap), and whether each line is other than left-aligned; Nothing
        ''' where there is none or it holds another count of lines.</summary>
        Friend Function LineStartXs(ByVal count As Integer, ByVal notLeft As List(Of Boolean)) As List(Of Integer)
            Dim doc As Object = Document, flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
            If doc Is Nothing OrElse CInt(doc.GetType().GetProperty("Lines", flags).GetValue(doc)) <> count Then Return Nothing
            Dim getLine As Reflection.MethodInfo = doc.GetType().GetMethod("GetLine", flags, Nothing, {GetType(Integer)}, Nothing)
            Dim viewX As Single = CInt(doc.GetType().GetField("viewport_x", flags).GetValue(doc))
            Dim xs As New List(Of Integer)
            For n As Integer = 1 To count
                Dim line As Object = getLine.Invoke(doc, {n})
                Dim x As Single = CType(line.GetType().GetField("widths", flags).GetValue(line), Single())(0) + CSng(CInt(line.GetType().GetProperty("X", flags).GetValue(line))) + viewX
                xs.Add(CInt(Fix(x)))
                notLeft.Add(CInt(line.GetType().GetField("alignment", flags).GetValue(line)) <> System.Windows.Forms.HorizontalAlignment.Left)
            Next
            Return xs
        End Function

        ''' <summary>Mono's text document behind the box (private to it); Nothing where there is none.</summary>
        Friend ReadOnly Property Document As Object
            Get
                Return GetType(TextBoxBase).GetField("document", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Me)
            End Get
        End Property

        ''' <summary>Whether the selection was made backwards (Shift with Left or Up), so that Shift with an arrow key moves its
        ''' start: Mono's box then keeps its anchor at the end. Set after Select (which anchors at the start), it puts the
        ''' caret at the start and the anchor at the end, where Shift with Left leaves them.</summary>
        Friend Property Backward As Boolean
            Get
                Dim doc As Object = Document
                Return doc IsNot Nothing AndAlso CBool(doc.GetType().GetField("selection_end_anchor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(doc))
            End Get
            Set(ByVal value As Boolean)
                Dim doc As Object = Document
                If Not value OrElse doc Is Nothing Then Return
                Dim field = Function(n As String) doc.GetType().GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                field("caret").SetValue(doc, field("selection_start").GetValue(doc))
                field("selection_anchor").SetValue(doc, field("selection_end").GetValue(doc))
                field("selection_end_anchor").SetValue(doc, True)
            End Set
        End Property

        ''' <summary>How far the box is scrolled to the right, in pixels (Mono keeps its hidden bar's value, so only a shown bar counts).</summary>
        Friend ReadOnly Property HorizontalOffset As Integer
            Get
                Dim bar As ScrollBar = TryCast(GetType(TextBoxBase).GetField("hscroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Me), ScrollBar)
                Return If(bar IsNot Nothing AndAlso bar.Visible, bar.Value, 0)
            End Get
        End Property

        ''' <summary>Takes the text's width as its widest line's once the window is free: Mono's box, as it gives a range a
        ''' font, measures the range's first line again and takes its width for the text's, so its horizontal scroll bar hid
        ''' or stopped short of a wider line.</summary>
        Friend Sub MeasureWidth()
            If _widthPending OrElse Not IsHandleCreated Then Return
            Dim doc As Object = Document
            If doc Is Nothing Then Return
            _widthPending = True
            ' Lines already measured are not measured again (optimize), only their widths read.
            BeginInvoke(New MethodInvoker(Sub()
                                              _widthPending = False
                                              If IsDisposed Then Return
                                              Using g As Graphics = CreateGraphics()
                                                  doc.GetType().GetMethod("RecalculateDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance, Nothing, {GetType(Graphics), GetType(Integer), GetType(Integer), GetType(Boolean)}, Nothing).Invoke(doc, {g, 1, Integer.MaxValue, True})
                                              End Using
                                              WidenToPictures()
                                          End Sub))
        End Sub
        Private _widthPending As Boolean

        ''' <summary>Scrolls the box so that a line stands at its top, or as near as the scroll bar goes.</summary>
        Friend Sub ScrollToLine(ByVal line As Integer)
            Dim bar As ScrollBar = VerticalBar
            If bar Is Nothing OrElse Not bar.Enabled Then Return
            line = Math.Max(0, Math.Min(GetLineFromCharIndex(TextLength), line))
            Dim top As Integer = bar.Value + GetPositionFromCharIndex(GetFirstCharIndexFromLine(line)).Y
            bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum - bar.LargeChange + 1, top))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawImages(e.Graphics)
        End Sub

        Private Sub DrawImages(ByVal g As Graphics)
            For Each img As Image In _owner.Images.Items
                Dim r As Rectangle = ImageBounds(img)
                If r.IntersectsWith(ClientRectangle) Then
                    g.FillRectangle(Brushes.White, r)
                    g.DrawImage(img.Picture, r)
                    If SelectionLength = 1 AndAlso SelectionStart = img.Position Then g.DrawRectangle(Pens.DarkGray, r.X, r.Y, r.Width - 1, r.Height - 1)
                End If
            Next
        End Sub
    End Class

End Namespace
