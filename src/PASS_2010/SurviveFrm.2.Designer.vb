Namespace PASS_2010
Partial Class SurviveFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack1 As Controls.PanelFormBack
    Friend WithEvents panelNc1 As Controls.PanelNC
    Friend WithEvents btnClose As Controls.ButtonNC
    Friend WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents panelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents panelNc5 As Controls.PanelNC
    Friend WithEvents panelNc6 As Controls.PanelNC
    Friend WithEvents panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents tabControlNc1 As Controls.TabControlNC
    Friend WithEvents labelNc2 As Controls.LabelNC
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panelBlueBorder11 As Controls.PanelBlueBorder
    Friend WithEvents panelNc17 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop5 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNc1 As Controls.LabelNC
    Friend WithEvents labelNc3 As Controls.LabelNC
    Friend WithEvents tbT0 As Controls.TextBoxNC
    Friend WithEvents tbHr1 As Controls.TextBoxNC
    Friend WithEvents panelNc23 As Controls.PanelNC
    Friend WithEvents panelBlueBorder13 As Controls.PanelBlueBorder
    Friend WithEvents panelNc24 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop6 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNc7 As Controls.LabelNC
    Friend WithEvents tbMr2 As Controls.TextBoxNC
    Friend WithEvents labelNc8 As Controls.LabelNC
    Friend WithEvents tbMr1 As Controls.TextBoxNC
    Friend WithEvents labelNc5 As Controls.LabelNC
    Friend WithEvents tbHr2 As Controls.TextBoxNC
    Friend WithEvents labelNc6 As Controls.LabelNC
    Friend WithEvents labelNc4 As Controls.LabelNC
    Friend WithEvents tbS1 As Controls.TextBoxNC
    Friend WithEvents tbS2 As Controls.TextBoxNC
    Friend WithEvents labelNc9 As Controls.LabelNC
    Friend WithEvents labelNc10 As Controls.LabelNC
    Friend WithEvents tbH1 As Controls.TextBoxNC
    Friend WithEvents tbH2 As Controls.TextBoxNC
    Friend WithEvents labelNc11 As Controls.LabelNC
    Friend WithEvents labelNc12 As Controls.LabelNC
    Friend WithEvents tbM1 As Controls.TextBoxNC
    Friend WithEvents tbM2 As Controls.TextBoxNC
    Friend WithEvents labelNc13 As Controls.LabelNC
    Friend WithEvents labelNc14 As Controls.LabelNC
    Friend WithEvents tbT1 As Controls.TextBoxNC
    Friend WithEvents tbT2 As Controls.TextBoxNC
End Class
End Namespace
