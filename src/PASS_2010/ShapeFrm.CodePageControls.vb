' Adds a spin box and a button panel as fields of the shape output form.
Imports System.Drawing.Printing
Imports TXTextControl

#Region " SHAPE OUTPUT SCREEN "

Namespace PASS_2010
Partial Public NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' WithEvents lets other parts of this partial class handle this control's events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents spinCodePage As Global.Controls.SpinBoxNC
    Friend WithEvents panelButtons As Global.Controls.PanelNC

End Class
End Namespace
#End Region
