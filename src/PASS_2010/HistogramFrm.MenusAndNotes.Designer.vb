Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Private WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents MenuFileLoad As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuFileSave As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuFileSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Private WithEvents MenuFileOk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileCancel As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuHelpPlot As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuHelpPdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelHelp As Controls.PanelNC
    Friend WithEvents ButtonPdf As Controls.ButtonOrange
    Friend WithEvents ButtonHelp As Controls.ButtonOrange
    Friend WithEvents PanelNc110 As Controls.PanelNC
    Friend WithEvents NotesTextBox As System.Windows.Forms.RichTextBox
End Class
End Namespace
