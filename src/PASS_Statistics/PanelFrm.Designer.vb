Namespace PASS_Statistics
Partial Class PanelFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolbarPanel As Controls.PanelNC
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuFileSaveTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRunProc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpacerTop As Controls.PanelNC
    Friend WithEvents GuideMeButton As Controls.ButtonOrange
    Friend WithEvents ToolStripSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator55 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuHelpViewPdf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTemplateButton As Controls.ButtonOrange
    Friend WithEvents NewTemplateButton As Controls.ButtonOrange
    Friend WithEvents ToolbarHelpButton As Controls.ButtonOrange
    Friend WithEvents PdfButton As Controls.ButtonOrange
    Friend WithEvents PassHomeButton As Controls.ButtonOrange
    Friend WithEvents OutputWindowButton As Controls.ButtonOrange
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GuideMeForwardButton As Controls.ButtonOrange
    Friend WithEvents GuideMeBackwardButton As Controls.ButtonOrange

    Public WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuHelpGuideMe As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents RecentButton As Controls.DropDownButtonOrange
    Public WithEvents FavoritesButton As Controls.DropDownButtonOrange
    Public WithEvents Menu_Tools_Simulator As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Spreadsheet As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator

    Public WithEvents Menu_Tools_ChiSquare As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_ORProp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_SDEstimator As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_SurvivalConversion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Tools_ProbCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputCollectionButton As Controls.ButtonOrange
    Friend WithEvents Panel5 As Controls.PanelNC
    Friend WithEvents HideToolbarButton As Controls.ButtonNC
    Friend WithEvents MenuMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMeansOneMean As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
