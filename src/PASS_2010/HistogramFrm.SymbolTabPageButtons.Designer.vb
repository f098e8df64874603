Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym47 As Controls.SplitButton
    Friend WithEvents btnSym55 As Controls.SplitButton
    Friend WithEvents btnSym54 As Controls.SplitButton
    Friend WithEvents btnSym48 As Controls.SplitButton
    Friend WithEvents btnSym51 As Controls.SplitButton
    Friend WithEvents btnSym52 As Controls.SplitButton
    Friend WithEvents btnSym53 As Controls.SplitButton
    Friend WithEvents btnSym56 As Controls.SplitButton
    Friend WithEvents btnSym60 As Controls.SplitButton
    Friend WithEvents btnSym49 As Controls.SplitButton
    Friend WithEvents btnSym45 As Controls.SplitButton
    Friend WithEvents tabPage13b As System.Windows.Forms.TabPage
    Friend WithEvents btnSym78 As Controls.SplitButton
    Friend WithEvents btnSym61 As Controls.SplitButton
    Friend WithEvents btnSym76 As Controls.SplitButton
    Friend WithEvents btnSym64 As Controls.SplitButton
    Friend WithEvents btnSym63 As Controls.SplitButton
    Friend WithEvents btnSym77 As Controls.SplitButton
    Friend WithEvents btnSym62 As Controls.SplitButton
    Friend WithEvents btnSym79 As Controls.SplitButton
    Friend WithEvents labelSlot20 As Controls.LabelNC
    Friend WithEvents btnSym67 As Controls.SplitButton
End Class
End Namespace
