' Adds two WithEvents menu item fields to the form class.
Namespace PASS_2010
Partial Public Class PanelFrm
    Inherits System.Windows.Forms.Form

#Region " Procedure MNU_MEANS "
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this item's events.
    ''' </summary>
    Friend WithEvents menuMeansTwoMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMeansTwoMeansIndependent As System.Windows.Forms.ToolStripMenuItem
#End Region

End Class
End Namespace
