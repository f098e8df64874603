' Lets the user pick and order favourite region records, held in AppGlobals.IndexC, where element
' 0 is the count and elements 1 to that count are indexes into AppGlobals.RegionRecords. On load
' it shows the current favourites in stored order beside a sorted list of every named record. The
' buttons edit only the list box; OK rebuilds IndexC from its names and re-runs
' PanelLayout.InitializeLayout, while Cancel just closes.
Imports Charting

Namespace PASS_2010
Public NotInheritable Class FavoritesFrm
    Public ProcNum() As Integer

    Private Sub FavoritesFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        AddtoFavsBtn.Image = ScreenLayoutHelper.ResizeImage(AddtoFavsBtn.Image, 1.0, True)
        With SplitContainer1
            .Panel1MinSize = ScreenLayoutHelper.ScaleY(.Panel1MinSize)
            .SplitterDistance = ScreenLayoutHelper.ScaleY(.SplitterDistance)
        End With

        ' Slot 0 of IndexC is the count, so both loops start at 1; e.g. IndexC = {2, 7, 3} lists
        ' record 7, then record 3.
        Dim specOff As Integer = 1
        Dim lastproc As Integer = AppGlobals.IndexC(0)
        For i = specOff To lastproc
            FavoritesListBox.Items.Add(AppGlobals.RegionRecords(AppGlobals.IndexC(i)).name)
        Next

        ' Only slots with a name are offered, and sorting reorders this box alone, never the
        ' favourites.
        For i = specOff To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(i).name IsNot Nothing Then
                ProcedureListBox.Items.Add(AppGlobals.RegionRecords(i).name)
            End If
        Next
        ProcedureListBox.Sorted = True
    End Sub

    Private Sub MoveUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpButton.Click
        AppHelpers.MoveListItem(FavoritesListBox, FavoritesListBox.SelectedIndex, True)
    End Sub

    Private Sub MoveDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownButton.Click
        AppHelpers.MoveListItem(FavoritesListBox, FavoritesListBox.SelectedIndex, False)
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Dim selIndex As Integer = FavoritesListBox.SelectedIndex
        Select Case selIndex
            Case Is = -1
            Case Else
                ' The same position is reselected so the next item moves into it; removing index 2
                ' of 3 leaves 2 items and selects index 1, and an emptied list selects nothing.
                FavoritesListBox.Items.Remove(FavoritesListBox.Items(selIndex))
                Select Case FavoritesListBox.Items.Count
                    Case Is <= 0
                    Case Is > selIndex
                        FavoritesListBox.SelectedIndex = selIndex
                    Case Else
                        FavoritesListBox.SelectedIndex = FavoritesListBox.Items.Count - 1
                End Select
        End Select
    End Sub

    Private Sub FavoritesListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FavoritesListBox.SelectedIndexChanged
        MoveUpButton.Enabled = True
        MoveDownButton.Enabled = True
        ' An item at either end can't move further that way, so that button is disabled.
        If FavoritesListBox.SelectedIndex = 0 Then
            MoveUpButton.Enabled = False
        End If
        If FavoritesListBox.SelectedIndex = FavoritesListBox.Items.Count - 1 Then
            MoveDownButton.Enabled = False
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' The count goes in slot 0 and the array is resized to exactly count+1 elements before
        ' slots 1 onward are filled.
        AppGlobals.IndexC(0) = FavoritesListBox.Items.Count
        ReDim Preserve AppGlobals.IndexC(AppGlobals.IndexC(0))
        For i = 0 To FavoritesListBox.Items.Count - 1
            ' Names are matched back to record indexes; if two records share a name, the later
            ' match overwrites, so the highest index wins.
            For j = 1 To AppGlobals.MaxRecords
                If FavoritesListBox.Items(i) = AppGlobals.RegionRecords(j).name Then AppGlobals.IndexC(i + 1) = j
            Next
        Next

        PanelLayout.InitializeLayout()
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Friend Sub ShowFavoritesDialog()
        ' The form is disposed once the modal dialog closes, so each instance can be shown only
        ' once.
        Dim res As DialogResult = Me.ShowDialog
        Me.Dispose()
    End Sub

    Private Sub AddtoFavsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddtoFavsBtn.Click
        Dim proceedure As Boolean = False
        ' With nothing selected, or a name already listed, the favourites stay unchanged, so each
        ' name appears at most once.
        If ProcedureListBox.SelectedIndex = -1 Then Exit Sub
        For Each item As String In FavoritesListBox.Items
            If item = ProcedureListBox.SelectedItem Then
                proceedure = True
                Exit For
            End If
        Next
        If proceedure = True Then Exit Sub
        FavoritesListBox.Items.Add(ProcedureListBox.SelectedItem)
        ' The chosen favourite may have been the last one, whose Move Down was disabled.
        FavoritesListBox_SelectedIndexChanged(FavoritesListBox, EventArgs.Empty)
    End Sub
End Class
End Namespace
