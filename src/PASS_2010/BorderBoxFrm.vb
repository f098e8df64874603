' Declares the controls and the state of a Windows Forms dialog, marked as designer-generated, for
' settings that the control names tie to border box plots: box width, fill, frame, median, fences,
' outliers, margins, plot fill and frame, position, group type and notes. The class is partial and
' not inheritable. Most controls come from the program's own Controls namespace. A rich text box
' and a split container come from Windows Forms. The constructor only calls InitializeComponent.
' Dispose releases the component container before handing off to the base form.
Option Strict On

Imports Microsoft.VisualBasic.PowerPacks

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class BorderBoxFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is Friend and WithEvents, so other code in the assembly can reach it and
    ''' methods with Handles clauses can attach to its events; none is created here, so each stays
    ''' Nothing until assigned.
    ''' </summary>
    Friend WithEvents PanelFormBack1 As Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents PanelNC5 As Controls.PanelNC
    Friend WithEvents PanelNC6 As Controls.PanelNC
    Friend WithEvents PanelNC1 As Controls.PanelNC
    Friend WithEvents OkBtn As Controls.ButtonNC
    Friend WithEvents CancelBtn As Controls.ButtonNC
    Friend WithEvents PanelNC2 As Controls.PanelNC
    Friend WithEvents Spin_BoxWidth As Controls.SpinBoxNC
    Friend WithEvents HeadingUnderline1 As Controls.HeadingUnderline
    Friend WithEvents Label124 As Controls.LabelNC
    Friend WithEvents PanelNC109 As Controls.PanelNC
    Friend WithEvents Btn_BoxFill As Controls.SplitButton
    Friend WithEvents Label157 As Controls.LabelNC
    Friend WithEvents Spin_BoxFillTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_BoxFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC107 As Controls.PanelNC
    Friend WithEvents Btn_BoxFrame As Controls.SplitButton
    Friend WithEvents Check_BoxFrame As Controls.CheckBoxNC
    Friend WithEvents PanelNC4 As Controls.PanelNC
    Friend WithEvents Btn_Median As Controls.SplitButton
    Friend WithEvents Check_Median As Controls.CheckBoxNC
    Friend WithEvents Label1 As Controls.LabelNC
    Friend WithEvents Spin_InnerFence As Controls.SpinBoxNC
    Friend WithEvents Label2 As Controls.LabelNC
    Friend WithEvents Spin_OuterFence As Controls.SpinBoxNC
    Friend WithEvents PanelNC59 As Controls.PanelNC
    Friend WithEvents Check_Outliers As Controls.CheckBoxNC
    Friend WithEvents PanelNC7 As Controls.PanelNC
    Friend WithEvents Btn_Fence As Controls.SplitButton
    Friend WithEvents Check_Fence As Controls.CheckBoxNC
    Friend WithEvents Spin_MarginOutside As Controls.SpinBoxNC
    Friend WithEvents Label3 As Controls.LabelNC
    Friend WithEvents Spin_MarginInside As Controls.SpinBoxNC
    Friend WithEvents Label4 As Controls.LabelNC
    Friend WithEvents PanelNC8 As Controls.PanelNC
    Friend WithEvents HeadingUnderline3 As Controls.HeadingUnderline
    Friend WithEvents Spin_OutlierSize As Controls.SpinBoxNC
    Friend WithEvents Label166 As Controls.LabelNC
    Friend WithEvents Label127 As Controls.LabelNC
    Friend WithEvents Btn_OutlierColor As Controls.SplitButton
    Friend WithEvents Spin_OutlierTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_OutliersSev As Controls.CheckBoxNC
    Friend WithEvents PanelNC3 As Controls.PanelNC
    Friend WithEvents Spin_OutlierSizeSev As Controls.SpinBoxNC
    Friend WithEvents Label5 As Controls.LabelNC
    Friend WithEvents Label6 As Controls.LabelNC
    Friend WithEvents BtnOutlierColorSev As Controls.SplitButton
    Friend WithEvents SpinOutlierTransparencySev As Controls.SpinBoxNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents SpinMarginBetween As Controls.SpinBoxNC
    Friend WithEvents Label11 As Controls.LabelNC
    Friend WithEvents PanelNC10 As Controls.PanelNC
    Friend WithEvents Label12 As Controls.LabelNC
    Friend WithEvents HeadingUnderline2 As Controls.HeadingUnderline
    Friend WithEvents PanelNC11 As Controls.PanelNC
    Friend WithEvents PanelNC12 As Controls.PanelNC
    Friend WithEvents BtnPlotFill As Controls.SplitButton
    Friend WithEvents Label13 As Controls.LabelNC
    Friend WithEvents SpinPlotFillTransparency As Controls.SpinBoxNC
    Friend WithEvents CheckPlotFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC13 As Controls.PanelNC
    Friend WithEvents BtnPlotFrame As Controls.SplitButton
    Friend WithEvents CheckPlotFrame As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline4 As Controls.HeadingUnderline
    Friend WithEvents PanelNC14 As Controls.PanelNC
    Friend WithEvents DropDownPosition As Controls.ComboBoxNC
    Friend WithEvents Label14 As Controls.LabelNC
    ''' <summary>
    ''' These four CheckBoxNC fields are named to match the fence, median, box fill and box frame
    ''' settings, one each.
    ''' </summary>
    Friend WithEvents CheckUseGroupFillFence As Controls.CheckBoxNC
    Friend WithEvents CheckUseGroupFillMedian As Controls.CheckBoxNC
    Friend WithEvents CheckUseGroupFill As Controls.CheckBoxNC
    Friend WithEvents CheckUseGroupFillFrame As Controls.CheckBoxNC
    Friend WithEvents DropDownGroupType As Controls.ComboBoxNC
    Friend WithEvents Label8 As Controls.LabelNC
    Friend WithEvents PanelBlueBorder3 As Controls.PanelBlueBorder
    ''' <summary>
    ''' Unlike the other fields, these two use the stock Windows Forms RichTextBox and
    ''' SplitContainer types.
    ''' </summary>
    Friend WithEvents RichTextBoxNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelNC16 As Controls.PanelNC
    Friend WithEvents PanelNC15 As Controls.PanelNC
    Friend WithEvents PanelNC17 As Controls.PanelNC

    ''' <summary>
    ''' Starts False for each new instance; nothing shown in this declaration part sets it.
    ''' </summary>
    Private _isInitialized As Boolean = False

    ' Properties
    Friend Cancelled As Boolean = True
    ''' <summary>
    ''' FormTitle, PlotType and StateIndex are plain Friend fields with no initializer, so they hold
    ''' Nothing, the enum's zero value and 0 until other code in the assembly assigns them.
    ''' </summary>
    Friend FormTitle As String
    Friend PlotType As Charting.Charting2.BorderBoxPlotType
    Friend StateIndex As Integer

    ''' <summary>
    ''' Both snapshot fields are typed with structures nested in Charting.Charting2 and are left
    ''' unassigned here.
    ''' </summary>
    Friend FillSnapshot As Charting.Charting2.FillStructure
    Friend LineGroupSnapshot As Charting.Charting2.LineGroupsStructure

    ''' <summary>
    ''' Defaults to 0 until assigned.
    ''' </summary>
    Friend OutColorValue As Integer

    ''' <summary>
    ''' _precision is the only one of these private fields with an explicit default, 2; the rest
    ''' start at 0 or at the type's default.
    ''' </summary>
    Private _symbolGroups As Charting.Charting2.SymbolGroupsStructure
    Private _ghostStage As Integer
    Private _precision As Integer = 2
    Private _offset As Integer
    Private _splitterDistance As Integer

    ''' <summary>
    ''' The call must come first, because every WithEvents control field above is Nothing until
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization and managed objects are
            ' not touched; the Nothing check covers a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base Form.Dispose releases the window handle and the child controls, so this
            ' call must run on every path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
