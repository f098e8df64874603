Imports Controls
Namespace PASS_Statistics
Partial Public Class PanelFrm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets a Handles clause in this class bind to whatever object the field holds.
    ''' Assigning a new control to the field moves those handlers from the old object to the new
    ''' one, and dropping WithEvents stops any such Handles clause from compiling.
    ''' </summary>
    Friend WithEvents RunButtonPanel As PanelNC
    Friend WithEvents RunButton As ButtonGreen
    Friend WithEvents AbortButton As ButtonRed
    Friend WithEvents MenuRunAbort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileLoadExample As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator55b As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Public, unlike the Friend fields, so code in other assemblies can reach this item. Renaming
    ''' or narrowing it affects any such code as well as this form.
    ''' </summary>
    Public WithEvents P_107_MeansManyANCOVA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CurrentButton As DropDownButtonOrange
    Friend WithEvents LabelNc6 As LabelNC
    Friend WithEvents ProcInfoPanel As PanelNC
    Friend WithEvents PanelCurved45 As PanelCurvedNC
    Friend WithEvents OptNumLabel As LabelNC
    Friend WithEvents ProcNumLabel As LabelNC
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents P_185_MeansTwoPoissonDiff As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_186_MeansTwoPoissonRatio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuToolsMacros As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Macros_Home As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Macros_Play As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelNc3 As PanelNC
    Friend WithEvents HelpPanel As PanelNC
    Friend WithEvents Pdf2Button As ButtonOrange
    Friend WithEvents Help2Button As ButtonOrange
    Friend WithEvents ProcNameLabel As LabelNC
    Public WithEvents P_184_OrderedCategorical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Handles clause refers to the field by name, so renaming this field means renaming it in
    ''' that clause too, or the toggle stops reacting to clicks.
    ''' </summary>
    Friend WithEvents MenuViewShowHideToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuViewShowHideProcInfo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ThisProc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_About As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Support As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_SerialNumber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_Referencess As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_LoadExample As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuHelpMoreHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ProcWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp_References As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Help_ThisProcPDF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Citation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Help_Updates As System.Windows.Forms.ToolStripMenuItem

#End Region
End Class
End Namespace
