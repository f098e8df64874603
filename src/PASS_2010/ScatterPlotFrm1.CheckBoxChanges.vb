' Handles the check boxes on the scatter-plot options form through one shared handler. The handler
' finds out which box fired by comparing the sender's Name with each known box's Name. It then
' passes that box, the panel of controls it governs and the plot setting it stands for to a
' PlotHelpers routine, and stores the same box and panel back through the form's setters. Some
' branches then refresh dependent state: the axis control states, the extra reference lines or the
' legend combo. Nothing runs unless AutoFit is set; when it is set, every event ends by calling
' StartBackgroundWork.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared CheckedChanged handler for many boxes. The sender must be a CheckBox or a type
    ''' derived from it, because the cast in the Select throws InvalidCastException otherwise. Cases
    ''' are tested from top to bottom and the first box whose Name equals the sender's Name wins, so
    ''' two boxes with the same Name would always reach the earlier case. A sender whose Name
    ''' matches no case changes no setting, but it still reaches StartBackgroundWork.
    ''' </summary>
    Private Sub this_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Locals reused by every branch: cb and pan hold the control pair of the case being run,
        ' and PanelBorder2 is used only by the branch that governs two panels.
        Dim cb As CheckBox
        Dim pan, PanelBorder2 As Panel
        ' Indexes into the legend's GLab, TLab, VLab and SLab arrays, each found by mapping the
        ' selected position of a list box; a branch sets only the one index it needs.
        Dim GroupNum, CurveNum, ParmNum, LegNum As Integer

        ' With AutoFit off the handler does nothing, not even StartBackgroundWork, so a check
        ' change then leaves panels and plot settings as they were, as far as this handler is
        ' concerned.
        If AutoFit Then

            ' Each Case expression calls a getter and compares Names, not object references.
            ' Getters for earlier cases therefore run during the search even when their case does
            ' not match.
            Select Case CType(sender, CheckBox).Name

                ' Common pattern: read the box and the panel, call the helper with both and the
                ' plot flag tied to them, then hand the same objects back through the setters.
                Case GetGridCheckBox().Name
                    cb = GetGridCheckBox()
                    pan = GetLegendPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.PD.ShowBackgroundFrame)
                    ' The setters take PanelNC and CheckBoxNC, so these casts throw
                    ' InvalidCastException if a getter returned an object that is not of that
                    ' type.
                    SetLegendPanel(CType(pan, PanelNC))
                    SetGridCheckBox(CType(cb, CheckBoxNC))

                ' Background fill setting, paired with the buttons panel, handled the same way as
                ' the frame setting above.
                Case GetAutoScaleCheckBox().Name
                    cb = GetAutoScaleCheckBox()
                    pan = GetButtonsPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.PD.ShowBackgroundFill)
                    SetButtonsPanel(CType(pan, PanelNC))
                    SetAutoScaleCheckBox(CType(cb, CheckBoxNC))

                ' Interior fill setting, paired with the details panel.
                Case GetEnableCheckBox().Name
                    cb = GetEnableCheckBox()
                    pan = GetDetailsPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.PD.ShowInteriorFill)
                    SetDetailsPanel(CType(pan, PanelNC))
                    SetEnableCheckBox(CType(cb, CheckBoxNC))

                ' The next four boxes handle axis labels in the order left, right, top, bottom,
                ' each enabling its own panel.
                Case GetCheckBoxNC5().Name
                    cb = GetCheckBoxNC5()
                    pan = GetPanelNC12()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.Label.Active)
                    SetPanelNC12(CType(pan, PanelNC))
                    SetCheckBoxNC5(CType(cb, CheckBoxNC))

                ' Right axis label.
                Case GetCheckBoxNC4().Name
                    cb = GetCheckBoxNC4()
                    pan = GetPreviewPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.Label.Active)
                    SetPreviewPanel(CType(pan, PanelNC))
                    SetCheckBoxNC4(CType(cb, CheckBoxNC))

                ' Top axis label; this box and its setter use the get_/set_ accessor style, but
                ' the steps are the same.
                Case get_CheckBox13().Name
                    cb = get_CheckBox13()
                    pan = GetFooterPanel2()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.Label.Active)
                    SetFooterPanel2(CType(pan, PanelNC))
                    set_CheckBox13(CType(cb, CheckBoxNC))

                ' Bottom axis label, the last of the four label boxes.
                Case GetCheckBoxNC3().Name
                    cb = GetCheckBoxNC3()
                    pan = GetDetailPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.Label.Active)
                    SetDetailPanel(CType(pan, PanelNC))
                    SetCheckBoxNC3(CType(cb, CheckBoxNC))

                ' Axis lines follow in the same left, right, top, bottom order as the labels.
                Case GetCheckBoxNC7().Name
                    cb = GetCheckBoxNC7()
                    pan = GetPanelNC13()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.Line.Active)
                    SetPanelNC13(CType(pan, PanelNC))
                    SetCheckBoxNC7(CType(cb, CheckBoxNC))

                ' Right axis line.
                Case GetCheckBoxNC6().Name
                    cb = GetCheckBoxNC6()
                    pan = GetFilterPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.Line.Active)
                    SetFilterPanel(CType(pan, PanelNC))
                    SetCheckBoxNC6(CType(cb, CheckBoxNC))

                ' Top axis line.
                Case get_CheckBox6().Name
                    cb = get_CheckBox6()
                    pan = GetPanel172()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.Line.Active)
                    SetPanel172(CType(pan, PanelNC))
                    set_CheckBox6(CType(cb, CheckBoxNC))

                ' Bottom axis line.
                Case get_CheckBox5().Name
                    cb = get_CheckBox5()
                    pan = GetPanel16()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.Line.Active)
                    SetPanel16(CType(pan, PanelNC))
                    set_CheckBox5(CType(cb, CheckBoxNC))

                ' Reference-line boxes add two steps after the usual ones: the reference label's
                ' Active flag is made equal to the line's flag, and then the axis-dependent
                ' controls are refreshed.
                Case get_CheckBox4().Name
                    cb = get_CheckBox4()
                    pan = get_Panel1()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.Ref.Active)
                    set_Panel1(CType(pan, PanelNC))
                    set_CheckBox4(CType(cb, CheckBoxNC))
                    ' This is read after the helper call, so it takes whatever Ref.Active holds at
                    ' that point. If it ran before the helper, the label could keep a different
                    ' state from its line.
                    _plot.AxisLeft.Ref.Label.Active = _plot.AxisLeft.Ref.Active
                    ' Called last, so the line flag and the label flag are both set when the
                    ' dependent controls are refreshed.
                    UpdateAxisControlStates()

                ' Right axis reference line, with the same label copy and refresh as the left one.
                Case get_CheckBox3().Name
                    cb = get_CheckBox3()
                    pan = GetOptionsPanel2()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.Ref.Active)
                    SetOptionsPanel2(CType(pan, PanelNC))
                    set_CheckBox3(CType(cb, CheckBoxNC))
                    _plot.AxisRight.Ref.Label.Active = _plot.AxisRight.Ref.Active
                    UpdateAxisControlStates()

                ' Top axis reference line.
                Case get_CheckBox8().Name
                    cb = get_CheckBox8()
                    pan = GetFooterBarPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.Ref.Active)
                    set_ScatterPanel(CType(pan, PanelNC))
                    set_CheckBox8(CType(cb, CheckBoxNC))
                    _plot.AxisTop.Ref.Label.Active = _plot.AxisTop.Ref.Active
                    UpdateAxisControlStates()

                ' Bottom axis reference line.
                Case get_CheckBox7().Name
                    cb = get_CheckBox7()
                    pan = GetHeaderPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.Ref.Active)
                    SetHeaderPanel(CType(pan, PanelNC))
                    set_CheckBox7(CType(cb, CheckBoxNC))
                    _plot.AxisBottom.Ref.Label.Active = _plot.AxisBottom.Ref.Active
                    UpdateAxisControlStates()

                ' Major tick boxes for each axis, in left, right, top, bottom order. Unlike the
                ' reference lines they copy no label flag, but they do refresh the axis control
                ' states.
                Case GetCheckBox22().Name
                    cb = GetCheckBox22()
                    pan = GetPanel132()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.TickMajor.Active)
                    SetPanel133(CType(pan, PanelNC))
                    SetCheckBox22(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Right axis major ticks.
                Case GetCheckBox16().Name
                    cb = GetCheckBox16()
                    pan = GetPanel113()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.TickMajor.Active)
                    SetPanel113(CType(pan, PanelNC))
                    SetCheckBox16(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Top axis major ticks.
                Case get_CheckBox10().Name
                    cb = get_CheckBox10()
                    pan = GetPanel21()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.TickMajor.Active)
                    SetPanel213(CType(pan, PanelNC))
                    set_CheckBox10(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Bottom axis major ticks.
                Case get_CheckBox9().Name
                    cb = get_CheckBox9()
                    pan = GetPanel193()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.TickMajor.Active)
                    SetPanel193(CType(pan, PanelNC))
                    set_CheckBox9(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Minor tick boxes follow the same axis order and the same refresh step as the
                ' major ticks.
                Case get_CheckBox2().Name
                    cb = get_CheckBox2()
                    pan = GetPanel123()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.TickMinor.Active)
                    SetPanel124(CType(pan, PanelNC))
                    set_CheckBox2(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Right axis minor ticks.
                Case get_CheckBox1().Name
                    cb = get_CheckBox1()
                    pan = GetPanel102()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisRight.TickMinor.Active)
                    SetPanel102(CType(pan, PanelNC))
                    set_CheckBox1(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Top axis minor ticks.
                Case get_CheckBox12().Name
                    cb = get_CheckBox12()
                    pan = GetPanel202()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisTop.TickMinor.Active)
                    SetPanel20(CType(pan, PanelNC))
                    set_CheckBox12(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Bottom axis minor ticks.
                Case get_CheckBox11().Name
                    cb = get_CheckBox11()
                    pan = GetPanel18()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.TickMinor.Active)
                    SetPanel18(CType(pan, PanelNC))
                    set_CheckBox11(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Border boxes call SetPanelEnabledOnCheck instead of SetPanelEnabled. They come
                ' in vertical and horizontal pairs for the box, dot, trace and histogram borders,
                ' and none of them refreshes other state.
                Case GetCheckBoxSlot9().Name
                    cb = GetCheckBoxSlot9()
                    pan = GetPanel24()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderBoxVert.Active)
                    SetPanel24(CType(pan, PanelNC))
                    SetCheckBoxSlot9(CType(cb, CheckBoxNC))

                ' Horizontal box border.
                Case GetCheckBoxSlot8().Name
                    cb = GetCheckBoxSlot8()
                    pan = GetPanel194()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderBoxHort.Active)
                    SetPanel111(CType(pan, PanelNC))
                    SetCheckBoxSlot8(CType(cb, CheckBoxNC))

                ' Vertical dot border.
                Case GetCheckBoxSlot26().Name
                    cb = GetCheckBoxSlot26()
                    pan = GetPanel183()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDotVert.Active)
                    SetPanel183(CType(pan, PanelNC))
                    SetCheckBoxSlot26(CType(cb, CheckBoxNC))

                ' Horizontal dot border.
                Case GetCheckBoxSlot25().Name
                    cb = GetCheckBoxSlot25()
                    pan = GetPanel173()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDotHort.Active)
                    SetPanel173(CType(pan, PanelNC))
                    SetCheckBoxSlot25(CType(cb, CheckBoxNC))

                ' Vertical trace border.
                Case GetCheckBox12().Name
                    cb = GetCheckBox12()
                    pan = GetPanel44()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDTraceVert.Active)
                    SetPanel46(CType(pan, PanelNC))
                    SetCheckBox12(CType(cb, CheckBoxNC))

                ' Horizontal trace border.
                Case GetCheckBox23().Name
                    cb = GetCheckBox23()
                    pan = GetPanel36()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderDTraceHort.Active)
                    SetPanel36(CType(pan, PanelNC))
                    SetCheckBox23(CType(cb, CheckBoxNC))

                ' Vertical histogram border.
                Case GetCheckBox36().Name
                    cb = GetCheckBox36()
                    pan = GetPanel163()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderHistoVert.Active)
                    SetPanel163(CType(pan, PanelNC))
                    SetCheckBox36(CType(cb, CheckBoxNC))

                ' Horizontal histogram border, the last of the border pairs.
                Case GetCheckBox45().Name
                    cb = GetCheckBox45()
                    pan = GetPanel153()
                    PlotHelpers.SetPanelEnabledOnCheck(cb, pan, _plot.BorderHistoHort.Active)
                    SetPanel153(CType(pan, PanelNC))
                    SetCheckBox45(CType(cb, CheckBoxNC))

                ' Sun setting with its own panel; nothing else depends on it here.
                Case GetCheckBoxNc01().Name
                    cb = GetCheckBoxNc01()
                    pan = GetFifthNcPanel()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Sun.Active)
                    SetFifthNcPanel(CType(pan, PanelNC))
                    SetCheckBoxNc01(CType(cb, CheckBoxNC))

                ' Data lines, data bars and data ticks follow. Each kind has four sides in left,
                ' right, top, bottom order, and each side has its own box and panel.
                Case GetCheckBoxSlot23().Name
                    cb = GetCheckBoxSlot23()
                    pan = GetPanel4()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineLeft.Active)
                    SetPanel4(CType(pan, PanelNC))
                    SetCheckBoxSlot23(CType(cb, CheckBoxNC))

                Case GetCheckBoxNC12().Name
                    cb = GetCheckBoxNC12()
                    pan = GetPanel52()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineRight.Active)
                    SetPanel52(CType(pan, PanelNC))
                    SetCheckBoxNC12(CType(cb, CheckBoxNC))

                Case GetCheckBoxSlot24().Name
                    cb = GetCheckBoxSlot24()
                    pan = GetPanel32()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineTop.Active)
                    SetPanel32(CType(pan, PanelNC))
                    SetCheckBoxSlot24(CType(cb, CheckBoxNC))

                Case GetCheckBoxNC22().Name
                    cb = GetCheckBoxNC22()
                    pan = GetPanel29()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataLineBottom.Active)
                    SetPanel29(CType(pan, PanelNC))
                    SetCheckBoxNC22(CType(cb, CheckBoxNC))

                ' Data bars start here, in the same side order as the data lines.
                Case GetCheckBoxSlot18().Name
                    cb = GetCheckBoxSlot18()
                    pan = GetPanel12()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarLeft.Active)
                    SetPanel122(CType(pan, PanelNC))
                    SetCheckBoxSlot18(CType(cb, CheckBoxNC))

                Case GetCheckBoxSlot19().Name
                    cb = GetCheckBoxSlot19()
                    pan = GetPanel13()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarRight.Active)
                    SetPanel134(CType(pan, PanelNC))
                    SetCheckBoxSlot19(CType(cb, CheckBoxNC))

                Case GetCheckBoxSlot20().Name
                    cb = GetCheckBoxSlot20()
                    pan = GetPanel11()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarTop.Active)
                    SetPanel11(CType(pan, PanelNC))
                    SetCheckBoxSlot20(CType(cb, CheckBoxNC))

                Case GetCheckBoxSlot21().Name
                    cb = GetCheckBoxSlot21()
                    pan = GetPanel104()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataBarBottom.Active)
                    SetPanel104(CType(pan, PanelNC))
                    SetCheckBoxSlot21(CType(cb, CheckBoxNC))

                ' Data ticks start here, again in left, right, top, bottom order.
                Case GetCheckBoxSlot22().Name
                    cb = GetCheckBoxSlot22()
                    pan = GetPanel65()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickLeft.Active)
                    SetPanel65(CType(pan, PanelNC))
                    SetCheckBoxSlot22(CType(cb, CheckBoxNC))

                Case GetCheckBoxNC9().Name
                    cb = GetCheckBoxNC9()
                    pan = GetPanel93()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickRight.Active)
                    SetPanel93(CType(pan, PanelNC))
                    SetCheckBoxNC9(CType(cb, CheckBoxNC))

                Case GetCheckBoxNC8().Name
                    cb = GetCheckBoxNC8()
                    pan = GetPanel85()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickTop.Active)
                    SetPanel85(CType(pan, PanelNC))
                    SetCheckBoxNC8(CType(cb, CheckBoxNC))

                Case GetCheckBox1().Name
                    cb = GetCheckBox1()
                    pan = GetPanel73()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.DataTickBottom.Active)
                    SetPanel73(CType(pan, PanelNC))
                    SetCheckBox1(CType(cb, CheckBoxNC))

                ' Grid boxes exist only for the bottom and left axes, major before minor. Each
                ' refreshes the axis control states, like the tick boxes.
                Case GetCheckBoxSlot10().Name
                    cb = GetCheckBoxSlot10()
                    pan = GetPanel232()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.GridMajor.Active)
                    SetPanel232(CType(pan, PanelNC))
                    SetCheckBoxSlot10(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                Case GetCheckBoxSlot11().Name
                    cb = GetCheckBoxSlot11()
                    pan = GetPanel222()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisBottom.GridMinor.Active)
                    SetPanel222(CType(pan, PanelNC))
                    SetCheckBoxSlot11(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Left axis grids, major first.
                Case GetCheckBoxSlot14().Name
                    cb = GetCheckBoxSlot14()
                    pan = GetPanel152()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.GridMajor.Active)
                    SetPanel152(CType(pan, PanelNC))
                    SetCheckBoxSlot14(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                Case GetCheckBoxSlot16().Name
                    cb = GetCheckBoxSlot16()
                    pan = GetPanel14()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.AxisLeft.GridMinor.Active)
                    SetPanel143(CType(pan, PanelNC))
                    SetCheckBoxSlot16(CType(cb, CheckBoxNC))
                    UpdateAxisControlStates()

                ' Extra reference lines: after the flag step, BuildExtraLines is given the
                ' extra-line count, array and end flags together with all four lines, not only the
                ' one toggled.
                Case GetCheckBoxSlot15().Name
                    cb = GetCheckBoxSlot15()
                    pan = GetPanel27()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line1Vert.Active)
                    SetPanel27(CType(pan, PanelNC))
                    SetCheckBoxSlot15(CType(cb, CheckBoxNC))
                    ' This must come after the helper, so the new state of Line1Vert is what
                    ' BuildExtraLines sees.
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                ' Second vertical line; rebuilt from the same full set of four lines.
                Case GetCheckBoxSlot13().Name
                    cb = GetCheckBoxSlot13()
                    pan = GetPanel26()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line2Vert.Active)
                    SetPanel26(CType(pan, PanelNC))
                    SetCheckBoxSlot13(CType(cb, CheckBoxNC))
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                ' First horizontal line.
                Case GetCheckBoxSlot12().Name
                    cb = GetCheckBoxSlot12()
                    pan = GetPanel252()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line1Hort.Active)
                    SetPanel25(CType(pan, PanelNC))
                    SetCheckBoxSlot12(CType(cb, CheckBoxNC))
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                ' Second horizontal line.
                Case GetCheckBoxSlot17().Name
                    cb = GetCheckBoxSlot17()
                    pan = GetPanel28()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Line2Hort.Active)
                    SetPanel282(CType(pan, PanelNC))
                    SetCheckBoxSlot17(CType(cb, CheckBoxNC))
                    AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)

                ' The legend on/off box has no panel, so SetValueFromCheck receives only the box
                ' and the flag.
                Case GetCheckBoxNc15().Name
                    cb = GetCheckBoxNc15()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.Active)
                    SetCheckBoxNc15(CType(cb, CheckBoxNC))

                ' Legend label lines, first and second, each with its own panel.
                Case GetCheckBox17().Name
                    cb = GetCheckBox17()
                    pan = GetPanel052()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.Label.Active)
                    SetPanel053(CType(pan, PanelNC))
                    SetCheckBox17(CType(cb, CheckBoxNC))

                Case GetCheckBox07().Name
                    cb = GetCheckBox07()
                    pan = GetPanel062()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.Label2.Active)
                    SetPanel062(CType(pan, PanelNC))
                    SetCheckBox07(CType(cb, CheckBoxNC))

                ' Legend frame and fill flags, each enabling the panel that holds its style
                ' controls.
                Case GetCheckBoxNC1().Name
                    cb = GetCheckBoxNC1()
                    pan = GetPanelNC72()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.ShowFrame)
                    SetPanelNC72(CType(pan, PanelNC))
                    SetCheckBoxNC1(CType(cb, CheckBoxNC))

                Case GetCheckBoxNC2().Name
                    cb = GetCheckBoxNC2()
                    pan = GetPanelNC8()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.ShowFill)
                    SetPanelNC8(CType(pan, PanelNC))
                    SetCheckBoxNC2(CType(cb, CheckBoxNC))

                ' Per-item legend options. SelectedIndex is 0-based and each map is read at
                ' SelectedIndex + 1; for example, choosing the third group (SelectedIndex 2) reads
                ' GroupOrder(3), and that value picks the GLab entry. With nothing selected,
                ' SelectedIndex is -1 and element 0 is read.
                Case GetCheckBox06().Name
                    ' GroupOrder turns the position in CheckedListBox4 into the group number used
                    ' to index GLab.
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox06()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.GLab(GroupNum).NewColumn)
                    SetCheckBox06(CType(cb, CheckBoxNC))

                Case GetCheckBox25().Name
                    ' _indexesA maps the position in CheckedListBox1 to the TLab index, in the
                    ' same way.
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox25()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.TLab(CurveNum).NewColumn)
                    SetCheckBox25(CType(cb, CheckBoxNC))

                Case GetCheckBox02().Name
                    ' SymbolIndexMap maps the position in CheckedListBox3 to the VLab index.
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox02()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.VLab(ParmNum).NewColumn)
                    SetCheckBox02(CType(cb, CheckBoxNC))

                Case GetCheckBox03().Name
                    ' ExtraSymbolIndexMap maps the position in CheckedListBox2 to the SLab index.
                    LegNum = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                    cb = GetCheckBox03()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Legend.SLab(LegNum).NewColumn)
                    SetCheckBox03(CType(cb, CheckBoxNC))

                ' ShowVertSpace boxes for the group, curve, parameter and extra-symbol lists. The
                ' index is looked up again on every event, so it follows the current list
                ' selection.
                Case GetCheckBox35().Name
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox35()
                    pan = GetPanel210()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).ShowVertSpace)
                    SetPanel210(CType(pan, PanelNC))
                    SetCheckBox35(CType(cb, CheckBoxNC))

                Case GetCheckBox4().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox4()
                    pan = GetPanel35()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).ShowVertSpace)
                    SetPanel34(CType(pan, PanelNC))
                    SetCheckBox4(CType(cb, CheckBoxNC))

                Case GetCheckBox5().Name
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox5()
                    pan = GetPanel43()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).ShowVertSpace)
                    SetPanel43(CType(pan, PanelNC))
                    SetCheckBox5(CType(cb, CheckBoxNC))

                Case GetCheckBox62().Name
                    LegNum = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                    cb = GetCheckBox62()
                    pan = GetPanel53()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).ShowVertSpace)
                    SetPanel55(CType(pan, PanelNC))
                    SetCheckBox62(CType(cb, CheckBoxNC))

                ' CustomTitle boxes, in the same group, curve, parameter, extra-symbol order.
                Case GetCheckBox7().Name
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox7()
                    pan = GetPanel83()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomTitle)
                    SetPanel83(CType(pan, PanelNC))
                    SetCheckBox7(CType(cb, CheckBoxNC))

                Case GetCheckBox8().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox8()
                    pan = GetPanel92()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomTitle)
                    SetPanel92(CType(pan, PanelNC))
                    SetCheckBox8(CType(cb, CheckBoxNC))

                Case GetCheckBox9().Name
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox9()
                    pan = GetPanel10()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomTitle)
                    SetPanel10(CType(pan, PanelNC))
                    SetCheckBox9(CType(cb, CheckBoxNC))

                Case GetCheckBox24().Name
                    LegNum = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                    cb = GetCheckBox24()
                    pan = GetPanel110()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomTitle)
                    SetPanel110(CType(pan, PanelNC))
                    SetCheckBox24(CType(cb, CheckBoxNC))

                ' The show-groups box governs two panels. DeriveIndexFromCheckBoxAndPanels
                ' receives both panels and ShowGroups, and both panels are stored back before the
                ' box.
                Case GetCheckBox04().Name
                    cb = GetCheckBox04()
                    pan = GetPanel02()
                    PanelBorder2 = GetPanel74()
                    PlotHelpers.DeriveIndexFromCheckBoxAndPanels(cb, pan, PanelBorder2, _plot.Legend.ShowGroups)
                    SetPanel72(CType(PanelBorder2, PanelNC))
                    SetPanel02(CType(pan, PanelNC))
                    SetCheckBox04(CType(cb, CheckBoxNC))

                ' Options for the selected group only: custom font, label, layout and size.
                Case GetCheckBox26().Name
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox26()
                    pan = GetPanel45()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomFont)
                    SetPanel47(CType(pan, PanelNC))
                    SetCheckBox26(CType(cb, CheckBoxNC))

                Case GetCheckBox15().Name
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox15()
                    pan = GetPanel54()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomLabel)
                    SetPanel56(CType(pan, PanelNC))
                    SetCheckBox15(CType(cb, CheckBoxNC))

                Case GetCheckBox32().Name
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox32()
                    pan = GetPanel3()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomLayout)
                    SetPanel3(CType(pan, PanelNC))
                    SetCheckBox32(CType(cb, CheckBoxNC))

                Case GetCheckBox01().Name
                    GroupNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                    cb = GetCheckBox01()
                    pan = GetPanel01()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.GLab(GroupNum).CustomSize)
                    SetPanel01(CType(pan, PanelNC))
                    SetCheckBox01(CType(cb, CheckBoxNC))

                ' Options for the selected curve, keyed through _indexesA: font, show by groups,
                ' layout, width and length.
                Case GetCheckBox52().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox52()
                    pan = GetPanel9()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomFont)
                    SetPanel9(CType(pan, PanelNC))
                    SetCheckBox52(CType(cb, CheckBoxNC))

                Case GetCheckBox34().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox34()
                    pan = GetPanel04()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).ShowByGroups)
                    SetPanel04(CType(pan, PanelNC))
                    SetCheckBox34(CType(cb, CheckBoxNC))

                Case GetCheckBox43().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox43()
                    pan = GetPanel8()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomLayout)
                    SetPanel8(CType(pan, PanelNC))
                    SetCheckBox43(CType(cb, CheckBoxNC))

                Case GetCheckBox72().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox72()
                    pan = GetPanel76()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomWidth)
                    SetPanel76(CType(pan, PanelNC))
                    SetCheckBox72(CType(cb, CheckBoxNC))

                Case GetCheckBox6().Name
                    CurveNum = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    cb = GetCheckBox6()
                    pan = GetPanel62()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.TLab(CurveNum).CustomLength)
                    SetPanel64(CType(pan, PanelNC))
                    SetCheckBox6(CType(cb, CheckBoxNC))

                ' Options for the selected parameter, keyed through SymbolIndexMap: font, layout,
                ' width and length.
                Case GetCheckBox42().Name
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox42()
                    pan = GetPanel192()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomFont)
                    SetPanel192(CType(pan, PanelNC))
                    SetCheckBox44(CType(cb, CheckBoxNC))

                Case GetCheckBox3().Name
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox3()
                    pan = GetPanel182()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomLayout)
                    SetPanel182(CType(pan, PanelNC))
                    SetCheckBox3(CType(cb, CheckBoxNC))

                Case GetCheckBox2().Name
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox2()
                    pan = GetPanel17()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomWidth)
                    SetPanel174(CType(pan, PanelNC))
                    SetCheckBox2(CType(cb, CheckBoxNC))

                Case GetCheckBox13().Name
                    ParmNum = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                    cb = GetCheckBox13()
                    pan = GetPanel162()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.VLab(ParmNum).CustomLength)
                    SetPanel162(CType(pan, PanelNC))
                    SetCheckBox13(CType(cb, CheckBoxNC))

                ' Options for the selected extra symbol, keyed through ExtraSymbolIndexMap: font,
                ' layout and size.
                Case GetCheckBox27().Name
                    LegNum = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                    cb = GetCheckBox27()
                    pan = GetPanel42()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomFont)
                    SetPanel42(CType(pan, PanelNC))
                    SetCheckBox27(CType(cb, CheckBoxNC))

                Case GetCheckBox14().Name
                    LegNum = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                    cb = GetCheckBox14()
                    pan = GetPanel33()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomLayout)
                    SetPanel33(CType(pan, PanelNC))
                    SetCheckBox18(CType(cb, CheckBoxNC))

                Case GetCheckBox05().Name
                    LegNum = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                    cb = GetCheckBox05()
                    pan = GetPanel032()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Legend.SLab(LegNum).CustomSize)
                    SetPanel032(CType(pan, PanelNC))
                    SetCheckBox05(CType(cb, CheckBoxNC))

                ' Plot titles: two lines each at the top, bottom, left and right, each enabling
                ' its own panel.
                Case GetCheckBoxNc16().Name
                    cb = GetCheckBoxNc16()
                    pan = GetPanel07()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleTop1.Active)
                    SetPanel07(CType(pan, PanelNC))
                    SetCheckBoxNc16(CType(cb, CheckBoxNC))

                Case GetCheckBoxNc17().Name
                    cb = GetCheckBoxNc17()
                    pan = GetPanel06()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleTop2.Active)
                    SetPanel06(CType(pan, PanelNC))
                    SetCheckBoxNc17(CType(cb, CheckBoxNC))

                Case GetCheckBoxSlot3().Name
                    cb = GetCheckBoxSlot3()
                    pan = GetPanel05()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleBottom1.Active)
                    SetPanel05(CType(pan, PanelNC))
                    SetCheckBoxSlot3(CType(cb, CheckBoxNC))

                Case GetCheckBoxSlot2().Name
                    cb = GetCheckBoxSlot2()
                    pan = GetPanel042()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleBottom2.Active)
                    SetPanel042(CType(pan, PanelNC))
                    SetCheckBoxSlot2(CType(cb, CheckBoxNC))

                ' Left titles start here; these boxes use the get_/set_ accessor style.
                Case get_TrendCheckBox().Name
                    cb = get_TrendCheckBox()
                    pan = GetPanel03()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleLeft1.Active)
                    SetPanel03(CType(pan, PanelNC))
                    set_TrendCheckBox(CType(cb, CheckBoxNC))

                Case get_LabelCheckBox().Name
                    cb = get_LabelCheckBox()
                    pan = GetPanel022()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleLeft2.Active)
                    SetPanel022(CType(pan, PanelNC))
                    set_LabelCheckBox(CType(cb, CheckBoxNC))

                ' Right titles, first and second line.
                Case get_GridCheckBox().Name
                    cb = get_GridCheckBox()
                    pan = GetPanel09()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleRight1.Active)
                    SetPanel09(CType(pan, PanelNC))
                    set_GridCheckBox(CType(cb, CheckBoxNC))

                Case get_LegendCheckBox().Name
                    cb = get_LegendCheckBox()
                    pan = GetPanel08()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Labs.TitleRight2.Active)
                    SetPanel08(CType(pan, PanelNC))
                    set_LegendCheckBox(CType(cb, CheckBoxNC))

                ' Fitted and summary overlays: after the helper has dealt with the overlay's flag,
                ' FillLegendCombo is called to refill the legend combo.
                Case GetCheckBoxNc02().Name
                    cb = GetCheckBoxNc02()
                    pan = GetPanelNC11()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.RegLine.Active)
                    SetPanelNC11(CType(pan, PanelNC))
                    SetCheckBoxNc02(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                ' Residual line, with the same legend combo refill.
                Case GetCheckBoxNc10().Name
                    cb = GetCheckBoxNc10()
                    pan = GetPanelNC10()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.ResidLine.Active)
                    SetPanelNC10(CType(pan, PanelNC))
                    SetCheckBoxNc10(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                ' The two confidence-limit overlays, each followed by a legend combo refill.
                Case GetCheckBoxNc09().Name
                    cb = GetCheckBoxNc09()
                    pan = GetPanelNC9()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.CLInd.Active)
                    SetPanelNC9(CType(pan, PanelNC))
                    SetCheckBoxNc09(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                Case GetCheckBoxNc08().Name
                    cb = GetCheckBoxNc08()
                    pan = GetPanelNC82()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.CLMean.Active)
                    SetPanelNC82(CType(pan, PanelNC))
                    SetCheckBoxNc08(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                ' Polynomial, lowess, median smooth, spline and connecting-line overlays, each
                ' refilling the legend combo.
                Case GetCheckBoxNc07().Name
                    cb = GetCheckBoxNc07()
                    pan = GetPanelNC7()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Poly.Active)
                    SetPanelNC7(CType(pan, PanelNC))
                    SetCheckBoxNc07(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                Case GetCheckBoxNc06().Name
                    cb = GetCheckBoxNc06()
                    pan = GetPanelNC6()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Lowess.Active)
                    SetPanelNC6(CType(pan, PanelNC))
                    SetCheckBoxNc06(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                Case GetCheckBoxNc05().Name
                    cb = GetCheckBoxNc05()
                    pan = GetPanelNC52()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.MedSmooth.Active)
                    SetPanelNC52(CType(pan, PanelNC))
                    SetCheckBoxNc05(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                Case GetCheckBoxNc04().Name
                    cb = GetCheckBoxNc04()
                    pan = GetPanelNC4()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.Spline.Active)
                    SetPanelNC4(CType(pan, PanelNC))
                    SetCheckBoxNc04(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                Case GetCheckBoxNc03().Name
                    cb = GetCheckBoxNc03()
                    pan = GetPanelNC3()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.ConnLine.Active)
                    SetPanelNC3(CType(pan, PanelNC))
                    SetCheckBoxNc03(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                ' Vertical and horizontal mean lines also refill the legend combo, like the
                ' overlays above.
                Case GetCheckBoxSlot28().Name
                    cb = GetCheckBoxSlot28()
                    pan = GetPanelNC22()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.MeanLineVert.Active)
                    SetPanelNC22(CType(pan, PanelNC))
                    SetCheckBoxSlot28(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                Case GetCheckBoxSlot27().Name
                    cb = GetCheckBoxSlot27()
                    pan = GetPanelNC1()
                    PlotHelpers.SetPanelEnabled(cb, pan, _plot.MeanLineHort.Active)
                    SetPanelNC1(CType(pan, PanelNC))
                    SetCheckBoxSlot27(CType(cb, CheckBoxNC))
                    FillLegendCombo()

                ' The symbol visibility box only sets a flag; there is no panel to enable.
                Case GetCheckBox33().Name
                    cb = GetCheckBox33()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Symbols.ShowSymbols)
                    SetCheckBox33(CType(cb, CheckBoxNC))

                ' The Ex.XIntsOnly box and the Ex.YIntsOnly box below are the only branches that
                ' set _activeTab, here to 1, before they update their flag.
                Case GetShowGridCheckBox().Name
                    _activeTab = 1
                    cb = GetShowGridCheckBox()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Ex.XIntsOnly)
                    SetShowGridCheckBox(CType(cb, CheckBoxNC))

                ' Same steps as the box above, for the Y flag.
                Case GetShowLegendCheckBox().Name
                    _activeTab = 1
                    cb = GetShowLegendCheckBox()
                    PlotHelpers.SetValueFromCheck(cb, _plot.Ex.YIntsOnly)
                    SetShowLegendCheckBox(CType(cb, CheckBoxNC))

            End Select
            ' Reached after whichever branch ran, and also when no Case matched, so background
            ' work starts on every CheckedChanged event while AutoFit is set.
            StartBackgroundWork()
        End If

    End Sub


End Class
End Namespace
