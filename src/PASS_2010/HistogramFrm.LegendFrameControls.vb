' Declares, as part of the histogram form, Friend WithEvents fields for a set of designer-built
' controls, so that handler methods elsewhere in the class can attach to their events through
' Handles clauses.
Option Explicit On

Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
	''' <summary>
	''' Assigning a new instance to any WithEvents field detaches its handlers from the old control
	''' and attaches them to the new one.
	''' </summary>
	Friend WithEvents btnSym87 As SplitButton
	Friend WithEvents btnSym88 As SplitButton
	Friend WithEvents checkShowSymbols As CheckBoxNC
	''' <summary>
	''' Only the tab pages use the Windows Forms type directly; the other field types come from the
	''' imported Controls namespace.
	''' </summary>
	Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents tabPanel5 As PanelLabelTop
	Friend WithEvents tabPage4b As System.Windows.Forms.TabPage
	Friend WithEvents spinLegendTransparency As SpinBoxNC
	Friend WithEvents checkLegendFill As CheckBoxNC
	Friend WithEvents btnLegendFrame As SplitButton
	Friend WithEvents checkLegendFrame As CheckBoxNC
	Friend WithEvents btnLegendShift As ButtonNC
	Friend WithEvents comboLegend As ComboBoxNC
	Friend WithEvents btnLegendFont As ButtonNC
	Friend WithEvents checkLegendShowTitle2 As CheckBoxNC
	Friend WithEvents btnLegend2Shift As ButtonNC
	Friend WithEvents comboLegend2 As ComboBoxNC
	Friend WithEvents btnLegend2Font As ButtonNC
	Friend WithEvents checkLegendShowTitle As CheckBoxNC
	Friend WithEvents spinLegendShiftH As SpinBoxNC
	Friend WithEvents checkLegend As CheckBoxNC
#End Region
End Class
End Namespace
