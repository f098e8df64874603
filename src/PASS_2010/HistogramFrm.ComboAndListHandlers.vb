' Copies user edits from the form's combo boxes and checked lists into the shared _histogram
' settings object, and after each accepted edit calls StartBackgroundWork so the chart is rebuilt.
' Each handler finds the sender by comparing its Name with the names of known controls, so one
' handler can serve many controls. The two text handlers ignore events until _isReady is true; the
' item-check handler has no such guard. Paired axes (left/right and bottom/top) are kept equal by
' copying the stored value of one into the other.
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits Form

#Region "Property"

#End Region

#Region "Control"

#Region "Properties Tab"

    ''' <summary>
    ''' Select Case takes the first case whose name matches, so two controls with the same Name
    ''' would both update the first target. A sender that matches no case still reaches
    ''' StartBackgroundWork.
    ''' </summary>
    Private Sub ComboBoxSelectionChanged(ByVal s As Object, ByVal e As System.EventArgs)
        If _isReady = False Then Return
        Select Case CType(s, ComboBox).Name
            ' The list position is zero-based and _tLabIndexes is read one past it, so selecting
            ' the first row (index 0) edits the TLab entry at _tLabIndexes(1). With no row
            ' selected, SelectedIndex is -1 and _tLabIndexes(0) is used.
            Case GetComboBox36().Name : _histogram.Legend.TLab(_tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)).TxT.Text = GetComboBox36().Text
            Case get_ComboBox4().Name : _histogram.AxisLeft.Label.Text = get_ComboBox4().Text
            Case get_ComboBox3().Name : _histogram.AxisRight.Label.Text = get_ComboBox3().Text
            Case ComboBox7A.Name : _histogram.AxisTop.Label.Text = ComboBox7A.Text
            Case ComboBox6A.Name : _histogram.AxisBottom.Label.Text = ComboBox6A.Text
            Case GetComboBox24().Name : _histogram.Labs.TitleTop1.Text = GetComboBox24().Text
            Case GetComboBox4().Name : _histogram.Labs.TitleTop2.Text = GetComboBox4().Text
            Case GetComboBox52().Name : _histogram.Labs.TitleBottom1.Text = GetComboBox52().Text
            Case GetComboBox33().Name : _histogram.Labs.TitleBottom2.Text = GetComboBox33().Text
            Case GetNcComboBox3().Name : _histogram.Labs.TitleLeft1.Text = GetNcComboBox3().Text
            Case GetComboBox12().Name : _histogram.Labs.TitleLeft2.Text = GetComboBox12().Text
            Case GetNcComboBox2().Name : _histogram.Labs.TitleRight1.Text = GetNcComboBox2().Text
            Case GetNcComboBox1().Name : _histogram.Labs.TitleRight2.Text = GetNcComboBox1().Text
            Case GetComboBoxNC64().Name : _histogram.Legend.Label.Text = GetComboBoxNC64().Text
            Case GetComboBoxNC74().Name : _histogram.Legend.Label2.Text = GetComboBoxNC74().Text
            Case get_ComboBox6().Name
                ' The right axis takes the value read back from the left axis after assignment,
                ' not the raw text, so both hold whatever the left axis stored.
                _histogram.AxisLeft.Ref.MaxHold = get_ComboBox6().Text
                _histogram.AxisRight.Ref.MaxHold = _histogram.AxisLeft.Ref.MaxHold
            Case ComboBox8A.Name
                ' The same pairing rule applies to the horizontal axes: the top axis copies what
                ' the bottom axis stored.
                _histogram.AxisBottom.Ref.MaxHold = ComboBox8A.Text
                _histogram.AxisTop.Ref.MaxHold = _histogram.AxisBottom.Ref.MaxHold
            Case ComboBox9().Name
                _histogram.AxisBottom.Ref.MinHold = ComboBox9().Text
                _histogram.AxisTop.Ref.MinHold = _histogram.AxisBottom.Ref.MinHold
            Case GetComboThree().Name
                _histogram.AxisLeft.Ref.MaxLineStr = GetComboThree().Text
                _histogram.AxisRight.Ref.MaxLineStr = _histogram.AxisLeft.Ref.MaxLineStr
            Case GetComboFour().Name
                _histogram.AxisLeft.Ref.MinLineStr = GetComboFour().Text
                _histogram.AxisRight.Ref.MinLineStr = _histogram.AxisLeft.Ref.MinLineStr
            Case ComboBox2A.Name
                _histogram.AxisBottom.Ref.MaxLineStr = ComboBox2A.Text
                _histogram.AxisTop.Ref.MaxLineStr = _histogram.AxisBottom.Ref.MaxLineStr
            Case ComboBox3A.Name
                _histogram.AxisBottom.Ref.MinLineStr = ComboBox3A.Text
                _histogram.AxisTop.Ref.MinLineStr = _histogram.AxisBottom.Ref.MinLineStr
            ' The four crossing settings are not paired; each axis keeps its own value.
            Case ComboBox5A.Name : _histogram.AxisBottom.CrossesAxis = ComboBox5A.Text
            Case ComboBox4A.Name : _histogram.AxisTop.CrossesAxis = ComboBox4A.Text
            Case get_ComboBox1().Name : _histogram.AxisLeft.CrossesAxis = get_ComboBox1().Text
            Case get_ComboBox2().Name : _histogram.AxisRight.CrossesAxis = get_ComboBox2().Text
            Case GetComboBox18().Name
                ' Text that is empty or not a number (yet) leaves the limit as it was.
                ExpressionChanged = 1
                ' IsNumeric gates the conversion, so CType to Double does not throw on partial
                ' input such as "-" or "".
                If IsNumeric(GetComboBox18().Text) Then _histogram.Ex.XMin = CType(GetComboBox18().Text, Double)
            Case GetComboBox162().Name
                ExpressionChanged = 1
                If IsNumeric(GetComboBox162().Text) Then _histogram.Ex.XMax = CType(GetComboBox162().Text, Double)
            ' After a caption change, BuildExtraLines is rerun over all four horizontal and
            ' vertical lines, then BuildLegendLabels runs. The same steps in the same order repeat
            ' in the next three cases.
            Case GetComboBox27().Name : _histogram.Line1Hort.Txt = GetComboBox27().Text : Charting.AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert) : BuildLegendLabels()
            Case GetComboBox13().Name : _histogram.Line2Hort.Txt = GetComboBox13().Text : Charting.AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert) : BuildLegendLabels()
            Case get_ComboBox8().Name : _histogram.Line1Vert.Txt = get_ComboBox8().Text : Charting.AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert) : BuildLegendLabels()
            Case get_ComboBox7().Name : _histogram.Line2Vert.Txt = get_ComboBox7().Text : Charting.AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert) : BuildLegendLabels()
        End Select
        ' This runs for every sender once _isReady is true, including senders that matched no
        ' case.
        StartBackgroundWork()
    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the box's checked state changes, so e.NewValue carries the new
    ''' state rather than the control. Each branch enables or disables the panels tied to that list,
    ''' so their controls follow the item's visibility.
    ''' </summary>
    Private Sub CheckedListItemChanged(ByVal s As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Dim SomeVar, SomeVar1 As Integer
        Select Case CType(s, CheckedListBox).Name
            Case GetCheckedListBox1().Name
                ' A row maps to a legend entry through _tLabIndexes, offset by one. If the mapped
                ' value is 0 or above NumTLab, nothing changes and no redraw starts.
                SomeVar = _tLabIndexes(e.Index + 1)
                If SomeVar <= _histogram.Legend.NumTLab And SomeVar > 0 Then
                    ' Only Unchecked hides the entry; Checked and Indeterminate both fall to Case
                    ' Else and show it.
                    Select Case e.NewValue
                        Case CheckState.Unchecked
                            _histogram.Legend.TLab(SomeVar).Show = 0
                            GetPanel22().Enabled = False : GetPanel11().Enabled = False
                        Case Else
                            _histogram.Legend.TLab(SomeVar).Show = 1
                            GetPanel22().Enabled = True : GetPanel11().Enabled = True
                    End Select
                    StartBackgroundWork()
                End If
            Case GetCheckedListBox12().Name
                ' Vertical labels use their own mapping table, _verticalLabelIndexes, with the
                ' same bounds rule against NumVLab.
                SomeVar1 = _verticalLabelIndexes(e.Index + 1)
                If SomeVar1 <= _histogram.Legend.NumVLab And SomeVar1 > 0 Then
                    Select Case e.NewValue
                        Case CheckState.Unchecked
                            _histogram.Legend.VLab(SomeVar1).Show = 0
                            GetPanel33().Enabled = False
                        Case Else
                            _histogram.Legend.VLab(SomeVar1).Show = 1
                            GetPanel33().Enabled = True
                    End Select
                    StartBackgroundWork()
                End If
            Case GetCheckedList1().Name
                Select Case e.NewValue
                    Case CheckState.Unchecked
                        ' Plot lines have no mapping table: list position 0 addresses Line(1).
                        _histogram.Line(e.Index + 1).Active = 0
                        GetPanel48().Enabled = False
                    Case Else
                        _histogram.Line(e.Index + 1).Active = 1
                        GetPanel48().Enabled = True
                End Select
                ' After the flag changes, FillLineList is called with NumLines - 1 before the
                ' redraw.
                FillLineList(_histogram.NumLines - 1)
                StartBackgroundWork()
            Case GetCheckedList2().Name
                SomeVar = e.Index + 1
                Select Case e.NewValue
                    Case CheckState.Unchecked
                        ' Comments are also addressed directly by list position plus one, with no
                        ' bounds check.
                        _histogram.Labs.Comments(SomeVar).Active = 0
                        GetPanel6().Enabled = False
                    Case Else
                        _histogram.Labs.Comments(SomeVar).Active = 1
                        GetPanel6().Enabled = True
                End Select
                StartBackgroundWork()
        End Select
    End Sub

    ''' <summary>
    ''' Only one combo box is handled here. Its text goes through ParseAbsoluteDouble into
    ''' BinUnitIn, and the redraw runs for any sender once _isReady is true.
    ''' </summary>
    Private Sub BinUnitComboChanged(ByVal s As Object, ByVal e As System.EventArgs)
        If _isReady = False Then Return
        Select Case CType(s, ComboBox).Name
            Case GetComboBox23().Name : _histogram.HP.BinUnitIn = Charting.PlotHelpers.ParseAbsoluteDouble(GetComboBox23().Text)
        End Select
        StartBackgroundWork()
    End Sub

#End Region

#End Region

End Class

End Namespace
