Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Friend WithEvents checkLegendTitleValue As Controls.CheckBoxNC
    Friend WithEvents panelNc130 As Controls.PanelNC
    Friend WithEvents btnLegendTitleLayoutRefSym As Controls.ButtonNC
    Friend WithEvents btnLegendTitleFontRefSym As Controls.ButtonNC
    Friend WithEvents textBoxLegendTitleRefSym As Controls.TextBoxNC
    Friend WithEvents checkLegendTitleRefSym As Controls.CheckBoxNC
    Friend WithEvents btnDataTicksBottom As Controls.ButtonNC
    Friend WithEvents btnDataTicksRight As Controls.ButtonNC
    Friend WithEvents panelNc145 As Controls.PanelNC
    Friend WithEvents panelNc146 As Controls.PanelNC
    Friend WithEvents panelNc132 As Controls.PanelNC
    Friend WithEvents panelNc138 As Controls.PanelNC
    Friend WithEvents panelNc147 As Controls.PanelNC
    Friend WithEvents panelNc150 As Controls.PanelNC
    Friend WithEvents panelNc149 As Controls.PanelNC
    Friend WithEvents panelNc148 As Controls.PanelNC
    Friend WithEvents btnDataRefLinesBottom As Controls.ButtonNC
    Friend WithEvents btnDataRefLinesRight As Controls.ButtonNC
    Friend WithEvents btnDataRefLinesTop As Controls.ButtonNC
    Friend WithEvents btnDataRefLinesLeft As Controls.ButtonNC
    Friend WithEvents label9 As Controls.LabelNC
    Friend WithEvents panelNc55 As Controls.PanelNC
    Friend WithEvents btnDataBarsBottom As Controls.ButtonNC
    Friend WithEvents panelNc56 As Controls.PanelNC
    Friend WithEvents btnDataBarsTop As Controls.ButtonNC
    Friend WithEvents panelNc151 As Controls.PanelNC
    Friend WithEvents btnDataBarsLeft As Controls.ButtonNC
    Friend WithEvents panelNc152 As Controls.PanelNC
    Friend WithEvents btnDataBarsRight As Controls.ButtonNC
    Friend WithEvents label10 As Controls.LabelNC
    Friend WithEvents btnSymbolChangeAll As Controls.ButtonNC
    Friend WithEvents btnBoxPlotVert As Controls.ButtonNC
    Friend WithEvents btnBoxPlotHort As Controls.ButtonNC
    Friend WithEvents btnDotPlotHort As Controls.ButtonNC
    Friend WithEvents btnDotPlotVert As Controls.ButtonNC
    Friend WithEvents panel19 As Controls.PanelNC
    Friend WithEvents headingUnderline3 As Controls.HeadingUnderline
    Friend WithEvents btnHistoHort As Controls.ButtonNC
    Friend WithEvents checkHistoVert As Controls.CheckBoxNC
    Friend WithEvents checkHistoHort As Controls.CheckBoxNC
    Friend WithEvents btnHistoVert As Controls.ButtonNC
    Friend WithEvents panelNc12 As Controls.PanelNC
    Friend WithEvents panelNc6 As Controls.PanelNC
    Friend WithEvents panelNc58 As Controls.PanelNC
    Friend WithEvents panelNc57 As Controls.PanelNC
    Friend WithEvents panelNc60 As Controls.PanelNC
#End Region

End Class
End Namespace
