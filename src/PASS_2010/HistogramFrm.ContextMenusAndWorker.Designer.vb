Namespace PASS_2010
Partial NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSave As Controls.ButtonNC
    Friend WithEvents btnOpen As Controls.ButtonNC
    Friend WithEvents btnMakeScatPlot As Controls.ButtonNC
    Friend WithEvents btnNewSp As Controls.ButtonNC
    Friend WithEvents thread1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmsItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmItem6 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
