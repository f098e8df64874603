Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
Inherits System.Windows.Forms.Form

#Region "Form Events"
    ''' <summary>
    ''' A change made while the window is still getting ready would overwrite the loaded settings
    ''' and start a redraw. Every handler exits early until _isReady is set.
    ''' </summary>
    Private Sub LegendPositionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If
        ' Only a sender that is now checked updates the legend and starts a redraw. An unchecked
        ' sender does nothing.
        If DirectCast(sender, RadioButton).Checked Then
            ' Senders are matched by Name, so each radio button must have a distinct name.
            ' DirectCast throws if the sender is not a RadioButton.
            Select Case DirectCast(sender, RadioButton).Name
                Case RadioButton16.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 0

                Case RadioButton15.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 1

                Case RadioButton14.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 2

                Case RadioButton13.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 3

                Case RadioButton12.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 4

                Case RadioButton11.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 5

                Case RadioButton07.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 6

                Case RadioButton06.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 7

                Case RadioButton05.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 8

                Case RadioButton10.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 9

                Case RadioButton09.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 10

                Case RadioButton08.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 11

                Case RadioButton04.Name
                    ' Outside placements use positions 0 to 11 and 13 to 16, with 12 skipped.
                    ' Inside placements use only 0 to 5, 7, 12 and 10. Keep each button's pair as
                    ' written rather than assuming the numbers run in order.
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 13

                Case RadioButton03.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 14

                Case RadioButton02.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 15

                Case RadioButton01.Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 16

                Case RadioButton25.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 0

                Case RadioButton24.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 1

                Case RadioButton23.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 2

                Case RadioButton19.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 3

                Case RadioButton18.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 4

                Case RadioButton17.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 5

                Case RadioButton22.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 7

                Case RadioButton21.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 12

                Case RadioButton20.Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 10
            End Select

            ' The redraw starts only after the new legend placement has been stored.
            StartBackgroundWork()
        End If
    End Sub

    Private Sub LegendStyleChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If
        If DirectCast(sender, RadioButton).Checked Then
            Select Case DirectCast(sender, RadioButton).Name
                Case RadioButton1.Name
                    ' All three buttons apply the same bin type selection. The choice is read
                    ' there rather than from the sender.
                    ApplyBinTypeSelection()

                Case RadioButton3.Name
                    ApplyBinTypeSelection()

                Case RadioButton2.Name
                    ApplyBinTypeSelection()
            End Select

            StartBackgroundWork()
        End If
    End Sub

    Private Sub LegendComboChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If

        Dim ident, ident2 As Integer

        Select Case DirectCast(sender, ComboBox).Name
            Case ComboBox35.Name
                ' Most settings store SelectedIndex directly. The order of items in each combo box
                ' must therefore match the setting values it stands for.
                _histogram.Legend.VLabColorSource = ComboBox35.SelectedIndex

            Case ComboBox2.Name
                _histogram.Legend.VLabWidthSource = ComboBox2.SelectedIndex
                ' A width source of 0 disables the matching panel. Any other value enables it. The
                ' same rule applies to the TLab width source below.
                If _histogram.Legend.VLabWidthSource = 0 Then
                    Panel112.Enabled = False
                Else
                    Panel112.Enabled = True
                End If

            Case ComboBox.Name
                _histogram.Legend.Order = ComboBox.SelectedIndex

            Case ComboBox34.Name
                _histogram.Legend.ActiveOnlyIfMultiGroups = ComboBox34.SelectedIndex

            Case ComboBox16.Name
                ' The list box index is offset by one into _tLabIndexes. Selecting item 2 reads
                ' _tLabIndexes(3). With nothing selected, SelectedIndex is -1, so _tLabIndexes(0)
                ' is read.
                ident = _tLabIndexes(CheckedListBox1.SelectedIndex + 1)
                _histogram.Legend.TLab(ident).ShowSymbols = ComboBox16.SelectedIndex

            Case ComboBox25.Name
                ident2 = _tLabIndexes(CheckedListBox1.SelectedIndex + 1)
                _histogram.Legend.TLab(ident2).LabelOrder = ComboBox25.SelectedIndex

            Case ComboBox32.Name
                _histogram.Legend.EntryDirection = ComboBox32.SelectedIndex

            Case ComboBox26.Name
                _histogram.Legend.NumColumns = ComboBox26.SelectedIndex

            Case ComboBox5.Name
                _histogram.Legend.TLabColorSource = ComboBox5.SelectedIndex

            Case ComboBox43.Name
                _histogram.Legend.TLabWidthSource = ComboBox43.SelectedIndex
                If _histogram.Legend.TLabWidthSource = 0 Then
                    Panel102.Enabled = False
                Else
                    Panel102.Enabled = True
                End If

            Case ComboBox42.Name
                _histogram.Legend.GLabColorSource = ComboBox42.SelectedIndex

            Case ComboBox3.Name
                _histogram.Legend.GLabTextSource = ComboBox3.SelectedIndex

            Case ComboBox22.Name
                _histogram.Legend.GLabUseActualSymSize = ComboBox22.SelectedIndex

            Case ComboBox15.Name
                _histogram.Legend.GLabDisplayAsSquares = ComboBox15.SelectedIndex

            Case ComboBox1.Name
                _histogram.Legend.VertSpacingType = ComboBox1.SelectedIndex

            Case ComboOne.Name
                _histogram.AxisLeft.Ref.DecimalsIn = ComboOne.SelectedIndex

            Case ComboTwo.Name
                _histogram.AxisRight.Ref.DecimalsIn = ComboTwo.SelectedIndex

            Case ComboBox1.Name
                _histogram.AxisBottom.Ref.DecimalsIn = ComboBox1.SelectedIndex

            Case ComboBox6.Name
                _histogram.AxisTop.Ref.DecimalsIn = ComboBox6.SelectedIndex

            Case ComboBox5.Name
                _histogram.HP.HistoScale = ComboBox5.SelectedIndex

            Case ComboBox14.Name
                _histogram.HP.BinUnitType = ComboBox14.SelectedIndex

            Case ComboBox23.Name
                ' The text is parsed instead of the selected index being used, so a value typed
                ' into the box is taken as well as a listed one.
                _histogram.HP.BinUnitIn = Charting.PlotHelpers.ParseAbsoluteDouble(ComboBox23.Text)
        End Select

        ' This runs even when no case matched the sender, so an unlisted combo box still triggers
        ' a redraw.
        StartBackgroundWork()
    End Sub

    Private Sub HistoTypeChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If

        Select Case DirectCast(sender, ComboBox).Name
            Case SelectionComboBox.Name
                _histogram.HP.HistoType = SelectionComboBox.SelectedIndex
        End Select

        StartBackgroundWork()
    End Sub

    Private Sub FillTransparencyChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If

        Select Case DirectCast(sender, NumericUpDown).Name
            Case SpinBox1.Name
                ' CInt rounds a Decimal to the nearest integer, with halves going to the even
                ' neighbour. For example, 2.5 becomes 2 and 3.5 becomes 4.
                _histogram.HP.Histo.FillTransparency = CInt(SpinBox1.Value)
        End Select

        StartBackgroundWork()
    End Sub
#End Region

End Class
End Namespace
