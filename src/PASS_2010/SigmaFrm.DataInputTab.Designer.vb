Namespace PASS_2010
Partial Class SigmaFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents panelNC1 As Global.Controls.PanelNC
    Friend WithEvents btnClose As Global.Controls.ButtonNC
    Friend WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents panelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents panelNC5 As Global.Controls.PanelNC
    Friend WithEvents panelNC6 As Global.Controls.PanelNC
    Friend WithEvents panelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents tabControlNC1 As Global.Controls.TabControlNC
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panelDataInput As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelBlueBorder4 As Global.Controls.PanelBlueBorder
    Friend WithEvents fpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpSpread1Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnDataResetTable As Global.Controls.ButtonNC
    Friend WithEvents panelNC7 As Global.Controls.PanelNC
    Friend WithEvents panelNC8 As Global.Controls.PanelNC
    Friend WithEvents tbDataOutputMean As Global.Controls.TextBoxNC
    Friend WithEvents labelNC11 As Global.Controls.LabelNC
    Friend WithEvents tbDataOutputN As Global.Controls.TextBoxNC
    Friend WithEvents labelNC14 As Global.Controls.LabelNC
    Friend WithEvents contextEditData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dataMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dataMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dataMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelNC9 As Global.Controls.PanelNC
End Class
End Namespace
