Namespace PASS_2010
Partial Class BorderHistoFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack As Global.Controls.PanelFormBack
    Friend WithEvents panelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents panelNc5 As Global.Controls.PanelNC
    Friend WithEvents panelNc6 As Global.Controls.PanelNC
    Friend WithEvents panelNc8 As Global.Controls.PanelNC
    Friend WithEvents checkHistoFill As Global.Controls.CheckBoxNC
    Friend WithEvents headingUnderline3 As Global.Controls.HeadingUnderline
    Friend WithEvents panelNc2 As Global.Controls.PanelNC
    Friend WithEvents spinMarginInside As Global.Controls.SpinBoxNC
    Friend WithEvents label4 As Global.Controls.LabelNC
    Friend WithEvents spinMarginOutside As Global.Controls.SpinBoxNC
    Friend WithEvents label3 As Global.Controls.LabelNC
    Friend WithEvents panelNc7 As Global.Controls.PanelNC
    Friend WithEvents btnHistoFrame As Global.Controls.SplitButton
    Friend WithEvents label1 As Global.Controls.LabelNC
    Friend WithEvents checkHistoFrame As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc109 As Global.Controls.PanelNC
    Friend WithEvents btnPlotFill As Global.Controls.SplitButton
    Friend WithEvents label157 As Global.Controls.LabelNC
    Friend WithEvents spinPlotFillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents checkPlotFill As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc107 As Global.Controls.PanelNC
    Friend WithEvents btnPlotFrame As Global.Controls.SplitButton
    Friend WithEvents checkPlotFrame As Global.Controls.CheckBoxNC
    Friend WithEvents spinBoxWidth As Global.Controls.SpinBoxNC
    Friend WithEvents headingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents label124 As Global.Controls.LabelNC
    Friend WithEvents panelNc1 As Global.Controls.PanelNC
    Friend WithEvents okButton As Global.Controls.ButtonNC
    Friend WithEvents cancelBtn As Global.Controls.ButtonNC
    Friend WithEvents comboNumBars As Global.Controls.ComboBoxNC
    Friend WithEvents panelNc10 As Global.Controls.PanelNC
    Friend WithEvents btnHistoFill As Global.Controls.SplitButton
    Friend WithEvents label8 As Global.Controls.LabelNC
    Friend WithEvents spinHistoFillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents label2 As Global.Controls.LabelNC
    Friend WithEvents panelNc3 As Global.Controls.PanelNC
    Friend WithEvents panelNc4 As Global.Controls.PanelNC
    Friend WithEvents label12 As Global.Controls.LabelNC
    Friend WithEvents headingUnderline2 As Global.Controls.HeadingUnderline
    Friend WithEvents dropDownHistoType As Global.Controls.ComboBoxNC
    Friend WithEvents label6 As Global.Controls.LabelNC
    Friend WithEvents dropDownFaces As Global.Controls.ComboBoxNC
    Friend WithEvents dropDownPosition As Global.Controls.ComboBoxNC
    Friend WithEvents checkUseGroupFill As Global.Controls.CheckBoxNC
End Class
End Namespace
