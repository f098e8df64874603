Namespace PASS_2010
Partial Public NotInheritable Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym15 As Global.Controls.SplitButton
    Friend WithEvents btnSym91 As Global.Controls.SplitButton
    Friend WithEvents btnSym20 As Global.Controls.SplitButton
    Friend WithEvents btnSym95 As Global.Controls.SplitButton
    Friend WithEvents btnSym4 As Global.Controls.SplitButton
    Friend WithEvents btnSym89 As Global.Controls.SplitButton
    Friend WithEvents btnSym3 As Global.Controls.SplitButton
    Friend WithEvents btnSym92 As Global.Controls.SplitButton
    Friend WithEvents btnSym14 As Global.Controls.SplitButton
    Friend WithEvents btnSym94 As Global.Controls.SplitButton
    Friend WithEvents label32 As System.Windows.Forms.Label
    Friend WithEvents btnSym93 As Global.Controls.SplitButton
    Friend WithEvents btnSym9 As Global.Controls.SplitButton
    Friend WithEvents label133 As System.Windows.Forms.Label
    Friend WithEvents label17 As System.Windows.Forms.Label
    Friend WithEvents label134 As System.Windows.Forms.Label
    Friend WithEvents label19 As System.Windows.Forms.Label
    Friend WithEvents label135 As System.Windows.Forms.Label
    Friend WithEvents label93 As System.Windows.Forms.Label
    Friend WithEvents label136 As System.Windows.Forms.Label
    Friend WithEvents label92 As System.Windows.Forms.Label
    Friend WithEvents btnSym88 As Global.Controls.SplitButton
    Friend WithEvents label91 As System.Windows.Forms.Label
    Friend WithEvents btnSym87 As Global.Controls.SplitButton
    Friend WithEvents btnSym86 As Global.Controls.SplitButton
    Friend WithEvents label35 As System.Windows.Forms.Label
    Friend WithEvents label88 As System.Windows.Forms.Label
    Friend WithEvents btnSym85 As Global.Controls.SplitButton
    Friend WithEvents label30 As System.Windows.Forms.Label
    Friend WithEvents label89 As System.Windows.Forms.Label
    Friend WithEvents label29 As System.Windows.Forms.Label
    Friend WithEvents label90 As System.Windows.Forms.Label
    Friend WithEvents label28 As System.Windows.Forms.Label
    Friend WithEvents label94 As System.Windows.Forms.Label
    Friend WithEvents label25 As System.Windows.Forms.Label
    Friend WithEvents label95 As System.Windows.Forms.Label
    Friend WithEvents label39 As System.Windows.Forms.Label
    Friend WithEvents label96 As System.Windows.Forms.Label
    Friend WithEvents label38 As System.Windows.Forms.Label
    Friend WithEvents label97 As System.Windows.Forms.Label
    Friend WithEvents label34 As System.Windows.Forms.Label
    Friend WithEvents label98 As System.Windows.Forms.Label
    Friend WithEvents label31 As System.Windows.Forms.Label
    Friend WithEvents btnSym78 As Global.Controls.SplitButton
    Friend WithEvents btnSym25 As Global.Controls.SplitButton

End Class
End Namespace
