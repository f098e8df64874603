' Routes user edits in the histogram form's text boxes into the histogram model, then starts
' background work. One handler serves many boxes, matching the sender's Name to write its text to
' a bin setting, line coordinate, comment or legend label. Line, comment and legend entries follow
' the current selection in the related list.
Imports VB = Microsoft.VisualBasic
Imports TXTextControl

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Private Sub OnFieldTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Events raised before _isReady is set are dropped without touching the model.
        If Not _isReady Then Exit Sub

        With CType(sender, System.Windows.Forms.TextBox)
            ' Modified is set only by user edits, so text set from code is skipped; clearing it
            ' lets the next keystroke count as a fresh edit.
            If Not .Modified Then
                Exit Sub
            Else
                .Modified = False
                Dim i As Int32
                Select Case .Name
                    Case GetTextBox15().Name
                        _histogram.HP.BinNumMinStr = GetTextBox15().Text

                    Case GetTextBox32().Name
                        _histogram.HP.BinIntMinStr = GetTextBox32().Text

                    Case GetTextBox23().Name
                        _histogram.HP.BinNumMaxStr = GetTextBox23().Text

                    Case GetTextBox4().Name
                        ' SelectedIndex is zero-based, so the first row maps to Line(1); with no
                        ' selection the index becomes 0.
                        _histogram.Line(GetCheckedList1().SelectedIndex + 1).X1 = GetTextBox4().Text

                    Case GetTextBox3().Name
                        _histogram.Line(GetCheckedList1().SelectedIndex + 1).X2 = GetTextBox3().Text

                    Case GetTextBox22().Name
                        _histogram.Line(GetCheckedList1().SelectedIndex + 1).Y1 = GetTextBox22().Text

                    Case GetTextBox14().Name
                        _histogram.Line(GetCheckedList1().SelectedIndex + 1).Y2 = GetTextBox14().Text

                    Case get_TextBoxSlot2().Name
                        _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1).Text = get_TextBoxSlot2().Text
                        ' The list row is renamed to the new comment text only when a row is
                        ' selected.
                        If GetCheckedList2().SelectedIndex >= 0 Then GetCheckedList2().Items(GetCheckedList2().SelectedIndex) = get_TextBoxSlot2().Text

                    Case GetTextBox5().Name
                        _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1).LocationV = GetTextBox5().Text

                    Case get_TextBoxSlot1().Name
                        _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1).LocationH = get_TextBoxSlot1().Text

                    Case GetTextBox13().Name
                        ' The selected row is mapped through _tLabIndexes to find which TLab entry
                        ' it shows.
                        _histogram.Legend.TLab(_tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)).CombiningText = GetTextBox13().Text

                    Case GetTextBox25().Name
                        _histogram.Legend.VLab(_verticalLabelIndexes(GetCheckedListBox12().SelectedIndex + 1)).TxT.Text = GetTextBox25().Text

                    Case GetTextBox2().Name
                        _histogram.Legend.TLab(_tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)).Title.Text = GetTextBox2().Text

                    Case GetTextBox1().Name
                        _histogram.Legend.VLab(_verticalLabelIndexes(GetCheckedListBox12().SelectedIndex + 1)).Title.Text = GetTextBox1().Text

                    Case Else
                        ' Any other box passes the group for CheckedListBox13's selected row to
                        ' OnIndexChanged.
                        i = _histogram.Legend.GroupOrder(GetCheckedListBox13().SelectedIndex + 1)
                        OnIndexChanged(i)

                End Select

            End If

            ' Reached after each user edit, whichever branch ran.
            StartBackgroundWork()

        End With

    End Sub

End Class


End Namespace
