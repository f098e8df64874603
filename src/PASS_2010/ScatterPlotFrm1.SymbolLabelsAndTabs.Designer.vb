Namespace PASS_2010
Partial Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form

	Friend WithEvents btnSym44 As Controls.SplitButton
	Friend WithEvents btnSym39 As Controls.SplitButton
	Friend WithEvents btnSym43 As Controls.SplitButton
	Friend WithEvents btnSym37 As Controls.SplitButton
	Friend WithEvents btnSym40 As Controls.SplitButton
	Friend WithEvents btnSym42 As Controls.SplitButton
	Friend WithEvents btnSym41 As Controls.SplitButton
	Friend WithEvents label44 As Controls.LabelNC
	Friend WithEvents label123 As Controls.LabelNC
	Friend WithEvents label126 As Controls.LabelNC
	Friend WithEvents label128 As Controls.LabelNC
	Friend WithEvents label129 As Controls.LabelNC
	Friend WithEvents label130 As Controls.LabelNC
	Friend WithEvents label131 As Controls.LabelNC
	Friend WithEvents label132 As Controls.LabelNC
	Friend WithEvents btnSym90 As Controls.SplitButton
	Friend WithEvents btnSym96 As Controls.SplitButton
	Friend WithEvents btnSymbolA As Controls.SplitButton
	Friend WithEvents btnSym95 As Controls.SplitButton
	Friend WithEvents btnSym89 As Controls.SplitButton
	Friend WithEvents btnSym92 As Controls.SplitButton
	Friend WithEvents btnSym94 As Controls.SplitButton
	Friend WithEvents btnSym93 As Controls.SplitButton
	Friend WithEvents label133 As Controls.LabelNC
	Friend WithEvents label134 As Controls.LabelNC
	Friend WithEvents label135 As Controls.LabelNC
	Friend WithEvents label136 As Controls.LabelNC
	Friend WithEvents btnSym88 As Controls.SplitButton
	Friend WithEvents btnSym87 As Controls.SplitButton
	Friend WithEvents btnSym86 As Controls.SplitButton
	Friend WithEvents btnSym85 As Controls.SplitButton
	Friend WithEvents label137 As Controls.LabelNC
	Friend WithEvents label138 As Controls.LabelNC
	Friend WithEvents label139 As Controls.LabelNC
	Friend WithEvents label140 As Controls.LabelNC
	Friend WithEvents btnSymbolB As Controls.SplitButton
	Friend WithEvents btnSym99 As Controls.SplitButton
	Friend WithEvents btnSymbolC As Controls.SplitButton
	Friend WithEvents btnSym97 As Controls.SplitButton
	Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents tabButton11 As Controls.ButtonOrange
	Friend WithEvents tabPanel5 As Controls.PanelLabelTop
	Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents tabPanel3 As Controls.PanelLabelTop
	Friend WithEvents checkMajorTicksRight As Controls.CheckBoxNC
	Friend WithEvents checkMajorTicksLeft As Controls.CheckBoxNC
End Class
End Namespace
