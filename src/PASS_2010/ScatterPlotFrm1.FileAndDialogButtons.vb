' Handles the scatter plot form's file and button events: loading and saving parameter files, OK
' and Cancel, help, and line styling from split buttons. Loading reads the whole file, passes it
' through TextCodec.Unwrap and PlotParameterReader into the shared _plot object, then
' InitializeForm refreshes the controls. Saving runs the reverse path: it describes _plot, wraps
' the text and writes it. OK puts the same unwrapped description into _plotInput.InString, and
' Cancelled records which button closed the form. Each line-style change edits _plot in place and
' then calls StartBackgroundWork.
Imports Charting
Imports Controls
Imports System.IO

Namespace PASS_2010
Partial Public Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Private Sub OpenDataFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim DialogOpen As New OpenFileDialog


        Dim Sin As String, Sin2 As String

        With DialogOpen
            .Filter = "PASS Par Files (*.PAR)|*.PAR|All Files (*.*)|*.*"
            .Title = "Select PASS Parameter File To Load"
            ' The dialog opens in the folder kept in AppGlobals.UserName, and a confirmed choice
            ' replaces it with that file's parent folder, so the next open or save dialog starts
            ' there.
            .InitialDirectory = AppGlobals.UserName
        End With

        If DialogOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AppGlobals.UserName = FileUtilities.GetParentPath(DialogOpen.FileName)
            ' Read whole and closed at once, so a file whose settings stop the reading can be saved over.
            Sin = File.ReadAllText(DialogOpen.FileName)
            Sin2 = TextCodec.Unwrap(Sin)
            ' The settings are read into the existing _plot object, and InitializeForm must follow
            ' so the controls show the loaded values.
            PlotParameterReader.ReadScatterPlotSettings(Sin2, _plot)
            InitializeForm()
        End If

    End Sub

    Private Sub SaveDataFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim DialogSave As New SaveFileDialog
        Dim FileWriter As StreamWriter

        With DialogSave
            .Filter = "PASS Par Files (*.PAR)|*.PAR|All Files (*.*)|*.*"
            .Title = "Select PASS Parameter File To Save Parameters To"
            ' The default name is PARAM followed by the FlagThree counter. With the counter at 3
            ' it offers PARAM3, and a confirmed save raises the counter so the next default is
            ' PARAM4.
            .FileName = "PARAM" & AppGlobals.FlagThree
            .InitialDirectory = AppGlobals.UserName
        End With

        If DialogSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AppGlobals.UserName = FileUtilities.GetParentPath(DialogSave.FileName)
            AppGlobals.FlagThree = AppGlobals.FlagThree + 1
            ' The False argument makes the writer overwrite an existing file instead of appending
            ' to it.
            FileWriter = New StreamWriter(DialogSave.FileName, False)
            ' TextCodec.Wrap is the counterpart of the Unwrap used when loading, so a saved file
            ' can be loaded back through OpenDataFile.
            FileWriter.Write(TextCodec.Wrap(PlotParameterReader.DescribeScatterPlot(_plot)))
            FileWriter.Close()
        End If

    End Sub


    Private Sub OkClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Cancelled = False
        ' OK stores the plain, unwrapped description in _plotInput, not on disk, while Cancel
        ' closes without touching _plotInput.
        _plotInput.InString = PlotParameterReader.DescribeScatterPlot(_plot)

        Me.Close()

    End Sub

    Private Sub CancelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Cancelled = True
        Me.Close()

    End Sub

    Private Sub ShowHelp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim sINIPath As String

        sINIPath = "User's Guide.pdf#nameddest=scatterplots"
        LabelFormatter.ApplyLabelTemplate(sINIPath, 0)

    End Sub

    Private Sub ShowMessage(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim FileNum As Integer = 0
        Dim sPath As String = StringTable5.GetResourceId(280932)
        ShellHelper.OpenPath(FileNum, sPath)

    End Sub

    Private Sub ApplySplitButton(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


        ' The handler expects its sender to be a SplitButton, and CType throws an
        ' InvalidCastException for any other control.
        Dim ButtonPressed As SplitButton = CType(eventSender, SplitButton)
        Call PlotHelpers.ConfigureSplitButtonFills(ButtonPressed)

    End Sub

    Private Sub ApplyLineFormat(ByVal sender As Object, ByVal e As System.EventArgs)


        Dim SplitClicked As SplitButton = CType(sender, SplitButton)
        ' SelectedIndex counts from zero but the style index counts from one, so the first entry
        ' (0) becomes style 1, and no selection (-1) becomes 0.
        Dim Index As Integer = (SplitClicked.SelectedIndex + 1)
        Dim Name As String = SplitClicked.Name

        ' The clicked button is matched by Name against each known button, and the matching branch
        ' redraws that button with the chosen style for its line object in _plot. A name that
        ' matches no branch changes nothing.
        If Name = LineSel1SplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, LineSel1SplitButton, _plot.PD.BackgroundFrame)

        ElseIf Name = SvgHorzAxis1SplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, SvgHorzAxis1SplitButton, _plot.AxisLeft.Line)

        ElseIf Name = SvgVertAxis1SplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, SvgVertAxis1SplitButton, _plot.AxisRight.Line)

        ElseIf Name = AxisTopSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, AxisTopSplitButton, _plot.AxisTop.Line)

        ElseIf Name = AxisBottomSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, AxisBottomSplitButton, _plot.AxisBottom.Line)

        ElseIf Name = FrameStyleSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, FrameStyleSplitButton, _plot.Legend.Frame)

        ElseIf Name = GridMajorVertLineSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, GridMajorVertLineSplitButton, _plot.AxisLeft.GridMajor.Line)

            ' The left axis major grid line is the source, and the right axis line is set from a
            ' DeepClone of it, so both carry the style just chosen.
            _plot.AxisRight.GridMajor.Line = AppHelpers.DeepClone(_plot.AxisLeft.GridMajor.Line)

        ElseIf Name = GridMinorVertLineSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, GridMinorVertLineSplitButton, _plot.AxisLeft.GridMinor.Line)

            _plot.AxisRight.GridMinor.Line = AppHelpers.DeepClone(_plot.AxisLeft.GridMinor.Line)


        ElseIf Name = GridMajorHorzLineSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, GridMajorHorzLineSplitButton, _plot.AxisBottom.GridMajor.Line)

            ' For the horizontal grid lines the bottom axis is the source and the top axis is set
            ' from it.
            _plot.AxisTop.GridMajor.Line = AppHelpers.DeepClone(_plot.AxisBottom.GridMajor.Line)

        ElseIf Name = GridMinorHorzLineSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, GridMinorHorzLineSplitButton, _plot.AxisBottom.GridMinor.Line)

            _plot.AxisTop.GridMinor.Line = AppHelpers.DeepClone(_plot.AxisBottom.GridMinor.Line)

        ElseIf Name = Line1VertSelSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, Line1VertSelSplitButton, _plot.Line1Vert.Line)

        ElseIf Name = Line2VertSelSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, Line2VertSelSplitButton, _plot.Line2Vert.Line)

        ElseIf Name = Line1HortSelSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, Line1HortSelSplitButton, _plot.Line1Hort.Line)

        ElseIf Name = Line2HortSelSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, Line2HortSelSplitButton, _plot.Line2Hort.Line)

        ElseIf Name = Line3SelSplitButton.Name Then
            ' The line edited is the one picked in Line3SelList, offset by one, so list index 0
            ' edits _plot.Line(1).
            Call PlotHelpers.DrawLineStyleButton(Index, Line3SelSplitButton, _plot.Line(Line3SelList.SelectedIndex + 1).Line)

        ElseIf Name = SunSelSplitButton.Name Then
            Call PlotHelpers.DrawLineStyleButton(Index, SunSelSplitButton, _plot.Sun.Line)
        End If
        ' This runs after every branch, and also when no branch matched.
        StartBackgroundWork()

    End Sub


End Class
End Namespace
