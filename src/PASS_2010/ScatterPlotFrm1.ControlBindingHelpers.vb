' Loads stored plot settings into this form's controls and, unless AutoFit is True, subscribes the
' form's change handlers to those controls. The helpers follow one order: attach handlers first,
' then assign the stored value. As a result, any control that raises a change event on assignment
' can already reach its handler while loading. Check boxes also enable or disable the panels they
' govern, and drawing and combo filling are handed to Charting.PlotHelpers, Charting.AppHelpers
' and Charting.AxisTextDrawing. The On...Selected handlers take the list's selected index plus one
' to address a 1-based entry in _plot and copy that entry into the editing controls; for legend
' groups and lines they also write the row's checked state back into the entry.
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits Form

    ''' <summary>
    ''' The subscription comes before the assignment, so setting Value can already reach
    ''' OnSpinValueChanged. Each call made with AutoFit False adds one more subscription, so two
    ''' calls for the same box make the handler run twice per change.
    ''' </summary>
    Private Sub SetSpinBoxValue(ByRef SpinNC As SpinBoxNC, ByVal Val As Integer)
        If AutoFit = False Then AddHandler SpinNC.ValueChanged, AddressOf OnSpinValueChanged
        SpinNC.Value = Val
    End Sub

    ''' <summary>
    ''' Only subscribes; no value is read or set, and nothing happens at all when AutoFit is True.
    ''' </summary>
    Private Sub WireButtonClick(ByRef SomeButton As Button)
        If AutoFit = False Then
        AddHandler SomeButton.Click, AddressOf HandleOptionButtonClick
        End If
    End Sub

    ''' <summary>
    ''' The fill preview is drawn whatever AutoFit is, so the button reflects Prefs even when no
    ''' handlers are attached.
    ''' </summary>
    Private Sub InitFillSplitButton(ByRef SomeButton As SplitButton, ByRef Prefs As Charting.Charting2.FillStructure)
        If AutoFit = False Then
        AddHandler SomeButton.ButtonClicked, AddressOf ApplyFillColor
        AddHandler SomeButton.CustomButtonClicked, AddressOf ApplyFillPicker
        AddHandler SomeButton.GetWindowReady, AddressOf ApplyFillDefault
        End If
        Charting.PlotHelpers.SetSplitButtonFill(1, 0, SomeButton, Prefs)
    End Sub

    ''' <summary>
    ''' Zero means off: SetValue 0 unchecks the box and disables the panel, while any other value
    ''' (1, -1, 5) checks it and enables the panel. The panel is set before Checked, so it already
    ''' matches by the time this_CheckedChanged can run.
    ''' </summary>
    Private Sub BindCheckToPanel(ByRef SomeCheckBox As CheckBox, ByRef SomePanel As Panel, ByRef SetValue As Integer)
        If AutoFit = False Then AddHandler SomeCheckBox.CheckedChanged, AddressOf this_CheckedChanged
        If SetValue = 0 Then
            SomePanel.Enabled = False
            SomeCheckBox.Checked = False
        Else
            SomePanel.Enabled = True
            SomeCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as BindCheckToPanel, with both panels following the one check box.
    ''' </summary>
    Private Sub BindCheckToPanels(ByRef SomeCheckBox As CheckBox, ByRef SomePanel As Panel, ByRef SomePanel2 As Panel, ByRef SetValue As Integer)
        If AutoFit = False Then AddHandler SomeCheckBox.CheckedChanged, AddressOf this_CheckedChanged
        If SetValue = 0 Then
            SomePanel.Enabled = False
            SomePanel2.Enabled = False
            SomeCheckBox.Checked = False
        Else
            SomePanel.Enabled = True
            SomePanel2.Enabled = True
            SomeCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Only the check state is set; no panel is enabled or disabled here.
    ''' </summary>
    Private Sub BindCheckToValue(ByRef SomeCheckBox As CheckBox, ByRef SetValue As Integer)
        If AutoFit = False Then AddHandler SomeCheckBox.CheckedChanged, AddressOf this_CheckedChanged
        If SetValue = 0 Then
            SomeCheckBox.Checked = False
        Else
            SomeCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Both boxes share this_CheckedChanged; how GroupSetValue is spread over the two boxes and the
    ''' panel is decided inside ApplyThreeStateSelection.
    ''' </summary>
    Private Sub BindCheckPairToPanel(ByRef SomeCheckBox As CheckBox, ByRef SomeCheckBox2 As CheckBox, ByRef SomePanel As Panel, ByRef GroupSetValue As Integer)
        If AutoFit = False Then
            AddHandler SomeCheckBox.CheckedChanged, AddressOf this_CheckedChanged
            AddHandler SomeCheckBox2.CheckedChanged, AddressOf this_CheckedChanged
        End If


        Charting.PlotHelpers.ApplyThreeStateSelection(SomeCheckBox, SomeCheckBox2, SomePanel, GroupSetValue)

    End Sub

    Private Sub BindCheckPairToPanels(ByRef SomeCheckBox As CheckBox, ByRef SomeCheckBox2 As CheckBox, ByRef SomePanel As Panel, ByRef SomePanel2 As Panel, ByRef GroupSetValue As Integer)
        If AutoFit = False Then
            AddHandler SomeCheckBox.CheckedChanged, AddressOf this_CheckedChanged
            AddHandler SomeCheckBox2.CheckedChanged, AddressOf this_CheckedChanged
        End If
        ' Each panel gets its own call with the same two boxes and the same GroupSetValue.
        Charting.PlotHelpers.ApplyThreeStateSelection(SomeCheckBox, SomeCheckBox2, SomePanel, GroupSetValue)
        Charting.PlotHelpers.ApplyThreeStateSelection(SomeCheckBox, SomeCheckBox2, SomePanel2, GroupSetValue)
    End Sub

    ''' <summary>
    ''' Listening on both Leave and SelectedValueChanged lets typed text, committed when focus
    ''' leaves, and picks from the list both reach OnSettingChanged.
    ''' </summary>
    Private Sub SetComboBoxText(ByRef SomeComboBox As ComboBoxNC, ByVal CaseDescription As String, ByVal SetText As String)
        If AutoFit = False Then
            AddHandler SomeComboBox.Leave, AddressOf OnSettingChanged
            AddHandler SomeComboBox.SelectedValueChanged, AddressOf OnSettingChanged
        End If
        ' Items are loaded from the CaseDescription key before Text is assigned, so SetText can
        ' match one of the loaded items.
        Charting.AppHelpers.LoadComboFromKey(SomeComboBox, CaseDescription)
        SomeComboBox.Text = SetText
    End Sub

    Private Sub SetComboBoxSelectedIndex(ByRef SomeComboBox As ComboBoxNC, ByVal CaseDescription As String, ByVal SelectedIndex As Integer)
        If AutoFit = False Then AddHandler SomeComboBox.SelectedIndexChanged, AddressOf OnLegendOptionChanged
        ' The list is filled before SelectedIndex is set, so the index refers to the freshly
        ' loaded items; the index is not range-checked here.
        Charting.AppHelpers.LoadComboFromKey(SomeComboBox, CaseDescription)
        SomeComboBox.SelectedIndex = SelectedIndex
    End Sub

    ''' <summary>
    ''' GetWindowReady, the main click and the custom click each get their own handler; the
    ''' line-style preview is drawn from LinePrefs whatever AutoFit is.
    ''' </summary>
    Private Sub InitLineGroupsButton(ByRef SmallSymbolB As SplitButton, ByRef LinePrefs As Charting.Charting2.LineGroupsStructure)
        If AutoFit = False Then
            AddHandler SmallSymbolB.GetWindowReady, AddressOf ResetFillMode

            AddHandler SmallSymbolB.ButtonClicked, AddressOf ApplyLineFormat

            AddHandler SmallSymbolB.CustomButtonClicked, AddressOf ApplyLineFormat2
        End If

        Charting.PlotHelpers.DrawLineStyleButton(0, SmallSymbolB, LinePrefs)

    End Sub

    Private Sub InitSymbolButton(ByRef SmallSymbolB As SplitButton, ByRef GroupSymbol As Charting.Charting2.SymbolStructure)
        If AutoFit = False Then
            AddHandler SmallSymbolB.ButtonClicked, AddressOf ApplyExtraSymbolImage

            AddHandler SmallSymbolB.CustomButtonClicked, AddressOf ApplySymbolImage


            AddHandler SmallSymbolB.GetWindowReady, AddressOf OpenSymbolEditor

        End If
        ' The symbol preview is rendered with the button's Image as the target argument, after any
        ' handlers are attached.
        Charting.AxisTextDrawing.DrawSymbolByShape(3, GroupSymbol, SmallSymbolB.Image)
    End Sub

    ''' <summary>
    ''' Twenty-five radio buttons share OnLegendPositionChanged; which one is checked is derived
    ''' from the pair Legend.Inside and Legend.Position.
    ''' </summary>
    Private Sub UpdateLegendPositionRadios()
        If AutoFit = False Then
            AddHandler RadioOption12.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption11.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption10.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption3.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler LinearRadio.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption20.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption19.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption6.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler ScaleRadioX.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption18.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption17.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption16.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption5.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler LogRadio.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption15.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption14.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption13.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption4.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption9.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption8.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler RadioOption7.CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler GetRadioButton4().CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler GetRadioButton3().CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler GetRadioButton2().CheckedChanged, AddressOf OnLegendPositionChanged
            AddHandler GetRadioButton1().CheckedChanged, AddressOf OnLegendPositionChanged
        End If
        ' Inside 0 covers positions 0 to 11 and 13 to 16. For example, Inside 0 with Position 7
        ' checks ScaleRadioX, while Position 12 or any unlisted value leaves every radio as it
        ' was.
        If _plot.Legend.Inside = 0 Then
            Select Case _plot.Legend.Position
                Case 0
                    RadioOption12.Checked = True
                Case 1
                    RadioOption11.Checked = True
                Case 2
                    RadioOption10.Checked = True
                Case 3
                    RadioOption9.Checked = True
                Case 4
                    RadioOption8.Checked = True
                Case 5
                    RadioOption7.Checked = True
                Case 6
                    RadioOption3.Checked = True
                Case 7
                    ScaleRadioX.Checked = True
                Case 8
                    LogRadio.Checked = True
                Case 9
                    RadioOption6.Checked = True
                Case 10
                    RadioOption5.Checked = True
                Case 11
                    RadioOption4.Checked = True
                Case 13
                    GetRadioButton4().Checked = True
                Case 14
                    GetRadioButton3().Checked = True
                Case 15
                    GetRadioButton2().Checked = True
                Case 16
                    GetRadioButton1().Checked = True
            End Select
        ElseIf _plot.Legend.Inside = 1 Then
            Select Case _plot.Legend.Position
                Case 0
                    LinearRadio.Checked = True
                Case 1
                    RadioOption20.Checked = True
                Case 2
                    RadioOption19.Checked = True
                Case 3
                    RadioOption15.Checked = True
                Case 4
                    RadioOption14.Checked = True
                Case 5
                    RadioOption13.Checked = True
                Case 7
                    RadioOption18.Checked = True
                Case 12
                    RadioOption17.Checked = True
                Case 10
                    RadioOption16.Checked = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' SomeIndex picks the trigger: 0 subscribes to Leave, firing once editing ends, and 1
    ''' subscribes to TextChanged, firing on every edit. Any other value subscribes nothing. Text is
    ''' set after subscribing, so with index 1 the initial assignment can itself reach
    ''' OnLabelTextChanged.
    ''' </summary>
    Private Sub SetTextBoxValue(ByVal SomeIndex As Integer, ByRef SomeTextBox As TextBoxNC, ByVal Str1 As String)
        If AutoFit = False Then
            Select Case SomeIndex
                Case 0
                    AddHandler SomeTextBox.Leave, AddressOf OnLabelTextChanged
                Case 1
                    AddHandler SomeTextBox.TextChanged, AddressOf OnLabelTextChanged
            End Select
        End If
        SomeTextBox.Text = Str1
    End Sub

    ''' <summary>
    ''' Runs when a legend group is picked. The list index is zero-based while GroupOrder is read
    ''' from 1, so row 0 reads GroupOrder(1), which yields the GLab index to edit. A row must be
    ''' selected for these lookups to work.
    ''' </summary>
    Private Sub OnLegendGroupSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CheckBoxYN As Boolean
        Dim Group As Integer
        Group = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
        CheckBoxYN = GetCheckedListBox4().GetItemChecked(GetCheckedListBox4().SelectedIndex)
        With _plot.Legend.GLab(Group)

            ' The row's check state is written into the group as Show 0 or 1 and the group's panel
            ' is enabled to match, before the remaining settings are shown.
            If CheckBoxYN = False Then
                .Show = 0
                GetPanel112().Enabled = False

            Else
                .Show = 1
                GetPanel112().Enabled = True
            End If
            ' Each of the seven flags below follows the same rule: 0 clears its check box, and any
            ' other value checks it.
            Select Case .CustomFont
                Case 0
                    GetCheckBox26().Checked = False
                Case Else
                    GetCheckBox26().Checked = True

            End Select
            Select Case .CustomLabel
                Case 0
                    GetCheckBox15().Checked = False
                Case Else
                    GetCheckBox15().Checked = True

            End Select
            Select Case .CustomLayout
                Case 0
                    GetCheckBox32().Checked = False
                Case Else
                    GetCheckBox32().Checked = True

            End Select
            Select Case .CustomTitle
                Case 0
                    GetCheckBox7().Checked = False
                Case Else
                    GetCheckBox7().Checked = True

            End Select
            Select Case .CustomSize
                Case 0
                    GetCheckBox01().Checked = False
                Case Else
                    GetCheckBox01().Checked = True

            End Select
            Select Case .NewColumn
                Case 0
                    GetCheckBox06().Checked = False
                Case Else
                    GetCheckBox06().Checked = True

            End Select

            Select Case .ShowVertSpace
                Case 0
                    GetCheckBox35().Checked = False
                Case Else
                    GetCheckBox35().Checked = True

            End Select
            ' Text fields and spin values are copied as stored; SymbolSize goes into
            ' IntervalSpinBox and VerticalSpace into the thirteenth spin box.
            GetTextBoxNcSlot89().Text = .TxT.Text
            GetTextBox12().Text = .Title.Text
            IntervalSpinBox.Value = .SymbolSize
            GetSpinBox13().Value = .VerticalSpace

        End With
    End Sub

    ''' <summary>
    ''' Line entries are 1-based, so list row 0 edits _plot.Line(1).
    ''' </summary>
    Private Sub OnLineSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Item As Integer
        Dim YesNoBool As Boolean
        Dim LineNum As Integer
        Dim LineButton As SplitButton

        Item = GetCheckedListBox5().SelectedIndex
        YesNoBool = GetCheckedListBox5().GetItemChecked(Item)
        LineNum = Item + 1

        ' The row's checked state is written back as Active 1 or 0, and the editing panel is
        ' enabled only for an active line.
        Select Case YesNoBool

            Case False
                _plot.Line(LineNum).Active = 0
                GetPanelNcSlot3().Enabled = False


            Case True
                _plot.Line(LineNum).Active = 1
                GetPanelNcSlot3().Enabled = True

        End Select
        GetTextBoxNcSlot17().Text = _plot.Line(LineNum).X1
        GetTextBoxNcSlot9().Text = _plot.Line(LineNum).X2
        GetTextBoxNcSlot13().Text = _plot.Line(LineNum).Y1
        GetTextBoxNcSlot5().Text = _plot.Line(LineNum).Y2


        ' The line-style preview for the selected line is redrawn on the slot-19 button, and that
        ' button is then passed to SetSplitButtonSlot20.
        LineButton = GetSplitButtonSlot19()
        Charting.PlotHelpers.DrawLineStyleButton(0, LineButton, _plot.Line(LineNum).Line)
        SetSplitButtonSlot20(LineButton)
    End Sub

    Private Sub OnCommentSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Item As Integer

        ' Comments are also addressed from 1. Unlike the group and line handlers, this one only
        ' reads: the panel follows the stored Active value rather than the list's check state.
        Item = GetCheckedListBox7().SelectedIndex + 1
        Select Case _plot.Labs.Comments(Item).Active
            Case 0
                GetPanelNcSlot41().Enabled = False
            Case Else
                GetPanelNcSlot41().Enabled = True
        End Select
        GetTextBoxNcSlot45().Text = _plot.Labs.Comments(Item).Text
        GetTextBoxNcSlot49().Text = _plot.Labs.Comments(Item).LocationV
        GetTextBoxNcSlot47().Text = _plot.Labs.Comments(Item).LocationH
        GetSpinBoxNcSlot51().Value = _plot.Labs.Comments(Item).Rotation
        GetSpinBoxNcSlot55().Value = _plot.Labs.Comments(Item).ShiftV
        GetSpinBoxNcSlot57().Value = _plot.Labs.Comments(Item).ShiftH

        ' Called only after every field of the selected comment has been loaded into its control.
        StartBackgroundWork()

    End Sub

End Class
End Namespace
