Namespace PASS_2010
Partial Public NotInheritable Class Means2SmFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PendingBlueBorder As Controls.PanelBlueBorder
End Class
End Namespace
