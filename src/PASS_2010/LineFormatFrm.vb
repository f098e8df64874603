' Holds the fields of a line-format dialog form: a large set of symbol SplitButtons, labels, tab
' pages and panels, two spin boxes, a notes box and a timer, all declared WithEvents so that
' Handles clauses can bind event code to them. Every one of these control fields is Nothing until
' it is assigned, so no code may touch them before the form's controls are created. Alongside
' them, Friend fields expose line-group, symbol-group, notes and tab-index data plus the Accepted
' flag to code outside the form. Private fields keep flags, counters and a button array for the
' form's own use. NotInheritable stops any subclass from adding to or overriding this form.
Imports TXTextControl
Imports PASS_2010
Imports Controls
Imports Charting.Charting2

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is Friend WithEvents, so assigning a new control to one of them detaches
    ''' any Handles-bound event code from the old control and attaches it to the new one, and
    ''' setting the field to Nothing simply detaches it.
    ''' </summary>
    Friend WithEvents Btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents Btn_OK As System.Windows.Forms.Button
    ''' <summary>
    ''' The symbol buttons carry numeric suffixes from 0 to 100 with none missing, but they are
    ''' declared out of numeric order, so code that needs them in numeric sequence has to order them
    ''' by that suffix rather than by the order they appear here.
    ''' </summary>
    Friend WithEvents Btn_Sym0 As Controls.SplitButton
    Friend WithEvents Btn_Sym1 As Controls.SplitButton
    Friend WithEvents Btn_Sym17 As Controls.SplitButton
    Friend WithEvents Btn_Sym6 As Controls.SplitButton
    Friend WithEvents Btn_Sym12 As Controls.SplitButton
    Friend WithEvents Btn_Sym100 As Controls.SplitButton
    Friend WithEvents Btn_Sym11 As Controls.SplitButton
    Friend WithEvents Btn_Sym99 As Controls.SplitButton
    Friend WithEvents Btn_Sym7 As Controls.SplitButton
    Friend WithEvents Btn_Sym98 As Controls.SplitButton
    Friend WithEvents Btn_Sym18 As Controls.SplitButton
    Friend WithEvents Btn_Sym97 As Controls.SplitButton
    Friend WithEvents Btn_Sym16 As Controls.SplitButton
    Friend WithEvents Btn_Sym5 As Controls.SplitButton
    Friend WithEvents Btn_Sym2 As Controls.SplitButton
    Friend WithEvents Btn_Sym13 As Controls.SplitButton
    Friend WithEvents Btn_Sym10 As Controls.SplitButton
    Friend WithEvents Btn_Sym8 As Controls.SplitButton
    Friend WithEvents Btn_Sym19 As Controls.SplitButton
    Friend WithEvents Btn_Sym90 As Controls.SplitButton
    Friend WithEvents Btn_Sym96 As Controls.SplitButton
    Friend WithEvents Btn_Sym15 As Controls.SplitButton
    Friend WithEvents Btn_Sym91 As Controls.SplitButton
    Friend WithEvents Btn_Sym20 As Controls.SplitButton
    Friend WithEvents Btn_Sym95 As Controls.SplitButton
    Friend WithEvents Btn_Sym4 As Controls.SplitButton
    Friend WithEvents Btn_Sym89 As Controls.SplitButton
    Friend WithEvents Btn_Sym3 As Controls.SplitButton
    Friend WithEvents Btn_Sym92 As Controls.SplitButton
    Friend WithEvents Btn_Sym14 As Controls.SplitButton
    Friend WithEvents Btn_Sym94 As Controls.SplitButton
    Friend WithEvents Btn_Sym93 As Controls.SplitButton
    Friend WithEvents Btn_Sym9 As Controls.SplitButton
    Friend WithEvents Btn_Sym88 As Controls.SplitButton
    Friend WithEvents Btn_Sym87 As Controls.SplitButton
    Friend WithEvents Btn_Sym86 As Controls.SplitButton
    Friend WithEvents Btn_Sym85 As Controls.SplitButton
    Friend WithEvents Btn_Sym78 As Controls.SplitButton
    Friend WithEvents Btn_Sym25 As Controls.SplitButton
    Friend WithEvents Btn_Sym84 As Controls.SplitButton
    Friend WithEvents Btn_Sym26 As Controls.SplitButton
    Friend WithEvents Btn_Sym79 As Controls.SplitButton
    Friend WithEvents Btn_Sym24 As Controls.SplitButton
    Friend WithEvents Btn_Sym83 As Controls.SplitButton
    Friend WithEvents Btn_Sym21 As Controls.SplitButton
    Friend WithEvents Btn_Sym77 As Controls.SplitButton
    Friend WithEvents Btn_Sym27 As Controls.SplitButton
    Friend WithEvents Btn_Sym80 As Controls.SplitButton
    Friend WithEvents Btn_Sym23 As Controls.SplitButton
    Friend WithEvents Btn_Sym82 As Controls.SplitButton
    Friend WithEvents Btn_Sym28 As Controls.SplitButton
    Friend WithEvents Btn_Sym81 As Controls.SplitButton
    Friend WithEvents Btn_Sym22 As Controls.SplitButton
    ''' <summary>
    ''' The Label fields have numeric suffixes with gaps, for example 49 and 52 are present but 50
    ''' and 51 are not, so their numbers cannot be treated as a contiguous run the way the symbol
    ''' button numbers can.
    ''' </summary>
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Btn_Sym76 As Controls.SplitButton
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Btn_Sym75 As Controls.SplitButton
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Btn_Sym74 As Controls.SplitButton
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Btn_Sym73 As Controls.SplitButton
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Btn_Sym70 As Controls.SplitButton
    Friend WithEvents Btn_Sym33 As Controls.SplitButton
    Friend WithEvents Btn_Sym34 As Controls.SplitButton
    Friend WithEvents Btn_Sym71 As Controls.SplitButton
    Friend WithEvents Btn_Sym32 As Controls.SplitButton
    Friend WithEvents Btn_Sym29 As Controls.SplitButton
    Friend WithEvents Btn_Sym69 As Controls.SplitButton
    Friend WithEvents Btn_Sym35 As Controls.SplitButton
    Friend WithEvents Btn_Sym72 As Controls.SplitButton
    Friend WithEvents Btn_Sym31 As Controls.SplitButton
    Friend WithEvents Btn_Sym36 As Controls.SplitButton
    Friend WithEvents Btn_Sym30 As Controls.SplitButton
    Friend WithEvents Btn_Sym62 As Controls.SplitButton
    Friend WithEvents Btn_Sym37 As Controls.SplitButton
    Friend WithEvents Btn_Sym68 As Controls.SplitButton
    Friend WithEvents Btn_Sym41 As Controls.SplitButton
    Friend WithEvents Btn_Sym63 As Controls.SplitButton
    Friend WithEvents Btn_Sym42 As Controls.SplitButton
    Friend WithEvents Btn_Sym67 As Controls.SplitButton
    Friend WithEvents Btn_Sym40 As Controls.SplitButton
    Friend WithEvents Btn_Sym61 As Controls.SplitButton
    Friend WithEvents Btn_Sym43 As Controls.SplitButton
    Friend WithEvents Btn_Sym64 As Controls.SplitButton
    Friend WithEvents Btn_Sym39 As Controls.SplitButton
    Friend WithEvents Btn_Sym66 As Controls.SplitButton
    Friend WithEvents Btn_Sym44 As Controls.SplitButton
    Friend WithEvents Btn_Sym65 As Controls.SplitButton
    Friend WithEvents Btn_Sym38 As Controls.SplitButton
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Btn_Sym54 As Controls.SplitButton
    Friend WithEvents Btn_Sym49 As Controls.SplitButton
    Friend WithEvents Btn_Sym60 As Controls.SplitButton
    Friend WithEvents Btn_Sym50 As Controls.SplitButton
    Friend WithEvents Btn_Sym55 As Controls.SplitButton
    Friend WithEvents Btn_Sym48 As Controls.SplitButton
    Friend WithEvents Btn_Sym59 As Controls.SplitButton
    Friend WithEvents Btn_Sym45 As Controls.SplitButton
    Friend WithEvents Btn_Sym53 As Controls.SplitButton
    Friend WithEvents Btn_Sym51 As Controls.SplitButton
    Friend WithEvents Btn_Sym56 As Controls.SplitButton
    Friend WithEvents Btn_Sym47 As Controls.SplitButton
    Friend WithEvents Btn_Sym58 As Controls.SplitButton
    Friend WithEvents Btn_Sym52 As Controls.SplitButton
    Friend WithEvents Btn_Sym57 As Controls.SplitButton
    Friend WithEvents Btn_Sym46 As Controls.SplitButton
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the thread that owns the form, so its handler can read
    ''' and change these controls directly without marshalling. It raises nothing until Enabled is
    ''' set True or Start is called.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabControlNC1 As Controls.TabControlNC
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC2 As Controls.PanelNC
    Friend WithEvents PanelNC3 As Controls.PanelNC
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC4 As Controls.PanelNC
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC5 As Controls.PanelNC
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC6 As Controls.PanelNC
    Friend WithEvents PanelNC7 As Controls.PanelNC
    Friend WithEvents PanelNC8 As Controls.PanelNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents HeadingUnderline3 As Controls.HeadingUnderline
    Friend WithEvents PanelNC10 As Controls.PanelNC
    Friend WithEvents Btn_ChangeAll As Controls.DropDownButton
    Friend WithEvents PanelNC11 As Controls.PanelNC
    Friend WithEvents Spin_AddEnd As Controls.SpinBoxNC
    Friend WithEvents LabelNC10 As Controls.LabelNC
    Friend WithEvents Spin_AddStart As Controls.SpinBoxNC
    Friend WithEvents LabelNC8 As Controls.LabelNC
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' SplitterDistance on a SplitContainer is measured in pixels from its left edge or its top
    ''' edge depending on Orientation, so any limit kept for it is a pixel count along that axis.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents PanelNC17 As Controls.PanelNC
    ''' <summary>
    ''' A RichTextBox gives plain text through Text and formatted markup through Rtf, so which of
    ''' the two is read or written decides whether formatting survives a round trip.
    ''' </summary>
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox

#Region " Variables"

    ''' <summary>
    ''' Starts as False, like any Boolean field. OK sets it True and Cancel clears it, so closing the
    ''' form any other way reads as not confirmed.
    ''' </summary>
    Friend Accepted As Boolean
    ''' <summary>
    ''' LineGroups and PreviousLineGroups share one type, so either can be assigned to the other or
    ''' compared field by field without any conversion between them.
    ''' </summary>
    Friend LineGroups As LineGroupsStructure
    Friend LineAddEnds As LineAddEndsType
    Friend PreviousLineGroups As LineGroupsStructure
    Friend SymbolGroups As SymbolGroupsStructure
    ''' <summary>
    ''' Starts as Nothing until assigned, and calling a String instance method such as Trim on it in
    ''' that state throws NullReferenceException, whereas the VB Len function returns 0 for it.
    ''' </summary>
    Friend NotesText As String
    ''' <summary>
    ''' Starts at 0 until assigned, and being a plain Integer, nothing in its declaration limits it
    ''' to the range of valid indexes for the five tab pages declared above.
    ''' </summary>
    Friend ActiveTabIndex As Integer
    ''' <summary>
    ''' _endValue and _maxSplitterDistance start at 0 until assigned. Code that divides by them
    ''' or uses them as a range bound must allow for that. _lineLength is the number the line
    ''' dialogs opened from here hand their previews back under (AxisTextDrawing.ApplyLineGroups).
    ''' </summary>
    Private _lineLength As Integer = 13
    Private _hasChanges As Boolean
    ''' <summary>
    ''' Kept as an Integer beside the Boolean _hasChanges, so it can record more than two states. In
    ''' an If test VB converts any nonzero value to True and 0 to False, so a count of 3 and a count
    ''' of 1 read alike there.
    ''' </summary>
    Private _isModified As Integer
    Private _endValue As Integer
    Private _maxSplitterDistance As Integer

    ''' <summary>
    ''' Declared without a size, so the array is Nothing until it is created or assigned, and
    ''' reading its Length or any element before then throws NullReferenceException. Its elements
    ''' share the SplitButton type used by the Btn_Sym fields, so those buttons can be stored in it.
    ''' </summary>
    Private _groupButtons() As SplitButton

#End Region

End Class
End Namespace
