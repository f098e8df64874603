Namespace PASS_2010
''' <summary>The Help menu's Contact window: the maker's name from the program's assembly.</summary>
Public Class ContactUsFrm
    Inherits System.Windows.Forms.Form

    Friend Sub ShowContactUs()
        Me.ClientSize = New Size(300, 60)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = My.Application.Info.CompanyName})
        ' Escape closes the window through its Close button, as Enter does on it.
        Dim closeButton As New Button With {.Text = "Close", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
        Me.Controls.Add(closeButton)
        Me.CancelButton = closeButton
        Me.ShowDialog()
        Me.Dispose()
    End Sub
End Class
End Namespace
