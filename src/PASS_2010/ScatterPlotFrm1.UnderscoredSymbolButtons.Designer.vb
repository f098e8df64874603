Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form

	Friend WithEvents _checkDataTicksBottom As Global.Controls.CheckBoxNC
	Friend WithEvents _btnSym30 As Global.Controls.SplitButton
	Friend WithEvents _btnSym36 As Global.Controls.SplitButton
	Friend WithEvents _btnSym31 As Global.Controls.SplitButton
	Friend WithEvents _btnSym35 As Global.Controls.SplitButton
	Friend WithEvents _btnSym29 As Global.Controls.SplitButton
	Friend WithEvents _btnSym32 As Global.Controls.SplitButton
	Friend WithEvents _btnSym34 As Global.Controls.SplitButton
	Friend WithEvents _btnSym33 As Global.Controls.SplitButton
	Friend WithEvents _btnSym22 As Global.Controls.SplitButton
	Friend WithEvents _btnSym28 As Global.Controls.SplitButton
	Friend WithEvents _btnSym23 As Global.Controls.SplitButton
	Friend WithEvents _btnSym27 As Global.Controls.SplitButton
	Friend WithEvents _btnSym21 As Global.Controls.SplitButton
	Friend WithEvents _btnSym24 As Global.Controls.SplitButton
	Friend WithEvents _btnSym26 As Global.Controls.SplitButton
End Class
End Namespace
