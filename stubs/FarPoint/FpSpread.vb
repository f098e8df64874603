' Replacement of the outside spreadsheet grid control: the grid itself, a DataGridView in virtual mode that
' shows the first of its sheets. It reads and writes the sheet's values, paints cells through the sheet's
' cell type, edits them through its editor cell type, keeps an undo list and performs bound key actions.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.UndoRedo

Namespace FarPoint.Win.Spread
    Public Delegate Sub CellClickEventHandler(ByVal sender As Object, ByVal e As CellClickEventArgs)
    Public Delegate Sub EditorNotifyEventHandler(ByVal sender As Object, ByVal e As EditorNotifyEventArgs)

    Public Class CellClickEventArgs
        Inherits EventArgs
        ''' <summary>True when a column header was clicked.</summary>
        Public ReadOnly Property ColumnHeader As Boolean
        ''' <summary>Set to True to stop the grid's own handling (editing the cell).</summary>
        Public Property Cancel As Boolean

        Friend Sub New(ByVal columnHeader As Boolean)
            Me.ColumnHeader = columnHeader
        End Sub
    End Class

    Public Class EditorNotifyEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The view of a sheet in the grid: the active cell, the visible rows and columns, the key actions.</summary>
    Public Class SpreadView
        Inherits DataGridView

        Private _sheet As SheetView
        Private _syncing As Boolean
        Private _editType As GeneralCellType
        Private _editor As GeneralEditor
        Private _editRow As Integer
        Private _editColumn As Integer
        Private _rowReach As Integer
        Private _columnReach As Integer
        Private _resizing As Boolean
        ''' <summary>The cell a drag from a cell last reached; Nothing when the button was not pressed on a cell.</summary>
        Private _dragTo As Point?
        ''' <summary>The header last pressed with the left button off its dividers, where a drag to another header of its kind starts.</summary>
        Private _headerPress As HitTestInfo = HitTestInfo.Nowhere
        ''' <summary>Repeats a drag held past an edge of the cells shown, as the framework's grid scrolls on while the pointer rests there.</summary>
        Private WithEvents _dragTimer As New Timer With {.Interval = 100}
        Private ReadOnly _inputMaps As New Dictionary(Of InputMapMode, InputMap)
        Private ReadOnly _actionMap As New ActionMap
        Private Shared ReadOnly DefaultCellType As New GeneralCellType
        Private Shared ReadOnly WindowField As Reflection.FieldInfo = GetType(Control).GetField("window", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Friend ReadOnly SheetList As SheetViewCollection
        Friend ReadOnly Undos As UndoManager
        Public Property AllowUndo As Boolean = True

        ''' <summary>Raised when a cell starts being edited.</summary>
        Public Event EditModeOn As EventHandler
        Public Event EditModeOff As EventHandler
        ''' <summary>Raised when the text in the cell editor changes.</summary>
        Public Event EditChange As EditorNotifyEventHandler
        Public Shadows Event CellDoubleClick As CellClickEventHandler

        Public Sub New()
            SheetList = New SheetViewCollection(Me)
            Undos = New UndoManager(Me)
            VirtualMode = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = False
            MultiSelect = True
            SelectionMode = DataGridViewSelectionMode.CellSelect
            MyBase.EditMode = DataGridViewEditMode.EditProgrammatically
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            DefaultCellStyle.SelectionBackColor = Color.FromArgb(201, 222, 245)
            DefaultCellStyle.SelectionForeColor = SystemColors.WindowText
            ' Mono's scroll bars take the focus when clicked, so that characters typed next went to the bar; the framework's take none.
            For Each bar As ScrollBar In {VerticalScrollBar, HorizontalScrollBar}
                GetType(Control).GetMethod("SetStyle", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, {ControlStyles.Selectable, False})
            Next
            ' The horizontal bar's arrows step a column (StepColumn) before Mono's grid scrolls to where the bar stepped.
            Dim monoScroll As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnHScrollBarScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If monoScroll Is Nothing Then Return
            Dim scrolled As ScrollEventHandler = CType([Delegate].CreateDelegate(GetType(ScrollEventHandler), Me, monoScroll), ScrollEventHandler)
            RemoveHandler HorizontalScrollBar.Scroll, scrolled
            AddHandler HorizontalScrollBar.Scroll, AddressOf StepColumn
            AddHandler HorizontalScrollBar.Scroll, scrolled
        End Sub

        Public Function GetSheetView() As SheetView
            Return _sheet
        End Function

#Region "Showing a sheet"
        Friend Sub ShowSheet(ByVal sheet As SheetView)
            If _sheet IsNot Nothing Then _sheet.View = Nothing
            _sheet = sheet
            Dim row As Integer = sheet.ActiveRowIndex, column As Integer = sheet.ActiveColumnIndex
            sheet.View = Me
            _rowReach = 0
            _columnReach = 0
            SyncLayout()
            sheet.SetActiveCell(row, column)
        End Sub

        ''' <summary>
        ''' Brings the grid's columns, rows, sizes and colours in line with the sheet. Of a large sheet the
        ''' grid holds only the rows and columns it shows or was taken to (see Held).
        ''' </summary>
        Friend Sub SyncLayout()
            If _sheet Is Nothing OrElse _syncing Then Return
            _syncing = True
            Try
                Dim columnCount As Integer = ColumnsHeld(), rowCount As Integer = RowsHeld()
                Dim rowsBefore As Integer = MyBase.RowCount, columnsBefore As Integer = Columns.Count
                ' Each column taken out is taken out of every row: the rows go first, and come back below.
                If Columns.Count > columnCount Then HoldRows(0)
                While Columns.Count > columnCount
                    Columns.RemoveAt(Columns.Count - 1)
                End While
                If Columns.Count < columnCount Then
                    Dim added(columnCount - Columns.Count - 1) As DataGridViewColumn
                    For i As Integer = 0 To added.Length - 1
                        added(i) = New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable, .FillWeight = 1}
                    Next
                    Columns.AddRange(added)
                End If
                Dim height As Integer = Math.Max(2, CInt(_sheet.Rows.Default.Height))
                If RowTemplate.Height <> height Then
                    RowTemplate.Height = height
                    HoldRows(0)
                End If
                If MyBase.RowCount <> rowCount Then HoldRows(rowCount)
                For i As Integer = 0 To columnCount - 1
                    Dim column As Column = _sheet.Columns.Find(i)
                    Dim width As Integer = Math.Max(2, CInt(If(column, _sheet.Columns.Default).Width))
                    If Columns(i).Width <> width Then Columns(i).Width = width
                    Dim resizable As DataGridViewTriState = If(If(column, _sheet.Columns.Default).Resizable, DataGridViewTriState.True, DataGridViewTriState.False)
                    If Columns(i).Resizable <> resizable Then Columns(i).Resizable = resizable
                Next
                ColumnHeadersHeight = Math.Max(4, CInt(_sheet.ColumnHeader.Rows(0).Height))
                RowHeadersWidth = Math.Max(4, CInt(_sheet.RowHeader.Columns(0).Width))
                BackgroundColor = _sheet.GrayAreaBackColor
                [ReadOnly] = _sheet.OperationMode = OperationMode.ReadOnly
                If rowCount > rowsBefore OrElse columnCount > columnsBefore Then _sheet.Models.Selection.SelectHeld(rowsBefore, columnsBefore)
                Invalidate()
            Finally
                _syncing = False
            End Try
        End Sub

        ''' <summary>
        ''' Makes the grid hold that many rows. Mono takes rows out one by one and moves the current cell up a row for
        ''' each one taken out under it, each move walking every cell held to clear the selection; the current cell
        ''' is put aside while they go and then goes where those moves end. With every row gone Mono shows the first
        ''' row again but leaves its bar, which the scroll is read from, where it was: the bar goes back to the top.
        ''' </summary>
        Private Sub HoldRows(ByVal count As Integer)
            Dim column As Integer = -1
            If CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex >= count Then column = CurrentCell.ColumnIndex : CurrentCell = Nothing
            MyBase.RowCount = count
            If column >= 0 AndAlso count > 0 Then CurrentCell = Me(column, count - 1)
            If count = 0 Then ScrollTo(VerticalScrollBar, 0)
        End Sub

        ''' <summary>
        ''' Changes the selection of many cells with one repaint after: Mono repaints the whole grid for each cell whose selection
        ''' changes (its ClearSelection too), so letting go of a selection of millions of cells took seconds. Mono repaints only a
        ''' grid that has its window (handle), which the grid is without while they change.
        ''' </summary>
        Friend Sub ChangeSelection(ByVal change As System.Action)
            Dim window As Object = WindowField.GetValue(Me)
            WindowField.SetValue(Me, Nothing)
            Try
                change()
            Finally
                WindowField.SetValue(Me, window)
            End Try
            Invalidate()
        End Sub

        ''' <summary>
        ''' How many of the sheet's rows (or columns) the grid holds: those it was taken to, and those up to two
        ''' screens past the part scrolled over, and when that is more than it holds, at least twice as many,
        ''' so that a large sheet is not laid out cell by cell at once. What it held it keeps, within the sheet.
        ''' </summary>
        Private Shared Function Held(ByVal shown As Integer, ByRef reach As Integer, ByVal holding As Integer, ByVal total As Integer) As Integer
            If shown > holding Then shown = Math.Max(shown, 2 * holding)
            reach = Math.Min(total, Math.Max(reach, shown))
            Return reach
        End Function

        Private Function RowsHeld() As Integer
            Dim height As Integer = Math.Max(2, CInt(_sheet.Rows.Default.Height))
            Return Held((VerticalScrollingOffset + 2 * ClientSize.Height) \ height + 1, _rowReach, MyBase.RowCount, _sheet.RowCount)
        End Function

        Private Function ColumnsHeld() As Integer
            ' Mono's grid keeps the scrolled-over width, not the first column shown.
            Dim shown As Integer = 0, room As Integer = HorizontalScrollingOffset + 2 * ClientSize.Width
            While shown < _sheet.ColumnCount AndAlso room > 0
                room -= Math.Max(2, CInt(If(_sheet.Columns.Find(shown), _sheet.Columns.Default).Width))
                shown += 1
            End While
            Return Held(shown, _columnReach, Columns.Count, _sheet.ColumnCount)
        End Function

        ''' <summary>Makes the grid hold the rows and columns up to a cell.</summary>
        Friend Sub Reach(ByVal row As Integer, ByVal column As Integer)
            If row < MyBase.RowCount AndAlso column < Columns.Count Then Return
            _rowReach = Math.Max(_rowReach, row + 1)
            _columnReach = Math.Max(_columnReach, column + 1)
            SyncLayout()
            ' Mono's grid sets its scroll bars' range as it paints; a row or column shown at once is scrolled within the new one.
            RefreshBars()
        End Sub

        ''' <summary>Has Mono's grid set its scroll bars' range and visibility now, as it does when it paints.</summary>
        Private Sub RefreshBars()
            GetType(DataGridView).GetMethod("RefreshScrollBars", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.Invoke(Me, Nothing)
            EndBar()
        End Sub

        ''' <summary>
        ''' Mono draws whole columns from the one its offset falls in, and its horizontal bar ends a row header's width and a pixel
        ''' past where the last columns would fill the view, a column before those it draws at the end or past them: the bar ends
        ''' where the last whole columns start, and the grid goes with it where it stood past that (a column narrowed there).
        ''' </summary>
        Private Sub EndBar()
            If Columns.Count = 0 OrElse Not HorizontalScrollBar.Visible Then Return
            Dim room As Integer = ClientSize.Width - RowHeadersWidth - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0)
            Dim last As Integer = BandOffset(AddressOf ColumnWidth, FirstBandEndingWith(AddressOf ColumnWidth, Columns.Count - 1, room))
            HorizontalScrollBar.Maximum = last + HorizontalScrollBar.LargeChange - 1
            ' Mono's range, set first, moved the bar back within it: it stands where the grid is, and that within the bar.
            If HorizontalScrollingOffset > last Then ScrollWith(HorizontalScrollBar, last) Else HorizontalScrollBar.Value = HorizontalScrollingOffset
        End Sub

        ''' <summary>Adds rows and columns as the grid scrolls, or grows, towards the end of those it holds; with resync, takes in a change of the sheet's layout (rows or columns added keep those shown).</summary>
        Friend Sub HoldMore(Optional ByVal resync As Boolean = False)
            If _sheet Is Nothing OrElse (Not resync AndAlso RowsHeld() = MyBase.RowCount AndAlso ColumnsHeld() = Columns.Count) Then Return
            ' The rows and columns shown stay: Mono scrolls a current cell moved to the last of those held as far as its
            ' bars' Maximum, past their end, and shows the last ones there, until more are added.
            Dim top As Integer = GetViewportTopRow(0), left As Integer = GetViewportLeftColumn(0), held As Integer = MyBase.RowCount + Columns.Count
            SyncLayout()
            If resync AndAlso MyBase.RowCount + Columns.Count <= held Then Return
            If GetViewportTopRow(0) <> top Then ShowRow(0, top, VerticalPosition.Top)
            If GetViewportLeftColumn(0) <> left Then ShowColumn(0, left, HorizontalPosition.Left)
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            ' Mono's grid, resized, tells a scroll to where its bars stand, which moves no cell: an edit goes on, also where the
            ' grid goes with its bars, its editor moved with its cell.
            _resizing = True
            MyBase.OnSizeChanged(e)
            HoldMore()
            GoWithBars()
            _resizing = False
            If Not EditMode Then Return
            Dim bounds As Rectangle = GetCellDisplayRectangle(_editColumn, _editRow, False)
            If Not bounds.IsEmpty Then PlaceEditor(bounds)
        End Sub

        ''' <summary>
        ''' Mono's grid, made larger while scrolled to its end, sets its bar back to where the last rows (columns) fill the view,
        ''' or hides it where they all fit, but keeps them where they stood, a grey strip past them and the wheel scrolling
        ''' nothing (rows before them out of reach without a bar): it goes with its bar, also when shown after a resize hidden (a tab page).
        ''' </summary>
        Private Sub GoWithBars()
            If Not Visible OrElse VerticalScrollingOffset + HorizontalScrollingOffset = 0 Then Return
            RefreshBars()
            For Each bar As ScrollBar In {VerticalScrollBar, HorizontalScrollBar}
                Dim shown As Integer = If(bar.Visible, bar.Value, 0)
                If If(bar Is VerticalScrollBar, VerticalScrollingOffset, HorizontalScrollingOffset) > shown Then ScrollWith(bar, shown)
            Next
        End Sub

        ''' <summary>A width the user drags is kept in the sheet.</summary>
        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If Not _syncing AndAlso _sheet IsNot Nothing Then _sheet.Columns(e.Column.Index).Width = e.Column.Width
        End Sub

        ''' <summary>
        ''' A click on a column header selects the whole column, one on a row header the whole row; with Shift, the
        ''' columns (or rows) from the active cell's to the one clicked, and the active cell stays. A drag across
        ''' headers takes those from the one pressed, which the active cell goes to, to the one released on.
        ''' </summary>
        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            ' A drag from a cell that ends on the header is no click on it.
            If _sheet Is Nothing OrElse e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 OrElse _dragTo.HasValue Then Return
            If (ModifierKeys And Keys.Shift) = 0 Then _sheet.SetActiveCell(0, If(_headerPress.Type = DataGridViewHitTestType.ColumnHeader, _headerPress.ColumnIndex, e.ColumnIndex))
            Dim active As Integer = _sheet.ActiveColumnIndex
            _sheet.Models.Selection.SetSelection(0, Math.Min(active, e.ColumnIndex), _sheet.RowCount, Math.Abs(e.ColumnIndex - active) + 1)
        End Sub

        ''' <summary>A row header's click is told by the hit test (Mono's grid tells none of it); a press on a divider sizes the row and is none.</summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            e = AtPixel(e)
            MyBase.OnMouseClick(e)
            Dim hit As HitTestInfo = HitTest(e.X, e.Y)
            If _sheet Is Nothing OrElse e.Button <> MouseButtons.Left OrElse hit.Type <> DataGridViewHitTestType.RowHeader OrElse hit.RowIndex < 0 OrElse _dragTo.HasValue OrElse _headerPress.Type <> DataGridViewHitTestType.RowHeader Then Return
            If (ModifierKeys And Keys.Shift) = 0 Then _sheet.SetActiveCell(_headerPress.RowIndex, 0)
            Dim active As Integer = _sheet.ActiveRowIndex
            _sheet.Models.Selection.SetSelection(Math.Min(active, hit.RowIndex), 0, Math.Abs(hit.RowIndex - active) + 1, _sheet.ColumnCount)
        End Sub

        Protected Overrides Sub OnCellValueNeeded(ByVal e As DataGridViewCellValueEventArgs)
            If _sheet IsNot Nothing Then e.Value = _sheet.GetValue(e.RowIndex, e.ColumnIndex)
            MyBase.OnCellValueNeeded(e)
        End Sub

        ''' <summary>The cell type that paints the sheet's cells.</summary>
        Private Function PaintType() As GeneralCellType
            Return If(TryCast(_sheet.DefaultStyle.CellType, GeneralCellType), DefaultCellType)
        End Function

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If _sheet Is Nothing OrElse e.Handled Then Return
            Dim parts As DataGridViewPaintParts = DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.SelectionBackground Or DataGridViewPaintParts.Focus
            Dim headerFlags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            If e.RowIndex < 0 AndAlso e.ColumnIndex >= 0 Then
                e.Paint(e.ClipBounds, parts)
                TextRenderer.DrawText(e.Graphics, _sheet.ColumnHeaderText(e.ColumnIndex), e.CellStyle.Font, e.CellBounds, e.CellStyle.ForeColor, headerFlags)
            ElseIf e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
                e.Paint(e.ClipBounds, parts)
                TextRenderer.DrawText(e.Graphics, _sheet.RowHeaderText(e.RowIndex), e.CellStyle.Font, e.CellBounds, e.CellStyle.ForeColor, headerFlags)
            ElseIf e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim cell As Cell = _sheet.Cells.Find(e.RowIndex, e.ColumnIndex)
                If cell IsNot Nothing AndAlso Not cell.BackColor.IsEmpty Then
                    e.CellStyle.BackColor = cell.BackColor
                ElseIf Not _sheet.DefaultStyle.BackColor.IsEmpty Then
                    e.CellStyle.BackColor = _sheet.DefaultStyle.BackColor
                End If
                e.Paint(e.ClipBounds, parts)
                Dim look As New Appearance With {
                    .Font = e.CellStyle.Font,
                    .ForeColor = If(_sheet.DefaultStyle.ForeColor.IsEmpty, e.CellStyle.ForeColor, _sheet.DefaultStyle.ForeColor),
                    .HorizontalAlignment = If(cell IsNot Nothing AndAlso cell.HorizontalAlignment <> CellHorizontalAlignment.General, cell.HorizontalAlignment, _sheet.DefaultStyle.HorizontalAlignment)}
                Dim isSelected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
                PaintType().PaintCell(e.Graphics, e.CellBounds, look, _sheet.GetValue(e.RowIndex, e.ColumnIndex), isSelected, [ReadOnly], 1.0F)
                ' The active cell keeps a frame where no selection marks it (after the rename dialog cleared it), as the focus renderer draws it.
                If Not isSelected AndAlso e.RowIndex = _sheet.ActiveRowIndex AndAlso e.ColumnIndex = _sheet.ActiveColumnIndex Then e.Graphics.DrawRectangle(Pens.Black, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 2, e.CellBounds.Height - 2)
            Else
                Return
            End If
            e.Handled = True
        End Sub
#End Region

#Region "Editing"
        ''' <summary>The cell type that edits the sheet's cells: its Editor, else its CellType.</summary>
        Private Function EditType() As GeneralCellType
            Return If(TryCast(_sheet.DefaultStyle.Editor, GeneralCellType), PaintType())
        End Function

        ''' <summary>True while a cell is being edited.</summary>
        Public Shadows ReadOnly Property EditMode As Boolean
            Get
                Return _editType IsNot Nothing
            End Get
        End Property

        ''' <summary>The text box editing the active cell, while one is edited.</summary>
        Public Shadows ReadOnly Property EditingControl As Control
            Get
                Return If(EditMode, _editor, Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Sets the editor over the cell of the given bounds: its text stands where the cell draws it, a line and the pixels
        ''' Mono's box draws around it, centred as the cell centres its text, and past the cell's margin and padding (the box
        ''' has no margin of its own).
        ''' </summary>
        Private Sub PlaceEditor(ByVal bounds As Rectangle)
            Dim high As Integer = Math.Min(_editor.Font.Height + 3, bounds.Height - 2)
            _editor.SetBounds(bounds.X + 3, bounds.Y + 1 + (bounds.Height - 2 - high) \ 2, Math.Max(bounds.Width - 4, 8), Math.Max(high, 8))
        End Sub

        ''' <summary>
        ''' Opens the editor over the active cell with the cell's value, handed over by the editor cell type;
        ''' typed text, if given, replaces it.
        ''' </summary>
        Private Sub BeginCellEdit(ByVal typed As String)
            If _sheet Is Nothing OrElse EditMode OrElse [ReadOnly] OrElse CurrentCell Is Nothing Then Return
            If _editor Is Nothing Then
                _editor = New GeneralEditor With {.Visible = False, .BorderStyle = BorderStyle.None}
                AddHandler _editor.TextChanged, AddressOf EditorTextChanged
                AddHandler _editor.Validating, Sub(sender, e) EndCellEdit(True, False)
                ' The focus gone to another window (File > Export's dialog) sets the value too: Mono tells no Validating then; and
                ' given back to the editor so closed (the window active again), it goes on to the grid.
                AddHandler _editor.LostFocus, Sub(sender, e) EndCellEdit(True, False)
                AddHandler _editor.GotFocus, Sub(sender, e) If Not EditMode Then Focus()
                Controls.Add(_editor)
            End If
            _editRow = CurrentCell.RowIndex
            _editColumn = CurrentCell.ColumnIndex
            ' A cell scrolled out of view is brought back, so that the editor stands over it.
            ScrollInto(_editRow, _editColumn)
            _editor.Font = Font
            PlaceEditor(GetCellDisplayRectangle(_editColumn, _editRow, False))
            Dim editType As GeneralCellType = Me.EditType()
            editType.EditorControl = _editor
            editType.SetEditorValue(_sheet.GetValue(_editRow, _editColumn))
            ' Each cell's edit starts with no undo history, as the framework's editor does (Mono's box kept the earlier cells' typing).
            _editor.ClearUndo()
            ' The key typed replaces the value as a key typed into the box does, so that Undo Typing takes it out with the rest.
            If typed IsNot Nothing Then
                _editor.SelectAll()
                _editor.TypeKey(typed(0))
                _editor.SelectionStart = _editor.TextLength
            End If
            _editType = editType
            _editor.Visible = True
            _editor.Focus()
            RaiseEvent EditModeOn(Me, EventArgs.Empty)
            If typed IsNot Nothing Then RaiseEvent EditChange(Me, New EditorNotifyEventArgs)
        End Sub

        ''' <summary>
        ''' Closes the editor; with commit True its value is set as an undoable action. The grid takes the
        ''' focus back unless it is moving to another control.
        ''' </summary>
        Friend Sub EndCellEdit(ByVal commit As Boolean, Optional ByVal refocus As Boolean = True)
            If Not EditMode Then Return
            Dim editType As GeneralCellType = _editType
            If commit Then
                Dim value As Object = editType.GetEditorValue()
                If Not Object.Equals(value, _sheet.GetValue(_editRow, _editColumn)) Then
                    Undos.PerformUndoAction(New EditUndoAction(_sheet, _editRow, _editColumn, value))
                End If
            End If
            _editType = Nothing
            editType.EditorControl = Nothing
            _editor.Visible = False
            If refocus Then Focus()
            RaiseEvent EditModeOff(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' The grid left with no mouse button down for its container itself takes the focus back (a press elsewhere keeps it). Mono's
        ''' activation of a window sets its active control anew from the top, which leaves the grid and clears the active control of the
        ''' containers between: where the grid stands in two (the table of means' split containers), the inner one kept the focus and
        ''' the keys typed were lost.
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)
            Dim container As Control = CType(GetContainerControl(), Control)
            If MouseButtons = MouseButtons.None Then BeginInvoke(New MethodInvoker(Sub() If Not IsDisposed AndAlso container.Focused Then Focus()))
        End Sub

        Private Sub EditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If EditMode Then RaiseEvent EditChange(Me, New EditorNotifyEventArgs)
        End Sub

        ''' <summary>Cells are edited in the grid's own text box only; Mono's grid would start its own editor on a click on the current cell.</summary>
        Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
            Return False
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            BeginCellEdit(e.KeyChar.ToString())
            e.Handled = True
        End Sub

        ''' <summary>
        ''' A shift click extends the selection from the active cell, which stays the active one. A right or middle click
        ''' leaves the active cell and the selection to the menu that acts on them (Mono's grid selects the cell).
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            e = AtPixel(e)
            EndCellEdit(True)
            ' A press takes the focus, as the framework's grid does: Mono's leaves it where it was, nowhere once a dialog closed.
            If Not Focused Then Focus()
            If e.Button <> MouseButtons.Left Then Return
            Dim hit As HitTestInfo = HitTest(e.X, e.Y)
            _dragTo = If(hit.Type = DataGridViewHitTestType.Cell, New Point(-1, -1), CType(Nothing, Point?))
            ' Over a divider Mono shows the split cursor, and the press sizes the row or column.
            _headerPress = If(Cursor = Cursors.Default, hit, HitTestInfo.Nowhere)
            ' A double click's second press on a header takes its column, as the program renames the active one: at the
            ' header's right edge Mono tells no click of the first (it sizes the column there).
            If e.Clicks = 2 AndAlso hit.Type = DataGridViewHitTestType.ColumnHeader Then OnColumnHeaderMouseClick(New DataGridViewCellMouseEventArgs(hit.ColumnIndex, -1, e.X, e.Y, e))
            Dim anchor As DataGridViewCell = If((ModifierKeys And Keys.Shift) <> 0, CurrentCell, Nothing)
            ' A click on a cell without Ctrl keeps none of the selection (a Shift+click selects anew below): the range set goes first.
            If _dragTo.HasValue AndAlso (ModifierKeys And Keys.Control) = 0 AndAlso _sheet IsNot Nothing Then _sheet.Models.Selection.LetGo()
            ' With Shift Mono selects from its own anchor cell by cell, and clears at CurrentCell below: with one repaint each (ChangeSelection).
            If anchor IsNot Nothing AndAlso _dragTo.HasValue Then ChangeSelection(Sub() MyBase.OnMouseDown(e)) Else MyBase.OnMouseDown(e)
            ' Mono's grid takes a Ctrl+clicked cell out of the selection; the rest of a range it holds in part stays selected.
            If (ModifierKeys And Keys.Control) <> 0 AndAlso hit.Type = DataGridViewHitTestType.Cell AndAlso _sheet IsNot Nothing Then _sheet.Models.Selection.ClickedOff(hit.RowIndex, hit.ColumnIndex)
            If anchor Is Nothing OrElse Not _dragTo.HasValue OrElse _sheet Is Nothing Then Return
            ' Mono's grid selects from the cell last clicked without Shift, not from one reached by keys or Ctrl+click.
            Dim clicked As DataGridViewCell = CurrentCell
            ChangeSelection(Sub() CurrentCell = anchor)
            _sheet.Models.Selection.ExtendSelection(clicked.RowIndex, clicked.ColumnIndex)
        End Sub

        ''' <summary>
        ''' A drag with the left button selects from the active cell to the cell under the pointer (Mono's grid selects
        ''' nothing); past an edge of the cells shown, to the row or column beyond it, which is scrolled in.
        ''' </summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(AtPixel(e))
            If _sheet Is Nothing OrElse e.Button <> MouseButtons.Left OrElse EditMode OrElse Not _dragTo.HasValue Then Return
            Dim corner As Rectangle = GetCellDisplayRectangle(GetViewportRightColumn(0), GetViewportBottomRow(0), False)
            _dragTimer.Enabled = e.Y < ColumnHeadersHeight OrElse e.Y >= corner.Bottom OrElse e.X < RowHeadersWidth OrElse e.X >= corner.Right
            Dim hit As HitTestInfo = HitTest(Math.Min(Math.Max(e.X, RowHeadersWidth + 2), corner.Right - 2) + 1, Math.Min(Math.Max(e.Y, ColumnHeadersHeight + 2), corner.Bottom - 2) + 1)
            If hit.Type <> DataGridViewHitTestType.Cell Then Return
            Dim row As Integer = hit.RowIndex + If(e.Y < ColumnHeadersHeight, -1, If(e.Y >= corner.Bottom, 1, 0))
            Dim column As Integer = hit.ColumnIndex + If(e.X < RowHeadersWidth, -1, If(e.X >= corner.Right, 1, 0))
            row = Math.Max(0, Math.Min(_sheet.RowCount - 1, row))
            column = Math.Max(0, Math.Min(_sheet.ColumnCount - 1, column))
            If _dragTo.Value = New Point(column, row) Then Return
            _dragTo = New Point(column, row)
            _sheet.Models.Selection.ExtendSelection(row, column)
            ScrollInto(row, column)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(AtPixel(e))
        End Sub

        ''' <summary>
        ''' The point Mono's grid takes for the pixel at e: its hit test counts each cell's, header's and row header's
        ''' first pixel row and column to the part before it and the pixel past its last to it, one off from where it draws them.
        ''' The pixel before a scroll bar stays, as the one past it is the bar's.
        ''' </summary>
        Private Function AtPixel(ByVal e As MouseEventArgs) As MouseEventArgs
            Dim x As Integer = If(HitTest(e.X + 1, e.Y).Type = DataGridViewHitTestType.VerticalScrollBar, e.X, e.X + 1)
            Dim y As Integer = If(HitTest(e.X, e.Y + 1).Type = DataGridViewHitTestType.HorizontalScrollBar, e.Y, e.Y + 1)
            Return New MouseEventArgs(e.Button, e.Clicks, x, y, e.Delta)
        End Function

        ''' <summary>
        ''' A drag ends when the grid is hidden or shown (Escape hides a panel's sheet): Mono misses a release made while
        ''' it is hidden and tells the grid of its showing only, so the drag went on selecting and scrolling once it was shown.
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            _dragTo = Nothing
            _dragTimer.Stop()
            ' Mono lays out only the bars it sees shown, none while the grid is hidden: they are laid out as it is shown.
            If Visible Then PerformLayout()
            GoWithBars()
        End Sub

        Private Sub OnDragTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles _dragTimer.Tick
            If IsDisposed OrElse MouseButtons <> MouseButtons.Left Then _dragTimer.Stop() : Return
            Dim p As Point = PointToClient(MousePosition)
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, p.X, p.Y, 0))
        End Sub

        ''' <summary>Scrolls a cell outside the rows and columns shown into view, at the edge it lies beyond.</summary>
        Private Sub ScrollInto(ByVal row As Integer, ByVal column As Integer)
            If row > GetViewportBottomRow(0) Then ShowRow(0, row, VerticalPosition.Bottom) Else If row < GetViewportTopRow(0) Then ShowRow(0, row, VerticalPosition.Top)
            If column > GetViewportRightColumn(0) Then ShowColumn(0, column, HorizontalPosition.Right) Else If column < GetViewportLeftColumn(0) Then ShowColumn(0, column, HorizontalPosition.Left)
        End Sub

        ''' <summary>
        ''' A notch of the wheel scrolls by the system's wheel lines, in whole rows (Mono's notch is that many rows' height
        ''' and a pixel each, so now and then it scrolled a row more).
        ''' </summary>
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            ShowRow(0, Math.Min(MyBase.RowCount - 1, Math.Max(0, GetViewportTopRow(0) - Math.Sign(e.Delta) * SystemInformation.MouseWheelScrollLines)), VerticalPosition.Top)
        End Sub

        Protected Overrides Sub OnScroll(ByVal e As ScrollEventArgs)
            If Not _resizing Then EndCellEdit(True)
            MyBase.OnScroll(e)
            HoldMore()
            ' Within a resize Mono's scroll goes on setting its first column after this: the grid goes with the bar after it (GoWithBars).
            If Not _resizing Then EndBar()
            ' Mono scrolls a current cell moved to the last row (column) to its bar's Maximum, past the end, where a move back
            ' scrolled nothing until it passed that end: the bar goes back to where the last ones fill the view.
            If VerticalScrollBar.Value > VerticalScrollBar.Maximum - VerticalScrollBar.LargeChange + 1 Then ShowRow(0, GetViewportTopRow(0), VerticalPosition.Top)
            If HorizontalScrollBar.Value > HorizontalScrollBar.Maximum - HorizontalScrollBar.LargeChange + 1 Then ShowColumn(0, GetViewportLeftColumn(0), HorizontalPosition.Left)
        End Sub

        ''' <summary>
        ''' Mono sets its bars as it paints, the vertical bar's step a row's height and a pixel, and shows the row its offset falls in,
        ''' so that now and then a click on the bar's arrows skipped a row: the step is a row's height.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _sheet IsNot Nothing Then VerticalScrollBar.SmallChange = Math.Max(2, CInt(_sheet.Rows.Default.Height))
            EndBar()
        End Sub

        ''' <summary>
        ''' A click on the horizontal bar's arrows scrolls one column from the first shown, as the framework's grid does: Mono's bar
        ''' steps by that column's width, so that a click back from a column wider than the one before it skipped that one.
        ''' </summary>
        Private Sub StepColumn(ByVal sender As Object, ByVal e As ScrollEventArgs)
            If e.Type <> ScrollEventType.SmallIncrement AndAlso e.Type <> ScrollEventType.SmallDecrement Then Return
            Dim column As Integer = Math.Max(0, GetViewportLeftColumn(0) + If(e.Type = ScrollEventType.SmallIncrement, 1, -1))
            e.NewValue = Math.Min(HorizontalScrollBar.Maximum - HorizontalScrollBar.LargeChange + 1, BandOffset(AddressOf ColumnWidth, column))
        End Sub

        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            ' A header's double click is told by OnMouseDoubleClick.
            If e.RowIndex < 0 Then Return
            Dim args As New CellClickEventArgs(False)
            RaiseEvent CellDoubleClick(Me, args)
            If Not args.Cancel AndAlso e.ColumnIndex >= 0 Then BeginCellEdit(Nothing)
        End Sub

        ''' <summary>A double click with another button than the left is none, as its press takes no cell (Mono's grid edits the active cell).</summary>
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            If TypeOf e Is MouseEventArgs AndAlso CType(e, MouseEventArgs).Button <> MouseButtons.Left Then Return
            MyBase.OnDoubleClick(e)
        End Sub

        ''' <summary>A double click on a column header (Mono's grid tells OnCellDoubleClick of cells only).</summary>
        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            e = AtPixel(e)
            MyBase.OnMouseDoubleClick(e)
            If e.Button = MouseButtons.Left AndAlso HitTest(e.X, e.Y).Type = DataGridViewHitTestType.ColumnHeader Then RaiseEvent CellDoubleClick(Me, New CellClickEventArgs(True))
        End Sub

        ''' <summary>
        ''' Keys the grid handles itself: F2 edits, Ctrl+Down and Ctrl+Right go to the last row and column, Ctrl+A selects the
        ''' sheet; while editing, Enter, Tab (forward or with Shift back) and the up and down arrows set the value and move,
        ''' Escape drops it.
        ''' </summary>
        Private Function ProcessEditKey(ByVal keyData As Keys) As Boolean
            If Not EditMode Then
                Select Case keyData
                    Case Keys.F2
                        BeginCellEdit(Nothing)
                    Case Keys.Control Or Keys.Down
                        ' To the sheet's last row (and column): Mono's grid would stop at the last one it holds.
                        If _sheet IsNot Nothing Then MoveActiveCell(_sheet.RowCount, 0)
                    Case Keys.Control Or Keys.Right
                        If _sheet IsNot Nothing Then MoveActiveCell(0, _sheet.ColumnCount)
                    Case Keys.Control Or Keys.A
                        ' The whole sheet: Mono's grid would select the cells it holds.
                        If _sheet IsNot Nothing Then _sheet.Models.Selection.SetSelection(0, 0, _sheet.RowCount, _sheet.ColumnCount)
                    Case Keys.Control Or Keys.Z
                        ' The grid's own undo and redo keys, where no enabled item of its menu holds them.
                        Undos.Undo()
                    Case Keys.Control Or Keys.Y
                        Undos.Redo()
                    Case Else
                        Return False
                End Select
                Return True
            End If
            Select Case keyData
                Case Keys.Escape
                    EndCellEdit(False)
                Case Keys.Enter, Keys.Down
                    EndCellEdit(True)
                    MoveActiveCell(1, 0)
                Case Keys.Up
                    EndCellEdit(True)
                    MoveActiveCell(-1, 0)
                Case Keys.Tab
                    EndCellEdit(True)
                    MoveActiveCell(0, 1)
                Case Keys.Shift Or Keys.Tab
                    EndCellEdit(True)
                    MoveActiveCell(0, -1)
                Case Else
                    Return False
            End Select
            Return True
        End Function
#End Region

#Region "Key actions"
        Friend Function InputMapFor(ByVal mode As InputMapMode) As InputMap
            If Not _inputMaps.ContainsKey(mode) Then _inputMaps(mode) = New InputMap
            Return _inputMaps(mode)
        End Function

        Friend ReadOnly Property Actions As ActionMap
            Get
                Return _actionMap
            End Get
        End Property

        ''' <summary>Performs what the input map binds to a keystroke: while editing the WhenAncestorOfFocused map, else WhenFocused.</summary>
        Private Function PerformKey(ByVal keystroke As Keystroke) As Boolean
            If _sheet Is Nothing Then Return False
            Dim editing As Boolean = EditMode
            Dim actionKey As Object = InputMapFor(If(editing, InputMapMode.WhenAncestorOfFocused, InputMapMode.WhenFocused)).Find(keystroke)
            If actionKey Is Nothing Then Return False
            Dim target As Object = If(TypeOf actionKey Is Action OrElse TypeOf actionKey Is UndoAction, actionKey, _actionMap.Find(actionKey))
            If target Is Nothing Then Return False
            ' A read-only sheet's cells are not changed by a key (the table of means binds Delete to its clear on its result grid too).
            If TypeOf target Is UndoAction AndAlso _sheet.OperationMode = OperationMode.ReadOnly Then Return True
            If editing Then EndCellEdit(True)
            If TypeOf target Is Action Then
                CType(target, Action).PerformAction(Me)
            ElseIf TypeOf target Is UndoAction Then
                ' The bound undo action is a pattern: each key press does a new one, so that each keeps its own undo state.
                Undos.PerformUndoAction(CType(Activator.CreateInstance(target.GetType(), True), UndoAction))
            End If
            Return True
        End Function

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If ProcessMenuShortcut(keyData) Then Return True
            If PerformKey(New Keystroke(keyData And Keys.KeyCode, keyData And Keys.Modifiers)) OrElse ProcessEditKey(keyData) OrElse ExtendByKey(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>
        ''' A shortcut of the grid's own context menu clicks its item; Mono's own search takes the first menu that
        ''' holds the keys, which on a form with two grids may be the other grid's. A key Mono names None (the menu
        ''' key) is no shortcut, and matches no item that has none.
        ''' </summary>
        Private Function ProcessMenuShortcut(ByVal keyData As Keys) As Boolean
            If ContextMenuStrip Is Nothing OrElse keyData = Keys.None Then Return False
            For Each item As ToolStripItem In ContextMenuStrip.Items
                If TypeOf item Is ToolStripMenuItem AndAlso CType(item, ToolStripMenuItem).ShortcutKeys = keyData AndAlso item.Enabled Then
                    item.PerformClick()
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Shift and an arrow move the far corner of the selection by one cell, Shift and Page Down or Up by a
        ''' page, Shift+Home to the first column, Ctrl+Shift+Home to the first cell; the active cell stays.
        ''' </summary>
        Private Function ExtendByKey(ByVal keyData As Keys) As Boolean
            ' The selection is read, once, for Shift with an arrow, Home, Page Up or Down alone: reading it walks every cell the grid holds.
            If _sheet Is Nothing OrElse EditMode OrElse (keyData And Keys.Shift) = 0 OrElse (keyData And Keys.KeyCode) < Keys.PageUp OrElse (keyData And Keys.KeyCode) > Keys.Down Then Return False
            Dim ranges As List(Of Model.CellRange) = _sheet.Models.Selection.Ranges
            Dim range As Model.CellRange = If(ranges.Count > 0, ranges(ranges.Count - 1), New Model.CellRange(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex, 1, 1))
            Dim row As Integer = If(range.Row < _sheet.ActiveRowIndex, range.Row, range.Row + range.RowCount - 1)
            Dim column As Integer = If(range.Column < _sheet.ActiveColumnIndex, range.Column, range.Column + range.ColumnCount - 1)
            Dim corner As New Point(column, row)
            Dim page As Integer = Math.Max(1, DisplayedRowCount(False))
            Select Case keyData
                Case Keys.Shift Or Keys.Down : row += 1
                Case Keys.Shift Or Keys.Up : row -= 1
                Case Keys.Shift Or Keys.Right : column += 1
                Case Keys.Shift Or Keys.Left : column -= 1
                Case Keys.Shift Or Keys.PageDown : row += page
                Case Keys.Shift Or Keys.PageUp : row -= page
                Case Keys.Shift Or Keys.Home : column = 0
                Case Keys.Control Or Keys.Shift Or Keys.Home : row = 0 : column = 0
                Case Else : Return False
            End Select
            row = Math.Max(0, Math.Min(_sheet.RowCount - 1, row))
            column = Math.Max(0, Math.Min(_sheet.ColumnCount - 1, column))
            _sheet.Models.Selection.ExtendSelection(row, column)
            ' The rows (or columns) a selection spans whole after a key that leaves their far edge where it was (a header's row, Ctrl+A,
            ' also with a Ctrl+clicked cell of it taken out) stay as shown: that edge is no cell moved to.
            ScrollInto(If(row = corner.Y AndAlso Math.Abs(row - _sheet.ActiveRowIndex) + 1 = _sheet.RowCount, GetViewportTopRow(0), row),
                       If(column = corner.X AndAlso Math.Abs(column - _sheet.ActiveColumnIndex) + 1 = _sheet.ColumnCount, GetViewportLeftColumn(0), column))
            Return True
        End Function

        Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
            Const WM_CHAR As Integer = &H102
            If m.Msg = WM_CHAR AndAlso Not EditMode AndAlso PerformKey(New Keystroke(ChrW(m.WParam.ToInt32()))) Then Return True
            Return MyBase.ProcessKeyEventArgs(m)
        End Function

        Friend Sub MoveActiveCell(ByVal rows As Integer, ByVal columns As Integer)
            Dim row As Integer = Math.Max(0, Math.Min(_sheet.RowCount - 1, _sheet.ActiveRowIndex + rows))
            Dim column As Integer = Math.Max(0, Math.Min(_sheet.ColumnCount - 1, _sheet.ActiveColumnIndex + columns))
            _sheet.SetActiveCell(row, column)
        End Sub

        ''' <summary>Moves to (or selects up to, scrolling it into view as Shift and an arrow do) the last cell with data: of the sheet, or of the active row.</summary>
        Friend Sub MoveToLastData(ByVal wholeSheet As Boolean, ByVal extend As Boolean)
            Dim row As Integer = If(wholeSheet, Math.Max(0, _sheet.NonEmptyRowCount - 1), _sheet.ActiveRowIndex)
            Dim column As Integer = Math.Max(0, _sheet.NonEmptyColumnCount - 1)
            If Not wholeSheet Then
                While column > 0 AndAlso _sheet.GetValue(row, column) Is Nothing
                    column -= 1
                End While
            End If
            If extend Then _sheet.Models.Selection.ExtendSelection(row, column) : ScrollInto(row, column) Else _sheet.SetActiveCell(row, column)
        End Sub
#End Region

#Region "Viewport"
        Public Function GetActiveRowViewportIndex() As Integer
            Return 0
        End Function

        Public Function GetActiveColumnViewportIndex() As Integer
            Return 0
        End Function

        ''' <summary>The first row shown, told by the scrolled offset (Mono's grid leaves FirstDisplayedScrollingRowIndex at 0 as it scrolls).</summary>
        Public Function GetViewportTopRow(ByVal viewport As Integer) As Integer
            ' At the end Mono stops the first row where the last rows fill the view, while the offset goes on.
            Return Math.Max(0, Math.Min(MyBase.RowCount - DisplayedRowCount(False), BandAt(AddressOf RowHeight, MyBase.RowCount, VerticalScrollingOffset)))
        End Function

        Public Function GetViewportBottomRow(ByVal viewport As Integer) As Integer
            Return GetViewportTopRow(viewport) + Math.Max(1, DisplayedRowCount(False)) - 1
        End Function

        Public Function GetViewportLeftColumn(ByVal viewport As Integer) As Integer
            Return Math.Max(0, Math.Min(Columns.Count - DisplayedColumnCount(False), BandAt(AddressOf ColumnWidth, Columns.Count, HorizontalScrollingOffset)))
        End Function

        Public Function GetViewportRightColumn(ByVal viewport As Integer) As Integer
            Return GetViewportLeftColumn(viewport) + Math.Max(1, DisplayedColumnCount(False)) - 1
        End Function

        ''' <summary>Scrolls so that the row is the top (or bottom) visible one.</summary>
        Public Sub ShowRow(ByVal viewport As Integer, ByVal row As Integer, ByVal position As VerticalPosition)
            Reach(row, 0)
            If row < 0 OrElse row >= MyBase.RowCount Then Return
            If position = VerticalPosition.Bottom Then row = FirstBandEndingWith(AddressOf RowHeight, row, ClientSize.Height - ColumnHeadersHeight - If(HorizontalScrollBar.Visible, HorizontalScrollBar.Height, 0))
            ScrollTo(VerticalScrollBar, BandOffset(AddressOf RowHeight, row))
        End Sub

        Public Sub ShowColumn(ByVal viewport As Integer, ByVal column As Integer, ByVal position As HorizontalPosition)
            Reach(0, column)
            If column < 0 OrElse column >= MyBase.ColumnCount Then Return
            If position = HorizontalPosition.Right Then column = FirstBandEndingWith(AddressOf ColumnWidth, column, ClientSize.Width - RowHeadersWidth - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0))
            ScrollTo(HorizontalScrollBar, BandOffset(AddressOf ColumnWidth, column))
        End Sub

        Private Function RowHeight(ByVal row As Integer) As Integer
            Return Rows(row).Height
        End Function

        Private Function ColumnWidth(ByVal column As Integer) As Integer
            Return Columns(column).Width
        End Function

        ''' <summary>The row or column (of count, sized by size) that a scrolled offset lies in; the last one past them all.</summary>
        Private Shared Function BandAt(ByVal size As Func(Of Integer, Integer), ByVal count As Integer, ByVal offset As Integer) As Integer
            Dim index As Integer = 0
            While index < count - 1 AndAlso offset >= size(index)
                offset -= size(index)
                index += 1
            End While
            Return index
        End Function

        ''' <summary>The offset at which a row or column starts: the sizes of those before it.</summary>
        Private Shared Function BandOffset(ByVal size As Func(Of Integer, Integer), ByVal index As Integer) As Integer
            Dim offset As Integer = 0
            For i As Integer = 0 To index - 1
                offset += size(i)
            Next
            Return offset
        End Function

        ''' <summary>The first row or column of those that fill a view of the given room ending with the one at index.</summary>
        Private Shared Function FirstBandEndingWith(ByVal size As Func(Of Integer, Integer), ByVal index As Integer, ByVal room As Integer) As Integer
            room -= size(index)
            While index > 0 AndAlso room >= size(index - 1)
                index -= 1
                room -= size(index)
            End While
            Return index
        End Function

        ''' <summary>
        ''' Moves a scroll bar and scrolls the grid with it: Mono's grid scrolls on its bars' Scroll event only, and
        ''' only stores FirstDisplayedScrollingRowIndex and FirstDisplayedScrollingColumnIndex.
        ''' </summary>
        Private Shared Sub ScrollTo(ByVal bar As ScrollBar, ByVal offset As Integer)
            offset = Math.Max(bar.Minimum, Math.Min(Math.Max(bar.Minimum, bar.Maximum - bar.LargeChange + 1), offset))
            If offset <> bar.Value Then ScrollWith(bar, offset)
        End Sub

        ''' <summary>Sets a scroll bar and has the grid scroll with it, through the bar's Scroll event.</summary>
        Private Shared Sub ScrollWith(ByVal bar As ScrollBar, ByVal offset As Integer)
            bar.Value = offset
            GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, {New ScrollEventArgs(ScrollEventType.ThumbPosition, offset)})
        End Sub

        Public Sub ShowActiveCell(ByVal vertical As VerticalPosition, ByVal horizontal As HorizontalPosition)
            If _sheet Is Nothing Then Return
            ShowRow(0, _sheet.ActiveRowIndex, vertical)
            ShowColumn(0, _sheet.ActiveColumnIndex, horizontal)
        End Sub

        ''' <summary>
        ''' Mono's move to a cell (keys, Enter), in a grid showing no whole row (column), scrolls from the row before the first
        ''' shown, at the first row from none, which threw at each key, else a row past the cell; a move up to a row lands on it:
        ''' the grid first shows the row after the cell at the top (the column after it at the left).
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            If Not MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick) Then Return False
            ' Mono's move by a key or CurrentCell (not a click) clears the selection next, unless Shift extends it: the range set goes first.
            If setAnchorCellAddress AndAlso Not throughMouseClick AndAlso (ModifierKeys And Keys.Shift) = 0 AndAlso _sheet IsNot Nothing Then _sheet.Models.Selection.LetGo()
            If Not throughMouseClick AndAlso rowIndex > 0 AndAlso DisplayedRowCount(False) = 0 Then ShowRow(0, rowIndex + 1, VerticalPosition.Top)
            If Not throughMouseClick AndAlso columnIndex > 0 AndAlso DisplayedColumnCount(False) = 0 Then ShowColumn(0, columnIndex + 1, HorizontalPosition.Left)
            Return True
        End Function
#End Region
    End Class

    ''' <summary>The grid control: its sheets, undo list, key maps and settings.</summary>
    Public Class FpSpread
        Inherits SpreadView

        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return SheetList
            End Get
        End Property

        Public ReadOnly Property UndoManager As UndoManager
            Get
                Return Undos
            End Get
        End Property

        Public ReadOnly Property NamedStyles As New NamedStyleCollection

        Public Function GetInputMap(ByVal mode As InputMapMode) As InputMap
            Return InputMapFor(mode)
        End Function

        Public Function GetActionMap() As ActionMap
            Return Actions
        End Function

        Public Property Skin As SpreadSkin
        Public Property FocusRenderer As Object
        Public Property ClipboardOptions As ClipboardOptions
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property ColumnSplitBoxPolicy As SplitBoxPolicy
        Public Property RowSplitBoxPolicy As SplitBoxPolicy
        Public Property ScrollTipPolicy As ScrollTipPolicy
        Public Property ScrollBarTrackPolicy As ScrollBarTrackPolicy
        Public Property AllowUserZoom As Boolean
        Public Property ScrollBarShowMax As Boolean
        Public Property ScrollBarMaxAlign As Boolean
        Public Property AllowCellOverflow As Boolean
        Public Property AllowDragDrop As Boolean
        Public Property AllowDragFill As Boolean
        Public Property AllowEditOverflow As Boolean
        Public Property AllowUserFormulas As Boolean
        Public Property ClipboardPasteToFill As Boolean
        Public Property EditModeReplace As Boolean
        Public Property SuspendAnimations As Boolean
    End Class
End Namespace
