' Declares one part of the PanelFrm form's controls: run and abort buttons, a process-info panel
' with its labels, a help panel with two buttons, and several menu items. Each is held WithEvents,
' so methods can bind to its events with Handles clauses.
Imports Controls
Namespace PASS_2010
Partial Public Class PanelFrm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents RunButton As ButtonGreen
    Friend WithEvents AbortButton As ButtonRed
    Friend WithEvents MenuRunAbort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileLoadExample As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator55b As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Like every field here, this stays Nothing until a control is assigned, so code must not use
    ''' it before then.
    ''' </summary>
    Friend WithEvents ProcInfoPanel As PanelNC
    Friend WithEvents OptNumLabel As LabelNC
    Friend WithEvents ProcNumLabel As LabelNC
    Friend WithEvents MenuToolsMacros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpPanel As PanelNC
    Friend WithEvents Pdf2Button As ButtonOrange
    Friend WithEvents Help2Button As ButtonOrange
    Friend WithEvents ProcNameLabel As LabelNC
    Friend WithEvents MenuViewShowHideToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuViewShowHideProcInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpMoreHelp As System.Windows.Forms.ToolStripMenuItem

#End Region
End Class
End Namespace
