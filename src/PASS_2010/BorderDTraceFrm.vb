' A Windows Forms dialog whose controls are check boxes, spin boxes, split buttons, drop-downs and
' a notes text box, declared here next to the fields that hold its settings and result. The
' constructor calls InitializeComponent, which creates and lays out every control field. The
' result flag starts as cancelled. Dispose releases the component container and then the form
' itself.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class BorderDTraceFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class attach to these controls, and
    ''' assigning a new instance to a field moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents Label11 As Global.Controls.LabelNC
    Friend WithEvents Check_DTFrame As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_DTFrame As Global.Controls.SplitButton
    Friend WithEvents Label10 As Global.Controls.LabelNC
    Friend WithEvents Btn_DTFill As Global.Controls.SplitButton
    Friend WithEvents Label9 As Global.Controls.LabelNC
    Friend WithEvents Spin_DTFillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Check_DTFill As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_NumCalcs As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_PcntData As Global.Controls.SpinBoxNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Spin_MarginInside As Global.Controls.SpinBoxNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend WithEvents Spin_MarginOutside As Global.Controls.SpinBoxNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents PanelNC109 As Global.Controls.PanelNC
    Friend WithEvents Btn_PlotFill As Global.Controls.SplitButton
    Friend WithEvents Label157 As Global.Controls.LabelNC
    Friend WithEvents Spin_PlotFillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Check_PlotFill As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC107 As Global.Controls.PanelNC
    Friend WithEvents Btn_PlotFrame As Global.Controls.SplitButton
    Friend WithEvents Check_PlotFrame As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_BoxWidth As Global.Controls.SpinBoxNC
    Friend WithEvents Label124 As Global.Controls.LabelNC
    Friend WithEvents OkBtn As Global.Controls.ButtonNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents Label12 As Global.Controls.LabelNC
    Friend WithEvents DropDown_Position As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_Faces As Global.Controls.ComboBoxNC
    Friend WithEvents Label5 As Global.Controls.LabelNC
    Friend WithEvents DropDown_DTraceType As Global.Controls.ComboBoxNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    Friend WithEvents Check_UseGroupFill As Global.Controls.CheckBoxNC
    Friend WithEvents Check_UseGroupOutline As Global.Controls.CheckBoxNC
    Friend WithEvents Check_ShowBaseOnly As Global.Controls.CheckBoxNC
    Friend WithEvents DropDown_FillPolyType As Global.Controls.ComboBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC17 As Global.Controls.PanelNC
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Starts False, and nothing in this declaration sets it.
    ''' </summary>
    Private _isInitialized As Boolean = False
    ''' <summary>
    ''' This starts as True, so the dialog reads as cancelled unless some code sets it to False.
    ''' </summary>
    Friend _cancelled As Boolean = True
    ''' <summary>
    ''' The Friend fields can be read and written by any code in the same assembly, so they can
    ''' carry values in and out of the dialog without public properties.
    ''' </summary>
    Friend _traceName As String
    Friend TraceOptions As Global.Charting.Charting2.BorderDTraceType
    Friend _savedIndex As Integer
    Friend FillSettings As Global.Charting.Charting2.FillStructure
    Friend LineGroups As Global.Charting.Charting2.LineGroupsStructure
    Friend _symbolIndex As Integer
    Private _symbolGroups As Global.Charting.Charting2.SymbolGroupsStructure
    Private _borderWidth As Integer
    ''' <summary>
    ''' Starts at 4, while the other Integer fields start at 0.
    ''' </summary>
    Private _gridSize As Integer = 4
    Private _lastSplitterDistance As Integer
    Private _dataPercent As Integer

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent has run, so no code
    ''' should touch a control before this call.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is disposed even if disposing the container
        ' throws.
        Try
            ' Disposing is False on the finalizer path, where managed objects must not be touched,
            ' and AndAlso skips the call when no container was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Runs last, so the base form releases its own window handle and child controls after
            ' the container's components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
