Namespace PASS_2010
Partial NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents dropDownTLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents btnTLabelShift As Global.Controls.ButtonNC
    Friend WithEvents btnTLabelFont As Global.Controls.ButtonNC
    Friend WithEvents headingUnderline57 As Global.Controls.HeadingUnderline
    Friend WithEvents tabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents panelNc78 As Global.Controls.PanelNC
    Friend WithEvents panelNc79 As Global.Controls.PanelNC
    Friend WithEvents listBoxLegendExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents panelNc81 As Global.Controls.PanelNC
    Friend WithEvents panelNc118 As Global.Controls.PanelNC
    Friend WithEvents btnLegendTitleLayoutValue As Global.Controls.ButtonNC
    Friend WithEvents btnLegendTitleFontValue As Global.Controls.ButtonNC
    Friend WithEvents textBoxLegendTitleValue As Global.Controls.TextBoxNC
    Friend WithEvents checkLegendTitleValue As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc143 As Global.Controls.PanelNC
    Friend WithEvents spinVLabVSpace As Global.Controls.SpinBoxNC
    Friend WithEvents checkLegendVSpaceValue As Global.Controls.CheckBoxNC
    Friend WithEvents checkLegendNewColValue As Global.Controls.CheckBoxNC
    Friend WithEvents textBoxValueLineLabel As Global.Controls.TextBoxNC
    Friend WithEvents panelNc83 As Global.Controls.PanelNC
    Friend WithEvents spinVLabelLengthI As Global.Controls.SpinBoxNC
    Friend WithEvents panelNc93 As Global.Controls.PanelNC
    Friend WithEvents spinVLabelWidthI As Global.Controls.SpinBoxNC
    Friend WithEvents panelNc94 As Global.Controls.PanelNC
    Friend WithEvents btnVLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents panelNc95 As Global.Controls.PanelNC
    Friend WithEvents btnVLabelFontI As Global.Controls.ButtonNC
    Friend WithEvents label186 As Global.Controls.LabelNC
    Friend WithEvents checkVLabCustomLength As Global.Controls.CheckBoxNC
    Friend WithEvents checkVLabCustomWidth As Global.Controls.CheckBoxNC
    Friend WithEvents checkVLabCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents checkVLabCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents headingUnderline58 As Global.Controls.HeadingUnderline
    Friend WithEvents panel11 As Global.Controls.PanelNC
    Friend WithEvents panelNc96 As Global.Controls.PanelNC
    Friend WithEvents spinVLabelWidth As Global.Controls.SpinBoxNC
    Friend WithEvents label192 As Global.Controls.LabelNC
    Friend WithEvents spinVLabelLength As Global.Controls.SpinBoxNC
    Friend WithEvents label193 As Global.Controls.LabelNC
    Friend WithEvents labelNc54 As Global.Controls.LabelNC
    Friend WithEvents dropDownVLabelWidthSource As Global.Controls.ComboBoxNC
    Friend WithEvents headingUnderline59 As Global.Controls.HeadingUnderline
    Friend WithEvents panel13 As Global.Controls.PanelNC
    Friend WithEvents label202 As Global.Controls.LabelNC
    Friend WithEvents dropDownVLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents btnVLabelShift As Global.Controls.ButtonNC
End Class
End Namespace
