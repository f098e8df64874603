' Declares three menu items on the main form as WithEvents fields, so methods with Handles clauses
' can receive their events.
Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents menuQc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuViewExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuViewCollapse As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
End Namespace
