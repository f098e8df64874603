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
        Me.ShowDialog()
        Me.Dispose()
    End Sub
End Class
End Namespace
