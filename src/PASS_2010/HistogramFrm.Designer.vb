Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnTitleLeft2Shift As Controls.ButtonNC
    Friend WithEvents comboTitleLeft2 As Controls.ComboBoxNC
    Friend WithEvents btnTitleLeft2Font As Controls.ButtonNC
    Friend WithEvents panelNc69 As Controls.PanelNC
    Friend WithEvents headingUnderline26 As Controls.HeadingUnderline
    Friend WithEvents panelNc8 As Controls.PanelNC
    Friend WithEvents btnTitleTop1Shift As Controls.ButtonNC
    Friend WithEvents comboTitleTop1 As Controls.ComboBoxNC
    Friend WithEvents btnTitleTop1Font As Controls.ButtonNC
    Friend WithEvents checkTitleTop2 As Controls.CheckBoxNC
    Friend WithEvents checkTitleBottom1 As Controls.CheckBoxNC
    Friend WithEvents checkTitleBottom2 As Controls.CheckBoxNC
    Friend WithEvents checkTitleTop1 As Controls.CheckBoxNC
    Friend WithEvents panelNc31 As Controls.PanelNC
    Friend WithEvents btnTitleBottom2Shift As Controls.ButtonNC
    Friend WithEvents comboTitleBottom2 As Controls.ComboBoxNC
    Friend WithEvents btnTitleBottom2Font As Controls.ButtonNC
    Friend WithEvents panelNc15 As Controls.PanelNC
    Friend WithEvents btnTitleTop2Shift As Controls.ButtonNC
    Friend WithEvents comboTitleTop2 As Controls.ComboBoxNC
    Friend WithEvents btnTitleTop2Font As Controls.ButtonNC
    Friend WithEvents panelNc28 As Controls.PanelNC
    Friend WithEvents btnTitleBottom1Shift As Controls.ButtonNC
    Friend WithEvents comboTitleBottom1 As Controls.ComboBoxNC
    Friend WithEvents btnTitleBottom1Font As Controls.ButtonNC
    Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel2 As Controls.PanelLabelTop
    Friend WithEvents panelNc16 As Controls.PanelNC
    Friend WithEvents btnNumberMinorTicksX As Controls.ButtonNC
    Friend WithEvents headingUnderline13 As Controls.HeadingUnderline
    Friend WithEvents checkMinorTicksBottom As Controls.CheckBoxNC
    Friend WithEvents panelNc52 As Controls.PanelNC
    Friend WithEvents btnBottomMinorTick As Controls.ButtonNC
    Friend WithEvents checkMinorTicksTop As Controls.CheckBoxNC
    Friend WithEvents panelNc50 As Controls.PanelNC
    Friend WithEvents btnTopMinorTick As Controls.ButtonNC
    Friend WithEvents panelNc10 As Controls.PanelNC
    Friend WithEvents headingUnderline12 As Controls.HeadingUnderline
    Friend WithEvents btnNumberMajorTicksX As Controls.ButtonNC
    Friend WithEvents checkTickLabelsBottom As Controls.CheckBoxNC
    Friend WithEvents checkMajorTicksTop As Controls.CheckBoxNC
    Friend WithEvents panelNc35 As Controls.PanelNC
    Friend WithEvents dropDownTopDecimals As Controls.ComboBoxNC
    Friend WithEvents btnTopRefLabShift As Controls.ButtonNC
    Friend WithEvents btnTopRefLabFont As Controls.ButtonNC
End Class
End Namespace
