Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leave handler shared by the option checkboxes on this form. It picks the branch from the
    ''' sender's Name, hands the box's state and the matching _plot setting to a helper, and enables
    ''' or disables the option's panel. Where other controls depend on the option, it refreshes
    ''' them, then starts the redraw. The sender must be a CheckBox: CType throws
    ''' InvalidCastException for any other control type, so this handler should only be attached to
    ''' checkboxes.
    ''' </summary>
    Private Sub CheckForChanges_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cb As CheckBox
        Dim pan, PanelBorder2 As Panel
        ' Only the legend-entry branches assign these indexes. Each such branch looks its index up
        ' again from the current list selection rather than relying on an earlier value.
        Dim GroupNum, CurveNum, ParmNum, LegNum As Integer

        ' With AutoFit False nothing below runs, including the redraw, so this path copies no
        ' checkbox state into the settings.
        If AutoFit Then

            ' Case expressions are compared top to bottom against the sender's Name and the first
            ' match wins. Each comparison calls a getter, so the getters ahead of the match all
            ' run. If two controls shared a Name, both would be routed to the first matching
            ' branch. A name that matches no case changes no setting but still reaches
            ' StartBackgroundWork.
            Select Case CType(sender, CheckBox).Name

                ' Every branch follows one order: read the checkbox and panel through getters into
                ' locals, pass them with the setting to the helper, then store them back through
                ' the setters. Keep the setters after the helper call so the stored references are
                ' whatever the locals hold once the helper returns. The CType to PanelNC and
                ' CheckBoxNC throws InvalidCastException if the control is not of that type.
                Case GridCheckBox.Name
                    cb = GridCheckBox
                    pan = LegendPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.PD.ShowBackgroundFrame)
                    LegendPanel2 = CType(pan, PanelNC)
                    GridCheckBox = CType(cb, CheckBoxNC)

                Case AutoScaleCheckBox.Name
                    cb = AutoScaleCheckBox
                    pan = ButtonsPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.PD.ShowBackgroundFill)
                    ButtonsPanel = CType(pan, PanelNC)
                    AutoScaleCheckBox = CType(cb, CheckBoxNC)

                Case EnableCheckBox.Name
                    cb = EnableCheckBox
                    pan = DetailsPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.PD.ShowInteriorFill)
                    DetailsPanel = CType(pan, PanelNC)
                    EnableCheckBox = CType(cb, CheckBoxNC)

                ' Axis label and axis line branches only toggle their own panel. They do not call
                ' UpdateAxisControlStates, unlike the reference, tick and grid branches.
                Case CheckBoxNC5.Name
                    cb = CheckBoxNC5
                    pan = panelNc12
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.Label.Active)
                    panelNc12 = CType(pan, PanelNC)
                    CheckBoxNC5 = CType(cb, CheckBoxNC)

                Case CheckBoxNC4.Name
                    cb = CheckBoxNC4
                    pan = PreviewPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.Label.Active)
                    PreviewPanel = CType(pan, PanelNC)
                    CheckBoxNC4 = CType(cb, CheckBoxNC)

                Case CheckBox13.Name
                    cb = CheckBox13
                    pan = FooterPanel2
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.Label.Active)
                    FooterPanel = CType(pan, PanelNC)
                    CheckBox13 = CType(cb, CheckBoxNC)

                Case CheckBoxNC3.Name
                    cb = CheckBoxNC3
                    pan = DetailPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.Label.Active)
                    DetailPanel = CType(pan, PanelNC)
                    CheckBoxNC3 = CType(cb, CheckBoxNC)

                Case CheckBoxNC7.Name
                    cb = CheckBoxNC7
                    pan = panelNc13
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.Line.Active)
                    panelNc13 = CType(pan, PanelNC)
                    CheckBoxNC7 = CType(cb, CheckBoxNC)

                Case CheckBoxNC6.Name
                    cb = CheckBoxNC6
                    pan = FilterPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.Line.Active)
                    FilterPanel = CType(pan, PanelNC)
                    CheckBoxNC6 = CType(cb, CheckBoxNC)

                Case CheckBox6.Name
                    cb = CheckBox6
                    pan = Panel172
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.Line.Active)
                    Panel172 = CType(pan, PanelNC)
                    CheckBox6 = CType(cb, CheckBoxNC)

                Case checkBox5.Name
                    cb = checkBox5
                    pan = Panel16
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.Line.Active)
                    Panel162 = CType(pan, PanelNC)
                    checkBox5 = CType(cb, CheckBoxNC)

                ' Reference-line branch. The label's Active is copied from the line's Active only
                ' after the helper has run, so it mirrors the value just taken from the checkbox.
                ' Moved above the helper, it would copy the previous state. Turning a reference
                ' line off therefore always turns its label off as well.
                Case checkBox4.Name
                    cb = checkBox4
                    pan = Panel1
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.Ref.Active)
                    Panel1 = CType(pan, PanelNC)
                    checkBox4 = CType(cb, CheckBoxNC)
                    _plot.AxisLeft.Ref.Label.Active = _plot.AxisLeft.Ref.Active
                    ' Runs after the label flag is set, so the axis controls are refreshed against
                    ' both the line and label state.
                    UpdateAxisControlStates()

                Case checkBox3.Name
                    cb = checkBox3
                    pan = OptionsPanel2
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.Ref.Active)
                    OptionsPanel = CType(pan, PanelNC)
                    checkBox3 = CType(cb, CheckBoxNC)
                    _plot.AxisRight.Ref.Label.Active = _plot.AxisRight.Ref.Active
                    UpdateAxisControlStates()

                Case CheckBox8.Name
                    cb = CheckBox8
                    pan = FooterBarPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.Ref.Active)
                    ScatterPanel = CType(pan, PanelNC)
                    CheckBox8 = CType(cb, CheckBoxNC)
                    _plot.AxisTop.Ref.Label.Active = _plot.AxisTop.Ref.Active
                    UpdateAxisControlStates()

                Case CheckBox7.Name
                    cb = CheckBox7
                    pan = HeaderPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.Ref.Active)
                    HeaderPanel = CType(pan, PanelNC)
                    CheckBox7 = CType(cb, CheckBoxNC)
                    _plot.AxisBottom.Ref.Label.Active = _plot.AxisBottom.Ref.Active
                    UpdateAxisControlStates()

                ' Major and minor tick branches also call UpdateAxisControlStates after the
                ' helper, so the refresh sees the new Active value.
                Case CheckBox22.Name
                    cb = CheckBox22
                    pan = Panel132
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.TickMajor.Active)
                    Panel133 = CType(pan, PanelNC)
                    CheckBox25 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBox16.Name
                    cb = CheckBox16
                    pan = Panel113
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.TickMajor.Active)
                    Panel11 = CType(pan, PanelNC)
                    CheckBox15 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBox10.Name
                    cb = CheckBox10
                    pan = Panel21
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.TickMajor.Active)
                    Panel213 = CType(pan, PanelNC)
                    CheckBox10 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBox9.Name
                    cb = CheckBox9
                    pan = Panel193
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.TickMajor.Active)
                    Panel193 = CType(pan, PanelNC)
                    CheckBox9 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case checkBox2.Name
                    cb = checkBox2
                    pan = Panel123
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.TickMinor.Active)
                    Panel124 = CType(pan, PanelNC)
                    checkBox2 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBox1.Name
                    cb = CheckBox1
                    pan = Panel102
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.TickMinor.Active)
                    Panel104 = CType(pan, PanelNC)
                    CheckBox1 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBox12.Name
                    cb = CheckBox12
                    pan = Panel202
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.TickMinor.Active)
                    panel20 = CType(pan, PanelNC)
                    CheckBox12 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBox11.Name
                    cb = CheckBox11
                    pan = panel18
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.TickMinor.Active)
                    panel18 = CType(pan, PanelNC)
                    CheckBox11 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                ' The border branches use SetPanelEnabledOnCheck instead of SetPanelEnabled. A new
                ' border option added here should use the same helper so it behaves like its
                ' neighbours. None of these branches refreshes axis controls or legend choices.
                Case CheckBoxSlot9.Name
                    cb = CheckBoxSlot9
                    pan = Panel24
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderBoxVert.Active)
                    Panel212 = CType(pan, PanelNC)
                    CheckBoxSlot9 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot8.Name
                    cb = CheckBoxSlot8
                    pan = Panel194
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderBoxHort.Active)
                    Panel111 = CType(pan, PanelNC)
                    CheckBoxSlot8 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot26.Name
                    cb = CheckBoxSlot26
                    pan = Panel183
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDotVert.Active)
                    Panel183 = CType(pan, PanelNC)
                    CheckBoxSlot26 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot25.Name
                    cb = CheckBoxSlot25
                    pan = Panel173
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDotHort.Active)
                    Panel173 = CType(pan, PanelNC)
                    CheckBoxSlot25 = CType(cb, CheckBoxNC)

                Case CheckBox12.Name
                    cb = CheckBox12
                    pan = panel44
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDTraceVert.Active)
                    panel46 = CType(pan, PanelNC)
                    CheckBox13 = CType(cb, CheckBoxNC)

                Case CheckBox23.Name
                    cb = CheckBox23
                    pan = Panel36
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDTraceHort.Active)
                    panel35 = CType(pan, PanelNC)
                    checkBox2 = CType(cb, CheckBoxNC)

                Case CheckBox36.Name
                    cb = CheckBox36
                    pan = Panel163
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderHistoVert.Active)
                    Panel163 = CType(pan, PanelNC)
                    CheckBox34 = CType(cb, CheckBoxNC)

                Case CheckBox45.Name
                    cb = CheckBox45
                    pan = Panel153
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderHistoHort.Active)
                    panel15 = CType(pan, PanelNC)
                    checkBox4 = CType(cb, CheckBoxNC)

                ' From here to the grid branches, each option only toggles its panel and needs no
                ' further refresh.
                Case CheckBoxNc01.Name
                    cb = CheckBoxNc01
                    pan = FifthNcPanel
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Sun.Active)
                    FifthNcPanel = CType(pan, PanelNC)
                    CheckBoxNc01 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot23.Name
                    cb = CheckBoxSlot23
                    pan = panel4
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineLeft.Active)
                    panel42 = CType(pan, PanelNC)
                    CheckBoxSlot23 = CType(cb, CheckBoxNC)

                Case CheckBoxNC12.Name
                    cb = CheckBoxNC12
                    pan = Panel52
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineRight.Active)
                    Panel54 = CType(pan, PanelNC)
                    CheckBoxNC1 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot24.Name
                    cb = CheckBoxSlot24
                    pan = Panel32
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineTop.Active)
                    panel33 = CType(pan, PanelNC)
                    CheckBoxSlot24 = CType(cb, CheckBoxNC)

                Case CheckBoxNC22.Name
                    cb = CheckBoxNC22
                    pan = Panel29
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineBottom.Active)
                    Panel210 = CType(pan, PanelNC)
                    CheckBoxNC2 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot18.Name
                    cb = CheckBoxSlot18
                    pan = Panel12
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarLeft.Active)
                    Panel122 = CType(pan, PanelNC)
                    CheckBoxSlot18 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot19.Name
                    cb = CheckBoxSlot19
                    pan = Panel13
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarRight.Active)
                    Panel134 = CType(pan, PanelNC)
                    CheckBoxSlot19 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot20.Name
                    cb = CheckBoxSlot20
                    pan = Panel11
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarTop.Active)
                    Panel112 = CType(pan, PanelNC)
                    CheckBoxSlot20 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot21.Name
                    cb = CheckBoxSlot21
                    pan = Panel104
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarBottom.Active)
                    panel10 = CType(pan, PanelNC)
                    CheckBoxSlot21 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot22.Name
                    cb = CheckBoxSlot22
                    pan = Panel65
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickLeft.Active)
                    Panel65 = CType(pan, PanelNC)
                    CheckBoxSlot22 = CType(cb, CheckBoxNC)

                Case CheckBoxNC9.Name
                    cb = CheckBoxNC9
                    pan = Panel93
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickRight.Active)
                    Panel92 = CType(pan, PanelNC)
                    CheckBoxNC9 = CType(cb, CheckBoxNC)

                Case CheckBoxNC8.Name
                    cb = CheckBoxNC8
                    pan = Panel85
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickTop.Active)
                    Panel85 = CType(pan, PanelNC)
                    CheckBoxNC8 = CType(cb, CheckBoxNC)

                Case CheckBox1.Name
                    cb = CheckBox1
                    pan = Panel73
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickBottom.Active)
                    Panel76 = CType(pan, PanelNC)
                    CheckBox16 = CType(cb, CheckBoxNC)

                ' Grid options exist here only for the bottom and left axes. Like the tick
                ' branches, they refresh the axis control states after the helper has run.
                Case CheckBoxSlot10.Name
                    cb = CheckBoxSlot10
                    pan = Panel232
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.GridMajor.Active)
                    Panel23 = CType(pan, PanelNC)
                    CheckBoxSlot10 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBoxSlot11.Name
                    cb = CheckBoxSlot11
                    pan = Panel222
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.GridMinor.Active)
                    Panel22 = CType(pan, PanelNC)
                    CheckBoxSlot11 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBoxSlot14.Name
                    cb = CheckBoxSlot14
                    pan = Panel152
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.GridMajor.Active)
                    Panel153 = CType(pan, PanelNC)
                    CheckBoxSlot14 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                Case CheckBoxSlot16.Name
                    cb = CheckBoxSlot16
                    pan = Panel14
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.GridMinor.Active)
                    Panel143 = CType(pan, PanelNC)
                    CheckBoxSlot16 = CType(cb, CheckBoxNC)
                    UpdateAxisControlStates()

                ' After any of the four extra lines is toggled, the extra-line data is rebuilt
                ' from all four line settings, not only the one that changed. This keeps
                ' NumExtraLines and ExtraLines consistent with every Active flag. The rebuild must
                ' come after the helper so it reads the new Active value.
                Case CheckBoxSlot15.Name
                    cb = CheckBoxSlot15
                    pan = Panel27
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line1Vert.Active)
                    Panel27 = CType(pan, PanelNC)
                    CheckBoxSlot15 = CType(cb, CheckBoxNC)
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                Case CheckBoxSlot13.Name
                    cb = CheckBoxSlot13
                    pan = Panel26
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line2Vert.Active)
                    Panel26 = CType(pan, PanelNC)
                    CheckBoxSlot13 = CType(cb, CheckBoxNC)
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                Case CheckBoxSlot12.Name
                    cb = CheckBoxSlot12
                    pan = Panel252
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line1Hort.Active)
                    Panel25 = CType(pan, PanelNC)
                    CheckBoxSlot12 = CType(cb, CheckBoxNC)
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                Case CheckBoxSlot17.Name
                    cb = CheckBoxSlot17
                    pan = Panel28
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line2Hort.Active)
                    Panel282 = CType(pan, PanelNC)
                    CheckBoxSlot17 = CType(cb, CheckBoxNC)
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                ' Legend.Active has no dependent panel, so only the value is copied.
                Case CheckBoxNc15.Name
                    cb = CheckBoxNc15
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.Active)
                    CheckBoxNc15 = CType(cb, CheckBoxNC)

                Case CheckBox17.Name
                    cb = CheckBox17
                    ' The legend label, second label, frame and fill branches toggle their own
                    ' panel only. They do not rebuild the legend lists.
                    pan = Panel052
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.Label.Active)
                    Panel053 = CType(pan, PanelNC)
                    CheckBox1 = CType(cb, CheckBoxNC)

                Case CheckBox07.Name
                    cb = CheckBox07
                    pan = Panel062
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.Label2.Active)
                    Panel12 = CType(pan, PanelNC)
                    CheckBox07 = CType(cb, CheckBoxNC)

                Case CheckBoxNC1.Name
                    cb = CheckBoxNC1
                    pan = PanelNC72
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.ShowFrame)
                    PanelNC72 = CType(pan, PanelNC)
                    CheckBoxNC12 = CType(cb, CheckBoxNC)

                Case CheckBoxNC2.Name
                    cb = CheckBoxNC2
                    pan = PanelNC8
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.ShowFill)
                    PanelNC8 = CType(pan, PanelNC)
                    CheckBoxNC22 = CType(cb, CheckBoxNC)

                ' Per-entry legend options act on the entry selected in the matching
                ' CheckedListBox at the moment this handler runs. SelectedIndex is zero-based and
                ' is shifted up by one before the lookup. For example, the third row
                ' (SelectedIndex 2) reads element 3 of GroupOrder, and that value is the group
                ' number used in GLab. With no row selected, SelectedIndex is -1 and the lookup
                ' reads element 0.
                Case CheckBox06.Name
                    ' Group entries always pair CheckedListBox4 with GroupOrder and GLab. Pairing
                    ' a list with another map would edit the wrong entry.
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox06
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.GLab(GroupNum).NewColumn)
                    CheckBox06 = CType(cb, CheckBoxNC)

                Case CheckBox25.Name
                    ' Trend entries always pair CheckedListBox1 with _indexesA, and the result
                    ' indexes TLab.
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox25
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.TLab(CurveNum).NewColumn)
                    CheckBox24 = CType(cb, CheckBoxNC)

                Case CheckBox02.Name
                    ' These entries always pair CheckedListBox3 with SymbolIndexMap, and the
                    ' result indexes VLab.
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = CheckBox02
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.VLab(ParmNum).NewColumn)
                    CheckBox02 = CType(cb, CheckBoxNC)

                Case CheckBox03.Name
                    ' These entries always pair CheckedListBox2 with ExtraSymbolIndexMap, and the
                    ' result indexes SLab.
                    LegNum = ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)
                    cb = CheckBox03
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.SLab(LegNum).NewColumn)
                    CheckBox03 = CType(cb, CheckBoxNC)

                ' The ShowVertSpace, CustomTitle, CustomFont, CustomLabel, CustomLayout,
                ' CustomSize, CustomWidth, CustomLength and ShowByGroups branches follow the same
                ' lookup. They also toggle a panel for the selected entry, so the panel state
                ' reflects only that entry until another row is chosen.
                Case CheckBox35.Name
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox35
                    pan = Panel210
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).ShowVertSpace)
                    panel2 = CType(pan, PanelNC)
                    checkBox3 = CType(cb, CheckBoxNC)

                Case checkBox4.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = checkBox4
                    pan = panel35
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).ShowVertSpace)
                    Panel34 = CType(pan, PanelNC)
                    CheckBox45 = CType(cb, CheckBoxNC)

                Case checkBox5.Name
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = checkBox5
                    pan = panel43
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).ShowVertSpace)
                    panel4 = CType(pan, PanelNC)
                    CheckBox52 = CType(cb, CheckBoxNC)

                Case CheckBox62.Name
                    LegNum = ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)
                    cb = CheckBox62
                    pan = Panel53
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).ShowVertSpace)
                    Panel55 = CType(pan, PanelNC)
                    CheckBox62 = CType(cb, CheckBoxNC)

                Case CheckBox7.Name
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox7
                    pan = Panel83
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomTitle)
                    Panel83 = CType(pan, PanelNC)
                    CheckBox72 = CType(cb, CheckBoxNC)

                Case CheckBox8.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox8
                    pan = Panel92
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomTitle)
                    Panel93 = CType(pan, PanelNC)
                    CheckBox8 = CType(cb, CheckBoxNC)

                Case CheckBox9.Name
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = CheckBox9
                    pan = panel10
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomTitle)
                    Panel102 = CType(pan, PanelNC)
                    CheckBox14 = CType(cb, CheckBoxNC)

                Case CheckBox24.Name
                    LegNum = ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)
                    cb = CheckBox24
                    pan = Panel110
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomTitle)
                    Panel110 = CType(pan, PanelNC)
                    CheckBox23 = CType(cb, CheckBoxNC)

                ' ShowGroups drives two panels at once, so both are passed to the helper and both
                ' are stored back afterwards.
                Case CheckBox04.Name
                    cb = CheckBox04
                    pan = Panel02
                    PanelBorder2 = Panel74
                    PlotHelpers.DeriveIndexFromCheckBoxAndPanels(cb, pan, PanelBorder2, _plot.Legend.ShowGroups)
                    Panel72 = CType(PanelBorder2, PanelNC)
                    Panel022 = CType(pan, PanelNC)
                    CheckBox04 = CType(cb, CheckBoxNC)

                Case CheckBox26.Name
                    ' The index is looked up inside each branch, not shared, so it always reflects
                    ' the list selection at the time of this Leave.
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox26
                    pan = panel45
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomFont)
                    panel47 = CType(pan, PanelNC)
                    CheckBox27 = CType(cb, CheckBoxNC)

                Case CheckBox15.Name
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox15
                    pan = Panel54
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomLabel)
                    Panel56 = CType(pan, PanelNC)
                    CheckBox17 = CType(cb, CheckBoxNC)

                Case CheckBox32.Name
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox32
                    pan = panel3
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomLayout)
                    panel3 = CType(pan, PanelNC)
                    CheckBox36 = CType(cb, CheckBoxNC)

                Case CheckBox01.Name
                    GroupNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                    cb = CheckBox01
                    pan = Panel01
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomSize)
                    Panel01 = CType(pan, PanelNC)
                    CheckBox01 = CType(cb, CheckBoxNC)

                Case CheckBox52.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox52
                    pan = panel9
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomFont)
                    panel9 = CType(pan, PanelNC)
                    checkBox5 = CType(cb, CheckBoxNC)

                Case CheckBox34.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox34
                    pan = Panel04
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).ShowByGroups)
                    Panel042 = CType(pan, PanelNC)
                    CheckBox32 = CType(cb, CheckBoxNC)

                Case CheckBox43.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox43
                    pan = Panel8
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomLayout)
                    Panel8 = CType(pan, PanelNC)
                    CheckBox43 = CType(cb, CheckBoxNC)

                Case CheckBox72.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox72
                    pan = Panel76
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomWidth)
                    Panel7 = CType(pan, PanelNC)
                    CheckBox7 = CType(cb, CheckBoxNC)

                Case CheckBox6.Name
                    CurveNum = _indexesA(CheckedListBox1.SelectedIndex + 1)
                    cb = CheckBox6
                    pan = Panel62
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomLength)
                    Panel64 = CType(pan, PanelNC)
                    CheckBox6 = CType(cb, CheckBoxNC)

                Case CheckBox42.Name
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = CheckBox42
                    pan = Panel192
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomFont)
                    Panel192 = CType(pan, PanelNC)
                    CheckBox44 = CType(cb, CheckBoxNC)

                Case checkBox3.Name
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = checkBox3
                    pan = Panel182
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomLayout)
                    Panel182 = CType(pan, PanelNC)
                    CheckBox35 = CType(cb, CheckBoxNC)

                Case checkBox2.Name
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = checkBox2
                    pan = panel17
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomWidth)
                    Panel174 = CType(pan, PanelNC)
                    CheckBox22 = CType(cb, CheckBoxNC)

                Case CheckBox13.Name
                    ParmNum = SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)
                    cb = CheckBox13
                    pan = Panel162
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomLength)
                    Panel16 = CType(pan, PanelNC)
                    CheckBox12 = CType(cb, CheckBoxNC)

                Case CheckBox27.Name
                    LegNum = ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)
                    cb = CheckBox27
                    pan = panel42
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomFont)
                    panel43 = CType(pan, PanelNC)
                    CheckBox26 = CType(cb, CheckBoxNC)

                Case CheckBox14.Name
                    LegNum = ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)
                    cb = CheckBox14
                    pan = panel33
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomLayout)
                    Panel32 = CType(pan, PanelNC)
                    CheckBox18 = CType(cb, CheckBoxNC)

                Case CheckBox05.Name
                    LegNum = ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)
                    cb = CheckBox05
                    pan = Panel032
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomSize)
                    Panel03 = CType(pan, PanelNC)
                    CheckBox05 = CType(cb, CheckBoxNC)

                ' The title branches toggle their own panel only. Each title slot has its own
                ' Active flag and panel.
                Case CheckBoxNc16.Name
                    cb = CheckBoxNc16
                    pan = Panel07
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleTop1.Active)
                    Panel07 = CType(pan, PanelNC)
                    CheckBoxNc16 = CType(cb, CheckBoxNC)

                Case CheckBoxNc17.Name
                    cb = CheckBoxNc17
                    pan = Panel06
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleTop2.Active)
                    Panel06 = CType(pan, PanelNC)
                    CheckBoxNc17 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot3.Name
                    cb = CheckBoxSlot3
                    pan = Panel05
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleBottom1.Active)
                    Panel052 = CType(pan, PanelNC)
                    CheckBoxSlot3 = CType(cb, CheckBoxNC)

                Case CheckBoxSlot2.Name
                    cb = CheckBoxSlot2
                    pan = Panel042
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleBottom2.Active)
                    Panel04 = CType(pan, PanelNC)
                    CheckBoxSlot2 = CType(cb, CheckBoxNC)

                Case TrendCheckBox.Name
                    cb = TrendCheckBox
                    pan = Panel03
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleLeft1.Active)
                    Panel032 = CType(pan, PanelNC)
                    TrendCheckBox = CType(cb, CheckBoxNC)

                Case LabelCheckBox.Name
                    cb = LabelCheckBox
                    pan = Panel022
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleLeft2.Active)
                    Panel02 = CType(pan, PanelNC)
                    LabelCheckBox = CType(cb, CheckBoxNC)

                Case GridCheckBox.Name
                    cb = GridCheckBox
                    pan = Panel09
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleRight1.Active)
                    Panel09 = CType(pan, PanelNC)
                    GridCheckBox = CType(cb, CheckBoxNC)

                Case LegendCheckBox.Name
                    cb = LegendCheckBox
                    pan = Panel08
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleRight2.Active)
                    Panel08 = CType(pan, PanelNC)
                    LegendCheckBox = CType(cb, CheckBoxNC)

                ' These branches refill the legend combo after the toggle so its choices follow
                ' the new Active flag. The refill must come after the helper, which sets that
                ' flag.
                Case CheckBoxNc02.Name
                    cb = CheckBoxNc02
                    pan = panelNc11
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.RegLine.Active)
                    panelNc11 = CType(pan, PanelNC)
                    CheckBoxNc02 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc10.Name
                    cb = CheckBoxNc10
                    pan = PanelNC10
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.ResidLine.Active)
                    PanelNC10 = CType(pan, PanelNC)
                    CheckBoxNc10 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc09.Name
                    cb = CheckBoxNc09
                    pan = panelNc9
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.CLInd.Active)
                    panelNc9 = CType(pan, PanelNC)
                    CheckBoxNc09 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc08.Name
                    cb = CheckBoxNc08
                    pan = PanelNC82
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.CLMean.Active)
                    PanelNC82 = CType(pan, PanelNC)
                    CheckBoxNc08 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc07.Name
                    cb = CheckBoxNc07
                    pan = panelNc7
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Poly.Active)
                    panelNc7 = CType(pan, PanelNC)
                    CheckBoxNc07 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc06.Name
                    cb = CheckBoxNc06
                    pan = panelNc6
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Lowess.Active)
                    panelNc6 = CType(pan, PanelNC)
                    CheckBoxNc06 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc05.Name
                    cb = CheckBoxNc05
                    pan = PanelNC52
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.MedSmooth.Active)
                    PanelNC52 = CType(pan, PanelNC)
                    CheckBoxNc05 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc04.Name
                    cb = CheckBoxNc04
                    pan = PanelNC4
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Spline.Active)
                    PanelNC4 = CType(pan, PanelNC)
                    CheckBoxNc04 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxNc03.Name
                    cb = CheckBoxNc03
                    pan = PanelNC3
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.ConnLine.Active)
                    PanelNC32 = CType(pan, PanelNC)
                    CheckBoxNc03 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                ' The mean-line branches also refill the legend combo, in the same order as the
                ' branches above.
                Case CheckBoxSlot28.Name
                    cb = CheckBoxSlot28
                    pan = PanelNC22
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.MeanLineVert.Active)
                    PanelNC22 = CType(pan, PanelNC)
                    CheckBoxSlot28 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                Case CheckBoxSlot27.Name
                    cb = CheckBoxSlot27
                    pan = PanelNC1
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.MeanLineHort.Active)
                    PanelNC14 = CType(pan, PanelNC)
                    CheckBoxSlot27 = CType(cb, CheckBoxNC)
                    FillLegendCombo()

                ' ShowSymbols has no dependent panel, so only the value is copied.
                Case CheckBox33.Name
                    cb = CheckBox33
                    PlotHelpers.SetValueFromCheck(cb, _plot.Symbols.ShowSymbols)
                    CheckBox33 = CType(cb, CheckBoxNC)

                ' These two branches set _activeTab to 1 before copying XIntsOnly or YIntsOnly.
                ' The value is in place before StartBackgroundWork runs below.
                Case ShowGridCheckBox.Name
                    _activeTab = 1
                    cb = ShowGridCheckBox
                    PlotHelpers.SetValueFromCheck(cb, _plot.Ex.XIntsOnly)
                    ShowGridCheckBox = CType(cb, CheckBoxNC)

                Case ShowLegendCheckBox.Name
                    _activeTab = 1
                    cb = ShowLegendCheckBox
                    PlotHelpers.SetValueFromCheck(cb, _plot.Ex.YIntsOnly)
                    ShowLegendCheckBox = CType(cb, CheckBoxNC)

            End Select
            ' Runs once per Leave after whichever branch ran. It also runs when no case matched or
            ' the check state did not change, so under AutoFit every focus change away from one of
            ' these boxes starts the redraw work.
            StartBackgroundWork()
        End If

    End Sub


End Class
End Namespace
