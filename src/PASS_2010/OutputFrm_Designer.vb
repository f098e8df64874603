' Declares the form's menu items, panels, labels, buttons, picture box and status strip as
' WithEvents fields, so Handles clauses can bind event handlers to them; each stays Nothing until
' assigned.
Namespace PASS_2010
Partial Class OutputFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents showHideToolBarMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Global prefix resolves Controls from the root namespace rather than from inside
    ''' PASS_2010.
    ''' </summary>
    Friend WithEvents navPane As Global.Controls.PanelNC
    Friend WithEvents pictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents maintainMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fitToWidthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fitToWidthHeightMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents editContextShowBigPicMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents infoLabel1 As Global.Controls.LabelNC
    Friend WithEvents viewLabel As Global.Controls.LabelNC
    Friend WithEvents helpPanel As Global.Controls.PanelNC
    Friend WithEvents pdfExportButton As Global.Controls.ButtonOrange
    Friend WithEvents helpOverlayButton As Global.Controls.ButtonOrange
    ''' <summary>
    ''' Reassigning a WithEvents field moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip

End Class
End Namespace
