Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack1 As Controls.PanelFormBack
    Friend WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents splitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents panelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents tabButtonsPanel As Controls.PanelNC
    Friend WithEvents panelBlueBorder2 As Controls.PanelBlueBorder
    Friend WithEvents panelButtons As Controls.PanelNC
    Friend WithEvents btnCancel As Controls.ButtonNC
    Friend WithEvents btnOk As Controls.ButtonNC
    Friend WithEvents tabButton7 As Controls.ButtonOrange
    Friend WithEvents tabButton10 As Controls.ButtonOrange
    Friend WithEvents tabButton5 As Controls.ButtonOrange
    Friend WithEvents tabButton4 As Controls.ButtonOrange
    Friend WithEvents tabButton6 As Controls.ButtonOrange
    Friend WithEvents tabButton8 As Controls.ButtonOrange
    Friend WithEvents tabButton9 As Controls.ButtonOrange
    Friend WithEvents tabButton3 As Controls.ButtonOrange
    Friend WithEvents tabButton1 As Controls.ButtonOrange
    Friend WithEvents tabButton2 As Controls.ButtonOrange
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel1 As Controls.PanelLabelTop
    Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel2 As Controls.PanelLabelTop
    Friend WithEvents tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel4 As Controls.PanelLabelTop
    Friend WithEvents tabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel6 As Controls.PanelLabelTop
    Friend WithEvents tabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel7 As Controls.PanelLabelTop
    Friend WithEvents tabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel8 As Controls.PanelLabelTop
    Friend WithEvents tabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel9 As Controls.PanelLabelTop
    Friend WithEvents tabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel10 As Controls.PanelLabelTop
    Friend WithEvents tabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel11 As Controls.PanelLabelTop
    Friend WithEvents panel4 As Controls.PanelNC
    Friend WithEvents panel15 As Controls.PanelNC
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panelSunflowers As Controls.PanelNC
End Class
End Namespace
