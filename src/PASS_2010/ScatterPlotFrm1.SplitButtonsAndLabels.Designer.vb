Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents SplitButton01 As Global.Controls.SplitButton
    Friend WithEvents SplitButton02 As Global.Controls.SplitButton
    Friend WithEvents SplitButton03 As Global.Controls.SplitButton
    Friend WithEvents SplitButton04 As Global.Controls.SplitButton
    Friend WithEvents Label01 As Global.Controls.LabelNC
    Friend WithEvents Label02 As Global.Controls.LabelNC
    Friend WithEvents Label03 As Global.Controls.LabelNC
    Friend WithEvents Label04 As Global.Controls.LabelNC
    Friend WithEvents Label05 As Global.Controls.LabelNC
    Friend WithEvents Label06 As Global.Controls.LabelNC
    Friend WithEvents Label07 As Global.Controls.LabelNC
    Friend WithEvents Label08 As Global.Controls.LabelNC
    Friend WithEvents SplitButton05 As Global.Controls.SplitButton
    Friend WithEvents SplitButton06 As Global.Controls.SplitButton
    Friend WithEvents SplitButton07 As Global.Controls.SplitButton
    Friend WithEvents SplitButton08 As Global.Controls.SplitButton
    Friend WithEvents SplitButton09 As Global.Controls.SplitButton
    Friend WithEvents SplitButton11 As Global.Controls.SplitButton
    Friend WithEvents SplitButton12 As Global.Controls.SplitButton
    Friend WithEvents Label09 As Global.Controls.LabelNC
    Friend WithEvents Label15 As Global.Controls.LabelNC
    Friend WithEvents SplitButton13 As Global.Controls.SplitButton
    Friend WithEvents SplitButton14 As Global.Controls.SplitButton
    Friend WithEvents SplitButton15 As Global.Controls.SplitButton
    Friend WithEvents SplitButton16 As Global.Controls.SplitButton
    Friend WithEvents SplitButton17 As Global.Controls.SplitButton
    Friend WithEvents SplitButton18 As Global.Controls.SplitButton
    Friend WithEvents SplitButton19 As Global.Controls.SplitButton
    Friend WithEvents SplitButton20 As Global.Controls.SplitButton
    Friend WithEvents SplitButton21 As Global.Controls.SplitButton
    Friend WithEvents SplitButton22 As Global.Controls.SplitButton
End Class
End Namespace
