Namespace PASS_2010
Partial Class ChiSquareFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Mult_Menu_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mult_Menu_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mult_Menu_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Reset As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents PanelNC2 As Controls.PanelNC
    Friend WithEvents LabelNC1 As Controls.LabelNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents LabelNC2 As Controls.LabelNC
    Friend WithEvents PanelNC10 As Controls.PanelNC
    Friend WithEvents PanelHeadingUnderlineTop1 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents PanelBlueBorder6 As Controls.PanelBlueBorder
    Friend WithEvents PanelNC11 As Controls.PanelNC
    Friend WithEvents PanelBlueBorder5 As Controls.PanelBlueBorder
    Friend WithEvents PanelNC3 As Controls.PanelNC
    Friend WithEvents PanelHeadingUnderlineTop2 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents PanelBlueBorder8 As Controls.PanelBlueBorder
    Friend WithEvents PanelNC12 As Controls.PanelNC
    Friend WithEvents PanelBlueBorder7 As Controls.PanelBlueBorder
    Friend WithEvents PanelNC4 As Controls.PanelNC
    Friend WithEvents PanelNC13 As Controls.PanelNC
    Friend WithEvents PanelNC14 As Controls.PanelNC
    Friend WithEvents PanelNC17 As Controls.PanelNC
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel_Help As Controls.PanelNC
    Friend WithEvents Btn_PDF As Controls.ButtonOrange
    Friend WithEvents Btn_Help As Controls.ButtonOrange
    Friend WithEvents Btn_AddtoFav As Controls.ButtonOrange
    Friend WithEvents ToolTipNC1 As Controls.ToolTipNC
End Class
End Namespace
