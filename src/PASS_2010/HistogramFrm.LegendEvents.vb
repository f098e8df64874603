' Event handlers for the histogram options form. They copy the user's choice from radio buttons,
' combo boxes and a spin box into the _histogram settings object, then call StartBackgroundWork so
' the chart is rebuilt. Each handler returns at once while _isReady is false, so events raised
' while the form is still being filled in change no settings and start no work. A handler finds
' which control fired by comparing the sender's Name with each known control's Name, which lets
' one handler serve many controls. Most values are stored as the combo's SelectedIndex, so each
' list's item order must match the numbers the histogram settings expect.
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
Inherits System.Windows.Forms.Form

#Region "Form Events"
    ''' <summary>
    ''' Each radio button maps to a pair of values: Inside (0 or 1) and a Position code. When this
    ''' fires for a button that is not checked, nothing changes and no work starts, so only the
    ''' newly checked button triggers a rebuild.
    ''' </summary>
    Private Sub LegendPositionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If
        If DirectCast(sender, RadioButton).Checked Then
            Select Case DirectCast(sender, RadioButton).Name
                ' The outside group (Inside = 0) uses Position codes 0 to 11 and 13 to 16 and
                ' skips 12. The button numbers do not follow the code order: for example,
                ' GetRadioButton04 gives Inside 0 with Position 13.
                Case GetRadioButton16().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 0

                Case GetRadioButton15().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 1

                Case GetRadioButton14().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 2

                Case GetRadioButton13().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 3

                Case GetRadioButton12().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 4

                Case GetRadioButton11().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 5

                Case GetRadioButton07().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 6

                Case GetRadioButton06().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 7

                Case GetRadioButton05().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 8

                Case GetRadioButton10().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 9

                Case GetRadioButton09().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 10

                Case GetRadioButton08().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 11

                Case GetRadioButton04().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 13

                Case GetRadioButton03().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 14

                Case GetRadioButton02().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 15

                Case GetRadioButton01().Name
                    _histogram.Legend.Inside = 0
                    _histogram.Legend.Position = 16

                ' The inside group (Inside = 1) uses only codes 0 to 5, 7, 10 and 12. For example,
                ' GetRadioButton21 gives Position 12.
                Case GetRadioButton25().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 0

                Case GetRadioButton24().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 1

                Case GetRadioButton23().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 2

                Case GetRadioButton19().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 3

                Case GetRadioButton18().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 4

                Case GetRadioButton17().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 5

                Case GetRadioButton22().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 7

                Case GetRadioButton21().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 12

                Case GetRadioButton20().Name
                    _histogram.Legend.Inside = 1
                    _histogram.Legend.Position = 10
            End Select

            ' Runs after both fields are set so the rebuild reads the new pair. A checked button
            ' whose name matches no case still starts work, with the settings unchanged.
            StartBackgroundWork()
        End If
    End Sub

    ''' <summary>
    ''' All three listed buttons call the same ApplyBinTypeSelection, so the result does not depend
    ''' on which one fired. Only the checked button proceeds, which avoids a second rebuild for the
    ''' button being cleared.
    ''' </summary>
    Private Sub LegendStyleChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If
        If DirectCast(sender, RadioButton).Checked Then
            Select Case DirectCast(sender, RadioButton).Name
                Case GetRadioButton1().Name
                    ApplyBinTypeSelection()

                Case GetRadioButton3().Name
                    ApplyBinTypeSelection()

                Case GetRadioButton2().Name
                    ApplyBinTypeSelection()
            End Select

            StartBackgroundWork()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the radio handlers, this has no selection guard. Every change from any combo routed
    ''' here, even one whose name matches no case, ends in StartBackgroundWork.
    ''' </summary>
    Private Sub LegendComboChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _isReady Then
            Exit Sub
        End If

        Dim ident, ident2 As Integer

        Select Case DirectCast(sender, ComboBox).Name
            Case GetComboBox35().Name
                _histogram.Legend.VLabColorSource = GetComboBox35().SelectedIndex

            Case GetComboBox2().Name
                _histogram.Legend.VLabWidthSource = GetComboBox2().SelectedIndex
                ' A width source of 0 disables Panel112; any other index enables it, so the
                ' panel's controls are editable only when they apply.
                If _histogram.Legend.VLabWidthSource = 0 Then
                    GetPanel112().Enabled = False
                Else
                    GetPanel112().Enabled = True
                End If

            Case GetComboBox().Name
                _histogram.Legend.Order = GetComboBox().SelectedIndex

            Case GetComboBox34().Name
                _histogram.Legend.ActiveOnlyIfMultiGroups = GetComboBox34().SelectedIndex

            Case GetComboBox16().Name
                ' The checked list's selection is shifted by one before indexing _tLabIndexes: the
                ' first row (index 0) reads _tLabIndexes(1). With no selection, SelectedIndex is
                ' -1, which reads _tLabIndexes(0).
                ident = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
                _histogram.Legend.TLab(ident).ShowSymbols = GetComboBox16().SelectedIndex

            Case GetComboBox25().Name
                ' Uses the same selection-to-entry lookup as ShowSymbols, so both settings act on
                ' the entry highlighted in the checked list.
                ident2 = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
                _histogram.Legend.TLab(ident2).LabelOrder = GetComboBox25().SelectedIndex

            Case GetComboBox32().Name
                _histogram.Legend.EntryDirection = GetComboBox32().SelectedIndex

            Case GetComboBox26().Name
                ' The index is stored as is, so the first list item sets NumColumns to 0 and the
                ' third sets it to 2.
                _histogram.Legend.NumColumns = GetComboBox26().SelectedIndex

            Case GetComboBox5().Name
                _histogram.Legend.TLabColorSource = GetComboBox5().SelectedIndex

            Case GetComboBox43().Name
                _histogram.Legend.TLabWidthSource = GetComboBox43().SelectedIndex
                ' Mirrors the VLab rule: index 0 disables Panel102, and any other index enables
                ' it.
                If _histogram.Legend.TLabWidthSource = 0 Then
                    GetPanel102().Enabled = False
                Else
                    GetPanel102().Enabled = True
                End If

            Case GetComboBox42().Name
                _histogram.Legend.GLabColorSource = GetComboBox42().SelectedIndex

            Case GetComboBox3().Name
                _histogram.Legend.GLabTextSource = GetComboBox3().SelectedIndex

            Case GetComboBox22().Name
                _histogram.Legend.GLabUseActualSymSize = GetComboBox22().SelectedIndex

            Case GetComboBox15().Name
                _histogram.Legend.GLabDisplayAsSquares = GetComboBox15().SelectedIndex

            Case GetComboBox1().Name
                _histogram.Legend.VertSpacingType = GetComboBox1().SelectedIndex

            Case GetComboOne().Name
                ' The four axis cases each set DecimalsIn on their own axis reference from the
                ' index, so item n means n decimals in.
                _histogram.AxisLeft.Ref.DecimalsIn = GetComboOne().SelectedIndex

            Case GetComboTwo().Name
                _histogram.AxisRight.Ref.DecimalsIn = GetComboTwo().SelectedIndex

            Case ComboBox1A.Name
                _histogram.AxisBottom.Ref.DecimalsIn = ComboBox1A.SelectedIndex

            Case GetComboBox6().Name
                _histogram.AxisTop.Ref.DecimalsIn = GetComboBox6().SelectedIndex

            Case ComboBox5.Name
                _histogram.HP.HistoScale = ComboBox5.SelectedIndex

            Case GetComboBox14().Name
                _histogram.HP.BinUnitType = GetComboBox14().SelectedIndex

            Case GetComboBox23().Name
                ' Unlike the other cases, this reads the combo's Text rather than its index, so a
                ' value typed by the user is also accepted after ParseAbsoluteDouble parses it.
                _histogram.HP.BinUnitIn = Charting.PlotHelpers.ParseAbsoluteDouble(GetComboBox23().Text)
        End Select

        ' Reached for every combo event once the form is ready, including cases that only enable
        ' or disable a panel.
        StartBackgroundWork()
    End Sub

    ''' <summary>
    ''' Only SelectionComboBox is handled. The chosen index becomes HistoType directly, and any
    ''' other sender just triggers a rebuild.
    ''' </summary>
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
                ' NumericUpDown.Value is a Decimal, and CInt rounds it to the nearest integer,
                ' with halves going to the even neighbour. For example, 2.5 becomes 2 and 3.5
                ' becomes 4.
                _histogram.HP.Histo.FillTransparency = CInt(SpinBox1.Value)
        End Select

        StartBackgroundWork()
    End Sub
#End Region

End Class
End Namespace
