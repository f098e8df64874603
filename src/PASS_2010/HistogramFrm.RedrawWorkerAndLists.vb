' Draws the histogram on a BackgroundWorker and keeps the form's buttons, panel labels and order,
' legend, border and series lists in step with the shared _histogram state. StartBackgroundWork
' begins a render only once _isReady is set and no render is running (WorkerState 0). A request
' made while a render runs only sets RunPhase to 1, so the completion handler starts one follow-up
' render. OnBackgroundDoWork draws the histogram and plot data passed as its argument and returns
' the histogram. OnBackgroundWorkCompleted loads the picture, copies the drawn axis ranges back
' into _histogram, clears WorkerState and runs any queued render.
Imports System.ComponentModel
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

#Region "FORM SCALAR DECLARATIONS"
#End Region

#Region "INTERFACE LOAD/RESIZE ROUTINES"
    ''' <summary>
    ''' Both text tables hold 17 slots, and slot 0 stays Nothing. Each control picks its text by the
    ''' integer read from its own name, so a button whose name yields 3 gets ButtonTexts(3). A name
    ''' must therefore yield a number from 1 to 16 to index a filled slot.
    ''' </summary>
    Private Sub LoadLocalizedTexts()
        LabelCount = 16
        ReDim ButtonTexts(LabelCount)
        ButtonTexts(1) = StringTable5.GetResourceId(30503)
        ButtonTexts(2) = StringTable5.GetResourceId(57274)
        ButtonTexts(3) = StringTable5.GetResourceId(29223)
        ButtonTexts(4) = StringTable5.GetResourceId(69775)
        ButtonTexts(5) = StringTable5.GetResourceId(43051)
        ButtonTexts(6) = StringTable5.GetResourceId(69790)
        ButtonTexts(7) = StringTable5.GetResourceId(69807)
        ButtonTexts(8) = StringTable5.GetResourceId(69820)
        ButtonTexts(9) = StringTable5.GetResourceId(69827)
        ButtonTexts(10) = StringTable5.GetResourceId(69852)
        ButtonTexts(11) = StringTable5.GetResourceId(12035)
        ButtonTexts(12) = StringTable5.GetResourceId(69883)
        ButtonTexts(13) = StringTable5.GetResourceId(69912)
        ButtonTexts(14) = StringTable5.GetResourceId(69820)
        ButtonTexts(15) = StringTable5.GetResourceId(69925)
        ButtonTexts(16) = StringTable5.GetResourceId(69820)
        LabelTexts = New String(LabelCount) {}
        LabelTexts(1) = StringTable5.GetResourceId(30503)
        LabelTexts(2) = StringTable5.GetResourceId(57274)
        LabelTexts(3) = StringTable5.GetResourceId(29223)
        LabelTexts(4) = StringTable5.GetResourceId(69775)
        LabelTexts(5) = StringTable5.GetResourceId(43051)
        LabelTexts(6) = StringTable5.GetResourceId(69950)
        LabelTexts(7) = StringTable5.GetResourceId(70043)
        LabelTexts(8) = StringTable5.GetResourceId(69820)
        LabelTexts(9) = StringTable5.GetResourceId(69827)
        LabelTexts(10) = StringTable5.GetResourceId(70086)
        LabelTexts(11) = StringTable5.GetResourceId(12035)
        LabelTexts(12) = StringTable5.GetResourceId(70155)
        LabelTexts(13) = StringTable5.GetResourceId(69912)
        LabelTexts(14) = StringTable5.GetResourceId(69820)
        LabelTexts(15) = StringTable5.GetResourceId(70220)
        LabelTexts(16) = StringTable5.GetResourceId(69820)

        ' Attach Text to basic command buttons
        For Each C As Control In GetNcPanel1().Controls
            ' Only buttons on this panel take a text, and other controls are passed over.
            Dim CastControl = TryCast(C, Button)
            If CastControl Is Nothing Then
                Continue For
            End If
            Dim IG As Integer
            IG = TextUtilities.ReadIntegerField(C.Name)
            C.Text = ButtonTexts(IG)
        Next

        ' Assign text to panel labels
        For Each Tp As TabPage In GetMainTabControl().TabPages
            ' Panel labels on every tab page get their text the same way, by the number in their
            ' name, from LabelTexts.
            For Each C As Control In Tp.Controls
                Dim CastControl = TryCast(C, PanelLabelTop)
                If CastControl Is Nothing Then
                    Continue For
                End If
                Dim Ig As Integer
                Ig = TextUtilities.ReadIntegerField(C.Name)
                CType(C, PanelLabelTop).LabelText = LabelTexts(Ig)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The argument is the two-item array that StartBackgroundWork
    ''' builds: the histogram, then the scatter-plot data.
    ''' </summary>
    Private Sub OnBackgroundDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim Hist As HistogramLayout.HistogramType
        Dim Plot As Charting2.ScatterPlotInType

        Hist = CType(e.Argument(0), HistogramLayout.HistogramType)
        Plot = CType(e.Argument(1), Charting2.ScatterPlotInType)

        Dim Worker As BackgroundWorker = GetWorker()
        HistogramLayout.RenderHistogram(Plot, Hist, Worker)
        SetWorker(Worker)
        ' The completion handler reads the drawn axis ranges from this result.
        e.Result = Hist
        ' A drawing stopped by CancelAsync (the editor closing) ends as cancelled.
        e.Cancel = Worker.CancellationPending
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this back on the thread that started the work, so touching the form
    ''' here is allowed.
    ''' </summary>
    Private Sub OnBackgroundWorkCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Dim Test As Boolean

        Test = e.Cancelled

        ' A cancelled or failed render neither loads the picture nor counts as completed. The picture is
        ' also skipped until the form is ready, and while it is minimized.
        If Test = False AndAlso e.Error Is Nothing Then
            If _isReady = True Then
                If WindowState <> FormWindowState.Minimized Then
                    LoadPictureBox()
                End If
            End If
            ' Counts every successful render, including one whose picture was skipped because the
            ' form was minimized or not ready.
            CompletedCount += 1
            ' The axes' ranges the drawing worked out are kept, as a line added spans them.
            If e.Error Is Nothing Then
                Dim Drawn As HistogramLayout.HistogramType = CType(e.Result, HistogramLayout.HistogramType)
                _histogram.AxisTop.Ref.Minimum = Drawn.AxisTop.Ref.Minimum : _histogram.AxisTop.Ref.Maximum = Drawn.AxisTop.Ref.Maximum
                _histogram.AxisLeft.Ref.Minimum = Drawn.AxisLeft.Ref.Minimum : _histogram.AxisLeft.Ref.Maximum = Drawn.AxisLeft.Ref.Maximum
            End If
        End If

        ' This must be cleared before the restart below, or StartBackgroundWork would see a render
        ' still running and only queue another.
        WorkerState = 0

        ' A drawing stopped by the editor's closing starts no queued one.
        If RunPhase = 1 And Test = False Then
            StartBackgroundWork()
        End If

        ' When exporting to a metafile, the file named in the chart settings is deleted after each
        ' render ends, whether it succeeded or not.
        If IsMetaFileExport = True Then
            If Len(ChartData.SPL.MetaFileName) <> 0 Then
                FileUtilities.DeleteFileIfExists(ChartData.SPL.MetaFileName)
            End If
        End If
    End Sub
#End Region

#Region "ROUTINES USED TO SET UP GRAPH/DIALOG BOX"
    ''' <summary>
    ''' Selection 0 sets OrderIm to 0 and shows the edit box in place of the list box. Any other
    ''' selection, including -1 for none, sets it to 1 and shows the list box instead.
    ''' </summary>
    Private Sub UpdateBinControls(ByRef OrderCmd As ComboBox, ByRef EdCmd As ComboBox, ByRef ListCmd As ComboBox, ByRef OrderIm As Integer)
        Dim I As Integer

        'First determine menu button to initialize
        I = OrderCmd.SelectedIndex
        Select Case I
            Case 0
                OrderIm = 0
                EdCmd.Visible = True
                ListCmd.Visible = False
            Case Else
                OrderIm = 1
                EdCmd.Visible = False
                ListCmd.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' The radio buttons map to bin types out of visual order: button 1 gives 0, button 3 gives 1
    ''' and button 2 gives 2. Each type enables only its own panel or spin box. If no button is
    ''' checked, BinType keeps its old value.
    ''' </summary>
    Private Sub ApplyBinTypeSelection()
        'Determine User Choice
        If GetRadioButton1().Checked = True Then
            _histogram.HP.BinType = 0

            GetPanel56().Enabled = False
            GetPanel72().Enabled = False

            GetLabel52().Enabled = True
            GetSpinBox53().Enabled = True
        ElseIf GetRadioButton3().Checked = True Then
            _histogram.HP.BinType = 1

            GetPanel56().Enabled = True
            GetPanel72().Enabled = False

            ' The bin count is read only once the form is ready, and its sign is dropped, so a
            ' spin value of -5 is stored as 5.
            If _isReady = True Then _histogram.HP.BinCountIn = Math.Abs(CInt(GetSpinBox62().Value))

            GetLabel52().Enabled = False
            GetSpinBox53().Enabled = False
        ElseIf GetRadioButton2().Checked = True Then
            _histogram.HP.BinType = 2

            GetPanel56().Enabled = False
            GetPanel72().Enabled = True

            GetLabel52().Enabled = False
            GetSpinBox53().Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selection 0 gives type 0 and locks the list box. Any other selection, including none, gives
    ''' type 1 and unlocks it.
    ''' </summary>
    Private Sub ToggleEnabledByIndex(ByRef EdCmd As ComboBox, ByRef ListCmd As ComboBox, ByRef IType As Integer)
        Dim I As Integer

        'First determine menu button to initialize
        I = EdCmd.SelectedIndex

        Select Case I
            Case 0
                IType = 0
                ListCmd.Enabled = False
            Case Else
                IType = 1
                ListCmd.Enabled = True
        End Select
    End Sub

    Private Sub FillOrderListBox(ByVal index As Integer)
        Dim NoHort() As String
        Dim J As Integer
        Dim I As Integer

        'First reset list box to new ordering
        GetListBox1().Items.Clear()
        J = _histogram.NumOrder
        ReDim NoHort(J)
        NoHort(0) = StringTable5.GetResourceId(30503)
        NoHort(1) = StringTable5.GetResourceId(58953)
        NoHort(2) = StringTable5.GetResourceId(70263)
        NoHort(3) = StringTable5.GetResourceId(70308)
        NoHort(4) = StringTable5.GetResourceId(70353)
        NoHort(5) = StringTable5.GetResourceId(70376)
        NoHort(6) = StringTable5.GetResourceId(70403)
        NoHort(7) = StringTable5.GetResourceId(70428)
        NoHort(8) = StringTable5.GetResourceId(70451)
        NoHort(9) = StringTable5.GetResourceId(70478)
        NoHort(10) = StringTable5.GetResourceId(12035)
        NoHort(11) = StringTable5.GetResourceId(11367)
        NoHort(12) = StringTable5.GetResourceId(45457)
        NoHort(13) = StringTable5.GetResourceId(45492)
        NoHort(14) = StringTable5.GetResourceId(70503)
        NoHort(15) = StringTable5.GetResourceId(45505)
        NoHort(16) = StringTable5.GetResourceId(55949)
        NoHort(17) = StringTable5.GetResourceId(69827)
        NoHort(18) = StringTable5.GetResourceId(43051)

        For I = 0 To J
            GetListBox1().Items.Add(NoHort(_histogram.Order(I)))
        Next I

        ' The caller passes the row to keep selected, such as the new position of an element it
        ' just moved.
        GetListBox1().SelectedIndex = index
    End Sub

    ''' <summary>
    ''' The six legend names are listed in the order held by EntryOrder(0) to EntryOrder(5), and the
    ''' row passed in is then selected.
    ''' </summary>
    Private Sub FillLegendListBox(ByVal I As Integer)

        'First reset list box to new ordering
        GetListBox12().Items.Clear()
        Dim NoHort6 As String() = {StringTable5.GetResourceId(12035), StringTable5.GetResourceId(11367), StringTable5.GetResourceId(45457), StringTable5.GetResourceId(45492), StringTable5.GetResourceId(70503), StringTable5.GetResourceId(45505)}
        Dim J As Integer = 0
        While J <= 5

            GetListBox12().Items.Add(NoHort6(_histogram.Legend.EntryOrder(J)))
            J = J + 1
        End While

        GetListBox12().SelectedIndex = I
    End Sub

    Private Sub FillBorderListBox(ByVal I As Integer)
        Dim J As Integer

        'First reset list box to new ordering
        get_ListBoxSlot1().Items.Clear()
        J = 0
        While J <= 1
            get_ListBoxSlot1().Items.Add(BorderLabels(_histogram.BorderOrderHort(J)))

            J = J + 1
        End While

        'Intialize list box selection
        get_ListBoxSlot1().SelectedIndex = I
    End Sub

    ''' <summary>
    ''' _tLabIndexes is one-based and maps a list row plus one to a legend entry, from 1 to 5. The
    ''' selected entry is read before the list is cleared so the same series can be reselected. With
    ''' no row selected, SelectedIndex is -1 and slot 0 is read.
    ''' </summary>
    Private Sub RebuildSeriesList()
        Dim Shown As Boolean
        Dim Selected As Integer
        Dim J As Integer
        Dim I As Integer
        Dim Found As Integer

        Selected = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)

        'Reload line list
        GetCheckedListBox1().Items.Clear()

        J = 0
        GetPanel22().Enabled = False
        GetPanel11().Enabled = False

        ' Only series that draw something are listed, with the check box mirroring the legend
        ' entry's Show flag (nonzero means shown).
        If _histogram.HP.Histo.ActiveLine <> 0 Or _histogram.HP.Histo.ActiveFill <> 0 Then
            J = J + 1
            _tLabIndexes(J) = 1
            If _histogram.Legend.TLab(_tLabIndexes(J)).Show = 0 Then
                Shown = False
            Else
                Shown = True
            End If
            GetCheckedListBox1().Items.Add(StringTable5.GetResourceId(12035), Shown)
        End If

        If _histogram.DTraceLine.ActiveLine <> 0 Or _histogram.DTraceLine.ActiveFill <> 0 Then
            J = J + 1
            _tLabIndexes(J) = 2
            If _histogram.Legend.TLab(_tLabIndexes(J)).Show = 0 Then
                Shown = False
            Else
                Shown = True
            End If
            GetCheckedListBox1().Items.Add(StringTable5.GetResourceId(11367), Shown)
        End If

        If _histogram.FreqPoly.ActiveLine <> 0 Or _histogram.FreqPoly.ActiveFill <> 0 Then
            J = J + 1
            _tLabIndexes(J) = 3
            If _histogram.Legend.TLab(_tLabIndexes(J)).Show = 0 Then
                Shown = False
            Else
                Shown = True
            End If
            GetCheckedListBox1().Items.Add(StringTable5.GetResourceId(45457), Shown)
        End If

        If _histogram.Normal.ActiveLine <> 0 Or _histogram.Normal.ActiveFill <> 0 Then
            J = J + 1
            _tLabIndexes(J) = 4
            If _histogram.Legend.TLab(_tLabIndexes(J)).Show = 0 Then
                Shown = False
            Else
                Shown = True
            End If
            GetCheckedListBox1().Items.Add(StringTable5.GetResourceId(45492), Shown)
        End If

        ' The mean line counts only its line, as it has no fill setting here.
        If _histogram.MeanLineHort.ActiveLine <> 0 Then
            J = J + 1
            _tLabIndexes(J) = 5
            If _histogram.Legend.TLab(_tLabIndexes(J)).Show = 0 Then
                Shown = False
            Else
                Shown = True
            End If
            GetCheckedListBox1().Items.Add(StringTable5.GetResourceId(70503), Shown)
        End If

        ' For example, if only the histogram and the normal curve are active, the rows map to
        ' entries 1 and 4. A previous selection of 4 then lands on row 1, and a selection not
        ' listed falls back to row 0.
        If J > 0 Then
            Found = 0
            For I = 1 To J
                If _tLabIndexes(I) = Selected Then
                    GetCheckedListBox1().SelectedIndex = I - 1
                    Found = 1
                    Exit For
                End If
            Next

            If Found = 0 Then
                GetCheckedListBox1().SelectedIndex = 0
            End If

            ' A render starts only when at least one series is listed. An empty list also leaves
            ' the selection unset.
            StartBackgroundWork()
        End If
    End Sub

    Private Sub DisableOutputPanel()
        GetPanel33().Enabled = False
    End Sub

    Private Sub StartBackgroundWork()
        ' Before the form is ready, requests are dropped rather than queued.
        If _isReady = False Then Return

        If WorkerState = 0 Then
            WorkerState = 1

            ' The scatter plot is rebuilt from the expression only for this graphics mode and only
            ' after the expression changed. The flag is then cleared so later redraws reuse the
            ' result.
            If ChartData.SPL.GraphicsInitType = 1 Then
                If ExpressionChanged = 1 Then
                    HistogramLayout.PopulateScatterPlot(_histogram.Ex, ChartData)
                    ExpressionChanged = 0
                End If
            End If

            ' This render reads the current state, so any queued request is cleared.
            RunPhase = 0
            Dim Worker As BackgroundWorker = GetWorker()
            ' The drawing puts the comments' texts back as it found them when it ends, so it gets its
            ' own copy of them, or what was typed while it drew would be undone.
            Dim Drawn As HistogramLayout.HistogramType = _histogram
            Drawn.Labs.Comments = _histogram.Labs.Comments?.Clone()
            Worker.RunWorkerAsync(New Object() {Drawn, ChartData})
        Else
            ' A render is already running, so this request only marks one follow-up render for the
            ' completion handler to start.
            RunPhase = 1
        End If
    End Sub
#End Region
End Class
End Namespace
