' Opens a line-style editor for the histogram element that a clicked split button stands for, then
' restarts the background work. ShowSelectedLine matches the button by its Name, stores a
' per-element code in _intField3, and passes that element's Line and LineAddEnds objects, with the
' shared _histogram.Symbols and _digitLimit, to PlotHelpers.EditDefaultLineStyle. For grid lines
' the left and bottom axes are edited, and their results are cloned onto the right and top axes so
' paired axes draw alike. ResetLineSelection hands the button to PlotHelpers.ConfigureButtonMode
' with a click value of zero.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared click handler for the line-style split buttons; the match is by control Name, so a
    ''' button whose Name equals no case skips the editor but still reaches StartBackgroundWork.
    ''' </summary>
    Private Sub ShowSelectedLine(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Implicit conversion from Object; a sender that is not a SplitButton fails here at run
        ' time before any case runs.
        Dim TempButton As SplitButton = sender
        Select Case TempButton.Name
            Case DrawLineFrameBtn.Name
                ' Each case writes its own code to _intField3 before the editor call: 49 to 53 for
                ' the plotted curves, and 301 and up for axes, grids, reference lines, border,
                ' legend and series lines.
                _intField3 = 49
                ' The editor title is looked up in StringTable5 by id; the button and the
                ' element's Line and LineAddEnds go to the editor, together with the Symbols and
                ' _digitLimit that every case shares.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(12358), DrawLineFrameBtn, _histogram.HP.Histo.Line, _histogram.HP.Histo.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case DTraceLineBtn.Name
                _intField3 = 50
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66099), DTraceLineBtn, _histogram.DTraceLine.Line, _histogram.DTraceLine.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case FreqPolyBtn.Name
                _intField3 = 51
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66136), FreqPolyBtn, _histogram.FreqPoly.Line, _histogram.FreqPoly.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case NormalBtn.Name
                _intField3 = 52
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66181), NormalBtn, _histogram.Normal.Line, _histogram.Normal.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case MeanLineHortBtn.Name
                _intField3 = 53
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66204), MeanLineHortBtn, _histogram.MeanLineHort.Line, _histogram.MeanLineHort.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case AxisLeftBtn.Name
                _intField3 = 301
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66223), AxisLeftBtn, _histogram.AxisLeft.Line, _histogram.AxisLeft.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case AxisRightBtn.Name
                _intField3 = 302
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66266), AxisRightBtn, _histogram.AxisRight.Line, _histogram.AxisRight.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case AxisTopBtn.Name
                _intField3 = 303
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66311), AxisTopBtn, _histogram.AxisTop.Line, _histogram.AxisTop.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case AxisBottomBtn.Name
                _intField3 = 304
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66352), AxisBottomBtn, _histogram.AxisBottom.Line, _histogram.AxisBottom.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case AxisLeftMinorBtn.Name
                _intField3 = 305
                ' This button edits the left axis's GridMajor, and the following lines copy the
                ' result to the right axis so both vertical sides draw the same major grid.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66399), AxisLeftMinorBtn, _histogram.AxisLeft.GridMajor.Line, _histogram.AxisLeft.GridMajor.LineAddEnds, _histogram.Symbols, _digitLimit)
                ' The clone is taken after the editor returns, so the right axis receives the
                ' style as just edited; it is assigned the DeepClone result rather than the left
                ' axis's own object.
                Dim AxisRightMajor = AppHelpers.DeepClone(_histogram.AxisLeft.GridMajor.Line)
                _histogram.AxisRight.GridMajor.Line = AxisRightMajor
                _histogram.AxisRight.GridMajor.LineAddEnds = AppHelpers.DeepClone(_histogram.AxisLeft.GridMajor.LineAddEnds)
            Case AxisRightMinorBtn.Name
                _intField3 = 306
                ' Edits the left axis's GridMinor; the right axis's GridMinor is then replaced
                ' with a clone of it, following the same pattern as the major grid case.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66468), AxisRightMinorBtn, _histogram.AxisLeft.GridMinor.Line, _histogram.AxisLeft.GridMinor.LineAddEnds, _histogram.Symbols, _digitLimit)
                Dim AxisRightMinor = AppHelpers.DeepClone(_histogram.AxisLeft.GridMinor.Line)
                _histogram.AxisRight.GridMinor.Line = AxisRightMinor
                _histogram.AxisRight.GridMinor.LineAddEnds = AppHelpers.DeepClone(_histogram.AxisLeft.GridMinor.LineAddEnds)
            Case Line1VertBtn.Name
                _intField3 = 309
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66537), Line1VertBtn, _histogram.Line1Vert.Line, _histogram.Line1Vert.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case Line2VertBtn.Name
                _intField3 = 310
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66604), Line2VertBtn, _histogram.Line2Vert.Line, _histogram.Line2Vert.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case AxisMajorMagBottomBtn.Name
                _intField3 = 307
                ' For the horizontal grids the bottom axis is the one edited; its GridMajor line
                ' and ends are then cloned onto the top axis.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66671), AxisMajorMagBottomBtn, _histogram.AxisBottom.GridMajor.Line, _histogram.AxisBottom.GridMajor.LineAddEnds, _histogram.Symbols, _digitLimit)
                Dim AxisMajorMagTop = AppHelpers.DeepClone(_histogram.AxisBottom.GridMajor.Line)
                _histogram.AxisTop.GridMajor.Line = AxisMajorMagTop
                _histogram.AxisTop.GridMajor.LineAddEnds = AppHelpers.DeepClone(_histogram.AxisBottom.GridMajor.LineAddEnds)
            Case AxisMinorMagBottomBtn.Name
                _intField3 = 308
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66740), AxisMinorMagBottomBtn, _histogram.AxisBottom.GridMinor.Line, _histogram.AxisBottom.GridMinor.LineAddEnds, _histogram.Symbols, _digitLimit)
                Dim AxisMinorMagTop As Charting2.LineGroupsStructure = AppHelpers.DeepClone(_histogram.AxisBottom.GridMinor.Line)
                _histogram.AxisTop.GridMinor.Line = AxisMinorMagTop
                _histogram.AxisTop.GridMinor.LineAddEnds = AppHelpers.DeepClone(_histogram.AxisBottom.GridMinor.LineAddEnds)
            Case Line1HortBtn.Name
                _intField3 = 311
                ' Uses the same title id as the Line1Vert case.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66537), Line1HortBtn, _histogram.Line1Hort.Line, _histogram.Line1Hort.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case Line2HortBtn.Name
                _intField3 = 312
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66809), Line2HortBtn, _histogram.Line2Hort.Line, _histogram.Line2Hort.LineAddEnds, _histogram.Symbols, _digitLimit)
            Case BorderFrmBtn.Name
                _intField3 = 329
                ' The border edits the plot's BackgroundFrame held in _histogram.PD rather than an
                ' axis or series entry.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66876), BorderFrmBtn, _histogram.PD.BackgroundFrame, _histogram.PD.BackgroundFrameAddEnds, _histogram.Symbols, _digitLimit)
            Case LegendFrmBtn.Name
                _intField3 = 319
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66933), LegendFrmBtn, _histogram.Legend.Frame, _histogram.Legend.FrameAddEnds, _histogram.Symbols, _digitLimit)
            Case LineSeriesBtn.Name
                ' cboLine.SelectedIndex counts from zero, so selecting the third entry (index 2)
                ' gives tempChoice 3 and edits _histogram.Line(3).
                Dim tempChoice As Integer = cboLine.SelectedIndex + 1            'This is to keep the rest of Pass 11 from having to dance around the fact that things in the structure
                _intField3 = 320 'are in a vector, we will change it to the selected option so 1 = line 1, etc.
                ' The title is built as resource 66982, then the line number, then resource 67013,
                ' so choosing the second entry puts 2 between the two strings.
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66982) & tempChoice.ToString & StringTable5.GetResourceId(67013), LineSeriesBtn, _histogram.Line(tempChoice).Line, _histogram.Line(tempChoice).LineAddEnds, _histogram.Symbols, _digitLimit)
        End Select
        ' Runs after whichever case matched, including its cloning steps, so the background work
        ' sees the mirrored axis styles; it also runs when no case matched.
        StartBackgroundWork()
    End Sub

    ''' <summary>
    ''' Passes the clicked button to PlotHelpers.ConfigureButtonMode with LastClick fixed at zero;
    ''' it is a fresh local on every call, so this method carries no click state between calls.
    ''' </summary>
    Private Sub ResetLineSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim LastClick As Integer = 0
        ' CType fails at run time if the sender is not a SplitButton.
        Dim TempButton As SplitButton = CType(sender, SplitButton)
        PlotHelpers.ConfigureButtonMode(LastClick, TempButton)

    End Sub
End Class
End Namespace
