Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents radio25 As Controls.RadioButtonNC
    Friend WithEvents radio24 As Controls.RadioButtonNC
    Friend WithEvents radio23 As Controls.RadioButtonNC
    Friend WithEvents radio22 As Controls.RadioButtonNC
    Friend WithEvents radio14 As Controls.RadioButtonNC
    Friend WithEvents radio9 As Controls.RadioButtonNC
    Friend WithEvents radio4 As Controls.RadioButtonNC
    Friend WithEvents radio18 As Controls.RadioButtonNC
    Friend WithEvents radio13 As Controls.RadioButtonNC
    Friend WithEvents radio8 As Controls.RadioButtonNC
    Friend WithEvents radio21 As Controls.RadioButtonNC
    Friend WithEvents radio20 As Controls.RadioButtonNC
    Friend WithEvents radio19 As Controls.RadioButtonNC
    Friend WithEvents radio3 As Controls.RadioButtonNC
    Friend WithEvents radio2 As Controls.RadioButtonNC
    Friend WithEvents radio1 As Controls.RadioButtonNC
    Friend WithEvents radio17 As Controls.RadioButtonNC
    Friend WithEvents radio16 As Controls.RadioButtonNC
    Friend WithEvents radio15 As Controls.RadioButtonNC
    Friend WithEvents radio12 As Controls.RadioButtonNC
    Friend WithEvents radio11 As Controls.RadioButtonNC
    Friend WithEvents radio10 As Controls.RadioButtonNC
    Friend WithEvents radio7 As Controls.RadioButtonNC
    Friend WithEvents radio6 As Controls.RadioButtonNC
    Friend WithEvents radio5 As Controls.RadioButtonNC
    Friend WithEvents spinLegendShiftV As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginTop As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginRight As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginLeft As Controls.SpinBoxNC
    Friend WithEvents spinLegendMarginBottom As Controls.SpinBoxNC
    Friend WithEvents btnLegendEntryOrderDown As Controls.ButtonNC
    Friend WithEvents btnLegendEntryOrderUp As Controls.ButtonNC
    Friend WithEvents dropDownLegendTextOrder As Controls.ComboBoxNC
End Class
End Namespace
