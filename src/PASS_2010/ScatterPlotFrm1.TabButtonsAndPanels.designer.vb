Namespace PASS_2010
Partial NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

   Friend WithEvents tabButton15 As Global.Controls.ButtonOrange
   Friend WithEvents tabButton14 As Global.Controls.ButtonOrange
   Friend WithEvents tabButton13 As Global.Controls.ButtonOrange
   Friend WithEvents tabPage15 As System.Windows.Forms.TabPage
   Friend WithEvents tabPanel13 As Global.Controls.PanelLabelTop
   Friend WithEvents tabPanel14 As Global.Controls.PanelLabelTop
   Friend WithEvents tabPanel15 As Global.Controls.PanelLabelTop

End Class
End Namespace
