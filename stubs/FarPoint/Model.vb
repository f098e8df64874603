' Replacement of the outside spreadsheet grid control: cell ranges, the selection of a sheet, and the
' saved contents of a range that an undo puts back.
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread.Model
    ''' <summary>A block of cells; Row -1 means whole columns, Column -1 whole rows.</summary>
    Public Class CellRange
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property RowCount As Integer
        Public ReadOnly Property ColumnCount As Integer

        Public Sub New(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer)
            Me.Row = row
            Me.Column = column
            Me.RowCount = rowCount
            Me.ColumnCount = columnCount
        End Sub

        ''' <summary>True when the range lies inside the sheet (a whole-row or whole-column range always does).</summary>
        Public Function IsValidRange(ByVal sheet As SheetView, ByVal allowEmpty As Boolean) As Boolean
            If Not allowEmpty AndAlso (RowCount = 0 OrElse ColumnCount = 0) Then Return False
            Dim rowsFit As Boolean = Row = -1 OrElse (Row >= 0 AndAlso Row + RowCount <= sheet.RowCount)
            Dim columnsFit As Boolean = Column = -1 OrElse (Column >= 0 AndAlso Column + ColumnCount <= sheet.ColumnCount)
            Return rowsFit AndAlso columnsFit
        End Function
    End Class

    Public Class SheetViewModels
        Public ReadOnly Property Selection As SelectionModel

        Friend Sub New(ByVal sheet As SheetView)
            Selection = New SelectionModel(sheet)
        End Sub
    End Class

    ''' <summary>
    ''' The selected ranges of a sheet. While a grid shows the sheet they are read from the grid's
    ''' selected cells: each column's runs of selected rows, joined across neighbouring columns with the
    ''' same runs.
    ''' </summary>
    Public Class SelectionModel
        Private ReadOnly _sheet As SheetView
        Private ReadOnly _stored As New List(Of CellRange)
        ''' <summary>Cells of the range last set that a Ctrl+click took out of the grid's selection; the rest of the range stays selected.</summary>
        Private ReadOnly _clickedOff As New HashSet(Of Point)

        Friend Sub New(ByVal sheet As SheetView)
            _sheet = sheet
        End Sub

        Friend ReadOnly Property Ranges As List(Of CellRange)
            Get
                Dim view As SpreadView = _sheet.View
                If view Is Nothing Then Return _stored
                Dim runs As New Dictionary(Of Integer, List(Of Integer))
                For Each cell As DataGridViewCell In view.SelectedCells
                    Dim column As List(Of Integer) = Nothing
                    If Not runs.TryGetValue(cell.ColumnIndex, column) Then column = New List(Of Integer) : runs(cell.ColumnIndex) = column
                    column.Add(cell.RowIndex)
                Next
                Dim found As New List(Of CellRange)
                Dim open As New Dictionary(Of String, Integer)
                For Each pair In runs.OrderBy(Function(p) p.Key)
                    pair.Value.Sort()
                    Dim i As Integer = 0
                    While i < pair.Value.Count
                        Dim j As Integer = i
                        While j + 1 < pair.Value.Count AndAlso pair.Value(j + 1) = pair.Value(j) + 1
                            j += 1
                        End While
                        Dim top As Integer = pair.Value(i), count As Integer = j - i + 1
                        Dim key As String = top & ":" & count
                        Dim index As Integer
                        If open.TryGetValue(key, index) AndAlso found(index).Column + found(index).ColumnCount = pair.Key Then
                            found(index) = New CellRange(top, found(index).Column, count, found(index).ColumnCount + 1)
                        Else
                            found.Add(New CellRange(top, pair.Key, count, 1))
                            open(key) = found.Count - 1
                        End If
                        i = j + 1
                    End While
                Next
                ' The range last set stands whole where the grid holds only a part of it (see SetSelection): while that part is
                ' selected, a block of it that reaches an edge of the cells held goes on to the range's edge (a Ctrl+click beside
                ' the range splits it into such blocks).
                If _stored.Count = 1 AndAlso HeldPartSelected(view.RowCount, view.ColumnCount) Then
                    For i As Integer = 0 To found.Count - 1
                        found(i) = Unheld(found(i), view.RowCount, view.ColumnCount)
                    Next
                End If
                ' The range that holds the active cell comes last, as the one made last, which Shift and Ctrl+Shift with an arrow extend.
                Dim current As CellRange = found.Find(Function(r) r.Row <= _sheet.ActiveRowIndex AndAlso _sheet.ActiveRowIndex < r.Row + r.RowCount AndAlso r.Column <= _sheet.ActiveColumnIndex AndAlso _sheet.ActiveColumnIndex < r.Column + r.ColumnCount)
                If current IsNot Nothing Then found.Remove(current) : found.Add(current)
                ' The active cell alone is no selection.
                If found.Count = 1 AndAlso found(0).RowCount = 1 AndAlso found(0).ColumnCount = 1 AndAlso
                        found(0).Row = _sheet.ActiveRowIndex AndAlso found(0).Column = _sheet.ActiveColumnIndex Then found.Clear()
                Return found
            End Get
        End Property

        Public Sub ClearSelection()
            LetGo()
            If _sheet.View IsNot Nothing Then _sheet.View.ClearSelection()
        End Sub

        ''' <summary>
        ''' Forgets the range last set, its cells that the grid holds taken out of the selection with one repaint (see ChangeSelection),
        ''' before Mono's ClearSelection takes out the rest, cell by cell.
        ''' </summary>
        Friend Sub LetGo()
            Dim view As SpreadView = _sheet.View
            Dim range As CellRange = If(_stored.Count = 1 AndAlso view IsNot Nothing, _stored(0), Nothing)
            _stored.Clear()
            _clickedOff.Clear()
            If range Is Nothing Then Return
            view.ChangeSelection(Sub()
                                     For r As Integer = Math.Max(range.Row, 0) To Math.Min(range.Row + range.RowCount, view.RowCount) - 1
                                         For c As Integer = Math.Max(range.Column, 0) To Math.Min(range.Column + range.ColumnCount, view.ColumnCount) - 1
                                             view(c, r).Selected = False
                                         Next
                                     Next
                                 End Sub)
        End Sub

        Public Sub SetSelection(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer)
            _stored.Clear()
            _clickedOff.Clear()
            _stored.Add(New CellRange(row, column, rowCount, columnCount))
            Dim view As SpreadView = _sheet.View
            If view Is Nothing Then Return
            ' The grid is not made to hold the whole range (a whole column or row of a large sheet would have it lay out the
            ' sheet): it selects the cells it holds, and those it comes to hold (SelectHeld); Ranges gives the range whole.
            view.Reach(Math.Max(row, 0), Math.Max(column, 0))
            ' Only the cells outside the range are taken out, and those in it selected: Mono repaints the whole grid for each cell whose
            ' selection changes (its ClearSelection too), so a key moving the edge of a selection of the whole sheet held took 2 s.
            Dim bottom As Integer = Math.Min(row + rowCount, view.RowCount), right As Integer = Math.Min(column + columnCount, view.ColumnCount)
            view.ChangeSelection(Sub()
                                     Dim inside As Long = 0
                                     For Each cell As DataGridViewCell In view.SelectedCells
                                         If cell.RowIndex < Math.Max(row, 0) OrElse cell.RowIndex >= row + rowCount OrElse cell.ColumnIndex < Math.Max(column, 0) OrElse cell.ColumnIndex >= column + columnCount Then cell.Selected = False Else inside += 1
                                     Next
                                     ' A range whose cells held are all selected already (a Shift key shrinking it, Ctrl+A again) sets none again.
                                     If inside = CLng(bottom - Math.Max(row, 0)) * (right - Math.Max(column, 0)) Then Return
                                     For r As Integer = Math.Max(row, 0) To bottom - 1
                                         For c As Integer = Math.Max(column, 0) To right - 1
                                             view(c, r).Selected = True
                                         Next
                                     Next
                                 End Sub)
        End Sub

        ''' <summary>A block of the part of the range last set that the grid holds (the given rows and columns), taken on to the range's far edges where it reaches those of the part.</summary>
        Private Function Unheld(ByVal range As CellRange, ByVal rows As Integer, ByVal columns As Integer) As CellRange
            Dim stored As CellRange = _stored(0)
            Dim bottom As Integer = Math.Min(stored.Row + stored.RowCount, rows), right As Integer = Math.Min(stored.Column + stored.ColumnCount, columns)
            If range.Row < stored.Row OrElse range.Column < stored.Column OrElse range.Row + range.RowCount > bottom OrElse range.Column + range.ColumnCount > right Then Return range
            Return New CellRange(range.Row, range.Column, If(range.Row + range.RowCount = bottom, stored.Row + stored.RowCount - range.Row, range.RowCount),
                                 If(range.Column + range.ColumnCount = right, stored.Column + stored.ColumnCount - range.Column, range.ColumnCount))
        End Function

        ''' <summary>Notes a cell that a Ctrl+click took out of the grid's selection.</summary>
        Friend Sub ClickedOff(ByVal row As Integer, ByVal column As Integer)
            If Not _sheet.View(column, row).Selected Then _clickedOff.Add(New Point(column, row))
        End Sub

        ''' <summary>True while the part of the range last set that the grid holds (the given rows and columns) is all selected, but for cells a Ctrl+click took out.</summary>
        Private Function HeldPartSelected(ByVal rows As Integer, ByVal columns As Integer) As Boolean
            Dim range As CellRange = _stored(0)
            For r As Integer = Math.Max(range.Row, 0) To Math.Min(range.Row + range.RowCount, rows) - 1
                For c As Integer = Math.Max(range.Column, 0) To Math.Min(range.Column + range.ColumnCount, columns) - 1
                    If Not _sheet.View(c, r).Selected AndAlso Not _clickedOff.Contains(New Point(c, r)) Then Return False
                Next
            Next
            Return True
        End Function

        ''' <summary>
        ''' Selects the cells of the range last set that the grid has come to hold past the given rows and columns, while
        ''' the part of it that the grid held is still selected, with one repaint after (see ChangeSelection).
        ''' </summary>
        Friend Sub SelectHeld(ByVal rows As Integer, ByVal columns As Integer)
            Dim view As SpreadView = _sheet.View
            If _stored.Count <> 1 OrElse view Is Nothing OrElse Not HeldPartSelected(rows, columns) Then Return
            Dim range As CellRange = _stored(0), top As Integer = Math.Max(range.Row, 0), left As Integer = Math.Max(range.Column, 0)
            view.ChangeSelection(Sub()
                                     For r As Integer = top To Math.Min(range.Row + range.RowCount, view.RowCount) - 1
                                         For c As Integer = If(r < rows, Math.Max(left, columns), left) To Math.Min(range.Column + range.ColumnCount, view.ColumnCount) - 1
                                             view(c, r).Selected = True
                                         Next
                                     Next
                                 End Sub)
        End Sub

        ''' <summary>Selects the block from the active cell to the given cell.</summary>
        Public Sub ExtendSelection(ByVal row As Integer, ByVal column As Integer)
            Dim activeRow As Integer = _sheet.ActiveRowIndex, activeColumn As Integer = _sheet.ActiveColumnIndex
            SetSelection(Math.Min(row, activeRow), Math.Min(column, activeColumn), Math.Abs(row - activeRow) + 1, Math.Abs(column - activeColumn) + 1)
        End Sub
    End Class
End Namespace

Namespace FarPoint.Win.Spread
    ''' <summary>The values of a range, taken so that they can be pasted back: its size and the cells that hold a value, as a
    ''' whole sheet's range (Ctrl+A, then Delete) has far more cells than memory holds.</summary>
    <Serializable()> Public Class CellInfoRange
        Private _rowCount As Integer, _columnCount As Integer
        Private ReadOnly _filled As New List(Of Tuple(Of Integer, Integer, Object))

        Public Shared Function FromCellRange(ByVal sheet As SheetView, ByVal range As CellRange, ByVal rowInfo As RowClipInfoRange, ByVal columnInfo As ColumnClipInfoRange) As CellInfoRange
            Dim info As New CellInfoRange With {._rowCount = range.RowCount, ._columnCount = range.ColumnCount}
            For Each key In sheet.Cells.KeysIn(range.Row, range.Column, range.RowCount, range.ColumnCount)
                Dim cell As Cell = sheet.Cells.ByKey(key)
                If cell.Value IsNot Nothing Then info._filled.Add(Tuple.Create(cell.Row - range.Row, cell.Column - range.Column, cell.Value))
            Next
            Return info
        End Function

        ''' <summary>Puts the values back with the range's top left cell at the given one, as far as the sheet reaches; returns the range written.</summary>
        Friend Function PasteInto(ByVal sheet As SheetView, ByVal row As Integer, ByVal column As Integer) As CellRange
            Dim rows As Integer = Math.Min(_rowCount, sheet.RowCount - row), columns As Integer = Math.Min(_columnCount, sheet.ColumnCount - column)
            sheet.ClearRange(row, column, rows, columns, True)
            For Each cell In _filled
                If cell.Item1 < rows AndAlso cell.Item2 < columns Then sheet.SetValue(row + cell.Item1, column + cell.Item2, cell.Item3)
            Next
            Return New CellRange(row, column, rows, columns)
        End Function
    End Class

    ''' <summary>Row settings saved with a range; the program passes none.</summary>
    Public Class RowClipInfoRange
    End Class

    ''' <summary>Column settings saved with a range; the program passes none.</summary>
    Public Class ColumnClipInfoRange
    End Class
End Namespace
