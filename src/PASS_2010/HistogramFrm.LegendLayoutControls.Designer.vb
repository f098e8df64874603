Namespace PASS_2010
Partial Class HistogramFrm
	Inherits System.Windows.Forms.Form

    Friend WithEvents label224 As Controls.LabelNC
    Friend WithEvents listBoxLegendEntryOrder As Controls.ListBoxNC
    Friend WithEvents label177 As Controls.LabelNC
    Friend WithEvents headingUnderline64 As Controls.HeadingUnderline
    Friend WithEvents panelNc136 As Controls.PanelNC
    Friend WithEvents label107 As Controls.LabelNC
    Friend WithEvents spinLegendSpacingAfter As Controls.SpinBoxNC
    Friend WithEvents dropDownLegendVertSpacingGrp As Controls.ComboBoxNC
    Friend WithEvents headingUnderline67 As Controls.HeadingUnderline
    Friend WithEvents labelNc64 As Controls.LabelNC
    Friend WithEvents label216 As Controls.LabelNC
    Friend WithEvents label217 As Controls.LabelNC
    Friend WithEvents spinLegendSpacingBefore As Controls.SpinBoxNC
    Friend WithEvents panelNc134 As Controls.PanelNC
    Friend WithEvents label43 As Controls.LabelNC
    Friend WithEvents label42 As Controls.LabelNC
    Friend WithEvents label24 As Controls.LabelNC
    Friend WithEvents label23 As Controls.LabelNC
    Friend WithEvents label22 As Controls.LabelNC
    Friend WithEvents spinLegMargInBottom As Controls.SpinBoxNC
    Friend WithEvents spinLegMargInRight As Controls.SpinBoxNC
    Friend WithEvents spinLegMargInTop As Controls.SpinBoxNC
    Friend WithEvents spinLegendMargBetweenRows As Controls.SpinBoxNC
    Friend WithEvents spinLegendMargSymText As Controls.SpinBoxNC
    Friend WithEvents spinLegMargInLeft As Controls.SpinBoxNC
    Friend WithEvents label203 As Controls.LabelNC
    Friend WithEvents label174 As Controls.LabelNC
    Friend WithEvents spinLegMargInBetweenColumns As Controls.SpinBoxNC
    Friend WithEvents label229 As Controls.LabelNC
    Friend WithEvents headingUnderline65 As Controls.HeadingUnderline
    Friend WithEvents panelNc61 As Controls.PanelNC
    Friend WithEvents labelNc58 As Controls.LabelNC
    Friend WithEvents dropDownNumLegendColumns As Controls.ComboBoxNC
    Friend WithEvents dropDownLegendEntryOrder As Controls.ComboBoxNC
    Friend WithEvents headingUnderline44 As Controls.HeadingUnderline
    Friend WithEvents label230 As Controls.LabelNC
    Friend WithEvents tabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents panelNc111 As Controls.PanelNC
    Friend WithEvents panelNc135 As Controls.PanelNC
    Friend WithEvents panelNc120 As Controls.PanelNC
    Friend WithEvents btnLegendOrderDown As Controls.ButtonNC
    Friend WithEvents btnLegendOrderUp As Controls.ButtonNC
    Friend WithEvents panelNc92 As Controls.PanelNC
    Friend WithEvents panelNc103 As Controls.PanelNC
    Friend WithEvents btnLegendTitleLayoutGroup As Controls.ButtonNC
End Class
End Namespace
