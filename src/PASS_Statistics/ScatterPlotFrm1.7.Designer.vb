Namespace PASS_Statistics
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents spinVLabelWidth As Controls.SpinBoxNC
    Friend WithEvents label192 As Controls.LabelNC
    Friend WithEvents spinVLabelLength As Controls.SpinBoxNC
    Friend WithEvents label193 As Controls.LabelNC
    Friend WithEvents labelNc54 As Controls.LabelNC
    Friend WithEvents dropDownVLabelWidthSource As Controls.ComboBoxNC
    Friend WithEvents headingUnderline59 As Controls.HeadingUnderline
    Friend WithEvents panelNc98 As Controls.PanelNC
    Friend WithEvents panelNc99 As Controls.PanelNC
    Friend WithEvents panelNc102 As Controls.PanelNC
    Friend WithEvents btnSLabelShiftI As Controls.ButtonNC
    Friend WithEvents panelNc119 As Controls.PanelNC
    Friend WithEvents btnSLabelFontI As Controls.ButtonNC
    Friend WithEvents label205 As Controls.LabelNC
    Friend WithEvents checkSLabCustomLayout As Controls.CheckBoxNC
    Friend WithEvents checkSLabCustomFont As Controls.CheckBoxNC
    Friend WithEvents headingUnderline62 As Controls.HeadingUnderline
    Friend WithEvents panel14 As Controls.PanelNC
    Friend WithEvents headingUnderline61 As Controls.HeadingUnderline
    Friend WithEvents textBoxValueLineLabel As Controls.TextBoxNC
    Friend WithEvents textBoxRefSymbolLabel As Controls.TextBoxNC
    Friend WithEvents checkShowByGroups As Controls.CheckBoxNC
    Friend WithEvents radio25 As Controls.RadioButtonNC
    Friend WithEvents radio24 As Controls.RadioButtonNC
    Friend WithEvents radio23 As Controls.RadioButtonNC
    Friend WithEvents radio22 As Controls.RadioButtonNC
    Friend WithEvents checkLegendSymbolDisplay As Controls.CheckBoxNC
    Friend WithEvents spinLegendSpacingAfter As Controls.SpinBoxNC
    Friend WithEvents label216 As Controls.LabelNC
    Friend WithEvents spinLegendSpacingBefore As Controls.SpinBoxNC
    Friend WithEvents label217 As Controls.LabelNC
    Friend WithEvents panelNc134 As Controls.PanelNC
    Friend WithEvents headingUnderline65 As Controls.HeadingUnderline
    Friend WithEvents panelNc133 As Controls.PanelNC
    Friend WithEvents headingUnderline64 As Controls.HeadingUnderline
    Friend WithEvents label218 As Controls.LabelNC
    Friend WithEvents spinLegendMarginRight As Controls.SpinBoxNC
    Friend WithEvents label219 As Controls.LabelNC
    Friend WithEvents label220 As Controls.LabelNC
    Friend WithEvents spinLegendMarginTop As Controls.SpinBoxNC
    Friend WithEvents panelNc136 As Controls.PanelNC
    Friend WithEvents headingUnderline67 As Controls.HeadingUnderline
    Friend WithEvents spinLegendMarginBottom As Controls.SpinBoxNC
    Friend WithEvents label224 As Controls.LabelNC
    Friend WithEvents dropDownLegendTextOrder As Controls.ComboBoxNC
    Friend WithEvents label229 As Controls.LabelNC

End Class
End Namespace
