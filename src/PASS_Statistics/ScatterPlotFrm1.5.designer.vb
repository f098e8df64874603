Namespace PASS_Statistics
Partial NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelNc10 As Global.Controls.PanelNC
    Friend WithEvents headingUnderline12 As Global.Controls.HeadingUnderline
    Friend WithEvents labelNc6 As Global.Controls.LabelNC
    Friend WithEvents panelNc37 As Global.Controls.PanelNC
    Friend WithEvents panelNc32 As Global.Controls.PanelNC
    Friend WithEvents panelNc31 As Global.Controls.PanelNC
    Friend WithEvents panelNc28 As Global.Controls.PanelNC
    Friend WithEvents panelNc15 As Global.Controls.PanelNC
    Friend WithEvents panelNc8 As Global.Controls.PanelNC
    Friend WithEvents panelNc39 As Global.Controls.PanelNC
    Friend WithEvents panelNc38 As Global.Controls.PanelNC
    Friend WithEvents panelNc36 As Global.Controls.PanelNC
    Friend WithEvents panelNc26 As Global.Controls.PanelNC
    Friend WithEvents panelNc25 As Global.Controls.PanelNC
    Friend WithEvents panelNc14 As Global.Controls.PanelNC
    Friend WithEvents panelNc44 As Global.Controls.PanelNC
    Friend WithEvents panelNc42 As Global.Controls.PanelNC
    Friend WithEvents panelNc47 As Global.Controls.PanelNC
    Friend WithEvents panelNc46 As Global.Controls.PanelNC
    Friend WithEvents panelNc52 As Global.Controls.PanelNC
    Friend WithEvents panelNc51 As Global.Controls.PanelNC
    Friend WithEvents panelNc50 As Global.Controls.PanelNC
    Friend WithEvents panelNc49 As Global.Controls.PanelNC
    Friend WithEvents panelNc54 As Global.Controls.PanelNC
   Friend WithEvents panelNc53 As Global.Controls.PanelNC
   Friend WithEvents panelNc61 As Global.Controls.PanelNC
   Friend WithEvents panelNc62 As Global.Controls.PanelNC
   Friend WithEvents panelNc65 As Global.Controls.PanelNC
   Friend WithEvents panelNc64 As Global.Controls.PanelNC
   Friend WithEvents panelNc63 As Global.Controls.PanelNC
   Friend WithEvents tabButton15 As Global.Controls.ButtonOrange
   Friend WithEvents tabButton14 As Global.Controls.ButtonOrange
   Friend WithEvents tabButton13 As Global.Controls.ButtonOrange
   Friend WithEvents tabPage13 As System.Windows.Forms.TabPage
   Friend WithEvents tabPage14 As System.Windows.Forms.TabPage
   Friend WithEvents tabPage15 As System.Windows.Forms.TabPage
   Friend WithEvents tabPanel13 As Global.Controls.PanelLabelTop
   Friend WithEvents tabPanel14 As Global.Controls.PanelLabelTop
   Friend WithEvents tabPanel15 As Global.Controls.PanelLabelTop
   Friend WithEvents panelNc2 As Global.Controls.PanelNC
   Friend WithEvents headingUnderline5 As Global.Controls.HeadingUnderline
   Friend WithEvents panelNc66 As Global.Controls.PanelNC
   Friend WithEvents headingUnderline15 As Global.Controls.HeadingUnderline
   Friend WithEvents panelNc23 As Global.Controls.PanelNC
   Friend WithEvents headingUnderline19 As Global.Controls.HeadingUnderline
   Friend WithEvents panelNc48 As Global.Controls.PanelNC

End Class
End Namespace
