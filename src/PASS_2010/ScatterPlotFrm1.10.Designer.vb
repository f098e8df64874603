Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents _comboTrendLineLabel As Controls.ComboBoxNC
    Friend WithEvents _label185 As Controls.LabelNC
    Friend WithEvents _tabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents _panelNc78 As Controls.PanelNC
    Friend WithEvents _tabPage18 As System.Windows.Forms.TabPage
    Friend WithEvents _panelNc82 As Controls.PanelNC
    Friend WithEvents _panelNc86 As Controls.PanelNC
    Friend WithEvents _panelNc85 As Controls.PanelNC
    Friend WithEvents _panelNc84 As Controls.PanelNC
    Friend WithEvents _panelNc90 As Controls.PanelNC
    Friend WithEvents _panelNc89 As Controls.PanelNC
    Friend WithEvents _panelNc88 As Controls.PanelNC
    Friend WithEvents _panelNc87 As Controls.PanelNC
    Friend WithEvents _panelNc91 As Controls.PanelNC
    Friend WithEvents _panelNc92 As Controls.PanelNC
    Friend WithEvents _panel13 As Controls.PanelNC
    Friend WithEvents _label202 As Controls.LabelNC
    Friend WithEvents _dropDownVLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents _btnVLabelShift As Controls.ButtonNC
    Friend WithEvents _btnVLabelFont As Controls.ButtonNC
    Friend WithEvents _headingUnderline60 As Controls.HeadingUnderline
    Friend WithEvents _panel16 As Controls.PanelNC
    Friend WithEvents _label208 As Controls.LabelNC
    Friend WithEvents _dropDownSLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents _btnSLabelShift As Controls.ButtonNC
    Friend WithEvents _btnSLabelFont As Controls.ButtonNC
    Friend WithEvents _headingUnderline63 As Controls.HeadingUnderline
    Friend WithEvents _panelNc79 As Controls.PanelNC
    Friend WithEvents _panelNc81 As Controls.PanelNC
    Friend WithEvents _panelNc83 As Controls.PanelNC
    Friend WithEvents _spinVLabelLengthI As Controls.SpinBoxNC
    Friend WithEvents _panelNc93 As Controls.PanelNC
    Friend WithEvents _spinVLabelWidthI As Controls.SpinBoxNC
    Friend WithEvents _panelNc94 As Controls.PanelNC
    Friend WithEvents _btnVLabelShiftI As Controls.ButtonNC
    Friend WithEvents _panelNc95 As Controls.PanelNC
    Friend WithEvents _btnVLabelFontI As Controls.ButtonNC
    Friend WithEvents _label186 As Controls.LabelNC
    Friend WithEvents _checkVLabCustomLength As Controls.CheckBoxNC
    Friend WithEvents _checkVLabCustomWidth As Controls.CheckBoxNC
    Friend WithEvents _checkVLabCustomLayout As Controls.CheckBoxNC
    Friend WithEvents _checkVLabCustomFont As Controls.CheckBoxNC
    Friend WithEvents _headingUnderlineVLabelCustom As Controls.HeadingUnderline
    Friend WithEvents _panel11 As Controls.PanelNC
    Friend WithEvents _panelNc96 As Controls.PanelNC
    Friend WithEvents _spinVLabelWidth As Controls.SpinBoxNC
End Class

End Namespace
