Namespace PASS_Statistics
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym65 As Global.Controls.SplitButton
    Friend WithEvents label97 As Global.Controls.LabelNC
    Friend WithEvents btnSym80 As Global.Controls.SplitButton
    Friend WithEvents label98 As Global.Controls.LabelNC
    Friend WithEvents btnSym74 As Global.Controls.SplitButton
    Friend WithEvents label96 As Global.Controls.LabelNC
    Friend WithEvents btnSym72 As Global.Controls.SplitButton
    Friend WithEvents btnSym70 As Global.Controls.SplitButton
    Friend WithEvents btnSym75 As Global.Controls.SplitButton
    Friend WithEvents btnSym69 As Global.Controls.SplitButton
    Friend WithEvents btnSym71 As Global.Controls.SplitButton
    Friend WithEvents btnSym73 As Global.Controls.SplitButton
    Friend WithEvents btnSym68 As Global.Controls.SplitButton
    Friend WithEvents btnSym66 As Global.Controls.SplitButton
    Friend WithEvents tabPage14 As System.Windows.Forms.TabPage
    Friend WithEvents panelNc125 As Global.Controls.PanelNC
    Friend WithEvents label21 As Global.Controls.LabelNC
    Friend WithEvents btnSym91 As Global.Controls.SplitButton
    Friend WithEvents btnSym92 As Global.Controls.SplitButton
    Friend WithEvents btnSym82 As Global.Controls.SplitButton
    Friend WithEvents btnSym100 As Global.Controls.SplitButton
    Friend WithEvents label88 As Global.Controls.LabelNC
    Friend WithEvents btnSym99 As Global.Controls.SplitButton
    Friend WithEvents label90 As Global.Controls.LabelNC
    Friend WithEvents btnSym94 As Global.Controls.SplitButton
    Friend WithEvents btnSym85 As Global.Controls.SplitButton
    Friend WithEvents btnSym98 As Global.Controls.SplitButton
    Friend WithEvents label94 As Global.Controls.LabelNC
    Friend WithEvents btnSym97 As Global.Controls.SplitButton
    Friend WithEvents label89 As Global.Controls.LabelNC
    Friend WithEvents btnSym95 As Global.Controls.SplitButton
    Friend WithEvents ToolButton22 As Global.Controls.SplitButton
    Friend WithEvents btnSym93 As Global.Controls.SplitButton
    Friend WithEvents btnSym83 As Global.Controls.SplitButton
    Friend WithEvents btnSym96 As Global.Controls.SplitButton
    Friend WithEvents label133 As Global.Controls.LabelNC
    Friend WithEvents label135 As Global.Controls.LabelNC
    Friend WithEvents btnSym84 As Global.Controls.SplitButton
    Friend WithEvents label136 As Global.Controls.LabelNC
    Friend WithEvents label134 As Global.Controls.LabelNC
    Friend WithEvents btnSym89 As Global.Controls.SplitButton
    Friend WithEvents label129 As Global.Controls.LabelNC
    Friend WithEvents label131 As Global.Controls.LabelNC
    Friend WithEvents btnSym90 As Global.Controls.SplitButton
    Friend WithEvents btnSym86 As Global.Controls.SplitButton
    Friend WithEvents btnSym87 As Global.Controls.SplitButton
End Class
End Namespace
