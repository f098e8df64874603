Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form

	Friend WithEvents _checkDataTicksBottom As Global.Controls.CheckBoxNC
	Friend WithEvents _label19 As Global.Controls.LabelNC
	Friend WithEvents _label17 As Global.Controls.LabelNC
	Friend WithEvents _label25 As Global.Controls.LabelNC
	Friend WithEvents _label28 As Global.Controls.LabelNC
	Friend WithEvents _label29 As Global.Controls.LabelNC
	Friend WithEvents _label30 As Global.Controls.LabelNC
	Friend WithEvents _label35 As Global.Controls.LabelNC
	Friend WithEvents _label91 As Global.Controls.LabelNC
	Friend WithEvents _label92 As Global.Controls.LabelNC
	Friend WithEvents _label93 As Global.Controls.LabelNC
	Friend WithEvents _label31 As Global.Controls.LabelNC
	Friend WithEvents _label34 As Global.Controls.LabelNC
	Friend WithEvents _label38 As Global.Controls.LabelNC
	Friend WithEvents _label39 As Global.Controls.LabelNC
	Friend WithEvents _label55 As Global.Controls.LabelNC
	Friend WithEvents _label57 As Global.Controls.LabelNC
	Friend WithEvents _label58 As Global.Controls.LabelNC
	Friend WithEvents _label59 As Global.Controls.LabelNC
	Friend WithEvents _label60 As Global.Controls.LabelNC
	Friend WithEvents _label61 As Global.Controls.LabelNC
	Friend WithEvents _label62 As Global.Controls.LabelNC
	Friend WithEvents _label63 As Global.Controls.LabelNC
	Friend WithEvents _btnSym30 As Global.Controls.SplitButton
	Friend WithEvents _btnSym36 As Global.Controls.SplitButton
	Friend WithEvents _btnSym31 As Global.Controls.SplitButton
	Friend WithEvents _btnSym35 As Global.Controls.SplitButton
	Friend WithEvents _btnSym29 As Global.Controls.SplitButton
	Friend WithEvents _btnSym32 As Global.Controls.SplitButton
	Friend WithEvents _btnSym34 As Global.Controls.SplitButton
	Friend WithEvents _btnSym33 As Global.Controls.SplitButton
	Friend WithEvents _label27 As Global.Controls.LabelNC
	Friend WithEvents _label40 As Global.Controls.LabelNC
	Friend WithEvents _label46 As Global.Controls.LabelNC
	Friend WithEvents _label48 As Global.Controls.LabelNC
	Friend WithEvents _label49 As Global.Controls.LabelNC
	Friend WithEvents _label52 As Global.Controls.LabelNC
	Friend WithEvents _label53 As Global.Controls.LabelNC
	Friend WithEvents _label54 As Global.Controls.LabelNC
	Friend WithEvents _btnSym22 As Global.Controls.SplitButton
	Friend WithEvents _btnSym28 As Global.Controls.SplitButton
	Friend WithEvents _btnSym23 As Global.Controls.SplitButton
	Friend WithEvents _btnSym27 As Global.Controls.SplitButton
	Friend WithEvents _btnSym21 As Global.Controls.SplitButton
	Friend WithEvents _btnSym24 As Global.Controls.SplitButton
	Friend WithEvents _btnSym26 As Global.Controls.SplitButton
End Class
End Namespace
