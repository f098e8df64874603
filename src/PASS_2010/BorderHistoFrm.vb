' Declares the controls and state of a Windows form for histogram border settings: check boxes,
' spin boxes, split buttons, combo boxes and a notes box, plus Friend fields holding the chosen
' fill, line groups, bar count, title and transparency. The constructor calls the designer's
' InitializeComponent, and Dispose releases the component container before the base form cleans
' up.
Imports Controls

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class BorderHistoFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' makes each control reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents PanelFormBack1 As PanelFormBack
    Friend WithEvents Check_HistoFill As CheckBoxNC
    Friend WithEvents Spin_MarginInside As SpinBoxNC
    Friend WithEvents Spin_MarginOutside As SpinBoxNC
    Friend WithEvents Btn_HistoFrame As SplitButton
    Friend WithEvents Check_HistoFrame As CheckBoxNC
    Friend WithEvents Btn_PlotFill As SplitButton
    Friend WithEvents Spin_PlotFillTransparency As SpinBoxNC
    Friend WithEvents Check_PlotFill As CheckBoxNC
    Friend WithEvents Btn_PlotFrame As SplitButton
    Friend WithEvents Check_PlotFrame As CheckBoxNC
    Friend WithEvents Spin_BoxWidth As SpinBoxNC
    Friend WithEvents OkBtn As ButtonNC
    Friend WithEvents Combo_NumBars As ComboBoxNC
    Friend WithEvents Btn_HistoFill As SplitButton
    Friend WithEvents Spin_HistoFillTransparency As SpinBoxNC
    Friend WithEvents DropDown_HistoType As ComboBoxNC
    Friend WithEvents DropDown_Faces As ComboBoxNC
    Friend WithEvents DropDown_Position As ComboBoxNC
    Friend WithEvents Check_UseGroupFill As CheckBoxNC
    Friend WithEvents Label7 As LabelNC
    Friend WithEvents Check_UseGroupOutline As CheckBoxNC
    Friend WithEvents Check_ShowBaseOnly As CheckBoxNC
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents PanelBlueBorder3 As PanelBlueBorder
    Friend WithEvents PanelNC17 As PanelNC
    Friend WithEvents RichTextBox_Notes As RichTextBox

    Private _isInitializing As Boolean = False
    ''' <summary>
    ''' Starts True, so the form counts as cancelled unless other code sets this False; being
    ''' Friend, callers can read it after the form closes.
    ''' </summary>
    Friend _cancelled As Boolean = True
    Friend _histogramTitle As String
    Friend BorderHistoSettings As Charting2.BorderHistoType
    Friend _numBars As Integer

    Friend _fillSettings As Charting2.FillStructure
    Friend _lineGroups As Charting2.LineGroupsStructure

    Friend _fillTransparency As Integer
    Private _symbolGroups As Charting2.SymbolGroupsStructure
    Private _fillSelection As Integer

    Private _defaultMargin As Integer = 5
    Private _lastSplitterDistance As Integer
    Private _maxSplitterDistance As Integer

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' Owned components are released only on an explicit Dispose call, since disposing is
            ' False during finalization.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
