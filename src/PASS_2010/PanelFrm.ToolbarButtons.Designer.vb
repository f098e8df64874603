Namespace PASS_2010
Partial Class PanelFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileSaveTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRunProc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuideMeButton As Controls.ButtonOrange
    Friend WithEvents MenuHelpViewPdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTemplateButton As Controls.ButtonOrange
    Friend WithEvents NewTemplateButton As Controls.ButtonOrange
    Friend WithEvents ToolbarHelpButton As Controls.ButtonOrange
    Friend WithEvents PdfButton As Controls.ButtonOrange
    Friend WithEvents PassHomeButton As Controls.ButtonOrange
    Friend WithEvents OutputWindowButton As Controls.ButtonOrange
    Friend WithEvents GuideMeForwardButton As Controls.ButtonOrange
    Friend WithEvents GuideMeBackwardButton As Controls.ButtonOrange

    Friend WithEvents MenuHelpGuideMe As System.Windows.Forms.ToolStripMenuItem



    Friend WithEvents OutputCollectionButton As Controls.ButtonOrange
    Friend WithEvents MenuMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMeansOneMean As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
