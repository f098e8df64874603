' Replacement of the outside spreadsheet grid control: a sheet, which holds the cell values, the row and
' column counts, header labels, widths, the active cell and the selection. A sheet works on its own; when
' a grid shows it, the grid is told of every change.
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    Public Delegate Sub SheetViewEventHandler(ByVal sender As Object, ByVal e As SheetViewEventArgs)

    Public Class SheetViewEventArgs
        Inherits EventArgs
    End Class

    Public Class SheetView
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Raised when a cell's value changes.</summary>
        Public Event CellChanged As SheetViewEventHandler

        Private _rowCount As Integer
        Private _columnCount As Integer
        Private _activeRow As Integer
        Private _activeColumn As Integer
        Private _cells As Cells
        Private _columns As Columns
        Private _rows As Rows
        Private _columnHeader As ColumnHeader
        Private _rowHeader As RowHeader
        Private _defaultStyle As StyleInfo
        Private _grayAreaBackColor As Color
        Private _operationMode As OperationMode
        Private ReadOnly _models As SheetViewModels
        ''' <summary>The grid showing this sheet, if any.</summary>
        Friend View As SpreadView

        Public Property SheetName As String
        Public Property ReferenceStyle As ReferenceStyle
        Public Property SelectionPolicy As SelectionPolicy
        Public Property AutoCalculation As Boolean
        Public Property AutoUpdateNotes As Boolean
        Public ReadOnly Property ColumnFooter As New ColumnFooter

        Public Sub New()
            _models = New SheetViewModels(Me)
            Reset()
        End Sub

        ''' <summary>Empties the sheet and sets every setting back to its default; an edit under way ends without being kept.</summary>
        Public Sub Reset()
            If View IsNot Nothing Then View.EndCellEdit(False, False)
            _cells = New Cells(Me, True)
            _columns = New Columns(Me, False)
            _rows = New Rows(Me)
            _columnHeader = New ColumnHeader(Me)
            _rowHeader = New RowHeader(Me)
            _defaultStyle = New StyleInfo
            _rowCount = 500
            _columnCount = 26
            _activeRow = 0
            _activeColumn = 0
            _grayAreaBackColor = SystemColors.ControlDark
            _operationMode = OperationMode.Normal
            RowHeaderAutoText = HeaderAutoText.Numbers
            _models.Selection.ClearSelection()
            Changed(True)
        End Sub

#Region "Counts and values"
        Public Property RowCount As Integer
            Get
                Return _rowCount
            End Get
            Set(ByVal value As Integer)
                _rowCount = Math.Max(0, value)
                _cells.Truncate(_rowCount, _columnCount)
                Changed(True)
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return _columnCount
            End Get
            Set(ByVal value As Integer)
                _columnCount = Math.Max(0, value)
                _cells.Truncate(_rowCount, _columnCount)
                Changed(True)
            End Set
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return _cells
            End Get
        End Property

        Public Function GetValue(ByVal row As Integer, ByVal column As Integer) As Object
            Return _cells.ValueAt(row, column)
        End Function

        Public Sub SetValue(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            ' Emptying a cell that was never set changes nothing, so no cell is made for it.
            If value Is Nothing AndAlso _cells.Find(row, column) Is Nothing Then Return
            _cells(row, column).Value = value
        End Sub

        ''' <summary>Empties the cells of a range; with dataOnly False their colours and alignment go too.</summary>
        Public Sub ClearRange(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal dataOnly As Boolean)
            For Each key In _cells.KeysIn(row, column, rowCount, columnCount)
                If dataOnly Then _cells.ByKey(key).Value = Nothing Else _cells.Remove(key)
            Next
            If Not dataOnly Then Changed(False)
        End Sub

        ''' <summary>One more than the last row that holds a value.</summary>
        Public ReadOnly Property NonEmptyRowCount As Integer
            Get
                Return _cells.LastFilled(True) + 1
            End Get
        End Property

        ''' <summary>One more than the last column that holds a value.</summary>
        Public ReadOnly Property NonEmptyColumnCount As Integer
            Get
                Return _cells.LastFilled(False) + 1
            End Get
        End Property

        ''' <summary>Inserts empty rows before row; the rows from there on move down.</summary>
        Public Sub AddRows(ByVal row As Integer, ByVal count As Integer)
            _cells.Shift(True, row, count)
            _rowHeader.Cells.Shift(True, row, count)
            _rowCount += count
            Changed(True)
        End Sub

        ''' <summary>Inserts empty columns before column; the columns from there on move right.</summary>
        Public Sub AddColumns(ByVal column As Integer, ByVal count As Integer)
            _cells.Shift(False, column, count)
            _columnHeader.Cells.Shift(False, column, count)
            _columns.Shift(column, count)
            _columnCount += count
            Changed(True)
        End Sub

        Friend Sub RaiseCellChanged(ByVal row As Integer, ByVal column As Integer)
            RaiseEvent CellChanged(Me, New SheetViewEventArgs)
            ' The grid is repainted whole, once it is free: Mono's InvalidateCell walks every row held to find the cell.
            If View IsNot Nothing AndAlso row < View.RowCount AndAlso column < View.ColumnCount Then View.Invalidate()
        End Sub
#End Region

#Region "Headers, columns, rows and styles"
        Public ReadOnly Property Columns As Columns
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property ColumnHeader As ColumnHeader
            Get
                Return _columnHeader
            End Get
        End Property

        Public ReadOnly Property RowHeader As RowHeader
            Get
                Return _rowHeader
            End Get
        End Property

        Public Property ColumnHeaderAutoText As HeaderAutoText
            Get
                Return _columnHeader.AutoText
            End Get
            Set(ByVal value As HeaderAutoText)
                _columnHeader.AutoText = value
            End Set
        End Property

        Public Property RowHeaderAutoText As HeaderAutoText

        Public Sub SetColumnLabel(ByVal row As Integer, ByVal column As Integer, ByVal label As String)
            _columnHeader.Cells(row, column).Value = label
        End Sub

        Public Sub SetRowLabel(ByVal row As Integer, ByVal column As Integer, ByVal label As String)
            _rowHeader.Cells(row, column).Value = label
        End Sub

        Public Sub SetColumnWidth(ByVal column As Integer, ByVal width As Integer)
            _columns(column).Width = width
        End Sub

        ''' <summary>The text the header of a column shows: its label, or the auto text where it has none or an
        ''' empty one (the table of means deletes its old labels by setting them to "").</summary>
        Friend Function ColumnHeaderText(ByVal column As Integer) As String
            Dim label As Object = _columnHeader.Cells.ValueAt(0, column)
            If label IsNot Nothing AndAlso CStr(label) <> "" Then Return CStr(label)
            Return If(_columnHeader.AutoText = HeaderAutoText.Numbers, CStr(column + 1), "")
        End Function

        Friend Function RowHeaderText(ByVal row As Integer) As String
            Dim label As Object = _rowHeader.Cells.ValueAt(row, 0)
            If label IsNot Nothing AndAlso CStr(label) <> "" Then Return CStr(label)
            Return If(RowHeaderAutoText = HeaderAutoText.Numbers, CStr(row + 1), "")
        End Function

        Public ReadOnly Property DefaultStyle As StyleInfo
            Get
                Return _defaultStyle
            End Get
        End Property

        Public Property GrayAreaBackColor As Color
            Get
                Return _grayAreaBackColor
            End Get
            Set(ByVal value As Color)
                _grayAreaBackColor = value
                Changed(True)
            End Set
        End Property

        Public Property OperationMode As OperationMode
            Get
                Return _operationMode
            End Get
            Set(ByVal value As OperationMode)
                _operationMode = value
                Changed(True)
            End Set
        End Property

        ''' <summary>Tells the grid showing this sheet to repaint, or with layout True to rebuild.</summary>
        Friend Sub Changed(ByVal layout As Boolean)
            If View Is Nothing Then Return
            If layout Then View.HoldMore(True) Else View.Invalidate()
        End Sub
#End Region

#Region "Active cell and selection"
        Public ReadOnly Property ActiveRowIndex As Integer
            Get
                If View IsNot Nothing AndAlso View.CurrentCell IsNot Nothing Then Return View.CurrentCell.RowIndex
                Return _activeRow
            End Get
        End Property

        Public ReadOnly Property ActiveColumnIndex As Integer
            Get
                If View IsNot Nothing AndAlso View.CurrentCell IsNot Nothing Then Return View.CurrentCell.ColumnIndex
                Return _activeColumn
            End Get
        End Property

        ''' <summary>Makes a cell the active one; with clearSelection True nothing else stays selected.</summary>
        Public Sub SetActiveCell(ByVal row As Integer, ByVal column As Integer, Optional ByVal clearSelection As Boolean = False)
            _activeRow = row
            _activeColumn = column
            If clearSelection Then _models.Selection.ClearSelection()
            If View IsNot Nothing Then View.Reach(row, column)
            If View IsNot Nothing AndAlso row >= 0 AndAlso column >= 0 AndAlso row < View.RowCount AndAlso column < View.ColumnCount Then
                View.CurrentCell = View(column, row)
                View.CurrentCell.Selected = True
            End If
        End Sub

        Public ReadOnly Property Models As SheetViewModels
            Get
                Return _models
            End Get
        End Property

        ''' <summary>Number of selected ranges; the active cell alone is no selection.</summary>
        Public ReadOnly Property SelectionCount As Integer
            Get
                Return _models.Selection.Ranges.Count
            End Get
        End Property

        ''' <summary>The selected range of that index, or Nothing.</summary>
        Public Function GetSelection(ByVal index As Integer) As CellRange
            Dim ranges As List(Of CellRange) = _models.Selection.Ranges
            If index < 0 OrElse index >= ranges.Count Then Return Nothing
            Return ranges(index)
        End Function
#End Region

#Region "Clipboard"
        ''' <summary>Copies the selection, or the active cell, to the clipboard as tab-separated text; a value holding a tab,
        ''' a line break or a quote goes in quotes, its quotes doubled, as spreadsheets write it. A number goes in all the
        ''' digits it needs to be read back the same.</summary>
        Public Sub ClipboardCopy()
            Dim range As CellRange = CopyRange()
            Dim text As New System.Text.StringBuilder
            For r As Integer = range.Row To range.Row + range.RowCount - 1
                For c As Integer = range.Column To range.Column + range.ColumnCount - 1
                    If c > range.Column Then text.Append(vbTab)
                    Dim cell As Object = GetValue(r, c)
                    Dim value As String = If(cell Is Nothing, "", If(TypeOf cell Is Double, CDbl(cell).ToString("R"), CStr(cell)))
                    text.Append(If(value.IndexOfAny({ChrW(9), ChrW(10), ChrW(13), """"c}) >= 0, """" & value.Replace("""", """""") & """", value))
                Next
                text.Append(vbCrLf)
            Next
            Clipboard.SetText(text.ToString)
        End Sub

        ''' <summary>The first selected range, cut to the sheet, or the active cell.</summary>
        Friend Function CopyRange() As CellRange
            Dim range As CellRange = GetSelection(0)
            If range Is Nothing Then Return New CellRange(ActiveRowIndex, ActiveColumnIndex, 1, 1)
            Dim row As Integer = Math.Max(range.Row, 0), column As Integer = Math.Max(range.Column, 0)
            Return New CellRange(row, column, If(range.Row < 0, _rowCount, range.RowCount), If(range.Column < 0, _columnCount, range.ColumnCount))
        End Function

        ''' <summary>
        ''' Pastes at the active cell: a saved CellInfoRange, or tab-separated text. Returns the range
        ''' written, or Nothing.
        ''' </summary>
        Public Function ClipboardPaste(ByVal options As ClipboardPasteOptions, ByVal data As IDataObject) As CellRange
            Dim values As Object(,) = Nothing
            If data Is Nothing Then Return Nothing
            If data.GetDataPresent(GetType(CellInfoRange)) Then
                Return CType(data.GetData(GetType(CellInfoRange)), CellInfoRange).PasteInto(Me, ActiveRowIndex, ActiveColumnIndex)
            ElseIf data.GetDataPresent(DataFormats.UnicodeText) OrElse data.GetDataPresent(DataFormats.Text) Then
                values = ParseText(CStr(If(data.GetData(DataFormats.UnicodeText), data.GetData(DataFormats.Text))))
            End If
            If values Is Nothing Then Return Nothing
            Dim row As Integer = ActiveRowIndex, column As Integer = ActiveColumnIndex
            Dim rows As Integer = Math.Min(values.GetLength(0), _rowCount - row), columns As Integer = Math.Min(values.GetLength(1), _columnCount - column)
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To columns - 1
                    SetValue(row + r, column + c, values(r, c))
                Next
            Next
            Return New CellRange(row, column, rows, columns)
        End Function

        ''' <summary>
        ''' Tab-separated lines (ended by CR LF, LF or CR) to values; numeric text becomes a Double, an empty field or line Nothing, so a copied
        ''' block's empty last rows are pasted too; the break ending the last line starts no row. No text (the
        ''' clipboard holding none) gives Nothing.
        ''' </summary>
        Friend Shared Function ParseText(ByVal text As String) As Object(,)
            If String.IsNullOrEmpty(text) Then Return Nothing
            If text.EndsWith(vbLf) OrElse text.EndsWith(vbCr) Then text = text.Substring(0, text.Length - If(text.EndsWith(vbCrLf), 2, 1))
            ' A field in quotes may hold tabs, line breaks and doubled quotes, as ClipboardCopy writes them.
            Dim lines As New List(Of List(Of String)) From {New List(Of String)}
            For Each field As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, "(?<=^|\t|\n|\r(?!\n))(?:""((?:[^""]|"""")*)""|[^\t\r\n]*?)(?=\t|\r|\n|$)")
                lines(lines.Count - 1).Add(If(field.Groups(1).Success, field.Groups(1).Value.Replace("""""", """"), field.Value))
                If text.Length > field.Index + field.Length AndAlso text(field.Index + field.Length) <> vbTab Then lines.Add(New List(Of String))
            Next
            Dim width As Integer = lines.Max(Function(line) line.Count)
            Dim values(lines.Count - 1, width - 1) As Object
            For r As Integer = 0 To lines.Count - 1
                Dim parts As List(Of String) = lines(r)
                For c As Integer = 0 To parts.Count - 1
                    If parts(c) = "" Then
                        values(r, c) = Nothing
                    ElseIf IsNumeric(parts(c)) Then
                        values(r, c) = CDbl(parts(c))
                    Else
                        values(r, c) = parts(c)
                    End If
                Next
            Next
            Return values
        End Function
#End Region

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The cells of a sheet or of a header, kept only where something was set.</summary>
    Public Class Cells
        Private _items As New Dictionary(Of Long, Cell)
        ''' <summary>No cell was made past this row or column, so rows or columns added after it move nothing.</summary>
        Private _lastRow As Integer = -1, _lastColumn As Integer = -1
        Friend ReadOnly Sheet As SheetView
        ''' <summary>True for the data cells, False for the cells of a header.</summary>
        Friend ReadOnly IsData As Boolean

        Friend Sub New(ByVal sheet As SheetView, ByVal isData As Boolean)
            Me.Sheet = sheet
            Me.IsData = isData
        End Sub

        Private Shared Function KeyOf(ByVal row As Integer, ByVal column As Integer) As Long
            Return (CLng(row) << 32) Or CLng(CUInt(column))
        End Function

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As Cell
            Get
                Dim key As Long = KeyOf(row, column)
                Dim found As Cell = Nothing
                If Not _items.TryGetValue(key, found) Then
                    found = New Cell(Me, row, column)
                    _items(key) = found
                    _lastRow = Math.Max(_lastRow, row)
                    _lastColumn = Math.Max(_lastColumn, column)
                End If
                Return found
            End Get
        End Property

        Public Function [Get](ByVal row As Integer, ByVal column As Integer) As Cell
            Return Item(row, column)
        End Function

        Friend Function ValueAt(ByVal row As Integer, ByVal column As Integer) As Object
            Dim found As Cell = Nothing
            If _items.TryGetValue(KeyOf(row, column), found) Then Return found.Value
            Return Nothing
        End Function

        Friend Function Find(ByVal row As Integer, ByVal column As Integer) As Cell
            Dim found As Cell = Nothing
            _items.TryGetValue(KeyOf(row, column), found)
            Return found
        End Function

        Friend Function ByKey(ByVal key As Long) As Cell
            Return _items(key)
        End Function

        Friend Sub Remove(ByVal key As Long)
            _items.Remove(key)
        End Sub

        Friend Function KeysIn(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer) As List(Of Long)
            Dim keys As New List(Of Long)
            If CLng(rowCount) * columnCount <= _items.Count Then
                ' A small range is looked up cell by cell rather than by going through every cell.
                For r As Integer = row To row + rowCount - 1
                    For c As Integer = column To column + columnCount - 1
                        If _items.ContainsKey(KeyOf(r, c)) Then keys.Add(KeyOf(r, c))
                    Next
                Next
                Return keys
            End If
            For Each pair In _items
                Dim c As Cell = pair.Value
                If c.Row >= row AndAlso c.Row < row + rowCount AndAlso c.Column >= column AndAlso c.Column < column + columnCount Then keys.Add(pair.Key)
            Next
            Return keys
        End Function

        ''' <summary>The largest row (or column) index holding a value, or -1.</summary>
        Friend Function LastFilled(ByVal byRow As Boolean) As Integer
            Dim last As Integer = -1
            For Each c In _items.Values
                If c.Value IsNot Nothing Then last = Math.Max(last, If(byRow, c.Row, c.Column))
            Next
            Return last
        End Function

        ''' <summary>Drops the cells outside the given number of rows and columns.</summary>
        Friend Sub Truncate(ByVal rowCount As Integer, ByVal columnCount As Integer)
            Dim outside As New List(Of Long)
            For Each pair In _items
                If pair.Value.Row >= rowCount OrElse pair.Value.Column >= columnCount Then outside.Add(pair.Key)
            Next
            For Each key In outside
                _items.Remove(key)
            Next
        End Sub

        ''' <summary>Moves the cells from index on by count rows (or columns).</summary>
        Friend Sub Shift(ByVal byRow As Boolean, ByVal index As Integer, ByVal count As Integer)
            If index > If(byRow, _lastRow, _lastColumn) Then Return
            If byRow Then _lastRow += count Else _lastColumn += count
            Dim moved As New Dictionary(Of Long, Cell)
            For Each c In _items.Values
                If byRow AndAlso c.Row >= index Then c.Row += count
                If Not byRow AndAlso c.Column >= index Then c.Column += count
                moved(KeyOf(c.Row, c.Column)) = c
            Next
            _items = moved
        End Sub
    End Class

    Public Class Cell
        Private ReadOnly _owner As Cells
        Private _value As Object
        Private _backColor As Color = Color.Empty
        Private _horizontalAlignment As CellHorizontalAlignment
        Friend Row As Integer
        Friend Column As Integer

        Friend Sub New(ByVal owner As Cells, ByVal row As Integer, ByVal column As Integer)
            _owner = owner
            Me.Row = row
            Me.Column = column
        End Sub

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                If Object.Equals(_value, value) Then Return
                _value = value
                If _owner.IsData Then _owner.Sheet.RaiseCellChanged(Row, Column) Else _owner.Sheet.Changed(False)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
                _owner.Sheet.Changed(False)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return _horizontalAlignment
            End Get
            Set(ByVal value As CellHorizontalAlignment)
                _horizontalAlignment = value
                _owner.Sheet.Changed(False)
            End Set
        End Property
    End Class

    ''' <summary>The columns of a sheet or of a row header; Default gives the width of columns not set.</summary>
    Public Class Columns
        Private ReadOnly _sheet As SheetView
        Private _items As New Dictionary(Of Integer, Column)
        Private ReadOnly _default As Column

        Friend Sub New(ByVal sheet As SheetView, ByVal isRowHeader As Boolean)
            _sheet = sheet
            _default = New Column(sheet, Me, -1) With {.Width = If(isRowHeader, 40, 60)}
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Dim found As Column = Nothing
                If Not _items.TryGetValue(index, found) Then
                    found = New Column(_sheet, Me, index)
                    _items(index) = found
                End If
                Return found
            End Get
        End Property

        Public Function [Get](ByVal index As Integer) As Column
            Return Item(index)
        End Function

        Public ReadOnly Property [Default] As Column
            Get
                Return _default
            End Get
        End Property

        Friend Function Find(ByVal index As Integer) As Column
            Dim found As Column = Nothing
            _items.TryGetValue(index, found)
            Return found
        End Function

        Friend Sub Shift(ByVal index As Integer, ByVal count As Integer)
            Dim moved As New Dictionary(Of Integer, Column)
            For Each c In _items.Values
                If c.Index >= index Then c.Index += count
                moved(c.Index) = c
            Next
            _items = moved
        End Sub
    End Class

    Public Class Column
        Private ReadOnly _sheet As SheetView
        Private ReadOnly _owner As Columns
        Private _width As Single = -1
        Private _resizable As Boolean?
        Friend Index As Integer

        Friend Sub New(ByVal sheet As SheetView, ByVal owner As Columns, ByVal index As Integer)
            _sheet = sheet
            _owner = owner
            Me.Index = index
        End Sub

        ''' <summary>The width in pixels; a column without its own width has the default one.</summary>
        Public Property Width As Single
            Get
                If _width < 0 AndAlso Index >= 0 Then Return _owner.Default.Width
                Return _width
            End Get
            Set(ByVal value As Single)
                _width = value
                _sheet.Changed(True)
            End Set
        End Property

        Public Property Resizable As Boolean
            Get
                If _resizable.HasValue Then Return _resizable.Value
                Return Index < 0 OrElse _owner.Default.Resizable
            End Get
            Set(ByVal value As Boolean)
                _resizable = value
                _sheet.Changed(True)
            End Set
        End Property

        ''' <summary>The text of the column's header; Nothing shows the header's auto text.</summary>
        Public Property Label As String
            Get
                Return CStr(_sheet.ColumnHeader.Cells.ValueAt(0, Index))
            End Get
            Set(ByVal value As String)
                _sheet.ColumnHeader.Cells(0, Index).Value = value
            End Set
        End Property
    End Class

    Public Class Rows
        Private ReadOnly _sheet As SheetView
        Private ReadOnly _items As New Dictionary(Of Integer, Row)
        Private ReadOnly _default As Row

        Friend Sub New(ByVal sheet As SheetView)
            _sheet = sheet
            _default = New Row(sheet) With {.Height = 20}
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Dim found As Row = Nothing
                If Not _items.TryGetValue(index, found) Then
                    found = New Row(_sheet) With {.Height = _default.Height}
                    _items(index) = found
                End If
                Return found
            End Get
        End Property

        Public ReadOnly Property [Default] As Row
            Get
                Return _default
            End Get
        End Property
    End Class

    Public Class Row
        Private ReadOnly _sheet As SheetView
        Private _height As Single

        Friend Sub New(ByVal sheet As SheetView)
            _sheet = sheet
        End Sub

        Public Property Height As Single
            Get
                Return _height
            End Get
            Set(ByVal value As Single)
                _height = value
                _sheet.Changed(True)
            End Set
        End Property
    End Class

    ''' <summary>The header above the columns: its rows (row 0 is shown), its label cells and auto text.</summary>
    Public Class ColumnHeader
        Public ReadOnly Property Rows As Rows
        Public ReadOnly Property Cells As Cells
        Public Property DefaultStyle As New StyleInfo
        Private _autoText As HeaderAutoText
        Private ReadOnly _sheet As SheetView

        Friend Sub New(ByVal sheet As SheetView)
            _sheet = sheet
            Rows = New Rows(sheet)
            Cells = New Cells(sheet, False)
        End Sub

        Public Property AutoText As HeaderAutoText
            Get
                Return _autoText
            End Get
            Set(ByVal value As HeaderAutoText)
                _autoText = value
                _sheet.Changed(False)
            End Set
        End Property
    End Class

    ''' <summary>The header left of the rows: its columns (column 0 is shown) and label cells.</summary>
    Public Class RowHeader
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Cells As Cells

        Friend Sub New(ByVal sheet As SheetView)
            Columns = New Columns(sheet, True)
            Cells = New Cells(sheet, False)
        End Sub
    End Class

    Public Class ColumnFooter
        Public Property DefaultStyle As New StyleInfo
    End Class

    Public Class SheetViewCollection
        Inherits List(Of SheetView)
        Private ReadOnly _owner As SpreadView

        Friend Sub New(ByVal owner As SpreadView)
            _owner = owner
        End Sub

        ''' <summary>Adds sheets; the first sheet of the grid is the one it shows.</summary>
        Public Shadows Sub AddRange(ByVal sheets As SheetView())
            MyBase.AddRange(sheets)
            _owner.ShowSheet(Me(0))
        End Sub
    End Class
End Namespace
