#Region "Imports"
Imports Charting
#End Region

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits Form

#Region " Initial User Settings "
    ''' <summary>
    ''' Loads every control on the dialog from the stored histogram settings. Values are reloaded on
    ''' every call, but the event wiring is guarded by _isReady. AddHandler on an event that already
    ''' has the handler adds a second subscription, which would make the handler run once per
    ''' subscription for each event.
    ''' </summary>
    Private Sub SetUpHistogramControls()
        'Join the list and button events only once.
        If Not _isReady Then
            ' CheckedListItemChanged serves all five checked lists, and OnSettingsButtonClick
            ' serves four buttons. Behaviour that differs per control has to come from the sender
            ' argument, not from the handler itself.
            AddHandler CheckedList2.SelectedIndexChanged, AddressOf OnCommentSelected
            AddHandler CheckedList1.SelectedIndexChanged, AddressOf OnLineSelected
            AddHandler CheckedListBox12.SelectedIndexChanged, AddressOf LoadVerticalLabelSettings
            AddHandler CheckedListBox1.SelectedIndexChanged, AddressOf LoadHorizontalLabelSettings
            AddHandler CheckedListBox13.SelectedIndexChanged, AddressOf OnEmptyEvent
            AddHandler CheckedListBox12.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler CheckedListBox1.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler CheckedListBox13.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler CheckedList1.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler CheckedList2.ItemCheck, AddressOf CheckedListItemChanged
            AddHandler Button33.Click, AddressOf OnSettingsButtonClick
            AddHandler Button23.Click, AddressOf OnSettingsButtonClick
            AddHandler Button55.Click, AddressOf OnSettingsButtonClick
            AddHandler Button43.Click, AddressOf OnSettingsButtonClick
        End If

        ' Only indices 1 to 4 are filled here, so index 0 of _binLabels is left as it was. The
        ' labels are refilled on every call.
        _binLabels(1) = StringTable5.GetResourceId(12035)
        _binLabels(2) = StringTable5.GetResourceId(11367)
        _binLabels(3) = StringTable5.GetResourceId(45457)
        _binLabels(4) = StringTable5.GetResourceId(45492)

#Region " Group - Group Type "
        '===================================================================================
        '                           Group - Group Type
        '===================================================================================
        Select Case _histogram.GroupType
            ' GroupType 100 loads the histogram type combo and the fill and line color-source
            ' check boxes. GroupType 1 hides those controls and their caption instead. Any other
            ' value leaves them as they were.
            Case 100
                SetComboIndex(SelectionComboBox, StringTable5.GetResourceId(12309), _histogram.HP.HistoType)
                SyncInvertedPanelEnabled(OptionCheckBox4, Panel32, _histogram.HP.FillColorSource)
                SyncEnabledWithCheck(OptionCheckBox3, _histogram.HP.LineColorSource)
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
        SyncEnabledWithCheck(CheckBox53, _histogram.HP.CumulativeScale)
        BindRadioGroup(RadioButton1, RadioButton3, RadioButton2, _histogram.HP.BinType)
        ClampSpinValue(SpinBox62, _histogram.HP.BinCountIn)
        ClampSpinValue(SpinBox53, _histogram.HP.MaxUniques)
        BindFillButton(SplitButton2, _histogram.HP.Histo.Fill)
        BindLineGroupsButton(SplitButton1, _histogram.HP.Histo.Line)
        BindTextBox(0, TextBox32, _histogram.HP.BinIntMinStr)
        BindTextBox(0, TextBox15, _histogram.HP.BinNumMinStr)
        BindTextBox(0, TextBox23, _histogram.HP.BinNumMaxStr)

        ' This is a second once-only guard on the same _isReady flag as the block at the top. A
        ' handler added outside these guards is attached again on each call.
        If Not _isReady Then
            AddHandler SpinBox1.ValueChanged, AddressOf FillTransparencyChanged
        End If

        SyncEnabledWithCheck(OptionCheckBox1, Panel2, _histogram.HP.Histo.ActiveFill)
        SyncEnabledWithCheck(OptionCheckBox2, Panel1, _histogram.HP.Histo.ActiveLine)
        SyncEnabledWithCheck(CheckBox4, _histogram.HP.InteriorLines)
        SyncEnabledWithCheck(CheckBoxNC28, _histogram.Symbols.ShowSymbols)
#End Region

#Region " Group - Titles "
        '===================================================================================
        '                           Group - Titles
        '===================================================================================
        SyncEnabledWithCheck(CheckBox46, Panel26, _histogram.Labs.TitleTop1.Active)
        ' Three caption lists are shared across the title combos. Top 1 and Left 1 use the first
        ' list, Top 2 and Left 2 use the second, and both bottom and both right titles use the
        ' third.
        Dim captionItems1 As String = StringTable5.GetResourceId(67297)
        Dim captionItems2 As String = StringTable5.GetResourceId(67507)
        Dim captionItems3 As String = StringTable5.GetResourceId(67671)
        SetComboValue(ComboBox24, captionItems1, _histogram.Labs.TitleTop1.Text)
        SyncEnabledWithCheck(CheckBox16, Panel410, _histogram.Labs.TitleTop2.Active)
        SetComboValue(ComboBox4, captionItems2, _histogram.Labs.TitleTop2.Text)
        SyncEnabledWithCheck(CheckBox22, Panel5, _histogram.Labs.TitleBottom1.Active)
        SetComboValue(ComboBox52, captionItems3, _histogram.Labs.TitleBottom1.Text)
        SyncEnabledWithCheck(CheckBox33, Panel35, _histogram.Labs.TitleBottom2.Active)
        SetComboValue(ComboBox33, captionItems3, _histogram.Labs.TitleBottom2.Text)
        SyncEnabledWithCheck(NcCheckBox2, NcPanel5, _histogram.Labs.TitleLeft1.Active)
        SetComboValue(NcComboBox3, captionItems1, _histogram.Labs.TitleLeft1.Text)
        SyncEnabledWithCheck(NcCheckBox3, NcPanel6, _histogram.Labs.TitleLeft2.Active)
        SetComboValue(ComboBox12, captionItems2, _histogram.Labs.TitleLeft2.Text)
        SyncEnabledWithCheck(NcCheckBox1, NcPanel4, _histogram.Labs.TitleRight1.Active)
        SetComboValue(NcComboBox2, captionItems3, _histogram.Labs.TitleRight1.Text)
        SyncEnabledWithCheck(NcCheckBox4, NcPanel3, _histogram.Labs.TitleRight2.Active)
        SetComboValue(NcComboBox1, captionItems3, _histogram.Labs.TitleRight2.Text)

        BindButtonClick(Button4)
        BindButtonClick(Button8)
        BindButtonClick(Button10)
        BindButtonClick(Button6)
        BindButtonClick(Button32)
        BindButtonClick(Button73)
        BindButtonClick(Button9)
        BindButtonClick(Button54)
        BindButtonClick(NcButton6)
        BindButtonClick(Button24)
        BindButtonClick(NcButton4)
        BindButtonClick(NcButton2)
        BindButtonClick(NcButton5)
        BindButtonClick(Button110)
        BindButtonClick(NcButton3)
        BindButtonClick(NcButton1)
#End Region

#Region " Group - Axis Labels "
        '===================================================================================
        '                           Group - Axis Labels
        '===================================================================================
        SyncEnabledWithCheck(CheckBox2, Panel4, _histogram.AxisLeft.Label.Active)
        SyncEnabledWithCheck(CheckBox3, Panel3, _histogram.AxisRight.Label.Active)
        SyncEnabledWithCheck(CheckBox6A, Panel9A, _histogram.AxisTop.Label.Active)
        SyncEnabledWithCheck(CheckBox5A, Panel8A, _histogram.AxisBottom.Label.Active)
        ' The X list feeds the top and bottom axis label combos. The Y list feeds the left and
        ' right ones.
        Dim axisLabelItemsX As String = StringTable5.GetResourceId(67734)
        Dim axisLabelItemsY As String = StringTable5.GetResourceId(67797)
        SetComboValue(ComboBox4, axisLabelItemsY, _histogram.AxisLeft.Label.Text)
        SetComboValue(ComboBox3, axisLabelItemsY, _histogram.AxisRight.Label.Text)
        SetComboValue(ComboBox7A, axisLabelItemsX, _histogram.AxisTop.Label.Text)
        SetComboValue(ComboBox6A, axisLabelItemsX, _histogram.AxisBottom.Label.Text)

        BindButtonClick(Button4)
        BindButtonClick(Button3)
        BindButtonClick(ButtonFive)
        BindButtonClick(Button2)
        BindButtonClick(Button1)
        BindButtonClick(ButtonEight)
        BindButtonClick(Button8)
        BindButtonClick(Button7)
        BindButtonClick(Button152)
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
        ' Comment 1 is shown at load. The comment fields below all read the same entry, so
        ' changing the index moves all six controls together.
        Dim commentIndex As Integer = 1
        BindTextBox(0, TextBoxSlot2, _histogram.Labs.Comments(commentIndex).Text)
        BindTextBox(0, TextBox5, _histogram.Labs.Comments(commentIndex).LocationV)
        BindTextBox(0, TextBoxSlot1, _histogram.Labs.Comments(commentIndex).LocationH)
        ClampSpinValue(SpinBoxSlot2, _histogram.Labs.Comments(commentIndex).Rotation)
        ClampSpinValue(SpinBox13, _histogram.Labs.Comments(commentIndex).ShiftV)
        ClampSpinValue(SpinBoxSlot1, _histogram.Labs.Comments(commentIndex).ShiftH)
#End Region

#Region " Group - Bin Units and Scale "
        '===================================================================================
        '                           Group - Bin Units and Scale
        '===================================================================================
        Dim binUnitTypeItems As String = StringTable5.GetResourceId(67884)
        BindComboIndex(ComboBox14, binUnitTypeItems, _histogram.HP.BinUnitType)
        Dim histoScaleItems As String = StringTable5.GetResourceId(68005)
        BindComboIndex(ComboBox5, histoScaleItems, _histogram.HP.HistoScale)
        Dim binUnitItems As String = StringTable5.GetResourceId(68062)
        SetComboText(ComboBox23, binUnitItems, _histogram.HP.BinUnitIn)
#End Region

#Region " Group - Reference Limits "
        '===================================================================================
        '                           Group - Reference Limits
        '===================================================================================
        Dim refMinItems As String = StringTable5.GetResourceId(68194)
        SetComboValue(ComboBox9, refMinItems, _histogram.AxisBottom.Ref.MinHold)
        Dim refMaxItems As String = StringTable5.GetResourceId(68269)
        SetComboValue(ComboBox8A, refMaxItems, _histogram.AxisBottom.Ref.MaxHold)
        SetComboValue(ComboBox6, refMaxItems, _histogram.AxisLeft.Ref.MaxHold)
        ' The two list variables are reused for a second pair of item lists. Every SetComboValue
        ' that needs the hold lists must stay above this reassignment, or it will be filled with
        ' the line-string lists instead.
        refMinItems = StringTable5.GetResourceId(68346)
        SetComboValue(ComboBox3A, refMinItems, _histogram.AxisBottom.Ref.MinLineStr)
        SetComboValue(ComboFour, refMinItems, _histogram.AxisLeft.Ref.MinLineStr)
        refMaxItems = StringTable5.GetResourceId(68431)
        SetComboValue(ComboBox2A, refMaxItems, _histogram.AxisBottom.Ref.MaxLineStr)
        SetComboValue(ComboThree, refMaxItems, _histogram.AxisLeft.Ref.MaxLineStr)
#End Region

#Region " Group - Crosses Axis "
        '===================================================================================
        '                           Group - Crosses Axis
        '===================================================================================
        Dim crossesItems As String = StringTable5.GetResourceId(68518)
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
        SetComboValue(ComboBox27, lineTextItems, _histogram.Line1Hort.Txt)
        SetComboValue(ComboBox13, lineTextItems, _histogram.Line2Hort.Txt)
        SetComboValue(ComboBox8, lineTextItems, _histogram.Line1Vert.Txt)
        SetComboValue(ComboBox7, lineTextItems, _histogram.Line2Vert.Txt)
        AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert)
        BuildLegendLabels()
#End Region

#Region " Group - Axis Lines "
        '----------------------------------------------------------------------------------
        '                              Axis Lines
        '----------------------------------------------------------------------------------
        SyncEnabledWithCheck(CheckBoxSeven, PanelTen, _histogram.AxisLeft.Line.Active)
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
        SyncEnabledWithCheck(CheckBoxFour, PanelFive, _histogram.AxisLeft.Ref.Active)
        SyncEnabledWithCheck(CheckBoxSix, PanelSeven, _histogram.AxisRight.Ref.Active)
        SyncEnabledWithCheck(CheckBox2A, Panel104, _histogram.AxisTop.Ref.Active)
        SyncEnabledWithCheck(CheckBox7, Panel2A, _histogram.AxisBottom.Ref.Active)
        BindButtonClick(ButtonSix)
        BindButtonClick(ButtonNine)
        BindButtonClick(Button162)
        BindButtonClick(Button3A)
        ' One decimals list is shared by the reference-line combos of all four axes.
        Dim decimalsItems As String = StringTable5.GetResourceId(68666)
        BindComboIndex(ComboOne, decimalsItems, _histogram.AxisLeft.Ref.DecimalsIn)
        BindComboIndex(ComboTwo, decimalsItems, _histogram.AxisRight.Ref.DecimalsIn)
        BindComboIndex(ComboBox6, decimalsItems, _histogram.AxisTop.Ref.DecimalsIn)
        BindComboIndex(ComboBox1A, decimalsItems, _histogram.AxisBottom.Ref.DecimalsIn)
#End Region

#Region " Major / Minor Ticks "
        '----------------------------------------------------------------------------------
        '                              Major / Minor Ticks
        '----------------------------------------------------------------------------------
        SyncEnabledWithCheck(CheckBoxFive, PanelEight, _histogram.AxisLeft.TickMajor.Active)
        SyncEnabledWithCheck(CheckBoxThree, PanelSix, _histogram.AxisRight.TickMajor.Active)
        SyncEnabledWithCheck(CheckBoxTwo, PanelThree, _histogram.AxisLeft.TickMinor.Active)
        SyncEnabledWithCheck(CheckBoxOne, PanelTwo, _histogram.AxisRight.TickMinor.Active)
        SyncEnabledWithCheck(CheckBox82, Panel1A, _histogram.AxisTop.TickMajor.Active)
        SyncEnabledWithCheck(CheckBox1A, Panel3A, _histogram.AxisBottom.TickMajor.Active)
        SyncEnabledWithCheck(CheckBox64, Panel8, _histogram.AxisTop.TickMinor.Active)
        SyncEnabledWithCheck(CheckBox55, panel7, _histogram.AxisBottom.TickMinor.Active)
        BindButtonClick(ButtonTen)
        BindButtonClick(ButtonThree)
        BindButtonClick(ButtonSeven)
        BindButtonClick(ButtonOne)
        BindButtonClick(Button1A)
        BindButtonClick(Button13)
        BindButtonClick(Button4A)
        BindButtonClick(Button122)
        BindButtonClick(Button142)
        BindButtonClick(ButtonFour)
        BindButtonClick(Button11)
        BindButtonClick(ButtonTwo)
#End Region

#Region " Symbols "
        '----------------------------------------------------------------------------------
        '                                 Symbols
        '----------------------------------------------------------------------------------
        Select Case HistogramId
            ' HistogramId 1 loads no symbol images. Only 100 does, for indices 1 through NumSyms.
            ' When NumSyms is below 1 the loop body does not run. Index 0 of both arrays is not
            ' read here.
            Case 1
            Case 100
                For symIndex As Integer = 1 To _histogram.NumSyms
                    ApplySymbolImage(_splitButtonArray(symIndex), _histogram.Symbols.Group(symIndex))
                Next
        End Select

        BindButtonClick(Button22)
        BindButtonClick(Button17)
        BindButtonClick(ButtonSlot5)
        BindButtonClick(ButtonSlot4)
        BindButtonClick(Button02)
        BindButtonClick(Button01)
        BindButtonClick(Button44)
        BindButtonClick(Button34)
        BindButtonClick(Button25)
        BindButtonClick(Button19)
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
        BindFillButton(SplitButton32, _histogram.DTraceLine.Fill)
        BindFillButton(SplitButton1, _histogram.FreqPoly.Fill)
        BindFillButton(SplitButton5, _histogram.Normal.Fill)
        ClampSpinValue(SpinBox45, _histogram.DTraceLine.iOption2)
        ClampSpinValue(SpinBox2, _histogram.DTraceLine.FillTransparency)
        ClampSpinValue(SpinBox3, _histogram.DTraceLine.NumCalcs)
        ClampSpinValue(SpinBox12, _histogram.FreqPoly.FillTransparency)
        ClampSpinValue(SpinBox3, _histogram.Normal.FillTransparency)
        ClampSpinValue(SpinBox23, _histogram.Normal.NumCalcs)
        SyncEnabledWithCheck(OptionCheckBox6, Panel7, _histogram.DTraceLine.ActiveLine)
        SyncEnabledWithCheck(OptionCheckBox5, Panel52, _histogram.DTraceLine.ActiveFill)
        SyncEnabledWithCheck(CheckBox27, Panel3, _histogram.FreqPoly.ActiveLine)
        SyncEnabledWithCheck(CheckBox13, Panel17, _histogram.FreqPoly.ActiveFill)
        SyncEnabledWithCheck(OptionCheckBox8, Panel11, _histogram.Normal.ActiveLine)
        SyncEnabledWithCheck(OptionCheckBox7, Panel9, _histogram.Normal.ActiveFill)
        SyncEnabledWithCheck(CheckBox3, Panel49, _histogram.MeanLineHort.ActiveLine)
        SyncEnabledWithCheck(CheckBox23, Panel16, _histogram.PD.ShowBackgroundFrame)
        SyncEnabledWithCheck(CheckBox14, PanelSlot7, _histogram.PD.ShowBackgroundFill)
        SyncEnabledWithCheck(CheckBoxSlot3, PanelSlot5, _histogram.PD.ShowInteriorFill)
        BindLineGroupsButton(SplitButton22, _histogram.PD.BackgroundFrame)
        BindFillButton(SplitButton13, _histogram.PD.BackgroundFill)
        BindFillButton(SplitButtonSlot1, _histogram.PD.InteriorFill)
        ClampSpinValue(SpinBoxSlot4, _histogram.PD.BackgroundTransparency)
        ClampSpinValue(SpinBoxSlot3, _histogram.PD.InteriorTransparency)
        ClampSpinValue(SpinBox63, _histogram.PD.BorderTop)
        ClampSpinValue(SpinBox54, _histogram.PD.BorderBottom)
        ClampSpinValue(SpinBox43, _histogram.PD.BorderLeft)
        ClampSpinValue(SpinBox36, _histogram.PD.BorderRight)
        ClampSpinValue(SpinBox16, _histogram.PD.DataHeight)
        ClampSpinValue(SpinBox2, _histogram.PD.DataWidth)
        ' These four panels are always disabled at load, whatever the stored settings hold.
        Panel33.Enabled = False
        Panel22.Enabled = False
        Panel75.Enabled = False
        panel11.Enabled = False
        OnIndexChanged(0)
        FillLineList(0)
        ' Setting SelectedIndex on an empty list throws ArgumentOutOfRangeException, so the first
        ' item is selected only when one exists. Any first call has already attached
        ' LoadHorizontalLabelSettings to this list above, so this selection can raise that handler
        ' while the dialog is still loading.
        If CheckedListBox1.Items.Count > 0 Then
            CheckedListBox1.SelectedIndex = 0
        End If
        BindButtonClick(ButtonNC62)
        BindButtonClick(ButtonNC72)
#End Region

#Region " Group - Legend "
        '===================================================================================
        '                           Group - Legend
        '===================================================================================
        InitLegendRadios()
        SyncEnabledWithCheck(CheckBoxNC78, PanelNC60, _histogram.Legend.Label.Active)
        SyncEnabledWithCheck(CheckBoxNC68, PanelNC70, _histogram.Legend.Label2.Active)
        SyncEnabledWithCheck(CheckBoxNC88, _histogram.Legend.Active)
        SyncEnabledWithCheck(CheckBoxNC56, panelNc52, _histogram.Legend.ShowFrame)
        SyncEnabledWithCheck(CheckBoxNC50, panelNc40, _histogram.Legend.ShowFill)
        SyncEnabledWithCheck(CheckBox8, Panel55, Panel83, _histogram.Legend.ShowGroups)
        SyncEnabledWithCheck(CheckBox44, _histogram.Legend.TLab(1).NewColumn)
        SyncEnabledWithCheck(CheckBox35, _histogram.Legend.VLab(1).NewColumn)
        SyncEnabledWithCheck(CheckBox32, Panel47, _histogram.Legend.TLab(1).ShowVertSpace)
        SyncEnabledWithCheck(CheckBox26, Panel54, _histogram.Legend.VLab(1).ShowVertSpace)
        SyncEnabledWithCheck(CheckBox2, Panel39, _histogram.Legend.TLab(1).CustomTitle)
        SyncEnabledWithCheck(CheckBox1, Panel42, _histogram.Legend.VLab(1).CustomTitle)
        Dim legendLabelItems As String = StringTable5.GetResourceId(68721)
        SetComboValue(ComboBoxNC64, legendLabelItems, _histogram.Legend.Label.Text)
        SetComboValue(ComboBoxNC74, legendLabelItems, _histogram.Legend.Label2.Text)
        BindFillButton(SplitButton42, _histogram.Legend.Fill)
        BindLineGroupsButton(SplitButton54, _histogram.Legend.Frame)
        BindButtonClick(ButtonNC66)
        BindButtonClick(ButtonNC76)
        BindButtonClick(Button53)
        BindButtonClick(Button36)
        BindButtonClick(Button46)
        BindButtonClick(Button2)
        BindButtonClick(Button26)
        BindButtonClick(Button45)
        BindButtonClick(Button14)
        BindButtonClick(Button35)
        BindButtonClick(Button18)
        BindButtonClick(Button62)
        BindButtonClick(Button7)
        BindButtonClick(Button52)

        'Example data
        ClampSpinValue(SpinBox28, _histogram.Ex.NumGroups)
        ClampSpinValue(SpinBox26, _histogram.Ex.NumPointsPerGroup)
        Dim exampleRangeItems As String = StringTable5.GetResourceId(68774)
        ' The numeric limits are turned into text with CStr, which formats with the current
        ' culture. A value such as 2.5 therefore shows as 2,5 where the comma is the decimal
        ' separator.
        SetComboValue(ComboBox18, exampleRangeItems, CStr(_histogram.Ex.XMin))
        SetComboValue(ComboBox162, exampleRangeItems, CStr(_histogram.Ex.XMax))
        SyncEnabledWithCheck(CheckBox37, _histogram.Ex.XIntsOnly)
        BindButtonClick(Button5)
        BindButtonClick(Button15)
        BindButtonClick(Button37)
        BindButtonClick(Button27)
        BindButtonClick(Button1)
        BindButtonClick(Button42)
        BindButtonClick(Button3)
        ClampSpinValue(SpinBoxNC46, _histogram.Legend.Transparency)

        ' The label color-source and width-source lists are each loaded once and shared by the
        ' TLab and VLab combos.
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
        BindComboIndex(ComboBox15, displayAsSquaresItems, _histogram.Legend.GLabDisplayAsSquares)
        BindComboIndex(ComboBox22, symSizeItems, _histogram.Legend.GLabUseActualSymSize)
        BindComboIndex(ComboBox25, labelOrderItems, _histogram.Legend.TLab(1).LabelOrder)
        BindTextBox(1, TextBox13, _histogram.Legend.TLab(1).CombiningText)
        BindComboIndex(ComboBox26, numColumnsItems, _histogram.Legend.NumColumns)
        BindComboIndex(ComboBox32, entryDirectionItems, _histogram.Legend.EntryDirection)
        BindComboIndex(ComboBox1, vertSpacingItems, _histogram.Legend.VertSpacingType)
        BindComboIndex(ComboBox3, glabTextSourceItems, _histogram.Legend.GLabTextSource)
        BindComboIndex(ComboBox5, labColorSourceItems, _histogram.Legend.TLabColorSource)
        BindComboIndex(ComboBox43, labWidthSourceItems, _histogram.Legend.TLabWidthSource)
        BindComboIndex(ComboBox42, glabColorSourceItems, _histogram.Legend.GLabColorSource)
        BindComboIndex(ComboBox16, showSymbolsItems, _histogram.Legend.TLab(1).ShowSymbols)
        BindComboIndex(ComboBox35, labColorSourceItems, _histogram.Legend.VLabColorSource)
        BindComboIndex(ComboBox2, labWidthSourceItems, _histogram.Legend.VLabWidthSource)
        BindComboIndex(ComboBox, legendOrderItems, _histogram.Legend.Order)
        Dim activeIfGroupsItems As String = StringTable5.GetResourceId(69718)
        BindComboIndex(ComboBox34, activeIfGroupsItems, _histogram.Legend.ActiveOnlyIfMultiGroups)

        ' A width source of 0 disables the matching width panel. Any other value, negative
        ' included, enables it. The same rule applies to VLabWidthSource below.
        If _histogram.Legend.TLabWidthSource = 0 Then
            Panel102.Enabled = False
        Else
            Panel102.Enabled = True
        End If

        If _histogram.Legend.VLabWidthSource = 0 Then
            Panel112.Enabled = False
        Else
            Panel112.Enabled = True
        End If

        ' TLab(0) and VLab(0) supply only the width and length spin boxes in this dialog. Every
        ' other legend label control binds entry 1.
        ClampSpinValue(SpinBox14, _histogram.Legend.TLab(1).VerticalSpace)
        ClampSpinValue(SpinBox1, _histogram.Legend.VLab(1).VerticalSpace)
        ClampSpinValue(SpinBox42, _histogram.Legend.TLab(0).Width)
        ClampSpinValue(SpinBox33, _histogram.Legend.TLab(1).Width)
        ClampSpinValue(SpinBox5, _histogram.Legend.TLab(0).Length)
        ClampSpinValue(SpinBox27, _histogram.Legend.TLab(1).Length)
        ClampSpinValue(SpinBox4, _histogram.Legend.VLab(0).Width)
        ClampSpinValue(SpinBox55, _histogram.Legend.VLab(0).Length)
        ClampSpinValue(SpinBox32, _histogram.Legend.VLab(1).Width)
        ClampSpinValue(SpinBox24, _histogram.Legend.VLab(1).Length)
        BindTextBox(1, TextBox2, _histogram.Legend.TLab(1).Title.Text)
        BindTextBox(1, TextBox1, _histogram.Legend.VLab(1).Title.Text)
        Dim titleTextItems As String = StringTable5.GetResourceId(67223)
        SetComboValue(ComboBox36, titleTextItems, _histogram.Legend.TLab(1).TxT.Text)
        BindTextBox(1, TextBox25, _histogram.Legend.VLab(1).TxT.Text)
        SyncEnabledWithCheck(CheckBox15, Panel14, _histogram.Legend.TLab(1).ShowByGroups)
        SyncEnabledWithCheck(CheckBox83, Panel84, _histogram.Legend.TLab(1).CustomFont)
        SyncEnabledWithCheck(CheckBox73, Panel77, _histogram.Legend.TLab(1).CustomLayout)
        SyncEnabledWithCheck(CheckBox63, Panel66, _histogram.Legend.TLab(1).CustomWidth)
        SyncEnabledWithCheck(CheckBox52, Panel53, _histogram.Legend.TLab(1).CustomLength)
        SyncEnabledWithCheck(CheckBox72, Panel92, _histogram.Legend.VLab(1).CustomFont)
        SyncEnabledWithCheck(CheckBox6, Panel82, _histogram.Legend.VLab(1).CustomLayout)
        SyncEnabledWithCheck(CheckBox5, Panel73, _histogram.Legend.VLab(1).CustomWidth)
        SyncEnabledWithCheck(CheckBox45, Panel67, _histogram.Legend.VLab(1).CustomLength)
        ClampSpinValue(SpinBox8, _histogram.Legend.MarginInsideLeft)
        ClampSpinValue(SpinBox44, _histogram.Legend.MarginInsideRight)
        ClampSpinValue(SpinBox52, _histogram.Legend.MarginInsideTop)
        ClampSpinValue(SpinBox34, _histogram.Legend.MarginInsideBottom)
        ClampSpinValue(SpinBox9, _histogram.Legend.MarginInsideBetweenColumns)
        ClampSpinValue(SpinBox7, _histogram.Legend.MarginInsideBetweenSymText)
        ClampSpinValue(SpinBox6, _histogram.Legend.MarginBetweenRowSections)
        ClampSpinValue(SpinBox04, _histogram.Legend.MarginLeft)
        ClampSpinValue(SpinBox03, _histogram.Legend.MarginRight)
        ClampSpinValue(SpinBox02, _histogram.Legend.MarginTop)
        ClampSpinValue(SpinBox05, _histogram.Legend.MarginBottom)
        ClampSpinValue(SpinBox15, _histogram.Legend.SpacingAfter)
        ClampSpinValue(SpinBox22, _histogram.Legend.SpacingBefore)
        ClampSpinValue(SpinBox01, _histogram.Legend.ShiftV)
        ClampSpinValue(SpinBoxNC86, _histogram.Legend.ShiftH)
        RebuildSeriesList()
        BindButtonClick(ButtonSlot3)
        BindButtonClick(ButtonSlot2)
        ' These four text boxes are set to empty on every load rather than taken from the stored
        ' settings.
        BindTextBox(0, TextBox4, "")
        BindTextBox(0, TextBox3, "")
        BindTextBox(0, TextBox22, "")
        BindTextBox(0, TextBox14, "")
        PopulateLinesList(0)
        ' The line button shows the settings of Line(1), the first entry.
        BindLineGroupsButton(SplitButton19, _histogram.Line(1).Line)
#End Region

#Region " Group - Grids and Lines "
        '===================================================================================
        '                           Group - Grids and Lines
        '===================================================================================
        SyncEnabledWithCheck(CheckBox5, Panel12, _histogram.AxisLeft.GridMajor.Active)
        SyncEnabledWithCheck(CheckBox4, Panel10, _histogram.AxisLeft.GridMinor.Active)
        SyncEnabledWithCheck(CheckBox6, Panel92, _histogram.Line1Vert.Active)
        SyncEnabledWithCheck(CheckBox17, Panel8, _histogram.Line2Vert.Active)
        SyncEnabledWithCheck(CheckBox42, Panel62, _histogram.AxisBottom.GridMajor.Active)
        SyncEnabledWithCheck(CheckBox25, Panel43, _histogram.AxisBottom.GridMinor.Active)
        SyncEnabledWithCheck(CheckBox34, Panel59, _histogram.Line1Hort.Active)
        SyncEnabledWithCheck(CheckBox54, Panel38, _histogram.Line2Hort.Active)
        BindLineGroupsButton(SplitButton2, _histogram.AxisLeft.GridMajor.Line)
        BindLineGroupsButton(SplitButton15, _histogram.AxisLeft.GridMinor.Line)
        BindLineGroupsButton(SplitButton42, _histogram.Line1Vert.Line)
        BindLineGroupsButton(SplitButton3, _histogram.Line2Vert.Line)
        BindLineGroupsButton(SplitButton6, _histogram.AxisBottom.GridMajor.Line)
        BindLineGroupsButton(SplitButton4, _histogram.AxisBottom.GridMinor.Line)
        BindLineGroupsButton(SplitButton5, _histogram.Line1Hort.Line)
        BindLineGroupsButton(SplitButton3, _histogram.Line2Hort.Line)
        BindLineGroupsButton(SplitButton4, _histogram.DTraceLine.Line)
        BindLineGroupsButton(SplitButton24, _histogram.FreqPoly.Line)
        BindLineGroupsButton(SplitButton6, _histogram.Normal.Line)
        BindLineGroupsButton(SplitButton32, _histogram.MeanLineHort.Line)
        ApplyBinTypeSelection()
#End Region

        'Panel collapse state
        Select Case AppGlobals.PointCount
            Case 0
                SetPanelCollapsed(False)
                Button68.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Dark, 1.0, True)
            Case Else
                SetPanelCollapsed(True)
                Button68.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Dark, 1.0, True)
        End Select

        ' This runs last, after every axis check box, panel and combo above has been loaded.
        UpdateAxisControls()
    End Sub
#End Region

End Class

End Namespace
