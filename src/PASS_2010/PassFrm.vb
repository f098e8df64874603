' Declares the controls and the state fields of the PassFrm window. The controls are a main menu
' with procedure groups for means, proportions, correlation, regression, variances and quality
' control, a toolbar panel of orange buttons, a tree view, a split container, category buttons, a
' context menu and a status strip. Each control field is WithEvents, so any method in the class
' with a Handles clause naming it is attached when the field is assigned and detached when the
' field is replaced or set to Nothing. The class is Partial, so these fields belong to one object
' per window together with every other Partial PassFrm declaration. The state fields start as
' Nothing or False, so code that reads them must run after they are filled.
Imports Charting.ProcessStates

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' MenuStrip1 is the main menu bar of the window. Which item sits under which menu is set when
    ''' items are added to one another's item collections, not by the order of the declarations
    ''' here.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Tools_Macros As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The numbered separator fields hold no state and differ only by name. A ToolStripItem has one
    ''' owner at a time, so adding the same separator to a second menu removes it from the first.
    ''' </summary>
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Window As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Help_ViewPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator54 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' ToolbarPanel and the ButtonOrange fields after it are custom controls from the Controls
    ''' namespace. Renaming or removing any of these fields breaks every Handles clause that names
    ''' it, so the change has to be made in both places together.
    ''' </summary>
    Friend WithEvents ToolbarPanel As Global.Controls.PanelNC
    Friend WithEvents PDFButton As Global.Controls.ButtonOrange
    Friend WithEvents HelpButton As Global.Controls.ButtonOrange
    Friend WithEvents OutputWindowButton As Global.Controls.ButtonOrange
    Friend WithEvents FeesButton As Global.Controls.ButtonOrange
    Friend WithEvents SpacerTop As Global.Controls.PanelNC
    Friend WithEvents Panel1 As Global.Controls.PanelNC
    Friend WithEvents OutputCollectionButton As Global.Controls.ButtonOrange
    ''' <summary>
    ''' ContextMenuStrip1 with its LoadSelected and AddToFavorites items does nothing by itself. It
    ''' appears only once it is set as some control's ContextMenuStrip or is shown by code.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LoadSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToFavoritesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel21 As Global.Controls.PanelNC
    ''' <summary>
    ''' The LabelNC fields are declared in no numeric order, and their numbers are only part of
    ''' their names. Find a label by its full field name, because two labels with close numbers are
    ''' unrelated.
    ''' </summary>
    Friend WithEvents Label59 As Global.Controls.LabelNC
    Friend WithEvents Label56 As Global.Controls.LabelNC
    Friend WithEvents Label55 As Global.Controls.LabelNC
    Friend WithEvents Label52 As Global.Controls.LabelNC
    Friend WithEvents Label48 As Global.Controls.LabelNC
    Friend WithEvents Label46 As Global.Controls.LabelNC
    Friend WithEvents Label44 As Global.Controls.LabelNC
    Friend WithEvents Label43 As Global.Controls.LabelNC
    Friend WithEvents Label42 As Global.Controls.LabelNC
    Friend WithEvents Label40 As Global.Controls.LabelNC
    Friend WithEvents Label37 As Global.Controls.LabelNC
    Friend WithEvents Label36 As Global.Controls.LabelNC
    Friend WithEvents Label35 As Global.Controls.LabelNC
    Friend WithEvents Label33 As Global.Controls.LabelNC
    Friend WithEvents Label31 As Global.Controls.LabelNC
    Friend WithEvents Label53 As Global.Controls.LabelNC
    Friend WithEvents Label50 As Global.Controls.LabelNC
    Friend WithEvents Label49 As Global.Controls.LabelNC
    Friend WithEvents Label45 As Global.Controls.LabelNC
    Friend WithEvents Label41 As Global.Controls.LabelNC
    Friend WithEvents Label38 As Global.Controls.LabelNC
    Friend WithEvents Label51 As Global.Controls.LabelNC
    Friend WithEvents Label47 As Global.Controls.LabelNC
    Friend WithEvents Label39 As Global.Controls.LabelNC
    Friend WithEvents Label34 As Global.Controls.LabelNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Label54 As Global.Controls.LabelNC
    ''' <summary>
    ''' LabelPath is one of the few labels with a descriptive name, so it is a likely target of code
    ''' that sets its text at run time. Keep the name stable.
    ''' </summary>
    Friend WithEvents LabelPath As Global.Controls.LabelNC
    Friend WithEvents Menu_View_ShowHideToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Button01 is a ButtonNC while most buttons here are ButtonOrange. Handlers or code written
    ''' for one type cannot take the other unless both share the needed members.
    ''' </summary>
    Friend WithEvents Button01 As Global.Controls.ButtonNC
    Friend WithEvents Panel4 As Global.Controls.PanelNC
    Friend WithEvents Menu_Means As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_OneMean As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Means_TwoMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Means_TwoMeans_Independent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Means_Simulation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Proportions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions_TwoIndependent As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The P_ menu items each carry three digits in their names. P_041_PropsMultKappa and
    ''' P_041_CorrKappa share the same digits but are still two separate fields, each with its own
    ''' menu entry and its own Handles bindings.
    ''' </summary>
    Friend WithEvents P_193_PropsTwoNIProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_223_PropsTwoNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_224_PropsTwoNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_225_PropsTwoNIORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_194_PropsTwoEquivProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_226_PropsTwoEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_227_PropsTwoEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_228_PropsTwoEquivORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_017_PropsTwoCIProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_022_PropsTwoCIDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_023_PropsTwoCIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_024_PropsTwoCIORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions_TwoCorrelated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_239_PropsTwoCorrIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_240_PropsTwoCorrIneqORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_115_PropsTwoCorrIneqMatchedCC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_235_PropsTwoCorrNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_236_PropsTwoCorrNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_237_PropsTwoCorrEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_238_PropsTwoCorrEquivRatios As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The CRD group repeats the Ineq, NI and Equiv pattern with Props, Diffs and Ratios items. A
    ''' handler for one of them is not reached by clicking its sibling in another group.
    ''' </summary>
    Friend WithEvents Menu_Proportions_TwoCRDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_195_PropsTwoCRDIneqProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_229_PropsTwoCRDIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_230_PropsTwoCRDIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_196_PropsTwoCRDNIProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_231_PropsTwoCRDNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_232_PropsTwoCRDNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_197_PropsTwoCRDEquivProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_233_PropsTwoCRDEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_234_PropsTwoCRDEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Proportions_Multiple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_114_PropsMultChiSquare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_040_PropsMultCATTrend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_041_PropsMultKappa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Correlation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_120_CorrOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_121_CorrTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_128_CorrIntraclass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_041_CorrKappa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_254_CorrCoefAlphaOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_255_CorrCoefAlphaTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_026_CorrOneCI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Regression As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_161_RegCox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_133_RegLinear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_123_RegLogistic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_122_RegMultiple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Variances As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Variances_OneVariance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Variances_TwoVariances As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_DOE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcedureDescriptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SelectedButton As Global.Controls.ButtonOrange
    Friend WithEvents Panel14 As Global.Controls.PanelNC
    Friend WithEvents PanelGrayBack As Global.Controls.PanelNC
    Friend WithEvents PanelTitle As Global.Controls.PanelCurvedNC
    Friend WithEvents PanelProcsBack As Global.Controls.PanelNC
    Friend WithEvents Panel2 As Global.Controls.PanelNC
    Friend WithEvents ProcButtonMediumBase As Global.Controls.ButtonOrange
    Friend WithEvents Panel19 As Global.Controls.PanelNC
    Friend WithEvents Panel12 As Global.Controls.PanelNC
    Friend WithEvents Panel17 As Global.Controls.PanelNC
    Friend WithEvents Panel20 As Global.Controls.PanelNC
    Friend WithEvents PanelProcButtons As Global.Controls.PanelNC
    Friend WithEvents Menu_View_List As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Tiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_View_Icons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel7 As Global.Controls.PanelNC
    Friend WithEvents PanelDarkLine As Global.Controls.PanelNC
    Friend WithEvents ToolStripSeparator57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator58 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator61 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator62 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator63 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The GST items for differences, ratios and odds ratios come in three parallel sets: Sim,
    ''' NISim and NonZeroSim. A change made to one set is not carried over to the others.
    ''' </summary>
    Friend WithEvents P_047_PropsTwoGSTSimDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_048_PropsTwoGSTSimRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_049_PropsTwoGSTSimORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_050_PropsTwoGSTNISim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_051_PropsTwoGSTNISimDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_052_PropsTwoGSTNISimRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_053_PropsTwoGSTNISimORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator65 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_054_PropsTwoGSTNonZeroSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_055_PropsTwoGSTNonZeroSimDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_056_PropsTwoGSTNonZeroSimRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_057_PropsTwoGSTNonZeroSimORs As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These four Surv items sit beside the proportions items but are ordinary menu items. Their
    ''' placement in the menu is decided where they are added, not by being declared next to the GST
    ''' fields.
    ''' </summary>
    Friend WithEvents P_058_SurvLogrankGroupSeqSimHR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_059_SurvLogrankGroupSeqSimMedian As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_060_SurvLogrankGroupSeqSimProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_061_SurvLogrankGroupSeqSimMortality As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Menu_QC with its two items, P_063_QCMeans and P_064_QCVar, follows the same pattern as the
    ''' other procedure menus.
    ''' </summary>
    Friend WithEvents Menu_QC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_063_QCMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_064_QCVar As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A SplitContainer always has two panels with a movable splitter. Controls placed in it are
    ''' children of Panel1 or Panel2, not of the container itself.
    ''' </summary>
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Tree is a WithEvents TreeView, so its selection and click events reach handlers only through
    ''' Handles clauses on this exact field name.
    ''' </summary>
    Friend WithEvents Tree As System.Windows.Forms.TreeView
    Friend WithEvents Panel26 As Global.Controls.PanelNC
    Friend WithEvents ButtonOne As Global.Controls.ButtonOrange
    Friend WithEvents ButtonTwo As Global.Controls.ButtonOrange
    Friend WithEvents ToolStripSeparator66 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' MenuItemTwo and MenuItemThree have generic names. Find their role by the handlers that name
    ''' them, not by their position among the fields.
    ''' </summary>
    Friend WithEvents MenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel28 As Global.Controls.PanelNC
    Friend WithEvents LabelNC1 As Global.Controls.LabelNC
    ''' <summary>
    ''' Menu_Procedures is Public while the other menu fields are Friend. Code outside the assembly
    ''' can therefore reach it, and can add or remove its items.
    ''' </summary>
    Public WithEvents Menu_Procedures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator67 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P_107_MeansManyANCOVA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonThree As Global.Controls.ButtonOrange
    Friend WithEvents ButtonFour As Global.Controls.ButtonOrange
    Friend WithEvents ButtonFive As Global.Controls.ButtonOrange
    ''' <summary>
    ''' CatFavorites, CatAll and CatRecent are declared together with CustomizeFavorites as
    ''' ButtonOrange controls. Each needs its own Handles binding for a click to do anything.
    ''' </summary>
    Friend WithEvents CatFavorites As Global.Controls.ButtonOrange
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents CatAll As Global.Controls.ButtonOrange
    Friend WithEvents CatRecent As Global.Controls.ButtonOrange
    Friend WithEvents CustomizeFavorites As Global.Controls.ButtonOrange
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents Label19 As Global.Controls.LabelNC
    Friend WithEvents Panel29 As Global.Controls.PanelNC
    Friend WithEvents PanelCurvedNC1 As Global.Controls.PanelCurvedNC
    Friend WithEvents Panel5 As Global.Controls.PanelNC
    Friend WithEvents Panel6 As Global.Controls.PanelNC
    Friend WithEvents PanelCurvedNC2 As Global.Controls.PanelCurvedNC
    Friend WithEvents Panel8 As Global.Controls.PanelNC
    Friend WithEvents Panel9 As Global.Controls.PanelNC
    ''' <summary>
    ''' ToolTipNC is a single component. One tooltip component can hold the text for many controls
    ''' at once, so removing it clears the tips for all of them.
    ''' </summary>
    Friend WithEvents ToolTipNC As Global.Controls.ToolTipNC
    Friend WithEvents ButtonOrange1 As Global.Controls.ButtonOrange
    Friend WithEvents ButtonOrange2 As Global.Controls.ButtonOrange
    Friend WithEvents ButtonOrange3 As Global.Controls.ButtonOrange
    ''' <summary>
    ''' StatusStrip1 is declared alongside the panels. As with the menu, the items it shows are
    ''' whatever is added to its item collection.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents Panel_Help As Global.Controls.PanelNC
    ''' <summary>
    ''' Btn_PDF and Btn_Help on Panel_Help are fields separate from PDFButton and HelpButton in the
    ''' toolbar. A handler bound to one pair does not fire for the other unless its Handles clause
    ''' names both.
    ''' </summary>
    Friend WithEvents Btn_PDF As Global.Controls.ButtonOrange
    Friend WithEvents Btn_Help As Global.Controls.ButtonOrange
    Friend WithEvents Menu_Test As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Home As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Home_Options As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The fields named ToolStripMenuItem1 to ToolStripMenuItem7 are declared as
    ''' ToolStripSeparator, not ToolStripMenuItem. Assigning a menu item to one of them fails to
    ''' compile.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Home_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContactUsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' MnuWindow is a Public array with no size given, so it is Nothing until code creates it.
    ''' Indexing it or reading its length before then throws.
    ''' </summary>
    Public MnuWindow() As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' _buttonBinder has type ButtonState and stays Nothing until assigned. Every use must come
    ''' after that assignment.
    ''' </summary>
    Private _buttonBinder As ButtonState
    ''' <summary>
    ''' _lastMessage starts as Nothing, not as a string with characters. Calling a String instance
    ''' method on it before it is set throws NullReferenceException.
    ''' </summary>
    Private _lastMessage As String
    ''' <summary>
    ''' _isLoaded and the Friend IsInitialized below are separate Booleans, both False at first.
    ''' Setting one never changes the other, so code that checks one learns nothing about the other.
    ''' </summary>
    Private _isLoaded As Boolean
    ''' <summary>
    ''' ButtonCats is a Public Integer array that any caller can replace or change element by
    ''' element. Until it is created it is Nothing, and UBound(ButtonCats) would throw
    ''' ArgumentNullException.
    ''' </summary>
    Public ButtonCats() As Integer
    ''' <summary>
    ''' A field declared with Dim at class level is Private. This and the other Dim fields are
    ''' reachable only inside PassFrm, across all of its Partial declarations.
    ''' </summary>
    Dim _currentProcName As String
    ''' <summary>
    ''' _lastButtonClicked holds a reference to a button object, not a copy of it. It keeps that
    ''' object reachable even after the button is taken off the form, until the field is set to
    ''' Nothing or to another button.
    ''' </summary>
    Private _lastButtonClicked As Global.Controls.ButtonOrange
    ''' <summary>
    ''' _focusSuppressed is False on a new form. Any code path that sets it True needs a matching
    ''' reset, or later focus handling stays in its suppressed state.
    ''' </summary>
    Private _focusSuppressed As Boolean

    ''' <summary>
    ''' _categories and _pageRows are arrays with no bounds given, so they are Nothing until ReDim
    ''' or an assignment creates them. UBound on them before that throws, and so does reading
    ''' Length.
    ''' </summary>
    Dim _categories() As CategoryRecord
    Dim _pageRows() As PageRow
    ''' <summary>
    ''' _firstNodeFilter and _firstNodeTitle are paired strings that both start as Nothing. Reading
    ''' one without the other having been set can leave them out of step.
    ''' </summary>
    Dim _firstNodeFilter As String
    Dim _firstNodeTitle As String
    ''' <summary>
    ''' _clickInProgress is a plain Boolean with no locking. It can only guard against re-entry on
    ''' the UI thread that owns the form, not against other threads.
    ''' </summary>
    Dim _clickInProgress As Boolean
    ''' <summary>
    ''' _isCompact starts False, so the form starts in whatever layout the False case gives until
    ''' code sets the flag.
    ''' </summary>
    Dim _isCompact As Boolean

    ''' <summary>
    ''' _itemNames is Nothing until created, like the other unsized arrays. Code that loops over it
    ''' must create it or test it for Nothing first.
    ''' </summary>
    Dim _itemNames() As String
    ''' <summary>
    ''' _configPath starts as Nothing. File or path calls given this value before it is set throw an
    ''' argument error.
    ''' </summary>
    Dim _configPath As String
    ''' <summary>
    ''' IsInitialized is Friend, so any code in the assembly can read or change it. It is False
    ''' until the window's Load has run to its end.
    ''' </summary>
    Friend IsInitialized As Boolean

End Class
End Namespace
