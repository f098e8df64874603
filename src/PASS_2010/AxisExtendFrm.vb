Imports Charting

Namespace PASS_2010
''' <summary>
''' Edits how far the axes of a plot extend (sMetaChange.ExtendXLeft/ExtendXRight/ExtendYBottom/ExtendYTop). The
''' caller hands in its copy, the item number nItem and the caption sCustom, and reads bCancel after the dialog.
''' </summary>
Public Class AxisExtendFrm
    Inherits System.Windows.Forms.Form

    Friend sMetaChange As Charting2.MetaType
    Friend sCustom As String
    Friend nItem As Integer
    Friend bCancel As Boolean = True
    Private ReadOnly _extendBoxes(3) As SpinBoxNC

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(200, 160)
        For i As Integer = 0 To 3
            _extendBoxes(i) = New SpinBoxNC With {.Minimum = -1000, .Maximum = 1000, .Location = New Point(10, 10 + 28 * i)}
            Me.Controls.Add(_extendBoxes(i))
        Next
        Dim okButton As New Button With {.Text = "OK", .Location = New Point(10, 125)}
        Dim cancelButton As New Button With {.Text = "Cancel", .Location = New Point(100, 125), .DialogResult = DialogResult.Cancel}
        AddHandler okButton.Click, AddressOf OnOkClick
        Me.Controls.Add(okButton)
        Me.Controls.Add(cancelButton)
        Me.AcceptButton = okButton
        Me.CancelButton = cancelButton
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.Text = sCustom
        _extendBoxes(0).Value = sMetaChange.ExtendXLeft
        _extendBoxes(1).Value = sMetaChange.ExtendXRight
        _extendBoxes(2).Value = sMetaChange.ExtendYBottom
        _extendBoxes(3).Value = sMetaChange.ExtendYTop
        For Each box As SpinBoxNC In _extendBoxes
            AddHandler box.ValueChanged, AddressOf OnExtendChanged
        Next
    End Sub

    ' A change shows at once in the chart editor that opened the dialog (nItem: 14 scatter plot, 9 histogram).
    Private Sub OnExtendChanged(ByVal sender As Object, ByVal e As EventArgs)
        TakeExtensions()
        AxisTextDrawing.ApplyMetaType(True, nItem, sMetaChange)
    End Sub

    Private Sub TakeExtensions()
        sMetaChange.ExtendXLeft = CInt(_extendBoxes(0).Value)
        sMetaChange.ExtendXRight = CInt(_extendBoxes(1).Value)
        sMetaChange.ExtendYBottom = CInt(_extendBoxes(2).Value)
        sMetaChange.ExtendYTop = CInt(_extendBoxes(3).Value)
    End Sub

    Private Sub OnOkClick(ByVal sender As Object, ByVal e As EventArgs)
        TakeExtensions()
        bCancel = False
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
