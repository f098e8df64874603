Namespace PASS_2010
Partial Class OptionsFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack1 As Controls.PanelFormBack
    Friend WithEvents panelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents panelNC5 As Controls.PanelNC
    Friend WithEvents panelNC6 As Controls.PanelNC
    Friend WithEvents tabControlNC1 As Controls.TabControlNC
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents panelNC1 As Controls.PanelNC
    Friend WithEvents contextEditChiSquare As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chiSquareMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chiSquareMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chiSquareMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextEditMult As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents multMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents multMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents multMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnReportFont As Controls.ButtonNC
    Friend WithEvents checkPageNumbers As Controls.CheckBoxNC
    Friend WithEvents textBoxTitle As Controls.TextBoxNC
    Friend WithEvents checkTitle As Controls.CheckBoxNC
    Friend WithEvents checkCenterTitle As Controls.CheckBoxNC
    Friend WithEvents checkPageBreaks As Controls.CheckBoxNC
    Friend WithEvents checkTimeDate As Controls.CheckBoxNC
    Friend WithEvents labelNC1 As Controls.LabelNC
    Friend WithEvents label191 As Controls.LabelNC
    Friend WithEvents panelNC2 As Controls.PanelNC
    Friend WithEvents radioPageSizeA4 As Controls.RadioButtonNC
    Friend WithEvents radioPageSizeLetter As Controls.RadioButtonNC
    Friend WithEvents labelNC2 As Controls.LabelNC
    Friend WithEvents spinPrec As Controls.SpinBoxNC
    Friend WithEvents labelNC9 As Controls.LabelNC
    Friend WithEvents labelNC12 As Controls.LabelNC
End Class
End Namespace
