Namespace PASS_Statistics
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents fillWindowButton2 As Global.Controls.ButtonOrange
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents dontFillWindowButton As Global.Controls.ButtonOrange
    Friend WithEvents zoomPercentBox As Global.Controls.ComboBoxNC
    Friend WithEvents timer1 As System.Windows.Forms.Timer
    Friend WithEvents pageLabel As Global.Controls.LabelNC
    Public WithEvents textControl1 As TXTextControl.TextControl
    Friend WithEvents prevPageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nextPageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents viewMenuSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents navPaneMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents insertBreakMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RecentButton As Global.Controls.DropDownButtonOrange
    Public WithEvents FavoritesButton As Global.Controls.DropDownButtonOrange
    Friend WithEvents fillWindowBothButton As Global.Controls.ButtonOrange
    Friend WithEvents treeViewContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents treeViewGotoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeViewCopySectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeViewDeleteSectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timer2 As System.Windows.Forms.Timer
    Friend WithEvents timer3 As System.Windows.Forms.Timer
    Friend WithEvents treeViewCutSectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sendToCollectionButton As Global.Controls.ButtonOrange
    Friend WithEvents autoAddCheckBox As Global.Controls.CheckBoxNC
    Friend WithEvents openMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents outputWindowButton As Global.Controls.ButtonOrange
    Friend WithEvents hideToolbarButton As Global.Controls.ButtonNC
End Class
End Namespace
