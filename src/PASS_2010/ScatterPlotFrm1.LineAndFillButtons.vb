' These handlers let split buttons on the scatter-plot form edit the line styles and fills of
' `_plot`. Each handler casts its sender to a SplitButton and picks the plot element by comparing
' the sender's Name with the form's buttons. Most cases store a numeric kind in
' `SelectedSymbolKind` before handing the element to `PlotHelpers`, along with the shared
' `_plot.Symbols` and `SymbolColor`. After a left or bottom gridline edit, the result is copied
' onto the right or top gridline so opposite axes stay alike. `ApplyLineFormat2`, `ApplyFillColor`
' and `ApplyFillPicker` then call `StartBackgroundWork`; `ResetFillMode` and `ApplyFillDefault` do
' not.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form


#Region " Button "
    ''' <summary>
    ''' Handles line-style edits. The sender's Name selects which element's Line and LineAddEnds go
    ''' to `EditDefaultLineStyle`, along with a title from `StringTable5` and the button itself. If
    ''' no case matches, nothing is edited, but `StartBackgroundWork` still runs.
    ''' </summary>
    Private Sub ApplyLineFormat2(ByVal d As Object, ByVal e As System.EventArgs)
        ' CType throws InvalidCastException if the sender is not a SplitButton, so this handler
        ' must only be attached to SplitButton controls.
        Dim b As Controls.SplitButton = CType(d, Controls.SplitButton)
        ' Both sides of each match use a control's own Name, so renaming a button in the designer
        ' keeps matching consistent. If two buttons ever shared a Name, the first matching case
        ' would win.
        Select Case b.Name
            Case SplitButton1.Name
                SelectedSymbolKind = 301
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66223), SplitButton1, _plot.AxisLeft.Line, _plot.AxisLeft.LineAddEnds, _plot.Symbols, SymbolColor)
            Case ExportSplitButton.Name
                SelectedSymbolKind = 302
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66266), ExportSplitButton, _plot.AxisRight.Line, _plot.AxisRight.LineAddEnds, _plot.Symbols, SymbolColor)
            Case PrintSplitButton.Name
                SelectedSymbolKind = 303
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66311), PrintSplitButton, _plot.AxisTop.Line, _plot.AxisTop.LineAddEnds, _plot.Symbols, SymbolColor)
            Case SplitButton2.Name
                SelectedSymbolKind = 304
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66352), SplitButton2, _plot.AxisBottom.Line, _plot.AxisBottom.LineAddEnds, _plot.Symbols, SymbolColor)
            Case SplitButton6.Name
                SelectedSymbolKind = 305
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66399), SplitButton6, _plot.AxisLeft.GridMajor.Line, _plot.AxisLeft.GridMajor.LineAddEnds, _plot.Symbols, SymbolColor)
                ' The left major gridline is edited alone, then mirrored onto the right axis. `af`
                ' is the edited left style, and `af1` is whatever `AppHelpers.DeepClone` returns
                ' for it.
                Dim af As Object
                Dim af1 As Object
                af = _plot.AxisLeft.GridMajor.Line
                af1 = AppHelpers.DeepClone(af)
                ' The Nothing branch assigns Nothing directly instead of passing it through the
                ' conversion to `Charting2.LineGroupsStructure`.
                If (af Is Nothing) Then
                    _plot.AxisLeft.GridMajor.Line = Nothing
                Else
                    _plot.AxisLeft.GridMajor.Line = CType(af, Charting2.LineGroupsStructure)
                End If

                ' The right axis receives the clone rather than `af` itself.
                If (af1 Is Nothing) Then
                    _plot.AxisRight.GridMajor.Line = Nothing
                Else
                    _plot.AxisRight.GridMajor.Line = CType(af1, Charting2.LineGroupsStructure)
                End If
                ' LineAddEnds is held apart from Line, so it is cloned separately; otherwise the
                ' right gridline would keep its old ends.
                _plot.AxisRight.GridMajor.LineAddEnds = AppHelpers.DeepClone(_plot.AxisLeft.GridMajor.LineAddEnds)

            ' Same mirroring as the major gridline, applied to the left minor gridline and copied
            ' to the right axis.
            Case SplitButton5.Name
                SelectedSymbolKind = 306
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66468), SplitButton5, _plot.AxisLeft.GridMinor.Line, _plot.AxisLeft.GridMinor.LineAddEnds, _plot.Symbols, SymbolColor)
                Dim af As Object
                Dim af1 As Object
                af = _plot.AxisLeft.GridMinor.Line
                af1 = AppHelpers.DeepClone(af)
                If (af Is Nothing) Then
                    _plot.AxisLeft.GridMinor.Line = Nothing
                Else
                    _plot.AxisLeft.GridMinor.Line = CType(af, Charting2.LineGroupsStructure)
                End If

                If (af1 Is Nothing) Then
                    _plot.AxisRight.GridMinor.Line = Nothing
                Else
                    _plot.AxisRight.GridMinor.Line = CType(af1, Charting2.LineGroupsStructure)
                End If
                _plot.AxisRight.GridMinor.LineAddEnds = AppHelpers.DeepClone(_plot.AxisLeft.GridMinor.LineAddEnds)

            ' The vertical and horizontal reference lines are edited on their own, with no
            ' mirroring.
            Case SplitButton4.Name
                SelectedSymbolKind = 309
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66537), SplitButton4, _plot.Line1Vert.Line, _plot.Line1Vert.LineAddEnds, _plot.Symbols, SymbolColor)
            Case SplitButton3.Name
                SelectedSymbolKind = 310
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66604), SplitButton3, _plot.Line2Vert.Line, _plot.Line2Vert.LineAddEnds, _plot.Symbols, SymbolColor)
            ' The bottom major gridline is edited and then copied onto the top axis, the same way
            ' left is copied to right.
            Case SplitButton10.Name
                SelectedSymbolKind = 307
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66671), SplitButton10, _plot.AxisBottom.GridMajor.Line, _plot.AxisBottom.GridMajor.LineAddEnds, _plot.Symbols, SymbolColor)
                Dim af As Object
                Dim af1 As Object
                af = _plot.AxisBottom.GridMajor.Line
                af1 = AppHelpers.DeepClone(af)
                If (af Is Nothing) Then
                    _plot.AxisBottom.GridMajor.Line = Nothing
                Else
                    _plot.AxisBottom.GridMajor.Line = CType(af, Charting2.LineGroupsStructure)
                End If

                If (af1 Is Nothing) Then
                    _plot.AxisTop.GridMajor.Line = Nothing
                Else
                    _plot.AxisTop.GridMajor.Line = CType(af1, Charting2.LineGroupsStructure)
                End If
                _plot.AxisTop.GridMajor.LineAddEnds = AppHelpers.DeepClone(_plot.AxisBottom.GridMajor.LineAddEnds)

            ' The bottom minor gridline is mirrored onto the top axis in the same way.
            Case SplitButton9.Name
                SelectedSymbolKind = 308
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66740), SplitButton9, _plot.AxisBottom.GridMinor.Line, _plot.AxisBottom.GridMinor.LineAddEnds, _plot.Symbols, SymbolColor)
                Dim af As Object
                Dim af1 As Object
                af = _plot.AxisBottom.GridMinor.Line
                af1 = AppHelpers.DeepClone(af)
                If (af Is Nothing) Then
                    _plot.AxisBottom.GridMinor.Line = Nothing
                Else
                    _plot.AxisBottom.GridMinor.Line = CType(af, Charting2.LineGroupsStructure)
                End If

                If (af1 Is Nothing) Then
                    _plot.AxisTop.GridMinor.Line = Nothing
                Else
                    _plot.AxisTop.GridMinor.Line = CType(af1, Charting2.LineGroupsStructure)
                End If
                _plot.AxisTop.GridMinor.LineAddEnds = AppHelpers.DeepClone(_plot.AxisBottom.GridMinor.LineAddEnds)

            Case SplitButton8.Name
                SelectedSymbolKind = 311
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66537), SplitButton8, _plot.Line1Hort.Line, _plot.Line1Hort.LineAddEnds, _plot.Symbols, SymbolColor)

            Case SplitButton7.Name
                SelectedSymbolKind = 312
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66809), SplitButton7, _plot.Line2Hort.Line, _plot.Line2Hort.LineAddEnds, _plot.Symbols, SymbolColor)

            ' The background frame and the legend frame go through the same line editor, passing
            ' their Frame and FrameAddEnds.
            Case MainSplitButton.Name
                SelectedSymbolKind = 329
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66876), MainSplitButton, _plot.PD.BackgroundFrame, _plot.PD.BackgroundFrameAddEnds, _plot.Symbols, SymbolColor)

            Case LegendFrameSplitButton.Name
                SelectedSymbolKind = 319
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66933), LegendFrameSplitButton, _plot.Legend.Frame, _plot.Legend.FrameAddEnds, _plot.Symbols, SymbolColor)

            Case SplitButtonSlot19.Name
                ' The list index is zero-based while `_plot.Line` is addressed from 1. Selecting
                ' the third entry (index 2) gives i = 3, so `_plot.Line(3)` is edited and 3 is
                ' placed between two resource strings in the title. With no selection
                ' SelectedIndex is -1, so i becomes 0.
                Dim i As Integer = CheckedListBox5.SelectedIndex + 1
                SelectedSymbolKind = 320
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(66982) & i.ToString() & StringTable5.GetResourceId(67013), SplitButtonSlot19, _plot.Line(i).Line, _plot.Line(i).LineAddEnds, _plot.Symbols, SymbolColor)
            Case SplitButton111.Name
                SelectedSymbolKind = 328
                PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(280959), SplitButton111, _plot.Sun.Line, _plot.Sun.LineAddEnds, _plot.Symbols, SymbolColor)

        End Select
        ' Runs after every branch, including the gridline mirroring, so any background step sees
        ' both axes already updated.
        StartBackgroundWork()

    End Sub
    ''' <summary>
    ''' Passes mode 0 and the sender to `ConfigureButtonMode`. It leaves `SelectedSymbolKind`
    ''' unchanged and starts no background work.
    ''' </summary>
    Private Sub ResetFillMode(ByVal d As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        i = 0
        Dim f As Controls.SplitButton = CType(d, Controls.SplitButton)
        PlotHelpers.ConfigureButtonMode(i, f)
    End Sub
    ''' <summary>
    ''' Applies a palette choice to one of three fills: the plot background, the plot interior or
    ''' the legend.
    ''' </summary>
    Private Sub ApplyFillColor(ByVal d As Object, ByVal e As System.EventArgs)
        Dim b As Controls.SplitButton = CType(d, Controls.SplitButton)
        Dim i As Integer
        ' For example, the first entry (SelectedIndex 0) is passed to `SetSplitButtonFill` as 1.
        i = b.SelectedIndex + 1 'Adjust for Color ILList beginning at 0

        Select Case b.Name
            Case SplitButtonSlot7.Name
                ' The first argument is always 1 in these three cases; only the color slot i and
                ' the target fill differ.
                PlotHelpers.SetSplitButtonFill(1, i, SplitButtonSlot7, _plot.PD.BackgroundFill)
            Case SplitButtonSlot6.Name
                PlotHelpers.SetSplitButtonFill(1, i, SplitButtonSlot6, _plot.PD.InteriorFill)
            Case SplitButton23.Name
                PlotHelpers.SetSplitButtonFill(1, i, SplitButton23, _plot.Legend.Fill)

        End Select
        StartBackgroundWork()

    End Sub
    ''' <summary>
    ''' Opens the full fill editor for the same three fills `ApplyFillColor` handles. The kinds
    ''' 43–45 set here are separate from the 3xx kinds the line handler uses.
    ''' </summary>
    Private Sub ApplyFillPicker(ByVal d As Object, ByVal e As System.EventArgs)
        Dim b As Controls.SplitButton = CType(d, Controls.SplitButton)

        Select Case b.Name
            Case SplitButtonSlot7.Name
                SelectedSymbolKind = 44
                PlotHelpers.EditFill(SplitButtonSlot7, _plot.PD.BackgroundFill, SymbolColor)
            Case SplitButtonSlot6.Name
                SelectedSymbolKind = 45
                PlotHelpers.EditFill(SplitButtonSlot6, _plot.PD.InteriorFill, SymbolColor)
            Case SplitButton23.Name
                SelectedSymbolKind = 43
                PlotHelpers.EditFill(SplitButton23, _plot.Legend.Fill, SymbolColor)

        End Select
        StartBackgroundWork()

    End Sub

    ''' <summary>
    ''' Only lets `ConfigureButtonColors` act on the sender; no plot fill is touched here and no
    ''' background work is started.
    ''' </summary>
    Private Sub ApplyFillDefault(ByVal d As Object, ByVal e As System.EventArgs)
        Dim b As Controls.SplitButton = CType(d, Controls.SplitButton)
        PlotHelpers.ConfigureButtonColors(b)
    End Sub

#End Region

End Class

End Namespace
