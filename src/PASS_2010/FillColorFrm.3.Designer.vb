Namespace PASS_2010
Partial Class FillColorFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents centerXSpinBox As Controls.SpinBoxNC
    Friend WithEvents centerYSpinBox As Controls.SpinBoxNC
    Friend WithEvents centerLabel As Controls.LabelNC
    Friend WithEvents directionPicture As Controls.PictureBoxNC
    Friend WithEvents panelThree As Controls.PanelNC
    Friend WithEvents centerYLabel As Controls.LabelNC
    Friend WithEvents centerXLabel As Controls.LabelNC
    Friend WithEvents stopColorSplitButton As Controls.SplitButton
    Friend WithEvents presetStopsDropDown As Controls.DropDownButton
    Friend WithEvents saveStopsButton As Controls.ButtonNC
    Friend WithEvents saveFillButton As Controls.ButtonNC
    Friend WithEvents presetFillsDropDown As Controls.DropDownButton
    Friend WithEvents label10 As Controls.LabelNC
    Friend WithEvents newPicture As Controls.PictureBoxNC
    Friend WithEvents currentPicture As Controls.PictureBoxNC
    Friend WithEvents label12 As Controls.LabelNC
    Friend WithEvents centerResetButton As Controls.ButtonNC
    Friend WithEvents blueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents formBackPanel As Controls.PanelFormBack
    Friend WithEvents panelNc1 As Controls.PanelNC
    Friend WithEvents panelNc2 As Controls.PanelNC
    Friend WithEvents solidColorSplitButton As Controls.SplitButton
    Friend WithEvents label15 As Controls.LabelNC
    Friend WithEvents panelNc3 As Controls.PanelNC
    Friend WithEvents panelNc5 As Controls.PanelNC
    Friend WithEvents equalMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents reverseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents leftMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rightMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
