' Replacement of the outside spreadsheet grid control: undoable actions and the list that undoes and redoes
' them. Actions are given the grid (a SpreadView) as sender.
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread.UndoRedo
    Public MustInherit Class UndoAction
        ''' <summary>Does the action; True when it was done and can be undone.</summary>
        Public MustOverride Function PerformUndoAction(ByVal sender As Object) As Boolean
        ''' <summary>Saves what the action is about to change.</summary>
        Protected MustOverride Function SaveUndoState() As Boolean
        Public MustOverride Function Undo(ByVal sender As Object) As Boolean
    End Class

    ''' <summary>Copies the selection (or the active cell) to the clipboard and empties it.</summary>
    Public Class ClipboardCutUndoAction
        Inherits UndoAction
        Private _sheet As SheetView
        Private _range As CellRange
        Private _saved As CellInfoRange

        Public Overrides Function PerformUndoAction(ByVal sender As Object) As Boolean
            Dim view As SpreadView = TryCast(sender, SpreadView)
            If view Is Nothing OrElse view.GetSheetView() Is Nothing Then Return False
            ' Redone, the same cells are emptied again.
            If _saved IsNot Nothing Then _sheet.ClearRange(_range.Row, _range.Column, _range.RowCount, _range.ColumnCount, True) : Return True
            _sheet = view.GetSheetView()
            _range = _sheet.CopyRange()
            If Not SaveUndoState() Then Return False
            _sheet.ClipboardCopy()
            _sheet.ClearRange(_range.Row, _range.Column, _range.RowCount, _range.ColumnCount, True)
            Return True
        End Function

        Protected Overrides Function SaveUndoState() As Boolean
            _saved = CellInfoRange.FromCellRange(_sheet, _range, Nothing, Nothing)
            Return True
        End Function

        Public Overrides Function Undo(ByVal sender As Object) As Boolean
            If _saved Is Nothing Then Return False
            _saved.PasteInto(_sheet, _range.Row, _range.Column)
            Return True
        End Function
    End Class

    ''' <summary>Pastes the clipboard's text at the active cell, or fills the selection with it (ClipboardPasteToFill).</summary>
    Public Class ClipboardPasteUndoAction
        Inherits UndoAction
        Private _sheet As SheetView
        Private _range As CellRange
        Private _saved As CellInfoRange
        Private _pasted As CellInfoRange

        Public Overrides Function PerformUndoAction(ByVal sender As Object) As Boolean
            Dim view As SpreadView = TryCast(sender, SpreadView)
            If view Is Nothing OrElse view.GetSheetView() Is Nothing Then Return False
            ' Redone, the values pasted before go back into the same cells.
            If _pasted IsNot Nothing Then _pasted.PasteInto(_sheet, _range.Row, _range.Column) : Return True
            _sheet = view.GetSheetView()
            Dim values As Object(,) = SheetView.ParseText(Clipboard.GetText())
            If values Is Nothing Then Return False
            _range = New CellRange(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex,
                                   Math.Min(values.GetLength(0), _sheet.RowCount - _sheet.ActiveRowIndex),
                                   Math.Min(values.GetLength(1), _sheet.ColumnCount - _sheet.ActiveColumnIndex))
            ' With ClipboardPasteToFill, a selection that is a multiple of the copied block in size is filled with it.
            Dim target As CellRange = _sheet.CopyRange()
            If TryCast(view, FpSpread)?.ClipboardPasteToFill AndAlso target.RowCount Mod values.GetLength(0) = 0 AndAlso target.ColumnCount Mod values.GetLength(1) = 0 AndAlso
                    target.RowCount * target.ColumnCount > values.Length AndAlso target.Row + target.RowCount <= _sheet.RowCount AndAlso target.Column + target.ColumnCount <= _sheet.ColumnCount Then
                _range = target
                If Not SaveUndoState() Then Return False
                For r As Integer = 0 To target.RowCount - 1
                    For c As Integer = 0 To target.ColumnCount - 1
                        _sheet.SetValue(target.Row + r, target.Column + c, values(r Mod values.GetLength(0), c Mod values.GetLength(1)))
                    Next
                Next
            Else
                If Not SaveUndoState() Then Return False
                Dim data As New DataObject
                data.SetData(DataFormats.UnicodeText, Clipboard.GetText())
                If _sheet.ClipboardPaste(ClipboardPasteOptions.All, data) Is Nothing Then Return False
            End If
            _pasted = CellInfoRange.FromCellRange(_sheet, _range, Nothing, Nothing)
            Return True
        End Function

        Protected Overrides Function SaveUndoState() As Boolean
            If _range.RowCount <= 0 OrElse _range.ColumnCount <= 0 Then Return False
            _saved = CellInfoRange.FromCellRange(_sheet, _range, Nothing, Nothing)
            Return True
        End Function

        Public Overrides Function Undo(ByVal sender As Object) As Boolean
            If _saved Is Nothing Then Return False
            _saved.PasteInto(_sheet, _range.Row, _range.Column)
            Return True
        End Function
    End Class

    ''' <summary>A value typed into a cell.</summary>
    Friend Class EditUndoAction
        Inherits UndoAction
        Private ReadOnly _sheet As SheetView
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer
        Private ReadOnly _value As Object
        Private _oldValue As Object

        Friend Sub New(ByVal sheet As SheetView, ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            _sheet = sheet
            _row = row
            _column = column
            _value = value
        End Sub

        Public Overrides Function PerformUndoAction(ByVal sender As Object) As Boolean
            SaveUndoState()
            _sheet.SetValue(_row, _column, _value)
            Return True
        End Function

        Protected Overrides Function SaveUndoState() As Boolean
            _oldValue = _sheet.GetValue(_row, _column)
            Return True
        End Function

        Public Overrides Function Undo(ByVal sender As Object) As Boolean
            _sheet.SetValue(_row, _column, _oldValue)
            Return True
        End Function
    End Class

    ''' <summary>Does actions and keeps them, so that the last one done can be undone and the last undone redone.</summary>
    Public Class UndoManager
        Private ReadOnly _view As SpreadView
        Public ReadOnly Property UndoList As New ArrayList
        Public ReadOnly Property RedoList As New ArrayList

        Friend Sub New(ByVal view As SpreadView)
            _view = view
        End Sub

        Public Function PerformUndoAction(ByVal action As UndoAction) As Boolean
            If Not action.PerformUndoAction(_view) Then Return False
            If _view.AllowUndo Then
                UndoList.Add(action)
                RedoList.Clear()
            End If
            Return True
        End Function

        Public ReadOnly Property CanUndo As Boolean
            Get
                Return UndoList.Count > 0
            End Get
        End Property

        Public ReadOnly Property CanRedo As Boolean
            Get
                Return RedoList.Count > 0
            End Get
        End Property

        Public Function Undo() As Boolean
            If Not CanUndo Then Return False
            Dim action As UndoAction = CType(UndoList(UndoList.Count - 1), UndoAction)
            UndoList.RemoveAt(UndoList.Count - 1)
            RedoList.Add(action)
            Return action.Undo(_view)
        End Function

        Public Function Redo() As Boolean
            If Not CanRedo Then Return False
            Dim action As UndoAction = CType(RedoList(RedoList.Count - 1), UndoAction)
            RedoList.RemoveAt(RedoList.Count - 1)
            UndoList.Add(action)
            Return action.PerformUndoAction(_view)
        End Function
    End Class
End Namespace
