Imports Controls

Namespace PASS_Statistics
Partial Public Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents headingUnderline22 As HeadingUnderline
    Friend WithEvents panelNc69 As PanelNC
    Friend WithEvents headingUnderline26 As HeadingUnderline
    Friend WithEvents panelNc74 As PanelNC
    Friend WithEvents headingUnderline29 As HeadingUnderline
    Friend WithEvents panelNc5 As PanelNC
    Friend WithEvents headingUnderline36 As HeadingUnderline
    Friend WithEvents panelNc77 As PanelNC
    Friend WithEvents headingUnderline37 As HeadingUnderline
    Friend WithEvents tabButton16 As ButtonOrange
    Friend WithEvents tabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel16 As PanelLabelTop
    Friend WithEvents labelNc10 As LabelNC
    Friend WithEvents panelNc106 As PanelNC
    Friend WithEvents headingUnderline46 As HeadingUnderline
    Friend WithEvents labelNc11 As LabelNC
    Friend WithEvents labelNc16 As LabelNC
    Friend WithEvents headingUnderline42 As HeadingUnderline
    Friend WithEvents spinIntTransparency As SpinBoxNC
    Friend WithEvents spinBgTransparency As SpinBoxNC
    Friend WithEvents headingUnderline44 As HeadingUnderline
    Friend WithEvents label162 As LabelNC
    Friend WithEvents label163 As LabelNC
    Friend WithEvents headingUnderline43 As HeadingUnderline
    Friend WithEvents checkLegendFrame As CheckBoxNC
    Friend WithEvents panelNc107 As PanelNC
    Friend WithEvents btnLegendFrame As SplitButton
    Friend WithEvents spinLegendTransparency As SpinBoxNC
    Friend WithEvents label157 As LabelNC
    Friend WithEvents splitButton2 As SplitButton
    Friend WithEvents checkLegendFill As CheckBoxNC
    Friend WithEvents panelNc109 As PanelNC
    Friend WithEvents contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmsMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsMenu6 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
