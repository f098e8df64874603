Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents spinVLabelLength As Controls.SpinBoxNC
    Friend WithEvents dropDownVLabelWidthSource As Controls.ComboBoxNC
    Friend WithEvents btnSLabelShiftI As Controls.ButtonNC
    Friend WithEvents btnSLabelFontI As Controls.ButtonNC
    Friend WithEvents checkSLabCustomLayout As Controls.CheckBoxNC
    Friend WithEvents checkSLabCustomFont As Controls.CheckBoxNC
    Friend WithEvents textBoxValueLineLabel As Controls.TextBoxNC
    Friend WithEvents textBoxRefSymbolLabel As Controls.TextBoxNC
    Friend WithEvents checkShowByGroups As Controls.CheckBoxNC
    Friend WithEvents radio25 As Controls.RadioButtonNC
    Friend WithEvents radio24 As Controls.RadioButtonNC
    Friend WithEvents radio23 As Controls.RadioButtonNC
    Friend WithEvents radio22 As Controls.RadioButtonNC
    Friend WithEvents checkLegendSymbolDisplay As Controls.CheckBoxNC
    Friend WithEvents spinLegendSpacingAfter As Controls.SpinBoxNC
    Friend WithEvents spinLegendSpacingBefore As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginRight As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginTop As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginBottom As Controls.SpinBoxNC
    Friend WithEvents dropDownLegendTextOrder As Controls.ComboBoxNC

End Class
End Namespace
