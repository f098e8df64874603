' Fills button and panel-label captions from a string table, runs scatter-plot drawing on a
' background worker and handles its completion, and keeps the form's combo boxes, panels and list
' boxes in step with the plot's axis, legend and border settings. The drawing starts with a
' two-element argument holding the plot and its input. The completion handler copies the top and
' left axis ranges back into _plot, clears _busyState, restarts drawing while _activeStage is 1,
' and deletes the metafile once the form is closing. Each list refresh rebuilds a list from an
' order array held in _plot and then reselects the index it is given.
Imports System.ComponentModel
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds two caption tables and hands them out by the number read from each control's name, so
    ''' a name whose number falls outside 0 to 16 fails on the array read.
    ''' </summary>
    Private Sub LoadLabelTexts()
        'SETTING CAPTIONS.
        Dim ctl As System.Windows.Forms.Control
        Dim i As Integer
        _countA = 16
        ' With _countA at 16 the array spans indices 0 to 16; slot 0 is never filled and stays
        ' Nothing.
        ReDim _buttonTexts(_countA)
        _buttonTexts(1) = StringTable5.GetResourceId(30503)
        _buttonTexts(2) = StringTable5.GetResourceId(57274)
        _buttonTexts(3) = StringTable5.GetResourceId(29223)
        _buttonTexts(4) = StringTable5.GetResourceId(69775)
        _buttonTexts(5) = StringTable5.GetResourceId(43051)
        _buttonTexts(6) = StringTable5.GetResourceId(271818)
        _buttonTexts(7) = StringTable5.GetResourceId(69807)
        _buttonTexts(8) = StringTable5.GetResourceId(282624)
        _buttonTexts(9) = StringTable5.GetResourceId(69827)
        _buttonTexts(10) = StringTable5.GetResourceId(69852)
        _buttonTexts(11) = StringTable5.GetResourceId(282653)
        _buttonTexts(12) = StringTable5.GetResourceId(69883)
        _buttonTexts(13) = StringTable5.GetResourceId(69912)
        _buttonTexts(14) = StringTable5.GetResourceId(69820)
        _buttonTexts(15) = StringTable5.GetResourceId(69925)
        _buttonTexts(16) = StringTable5.GetResourceId(69820)

        ReDim _labelTexts(_countA)
        _labelTexts(1) = StringTable5.GetResourceId(30503)
        _labelTexts(2) = StringTable5.GetResourceId(57274)
        _labelTexts(3) = StringTable5.GetResourceId(29223)
        _labelTexts(4) = StringTable5.GetResourceId(69775)
        _labelTexts(5) = StringTable5.GetResourceId(43051)
        _labelTexts(6) = StringTable5.GetResourceId(271818)
        _labelTexts(7) = StringTable5.GetResourceId(282672)
        _labelTexts(8) = StringTable5.GetResourceId(282735)
        _labelTexts(9) = StringTable5.GetResourceId(69827)
        _labelTexts(10) = StringTable5.GetResourceId(70086)
        _labelTexts(11) = StringTable5.GetResourceId(282764)
        _labelTexts(12) = StringTable5.GetResourceId(70155)
        _labelTexts(13) = StringTable5.GetResourceId(69912)
        _labelTexts(14) = StringTable5.GetResourceId(69820)
        _labelTexts(15) = StringTable5.GetResourceId(70220)
        _labelTexts(16) = StringTable5.GetResourceId(69820)

        ' Only Buttons placed directly on this panel get a caption; TryCast skips every other
        ' control.
        For Each ctl In GetNcPanel().Controls
            Dim btn As System.Windows.Forms.Button = TryCast(ctl, System.Windows.Forms.Button)
            If btn Is Nothing Then Continue For
            ' The number ReadIntegerField returns for the name picks the slot, e.g. a returned 3
            ' gives the button _buttonTexts(3).
            i = TextUtilities.ReadIntegerField(ctl.Name)
            ctl.Text = _buttonTexts(i)
        Next ctl
        Dim tp As TabPage
        ' Labels are searched only one level deep: direct children of each tab page, not controls
        ' nested inside panels.
        For Each tp In GetMainTabControl().TabPages
            For Each ctl In tp.Controls
                Dim pl As PanelLabelTop = TryCast(ctl, PanelLabelTop)
                If pl Is Nothing Then Continue For
                i = TextUtilities.ReadIntegerField(ctl.Name)
                ' The label table differs from the button table at slots 7, 8, 10, 11, 12 and 15,
                ' so a label and a button with the same number can show different text.
                CType(ctl, PanelLabelTop).LabelText = _labelTexts(i)
            Next ctl
        Next tp

    End Sub

#Region " From kernel calculations to graphics "
    ''' <summary>
    ''' e.Argument is read as an array: element 0 must be the ScatterPlotType and element 1 the
    ''' ScatterPlotInType, and the worker itself is handed to the drawing call.
    ''' </summary>
    Private Sub OnPlotDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim plotIn As Charting2.ScatterPlotInType
        Dim plot As Charting2.ScatterPlotType
        plot = CType(e.Argument(0), Charting2.ScatterPlotType)
        plotIn = CType(e.Argument(1), Charting2.ScatterPlotInType)
        AxisTextDrawing.DrawScatterPlot(plotIn, plot, Worker)
        ' The plot object that came in is returned, so the completion handler reads whatever axis
        ' ranges DrawScatterPlot left in it.
        e.Result = plot
        ' A drawing stopped by CancelAsync (the editor closing) ends as cancelled.
        e.Cancel = Worker.CancellationPending
    End Sub

    Private Sub OnPlotCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' A cancelled or failed run neither reloads the preview nor counts as a refresh.
        If e.Cancelled = False AndAlso e.Error Is Nothing Then
            ' The preview reloads only when AutoFit is set and the window is not minimized, but
            ' the refresh count still rises in every successful run.
            If AutoFit = True AndAlso WindowState <> FormWindowState.Minimized Then
                Call LoadMetaFilePreview()
            End If
            _refreshCount = _refreshCount + 1
            ' The axes' ranges the drawing worked out are kept, as a line added spans them.
            If e.Error Is Nothing Then
                ' e.Result is read only on this path, where the run neither was cancelled nor
                ' failed and the worker set the result.
                Dim drawn As Charting2.ScatterPlotType = CType(e.Result, Charting2.ScatterPlotType)
                ' Only the minimum and maximum of the top and left axes are copied back; the
                ' bottom and right axes keep their own ranges.
                _plot.AxisTop.Ref.Minimum = drawn.AxisTop.Ref.Minimum : _plot.AxisTop.Ref.Maximum = drawn.AxisTop.Ref.Maximum
                _plot.AxisLeft.Ref.Minimum = drawn.AxisLeft.Ref.Minimum : _plot.AxisLeft.Ref.Maximum = drawn.AxisLeft.Ref.Maximum
            End If
        End If

        ' default value.
        _busyState = 0
        ' When _activeStage is 1, drawing starts again as soon as this run ends, unless the editor's
        ' closing stopped it.
        If _activeStage = 1 AndAlso e.Cancelled = False Then
            ' The restart comes after _busyState has been reset to 0.
            Call StartBackgroundWork()
        End If

        If _isClosing = True Then
            ' FileExists returns a number, so any nonzero value means the metafile is present and
            ' is removed.
            If FileUtilities.FileExists(_plotInput.SPL.MetaFileName) <> 0 Then
                FileUtilities.DeleteFileIfExists(_plotInput.SPL.MetaFileName)
            End If
        End If

    End Sub

#End Region

#Region " Manages Enabled menu properties"

    ''' <summary>
    ''' Index 0 sets val to 0, shows cbx2 and hides cbx3; any other index, including -1 for no
    ''' selection, sets val to 1 and does the reverse. Because val is ByRef, the caller's variable
    ''' receives the value.
    ''' </summary>
    Private Sub UpdateAxisMode(ByRef cbx As System.Windows.Forms.ComboBox, ByRef cbx2 As System.Windows.Forms.ComboBox, ByRef cbx3 As System.Windows.Forms.ComboBox, ByRef val As Int32)
        Select Case (cbx.SelectedIndex)
            Case 0
                val = 0
                cbx2.Visible = True
                cbx3.Visible = False
            Case Else
                val = 1
                cbx2.Visible = False
                cbx3.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 stores 0 and disables cbx2; any other index, -1 included, stores 1 and enables it.
    ''' </summary>
    Private Sub UpdateEnabledState(ByRef cbx As System.Windows.Forms.ComboBox, ByRef cbx2 As System.Windows.Forms.ComboBox, ByRef val As Int32)
        Select Case (cbx.SelectedIndex)
            Case 0
                val = 0
                cbx2.Enabled = False
            Case Else
                val = 1
                cbx2.Enabled = True
        End Select
    End Sub

#End Region

#Region " Updates the menu when data is modified "
    ''' <summary>
    ''' i picks the axis pair: 0 sets bottom and top from ComboBox52, 1 sets left and right from
    ''' ComboBox76. The scale is the selected index plus one, so the first entry gives 1 and the
    ''' second gives 2. Scale 2 enables the panel and disables the other controls, and scale 1 does
    ''' the reverse. Any other scale, such as 0 from no selection, leaves the enabled states
    ''' untouched.
    ''' </summary>
    Private Sub ApplyAxisScale(ByVal i As Integer)
        Select Case (i)
            Case 0
                _plot.AxisBottom.Scale = ReadComboBox52().SelectedIndex + 1
                _plot.AxisTop.Scale = ReadComboBox52().SelectedIndex + 1
                Select Case (_plot.AxisTop.Scale)
                    Case (1)
                        ReadPanel54().Enabled = False
                        ChartTypeBox.Enabled = True
                        GetComboBoxNC4().Enabled = True
                        TitleLabel.Enabled = True
                        ReadLabel48().Enabled = True
                    Case (2)
                        ReadPanel54().Enabled = True
                        ChartTypeBox.Enabled = False
                        GetComboBoxNC4().Enabled = False
                        TitleLabel.Enabled = False
                        ReadLabel48().Enabled = False
                    Case Else
                End Select
            Case (1)
                _plot.AxisLeft.Scale = ReadComboBox76().SelectedIndex + 1
                _plot.AxisRight.Scale = ReadComboBox76().SelectedIndex + 1
                Select Case (_plot.AxisRight.Scale)
                    Case (1)
                        ReadPanel78().Enabled = False
                        GetComboBoxNC3().Enabled = True
                        GetUnitComboBox().Enabled = True
                        ReadLabel26().Enabled = True
                        GetLabel102().Enabled = True
                    Case (2)
                        ReadPanel78().Enabled = True
                        GetComboBoxNC3().Enabled = False
                        GetUnitComboBox().Enabled = False
                        ReadLabel26().Enabled = False
                        GetLabel102().Enabled = False
                    Case Else
                End Select
            Case Else
        End Select
        ' Runs for every i, even one that matched no case and changed nothing.
        Call UpdateAxisControlStates()
    End Sub

    ''' <summary>
    ''' Each row goes through two lookups: for example, if _plot.Order(0) is 2 and orderIdx(2) is 5,
    ''' the first row shows str(5). The loop runs 0 To nCol inclusive, so nCol + 1 rows are added.
    ''' </summary>
    Private Sub RefreshDataList(ByVal i As Integer)
        GetListBox50().Items.Clear()
        Dim str() As String
        AxisTextDrawing.FillStringTable(str)
        Dim nCol As Int32
        Dim orderIdx() As Int32
        AxisTextDrawing.SelectIndexes(nCol, orderIdx)
        Dim i1 As Integer
        For i1 = 0 To nCol
            GetListBox50().Items.Add(str(orderIdx(_plot.Order(i1))))
        Next i1
        ' i must lie between -1 and the item count minus one, or the ListBox rejects it.
        GetListBox50().SelectedIndex = i

    End Sub

    Private Sub RefreshLegendOrderList(ByVal i As Integer)
        GetListBox36().Items.Clear()
        Dim Temp(3) As String
        Temp(0) = StringTable5.GetResourceId(47319)
        ' Entry 1's text follows the mode switch; for any state other than On or Off, Temp(1)
        ' stays Nothing.
        Select Case (AppGlobals.ModeSwitch)
            Case (AppGlobals.SwitchState.On)
                Temp(1) = StringTable5.GetResourceId(282809)
            Case (AppGlobals.SwitchState.Off)
                Temp(1) = StringTable5.GetResourceId(271818)
            Case Else
        End Select
        Temp(2) = StringTable5.GetResourceId(45505)
        Temp(3) = StringTable5.GetResourceId(271841)
        For lK As Integer = 0 To 3
            ' EntryOrder gives the display order, e.g. {3, 0, 1, 2} lists Temp(3) first, then
            ' Temp(0), Temp(1) and Temp(2).
            GetListBox36().Items.Add(Temp(_plot.Legend.EntryOrder(lK)))
        Next lK
        GetListBox36().SelectedIndex = i
    End Sub

    Private Sub RefreshHorizontalBorders(ByVal i As Integer)
        GetListBox2().Items.Clear()
        For lK As Integer = 0 To 3
            ' Each value in BorderOrderHort must be a valid index into _borderNames; the four rows
            ' follow that order.
            GetListBox2().Items.Add(_borderNames(_plot.BorderOrderHort(lK)))
        Next lK
        GetListBox2().SelectedIndex = i
    End Sub

    Private Sub RefreshVerticalBorders(ByVal i As Integer)
        GetListBox1().Items.Clear()
        For lK As Integer = 0 To 3
            ' This list is built like the horizontal one, but its order comes from BorderOrderVert
            ' and it fills ListBox1.
            GetListBox1().Items.Add(_borderNames(_plot.BorderOrderVert(lK)))
        Next lK
        GetListBox1().SelectedIndex = i
    End Sub
#End Region

End Class
End Namespace
