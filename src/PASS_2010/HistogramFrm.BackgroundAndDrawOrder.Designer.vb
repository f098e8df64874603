Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents spinBgTransparency As Controls.SpinBoxNC
    Friend WithEvents label20 As Controls.LabelNC
    Friend WithEvents btnBackgroundFill As Controls.SplitButton
    Friend WithEvents checkBackgroundFill As Controls.CheckBoxNC
    Friend WithEvents checkBackgroundFrame As Controls.CheckBoxNC
    Friend WithEvents panelNc68 As Controls.PanelNC
    Friend WithEvents btnBackgroundFrame As Controls.SplitButton
    Friend WithEvents headingUnderline42 As Controls.HeadingUnderline
    Friend WithEvents panel1 As Controls.PanelNC
    Friend WithEvents spinDataHeight As Controls.SpinBoxNC
    Friend WithEvents spinDataWidth As Controls.SpinBoxNC
    Friend WithEvents headingUnderline11 As Controls.HeadingUnderline
    Friend WithEvents label150 As Controls.LabelNC
    Friend WithEvents label149 As Controls.LabelNC
    Friend WithEvents label14 As Controls.LabelNC
    Friend WithEvents spinBorderRight As Controls.SpinBoxNC
    Friend WithEvents spinBorderLeft As Controls.SpinBoxNC
    Friend WithEvents spinBorderBottom As Controls.SpinBoxNC
    Friend WithEvents spinBorderTop As Controls.SpinBoxNC
    Friend WithEvents headingUnderline14 As Controls.HeadingUnderline
    Friend WithEvents label146 As Controls.LabelNC
    Friend WithEvents label151 As Controls.LabelNC
    Friend WithEvents label160 As Controls.LabelNC
    Friend WithEvents label161 As Controls.LabelNC
    Friend WithEvents tabPage11b As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel11 As Controls.PanelLabelTop
    Friend WithEvents tabPage12b As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel12 As Controls.PanelLabelTop
    Friend WithEvents panelNc66 As Controls.PanelNC
    Friend WithEvents btnPaintLast As Controls.ButtonNC
    Friend WithEvents btnPaintFirst As Controls.ButtonNC
    Friend WithEvents label108 As Controls.LabelNC
    Friend WithEvents headingLine4 As Controls.HeadingLine
    Friend WithEvents btnPaintDown As Controls.ButtonNC
    Friend WithEvents btnPaintUp As Controls.ButtonNC
    Friend WithEvents listBoxDrawOrder As Controls.ListBoxNC
    Friend WithEvents label111 As Controls.LabelNC
    Friend WithEvents tabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel15 As Controls.PanelLabelTop
    Friend WithEvents panelNc67 As Controls.PanelNC
    Friend WithEvents headingUnderline10 As Controls.HeadingUnderline
    Friend WithEvents btnExNewData As Controls.ButtonNC
    Friend WithEvents panelNc24 As Controls.PanelNC
    Friend WithEvents checkExXIntsOnly As Controls.CheckBoxNC
End Class
End Namespace
