' Declares the menu, button, panel and label fields that the form's other partial declarations
' share. Each field is WithEvents, so any method in the class with a matching Handles clause is
' hooked to a control's events when that control is assigned to the field, and unhooked when the
' field is reassigned. Every field holds Nothing until something assigns it, so reading a member
' through one before then throws a null reference exception. The Controls import lets
' DropDownButtonOrange, ButtonOrange, PanelNC and LabelNC be named without qualification.
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WindowMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Public fields from here on can be reached from other assemblies as well, while the
    ''' Friend fields stay within this project.
    ''' </summary>
    Public WithEvents Menu_Tools_Simulator As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_ChiSquare As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_ORProp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_SDEstimator As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_SurvivalConversion As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_ProbCalculator As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Macros_Home As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Macros_Play As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsSeparator As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The six numbered items are separate fields, not an array, so code that updates them must
    ''' name each one rather than index into them.
    ''' </summary>
    Public WithEvents Menu_Window_Last1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Favorites As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Recent As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These two buttons are the only fields typed as DropDownButtonOrange, so code that needs its
    ''' members must go through them.
    ''' </summary>
    Public WithEvents FavoritesButton As DropDownButtonOrange
    Public WithEvents RecentButton As DropDownButtonOrange
    ''' <summary>
    ''' Panels, buttons and labels declared below come from the Controls namespace rather than
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents HeaderPanel As PanelNC
    Friend WithEvents SaveButton As ButtonOrange
    Friend WithEvents CancelButton As ButtonOrange
    Friend WithEvents OkButton As ButtonOrange
    Friend WithEvents PrintButton As ButtonOrange
    Friend WithEvents FooterPanel As PanelNC
    Friend WithEvents BodyPanel As PanelNC
    Friend WithEvents CloseButton As ButtonOrange
    Friend WithEvents RowContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentPanel As PanelNC
    Friend WithEvents TitleLabel As LabelNC
    Friend WithEvents StatusLabel As LabelNC
    Friend WithEvents InfoLabel As LabelNC
    Friend WithEvents HintLabel As LabelNC
    Friend WithEvents NoteLabel As LabelNC
    Friend WithEvents ValueLabel As LabelNC
    Friend WithEvents UnitLabel As LabelNC
    Friend WithEvents PrefixLabel As LabelNC
    Friend WithEvents SuffixLabel As LabelNC
    Friend WithEvents DescriptionLabel As LabelNC
End Class
End Namespace
