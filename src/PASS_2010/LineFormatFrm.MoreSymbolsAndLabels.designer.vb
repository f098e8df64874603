Namespace PASS_2010
Partial Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym30 As Global.Controls.SplitButton
    Friend WithEvents label112 As System.Windows.Forms.Label
    Friend WithEvents label63 As System.Windows.Forms.Label
    Friend WithEvents label114 As System.Windows.Forms.Label
    Friend WithEvents label62 As System.Windows.Forms.Label
    Friend WithEvents label115 As System.Windows.Forms.Label
    Friend WithEvents label61 As System.Windows.Forms.Label
    Friend WithEvents label116 As System.Windows.Forms.Label
    Friend WithEvents label60 As System.Windows.Forms.Label
    Friend WithEvents label117 As System.Windows.Forms.Label
    Friend WithEvents label59 As System.Windows.Forms.Label
    Friend WithEvents label119 As System.Windows.Forms.Label
    Friend WithEvents label58 As System.Windows.Forms.Label
    Friend WithEvents label120 As System.Windows.Forms.Label
    Friend WithEvents label57 As System.Windows.Forms.Label
    Friend WithEvents label121 As System.Windows.Forms.Label
    Friend WithEvents label55 As System.Windows.Forms.Label
    Friend WithEvents btnSym62 As Global.Controls.SplitButton
    Friend WithEvents btnSym37 As Global.Controls.SplitButton
    Friend WithEvents btnSym68 As Global.Controls.SplitButton
    Friend WithEvents btnSym41 As Global.Controls.SplitButton
    Friend WithEvents btnSym63 As Global.Controls.SplitButton
    Friend WithEvents btnSym42 As Global.Controls.SplitButton
    Friend WithEvents btnSym67 As Global.Controls.SplitButton
    Friend WithEvents btnSym40 As Global.Controls.SplitButton
    Friend WithEvents btnSym61 As Global.Controls.SplitButton
    Friend WithEvents btnSym43 As Global.Controls.SplitButton
    Friend WithEvents btnSym64 As Global.Controls.SplitButton
    Friend WithEvents btnSym39 As Global.Controls.SplitButton
    Friend WithEvents btnSym66 As Global.Controls.SplitButton
    Friend WithEvents btnSym44 As Global.Controls.SplitButton
    Friend WithEvents btnSym65 As Global.Controls.SplitButton
    Friend WithEvents btnSym38 As Global.Controls.SplitButton
    Friend WithEvents label64 As System.Windows.Forms.Label
    Friend WithEvents label87 As System.Windows.Forms.Label
    Friend WithEvents label65 As System.Windows.Forms.Label
    Friend WithEvents label86 As System.Windows.Forms.Label
    Friend WithEvents label66 As System.Windows.Forms.Label
    Friend WithEvents label85 As System.Windows.Forms.Label
    Friend WithEvents label67 As System.Windows.Forms.Label
    Friend WithEvents label84 As System.Windows.Forms.Label
    Friend WithEvents label68 As System.Windows.Forms.Label
    Friend WithEvents label83 As System.Windows.Forms.Label
    Friend WithEvents label69 As System.Windows.Forms.Label
    Friend WithEvents label82 As System.Windows.Forms.Label
    Friend WithEvents label70 As System.Windows.Forms.Label
End Class
End Namespace
