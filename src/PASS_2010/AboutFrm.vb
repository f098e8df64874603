Namespace PASS_2010
''' <summary>The Help menu's About window: the program's title, version and copyright from its assembly.</summary>
Public Class AboutFrm
    Inherits System.Windows.Forms.Form

    Friend Sub ShowAbout()
        Dim info = My.Application.Info
        Me.Text = info.Title
        Me.ClientSize = New Size(300, 90)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = info.Title & vbNewLine & info.Version.ToString & vbNewLine & info.Copyright})
        ' Escape closes the window through its Close button, as Enter does on it.
        Dim closeButton As New Button With {.Text = "Close", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
        Me.Controls.Add(closeButton)
        Me.CancelButton = closeButton
        Me.ShowDialog()
        Me.Dispose()
    End Sub
End Class
End Namespace
