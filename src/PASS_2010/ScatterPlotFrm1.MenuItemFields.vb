' Declares, as part of the ScatterPlotFrm1 form class, the Friend fields that hold its tool-strip
' menu items and SpinBoxNC controls. Because the fields are WithEvents, handlers elsewhere in the
' class can bind to them through Handles clauses, and assigning a new object to a field moves
' those bindings to the new object.
Option Strict Off
Option Explicit On

Imports Controls

Namespace PASS_2010
Partial Public Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Two separately numbered menu-item series coexist: _tmsMenu starts at 6 and _tsmMenu starts
	''' at 1, and the differing spelling makes them distinct fields.
	''' </summary>
	Friend WithEvents _tmsMenu6 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tmsMenu7 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tmsMenu8 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tmsMenu9 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tmsMenu10 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tmsMenu11 As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' SpinBoxNC comes from the imported Controls namespace.
	''' </summary>
	Friend WithEvents _spinLegendShiftH As SpinBoxNC
	Friend WithEvents _spinLegendShiftV As SpinBoxNC
	Friend WithEvents _spinDataWidth As SpinBoxNC
	Friend WithEvents _spinDataHeight As SpinBoxNC
	Friend WithEvents _tsmMenu1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu3 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu4 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu5 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu6 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu7 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu8 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu9 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu10 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _tsmMenu11 As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' These two spin boxes share the SpinBoxNC type and WithEvents wiring of the four declared
	''' above.
	''' </summary>
	Friend WithEvents _spinLegendMarginLeft As SpinBoxNC
	Friend WithEvents _spinExNumGroups As SpinBoxNC
End Class
End Namespace
