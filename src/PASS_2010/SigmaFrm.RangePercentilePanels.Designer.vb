Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelNC15 As PanelNC
    Friend WithEvents panelHeadingUnderlineTop4 As PanelHeadingUnderlineTop
    Friend WithEvents labelNC5 As LabelNC
    Friend WithEvents tbRangeOutputSD As TextBoxNC
    Friend WithEvents panelNC16 As PanelNC
    Friend WithEvents panelBlueBorder11 As PanelBlueBorder
    Friend WithEvents panelNC17 As PanelNC
    Friend WithEvents panelHeadingUnderlineTop5 As PanelHeadingUnderlineTop
    Friend WithEvents labelRangeInputN As LabelNC
    Friend WithEvents tbRangeInputN As TextBoxNC
    Friend WithEvents tbRangeInputRange As TextBoxNC
    Friend WithEvents labelRangeInputRange As LabelNC
    Friend WithEvents panelNC23 As PanelNC
    Friend WithEvents panelBlueBorder13 As PanelBlueBorder
    Friend WithEvents panelNC24 As PanelNC
    Friend WithEvents panelHeadingUnderlineTop6 As PanelHeadingUnderlineTop
    Friend WithEvents rbRangePop As RadioButtonNC
    Friend WithEvents rbRangeSample As RadioButtonNC
    Friend WithEvents panelBlueBorder12 As PanelBlueBorder
    Friend WithEvents panelNC20 As PanelNC
    Friend WithEvents panelNC21 As PanelNC
    Friend WithEvents panelBlueBorder14 As PanelBlueBorder
    Friend WithEvents panelNC22 As PanelNC
    Friend WithEvents panelHeadingUnderlineTop8 As PanelHeadingUnderlineTop
    Friend WithEvents labelNC7 As LabelNC
    Friend WithEvents tbPercInputPV1 As TextBoxNC
    Friend WithEvents tbPercInputP1 As TextBoxNC
    Friend WithEvents labelNC8 As LabelNC
    Friend WithEvents panelNC25 As PanelNC
    Friend WithEvents panelBlueBorder15 As PanelBlueBorder
    Friend WithEvents panelNC26 As PanelNC
    Friend WithEvents panelHeadingUnderlineTop9 As PanelHeadingUnderlineTop
    Friend WithEvents labelNC9 As LabelNC
    Friend WithEvents labelNC10 As LabelNC
    Friend WithEvents tbPercInputPV2 As TextBoxNC
    Friend WithEvents tbPercInputP2 As TextBoxNC
    Friend WithEvents labelNC12 As LabelNC
    Friend WithEvents panelHeadingUnderlineTop7 As PanelHeadingUnderlineTop
End Class
End Namespace
