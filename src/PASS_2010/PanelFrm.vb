' Declares the fields of a Windows Forms window: a MenuStrip with many ToolStripMenuItem and
' ToolStripSeparator entries, toolbar and run buttons, panels and labels from the Global.Controls
' library, and arrays for controls, plus Integer, String, Boolean and other state. Most controls
' are declared WithEvents, so any method of the class can attach to their events with a Handles
' clause, and assigning a new object to one of these fields moves those handlers to the new
' object. Each field starts at its type's default: object and array fields hold Nothing, Integer
' and Long fields hold 0, and Boolean fields hold False. Arrays and references such as Spreadsheet
' must therefore be assigned before they are indexed or dereferenced. The Imports line lets types
' from Charting.PassStructures be named here without qualification.
Imports Charting.PassStructures

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class PanelFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface, so any container class can be assigned. When a Container
    ''' is disposed, it disposes every component added to it, so components placed there need no
    ''' separate cleanup.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The Global prefix makes the lookup of Controls start at the root namespace. Because of it,
    ''' the name cannot resolve to a nested namespace or type called Controls inside PASS_2010.
    ''' </summary>
    Friend WithEvents ToolbarPanel As Global.Controls.PanelNC
    Friend WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_SaveTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Run As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Run_RunProc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpacerTop As Global.Controls.PanelNC
    Friend WithEvents Btn_GuideMe As Global.Controls.ButtonOrange
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_ViewPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_SaveTemplate As Global.Controls.ButtonOrange
    Friend WithEvents Btn_NewTemplate As Global.Controls.ButtonOrange
    Friend WithEvents Btn_Help As Global.Controls.ButtonOrange
    Friend WithEvents Btn_PDF As Global.Controls.ButtonOrange
    Friend WithEvents Btn_PASSHome As Global.Controls.ButtonOrange
    Friend WithEvents Btn_OutputWindow As Global.Controls.ButtonOrange
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Btn_GuideMeForward As Global.Controls.ButtonOrange
    Friend WithEvents Btn_GuideMeBackward As Global.Controls.ButtonOrange
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_Help_GuideMe As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This item is Public while most items around it are Friend, so code outside this assembly can
    ''' reach it. Narrowing it to Friend or renaming it can break such callers.
    ''' </summary>
    Public WithEvents Menu_Tools_Simulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' These four Tools items are Public for the same reason as Menu_Tools_Simulator. They stay
    ''' reachable from other assemblies, unlike the Friend item Menu_Tools_ProbCalculator that
    ''' follows them.
    ''' </summary>
    Public WithEvents Menu_Tools_ChiSquare As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_ORProp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_SDEstimator As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_SurvivalConversion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Tools_ProbCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_OutputCollection As Global.Controls.ButtonOrange
    Friend WithEvents Panel5 As Global.Controls.PanelNC
    Friend WithEvents HideToolbarButton As Global.Controls.ButtonNC
    Friend WithEvents Menu_Means As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_OneMean As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_109_MeansOneIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_198_MeansOneIneqSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_164_MeansOneIneqExp As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Shares the numeric part of its name with P_292_MeansTwoPairedIneqMicro, just as
    ''' P_204_MeansOneNI does with P_204_MeansTwoPairedNI. Only the rest of each name tells these
    ''' fields apart, so code that matches items by that number alone can hit either one.
    ''' </summary>
    Friend WithEvents P_292_MeansOneIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_204_MeansOneNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_007_MeansOneCI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_006_MeansOneCITol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_TwoMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_TwoMeans_Independent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_110_MeansTwoIndIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_202_MeansTwoIndIneqDiffsSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_251_MeansTwoIndIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_165_MeansTwoIndIneqExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_293_MeansTwoIndIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_291_MeansTwoIndIneqRM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_205_MeansTwoIndNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_250_MeansTwoIndNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_245_MeansTwoIndEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_203_MeansTwoIndEquivDiffsSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_249_MeansTwoIndEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_011_MeansTwoIndCI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_010_MeansTwoIndCITol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_129_MeansTwoIndCRD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_139_MeansTwoIndGroupSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_TwoMeans_Correlated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_155_MeansTwoPairedIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_200_MeansTwoPairedIneqDiffsSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_292_MeansTwoPairedIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_204_MeansTwoPairedNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_201_MeansTwoPairedEquivSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_009_MeansTwoPairedCI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_008_MeansTwoPairedCITol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_TwoMeans_2x2CrossOver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_206_MeansTwo2x2CrossIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_252_MeansTwo2x2CrossIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_207_MeansTwo2x2CrossNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_248_MeansTwo2x2CrossNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_246_MeansTwo2x2CrossEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_247_MeansTwo2x2CrossEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_TwoMeans_CrossHigherOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_258_MeansTwoHigherCrossNiDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_259_MeansTwoHigherCrossNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_256_MeansTwoHigherCrossEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions_TwoIndependent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions_TwoCRDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions_Multiple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_Simulation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Correlation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Variances As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Variances_OneVariance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Variances_TwoVariances As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_DOE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_QC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_OpenTemplate As Global.Controls.ButtonOrange
    Friend WithEvents Btn_AddtoFavorites As Global.Controls.ButtonOrange
    Friend WithEvents Panel_ProcTabs As Global.Controls.PanelNC
    Friend WithEvents Panel_TabControlBack As Global.Controls.PanelNC
    Friend WithEvents Panel_TabSectionBack As Global.Controls.PanelNC
    Friend WithEvents PanelCurved_TabsLightGrayBack As Global.Controls.PanelCurvedNC
    Friend WithEvents Panel_LeftBottom As Global.Controls.PanelNC
    Friend WithEvents Panel_TabSpacerSilverBase As Global.Controls.PanelNC
    Friend WithEvents Panel_WingLineCover As Global.Controls.PanelNC
    Friend WithEvents Panel_NotesBack As Global.Controls.PanelCurvedNC
    Friend WithEvents Panel_SpacerWhiteBase As Global.Controls.PanelNC
    Friend WithEvents Label_GuideMe As Global.Controls.LabelNC
    Friend WithEvents Panel_RunButton As Global.Controls.PanelNC
    Friend WithEvents Btn_Run As Global.Controls.ButtonGreen
    Friend WithEvents Btn_Abort As Global.Controls.ButtonRed
    Friend WithEvents Menu_Run_Abort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_LoadExample As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator55 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_107_MeansManyANCOVA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelNC6 As Global.Controls.LabelNC
    Friend WithEvents Panel_ProcInfo As Global.Controls.PanelNC
    Friend WithEvents PanelCurved45 As Global.Controls.PanelCurvedNC
    Friend WithEvents Label_OptNum As Global.Controls.LabelNC
    Friend WithEvents Label_ProcNum As Global.Controls.LabelNC
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents P_185_MeansTwoPoissonDiff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_186_MeansTwoPoissonRatio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Tools_Macros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Tools_Macros_Home As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Public, unlike Menu_Tools_Macros_Home beside it, so other assemblies can reach this item
    ''' directly.
    ''' </summary>
    Public WithEvents Menu_Tools_Macros_Play As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents Panel_Help As Global.Controls.PanelNC
    Friend WithEvents Btn_PDF2 As Global.Controls.ButtonOrange
    Friend WithEvents Btn_Help2 As Global.Controls.ButtonOrange
    Friend WithEvents Label_ProcName As Global.Controls.LabelNC
    Friend WithEvents P_184_OrderedCategorical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_ShowHideToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_ShowHideProcInfo As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The top-level Tools and Help items are Public, so their sub-items can be reached from
    ''' outside the assembly through them. This works even where the sub-item fields themselves are
    ''' Friend.
    ''' </summary>
    Public WithEvents Menu_Tools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_Support As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_SerialNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_ViewPDF_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_ViewPDF_Referencess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_MoreHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_MoreHelp_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_MoreHelp_References As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_Citation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_Updates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Window As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator54 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_ContactUs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Declared without bounds, so it is Nothing until sized with ReDim or New. VB arrays are
    ''' zero-based, and ReDim without Preserve discards the existing names.
    ''' </summary>
    Private _procNames() As String
    ''' <summary>
    ''' These three counters each start at 0. Nothing in their declarations ties them to the length
    ''' of _procNames.
    ''' </summary>
    Private _procCountA As Integer
    Private _procCountB As Integer
    Private _procCountC As Integer
    ''' <summary>
    ''' Holds WorksheetData elements. The array is Nothing until allocated, and ReDim Preserve can
    ''' only change its last dimension.
    ''' </summary>
    Private Records() As WorksheetData
    ''' <summary>
    ''' These three Integer fields start at 0, which is also the first valid index of any zero-based
    ''' array.
    ''' </summary>
    Private _optionIndexA As Integer
    Private _optionIndexB As Integer
    Private _optionIndexC As Integer

    Public ProcIdNum As Integer                                             ' The number of this proc
    Public NumFields As Integer
    Private _stateFlagA As Integer
    Private _stateFlagB As Integer
    ''' <summary>
    ''' A Long, so it can hold values past Integer.MaxValue (2,147,483,647) without overflow. For
    ''' example, 3,000,000,000 fits here but would overflow an Integer field.
    ''' </summary>
    Private _stateTicks As Long
    ''' <summary>
    ''' PrevTab and CurrentTab both start at 0, so they compare equal until one of them is assigned.
    ''' </summary>
    Public PrevTab As Integer
    Public CurrentTab As Integer
    ''' <summary>
    ''' Holds a ColorSet value whatever its name suggests. Code that uses it must treat it as a
    ''' ColorSet.
    ''' </summary>
    Private _macroState As ColorSet
    Public ITabCaption As String

    ''' <summary>
    ''' Each control array here is Public and unsized, so it stays Nothing until allocated. Indexing
    ''' it before then throws a NullReferenceException. Because the fields are Public, code in other
    ''' assemblies can also replace a whole array, not just its elements.
    ''' </summary>
    Public Checkbox1() As Global.Controls.CheckBoxNC
    Public Combobox1() As Global.Controls.ComboBoxNC
    Public Label1() As Global.Controls.LabelNC
    Public Listbox1() As Global.Controls.ListBoxNC
    Public Picturebox1() As Global.Controls.PictureBoxNC
    Public TabPage1() As TabPage
    Public Textbox1() As Global.Controls.TextBoxNC
    ''' <summary>
    ''' A PowerPacks LineShape is drawn only once its Parent is a ShapeContainer, and that container
    ''' must itself sit on a form or panel to be seen. For this reason the LineShape and
    ''' ShapeContainer arrays are kept side by side.
    ''' </summary>
    Public LineShape1() As Microsoft.VisualBasic.PowerPacks.LineShape
    Public LineShapeContainer1() As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public Button1() As Global.Controls.ButtonNC                            ' Standard button with variable color
    Public Button2() As Global.Controls.ButtonNC                            ' Tab Button

    ''' <summary>
    ''' These five tab-strip arrays are separate fields. A ReDim of one leaves the others at their
    ''' old length, so code that indexes them together must resize all of them.
    ''' </summary>
    Public TabButtonPanel1() As Global.Controls.PanelCurvedNC
    Public TabButton1() As Global.Controls.ButtonNC
    Public TabSpacerSilver1() As Global.Controls.PanelNC
    Public TabSpacerSilverInside1() As Global.Controls.PanelNC
    Public TabSpacerWhite1() As Global.Controls.PanelNC

    ''' <summary>
    ''' A Private Boolean that starts as False.
    ''' </summary>
    Private _keyHandled As Boolean
    Public LayoutPanel1() As Global.Controls.PanelNC
    Public LayoutPanel2() As Global.Controls.PanelNC
    ''' <summary>
    ''' The two heading arrays hold different control types, HeadingUnderline and HeadingLine, so an
    ''' element of one cannot be stored in the other.
    ''' </summary>
    Public HeadingPanel1() As Global.Controls.HeadingUnderline
    Public HeadingPanel2() As Global.Controls.HeadingLine

#Region " Public Variables for this Panel "

    Public NumTabs As Integer                                               ' The number of tabs
    ''' <summary>
    ''' Starts at 0, the same value that NumTabs starts with. Both read 0 until they are set.
    ''' </summary>
    Public ActiveTabIndex As Integer
    Public tfilename As String                                              ' The filename for the current proc
    Public tdesc As String                                                  ' The description of this proc
    ''' <summary>
    ''' A String that is Nothing until assigned. VB functions such as Len and the = comparison treat
    ''' Nothing as an empty string, but calling an instance method like TempID.Trim on it throws.
    ''' </summary>
    Public TempID As String
    Public MnuWindow() As ToolStripMenuItem                                 ' The array of submenus under window
    ''' <summary>
    ''' Public and starting at False, so any code holding the form can set or clear it.
    ''' </summary>
    Public StopFlag As Boolean
    ''' <summary>
    ''' Friend Boolean that starts as False until code assigns it.
    ''' </summary>
    Friend MenuEnabled As Boolean
    ''' <summary>
    ''' Both depth counters start at 0. As Integers, they wrap only past 2,147,483,647, and only
    ''' when integer overflow checks are off; otherwise going past that value throws.
    ''' </summary>
    Private _menuDepthA As Integer
    Private _menuDepthB As Integer
    ''' <summary>
    ''' _isClosing and _isBusy are Private Booleans that both start as False.
    ''' </summary>
    Private _isClosing As Boolean
    Private _isBusy As Boolean
    ''' <summary>
    ''' A reference to a separate SpreadsheetFrm. It is Nothing until assigned, so callers must test
    ''' it with IsNot Nothing before use.
    ''' </summary>
    Friend Spreadsheet As SpreadsheetFrm
    ''' <summary>
    ''' Starts at 0, which is also a valid array index. A value of 0 alone therefore does not show
    ''' whether the field has been set.
    ''' </summary>
    Friend CurrentIndex As Integer
    Friend SpreadsheetEnabled As Boolean
    ''' <summary>
    ''' Friend despite its leading underscore, so other code in the assembly can read and set it.
    ''' Its default is FormWindowState.Normal, because Normal is the enum member with value 0.
    ''' </summary>
    Friend _windowState As FormWindowState

#End Region

    ''' <summary>
    ''' Kept as an Integer rather than a Boolean, so it can count nested levels above 1. It starts
    ''' at 0.
    ''' </summary>
    Private _suspendDepth As Integer
    ''' <summary>
    ''' An Integer despite its name. It starts at 0 and can hold values other than 0 and 1.
    ''' </summary>
    Private _busyFlag As Integer

End Class
End Namespace
