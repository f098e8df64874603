Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents label40 As Global.Controls.LabelNC
    Friend WithEvents btnSym23 As Global.Controls.SplitButton
    Friend WithEvents btnSym40 As Global.Controls.SplitButton
    Friend WithEvents btnSym29 As Global.Controls.SplitButton
    Friend WithEvents label61 As Global.Controls.LabelNC
    Friend WithEvents btnSym37 As Global.Controls.SplitButton
    Friend WithEvents btnSym28 As Global.Controls.SplitButton
    Friend WithEvents btnSym31 As Global.Controls.SplitButton
    Friend WithEvents label62 As Global.Controls.LabelNC
    Friend WithEvents btnSym32 As Global.Controls.SplitButton
    Friend WithEvents label60 As Global.Controls.LabelNC
    Friend WithEvents label63 As Global.Controls.LabelNC
    Friend WithEvents btnSym33 As Global.Controls.SplitButton
    Friend WithEvents btnSym25 As Global.Controls.SplitButton
    Friend WithEvents btnSym35 As Global.Controls.SplitButton
    Friend WithEvents btnSym27 As Global.Controls.SplitButton
    Friend WithEvents btnSym26 As Global.Controls.SplitButton
    Friend WithEvents btnSym24 As Global.Controls.SplitButton
    Friend WithEvents label48 As Global.Controls.LabelNC
    Friend WithEvents tabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents panelNc123 As Global.Controls.PanelNC
    Friend WithEvents label13 As Global.Controls.LabelNC
    Friend WithEvents label80 As Global.Controls.LabelNC
    Friend WithEvents label81 As Global.Controls.LabelNC
    Friend WithEvents label82 As Global.Controls.LabelNC
    Friend WithEvents btnSym42 As Global.Controls.SplitButton
    Friend WithEvents label83 As Global.Controls.LabelNC
    Friend WithEvents label76 As Global.Controls.LabelNC
    Friend WithEvents label78 As Global.Controls.LabelNC
    Friend WithEvents btnSym46 As Global.Controls.SplitButton
    Friend WithEvents label79 As Global.Controls.LabelNC
    Friend WithEvents label77 As Global.Controls.LabelNC
    Friend WithEvents btnSym41 As Global.Controls.SplitButton
    Friend WithEvents btnSym59 As Global.Controls.SplitButton
    Friend WithEvents btnSym43 As Global.Controls.SplitButton
    Friend WithEvents label72 As Global.Controls.LabelNC
    Friend WithEvents label74 As Global.Controls.LabelNC
    Friend WithEvents btnSym57 As Global.Controls.SplitButton
    Friend WithEvents btnSym50 As Global.Controls.SplitButton
    Friend WithEvents label75 As Global.Controls.LabelNC
    Friend WithEvents btnSym58 As Global.Controls.SplitButton
    Friend WithEvents label73 As Global.Controls.LabelNC
    Friend WithEvents btnSym44 As Global.Controls.SplitButton
    Friend WithEvents label65 As Global.Controls.LabelNC
    Friend WithEvents label64 As Global.Controls.LabelNC
    Friend WithEvents label67 As Global.Controls.LabelNC
End Class
End Namespace
