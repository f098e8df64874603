' Declares a Windows Forms window holding two FarPoint Spread grids, each with its own sheet,
' along with text boxes, copy buttons, spin boxes for decimals and column width, context menus, a
' notes box, and help, PDF and favorites buttons. The constructor builds the controls through
' InitializeComponent and then switches the form to manual positioning. Private fields track load
' state, a pending row, the last selected row, a column start, and a sheet size with an interval
' derived from it. Modified and IsOpen expose form state to other code in the assembly.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Column
Imports FarPoint.Win.Spread.Model
Imports Controls
Imports System.Data.OleDb
Imports System.Math
Imports TXTextControl

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class Means2SmFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set after InitializeComponent so it overrides any designer value. With Manual, the form
        ' opens at its Location property instead of being placed by Windows.
        StartPosition = FormStartPosition.Manual
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The designer's container (_components) is only disposed on an explicit Dispose, not from
            ' the finalizer.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Inside Finally, so the base form still releases its handle and child controls even
            ' if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer
#End Region

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a new instance to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents PanelFormBack1 As PanelFormBack
    Friend WithEvents PanelNC1 As PanelNC
    Friend WithEvents Btn_Close As ButtonNC
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder1 As PanelBlueBorder
    Friend WithEvents PanelNC5 As PanelNC
    Friend WithEvents PanelNC6 As PanelNC
    Friend WithEvents PanelBlueBorder3 As PanelBlueBorder
    Friend WithEvents Panel_Means2SmStuff As PanelHeadingUnderlineTop
    Friend WithEvents PanelBlueBorder2 As PanelBlueBorder
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpSpread1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents TB_SmR As TextBoxNC
    Friend WithEvents TB_SmRC As TextBoxNC
    Friend WithEvents Btn_2WayResetTable As ButtonNC
    Friend WithEvents TB_SmC As TextBoxNC
    Friend WithEvents LabelNC9 As LabelNC
    Friend WithEvents LabelNC7 As LabelNC
    Friend WithEvents LabelNC6 As LabelNC
    ''' <summary>
    ''' This menu carries undo, redo, cut, copy, paste, delete and reset items in three groups
    ''' divided by two separators. Context_Edit_Mult carries only a copy item.
    ''' </summary>
    Friend WithEvents Context_Edit_Means2Sm As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Means2Sm_Menu_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Means2Sm_Menu_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Means2Sm_Menu_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Means2Sm_Menu_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Means2Sm_Menu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Means2Sm_Menu_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Means2Sm_Menu_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Means2Sm_Menu_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Means2Sm_Menu_Reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_CopySmR As ButtonNC
    Friend WithEvents Panel_MultStuff As PanelHeadingUnderlineTop
    Friend WithEvents PanelBlueBorder4 As PanelBlueBorder
    Friend WithEvents FpSpread2 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpSpread2_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Context_Edit_Mult As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Mult_Menu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelBlueBorder7 As PanelBlueBorder
    Friend WithEvents PanelNC4 As PanelNC
    Friend WithEvents PanelNC17 As PanelNC
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel_Help As PanelNC
    Friend WithEvents Btn_PDF As ButtonOrange
    Friend WithEvents Btn_Help As ButtonOrange
    Friend WithEvents Btn_AddtoFav As ButtonOrange
    Friend WithEvents ToolTipNC1 As ToolTipNC
    Friend WithEvents LabelNC4 As LabelNC
    Friend WithEvents LabelNC3 As LabelNC
    Friend WithEvents Spin_DecimalsSm As SpinBoxNC
    Friend WithEvents Spin_DecimalsCell As SpinBoxNC
    Friend WithEvents Btn_CopySmRC As ButtonNC
    Friend WithEvents Btn_CopySmC As ButtonNC
    Friend WithEvents Spin_ColWidth As SpinBoxNC
    Friend WithEvents LabelNC2 As LabelNC
    Friend WithEvents PanelNC2 As PanelNC
    Friend WithEvents LabelNC5 As LabelNC
    Friend WithEvents PanelNC10 As PanelNC
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelNC7 As PanelNC
    Friend WithEvents HeadingLine1 As HeadingLine
    Friend WithEvents PanelNC3 As PanelNC
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelNC11 As LabelNC
    Friend WithEvents LabelNC1 As LabelNC
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelNC8 As LabelNC
    Friend WithEvents LabelNC10 As LabelNC
    Friend WithEvents HeadingLine2 As HeadingLine

    Dim _pendingRowIndex As Integer
    Dim _isLoaded As Boolean
    ''' <summary>
    ''' Field initializers run in declaration order, so this must stay above the next field, whose
    ''' value is computed from it.
    ''' </summary>
    Dim _initialSheetSize As Integer = 2000
    ''' <summary>
    ''' Evaluates to 2000 + 2 = 2002 when the form is constructed. Later changes to
    ''' _initialSheetSize do not update it.
    ''' </summary>
    Dim _adjustedPollInterval As Integer = _initialSheetSize + 2
    ''' <summary>
    ''' Starts at -1, which is below any zero-based row or column index. Code can therefore tell
    ''' that nothing has been recorded yet.
    ''' </summary>
    Dim _lastSelectedRow As Integer = -1
    Dim _columnStart As Integer = -1

    ''' <summary>
    ''' Starts False and is Friend, so other classes in the assembly can read or set it directly.
    ''' </summary>
    Friend Modified As Boolean

    ''' <summary>True while the form is shown; CloseAllWindows closes the open tool forms.</summary>
    Friend ReadOnly Property IsOpen As Boolean
        Get
            ' Follows Visible, so a form that has been hidden but not disposed reports False.
            Return Me.Visible
        End Get
    End Property
End Class
End Namespace
