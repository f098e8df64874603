' Writes the page-level framing of a report and keeps the section lists it is built from.
' BuildSectionNames reduces a section list to its distinct names in the module-level StringCache.
' AddSection appends one entry to a caller-owned section array. WriteReport decides from the
' shared cursor position and page limit whether a new page must start, and if so it writes the
' header block built from AppGlobals settings and layout.PageTitle. ResetPageTitle clears that
' title block. WritePageSummary writes the title again with the page count and the current time.
Namespace Charting
Partial Module ReportWriter
    ''' <summary>
    ''' Fills StringCache with the distinct names in order of first appearance, at indices 1 to the
    ''' distinct count. When sectionCount is below 1, StringCache is left as it was. For example,
    ''' sections that map to names A, B, A, C give StringCache(1..3) = A, B, C.
    ''' </summary>
    Public Sub BuildSectionNames(ByRef id As Integer, ByRef sectionCount As Integer, ByRef sections() As PassStructures.SectionListType, ByRef names() As String)
        If sectionCount < 1 Then
        Else
            ' The cache is sized for the worst case, where every section has its own name, and is
            ' shrunk once the distinct count is known.
            ReDim StringCache(sectionCount)
            Dim sectionIndex As Integer
            Dim uniqueCount As Integer = 1
            ' The first section is always distinct, so it seeds the cache and the scan starts at
            ' the second section.
            StringCache(1) = names(sections(1).SectionId)
            For sectionIndex = 2 To sectionCount
                Dim found As Integer = 0
                ' This is a linear search of the names kept so far. found stays 0 only when no
                ' earlier name matches.
                For k As Integer = 1 To uniqueCount
                    If StringCache(k) = names(sections(sectionIndex).SectionId) Then
                        found = k
                        Exit For
                    End If
                Next k
                If found = 0 Then
                    uniqueCount = uniqueCount + 1
                    StringCache(uniqueCount) = names(sections(sectionIndex).SectionId)
                End If
            Next sectionIndex
            ' This trims the cache to the distinct names. Index 0 is never filled.
            ReDim Preserve StringCache(uniqueCount)
        End If
    End Sub
    ''' <summary>
    ''' Grows the caller's array by one slot and fills it, so the array stays 1-based with its upper
    ''' bound equal to count. For example, count 0 becomes 1 and the entry goes into sections(1).
    ''' </summary>
    Public Sub AddSection(ByRef id As Integer, ByRef sectionId As Integer, ByRef count As Integer, ByRef sections() As PassStructures.SectionListType)
        AppHelpers.ShowErrorInReport()
        count = count + 1
        ReDim Preserve sections(count)
        sections(count).Id = id
        sections(count).SectionId = sectionId
    End Sub
    ''' <summary>
    ''' Assigning a declared but unset structure resets every field to its default. The title-line
    ''' checks in WriteReport then treat every line as empty.
    ''' </summary>
    Public Sub ResetPageTitle(ByRef title As PassStructures.PageTitleType)
        Dim empty As PassStructures.PageTitleType
        title = empty
    End Sub

    ''' <summary>
    ''' Starts a new page only when needed, then always resets layout.CurrentLine. The two page
    ''' counters and the cursor live in AppGlobals, so each call that breaks the page advances both
    ''' counters.
    ''' </summary>
    Public Sub WriteReport(ByRef layout As PassStructures.PlotLayout)
        Dim ruler As PassStructures.RulerType
        Dim parts(0) As String
        Dim printDate As Date
        Dim partCount As Integer
        Dim pageText As String
        Dim newPage As Integer = 0
        Dim startPosition As Integer
        ' At a cursor position of 2 or less, the page is treated as not yet started, so the header
        ' is always written.
        If AppGlobals.ProcessData.CursorPosition > 2 Then
            If (AppGlobals.ProcessData.PageLimit - _
                    AppGlobals.ProcessData.CursorPosition) < _
                    AppGlobals.ProcessData.Increment Then
                ' A break needs both conditions: the next block must not fit, and less than 60% of
                ' the page may remain. With PageLimit 1000, cursor 950 and Increment 100, the 50
                ' left is below both 100 and 600, so a new page starts. With cursor 100 and
                ' Increment 2000, the 900 left is not below 600, so there is no break.
                If (AppGlobals.ProcessData.PageLimit - _
                        AppGlobals.ProcessData.CursorPosition) < _
                        (AppGlobals.ProcessData.PageLimit * 0.6) _
                        Then newPage = 1
            End If
        Else
            newPage = 1
        End If

        ' The ruler gets room for tab stops before SetRulerTabs fills them.
        ReDim ruler.TB(20)
        ReDim ruler.Style(20)
        Select Case newPage
            Case 1
                ' A page break is flushed only when something is already on the page, so the first
                ' page does not begin with an empty one.
                If AppGlobals.ProcessData.CursorPosition > 0 Then
                    AppGlobals.ProcessData.TabRow = -1
                    FlushPageBreak(layout)
                End If
                AppGlobals.ProcessData.PageNumber = AppGlobals.ProcessData.PageNumber + 1
                AppGlobals.ColorSettings.PageNumber = AppGlobals.ColorSettings.PageNumber + 1

                SetScrollDirections(layout, 0, 0)
                layout.LineSpacing = 10
                SetRulerTabs(ruler, 1, 0.5, 7.5, 0, 1)
                ApplyTabStops(ruler, layout)

                printDate = Now
                ' NumberingMode 0 uses the ProcessData counter. Any other value uses the
                ' ColorSettings counter.
                pageText = If(AppGlobals.ColorSettings.NumberingMode = 0, CStr(AppGlobals.ProcessData.PageNumber), CStr(AppGlobals.ColorSettings.PageNumber))

                ' A nonzero MarginBottom adds the print date. A nonzero MarginRight adds the page
                ' text, but only when PageWidth is nonzero. When both apply, the resource
                ' separator joins them.
                If AppGlobals.PageWidth <> 0 Then
                    Select Case AppGlobals.MarginRight
                        Case 0
                            If AppGlobals.MarginBottom = 0 Then
                            Else
                                InvokeLateCall("", 0, CStr(printDate), 0, layout)
                            End If
                        Case Else
                            If AppGlobals.MarginBottom = 0 Then
                                InvokeLateCall("", 0, pageText, 0, layout)
                            Else
                                InvokeLateCall("", 0, CStr(printDate) & StringTable5.GetResourceId(317063) & pageText, 0, layout)
                            End If
                    End Select
                    AppendText("", 0, layout)
                Else
                    If AppGlobals.MarginBottom = 0 Then
                    Else
                        InvokeLateCall("", 0, CStr(printDate), 0, layout)
                        AppendText("", 0, layout)
                    End If
                End If

                SetRulerTabs(ruler, 2, 0.5, 4.25, 0, 2)
                ApplyTabStops(ruler, layout)
                layout.LineSpacing = 10

                SetScrollDirections(layout, 1, 1)
                ' The cursor is recorded here so the blank line written further down depends only
                ' on what follows.
                startPosition = AppGlobals.ProcessData.CursorPosition
                Select Case AppGlobals.PageLayoutSettings.ViewMode
                    Case 0
                        ' The stored report date is an OLE Automation date number, so it is
                        ' converted before it is formatted.
                        AppendTextLine(StringTable5.GetResourceId(317076) & AppGlobals.PageLayoutSettings.ClientName & StringTable5.GetResourceId(317220) & Date.FromOADate(AppGlobals.PageLayoutSettings.ReportDate).ToShortDateString & StringTable5.GetResourceId(136506), 0, layout)

                        If AppGlobals.RegionRecords(AppGlobals.ValueCount).RecordCount > 0 Then
                            AppendTextLine(StringTable5.GetResourceId(317241), 0, layout)
                        End If
                        WriteEmptyRow(layout)
                End Select
                Select Case AppGlobals.PageHeight
                    Case 1
                        If Len(AppGlobals.FontName) > 0 Then
                            Dim k As Integer
                            ' The loop reads parts from index 1 up to the returned count.
                            ' PageHeight 1 writes each part through InvokeLateCall, and every
                            ' other value writes it through AppendText.
                            partCount = TextUtilities.SplitByAnyChar(AppGlobals.FontName, StringTable5.GetResourceId(137492), parts)
                            For k = 1 To partCount
                                InvokeLateCall("", 0, parts(k).Trim, 0, layout)
                            Next k
                            WriteEmptyRow(layout)
                        End If
                        ' PageHeight 1 also writes the title as bold.
                        WriteTitleLine(True, layout.PageTitle.Title, 0, layout)
                    Case Else
                        If Len(AppGlobals.FontName) > 0 Then
                            Dim k As Integer
                            partCount = TextUtilities.SplitByAnyChar(AppGlobals.FontName, StringTable5.GetResourceId(137492), parts)
                            For k = 1 To partCount
                                AppendText(parts(k).Trim, 0, layout)
                            Next k
                            WriteEmptyRow(layout)
                        End If

                        WriteTitleLine(False, layout.PageTitle.Title, 0, layout)
                End Select

                SetScrollDirections(layout, 0, 0)
                layout.LineSpacing = 10
                SetRulerTabs(ruler, 2, 0.5, 1.75, 0, 0)
                ApplyTabStops(ruler, layout)
                ' A title line pair is written when either half is non-empty. Its Bold flag
                ' switches the scroll directions to (1, 1) only for that line and then back to (0,
                ' 0).
                If layout.PageTitle.Line1a > "" Or layout.PageTitle.Line1b > "" Then
                    If layout.PageTitle.Bold1 <> 0 Then
                        SetScrollDirections(layout, 1, 1)
                    End If
                    InvokeLateCall(layout.PageTitle.Line1a, 0, layout.PageTitle.Line1b, 0, layout)
                    If layout.PageTitle.Bold1 <> 0 Then
                        SetScrollDirections(layout, 0, 0)
                    End If
                End If
                If layout.PageTitle.Line2a > "" Or layout.PageTitle.Line2b > "" Then
                    If layout.PageTitle.Bold2 <> 0 Then
                        SetScrollDirections(layout, 1, 1)
                    End If
                    InvokeLateCall(layout.PageTitle.Line2a, 0, layout.PageTitle.Line2b, 0, layout)
                    If layout.PageTitle.Bold2 <> 0 Then
                        SetScrollDirections(layout, 0, 0)
                    End If
                End If
                If layout.PageTitle.Line3a > "" Or layout.PageTitle.Line3b > "" Then
                    If layout.PageTitle.Bold3 <> 0 Then
                        SetScrollDirections(layout, 1, 1)
                    End If
                    InvokeLateCall(layout.PageTitle.Line3a, 0, layout.PageTitle.Line3b, 0, layout)
                    If layout.PageTitle.Bold3 <> 0 Then
                        SetScrollDirections(layout, 0, 0)
                    End If
                End If
                If layout.PageTitle.Line4a > "" Or layout.PageTitle.Line4b > "" Then
                    If layout.PageTitle.Bold4 <> 0 Then
                        SetScrollDirections(layout, 1, 1)
                    End If
                    InvokeLateCall(layout.PageTitle.Line4a, 0, layout.PageTitle.Line4b, 0, layout)
                    If layout.PageTitle.Bold4 <> 0 Then
                        SetScrollDirections(layout, 0, 0)
                    End If
                End If
                If layout.PageTitle.Line5a > "" Or layout.PageTitle.Line5b > "" Then
                    If layout.PageTitle.Bold5 <> 0 Then
                        SetScrollDirections(layout, 1, 1)
                    End If
                    InvokeLateCall(layout.PageTitle.Line5a, 0, layout.PageTitle.Line5b, 0, layout)
                    If layout.PageTitle.Bold5 <> 0 Then
                        SetScrollDirections(layout, 0, 0)
                    End If
                End If

                ' Footer text is written only in the ColorSettings numbering mode.
                If AppGlobals.ColorSettings.NumberingMode > 0 Then
                    If Len(AppGlobals.ColorSettings.FooterText) > 0 Then
                        AppendText(AppGlobals.ColorSettings.FooterText, 0, layout)
                    End If
                End If

                ' A separating blank line is added only when text was written since startPosition.
                If startPosition < AppGlobals.ProcessData.CursorPosition Then
                    AppendText("", 0, layout)
                End If

                ' The layout's own ruler is restored after the header, so the following content
                ' uses its tab stops.
                ApplyTabStops(layout.Ruler, layout)
        End Select

        ' CurrentLine is reset even when no new page was started.
        layout.CurrentLine = 0

    End Sub
    ''' <summary>
    ''' Writes the title through FormatValue with the given format, followed by a resource suffix,
    ''' as target field 13.
    ''' </summary>
    Public Sub WriteTitleLine(ByVal bold As Boolean, ByVal title As String, ByVal format As Long, ByVal layout As PassStructures.PlotLayout)
        Dim prefix As String = StringTable5.GetResourceId(311384)
        Dim text As String = FormatValue(title, CInt(format)) + StringTable5.GetResourceId(102634)
        AddTargetField(bold, 13, text, layout)
    End Sub
    ''' <summary>
    ''' Writes the title and then a line with the page count and the current time. A control that
    ''' reports 0 pages is shown as 1.
    ''' </summary>
    Public Sub WritePageSummary(ByVal layout As PassStructures.PlotLayout)
        Dim ruler As PassStructures.RulerType
        Dim pageCount As Integer = AppGlobals.ActiveOutputForm.textControl1.Pages
        Select Case pageCount
            Case 0
                pageCount = 1
        End Select

        SetRulerTabs(ruler, 7, 0.5, 3.5, 4.5, 5, 6, 7, 7.9, 0, 1, 1, 1, 1, 1, 1)
        ' The title is written with the layout's own tab stops. The seven-stop ruler built above
        ' is applied only afterwards, for the page-count line.
        ApplyTabStops(layout.Ruler, layout)

        SetScrollDirections(layout, 1, 1)
        WriteTitleLine(True, layout.PageTitle.Title, 0, layout)
        SetScrollDirections(layout, 0, 0)
        ApplyTabStops(ruler, layout)

        ' The second column joins the page count, a resource separator and Now.
        InvokeLateCall(StringTable5.GetResourceId(317366), 0, pageCount & StringTable5.GetResourceId(317395) & Now, 0, layout)

        WriteEmptyRow(layout)
    End Sub

End Module
End Namespace
