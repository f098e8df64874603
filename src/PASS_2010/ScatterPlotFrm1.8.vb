Imports System.Math
Imports TXTextControl
Imports TXTextControl.DocumentServer
Imports System.Drawing.Printing
Imports FarPoint.Win.Spread
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the changed combo box's text into the matching chart element, then starts the
    ''' background redraw.
    ''' </summary>
    Private Sub OnSettingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change Axis Label Text For Main Graph and Trace Text'
        If AutoFit = False Then
            ' While AutoFit is False, changes update neither the chart nor the redraw.
            Exit Sub
        End If
        ' The handler dispatches on the control's Name, so every combo box wired to it needs a
        ' distinct name; with duplicates only the first matching Case runs. A sender that is not a
        ' ComboBox throws InvalidCastException here.
        Select Case DirectCast(sender, ComboBox).Name
            Case comboBox5.Name
                ' The +1 offset maps the list position to the legend entry, e.g. selected item 2
                ' reads _indexesA(3). With nothing selected, SelectedIndex is -1, so _indexesA(0)
                ' is used.
                _plot.Legend.TLab(_indexesA(CheckedListBox1.SelectedIndex + 1)).TxT.Text = comboBox5.Text
            Case ComboBoxNC1.Name
                _plot.AxisLeft.Label.Text = ComboBoxNC1.Text
            Case SeriesComboBox.Name
                _plot.AxisRight.Label.Text = SeriesComboBox.Text
            Case ComboBoxNC2.Name
                _plot.AxisTop.Label.Text = ComboBoxNC2.Text
            Case ScaleComboBox.Name
                _plot.AxisBottom.Label.Text = ScaleComboBox.Text
                'Change Graph Title Text'
            Case ComboBoxSlot4.Name
                _plot.Labs.TitleTop1.Text = ComboBoxSlot4.Text
            Case ComboBoxSlot1.Name
                _plot.Labs.TitleTop2.Text = ComboBoxSlot1.Text
            Case ComboBoxNc07.Name
                _plot.Labs.TitleBottom1.Text = ComboBoxNc07.Text
            Case ComboBoxNc06.Name
                _plot.Labs.TitleBottom2.Text = ComboBoxNc06.Text
            Case MarkerBox.Name
                _plot.Labs.TitleLeft1.Text = MarkerBox.Text
            Case ColorBox.Name
                _plot.Labs.TitleLeft2.Text = ColorBox.Text
            Case SeriesBox.Name
                _plot.Labs.TitleRight1.Text = SeriesBox.Text
            Case XAxisBox.Name
                _plot.Labs.TitleRight2.Text = XAxisBox.Text
                'Change Legend Title Text'
            Case ComboBoxNc05.Name
                _plot.Legend.Label.Text = ComboBoxNc05.Text
            Case ComboBox12.Name
                _plot.Legend.Label2.Text = ComboBox12.Text
                'Change Axis Max and Min' 
            Case ComboBox68.Name
                _plot.AxisLeft.Ref.MaxHold = ComboBox68.Text
                ' The opposite axis copies the value so both vertical axes keep the same limit;
                ' the horizontal pairs below follow the same rule.
                _plot.AxisRight.Ref.MaxHold = _plot.AxisLeft.Ref.MaxHold
            Case ComboBox70.Name
                _plot.AxisLeft.Ref.MinHold = ComboBox70.Text
                _plot.AxisRight.Ref.MinHold = _plot.AxisLeft.Ref.MinHold
            Case ComboBox64.Name
                _plot.AxisBottom.Ref.MaxHold = ComboBox64.Text
                _plot.AxisTop.Ref.MaxHold = _plot.AxisBottom.Ref.MaxHold
            Case ComboBox66.Name
                _plot.AxisBottom.Ref.MinHold = ComboBox66.Text
                _plot.AxisTop.Ref.MinHold = _plot.AxisBottom.Ref.MinHold
                'Change Axis Line Style'
            Case ComboBox76.Name
                _plot.AxisLeft.Ref.MaxLineStr = ComboBox76.Text
                _plot.AxisRight.Ref.MaxLineStr = _plot.AxisLeft.Ref.MaxLineStr
            Case ComboBox78.Name
                _plot.AxisLeft.Ref.MinLineStr = ComboBox78.Text
                _plot.AxisRight.Ref.MinLineStr = _plot.AxisLeft.Ref.MinLineStr
            Case ComboBox72.Name
                _plot.AxisBottom.Ref.MaxLineStr = ComboBox72.Text
                _plot.AxisTop.Ref.MaxLineStr = _plot.AxisBottom.Ref.MaxLineStr
            Case ComboBox74.Name
                _plot.AxisBottom.Ref.MinLineStr = ComboBox74.Text
                _plot.AxisTop.Ref.MinLineStr = _plot.AxisBottom.Ref.MinLineStr
                'Change Crosses Axis'
            Case ComboBox86.Name
                _plot.AxisBottom.CrossesAxis = ComboBox86.Text
            Case ComboBox84.Name
                _plot.AxisTop.CrossesAxis = ComboBox84.Text
            Case ComboBox80.Name
                _plot.AxisLeft.CrossesAxis = ComboBox80.Text
            Case ComboBox82.Name
                _plot.AxisRight.CrossesAxis = ComboBox82.Text
            Case ColorComboBox.Name
                ' _activeTab is set before the conversion, so it stays 1 even if CDbl throws on
                ' text that is not a number.
                _activeTab = 1
                _plot.Ex.XMin = CDbl(ColorComboBox.Text)
            Case SeriesComboBox2.Name
                _activeTab = 1
                _plot.Ex.XMax = CDbl(SeriesComboBox2.Text)
            Case StyleComboBox.Name
                _activeTab = 1
                _plot.Ex.YMin = CDbl(StyleComboBox.Text)
            Case FontComboBox.Name
                _activeTab = 1
                _plot.Ex.YMax = CDbl(FontComboBox.Text)
            Case YAxisComboBox.Name
                _plot.Line1Hort.Txt = YAxisComboBox.Text
                ' Extra lines are rebuilt from all four reference lines, not only the changed one,
                ' and the legend labels are rebuilt after them.
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
            Case ComboBox88.Name
                _plot.Line2Hort.Txt = ComboBox88.Text
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
            Case XAxisComboBox.Name
                _plot.Line1Vert.Txt = XAxisComboBox.Text
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
            Case ComboBox90.Name
                _plot.Line2Vert.Txt = ComboBox90.Text
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
        End Select

        ' This also runs for combo boxes that match no Case, so every accepted change starts a
        ' redraw.
        StartBackgroundWork()
    End Sub

End Class
End Namespace
