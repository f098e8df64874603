' A Windows Forms dialog for odds-ratio and proportion calculations, laid out on two tab pages of
' text boxes, labels, radio buttons and reset buttons. Numeric working values, mode flags and the
' selected calculation and column modes are held in private fields alongside the controls. The
' constructor builds the controls, then leaves placement to the caller by switching to manual
' positioning. Dispose releases the designer's component container before the base form cleanup,
' and IsOpen reports the form's visibility.
Imports Controls
Imports Controls.Globals
Imports Controls.LanguageSupport
Namespace PASS_2010
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class OddsRatioFrm
   Inherits Form

   'Required by the Windows Form Designer
   Private _components As System.ComponentModel.IContainer

   ''' <summary>
   ''' Each control is declared WithEvents so that event handlers can bind to it with Handles
   ''' clauses.
   ''' </summary>
   Friend WithEvents PanelFormBack1 As PanelFormBack
   Friend WithEvents PanelNC1 As PanelNC
   Friend WithEvents Btn_Close As ButtonNC
   Friend WithEvents PanelBlueBorder1 As PanelBlueBorder
   Friend WithEvents PanelNC5 As PanelNC
   Friend WithEvents PanelNC6 As PanelNC
   ''' <summary>
   ''' The tab control holds the two pages, TabPage1 and TabPage2, which group the two sets of
   ''' inputs and outputs.
   ''' </summary>
   Friend WithEvents TabControlNC1 As TabControlNC
   Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
   Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
   Friend WithEvents Panel_SolveFor As PanelHeadingUnderlineTop
   Friend WithEvents LabelNC6 As LabelNC
   Friend WithEvents LabelNC5 As LabelNC
   Friend WithEvents TB_OROutput As TextBoxNC
   Friend WithEvents TB_ORInput2 As TextBoxNC
   Friend WithEvents TB_ORInput1 As TextBoxNC
   ''' <summary>
   ''' These three radio buttons sit with the odds-ratio text boxes and choose among the quantities
   ''' named RB_OddsRatio, RB_P1 and RB_P2.
   ''' </summary>
   Friend WithEvents RB_P2 As RadioButtonNC
   Friend WithEvents RB_P1 As RadioButtonNC
   Friend WithEvents RB_OddsRatio As RadioButtonNC
   Friend WithEvents TB_OROdds2 As TextBoxNC
   Friend WithEvents TB_OROdds1 As TextBoxNC
   Friend WithEvents Label_ORInput2 As LabelNC
   Friend WithEvents Label_ORInput1 As LabelNC
   Friend WithEvents Label_OROutput As LabelNC
   Friend WithEvents PanelBlueBorder5 As PanelBlueBorder
   Friend WithEvents PanelNC4 As PanelNC
   Friend WithEvents PanelBlueBorder4 As PanelBlueBorder
   Friend WithEvents PanelNC3 As PanelNC
   Friend WithEvents PanelHeadingUnderlineTop1 As PanelHeadingUnderlineTop
   Friend WithEvents PanelBlueBorder2 As PanelBlueBorder
   Friend WithEvents PanelNC2 As PanelNC
   Friend WithEvents PanelHeadingUnderlineTop2 As PanelHeadingUnderlineTop
   Friend WithEvents PanelNC10 As PanelNC
   Friend WithEvents PanelNC7 As PanelNC
   Friend WithEvents PanelBlueBorder6 As PanelBlueBorder
   Friend WithEvents PanelNC8 As PanelNC
   Friend WithEvents PanelHeadingUnderlineTop3 As PanelHeadingUnderlineTop
   Friend WithEvents Label_PropOutput1 As LabelNC
   Friend WithEvents TB_PropOutput3 As TextBoxNC
   Friend WithEvents Label_PropOutput2 As LabelNC
   Friend WithEvents Label_PropOutput3 As LabelNC
   Friend WithEvents TB_PropOutput2 As TextBoxNC
   Friend WithEvents TB_PropOutput1 As TextBoxNC
   Friend WithEvents PanelHeadingUnderlineTop4 As PanelHeadingUnderlineTop
   Friend WithEvents Label_PropInput2 As LabelNC
   Friend WithEvents Label_PropInput1 As LabelNC
   Friend WithEvents TB_PropInput1 As TextBoxNC
   Friend WithEvents TB_PropInput2 As TextBoxNC
   Friend WithEvents PanelHeadingUnderlineTop5 As PanelHeadingUnderlineTop
   Friend WithEvents RB_P2ROLn As RadioButtonNC
   Friend WithEvents RB_DROLn As RadioButtonNC
   Friend WithEvents RB_P1ROLn As RadioButtonNC
   Friend WithEvents TB_PropOutput4 As TextBoxNC
   Friend WithEvents Label_PropOutput4 As LabelNC
   Friend WithEvents RB_P1DRO As RadioButtonNC
   Friend WithEvents RB_P2DRO As RadioButtonNC
   Friend WithEvents RB_P1DRLn As RadioButtonNC
   Friend WithEvents RB_P2DRLn As RadioButtonNC
   Friend WithEvents RB_P1DOLn As RadioButtonNC
   Friend WithEvents RB_P2DOLn As RadioButtonNC
   Friend WithEvents Btn_ORReset As ButtonNC
   Friend WithEvents Btn_PropReset As ButtonNC
   Friend WithEvents Panel_Back As PanelNC
   Friend WithEvents Panel_Resize As PanelNC
   Friend WithEvents Panel_Help As PanelNC
   Friend WithEvents Btn_AddtoFav As ButtonOrange
   Friend WithEvents Btn_PDF As ButtonOrange
   Friend WithEvents Btn_Help As ButtonOrange
   Friend WithEvents ToolTipNC1 As ToolTipNC

   ''' <summary>
   ''' These Double fields start at 0 until assigned.
   ''' </summary>
   Dim _firstWeight As Double
   Dim _orInput2Value As Double
   Dim _oddsRatio As Double
   Dim _oddsOne As Double
   Dim _oddsTwo As Double
   Dim _propOutputValue1 As Double
   Dim _propOutputValue2 As Double
   Dim _propOutputValue3 As Double
   Dim _propOutputValue4 As Double
   Dim _oddsRatioValue As Double
   Dim _proportionValue As Double

   ''' <summary>
   ''' The Boolean flags start as False and the two Integer fields start at 0.
   ''' </summary>
   Dim _isOrMode As Boolean
   Dim _isPropMode As Boolean
   Dim _selectedIndex As Integer
   Dim _currentTab As Integer

   ''' <summary>
   ''' The calculation mode and column pairing begin at the first member of each enumeration.
   ''' </summary>
   Dim _calcMode As ViewMode2 = ViewMode2.Option0
   Dim _columnPair As AnalysisMode = AnalysisMode.Column0
   ''' <summary>
   ''' The number format is read once per instance from a resource id. In VB it is set before the
   ''' constructor body runs, so it is ready before InitializeComponent is called.
   ''' </summary>
   Dim _numberFormat As String = Charting.StringTable5.GetResourceId(84230)

   ''' <summary>
   ''' IsReady starts False; it is Friend, so other code in the assembly can read and set it.
   ''' </summary>
   Friend IsReady As Boolean


   Public Sub New()
      'This call is required by the designer.
      InitializeComponent()

      ' Because this is set after InitializeComponent, it overrides any designer setting, and the
      ' form opens at its Location rather than at a Windows-chosen position.
      StartPosition = FormStartPosition.Manual
   End Sub

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try
         ' _components is disposed only on an explicit Dispose call, and only if the designer
         ' created a container.
         If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
         End If
      Finally
         ' Placing this in Finally ensures the base form still releases its handle and child
         ' controls even if disposing the container throws.
         MyBase.Dispose(disposing)
      End Try
   End Sub

    ''' <summary>True while the form is shown; CloseAllWindows closes the open tool forms.</summary>
    Friend ReadOnly Property IsOpen As Boolean
        Get
            ' A form that is hidden but not disposed counts as not open here.
            Return Me.Visible
        End Get
    End Property
End Class
End Namespace
