' Builds a searchable word list for each page row and filters the rows against the combo box text.
' FillPageRow fills a row's ClassificationArray from a text, and ApplyFilter later compares the
' trimmed search text against those entries, ignoring case. It collects the matching row numbers
' into _firstNodeFilter and a title into _firstNodeTitle, then calls HandleNodeSelection. The
' remaining handlers switch a button's text between black and white as the pointer and focus move.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entries are written from index 1 upward and index 0 stays empty, which is why ApplyFilter
    ''' treats a Length above 1 as a filled row. The array receives the split pieces, a replaced
    ''' copy of some pieces, the words of the replaced text and the words of the original text.
    ''' </summary>
    Private Sub FillPageRow(ByRef pageRow As ProcessStates.PageRow, ByVal sourceText As String)

        Dim parts() As String
        Dim normalizedItems() As String
        Dim rawItems() As String
        Dim itemCount As Integer
        Dim rawCount As Integer
        Dim normalizedCount As Integer
        Dim cleanText As String
        Dim index As Integer

        ' Split the text on its separators and keep each piece
        Dim partCount As Integer = TextUtilities.SplitByAnyChar(sourceText, StringTable5.GetResourceId(55867), parts)
        ' An upper bound of twice the part count leaves one slot for each part and one for a
        ' replaced copy of every part.
        ReDim pageRow.ClassificationArray(partCount + partCount)

        itemCount = 0
        For index = 1 To partCount
            itemCount = itemCount + 1
            pageRow.ClassificationArray(itemCount) = parts(index)

            ' A part holding the resource 265974 string is passed to ReplaceCharacters and stored
            ' a second time, so a search can match either form.
            If parts(index).Contains(StringTable5.GetResourceId(265974)) Then
                FormattingHelpers.ReplaceCharacters(parts(index), StringTable5.GetResourceId(265974), StringTable5.GetResourceId(80413))
                itemCount = itemCount + 1
                pageRow.ClassificationArray(itemCount) = parts(index)
            End If
        Next

        ' Add the normalized words of the whole text
        cleanText = sourceText
        FormattingHelpers.ReplaceCharacters(cleanText, StringTable5.GetResourceId(265974), StringTable5.GetResourceId(80413))
        normalizedCount = TextUtilities.NormalizeAndSplit(cleanText, normalizedItems)
        ' Preserve keeps entries 1 to itemCount, and this bound may fall below twice the part
        ' count. For example, 3 parts with one containing the marker give a bound of 6 and an
        ' itemCount of 4, and 5 normalized words then set the bound to 9.
        ReDim Preserve pageRow.ClassificationArray(itemCount + normalizedCount)

        For index = 1 To normalizedCount
            itemCount = itemCount + 1
            pageRow.ClassificationArray(itemCount) = normalizedItems(index)
        Next

        ' Add the words of the original text
        rawCount = TextUtilities.NormalizeAndSplit(sourceText, rawItems)
        ' Continuing the example, 5 raw words set the bound to 9 + 5 + 5 = 19, while itemCount
        ' ends at 14.
        ReDim Preserve pageRow.ClassificationArray(itemCount + normalizedCount + rawCount)

        For index = 1 To rawCount
            itemCount = itemCount + 1
            pageRow.ClassificationArray(itemCount) = rawItems(index)
        Next

    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The combo box gets focus before the first filter runs on whatever text it already holds.
        CType(ComboBox, Control).Focus()
        Call Me.ApplyFilter()

    End Sub

    Private Sub ApplyFilter()

        Dim terms() As String
        Dim termFound As Integer

        Call Me.ClearProcButtons()

        Dim matchCount As Integer = 0
        _firstNodeFilter = ""
        ' The button categories and the match list are reset on every call, so results never carry
        ' over from a previous search.
        ReDim ButtonCats(0)

        If Trim(CType(ComboBox, ComboBox).Text) <> "" Then

            Dim rowIndex As Integer
            Dim itemIndex As Integer
            Dim termIndex As Integer
            Dim termCount As Integer
            Dim matched As Integer

            For rowIndex = 1 To AppGlobals.MaxRecords

                ' Rows whose array was never filled past index 0 are skipped.
                If _pageRows(rowIndex).ClassificationArray.Length > 1 Then

                    matched = 0

                    ' Look for the whole search text first
                    For itemIndex = 1 To _pageRows(rowIndex).ClassificationArray.Length - 1

                        ' A row matches outright when any single entry equals the whole trimmed
                        ' search text.
                        If UCase(_pageRows(rowIndex).ClassificationArray(itemIndex)) = UCase(Trim(CType(ComboBox, ComboBox).Text)) Then

                            matched = 1
                            matchCount += 1
                            ' The separator goes only before the second and later row numbers, so
                            ' matches in rows 3 and 7 give "3", the separator, then "7".
                            _firstNodeFilter = _firstNodeFilter & If(matchCount > 1, StringTable5.GetResourceId(55867), "") & CStr(rowIndex)
                            Exit For

                        End If

                    Next

                    ' Without a whole-text match, every word split from the search text must equal
                    ' some entry in the row, in any order.
                    If matched = 0 Then

                        ' Otherwise every word of the search text has to be found
                        termCount = TextUtilities.NormalizeAndSplit(Trim(CType(ComboBox, ComboBox).Text), terms)

                        For termIndex = 1 To termCount

                            termFound = 0

                            For itemIndex = 1 To _pageRows(rowIndex).ClassificationArray.Length - 1

                                If UCase(terms(termIndex)) = UCase(_pageRows(rowIndex).ClassificationArray(itemIndex)) Then
                                    termFound = 1
                                    Exit For
                                End If

                            Next

                            ' The first word with no matching entry stops the check for this row.
                            If termFound = 0 Then Exit For

                        Next

                        If termFound = 1 Then

                            matchCount += 1
                            _firstNodeFilter = _firstNodeFilter & If(matchCount > 1, StringTable5.GetResourceId(55867), "") & CStr(rowIndex)

                        End If

                    End If

                End If

            Next

        End If

        If matchCount > 0 Then
            ' The title uses a different leading string depending on whether any row matched, with
            ' the search text placed between the two resource strings.
            _firstNodeTitle = StringTable5.GetResourceId(265977) & Trim(CType(ComboBox, ComboBox).Text) & StringTable5.GetResourceId(266018)
        Else
            _firstNodeTitle = StringTable5.GetResourceId(266021) & Trim(CType(ComboBox, ComboBox).Text) & StringTable5.GetResourceId(266018)
        End If

        Tree.SelectedNode = Nothing

        ExportMenu.Text = StringTable5.GetResourceId(143187)

        ' The tree selection is cleared and HandleNodeSelection is called with "0" after both
        ' fields hold this search's values.
        Call Me.HandleNodeSelection(CStr(0))

    End Sub

    '============================================
    ' Button colouring while hovering and clicking
    '============================================

    Private Sub ButtonMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub ButtonFocusLost(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not CType(sender, Button).Focused Then
            CType(sender, Button).ForeColor = Color.White
        End If
    End Sub

    Private Sub ButtonMouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub ButtonMouseMove(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Bounds is in the parent's coordinates, so the screen cursor position is converted
        ' through the parent before the test.
        If Not CType(sender, Button).Bounds.Contains(CType(sender, Button).Parent.PointToClient(Cursor.Position)) Then
            CType(sender, Button).ForeColor = Color.White
        End If
    End Sub

    Private Enum ButtonState As Integer
        Basic = 1
        Standard = 2
        Advanced = 3
    End Enum

End Class
End Namespace
