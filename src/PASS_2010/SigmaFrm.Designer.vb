Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
        StartPosition = FormStartPosition.Manual
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
