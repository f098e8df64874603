Imports Controls

Namespace PASS_2010
Partial Public Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents tabButton16 As ButtonOrange
    Friend WithEvents tabPanel16 As PanelLabelTop
    Friend WithEvents spinIntTransparency As SpinBoxNC
    Friend WithEvents spinBgTransparency As SpinBoxNC
    Friend WithEvents checkLegendFrame As CheckBoxNC
    Friend WithEvents btnLegendFrame As SplitButton
    Friend WithEvents spinLegendTransparency As SpinBoxNC
    Friend WithEvents checkLegendFill As CheckBoxNC
    Friend WithEvents tmsMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu5 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
