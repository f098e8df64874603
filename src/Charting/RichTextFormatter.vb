' Turns tagged plain text into styled segments and writes them into a RichTextBox. It also wires
' form controls so that hovering over or entering one shows help text tied to its Tag.
' ParseSegments splits the source into lines, reads an optional key prefix from each line, merges
' consecutive lines with the same key, and styles each segment through ApplyKeyStyle and SetStyle.
' RenderBuffer then inserts the segments one after another at a tracked caret position. The attach
' routines hook MouseEnter and Enter to handlers that resolve a Tag through LoadTextForControl,
' which re-renders only when the result differs from lastSource, the state all these paths share.
Imports PASS_2010
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Namespace Charting
Module RichTextFormatter
    ''' <summary>
    ''' Holds the source last rendered into the help box. SetFormattedText and LoadTextForControl
    ''' set it, and the two attach routines clear it so the next hover always renders.
    ''' </summary>
    Private lastSource As String
    ''' <summary>
    ''' Segments is used from index 1 up to LastSegment, and index 0 stays empty. ParseSegments
    ''' expects LastSegment to be 0 on entry, because it numbers new segments from there.
    ''' </summary>
    Friend Structure FormatBuffer
        Public Source As String
        Public LastSegment As Integer
        Public Segments() As FormatSegment
        Public PageSize As Size
    End Structure

    Friend Structure FormatSegment
        Public Text As String
        Public Key As String
        Public Role As LineStyle
        Public SpaceBefore As Integer
        Public SpaceAfter As Integer
        Public TextFont As Font
        Public TextColor As Color
        Public Alignment As HorizontalAlignment
        Public Indent As Integer
        Public Bullet As Boolean
        Public BulletIndent As Integer
        ' Where a tool tip draws the segment (ToolTipStyler.MeasureSegments).
        Public X As Single
        Public Y As Single
    End Structure
    ''' <summary>
    ''' Leaves a buffer with no segments, so the loop from 1 to LastSegment in RenderBuffer does
    ''' nothing and the box is only cleared.
    ''' </summary>
    Friend Sub Reset(ByRef buffer As FormatBuffer)
        buffer.Source = ""
        buffer.LastSegment = 0
        ReDim buffer.Segments(0)
    End Sub
    Friend Enum LineStyle
        Body = 0
        Heading = 1
        Subheading = 2
    End Enum
    ''' <summary>
    ''' Chooses which global list a numeric Tag indexes: KeyList for Page and NameList for Number.
    ''' Only a Number tag is split into fields.
    ''' </summary>
    Friend Enum ContentKind
        Page = 0
        Number = 1
    End Enum
    Private FontName As String = StringTable5.GetResourceId(261)
    ''' <summary>
    ''' Subheadings and body text share one point size, so only weight, style and color tell them
    ''' apart.
    ''' </summary>
    Private HeadingSize As Single = 9.0!
    Private SubheadingSize As Single = 7.6!
    Private BodySize As Single = 7.6!

    Private HeadingColor As Color = Color.FromArgb(20, 20, 20)
    Private SubheadingColor As Color = Color.FromArgb(20, 20, 20)
    Private BodyColor As Color = Color.FromArgb(40, 40, 40)

    ''' <summary>
    ''' If keepTags is True, the tag prefix stays in the segment text. Otherwise it is removed.
    ''' </summary>
    Friend Sub ParseSegments(ByRef buffer As FormatBuffer, Optional ByVal keepTags As Boolean = False)
        Try
            Dim lines(0) As String
            Dim lineCount As Integer
            Dim previousKey As String = ""
            Dim key As String

            buffer.Source = Replace(buffer.Source, StringTable5.GetResourceId(314335), StringTable5.GetResourceId(311320))
            ' The second replacement turns 79075, the string later used to join merged lines and
            ' segments, into 314340, the split set used below, so the split also breaks on it.
            buffer.Source = Replace(buffer.Source, StringTable5.GetResourceId(79075), StringTable5.GetResourceId(314340))

            ' lines is read from index 1 to lineCount. Segments gets lineCount + 1 slots, the most
            ' needed when no two neighbouring lines share a key.
            lineCount = TextUtilities.SplitByAnyChar(buffer.Source, StringTable5.GetResourceId(314340), lines)

            ReDim buffer.Segments(lineCount)

            ' A key is the first three, four or five characters of a line that starts with the
            ' opening marker, ending where the closing marker is first found, with the shortest
            ' span winning. For example, a ten-character line whose fourth character is the
            ' closing marker gets a four-character key; with keepTags False, only its last six
            ' characters are kept. Lines that are too short or have no marker take the default
            ' key.
            For k = 1 To lineCount
                If Len(lines(k)) < 3 Then GoTo DefaultKey

                If Left(lines(k), 1) <> StringTable5.GetResourceId(78956) Then GoTo DefaultKey

                key = Left(lines(k), 3)
                If Right(key, 1) = StringTable5.GetResourceId(78959) Then
                    If keepTags = False Then lines(k) = Right(lines(k), Len(lines(k)) - 3)
                    GoTo KeyFound
                End If
                If Len(lines(k)) < 4 Then GoTo DefaultKey

                key = Left(lines(k), 4)
                If Right(key, 1) = StringTable5.GetResourceId(78959) Then
                    If keepTags = False Then lines(k) = Right(lines(k), Len(lines(k)) - 4)
                    GoTo KeyFound
                End If
                If Len(lines(k)) < 5 Then GoTo DefaultKey

                key = Left(lines(k), 5)
                If Right(key, 1) = StringTable5.GetResourceId(78959) Then
                    If keepTags = False Then lines(k) = Right(lines(k), Len(lines(k)) - 5)
                    GoTo KeyFound
                End If

DefaultKey:
                ' With keepTags True, the default key is written onto untagged lines, so every
                ' kept line carries a tag.
                If keepTags = True Then lines(k) = StringTable5.GetResourceId(314343) & lines(k)
                key = StringTable5.GetResourceId(314343)

KeyFound:
                ' Keys are compared and styled in upper case, so tags that differ only in case
                ' merge and look the same.
                key = UCase(key)
                ' Consecutive lines with the same key become one segment, joined by a line
                ' separator. previousKey starts empty, so the first line always opens a new segment.
                If previousKey = key Then
                    With buffer.Segments(buffer.LastSegment)
                        .Text &= StringTable5.GetResourceId(79075) & lines(k)
                    End With
                Else
                    buffer.LastSegment += 1
                    buffer.Segments(buffer.LastSegment).Text = lines(k)
                    buffer.Segments(buffer.LastSegment).Key = key
                    ' The key of the first line in a run fixes the style, and later merged lines
                    ' inherit it.
                    ApplyKeyStyle(buffer.Segments(buffer.LastSegment), key)
                End If

                previousKey = key
            Next
            ' Shrinks the array to the segments used, so its upper bound equals LastSegment.
            ReDim Preserve buffer.Segments(buffer.LastSegment)

            ' Each loop drops two characters from one end of a segment while the four characters
            ' at that end equal 314350. A segment shorter than four characters is left as it is.
            For k = 1 To buffer.LastSegment
                While Left(buffer.Segments(k).Text, 4) = StringTable5.GetResourceId(314350)
                    buffer.Segments(k).Text = Right(buffer.Segments(k).Text, Len(buffer.Segments(k).Text) - 2)
                End While
                While Right(buffer.Segments(k).Text, 4) = StringTable5.GetResourceId(314350)
                    buffer.Segments(k).Text = Left(buffer.Segments(k).Text, Len(buffer.Segments(k).Text) - 2)
                End While
            Next
        Catch ex As Exception
            ' Any exception discards every parsed segment, so a bad source renders as an empty box
            ' instead of a partial one.
            Reset(buffer)
        End Try
    End Sub
    ''' <summary>
    ''' Maps an upper-cased key to role, color, font style and layout, and some pairs of keys share
    ''' one style. Only 314491 gets a bullet and only 314507 is centered. 314498 indents by 11
    ''' pixels and 314580 by 5. Unlisted keys fall to Case Else, which gives the same plain body
    ''' style as the default key 314343.
    ''' </summary>
    Private Sub ApplyKeyStyle(ByRef segment As FormatSegment, ByVal key As String)
        Select Case key
            Case StringTable5.GetResourceId(314423)
                SetStyle(segment, LineStyle.Heading, HeadingColor, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314430), StringTable5.GetResourceId(314439)
                SetStyle(segment, LineStyle.Heading, Color.Purple, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314448)
                SetStyle(segment, LineStyle.Heading, Color.Black, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314457)
                SetStyle(segment, LineStyle.Subheading, SubheadingColor, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314464), StringTable5.GetResourceId(314473)
                SetStyle(segment, LineStyle.Subheading, Color.Purple, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314482)
                SetStyle(segment, LineStyle.Subheading, Color.Black, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314491)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Bold, , , True, 0)
            Case StringTable5.GetResourceId(314498)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Regular, , 11, False, 0)
            Case StringTable5.GetResourceId(314507)
                SetStyle(segment, LineStyle.Body, Color.Purple, FontStyle.Regular, HorizontalAlignment.Center, , False, 0)
            Case StringTable5.GetResourceId(314516)
                SetStyle(segment, LineStyle.Body, Color.Purple, FontStyle.Regular, , , False, 0)
            Case StringTable5.GetResourceId(314523)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314530)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Italic, , , False, 0)
            Case StringTable5.GetResourceId(314537)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Underline, , , False, 0)
            Case StringTable5.GetResourceId(314544), StringTable5.GetResourceId(314553)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Bold Or FontStyle.Underline, , , False, 0)
            Case StringTable5.GetResourceId(314562), StringTable5.GetResourceId(314571)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Bold Or FontStyle.Italic, , , False, 0)
            Case StringTable5.GetResourceId(314343)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Regular, , , False, 0)
            Case StringTable5.GetResourceId(314580)
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Regular, , 5, False, 0)
            Case Else
                SetStyle(segment, LineStyle.Body, BodyColor, FontStyle.Regular, , , False, 0)
        End Select
    End Sub
    ''' <summary>
    ''' indent and bulletIndent go straight to SelectionIndent and BulletIndent. A new Font is created for each
    ''' segment.
    ''' </summary>
    Private Sub SetStyle(ByRef segment As FormatSegment, ByVal role As LineStyle, ByVal textColor As Color, ByVal style As FontStyle, Optional ByVal alignment As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal indent As Integer = 0, Optional ByVal bullet As Boolean = False, Optional ByVal bulletIndent As Integer = 0)
        segment.Role = role
        segment.TextColor = textColor
        segment.Alignment = alignment
        segment.Indent = indent
        segment.Bullet = bullet
        segment.BulletIndent = bulletIndent

        ' Role alone sets the point size: 9 for headings and 7.6 for subheadings and body.
        Select Case role
            Case LineStyle.Heading
                segment.TextFont = New Font(FontName, HeadingSize, style)
            Case LineStyle.Subheading
                segment.TextFont = New Font(FontName, SubheadingSize, style)
            Case LineStyle.Body
                segment.TextFont = New Font(FontName, BodySize, style)
        End Select
    End Sub
    ''' <summary>
    ''' Recurses through nested containers and hooks only leaf controls with a non-empty Tag.
    ''' MouseEnter and Enter lead to the same handler, so mouse hover and keyboard focus show the
    ''' same text.
    ''' </summary>
    Friend Sub AttachHandlers(ByRef container As Windows.Forms.Control, ByVal kind As ContentKind)
        lastSource = ""
        For Each child As Windows.Forms.Control In container.Controls
            If IsNestedContainer(child) Then
                AttachHandlers(child, kind)
            ElseIf Len(child.Tag) > 0 Then
                Select Case kind
                    Case ContentKind.Page
                        AddHandler child.MouseEnter, AddressOf OnPageEnter
                        AddHandler child.Enter, AddressOf OnPageEnter
                    Case ContentKind.Number
                        AddHandler child.MouseEnter, AddressOf OnNumberEnter
                        AddHandler child.Enter, AddressOf OnNumberEnter
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like AttachHandlers with ContentKind.Number, but the handler also writes the option
    ''' number into the form's label.
    ''' </summary>
    Friend Sub AttachTipHandlers(ByRef container As Windows.Forms.Control)
        lastSource = ""
        For Each child As Windows.Forms.Control In container.Controls
            If IsNestedContainer(child) = True Then
                AttachTipHandlers(child)
            ElseIf Len(child.Tag) > 0 Then
                AddHandler child.MouseEnter, AddressOf ShowNumberInLabel
                AddHandler child.Enter, AddressOf ShowNumberInLabel
            End If
        Next
    End Sub
    Friend Sub OnPageEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' The returned option number is not used here, and a Page tag always leaves it at 0.
        Dim optionNumber As Integer = LoadTextForControl(sender, ContentKind.Page)
    End Sub
    Friend Sub OnNumberEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim optionNumber As Integer = LoadTextForControl(sender, ContentKind.Number)
    End Sub
    ''' <summary>
    ''' The sender must sit on a PanelFrm. An option number of 0, which any tag with fewer than two
    ''' fields yields, leaves the label unchanged.
    ''' </summary>
    Friend Sub ShowNumberInLabel(ByVal sender As Object, ByVal e As EventArgs)
        Dim optionNumber As Integer = LoadTextForControl(sender, ContentKind.Number)
        If optionNumber <= 0 Then Exit Sub
        CType(CType(CType(sender, Control).FindForm, PanelFrm).Label_OptNum, Label).Text = StringTable5.GetResourceId(314359) & CStr(optionNumber)
    End Sub
    ''' <summary>
    ''' Shows literal text instead of a Tag lookup. The resource string 314376 is put in front
    ''' before parsing, and lastSource is set so that a later hover resolving to the same source
    ''' does not re-render.
    ''' </summary>
    Friend Sub SetFormattedText(ByRef box As Windows.Forms.RichTextBox, ByVal text As String)
        Dim buffer As New FormatBuffer
        buffer.Source = StringTable5.GetResourceId(314376) & text
        lastSource = buffer.Source
        RenderBuffer(box, buffer)
        box.Refresh()
    End Sub
    ''' <summary>
    ''' Clears the box, then for each segment places a zero-length selection at position, sets the
    ''' selection formats and inserts the trimmed text, so the new text takes those formats.
    ''' position must match the text length exactly, or later segments are formatted at the wrong
    ''' place.
    ''' </summary>
    Private Sub RenderBuffer(ByRef box As Windows.Forms.RichTextBox, ByRef buffer As FormatBuffer)
        ParseSegments(buffer)
        Dim position As Integer = 0

        box.Clear()
        For t = 1 To buffer.LastSegment
            Dim idx = t

            box.Select(position, 0)
            box.SelectionFont = buffer.Segments(idx).TextFont
            box.SelectionColor = buffer.Segments(idx).TextColor
            box.SelectionAlignment = buffer.Segments(idx).Alignment
            box.SelectionIndent = buffer.Segments(idx).Indent
            box.SelectionBullet = buffer.Segments(idx).Bullet
            box.BulletIndent = buffer.Segments(idx).BulletIndent

            Dim segmentText As String = Trim(buffer.Segments(idx).Text)
            Dim separator As String
            ' Segments are joined by 79075, but no separator follows the last one, so the box does
            ' not end with an extra break.
            If idx < buffer.LastSegment Then
                separator = StringTable5.GetResourceId(79075)
            Else
                separator = ""
            End If

            Dim inserted As String = segmentText & separator
            With box
                ' With a zero-length selection, SelectedText is empty, so appending to it inserts
                ' at the caret and replaces nothing.
                .SelectedText &= inserted
            End With

            ' position follows the end of the inserted text so the next segment starts there.
            position += inserted.Length

            ' A heading is followed by one space in a 3-point font plus a separator, which gives a
            ' short gap below it. For example, if the heading text and its separator are 8
            ' characters, position moves from 0 to 8, then past the space and the second
            ' separator.
            Select Case buffer.Segments(idx).Role
                Case LineStyle.Heading
                    box.Select(position, 0)
                    box.SelectionFont = New Font(buffer.Segments(idx).TextFont.FontFamily, 3, FontStyle.Regular)
                    inserted = Microsoft.VisualBasic.Space(1) & StringTable5.GetResourceId(79075)
                    box.SelectedText = inserted
                    position += inserted.Length
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Searches depth-first for a RichTextBox named by resource 9938. The first match ends the
    ''' search, and Nothing is returned when none is found.
    ''' </summary>
    Private Function FindRichTextBox(ByRef parent As Windows.Forms.Control) As Windows.Forms.RichTextBox
        Dim found As Windows.Forms.RichTextBox = Nothing
        For Each child As Windows.Forms.Control In parent.Controls
            If IsNestedContainer(child) Then
                found = FindRichTextBox(child)
                If found IsNot Nothing Then Exit For
            Else
                If TypeOf child Is Windows.Forms.RichTextBox Then
                    If child.Name = StringTable5.GetResourceId(9938) Then
                        found = child
                        Exit For
                    End If
                End If
            End If
        Next
        Return found
    End Function
    ''' <summary>
    ''' Any control with children is treated as a container to recurse into, except NumericUpDown,
    ''' whose built-in child controls are not separate tagged fields, so it is hooked as one
    ''' control.
    ''' </summary>
    Public Function IsNestedContainer(ByVal control As Windows.Forms.Control) As Boolean
        If control.HasChildren Then
            If TypeOf control Is Windows.Forms.NumericUpDown Then
                Return (False)
            Else
                Return (True)
            End If
        End If
        Return (False)
    End Function
    ''' <summary>
    ''' Resolves a control's Tag to source text and renders it when it has changed. Returns the
    ''' option number from a Number tag's second field, or 0.
    ''' </summary>
    Private Function LoadTextForControl(ByVal sender As Object, ByVal kind As ContentKind) As Integer
        Dim optionNumber As Integer
        Dim fieldCount As Integer
        Dim buffer As FormatBuffer : buffer = Nothing
        Dim tagText As String
        Dim fields() As String = Nothing

        tagText = Trim(CType(sender, Control).Tag)
        Select Case kind
            Case ContentKind.Number
                If Len(tagText) > 0 Then
                    ' The first field passes through Val. A tag whose fields are 12 and 3 gives
                    ' tagText "12" and option number 3, and a non-numeric first field becomes "0".
                    fieldCount = TextUtilities.SplitByAnyChar(tagText, StringTable5.GetResourceId(78962), fields)
                    Select Case fieldCount
                        Case 0
                            tagText = ""
                        Case 1
                            tagText = Val(fields(1))
                        Case Else
                            tagText = Val(fields(1))
                            optionNumber = CInt(Val(fields(2)))
                    End Select
                End If
        End Select

        ' A numeric tag indexes KeyList or NameList. Any other tag is used as its own source text,
        ' so a tag can hold the help text directly.
        If IsNumeric(tagText) Then
            Select Case kind
                Case ContentKind.Page
                    buffer.Source = AppGlobals.KeyList(CInt(tagText))
                Case ContentKind.Number
                    buffer.Source = AppGlobals.NameList(CInt(tagText))
            End Select
        Else
            buffer.Source = tagText
        End If

        ' Skipping an unchanged source stops repeated MouseEnter and Enter events on the same
        ' control from clearing and rewriting the box.
        If lastSource <> buffer.Source Then
            lastSource = buffer.Source

            RenderBuffer(FindRichTextBox(CType(sender, Windows.Forms.Control).FindForm), buffer)
        End If
        Return (optionNumber)
    End Function
End Module
End Namespace
