' Handles the plot-specific controls of the box-plot settings form: split buttons for fills, line
' styles and point colors, check boxes that enable option panels, and the splitter. The Initialize
' methods attach the event handlers only while _isInitialized is false, then draw each button or
' set each box from a stored value. Later clicks reach SetPopupBoxFrame for a plain pick or
' CustomSetPopupBoxFrame for the custom editor. Both handlers find the control by comparing the
' sender's Name with each known button, pass the matching PlotType to a PlotHelpers routine, and
' finish with SaveState so each change is stored.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports TXTextControl
Imports Controls
Imports Charting


Namespace PASS_2010
Partial Public NotInheritable Class BorderBoxFrm
	Inherits System.Windows.Forms.Form

#Region " Plot Specific Code "
	''' <summary>
	''' Applies the entry picked from a split button's drop-down list and redraws that button with
	''' the matching PlotHelpers routine.
	''' </summary>
	Private Sub SetPopupBoxFrame(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim PathObj As SplitButton
		Dim Selected As Integer
		Dim Name As String

		PathObj = DirectCast(sender, SplitButton)
		' The helpers take a 1-based choice, so the first list entry (SelectedIndex 0) arrives as
		' 1; the Initialize methods pass 0 instead.
		Selected = PathObj.SelectedIndex + 1
		Name = PathObj.Name

		' Dispatch is by Name, so a sender whose name matches none of these buttons changes
		' nothing but is still saved below.
		If Name = SplitButton1.Name Then

			PlotHelpers.SetSplitButtonFill(1, Selected, SplitButton1, PlotType.BoxFill)

		ElseIf Name = SplitButton2.Name Then

			PlotHelpers.DrawLineStyleButton(Selected, SplitButton2, PlotType.BoxFrame)

		ElseIf Name = SplitButton4.Name Then

			PlotHelpers.DrawLineStyleButton(Selected, SplitButton4, PlotType.Fence)

		ElseIf Name = SplitButton3.Name Then

			PlotHelpers.DrawLineStyleButton(Selected, SplitButton3, PlotType.Median)

		ElseIf Name = SplitButton5.Name Then

			PlotHelpers.DrawButtonPattern(Selected, SplitButton5, PlotType.OutColor)

		ElseIf Name = BtnOutlierColorSev.Name Then

			PlotHelpers.DrawButtonPattern(Selected, BtnOutlierColorSev, PlotType.OutColorSev)

		ElseIf Name = BtnPlotFill.Name Then

			PlotHelpers.SetSplitButtonFill(1, Selected, BtnPlotFill, PlotType.PlotFill)

		ElseIf Name = BtnPlotFrame.Name Then

			PlotHelpers.DrawLineStyleButton(Selected, BtnPlotFrame, PlotType.PlotFrame)

		End If


		' Runs for every sender, whether or not a branch matched.
		SaveState()

	End Sub
	''' <summary>
	''' Opens the custom editor (fill, line style or color) for the clicked button instead of
	''' applying a list entry.
	''' </summary>
	Private Sub CustomSetPopupBoxFrame(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim PathObj As SplitButton
		Dim Name As String

		PathObj = DirectCast(sender, SplitButton)
		Name = PathObj.Name

		If Name = SplitButton1.Name Then
			' _ghostStage records which button is being edited, from 0 to 7 in branch order,
			' before the helper is called.
			_ghostStage = 0

			PlotHelpers.EditFill(SplitButton1, PlotType.BoxFill, _precision)

		ElseIf Name = SplitButton2.Name Then
			_ghostStage = 1

			PlotHelpers.EditDefaultLineStyle("&H0 Points", SplitButton2, PlotType.BoxFrame, PlotType.BoxFrameAddEnds, _symbolGroups, _precision)

		ElseIf Name = SplitButton4.Name Then
			_ghostStage = 2

			PlotHelpers.EditDefaultLineStyle("&H1 Fence", SplitButton4, PlotType.Fence, PlotType.FenceAddEnds, _symbolGroups, _precision)

		ElseIf Name = SplitButton3.Name Then
			_ghostStage = 3

			PlotHelpers.EditDefaultLineStyle("&H2 Median", SplitButton3, PlotType.Median, PlotType.MedianAddEnds, _symbolGroups, _precision)

		ElseIf Name = SplitButton5.Name Then
			_ghostStage = 4

			PlotHelpers.ChooseColor(SplitButton5, PlotType.OutColor, _precision)

		ElseIf Name = BtnOutlierColorSev.Name Then
			_ghostStage = 5

			PlotHelpers.ChooseColor(BtnOutlierColorSev, PlotType.OutColorSev, _precision)

		ElseIf Name = BtnPlotFill.Name Then
			_ghostStage = 6

			PlotHelpers.EditFill(BtnPlotFill, PlotType.PlotFill, _precision)

		ElseIf Name = BtnPlotFrame.Name Then
			_ghostStage = 7

			PlotHelpers.EditDefaultLineStyle("&H0 Points", BtnPlotFrame, PlotType.PlotFrame, PlotType.PlotFrameAddEnds, _symbolGroups, _precision)

		End If

		SaveState()

	End Sub
	''' <summary>
	''' Shared setup for fill buttons: wires the three split-button events once, then draws the
	''' button from FlData with selection 0.
	''' </summary>
	Private Sub InitializeFillButton(ByRef Control As SplitButton, ByRef FlData As Charting2.FillStructure)
		If Not _isInitialized Then
			AddHandler Control.ButtonClicked, AddressOf SetPopupBoxFrame
			AddHandler Control.CustomButtonClicked, AddressOf CustomSetPopupBoxFrame
			AddHandler Control.GetWindowReady, AddressOf OnSplitButtonClick
		End If

		PlotHelpers.SetSplitButtonFill(1, 0, Control, FlData)
	End Sub
	''' <summary>
	''' Same pattern as InitializeFillButton for line-style buttons, drawn from LnData.
	''' </summary>
	Private Sub InitializeLineButton(ByRef XbtnLineData As SplitButton, ByRef LnData As Charting2.LineGroupsStructure)
		If Not _isInitialized Then
			AddHandler XbtnLineData.GetWindowReady, AddressOf OnSplitButtonClick
			AddHandler XbtnLineData.ButtonClicked, AddressOf SetPopupBoxFrame
			AddHandler XbtnLineData.CustomButtonClicked, AddressOf CustomSetPopupBoxFrame
		End If

		PlotHelpers.DrawLineStyleButton(0, XbtnLineData, LnData)
	End Sub
	Private Sub InitializeColorSourceCheckBox(ByRef Control As System.Windows.Forms.CheckBox, ByRef Panel As System.Windows.Forms.Panel, ByRef Value As Integer)
		If Not _isInitialized Then
			AddHandler Control.CheckedChanged, AddressOf OnShowOptionCheckChanged
		End If

		' This is the reverse of InitializeCheckBox: a zero value enables the panel and leaves the
		' box unchecked.
		If Value = 0 Then
			Panel.Enabled = True
			Control.Checked = False
		Else
			Panel.Enabled = False
			Control.Checked = True
		End If

	End Sub
	''' <summary>
	''' Same pattern for point-color buttons, drawn from the stored integer OutData.
	''' </summary>
	Private Sub InitializePointButton(ByRef XbtnOutsideColorData As SplitButton, ByRef OutData As Integer)
		If Not _isInitialized Then
			AddHandler XbtnOutsideColorData.ButtonClicked, AddressOf SetPopupBoxFrame
			AddHandler XbtnOutsideColorData.CustomButtonClicked, AddressOf CustomSetPopupBoxFrame
			AddHandler XbtnOutsideColorData.GetWindowReady, AddressOf OnSplitButtonClick
		End If

		PlotHelpers.DrawButtonPattern(0, XbtnOutsideColorData, OutData)
	End Sub
	''' <summary>
	''' A zero Value unchecks the box and disables both panels; any nonzero Value, negative
	''' included, checks it and enables them.
	''' </summary>
	Private Sub InitializeCheckBox(ByRef Control As System.Windows.Forms.CheckBox, ByRef Panel1 As System.Windows.Forms.Panel, ByRef Panel2 As System.Windows.Forms.Panel, ByRef Value As Integer)
		If Not _isInitialized Then
			AddHandler Control.CheckedChanged, AddressOf OnShowOptionCheckChanged
		End If

		If Value = 0 Then
			Panel1.Enabled = False
			Panel2.Enabled = False
			Control.Checked = False
		Else
			Panel1.Enabled = True
			Panel2.Enabled = True
			Control.Checked = True
		End If

	End Sub
	''' <summary>
	''' Single-panel form of the rule above.
	''' </summary>
	Private Sub InitializeCheckBox(ByRef Control As System.Windows.Forms.CheckBox, ByRef Panel As System.Windows.Forms.Panel, ByRef Value As Integer)
		If Not _isInitialized Then
			AddHandler Control.CheckedChanged, AddressOf OnShowOptionCheckChanged
		End If

		If Value = 0 Then
			Panel.Enabled = False
			Control.Checked = False
		Else
			Panel.Enabled = True
			Control.Checked = True
		End If

	End Sub
	''' <summary>
	''' Sets only the check state; no panel follows the box.
	''' </summary>
	Private Sub InitializeCheckBox(ByRef Control As System.Windows.Forms.CheckBox, ByRef Value As Integer)
		If Not _isInitialized Then
			AddHandler Control.CheckedChanged, AddressOf OnShowOptionCheckChanged
		End If

		If Value = 0 Then
			Control.Checked = False
		Else
			Control.Checked = True
		End If

	End Sub
#End Region

	''' <summary>
	''' Stores the form state on any check change, without reading the sender.
	''' </summary>
	Private Sub GeneralCheckChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)

		SaveState()

	End Sub
	Private Sub BorderBoxFrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		' Reapplies the stored splitter offset so a resize keeps the panel's collapsed or expanded
		' layout.
		AppHelpers.SetSplitPanelCollapsed(_offset, SplitContainer1)
	End Sub
	Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
		' Ignored until setup has finished, so moves made while the form is being built do not
		' overwrite _offset.
		If _isInitialized Then
			' Caps the splitter at _splitterDistance: with a cap of 200, a drag to 250 snaps back
			' to 200 and _offset becomes 200.
			If SplitContainer1.SplitterDistance > _splitterDistance Then
				SplitContainer1.SplitterDistance = _splitterDistance
			End If
			_offset = SplitContainer1.SplitterDistance

			AppHelpers.SetSplitPanelCollapsed(_offset, SplitContainer1)

		End If

	End Sub
	''' <summary>
	''' e.Cancel is left unchanged, so the form's normal help-button handling still runs after the
	''' call.
	''' </summary>
	Private Sub BorderBoxFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

		LabelFormatter.ApplyLabelTemplate("", 0)

	End Sub
End Class
End Namespace
