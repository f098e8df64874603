' Fills the form's legend editors from the plotted chart. Each loader takes the selected row of
' its checked list, turns it into a 1-based entry number, and copies that entry's flags, texts and
' sizes from _plot.Legend or _plot.ExtraSymbols into check boxes, panels, text boxes and spin
' boxes. The text and symbol loaders also write the row's tick back into the entry's Show flag, so
' the list's check state decides visibility. The preview routine redraws the metafile only when
' auto-fit is on and the form is not minimized.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Private Sub LoadTextLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim lp As Integer, g As Boolean
        ' Eleven keys, one per text-label number: label lp uses s(lp - 1), so label 1 reads s(0),
        ' whose key depends on the mode switch.
        Dim s(10) As String

        Select Case AppGlobals.ModeSwitch
            Case AppGlobals.SwitchState.[On] : s(0) = StringTable5.GetResourceId(281052)
            Case AppGlobals.SwitchState.Off : s(0) = StringTable5.GetResourceId(281298)
        End Select

        s(1) = StringTable5.GetResourceId(281530)
        s(2) = StringTable5.GetResourceId(281615)
        s(3) = StringTable5.GetResourceId(281745)
        s(4) = StringTable5.GetResourceId(281822)
        s(5) = StringTable5.GetResourceId(281853)
        s(6) = StringTable5.GetResourceId(281932)
        s(7) = StringTable5.GetResourceId(281983)
        s(8) = StringTable5.GetResourceId(282068)
        s(9) = StringTable5.GetResourceId(282113)
        s(10) = StringTable5.GetResourceId(282160)

        ' The list row is zero-based, but the map is read one past it. Selecting row 2 reads
        ' _indexesA(3), and a result of 4 picks label 4 and key s(3).
        lp = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
        g = GetCheckedListBox1().GetItemChecked(GetCheckedListBox1().SelectedIndex)

        ' A map value of zero or less means the row has no text label, so nothing is loaded or
        ' changed.
        If lp <= 0 Then Exit Sub

        Dim cb As ComboBox = GetComboBox5()
        ' The combo's item list is refilled for this label first; its Text is set from the label
        ' further down, after the refill.
        AppHelpers.LoadComboFromKey(cb, s(lp - 1))
        SetComboBox5(CType(cb, ComboBoxNC))

        With _plot.Legend
            ' The row's tick is the source of truth: it is written into the label's Show flag and
            ' also enables or disables the two editing panels.
            If g = True Then
                .TLab(lp).Show = 1
                GetPanel103().Enabled = True
                GetPanel6().Enabled = True
            Else
                .TLab(lp).Show = 0
                GetPanel103().Enabled = False
                GetPanel6().Enabled = False
            End If
            ' Label flags are numeric: zero clears the box, and any other value ticks it.
            If .TLab(lp).ShowByGroups = 0 Then GetCheckBox34().Checked = False Else GetCheckBox34().Checked = True

            If .TLab(lp).CustomFont = 0 Then GetCheckBox52().Checked = False Else GetCheckBox52().Checked = True
            If .TLab(lp).CustomLayout = 0 Then GetCheckBox43().Checked = False Else GetCheckBox43().Checked = True
            If .TLab(lp).CustomTitle = 0 Then GetCheckBox8().Checked = False Else GetCheckBox8().Checked = True
            If .TLab(lp).CustomWidth = 0 Then GetCheckBox72().Checked = False Else GetCheckBox72().Checked = True
            If .TLab(lp).CustomLength = 0 Then GetCheckBox6().Checked = False Else GetCheckBox6().Checked = True

            ' The stored ShowSymbols and LabelOrder values are used directly as combo positions,
            ' so they must lie within each combo's item range.
            GetComboBox06().SelectedIndex = .TLab(lp).ShowSymbols
            GetComboBox07().SelectedIndex = .TLab(lp).LabelOrder
            GetTextBox01().Text = .TLab(lp).CombiningText

            If .TLab(lp).NewColumn = 0 Then GetCheckBox25().Checked = False Else GetCheckBox25().Checked = True
            If .TLab(lp).ShowVertSpace = 0 Then GetCheckBox4().Checked = False Else GetCheckBox4().Checked = True
            ' The ticks' panels follow them here as well: the set-up selects the first row before their change handler
            ' works, having bound the panels to label 1's ticks.
            GetPanel04().Enabled = GetCheckBox34().Checked
            GetPanel9().Enabled = GetCheckBox52().Checked
            GetPanel8().Enabled = GetCheckBox43().Checked
            GetPanel92().Enabled = GetCheckBox8().Checked
            GetPanel76().Enabled = GetCheckBox72().Checked
            GetPanel62().Enabled = GetCheckBox6().Checked
            GetPanel35().Enabled = GetCheckBox4().Checked
            GetTextBox2().Text = .TLab(lp).Title.Text
            GetComboBox5().Text = .TLab(lp).TxT.Text
            GetSpinBox23().Value = .TLab(lp).Width
            GetSpinBox35().Value = .TLab(lp).Length
            GetSpinBox24().Value = .TLab(lp).VerticalSpace

            ' Background work starts only after every control holds the new label's values.
            StartBackgroundWork()
        End With
    End Sub

    Private Sub LoadVertLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lp As Integer, g As Boolean

        ' Uses the same row-to-number scheme as the text labels, through SymbolIndexMap.
        lp = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
        g = GetCheckedListBox3().GetItemChecked(GetCheckedListBox3().SelectedIndex)

        ' Numbers outside 1..NumVLab are rejected before VLab is indexed.
        If lp > _plot.Legend.NumVLab Or lp <= 0 Then Exit Sub

        With _plot.Legend
            ' Unlike the text and symbol loaders, the panel follows the stored Show flag, and the
            ' row's tick is not written back.
            If .VLab(lp).Show = 0 Then GetPanel15().Enabled = False Else GetPanel15().Enabled = True

            If .VLab(lp).CustomFont = 0 Then GetCheckBox42().Checked = False Else GetCheckBox42().Checked = True
            If .VLab(lp).CustomLayout = 0 Then GetCheckBox3().Checked = False Else GetCheckBox3().Checked = True
            If .VLab(lp).CustomTitle = 0 Then GetCheckBox9().Checked = False Else GetCheckBox9().Checked = True
            If .VLab(lp).CustomWidth = 0 Then GetCheckBox2().Checked = False Else GetCheckBox2().Checked = True
            If .VLab(lp).CustomLength = 0 Then GetCheckBox13().Checked = False Else GetCheckBox13().Checked = True

            If .VLab(lp).NewColumn = 0 Then GetCheckBox02().Checked = False Else GetCheckBox02().Checked = True
            If .VLab(lp).ShowVertSpace = 0 Then GetCheckBox5().Checked = False Else GetCheckBox5().Checked = True
            GetTextBox13().Text = .VLab(lp).TxT.Text
            GetTextBox3().Text = .VLab(lp).Title.Text

            GetSpinBox22().Value = .VLab(lp).Width
            GetSpinBox1().Value = .VLab(lp).Length
            GetSpinBox32().Value = .VLab(lp).VerticalSpace
        End With
    End Sub

    Private Sub LoadSymbolLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lp As Integer, g As Boolean

        ' Symbol labels go through ExtraSymbolIndexMap and are range-checked against NumSLab.
        lp = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
        g = GetCheckedListBox2().GetItemChecked(GetCheckedListBox2().SelectedIndex)

        If lp > _plot.Legend.NumSLab Or lp <= 0 Then Exit Sub
        If g = True Then
            _plot.Legend.SLab(lp).Show = 1
            GetPanel23().Enabled = True
        Else
            _plot.Legend.SLab(lp).Show = 0
            GetPanel23().Enabled = False
        End If

        With _plot.Legend
            If .SLab(lp).CustomFont = 0 Then GetCheckBox27().Checked = False Else GetCheckBox27().Checked = True
            If .SLab(lp).CustomLayout = 0 Then GetCheckBox14().Checked = False Else GetCheckBox14().Checked = True
            If .SLab(lp).CustomTitle = 0 Then GetCheckBox24().Checked = False Else GetCheckBox24().Checked = True
            If .SLab(lp).CustomSize = 0 Then GetCheckBox05().Checked = False Else GetCheckBox05().Checked = True

            GetTextBox22().Text = .SLab(lp).TxT.Text
            GetTextBox1().Text = .SLab(lp).Title.Text

            ' A size of zero or less is replaced by 100 and stored back into the label, so merely
            ' selecting the entry changes the plot's data. A positive size such as 80 is shown as
            ' is.
            If .SLab(lp).SymbolSize > 0 Then
                GetSpinBox06().Value = .SLab(lp).SymbolSize
            Else
                .SLab(lp).SymbolSize = 100
                GetSpinBox06().Value = .SLab(lp).SymbolSize
            End If

            If .SLab(lp).NewColumn = 0 Then GetCheckBox03().Checked = False Else GetCheckBox03().Checked = True
            If .SLab(lp).ShowVertSpace = 0 Then GetCheckBox62().Checked = False Else GetCheckBox62().Checked = True
            ' As for the text labels, the ticks' panels follow them here as well.
            GetPanel42().Enabled = GetCheckBox27().Checked
            GetPanel33().Enabled = GetCheckBox14().Checked
            GetPanel110().Enabled = GetCheckBox24().Checked
            GetPanel032().Enabled = GetCheckBox05().Checked
            GetPanel53().Enabled = GetCheckBox62().Checked
            GetSpinBox42().Value = .SLab(lp).VerticalSpace
        End With

        ' While IsUpdatingRefList is set, the load only fills the controls and leaves the legend
        ' selection untouched.
        If IsUpdatingRefList = False Then
            ApplyLegendSelection()
        End If

    End Sub

    Private Sub LoadExtraSymbol(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lp As Integer
        Dim b As Integer

        ' Extra symbols use the row directly, so row 0 is entry 1; Ref and Group are both read
        ' with that same number.
        lp = GetCheckedListBox6().SelectedIndex + 1
        b = lp

        With _plot.ExtraSymbols
            If .Ref(b).Active = 0 Then GetPanelNcSlot63().Enabled = False Else GetPanelNcSlot63().Enabled = True

            GetTextBoxNcSlot73().Text = .Ref(b).LocationX
            GetTextBoxNcSlot69().Text = .Ref(b).LocationY

            ' Draws the entry's group symbol onto the split button's image as a preview.
            AxisTextDrawing.DrawSymbolByShape(3, .Group(lp), GetSplitButtonSlot81().Image)
        End With
    End Sub

    Public Sub PicBox_Display()
        ' The preview is rebuilt only when auto-fit is on and the form is not minimized; otherwise
        ' the call does nothing.
        If AutoFit = False Then Exit Sub

        If WindowState = FormWindowState.Minimized Then Exit Sub
        LoadMetaFilePreview()
    End Sub

End Class
End Namespace
