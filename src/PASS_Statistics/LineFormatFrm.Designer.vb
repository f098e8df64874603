Namespace PASS_Statistics
Partial Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym25 As Controls.SplitButton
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
    Friend WithEvents label99 As System.Windows.Forms.Label
    Friend WithEvents label54 As System.Windows.Forms.Label
    Friend WithEvents label100 As System.Windows.Forms.Label
    Friend WithEvents label53 As System.Windows.Forms.Label
    Friend WithEvents label101 As System.Windows.Forms.Label
    Friend WithEvents label52 As System.Windows.Forms.Label
    Friend WithEvents label102 As System.Windows.Forms.Label
    Friend WithEvents label49 As System.Windows.Forms.Label
    Friend WithEvents btnSym76 As Controls.SplitButton
    Friend WithEvents label103 As System.Windows.Forms.Label
    Friend WithEvents btnSym75 As Controls.SplitButton
    Friend WithEvents label48 As System.Windows.Forms.Label
    Friend WithEvents btnSym74 As Controls.SplitButton
    Friend WithEvents label105 As System.Windows.Forms.Label
    Friend WithEvents btnSym73 As Controls.SplitButton
    Friend WithEvents label46 As System.Windows.Forms.Label
    Friend WithEvents label106 As System.Windows.Forms.Label
    Friend WithEvents label40 As System.Windows.Forms.Label
    Friend WithEvents label110 As System.Windows.Forms.Label
    Friend WithEvents label27 As System.Windows.Forms.Label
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
