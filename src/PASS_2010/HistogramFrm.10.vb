Imports VB = Microsoft.VisualBasic
Imports TXTextControl

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Private Sub OnFieldTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignores changes raised before the form has finished loading its fields.
        If Not _isReady Then Exit Sub

        With CType(sender, System.Windows.Forms.TextBox)
            ' Modified is set only by user edits, so text filled in by code passes through here
            ' without touching the chart; it is cleared at once so each edit is applied once.
            If Not .Modified Then
                Exit Sub
            Else
                .Modified = False
                Dim i As Int32
                Select Case .Name
                    Case TextBox15.Name
                        _histogram.HP.BinNumMinStr = TextBox15.Text

                    Case TextBox32.Name
                        _histogram.HP.BinIntMinStr = TextBox32.Text

                    Case TextBox23.Name
                        _histogram.HP.BinNumMaxStr = TextBox23.Text

                    Case TextBox4.Name
                        ' List positions start at 0 while Line is indexed from 1, hence the +1;
                        ' with nothing selected, index 0 is used.
                        _histogram.Line(CheckedList1.SelectedIndex + 1).X1 = TextBox4.Text

                    Case TextBox3.Name
                        _histogram.Line(CheckedList1.SelectedIndex + 1).X2 = TextBox3.Text

                    Case TextBox22.Name
                        _histogram.Line(CheckedList1.SelectedIndex + 1).Y1 = TextBox22.Text

                    Case TextBox14.Name
                        _histogram.Line(CheckedList1.SelectedIndex + 1).Y2 = TextBox14.Text

                    Case TextBoxSlot2.Name
                        _histogram.Labs.Comments(CheckedList2.SelectedIndex + 1).Text = TextBoxSlot2.Text
                        ' Keeps the list caption in step with the comment text.
                        CheckedList2.Items(CheckedList2.SelectedIndex) = TextBoxSlot2.Text

                    Case TextBox5.Name
                        _histogram.Labs.Comments(CheckedList2.SelectedIndex + 1).LocationV = TextBox5.Text

                    Case TextBoxSlot1.Name
                        _histogram.Labs.Comments(CheckedList2.SelectedIndex + 1).LocationH = TextBoxSlot1.Text

                    Case TextBox13.Name
                        ' _tLabIndexes maps the 1-based list position to the TLab entry, so list
                        ' order need not match legend order.
                        _histogram.Legend.TLab(_tLabIndexes(CheckedListBox1.SelectedIndex + 1)).CombiningText = TextBox13.Text

                    Case TextBox25.Name
                        _histogram.Legend.VLab(_verticalLabelIndexes(CheckedListBox12.SelectedIndex + 1)).TxT.Text = TextBox25.Text

                    Case TextBox2.Name
                        _histogram.Legend.TLab(_tLabIndexes(CheckedListBox1.SelectedIndex + 1)).Title.Text = TextBox2.Text

                    Case TextBox1.Name
                        _histogram.Legend.VLab(_verticalLabelIndexes(CheckedListBox12.SelectedIndex + 1)).Title.Text = TextBox1.Text

                    Case Else
                        i = _histogram.Legend.GroupOrder(CheckedListBox13.SelectedIndex + 1)
                        OnIndexChanged(i)

                End Select

            End If

            ' Runs only after a handled user edit.
            StartBackgroundWork()

        End With

    End Sub

End Class


End Namespace
