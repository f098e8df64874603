Namespace PASS_2010
Partial Class OddsRatioFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents propOutputLabel3 As Global.Controls.LabelNC
    Friend WithEvents propOutputBox2 As Global.Controls.TextBoxNC
    Friend WithEvents propOutputBox1 As Global.Controls.TextBoxNC
    Friend WithEvents panelNc9 As Global.Controls.PanelNC
    Friend WithEvents panelBlueBorder7 As Global.Controls.PanelBlueBorder
    Friend WithEvents panelNc11 As Global.Controls.PanelNC
    Friend WithEvents headingUnderlineTop4 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents propInput2Label As Global.Controls.LabelNC
    Friend WithEvents propInput1Label As Global.Controls.LabelNC
    Friend WithEvents propInput1Box As Global.Controls.TextBoxNC
    Friend WithEvents propInput2Box As Global.Controls.TextBoxNC
    Friend WithEvents panelNc12 As Global.Controls.PanelNC
    Friend WithEvents panelBlueBorder8 As Global.Controls.PanelBlueBorder
    Friend WithEvents panelNc13 As Global.Controls.PanelNC
    Friend WithEvents headingUnderlineTop5 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents p2RoLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents drRoLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents p1RoLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents propOutputBox4 As Global.Controls.TextBoxNC
    Friend WithEvents propOutputLabel4 As Global.Controls.LabelNC
    Friend WithEvents p1DroRadio As Global.Controls.RadioButtonNC
    Friend WithEvents p2DroRadio As Global.Controls.RadioButtonNC
    Friend WithEvents p1DrLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents p2DrLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents p1DoLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents p2DoLnRadio As Global.Controls.RadioButtonNC
    Friend WithEvents orResetButton As Global.Controls.ButtonNC
    Friend WithEvents propResetButton As Global.Controls.ButtonNC
    Friend WithEvents backPanel As Global.Controls.PanelNC
    Friend WithEvents resizePanel As Global.Controls.PanelNC
    Friend WithEvents helpPanel As Global.Controls.PanelNC
End Class
End Namespace
