' Declares the form's note label, two context menu strips and twenty-three menu items as Friend
' WithEvents fields, so any member of the partial class can reach them and bind their events with
' Handles clauses; none is assigned here, so each stays Nothing until set.
#Region "Imports"

Imports Controls
#End Region

Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm

    Inherits System.Windows.Forms.Form

#Region " Labels "
    ''' <summary>
    ''' LabelNC is not a Windows Forms type; it resolves through the imported Controls namespace, so
    ''' removing that Imports line breaks this declaration.
    ''' </summary>
    Friend WithEvents NoteLabel As LabelNC
#End Region ' Labels

#Region " ContextMenus "
    ''' <summary>
    ''' Because the field is WithEvents, assigning a different strip to it moves any Handles
    ''' bindings to the new object.
    ''' </summary>
    Friend WithEvents PrimaryContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SecondaryContextMenu As System.Windows.Forms.ContextMenuStrip
#End Region ' ContextMenus

#Region " Menu Items "
    Friend WithEvents ActiveColorItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Numbered 01 to 22 with two-digit padding, so the names sort in numeric order.
    ''' </summary>
    Friend WithEvents ColorItem01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem11 As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ColorItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorItem22 As System.Windows.Forms.ToolStripMenuItem
#End Region ' Menu Items

End Class ' FillColorFrm
End Namespace
