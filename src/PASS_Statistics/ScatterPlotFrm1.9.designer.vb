Namespace PASS_Statistics
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelNc60 As Global.Controls.PanelNC
    Friend WithEvents panelNc59 As Global.Controls.PanelNC
    Friend WithEvents panelNc155 As Global.Controls.PanelNC
    Friend WithEvents btnDTraceHort As Global.Controls.ButtonNC
    Friend WithEvents panelNc156 As Global.Controls.PanelNC
    Friend WithEvents btnDTraceVert As Global.Controls.ButtonNC
    Friend WithEvents checkDTraceVert As Global.Controls.CheckBoxNC
    Friend WithEvents checkDTraceHort As Global.Controls.CheckBoxNC
    Friend WithEvents panel21 As Global.Controls.PanelNC
    Friend WithEvents headingUnderline7 As Global.Controls.HeadingUnderline
    Friend WithEvents btnOrderDownVert As Global.Controls.ButtonNC
    Friend WithEvents btnOrderUpVert As Global.Controls.ButtonNC
    Friend WithEvents listBoxBorderOrderVert As Global.Controls.ListBoxNC
    Friend WithEvents labelNc37 As Global.Controls.LabelNC
    Friend WithEvents labelNc39 As Global.Controls.LabelNC
    Friend WithEvents btnOrderDownHort As Global.Controls.ButtonNC
    Friend WithEvents btnOrderUpHort As Global.Controls.ButtonNC
    Friend WithEvents listBoxBorderOrderHort As Global.Controls.ListBoxNC
    Friend WithEvents label6 As Global.Controls.LabelNC
    Friend WithEvents btnPetalLine As Global.Controls.SplitButton
    Friend WithEvents spinSunXBins As Global.Controls.SpinBoxNC
    Friend WithEvents spinSunYBins As Global.Controls.SpinBoxNC
    Friend WithEvents spinSunMaxPetals As Global.Controls.SpinBoxNC
    Friend WithEvents spinSunZBins As Global.Controls.SpinBoxNC
    Friend WithEvents checkShowSymbols As Global.Controls.CheckBoxNC
    Friend WithEvents timer1 As System.Windows.Forms.Timer
    Friend WithEvents panelNc159 As Global.Controls.PanelNC
    Friend WithEvents headingUnderline8 As Global.Controls.HeadingUnderline
    Friend WithEvents panel6 As Global.Controls.PanelNC
    Friend WithEvents label7 As Global.Controls.LabelNC
    Friend WithEvents panelNc22 As Global.Controls.PanelNC
    Friend WithEvents labelNc4 As Global.Controls.LabelNC
    Friend WithEvents labelNc5 As Global.Controls.LabelNC
    Friend WithEvents labelNc7 As Global.Controls.LabelNC
    Friend WithEvents labelNc8 As Global.Controls.LabelNC
    Friend WithEvents labelNc12 As Global.Controls.LabelNC
    Friend WithEvents labelNc26 As Global.Controls.LabelNC
    Friend WithEvents labelNc42 As Global.Controls.LabelNC
    Friend WithEvents labelNc45 As Global.Controls.LabelNC
    Friend WithEvents labelNc56 As Global.Controls.LabelNC
    Friend WithEvents tabControlNc2 As Global.Controls.TabControlNC
    Friend WithEvents tabPage1b As System.Windows.Forms.TabPage
End Class
End Namespace
