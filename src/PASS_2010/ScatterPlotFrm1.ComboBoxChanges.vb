' Copies edits from the form's combo boxes into the plot settings held in _plot. One handler
' matches the sending control's name against each combo box and writes that box's text into the
' matching title, label, axis limit, line style, crossing axis, extent or extra-line text. It then
' starts background work. Min/max holds and limit line styles are mirrored, so left and right axes
' stay equal, and so do bottom and top axes. Nothing is changed or started while AutoFit is False.
Imports System.Math
Imports TXTextControl
Imports TXTextControl.DocumentServer
Imports System.Drawing.Printing
Imports FarPoint.Win.Spread
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Private Sub OnSettingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change Axis Label Text For Main Graph and Trace Text'
        If AutoFit = False Then
            Exit Sub
        End If
        ' Cases are matched on the control's Name, so the first case whose box has that name wins.
        ' A sender that is not a ComboBox makes DirectCast throw.
        Select Case DirectCast(sender, ComboBox).Name
            Case GetComboBox5().Name
                ' The legend entry is looked up through _indexesA, shifted by one from the list
                ' selection. For example, selected index 2 edits entry _indexesA(3). With nothing
                ' selected (SelectedIndex -1) it uses _indexesA(0).
                _plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).TxT.Text = GetComboBox5().Text
            Case GetComboBoxNC1().Name
                _plot.AxisLeft.Label.Text = GetComboBoxNC1().Text
            Case GetSeriesComboBox().Name
                _plot.AxisRight.Label.Text = GetSeriesComboBox().Text
            Case GetComboBoxNC2().Name
                _plot.AxisTop.Label.Text = GetComboBoxNC2().Text
            Case GetScaleComboBox().Name
                _plot.AxisBottom.Label.Text = GetScaleComboBox().Text
                'Change Graph Title Text'
            Case GetComboBoxSlot4().Name
                _plot.Labs.TitleTop1.Text = GetComboBoxSlot4().Text
            Case GetComboBoxSlot1().Name
                _plot.Labs.TitleTop2.Text = GetComboBoxSlot1().Text
            Case GetComboBoxNc07().Name
                _plot.Labs.TitleBottom1.Text = GetComboBoxNc07().Text
            Case GetComboBoxNc06().Name
                _plot.Labs.TitleBottom2.Text = GetComboBoxNc06().Text
            Case get_MarkerBox().Name
                _plot.Labs.TitleLeft1.Text = get_MarkerBox().Text
            Case get_ColorBox().Name
                _plot.Labs.TitleLeft2.Text = get_ColorBox().Text
            Case get_SeriesBox().Name
                _plot.Labs.TitleRight1.Text = get_SeriesBox().Text
            Case get_XAxisBox().Name
                _plot.Labs.TitleRight2.Text = get_XAxisBox().Text
                'Change Legend Title Text'
            Case GetComboBoxNc05().Name
                _plot.Legend.Label.Text = GetComboBoxNc05().Text
            Case GetComboBox12().Name
                _plot.Legend.Label2.Text = GetComboBox12().Text
                'Change Axis Max and Min' 
            Case GetComboBox68().Name
                ' Only the left axis takes the typed value, and the right axis copies it. This
                ' keeps the pair's limit holds identical, and the same applies to the three pairs
                ' of cases that follow.
                _plot.AxisLeft.Ref.MaxHold = GetComboBox68().Text
                _plot.AxisRight.Ref.MaxHold = _plot.AxisLeft.Ref.MaxHold
            Case GetComboBox70().Name
                _plot.AxisLeft.Ref.MinHold = GetComboBox70().Text
                _plot.AxisRight.Ref.MinHold = _plot.AxisLeft.Ref.MinHold
            Case GetComboBox64().Name
                _plot.AxisBottom.Ref.MaxHold = GetComboBox64().Text
                _plot.AxisTop.Ref.MaxHold = _plot.AxisBottom.Ref.MaxHold
            Case GetComboBox66().Name
                _plot.AxisBottom.Ref.MinHold = GetComboBox66().Text
                _plot.AxisTop.Ref.MinHold = _plot.AxisBottom.Ref.MinHold
                'Change Axis Line Style'
            Case GetComboBox76().Name
                ' Limit line styles follow the same mirroring as the holds above: left is copied
                ' to right, and bottom is copied to top.
                _plot.AxisLeft.Ref.MaxLineStr = GetComboBox76().Text
                _plot.AxisRight.Ref.MaxLineStr = _plot.AxisLeft.Ref.MaxLineStr
            Case GetComboBox78().Name
                _plot.AxisLeft.Ref.MinLineStr = GetComboBox78().Text
                _plot.AxisRight.Ref.MinLineStr = _plot.AxisLeft.Ref.MinLineStr
            Case GetComboBox72().Name
                _plot.AxisBottom.Ref.MaxLineStr = GetComboBox72().Text
                _plot.AxisTop.Ref.MaxLineStr = _plot.AxisBottom.Ref.MaxLineStr
            Case GetComboBox74().Name
                _plot.AxisBottom.Ref.MinLineStr = GetComboBox74().Text
                _plot.AxisTop.Ref.MinLineStr = _plot.AxisBottom.Ref.MinLineStr
                'Change Crosses Axis'
            Case GetComboBox86().Name
                ' Each axis's crossing setting is set on its own here, with no mirroring between
                ' paired axes.
                _plot.AxisBottom.CrossesAxis = GetComboBox86().Text
            Case GetComboBox84().Name
                _plot.AxisTop.CrossesAxis = GetComboBox84().Text
            Case GetComboBox80().Name
                _plot.AxisLeft.CrossesAxis = GetComboBox80().Text
            Case GetComboBox82().Name
                _plot.AxisRight.CrossesAxis = GetComboBox82().Text
            Case GetColorComboBox().Name
                ' Text that is empty or not a number (yet) leaves the limit as it was.
                _activeTab = 1
                ' CDbl turns numeric text such as "2.5" into 2.5. _activeTab is still set to 1
                ' even when the text is rejected.
                If IsNumeric(GetColorComboBox().Text) Then _plot.Ex.XMin = CDbl(GetColorComboBox().Text)
            Case GetSeriesComboBox2().Name
                _activeTab = 1
                If IsNumeric(GetSeriesComboBox2().Text) Then _plot.Ex.XMax = CDbl(GetSeriesComboBox2().Text)
            Case GetStyleComboBox().Name
                _activeTab = 1
                If IsNumeric(GetStyleComboBox().Text) Then _plot.Ex.YMin = CDbl(GetStyleComboBox().Text)
            Case GetFontComboBox().Name
                _activeTab = 1
                If IsNumeric(GetFontComboBox().Text) Then _plot.Ex.YMax = CDbl(GetFontComboBox().Text)
            Case GetYAxisComboBox().Name
                _plot.Line1Hort.Txt = GetYAxisComboBox().Text
                ' Every extra line is rebuilt from all four line objects, not only the edited one.
                ' This runs before RebuildLegendLabels, so the legend labels are rebuilt after the
                ' extra lines already carry the new text.
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
            Case GetComboBox88().Name
                _plot.Line2Hort.Txt = GetComboBox88().Text
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
            Case GetXAxisComboBox().Name
                _plot.Line1Vert.Txt = GetXAxisComboBox().Text
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
            Case GetComboBox90().Name
                _plot.Line2Vert.Txt = GetComboBox90().Text
                Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _plot.Line1Hort, _plot.Line2Hort, _plot.Line1Vert, _plot.Line2Vert)
                RebuildLegendLabels()
        End Select

        ' Runs after any name, including one that matched no case, as long as AutoFit is True.
        StartBackgroundWork()
    End Sub

End Class
End Namespace
