' Builds coefficient matrices for simultaneous comparisons between groups, and writes the numbered
' sections of a simulation report. BuildMatrixFromCode takes a trimmed, upper-cased code and turns
' it into rows of coefficients over ColumnCount groups. The rows come either from one of six fixed
' patterns, matched against resource strings, or from a list of numbers. It then reports an
' all-zero row or a row that does not sum to zero through RowCount. WriteReportSection picks a
' section by number and renders it through ReportWriter, MatrixOps and ChartHelpers, reading
' simulation results, per-group data and the coefficient set held in sim.Con. Table sections
' redraw their heading whenever pageStarted is 0, reset it once the cursor passes PageLimit, and
' call the method again with section -1 to add a run-time line that sim.TimeShown limits to one
' appearance.
Namespace Charting
    Module MatrixReport
        ''' <summary>
        ''' Fills work.Values with one coefficient row per comparison and sets work.Iterations to
        ''' the number of rows. Rows and columns are used from index 1, so row 0 and column 0 stay
        ''' zero after each ReDim. When the code is blank or ColumnCount is below 2, Iterations ends
        ''' at 0 and neither Values nor RowCount is touched. Callers should therefore read RowCount
        ''' only after a nonblank code with at least two columns. The code argument is read but
        ''' never assigned.
        ''' </summary>
        Public Sub BuildMatrixFromCode(ByRef code As String, ByRef work As PassEquivalenceTypes.WorkArrays)
            'Figure out tests for simultaneous inference
            Dim choice As String, items() As String
            Dim row As Integer, col As Integer, negative As Integer, positive As Integer, itemCount As Integer
            Dim colObj As Object
            Dim rowSum As Double
            Dim nonZero As Integer
            ' All case matching uses this trimmed, upper-cased copy, so spaces around the code
            ' never change which case is chosen. The Case Else branch also splits this copy, not
            ' the raw argument, into numbers.
            choice = UCase(Trim(code))
            ' Iterations is reset before anything else, so a blank code or a single column leaves
            ' zero rows rather than the count from an earlier call on the same work structure.
            work.Iterations = 0
            ' A single group has nothing to compare with, so at least two columns are required
            ' before any rows are built. Both conditions must hold. Otherwise the whole block,
            ' including the checks that set RowCount, is skipped.
            If (Len(choice) > 0 And work.ColumnCount > 1) Then
                Select Case choice
                    ' Compares each later group with group 1. Row r puts -1 in column 1 and +1 in
                    ' column r+1, giving ColumnCount-1 rows. With ColumnCount 4 the rows are
                    ' (-1,1,0,0), (-1,0,1,0) and (-1,0,0,1), and each sums to zero.
                    Case StringTable5.GetResourceId(1345021)
                        'dunnett's
                        work.Iterations = work.ColumnCount - 1
                        ' ReDim discards anything left from an earlier call, so every entry not
                        ' set in the loop below is 0. The array is sized from 0, but only rows
                        ' 1..Iterations and columns 1..ColumnCount are filled or read later.
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        For row = 1 To work.Iterations
                            work.Values(row, 1) = -1
                            work.Values(row, row + 1) = 1
                        Next row
                    ' Compares each earlier group with the last group. Row r has +1 in column r
                    ' and -1 in the last column. With 4 columns the rows are (1,0,0,-1),
                    ' (0,1,0,-1) and (0,0,1,-1).
                    Case StringTable5.GetResourceId(1345052)
                        'reverse dunnett's
                        work.Iterations = work.ColumnCount - 1
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        For row = 1 To work.Iterations
                            work.Values(row, work.ColumnCount) = -1
                            work.Values(row, row) = 1
                        Next row
                    ' Compares group r with all groups after it. Columns before r get 0, column r
                    ' gets -(ColumnCount-r), and every later column gets 1, so the row sums to
                    ' zero. With 4 columns the rows are (-3,1,1,1), (0,-2,1,1) and (0,0,-1,1).
                    Case StringTable5.GetResourceId(1345081)
                        work.Iterations = work.ColumnCount - 1
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        For row = 1 To work.Iterations
                            For colObj = 1 To work.ColumnCount
                                If colObj < row Then
                                    work.Values(row, colObj) = 0
                                ElseIf row = colObj Then
                                    work.Values(row, colObj) = 0 - (work.ColumnCount - row)
                                Else
                                    work.Values(row, colObj) = 1
                                End If
                            Next colObj
                        Next row
                    ' Compares each group with all the others. This pattern has ColumnCount rows
                    ' instead of ColumnCount-1. Each row is filled with ones first, and then its
                    ' diagonal is overwritten with -(ColumnCount-1). With 4 columns, row 2 is
                    ' (1,-3,1,1). The fill has to come before the diagonal assignment, or the
                    ' diagonal would be replaced by 1.
                    Case StringTable5.GetResourceId(1345120)
                        work.Iterations = work.ColumnCount
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        For row = 1 To work.Iterations
                            For colObj = 1 To work.ColumnCount
                                work.Values(row, colObj) = 1
                            Next colObj
                            work.Values(row, row) = 0 - (work.ColumnCount - 1)
                        Next row
                    ' Compares each group with the next one. Row r has -1 in column r and +1 in
                    ' column r+1. With 4 columns the rows are (-1,1,0,0), (0,-1,1,0) and
                    ' (0,0,-1,1).
                    Case StringTable5.GetResourceId(1345161)
                        'consecutive
                        work.Iterations = work.ColumnCount - 1
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        For row = 1 To work.Iterations
                            work.Values(row, row) = -1
                            work.Values(row, row + 1) = 1
                        Next row
                    ' Splits the groups after position r. The first r columns get -(ColumnCount-r)
                    ' and the rest get r, so each row sums to r*-(k-r) + (k-r)*r = 0.
                    Case StringTable5.GetResourceId(1345190)
                        work.Iterations = work.ColumnCount - 1
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        For row = 1 To work.Iterations
                            ' positive works out to row, because ColumnCount minus
                            ' (ColumnCount-row) is row. With 4 columns: row 1 has negative -3 and
                            ' positive 1, giving (-3,1,1,1). Row 2 gives (-2,-2,2,2), and row 3
                            ' gives (-1,-1,-1,3).
                            negative = 0 - (work.ColumnCount - row)
                            positive = work.ColumnCount - Math.Abs(negative)
                            For colObj = 1 To work.ColumnCount
                                If colObj <= row Then
                                    work.Values(row, colObj) = negative
                                Else
                                    work.Values(row, colObj) = positive
                                End If
                            Next colObj
                        Next row
                    ' Any other code is read as one custom row of coefficients. NormalizeAndSplit
                    ' returns a count, and the loop reads items(1) through items(itemCount). Items
                    ' past ColumnCount are dropped. Items that are not numeric leave their column
                    ' at 0, and the checks after the Select then judge the result.
                    Case Else
                        work.Iterations = 1
                        ReDim work.Values(work.Iterations, work.ColumnCount)
                        itemCount = TextUtilities.NormalizeAndSplit(choice, items)
                        For row = 1 To itemCount
                            If row <= work.ColumnCount Then
                                ' Example: a list whose items are 1, -1, 0, 0 with 4 columns gives
                                ' row (1,-1,0,0). With 3 columns the fourth item is ignored and
                                ' the row is (1,-1,0).
                                If IsNumeric(items(row)) Then work.Values(1, row) = SpecialFunctions.ToDoubleSafe(items(row))
                            End If
                        Next row
                End Select
                ' RowCount holds the check result. It is 0 when every row passes. It is 1 when no
                ' nonzero coefficient has been seen by the end of a row. It is 2 when a row's
                ' coefficients sum to more than 1E-7 in magnitude. The loop stops at the first row
                ' that sets a nonzero code.
                work.RowCount = 0
                nonZero = 0
                For row = 1 To work.Iterations
                    rowSum = 0
                    For col = 1 To work.ColumnCount
                        rowSum = rowSum + work.Values(row, col)
                        If work.Values(row, col) <> 0 Then nonZero = 1
                    Next col
                    If nonZero = 0 Then work.RowCount = 1
                    ' The tolerance absorbs rounding in parsed coefficients. For example,
                    ' 0.1+0.2-0.3 leaves about 5.6E-17 and passes, while a custom row (1,1,-1)
                    ' sums to 1 and sets RowCount to 2.
                    If Math.Abs(rowSum) > 0.0000001R Then work.RowCount = 2
                    If work.RowCount > 0 Then
                        ' Leaving here keeps RowCount at the first failure found. Iterations and
                        ' Values stay as they were built, so the caller sees both the flag and the
                        ' matrix that caused it.
                        Exit Sub
                    End If
                Next row
            End If
        End Sub

        ''' <summary>
        ''' Writes one report section, chosen by the section argument. Values that no Case lists,
        ''' such as 1 or 7, write nothing. index is the caller's variable passed ByRef. The table
        ''' sections loop it from 1 to sim.NumJs, so it comes back as NumJs+1, while section 5 reads
        ''' it as the result to describe. cells is shared ByRef as well, so section 5 reads whatever
        ''' was stored in it before. sim.TimeShown is updated in place.
        ''' </summary>
        Public Sub WriteReportSection(ByRef section As Integer, ByRef index As Integer, ByRef results(,) As Double, ByRef betaHold() As SimulationMethods.BetaHold1Typec, ByRef descriptions() As String, ByRef sim As SampleSizeTypes.Pass1WaySimType, ByRef simResults() As SimulationMethods.PASSM1SimTypec, ByRef dataX() As SimulationMethods.SimDataType, ByRef dataY() As SimulationMethods.SimDataType, ByRef groupsA(,) As SimulationMethods.SimDataType, ByRef groupsB(,) As SimulationMethods.SimDataType, ByRef rulers() As PassStructures.RulerType, ByRef cells() As Object, ByRef layout As PassStructures.PlotLayout)
            Dim doubleSpacing As Integer
            Dim printSettings As MatrixOps.MatPrintType
            Dim selectMode As Integer, savedTop As Integer, savedLeft As Integer
            Dim power0 As Double, powerAll As Double, count As Double
            Dim failed As Integer, passed As Integer, groupStart As Integer, groupEnd As Integer, k As Integer, groupIndex As Integer, pass As Integer
            Dim columnIndex As Integer, defsShown As Integer, testIndex As Integer, cellIndex As Integer
            Dim labelSet1() As String, labelSet2() As String, groupLabels() As String
            Dim maxValue As Double, minValue As Double
            Dim totalPairs As Double, colTotal1 As Double, rowTotal0 As Double, rowTotal1 As Double, colTotal0 As Double
            Dim lineCount As Integer
            Dim headers2() As Object, headers1() As Object
            Dim rate As Double
            Dim summary As String, part As String
            Dim lines() As String
            Dim sdTotal As Double, total As Double
            Dim pageStarted As Integer
            Dim lineText As String
            Dim matrix(,) As Double
            Dim wrapWidth As Integer
            Dim ratio As Object
            Dim current As Integer, testType As Integer
            Select Case section
                Case -2 'NOTES
                    ' Reference lines are written only when sim.ShowRef is exactly 1. lineCount is
                    ' the top index passed to WrapTextLines, so 5 means six lines, 0 to 5, wrapped
                    ' at width 110.
                    If sim.ShowRef = 1 Then
                        layout.SectionStarted = 1
                        lineCount = 5
                        ReDim lines(lineCount)
                        lines(0) = StringTable5.GetResourceId(327930)
                        lines(1) = StringTable5.GetResourceId(1056948)
                        lines(2) = StringTable5.GetResourceId(1345225)
                        lines(3) = StringTable5.GetResourceId(1224964)
                        lines(4) = StringTable5.GetResourceId(1191017)
                        lines(5) = StringTable5.GetResourceId(1259153)
                        wrapWidth = 110
                        ChartHelpers.WrapTextLines(wrapWidth, lineCount, lines, layout)
                    End If
                Case -1 'TIME

                    ' The time line appears once per report. TimeShown is set to 1 after writing
                    ' it, so when sections 3, 4, 10 and 11 call this section after their tables,
                    ' only the first call writes anything. The line joins dataX(1).NMaster,
                    ' dataX(1).NCnt and sim.Tm2 between fixed strings.
                    If sim.TimeShown = 0 Then 'OUTPUT TIME SPENT ON EACH RUN THUS FAR...
                        ReportWriter.AppendText(StringTable5.GetResourceId(1112276) & dataX(1).NMaster & StringTable5.GetResourceId(1259048) & dataX(1).NCnt & StringTable5.GetResourceId(1048890) & sim.Tm2, 2, layout)
                        sim.TimeShown = 1
                    End If
                Case 0 'TALBES AVE PROBS
                    layout.SectionStarted = 1
                    ' The array has fifteen slots, 0 to 14. When ShowCI is false, slots 13 and 14
                    ' stay Nothing from the ReDim, but lineCount still says 14, so WrapTextLines
                    ' receives those two slots as well.
                    lineCount = 14
                    ReDim lines(lineCount)
                    lines(0) = StringTable5.GetResourceId(1345423)
                    lines(1) = StringTable5.GetResourceId(1345506)
                    lines(2) = StringTable5.GetResourceId(1345633)
                    lines(3) = StringTable5.GetResourceId(1345783)
                    lines(4) = StringTable5.GetResourceId(1345983)
                    lines(5) = StringTable5.GetResourceId(1346141)
                    lines(6) = StringTable5.GetResourceId(1346317)
                    lines(7) = StringTable5.GetResourceId(1346400)
                    lines(8) = StringTable5.GetResourceId(1346485)
                    lines(9) = StringTable5.GetResourceId(1346687)
                    lines(10) = StringTable5.GetResourceId(1346762)
                    lines(11) = StringTable5.GetResourceId(1346877)
                    lines(12) = StringTable5.GetResourceId(1346994)
                    If sim.ShowCI Then
                        lines(13) = StringTable5.GetResourceId(1347115)
                        lines(14) = StringTable5.GetResourceId(1347319)
                    End If
                    wrapWidth = 110
                    ChartHelpers.WrapTextLines(wrapWidth, lineCount, lines, layout)
                Case 2 'RULERS-DEFS
                    ' The notes block is written only while sim.NotesShown is 0. This branch does
                    ' not change NotesShown. It writes the time line directly instead of going
                    ' through section -1, so TimeShown is left as it was.
                    If sim.NotesShown = 0 Then
                        ReportWriter.SetScrollDirections(layout, 1, 1)
                        ReportWriter.AppendText(StringTable5.GetResourceId(31920), 0, layout)
                        ReportWriter.SetScrollDirections(layout, 0, 0)
                        ReportWriter.AppendText(StringTable5.GetResourceId(1112276) & dataX(1).NMaster & StringTable5.GetResourceId(1259048) & dataX(1).NCnt & StringTable5.GetResourceId(1048890) & sim.Tm2, 2, layout)
                        ' The extra line is added when NMaster is nonzero and smaller than twice
                        ' dataX(1).N. With N = 100, NMaster = 150 adds it, while NMaster = 0 or
                        ' 200 does not.
                        If dataX(1).NMaster < (2 * dataX(1).N) And dataX(1).NMaster <> 0 Then
                            ReportWriter.AppendText(StringTable5.GetResourceId(1111984), 0, layout)
                        End If
                        ReportWriter.WriteEmptyRow(layout)
                    Else

                        ' Nothing follows the Select, so leaving here has the same effect as
                        ' falling out of it.
                        Exit Sub
                    End If
                Case 3 'POWER OF TEST

                    layout.SectionStarted = 1
                    'rulere
                    pageStarted = 0
                    For index = 1 To sim.NumJs
                        If pageStarted = 0 Then
                            'Set ruler
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            layout.Ruler = rulers(1)
                            layout.PageTitle.Line2a = sim.RptTitle
                            ' Increment is set from the group count plus a ShowDefs term times 12
                            ' before WriteReport runs. Sections 4, 6, 9, 10 and 11 set it the same
                            ' way, with different constants, before their own page titles.
                            AppGlobals.ProcessData.Increment = 8 + sim.NGroups + ((sim.ShowDefs) * (12))
                            ' Both margins are zeroed only for the WriteReport call and are
                            ' restored right after it. The page title is written with zero
                            ' margins, while the rest of the program sees the saved values
                            ' unchanged.
                            savedLeft = AppGlobals.MarginLeft
                            savedTop = AppGlobals.MarginTop
                            AppGlobals.MarginLeft = 0
                            AppGlobals.MarginTop = 0
                            ReportWriter.WriteReport(layout)
                            AppGlobals.MarginTop = savedTop
                            AppGlobals.MarginLeft = savedLeft
                            ' Ruler 1 is applied again after WriteReport, so the group heading
                            ' that follows is laid out on it before ruler 2 takes over for the
                            ' table.
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            ReportWriter.SetScrollDirections(layout, 1, 1)
                            'grp defi
                            ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1347523) & sim.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1260610), 0, layout)
                            ReportWriter.WriteEmptyRow(layout)
                            ' Ruler 2 gets 13 stop positions followed by 13 flags, one per stop.
                            ' The first flag is 0 and the other twelve are 1. Section 4 builds the
                            ' same ruler.
                            ReportWriter.SetRulerTabs(rulers(2), 13, 0.5R, 1.4R, 2.1R, 3, 3.9R, 4.8R, 5.7R, 6.6R, 7.5R, 7.6R, 7.7R, 7.8R, 7.9R, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                            ReportWriter.ApplyTabStops(rulers(2), layout)
                            ' Heading cells are numbered from 1 in the order of the active tests,
                            ' and an inactive test takes no column. The second loop appends a
                            ' second column for each active test after the first set. This matches
                            ' the data row, which lists every active test at column Iterations+1
                            ' of PowerTrial first and then again at column 0.
                            ReDim cells(20), headers2(20), headers1(20)
                            cellIndex = 0
                            For testIndex = 0 To sim.NumTests - 1
                                If sim.TestActive(testIndex) Then
                                    cellIndex += 1
                                    cells(cellIndex) = sim.TestName2(testIndex)
                                    headers1(cellIndex) = sim.TestName1(testIndex)
                                    headers2(cellIndex) = StringTable5.GetResourceId(326675)
                                End If
                            Next testIndex
                            For testIndex = 0 To sim.NumTests - 1
                                If sim.TestActive(testIndex) Then
                                    cellIndex += 1
                                    cells(cellIndex) = sim.TestName2(testIndex)
                                    headers1(cellIndex) = sim.TestName1(testIndex)
                                    headers2(cellIndex) = StringTable5.GetResourceId(326675)
                                End If
                            Next testIndex
                            ' In these heading rows the second value of every pair is 0, while
                            ' data rows pass 2. Only the first six heading cells, headers1(1) to
                            ' headers1(6) and cells(1) to cells(6), are placed.
                            ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, headers1(1), 0, headers1(2), 0, headers1(3), 0, headers1(4), 0, headers1(5), 0, headers1(6), 0, layout)
                            ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1107922), 0, "", 0, cells(1), 0, cells(2), 0, cells(3), 0, cells(4), 0, cells(5), 0, cells(6), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(983791), 0, StringTable5.GetResourceId(983765), 0, StringTable5.GetResourceId(1347681), 0, StringTable5.GetResourceId(1347681), 0, StringTable5.GetResourceId(1347700), 0, StringTable5.GetResourceId(1347700), 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, "", 0, "", 0, layout)
                            ReportWriter.SetScrollDirections(layout, 0, 0)
                            pageStarted = 1
                        End If
                        ' ReDim clears the heading text, so each data row starts empty. Cells 1 to
                        ' 3 hold the index, the overall N(0) formatted with LabelsB(0), and
                        ' results(4,index). Test values start at cells(5), so cells(4) stays empty
                        ' and is left out of the row written below.
                        ReDim cells(20)
                        cells(1) = index
                        cells(2) = FormattingHelpers.FormatNumeric(simResults(index).N(0), AppGlobals.LabelsB(0))
                        cells(3) = FormattingHelpers.FormatNumeric(results(4, index), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cellIndex = 4
                        For testIndex = 0 To sim.NumTests - 1
                            If sim.TestActive(testIndex) Then
                                cellIndex += 1
                                ' Both loops walk the tests in the same order as the headings. The
                                ' first reads PowerTrial at column Iterations+1, and the second
                                ' reads column 0 for the same test.
                                cells(cellIndex) = FormattingHelpers.FormatNumeric(betaHold(index).Hold.PowerTrial(testIndex, sim.Con.Iterations + 1), AppGlobals.LabelsB(sim.DecimalRptProbs))
                            End If
                        Next testIndex
                        For testIndex = 0 To sim.NumTests - 1
                            If sim.TestActive(testIndex) Then
                                cellIndex += 1
                                cells(cellIndex) = FormattingHelpers.FormatNumeric(betaHold(index).Hold.PowerTrial(testIndex, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                            End If
                        Next testIndex
                        ' cells(4) is skipped. Cells 5 to 14 leave room for ten test values, which
                        ' is five active tests shown twice.
                        ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)
                        If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
                            pageStarted = 0
                        End If
                    Next index
                    ' After the last row, section -1 adds the time line, which appears only once
                    ' per report because of TimeShown. index now holds NumJs+1, and section -1
                    ' does not read it.
                    WriteReportSection(-1, index, results, betaHold, descriptions, sim, simResults, dataX, dataY, groupsA, groupsB, rulers, cells, layout)
                    ReportWriter.WriteEmptyRow(layout)

                Case 4 'ALPHA

                    ' Uses the same page, margin and ruler steps as section 3, but with one column
                    ' per active test. Each column holds AlphaTrial at column 0 under a three-row
                    ' heading of up to five test columns.
                    layout.SectionStarted = 1
                    'rulere
                    pageStarted = 0
                    For index = 1 To sim.NumJs
                        If pageStarted = 0 Then
                            'Set ruler
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            layout.Ruler = rulers(1)
                            layout.PageTitle.Line2a = sim.RptTitle
                            AppGlobals.ProcessData.Increment = 8 + sim.NGroups + ((sim.ShowDefs) * (12))
                            savedLeft = AppGlobals.MarginLeft
                            savedTop = AppGlobals.MarginTop
                            AppGlobals.MarginLeft = 0
                            AppGlobals.MarginTop = 0
                            ReportWriter.WriteReport(layout)
                            AppGlobals.MarginTop = savedTop
                            AppGlobals.MarginLeft = savedLeft
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            ReportWriter.SetScrollDirections(layout, 1, 1)
                            'grp defi
                            ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1347719) & sim.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1347887), 0, layout)
                            ReportWriter.WriteEmptyRow(layout)
                            ReportWriter.SetRulerTabs(rulers(2), 13, 0.5R, 1.4R, 2.1R, 3, 3.9R, 4.8R, 5.7R, 6.6R, 7.5R, 7.6R, 7.7R, 7.8R, 7.9R, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                            ReportWriter.ApplyTabStops(rulers(2), layout)
                            ReDim cells(20), headers2(20), headers1(20)
                            cellIndex = 0
                            For testIndex = 0 To sim.NumTests - 1
                                If sim.TestActive(testIndex) Then
                                    cellIndex += 1
                                    cells(cellIndex) = sim.TestName2(testIndex)
                                    headers1(cellIndex) = sim.TestName1(testIndex)
                                    headers2(cellIndex) = StringTable5.GetResourceId(1347954)
                                End If
                            Next testIndex
                            ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1107922), 0, "", 0, headers1(1), 0, headers1(2), 0, headers1(3), 0, headers1(4), 0, headers1(5), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(983791), 0, StringTable5.GetResourceId(983765), 0, cells(1), 0, cells(2), 0, cells(3), 0, cells(4), 0, cells(5), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1347954), 0, headers2(1), 0, headers2(2), 0, headers2(3), 0, headers2(4), 0, headers2(5), 0, layout)
                            ReportWriter.SetScrollDirections(layout, 0, 0)
                            pageStarted = 1
                        End If
                        ' Cells are laid out as in section 3: index, N(0) and results(4,index) in
                        ' cells 1 to 3, then one AlphaTrial value per active test from cells(5).
                        ReDim cells(20)
                        cells(1) = index
                        cells(2) = FormattingHelpers.FormatNumeric(simResults(index).N(0), AppGlobals.LabelsB(0))
                        cells(3) = FormattingHelpers.FormatNumeric(results(4, index), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cellIndex = 4
                        For testIndex = 0 To sim.NumTests - 1
                            If sim.TestActive(testIndex) Then
                                cellIndex += 1
                                cells(cellIndex) = FormattingHelpers.FormatNumeric(betaHold(index).Hold.AlphaTrial(testIndex, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                            End If
                        Next testIndex
                        ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)
                        If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
                            pageStarted = 0
                        End If
                    Next index
                    WriteReportSection(-1, index, results, betaHold, descriptions, sim, simResults, dataX, dataY, groupsA, groupsB, rulers, cells, layout)
                    ReportWriter.WriteEmptyRow(layout)
                Case 5
                    'define test
                    descriptions(index) = StringTable5.GetResourceId(1347963)
                    descriptions(index) &= StringTable5.GetResourceId(1348177)
                    descriptions(index) &= StringTable5.GetResourceId(1348377)
                    descriptions(index) &= StringTable5.GetResourceId(1258491)
                    descriptions(index) &= StringTable5.GetResourceId(1258673)
                    descriptions(index) &= StringTable5.GetResourceId(1258847)
                    ' ratio is the average size per group. N(0) = 60 with NGroups = 3 gives 20,
                    ' formatted with LabelsB(1).
                    ratio = simResults(index).N(0) / sim.NGroups
                    summary = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(1))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(984859), summary, StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1167717), CStr(sim.NGroups), StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1167733), CStr(simResults(index).N(0)), StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1048488), sim.H0Dist, StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1048497), sim.H1Dist, StringTable5.GetResourceId(984866))
                    ' power0 and powerAll come from simResults(index).H for test sim.TestType, at
                    ' columns 0 and Iterations+1, the same two columns section 3 prints. CStr
                    ' inserts them without the report formatting.
                    power0 = simResults(index).H.PowerTrial(sim.TestType, 0)
                    powerAll = simResults(index).H.PowerTrial(sim.TestType, sim.Con.Iterations + 1)
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(988278), CStr(power0), StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1167708), CStr(powerAll), StringTable5.GetResourceId(984866))
                    ' cells(4), cells(5) and cells(8) are read from the cells array the caller
                    ' passed in. What they insert depends on what was last stored there.
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(321874), cells(4), StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1247304), cells(5), StringTable5.GetResourceId(984866))
                    summary = FormattingHelpers.FormatNumeric(dataX(0).Sm, AppGlobals.LabelsB(sim.DecimalMeans))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1200926), summary, StringTable5.GetResourceId(984866))
                    summary = FormattingHelpers.FormatNumeric(dataY(0).Sm, AppGlobals.LabelsB(sim.DecimalMeans))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1190784), summary, StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(1048525), CStr(dataY(1).NCnt), StringTable5.GetResourceId(984866))
                    descriptions(index) = FormattingHelpers.ReplaceWithFallback(descriptions(index), StringTable5.GetResourceId(988285), cells(8), StringTable5.GetResourceId(984866))
                    ' summary still holds the formatted dataY(0).Sm from two statements earlier,
                    ' so this placeholder receives that same value. ReplaceWithCompareMode is
                    ' called with 0 as its first argument here and below.
                    descriptions(index) = FormattingHelpers.ReplaceWithCompareMode(0, descriptions(index), StringTable5.GetResourceId(322349), summary)
                    descriptions(index) = FormattingHelpers.ReplaceWithCompareMode(0, descriptions(index), StringTable5.GetResourceId(985016), sim.Test)
                    ' When parameters are in use, a list of parameter names with their values is
                    ' built from sim.Used. When none are used, the placeholder is replaced with an
                    ' empty string.
                    If sim.NumUsed > 0 Then
                        summary = StringTable5.GetResourceId(1258942)
                        Select Case selectMode
                            Case 2
                                For cellIndex = 1 To sim.NumUsed
                                    part = Mid(dataY(1).P.Parms, sim.Used(cellIndex), 1)
                                    If part = StringTable5.GetResourceId(310747) Then part = StringTable5.GetResourceId(1046712)
                                    If part = StringTable5.GetResourceId(320579) Then part = StringTable5.GetResourceId(1046717)
                                    summary = summary & part & StringTable5.GetResourceId(1065817) & FormattingHelpers.FormatNumeric(simResults(index).X(sim.Used(cellIndex)), AppGlobals.LabelsB(sim.DecimalMeans))
                                    If cellIndex < sim.NumUsed Then summary = summary & StringTable5.GetResourceId(1059231)
                                Next cellIndex
                            Case Else
                                For cellIndex = 1 To sim.NumUsed
                                    ' Used(cellIndex) is a 1-based position in dataY(1).P.Parms.
                                    ' The single character at that position names the parameter,
                                    ' and two specific characters are swapped for other resource
                                    ' labels before the value is appended after resource 1065817.
                                    part = Mid(dataY(1).P.Parms, sim.Used(cellIndex), 1)
                                    If part = StringTable5.GetResourceId(310747) Then part = StringTable5.GetResourceId(1046712)
                                    If part = StringTable5.GetResourceId(320579) Then part = StringTable5.GetResourceId(1046717)
                                    part = part & StringTable5.GetResourceId(1065817) & FormattingHelpers.FormatNumeric(simResults(index).X(sim.Used(cellIndex)), AppGlobals.LabelsB(sim.DecimalMeans))
                                    ' The first part starts the text, a middle part is preceded by
                                    ' resource 318269, and the last part by resource 1167677.
                                    ' Three parts a, b, c give a, 318269, b, 1167677, c. Two parts
                                    ' give a, 1167677, b. A single part stands alone.
                                    If cellIndex = 1 Then
                                        summary = part
                                    ElseIf cellIndex = sim.NumUsed Then
                                        summary &= StringTable5.GetResourceId(1167677) & part
                                    Else
                                        summary &= StringTable5.GetResourceId(318269) & part
                                    End If
                                Next cellIndex
                        End Select
                        ' The joined list is wrapped between resource 1258942 and resource 136506
                        ' before it replaces the placeholder.
                        summary = StringTable5.GetResourceId(1258942) & summary & StringTable5.GetResourceId(136506)
                        descriptions(index) = FormattingHelpers.ReplaceWithCompareMode(0, descriptions(index), StringTable5.GetResourceId(1259035), summary)
                    Else
                        descriptions(index) = FormattingHelpers.ReplaceWithCompareMode(0, descriptions(index), StringTable5.GetResourceId(1259035), "")
                    End If
                Case 6
                    ' Writes per-group detail tables, one page per result index. pageStarted is
                    ' cleared at the top of each index, so each index opens with its own heading.
                    ' Pass 0 lists groupsA, and pass 1 lists groupsB over the same blocks of
                    ' groups.
                    layout.SectionStarted = 1
                    'rulere
                    defsShown = 0
                    For index = 1 To sim.NumJs
                        pageStarted = 0
                        pass = 0
                        Do
                            groupStart = 1
                            groupIndex = 1
                            Do
                                ' Each positive Grps entry is a block of consecutive groups. The
                                ' start advances by the size of the preceding entry, also past an
                                ' entry of 0. Grps(0) is the offset before the first block.
                                ' Example: Grps(0)=0, Grps(1)=2, Grps(2)=3 gives groups 1-2 and
                                ' then 3-5.
                                groupStart = groupStart + sim.Grps(groupIndex - 1)
                                ' A block size of 0 adds no row. groupIndex runs from 1 to 9, so
                                ' Grps(0) to Grps(9) are read and at most nine blocks appear per
                                ' pass.
                                If sim.Grps(groupIndex) > 0 Then
                                    groupEnd = groupStart + sim.Grps(groupIndex) - 1
                                    If pageStarted = 0 Then
                                        'Set ruler
                                        AppGlobals.ProcessData.Increment = 8 + sim.NGroups + ((sim.ShowDefs) * (12))
                                        ReportWriter.ApplyTabStops(rulers(1), layout)
                                        layout.Ruler = rulers(1)
                                        layout.PageTitle.Line2a = sim.RptTitle
                                        savedLeft = AppGlobals.MarginLeft
                                        savedTop = AppGlobals.MarginTop
                                        AppGlobals.MarginLeft = 0
                                        AppGlobals.MarginTop = 0
                                        ReportWriter.WriteReport(layout)
                                        AppGlobals.MarginTop = savedTop
                                        AppGlobals.MarginLeft = savedLeft
                                        ReportWriter.ApplyTabStops(rulers(1), layout)
                                        ReportWriter.SetScrollDirections(layout, 1, 1)
                                        ' The heading names the index, then results(4,index)
                                        ' followed by the used parameter values joined with
                                        ' resource 318269, then the test name.
                                        ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1348695) & index, StringTable5.GetResourceId(1348778), 0, layout)
                                        lineText = StringTable5.GetResourceId(1348821) & FormattingHelpers.FormatNumeric(results(4, index), AppGlobals.LabelsB(sim.DecimalRptProbs)) & StringTable5.GetResourceId(318269)
                                        summary = ""
                                        For cellIndex = 1 To sim.NumUsed
                                            part = Mid(dataY(1).P.Parms, sim.Used(cellIndex), 1)
                                            If part = StringTable5.GetResourceId(310747) Then part = StringTable5.GetResourceId(1046712)
                                            If part = StringTable5.GetResourceId(320579) Then part = StringTable5.GetResourceId(1046717)
                                            summary = summary & part & StringTable5.GetResourceId(1065817) & FormattingHelpers.FormatNumeric(simResults(index).X(sim.Used(cellIndex)), AppGlobals.LabelsB(sim.DecimalMeans))
                                            If cellIndex < sim.NumUsed Then summary = summary & StringTable5.GetResourceId(318269)
                                        Next cellIndex
                                        lineText = lineText & summary
                                        ReportWriter.AppendText(lineText, 0, layout)
                                        lineText = ""
                                        ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & sim.Test, 0, layout)
                                        ReportWriter.SetScrollDirections(layout, 1, 1)
                                        ReportWriter.WriteEmptyRow(layout)
                                        ' Ruler 3 gets 11 stop positions followed by 11 flags.
                                        ' Each data row written on it fills seven cells.
                                        ReportWriter.SetRulerTabsTen(rulers(3), 11, 0.5R, 1, 1.6R, 2.8R, 3.6R, 4.2R, 4.4R, 6, 6.8R, 7.2R, 7.8R, 1, 0, 0, 1, 1, 1, 0, 1, 1, 1, 1)
                                        ReportWriter.ApplyTabStops(rulers(3), layout)
                                        ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1348879), 0, "", 0, StringTable5.GetResourceId(1192012), 0, "", 0, StringTable5.GetResourceId(1192012), 0, StringTable5.GetResourceId(1263681), 0, StringTable5.GetResourceId(143647), 0, layout)
                                        ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1046852), 0, StringTable5.GetResourceId(47319), 0, StringTable5.GetResourceId(58953), 0, StringTable5.GetResourceId(1348890), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1260823), 0, StringTable5.GetResourceId(1171648), 0, layout)
                                        ReportWriter.SetScrollDirections(layout, 0, 0)
                                        pageStarted = 1
                                    End If
                                    ReDim cells(16)
                                    ' A block of one group shows its number and label. A longer
                                    ' block shows start and end separated by resource 265974 for
                                    ' both. For example, a Grps entry of 3 starting at group 3
                                    ' prints 3, the separator, and 5.
                                    If sim.Grps(groupIndex) = 1 Then
                                        cells(2) = FormattingHelpers.FormatNumeric(groupStart, AppGlobals.LabelsB(0))
                                        cells(3) = groupsA(groupStart, index).Label
                                    Else
                                        cells(2) = FormattingHelpers.FormatNumeric(groupStart, AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(265974) & FormattingHelpers.FormatNumeric(groupEnd, AppGlobals.LabelsB(0))
                                        cells(3) = groupsA(groupStart, index).Label & StringTable5.GetResourceId(265974) & groupsA(groupEnd, index).Label
                                    End If
                                    ' cells(4) pairs the first group's size, N(groupStart), with
                                    ' the total N(0), joined by resource 78944.
                                    cells(4) = FormattingHelpers.FormatNumeric(simResults(index).N(groupStart), AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78944) & FormattingHelpers.FormatNumeric(simResults(index).N(0), AppGlobals.LabelsB(0))
                                    If pass = 0 Then
                                        cells(1) = StringTable5.GetResourceId(1134835)
                                        ' The mean and Mdl2 come from the block's first group
                                        ' only. The SD column is the plain average of SdT across
                                        ' the whole block: SdT values of 2, 3 and 4 for groups 3
                                        ' to 5 print 3. count is at least 1 because groupEnd is
                                        ' never below groupStart when the block size is positive.
                                        cells(5) = FormattingHelpers.FormatNumeric(groupsA(groupStart, index).Mean, AppGlobals.LabelsB(sim.DecimalMeans))
                                        sdTotal = 0
                                        count = 0
                                        For k = groupStart To groupEnd
                                            count = count + 1
                                            sdTotal = sdTotal + groupsA(k, index).SdT
                                        Next k
                                        cells(6) = FormattingHelpers.FormatNumeric(sdTotal / count, AppGlobals.LabelsB(sim.DecimalMeans))
                                        cells(7) = groupsA(groupStart, index).Mdl2
                                    Else
                                        cells(1) = StringTable5.GetResourceId(1134840)
                                        cells(5) = FormattingHelpers.FormatNumeric(groupsB(groupStart, index).Mean, AppGlobals.LabelsB(sim.DecimalMeans))
                                        sdTotal = 0
                                        count = 0
                                        For k = groupStart To groupEnd
                                            count = count + 1
                                            sdTotal = sdTotal + groupsB(k, index).SdT
                                        Next k
                                        cells(6) = FormattingHelpers.FormatNumeric(sdTotal / count, AppGlobals.LabelsB(sim.DecimalMeans))
                                        cells(7) = groupsB(groupStart, index).Mdl2
                                    End If
                                    ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, layout)
                                    ' A total row follows the block whose end equals NGroups
                                    ' exactly. It takes Sm and SdT from element 0 of groupsA or
                                    ' groupsB for this index. If no block ends at NGroups, no
                                    ' total row is written.
                                    If groupEnd = sim.NGroups Then
                                        ReDim cells(16)
                                        If pass = 0 Then
                                            cells(1) = StringTable5.GetResourceId(1134835)
                                            cells(2) = StringTable5.GetResourceId(1260837)
                                            cells(5) = StringTable5.GetResourceId(1348897) & FormattingHelpers.FormatNumeric(groupsA(0, index).Sm, AppGlobals.LabelsB(sim.DecimalMeans))
                                            cells(6) = FormattingHelpers.FormatNumeric(groupsA(0, index).SdT, AppGlobals.LabelsB(sim.DecimalMeans))
                                        Else
                                            cells(1) = StringTable5.GetResourceId(1134840)
                                            cells(2) = StringTable5.GetResourceId(1260837)
                                            cells(5) = StringTable5.GetResourceId(1348897) & FormattingHelpers.FormatNumeric(groupsB(0, index).Sm, AppGlobals.LabelsB(sim.DecimalMeans))
                                            cells(6) = FormattingHelpers.FormatNumeric(groupsB(0, index).SdT, AppGlobals.LabelsB(sim.DecimalMeans))
                                        End If
                                        ' After the ReDim, cells 3, 4 and 7 are empty, so those
                                        ' columns stay blank on the total row.
                                        ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, layout)
                                    End If
                                    ' The overflow check runs after each block. A page break
                                    ' therefore lands between blocks, and the next block redraws
                                    ' the heading.
                                    If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
                                        pageStarted = 0
                                    End If
                                End If
                                groupIndex = groupIndex + 1
                            Loop Until groupIndex > 9
                            ReportWriter.WriteEmptyRow(layout)
                            ' pageStarted is not cleared between passes, so the groupsB pass
                            ' continues under the same heading unless the page overflowed during
                            ' pass 0.
                            pass = pass + 1
                        Loop Until pass > 1
                        ' The eight definition lines, 0 to 7, follow the first index's tables
                        ' only. defsShown keeps later indexes from repeating them within this
                        ' call.
                        If (((sim.ShowDefs)) And (defsShown = 0)) Then
                            layout.SectionStarted = 1
                            defsShown = 1
                            lineCount = 7
                            ReDim lines(lineCount)
                            lines(0) = StringTable5.GetResourceId(1348904)
                            lines(1) = StringTable5.GetResourceId(1348971)
                            lines(2) = StringTable5.GetResourceId(1349117)
                            lines(3) = StringTable5.GetResourceId(1349291)
                            lines(4) = StringTable5.GetResourceId(1349447)
                            lines(5) = StringTable5.GetResourceId(1349583)
                            lines(6) = StringTable5.GetResourceId(1349741)
                            lines(7) = StringTable5.GetResourceId(1349899)
                            wrapWidth = 110
                            ChartHelpers.WrapTextLines(wrapWidth, lineCount, lines, layout)
                            ReportWriter.WriteEmptyRow(layout)
                        End If
                    Next index
                Case 18
                    'Spread
                    savedLeft = AppGlobals.MarginLeft
                    savedTop = AppGlobals.MarginTop
                    AppGlobals.MarginLeft = 0
                    AppGlobals.MarginTop = 0
                    'get matrix print type
                    'rulere
                    For index = 1 To sim.NumJs
                        'Set ruler
                        AppGlobals.ProcessData.Increment = 12 + sim.NGroups
                        ' The print settings are created again for each index, and the fields
                        ' below are then set from the page title, the probability format and
                        ' PageLimit.
                        MatrixOps.CreatePrintSettings(printSettings)
                        printSettings.Page = layout.PageTitle
                        printSettings.SectionTitle = StringTable5.GetResourceId(1350089) & index
                        printSettings.Footer1 = StringTable5.GetResourceId(1350214)
                        printSettings.Footer2 = StringTable5.GetResourceId(1350402)
                        printSettings.Dbl = doubleSpacing
                        ' All seven column formats use the probability decimals, though NumColumns
                        ' limits the data to two columns.
                        For columnIndex = 1 To 7
                            printSettings.ColFormat(columnIndex) = AppGlobals.LabelsB(sim.DecimalRptProbs)
                        Next columnIndex
                        printSettings.NumHeaders = 1
                        printSettings.BoldHeaders = -1
                        printSettings.UnderlineHeaders = -1
                        printSettings.MatFormat = 1
                        printSettings.CornerText1 = StringTable5.GetResourceId(1350590)
                        printSettings.NumRows = sim.Con.Iterations
                        printSettings.NumColumns = 2
                        printSettings.MaxRows = AppGlobals.ProcessData.PageLimit
                        printSettings.MaxColumns = 7
                        printSettings.FixedColumn = 0
                        ' Ruler 3 gets 9 stop positions and 9 flags and serves as both the label
                        ' ruler and the data ruler.
                        ReportWriter.SetRulerTabsEight(rulers(3), 9, 0.5R, 1.7R, 2.7R, 3.7R, 3.9R, 4.7R, 5.5R, 6.3R, 7.1R, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                        printSettings.LabelRuler = rulers(3)
                        printSettings.DataRuler = rulers(3)
                        'row labels
                        ReDim groupLabels(sim.Con.Iterations)
                        'column labels 1
                        ReDim labelSet1(2)
                        labelSet1(1) = StringTable5.GetResourceId(1104439)
                        labelSet1(2) = StringTable5.GetResourceId(326675)
                        'column labels 2
                        ReDim labelSet2(2)
                        labelSet2(1) = StringTable5.GetResourceId(1104439)
                        labelSet2(2) = StringTable5.GetResourceId(326675)
                        'this set of matrix values
                        ReDim matrix(sim.Con.Iterations, 2)
                        ' groupEnd is reused here as the row counter. Row i is labeled with
                        ' resource 1350609 followed by i.
                        For groupEnd = 1 To sim.Con.Iterations
                            groupLabels(groupEnd) = StringTable5.GetResourceId(1350609) & groupEnd
                        Next groupEnd
                        'fill in matrix values
                        For groupEnd = 1 To sim.Con.Iterations
                            ' Row i of the matrix reads column i of AlphaTrial and PowerTrial.
                            ' Column 0 and column Iterations+1 are shown by other sections.
                            matrix(groupEnd, 2) = simResults(index).H.PowerTrial(sim.TestType, groupEnd)
                            matrix(groupEnd, 1) = simResults(index).H.AlphaTrial(sim.TestType, groupEnd)
                        Next groupEnd
                        ' groupLabels holds the row labels, and the two header sets carry the same
                        ' two column labels.
                        MatrixOps.PrintMatrixPages(1, printSettings, matrix, groupLabels, labelSet1, labelSet2, layout)
                    Next index
                    AppGlobals.MarginTop = savedTop
                    AppGlobals.MarginLeft = savedLeft
                Case 8 'POWER OF TEST(B)

                    ' Prints the coefficient matrix sim.Con.Values once, with one row per contrast
                    ' and one column per group. The index loop runs only for 1, so the column
                    ' labels come from groupsB(k, 1).
                    savedLeft = AppGlobals.MarginLeft
                    savedTop = AppGlobals.MarginTop
                    AppGlobals.MarginLeft = 0
                    AppGlobals.MarginTop = 0
                    For index = 1 To 1
                        ' Here Increment follows the number of contrast rows, not the number of
                        ' groups.
                        AppGlobals.ProcessData.Increment = 12 + sim.Con.Iterations

                        MatrixOps.CreatePrintSettings(printSettings)
                        printSettings.Page = layout.PageTitle
                        printSettings.SectionTitle = StringTable5.GetResourceId(1350616)
                        printSettings.Footer1 = StringTable5.GetResourceId(1350675)
                        printSettings.Footer2 = StringTable5.GetResourceId(1350835)
                        printSettings.Dbl = doubleSpacing
                        For columnIndex = 1 To 7
                            printSettings.ColFormat(columnIndex) = AppGlobals.LabelsB(sim.DecimalMeans)
                        Next columnIndex
                        printSettings.NumHeaders = 2
                        printSettings.BoldHeaders = -1
                        printSettings.UnderlineHeaders = -1
                        printSettings.MatFormat = 1
                        printSettings.CornerText2 = StringTable5.GetResourceId(1350590)
                        printSettings.CornerText1 = ""
                        printSettings.NumRows = sim.Con.Iterations
                        ' NumColumns matches the k loop below. Values are copied from
                        ' sim.Con.Values rows 1..Iterations and columns 1..NGroups, so Con must
                        ' have at least that shape.
                        printSettings.NumColumns = sim.NGroups
                        printSettings.MaxRows = AppGlobals.ProcessData.PageLimit
                        printSettings.MaxColumns = 7
                        printSettings.FixedColumn = 0
                        printSettings.ColumnHeading = ""
                        printSettings.FixedColumnLabel1 = StringTable5.GetResourceId(1192040)
                        printSettings.FixedColumnFormat = AppGlobals.LabelsB(sim.DecimalMeans)
                        ReportWriter.SetRulerTabsEight(rulers(3), 9, 0.5R, 1.5R, 2.3R, 3.1R, 3.9R, 4.7R, 5.5R, 6.3R, 7.1R, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                        printSettings.LabelRuler = rulers(3)
                        printSettings.DataRuler = rulers(3)
                        'column labels 1
                        ReDim groupLabels(sim.NGroups)
                        'column labels 2
                        ReDim labelSet2(sim.NGroups)
                        'this set of matrix values
                        ReDim labelSet1(sim.Con.Iterations)
                        ' The matrix is sized one row beyond Iterations, but only rows
                        ' 1..Iterations are filled, and NumRows says Iterations.
                        ReDim matrix(sim.Con.Iterations + 1, sim.NGroups)
                        'fill in matrix values
                        For groupEnd = 1 To sim.Con.Iterations
                            labelSet1(groupEnd) = StringTable5.GetResourceId(1350609) & groupEnd
                            For k = 1 To sim.NGroups
                                matrix(groupEnd, k) = sim.Con.Values(groupEnd, k)
                                groupLabels(k) = groupsB(k, index).Label
                            Next k
                        Next groupEnd
                        ' Only the first entry of labelSet2 gets text. In this call labelSet1 is
                        ' the array right after the matrix, so the row labels sit in the same
                        ' argument position as groupLabels in section 18.
                        labelSet2(1) = StringTable5.GetResourceId(47319)
                        MatrixOps.PrintMatrixPages(0, printSettings, matrix, labelSet1, labelSet2, groupLabels, layout)
                    Next index
                    AppGlobals.MarginTop = savedTop
                    AppGlobals.MarginLeft = savedLeft
                Case 9 'POWER OF TEST(B)
                    ' Writes only the heading block of a table: the page title, the group and test
                    ' lines, and four heading rows on a 15-stop ruler. This section writes no data
                    ' rows. Increment adds NGroups times ShowCI to the usual terms.
                    layout.SectionStarted = 1
                    'rulere
                    AppGlobals.ProcessData.Increment = 8 + sim.NGroups + ((sim.ShowDefs)) * 12 + (sim.NGroups * sim.ShowCI)
                    ReportWriter.ApplyTabStops(rulers(1), layout)
                    layout.Ruler = rulers(1)
                    layout.PageTitle.Line2a = sim.RptTitle
                    savedLeft = AppGlobals.MarginLeft
                    savedTop = AppGlobals.MarginTop
                    AppGlobals.MarginLeft = 0
                    AppGlobals.MarginTop = 0
                    ReportWriter.WriteReport(layout)
                    AppGlobals.MarginTop = savedTop
                    AppGlobals.MarginLeft = savedLeft
                    ReportWriter.ApplyTabStops(rulers(1), layout)
                    ReportWriter.SetScrollDirections(layout, 1, 1)
                    'grp defi
                    ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1350960) & sim.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1351106), 0, layout)
                    ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & sim.Test, 0, layout)
                    ReportWriter.SetScrollDirections(layout, 0, 0)
                    ReportWriter.WriteEmptyRow(layout)
                    ReportWriter.SetRulerLayoutFull(rulers(2), 15, 0.5R, 1.3R, 1.8R, 2.3R, 2.8R, 3.3R, 3.8R, 4.3R, 4.8R, 5.3R, 5.8R, 6.3R, 6.8R, 7.3R, 7.8R, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                    ReportWriter.ApplyTabStops(rulers(2), layout)
                    ReportWriter.SetScrollDirections(layout, 1, 1)
                    ReDim headers2(16)
                    ' For each used parameter, headers2 takes the character of dataY(1).P.Parms at
                    ' position Used(cellIndex), for positions 1 to 6. Any other position leaves
                    ' the entry empty. The same two character swaps as in section 5 follow.
                    For cellIndex = 1 To sim.NumUsed
                        Select Case sim.Used(cellIndex)
                            Case 1
                                headers2(cellIndex) = Mid(dataY(1).P.Parms, 1, 1)
                            Case 2
                                headers2(cellIndex) = Mid(dataY(1).P.Parms, 2, 1)
                            Case 3
                                headers2(cellIndex) = Mid(dataY(1).P.Parms, 3, 1)
                            Case 4
                                headers2(cellIndex) = Mid(dataY(1).P.Parms, 4, 1)
                            Case 5
                                headers2(cellIndex) = Mid(dataY(1).P.Parms, 5, 1)
                            Case 6
                                headers2(cellIndex) = Mid(dataY(1).P.Parms, 6, 1)
                        End Select
                        If headers2(cellIndex) = StringTable5.GetResourceId(310747) Then headers2(cellIndex) = StringTable5.GetResourceId(1046712)
                        If headers2(cellIndex) = StringTable5.GetResourceId(320579) Then headers2(cellIndex) = StringTable5.GetResourceId(1046717)
                    Next cellIndex
                    ReportWriter.InvokeLateCall("", 0, "", 0, StringTable5.GetResourceId(1192012), 0, StringTable5.GetResourceId(1107922), 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
                    ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351151), 0, StringTable5.GetResourceId(1351160), 0, StringTable5.GetResourceId(1351160), 0, StringTable5.GetResourceId(1351171), 0, StringTable5.GetResourceId(1257716), 0, StringTable5.GetResourceId(1257716), 0, "", 0, "", 0, "", 0, layout)
                    ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(290210), 0, StringTable5.GetResourceId(983778), 0, StringTable5.GetResourceId(983765), 0, "", 0, layout)
                    ' The last heading row carries up to six parameter columns, headers2(1) to
                    ' headers2(6), after the nine fixed headings.
                    ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1189526), 0, StringTable5.GetResourceId(320582), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1257744), 0, StringTable5.GetResourceId(1257755), 0, StringTable5.GetResourceId(1351191), 0, StringTable5.GetResourceId(1351191), 0, headers2(1), 0, headers2(2), 0, headers2(3), 0, headers2(4), 0, headers2(5), 0, headers2(6), 0, layout)
                    ReportWriter.SetScrollDirections(layout, 0, 0)
                Case 10 'POWER OF TEST(B)
                    ' Writes a power table with agreement counts, one row per result index. It
                    ' uses the same page-break logic as section 3 on a 15-stop ruler with a
                    ' six-row heading.
                    layout.SectionStarted = 1
                    'rulere
                    pageStarted = 0
                    For index = 1 To sim.NumJs
                        If pageStarted = 0 Then
                            'Set ruler
                            AppGlobals.ProcessData.Increment = 12 + sim.NGroups + ((sim.ShowDefs) * (12))
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            layout.Ruler = rulers(1)
                            layout.PageTitle.Line2a = sim.RptTitle
                            savedLeft = AppGlobals.MarginLeft
                            savedTop = AppGlobals.MarginTop
                            AppGlobals.MarginLeft = 0
                            AppGlobals.MarginTop = 0
                            ReportWriter.WriteReport(layout)
                            AppGlobals.MarginTop = savedTop
                            AppGlobals.MarginLeft = savedLeft
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            ReportWriter.SetScrollDirections(layout, 1, 1)
                            'grp defi
                            ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1351202) & sim.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1351301), 0, layout)
                            ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & sim.Test, 0, layout)
                            ReportWriter.SetScrollDirections(layout, 0, 0)
                            ReportWriter.SetRulerLayoutFull(rulers(2), 15, 0.5R, 1.3R, 1.75R, 2.25R, 2.75R, 3.25R, 3.75R, 4.25R, 4.75R, 5.25R, 5.75R, 6.25R, 6.75R, 7.25R, 7.75R, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                            ReportWriter.ApplyTabStops(rulers(2), layout)
                            ReportWriter.SetScrollDirections(layout, 1, 1)
                            ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1351354), 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1261369), 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(70503), 0, "", 0, StringTable5.GetResourceId(1351378), 0, StringTable5.GetResourceId(1351387), 0, StringTable5.GetResourceId(1351400), 0, StringTable5.GetResourceId(1351415), 0, StringTable5.GetResourceId(1260837), 0, StringTable5.GetResourceId(1180457), 0, "", 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351428), 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(1351365), 0, "", 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351448), 0, StringTable5.GetResourceId(1351448), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1351459), 0, StringTable5.GetResourceId(1351466), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1351448), 0, StringTable5.GetResourceId(1351473), 0, StringTable5.GetResourceId(1351473), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351180), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351493), 0, StringTable5.GetResourceId(1351502), 0, StringTable5.GetResourceId(1351511), 0, StringTable5.GetResourceId(1351400), 0, StringTable5.GetResourceId(1351415), 0, StringTable5.GetResourceId(1351378), 0, StringTable5.GetResourceId(1351448), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, layout)
                            ReportWriter.SetScrollDirections(layout, 0, 0)
                            pageStarted = 1
                        End If
                        ReDim cells(20)
                        cells(1) = FormattingHelpers.FormatNumeric(index, AppGlobals.LabelsB(0))
                        failed = 0
                        passed = 0
                        ' A Status(i) of 1 counts as passed, and any other value counts as failed,
                        ' over contrast rows 1..Iterations. The cell shows failed, resource 78944,
                        ' then passed. For example, five rows with one status other than 1 print 1
                        ' and 4.
                        current = index
                        For groupEnd = 1 To sim.Con.Iterations
                            If simResults(current).H.Status(groupEnd) = 1 Then
                                passed = passed + 1
                            Else

                                failed = failed + 1
                            End If
                        Next groupEnd
                        cells(2) = FormattingHelpers.FormatNumeric(failed, AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78944) & FormattingHelpers.FormatNumeric(passed, AppGlobals.LabelsB(0))
                        current = index
                        testType = sim.TestType

                        ' These two shares divide by Pairs(3) directly. Like the rates below,
                        ' a zero denominator prints 0.
                        cells(3) = FormattingHelpers.FormatNumeric(If(simResults(current).H.Sim.Pwr(testType).Pairs(3) <> 0, simResults(current).H.Sim.Pwr(testType).Cnt(0, 1) / simResults(current).H.Sim.Pwr(testType).Pairs(3), 0), AppGlobals.LabelsB(2))
                        cells(4) = FormattingHelpers.FormatNumeric(If(simResults(current).H.Sim.Pwr(testType).Pairs(3) <> 0, simResults(current).H.Sim.Pwr(testType).Cnt(1, 0) / simResults(current).H.Sim.Pwr(testType).Pairs(3), 0), AppGlobals.LabelsB(2))
                        ' Cnt is read as a 2x2 table Cnt(r, c). Example: Cnt(0,0)=50, Cnt(0,1)=10,
                        ' Cnt(1,0)=5 and Cnt(1,1)=35 give row totals of 60 and 40, column totals
                        ' of 55 and 45, and totalPairs of 100.
                        rowTotal0 = simResults(current).H.Sim.Pwr(testType).Cnt(0, 0) + simResults(current).H.Sim.Pwr(testType).Cnt(0, 1)
                        rowTotal1 = simResults(current).H.Sim.Pwr(testType).Cnt(1, 0) + simResults(current).H.Sim.Pwr(testType).Cnt(1, 1)
                        colTotal1 = simResults(current).H.Sim.Pwr(testType).Cnt(0, 1) + simResults(current).H.Sim.Pwr(testType).Cnt(1, 1)
                        colTotal0 = simResults(current).H.Sim.Pwr(testType).Cnt(0, 0) + simResults(current).H.Sim.Pwr(testType).Cnt(1, 0)
                        totalPairs = rowTotal0 + rowTotal1
                        ' cells(5) is the off-diagonal share, (Cnt(1,0)+Cnt(0,1))/totalPairs. With
                        ' the example that is 15/100 = 0.15. Each rate below checks its own
                        ' denominator and prints 0 when it is not positive.
                        If totalPairs > 0 Then
                            rate = (simResults(current).H.Sim.Pwr(testType).Cnt(1, 0) + simResults(current).H.Sim.Pwr(testType).Cnt(0, 1)) / totalPairs
                        Else
                            rate = 0
                        End If
                        cells(5) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        ' cells(6) is Cnt(0,1) over row total 0, which is 10/60 ≈ 0.167 in the
                        ' example. cells(7), in the next block, is Cnt(1,0) over row total 1,
                        ' which is 5/40 = 0.125.
                        If rowTotal0 > 0 Then
                            rate = simResults(current).H.Sim.Pwr(testType).Cnt(0, 1) / rowTotal0
                        Else
                            rate = 0
                        End If
                        cells(6) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        If rowTotal1 > 0 Then
                            rate = simResults(current).H.Sim.Pwr(testType).Cnt(1, 0) / rowTotal1
                        Else
                            rate = 0
                        End If
                        cells(7) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        ' cells(8) is Cnt(0,1) over column total 1, which is 10/45 ≈ 0.222 in the
                        ' example. cells(9), next, is Cnt(1,0) over column total 0, which is 5/55
                        ' ≈ 0.091.
                        If colTotal1 > 0 Then
                            rate = simResults(current).H.Sim.Pwr(testType).Cnt(0, 1) / colTotal1
                        Else
                            rate = 0
                        End If
                        cells(8) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        If colTotal0 > 0 Then
                            rate = simResults(current).H.Sim.Pwr(testType).Cnt(1, 0) / colTotal0
                        Else
                            rate = 0
                        End If
                        cells(9) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        ' cells(11) takes Pairs(0) and cells(10) takes Pairs(1), each divided by
                        ' Pairs(3). The data row writes cells(10) before cells(11).
                        If simResults(current).H.Sim.Pwr(testType).Pairs(3) > 0 Then
                            rate = simResults(current).H.Sim.Pwr(testType).Pairs(0) / simResults(current).H.Sim.Pwr(testType).Pairs(3)
                            cells(11) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                            rate = simResults(current).H.Sim.Pwr(testType).Pairs(1) / simResults(current).H.Sim.Pwr(testType).Pairs(3)
                            cells(10) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        Else
                            rate = 0
                            cells(11) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                            cells(10) = FormattingHelpers.FormatNumeric(rate, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        End If
                        current = index
                        count = 0
                        total = 0
                        ' maxValue starts at -1 and minValue at 2, below and above any
                        ' probability, so the first counted rate replaces both. Rates equal to
                        ' -1.7E+308 are left out. Example: the rates 0.8, -1.7E+308 and 0.9 give
                        ' count 2, mean 0.85, min 0.8 and max 0.9.
                        maxValue = -1
                        minValue = 2
                        For groupEnd = 1 To sim.Con.Iterations
                            rate = simResults(current).H.PowerTrial(sim.TestType, groupEnd)
                            If rate <> -1.7E+308R Then
                                count = count + 1
                                total = total + rate
                                If rate > maxValue Then maxValue = rate
                                If rate < minValue Then minValue = rate
                            End If
                        Next groupEnd
                        ' When no rate was counted, all three cells get -1.7E+308 instead of the
                        ' starting bounds. The same marker value then goes to FormatNumeric.
                        If count >= 1 Then
                            total = total / count
                        Else
                            total = -1.7E+308R
                            maxValue = -1.7E+308R
                            minValue = -1.7E+308R
                        End If
                        cells(12) = FormattingHelpers.FormatNumeric(total, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cells(13) = FormattingHelpers.FormatNumeric(minValue, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cells(14) = FormattingHelpers.FormatNumeric(maxValue, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)
                        If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
                            pageStarted = 0
                        End If
                    Next index
                    WriteReportSection(-1, index, results, betaHold, descriptions, sim, simResults, dataX, dataY, groupsA, groupsB, rulers, cells, layout)
                    ReportWriter.WriteEmptyRow(layout)
                    ' When ShowDefs is set, sixteen definition lines, 0 to 15, follow once after
                    ' all rows and the time line.
                    If sim.ShowDefs Then
                        layout.SectionStarted = 1

                        lineCount = 15
                        ReDim lines(lineCount)
                        lines(0) = StringTable5.GetResourceId(1351524)
                        lines(1) = StringTable5.GetResourceId(1351595)
                        lines(2) = StringTable5.GetResourceId(1351811)
                        lines(3) = StringTable5.GetResourceId(1351961)
                        lines(4) = StringTable5.GetResourceId(1352054)
                        lines(5) = StringTable5.GetResourceId(1352149)
                        lines(6) = StringTable5.GetResourceId(1352210)
                        lines(7) = StringTable5.GetResourceId(1352311)
                        lines(8) = StringTable5.GetResourceId(1352420)
                        lines(9) = StringTable5.GetResourceId(1352590)
                        lines(10) = StringTable5.GetResourceId(1352770)
                        lines(11) = StringTable5.GetResourceId(1352918)
                        lines(12) = StringTable5.GetResourceId(1353043)
                        lines(13) = StringTable5.GetResourceId(1353096)
                        lines(14) = StringTable5.GetResourceId(1353211)
                        lines(15) = StringTable5.GetResourceId(1353324)
                        wrapWidth = 110
                        ChartHelpers.WrapTextLines(wrapWidth, lineCount, lines, layout)
                        ReportWriter.WriteEmptyRow(layout)
                    End If
                Case 11 'POWER OF TEST(B)
                    ' Writes an alpha table, one row per result index, with the same page-break
                    ' logic on a 14-stop ruler and a six-row heading.
                    layout.SectionStarted = 1
                    'rulere
                    pageStarted = 0
                    For index = 1 To sim.NumJs
                        If pageStarted = 0 Then
                            'Set ruler
                            AppGlobals.ProcessData.Increment = 12 + sim.NGroups + ((sim.ShowDefs) * (12))
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            layout.Ruler = rulers(1)
                            layout.PageTitle.Line2a = sim.RptTitle
                            savedLeft = AppGlobals.MarginLeft
                            savedTop = AppGlobals.MarginTop
                            AppGlobals.MarginLeft = 0
                            AppGlobals.MarginTop = 0
                            ReportWriter.WriteReport(layout)
                            AppGlobals.MarginTop = savedTop
                            AppGlobals.MarginLeft = savedLeft
                            ReportWriter.ApplyTabStops(rulers(1), layout)
                            ReportWriter.SetScrollDirections(layout, 1, 1)
                            'grp defi
                            ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1353437) & sim.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1353536), 0, layout)
                            ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & sim.Test, 0, layout)
                            ReportWriter.SetScrollDirections(layout, 0, 0)
                            ReportWriter.SetRulerLayoutWide(rulers(2), 14, 0.5R, 1.3R, 1.8R, 2.3R, 2.8R, 3.4R, 4, 4.6R, 5.2R, 5.7R, 6.2R, 6.7R, 7.2R, 7.7R, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                            ReportWriter.ApplyTabStops(rulers(2), layout)
                            ReportWriter.SetScrollDirections(layout, 1, 1)
                            ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1261369), 0, "", 0, "", 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1353589), 0, "", 0, "", 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall("", 0, "", 0, StringTable5.GetResourceId(70503), 0, "", 0, StringTable5.GetResourceId(1353604), 0, "", 0, "", 0, "", 0, "", 0, layout)
                            ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1351511), 0, "", 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1351459), 0, StringTable5.GetResourceId(1351466), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1351378), 0, StringTable5.GetResourceId(1353604), 0, StringTable5.GetResourceId(1353604), 0, StringTable5.GetResourceId(1353617), 0, StringTable5.GetResourceId(983765), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351180), 0, layout)
                            ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(1351180), 0, StringTable5.GetResourceId(1351511), 0, StringTable5.GetResourceId(1351511), 0, StringTable5.GetResourceId(1347954), 0, StringTable5.GetResourceId(1347954), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(1104439), 0, layout)
                            ReportWriter.SetScrollDirections(layout, 0, 0)
                            pageStarted = 1
                        End If
                        ReDim cells(20)
                        cells(1) = FormattingHelpers.FormatNumeric(index, AppGlobals.LabelsB(0))
                        failed = 0
                        passed = 0
                        ' cells(2) shows NGroups-1. The failed variable is only reused to hold
                        ' that number.
                        failed = sim.NGroups - 1
                        cells(2) = FormattingHelpers.FormatNumeric(failed, AppGlobals.LabelsB(0))
                        current = index
                        testType = sim.TestType
                        ' cells(3) divides Cnt(1,1)+Cnt(0,1), the column 1 total, by Pairs(3).
                        ' cells(4) divides the same sum by the sum of all four Cnt entries. With
                        ' Cnt(0,0)=90, Cnt(0,1)=4, Cnt(1,0)=3 and Cnt(1,1)=3, cells(4) is 7/100 =
                        ' 0.07. Both print 0 on a zero denominator.
                        cells(3) = FormattingHelpers.FormatNumeric(If(simResults(current).H.Sim.Al(testType).Pairs(3) <> 0, (simResults(current).H.Sim.Al(testType).Cnt(1, 1) + simResults(current).H.Sim.Al(testType).Cnt(0, 1)) / simResults(current).H.Sim.Al(testType).Pairs(3), 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        totalPairs = simResults(current).H.Sim.Al(testType).Cnt(0, 0) + simResults(current).H.Sim.Al(testType).Cnt(0, 1) + simResults(current).H.Sim.Al(testType).Cnt(1, 0) + simResults(current).H.Sim.Al(testType).Cnt(1, 1)
                        cells(4) = FormattingHelpers.FormatNumeric(If(totalPairs <> 0, (simResults(current).H.Sim.Al(testType).Cnt(1, 1) + simResults(current).H.Sim.Al(testType).Cnt(0, 1)) / totalPairs, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        'Size
                        cells(5) = FormattingHelpers.FormatNumeric(simResults(index).H.AlphaTrial(sim.TestType, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cells(6) = FormattingHelpers.FormatNumeric(simResults(index).Alpha, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        current = index
                        count = 0
                        total = 0
                        maxValue = -1
                        minValue = 2
                        ' Mean, min and max of AlphaTrial over rows 1..Iterations use the same
                        ' bounds and the same skipping of -1.7E+308 as the power figures in
                        ' section 10.
                        For k = 1 To sim.Con.Iterations
                            rate = simResults(current).H.AlphaTrial(sim.TestType, k)
                            If rate <> -1.7E+308R Then
                                count = count + 1
                                total = total + rate
                                If rate > maxValue Then maxValue = rate
                                If rate < minValue Then minValue = rate
                            End If
                        Next k
                        If count >= 1 Then
                            total = total / count
                        Else
                            total = -1.7E+308R
                            maxValue = -1.7E+308R
                            minValue = -1.7E+308R
                        End If
                        cells(7) = FormattingHelpers.FormatNumeric(total, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cells(8) = FormattingHelpers.FormatNumeric(minValue, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        cells(9) = FormattingHelpers.FormatNumeric(maxValue, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, layout)
                        If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
                            pageStarted = 0
                        End If
                    Next index
                    WriteReportSection(-1, index, results, betaHold, descriptions, sim, simResults, dataX, dataY, groupsA, groupsB, rulers, cells, layout)
                    ReportWriter.WriteEmptyRow(layout)
                    ' Fourteen definition lines, 0 to 13, follow when ShowDefs is set. Several of
                    ' them reuse resource ids from section 10's definitions.
                    If sim.ShowDefs Then
                        layout.SectionStarted = 1
                        lineCount = 13
                        ReDim lines(lineCount)
                        lines(0) = StringTable5.GetResourceId(1353626)
                        lines(1) = StringTable5.GetResourceId(1351595)
                        lines(2) = StringTable5.GetResourceId(1351811)
                        lines(3) = StringTable5.GetResourceId(1353697)
                        lines(4) = StringTable5.GetResourceId(1352054)
                        lines(5) = StringTable5.GetResourceId(1352149)
                        lines(6) = StringTable5.GetResourceId(1353764)
                        lines(7) = StringTable5.GetResourceId(1353948)
                        lines(8) = StringTable5.GetResourceId(1354110)
                        lines(9) = StringTable5.GetResourceId(1354296)
                        lines(10) = StringTable5.GetResourceId(1354438)
                        lines(11) = StringTable5.GetResourceId(1354574)
                        lines(12) = StringTable5.GetResourceId(1354704)
                        lines(13) = StringTable5.GetResourceId(1354831)
                        wrapWidth = 110
                        ChartHelpers.WrapTextLines(wrapWidth, lineCount, lines, layout)
                        ReportWriter.WriteEmptyRow(layout)
                    End If
            End Select
        End Sub
    End Module
End Namespace
