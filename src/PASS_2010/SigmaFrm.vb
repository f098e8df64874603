' Declares the controls of a Windows Forms dialog and reports whether the form is visible. The
' controls are tab pages, nested bordered and headed panels, labels, two radio buttons, and text
' boxes for SD, N and SE values.
Option Strict Off
Option Explicit On
Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Each field is declared WithEvents, so a method in this class can attach to a control's
	''' events with a Handles clause. Friend scope lets other code in the same assembly reach the
	''' controls directly.
	''' </summary>
	Friend WithEvents labelNC2 As Global.Controls.LabelNC
	Friend WithEvents panelBlueBorder6 As Global.Controls.PanelBlueBorder
	Friend WithEvents panelNC11 As Global.Controls.PanelNC
	Friend WithEvents panelBlueBorder5 As Global.Controls.PanelBlueBorder
	Friend WithEvents panelNC3 As Global.Controls.PanelNC
	Friend WithEvents panelDataOutput As Global.Controls.PanelHeadingUnderlineTop
	Friend WithEvents panelNC14 As Global.Controls.PanelNC
	Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents tabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents tabPage6 As System.Windows.Forms.TabPage
	Friend WithEvents tabPage7 As System.Windows.Forms.TabPage
	Friend WithEvents labelDataOutputSD As Global.Controls.LabelNC
	Friend WithEvents tbDataOutputSD As Global.Controls.TextBoxNC
	Friend WithEvents panelBlueBorder2 As Global.Controls.PanelBlueBorder
	Friend WithEvents panelNC4 As Global.Controls.PanelNC
	Friend WithEvents panelSolveFor As Global.Controls.PanelHeadingUnderlineTop
	''' <summary>
	''' WinForms makes radio buttons mutually exclusive only among siblings of the same parent
	''' container. These two toggle each other only if they are placed in one container.
	''' </summary>
	Friend WithEvents rbDataPopSD As Global.Controls.RadioButtonNC
	Friend WithEvents rbDataSampleSD As Global.Controls.RadioButtonNC
	Friend WithEvents panelNC10 As Global.Controls.PanelNC
	Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents panelBlueBorder7 As Global.Controls.PanelBlueBorder
	Friend WithEvents panelNC2 As Global.Controls.PanelNC
	Friend WithEvents panelHeadingUnderlineTop1 As Global.Controls.PanelHeadingUnderlineTop
	Friend WithEvents labelNC3 As Global.Controls.LabelNC
	Friend WithEvents tbSEOutputSD As Global.Controls.TextBoxNC
	Friend WithEvents panelNC12 As Global.Controls.PanelNC
	Friend WithEvents panelBlueBorder8 As Global.Controls.PanelBlueBorder
	Friend WithEvents panelNC13 As Global.Controls.PanelNC
	Friend WithEvents panelHeadingUnderlineTop2 As Global.Controls.PanelHeadingUnderlineTop
	Friend WithEvents panelNC18 As Global.Controls.PanelNC
	Friend WithEvents panelBlueBorder10 As Global.Controls.PanelBlueBorder
	Friend WithEvents panelNC19 As Global.Controls.PanelNC
	Friend WithEvents panelHeadingUnderlineTop3 As Global.Controls.PanelHeadingUnderlineTop
	Friend WithEvents labelNC4 As Global.Controls.LabelNC
	Friend WithEvents labelNC1 As Global.Controls.LabelNC
	Friend WithEvents tbSEInputN As Global.Controls.TextBoxNC
	Friend WithEvents labelORInput2 As Global.Controls.LabelNC
	Friend WithEvents tbSEInputSE As Global.Controls.TextBoxNC
	Friend WithEvents panelBlueBorder9 As Global.Controls.PanelBlueBorder
#End Region 
	''' <summary>True while the form is shown; CloseAllWindows closes the open tool forms.</summary>
	Friend ReadOnly Property IsOpen As Boolean
		Get
			' Visible turns False after Hide as well as after Close. A hidden form that still
			' exists therefore reports IsOpen as False, and it reports True again once it is
			' shown.
			Return Me.Visible
		End Get
	End Property
End Class
End Namespace
