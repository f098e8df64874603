' Declares the form's controls for grid choice, saving, example-data settings, background and
' interior fills and the picture panel as WithEvents fields, so methods of this partial class can
' bind to their events with Handles clauses.
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

	Friend WithEvents comboYGrid1 As Controls.ComboBoxNC
	Friend WithEvents comboXGrid1 As Controls.ComboBoxNC
	Friend WithEvents btnSave As Controls.ButtonNC
	Friend WithEvents checkExXIntsOnly As Controls.CheckBoxNC
	Friend WithEvents checkExYIntsOnly As Controls.CheckBoxNC
	''' <summary>
	''' Because these are WithEvents fields, assigning a new control moves any Handles-bound
	''' handlers from the old control to the new one.
	''' </summary>
	Friend WithEvents spinExNumPoints As Controls.SpinBoxNC
	Friend WithEvents comboExXMax As Controls.ComboBoxNC
	Friend WithEvents comboExXMin As Controls.ComboBoxNC
	Friend WithEvents comboExYMax As Controls.ComboBoxNC
	Friend WithEvents comboExYMin As Controls.ComboBoxNC
	Friend WithEvents btnExNewData As Controls.ButtonNC
	Friend WithEvents checkBackgroundFrame As Controls.CheckBoxNC
	Friend WithEvents btnBackgroundFrame As Controls.SplitButton
	Friend WithEvents checkBackgroundFill As Controls.CheckBoxNC
	Friend WithEvents checkInteriorFill As Controls.CheckBoxNC
	Friend WithEvents panelPicBox As Controls.PanelNC
	Friend WithEvents checkExActualSize As Controls.CheckBoxNC
End Class
End Namespace
