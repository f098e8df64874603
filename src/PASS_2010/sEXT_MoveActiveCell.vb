Imports FarPoint.Win.Spread
Imports Charting


Namespace PASS_2010
#Region "Custom Action SpreadSheet movement keyDown"

#Region "Down Key class"
    Public NotInheritable Class MyExtendSelectionDown
        Inherits FarPoint.Win.Spread.Action

        ''' <summary>
        ''' Extend the selection down to the edge of the next block of filled cells
        ''' </summary>
        Public Overrides Sub PerformAction(ByVal sender As Object)

            Dim spread As SpreadView = Nothing
            Dim activeSheet As FarPoint.Win.Spread.SheetView

            If TypeOf (sender) Is SpreadView Then
                spread = CType(sender, SpreadView)
            End If

            ' The action expects its sender to be a SpreadView.
            activeSheet = spread.GetSheetView()

            Dim lastRow As Integer
            Dim vProprRange As Integer

            With activeSheet
                ' Index of the last range in the selection; with nothing selected this is -1.
                vProprRange = .SelectionCount - 1 'a propound range can consists of more than one range
                Dim extendSelectRange As FarPoint.Win.Spread.Model.CellRange = SpreadHelpers.GetSelectionOrActiveCell(activeSheet, vProprRange)


                ' When the selection starts above the active cell, the active cell anchors its
                ' bottom, so the top edge is the one that moves; otherwise the bottom edge moves.
                If extendSelectRange.Row < .ActiveRowIndex Then 'selection lies above the active cell
                    ' The search runs along the active column, not the selection's own columns,
                    ' and stops at NonEmptyRowCount.
                    lastRow = SelectionSearch.FindSelectionEndRow(activeSheet, .ActiveColumnIndex + 1, extendSelectRange.Row + 1, .NonEmptyRowCount) - 1

                Else 'selection lies below the active cell
                    ' Row + RowCount is the bottom row (Row + RowCount - 1) plus the one-step
                    ' shift applied to every search argument. Example: Row 4, RowCount 3 gives
                    ' bottom row 6, passed as 7. The trailing - 1 shifts the result back.
                    lastRow = SelectionSearch.FindSelectionEndRow(activeSheet, .ActiveColumnIndex + 1, extendSelectRange.Row + extendSelectRange.RowCount, .NonEmptyRowCount) - 1

                End If

                ' extend the selection to the new last row
                If extendSelectRange.Column < .ActiveColumnIndex Then
                    ' Keeps the column edge away from the active cell, so the selection's width is
                    ' unchanged while its row extent moves.
                    .Models.Selection.ExtendSelection(lastRow, extendSelectRange.Column)
                Else
                    .Models.Selection.ExtendSelection(lastRow, extendSelectRange.Column + extendSelectRange.ColumnCount - 1)
                End If

                ' scroll the new last row into view
                Dim bottomRow As Integer = spread.GetViewportBottomRow(spread.GetActiveRowViewportIndex)
                Dim topRow As Integer = spread.GetViewportTopRow(spread.GetActiveRowViewportIndex)

                ' Scrolling only happens when the new edge row lies outside the visible rows of
                ' the active viewport.
                If (lastRow < topRow) Or (lastRow > bottomRow) Then

                    ' Both branches make the same call; the scroll is skipped only when the active
                    ' row is 0 and the new edge is the sheet's last row.
                    If .ActiveRowIndex <> 0 Then
                        spread.ShowRow(spread.GetActiveRowViewportIndex, lastRow, FarPoint.Win.Spread.VerticalPosition.Bottom)
                    ElseIf lastRow <> .RowCount - 1 Then
                        spread.ShowRow(spread.GetActiveRowViewportIndex, lastRow, FarPoint.Win.Spread.VerticalPosition.Bottom)
                    End If

                End If

            End With
        End Sub
    End Class

#End Region


#Region "Up Key Class"
    Public NotInheritable Class MyExtendSelectionUp
        Inherits FarPoint.Win.Spread.Action

        ''' <summary>
        ''' Extend the selection up to the edge of the next block of filled cells
        ''' </summary>
        Public Overrides Sub PerformAction(ByVal sender As Object)

            Dim spread As SpreadView = Nothing
            Dim activeSheet As FarPoint.Win.Spread.SheetView

            If TypeOf (sender) Is SpreadView Then
                spread = CType(sender, SpreadView)
            End If

            activeSheet = spread.GetSheetView()


            Dim lastRow As Integer
            Dim vProprRange As Integer

            With activeSheet
                vProprRange = .SelectionCount - 1 'a propound range can consists of more than one range
                Dim extendSelectRange As FarPoint.Win.Spread.Model.CellRange = SpreadHelpers.GetSelectionOrActiveCell(activeSheet, vProprRange)


                ' Same edge choice as the down action: the top row shifted by one, or the bottom
                ' row passed as Row + RowCount.
                If extendSelectRange.Row < .ActiveRowIndex Then 'selection lies above the active cell
                    lastRow = SelectionSearch.FindSelectionStartRow(activeSheet, .ActiveColumnIndex + 1, extendSelectRange.Row + 1) - 1

                Else 'selection lies below the active cell
                    lastRow = SelectionSearch.FindSelectionStartRow(activeSheet, .ActiveColumnIndex + 1, extendSelectRange.Row + extendSelectRange.RowCount) - 1

                End If

                ' extend the selection to the new first row
                If extendSelectRange.Column < .ActiveColumnIndex Then
                    .Models.Selection.ExtendSelection(lastRow, extendSelectRange.Column)
                Else
                    .Models.Selection.ExtendSelection(lastRow, extendSelectRange.Column + extendSelectRange.ColumnCount - 1)
                End If


                ' scroll the new first row into view
                Dim bottomRow As Integer = spread.GetViewportBottomRow(spread.GetActiveRowViewportIndex)
                Dim topRow As Integer = spread.GetViewportTopRow(spread.GetActiveRowViewportIndex)

                If (lastRow < topRow) Or (lastRow > bottomRow) Then

                    ' Both branches make the same call; the scroll is skipped only when the active
                    ' row is the last row and the new edge is row 0.
                    If .ActiveRowIndex <> .RowCount - 1 Then
                        spread.ShowRow(spread.GetActiveRowViewportIndex, lastRow, FarPoint.Win.Spread.VerticalPosition.Top)
                    ElseIf lastRow <> 0 Then
                        spread.ShowRow(spread.GetActiveRowViewportIndex, lastRow, FarPoint.Win.Spread.VerticalPosition.Top)
                    End If

                End If
            End With
        End Sub
    End Class

#End Region


#Region "Left arrow key Class"
    Public NotInheritable Class MyExtendSelectionLeft
        Inherits FarPoint.Win.Spread.Action

        ''' <summary>
        ''' Extend the selection to the left up to the edge of the next block of filled cells
        ''' </summary>

        Public Overrides Sub PerformAction(ByVal sender As Object)

            Dim spread As SpreadView = Nothing
            Dim activeSheet As FarPoint.Win.Spread.SheetView

            If TypeOf (sender) Is SpreadView Then
                spread = CType(sender, SpreadView)
            End If

            activeSheet = spread.GetSheetView()

            Dim lastColumn As Integer
            Dim vProprRange As Integer
            With activeSheet
                vProprRange = .SelectionCount - 1 'a propound range can consists of more than one range
                Dim extendSelectRange As FarPoint.Win.Spread.Model.CellRange = SpreadHelpers.GetSelectionOrActiveCell(activeSheet, vProprRange)

                ' Left of the active cell the left edge moves; otherwise the right edge moves,
                ' passed as Column + ColumnCount.
                If extendSelectRange.Column < .ActiveColumnIndex Then 'selection lies left of the active cell
                    lastColumn = SelectionSearch.FindSelectionStartColumn(activeSheet, .ActiveRowIndex + 1, extendSelectRange.Column + 1) - 1

                Else 'selection lies right of the active cell
                    lastColumn = SelectionSearch.FindSelectionStartColumn(activeSheet, .ActiveRowIndex + 1, extendSelectRange.Column + extendSelectRange.ColumnCount) - 1

                End If

                ' extend the selection to the new first column
                If extendSelectRange.Row < .ActiveRowIndex Then
                    ' Keeps the row edge away from the active cell, so only the column extent
                    ' changes.
                    .Models.Selection.ExtendSelection(extendSelectRange.Row, lastColumn)
                Else
                    .Models.Selection.ExtendSelection(extendSelectRange.Row + extendSelectRange.RowCount - 1, lastColumn)
                End If

                ' scroll the new first column into view
                Dim leftColumn As Integer = spread.GetViewportLeftColumn(spread.GetActiveColumnViewportIndex)
                Dim rightColumn As Integer = spread.GetViewportRightColumn(spread.GetActiveColumnViewportIndex)
                If (lastColumn < leftColumn) Or (lastColumn > rightColumn) Then
                    ' The scroll is skipped only when the active column is the last column and the
                    ' new edge is column 0; otherwise the edge is aligned to the left of the
                    ' viewport.
                    If .ActiveColumnIndex <> .ColumnCount - 1 Then
                        spread.ShowColumn(spread.GetActiveColumnViewportIndex, lastColumn, FarPoint.Win.Spread.HorizontalPosition.Left)

                    ElseIf lastColumn <> 0 Then
                        spread.ShowColumn(spread.GetActiveColumnViewportIndex, lastColumn, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End If

                End If
            End With
        End Sub
    End Class
#End Region

#Region "Right arrow Class"
    Public NotInheritable Class MyExtendSelectionRight
        Inherits FarPoint.Win.Spread.Action


        ''' <summary>
        ''' Extend the selection to the right up to the edge of the next block of filled cells
        ''' </summary>
        Public Overrides Sub PerformAction(ByVal sender As Object)


            Dim spread As SpreadView = Nothing
            Dim activeSheet As FarPoint.Win.Spread.SheetView
            Dim lastColumn As Integer
            Dim vProprRange As Integer
            If TypeOf (sender) Is SpreadView Then
                spread = CType(sender, SpreadView)
            End If

            activeSheet = spread.GetSheetView()

            With activeSheet
                vProprRange = .SelectionCount - 1
                'a propound range can consists of more than one range
                Dim extendSelectRange As FarPoint.Win.Spread.Model.CellRange = SpreadHelpers.GetSelectionOrActiveCell(activeSheet, vProprRange)

                If extendSelectRange.Column < .ActiveColumnIndex Then 'selection lies left of the active cell
                    ' The search runs along the active row and stops at NonEmptyColumnCount.
                    lastColumn = SelectionSearch.FindSelectionEndColumn(activeSheet, .ActiveRowIndex + 1, extendSelectRange.Column + 1, .NonEmptyColumnCount) - 1

                Else 'selection lies right of the active cell
                    lastColumn = SelectionSearch.FindSelectionEndColumn(activeSheet, .ActiveRowIndex + 1, extendSelectRange.Column + extendSelectRange.ColumnCount, .NonEmptyColumnCount) - 1

                End If

                ' extend the selection to the new last column
                If extendSelectRange.Row < .ActiveRowIndex Then
                    .Models.Selection.ExtendSelection(extendSelectRange.Row, lastColumn)
                Else
                    .Models.Selection.ExtendSelection(extendSelectRange.Row + extendSelectRange.RowCount - 1, lastColumn)
                End If

                ' scroll the new last column into view
                Dim leftColumn As Integer = spread.GetViewportLeftColumn(spread.GetActiveColumnViewportIndex)
                Dim rightColumn As Integer = spread.GetViewportRightColumn(spread.GetActiveColumnViewportIndex)
                If (lastColumn < leftColumn) Or (lastColumn > rightColumn) Then
                    ' The scroll is skipped only when the active column is 0 and the new edge is
                    ' the sheet's last column.
                    If .ActiveColumnIndex <> 0 Then
                        spread.ShowColumn(spread.GetActiveColumnViewportIndex, lastColumn, FarPoint.Win.Spread.HorizontalPosition.Right)
                    ElseIf lastColumn <> .ColumnCount - 1 Then
                        spread.ShowColumn(spread.GetActiveColumnViewportIndex, lastColumn, FarPoint.Win.Spread.HorizontalPosition.Right)
                    End If

                End If
            End With

        End Sub
    End Class
#End Region

#End Region
End Namespace

Namespace Charting
#Region "Undo Class"
    ''' <summary>
    ''' Clears a cell range and restores its previous contents on undo.
    ''' </summary>
    Friend NotInheritable Class ClearRangeUndoAction
        Inherits FarPoint.Win.Spread.UndoRedo.UndoAction

        ' the sheet in which this action occurs
        Private inSheet As FarPoint.Win.Spread.SheetView
        ' current selection
        Private inRange As FarPoint.Win.Spread.Model.CellRange
        ' row and column clip info saved with the snapshot
        Private clipRows As FarPoint.Win.Spread.RowClipInfoRange
        Private clipColumns As FarPoint.Win.Spread.ColumnClipInfoRange
        ' object containing a snapshot of the range before clear
        Private cellInfo As FarPoint.Win.Spread.CellInfoRange
        ''' <summary>
        ''' With this constructor both sheet and range are resolved when the action runs: the sheet
        ''' from the sender, the range from the first selection or the active cell.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A range given here is used as is; only a range taken from the selection is normalized.
        ''' </summary>
        Public Sub New(ByVal sheet As FarPoint.Win.Spread.SheetView, ByVal range As FarPoint.Win.Spread.Model.CellRange)
            inSheet = sheet
            inRange = range
        End Sub
        ''' <summary>
        ''' Performs the clear operation.
        ''' </summary>
        Public Overrides Function PerformUndoAction(ByVal sender As Object) As Boolean

            ' don't do anything if the input is not valid
            Dim vp As FarPoint.Win.Spread.SpreadView = Nothing

            If TypeOf (sender) Is FarPoint.Win.Spread.SpreadView Then
                vp = CType(sender, FarPoint.Win.Spread.SpreadView)
            Else
                Return False
            End If

            If inSheet Is Nothing Then
                inSheet = vp.GetSheetView()
            End If

            ' VB's And does not short-circuit, so SaveUndoState always runs, and it runs before
            ' ClearRange so the snapshot holds the cells as they were before clearing.
            If SaveUndoState() And (Not (inSheet Is Nothing)) Then
                ' clear the range
                inSheet.ClearRange(inRange.Row, inRange.Column, inRange.RowCount, _
                                   inRange.ColumnCount, True)

                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Saves the Undo state to be called before executing the Clear 
        ''' operation.
        ''' </summary>
        Protected Overrides Function SaveUndoState() As Boolean
            ' cellInfo is never reset here, so once a snapshot exists this returns True even when
            ' a later call takes no new one.
            If Not (inSheet Is Nothing) Then

                If inRange Is Nothing Then
                    ' if there's no range object, retrieve the current 
                    ' selection
                    inRange = inSheet.GetSelection(0)
                    ' With no selection, the single active cell is cleared.
                    If inRange Is Nothing Then
                        inRange = New FarPoint.Win.Spread.Model.CellRange(inSheet.ActiveRowIndex, _
                                        inSheet.ActiveColumnIndex, 1, 1)
                    End If
                    SpreadHelpers.NormalizeCellRange(inSheet, inRange)
                End If

                ' if a valid range was passed as parameter or if there are valid
                ' ranges in the selections model, proceed with the clear
                If Not (inRange Is Nothing) Then
                    If inRange.IsValidRange(inSheet, False) Then
                        ' take a snapshot of the selected range
                        cellInfo = FarPoint.Win.Spread.CellInfoRange.FromCellRange(inSheet, inRange, clipRows, clipColumns)

                        ' The active cell and selection are moved onto the range before it is
                        ' cleared, so the cleared block stays selected.
                        inSheet.SetActiveCell(inRange.Row, inRange.Column)
                        inSheet.Models.Selection.ClearSelection()
                        inSheet.Models.Selection.SetSelection(inRange.Row, inRange.Column, inRange.RowCount, inRange.ColumnCount)
                    End If
                End If
            End If
            ' if no snapshot has been taken, then return false
            Return Not (cellInfo Is Nothing)
        End Function

        ''' <summary>
        ''' Performs Undo action for the Clear action.
        ''' </summary>
        Public Overrides Function Undo(ByVal sender As Object) As Boolean
            Dim spread As FarPoint.Win.Spread.SpreadView = Nothing
            Dim view As FarPoint.Win.Spread.SpreadView = TryCast(sender,  _
               FarPoint.Win.Spread.SpreadView)
            If Not (view Is Nothing) Then
                spread = CType(sender, FarPoint.Win.Spread.SpreadView)
            Else
                Return False
            End If
            ' Undo runs only if the range still fits the sheet and a snapshot was taken; otherwise
            ' it returns False and nothing is pasted.
            If inRange.IsValidRange(inSheet, False) Then
                ' if the range object is valid and there's a CellInfoRange
                ' object wrapped in this action, restore the cells in the
                ' range
                If Not (cellInfo Is Nothing) Then
                    ' The snapshot and any clip info travel in a DataObject so the sheet's paste
                    ' can restore them with all options.
                    Dim clipInfo As New System.Windows.Forms.DataObject()
                    clipInfo.SetData(cellInfo)

                    If Not (clipColumns Is Nothing) Then
                        clipInfo.SetData(clipColumns)
                    End If

                    If Not (clipRows Is Nothing) Then
                        clipInfo.SetData(clipRows)
                    End If

                    ' ClipboardPaste writes starting at the active cell, so the active cell must
                    ' sit on the range's top-left corner for the snapshot to land back where it
                    ' was taken.
                    If (inSheet.ActiveRowIndex <> inRange.Row) Or (inSheet.ActiveColumnIndex <> inRange.Column) Then
                        inSheet.SetActiveCell(inRange.Row, inRange.Column)
                    End If
                    inSheet.ClipboardPaste(FarPoint.Win.Spread.ClipboardPasteOptions.All, _
                        clipInfo)

                    Return True
                End If
            End If
            Return False
        End Function
    End Class
#End Region

#Region "Selection search"
    Friend Module SelectionSearch

        ''' <summary>
        ''' Finds the row just past the end of the block of filled or empty cells below the given row.
        ''' </summary>
        Public Function FindSelectionEndRow(ByVal sheet As FarPoint.Win.Spread.SheetView, ByRef column As Integer, ByVal startRow As Integer, ByRef rowLimit As Integer) As Integer
            ' column and rowLimit are ByRef but never assigned, so the callers' values are left
            ' unchanged.
            Dim row As Integer
            ' Returned when a filled run reaches rowLimit without a gap.
            Dim endRow As Integer = sheet.RowCount

            ' When startRow holds a value, the result is the first row after the filled run that
            ' has none. Example: values in rows 3 and 4 but not 5, startRow 3, gives 5.
            If SpreadHelpers.HasCellValue(sheet, startRow, column) Then
                For row = startRow To rowLimit - 1
                    If Not SpreadHelpers.HasCellValue(sheet, row + 1, column) Then
                        endRow = row + 1
                        Exit For
                    End If
                Next
            ElseIf SpreadHelpers.HasCellValue(sheet, startRow + 1, column) Then
                ' startRow is empty but the next row is filled, so the gap is skipped and the
                ' result is the first empty row after that filled run.
                For row = startRow + 1 To rowLimit - 1
                    If Not SpreadHelpers.HasCellValue(sheet, row + 1, column) Then
                        endRow = row + 1
                        Exit For
                    End If
                Next
            Else
                ' Here the run is empty, and the result is the last empty row before the next
                ' filled cell, not one past it. Example: rows 3 to 5 empty and row 6 filled,
                ' startRow 3, gives 5. If rowLimit - 1 is below startRow + 1 the loop does not run
                ' and startRow + 1 is returned.
                endRow = startRow + 1
                For row = startRow + 1 To rowLimit - 1
                    If SpreadHelpers.HasCellValue(sheet, row + 1, column) Then
                        endRow = row
                        Exit For
                    Else
                        endRow = row + 1
                    End If
                Next
            End If

            Return endRow
        End Function

        ''' <summary>
        ''' Finds the row at the start of the block of filled or empty cells above the given row.
        ''' </summary>
        Public Function FindSelectionStartRow(ByVal sheet As FarPoint.Win.Spread.SheetView, ByRef column As Integer, ByVal startRow As Integer) As Integer
            Dim row As Integer
            ' Row 1 is returned when no boundary is found above, as the end search returns RowCount.
            Dim firstRow As Integer = 1

            ' When startRow holds a value, the scan moves up from startRow - 1 and returns the
            ' first empty row above the run. Example: values in rows 4 to 6, row 3 empty, startRow
            ' 6, gives 3.
            If SpreadHelpers.HasCellValue(sheet, startRow, column) Then
                For row = startRow - 2 To 0 Step -1
                    If Not SpreadHelpers.HasCellValue(sheet, row + 1, column) Then
                        firstRow = row + 1
                        Exit For
                    End If
                Next
            ElseIf SpreadHelpers.HasCellValue(sheet, startRow - 1, column) Then
                For row = startRow - 3 To 0 Step -1
                    If Not SpreadHelpers.HasCellValue(sheet, row + 1, column) Then
                        firstRow = row + 1
                        Exit For
                    End If
                Next
            Else
                ' Both startRow and the row above are empty, so the result is the topmost empty
                ' row of the run. Example: startRow 6, rows 4 and 5 empty, row 3 filled, gives 4.
                For row = startRow - 3 To 0 Step -1
                    If SpreadHelpers.HasCellValue(sheet, row + 1, column) Then
                        firstRow = row + 2
                        Exit For
                    End If
                Next
            End If

            Return firstRow
        End Function

        ''' <summary>
        ''' Finds the column at the start of the block of filled or empty cells left of the given column.
        ''' </summary>
        Public Function FindSelectionStartColumn(ByVal sheet As FarPoint.Win.Spread.SheetView, ByRef row As Integer, ByVal startColumn As Integer) As Integer
            ' Same cases and results as FindSelectionStartRow, with rows and columns swapped.
            Dim column As Integer
            Dim firstColumn As Integer = 1

            If SpreadHelpers.HasCellValue(sheet, row, startColumn) Then
                For column = startColumn - 2 To 0 Step -1
                    If Not SpreadHelpers.HasCellValue(sheet, row, column + 1) Then
                        firstColumn = column + 1
                        Exit For
                    End If
                Next
            ElseIf SpreadHelpers.HasCellValue(sheet, row, startColumn - 1) Then
                For column = startColumn - 3 To 0 Step -1
                    If Not SpreadHelpers.HasCellValue(sheet, row, column + 1) Then
                        firstColumn = column + 1
                        Exit For
                    End If
                Next
            Else
                For column = startColumn - 3 To 0 Step -1
                    If SpreadHelpers.HasCellValue(sheet, row, column + 1) Then
                        firstColumn = column + 2
                        Exit For
                    End If
                Next
            End If

            Return firstColumn
        End Function

        ''' <summary>
        ''' Finds the column just past the end of the block of filled or empty cells right of the given column.
        ''' </summary>
        Public Function FindSelectionEndColumn(ByVal sheet As FarPoint.Win.Spread.SheetView, ByRef row As Integer, ByVal startColumn As Integer, ByRef columnLimit As Integer) As Integer
            ' Same cases and results as FindSelectionEndRow, with rows and columns swapped;
            ' ColumnCount is returned when no boundary is found before columnLimit.
            Dim column As Integer
            Dim endColumn As Integer = sheet.ColumnCount

            If SpreadHelpers.HasCellValue(sheet, row, startColumn) Then
                For column = startColumn To columnLimit - 1
                    If Not SpreadHelpers.HasCellValue(sheet, row, column + 1) Then
                        endColumn = column + 1
                        Exit For
                    End If
                Next
            ElseIf SpreadHelpers.HasCellValue(sheet, row, startColumn + 1) Then
                For column = startColumn + 1 To columnLimit - 1
                    If Not SpreadHelpers.HasCellValue(sheet, row, column + 1) Then
                        endColumn = column + 1
                        Exit For
                    End If
                Next
            Else
                endColumn = startColumn + 1
                For column = startColumn + 1 To columnLimit - 1
                    If SpreadHelpers.HasCellValue(sheet, row, column + 1) Then
                        endColumn = column
                        Exit For
                    Else
                        endColumn = column + 1
                    End If
                Next
            End If

            Return endColumn
        End Function

    End Module
#End Region
End Namespace
