Namespace PASS_2010
Partial Public NotInheritable Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents panelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnSym0 As Global.Controls.SplitButton
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents btnSym1 As Global.Controls.SplitButton
    Friend WithEvents btnSym17 As Global.Controls.SplitButton
    Friend WithEvents label137 As System.Windows.Forms.Label
    Friend WithEvents btnSym6 As Global.Controls.SplitButton
    Friend WithEvents label138 As System.Windows.Forms.Label
    Friend WithEvents btnSym12 As Global.Controls.SplitButton
    Friend WithEvents label139 As System.Windows.Forms.Label
    Friend WithEvents label41 As System.Windows.Forms.Label
    Friend WithEvents label140 As System.Windows.Forms.Label
    Friend WithEvents label45 As System.Windows.Forms.Label
    Friend WithEvents btnSym100 As Global.Controls.SplitButton
    Friend WithEvents btnSym11 As Global.Controls.SplitButton
    Friend WithEvents btnSym99 As Global.Controls.SplitButton
    Friend WithEvents btnSym7 As Global.Controls.SplitButton
    Friend WithEvents btnSym98 As Global.Controls.SplitButton
    Friend WithEvents btnSym18 As Global.Controls.SplitButton
    Friend WithEvents btnSym97 As Global.Controls.SplitButton
    Friend WithEvents btnSym16 As Global.Controls.SplitButton
    Friend WithEvents label44 As System.Windows.Forms.Label
    Friend WithEvents btnSym5 As Global.Controls.SplitButton
    Friend WithEvents label123 As System.Windows.Forms.Label
    Friend WithEvents btnSym2 As Global.Controls.SplitButton
    Friend WithEvents label126 As System.Windows.Forms.Label
    Friend WithEvents btnSym13 As Global.Controls.SplitButton
    Friend WithEvents label128 As System.Windows.Forms.Label
    Friend WithEvents label36 As System.Windows.Forms.Label
    Friend WithEvents label129 As System.Windows.Forms.Label
    Friend WithEvents label37 As System.Windows.Forms.Label
    Friend WithEvents label130 As System.Windows.Forms.Label
    Friend WithEvents btnSym10 As Global.Controls.SplitButton
    Friend WithEvents label131 As System.Windows.Forms.Label
    Friend WithEvents btnSym8 As Global.Controls.SplitButton
    Friend WithEvents label132 As System.Windows.Forms.Label
    Friend WithEvents btnSym19 As Global.Controls.SplitButton
    Friend WithEvents btnSym90 As Global.Controls.SplitButton
    Friend WithEvents label33 As System.Windows.Forms.Label
    Friend WithEvents btnSym96 As Global.Controls.SplitButton
End Class
End Namespace
