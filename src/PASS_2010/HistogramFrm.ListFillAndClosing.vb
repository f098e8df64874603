' Fills two checked lists from the histogram: one with legend reference lines and one with
' comments, each row checked from the item's show or active flag. It also handles closing the form
' and redrawing after a resize. On close it hides the form and closes the metafile display form.
' It saves the layout and series count, cancels the background worker and deletes the metafile.
Imports Charting
Imports Charting.HistogramLayout

Imports System.Threading.Thread
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits Form

    '*******************************************************************
    '*** This routine fills the Legend Reference Line Combo box ********
    '*******************************************************************
    Private Sub FillLineList(ByVal d As Integer)

        ' Row r of the list (0-based) maps to legend label _verticalLabelIndexes(r + 1), because k
        ' is incremented before each store.
        GetCheckedListBox12().Items.Clear()
        Dim Show As Boolean

        Dim j, k As Integer
        k = 0

        ' The upper bound is NumVLab, so the map has slots 1 to NumVLab; Preserve keeps earlier
        ' entries while the bound changes.
        ReDim Preserve _verticalLabelIndexes(_histogram.Legend.NumVLab)

        'Fill with Regular Lines From Data
        For j = 1 To _histogram.NumLines
            If _histogram.Line(j).Active = 1 Then
                k = k + 1
                _verticalLabelIndexes(k) = j
                If _histogram.Legend.VLab(j).Show = 0 Then
                    Show = False
                Else : Show = True
                End If
                GetCheckedListBox12().Items.Add(StringTable5.GetResourceId(67146) + j.ToString(), Show)
            End If

        Next j

        'Fill with Other Deletable Reference Lines
        For j = _histogram.NumLines + 1 To _histogram.Legend.NumVLab

            k = k + 1
            _verticalLabelIndexes(k) = j
            If _histogram.Legend.VLab(j).Show = 0 Then
                Show = False
            Else : Show = True
            End If
            GetCheckedListBox12().Items.Add(_histogram.Legend.VLab(j).RefLineLabel, Show)

        Next j

        ' An empty list gets no selection, because k stays 0 when nothing was added.
        If k > 0 Then
            GetCheckedListBox12().SelectedIndex = SpecialFunctions.Maximum(SpecialFunctions.Minimum(d, k - 1), 0)
        End If


    End Sub
    Private Sub FillCommentList(ByVal d As Integer)

        GetCheckedList2().Items.Clear()

        Dim Active As Boolean

        Dim j As Integer


        For j = 1 To _histogram.Labs.NumComments

            If _histogram.Labs.Comments(j).Active = 0 Then Active = False Else Active = True
            GetCheckedList2().Items.Add(_histogram.Labs.Comments(j).Text, Active)

        Next

        ' If d is past the end, the selection goes to the last comment: with 3 comments and d = 7,
        ' row 2 is selected.
        d = SpecialFunctions.Minimum(d, _histogram.Labs.NumComments - 1)
        GetCheckedList2().SelectedIndex = d

    End Sub
    Private Sub OnIndexChanged(ByVal d As Integer)

    End Sub

    Private Sub HandleClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing

        Hide()

        ' Hiding first and pumping messages lets the screen repaint before the slower shutdown
        ' work runs.
        Application.DoEvents()

        ' Closing the display form can change SeriesCount, so it is restored; the value written to
        ' settings below is then this form's count.
        Dim SaveSeriesCount As Integer = AppGlobals.SeriesCount
        My.Forms.MetaDisplayFrm.Close()
        AppGlobals.SeriesCount = SaveSeriesCount

        ScreenLayoutHelper.SaveWindowState(Me, CStr(GetSplitContainer42().SplitterDistance))
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67169), CStr(AppGlobals.SeriesCount), True)
        IsMetaFileExport = True
        ' A running worker (state 1) is only asked to cancel, and the metafile is deleted only
        ' when no worker is active (state 0).
        If WorkerState = 1 Then GetWorker().CancelAsync()
        If FileUtilities.FileExists(ChartData.SPL.MetaFileName) <> 0 Then
            If WorkerState = 0 Then FileUtilities.DeleteFileIfExists(ChartData.SPL.MetaFileName)
        End If


    End Sub

#Region "HST Locals"

#End Region

    Private Sub HandleSplitterMoved(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim splitter As SplitContainer = GetMainSplitter()
        ' On every resize the splitter's collapse state is re-applied from the last stored
        ' distance, then the picture is redrawn.
        AppHelpers.SetSplitPanelCollapsed(_lastSplitterDistance, splitter)
        SetMainSplitter(splitter)
        PicBox_Display()
    End Sub

End Class
End Namespace
