Namespace Charting
Module ReportUtilities
    ''' <summary>
    ''' Layout settings grouped as one value. The array fields (RowHeights, CellValues, Weights,
    ''' Sections, Groups) are declared without bounds, so in a new instance they are Nothing until a
    ''' caller ReDims them.
    ''' </summary>
    Structure ReportLayout
        Dim RowHeights() As Integer
        Dim CellValues(,) As Integer
        Dim ColumnCount As Integer
        Dim Weights() As Double
        Dim Sections() As SeriesData
        Dim Title As String
        Dim HeaderRows As Integer
        Dim FooterRows As Integer
        Dim LeftMargin As Integer
        Dim RightMargin As Integer
        Dim TopMargin As Integer
        Dim BottomMargin As Integer
        Dim Scale As Double
        Dim PageNumber As Integer
        Dim FontSize As Integer
        Dim LineSpacing As Integer
        Dim ColumnGap As Integer
        Dim RowGap As Integer
        Dim ItemCount As Integer
        Dim IndentLevel As Integer
        Dim WrapWidth As Integer
        Dim Precision As Integer
        Dim Alignment As Integer
        Dim BorderStyle As Integer
        Dim ShadeMode As Integer
        Dim Orientation As Integer
        Dim Groups() As LabelGroup
        Dim Version As Integer
    End Structure

    ''' <summary>
    ''' Prints the matrix as a grid of tiles, one page per tile. Rows are cut into blocks of MaxRows
    ''' and columns into blocks of MaxColumns. The column loop sits inside the row loop, so all
    ''' column blocks of one row block come before the next row block. For example, NumRows 25,
    ''' MaxRows 10, NumColumns 7 and MaxColumns 3 give row blocks 1-10, 11-20, 21-25 and column
    ''' blocks 1-3, 4-6, 7-7, which makes 9 pages. MaxRows and MaxColumns must be positive for the
    ''' loops to advance.
    ''' </summary>
    Sub PrintMatrixReport(ByRef reportNumber As Integer, ByRef printType As MatrixOps.MatPrintType, ByRef cells(,) As String, ByRef rowLabels() As String, ByRef headers1() As String, ByRef headers2() As String, ByRef layout As PassStructures.PlotLayout)
        Dim blockCol, blockRow As Integer
        Dim columnCount, col, lastCol, lastRow, firstCol, firstRow, segmentType, row As Integer
        Dim cellText As Object
        Dim ruler As PassStructures.RulerType
        ruler.NumItems = 2
        ReDim ruler.TB(20), ruler.Style(20)
        ruler.TB(1) = 3300 : ruler.Style(1) = 2
        ruler.TB(2) = 5555 : ruler.Style(2) = 1
        layout.SectionStarted = 1 'first page, print title etc.
        For firstRow = 1 To printType.NumRows Step printType.MaxRows
            ' firstRow only takes the values 1, 1+MaxRows, 1+2*MaxRows and so on, so this call
            ' runs only when one of those is a multiple of 10. With MaxRows 9 it runs at row 10;
            ' with MaxRows 10 it never runs here.
            If firstRow Mod 10 = 0 Then AppHelpers.ShowErrorInReport() 'allow small break for display
            ' The final block is clamped to NumRows, so with 25 rows and blocks of 10 the last
            ' tile holds rows 21-25.
            lastRow = firstRow + printType.MaxRows - 1 'end row number
            If lastRow > printType.NumRows Then lastRow = printType.NumRows
            For firstCol = 1 To printType.NumColumns Step printType.MaxColumns 'do all the columns
                lastCol = firstCol + printType.MaxColumns - 1 'ending column number
                ' Columns are clamped the same way, so the last column tile can be narrower than
                ' MaxColumns.
                If lastCol > printType.NumColumns Then lastCol = printType.NumColumns
                ' Each tile repeats the full page setup. It sets the ruler and page title, writes
                ' the report, and writes the section title and a blank row between
                ' SetScrollDirections(1,1) and (0,0). The label ruler is applied again afterwards
                ' so that the header segments use its tab stops.
                layout.Ruler = printType.LabelRuler
                layout.PageTitle = printType.Page
                ReportWriter.WriteReport(layout)
                ReportWriter.ApplyTabStops(printType.LabelRuler, layout)
                ReportWriter.SetScrollDirections(layout, 1, 1)
                ReportWriter.AppendTextAndReset(printType.SectionTitle, 0, layout)
                ReportWriter.WriteEmptyRow(layout)
                ReportWriter.SetScrollDirections(layout, 0, 0)
                ReportWriter.ApplyTabStops(printType.LabelRuler, layout)
                ' Only 1 or 2 produces header rows. Any other NumHeaders value, including 0, goes
                ' straight to the data rows.
                Select Case printType.NumHeaders 'print the headers
                    Case 1
                        ' The flags must be set before the segments are appended so that this
                        ' header line picks them up. They are cleared after the loop so that the
                        ' data rows are plain.
                        layout.UnderlineHeaders = printType.UnderlineHeaders : layout.BoldHeaders = printType.BoldHeaders
                        ReportWriter.AppendFormattedSegment(0, printType.CornerText1, 0, layout) 'set up first row
                        If printType.FixedColumn <> 0 Then ReportWriter.AppendFormattedSegment(1, printType.FixedColumnLabel1, 0, layout) 'set up first row
                        For col = firstCol To lastCol 'each of the columsn
                            ' The segment type marks position in the printed line. Type 0 is the
                            ' corner or row label, 1 is the fixed column and each middle column,
                            ' and 2 is the last column of the current tile.
                            If col = lastCol Then segmentType = 2 Else segmentType = 1
                            ReportWriter.AppendFormattedSegment(segmentType, headers1(col), 0, layout) 'set up first row
                        Next col
                        layout.UnderlineHeaders = 0 : layout.BoldHeaders = 0 'separate the headers
                    Case 2
                        ' With two header lines, bold applies to both lines, but underline is
                        ' turned on only before the second line.
                        layout.UnderlineHeaders = 0 : layout.BoldHeaders = printType.BoldHeaders
                        ReportWriter.AppendFormattedSegment(0, printType.CornerText1, 0, layout) 'set up first row
                        If printType.FixedColumn <> 0 Then ReportWriter.AppendFormattedSegment(1, printType.FixedColumnLabel1, 0, layout) 'set up first row
                        For col = firstCol To lastCol 'each of the columsn
                            If col = lastCol Then segmentType = 2 Else segmentType = 1
                            ReportWriter.AppendFormattedSegment(segmentType, headers1(col), 0, layout) 'set up first row
                        Next col
                        layout.UnderlineHeaders = printType.UnderlineHeaders
                        ReportWriter.AppendFormattedSegment(0, printType.CornerText2, 0, layout) 'set up sencond header
                        If printType.FixedColumn <> 0 Then ReportWriter.AppendFormattedSegment(1, printType.FixedColumnLabel2, 0, layout) 'set up second row
                        For col = firstCol To lastCol 'each of the columsn
                            If col = lastCol Then segmentType = 2 Else segmentType = 1
                            ReportWriter.AppendFormattedSegment(segmentType, headers2(col), 0, layout)
                        Next col
                        layout.UnderlineHeaders = 0 : layout.BoldHeaders = 0 'separate the headers
                End Select
                ' The data rows switch from the label ruler to the data ruler, so data and headers
                ' can have different tab stops.
                ReportWriter.ApplyTabStops(printType.DataRuler, layout)
                For row = firstRow To lastRow 'each of the rows of data
                    If row Mod 10 = 0 Then AppHelpers.ShowErrorInReport() 'allow for small break out if necessary
                    columnCount = 0
                    ' rowLabels is indexed by the absolute row number, so it must cover 1 to
                    ' NumRows.
                    ReportWriter.AppendFormattedSegment(0, rowLabels(row), 0, layout) 'assume at least one heading is not a category
                    ' When FixedColumn is nonzero, matrix column 1 is printed on every tile. The
                    ' data columns are then read shifted right by FixedColumn: with FixedColumn 1,
                    ' tile column 3 reads matrix column 4.
                    If printType.FixedColumn <> 0 Then 'fixed column separately
                        Select Case printType.MatFormat
                            ' For MatFormat 0, MatrixOps.MapIndexToBlock computes the cell
                            ' position in cells. Any other value uses the row and column indices
                            ' directly.
                            Case 0 : MatrixOps.MapIndexToBlock(row, 1, blockRow, blockCol)
                            Case Else : blockRow = row : blockCol = 1
                        End Select
                        cellText = cells(blockRow, blockCol)
                        ReportWriter.AppendFormattedSegment(1, cellText, 0, layout) 'print fixed label
                    End If
                    For col = firstCol To lastCol 'each of the columns
                        columnCount += 1
                        ' The same MatFormat choice is made for each data cell, so the fixed
                        ' column and the data cells are always addressed the same way.
                        Select Case printType.MatFormat
                            Case 0 'transpose
                                MatrixOps.MapIndexToBlock(row, col + printType.FixedColumn, blockRow, blockCol)
                            Case Else 'normal
                                blockRow = row : blockCol = col + printType.FixedColumn
                        End Select
                        If col = lastCol Then segmentType = 2 Else segmentType = 1
                        cellText = cells(blockRow, blockCol)
                        ReportWriter.AppendFormattedSegment(segmentType, cellText, 0, layout) 'print rest of row
                    Next col
                Next row
                ' The footers are written after every tile, not only after the last one, and empty
                ' footers are skipped.
                If printType.Footer1 <> "" Then ReportWriter.AppendText(printType.Footer1, 0, layout)
                If printType.Footer2 <> "" Then ReportWriter.AppendText(printType.Footer2, 0, layout)
                If printType.Footer3 <> "" Then ReportWriter.AppendText(printType.Footer3, 0, layout)
                If printType.Footer4 <> "" Then ReportWriter.AppendText(printType.Footer4, 0, layout)
                ' The page break closes the tile, so the next tile starts on a fresh page with its
                ' own title and headers.
                ReportWriter.FlushPageBreak(layout)
            Next firstCol
        Next firstRow
    End Sub


    ''' <summary>
    ''' Removes characters via FormattingHelpers.RemoveFirst with the given symbol set, then
    ''' replaces text with one copy of each distinct remaining character. It stores the character
    ''' codes, has SortRoutines.ArgSortInts fill order, and walks the codes in that order. A code is
    ''' written out only at the end of a run of equal neighbours.
    ''' </summary>
    Public Sub TransformText(ByRef text As String)
        FormattingHelpers.RemoveFirst(text, "!@#$%&*-=':;?<>/\+")
        Dim chars() As Integer, order() As Integer
        Dim pos, outPos, length As Integer
        length = Len(text)
        ReDim order(length), chars(length) 'build an array to sort
        For pos = 1 To length
            chars(pos) = Asc(Mid(text, pos, 1))
        Next pos
        ' The deduplication below relies on order placing equal codes next to each other. If the
        ' sort is ascending, "banana" yields the codes a,a,a,b,n,n in order.
        SortRoutines.ArgSortInts(0, length, chars, order)
        outPos = 0
        ' Trace for a,a,a,b,n,n: positions 1 and 2 match their successor and are skipped. Position
        ' 3 (a before b) writes "a", position 4 writes "b", position 5 is skipped, and position 6
        ' hits the end branch and writes "n", giving "abn".
        For pos = 1 To length
            If pos < length Then
                If chars(order(pos)) <> chars(order(pos + 1)) Then
                    outPos = outPos + 1
                    ' text can be overwritten in place because the codes were already copied into
                    ' chars. outPos also never passes pos.
                    Mid(text, outPos, 1) = Chr(chars(order(pos)))
                End If
            Else 'special end of string logic
                outPos = outPos + 1
                Mid(text, outPos, 1) = Chr(chars(order(pos)))
            End If
        Next pos
        ' An empty string after removal skips both loops and leaves outPos at 0, so text becomes
        ' "". Otherwise Left cuts off the unused tail of the original characters.
        If outPos > 0 Then
            text = Left(text, outPos)
        Else
            text = ""
        End If
    End Sub
    Structure LabelGroup
        Dim Label As String
        Dim Count As Integer
        Dim Names() As String
        Dim Indices() As Integer
    End Structure
    ''' <summary>
    ''' Fills labels(1..kind) with option labels for the list type kind, leaving index 0 unused.
    ''' selected picks one of several fixed orderings of the same label set, and any selected value
    ''' without its own case uses the Case Else ordering.
    ''' </summary>
    Sub FillHeaderLabels(ByRef labels() As String, ByVal kind As Integer, ByVal selected As Integer)
        ReDim labels(kind)
        Select Case kind
            ' Kind 3 stores the delimiter strings themselves (comma, space, CR LF), not their
            ' names as kind 4 does.
            Case Is = 3 'get space and crlf
                Select Case selected
                    Case 2 : labels(1) = "," : labels(2) = " " : labels(3) = Chr(13) & Chr(10)
                    Case Else : labels(1) = "," : labels(2) = Chr(13) & Chr(10) : labels(3) = " "
                End Select
            Case Is = 4 '8/2/95
                Select Case selected 'delim name type
                    Case Is = 2 : labels(1) = "comma" : labels(2) = "crlf" : labels(3) = "space" : labels(4) = "tab"
                    Case Is = 3 : labels(1) = "comma" : labels(2) = "space" : labels(3) = "tab" : labels(4) = "crlf"
                    Case Else : labels(1) = "comma" : labels(2) = "tab" : labels(3) = "crlf" : labels(4) = "space"
                End Select
            Case Is = 5
                Select Case selected
                    Case Is = 2 : labels(1) = "no header" : labels(2) = "var numbers" : labels(3) = "var names" : labels(4) = "var labels" : labels(5) = "var title"
                    Case Is = 3 : labels(1) = "no header" : labels(2) = "var labels" : labels(3) = "var numbers" : labels(4) = "var title" : labels(5) = "var names"
                    Case Is = 4 : labels(1) = "no header" : labels(2) = "var names" : labels(3) = "var title" : labels(4) = "var numbers" : labels(5) = "var labels"
                    Case Else : labels(1) = "no header" : labels(2) = "var title" : labels(3) = "var labels" : labels(4) = "var names" : labels(5) = "var numbers"
                End Select
            ' Kind 6 has a single ordering and ignores selected.
            Case Is = 6
                labels(1) = "wide" : labels(2) = "s-plus" : labels(3) = "sas" : labels(4) = "minitab" : labels(5) = "spss" : labels(6) = "excel"
            Case Is = 7 'archives
                Select Case selected
                    Case Is = 2 : labels(1) = "no header" : labels(2) = "names & labels" : labels(3) = "names & title" : labels(4) = "names & numbers" : labels(5) = "labels & title" : labels(6) = "labels & numbers" : labels(7) = "title & numbers"
                    Case Is = 3 : labels(1) = "no header" : labels(2) = "labels & numbers" : labels(3) = "names & numbers" : labels(4) = "names & labels" : labels(5) = "title & numbers" : labels(6) = "labels & title" : labels(7) = "names & title"
                    Case Is = 4 : labels(1) = "no header" : labels(2) = "names & title" : labels(3) = "labels & title" : labels(4) = "title & numbers" : labels(5) = "names & labels" : labels(6) = "names & numbers" : labels(7) = "labels & numbers"
                    Case Is = 5 : labels(1) = "no header" : labels(2) = "title & numbers" : labels(3) = "labels & numbers" : labels(4) = "labels & title" : labels(5) = "names & numbers" : labels(6) = "names & title" : labels(7) = "names & labels"
                    Case Is = 6 : labels(1) = "no header" : labels(2) = "names & numbers" : labels(3) = "title & numbers" : labels(4) = "names & title" : labels(5) = "labels & numbers" : labels(6) = "names & labels" : labels(7) = "labels & title"
                    Case Else : labels(1) = "no header" : labels(2) = "labels & title" : labels(3) = "names & labels" : labels(4) = "labels & numbers" : labels(5) = "names & title" : labels(6) = "title & numbers" : labels(7) = "names & numbers"
                End Select
            Case Is = 8
                Select Case selected
                    Case Is = 2 : labels(1) = "no header" : labels(2) = "var numbers/var names" : labels(3) = "var numbers/var labels" : labels(4) = "var numbers/var title" : labels(5) = "var labels/var names" : labels(6) = "var labels/var numbers" : labels(7) = "var labels/var title" : labels(8) = "var title/var numbers"
                    Case Is = 3 : labels(1) = "no header" : labels(2) = "var labels/var names" : labels(3) = "var numbers/var names" : labels(4) = "var labels/var numbers" : labels(5) = "var labels/var title" : labels(6) = "var numbers/var labels" : labels(7) = "var title/var numbers" : labels(8) = "var numbers/var title"
                    Case Is = 4 : labels(1) = "no header" : labels(2) = "var labels/var title" : labels(3) = "var labels/var names" : labels(4) = "var numbers/var labels" : labels(5) = "var title/var numbers" : labels(6) = "var numbers/var names" : labels(7) = "var numbers/var title" : labels(8) = "var labels/var numbers"
                    Case Is = 5 : labels(1) = "no header" : labels(2) = "var title/var numbers" : labels(3) = "var labels/var title" : labels(4) = "var numbers/var names" : labels(5) = "var numbers/var title" : labels(6) = "var labels/var names" : labels(7) = "var labels/var numbers" : labels(8) = "var numbers/var labels"
                    Case Is = 6 : labels(1) = "no header" : labels(2) = "var numbers/var title" : labels(3) = "var title/var numbers" : labels(4) = "var labels/var names" : labels(5) = "var labels/var numbers" : labels(6) = "var labels/var title" : labels(7) = "var numbers/var labels" : labels(8) = "var numbers/var names"
                    Case Is = 7 : labels(1) = "no header" : labels(2) = "var labels/var numbers" : labels(3) = "var numbers/var title" : labels(4) = "var labels/var title" : labels(5) = "var numbers/var labels" : labels(6) = "var title/var numbers" : labels(7) = "var numbers/var names" : labels(8) = "var labels/var names"
                    Case Else : labels(1) = "no header" : labels(2) = "var numbers/var labels" : labels(3) = "var labels/var numbers" : labels(4) = "var title/var numbers" : labels(5) = "var numbers/var names" : labels(6) = "var numbers/var title" : labels(7) = "var labels/var names" : labels(8) = "var labels/var title"
                End Select
            Case Is = 9 'dbf exports
                Select Case selected
                    Case Is = 2 : labels(1) = "no header" : labels(2) = "var numbers/var names" : labels(3) = "var numbers/var labels" : labels(4) = "var numbers/var title" : labels(5) = "var labels/var names" : labels(6) = "var labels/var numbers" : labels(7) = "var labels/var title" : labels(8) = "var title/var names" : labels(9) = "var title/var numbers"
                    Case Is = 3 : labels(1) = "no header" : labels(2) = "var title/var names" : labels(3) = "var labels/var numbers" : labels(4) = "var title/var numbers" : labels(5) = "var numbers/var title" : labels(6) = "var numbers/var names" : labels(7) = "var labels/var names" : labels(8) = "var numbers/var labels" : labels(9) = "var labels/var title"
                    Case Is = 4 : labels(1) = "no header" : labels(2) = "var labels/var names" : labels(3) = "var title/var numbers" : labels(4) = "var title/var names" : labels(5) = "var numbers/var labels" : labels(6) = "var numbers/var title" : labels(7) = "var labels/var numbers" : labels(8) = "var labels/var title" : labels(9) = "var numbers/var names"
                    Case Is = 5 : labels(1) = "no header" : labels(2) = "var labels/var title" : labels(3) = "var numbers/var title" : labels(4) = "var numbers/var names" : labels(5) = "var title/var names" : labels(6) = "var labels/var names" : labels(7) = "var numbers/var labels" : labels(8) = "var title/var numbers" : labels(9) = "var labels/var numbers"
                    Case Is = 6 : labels(1) = "no header" : labels(2) = "var numbers/var labels" : labels(3) = "var numbers/var names" : labels(4) = "var labels/var title" : labels(5) = "var title/var numbers" : labels(6) = "var title/var names" : labels(7) = "var numbers/var title" : labels(8) = "var labels/var numbers" : labels(9) = "var labels/var names"
                    Case Is = 7 : labels(1) = "no header" : labels(2) = "var labels/var numbers" : labels(3) = "var title/var names" : labels(4) = "var labels/var names" : labels(5) = "var labels/var title" : labels(6) = "var numbers/var labels" : labels(7) = "var title/var numbers" : labels(8) = "var numbers/var names" : labels(9) = "var numbers/var title"
                    Case Is = 8 : labels(1) = "no header" : labels(2) = "var title/var numbers" : labels(3) = "var labels/var names" : labels(4) = "var labels/var numbers" : labels(5) = "var numbers/var names" : labels(6) = "var labels/var title" : labels(7) = "var title/var names" : labels(8) = "var numbers/var title" : labels(9) = "var numbers/var labels"
                    Case Else : labels(1) = "no header" : labels(2) = "var numbers/var title" : labels(3) = "var labels/var title" : labels(4) = "var numbers/var labels" : labels(5) = "var labels/var numbers" : labels(6) = "var title/var numbers" : labels(7) = "var numbers/var names" : labels(8) = "var labels/var names" : labels(9) = "var title/var names"
                End Select
            ' This branch writes indices 1 to 10, so it needs kind of at least 10. A kind outside
            ' 3-9 that is smaller than 10, such as 2, leaves labels too short and raises an
            ' index-out-of-range exception.
            Case Else 'points to variable
                Select Case selected
                    Case Is = 2 : labels(1) = "est" : labels(2) = "std err" : labels(3) = "t-value" : labels(4) = "confid" : labels(5) = "l confid" : labels(6) = "u confid" : labels(7) = "critical" : labels(8) = "adj p-value" : labels(9) = "corr-var" : labels(10) = "satterwait dof"
                    Case Else : labels(1) = "est" : labels(2) = "t-value" : labels(3) = "confid" : labels(4) = "l confid" : labels(5) = "u confid" : labels(6) = "critical" : labels(7) = "adj p-value" : labels(8) = "corr-var" : labels(9) = "satterwait dof" : labels(10) = "std err"
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Splits text at commas into parts. For each of the first size parts, it takes the last
    ''' character as a number and keeps the rest as the label. For example, "ab3,cd1" with size 2
    ''' gives parts "ab" and "cd", values 3 and 1, and maxValue 3. The caller's text is cleared at
    ''' the end.
    ''' </summary>
    Sub ParseValues(ByRef parts() As String, ByRef values() As Integer, ByRef count As Integer, ByVal size As Integer, ByRef text As String, ByRef maxValue As Integer) 'convert string of numbers to actual numbers
        Dim idx As Integer
        ReDim parts(size), values(size)
        maxValue = 0
        ' count is returned to the caller, but the loop below runs to size. Each of parts(1..size)
        ' must therefore exist and hold at least one character, because Left with a negative
        ' length throws.
        count = TextUtilities.SplitByAnyChar(text, ",", parts)
        For idx = 1 To size
            ' This call runs on every fifth item (5, 10, ...).
            If idx Mod 5 = 0 Then AppHelpers.ShowErrorInReport()
            values(idx) = CInt(SpecialFunctions.ToDoubleSafe(Right(parts(idx), 1)))
            ' maxValue starts at 0, so it stays 0 when no value is greater than zero.
            If values(idx) > maxValue Then maxValue = values(idx)
            parts(idx) = Left(parts(idx), Len(parts(idx)) - 1)
        Next idx
        ' text is passed ByRef, so clearing it here empties the caller's string as well.
        text = ""
    End Sub
    Structure SeriesData
        Dim Caption As String
        Dim StartIndex As Integer
        Dim EndIndex As Integer
        Dim Values() As Double
    End Structure
End Module
End Namespace
