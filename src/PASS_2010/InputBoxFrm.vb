' Shows a modal dialog titled with the given caption, passes the typed text back through the ByRef
' argument, and returns whether the dialog ended with OK.
Imports Controls

Namespace PASS_2010
Public NotInheritable Class InputBoxFrm

    Private Sub New(ByVal Text As String)
        InitializeComponent()
        Me.Text = Text
    End Sub

    Private loaded As Boolean

    Private Sub SubForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The flag makes scaling run only on the first Load of this instance.
        If Not loaded Then
            Charting.ScreenLayoutHelper.ScaleForm(Me)
            loaded = True

        End If
    End Sub

    Public Shared Function ShowInputBox(ByVal Caption As String, ByRef Input As String) As Boolean
        Dim dialog As InputBoxFrm = New InputBoxFrm(Caption)
        Dim res As DialogResult = dialog.ShowDialog()
        If res = DialogResult.OK Then
            ' Input keeps its earlier value unless the result is OK.
            Input = dialog.textBox1.Text
        End If
        dialog.Dispose()

        Return res = DialogResult.OK
    End Function

    Private Sub InputBoxOKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKBtn.Click
        Close()
    End Sub

    Private Sub InputBoxCancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelBtn.Click
        Close()
    End Sub

    Private Sub InputBoxFromTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textBox1.TextChanged
        ' An empty box disables OK, so OK cannot be clicked while no text is entered.
        OKBtn.Enabled = (textBox1.Text.Length > 0)
    End Sub

End Class
End Namespace
