' Declares the controls and state fields of a Windows Forms window. The controls are a main menu
' strip, two context menus, a split container holding a tree view, a TXTextControl ruler bar, a
' track bar, three timers, and buttons, labels, panels and a check box from the root Controls
' namespace. The class is Partial and NotInheritable, so every field here is shared with the
' class's other parts and the form cannot be subclassed. Each control field is declared
' WithEvents, so any method in those parts that has a Handles clause on it is attached to whatever
' instance the field currently holds. The plain fields below the controls start at their type
' defaults (False, zero, Nothing or Color.Empty) until some code assigns them.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is Friend WithEvents, so code anywhere in the assembly can reach it.
    ''' Assigning a new instance to a field moves Handles-bound event handlers off the old object
    ''' and onto the new one; setting a field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Export As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The separator fields are numbered out of sequence, so their names say nothing about their
    ''' place in a menu. Only the order in which items are added to a menu's item collection decides
    ''' where a separator appears.
    ''' </summary>
    Friend WithEvents menuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_OutputOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Edit_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Edit_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Edit_Find As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Replace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_PageLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_View_StatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_HorizontalRuler As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_View_Zoom As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The seven fixed zoom items, 25 through 200, are objects separate from ZoomPercentBox1 and
    ''' TrackBar1. Checking one item does not move the track bar or change the combo box unless an
    ''' event handler copies the value across.
    ''' </summary>
    Friend WithEvents Menu_View_Zoom_25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Zoom_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Zoom_75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Zoom_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Zoom_125 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Zoom_150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Zoom_200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_OpenInNewWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_Exit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only where a control's ContextMenuStrip property points at it.
    ''' Its Cut, Copy, Paste and other entries are distinct objects from the Menu_Edit items of the
    ''' same name, so enabling, disabling or checking one set leaves the other unchanged.
    ''' </summary>
    Friend WithEvents ContextMenu_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenu_Edit_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Recent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Typed with the TXTextControl library's RulerBar rather than a Windows Forms control, so this
    ''' form cannot build without a reference to that library.
    ''' </summary>
    Friend WithEvents rulerBar1 As TXTextControl.RulerBar
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The Global prefix anchors Controls at the root namespace. That keeps it from resolving to
    ''' some other Controls name reachable from inside the PASS_2010 namespace.
    ''' </summary>
    Friend WithEvents DontFillWindowButton As Global.Controls.ButtonOrange
    Friend WithEvents ZoomPercentBox1 As Global.Controls.ComboBoxNC
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers may touch these controls
    ''' directly. A timer raises nothing until Enabled is set to True or Start is called, and Tick
    ''' events queue behind any long work already running on that thread.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PageLabel As Global.Controls.LabelNC
    Friend WithEvents Menu_View_PrevPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_NextPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_View_NavPane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_InsertBreak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FillWindowBothButton As Global.Controls.ButtonOrange
    ''' <summary>
    ''' A second context menu with its own items, kept apart from ContextMenu_Edit. Each menu opens
    ''' only for the control whose ContextMenuStrip property refers to it.
    ''' </summary>
    Friend WithEvents ContextMenu_TreeView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenu_TreeView_GotoLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_TreeView_CopySection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_TreeView_DeleteSection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenu_TreeView_CutSection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendtoCollectionButton As Global.Controls.ButtonOrange
    Friend WithEvents AutoAddChkBox As Global.Controls.CheckBoxNC
    Friend WithEvents Menu_File_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputWindowButton As Global.Controls.ButtonOrange
    Friend WithEvents HideToolbarButton As Global.Controls.ButtonNC
    Friend WithEvents Menu_View_ShowHideToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel8 As Global.Controls.PanelNC
    Friend WithEvents Panel12 As Global.Controls.PanelNC
    Friend WithEvents Panel7 As Global.Controls.PanelNC
    Friend WithEvents Panel4 As Global.Controls.PanelNC
    Friend WithEvents Panel13 As Global.Controls.PanelNC
    Friend WithEvents Panel17 As Global.Controls.PanelNC
    Friend WithEvents Panel16 As Global.Controls.PanelNC
    Friend WithEvents Panel15 As Global.Controls.PanelNC
    Friend WithEvents Panel14 As Global.Controls.PanelNC
    Friend WithEvents PanelNavPane As Global.Controls.PanelNC
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As Global.Controls.PanelNC
    Friend WithEvents Panel27 As Global.Controls.PanelNC
    Friend WithEvents Panel28 As Global.Controls.PanelNC
    Friend WithEvents Panel2 As Global.Controls.PanelNC
    Friend WithEvents Panel3 As Global.Controls.PanelNC
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_View_Maintain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_FittoWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_FittoWidthHeight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel10 As Global.Controls.PanelNC
    Friend WithEvents ContextMenu_Edit_ShowBigPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressPanel As Global.Controls.PanelNC
    Friend WithEvents ViewPageLayoutButton As Global.Controls.ButtonOrange
    Friend WithEvents ViewContinuousButton As Global.Controls.ButtonOrange
    Friend WithEvents LabelNC1 As Global.Controls.LabelNC
    Friend WithEvents LabelView As Global.Controls.LabelNC
    Friend WithEvents Panel_Help As Global.Controls.PanelNC
    Friend WithEvents Btn_PDF As Global.Controls.ButtonOrange
    Friend WithEvents Btn_Help As Global.Controls.ButtonOrange
    Friend WithEvents TreeProgressLabel As Global.Controls.LabelNC
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel_View As Global.Controls.PanelNC
    Friend WithEvents Panel_Page As Global.Controls.PanelNC
    Friend WithEvents Panel_Fit As Global.Controls.PanelNC
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_ViewPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Window As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator54 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_ContactUs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_View_ExpandTreeview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_CollapseTreeview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_OutputToGallery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_AutoAddToGallery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LabelNC2 As Global.Controls.LabelNC
    Friend WithEvents OutputCollectionButton As Global.Controls.ButtonOrange
    Friend WithEvents Menu_File_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_CloseWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Font As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_NewWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Edit_ShowBigPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenu_Edit_Font As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenu_Edit_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_InsertBreak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenu_Edit_Find As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Edit_Replace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenu_TreeView_ExpandHeadings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_TreeView_CollapseHeadings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_CreatePageBreaks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC

    ''' <summary>
    ''' Despite its name, this field holds a Global.Charting.ScreenLayoutHelper.DpiMode value. It
    ''' starts at that type's default until assigned.
    ''' </summary>
    Private _dataStore As Global.Charting.ScreenLayoutHelper.DpiMode
    ''' <summary>
    ''' An array field starts as Nothing, not as an empty array. Reading Length or indexing into it
    ''' before it is allocated throws NullReferenceException, and resizing it needs ReDim or a new
    ''' array.
    ''' </summary>
    Public MnuWindow() As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Private flags are still visible to every part of this partial class. All of them start
    ''' False.
    ''' </summary>
    Private _initialized As Boolean
    Private _lastMousePoint As System.Drawing.Point
    Private _layoutSuspended As Boolean
    Private _isZoomChanging As Boolean
    Private _buttonsShown As Boolean
    Private _isSearching As Boolean
    Private _hasBeenShown As Boolean
    ''' <summary>
    ''' Friend, so other classes in the assembly can read or replace this reference. It is Nothing
    ''' until assigned, so calling a member on it before then throws NullReferenceException.
    ''' </summary>
    Friend _fileHandler As OutputFileHandler
    ''' <summary>
    ''' Starts at zero, as does _pageNumber. These are two separate fields, so nothing keeps them
    ''' equal or one apart unless code sets both.
    ''' </summary>
    Friend _currentPageIndex As Integer
    Public ProcNotRunning As Boolean
    Private _embedderHelper As EmbedderUtilities_PN

    ''' <summary>
    ''' Nothing until allocated, like every array field here. Storing a TreeNode in an element keeps
    ''' a reference to the node, not a copy of it.
    ''' </summary>
    Public nodegroup() As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Starts as Nothing, so code comparing it with another node must first handle the case where
    ''' no node has been stored yet.
    ''' </summary>
    Public PreviousNode As System.Windows.Forms.TreeNode
    Public TargetChangedFlag As Boolean
    ''' <summary>
    ''' PreviousTargets and CurrentTargets are separate array fields. Assigning one to the other
    ''' copies only the reference, so both names then share the same elements and a change made
    ''' through either shows in both; Clone gives an independent copy.
    ''' </summary>
    Public PreviousTargets() As String
    Public CurrentTargets() As String
    ''' <summary>
    ''' Starts as Color.Empty until assigned. Color.Empty is distinct from any named or ARGB color
    ''' when compared with Equals.
    ''' </summary>
    Public NodeBackColor As System.Drawing.Color

#Region "Timing Variables"
    Public TimeFlag As Boolean
    ''' <summary>
    ''' Nothing until a Stopwatch is created and stored here. NumMilliSecs and LastTime are Long,
    ''' the same type as Stopwatch.ElapsedMilliseconds, so that reading fits without conversion.
    ''' </summary>
    Public StopWatch As Stopwatch
    Public NumMilliSecs As Long
#End Region
    Public LastTime As Long

#Region "Page Size Changed/Format Changed"
    ''' <summary>
    ''' HeightDivide and WidthDivide are Double and start at zero. Dividing by either before it is
    ''' set gives Infinity, or NaN for 0/0, rather than throwing, because Double division never
    ''' raises DivideByZeroException.
    ''' </summary>
    Public PageFormatChanged As Boolean
    Public HeightDivide As Double
    Public WidthDivide As Double
#End Region

    Private _ctrlDown As Boolean
    ''' <summary>
    ''' ViewMode and PageFit use the types _PageView and _PageFit, which are declared outside this
    ''' class. Each holds its type's default value until assigned.
    ''' </summary>
    Public ViewMode As _PageView
    Public PageFit As _PageFit
    Private _pageNumber As Integer
    ''' <summary>
    ''' A String field starts as Nothing. Joining it with &amp; treats Nothing as an empty string,
    ''' but calling a method such as Length or Trim on it before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private _baseTitle As String
End Class
End Namespace
