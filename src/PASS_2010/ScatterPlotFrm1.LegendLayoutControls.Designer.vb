Imports Controls

Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents label229 As LabelNC
    Friend WithEvents spinLegMargInBetweenColumns As SpinBoxNC
    Friend WithEvents spinLegMargInBottom As SpinBoxNC
    Friend WithEvents spinLegMargInTop As SpinBoxNC
    Friend WithEvents spinLegMargInRight As SpinBoxNC
    Friend WithEvents spinLegMargInLeft As SpinBoxNC
    Friend WithEvents dropDownLegendVertSpacingGrp As ComboBoxNC
    Friend WithEvents labelNc64 As LabelNC
    Friend WithEvents dropDownLegendUseSizeGrp As ComboBoxNC
    Friend WithEvents labelNc41 As LabelNC
    Friend WithEvents dropDownLegendDispSymGrp As ComboBoxNC
    Friend WithEvents labelNc65 As LabelNC
    Friend WithEvents checkGLabelCustomSize As CheckBoxNC
    Friend WithEvents panelNc137 As PanelNC
    Friend WithEvents checkLegendNewColValue As CheckBoxNC
    Friend WithEvents checkLegendNewColRefSym As CheckBoxNC
    Friend WithEvents checkLegendShowGroups As CheckBoxNC
    Friend WithEvents panelNc135 As PanelNC
    Friend WithEvents panelNc140 As PanelNC
    Friend WithEvents spinSLabelSymbolSizeI As SpinBoxNC
    Friend WithEvents label222 As LabelNC
    Friend WithEvents checkSLabelCustomSize As CheckBoxNC
    Friend WithEvents dropDownLegendDispSymRefSym As ComboBoxNC
    Friend WithEvents labelNc66 As LabelNC
    Friend WithEvents dropDownLegendUseSizeRefSym As ComboBoxNC
    Friend WithEvents labelNc67 As LabelNC
    Friend WithEvents label215 As LabelNC
    Friend WithEvents label221 As LabelNC
    Friend WithEvents spinSLabelSymbolSize As SpinBoxNC
    Friend WithEvents label203 As LabelNC
    Friend WithEvents spinLegendMargSymText As SpinBoxNC
    Friend WithEvents dropDownTLabelShowSymbols As ComboBoxNC
    Friend WithEvents label204 As LabelNC
    Friend WithEvents panelNc100 As PanelNC
    Friend WithEvents dropDownLegendLabelOrder As ComboBoxNC
    Friend WithEvents textBoxLegendSeparator As TextBoxNC
    Friend WithEvents label223 As LabelNC
    Friend WithEvents dropDownNumLegendColumns As ComboBoxNC
    Friend WithEvents label230 As LabelNC
    Friend WithEvents labelNc58 As LabelNC
    Friend WithEvents dropDownLegendEntryOrder As ComboBoxNC
    Friend WithEvents checkLegendNewColGroup As CheckBoxNC
    Friend WithEvents label231 As LabelNC
    Friend WithEvents panelNc139 As PanelNC
    Friend WithEvents checkLegendShowTitle2 As CheckBoxNC
    Friend WithEvents panelNc101 As PanelNC

End Class
End Namespace
