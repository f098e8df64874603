Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym65 As Global.Controls.SplitButton
    Friend WithEvents btnSym80 As Global.Controls.SplitButton
    Friend WithEvents btnSym74 As Global.Controls.SplitButton
    Friend WithEvents btnSym72 As Global.Controls.SplitButton
    Friend WithEvents btnSym70 As Global.Controls.SplitButton
    Friend WithEvents btnSym75 As Global.Controls.SplitButton
    Friend WithEvents btnSym69 As Global.Controls.SplitButton
    Friend WithEvents btnSym71 As Global.Controls.SplitButton
    Friend WithEvents btnSym73 As Global.Controls.SplitButton
    Friend WithEvents btnSym68 As Global.Controls.SplitButton
    Friend WithEvents btnSym66 As Global.Controls.SplitButton
    Friend WithEvents btnSym91 As Global.Controls.SplitButton
    Friend WithEvents btnSym92 As Global.Controls.SplitButton
    Friend WithEvents btnSym82 As Global.Controls.SplitButton
    Friend WithEvents btnSym100 As Global.Controls.SplitButton
    Friend WithEvents btnSym99 As Global.Controls.SplitButton
    Friend WithEvents btnSym94 As Global.Controls.SplitButton
    Friend WithEvents btnSym85 As Global.Controls.SplitButton
    Friend WithEvents btnSym98 As Global.Controls.SplitButton
    Friend WithEvents btnSym97 As Global.Controls.SplitButton
    Friend WithEvents btnSym95 As Global.Controls.SplitButton
    Friend WithEvents ToolButton22 As Global.Controls.SplitButton
    Friend WithEvents btnSym93 As Global.Controls.SplitButton
    Friend WithEvents btnSym83 As Global.Controls.SplitButton
    Friend WithEvents btnSym96 As Global.Controls.SplitButton
    Friend WithEvents btnSym84 As Global.Controls.SplitButton
    Friend WithEvents btnSym89 As Global.Controls.SplitButton
    Friend WithEvents btnSym90 As Global.Controls.SplitButton
    Friend WithEvents btnSym86 As Global.Controls.SplitButton
End Class
End Namespace
