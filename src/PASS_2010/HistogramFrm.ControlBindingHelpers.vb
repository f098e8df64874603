' Pushes the stored histogram settings into the form's controls and, while _isReady is False,
' attaches the form's event handlers to those same controls. Each binding method has two parts: an
' AddHandler block guarded by _isReady and a write of the current value. Once _isReady is True,
' calling them again only refreshes values and does not attach handlers a second time. The handler
' is always attached before the value is written, so the write itself can raise the event during
' setup. The last two handlers copy one entry of _histogram into the editing fields, turning the
' list's zero-based index into the entry number by adding one.
Option Strict Off
Option Explicit On
Namespace PASS_2010
Partial Public Class HistogramFrm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NumericUpDown.Value raises ArgumentOutOfRangeException when set outside Minimum..Maximum, so
    ''' the value is clamped first. For example, with a range of 0 to 100, 150 becomes 100, -5
    ''' becomes 0, and 42 is kept as it is.
    ''' </summary>
    Private Sub ClampSpinValue(ByRef spinBox As Global.Controls.SpinBoxNC, value As Integer)
        If Not _isReady Then
            ' The handler is attached through the NumericUpDown view of the control. Because of
            ' that, the clamped write below can already reach OnNumericValueChanged.
            AddHandler CType(spinBox, Windows.Forms.NumericUpDown).ValueChanged, AddressOf OnNumericValueChanged
        End If
        With CType(spinBox, Windows.Forms.NumericUpDown)
            If value < .Minimum Then
                .Value = .Minimum
            ElseIf value > .Maximum Then
                .Value = .Maximum
            Else
                .Value = value
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only wires Click to OnSettingsButtonClick; it writes no value, so calls made after _isReady
    ''' is True do nothing.
    ''' </summary>
    Private Sub BindButtonClick(ByRef button As Windows.Forms.Button)
        If Not _isReady Then
            AddHandler button.Click, AddressOf OnSettingsButtonClick
        End If
    End Sub

    ''' <summary>
    ''' Wires all three split-button events, then paints the given fill onto the button on every
    ''' call, so a later call reflects a changed fill.
    ''' </summary>
    Private Sub BindFillButton(ByRef button As Global.Controls.SplitButton, ByRef fill As Charting.Charting2.FillStructure)
        If Not _isReady Then
            AddHandler button.ButtonClicked, AddressOf OnSeriesSelected
            AddHandler button.CustomButtonClicked, AddressOf OnSeriesFillButtonClick
            AddHandler button.GetWindowReady, AddressOf OnFillColorClick
        End If
        With button
            Call Charting.PlotHelpers.SetSplitButtonFill(1, 0, button, fill)
        End With
    End Sub

    ''' <summary>
    ''' State 0 unchecks the box and disables the panel. Any other value, such as 1 or -1, checks it
    ''' and enables the panel, so the panel's Enabled always matches the box.
    ''' </summary>
    Private Sub SyncEnabledWithCheck(ByRef check As Windows.Forms.CheckBox, ByRef panel As Windows.Forms.Panel, ByRef state As Integer)
        If Not _isReady Then
            AddHandler check.CheckedChanged, AddressOf OnOptionCheckedChanged
        End If
        Select Case state
            Case 0
                With panel
                    .Enabled = False
                End With
                With check
                    .Checked = False
                End With
            Case Else
                With panel
                    .Enabled = True
                End With
                With check
                    .Checked = True
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Same rule as the single-panel overload, with both panels following the checkbox together.
    ''' </summary>
    Private Sub SyncEnabledWithCheck(ByRef check As Windows.Forms.CheckBox, ByRef panel As Windows.Forms.Panel, ByRef secondPanel As Windows.Forms.Panel, ByRef state As Integer)
        If Not _isReady Then
            AddHandler check.CheckedChanged, AddressOf OnOptionCheckedChanged
        End If
        Select Case state
            Case 0
                With panel
                    .Enabled = False
                End With
                With secondPanel
                    .Enabled = False
                End With
                With check
                    .Checked = False
                End With
            Case Else
                With panel
                    .Enabled = True
                End With
                With secondPanel
                    .Enabled = True
                End With
                With check
                    .Checked = True
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Checkbox-only form of the 0 = unchecked, nonzero = checked rule, with no panel to toggle.
    ''' </summary>
    Private Sub SyncEnabledWithCheck(ByRef check As Windows.Forms.CheckBox, ByRef state As Integer)
        If Not _isReady Then
            AddHandler check.CheckedChanged, AddressOf OnOptionCheckedChanged
        End If

        Select Case state
            Case 0
                With check
                    .Checked = False
                End With
            Case Else
                With check
                    .Checked = True
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Both checkboxes report to the one shared handler. Working out their checked states and the
    ''' panel's Enabled from state is left to ApplyThreeStateSelection.
    ''' </summary>
    Private Sub SyncEnabledWithCheck(ByRef check As Windows.Forms.CheckBox, ByRef secondCheck As Windows.Forms.CheckBox, ByRef panel As Windows.Forms.Panel, ByRef state As Integer)
        If Not _isReady Then
            AddHandler check.CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler secondCheck.CheckedChanged, AddressOf OnOptionCheckedChanged
        End If

        Call Charting.PlotHelpers.ApplyThreeStateSelection(check, secondCheck, panel, state)

    End Sub

    ''' <summary>
    ''' ApplyThreeStateSelection is called once per panel with the same checkboxes and state. The
    ''' checkboxes are therefore written twice with identical values, and both panels end up in the
    ''' same enabled state.
    ''' </summary>
    Private Sub SyncEnabledWithCheck(ByRef check As Windows.Forms.CheckBox, ByRef secondCheck As Windows.Forms.CheckBox, ByRef panel As Windows.Forms.Panel, ByRef secondPanel As Windows.Forms.Panel, ByRef state As Integer)
        If Not _isReady Then
            AddHandler check.CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler secondCheck.CheckedChanged, AddressOf OnOptionCheckedChanged
        End If

        Call Charting.PlotHelpers.ApplyThreeStateSelection(check, secondCheck, panel, state)
        Call Charting.PlotHelpers.ApplyThreeStateSelection(check, secondCheck, secondPanel, state)
    End Sub

    ''' <summary>
    ''' Inverted form: state 0 leaves the box unchecked and the panel enabled, while any nonzero
    ''' state checks the box and disables the panel.
    ''' </summary>
    Private Sub SyncInvertedPanelEnabled(ByRef check As Windows.Forms.CheckBox, ByRef panel As Windows.Forms.Panel, ByRef state As Integer)
        If Not _isReady Then
            AddHandler check.CheckedChanged, AddressOf OnOptionCheckedChanged
        End If
        Select Case state
            Case 0
                With panel
                    .Enabled = True
                End With
                With check
                    .Checked = False
                End With
            Case Else
                With panel
                    .Enabled = False
                End With
                With check
                    .Checked = True
                End With
        End Select
    End Sub

    ''' <summary>
    ''' The items are loaded from key only on the first call, inside the guard, so later calls reuse
    ''' the existing list and only move SelectedIndex. The index must be -1 or within the loaded
    ''' items, or ComboBox raises ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub SetComboIndex(ByRef combo As Global.Controls.ComboBoxNC, ByVal key As String, ByVal index As Integer)
        If Not _isReady Then
            ' SelectedIndexChanged goes to HistoTypeChanged before the items are loaded, so both
            ' loading and the index write can reach that handler during setup.
            AddHandler CType(combo, Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf HistoTypeChanged
            Call Charting.AppHelpers.LoadComboFromKey(combo, key)
        End If
        With CType(combo, Windows.Forms.ComboBox)
            .SelectedIndex = index
        End With
    End Sub


    ''' <summary>
    ''' Leaving the box reports to BinUnitComboChanged, while picking an item reports to
    ''' LegendComboChanged. The items come from key once, and the number is written as text on every
    ''' call through DoubleToStringOrEmpty.
    ''' </summary>
    Private Sub SetComboText(ByRef combo As Global.Controls.ComboBoxNC, ByVal key As String, ByVal value As Double)
        If Not _isReady Then
            AddHandler combo.Leave, AddressOf BinUnitComboChanged
            AddHandler CType(combo, Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf LegendComboChanged

            Call Charting.AppHelpers.LoadComboFromKey(combo, key)
        End If
        With CType(combo, Windows.Forms.ComboBox)
            .Text = Charting.PlotHelpers.DoubleToStringOrEmpty(value)
        End With
    End Sub

    ''' <summary>
    ''' Unlike SetComboIndex and SetComboText, this reloads the items from key on every call, before
    ''' the text is written. Leave and SelectedValueChanged both report to ComboBoxSelectionChanged.
    ''' </summary>
    Private Sub SetComboValue(ByRef combo As Global.Controls.ComboBoxNC, ByVal key As String, ByVal comboText As String)
        If Not _isReady Then
            AddHandler combo.Leave, AddressOf ComboBoxSelectionChanged
            AddHandler combo.SelectedValueChanged, AddressOf ComboBoxSelectionChanged
        End If

        Call Charting.AppHelpers.LoadComboFromKey(combo, key)
        combo.Text = comboText
    End Sub

    ''' <summary>
    ''' Reloads the items from key on every call and then selects by position. The index must
    ''' therefore be valid for the freshly loaded list.
    ''' </summary>
    Private Sub BindComboIndex(ByRef combo As Global.Controls.ComboBoxNC, ByVal key As String, ByVal index As Integer)
        If Not _isReady Then
            AddHandler CType(combo, Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf LegendComboChanged
        End If

        Call Charting.AppHelpers.LoadComboFromKey(combo, key)
        With CType(combo, Windows.Forms.ComboBox)
            .SelectedIndex = index
        End With
    End Sub

    ''' <summary>
    ''' Wires the three split-button events to the line-selection handlers and redraws the button's
    ''' line style from lineGroups on every call.
    ''' </summary>
    Private Sub BindLineGroupsButton(ByRef button As Global.Controls.SplitButton, ByRef lineGroups As Charting.Charting2.LineGroupsStructure)
        If Not _isReady Then
            AddHandler button.GetWindowReady, AddressOf ResetLineSelection
            AddHandler button.ButtonClicked, AddressOf OnSelectedIndexChanged
            AddHandler button.CustomButtonClicked, AddressOf ShowSelectedLine
        End If
        Call Charting.PlotHelpers.DrawLineStyleButton(0, button, lineGroups)
    End Sub

    ''' <summary>
    ''' Any exception, whether from attaching handlers or from drawing the symbol, is caught and
    ''' discarded, so the caller always returns normally.
    ''' </summary>
    Private Sub ApplySymbolImage(ByRef button As Global.Controls.SplitButton, ByRef symbol As Charting.Charting2.SymbolStructure)
        Try
            If Not _isReady Then
                AddHandler button.ButtonClicked, AddressOf OnSymbolChanged
                AddHandler button.CustomButtonClicked, AddressOf OnSymbolSelected
                AddHandler button.GetWindowReady, AddressOf OnPickerClick
            End If
            ' The symbol is drawn into the button's existing Image.
            Call Charting.AxisTextDrawing.DrawSymbolByShape(3, symbol, button.Image)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' All 25 legend-position radio buttons share LegendPositionChanged. The stored Legend.Inside
    ''' and Legend.Position then decide which single button is checked.
    ''' </summary>
    Private Sub InitLegendRadios()
        If Not _isReady Then
            AddHandler Me.GetRadioButton16().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton15().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton14().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton07().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton25().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton24().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton23().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton10().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton06().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton22().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton21().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton20().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton09().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton05().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton19().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton18().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton17().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton08().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton13().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton12().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton11().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton04().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton03().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton02().CheckedChanged, AddressOf LegendPositionChanged
            AddHandler Me.GetRadioButton01().CheckedChanged, AddressOf LegendPositionChanged
        End If

        ' Inside 0 selects from the outside group and Inside 1 from the inside group. Any other
        ' Inside value, or a Position with no case in its group, checks nothing and leaves the
        ' radios as they were.
        Select Case _histogram.Legend.Inside

            Case Is = 0

                ' Positions 0 to 5 map to buttons 16 down to 11, 6 to 8 map to 07 down to 05, 9 to
                ' 11 map to 10 down to 08, and 13 to 16 map to 04 down to 01; position 12 has no
                ' button here. For example, Position 9 checks RadioButton10.
                Select Case _histogram.Legend.Position

                    Case 0
                        GetRadioButton16().Checked = True
                    Case 1
                        GetRadioButton15().Checked = True
                    Case 2
                        GetRadioButton14().Checked = True
                    Case 3
                        GetRadioButton13().Checked = True
                    Case 4
                        GetRadioButton12().Checked = True
                    Case 5
                        GetRadioButton11().Checked = True
                    Case 6
                        GetRadioButton07().Checked = True
                    Case 7
                        GetRadioButton06().Checked = True
                    Case 8
                        GetRadioButton05().Checked = True
                    Case 9
                        GetRadioButton10().Checked = True
                    Case 10
                        GetRadioButton09().Checked = True
                    Case 11
                        GetRadioButton08().Checked = True
                    Case 13
                        GetRadioButton04().Checked = True
                    Case 14
                        GetRadioButton03().Checked = True
                    Case 15
                        GetRadioButton02().Checked = True
                    Case 16
                        GetRadioButton01().Checked = True
                End Select
            Case Is = 1
                ' Only positions 0 to 5, 7, 10 and 12 have an inside button. For example, Position
                ' 12 checks RadioButton21, while Position 6 checks nothing.
                Select Case _histogram.Legend.Position
                    Case 0
                        GetRadioButton25().Checked = True
                    Case 1
                        GetRadioButton24().Checked = True
                    Case 2
                        GetRadioButton23().Checked = True
                    Case 3
                        GetRadioButton19().Checked = True
                    Case 4
                        GetRadioButton18().Checked = True
                    Case 5
                        GetRadioButton17().Checked = True
                    Case 7
                        GetRadioButton22().Checked = True
                    Case 12
                        GetRadioButton21().Checked = True
                    Case 10
                        GetRadioButton20().Checked = True
                End Select
        End Select


    End Sub
    ''' <summary>
    ''' State 0, 1 or 2 checks the first, second or third option, and all three report to
    ''' LegendStyleChanged. Any other state checks none of them.
    ''' </summary>
    Private Sub BindRadioGroup(ByRef firstOption As Global.Controls.RadioButtonNC, ByRef secondOption As Global.Controls.RadioButtonNC, ByRef thirdOption As Global.Controls.RadioButtonNC, ByRef state As Integer)
        If Not _isReady Then
            AddHandler firstOption.CheckedChanged, AddressOf LegendStyleChanged
            AddHandler secondOption.CheckedChanged, AddressOf LegendStyleChanged
            AddHandler thirdOption.CheckedChanged, AddressOf LegendStyleChanged
        End If

        Select Case state
            Case 0
                firstOption.Checked = True
            Case 1
                secondOption.Checked = True
            Case 2
                thirdOption.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Mode 0 reports an edit only when focus leaves the box, while mode 1 reports on every
    ''' keystroke through TextChanged. Any other mode attaches no handler, yet the text is still
    ''' written.
    ''' </summary>
    Private Sub BindTextBox(ByVal mode As Integer, ByRef textBox As Global.Controls.TextBoxNC, ByVal fieldText As String)
        If Not _isReady Then
            Select Case mode
                Case 0
                    AddHandler textBox.Leave, AddressOf OnFieldTextChanged
                Case 1
                    AddHandler textBox.TextChanged, AddressOf OnFieldTextChanged
            End Select
        End If
        ' In mode 1 this write can already raise OnFieldTextChanged, since the handler was
        ' attached just before.
        textBox.Text = fieldText
    End Sub

    Private Sub OnEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The list's zero-based SelectedIndex plus one selects the line entry, so the first list item
    ''' edits Line(1). A selected item is expected, because with no selection the index is -1 and
    ''' GetItemChecked raises ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub OnLineSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim isChecked As Boolean
        Dim index As Integer = GetCheckedList1().SelectedIndex
        isChecked = GetCheckedList1().GetItemChecked(index)
        Dim lineIndex As Integer = index + 1
        ' The item's check box is the source of truth: it is copied into Active as 1 or 0, and
        ' Panel48 is enabled to match.
        If isChecked Then
            _histogram.Line(lineIndex).Active = 1
            GetPanel48().Enabled = True
        Else
            _histogram.Line(lineIndex).Active = 0
            GetPanel48().Enabled = False
        End If
        ' The coordinates are assigned straight to Text, which relies on Option Strict Off for the
        ' implicit conversion to String.
        GetTextBox4().Text = _histogram.Line(lineIndex).X1
        GetTextBox3().Text = _histogram.Line(lineIndex).X2
        GetTextBox22().Text = _histogram.Line(lineIndex).Y1
        GetTextBox14().Text = _histogram.Line(lineIndex).Y2
        Dim lineButton As Global.Controls.SplitButton = GetSplitButton19()
        Call Charting.PlotHelpers.DrawLineStyleButton(0, lineButton, _histogram.Line(lineIndex).Line)
        ' The button is redrawn through a local copy and then stored back through SetSplitButton19.
        SetSplitButton19(lineButton)
    End Sub

    ''' <summary>
    ''' The list's SelectedIndex plus one selects the comment, so the first list item edits
    ''' Comments(1). An Active value of 0 disables Panel6, and any other value enables it.
    ''' </summary>
    Private Sub OnCommentSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = GetCheckedList2().SelectedIndex + 1
        If _histogram.Labs.Comments(index).Active = 0 Then
            GetPanel6().Enabled = False
        Else
            GetPanel6().Enabled = True
        End If
        get_TextBoxSlot2().Text = _histogram.Labs.Comments(index).Text
        GetTextBox5().Text = _histogram.Labs.Comments(index).LocationV
        get_TextBoxSlot1().Text = _histogram.Labs.Comments(index).LocationH
        ' These spin-box writes are not clamped as in ClampSpinValue, so a stored Rotation, ShiftV
        ' or ShiftH outside a box's Minimum..Maximum raises ArgumentOutOfRangeException.
        get_SpinBoxSlot2().Value = CDec(_histogram.Labs.Comments(index).Rotation)
        GetSpinBox13().Value = CDec(_histogram.Labs.Comments(index).ShiftV)
        get_SpinBoxSlot1().Value = CDec(_histogram.Labs.Comments(index).ShiftH)
        ' StartBackgroundWork runs only after every field for the chosen comment has been filled.
        StartBackgroundWork()
    End Sub
End Class
End Namespace
