Namespace PASS_Statistics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets this class wire their events with Handles clauses.
    ''' Assigning a new instance to one of these fields moves those handlers onto the new control. A
    ''' control added only through Controls.Add, without going through its field, gets no
    ''' Handles-wired events.
    ''' </summary>
    Friend WithEvents panelFormBack1 As Controls.PanelFormBack
    Friend WithEvents panelNC1 As Controls.PanelNC
    Friend WithEvents btnClose As Controls.ButtonNC
    Friend WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents panelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents panelNC5 As Controls.PanelNC
    Friend WithEvents panelNC6 As Controls.PanelNC
    Friend WithEvents panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents tabControlNC1 As Controls.TabControlNC
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panelDataInput As Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelBlueBorder4 As Controls.PanelBlueBorder
    Friend WithEvents fpSpread1 As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' The SheetView is held in its own field, apart from fpSpread1. It keeps pointing at the same
    ''' sheet object until this field is reassigned, and any Handles clauses on it follow the field
    ''' rather than whichever sheet the spread currently shows.
    ''' </summary>
    Friend WithEvents fpSpread1Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnDataResetTable As Controls.ButtonNC
    Friend WithEvents panelNC7 As Controls.PanelNC
    Friend WithEvents panelNC8 As Controls.PanelNC
    Friend WithEvents tbDataOutputMean As Controls.TextBoxNC
    Friend WithEvents labelNC11 As Controls.LabelNC
    Friend WithEvents tbDataOutputN As Controls.TextBoxNC
    Friend WithEvents labelNC14 As Controls.LabelNC
    ''' <summary>
    ''' The context menu and its items are WithEvents as well, so their Click handlers are bound
    ''' through these fields and depend on the same instances staying assigned.
    ''' </summary>
    Friend WithEvents contextEditData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dataMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dataMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dataMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataMenuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelNC9 As Controls.PanelNC
    Friend WithEvents labelNC2 As Controls.LabelNC
    Friend WithEvents panelBlueBorder6 As Controls.PanelBlueBorder
    Friend WithEvents panelNC11 As Controls.PanelNC
    Friend WithEvents panelBlueBorder5 As Controls.PanelBlueBorder
    Friend WithEvents panelNC3 As Controls.PanelNC
    Friend WithEvents panelDataOutput As Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelNC14 As Controls.PanelNC
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents labelDataOutputSD As Controls.LabelNC
    Friend WithEvents tbDataOutputSD As Controls.TextBoxNC
    Friend WithEvents panelBlueBorder2 As Controls.PanelBlueBorder
    Friend WithEvents panelNC4 As Controls.PanelNC
    Friend WithEvents panelSolveFor As Controls.PanelHeadingUnderlineTop
    Friend WithEvents rbDataPopSD As Controls.RadioButtonNC
    Friend WithEvents rbDataSampleSD As Controls.RadioButtonNC
    Friend WithEvents panelNC10 As Controls.PanelNC
    Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents panelBlueBorder7 As Controls.PanelBlueBorder
    Friend WithEvents panelNC2 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop1 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC3 As Controls.LabelNC
    Friend WithEvents tbSEOutputSD As Controls.TextBoxNC
    Friend WithEvents panelNC12 As Controls.PanelNC
    Friend WithEvents panelBlueBorder8 As Controls.PanelBlueBorder
    Friend WithEvents panelNC13 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop2 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelNC18 As Controls.PanelNC
    Friend WithEvents panelBlueBorder10 As Controls.PanelBlueBorder
    Friend WithEvents panelNC19 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop3 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC4 As Controls.LabelNC
    Friend WithEvents labelNC1 As Controls.LabelNC
    Friend WithEvents tbSEInputN As Controls.TextBoxNC
    Friend WithEvents labelORInput2 As Controls.LabelNC
    Friend WithEvents tbSEInputSE As Controls.TextBoxNC
    Friend WithEvents panelBlueBorder9 As Controls.PanelBlueBorder
    Friend WithEvents panelNC15 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop4 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC5 As Controls.LabelNC
    Friend WithEvents tbRangeOutputSD As Controls.TextBoxNC
    Friend WithEvents panelNC16 As Controls.PanelNC
    Friend WithEvents panelBlueBorder11 As Controls.PanelBlueBorder
    Friend WithEvents panelNC17 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop5 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelRangeInputN As Controls.LabelNC
    Friend WithEvents tbRangeInputN As Controls.TextBoxNC
    Friend WithEvents tbRangeInputRange As Controls.TextBoxNC
    Friend WithEvents labelRangeInputRange As Controls.LabelNC
    Friend WithEvents panelNC23 As Controls.PanelNC
    Friend WithEvents panelBlueBorder13 As Controls.PanelBlueBorder
    Friend WithEvents panelNC24 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop6 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents rbRangePop As Controls.RadioButtonNC
    Friend WithEvents rbRangeSample As Controls.RadioButtonNC
    Friend WithEvents panelBlueBorder12 As Controls.PanelBlueBorder
    Friend WithEvents panelNC20 As Controls.PanelNC
    Friend WithEvents panelNC21 As Controls.PanelNC
    Friend WithEvents panelBlueBorder14 As Controls.PanelBlueBorder
    Friend WithEvents panelNC22 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop8 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC7 As Controls.LabelNC
    Friend WithEvents tbPercInputPV1 As Controls.TextBoxNC
    Friend WithEvents tbPercInputP1 As Controls.TextBoxNC
    Friend WithEvents labelNC8 As Controls.LabelNC
    Friend WithEvents panelNC25 As Controls.PanelNC
    Friend WithEvents panelBlueBorder15 As Controls.PanelBlueBorder
    Friend WithEvents panelNC26 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop9 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC9 As Controls.LabelNC
    Friend WithEvents labelNC10 As Controls.LabelNC
    Friend WithEvents tbPercInputPV2 As Controls.TextBoxNC
    Friend WithEvents tbPercInputP2 As Controls.TextBoxNC
    Friend WithEvents labelNC12 As Controls.LabelNC
    Friend WithEvents panelHeadingUnderlineTop7 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC6 As Controls.LabelNC
    Friend WithEvents tbPercOutputSD As Controls.TextBoxNC
    Friend WithEvents panelBlueBorder16 As Controls.PanelBlueBorder
    Friend WithEvents panelNC27 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop10 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC16 As Controls.LabelNC
    Friend WithEvents tbCOVOutputSD As Controls.TextBoxNC
    Friend WithEvents panelNC28 As Controls.PanelNC
    Friend WithEvents panelBlueBorder17 As Controls.PanelBlueBorder
    Friend WithEvents panelNC29 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop11 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC17 As Controls.LabelNC
    Friend WithEvents tbCOVInputMean As Controls.TextBoxNC
    Friend WithEvents tbCOVInputCOV As Controls.TextBoxNC
    Friend WithEvents labelNC18 As Controls.LabelNC
    Friend WithEvents panelNC30 As Controls.PanelNC
    Friend WithEvents panelBlueBorder18 As Controls.PanelBlueBorder
    Friend WithEvents panelNC31 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop12 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC19 As Controls.LabelNC
    Friend WithEvents panelBlueBorder19 As Controls.PanelBlueBorder
    Friend WithEvents panelNC32 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop13 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelCIOutputLower As Controls.LabelNC
    Friend WithEvents tbCIOutputLower As Controls.TextBoxNC
    Friend WithEvents panelNC33 As Controls.PanelNC
    Friend WithEvents panelBlueBorder20 As Controls.PanelBlueBorder
    Friend WithEvents panelNC34 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop14 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC21 As Controls.LabelNC
    Friend WithEvents tbCIInputN As Controls.TextBoxNC
    Friend WithEvents tbCIInputSD As Controls.TextBoxNC
    Friend WithEvents labelNC22 As Controls.LabelNC
    Friend WithEvents panelNC35 As Controls.PanelNC
    Friend WithEvents panelBlueBorder21 As Controls.PanelBlueBorder
    Friend WithEvents panelNC36 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop15 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC23 As Controls.LabelNC
    Friend WithEvents labelCIOutputUpper As Controls.LabelNC
    Friend WithEvents tbCIOutputUpper As Controls.TextBoxNC
    Friend WithEvents tbCIInputAlpha As Controls.TextBoxNC
    Friend WithEvents labelNC24 As Controls.LabelNC
    Friend WithEvents panelBlueBorder22 As Controls.PanelBlueBorder
    Friend WithEvents panelNC37 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop16 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC20 As Controls.LabelNC
    Friend WithEvents tbCovMatOutputRho As Controls.TextBoxNC
    Friend WithEvents labelNC25 As Controls.LabelNC
    Friend WithEvents tbCovMatOutputSD As Controls.TextBoxNC
    Friend WithEvents panelNC38 As Controls.PanelNC
    Friend WithEvents panelBlueBorder23 As Controls.PanelBlueBorder
    Friend WithEvents panelNC39 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop17 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents tbCovMatInputT As Controls.TextBoxNC
    Friend WithEvents labelNC26 As Controls.LabelNC
    Friend WithEvents labelNC27 As Controls.LabelNC
    Friend WithEvents tbCovMatInputMSW As Controls.TextBoxNC
    Friend WithEvents tbCovMatInputMSB As Controls.TextBoxNC
    Friend WithEvents labelNC28 As Controls.LabelNC
    Friend WithEvents panelNC40 As Controls.PanelNC
    Friend WithEvents panelBlueBorder24 As Controls.PanelBlueBorder
    Friend WithEvents panelNC41 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop18 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents rbCovMatConstantAC As Controls.RadioButtonNC
    Friend WithEvents rbCovMat1stOrderAC As Controls.RadioButtonNC
    Friend WithEvents labelNC29 As Controls.LabelNC
    Friend WithEvents labelCovMatOutput As Controls.LabelNC
    ''' <summary>
    ''' The tooltip component is declared WithEvents like the other controls, so its events can also
    ''' be handled through Handles clauses in this class.
    ''' </summary>
    Friend WithEvents toolTipNC1 As Controls.ToolTipNC
    Friend WithEvents panelHelp As Controls.PanelNC
    Friend WithEvents btnAddToFav As Controls.ButtonOrange
    Friend WithEvents btnPdf As Controls.ButtonOrange
    Friend WithEvents btnHelp As Controls.ButtonOrange
    Friend WithEvents panelNC42 As Controls.PanelNC
    Friend WithEvents richTextBoxNotes As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Until something assigns them, these fields hold their type defaults: False for the Booleans
    ''' and 0 for the Integers.
    ''' </summary>
    Private _isBusy As Boolean
    Private _isSilent As Boolean
    Private _pageNumber As Integer
    Private _baseSplitterDistance As Integer
    Private _columnIndex As Integer
    ''' <summary>
    ''' The String fields start as Nothing, not as an empty string. Code that reads them before they
    ''' are set must cope with Nothing, for example by using String.IsNullOrEmpty rather than
    ''' calling a method on the value.
    ''' </summary>
    Private _inputText As String
    Private _outputText As String
    Private _helpText As String
    Private _notesText As String
    ''' <summary>
    ''' Unlike the other state fields, IsFormReady is Friend, so code elsewhere in the assembly can
    ''' read or change it. It starts as False until something sets it.
    ''' </summary>
    Friend IsFormReady As Boolean


End Class
End Namespace
