' Replacement of the outside spreadsheet grid control: key maps. An input map binds a keystroke to an action
' name (or to an action); the action map binds names to actions, which the grid performs on that key.
Imports FarPoint.Win.Spread.UndoRedo

Namespace FarPoint.Win.Spread
    ''' <summary>Something the grid does on a key; sender is the grid (a SpreadView).</summary>
    Public MustInherit Class Action
        Public MustOverride Sub PerformAction(ByVal sender As Object)
    End Class

    ''' <summary>An action made of a routine, for the actions the grid brings along.</summary>
    Friend Class RoutineAction
        Inherits Action
        Private ReadOnly _routine As System.Action(Of SpreadView)

        Friend Sub New(ByVal routine As System.Action(Of SpreadView))
            _routine = routine
        End Sub

        Public Overrides Sub PerformAction(ByVal sender As Object)
            Dim view As SpreadView = TryCast(sender, SpreadView)
            If view IsNot Nothing AndAlso view.GetSheetView() IsNot Nothing Then _routine(view)
        End Sub
    End Class

    ''' <summary>The actions the grid brings along.</summary>
    Public NotInheritable Class SpreadActions
        Private Sub New()
        End Sub

        ''' <summary>Does nothing, so a key bound to it does nothing.</summary>
        Public Shared ReadOnly None As Object = New RoutineAction(Sub(view) Return)
        Public Shared ReadOnly MoveToNextRow As Object = New RoutineAction(Sub(view) view.MoveActiveCell(1, 0))
        Public Shared ReadOnly MoveToPreviousRow As Object = New RoutineAction(Sub(view) view.MoveActiveCell(-1, 0))
        ''' <summary>To the last row and column that hold values.</summary>
        Public Shared ReadOnly MoveToLastCellWithData As Object = New RoutineAction(Sub(view) view.MoveToLastData(True, False))
        Public Shared ReadOnly ExtendToLastCellWithData As Object = New RoutineAction(Sub(view) view.MoveToLastData(True, True))
        ''' <summary>To the last column that holds values, in the active row.</summary>
        Public Shared ReadOnly MoveToLastColumnWithData As Object = New RoutineAction(Sub(view) view.MoveToLastData(False, False))
        Public Shared ReadOnly ExtendToLastColumnWithData As Object = New RoutineAction(Sub(view) view.MoveToLastData(False, True))
    End Class

    ''' <summary>A key with its modifiers, or a typed character.</summary>
    Public Class Keystroke
        Friend ReadOnly KeyData As Keys
        Friend ReadOnly KeyChar As Char

        Public Sub New(ByVal keyCode As Keys, ByVal modifiers As Keys)
            KeyData = keyCode Or modifiers
        End Sub

        Public Sub New(ByVal keyChar As Char)
            Me.KeyChar = keyChar
        End Sub

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim other As Keystroke = TryCast(obj, Keystroke)
            Return other IsNot Nothing AndAlso other.KeyData = KeyData AndAlso other.KeyChar = KeyChar
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return KeyData.GetHashCode() Xor KeyChar.GetHashCode()
        End Function
    End Class

    Public Class InputMap
        Private ReadOnly _items As New Dictionary(Of Keystroke, Object)

        ''' <summary>Binds a keystroke to an action name or an action.</summary>
        Public Sub Put(ByVal keystroke As Keystroke, ByVal actionKey As Object)
            _items(keystroke) = actionKey
        End Sub

        Friend Function Find(ByVal keystroke As Keystroke) As Object
            Dim found As Object = Nothing
            _items.TryGetValue(keystroke, found)
            Return found
        End Function
    End Class

    Public Class ActionMap
        Private ReadOnly _items As New Dictionary(Of Object, Object)

        ''' <summary>Binds an action name to an Action or an UndoAction.</summary>
        Public Sub Put(ByVal actionKey As Object, ByVal action As Object)
            _items(actionKey) = action
        End Sub

        Friend Function Find(ByVal actionKey As Object) As Object
            Dim found As Object = Nothing
            If actionKey IsNot Nothing Then _items.TryGetValue(actionKey, found)
            Return found
        End Function
    End Class
End Namespace
