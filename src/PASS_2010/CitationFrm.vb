' Shows a modal form, scales its layout on first load, and disposes of it once the dialog closes.
Namespace PASS_2010
Public NotInheritable Class CitationFrm

    Dim FormAlreadyActivated As Boolean = False

    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    Friend Sub ShowAndDispose()
        ' ShowDialog blocks until Close runs; the result is unused, and the form is disposed of
        ' right after.
        Dim dr As DialogResult = Me.ShowDialog()
        Me.Dispose()

    End Sub

    Private Sub CitationFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flag stops the form from being scaled again if Load fires a second time.
        If FormAlreadyActivated = False Then
            Charting.ScreenLayoutHelper.ScaleForm(Me)
        End If
        Me.FormAlreadyActivated = True

    End Sub

End Class
End Namespace
