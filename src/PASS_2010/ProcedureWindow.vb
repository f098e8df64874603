Namespace PASS_2010
''' <summary>The window that procedure 62 opens from the procedure list.</summary>
Public Class ProcedureWindow
    Inherits System.Windows.Forms.Form

    Friend Sub ShowWindow()
        Charting.AppHelpers.RestoreAndShow(Me)
    End Sub
End Class
End Namespace
