Namespace PASS_Statistics
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Every field here is declared WithEvents, so a Handles clause elsewhere in this partial class
	''' binds to whichever control the field currently holds. Assigning a new control to a field
	''' detaches the handlers from the old one and attaches them to the new one.
	''' </summary>
	Friend WithEvents comboYGrid2 As Controls.ComboBoxNC
	Friend WithEvents comboYGrid1 As Controls.ComboBoxNC
	Friend WithEvents comboXGrid1 As Controls.ComboBoxNC
	Friend WithEvents btnSave As Controls.ButtonNC
	Friend WithEvents labelNc23 As Controls.LabelNC
	Friend WithEvents labelNc22 As Controls.LabelNC
	Friend WithEvents labelNc24 As Controls.LabelNC
	Friend WithEvents labelNc27 As Controls.LabelNC
	Friend WithEvents labelNc25 As Controls.LabelNC
	Friend WithEvents headingUnderline6 As Controls.HeadingUnderline
	Friend WithEvents headingLine2 As Controls.HeadingLine
	Friend WithEvents checkExXIntsOnly As Controls.CheckBoxNC
	Friend WithEvents checkExYIntsOnly As Controls.CheckBoxNC
	Friend WithEvents labelNc32 As Controls.LabelNC
	Friend WithEvents spinExNumPoints As Controls.SpinBoxNC
	Friend WithEvents labelNc35 As Controls.LabelNC
	Friend WithEvents comboExXMax As Controls.ComboBoxNC
	Friend WithEvents labelNc36 As Controls.LabelNC
	Friend WithEvents comboExXMin As Controls.ComboBoxNC
	Friend WithEvents labelNc52 As Controls.LabelNC
	Friend WithEvents comboExYMax As Controls.ComboBoxNC
	Friend WithEvents labelNc60 As Controls.LabelNC
	Friend WithEvents comboExYMin As Controls.ComboBoxNC
	Friend WithEvents panelNc24 As Controls.PanelNC
	Friend WithEvents headingUnderline9 As Controls.HeadingUnderline
	Friend WithEvents btnExNewData As Controls.ButtonNC
	Friend WithEvents panelNc67 As Controls.PanelNC
	Friend WithEvents headingUnderline10 As Controls.HeadingUnderline
	Friend WithEvents checkBackgroundFrame As Controls.CheckBoxNC
	Friend WithEvents panelNc68 As Controls.PanelNC
	Friend WithEvents btnBackgroundFrame As Controls.SplitButton
	Friend WithEvents panelNc70 As Controls.PanelNC
	Friend WithEvents headingUnderline30 As Controls.HeadingUnderline
	Friend WithEvents checkBackgroundFill As Controls.CheckBoxNC
	Friend WithEvents panelNc80 As Controls.PanelNC
	Friend WithEvents labelNc33 As Controls.LabelNC
	Friend WithEvents checkInteriorFill As Controls.CheckBoxNC
	Friend WithEvents panelNc71 As Controls.PanelNC
	''' <summary>
	''' Friend access lets any code in the same assembly reach these controls, not just this form.
	''' Renaming a field breaks those references and any Handles clauses that name it.
	''' </summary>
	Friend WithEvents splitContainer3 As System.Windows.Forms.SplitContainer
	Friend WithEvents panelBlueBorder4 As Controls.PanelBlueBorder
	Friend WithEvents panelNc104 As Controls.PanelNC
	Friend WithEvents picBox As Controls.PictureBoxNC
	Friend WithEvents panelPicBox As Controls.PanelNC
	Friend WithEvents checkExActualSize As Controls.CheckBoxNC
End Class
End Namespace
