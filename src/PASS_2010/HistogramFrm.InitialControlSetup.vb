' Loads the histogram settings held in _histogram into the editor's controls, one group at a time:
' chart type, bin parameters, titles, axis labels, comments, bin units, reference limits, crossing
' axes, extra lines, axis lines, ticks, symbols, borders and traces, legend, example data, and
' grids. Handlers for the selection lists, check lists, four settings buttons and the fill
' transparency spin box are joined only while _isReady is False. A repeat run therefore reloads
' values without doubling those handlers, and _isReady itself is not changed here. Most steps hand
' a control and a stored value to a shared helper, with item lists read from StringTable5. The
' order matters in places: lists are filled before an entry is selected, extra lines are built
' after their text is loaded, and some panels are re-synced after the series and line lists load.
#Region "Imports"
Imports Charting
#End Region

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits Form

#Region " Initial User Settings "
    ''' <summary>
    ''' Safe to call more than once. Each call re-reads every value from _histogram, while the
    ''' guarded handler block below runs only while _isReady is False.
    ''' </summary>
    Private Sub SetUpHistogramControls()
        'Join the list and button events only once.
        If Not _isReady Then
            ' AddHandler on an event that already holds the same delegate would run the handler
            ' twice per event. That is why these fourteen joins sit behind the _isReady check
            ' instead of running on every reload.
            AddHandler GetCheckedList2.SelectedIndexChanged, AddressOf OnCommentSelected
            AddHandler GetCheckedList1.SelectedIndexChanged, AddressOf OnLineSelected
            AddHandler GetCheckedListBox12.SelectedIndexChanged, AddressOf LoadVerticalLabelSettings
            AddHandler GetCheckedListBox1.SelectedIndexChanged, AddressOf LoadHorizontalLabelSettings
            AddHandler GetCheckedListBox13.SelectedIndexChanged, AddressOf OnEmptyEvent
            ' The five checked lists share one ItemCheck handler, and the four buttons below share
            ' OnSettingsButtonClick. Both handlers must tell the source apart from the sender they
            ' receive, so a new list or button joined here needs a matching case there.
            AddHandler GetCheckedListBox12.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler GetCheckedListBox1.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler GetCheckedListBox13.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler GetCheckedList1.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler GetCheckedList2.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler GetButton33.Click, AddressOf OnSettingsButtonClick
            AddHandler GetButton23.Click, AddressOf OnSettingsButtonClick
            AddHandler GetButton55.Click, AddressOf OnSettingsButtonClick
            AddHandler GetButton43.Click, AddressOf OnSettingsButtonClick
        End If

        ' Slots 1 to 4 are refilled from the resource table on every call, and slot 0 is never
        ' written here. Code that loops over _binLabels from 0 would meet whatever that slot
        ' already held.
        _binLabels(1) = StringTable5.GetResourceId(12035)
        _binLabels(2) = StringTable5.GetResourceId(11367)
        _binLabels(3) = StringTable5.GetResourceId(45457)
        _binLabels(4) = StringTable5.GetResourceId(45492)

#Region " Group - Group Type "
        '===================================================================================
        '                           Group - Group Type
        '===================================================================================
        Select Case _histogram.GroupType
            ' Only group types 100 and 1 change anything. Any other value leaves the type combo,
            ' its caption and the two option boxes exactly as they were.
            Case 100
                SetComboIndex(SelectionComboBox, StringTable5.GetResourceId(12309), _histogram.HP.HistoType)
                SyncInvertedPanelEnabled(OptionCheckBox4, Panel32, _histogram.HP.FillColorSource)
                SyncEnabledWithCheck(OptionCheckBox3, _histogram.HP.LineColorSource)
            ' Type 1 hides four controls, and nothing in this method makes them visible again. A
            ' later call with type 100 fills them with values but does not show them.
            Case 1
                SelectionComboBox.Visible = False
                CaptionLabel1.Visible = False
                OptionCheckBox3.Visible = False
                OptionCheckBox4.Visible = False
        End Select
#End Region

#Region " Group - Bin Parameters "
        '===================================================================================
        '                           Group - Bin Parameters
        '===================================================================================
        SyncEnabledWithCheck(GetCheckBox53, _histogram.HP.CumulativeScale)
        ' The three radio buttons are passed in a fixed order along with BinType. Reordering the
        ' arguments would change which button matches which stored bin type.
        BindRadioGroup(GetRadioButton1, GetRadioButton3, GetRadioButton2, _histogram.HP.BinType)
        ClampSpinValue(GetSpinBox62, _histogram.HP.BinCountIn)
        ClampSpinValue(GetSpinBox53, _histogram.HP.MaxUniques)
        BindFillButton(SplitButton2, _histogram.HP.Histo.Fill)
        BindLineGroupsButton(SplitButton1, _histogram.HP.Histo.Line)
        ' All three bin bounds are passed in their string form, not as numbers. The text boxes
        ' therefore show exactly what is stored, including an empty or non-numeric entry.
        BindTextBox(0, GetTextBox32, _histogram.HP.BinIntMinStr)
        BindTextBox(0, GetTextBox15, _histogram.HP.BinNumMinStr)
        BindTextBox(0, GetTextBox23, _histogram.HP.BinNumMaxStr)

        ' The handler is joined before Value is assigned on the next line. The assignment can
        ' therefore raise FillTransparencyChanged during setup whenever the stored transparency
        ' differs from the spin box's current value.
        If Not _isReady Then
            AddHandler SpinBox1.ValueChanged, AddressOf FillTransparencyChanged
        End If
        SpinBox1.Value = _histogram.HP.Histo.FillTransparency

        SyncEnabledWithCheck(OptionCheckBox1, Panel2, _histogram.HP.Histo.ActiveFill)
        SyncEnabledWithCheck(OptionCheckBox2, Panel1, _histogram.HP.Histo.ActiveLine)
        SyncEnabledWithCheck(GetCheckBox4, _histogram.HP.InteriorLines)
        SyncEnabledWithCheck(GetCheckBoxNC28, _histogram.Symbols.ShowSymbols)
#End Region

#Region " Group - Titles "
        '===================================================================================
        '                           Group - Titles
        '===================================================================================
        SyncEnabledWithCheck(GetCheckBox46, GetPanel26, _histogram.Labs.TitleTop1.Active)
        ' Three caption lists are read once and shared. List 1 serves Top 1 and Left 1, list 2
        ' serves Top 2 and Left 2, and list 3 serves both bottom titles and both right titles.
        Dim captionItems1 As String = StringTable5.GetResourceId(67297)
        Dim captionItems2 As String = StringTable5.GetResourceId(67507)
        Dim captionItems3 As String = StringTable5.GetResourceId(67671)
        SetComboValue(GetComboBox24, captionItems1, _histogram.Labs.TitleTop1.Text)
        SyncEnabledWithCheck(GetCheckBox16, GetPanel410, _histogram.Labs.TitleTop2.Active)
        SetComboValue(GetComboBox4, captionItems2, _histogram.Labs.TitleTop2.Text)
        SyncEnabledWithCheck(GetCheckBox22, GetPanel5, _histogram.Labs.TitleBottom1.Active)
        SetComboValue(GetComboBox52, captionItems3, _histogram.Labs.TitleBottom1.Text)
        SyncEnabledWithCheck(GetCheckBox33, GetPanel35, _histogram.Labs.TitleBottom2.Active)
        SetComboValue(GetComboBox33, captionItems3, _histogram.Labs.TitleBottom2.Text)
        SyncEnabledWithCheck(GetNcCheckBox2, GetNcPanel5, _histogram.Labs.TitleLeft1.Active)
        SetComboValue(GetNcComboBox3, captionItems1, _histogram.Labs.TitleLeft1.Text)
        SyncEnabledWithCheck(GetNcCheckBox3, GetNcPanel6, _histogram.Labs.TitleLeft2.Active)
        SetComboValue(GetComboBox12, captionItems2, _histogram.Labs.TitleLeft2.Text)
        SyncEnabledWithCheck(GetNcCheckBox1, GetNcPanel4, _histogram.Labs.TitleRight1.Active)
        SetComboValue(GetNcComboBox2, captionItems3, _histogram.Labs.TitleRight1.Text)
        SyncEnabledWithCheck(GetNcCheckBox4, GetNcPanel3, _histogram.Labs.TitleRight2.Active)
        SetComboValue(GetNcComboBox1, captionItems3, _histogram.Labs.TitleRight2.Text)

        ' These sixteen calls are not behind the _isReady check, so BindButtonClick runs again for
        ' each button on every reload of the editor.
        BindButtonClick(GetButton4)
        BindButtonClick(GetButton8)
        BindButtonClick(GetButton10)
        BindButtonClick(GetButton6)
        BindButtonClick(GetButton32)
        BindButtonClick(GetButton73)
        BindButtonClick(GetButton9)
        BindButtonClick(GetButton54)
        BindButtonClick(GetNcButton6)
        BindButtonClick(GetButton24)
        BindButtonClick(GetNcButton4)
        BindButtonClick(GetNcButton2)
        BindButtonClick(GetNcButton5)
        BindButtonClick(GetButton110)
        BindButtonClick(GetNcButton3)
        BindButtonClick(GetNcButton1)
#End Region

#Region " Group - Axis Labels "
        '===================================================================================
        '                           Group - Axis Labels
        '===================================================================================
        SyncEnabledWithCheck(CheckBox2, Panel4, _histogram.AxisLeft.Label.Active)
        ' Each axis label check box is passed with one panel and that axis's Active flag, in the
        ' same pattern as the titles above.
        SyncEnabledWithCheck(CheckBox3, Panel3, _histogram.AxisRight.Label.Active)
        SyncEnabledWithCheck(CheckBox6A, Panel9A, _histogram.AxisTop.Label.Active)
        SyncEnabledWithCheck(CheckBox5A, Panel8A, _histogram.AxisBottom.Label.Active)
        ' The left and right axes share the Y list, and the top and bottom axes share the X list.
        Dim axisLabelItemsX As String = StringTable5.GetResourceId(67734)
        Dim axisLabelItemsY As String = StringTable5.GetResourceId(67797)
        SetComboValue(ComboBox4, axisLabelItemsY, _histogram.AxisLeft.Label.Text)
        SetComboValue(ComboBox3, axisLabelItemsY, _histogram.AxisRight.Label.Text)
        SetComboValue(ComboBox7A, axisLabelItemsX, _histogram.AxisTop.Label.Text)
        SetComboValue(ComboBox6A, axisLabelItemsX, _histogram.AxisBottom.Label.Text)

        ' Like the title buttons, these thirteen BindButtonClick calls run on every call of this
        ' method, not only on the first.
        BindButtonClick(Button4)
        BindButtonClick(Button3)
        BindButtonClick(GetButtonFive)
        BindButtonClick(Button2)
        BindButtonClick(Button1)
        BindButtonClick(GetButtonEight)
        BindButtonClick(Button8)
        BindButtonClick(Button7)
        BindButtonClick(GetButton152)
        BindButtonClick(Button6)
        BindButtonClick(Button5A)
        BindButtonClick(Button2A)
        BindButtonClick(ButtonSlot1)
#End Region

#Region " Group - Comments "
        '===================================================================================
        '                           Group - Comments
        '===================================================================================
        FillCommentList(0)
        ' All six fields below read from Comments(commentIndex). Changing this one value moves the
        ' whole editor to another comment, and the collection must hold that index.
        Dim commentIndex As Integer = 1
        BindTextBox(0, TextBoxSlot2, _histogram.Labs.Comments(commentIndex).Text)
        BindTextBox(0, GetTextBox5, _histogram.Labs.Comments(commentIndex).LocationV)
        BindTextBox(0, TextBoxSlot1, _histogram.Labs.Comments(commentIndex).LocationH)
        ClampSpinValue(SpinBoxSlot2, _histogram.Labs.Comments(commentIndex).Rotation)
        ClampSpinValue(GetSpinBox13, _histogram.Labs.Comments(commentIndex).ShiftV)
        ClampSpinValue(SpinBoxSlot1, _histogram.Labs.Comments(commentIndex).ShiftH)
#End Region

#Region " Group - Bin Units and Scale "
        '===================================================================================
        '                           Group - Bin Units and Scale
        '===================================================================================
        Dim binUnitTypeItems As String = StringTable5.GetResourceId(67884)
        ' Unit type and scale go through BindComboIndex with their own lists, while BinUnitIn goes
        ' through SetComboText with a third list.
        BindComboIndex(GetComboBox14, binUnitTypeItems, _histogram.HP.BinUnitType)
        Dim histoScaleItems As String = StringTable5.GetResourceId(68005)
        BindComboIndex(ComboBox5, histoScaleItems, _histogram.HP.HistoScale)
        Dim binUnitItems As String = StringTable5.GetResourceId(68062)
        SetComboText(GetComboBox23, binUnitItems, _histogram.HP.BinUnitIn)
#End Region

#Region " Group - Reference Limits "
        '===================================================================================
        '                           Group - Reference Limits
        '===================================================================================
        Dim refMinItems As String = StringTable5.GetResourceId(68194)
        ' The bottom axis gets both a MinHold and a MaxHold combo. The left axis gets only
        ' MaxHold, which reuses the bottom axis's max list.
        SetComboValue(ComboBox9, refMinItems, _histogram.AxisBottom.Ref.MinHold)
        Dim refMaxItems As String = StringTable5.GetResourceId(68269)
        SetComboValue(ComboBox8A, refMaxItems, _histogram.AxisBottom.Ref.MaxHold)
        SetComboValue(ComboBox6, refMaxItems, _histogram.AxisLeft.Ref.MaxHold)
        ' refMinItems and refMaxItems are reused with new resources for the line-string combos.
        ' The hold lists above must be bound before these two reassignments, or they would receive
        ' the line lists instead.
        refMinItems = StringTable5.GetResourceId(68346)
        SetComboValue(ComboBox3A, refMinItems, _histogram.AxisBottom.Ref.MinLineStr)
        SetComboValue(GetComboFour, refMinItems, _histogram.AxisLeft.Ref.MinLineStr)
        refMaxItems = StringTable5.GetResourceId(68431)
        SetComboValue(ComboBox2A, refMaxItems, _histogram.AxisBottom.Ref.MaxLineStr)
        SetComboValue(GetComboThree, refMaxItems, _histogram.AxisLeft.Ref.MaxLineStr)
#End Region

#Region " Group - Crosses Axis "
        '===================================================================================
        '                           Group - Crosses Axis
        '===================================================================================
        Dim crossesItems As String = StringTable5.GetResourceId(68518)
        ' One crossing list is shared by all four axes, each bound to its own CrossesAxis value.
        SetComboValue(ComboBox1, crossesItems, _histogram.AxisLeft.CrossesAxis)
        SetComboValue(ComboBox2, crossesItems, _histogram.AxisRight.CrossesAxis)
        SetComboValue(ComboBox5A, crossesItems, _histogram.AxisBottom.CrossesAxis)
        SetComboValue(ComboBox4A, crossesItems, _histogram.AxisTop.CrossesAxis)
#End Region

#Region " Group - Line1 & Line2 "
        '===================================================================================
        '                           Group - Line1 & Line2
        '===================================================================================
        Dim lineTextItems As String = StringTable5.GetResourceId(68573)
        ' All four extra lines, horizontal and vertical 1 and 2, draw their text choices from the
        ' same resource list.
        SetComboValue(GetComboBox27, lineTextItems, _histogram.Line1Hort.Txt)
        SetComboValue(GetComboBox13, lineTextItems, _histogram.Line2Hort.Txt)
        SetComboValue(ComboBox8, lineTextItems, _histogram.Line1Vert.Txt)
        SetComboValue(ComboBox7, lineTextItems, _histogram.Line2Vert.Txt)
        ' Receives the extra-line count, the extra-line store and the add-ends setting along with
        ' the four line objects whose text was loaded just above. BuildLegendLabels follows it so
        ' the legend labels are built after the lines.
        AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert)
        BuildLegendLabels()
#End Region

#Region " Group - Axis Lines "
        '----------------------------------------------------------------------------------
        '                              Axis Lines
        '----------------------------------------------------------------------------------
        SyncEnabledWithCheck(GetCheckBoxSeven, GetPanelTen, _histogram.AxisLeft.Line.Active)
        ' The four axis Line.Active flags are synced before the same Line objects are passed to
        ' BindLineGroupsButton below.
        SyncEnabledWithCheck(CheckBox1, Panel12, _histogram.AxisRight.Line.Active)
        SyncEnabledWithCheck(CheckBox4A, Panel5, _histogram.AxisTop.Line.Active)
        SyncEnabledWithCheck(CheckBox3A, Panel6, _histogram.AxisBottom.Line.Active)
        BindLineGroupsButton(SplitButton12, _histogram.AxisLeft.Line)
        BindLineGroupsButton(SplitButton22, _histogram.AxisRight.Line)
        BindLineGroupsButton(SplitButton1A, _histogram.AxisTop.Line)
        BindLineGroupsButton(SplitButton2A, _histogram.AxisBottom.Line)
        BindButtonClick(Button9)
        BindButtonClick(Button5)
#End Region

#Region " Reference Lines "
        '----------------------------------------------------------------------------------
        '                                 Ref
        '----------------------------------------------------------------------------------
        SyncEnabledWithCheck(GetCheckBoxFour, GetPanelFive, _histogram.AxisLeft.Ref.Active)
        ' The reference-line rows use the same pairing of one check box, one panel and the axis
        ' Ref.Active flag for left, right, top and bottom.
        SyncEnabledWithCheck(GetCheckBoxSix, GetPanelSeven, _histogram.AxisRight.Ref.Active)
        SyncEnabledWithCheck(CheckBox2A, GetPanel104, _histogram.AxisTop.Ref.Active)
        SyncEnabledWithCheck(GetCheckBox7, Panel2A, _histogram.AxisBottom.Ref.Active)
        BindButtonClick(GetButtonSix)
        BindButtonClick(GetButtonNine)
        BindButtonClick(GetButton162)
        BindButtonClick(Button3A)
        ' One decimals list serves all four axes. Each axis keeps its own DecimalsIn value, bound
        ' as a list position through BindComboIndex.
        Dim decimalsItems As String = StringTable5.GetResourceId(68666)
        BindComboIndex(GetComboOne, decimalsItems, _histogram.AxisLeft.Ref.DecimalsIn)
        BindComboIndex(GetComboTwo, decimalsItems, _histogram.AxisRight.Ref.DecimalsIn)
        BindComboIndex(GetComboBox6, decimalsItems, _histogram.AxisTop.Ref.DecimalsIn)
        BindComboIndex(ComboBox1A, decimalsItems, _histogram.AxisBottom.Ref.DecimalsIn)
#End Region

#Region " Major / Minor Ticks "
        '----------------------------------------------------------------------------------
        '                              Major / Minor Ticks
        '----------------------------------------------------------------------------------
        SyncEnabledWithCheck(GetCheckBoxFive, GetPanelEight, _histogram.AxisLeft.TickMajor.Active)
        ' The left and right major ticks are synced first, then the left and right minor ticks,
        ' then the top and bottom major and minor ticks. Each tick type has its own check box and
        ' panel pair.
        SyncEnabledWithCheck(GetCheckBoxThree, GetPanelSix, _histogram.AxisRight.TickMajor.Active)
        SyncEnabledWithCheck(GetCheckBoxTwo, GetPanelThree, _histogram.AxisLeft.TickMinor.Active)
        SyncEnabledWithCheck(GetCheckBoxOne, GetPanelTwo, _histogram.AxisRight.TickMinor.Active)
        SyncEnabledWithCheck(GetCheckBox82, Panel1A, _histogram.AxisTop.TickMajor.Active)
        SyncEnabledWithCheck(CheckBox1A, Panel3A, _histogram.AxisBottom.TickMajor.Active)
        SyncEnabledWithCheck(GetCheckBox64, GetPanel8, _histogram.AxisTop.TickMinor.Active)
        SyncEnabledWithCheck(GetCheckBox55, GetPanel7, _histogram.AxisBottom.TickMinor.Active)
        ' These twelve tick buttons are bound through BindButtonClick on every call, the same way
        ' as the other groups.
        BindButtonClick(GetButtonTen)
        BindButtonClick(GetButtonThree)
        BindButtonClick(GetButtonSeven)
        BindButtonClick(GetButtonOne)
        BindButtonClick(Button1A)
        BindButtonClick(GetButton13)
        BindButtonClick(Button4A)
        BindButtonClick(GetButton122)
        BindButtonClick(GetButton142)
        BindButtonClick(GetButtonFour)
        BindButtonClick(GetButton11)
        BindButtonClick(GetButtonTwo)
#End Region

#Region " Symbols "
        '----------------------------------------------------------------------------------
        '                                 Symbols
        '----------------------------------------------------------------------------------
        Select Case HistogramId
            Case 1
            Case 100
                ' Symbols are indexed from 1 to NumSyms in both _splitButtonArray and
                ' Symbols.Group, so both must reach index NumSyms. With NumSyms at 0 the loop body
                ' never runs.
                For symIndex As Integer = 1 To _histogram.NumSyms
                    ApplySymbolImage(_splitButtonArray(symIndex), _histogram.Symbols.Group(symIndex))
                Next
        End Select

        BindButtonClick(GetButton22)
        BindButtonClick(GetButton17)
        BindButtonClick(ButtonSlot5)
        BindButtonClick(ButtonSlot4)
        BindButtonClick(GetButton02)
        BindButtonClick(GetButton01)
        BindButtonClick(GetButton44)
        BindButtonClick(GetButton34)
        BindButtonClick(GetButton25)
        BindButtonClick(GetButton19)
        ' The border, legend and order lists are each filled starting at index 0 before the trace
        ' and legend settings that follow are loaded.
        FillBorderListBox(0)
        FillLegendListBox(0)
        FillOrderListBox(0)
#End Region

#Region " Group - Borders, Traces and Plot Area "
        '===================================================================================
        '                           Group - Borders, Traces and Plot Area
        '===================================================================================
        SyncEnabledWithCheck(CheckBoxSlot2, PanelSlot3, _histogram.BorderBoxHort.Active)
        SyncEnabledWithCheck(CheckBoxSlot1, PanelSlot2, _histogram.BorderDotHort.Active)
        ' The fills and spin values for the three traces are loaded before their ActiveLine and
        ' ActiveFill check boxes, which follow in line then fill order for each trace.
        BindFillButton(SplitButton32, _histogram.DTraceLine.Fill)
        BindFillButton(GetSplitButton1, _histogram.FreqPoly.Fill)
        BindFillButton(SplitButton5, _histogram.Normal.Fill)
        ClampSpinValue(GetSpinBox45, _histogram.DTraceLine.iOption2)
        ClampSpinValue(SpinBox2, _histogram.DTraceLine.FillTransparency)
        ClampSpinValue(GetSpinBox3, _histogram.DTraceLine.NumCalcs)
        ClampSpinValue(GetSpinBox12, _histogram.FreqPoly.FillTransparency)
        ClampSpinValue(SpinBox3, _histogram.Normal.FillTransparency)
        ClampSpinValue(GetSpinBox23, _histogram.Normal.NumCalcs)
        SyncEnabledWithCheck(OptionCheckBox6, Panel7, _histogram.DTraceLine.ActiveLine)
        SyncEnabledWithCheck(OptionCheckBox5, Panel52, _histogram.DTraceLine.ActiveFill)
        SyncEnabledWithCheck(GetCheckBox27, GetPanel3, _histogram.FreqPoly.ActiveLine)
        SyncEnabledWithCheck(GetCheckBox13, GetPanel17, _histogram.FreqPoly.ActiveFill)
        SyncEnabledWithCheck(OptionCheckBox8, Panel11, _histogram.Normal.ActiveLine)
        SyncEnabledWithCheck(OptionCheckBox7, Panel9, _histogram.Normal.ActiveFill)
        SyncEnabledWithCheck(GetCheckBox3, GetPanel49, _histogram.MeanLineHort.ActiveLine)
        ' Background frame, background fill and interior fill each pair one PD Show flag with a
        ' check box and panel. Their frame, fills and transparencies are bound right after.
        SyncEnabledWithCheck(GetCheckBox23, GetPanel16, _histogram.PD.ShowBackgroundFrame)
        SyncEnabledWithCheck(GetCheckBox14, PanelSlot7, _histogram.PD.ShowBackgroundFill)
        SyncEnabledWithCheck(CheckBoxSlot3, PanelSlot5, _histogram.PD.ShowInteriorFill)
        BindLineGroupsButton(GetSplitButton22, _histogram.PD.BackgroundFrame)
        BindFillButton(GetSplitButton13, _histogram.PD.BackgroundFill)
        BindFillButton(SplitButtonSlot1, _histogram.PD.InteriorFill)
        ClampSpinValue(SpinBoxSlot4, _histogram.PD.BackgroundTransparency)
        ClampSpinValue(SpinBoxSlot3, _histogram.PD.InteriorTransparency)
        ClampSpinValue(GetSpinBox63, _histogram.PD.BorderTop)
        ClampSpinValue(GetSpinBox54, _histogram.PD.BorderBottom)
        ClampSpinValue(GetSpinBox43, _histogram.PD.BorderLeft)
        ClampSpinValue(GetSpinBox36, _histogram.PD.BorderRight)
        ClampSpinValue(GetSpinBox16, _histogram.PD.DataHeight)
        ClampSpinValue(GetSpinBox2, _histogram.PD.DataWidth)
        ' These four panels are disabled outright, whatever the stored settings hold, before
        ' OnIndexChanged(0) and the list selection below run.
        GetPanel33.Enabled = False
        GetPanel22.Enabled = False
        GetPanel75.Enabled = False
        GetPanel11.Enabled = False
        OnIndexChanged(0)
        ' Setting SelectedIndex to 0 on an empty list would throw ArgumentOutOfRangeException,
        ' hence the count check. When the index does change, LoadHorizontalLabelSettings runs if
        ' its handler was joined at the top.
        If GetCheckedListBox1.Items.Count > 0 Then
            GetCheckedListBox1.SelectedIndex = 0
        End If
        BindButtonClick(GetButtonNC62)
        BindButtonClick(GetButtonNC72)
#End Region

#Region " Group - Legend "
        '===================================================================================
        '                           Group - Legend
        '===================================================================================
        InitLegendRadios()
        SyncEnabledWithCheck(GetCheckBoxNC78, GetPanelNC60, _histogram.Legend.Label.Active)
        SyncEnabledWithCheck(GetCheckBoxNC68, GetPanelNC70, _histogram.Legend.Label2.Active)
        SyncEnabledWithCheck(GetCheckBoxNC88, _histogram.Legend.Active)
        SyncEnabledWithCheck(GetCheckBoxNC56, GetPanelNC52, _histogram.Legend.ShowFrame)
        SyncEnabledWithCheck(GetCheckBoxNC50, GetPanelNC40, _histogram.Legend.ShowFill)
        ' ShowGroups is the one setting here tied to two panels, GetPanel55 and GetPanel83,
        ' through the same sync call.
        SyncEnabledWithCheck(GetCheckBox8, GetPanel55, GetPanel83, _histogram.Legend.ShowGroups)
        ' The check boxes below read TLab(1) and VLab(1), so the legend editor starts on label 1.
        ' The width and length spin boxes further down also read entry 0 of both arrays.
        SyncEnabledWithCheck(GetCheckBox44, _histogram.Legend.TLab(1).NewColumn)
        SyncEnabledWithCheck(GetCheckBox35, _histogram.Legend.VLab(1).NewColumn)
        SyncEnabledWithCheck(GetCheckBox32, GetPanel47, _histogram.Legend.TLab(1).ShowVertSpace)
        SyncEnabledWithCheck(GetCheckBox26, GetPanel54, _histogram.Legend.VLab(1).ShowVertSpace)
        SyncEnabledWithCheck(GetCheckBox2, GetPanel39, _histogram.Legend.TLab(1).CustomTitle)
        SyncEnabledWithCheck(GetCheckBox1, GetPanel42, _histogram.Legend.VLab(1).CustomTitle)
        Dim legendLabelItems As String = StringTable5.GetResourceId(68721)
        SetComboValue(GetComboBoxNC64, legendLabelItems, _histogram.Legend.Label.Text)
        SetComboValue(GetComboBoxNC74, legendLabelItems, _histogram.Legend.Label2.Text)
        BindFillButton(GetSplitButton42, _histogram.Legend.Fill)
        BindLineGroupsButton(GetSplitButton54, _histogram.Legend.Frame)
        BindButtonClick(GetButtonNC66)
        BindButtonClick(GetButtonNC76)
        BindButtonClick(GetButton53)
        BindButtonClick(GetButton36)
        BindButtonClick(GetButton46)
        BindButtonClick(GetButton2)
        BindButtonClick(GetButton26)
        BindButtonClick(GetButton45)
        BindButtonClick(GetButton14)
        BindButtonClick(GetButton35)
        BindButtonClick(GetButton18)
        BindButtonClick(GetButton62)
        BindButtonClick(GetButton7)
        BindButtonClick(GetButton52)

        'Example data
        ClampSpinValue(GetSpinBox28, _histogram.Ex.NumGroups)
        ClampSpinValue(GetSpinBox26, _histogram.Ex.NumPointsPerGroup)
        Dim exampleRangeItems As String = StringTable5.GetResourceId(68774)
        SetComboValue(GetComboBox18, exampleRangeItems, CStr(_histogram.Ex.XMin))
        SetComboValue(GetComboBox162, exampleRangeItems, CStr(_histogram.Ex.XMax))
        SyncEnabledWithCheck(GetCheckBox37, _histogram.Ex.XIntsOnly)
        BindButtonClick(GetButton5)
        BindButtonClick(GetButton15)
        BindButtonClick(GetButton37)
        BindButtonClick(GetButton27)
        BindButtonClick(GetButton1)
        BindButtonClick(GetButton42)
        BindButtonClick(GetButton3)
        ClampSpinValue(GetSpinBoxNC46, _histogram.Legend.Transparency)

        ' Twelve item lists are read first, and some are shared. labColorSourceItems feeds both
        ' the T and V color source combos, and labWidthSourceItems feeds both width source combos.
        Dim glabColorSourceItems As String = StringTable5.GetResourceId(68821)
        Dim glabTextSourceItems As String = StringTable5.GetResourceId(68882)
        Dim labColorSourceItems As String = StringTable5.GetResourceId(69030)
        Dim labWidthSourceItems As String = StringTable5.GetResourceId(69073)
        Dim legendOrderItems As String = StringTable5.GetResourceId(69175)
        Dim symSizeItems As String = StringTable5.GetResourceId(69266)
        Dim vertSpacingItems As String = StringTable5.GetResourceId(69309)
        Dim displayAsSquaresItems As String = StringTable5.GetResourceId(69332)
        Dim showSymbolsItems As String = StringTable5.GetResourceId(69389)
        Dim labelOrderItems As String = StringTable5.GetResourceId(69479)
        Dim entryDirectionItems As String = StringTable5.GetResourceId(69574)
        Dim numColumnsItems As String = StringTable5.GetResourceId(69607)
        BindComboIndex(GetComboBox15, displayAsSquaresItems, _histogram.Legend.GLabDisplayAsSquares)
        BindComboIndex(GetComboBox22, symSizeItems, _histogram.Legend.GLabUseActualSymSize)
        BindComboIndex(GetComboBox25, labelOrderItems, _histogram.Legend.TLab(1).LabelOrder)
        ' This BindTextBox call passes 1 as its first argument, as do the legend title and text
        ' boxes later on. The bin and comment text boxes above pass 0.
        BindTextBox(1, GetTextBox13, _histogram.Legend.TLab(1).CombiningText)
        BindComboIndex(GetComboBox26, numColumnsItems, _histogram.Legend.NumColumns)
        BindComboIndex(GetComboBox32, entryDirectionItems, _histogram.Legend.EntryDirection)
        BindComboIndex(GetComboBox1, vertSpacingItems, _histogram.Legend.VertSpacingType)
        BindComboIndex(GetComboBox3, glabTextSourceItems, _histogram.Legend.GLabTextSource)
        BindComboIndex(GetComboBox5, labColorSourceItems, _histogram.Legend.TLabColorSource)
        BindComboIndex(GetComboBox43, labWidthSourceItems, _histogram.Legend.TLabWidthSource)
        BindComboIndex(GetComboBox42, glabColorSourceItems, _histogram.Legend.GLabColorSource)
        BindComboIndex(GetComboBox16, showSymbolsItems, _histogram.Legend.TLab(1).ShowSymbols)
        BindComboIndex(GetComboBox35, labColorSourceItems, _histogram.Legend.VLabColorSource)
        BindComboIndex(GetComboBox2, labWidthSourceItems, _histogram.Legend.VLabWidthSource)
        BindComboIndex(GetComboBox, legendOrderItems, _histogram.Legend.Order)
        Dim activeIfGroupsItems As String = StringTable5.GetResourceId(69718)
        BindComboIndex(GetComboBox34, activeIfGroupsItems, _histogram.Legend.ActiveOnlyIfMultiGroups)

        ' A width source of 0 disables GetPanel102 and any other value enables it. For example,
        ' TLabWidthSource = 2 leaves the panel enabled.
        If _histogram.Legend.TLabWidthSource = 0 Then
            GetPanel102.Enabled = False
        Else
            GetPanel102.Enabled = True
        End If

        ' VLabWidthSource controls GetPanel112 by the same rule, so 0 disables it and any other
        ' value, such as 1, enables it.
        If _histogram.Legend.VLabWidthSource = 0 Then
            GetPanel112.Enabled = False
        Else
            GetPanel112.Enabled = True
        End If

        ' Vertical space is read from label 1 only, while width and length are read from both
        ' entry 0 and entry 1 of TLab and VLab, eight spin boxes in all.
        ClampSpinValue(GetSpinBox14, _histogram.Legend.TLab(1).VerticalSpace)
        ClampSpinValue(GetSpinBox1, _histogram.Legend.VLab(1).VerticalSpace)
        ClampSpinValue(GetSpinBox42, _histogram.Legend.TLab(0).Width)
        ClampSpinValue(GetSpinBox33, _histogram.Legend.TLab(1).Width)
        ClampSpinValue(GetSpinBox5, _histogram.Legend.TLab(0).Length)
        ClampSpinValue(GetSpinBox27, _histogram.Legend.TLab(1).Length)
        ClampSpinValue(GetSpinBox4, _histogram.Legend.VLab(0).Width)
        ClampSpinValue(GetSpinBox55, _histogram.Legend.VLab(0).Length)
        ClampSpinValue(GetSpinBox32, _histogram.Legend.VLab(1).Width)
        ClampSpinValue(GetSpinBox24, _histogram.Legend.VLab(1).Length)
        BindTextBox(1, GetTextBox2, _histogram.Legend.TLab(1).Title.Text)
        BindTextBox(1, GetTextBox1, _histogram.Legend.VLab(1).Title.Text)
        Dim titleTextItems As String = StringTable5.GetResourceId(67223)
        ' The T label text goes through a combo with its own list, while the V label text goes
        ' into a plain text box.
        SetComboValue(GetComboBox36, titleTextItems, _histogram.Legend.TLab(1).TxT.Text)
        BindTextBox(1, GetTextBox25, _histogram.Legend.VLab(1).TxT.Text)
        SyncEnabledWithCheck(GetCheckBox15, GetPanel14, _histogram.Legend.TLab(1).ShowByGroups)
        SyncEnabledWithCheck(GetCheckBox83, GetPanel84, _histogram.Legend.TLab(1).CustomFont)
        SyncEnabledWithCheck(GetCheckBox73, GetPanel77, _histogram.Legend.TLab(1).CustomLayout)
        SyncEnabledWithCheck(GetCheckBox63, GetPanel66, _histogram.Legend.TLab(1).CustomWidth)
        SyncEnabledWithCheck(GetCheckBox52, GetPanel53, _histogram.Legend.TLab(1).CustomLength)
        SyncEnabledWithCheck(GetCheckBox72, GetPanel92, _histogram.Legend.VLab(1).CustomFont)
        SyncEnabledWithCheck(GetCheckBox6, GetPanel82, _histogram.Legend.VLab(1).CustomLayout)
        SyncEnabledWithCheck(GetCheckBox5, GetPanel73, _histogram.Legend.VLab(1).CustomWidth)
        SyncEnabledWithCheck(GetCheckBox45, GetPanel67, _histogram.Legend.VLab(1).CustomLength)
        ' Eleven margin values and four spacing and shift values are loaded through
        ' ClampSpinValue, one spin box each.
        ClampSpinValue(GetSpinBox8, _histogram.Legend.MarginInsideLeft)
        ClampSpinValue(GetSpinBox44, _histogram.Legend.MarginInsideRight)
        ClampSpinValue(GetSpinBox52, _histogram.Legend.MarginInsideTop)
        ClampSpinValue(GetSpinBox34, _histogram.Legend.MarginInsideBottom)
        ClampSpinValue(GetSpinBox9, _histogram.Legend.MarginInsideBetweenColumns)
        ClampSpinValue(GetSpinBox7, _histogram.Legend.MarginInsideBetweenSymText)
        ClampSpinValue(GetSpinBox6, _histogram.Legend.MarginBetweenRowSections)
        ClampSpinValue(GetSpinBox04, _histogram.Legend.MarginLeft)
        ClampSpinValue(GetSpinBox03, _histogram.Legend.MarginRight)
        ClampSpinValue(GetSpinBox02, _histogram.Legend.MarginTop)
        ClampSpinValue(GetSpinBox05, _histogram.Legend.MarginBottom)
        ClampSpinValue(GetSpinBox15, _histogram.Legend.SpacingAfter)
        ClampSpinValue(GetSpinBox22, _histogram.Legend.SpacingBefore)
        ClampSpinValue(GetSpinBox01, _histogram.Legend.ShiftV)
        ClampSpinValue(GetSpinBoxNC86, _histogram.Legend.ShiftH)
        ' RebuildSeriesList and FillLineList must run after the label 1 values above, because the
        ' note below depends on what their list selections load.
        RebuildSeriesList()
        FillLineList(0)
        ' The two lists' selections loaded their labels' ticks, whose change handler does nothing until the editor is
        ' ready: the ticks' panels follow them here rather than label 1's settings above.
        GetPanel14.Enabled = GetCheckBox15.Checked : GetPanel84.Enabled = GetCheckBox83.Checked : GetPanel77.Enabled = GetCheckBox73.Checked
        GetPanel39.Enabled = GetCheckBox2.Checked : GetPanel66.Enabled = GetCheckBox63.Checked : GetPanel53.Enabled = GetCheckBox52.Checked
        GetPanel47.Enabled = GetCheckBox32.Checked : GetPanel92.Enabled = GetCheckBox72.Checked : GetPanel82.Enabled = GetCheckBox6.Checked
        GetPanel42.Enabled = GetCheckBox1.Checked : GetPanel73.Enabled = GetCheckBox5.Checked : GetPanel67.Enabled = GetCheckBox45.Checked
        GetPanel54.Enabled = GetCheckBox26.Checked
        BindButtonClick(ButtonSlot3)
        BindButtonClick(ButtonSlot2)
        ' These four text boxes start empty on every load, not from a stored value.
        BindTextBox(0, GetTextBox4, "")
        BindTextBox(0, GetTextBox3, "")
        BindTextBox(0, GetTextBox22, "")
        BindTextBox(0, GetTextBox14, "")
        ' The lines list is filled from index 0, and the line button below is then bound to
        ' Line(1), the first line entry.
        PopulateLinesList(0)
        BindLineGroupsButton(GetSplitButton19, _histogram.Line(1).Line)
#End Region

#Region " Group - Grids and Lines "
        '===================================================================================
        '                           Group - Grids and Lines
        '===================================================================================
        SyncEnabledWithCheck(CheckBox5, GetPanel12, _histogram.AxisLeft.GridMajor.Active)
        ' Left-axis grids map to the vertical lines' panels and bottom-axis grids to the
        ' horizontal ones. Each Active flag pairs with one check box and panel before its Line
        ' object is bound below.
        SyncEnabledWithCheck(CheckBox4, Panel10, _histogram.AxisLeft.GridMinor.Active)
        SyncEnabledWithCheck(CheckBox6, Panel92, _histogram.Line1Vert.Active)
        SyncEnabledWithCheck(GetCheckBox17, Panel8, _histogram.Line2Vert.Active)
        SyncEnabledWithCheck(GetCheckBox42, GetPanel62, _histogram.AxisBottom.GridMajor.Active)
        SyncEnabledWithCheck(GetCheckBox25, GetPanel43, _histogram.AxisBottom.GridMinor.Active)
        SyncEnabledWithCheck(GetCheckBox34, GetPanel59, _histogram.Line1Hort.Active)
        SyncEnabledWithCheck(GetCheckBox54, GetPanel38, _histogram.Line2Hort.Active)
        BindLineGroupsButton(GetSplitButton2, _histogram.AxisLeft.GridMajor.Line)
        BindLineGroupsButton(GetSplitButton15, _histogram.AxisLeft.GridMinor.Line)
        BindLineGroupsButton(SplitButton42, _histogram.Line1Vert.Line)
        BindLineGroupsButton(SplitButton3, _histogram.Line2Vert.Line)
        BindLineGroupsButton(GetSplitButton6, _histogram.AxisBottom.GridMajor.Line)
        BindLineGroupsButton(GetSplitButton4, _histogram.AxisBottom.GridMinor.Line)
        BindLineGroupsButton(GetSplitButton5, _histogram.Line1Hort.Line)
        BindLineGroupsButton(GetSplitButton3, _histogram.Line2Hort.Line)
        BindLineGroupsButton(SplitButton4, _histogram.DTraceLine.Line)
        BindLineGroupsButton(GetSplitButton24, _histogram.FreqPoly.Line)
        BindLineGroupsButton(SplitButton6, _histogram.Normal.Line)
        BindLineGroupsButton(GetSplitButton32, _histogram.MeanLineHort.Line)
        ' Runs after every grid, trace and line button has been bound, and after BinType was given
        ' to the radio group in the bin parameters step.
        ApplyBinTypeSelection()
#End Region

        'Panel collapse state
        Select Case AppGlobals.PointCount
            ' A PointCount of 0 leaves the panel expanded and sets the expand image. Any other
            ' count, for example 250, collapses the panel and sets the collapse image. Both images
            ' pass through ResizeImage at scale 1.0.
            Case 0
                SetPanelCollapsed(False)
                GetButton68.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Dark, 1.0, True)
            Case Else
                SetPanelCollapsed(True)
                GetButton68.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Dark, 1.0, True)
        End Select

        ' Runs last, once every axis value above has been loaded into its controls.
        UpdateAxisControls()
    End Sub
#End Region

End Class

End Namespace
