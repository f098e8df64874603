Namespace PASS_2010
''' <summary>
''' The window whose caption RegistrationFrm sets through MyServices.Forms.MainFrm.
''' </summary>
Public Class MainFrm
    Inherits System.Windows.Forms.Form
End Class
End Namespace
