' Declares the scatter plot form's input controls for adding reference lines, text comments and
' reference symbols. WithEvents lets event handlers attach to these fields through Handles
' clauses.
Option Strict Off
Option Explicit On
Imports Controls

Namespace PASS_2010
Partial Public Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Reference line endpoints, entered as text: (X1, Y1) and (X2, Y2).
	''' </summary>
	Friend WithEvents textBoxRefLineY2 As TextBoxNC
	Friend WithEvents textBoxRefLineX2 As TextBoxNC
	Friend WithEvents textBoxRefLineY1 As TextBoxNC
	Friend WithEvents textBoxRefLineX1 As TextBoxNC
	Friend WithEvents btnRefLine As SplitButton
	Friend WithEvents btnAddLine As ButtonNC
	Friend WithEvents btnAddComment As ButtonNC
	Friend WithEvents btnCommentFont As ButtonNC
	''' <summary>
	''' Comment text, then its horizontal and vertical location, angle and shifts.
	''' </summary>
	Friend WithEvents textBoxComment As TextBoxNC
	Friend WithEvents textBoxCommentLocationH As TextBoxNC
	Friend WithEvents textBoxCommentLocationV As TextBoxNC
	Friend WithEvents spinCommentAngle As SpinBoxNC
	Friend WithEvents spinCommentShiftV As SpinBoxNC
	Friend WithEvents spinCommentShiftH As SpinBoxNC
	Friend WithEvents btnAddSymbol As ButtonNC
	''' <summary>
	''' Reference symbol position as X and Y text.
	''' </summary>
	Friend WithEvents textBoxRefSymbolY As TextBoxNC
	Friend WithEvents textBoxRefSymbolX As TextBoxNC
	Friend WithEvents btnRefSym As SplitButton
	Friend WithEvents btnOpen As ButtonNC
End Class
End Namespace
