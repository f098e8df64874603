Imports System.Drawing.Drawing2D
Imports Controls
Imports TXTextControl
Namespace PASS_2010

Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Private Sub OnSpinValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Changes are ignored unless AutoFit is True, and then no redraw is started either.
        If AutoFit = False Then Exit Sub
        Dim GrpNum, GrpCode As Integer
        ' Boxes are matched by Name, so each box needs a unique Name. A sender that is not a
        ' SpinBoxNC makes CType throw InvalidCastException.
        Dim Name As String = CType(sender, SpinBoxNC).Name
        Select Case Name
            ' SelectedIndex is zero-based, but entry 0 of these collections is addressed directly
            ' elsewhere, so list item n maps to entry n + 1. With nothing selected, SelectedIndex
            ' is -1 and entry 0 is written.
            Case SpinBoxNcSlot51.Name : _plot.Labs.Comments(CheckedListBox7.SelectedIndex + 1).Rotation = CInt(SpinBoxNcSlot51.Value)
            Case SpinBoxNcSlot55.Name : _plot.Labs.Comments(CheckedListBox7.SelectedIndex + 1).ShiftV = CInt(SpinBoxNcSlot55.Value)
            Case SpinBoxNcSlot57.Name : _plot.Labs.Comments(CheckedListBox7.SelectedIndex + 1).ShiftH = CInt(SpinBoxNcSlot57.Value)
            ' CInt rounds a fractional value to the nearest integer, with halves going to even
            ' (2.5 becomes 2, 3.5 becomes 4).
            Case MaximumSpinBox.Name : _plot.PD.DataWidth = CInt(MaximumSpinBox.Value)
            Case TickSpinBox.Name : _plot.PD.DataHeight = CInt(TickSpinBox.Value)
            Case SpinBox05.Name : _plot.Legend.MarginInsideLeft = CInt(SpinBox05.Value)
            Case SpinBox04.Name : _plot.Legend.MarginInsideRight = CInt(SpinBox04.Value)
            Case SpinBox03.Name : _plot.Legend.MarginInsideTop = CInt(SpinBox03.Value)
            Case SpinBox02.Name : _plot.Legend.MarginInsideBottom = CInt(SpinBox02.Value)
            Case SpinBox01.Name : _plot.Legend.MarginInsideBetweenColumns = CInt(SpinBox01.Value)
            Case SpinBox53.Name : _plot.Legend.MarginBetweenRowSections = CInt(SpinBox53.Value)
            Case SpinBox08.Name : _plot.Legend.MarginInsideBetweenSymText = CInt(SpinBox08.Value)
            Case WidthSpinBox.Name : _plot.Legend.MarginLeft = CInt(WidthSpinBox.Value)
            Case SpinBox5.Name : _plot.Legend.MarginRight = CInt(SpinBox5.Value)
            Case SpinBox6.Name : _plot.Legend.MarginTop = CInt(SpinBox6.Value)
            Case SpinBox7.Name : _plot.Legend.MarginBottom = CInt(SpinBox7.Value)
            Case SpinBox34.Name : _plot.Legend.SpacingAfter = CInt(SpinBox34.Value)
            Case SpinBox4.Name : _plot.Legend.SpacingBefore = CInt(SpinBox4.Value)
            Case MinimumSpinBox.Name : _plot.Legend.ShiftV = CInt(MinimumSpinBox.Value)
            Case ScaleSpinBox.Name : _plot.Legend.ShiftH = CInt(ScaleSpinBox.Value)
            Case SpinBox07.Name : _plot.Legend.SLab(0).SymbolSize = CInt(SpinBox07.Value)
            ' ExtraSymbolIndexMap turns a list position into an SLab index. For example, the third
            ' list item (SelectedIndex 2) reads ExtraSymbolIndexMap(3).
            Case SpinBox06.Name : _plot.Legend.SLab(ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)).SymbolSize = CInt(SpinBox06.Value)
            Case SpinBox12.Name : _plot.Legend.GLab(0).SymbolSize = CInt(SpinBox12.Value)
            Case IntervalSpinBox.Name
                ' GroupOrder turns the displayed row into the group number that GLab is indexed
                ' by.
                GrpNum = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                _plot.Legend.GLab(GrpNum).SymbolSize = CInt(IntervalSpinBox.Value)
            Case SpinBox13.Name
                GrpCode = _plot.Legend.GroupOrder(CheckedListBox4.SelectedIndex + 1)
                _plot.Legend.GLab(GrpCode).VerticalSpace = CInt(SpinBox13.Value)
            Case SpinBox24.Name : _plot.Legend.TLab(_indexesA(CheckedListBox1.SelectedIndex + 1)).VerticalSpace = CInt(SpinBox24.Value)
            Case SpinBox32.Name : _plot.Legend.VLab(SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)).VerticalSpace = CInt(SpinBox32.Value)
            Case SpinBox42.Name : _plot.Legend.SLab(ExtraSymbolIndexMap(CheckedListBox2.SelectedIndex + 1)).VerticalSpace = CInt(SpinBox42.Value)
            Case SpinBox52.Name : _plot.Legend.TLab(0).Width = CInt(SpinBox52.Value)
            Case SpinBox23.Name : _plot.Legend.TLab(_indexesA(CheckedListBox1.SelectedIndex + 1)).Width = CInt(SpinBox23.Value)
            Case SpinBox43.Name : _plot.Legend.TLab(0).Length = CInt(SpinBox43.Value)
            Case SpinBox35.Name : _plot.Legend.TLab(_indexesA(CheckedListBox1.SelectedIndex + 1)).Length = CInt(SpinBox35.Value)
            Case SpinBox3.Name : _plot.Legend.VLab(0).Width = CInt(SpinBox3.Value)
            Case SpinBox22.Name : _plot.Legend.VLab(SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)).Width = CInt(SpinBox22.Value)
            Case SpinBox25.Name : _plot.Legend.VLab(0).Length = CInt(SpinBox25.Value)
            Case SpinBox1.Name : _plot.Legend.VLab(SymbolIndexMap(CheckedListBox3.SelectedIndex + 1)).Length = CInt(SpinBox1.Value)
            ' Each box writes only the field on its own Case line, whatever the box's getter is
            ' called.
            Case XMinSpinBox.Name : _plot.PD.BorderTop = CInt(XMinSpinBox.Value)
            Case XMaxSpinBox.Name : _plot.PD.BorderBottom = CInt(XMaxSpinBox.Value)
            Case YMaxSpinBox.Name : _plot.PD.BorderLeft = CInt(YMaxSpinBox.Value)
            Case YMinSpinBox.Name : _plot.PD.BorderRight = CInt(YMinSpinBox.Value)
            Case SpinBoxNC2.Name : _plot.PD.BackgroundTransparency = CInt(SpinBoxNC2.Value)
            Case SpinBoxNC1.Name : _plot.PD.InteriorTransparency = CInt(SpinBoxNC1.Value)
            Case SpinBoxNC3.Name : _plot.Legend.Transparency = CInt(SpinBoxNC3.Value)
            Case SpinBox14.Name : _plot.Sun.NumXBins = CInt(SpinBox14.Value)
            Case SpinBox2.Name : _plot.Sun.NumYBins = CInt(SpinBox2.Value)
            Case SpinBox44.Name : _plot.Sun.NumZBins = CInt(SpinBox44.Value)
            Case SpinBox33.Name : _plot.Sun.MaxPetals = CInt(SpinBox33.Value)
            ' Only the two example-group boxes set _activeTab, and they set it before the redraw
            ' starts.
            Case MarginSpinBox.Name : _activeTab = 1 : _plot.Ex.NumGroups = CInt(MarginSpinBox.Value)
            Case MarkerSizeSpinBox.Name : _activeTab = 1 : _plot.Ex.NumPointsPerGroup = CInt(MarkerSizeSpinBox.Value)
        End Select


        ' This runs after every handled change, including a Name that matched no Case.
        StartBackgroundWork()
    End Sub
End Class
End Namespace
