' One change handler serves many spin boxes on the scatter plot form. It finds which control fired
' by comparing the sender's Name with each known spin box and copies that box's value, converted
' to Integer, into one property of _plot. Those properties are spread across Labs.Comments, PD,
' Legend and its SLab, GLab, TLab and VLab entries, Sun and Ex. Entry index 0 is written by
' dedicated boxes, while other entries come from the selected item of a checked list box, either
' directly or through a mapping table. After any change it calls StartBackgroundWork, so the
' plot's own state must already hold the new value.
Imports System.Drawing.Drawing2D
Imports Controls
Imports TXTextControl
Namespace PASS_2010

Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Private Sub OnSpinValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' When AutoFit is False, nothing is copied and no background work starts, so spin box
        ' changes are dropped rather than queued.
        If AutoFit = False Then Exit Sub
        Dim GrpNum, GrpCode As Integer
        ' Dispatch relies on each spin box having a distinct Name, because only the first matching
        ' Case runs. A sender that is not a SpinBoxNC makes CType throw an InvalidCastException.
        Dim Name As String = CType(sender, SpinBoxNC).Name
        Select Case Name
            ' Comments is indexed by list position plus one. For example, selecting the third item
            ' gives SelectedIndex 2 and writes Comments(3); with no selection, SelectedIndex is -1
            ' and Comments(0) is written.
            Case GetSpinBoxNcSlot51().Name : _plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1).Rotation = CInt(GetSpinBoxNcSlot51().Value)
            Case GetSpinBoxNcSlot55().Name : _plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1).ShiftV = CInt(GetSpinBoxNcSlot55().Value)
            Case GetSpinBoxNcSlot57().Name : _plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1).ShiftH = CInt(GetSpinBoxNcSlot57().Value)
            Case GetMaximumSpinBox().Name : _plot.PD.DataWidth = CInt(GetMaximumSpinBox().Value)
            Case GetTickSpinBox().Name : _plot.PD.DataHeight = CInt(GetTickSpinBox().Value)
            Case GetSpinBox05().Name : _plot.Legend.MarginInsideLeft = CInt(GetSpinBox05().Value)
            Case GetSpinBox04().Name : _plot.Legend.MarginInsideRight = CInt(GetSpinBox04().Value)
            Case GetSpinBox03().Name : _plot.Legend.MarginInsideTop = CInt(GetSpinBox03().Value)
            Case GetSpinBox02().Name : _plot.Legend.MarginInsideBottom = CInt(GetSpinBox02().Value)
            Case GetSpinBox01().Name : _plot.Legend.MarginInsideBetweenColumns = CInt(GetSpinBox01().Value)
            Case GetSpinBox53().Name : _plot.Legend.MarginBetweenRowSections = CInt(GetSpinBox53().Value)
            Case GetSpinBox08().Name : _plot.Legend.MarginInsideBetweenSymText = CInt(GetSpinBox08().Value)
            Case GetWidthSpinBox().Name : _plot.Legend.MarginLeft = CInt(GetWidthSpinBox().Value)
            Case GetSpinBox5().Name : _plot.Legend.MarginRight = CInt(GetSpinBox5().Value)
            Case GetSpinBox6().Name : _plot.Legend.MarginTop = CInt(GetSpinBox6().Value)
            Case GetSpinBox7().Name : _plot.Legend.MarginBottom = CInt(GetSpinBox7().Value)
            Case GetSpinBox34().Name : _plot.Legend.SpacingAfter = CInt(GetSpinBox34().Value)
            Case GetSpinBox4().Name : _plot.Legend.SpacingBefore = CInt(GetSpinBox4().Value)
            Case GetMinimumSpinBox().Name : _plot.Legend.ShiftV = CInt(GetMinimumSpinBox().Value)
            Case GetScaleSpinBox().Name : _plot.Legend.ShiftH = CInt(GetScaleSpinBox().Value)
            ' This box always targets SLab(0), while the next case reaches a selected entry
            ' through ExtraSymbolIndexMap. That lets the list order differ from the SLab order.
            Case GetSpinBox07().Name : _plot.Legend.SLab(0).SymbolSize = CInt(GetSpinBox07().Value)
            Case GetSpinBox06().Name : _plot.Legend.SLab(ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)).SymbolSize = CInt(GetSpinBox06().Value)
            Case GetSpinBox12().Name : _plot.Legend.GLab(0).SymbolSize = CInt(GetSpinBox12().Value)
            Case get_IntervalSpinBox().Name
                ' GroupOrder turns the list position into a group number, so GLab is indexed by
                ' group and not by list order. The case below stores the same lookup in GrpCode.
                GrpNum = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                _plot.Legend.GLab(GrpNum).SymbolSize = CInt(get_IntervalSpinBox().Value)
            Case GetSpinBox13().Name
                GrpCode = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                _plot.Legend.GLab(GrpCode).VerticalSpace = CInt(GetSpinBox13().Value)
            ' The selected TLab entry is found by passing position plus one through _indexesA. The
            ' SymbolIndexMap cases use the same pattern for VLab.
            Case GetSpinBox24().Name : _plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).VerticalSpace = CInt(GetSpinBox24().Value)
            Case GetSpinBox32().Name : _plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).VerticalSpace = CInt(GetSpinBox32().Value)
            Case GetSpinBox42().Name : _plot.Legend.SLab(ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)).VerticalSpace = CInt(GetSpinBox42().Value)
            Case GetSpinBox52().Name : _plot.Legend.TLab(0).Width = CInt(GetSpinBox52().Value)
            Case GetSpinBox23().Name : _plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).Width = CInt(GetSpinBox23().Value)
            Case GetSpinBox43().Name : _plot.Legend.TLab(0).Length = CInt(GetSpinBox43().Value)
            Case GetSpinBox35().Name : _plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).Length = CInt(GetSpinBox35().Value)
            Case GetSpinBox3().Name : _plot.Legend.VLab(0).Width = CInt(GetSpinBox3().Value)
            Case GetSpinBox22().Name : _plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).Width = CInt(GetSpinBox22().Value)
            Case GetSpinBox25().Name : _plot.Legend.VLab(0).Length = CInt(GetSpinBox25().Value)
            Case GetSpinBox1().Name : _plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).Length = CInt(GetSpinBox1().Value)
            ' The four border values come from boxes named for X and Y limits. The mapping shown
            ' here is top, bottom, left, then right.
            Case get_XMinSpinBox().Name : _plot.PD.BorderTop = CInt(get_XMinSpinBox().Value)
            Case get_XMaxSpinBox().Name : _plot.PD.BorderBottom = CInt(get_XMaxSpinBox().Value)
            Case get_YMaxSpinBox().Name : _plot.PD.BorderLeft = CInt(get_YMaxSpinBox().Value)
            Case get_YMinSpinBox().Name : _plot.PD.BorderRight = CInt(get_YMinSpinBox().Value)
            Case GetSpinBoxNC2().Name : _plot.PD.BackgroundTransparency = CInt(GetSpinBoxNC2().Value)
            Case GetSpinBoxNC1().Name : _plot.PD.InteriorTransparency = CInt(GetSpinBoxNC1().Value)
            Case GetSpinBoxNC3().Name : _plot.Legend.Transparency = CInt(GetSpinBoxNC3().Value)
            Case GetSpinBox14().Name : _plot.Sun.NumXBins = CInt(GetSpinBox14().Value)
            Case GetSpinBox2().Name : _plot.Sun.NumYBins = CInt(GetSpinBox2().Value)
            Case GetSpinBox44().Name : _plot.Sun.NumZBins = CInt(GetSpinBox44().Value)
            Case GetSpinBox33().Name : _plot.Sun.MaxPetals = CInt(GetSpinBox33().Value)
            ' Only these two cases set _activeTab to 1 before storing the Ex count; every other
            ' case leaves _activeTab unchanged.
            Case GetMarginSpinBox().Name : _activeTab = 1 : _plot.Ex.NumGroups = CInt(GetMarginSpinBox().Value)
            Case GetMarkerSizeSpinBox().Name : _activeTab = 1 : _plot.Ex.NumPointsPerGroup = CInt(GetMarkerSizeSpinBox().Value)
        End Select


        ' This runs after every case, including a sender whose Name matched no Case. Any SpinBoxNC
        ' wired to this handler therefore starts background work even when no property changed.
        StartBackgroundWork()
    End Sub
End Class
End Namespace
