Imports PASS_2010
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Namespace Charting
''' <summary>
''' Turns tagged help text into styled segments and draws them into the form's help RichTextBox when
''' a tagged control is hovered or focused.
''' </summary>
Module RichTextFormatter
    Private lastSource As String
    Friend Structure FormatBuffer
        Public Source As String
        Public LastSegment As Integer
        ''' <summary>
        ''' Slot 0 is never filled; segments run from 1 to LastSegment.
        ''' </summary>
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
    Friend Sub Reset(ByRef d As FormatBuffer)
        d.Source = ""
        d.LastSegment = 0
        ReDim d.Segments(0)
    End Sub
    Friend Enum LineStyle
        Body = 0
        Heading = 1
        Subheading = 2
    End Enum
    Friend Enum ContentKind
        Page = 0
        Number = 1
    End Enum
    Private FontName As String = StringTable5.GetResourceId(261)
    Private HeadingSize As Single = 9.0!
    Private SubheadingSize As Single = 7.6!
    Private BodySize As Single = 7.6!

    Private HeadingColor As Color = Color.FromArgb(20, 20, 20)
    Private SubheadingColor As Color = Color.FromArgb(20, 20, 20)
    Private BodyColor As Color = Color.FromArgb(40, 40, 40)

    ''' <summary>
    ''' If e is True, the tag prefix stays in the segment text. Otherwise it is removed.
    ''' </summary>
    Friend Sub ParseSegments(ByRef d As FormatBuffer, Optional ByVal e As Boolean = False)
        Try
            Dim g(0) As String
            Dim h As Integer
            Dim i As String = ""
            Dim j As String

            ' Both separator variants are turned into one before splitting, so mixed line endings
            ' give the same line count.
            d.Source = Replace(d.Source, StringTable5.GetResourceId(314335), StringTable5.GetResourceId(311320))
            d.Source = Replace(d.Source, StringTable5.GetResourceId(79075), StringTable5.GetResourceId(314340))

            h = TextUtilities.SplitByAnyChar(d.Source, StringTable5.GetResourceId(314340), g)

            ReDim d.Segments(h)

            ' Split lines are read from index 1, matching the count returned by SplitByAnyChar.
            For k = 1 To h
                If Len(g(k)) < 3 Then GoTo DefaultKey

                ' A tag is a marker character followed by a closing marker at position 3, 4 or 5.
                ' That gives keys 3 to 5 characters long, markers included. A line that is too
                ' short or has no closing marker falls back to the default key.
                If Left(g(k), 1) <> StringTable5.GetResourceId(78956) Then GoTo DefaultKey

                j = Left(g(k), 3)
                If Right(j, 1) = StringTable5.GetResourceId(78959) Then
                    If e = False Then g(k) = Right(g(k), Len(g(k)) - 3)
                    GoTo KeyFound
                End If
                If Len(g(k)) < 4 Then GoTo DefaultKey

                j = Left(g(k), 4)
                If Right(j, 1) = StringTable5.GetResourceId(78959) Then
                    If e = False Then g(k) = Right(g(k), Len(g(k)) - 4)
                    GoTo KeyFound
                End If
                If Len(g(k)) < 5 Then GoTo DefaultKey

                j = Left(g(k), 5)
                If Right(j, 1) = StringTable5.GetResourceId(78959) Then
                    If e = False Then g(k) = Right(g(k), Len(g(k)) - 5)
                    GoTo KeyFound
                End If

DefaultKey:
                If e = False Then g(k) = StringTable5.GetResourceId(314343) & g(k)
                j = StringTable5.GetResourceId(314343)

KeyFound:
                ' Keys are upper-cased, so tags match without regard to case.
                j = UCase(j)
                ' Consecutive lines with the same key become one segment, joined by a line
                ' separator. i starts empty, so the first line always opens a new segment.
                If i = j Then
                    With d.Segments(d.LastSegment)
                        .Text &= StringTable5.GetResourceId(79075) & g(k)
                    End With
                Else
                    d.LastSegment += 1
                    d.Segments(d.LastSegment).Text = g(k)
                    d.Segments(d.LastSegment).Key = j
                    ApplyKeyStyle(d.Segments(d.LastSegment), j)
                End If

                i = j
            Next
            ' Drops the unused slots sized for the worst case of one segment per line.
            ReDim Preserve d.Segments(d.LastSegment)

            For k = 1 To d.LastSegment
                ' Each pass removes two characters while the four-character pattern still matches
                ' at that end.
                While Left(d.Segments(k).Text, 4) = StringTable5.GetResourceId(314350)
                    d.Segments(k).Text = Right(d.Segments(k).Text, Len(d.Segments(k).Text) - 2)
                End While
                While Right(d.Segments(k).Text, 4) = StringTable5.GetResourceId(314350)
                    d.Segments(k).Text = Left(d.Segments(k).Text, Len(d.Segments(k).Text) - 2)
                End While
            Next
        Catch f As Exception
            ' Any parse failure leaves an empty buffer (LastSegment 0), so rendering only clears
            ' the box.
            Reset(d)
        End Try
    End Sub
    Private Sub ApplyKeyStyle(ByRef d As FormatSegment, ByVal e As String)
        Select Case e
            Case StringTable5.GetResourceId(314423)
                SetStyle(d, LineStyle.Heading, HeadingColor, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314430), StringTable5.GetResourceId(314439)
                SetStyle(d, LineStyle.Heading, Color.Purple, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314448)
                SetStyle(d, LineStyle.Heading, Color.Black, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314457)
                SetStyle(d, LineStyle.Subheading, SubheadingColor, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314464), StringTable5.GetResourceId(314473)
                SetStyle(d, LineStyle.Subheading, Color.Purple, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314482)
                SetStyle(d, LineStyle.Subheading, Color.Black, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314491)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Bold, , , True, 0)
            Case StringTable5.GetResourceId(314498)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Regular, , 11, False, 0)
            Case StringTable5.GetResourceId(314507)
                SetStyle(d, LineStyle.Body, Color.Purple, FontStyle.Regular, HorizontalAlignment.Center, , False, 0)
            Case StringTable5.GetResourceId(314516)
                SetStyle(d, LineStyle.Body, Color.Purple, FontStyle.Regular, , , False, 0)
            Case StringTable5.GetResourceId(314523)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Bold, , , False, 0)
            Case StringTable5.GetResourceId(314530)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Italic, , , False, 0)
            Case StringTable5.GetResourceId(314537)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Underline, , , False, 0)
            Case StringTable5.GetResourceId(314544), StringTable5.GetResourceId(314553)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Bold Or FontStyle.Underline, , , False, 0)
            Case StringTable5.GetResourceId(314562), StringTable5.GetResourceId(314571)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Bold Or FontStyle.Italic, , , False, 0)
            Case StringTable5.GetResourceId(314343)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Regular, , , False, 0)
            Case StringTable5.GetResourceId(314580)
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Regular, , 5, False, 0)
            ' Unknown keys are styled the same as the default key: plain body text.
            Case Else
                SetStyle(d, LineStyle.Body, BodyColor, FontStyle.Regular, , , False, 0)
        End Select
    End Sub
    ''' <summary>
    ''' o and x go straight to SelectionIndent and BulletIndent. A new Font is created for each
    ''' segment.
    ''' </summary>
    Private Sub SetStyle(ByRef d As FormatSegment, ByVal e As LineStyle, ByVal g As Color, ByVal i As FontStyle, Optional ByVal j As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal o As Integer = 0, Optional ByVal r As Boolean = False, Optional ByVal x As Integer = 0)
        d.Role = e
        d.TextColor = g
        d.Alignment = j
        d.Indent = o
        d.Bullet = r
        d.BulletIndent = x

        Select Case e
            Case LineStyle.Heading
                d.TextFont = New Font(FontName, HeadingSize, i)
            Case LineStyle.Subheading
                d.TextFont = New Font(FontName, SubheadingSize, i)
            Case LineStyle.Body
                d.TextFont = New Font(FontName, BodySize, i)
        End Select
    End Sub
    ''' <summary>
    ''' Recurses into containers. Controls with an empty or missing Tag get no handlers. Each call
    ''' adds handlers again, so repeated calls fire them more than once.
    ''' </summary>
    Friend Sub AttachHandlers(ByRef d As Windows.Forms.Control, ByVal e As ContentKind)
        ' Cleared so the next hover always redraws, even when the text is unchanged.
        lastSource = ""
        For Each g As Windows.Forms.Control In d.Controls
            If IsNestedContainer(g) Then
                AttachHandlers(g, e)
            ElseIf Len(g.Tag) > 0 Then
                Select Case e
                    Case ContentKind.Page
                        AddHandler g.MouseEnter, AddressOf OnPageEnter
                        AddHandler g.Enter, AddressOf OnPageEnter
                    Case ContentKind.Number
                        AddHandler g.MouseEnter, AddressOf OnNumberEnter
                        AddHandler g.Enter, AddressOf OnNumberEnter
                End Select
            End If
        Next
    End Sub
    Friend Sub AttachTipHandlers(ByRef d As Windows.Forms.Control)
        lastSource = ""
        For Each g As Windows.Forms.Control In d.Controls
            If IsNestedContainer(g) = True Then
                AttachTipHandlers(g)
            ElseIf Len(g.Tag) > 0 Then
                AddHandler g.MouseEnter, AddressOf ShowNumberInLabel
                AddHandler g.Enter, AddressOf ShowNumberInLabel
            End If
        Next
    End Sub
    Friend Sub OnPageEnter(ByVal d As Object, ByVal e As EventArgs)
        Dim g As Integer = LoadTextForControl(d, ContentKind.Page)
    End Sub
    Friend Sub OnNumberEnter(ByVal d As Object, ByVal e As EventArgs)
        Dim g As Integer = LoadTextForControl(d, ContentKind.Number)
    End Sub
    Friend Sub ShowNumberInLabel(ByVal d As Object, ByVal e As EventArgs)
        Dim g As Integer = LoadTextForControl(d, ContentKind.Number)
        If g <= 0 Then Exit Sub
        ' Runs only when the tag carries a positive second field. The hosting form must be a
        ' PanelFrm.
        CType(CType(CType(d, Control).FindForm, PanelFrm).Label_OptNum, Label).Text = StringTable5.GetResourceId(314359) & CStr(g)
    End Sub
    Friend Sub SetFormattedText(ByRef d As Windows.Forms.RichTextBox, ByVal e As String)
        Dim g As New FormatBuffer
        g.Source = StringTable5.GetResourceId(314376) & e
        lastSource = g.Source
        RenderBuffer(d, g)
        d.Refresh()
    End Sub
    Private Sub RenderBuffer(ByRef d As Windows.Forms.RichTextBox, ByRef e As FormatBuffer)
        ParseSegments(e)
        Dim i As Integer = 0

        d.Clear()
        For t = 1 To e.LastSegment
            Dim idx = t

            ' Formatting is set on an empty selection at the insertion point, so the text inserted
            ' next takes that format.
            d.Select(i, 0)
            d.SelectionFont = e.Segments(idx).TextFont
            d.SelectionColor = e.Segments(idx).TextColor
            d.SelectionAlignment = e.Segments(idx).Alignment
            d.SelectionIndent = e.Segments(idx).Indent
            d.SelectionBullet = e.Segments(idx).Bullet
            d.BulletIndent = e.Segments(idx).BulletIndent

            Dim q As String = Trim(e.Segments(idx).Text)
            Dim r As String
            ' The separator goes between segments only, not after the last one.
            If idx < e.LastSegment Then
                r = StringTable5.GetResourceId(79075)
            Else
                r = ""
            End If

            Dim f As String = q & r
            With d
                .SelectedText &= f
            End With

            ' i follows the end of the inserted text so the next segment starts there.
            i += f.Length

            Select Case e.Segments(idx).Role
                Case LineStyle.Heading
                    ' Headings get a 3-point spacer line below them for a small gap.
                    d.Select(i, 0)
                    d.SelectionFont = New Font(e.Segments(idx).TextFont.FontFamily, 3, FontStyle.Regular)
                    f = Microsoft.VisualBasic.Space(1) & StringTable5.GetResourceId(79075)
                    d.SelectedText = f
                    i += f.Length
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Depth-first search for the first RichTextBox with the resource name. Returns Nothing if none
    ''' is found.
    ''' </summary>
    Private Function FindRichTextBox(ByRef d As Windows.Forms.Control) As Windows.Forms.RichTextBox
        Dim e As Windows.Forms.RichTextBox = Nothing
        For Each g As Windows.Forms.Control In d.Controls
            If IsNestedContainer(g) Then
                e = FindRichTextBox(g)
                If e IsNot Nothing Then Exit For
            Else
                If TypeOf g Is Windows.Forms.RichTextBox Then
                    If g.Name = StringTable5.GetResourceId(9938) Then
                        e = g
                        Exit For
                    End If
                End If
            End If
        Next
        Return e
    End Function
    ''' <summary>
    ''' NumericUpDown has inner child controls but is treated as a leaf, so its own Tag is used.
    ''' </summary>
    Public Function IsNestedContainer(ByVal d As Windows.Forms.Control) As Boolean
        If d.HasChildren Then
            If TypeOf d Is Windows.Forms.NumericUpDown Then
                Return (False)
            Else
                Return (True)
            End If
        End If
        Return (False)
    End Function
    ''' <summary>
    ''' Returns the second tag field for Number content, otherwise 0.
    ''' </summary>
    Private Function LoadTextForControl(ByVal d As Object, ByVal e As ContentKind) As Integer
        Dim g As Integer
        Dim h As Integer
        Dim i As FormatBuffer : i = Nothing
        Dim j As String
        Dim r() As String = Nothing

        j = Trim(CType(d, Control).Tag)
        Select Case e
            Case ContentKind.Number
                ' For Number content, the first field indexes NameList and the second is returned.
                ' For example, fields 12 and 5 show NameList(12) and return 5. Val turns a
                ' non-numeric field into 0.
                If Len(j) > 0 Then
                    h = TextUtilities.SplitByAnyChar(j, StringTable5.GetResourceId(78962), r)
                    Select Case h
                        Case 0
                            j = ""
                        Case 1
                            j = Val(r(1))
                        Case Else
                            j = Val(r(1))
                            g = CInt(Val(r(2)))
                    End Select
                End If
        End Select

        ' For Page content, a numeric tag indexes KeyList. Any other tag is used as the help text
        ' itself.
        If IsNumeric(j) Then
            Select Case e
                Case ContentKind.Page
                    i.Source = AppGlobals.KeyList(CInt(j))
                Case ContentKind.Number
                    i.Source = AppGlobals.NameList(CInt(j))
            End Select
        Else
            i.Source = j
        End If

        ' MouseEnter and Enter both fire for the same control. This check skips redrawing text
        ' that is already shown.
        If lastSource <> i.Source Then
            lastSource = i.Source

            RenderBuffer(FindRichTextBox(CType(d, Windows.Forms.Control).FindForm), i)
        End If
        Return (g)
    End Function
End Module
End Namespace
