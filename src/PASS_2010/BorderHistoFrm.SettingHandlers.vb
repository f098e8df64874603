' Connects the settings panel of this border histogram form to the BorderHistoSettings values and
' saves them after each edit. Each handler finds the sending control by comparing names in a
' Select Case, writes the new value into BorderHistoSettings directly or through PlotHelpers, and
' then calls PersistSettings. The Bind methods attach the handlers only while _isInitializing is
' False and then load the stored values into the controls. The handlers work only while
' _isInitializing is True, so user edits are saved only after the flag is set.
Imports Charting
Imports Charting.Charting2
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class BorderHistoFrm
    Inherits System.Windows.Forms.Form

    'Passed variables

	'Local variables

	Private Sub OnDisplayOptionChecked(ByVal sender As Object, ByVal e As EventArgs)

		' During a Bind call the flag is False, so setting Checked there raises this handler but
		' it returns at once and saves nothing.
		If Not _isInitializing Then Exit Sub
		Dim ControlName As String
		ControlName = CType(sender, CheckBox).Name

		' A sender whose name matches no case changes no setting, but PersistSettings still runs.
		Select Case ControlName
			Case CheckBoxNc3.Name
				Call PlotHelpers.SetPanelEnabled(CheckBoxNc3, PanelNc6, BorderHistoSettings.ShowPlotFill)

			Case CheckBoxNc4.Name
				Call PlotHelpers.SetPanelEnabled(CheckBoxNc4, PanelNc7, BorderHistoSettings.ShowPlotFrame)

			Case CheckBoxNc1.Name
				Call PlotHelpers.SetPanelEnabled(CheckBoxNc1, PanelNc9, BorderHistoSettings.ShowHistoFill)

			Case CheckBoxNc2.Name
				Call PlotHelpers.SetPanelEnabled(CheckBoxNc2, PanelNc5, BorderHistoSettings.ShowHistoFrame)

				'-------------------------------------------------------------

			Case CheckBoxNc5.Name
				' This box works in reverse: checking it disables PanelNc10.
				' BindCheckBoxToPanelInverted sets up the matching start state.
				Call PlotHelpers.SetPanelDisabledOnCheck(CheckBoxNc5, PanelNc10, BorderHistoSettings.FillColorSource)

			Case LineColorCheckBox.Name
				Call PlotHelpers.SetValueFromCheck(LineColorCheckBox, BorderHistoSettings.LineColorSource)

			Case FrameBaseCheckBox.Name
				Call PlotHelpers.SetValueFromCheck(FrameBaseCheckBox, BorderHistoSettings.ShowFrameBaseOnly)

		End Select
		Call PersistSettings()
	End Sub

	Private Sub OnMarginValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		' Gated the same way as the check box handler, so values loaded during binding are not
		' written back.
		If Not _isInitializing Then Exit Sub
		Dim ControlName As String
		ControlName = CType(sender, NumericUpDown).Name

		Select Case ControlName
			Case SpinBoxNc4.Name
				' CInt on the Decimal value uses banker's rounding, so 2.5 is stored as 2 and 3.5
				' as 4.
				BorderHistoSettings.Width = CInt(SpinBoxNc4.Value)
			Case SpinBoxNc2.Name
				BorderHistoSettings.MarginOutside = CInt(SpinBoxNc2.Value)
			Case SpinBoxNc1.Name
				BorderHistoSettings.MarginInside = CInt(SpinBoxNc1.Value)

			Case SpinBoxNc5.Name
				BorderHistoSettings.HistoFillTransparency = CInt(SpinBoxNc5.Value)
			Case SpinBoxNc3.Name
				BorderHistoSettings.PlotFillTransparency = CInt(SpinBoxNc3.Value)
		End Select
		Call PersistSettings()
	End Sub

	''' <summary>
	''' Not gated by _isInitializing, and it saves nothing; it only sets up the dropdown of the
	''' sending button before it opens.
	''' </summary>
	Private Sub OnGetWindowReady(ByVal sender As Object, ByVal e As EventArgs)
		Dim ClickedButton As SplitButton
		Dim ControlName As String

		ClickedButton = CType(sender, SplitButton)
		ControlName = ClickedButton.Name

		Select Case ControlName
			Case SplitButton4.Name
				Call PlotHelpers.ConfigureButtonColors(SplitButton4)

			Case SplitButton2.Name
				Call PlotHelpers.ConfigureButtonColors(SplitButton2)

			Case SplitButton1.Name
				' Both line style buttons get mode 0. The fill buttons, SplitButton4 and
				' SplitButton2, get colour setup instead.
				Call PlotHelpers.ConfigureButtonMode(0, SplitButton1)

			Case SplitButton3.Name
				Call PlotHelpers.ConfigureButtonMode(0, SplitButton3)
		End Select

	End Sub

	Private Sub OnFillButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
		Dim ClickedButton As SplitButton
		Dim ControlName As String
		Dim CountButton As Integer


		ClickedButton = CType(sender, SplitButton)
		' The index is shifted up by one for the helpers: a selected index of 0 gives 1, and no
		' selection (-1) gives 0. The Bind methods also draw with 0.
		CountButton = ClickedButton.SelectedIndex + 1
		ControlName = ClickedButton.Name

		Select Case ControlName
			Case SplitButton4.Name
				Call PlotHelpers.SetSplitButtonFill(1, CountButton, SplitButton4, BorderHistoSettings.HistoFill)

			Case SplitButton2.Name
				Call PlotHelpers.SetSplitButtonFill(1, CountButton, SplitButton2, BorderHistoSettings.PlotFill)

			Case SplitButton1.Name
				Call PlotHelpers.DrawLineStyleButton(CountButton, SplitButton1, BorderHistoSettings.HistoFrame)

			Case SplitButton3.Name
				Call PlotHelpers.DrawLineStyleButton(CountButton, SplitButton3, BorderHistoSettings.PlotFrame)
		End Select

   		Call PersistSettings()
	End Sub

	Private Sub OnCustomFillButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
		Dim ClickedButton As SplitButton
		Dim ControlName As String

		ClickedButton = CType(sender, SplitButton)
		ControlName = ClickedButton.Name
		Select Case ControlName
			Case SplitButton4.Name
				' _fillSelection records which button opened the editor: 0 for SplitButton4, 1 for
				' SplitButton2, 2 for SplitButton1 and 3 for SplitButton3.
				_fillSelection = 0
				Call PlotHelpers.EditFill(SplitButton4, BorderHistoSettings.HistoFill, _defaultMargin)

			Case SplitButton2.Name
				_fillSelection = 1
				Call PlotHelpers.EditFill(SplitButton2, BorderHistoSettings.PlotFill, _defaultMargin)

			Case SplitButton1.Name
				_fillSelection = 2
				' The line style editors also receive the matching AddEnds setting and the shared
				' _symbolGroups, which the fill editors do not need.
				Call PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(12358),
					   SplitButton1, BorderHistoSettings.HistoFrame, BorderHistoSettings.HistoFrameAddEnds, _symbolGroups, _defaultMargin)

			Case SplitButton3.Name
				_fillSelection = 3
				Call PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(10225),
					   SplitButton3, BorderHistoSettings.PlotFrame, BorderHistoSettings.PlotFrameAddEnds, _symbolGroups, _defaultMargin)

		End Select
		Call PersistSettings()
	End Sub

	Private Sub OnSplitContainerLoaded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
		' Runs on every form resize and reapplies the collapsed state from the last stored
		' splitter distance.
		Call AppHelpers.SetSplitPanelCollapsed(_lastSplitterDistance, LayoutSplitter)
	End Sub

	Private Sub OnSplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles LayoutSplitter.SplitterMoved
		If Not _isInitializing Then Exit Sub
		' Clamps before storing. For example, with a maximum of 300, a drag to 350 is set back to
		' 300, and 300 is kept in _lastSplitterDistance.
		If LayoutSplitter.SplitterDistance > _maxSplitterDistance Then LayoutSplitter.SplitterDistance = _maxSplitterDistance
		_lastSplitterDistance = LayoutSplitter.SplitterDistance
		Call AppHelpers.SetSplitPanelCollapsed(_lastSplitterDistance, LayoutSplitter)
	End Sub

	''' <summary>The prefix of the sub-form help topics; no topic file names one, so it is empty, as the other border forms' topics are.</summary>
	Private Const HelpSubFrmPrefix As String = ""

	''' <summary>
	''' Runs when the form's help button is clicked. e.Cancel is left unset, so WinForms still goes
	''' on with its default help handling after ApplyLabelTemplate.
	''' </summary>
	Private Sub OnClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
		Call LabelFormatter.ApplyLabelTemplate(HelpSubFrmPrefix & "710", 0)
	End Sub

	' ----------------------------------------------------------------------------------------------
	'  This section contains private procedures used in the above module.
	' ----------------------------------------------------------------------------------------------

	Private Sub BindFillButton(ByRef BClicked As SplitButton, ByRef FS As FillStructure)

		' Handlers are attached only while _isInitializing is False, so a later rebind with the
		' flag True refreshes the button without adding duplicate subscriptions.
		If Not _isInitializing Then
			AddHandler BClicked.ButtonClicked, AddressOf OnFillButtonClicked
			AddHandler BClicked.CustomButtonClicked, AddressOf OnCustomFillButtonClicked
			AddHandler BClicked.GetWindowReady, AddressOf OnGetWindowReady
		End If

		' Draws the button with count 0, the same value a click passes when nothing is selected.
		Call PlotHelpers.SetSplitButtonFill(1, 0, BClicked, FS)

	End Sub

	Private Sub BindLineButton(ByRef BClicked As SplitButton, ByRef LG As LineGroupsStructure)

		If Not _isInitializing Then
			AddHandler BClicked.GetWindowReady, AddressOf OnGetWindowReady
			AddHandler BClicked.ButtonClicked, AddressOf OnFillButtonClicked
			AddHandler BClicked.CustomButtonClicked, AddressOf OnCustomFillButtonClicked
		End If

		' Like BindFillButton, but the button is drawn from a line group, the same helper that
		' clicks on SplitButton1 and SplitButton3 use.
		Call PlotHelpers.DrawLineStyleButton(0, BClicked, LG)

	End Sub

	Private Sub BindSplitButton(ByRef BClicked As SplitButton, ByRef ButtonSelected As Integer)

		If Not _isInitializing Then
			AddHandler BClicked.ButtonClicked, AddressOf OnFillButtonClicked
			AddHandler BClicked.CustomButtonClicked, AddressOf OnCustomFillButtonClicked
			AddHandler BClicked.GetWindowReady, AddressOf OnGetWindowReady

		End If

		' Draws a pattern button from ButtonSelected. The value is only read here, even though it
		' is passed ByRef.
		Call PlotHelpers.DrawButtonPattern(0, BClicked, ButtonSelected)

	End Sub

	Private Sub BindCheckBox(ByRef CB As CheckBox, ByRef ShowCheck As Integer)

		If Not _isInitializing Then AddHandler CB.CheckedChanged, AddressOf OnDisplayOptionChecked

		' Any nonzero value, for example 1 or -1, checks the box.
		If ShowCheck = 0 Then
			CB.Checked = False
		Else
			CB.Checked = True
		End If

	End Sub

	Private Sub BindCheckBoxToPanelInverted(ByRef SubCb As CheckBox, ByRef SubPanel As Panel, ByRef ShowCheck As Integer)

		If Not _isInitializing Then AddHandler SubCb.CheckedChanged, AddressOf OnDisplayOptionChecked

		' Reverse of BindCheckBoxToPanel: the panel is enabled only when the box is unchecked.
		If ShowCheck = 0 Then
			SubPanel.Enabled = True
			SubCb.Checked = False
		Else
			SubPanel.Enabled = False
			SubCb.Checked = True
		End If

	End Sub

	Private Sub BindCheckBoxToPanel(ByRef SubCb As CheckBox, ByRef SubPanel As Panel, ByRef ShowCheck As Integer)

		If Not _isInitializing Then AddHandler SubCb.CheckedChanged, AddressOf OnDisplayOptionChecked

		' The panel follows the box: a stored 0 leaves both off, and any other value turns both
		' on.
		If ShowCheck = 0 Then
			SubPanel.Enabled = False
			SubCb.Checked = False
		Else
			SubPanel.Enabled = True
			SubCb.Checked = True
		End If

	End Sub

    Private Sub BindComboBox(ByRef Cm As ComboBoxNC, ByVal cmData As String, ByVal index As Integer)
        ' Items are loaded only on the binding pass. On a rebind with the flag True, the index
        ' must fit the items already loaded.
        If Not _isInitializing Then
            AddHandler Cm.SelectedIndexChanged, AddressOf OnComboSelectionChanged
            Call AppHelpers.LoadComboFromKey(Cm, cmData)
        End If
        ' A value of -1 clears the selection. Any other index outside the items makes WinForms
        ' throw ArgumentOutOfRangeException.
        CType(Cm, System.Windows.Forms.ComboBox).SelectedIndex = index
    End Sub

	Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs)
		' Saves without checking _isInitializing, unlike the other change handlers.
		Call PersistSettings()
	End Sub

End Class
End Namespace
