Namespace PASS_2010
Partial Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym84 As Controls.SplitButton
    Friend WithEvents btnSym26 As Controls.SplitButton
    Friend WithEvents btnSym79 As Controls.SplitButton
    Friend WithEvents btnSym24 As Controls.SplitButton
    Friend WithEvents btnSym83 As Controls.SplitButton
    Friend WithEvents btnSym21 As Controls.SplitButton
    Friend WithEvents btnSym77 As Controls.SplitButton
    Friend WithEvents btnSym27 As Controls.SplitButton
    Friend WithEvents btnSym80 As Controls.SplitButton
    Friend WithEvents btnSym23 As Controls.SplitButton
    Friend WithEvents btnSym82 As Controls.SplitButton
    Friend WithEvents btnSym28 As Controls.SplitButton
    Friend WithEvents btnSym142 As Controls.SplitButton
    Friend WithEvents btnSym22 As Controls.SplitButton
    Friend WithEvents btnSym76 As Controls.SplitButton
    Friend WithEvents btnSym75 As Controls.SplitButton
    Friend WithEvents btnSym74 As Controls.SplitButton
    Friend WithEvents btnSym73 As Controls.SplitButton
    Friend WithEvents btnSym70 As Controls.SplitButton
    Friend WithEvents btnSym33 As Controls.SplitButton
    Friend WithEvents btnSym34 As Controls.SplitButton
    Friend WithEvents btnSym71 As Controls.SplitButton
    Friend WithEvents btnSym32 As Controls.SplitButton
    Friend WithEvents btnSym29 As Controls.SplitButton
    Friend WithEvents btnSym69 As Controls.SplitButton
    Friend WithEvents btnSym35 As Controls.SplitButton
    Friend WithEvents btnSym72 As Controls.SplitButton
    Friend WithEvents btnSym31 As Controls.SplitButton
    Friend WithEvents btnSym36 As Controls.SplitButton
End Class
End Namespace
