' Groups the form's labels, text boxes and type radio buttons into 1-based arrays, then refreshes
' the visible fields whenever the distribution type or the mode radio buttons change.
' InitializeComponent2 sets up these arrays and wires the change handlers. It then checks the
' button for AppGlobals.ProbIndex (defaulting to 8), which fires OnTypeRadioChanged for the first
' time. That handler reads the chosen entry of AppGlobals.ProbCalcTypes and shows only as many
' parameter, input and output slots as the entry declares. The _isInitialized flag is set during
' that refresh, so the TextChanged events it causes do not call ShowAutoDist1 until the single
' call at its end.
Imports Controls
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class ProbCalcFrm
	Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

#Region "Initialize"

	Private Sub InitializeComponent2()
		Dim i As Integer
		Try
			If AppGlobals.ProbCount = 0 Then
				LoadCalcTable()
			End If

			ReDim ParmLabels(4)
			ParmLabels(1) = LabelNC10
			ParmLabels(2) = LabelNC13
			ParmLabels(3) = LabelNC11
			ParmLabels(4) = LabelNC12

			ReDim RegInputLabels(2)
			RegInputLabels(1) = LabelNC7
			RegInputLabels(2) = LabelNC8

			ReDim RegOutputLabels(4)
			RegOutputLabels(1) = CaptionLabel
			RegOutputLabels(2) = ResultLabel
			RegOutputLabels(3) = UnitLabel
			RegOutputLabels(4) = TitleLabel

			ReDim ParmValueBoxes(4)
			ParmValueBoxes(1) = TextBoxNC7
			ParmValueBoxes(2) = TextBoxNC10
			ParmValueBoxes(3) = TextBoxNC8
			ParmValueBoxes(4) = TextBoxNC9
			For i = 1 To 4
				AddHandler ParmValueBoxes(i).TextChanged, AddressOf OnValueTextChanged
			Next i

			ReDim RegInputBoxes(2)
			RegInputBoxes(1) = TextBoxNC6
			RegInputBoxes(2) = TextBoxNC5
			For i = 1 To 2
				AddHandler RegInputBoxes(i).TextChanged, AddressOf OnValueTextChanged
			Next i

			ReDim RegOutputBoxes(4)
			RegOutputBoxes(1) = InputTextBox
			RegOutputBoxes(2) = ValueTextBox
			RegOutputBoxes(3) = DescriptionTextBox
			RegOutputBoxes(4) = NameTextBox
			For i = 1 To 4
				AppHelpers.SetTextBoxMode(RegOutputBoxes(i), AppHelpers.TextBoxMode.Locked)
			Next i

			ReDim TypeRadioButtons(AppGlobals.ProbLimit)
			TypeRadioButtons(1) = RadioOption1
			TypeRadioButtons(2) = RadioOption2
			TypeRadioButtons(3) = RadioOption8
			TypeRadioButtons(4) = RadioOption7
			TypeRadioButtons(5) = RadioOption6
			TypeRadioButtons(6) = RadioOption5
			TypeRadioButtons(7) = RadioOption4
			TypeRadioButtons(8) = RadioOption14
			TypeRadioButtons(9) = RadioOption11
			TypeRadioButtons(10) = RadioOption16
			TypeRadioButtons(11) = RadioOption15
			TypeRadioButtons(12) = RadioOption13
			TypeRadioButtons(13) = RadioOption9
			TypeRadioButtons(14) = RadioOption10
			TypeRadioButtons(15) = RadioOption3
			TypeRadioButtons(16) = RadioOption12
			For i = 1 To AppGlobals.ProbLimit
				AddHandler TypeRadioButtons(i).CheckedChanged, AddressOf OnTypeRadioChanged
			Next i

			RadioButtonNC16.Checked = True
			AddHandler RadioButtonNC16.CheckedChanged, AddressOf OnTypeRadioChanged
			AddHandler RadioButtonNC15.CheckedChanged, AddressOf OnTypeRadioChanged

			If AppGlobals.ProbIndex < 1 Then
				AppGlobals.ProbIndex = 8
			End If
			TypeRadioButtons(AppGlobals.ProbIndex).Checked = True

		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' ReDim without Preserve replaces the caller's array (it is passed ByRef), so every earlier
	''' entry is lost. Only firstIndex to lastIndex get their inner arrays. These are sized 4, 2 and
	''' 4 so that indexes 1..4 and 1..2 line up with the form's 1-based control arrays.
	''' </summary>
	Private Sub ResetProbTypes(ByRef firstIndex As Integer, ByRef lastIndex As Integer, ByRef types() As ProbCalcType)
		ReDim types(lastIndex)
		Dim i As Integer
		For i = firstIndex To lastIndex
			With types(i)
				.NumDistParms = 0
				ReDim .DistParmLabel(4)
				ReDim .DistParmValue(4)
				.NumRegInputs = 0
				ReDim .RegInLabel(2)
				ReDim .RegInValue(2)
				.NumRegOutputs = 0
				ReDim .RegOutLabel(4)
				.NumInvInputs = 0
				ReDim .InvInLabel(2)
				ReDim .InvInValue(2)
				.NumInvOutputs = 0
				ReDim .InvOutLabel(4)
			End With
		Next i
	End Sub

#End Region

#Region "Radio Button"

	Private Sub OnTypeRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If Not _isInitialized Then
			' Unchecking the old button also raises CheckedChanged, so only the button that became
			' checked triggers a refresh.
			If CType(sender, RadioButton).Checked = True Then
				' Also makes the nested CheckedChanged from forcing RadioButtonNC16 below return
				' at once.
				_isInitialized = True
				Dim i As Integer
				' The sender may be a mode button rather than a type button, so the type index is
				' found by scanning instead of from the sender.
				For i = 1 To AppGlobals.ProbLimit
					If TypeRadioButtons(i).Checked Then
						AppGlobals.ProbIndex = i
					End If
				Next i
				Dim k As Integer = AppGlobals.ProbIndex
				Select Case AppGlobals.ProbIndex
					Case 3, 12
						LabelNC9.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268386)
					Case Else
						LabelNC9.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268407)
				End Select
				SubHeadingPanel.LabelText = StringTable5.GetResourceId(80930)

				' Types 3, 10, 11 and 12 are limited to the RadioButtonNC16 branch, so that button
				' is forced on and RadioButtonNC15 is disabled.
				Select Case AppGlobals.ProbIndex
					Case 3, 10, 11, 12
						RadioButtonNC16.Checked = True
						RadioButtonNC15.Enabled = False
					Case Else
						RadioButtonNC15.Enabled = True
				End Select

				' Unused slots are hidden and cleared first. For example, NumDistParms = 2 hides
				' slots 3 and 4 and fills 1 and 2. With 4 parameters this loop runs from 5 to 4
				' and does nothing.
				For i = AppGlobals.ProbCalcTypes(k).NumDistParms + 1 To 4
					ParmLabels(i).Visible = False
					ParmValueBoxes(i).Text = ""
					ParmValueBoxes(i).Visible = False
				Next
				For i = 1 To AppGlobals.ProbCalcTypes(k).NumDistParms
					ParmLabels(i).Text = AppGlobals.ProbCalcTypes(k).DistParmLabel(i) & StringTable5.GetResourceId(78953)
					ParmValueBoxes(i).Text = AppGlobals.ProbCalcTypes(k).DistParmValue(i)
					ParmLabels(i).Visible = True
					ParmValueBoxes(i).Visible = True
				Next i

				'*=*=*=*= DISPLAY REGRESSION RELATED INFO *=*=*=*=
				If RadioButtonNC16.Checked = True Then
					PanelHeadingUnderlineTop1.LabelText = StringTable5.GetResourceId(12501)
					PanelHeadingUnderlineTop2.LabelText = StringTable5.GetResourceId(13354)

					Select Case AppGlobals.ProbIndex
						Case 3 : LabelNC6.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268430)
						Case Else : LabelNC6.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268455)
					End Select

					Select Case AppGlobals.ProbIndex
						Case 3 : LabelNC1.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268484)
						Case Else : LabelNC1.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268499)
					End Select

					For i = AppGlobals.ProbCalcTypes(k).NumRegInputs + 1 To 2
						RegInputLabels(i).Visible = False
						RegInputBoxes(i).Text = ""
						RegInputBoxes(i).Visible = False
					Next
					For i = 1 To AppGlobals.ProbCalcTypes(k).NumRegInputs
						RegInputLabels(i).Text = AppGlobals.ProbCalcTypes(k).RegInLabel(i) &
							StringTable5.GetResourceId(78953)
						RegInputBoxes(i).Text = AppGlobals.ProbCalcTypes(k).RegInValue(i)
						RegInputLabels(i).Visible = True
						RegInputBoxes(i).Visible = True
					Next i

					For i = AppGlobals.ProbCalcTypes(k).NumRegOutputs + 1 To 4
						RegOutputLabels(i).Visible = False
						RegOutputBoxes(i).Text = ""
						RegOutputBoxes(i).Visible = False
					Next
					' Output boxes are only shown here, and their text is not set in this loop.
					For i = 1 To AppGlobals.ProbCalcTypes(k).NumRegOutputs
						RegOutputLabels(i).Text = AppGlobals.ProbCalcTypes(k).RegOutLabel(i) &
							StringTable5.GetResourceId(78953)
						RegOutputLabels(i).Visible = True
						RegOutputBoxes(i).Visible = True
					Next i
				Else
					' The RadioButtonNC15 branch reuses the same control arrays, filling them from
					' the Inv* fields instead of the Reg* fields.
					PanelHeadingUnderlineTop1.LabelText = StringTable5.GetResourceId(12501)
					PanelHeadingUnderlineTop2.LabelText = StringTable5.GetResourceId(13354)

					Select Case AppGlobals.ProbIndex
						Case 8 : LabelNC6.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268484)
						Case Else : LabelNC6.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268499)
					End Select

					LabelNC1.Text = AppGlobals.ProbCalcTypes(k).DistName & StringTable5.GetResourceId(268430)

					For i = AppGlobals.ProbCalcTypes(k).NumInvInputs + 1 To 2
						RegInputLabels(i).Visible = False
						RegInputBoxes(i).Text = ""
						RegInputBoxes(i).Visible = False
					Next
					For i = 1 To AppGlobals.ProbCalcTypes(k).NumInvInputs
						RegInputLabels(i).Text = AppGlobals.ProbCalcTypes(k).InvInLabel(i) & StringTable5.GetResourceId(78953)
						RegInputBoxes(i).Text = AppGlobals.ProbCalcTypes(k).InvInValue(i)
						RegInputLabels(i).Visible = True
						RegInputBoxes(i).Visible = True
					Next i

					For i = AppGlobals.ProbCalcTypes(k).NumInvOutputs + 1 To 4
						RegOutputLabels(i).Visible = False
						RegOutputBoxes(i).Text = ""
						RegOutputBoxes(i).Visible = False
					Next
					For i = 1 To AppGlobals.ProbCalcTypes(k).NumInvOutputs
						RegOutputLabels(i).Text = AppGlobals.ProbCalcTypes(k).InvOutLabel(i) & StringTable5.GetResourceId(78953)
						RegOutputLabels(i).Visible = True
						RegOutputBoxes(i).Visible = True
					Next i
				End If

				' One recompute after every field is set; clearing the flag afterwards lets later
				' edits recompute again.
				ShowAutoDist1()

				_isInitialized = False
			End If
		End If
	End Sub

#End Region

#Region "Changed"

	''' <summary>
	''' Skipped while OnTypeRadioChanged is filling the boxes, so it does not recompute on each
	''' partial change.
	''' </summary>
	Private Sub OnValueTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If Not _isInitialized Then
			ShowAutoDist1()
		End If
	End Sub

#End Region

#Region "Click"

	''' <summary>
	''' Adds code 72 to AppGlobals.IndexC once, with element 0 holding the count. For example, {2,
	''' 5, 9} becomes {3, 5, 9, 72}. A repeat click finds 72 and changes nothing, and the layout is
	''' rebuilt only when an entry is added.
	''' </summary>
	Private Sub OnAddEntryClick(sender As Object, e As EventArgs) Handles OrangeButton.Click
		Dim IsIn As Integer = 0
		For i As Integer = 1 To UBound(AppGlobals.IndexC)
			If AppGlobals.IndexC(i) = 72 Then
				IsIn = 1
				Exit For
			End If
		Next
		If IsIn = 0 Then
			ReDim Preserve AppGlobals.IndexC(UBound(AppGlobals.IndexC) + 1)
			AppGlobals.IndexC(UBound(AppGlobals.IndexC)) = 72
			AppGlobals.IndexC(0) += 1
			PanelLayout.InitializeLayout()
		End If
	End Sub

	''' <summary>
	''' Passes a resource string and 0 to ShellHelper.OpenPath.
	''' </summary>
	Private Sub OnLookupClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOrange_HelpPDF.Click
		Dim i As Integer = 0
		Dim ProbCalcTxt As String = StringTable5.GetResourceId(268341)
		ShellHelper.OpenPath(i, ProbCalcTxt)
	End Sub

	Private Sub OnShowMessageClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOrange_Help.Click
		Dim MessageTxt As String = StringTable5.GetResourceId(268512)
		LabelFormatter.ApplyLabelTemplate(MessageTxt, 0)
	End Sub

#End Region

End Class
End Namespace
