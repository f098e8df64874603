' Declares the Windows Forms shell of a probability calculator window: a partial, non-inheritable
' form whose fields hold its controls. These include radio buttons for choosing a distribution and
' the direction of calculation, labelled text boxes for input values and distribution parameters,
' and labelled boxes for results. The constructor calls InitializeComponent first, as the designer
' pattern requires. Dispose releases the component container before the base form cleans up.
' IsOpen reports whether the form is visible and does not read any stored flag.
Namespace PASS_2010
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ProbCalcFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of the partial class attach handlers to these controls with
    ''' Handles clauses, and rewires those handlers whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents panelFormBack1 As Controls.PanelFormBack
    Friend WithEvents btnClose As Controls.ButtonNC
    Friend WithEvents panelBlueBorder1 As Controls.PanelBlueBorder
    ''' <summary>
    ''' These radio buttons each select one distribution to calculate with.
    ''' </summary>
    Friend WithEvents rbBeta As Controls.RadioButtonNC
    Friend WithEvents rbBinomial As Controls.RadioButtonNC
    Friend WithEvents rbHotellingsT2 As Controls.RadioButtonNC
    Friend WithEvents rbGamma As Controls.RadioButtonNC
    Friend WithEvents rbF As Controls.RadioButtonNC
    Friend WithEvents rbCorrelation As Controls.RadioButtonNC
    Friend WithEvents rbChiSquare As Controls.RadioButtonNC
    Friend WithEvents rbBivariateNormal As Controls.RadioButtonNC
    Friend WithEvents rbWeibull As Controls.RadioButtonNC
    Friend WithEvents rbStudentizedRange As Controls.RadioButtonNC
    Friend WithEvents rbStudentsT As Controls.RadioButtonNC
    Friend WithEvents rbSDistributions As Controls.RadioButtonNC
    Friend WithEvents rbPoisson As Controls.RadioButtonNC
    Friend WithEvents rbNormal As Controls.RadioButtonNC
    Friend WithEvents rbNegativeBinomial As Controls.RadioButtonNC
    Friend WithEvents rbHypergeometric As Controls.RadioButtonNC
    ''' <summary>
    ''' Four pairs of label and text box show result values, so one calculation can display up to
    ''' four outputs.
    ''' </summary>
    Friend WithEvents tbOutVal4 As Controls.TextBoxNC
    Friend WithEvents lblOutVal4 As Controls.LabelNC
    Friend WithEvents tbOutVal3 As Controls.TextBoxNC
    Friend WithEvents lblOutVal3 As Controls.LabelNC
    Friend WithEvents tbOutVal2 As Controls.TextBoxNC
    Friend WithEvents lblOutVal2 As Controls.LabelNC
    Friend WithEvents tbOutVal1 As Controls.TextBoxNC
    Friend WithEvents lblOutVal1 As Controls.LabelNC
    Friend WithEvents btnAddToFav As Controls.ButtonOrange
    Friend WithEvents panelBlueBorder2 As Controls.PanelBlueBorder
    Friend WithEvents panelNC6 As Controls.PanelNC
    Friend WithEvents panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents lblNC1 As Controls.LabelNC
    Friend WithEvents panelContinuousDists As Controls.PanelHeadingUnderlineTop
    Friend WithEvents lblNC2 As Controls.LabelNC
    Friend WithEvents panelNC10 As Controls.PanelNC
    Friend WithEvents panelBlueBorder4 As Controls.PanelBlueBorder
    Friend WithEvents panelNC9 As Controls.PanelNC
    Friend WithEvents panelCalcType As Controls.PanelHeadingUnderlineTop
    ''' <summary>
    ''' This pair of radio buttons sets the direction: from a value to a probability, or from a
    ''' probability back to a value.
    ''' </summary>
    Friend WithEvents rbValToProb As Controls.RadioButtonNC
    Friend WithEvents probToValueRadio As Controls.RadioButtonNC
    Friend WithEvents outputPanel As Controls.PanelHeadingUnderlineTop
    Friend WithEvents outputBodyPanel As Controls.PanelNC
    Friend WithEvents lblOutputHeading As Controls.LabelNC
    Friend WithEvents inputPanel As Controls.PanelHeadingUnderlineTop
    Friend WithEvents inputBodyPanel As Controls.PanelNC
    Friend WithEvents calcValueHeadingLabel As Controls.LabelNC
    ''' <summary>
    ''' Two labelled input boxes take the values fed into the calculation.
    ''' </summary>
    Friend WithEvents inValue1Label As Controls.LabelNC
    Friend WithEvents inValue2TextBox As Controls.TextBoxNC
    Friend WithEvents inValue1TextBox As Controls.TextBoxNC
    Friend WithEvents inValue2Label As Controls.LabelNC
    Friend WithEvents distParamsPanel As Controls.PanelNC
    Friend WithEvents distParamsHeadingLabel As Controls.LabelNC
    ''' <summary>
    ''' Up to four labelled boxes take the parameters of the chosen distribution.
    ''' </summary>
    Friend WithEvents distParam1TextBox As Controls.TextBoxNC
    Friend WithEvents distParam1Label As Controls.LabelNC
    Friend WithEvents distParam3Label As Controls.LabelNC
    Friend WithEvents distParam3TextBox As Controls.TextBoxNC
    Friend WithEvents distParam4TextBox As Controls.TextBoxNC
    Friend WithEvents distParam4Label As Controls.LabelNC
    Friend WithEvents distParam2Label As Controls.LabelNC
    Friend WithEvents distParam2TextBox As Controls.TextBoxNC
    Friend WithEvents panelResize As Controls.PanelNC
    Friend WithEvents helpPanel As Controls.PanelNC
    Friend WithEvents btnPdf As Controls.ButtonOrange
    Friend WithEvents btnHelp As Controls.ButtonOrange
    Friend WithEvents toolTip As Controls.ToolTipNC

    ''' <summary>
    ''' These arrays group related controls so code can loop over them by index. They are Nothing
    ''' until assigned, so they must be filled before being indexed.
    ''' </summary>
    Private TypeRadioButtons() As Controls.RadioButtonNC
    Private ParmLabels() As Controls.LabelNC
    Private RegInputLabels() As Controls.LabelNC
    Private RegOutputLabels() As Controls.LabelNC
    Private ParmValueBoxes() As Controls.TextBoxNC
    Private RegInputBoxes() As Controls.TextBoxNC
    Private RegOutputBoxes() As Controls.TextBoxNC

    ''' <summary>
    ''' Both flags start as False, the default for Boolean fields.
    ''' </summary>
    Private _isInitialized As Boolean
    Private _isLoaded As Boolean
    ''' <summary>
    ''' This Friend field is separate from the IsOpen property, so setting it has no effect on what
    ''' IsOpen returns.
    ''' </summary>
    Friend IsFormOpen As Boolean

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor and treat it as generated
    ''' code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base form is disposed even if disposing the container throws.
        Try
            If disposing Then
                ' The container is only disposed on an explicit Dispose call, when disposing is
                ' True. The finalizer path passes False and leaves managed objects alone.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>True while the form is shown; CloseAllWindows closes the open tool forms.</summary>
    Friend ReadOnly Property IsOpen As Boolean
        Get
            ' Visible also becomes False when the form is hidden rather than closed, so a hidden
            ' form reports as not open.
            Return Me.Visible
        End Get
    End Property
End Class
End Namespace
