' Declares, as one part of the OutputFrm form class, the fields that hold its menu items,
' separators, output label, button and panel. Because each field is WithEvents, any method of the
' class can attach to its events through a Handles clause, and assigning a new object to a field
' moves those handlers onto it.
Imports Controls.ArrayFunctions
Imports Controls.GraphConstants
Imports Controls.Strings
Imports FarPoint.Win.Spread.CellType
Imports Controls.CellTypes
Imports FarPoint.Win.Spread
Imports System.Drawing.Printing
Imports System.Math

Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend fields such as this one can be read or replaced by any code in the same assembly,
    ''' while the Private fields below are reachable only from OutputFrm itself.
    ''' </summary>
    Friend WithEvents ClickMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' LabelNC, ButtonOrange and PanelNC come from the Controls namespace, not from Windows Forms.
    ''' </summary>
    Friend WithEvents OutputLabel As Controls.LabelNC
    Friend WithEvents OutputButton As Controls.ButtonOrange
    Friend WithEvents ClickMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClickMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClickMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Separator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OutputPanel As Controls.PanelNC
    Friend WithEvents Separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClickMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This menu item is Private, so only OutputFrm's own code can change it or handle its events.
    ''' </summary>
    Private WithEvents ClickMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ClickMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator8 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Separator10 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Separator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClickMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator11 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ClickMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ClickMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Separator12 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ClickMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ClickMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator13 As System.Windows.Forms.ToolStripSeparator

End Class

End Namespace
