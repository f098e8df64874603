' Declares the control references the main form keeps for its Home, Tools, Help, Test and Window
' menus, a help panel with two orange buttons, and several numbered menu items. Every field is
' declared WithEvents, so handler methods in other parts of this partial class can bind to their
' events with Handles clauses. Each field stays Nothing until something assigns a control to it.
Imports Controls

Imports System.Math

Imports System.Security.Cryptography
Imports System.Media

Imports Controls.StringRoutinesNC

Namespace PASS_2010
Partial Public Class PassFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this field is WithEvents, assigning a different button here moves every
    ''' Handles-bound handler from the old button to the new one. Setting it to Nothing detaches
    ''' them all.
    ''' </summary>
    Public WithEvents CurrentButton As Controls.DropDownButtonOrange

    ''' <summary>
    ''' This field is Public, unlike the Friend fields, so code outside this assembly can also reach
    ''' these menu items.
    ''' </summary>
    Public WithEvents P_186_MeansTwoPoissonRatio As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents P_185_MeansTwoPoissonDiff As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Friend limits access to code in the same assembly.
    ''' </summary>
    Friend WithEvents panelHelp As Controls.PanelNC
    Friend WithEvents ButtonOrange4 As Controls.ButtonOrange
    Friend WithEvents ButtonOrange5 As Controls.ButtonOrange


    Public WithEvents P_184_OrderedCategorical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTest As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SeparatorFive As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHomeOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHomeExit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Public menu fields, so other forms and assemblies can reach the Tools, Help and Window
    ''' items.
    ''' </summary>
    Public WithEvents Menu_Tools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_PASSHomeHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_About As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Support As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_SerialNumber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_References As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_PurchaseInfo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp_References As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_PASSHome As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Updates As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Citation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Output As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputGallery As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSpreadsheet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Separator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_OutputSaved1 As System.Windows.Forms.ToolStripMenuItem
End Class

End Namespace
