' Declares a Windows Forms form whose fields hold its buttons, text boxes, panels, headings, a
' notes rich text box and a tooltip, along with private flags and counters for its state. The
' WithEvents fields let event handlers attach to these controls through Handles clauses. The
' constructor builds the controls through InitializeComponent before it sets the start position.
' Dispose releases the component container before the base form, and IsOpen reports whether the
' form is currently shown.
Imports Controls

Namespace PASS_2010
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public NotInheritable Class SurviveFrm
        Inherits System.Windows.Forms.Form

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Because these fields are WithEvents, assigning a new control to one of them detaches its
        ''' handlers from the old control and attaches them to the new one.
        ''' </summary>
        Friend WithEvents Btn_Close As Controls.ButtonNC
        Friend WithEvents TB_T0 As Controls.TextBoxNC
        Friend WithEvents TB_HR1 As Controls.TextBoxNC
        Friend WithEvents TB_MR2 As Controls.TextBoxNC
        Friend WithEvents TB_MR1 As Controls.TextBoxNC
        Friend WithEvents TB_HR2 As Controls.TextBoxNC
        Friend WithEvents TB_S1 As Controls.TextBoxNC
        Friend WithEvents TB_S2 As Controls.TextBoxNC
        Friend WithEvents TB_h1 As Controls.TextBoxNC
        Friend WithEvents TB_h2 As Controls.TextBoxNC
        Friend WithEvents TB_M1 As Controls.TextBoxNC
        Friend WithEvents TB_M2 As Controls.TextBoxNC
        Friend WithEvents TB_T1 As Controls.TextBoxNC
        Friend WithEvents TB_T2 As Controls.TextBoxNC
        Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
        Friend WithEvents PanelBlueBorder2 As Controls.PanelBlueBorder
        Friend WithEvents PanelNC2 As Controls.PanelNC
        Friend WithEvents PanelHeadingUnderlineTop1 As Controls.PanelHeadingUnderlineTop
        Friend WithEvents LabelNC21 As Controls.LabelNC
        Friend WithEvents TB_SubRate As Controls.TextBoxNC
        Friend WithEvents LabelNC22 As Controls.LabelNC
        Friend WithEvents TB_MainRate As Controls.TextBoxNC
        Friend WithEvents LabelNC23 As Controls.LabelNC
        Friend WithEvents TB_SubProp As Controls.TextBoxNC
        Friend WithEvents LabelNC26 As Controls.LabelNC
        Friend WithEvents LabelNC27 As Controls.LabelNC
        Friend WithEvents TB_MainProp As Controls.TextBoxNC
        Friend WithEvents TB_SubUnits As Controls.TextBoxNC
        Friend WithEvents PanelNC3 As Controls.PanelNC
        Friend WithEvents PanelBlueBorder4 As Controls.PanelBlueBorder
        Friend WithEvents PanelNC4 As Controls.PanelNC
        Friend WithEvents PanelHeadingUnderlineTop2 As Controls.PanelHeadingUnderlineTop
        Friend WithEvents LabelNC28 As Controls.LabelNC
        Friend WithEvents HeadingLine3 As Controls.HeadingLine
        Friend WithEvents HeadingLine2 As Controls.HeadingLine
        Friend WithEvents HeadingLine1 As Controls.HeadingLine
        Friend WithEvents PanelNC7 As Controls.PanelNC
        Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
        Friend WithEvents Panel_Help As Controls.PanelNC
        Friend WithEvents Btn_AddtoFav As Controls.ButtonOrange
        Friend WithEvents Btn_PDF As Controls.ButtonOrange
        Friend WithEvents Btn_Help As Controls.ButtonOrange
        Friend WithEvents ToolTipNC1 As Controls.ToolTipNC
        Friend WithEvents Btn_ResetRatesProps As Controls.ButtonNC
        Friend WithEvents Btn_ResetSurvivalParms As Controls.ButtonNC

        ''' <summary>
        ''' The Boolean and Integer fields start as False and zero until set; only _isCalculated is
        ''' Friend, so other code in the assembly can read or set it.
        ''' </summary>
        Private _suppressUpdates As Boolean
        Private _isRefreshing As Boolean
        Private _activeTabIndex As Integer
        Private _minSplitDistance As Integer
        Private _propertyIndex As Integer
        ''' <summary>
        ''' A bound of 0 makes this a one-element array rather than an empty one.
        ''' </summary>
        Private _textBoxes(0) As System.Windows.Forms.TextBox
        Private _state As SurvFrmType
        Private _isDirty As Boolean
        Friend _isCalculated As Boolean

#Region " Windows Forms Designer code "

        ''' <summary>
        ''' The start position is set to Manual after InitializeComponent, so it overrides any value
        ''' the designer assigned; the form then opens at its Location instead of being centered.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        End Sub

#End Region

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The Finally block ensures the base form is disposed even if releasing the container
            ' throws.
            Try
                ' The container is released only on an explicit Dispose call; when disposing is
                ' False, the managed components are left alone.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        ''' <summary>True while the form is shown; CloseAllWindows closes the open tool forms.</summary>
    Friend ReadOnly Property IsOpen As Boolean
        Get
            ' A form that is hidden but not yet disposed reports False here.
            Return Me.Visible
        End Get
    End Property
End Class
End Namespace
