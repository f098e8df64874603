' Pushes a change on one of the histogram form's option check boxes into the matching setting on
' the shared _histogram model. OnOptionCheckedChanged does nothing until _isReady is set. When it
' runs, it finds the sender by its Name and passes the check box, often its companion panel, and
' the target setting to a PlotHelpers routine. Some groups then run a follow-up step:
' RebuildSeriesList for plotted series, UpdateAxisControls for axis refs, ticks and grids, and
' AxisTextDrawing.BuildExtraLines for the four extra lines. Legend label cases first look up the
' selected label through _tLabIndexes or _verticalLabelIndexes, and every call made while ready
' ends with StartBackgroundWork.
Option Strict Off
Option Explicit On

Imports Controls
Imports Microsoft.VisualBasic.PowerPacks
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits Form

#Region "check"

    ''' <summary>
    ''' Shared handler for the option check boxes; d is the sender and must be a CheckBox, because
    ''' the cast below throws InvalidCastException for any other type. The handler's work is split
    ''' into three stages: update the model, run a follow-up step where a case needs one, then start
    ''' background work once at the end.
    ''' </summary>
    Private Sub OnOptionCheckedChanged(ByVal d As Object, ByVal e As System.EventArgs)

        ' While _isReady is False the whole body is skipped, so no model field changes and
        ' StartBackgroundWork is not called. Check boxes can therefore be set in code during setup
        ' without each change starting work.
        If _isReady Then

            ' Each legend label case stores its looked-up index in its own variable from this
            ' list, and only one of them is assigned per call. All start at 0, and the rest stay
            ' unused.
            Dim ii, jj, kk, nn, oo, pp, rr, tt, uu, vv, ww, ss, xx, yy, zz As Integer

            ' The match is on the control's Name string, and Select Case takes the first Case that
            ' equals it. If two check boxes shared a Name, the later Case could never be reached.
            ' A name that matches no Case changes nothing here, but it still reaches
            ' StartBackgroundWork below.
            Select Case CType(d, CheckBox).Name

                ' Check boxes with no dependent panel use SetValueFromCheck, which takes only the
                ' check box and the setting.
                Case Me.CumulativeCheck.Name
                    PlotHelpers.SetValueFromCheck(CumulativeCheck, _histogram.HP.CumulativeScale)

                ' This case calls SetPanelDisabledOnCheck rather than the SetPanelEnabled used by
                ' most panel cases. When editing, keep the helper that goes with this particular
                ' panel.
                Case Me.FillColorSourceCheck.Name
                    PlotHelpers.SetPanelDisabledOnCheck(FillColorSourceCheck, FillColorSource_Panel, _histogram.HP.FillColorSource)

                Case Me.LineColorSourceCheck.Name
                    PlotHelpers.SetValueFromCheck(LineColorSourceCheck, _histogram.HP.LineColorSource)

                ' Toggling a plotted series part calls RebuildSeriesList after the setting is
                ' passed on, so the series list is rebuilt after the model update. The same is
                ' true for histogram fill and line, density, frequency polygon, normal curve and
                ' the horizontal mean line.
                Case Me.HistoActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(HistoActiveCheck, HistoActive_Fill_Panel, _histogram.HP.Histo.ActiveFill)
                    RebuildSeriesList()

                Case Me.HistoActiveLineCheck.Name
                    PlotHelpers.SetPanelEnabled(HistoActiveLineCheck, HistoActive_Line_Panel, _histogram.HP.Histo.ActiveLine)
                    RebuildSeriesList()

                Case Me.InteriorLinesCheck.Name
                    PlotHelpers.SetValueFromCheck(InteriorLinesCheck, _histogram.HP.InteriorLines)

                Case Me.DensityActiveLineCheck.Name
                    PlotHelpers.SetPanelEnabled(DensityActiveLineCheck, DensityActive_Line_Panel, _histogram.DTraceLine.ActiveLine)
                    RebuildSeriesList()

                Case Me.DensityActiveFillCheck.Name
                    PlotHelpers.SetPanelEnabled(DensityActiveFillCheck, DensityActive_Fill_Panel, _histogram.DTraceLine.ActiveFill)
                    RebuildSeriesList()

                Case Me.FreqPolyActiveLineCheck.Name
                    PlotHelpers.SetPanelEnabled(FreqPolyActiveLineCheck, FreqPolyActive_Line_Panel, _histogram.FreqPoly.ActiveLine)
                    RebuildSeriesList()

                Case Me.FreqPolyActiveFillCheck.Name
                    PlotHelpers.SetPanelEnabled(FreqPolyActiveFillCheck, FreqPolyActive_Fill_Panel, _histogram.FreqPoly.ActiveFill)
                    RebuildSeriesList()

                Case Me.NormalActiveLineCheck.Name
                    PlotHelpers.SetPanelEnabled(NormalActiveLineCheck, NormalActive_Line_Panel, _histogram.Normal.ActiveLine)
                    RebuildSeriesList()

                Case Me.NormalActiveFillCheck.Name
                    PlotHelpers.SetPanelEnabled(NormalActiveFillCheck, NormalActive_Fill_Panel, _histogram.Normal.ActiveFill)
                    RebuildSeriesList()

                ' The horizontal mean line is handled like a series: it also rebuilds the series
                ' list.
                Case Me.LineH_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(LineH_ActiveCheck, LineH_Active_Panel, _histogram.MeanLineHort.ActiveLine)
                    RebuildSeriesList()

                ' The background and interior frame and fill toggles have no follow-up step of
                ' their own. They rely only on the StartBackgroundWork call after the Select.
                Case Me.ShowBackgroundFrameCheck.Name
                    PlotHelpers.SetPanelEnabled(ShowBackgroundFrameCheck, ShowBackgroundFrame_Panel, _histogram.PD.ShowBackgroundFrame)

                Case Me.ShowBackgroundFillCheck.Name
                    PlotHelpers.SetPanelEnabled(ShowBackgroundFillCheck, ShowBackgroundFill_Panel, _histogram.PD.ShowBackgroundFill)

                Case Me.ShowInteriorFillCheck.Name
                    PlotHelpers.SetPanelEnabled(ShowInteriorFillCheck, ShowInteriorFill_Panel, _histogram.PD.ShowInteriorFill)

                ' Axis label toggles do not call UpdateAxisControls, unlike the axis ref, tick and
                ' grid cases further down.
                Case Me.AxisLeft_Label_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_Label_ActiveCheck, AxisLeft_Label_Active_Panel, _histogram.AxisLeft.Label.Active)

                Case Me.AxisRight_Label_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisRight_Label_ActiveCheck, AxisRight_Label_Active_Panel, _histogram.AxisRight.Label.Active)

                Case Me.AxisTop_Label_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisTop_Label_ActiveCheck, AxisTop_Label_Active_Panel, _histogram.AxisTop.Label.Active)

                Case Me.AxisBottom_Label_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_Label_ActiveCheck, AxisBottom_Label_Active_Panel, _histogram.AxisBottom.Label.Active)

                Case Me.AxisLeft_Line_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_Line_ActiveCheck, AxisLeft_Line_Active_Panel, _histogram.AxisLeft.Line.Active)

                Case Me.AxisRight_Line_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisRight_Line_ActiveCheck, AxisRight_Line_Active_Panel, _histogram.AxisRight.Line.Active)

                Case Me.AxisTop_Line_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisTop_Line_ActiveCheck, AxisTop_Line_Active_Panel, _histogram.AxisTop.Line.Active)

                Case Me.AxisBottom_Line_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_Line_ActiveCheck, AxisBottom_Line_Active_Panel, _histogram.AxisBottom.Line.Active)

                ' For each axis ref case, the ref's label Active flag is copied from Ref.Active
                ' after the helper runs, so the label follows whatever value the helper left.
                ' Swapping the two lines would copy the value from before the change.
                ' UpdateAxisControls then runs with both flags already set.
                Case Me.AxisLeft_Ref_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_Ref_ActiveCheck, AxisLeft_Ref_Active_Panel, _histogram.AxisLeft.Ref.Active)
                    _histogram.AxisLeft.Ref.Label.Active = _histogram.AxisLeft.Ref.Active
                    UpdateAxisControls()

                Case Me.AxisRight_Ref_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisRight_Ref_ActiveCheck, AxisRight_Ref_Active_Panel, _histogram.AxisRight.Ref.Active)
                    _histogram.AxisRight.Ref.Label.Active = _histogram.AxisRight.Ref.Active
                    UpdateAxisControls()

                Case Me.AxisTop_Ref_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisTop_Ref_ActiveCheck, AxisTop_Ref_Active_Panel, _histogram.AxisTop.Ref.Active)
                    _histogram.AxisTop.Ref.Label.Active = _histogram.AxisTop.Ref.Active
                    UpdateAxisControls()

                Case Me.AxisBottom_Ref_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_Ref_ActiveCheck, AxisBottom_Ref_Active_Panel, _histogram.AxisBottom.Ref.Active)
                    _histogram.AxisBottom.Ref.Label.Active = _histogram.AxisBottom.Ref.Active
                    UpdateAxisControls()

                ' Major and minor tick toggles on all four axes call UpdateAxisControls after the
                ' setting is passed on.
                Case Me.AxisLeft_TickMajor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_TickMajor_ShowCheck, AxisLeft_TickMajor_Active_Panel, _histogram.AxisLeft.TickMajor.Active)
                    UpdateAxisControls()

                Case Me.AxisRight_TickMajor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisRight_TickMajor_ShowCheck, AxisRight_TickMajor_Active_Panel, _histogram.AxisRight.TickMajor.Active)
                    UpdateAxisControls()

                Case Me.AxisTop_TickMajor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisTop_TickMajor_ShowCheck, AxisTop_TickMajor_Active_Panel, _histogram.AxisTop.TickMajor.Active)
                    UpdateAxisControls()

                Case Me.AxisBottom_TickMajor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_TickMajor_ShowCheck, AxisBottom_TickMajor_Active_Panel, _histogram.AxisBottom.TickMajor.Active)
                    UpdateAxisControls()

                Case Me.AxisLeft_TickMinor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_TickMinor_ShowCheck, AxisLeft_TickMinor_Active_Panel, _histogram.AxisLeft.TickMinor.Active)
                    UpdateAxisControls()

                Case Me.AxisRight_TickMinor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisRight_TickMinor_ShowCheck, AxisRight_TickMinor_Active_Panel, _histogram.AxisRight.TickMinor.Active)
                    UpdateAxisControls()

                Case Me.AxisTop_TickMinor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisTop_TickMinor_ShowCheck, AxisTop_TickMinor_Active_Panel, _histogram.AxisTop.TickMinor.Active)
                    UpdateAxisControls()

                Case Me.AxisBottom_TickMinor_ShowCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_TickMinor_ShowCheck, AxisBottom_TickMinor_Active_Panel, _histogram.AxisBottom.TickMinor.Active)
                    UpdateAxisControls()

                ' The border box and border dot cases call SetPanelEnabledOnCheck, a third panel
                ' helper distinct from SetPanelEnabled and SetPanelDisabledOnCheck. Neither case
                ' has a follow-up step.
                Case Me.BorderBox_Hort_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabledOnCheck(BorderBox_Hort_ActiveCheck, BorderBox_Hort_Active_Panel, _histogram.BorderBoxHort.Active)

                ' From here on the Case values omit the Me. prefix; they refer to the same form
                ' members.
                Case BorderDot_Hort_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabledOnCheck(BorderDot_Hort_ActiveCheck, BorderDot_Hort_Active_Panel, _histogram.BorderDotHort.Active)

                ' Grid toggles have cases only for the bottom and left axes. Each one refreshes
                ' the axis controls the same way tick toggles do.
                Case AxisBottom_Grid_Major_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_Grid_Major_ActiveCheck, AxisBottom_Grid_Major_Active_Panel, _histogram.AxisBottom.GridMajor.Active)
                    UpdateAxisControls()

                Case AxisBottom_Grid_Minor_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisBottom_Grid_Minor_ActiveCheck, AxisBottom_Grid_Minor_Active_Panel, _histogram.AxisBottom.GridMinor.Active)
                    UpdateAxisControls()

                Case AxisLeft_Grid_Major_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_Grid_Major_ActiveCheck, AxisLeft_Grid_Major_Active_Panel, _histogram.AxisLeft.GridMajor.Active)
                    UpdateAxisControls()

                Case AxisLeft_Grid_Minor_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(AxisLeft_Grid_Minor_ActiveCheck, AxisLeft_Grid_Minor_Active_Panel, _histogram.AxisLeft.GridMinor.Active)
                    UpdateAxisControls()

                ' BuildExtraLines always gets all four extra lines plus NumExtraLines, ExtraLines
                ' and ExtraLineAddEnds, whichever line was toggled. Every one of the four cases
                ' repeats the same call, so the extra-line set is rebuilt from the full current
                ' state each time.
                Case Line1VertCheck.Name
                    PlotHelpers.SetPanelEnabled(Line1VertCheck, Line1Vert_Panel, _histogram.Line1Vert.Active)
                    AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert)

                Case Line2VertCheck.Name
                    PlotHelpers.SetPanelEnabled(Line2VertCheck, Line2Vert_Panel, _histogram.Line2Vert.Active)
                    AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert)

                Case Line1HortCheck.Name
                    PlotHelpers.SetPanelEnabled(Line1HortCheck, Line1Hort_Panel, _histogram.Line1Hort.Active)
                    AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert)

                Case Line2HortCheck.Name
                    PlotHelpers.SetPanelEnabled(Line2HortCheck, Line2Hort_Panel, _histogram.Line2Hort.Active)
                    AxisTextDrawing.BuildExtraLines(_histogram.NumExtraLines, _histogram.ExtraLines, _histogram.ExtraLineAddEnds, _histogram.Line1Hort, _histogram.Line2Hort, _histogram.Line1Vert, _histogram.Line2Vert)

                ' LegendIncludeCheck maps straight onto Legend.Active, with no panel.
                Case LegendIncludeCheck.Name
                    PlotHelpers.SetValueFromCheck(LegendIncludeCheck, _histogram.Legend.Active)

                Case Legend_Label_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(Legend_Label_ActiveCheck, Legend_Label_Active_Panel, _histogram.Legend.Label.Active)

                Case Legend_Label_2_ActiveCheck.Name
                    PlotHelpers.SetPanelEnabled(Legend_Label_2_ActiveCheck, Legend_Label_2_Active_Panel, _histogram.Legend.Label2.Active)

                Case Legend_ShowFrameCheck.Name
                    PlotHelpers.SetPanelEnabled(Legend_ShowFrameCheck, Legend_ShowFrame_Panel, _histogram.Legend.ShowFrame)

                Case Legend_ShowFillCheck.Name
                    PlotHelpers.SetPanelEnabled(Legend_ShowFillCheck, Legend_ShowFill_Panel, _histogram.Legend.ShowFill)

                ' The legend's T label settings are stored per label and found through
                ' _tLabIndexes. The combo's zero-based SelectedIndex is shifted by one, so the
                ' first entry (SelectedIndex 0) reads _tLabIndexes(1). With nothing selected,
                ' SelectedIndex is -1 and element 0 is read. The check box therefore edits
                ' whichever label the combo currently shows.
                Case Legend_Labels_T_LabelsNewColumnCheck.Name
                    ii = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetValueFromCheck(Legend_Labels_T_LabelsNewColumnCheck, _histogram.Legend.TLab(ii).NewColumn)

                ' V labels follow the same pattern but use their own combo and
                ' _verticalLabelIndexes, so T and V selections are independent.
                Case Legend_Labels_V_LabelsNewColumnCheck.Name
                    jj = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetValueFromCheck(Legend_Labels_V_LabelsNewColumnCheck, _histogram.Legend.VLab(jj).NewColumn)

                Case Legend_Labels_T_LabelsShowVertSpaceCheck.Name
                    kk = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsShowVertSpaceCheck, Legend_Labels_T_LabelsShowVertSpace_Panel, _histogram.Legend.TLab(kk).ShowVertSpace)

                Case Legend_Labels_V_LabelsShowVertSpaceCheck.Name
                    nn = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_V_LabelsShowVertSpaceCheck, Legend_Labels_V_LabelsShowVertSpace_Panel, _histogram.Legend.VLab(nn).ShowVertSpace)

                Case Legend_Labels_T_LabelsCustomTitleCheck.Name
                    oo = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsCustomTitleCheck, Legend_Labels_T_LabelsCustomTitle_Panel, _histogram.Legend.TLab(oo).CustomTitle)

                Case Legend_Labels_V_LabelsCustomTitleCheck.Name
                    pp = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_V_LabelsCustomTitleCheck, Legend_Labels_V_LabelsCustomTitle_Panel, _histogram.Legend.VLab(pp).CustomTitle)

                ' ShowGroups is a single legend-wide setting, not a per-label one. It is passed
                ' along with both the T and the V ShowGroups panels, so one check box drives both
                ' panels and needs no index lookup.
                Case Legend_Labels_T_LabelsShowGroupsCheck.Name
                    PlotHelpers.DeriveIndexFromCheckBoxAndPanels(Legend_Labels_T_LabelsShowGroupsCheck, Legend_Labels_T_LabelsShowGroups_Panel, Legend_Labels_V_LabelsShowGroups_Panel, _histogram.Legend.ShowGroups)

                ' The remaining T label cases (custom font, show by groups, custom layout, width
                ' and length) each redo the same lookup from the current combo selection before
                ' passing that label's field.
                Case Legend_Labels_T_LabelsCustomFontCheck.Name
                    rr = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsCustomFontCheck, Legend_Labels_T_LabelsCustomFont_Panel, _histogram.Legend.TLab(rr).CustomFont)

                Case Legend_Labels_T_LabelsShowByGroupsCheck.Name
                    tt = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsShowByGroupsCheck, Legend_Labels_T_LabelsShowByGroups_Panel, _histogram.Legend.TLab(tt).ShowByGroups)

                Case Legend_Labels_T_LabelsCustomCheck.Name
                    uu = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsCustomCheck, Legend_Labels_T_LabelsCustom_Panel, _histogram.Legend.TLab(uu).CustomLayout)

                Case Legend_Labels_T_LabelsCustomWidthCheck.Name
                    vv = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsCustomWidthCheck, Legend_Labels_T_LabelsCustomWidth_Panel, _histogram.Legend.TLab(vv).CustomWidth)

                Case Legend_Labels_T_LabelsCustomLengthCheck.Name
                    ww = _tLabIndexes(Legend_Labels_T_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_T_LabelsCustomLengthCheck, Legend_Labels_T_LabelsCustomLength_Panel, _histogram.Legend.TLab(ww).CustomLength)

                ' The V label cases mirror the T ones, reading the V combo and
                ' _verticalLabelIndexes for each field.
                Case Legend_Labels_V_LabelsCustomFontCheck.Name
                    ss = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_V_LabelsCustomFontCheck, Legend_Labels_V_LabelsCustomFont_Panel, _histogram.Legend.VLab(ss).CustomFont)

                Case Legend_Labels_V_LabelsCustomCheck.Name
                    xx = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_V_LabelsCustomCheck, Legend_Labels_V_LabelsCustom_Panel, _histogram.Legend.VLab(xx).CustomLayout)

                Case Legend_Labels_V_LabelsCustomWidthCheck.Name
                    yy = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_V_LabelsCustomWidthCheck, Legend_Labels_V_LabelsCustomWidth_Panel, _histogram.Legend.VLab(yy).CustomWidth)

                Case Legend_Labels_V_LabelsCustomLengthCheck.Name
                    zz = _verticalLabelIndexes(Legend_Labels_V_Selected_ComboBox.SelectedIndex + 1)
                    PlotHelpers.SetPanelEnabled(Legend_Labels_V_LabelsCustomLengthCheck, Legend_Labels_V_LabelsCustomLength_Panel, _histogram.Legend.VLab(zz).CustomLength)

                ' The eight title check boxes, two on each side of the plot, each map to the
                ' Active flag of the matching entry in Labs, together with their own panel.
                Case TitleTop1Check.Name
                    PlotHelpers.SetPanelEnabled(TitleTop1Check, TitleTop1_Panel, _histogram.Labs.TitleTop1.Active)

                Case TitleTop2Check.Name
                    PlotHelpers.SetPanelEnabled(TitleTop2Check, TitleTop2_Panel, _histogram.Labs.TitleTop2.Active)

                Case TitleBottom1Check.Name
                    PlotHelpers.SetPanelEnabled(TitleBottom1Check, TitleBottom1_Panel, _histogram.Labs.TitleBottom1.Active)

                Case TitleBottom2Check.Name
                    PlotHelpers.SetPanelEnabled(TitleBottom2Check, TitleBottom2_Panel, _histogram.Labs.TitleBottom2.Active)

                Case TitleLeft1Check.Name
                    PlotHelpers.SetPanelEnabled(TitleLeft1Check, TitleLeft1_Panel, _histogram.Labs.TitleLeft1.Active)

                Case TitleLeft2Check.Name
                    PlotHelpers.SetPanelEnabled(TitleLeft2Check, TitleLeft2_Panel, _histogram.Labs.TitleLeft2.Active)

                Case TitleRight1Check.Name
                    PlotHelpers.SetPanelEnabled(TitleRight1Check, TitleRight1_Panel, _histogram.Labs.TitleRight1.Active)

                Case TitleRight2Check.Name
                    PlotHelpers.SetPanelEnabled(TitleRight2Check, TitleRight2_Panel, _histogram.Labs.TitleRight2.Active)

                ' ShowSymbols maps straight onto the Symbols setting, with no panel.
                Case ShowSymbolsCheck.Name
                    PlotHelpers.SetValueFromCheck(ShowSymbolsCheck, _histogram.Symbols.ShowSymbols)

                Case XIntsCheck.Name
                    ' ExpressionChanged is set to 1 before the x-integers setting is updated. This
                    ' is the only case that sets it, and it is already 1 when StartBackgroundWork
                    ' runs at the end of this call.
                    ExpressionChanged = 1
                    PlotHelpers.SetValueFromCheck(XIntsCheck, _histogram.Ex.XIntsOnly)

            End Select

            ' Runs once after whichever case matched, and also when none did, as long as _isReady
            ' was True. Every model change above is made before this call.
            StartBackgroundWork()

        End If

    End Sub

#End Region

End Class
End Namespace
