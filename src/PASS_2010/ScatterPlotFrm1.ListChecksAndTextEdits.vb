' Keeps the plot's data model in step with the form's checked lists and text boxes. The ItemCheck
' handler finds which list raised the event by comparing the sender's Name. It turns the list's
' zero-based index into the model's one-based index, either directly or through GroupOrder,
' _indexesA, SymbolIndexMap or ExtraSymbolIndexMap. It then sets a Show or Active flag to 0 or 1,
' enables or disables the related panel, and calls StartBackgroundWork to redraw. The text handler
' writes edited text into the item selected in the matching list, but only while AutoFit is true
' and the box reports Modified.
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1

	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles the ItemCheck event for the check lists.
	''' Turns on and off the appropriate key.
	''' </summary>
	Private Sub OnLegendItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

		' Dispatch is by control Name, so each list needs a distinct Name; a sender whose name
		' matches no case changes nothing and triggers no redraw.
		Dim TempName As String = CType(sender, CheckedListBox).Name

		Dim TempIndex As Integer

		Select Case TempName

			Case GetCheckedListBox4().Name

				' ItemCheck's Index is zero-based while the model is indexed from 1, so the first
				' row (Index 0) becomes GroupOrder(1).
				TempIndex = e.Index + 1

				' ItemCheck fires before the list's own checked state changes, so the handler
				' reads NewValue; Indeterminate falls into Case Else and counts as shown.
				Select Case e.NewValue

					Case CheckState.Unchecked

						' GroupOrder maps the row's display position to the GLab slot, so the list
						' order can differ from the storage order.
						_plot.Legend.GLab(_plot.Legend.GroupOrder(TempIndex)).Show = 0

						Me.GetPanel112().Enabled = False

					Case Else

						_plot.Legend.GLab(_plot.Legend.GroupOrder(TempIndex)).Show = 1

						Me.GetPanel112().Enabled = True

				End Select

				Call StartBackgroundWork()

			Case GetCheckedListBox1().Name

				Dim TempSIndex As Integer

				' _indexesA maps the row to a TLab index; the check on the next step skips 0 or
				' anything above NumTLab, and then no flag changes and no redraw happens.
				TempSIndex = _indexesA(e.Index + 1)

				If TempSIndex <= _plot.Legend.NumTLab And TempSIndex > 0 Then

					Select Case e.NewValue

						Case CheckState.Unchecked

							_plot.Legend.TLab(TempSIndex).Show = 0

							Me.GetPanel103().Enabled = False

							Me.GetPanel6().Enabled = False

						Case Else

							_plot.Legend.TLab(TempSIndex).Show = 1

							Me.GetPanel103().Enabled = True

							Me.GetPanel6().Enabled = True

					End Select

					Call StartBackgroundWork()

				End If

			Case GetCheckedListBox3().Name

				Dim TempS1Index As Integer

				' SymbolIndexMap does the same job for VLab, bounded by NumVLab.
				TempS1Index = SymbolIndexMap(e.Index + 1)

				If TempS1Index <= _plot.Legend.NumVLab And TempS1Index > 0 Then

					Select Case e.NewValue

						Case CheckState.Unchecked

							_plot.Legend.VLab(TempS1Index).Show = 0

							Me.GetPanel15().Enabled = False

						Case Else

							_plot.Legend.VLab(TempS1Index).Show = 1

							Me.GetPanel15().Enabled = True
					End Select

					Call StartBackgroundWork()

				End If

			Case GetCheckedListBox2().Name

				Dim TempLIndex As Integer

				' ExtraSymbolIndexMap maps the row to an SLab index, bounded by NumSLab.
				TempLIndex = ExtraSymbolIndexMap(e.Index + 1)

				If TempLIndex <= _plot.Legend.NumSLab And TempLIndex > 0 Then

					Select Case e.NewValue

						Case CheckState.Unchecked

							_plot.Legend.SLab(TempLIndex).Show = 0

							Me.GetPanel23().Enabled = False

						Case Else

							_plot.Legend.SLab(TempLIndex).Show = 1

							Me.GetPanel23().Enabled = True

					End Select

					Call StartBackgroundWork()

				End If

			Case GetCheckedListBox5().Name

				TempIndex = e.Index + 1

				Select Case e.NewValue

					Case CheckState.Unchecked

						' Lines, extra symbols and comments use the row position plus one
						' directly, with no mapping array.
						_plot.Line(TempIndex).Active = 0

						Me.GetPanelNcSlot3().Enabled = False

					Case Else

						_plot.Line(TempIndex).Active = 1

						Me.GetPanelNcSlot3().Enabled = True

				End Select

				' After a line is toggled, the vertical label list is rebuilt from NumLines - 1
				' before the redraw starts.
				Call FillVerticalLabelList(_plot.NumLines - 1)

				Call StartBackgroundWork()

			Case GetCheckedListBox6().Name

				TempIndex = e.Index + 1

				Select Case e.NewValue

					Case CheckState.Unchecked

						_plot.ExtraSymbols.Ref(TempIndex).Active = 0

						Me.GetPanelNcSlot63().Enabled = False

					Case Else

						_plot.ExtraSymbols.Ref(TempIndex).Active = 1

						Me.GetPanelNcSlot63().Enabled = True

				End Select

				' ApplyLegendSelection runs after an extra symbol is toggled and before the
				' redraw.
				Call ApplyLegendSelection()

				Call StartBackgroundWork()

			Case GetCheckedListBox7().Name

				TempIndex = e.Index + 1

				Select Case e.NewValue

					Case CheckState.Unchecked

						_plot.Labs.Comments(TempIndex).Active = 0

						Me.GetPanelNcSlot41().Enabled = False

					Case Else

						_plot.Labs.Comments(TempIndex).Active = 1

						Me.GetPanelNcSlot41().Enabled = True

				End Select

				Call StartBackgroundWork()

		End Select

	End Sub

	''' <summary>
	''' Handles the Modified event for the various txts
	''' causing any changes to render the drawing.
	''' </summary>
	Private Sub OnLabelTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

		' With AutoFit off, text edits are not copied into the model.
		If Not AutoFit Then Exit Sub

		' Modified is raised by user edits and cleared when Text is assigned from code, so filling
		' boxes programmatically does not write back. Resetting it means only a fresh user edit is
		' handled.
		If CType(sender, TextBox).Modified Then

			' A change was made to the textbox.

			CType(sender, TextBox).Modified = False

			Dim TempName As String = CType(sender, TextBox).Name

			Dim TempIndexI, TempIndexJ As Integer

			' --- L I N E   G R A P H ---

			Select Case TempName

				Case GetTextBoxNcSlot17().Name

					' Each coordinate box writes to the line currently selected in list 5,
					' one-based.
					_plot.Line(GetCheckedListBox5().SelectedIndex + 1).X1 = GetTextBoxNcSlot17().Text

				Case GetTextBoxNcSlot9().Name

					_plot.Line(GetCheckedListBox5().SelectedIndex + 1).X2 = GetTextBoxNcSlot9().Text

				Case GetTextBoxNcSlot13().Name

					_plot.Line(GetCheckedListBox5().SelectedIndex + 1).Y1 = GetTextBoxNcSlot13().Text

				Case GetTextBoxNcSlot5().Name

					_plot.Line(GetCheckedListBox5().SelectedIndex + 1).Y2 = GetTextBoxNcSlot5().Text

					' --- S Y M B O L S ---

				Case GetTextBoxNcSlot45().Name

					_plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1).Text = GetTextBoxNcSlot45().Text

					' The guard keeps the comment list's visible caption matching the edited text,
					' but only when a row is selected.
					If GetCheckedListBox7().SelectedIndex >= 0 Then GetCheckedListBox7().Items.Item(GetCheckedListBox7().SelectedIndex) = GetTextBoxNcSlot45().Text

				Case GetTextBoxNcSlot49().Name

					_plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1).LocationV = GetTextBoxNcSlot49().Text

				Case GetTextBoxNcSlot47().Name

					_plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1).LocationH = GetTextBoxNcSlot47().Text

				Case GetTextBoxNcSlot73().Name

					TempIndexI = GetCheckedListBox6().SelectedIndex + 1

					_plot.ExtraSymbols.Ref(TempIndexI).LocationX = GetTextBoxNcSlot73().Text

				Case GetTextBoxNcSlot69().Name

					TempIndexJ = GetCheckedListBox6().SelectedIndex + 1

					_plot.ExtraSymbols.Ref(TempIndexJ).LocationY = GetTextBoxNcSlot69().Text

					' --- L E G E N D ---

				Case GetTextBoxNcSlot89().Name

					' GroupOrder is used again, so the text lands on the same group that the
					' ItemCheck handler toggles for this row.
					Dim Texti As Integer = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)

					_plot.Legend.GLab(Texti).TxT.Text = GetTextBoxNcSlot89().Text

				Case GetTextBox01().Name

					' The same _indexesA map as in ItemCheck ties this edit to the TLab entry
					' whose checkbox is selected.
					_plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).CombiningText = GetTextBox01().Text

				Case GetTextBox13().Name

					_plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).TxT.Text = GetTextBox13().Text

				Case GetTextBox22().Name

					_plot.Legend.SLab(ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)).TxT.Text = GetTextBox22().Text

				Case GetTextBox12().Name

					Dim Titlei As Integer

					Titlei = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)

					_plot.Legend.GLab(Titlei).Title.Text = GetTextBox12().Text

				Case GetTextBox2().Name

					_plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).Title.Text = GetTextBox2().Text

				Case GetTextBox3().Name

					_plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).Title.Text = GetTextBox3().Text

				Case GetTextBox1().Name

					_plot.Legend.SLab(ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)).Title.Text = GetTextBox1().Text

				Case Else

					' Any other modified text box writes no value; instead, the selected group's
					' label list is refilled.
					Dim GNum As Integer

					GNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)

					Call FillGroupLabelList(GNum)

			End Select

			' The redraw follows every handled edit, including the refill path.
			Call StartBackgroundWork()

		End If

	End Sub

End Class
End Namespace
