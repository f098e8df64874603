Namespace PASS_2010
Partial NotInheritable Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form
    Friend CheckBox1 As Controls.CheckBoxNC
    Friend CheckBox6 As Controls.CheckBoxNC
    Friend CheckBox7 As Controls.CheckBoxNC
    Friend CheckBox8 As Controls.CheckBoxNC
    Friend CheckBox9 As Controls.CheckBoxNC
    Friend CheckBox10 As Controls.CheckBoxNC
    Friend CheckBox11 As Controls.CheckBoxNC
    Friend CheckBox12 As Controls.CheckBoxNC
    Friend CheckBox13 As Controls.CheckBoxNC
    Friend Panel1 As Controls.PanelNC
    Friend WithEvents SplitButton1 As Controls.SplitButton
    Friend WithEvents SplitButton2 As Controls.SplitButton
    Friend WithEvents SplitButton3 As Controls.SplitButton
    Friend WithEvents SplitButton4 As Controls.SplitButton
    Friend WithEvents SplitButton5 As Controls.SplitButton
    Friend WithEvents SplitButton6 As Controls.SplitButton
    Friend WithEvents SplitButton7 As Controls.SplitButton
    Friend WithEvents SplitButton8 As Controls.SplitButton
    Friend WithEvents SplitButton9 As Controls.SplitButton
    Friend WithEvents SplitButton10 As Controls.SplitButton
    Friend WithEvents Button2 As Controls.ButtonNC
    Friend WithEvents Button3 As Controls.ButtonNC
    Friend WithEvents Button4 As Controls.ButtonNC
    Friend WithEvents Button5 As Controls.ButtonNC
    Friend WithEvents Button6 As Controls.ButtonNC
    Friend WithEvents Button7 As Controls.ButtonNC
    Friend WithEvents Button8 As Controls.ButtonNC
    Friend WithEvents Button9 As Controls.ButtonNC
    Friend WithEvents Button11 As Controls.ButtonNC
    Friend WithEvents Button12 As Controls.ButtonNC
    Friend WithEvents Button13 As Controls.ButtonNC
    Friend WithEvents Button14 As Controls.ButtonNC
    Friend WithEvents Button15 As Controls.ButtonNC
    Friend WithEvents Button16 As Controls.ButtonNC
    Friend WithEvents Button17 As Controls.ButtonNC
    Friend WithEvents Button18 As Controls.ButtonNC
    Friend WithEvents Button19 As Controls.ButtonNC
    Friend WithEvents HeadingUnderline1 As Controls.HeadingUnderline
    Friend WithEvents Button20 As Controls.ButtonNC
End Class
End Namespace
