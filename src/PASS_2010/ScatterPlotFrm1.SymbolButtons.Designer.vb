Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym25 As Controls.SplitButton
    Friend WithEvents btnSym78 As Controls.SplitButton
    Friend WithEvents btnSym84 As Controls.SplitButton
    Friend WithEvents btnSym79 As Controls.SplitButton
    Friend WithEvents btnSym83 As Controls.SplitButton
    Friend WithEvents btnSym77 As Controls.SplitButton
    Friend WithEvents btnSym80 As Controls.SplitButton
    Friend WithEvents btnSym82 As Controls.SplitButton
    Friend WithEvents btnSym81 As Controls.SplitButton
    Friend WithEvents btnSym70 As Controls.SplitButton
    Friend WithEvents btnSym76 As Controls.SplitButton
    Friend WithEvents btnSym71 As Controls.SplitButton
    Friend WithEvents btnSym75 As Controls.SplitButton
    Friend WithEvents btnSym69 As Controls.SplitButton
    Friend WithEvents btnSym72 As Controls.SplitButton
    Friend WithEvents btnSym74 As Controls.SplitButton
    Friend WithEvents btnSym73 As Controls.SplitButton
    Friend WithEvents btnSym62 As Controls.SplitButton
    Friend WithEvents btnSym68 As Controls.SplitButton
    Friend WithEvents btnSym63 As Controls.SplitButton
    Friend WithEvents btnSym67 As Controls.SplitButton
End Class
End Namespace
