Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents zoomPercentBox As Global.Controls.ComboBoxNC
    Friend WithEvents prevPageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nextPageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents viewMenuSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents navPaneMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents insertBreakMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeViewContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents treeViewGotoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeViewCopySectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeViewDeleteSectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeViewCutSectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents autoAddCheckBox As Global.Controls.CheckBoxNC
    Friend WithEvents openMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
