' Event handlers for a histogram settings form: they save the settings to a text file, accept or
' cancel the dialog, open help, and restyle chart lines when a split button's selection changes.
' Saving and accepting both turn the current _histogram state into text with
' HistogramLayout.BuildDescription. Accepting stores that text in ChartData.InString and sets
' ApplyChanges before the form closes. Each split-button selection writes a style into the
' matching line object of _histogram and then calls StartBackgroundWork.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Private Sub SaveHistogramToFile(ByVal d As System.Object, ByVal e As System.EventArgs)
        Dim SaveString As New SaveFileDialog
        With SaveString
            .Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            .Title = "Save line type settings as..."
            ' The default name is "LineType" plus the counter, so a FlagThree of 3 suggests
            ' LineType3. The counter only goes up after OK, so a cancelled dialog offers the same
            ' name again.
            .FileName = "LineType" & AppGlobals.FlagThree
            .InitialDirectory = AppGlobals.UserName

            Select Case .ShowDialog
                Case Windows.Forms.DialogResult.OK
                    ' Stores the chosen file's folder in AppGlobals.UserName, so the next save
                    ' dialog opens there.
                    AppGlobals.UserName = FileUtilities.GetParentPath(.FileName)
                    AppGlobals.FlagThree = AppGlobals.FlagThree + 1


                    ' Passing False overwrites an existing file instead of appending to it. The
                    ' file gets the description after TextCodec.Wrap, while OnAcceptClick stores
                    ' the same description unwrapped.
                    Dim FileWriter As New System.IO.StreamWriter(SaveString.FileName, False)
                    FileWriter.Write(TextCodec.Wrap(HistogramLayout.BuildDescription(_histogram)))
                    FileWriter.Close()
            End Select
        End With
    End Sub
    Private Sub OnAcceptClick(ByVal d As System.Object, ByVal e As System.EventArgs)

        ' The flag is set before Close so that code reading it after the form closes sees the
        ' user's choice.
        ApplyChanges = True
        ChartData.InString = HistogramLayout.BuildDescription(_histogram)
        Me.Close()
    End Sub
    Private Sub OnCancelClick(ByVal d As System.Object, ByVal e As System.EventArgs)

        ' Cancelling leaves ChartData.InString as it was.
        ApplyChanges = False
        Me.Close()
    End Sub
    Private Sub ShowHelpTopic(ByVal d As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Dim Topic As String = "Histogram"
        LabelFormatter.ApplyLabelTemplate(Topic, 0)
    End Sub
    Private Sub ShowOptionsDialog(ByVal d As System.Object, ByVal e As System.EventArgs) Handles ButtonPdf.Click
        Dim Focus As Integer = 0
        Dim Subject As String = "Histogram"
        ' Hands a focus value of 0 and the subject "Histogram" to ShellHelper.OpenPath.
        ShellHelper.OpenPath(Focus, Subject)
    End Sub
    Private Sub RefreshSplitButton(ByVal d As System.Object, ByVal e As System.EventArgs)
        ' The cast throws if the sender is not a SplitButton, so only attach this handler to
        ' SplitButton events.
        Dim UpDown As SplitButton = CType(d, SplitButton)
        PlotHelpers.ConfigureSplitButtonFills(UpDown)
    End Sub
    Private Sub OnSelectedIndexChanged(ByVal d As System.Object, ByVal e As System.EventArgs)
        Dim UpDown As SplitButton = CType(d, SplitButton)
        ' SelectedIndex is zero-based, so the first item gives 1, and no selection (-1) gives 0.
        Dim Selected As Integer = UpDown.SelectedIndex + 1
        ' The sender is matched by control Name, so each split button needs a unique Name. A name
        ' that matches no case changes no style, but StartBackgroundWork still runs.
        Select Case UpDown.Name
            Case Me.Line0SplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, Line0SplitBtn, _histogram.HP.Histo.Line)


            Case Me.Line1SplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, Line1SplitBtn, _histogram.DTraceLine.Line)


            Case Me.Line2SplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, Line2SplitBtn, _histogram.FreqPoly.Line)


            Case Me.Line3SplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, Line3SplitBtn, _histogram.Normal.Line)


            Case Me.Line4SplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, Line4SplitBtn, _histogram.MeanLineHort.Line)


            Case Me.BackgrdSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, BackgrdSplitBtn, _histogram.PD.BackgroundFrame)


            Case Me.LeftAxisLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, LeftAxisLineSplitBtn, _histogram.AxisLeft.Line)


            Case Me.RightAxisLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, RightAxisLineSplitBtn, _histogram.AxisRight.Line)


            Case Me.TopAxisLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, TopAxisLineSplitBtn, _histogram.AxisTop.Line)


            Case Me.BottomAxisLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, BottomAxisLineSplitBtn, _histogram.AxisBottom.Line)


            Case Me.LegendLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, LegendLineSplitBtn, _histogram.Legend.Frame)


            Case Me.LeftAxisGridMajorLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, LeftAxisGridMajorLineSplitBtn, _histogram.AxisLeft.GridMajor.Line)
                ' The right-axis major grid gets a deep copy of the left-axis style. The two look
                ' the same but share no object, so later edits to one do not reach the other.
                _histogram.AxisRight.GridMajor.Line = CType(AppHelpers.DeepClone(_histogram.AxisLeft.GridMajor.Line), Charting2.LineGroupsStructure)


            Case Me.LeftAxisGridMinorLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, LeftAxisGridMinorLineSplitBtn, _histogram.AxisLeft.GridMinor.Line)
                _histogram.AxisRight.GridMinor.Line = CType(AppHelpers.DeepClone(_histogram.AxisLeft.GridMinor.Line), Charting2.LineGroupsStructure)


            Case Me.BottomAxisGridMajorLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, BottomAxisGridMajorLineSplitBtn, _histogram.AxisBottom.GridMajor.Line)
                ' The top-axis grid mirrors the bottom-axis grid in the same way as the left and
                ' right axes.
                _histogram.AxisTop.GridMajor.Line = CType(AppHelpers.DeepClone(_histogram.AxisBottom.GridMajor.Line), Charting2.LineGroupsStructure)


            Case Me.BottomAxisGridMinorLineSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, BottomAxisGridMinorLineSplitBtn, _histogram.AxisBottom.GridMinor.Line)
                _histogram.AxisTop.GridMinor.Line = CType(AppHelpers.DeepClone(_histogram.AxisBottom.GridMinor.Line), Charting2.LineGroupsStructure)


            Case Me.DivisionLine1VertSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, DivisionLine1VertSplitBtn, _histogram.Line1Vert.Line)
            Case Me.DivisionLine2VertSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, DivisionLine2VertSplitBtn, _histogram.Line2Vert.Line)
            Case Me.DivisionLine1HortSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, DivisionLine1HortSplitBtn, _histogram.Line1Hort.Line)
            Case Me.DivisionLine2HortSplitBtn.Name
                PlotHelpers.DrawLineStyleButton(Selected, DivisionLine2HortSplitBtn, _histogram.Line2Hort.Line)
            Case Me.LineMoreSplitBtn.Name
                ' The combo picks which entry of _histogram.Line is styled: combo index 0 selects
                ' Line(1).
                PlotHelpers.DrawLineStyleButton(Selected, LineMoreSplitBtn, _histogram.Line(LineMoreTypeCombo.SelectedIndex + 1).Line)
        End Select
        ' This runs after every selection change, whichever case matched.
        StartBackgroundWork()
    End Sub
End Class
End Namespace
