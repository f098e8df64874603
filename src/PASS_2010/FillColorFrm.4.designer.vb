Namespace PASS_2010
Partial Class FillColorFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents tmsi350MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsi3100MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsi3Minus100MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuRotation As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tms4Minus100MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms4Minus50MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms4Minus40MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms4Minus30MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms4Minus20MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms4Minus10MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms40MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms410MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms420MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms430MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms440MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms450MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms4100MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuSpokes As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tms50MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms530MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms545MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms560MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms590MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tms5120MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colorMenuItemOne As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
