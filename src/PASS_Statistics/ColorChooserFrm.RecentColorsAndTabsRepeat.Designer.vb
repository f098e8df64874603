Imports Controls

Namespace PASS_Statistics
Partial Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents recentColor16 As PictureBoxNC
    Friend WithEvents recentColor15 As PictureBoxNC
    Friend WithEvents recentColor14 As PictureBoxNC
    Friend WithEvents recentColor13 As PictureBoxNC
    Friend WithEvents recentColor12 As PictureBoxNC
    Friend WithEvents recentColor11 As PictureBoxNC
    Friend WithEvents recentColor10 As PictureBoxNC
    Friend WithEvents recentColor9 As PictureBoxNC
    Friend WithEvents recentColor8 As PictureBoxNC
    Friend WithEvents recentColor7 As PictureBoxNC
    Friend WithEvents recentColor6 As PictureBoxNC
    Friend WithEvents recentColor5 As PictureBoxNC
    Friend WithEvents recentColor4 As PictureBoxNC
    Friend WithEvents recentColor3 As PictureBoxNC
    Friend WithEvents recentColor2 As PictureBoxNC
    Friend WithEvents recentColor1 As PictureBoxNC
    Friend WithEvents label6 As LabelNC
    Friend WithEvents label7 As LabelNC
    Friend WithEvents label8 As LabelNC
    Friend WithEvents tabControl1 As TabControlNC
    Friend WithEvents standardTabPage As System.Windows.Forms.TabPage
    Friend WithEvents customTabPage As System.Windows.Forms.TabPage
    Friend WithEvents colorWheelTabPage As System.Windows.Forms.TabPage
    Friend WithEvents label10 As LabelNC
    Friend WithEvents label11 As LabelNC
    Friend WithEvents label12 As LabelNC
    Friend WithEvents colorWheelLumUpDown As SpinBoxNC
    Friend WithEvents colorWheelSatUpDown As SpinBoxNC
    Friend WithEvents colorWheelHueUpDown As SpinBoxNC
    Friend WithEvents label9 As LabelNC
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panel2 As PanelNC
    Friend WithEvents panelBlueBorder1 As PanelBlueBorder
    Friend WithEvents panelNc1 As PanelNC
    Friend WithEvents panelFormBack1 As PanelFormBack
    Friend WithEvents panelNc2 As PanelNC
    Friend WithEvents panelBlueBorder2 As PanelBlueBorder
    Friend WithEvents panelNc3 As PanelNC
    Friend WithEvents panelNc4 As PanelNC
    Friend WithEvents namedColorsTabPage As System.Windows.Forms.TabPage
End Class
End Namespace
