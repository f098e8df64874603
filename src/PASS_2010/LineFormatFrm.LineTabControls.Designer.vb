Namespace PASS_2010
Partial Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LineLabel1 As System.Windows.Forms.Label
    Friend WithEvents LineLabel2 As System.Windows.Forms.Label
    Friend WithEvents LineLabel3 As System.Windows.Forms.Label
    Friend WithEvents LineLabel4 As System.Windows.Forms.Label
    Friend WithEvents FormatSplitButton1 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton2 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton3 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton4 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton5 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton6 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton7 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton8 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton9 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton10 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton11 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton12 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton13 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton14 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton15 As Global.Controls.SplitButton
    Friend WithEvents FormatSplitButton16 As Global.Controls.SplitButton
    Friend WithEvents LineLabel5 As System.Windows.Forms.Label
    Friend WithEvents LineLabel6 As System.Windows.Forms.Label
    Friend WithEvents LineLabel7 As System.Windows.Forms.Label
    Friend WithEvents LineLabel8 As System.Windows.Forms.Label
    Friend WithEvents LineLabel9 As System.Windows.Forms.Label
    Friend WithEvents LineLabel10 As System.Windows.Forms.Label
    Friend WithEvents LineLabel11 As System.Windows.Forms.Label
    Friend WithEvents LineLabel12 As System.Windows.Forms.Label
    Friend WithEvents TickTimer As System.Windows.Forms.Timer
    Friend WithEvents HeadingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents LineTabControl As Global.Controls.TabControlNC
    Friend WithEvents LineTabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents LineTabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LinePanel1 As Global.Controls.PanelNC
    Friend WithEvents LinePanel2 As Global.Controls.PanelNC
    Friend WithEvents LineTabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LinePanel3 As Global.Controls.PanelNC
    Friend WithEvents LineTabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents LinePanel4 As Global.Controls.PanelNC
    Friend WithEvents LineTabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents LinePanel5 As Global.Controls.PanelNC
    Friend WithEvents LinePanel6 As Global.Controls.PanelNC
    Friend WithEvents LinePanel7 As Global.Controls.PanelNC
    Friend WithEvents LinePanel8 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline2 As Global.Controls.HeadingUnderline
End Class
End Namespace
