Namespace PASS_2010
Partial Public NotInheritable Class ChiSquareFrm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents chiSquareMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chiSquareMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chiSquareMenuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn2WayTableCopyW As Controls.ButtonNC
    Friend WithEvents panelMultStuff As Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelBlueBorder4 As Controls.PanelBlueBorder
    Friend WithEvents fpSpread2 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpSpread2Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnMultResetTable As Controls.ButtonNC
    Friend WithEvents labelNC13 As Controls.LabelNC
    Friend WithEvents panelNC7 As Controls.PanelNC
    Friend WithEvents panelNC8 As Controls.PanelNC
    Friend WithEvents spinboxEstParms As Controls.SpinBoxNC
    Friend WithEvents btnMultTableCopyW As Controls.ButtonNC
    Friend WithEvents tbMultTableRows As Controls.TextBoxNC
    Friend WithEvents labelNC11 As Controls.LabelNC
    Friend WithEvents tbMultTableN As Controls.TextBoxNC
    Friend WithEvents tbMultTableProbLevel As Controls.TextBoxNC
    Friend WithEvents tbMultTableEffectSize As Controls.TextBoxNC
    Friend WithEvents tbMultTableDf As Controls.TextBoxNC
    Friend WithEvents labelNC12 As Controls.LabelNC
    Friend WithEvents labelNC14 As Controls.LabelNC
    Friend WithEvents labelNC15 As Controls.LabelNC
    Friend WithEvents labelNC16 As Controls.LabelNC
    Friend WithEvents tbMultTableChiSquare As Controls.TextBoxNC
    Friend WithEvents labelNC17 As Controls.LabelNC
    Friend WithEvents contextEditMult As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents multMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents multMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
#End Region 
End Class
End Namespace
