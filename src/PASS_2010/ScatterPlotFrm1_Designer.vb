' Declares the scatter-plot form's controls, menu items and background worker as fields of a
' partial, non-inheritable Form class, so the class's other members can reach them. Most are
' WithEvents, which lets methods bind to their events with Handles clauses.
Namespace PASS_2010
Partial NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents AutoCheckBox As Controls.CheckBoxNC
    Friend WithEvents CurvedPanel As Controls.PanelCurvedNC
    Friend WithEvents NavButton As Controls.ButtonNC
    Friend WithEvents ContentPanel2 As Controls.PanelNC
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BlueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents BorderPanel3 As Controls.PanelNC
    ''' <summary>
    ''' Without WithEvents, this worker's events cannot be bound with Handles clauses; they need
    ''' AddHandler.
    ''' </summary>
    Friend Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents SecondNavButton As Controls.ButtonNC
    Friend WithEvents StatusLabel As Controls.LabelNC
    Friend WithEvents ComboBox As Controls.ComboBoxNC
    Friend WithEvents HeaderPanel3 As Controls.PanelNC
    Friend WithEvents NotesBox As System.Windows.Forms.RichTextBox
    Friend WithEvents FooterPanel3 As Controls.PanelNC
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
#Region "Menu Items"
    ''' <summary>
    ''' The menu items in this region are Private, so only this class can reach them, unlike the
    ''' Friend controls, which the whole assembly can use.
    ''' </summary>
    Private WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FileOpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents FileSaveItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FileSaveAsItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SecondFileSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents PrintItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ExitItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents AboutItem As System.Windows.Forms.ToolStripMenuItem
#End Region
    Friend WithEvents LegendPanel As Controls.PanelNC
    Friend WithEvents CancelButton As Controls.ButtonOrange
    ''' <summary>
    ''' This is a menu item too, but it is Friend and lies outside the Menu Items region.
    ''' </summary>
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetButton As Controls.ButtonOrange
End Class
End Namespace
