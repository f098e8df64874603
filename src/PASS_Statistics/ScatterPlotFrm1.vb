Option Strict Off
Option Explicit On
Imports Controls

Namespace PASS_Statistics
Partial Public Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Every field here is WithEvents, so Handles clauses elsewhere in this partial class bind to
	''' whatever control the field currently holds; assigning a different control moves those
	''' handlers to it, and assigning Nothing drops them.
	''' </summary>
	Friend WithEvents headingUnderline25 As HeadingUnderline
	''' <summary>
	''' Friend access lets any code in the same assembly reach these controls directly, not only
	''' this form.
	''' </summary>
	Friend WithEvents panelNc128 As PanelNC
	Friend WithEvents textBoxRefLineY2 As TextBoxNC
	Friend WithEvents labelNc38 As LabelNC
	Friend WithEvents textBoxRefLineX2 As TextBoxNC
	Friend WithEvents labelNc43 As LabelNC
	Friend WithEvents textBoxRefLineY1 As TextBoxNC
	Friend WithEvents textBoxRefLineX1 As TextBoxNC
	Friend WithEvents btnRefLine As SplitButton
	Friend WithEvents btnAddLine As ButtonNC
	Friend WithEvents labelNc2 As LabelNC
	Friend WithEvents labelNc3 As LabelNC
	Friend WithEvents labelNc14 As LabelNC
	Friend WithEvents labelNc47 As LabelNC
	Friend WithEvents labelNc48 As LabelNC
	Friend WithEvents labelNc49 As LabelNC
	Friend WithEvents labelNc46 As LabelNC
	Friend WithEvents panelNc129 As PanelNC
	Friend WithEvents btnAddComment As ButtonNC
	Friend WithEvents panelNc131 As PanelNC
	Friend WithEvents btnCommentFont As ButtonNC
	Friend WithEvents textBoxComment As TextBoxNC
	Friend WithEvents textBoxCommentLocationH As TextBoxNC
	Friend WithEvents textBoxCommentLocationV As TextBoxNC
	Friend WithEvents spinCommentAngle As SpinBoxNC
	Friend WithEvents label170 As LabelNC
	Friend WithEvents spinCommentShiftV As SpinBoxNC
	Friend WithEvents spinCommentShiftH As SpinBoxNC
	Friend WithEvents label172 As LabelNC
	Friend WithEvents btnAddSymbol As ButtonNC
	Friend WithEvents panelNc73 As PanelNC
	Friend WithEvents labelNc50 As LabelNC
	Friend WithEvents labelNc51 As LabelNC
	Friend WithEvents textBoxRefSymbolY As TextBoxNC
	Friend WithEvents labelNc53 As LabelNC
	Friend WithEvents textBoxRefSymbolX As TextBoxNC
	Friend WithEvents labelNc55 As LabelNC
	Friend WithEvents labelNc57 As LabelNC
	Friend WithEvents labelNc59 As LabelNC
	Friend WithEvents btnRefSym As SplitButton
	Friend WithEvents headingUnderline54 As HeadingUnderline
	Friend WithEvents label176 As LabelNC
	Friend WithEvents btnOpen As ButtonNC
	Friend WithEvents textBoxGLabelText As TextBoxNC
End Class
End Namespace
