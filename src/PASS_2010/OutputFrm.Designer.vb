Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    Private WithEvents MenuViewNormal As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewPageLayout As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuSeparator8 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents MenuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewHorizontalRuler As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuSeparator19 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents MenuViewZoom As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom25 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom50 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom75 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom100 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom125 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom150 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuViewZoom200 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuFileOpenInNewWindow As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents MenuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuEditPaste As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
