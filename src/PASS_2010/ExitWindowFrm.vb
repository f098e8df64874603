Namespace PASS_2010
''' <summary>
''' The question PassFrm asks as its window closes. ExitWindowAnswer holds the answer: 0 minimise the window,
''' 1 exit, 2 cancel (also when the dialog is closed without an answer).
''' </summary>
Public Class ExitWindowFrm
    Inherits System.Windows.Forms.Form

    Friend ExitWindowAnswer As Integer = 2

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(330, 60)
        AddAnswerButton("Minimize", 0)
        AddAnswerButton("Exit", 1)
        Me.CancelButton = AddAnswerButton("Cancel", 2)
    End Sub

    Private Function AddAnswerButton(ByVal caption As String, ByVal answer As Integer) As Button
        Dim answerButton As New Button With {.Text = caption, .Tag = answer, .Size = New Size(100, 30), .Location = New Point(10 + 105 * answer, 15)}
        AddHandler answerButton.Click, AddressOf OnAnswerClick
        Me.Controls.Add(answerButton)
        Return answerButton
    End Function

    Private Sub OnAnswerClick(ByVal sender As Object, ByVal e As EventArgs)
        ExitWindowAnswer = CInt(CType(sender, Button).Tag)
        Me.DialogResult = If(ExitWindowAnswer = 2, DialogResult.Cancel, DialogResult.OK)
    End Sub
End Class
End Namespace
