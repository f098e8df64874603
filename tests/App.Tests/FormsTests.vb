Imports System.Windows.Forms

' The question the main window asks as it closes: PassFrm.OnFormClosing minimises on 0, exits on 1 and
' keeps the window on 2, reading ExitWindowFrm.ExitWindowAnswer after the dialog.
Public Class FormsTests

    <Theory>
    <InlineData(0, DialogResult.OK)>
    <InlineData(1, DialogResult.OK)>
    <InlineData(2, DialogResult.Cancel)>
    Public Sub ExitWindowAnswerIsTheButtonChosen(answer As Integer, result As DialogResult)
        Using dialog As New PASS_2010.ExitWindowFrm
            dialog.Show()
            Dim chosen = dialog.Controls.OfType(Of Button)().Single(Function(b) CInt(b.Tag) = answer)
            chosen.PerformClick()
            Assert.Equal(answer, dialog.ExitWindowAnswer)
            Assert.Equal(result, dialog.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub ExitWindowClosedWithoutAnswerCancels()
        Using dialog As New PASS_2010.ExitWindowFrm
            dialog.Show()
            dialog.Close()
            Assert.Equal(2, dialog.ExitWindowAnswer)
        End Using
    End Sub

End Class
