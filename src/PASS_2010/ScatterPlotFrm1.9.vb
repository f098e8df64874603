Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1

	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles the ItemCheck event for the check lists.
	''' Turns on and off the appropriate key.
	''' </summary>
	Private Sub OnLegendItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

		Dim TempName As String = CType(sender, CheckedListBox).Name

		Dim TempIndex As Integer

		' The sender is matched by control name, so each list and text box must keep a distinct
		' Name.
		Select Case TempName

			Case CheckedListBox4.Name

				' CheckedListBox rows are zero-based while the plot's label and line arrays are
				' indexed from 1, so every list index gets +1. GroupOrder then maps the row
				' position to the group label it shows.
				TempIndex = e.Index + 1

				' ItemCheck fires before the item's state changes, so e.NewValue is the only
				' reliable view of the new state.
				Select Case e.NewValue

					Case CheckState.Unchecked

						_plot.Legend.GLab(_plot.Legend.GroupOrder(TempIndex)).Show = 0

						Me.Panel112.Enabled = False

					Case Else

						_plot.Legend.GLab(_plot.Legend.GroupOrder(TempIndex)).Show = 1

						Me.Panel112.Enabled = True

				End Select

				Call StartBackgroundWork()

			Case CheckedListBox1.Name

				Dim TempSIndex As Integer

				' _indexesA maps a 1-based list row to a TLab index. Rows that map outside
				' 1..NumTLab are ignored and cause no redraw.
				TempSIndex = _indexesA(e.Index + 1)

				If TempSIndex <= _plot.Legend.NumTLab And TempSIndex > 0 Then

					Select Case e.NewValue

						Case CheckState.Unchecked

							_plot.Legend.TLab(TempSIndex).Show = 0

							Me.Panel103.Enabled = False

							Me.Panel6.Enabled = False

						Case Else

							_plot.Legend.TLab(TempSIndex).Show = 1

							Me.Panel103.Enabled = True

							Me.Panel6.Enabled = True

					End Select

					Call StartBackgroundWork()

				End If

			Case CheckedListBox3.Name

				Dim TempS1Index As Integer

				TempS1Index = SymbolIndexMap(e.Index + 1)

				If TempS1Index <= _plot.Legend.NumVLab And TempS1Index > 0 Then

					Select Case e.NewValue

						Case CheckState.Unchecked

							_plot.Legend.VLab(TempS1Index).Show = 0

							Me.panel15.Enabled = False

						Case Else

							_plot.Legend.VLab(TempS1Index).Show = 1

							Me.panel15.Enabled = True
					End Select

					Call StartBackgroundWork()

				End If

			Case CheckedListBox2.Name

				Dim TempLIndex As Integer

				TempLIndex = ExtraSymbolIndexMap(e.Index + 1)

				If TempLIndex <= _plot.Legend.NumSLab And TempLIndex > 0 Then

					Select Case e.NewValue

						Case CheckState.Unchecked

							_plot.Legend.SLab(TempLIndex).Show = 0

							Me.Panel23.Enabled = False

						Case Else

							_plot.Legend.SLab(TempLIndex).Show = 1

							Me.Panel23.Enabled = True

					End Select

					Call StartBackgroundWork()

				End If

			Case CheckedListBox5.Name

				TempIndex = e.Index + 1

				Select Case e.NewValue

					Case CheckState.Unchecked

						_plot.Line(TempIndex).Active = 0

						Me.PanelNcSlot3.Enabled = False

					Case Else

						_plot.Line(TempIndex).Active = 1

						Me.PanelNcSlot3.Enabled = True

				End Select

				' The vertical label list is rebuilt before the redraw is started.
				Call FillVerticalLabelList(_plot.NumLines - 1)

				Call StartBackgroundWork()

			Case CheckedListBox6.Name

				TempIndex = e.Index + 1

				Select Case e.NewValue

					Case CheckState.Unchecked

						_plot.ExtraSymbols.Ref(TempIndex).Active = 0

						Me.PanelNcSlot63.Enabled = False

					Case Else

						_plot.ExtraSymbols.Ref(TempIndex).Active = 1

						Me.PanelNcSlot63.Enabled = True

				End Select

				Call ApplyLegendSelection()

				Call StartBackgroundWork()

			Case CheckedListBox7.Name

				TempIndex = e.Index + 1

				Select Case e.NewValue

					Case CheckState.Unchecked

						_plot.Labs.Comments(TempIndex).Active = 0

						Me.PanelNcSlot41.Enabled = False

					Case Else

						_plot.Labs.Comments(TempIndex).Active = 1

						Me.PanelNcSlot41.Enabled = True

				End Select

				Call StartBackgroundWork()

		End Select

	End Sub

	''' <summary>
	''' Handles the Modified event for the various txts
	''' causing any changes to render the drawing.
	''' </summary>
	Private Sub OnLabelTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

		' While AutoFit is off, edits are ignored and Modified stays set. The first change after
		' AutoFit is turned on then still applies that edit.
		If Not AutoFit Then Exit Sub

		' Modified is set only by user typing, not by assigning Text in code. Filling the boxes
		' from the plot therefore does not write back or redraw.
		If CType(sender, TextBox).Modified Then

			' A change was made to the textbox.

			CType(sender, TextBox).Modified = False

			Dim TempName As String = CType(sender, TextBox).Name

			Dim TempIndexI, TempIndexJ As Integer

			' --- L I N E   G R A P H ---

			Select Case TempName

				Case TextBoxNcSlot17.Name

					_plot.Line(CheckedListBox5.SelectedIndex + 1).X1 = TextBoxNcSlot17.Text

				Case TextBoxNcSlot9.Name

					_plot.Line(CheckedListBox5.SelectedIndex + 1).X2 = TextBoxNcSlot9.Text

				Case TextBoxNcSlot13.Name

					_plot.Line(CheckedListBox5.SelectedIndex + 1).Y1 = TextBoxNcSlot13.Text

				Case TextBoxNcSlot5.Name

					_plot.Line(CheckedListBox5.SelectedIndex + 1).Y2 = TextBoxNcSlot5.Text

					' --- S Y M B O L S ---

				Case TextBoxNcSlot45.Name

					_plot.Labs.Comments(CheckedListBox7.SelectedIndex + 1).Text = TextBoxNcSlot45.Text

					' Keeps the list caption in step with the comment text just stored.
					CheckedListBox7.Items.Item(CheckedListBox7.SelectedIndex) = TextBoxNcSlot45.Text

				Case TextBoxNcSlot49.Name

					_plot.Labs.Comments(CheckedListBox7.SelectedIndex + 1).LocationV = TextBoxNcSlot49.Text

				Case TextBoxNcSlot47.Name

					_plot.Labs.Comments(CheckedListBox7.SelectedIndex + 1).LocationH = TextBoxNcSlot47.Text

				Case TextBoxNcSlot73.Name

					TempIndexI = CheckedListBox6.SelectedIndex + 1

					_plot.ExtraSymbols.Ref(TempIndexI).LocationX = TextBoxNcSlot73.Text

				Case TextBoxNcSlot69.Name

					TempIndexJ = CheckedListBox6.SelectedIndex + 1

					_plot.ExtraSymbols.Ref(TempIndexJ).LocationY = TextBoxNcSlot69.Text

					' --- L E G E N D ---

				Case TextBoxNcSlot89.Name

					Dim Texti As Integer = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)

					_plot.Legend.GLab(Texti).TxT.Text = TextBoxNcSlot89.Text

				Case TextBox01.Name

					_plot.Legend.TLab(_indexesA(CheckedListBox1.SelectedIndex + 1)).CombiningText = TextBox01.Text

				Case TextBox13.Name

					_plot.Legend.VLab(SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)).TxT.Text = TextBox13.Text

				Case TextBox22.Name

					_plot.Legend.SLab(ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)).TxT.Text = TextBox22.Text

				Case TextBox12.Name

					Dim Titlei As Integer

					Titlei = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)

					_plot.Legend.GLab(Titlei).Title.Text = TextBox12.Text

				Case TextBox2.Name

					_plot.Legend.TLab(_indexesA(CheckedListBox1.SelectedIndex + 1)).Title.Text = TextBox2.Text

				Case TextBox3.Name

					_plot.Legend.VLab(SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)).Title.Text = TextBox3.Text

				Case TextBox1.Name

					_plot.Legend.SLab(ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)).Title.Text = TextBox1.Text

				' Any other text box refills the group label list for the selected group, then
				' still triggers a redraw.
				Case Else

					Dim GNum As Integer

					GNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)

					Call FillGroupLabelList(GNum)

			End Select

			Call StartBackgroundWork()

		End If

	End Sub

End Class
End Namespace
