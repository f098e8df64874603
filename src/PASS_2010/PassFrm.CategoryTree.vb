' Builds a category tree on the main form and turns the chosen node into one button per region
' record. BuildTreeNodes adds numbered top-level nodes whose Tag holds a node number. A mouse pick
' sends that tag, as a string, through HandleNodeSelection, which either loads a category or calls
' FillListBoxfromNode. FillListBoxfromNode maps the number to a title and a list of record
' indexes, looks up each record's name, sorts the names unless the node is 30 or 31, and creates
' the buttons. The field _configPath is shared: HandleNodeSelection writes and rereads it around
' Application.DoEvents, and a non-empty fill overwrites it with the node number.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

    ' ###########################################################################################################################
    ' Name: SetPanelMode
    ' Inputs: whatButton (Boolean)
    ' Returns: N/A
    ' Description: switches between the header panel and the procedure panel and updates the menu text and tooltip
    ' ###########################################################################################################################
    Private Sub SetPanelMode(ByVal whatButton As Boolean)

        ' True selects compact mode (HeaderPanel shown, PanelNC7 hidden, _isCompact set), and only
        ' this branch applies the panel background.
        If whatButton Then
            PanelNC7.Visible = False
            HeaderPanel.Visible = True
            _isCompact = True
            ' Each mode takes its menu caption from a different string-table entry, and the
            ' tooltip below copies whichever one was set.
            MenuItem01.Text = StringTable5.GetResourceId(93049)
            ScreenLayoutHelper.ApplyPanelBackground(HeaderPanel)
        Else
            HeaderPanel.Visible = False
            PanelNC7.Visible = True
            _isCompact = False
            MenuItem01.Text = StringTable5.GetResourceId(137467)
        End If

        ' Runs after either branch, so the button's tooltip always matches the menu text just
        ' chosen.
        ToolTipStyler.SetTipTextSafely(ToolTipNC, Button01, MenuItem01.Text)
    End Sub

    ' ###########################################################################################################################
    ' Name: BuildTreeNodes
    ' Inputs: none
    ' Returns: N/A
    ' Description: Adds each category node to the tree and builds its sub-nodes
    ' ###########################################################################################################################
    Private Sub BuildTreeNodes()
        Dim mnt_selectedNode As TreeNode

        ' Tree order follows these calls, not the numbers, so 15 sits between 4 and 5. Each number
        ' reaches FillListBoxfromNode's Select Case unchanged, so a new category needs a case
        ' there too. Nodes 0 and 30 to 32 are never added here.
        AddTreeNode(1, StringTable5.GetResourceId(143252), mnt_selectedNode)
        ' The node handed back ByRef by AddTreeNode goes straight into the two-argument overload
        ' with the same number, so each pair of calls must stay in this order.
        BuildTreeNodes(1, mnt_selectedNode)
        AddTreeNode(2, StringTable5.GetResourceId(143289), mnt_selectedNode)
        BuildTreeNodes(2, mnt_selectedNode)
        AddTreeNode(3, StringTable5.GetResourceId(143330), mnt_selectedNode)
        BuildTreeNodes(3, mnt_selectedNode)
        AddTreeNode(4, StringTable5.GetResourceId(143353), mnt_selectedNode)
        BuildTreeNodes(4, mnt_selectedNode)
        AddTreeNode(15, StringTable5.GetResourceId(143396), mnt_selectedNode)
        BuildTreeNodes(15, mnt_selectedNode)
        AddTreeNode(5, StringTable5.GetResourceId(143441), mnt_selectedNode)
        BuildTreeNodes(5, mnt_selectedNode)
        AddTreeNode(6, StringTable5.GetResourceId(143464), mnt_selectedNode)
        BuildTreeNodes(6, mnt_selectedNode)
        AddTreeNode(7, StringTable5.GetResourceId(80402), mnt_selectedNode)
        BuildTreeNodes(7, mnt_selectedNode)
        AddTreeNode(8, StringTable5.GetResourceId(143497), mnt_selectedNode)
        BuildTreeNodes(8, mnt_selectedNode)
        AddTreeNode(9, StringTable5.GetResourceId(143518), mnt_selectedNode)
        BuildTreeNodes(9, mnt_selectedNode)
        AddTreeNode(10, StringTable5.GetResourceId(143549), mnt_selectedNode)
        BuildTreeNodes(10, mnt_selectedNode)
        AddTreeNode(11, StringTable5.GetResourceId(143576), mnt_selectedNode)
        BuildTreeNodes(11, mnt_selectedNode)
        AddTreeNode(12, StringTable5.GetResourceId(81190), mnt_selectedNode)
        BuildTreeNodes(12, mnt_selectedNode)
        AddTreeNode(13, StringTable5.GetResourceId(143595), mnt_selectedNode)
        BuildTreeNodes(13, mnt_selectedNode)
        AddTreeNode(14, StringTable5.GetResourceId(143626), mnt_selectedNode)
        BuildTreeNodes(14, mnt_selectedNode)
        AddTreeNode(16, StringTable5.GetResourceId(143647), mnt_selectedNode)
        BuildTreeNodes(16, mnt_selectedNode)
        AddTreeNode(17, StringTable5.GetResourceId(143668), mnt_selectedNode)
        BuildTreeNodes(17, mnt_selectedNode)
        AddTreeNode(18, StringTable5.GetResourceId(143685), mnt_selectedNode)
        BuildTreeNodes(18, mnt_selectedNode)
        AddTreeNode(19, StringTable5.GetResourceId(143696), mnt_selectedNode)
        BuildTreeNodes(19, mnt_selectedNode)
    End Sub

    ' ###########################################################################################################################
    ' Name: AddTreeNode
    ' Inputs: node number (Integer), Text (String), ref TreeNode
    ' Returns: N/A
    ' Description: Adds a category node to the tree and hands it back
    ' ###########################################################################################################################
    Private Sub AddTreeNode(ByVal NodeNum As Integer, ByVal ProperNodeText As String, ByRef mnt_selectedNode As System.Windows.Forms.TreeNode)
        Dim NewNode As New TreeNode

        NewNode.Text = ProperNodeText
        ' Name is the key for the tree's key-based lookups, so two categories with the same text
        ' would share a key.
        NewNode.Name = ProperNodeText
        ' This Integer tag is what OnTreeNodeSelected turns into a string and HandleNodeSelection
        ' parses back into a node number.
        NewNode.Tag = NodeNum
        Tree.Nodes.Add(NewNode)
        mnt_selectedNode = NewNode
    End Sub

    ' ###########################################################################################################################
    ' Name: OnTreeNodeSelected
    ' Inputs: Treeview Object(sender), Treeview Args (TreeViewEventArgs)
    ' Returns: N/A
    ' Description: Handles a node picked with the mouse
    ' ###########################################################################################################################
    Private Sub OnTreeNodeSelected(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.TreeViewEventArgs)

        ' Only mouse picks are handled. Keyboard moves and selections made in code raise this
        ' event with another action and load nothing.
        Select Case e.Action
            Case TreeViewAction.ByMouse
                ' The tag goes over as a string because HandleNodeSelection also accepts category
                ' tags that carry a text prefix.
                HandleNodeSelection(CStr(e.Node.Tag))
        End Select
    End Sub

    ' ###########################################################################################################################
    ' Name: FillListBoxFromNode
    ' Inputs: Nodenum (integer)
    ' Returns: N/A
    ' Description: Fills the procedure buttons for the selected category node
    ' ###########################################################################################################################
    Public Sub FillListBoxfromNode(ByVal NodeNum As Integer)
        Dim SelArray() As String
        Dim ButtonTitle As String
        Dim ButtonList As String

        Cursor.Current = Cursors.WaitCursor

        'first clear out controls
        ClearProcButtons()

        'Initialize to a single
        ReDim ButtonCats(0)

        ' Each case sets a title and a list of record indexes that is split below. A number with
        ' no case, including 20 to 29, leaves ButtonList as Nothing, which Visual Basic compares
        ' equal to "", so only the empty-list label is shown.
        Select Case NodeNum
            Case 0
                ' Node 0 uses whatever title and filter were last stored in these fields. If the
                ' filter is empty, the empty-list branch runs.
                ButtonTitle = _firstNodeTitle
                ButtonList = _firstNodeFilter
            Case 1
                ButtonTitle = StringTable5.GetResourceId(143715)
                ButtonList = StringTable5.GetResourceId(143782)
            Case 2
                ButtonTitle = StringTable5.GetResourceId(143885)
                ButtonList = StringTable5.GetResourceId(143956)
            Case 3
                ButtonTitle = StringTable5.GetResourceId(144073)
                ButtonList = StringTable5.GetResourceId(144126)
            Case 4
                ButtonTitle = StringTable5.GetResourceId(144177)
                ButtonList = StringTable5.GetResourceId(144250)
            Case 15
                ButtonTitle = StringTable5.GetResourceId(146676)
                ButtonList = StringTable5.GetResourceId(146763)
            Case 5
                ButtonTitle = StringTable5.GetResourceId(144309)
                ButtonList = StringTable5.GetResourceId(144362)
            Case 6
                ButtonTitle = StringTable5.GetResourceId(144530)
                ButtonList = StringTable5.GetResourceId(144593)
            Case 7
                ButtonTitle = StringTable5.GetResourceId(144731)
                ButtonList = StringTable5.GetResourceId(144772)
                ' Node 7's list is three string-table entries joined end to end, so each piece
                ' must supply its own separators at the joins.
                ButtonList &= StringTable5.GetResourceId(144948)
                ButtonList &= StringTable5.GetResourceId(145148)
            Case 8
                ButtonTitle = StringTable5.GetResourceId(145282)
                ButtonList = StringTable5.GetResourceId(145333)
            Case 9
                ButtonTitle = StringTable5.GetResourceId(145348)
                ButtonList = StringTable5.GetResourceId(145409)
            Case 10
                ButtonTitle = StringTable5.GetResourceId(145603)
                ButtonList = StringTable5.GetResourceId(145660)
            Case 11
                ButtonTitle = StringTable5.GetResourceId(145790)
                ButtonList = StringTable5.GetResourceId(145839)
            Case 12
                ButtonTitle = StringTable5.GetResourceId(145846)
                ButtonList = StringTable5.GetResourceId(145899)
                ButtonList &= StringTable5.GetResourceId(146059)
                ButtonList &= StringTable5.GetResourceId(146309)
                ButtonList &= StringTable5.GetResourceId(146366)
                ButtonList &= StringTable5.GetResourceId(146463)
            Case 13
                ButtonTitle = StringTable5.GetResourceId(146508)
                ButtonList = StringTable5.GetResourceId(146569)
            Case 14
                ButtonTitle = StringTable5.GetResourceId(146580)
                ButtonList = StringTable5.GetResourceId(146631)
            Case 16
                ButtonTitle = StringTable5.GetResourceId(146802)
                ButtonList = StringTable5.GetResourceId(146853)
            Case 17
                ButtonTitle = StringTable5.GetResourceId(147063)
                ButtonList = StringTable5.GetResourceId(147110)
            Case 18
                ButtonTitle = StringTable5.GetResourceId(147215)
                ButtonList = StringTable5.GetResourceId(147234)
            Case 19
                ButtonTitle = StringTable5.GetResourceId(147285)
                ButtonList = StringTable5.GetResourceId(147334)
            Case 30
                ButtonTitle = StringTable5.GetResourceId(143090)
                ' BuildSummaryText fills ButtonList by reference. Its order, like BuildTitleText's
                ' for node 31, is kept unsorted below, while node 32's list is sorted.
                BuildSummaryText(ButtonList)
            Case 31
                ButtonTitle = StringTable5.GetResourceId(147397)
                BuildTitleText(ButtonList)
            Case 32
                ButtonTitle = StringTable5.GetResourceId(147432)
                BuildIndexList(ButtonList)
            Case 20 To 29
        End Select

        If ButtonList <> "" Then
            Dim AddDB As Integer
            Dim SortIndex() As Integer
            ' SplitByAnyChar returns the count and fills SelArray. The loops below read SelArray
            ' from 1 to that count, so index 0 is never used.
            Dim ButtonQty As Integer = TextUtilities.SplitByAnyChar(ButtonList, StringTable5.GetResourceId(55867), SelArray)

            Label19.Text = ButtonTitle & StringTable5.GetResourceId(147461) & CStr(ButtonQty) & StringTable5.GetResourceId(55617)
            ' Refresh repaints the label at once, because the UI thread stays busy creating
            ' buttons until the method returns.
            Label19.Refresh()

            ' Both arrays are sized so that indexes 1 to ButtonQty line up with SelArray, and slot
            ' 0 stays empty.
            ReDim _itemNames(ButtonQty)
            ReDim SortIndex(ButtonQty)

            'Collect the captions
            For AddDB = 1 To ButtonQty
                ' Each list entry must parse as an integer index into AppGlobals.RegionRecords, or
                ' CInt throws.
                _itemNames(AddDB) = AppGlobals.RegionRecords(CInt(SelArray(AddDB))).Name
            Next

            ' Nodes 30 and 31 keep the order their builders produced: with three items, SortIndex
            ' becomes 1, 2, 3. Other nodes take the order that ArgSortMixedStrings writes into
            ' SortIndex from the names.
            Select Case NodeNum
                Case 30, 31
                    For AddDB = 1 To ButtonQty
                        SortIndex(AddDB) = AddDB
                    Next
                Case Else
                    'Sort the ORIGINAL array
                    Dim TempSN As Integer = 0
                    SortRoutines.ArgSortMixedStrings(TempSN, ButtonQty, _itemNames, SortIndex)
            End Select

            'Now add the buttons in the SORTED order
            For AddDB = 1 To ButtonQty
                ' SortIndex holds positions in SelArray, not record indexes. If SortIndex(1) is 3,
                ' the first button is for the record named by SelArray(3).
                AddProcButton(AppGlobals.RegionRecords(CInt(SelArray(SortIndex(AddDB)))).Name, CInt(SelArray(SortIndex(AddDB))))
            Next

            ' Only a non-empty fill records the node number here. An empty one leaves the tag that
            ' HandleNodeSelection stored.
            _configPath = CStr(NodeNum)
        Else
            ' An empty or unset list shows only the title and a suffix, and the buttons stay
            ' cleared.
            Label19.Text = ButtonTitle & StringTable5.GetResourceId(147466)
            Label19.Refresh()
        End If

        ' Node 30 gets a different export caption and no image. Every other node, empty or not,
        ' gets the default caption and the favorites image.
        If NodeNum = 30 Then
            ExportMenu.Text = StringTable5.GetResourceId(147475)
            ExportMenu.Image = Nothing
        Else
            ExportMenu.Text = StringTable5.GetResourceId(143187)
            ExportMenu.Image = ImageResources.Procs_Favorites_Add_Narrow
        End If
    End Sub

    ' ###########################################################################################################################
    ' Name: HandleNodeSelection
    ' Inputs: (String) node tag of the selected node
    ' Returns: N/A
    ' Description: Loads a category or fills the procedure buttons for a node
    ' ###########################################################################################################################
    Private Sub HandleNodeSelection(ByVal SelectedFormID As String)
        'Set the cursor and suspend the content panel
        Cursor.Current = Cursors.WaitCursor
        ' Layout stays suspended through the whole fill, so the added buttons are arranged in one
        ' pass at ResumeLayout.
        ContentPanel.SuspendLayout()
        _configPath = SelectedFormID
        ' Pending messages are processed here so the wait cursor shows before the long fill
        ' starts. A node chosen meanwhile is filled there, and again here, so the last choice stays.
        Application.DoEvents()

        SelectedFormID = _configPath

        ' A tag that starts with the three-character prefix from the string table names a
        ' category. Its number follows the tag's space. Any other tag must parse as a node number,
        ' or CInt throws.
        If Microsoft.VisualBasic.Left(SelectedFormID, 3) = StringTable5.GetResourceId(147550) Then
            ' Mid starts just after the first space, so a tag made of the prefix, a space and 12
            ' yields "12". With no space, InStr returns 0, Mid starts at 1, and CInt fails on the
            ' whole tag.
            SelectedFormID = Mid(SelectedFormID, InStr(SelectedFormID, " ") + 1)
            LoadCategory(CInt(SelectedFormID))
        Else  '(It must be a node)
            FillListBoxfromNode(CInt(SelectedFormID))
        End If

        ContentPanel.ResumeLayout()

        'Set the Cursor back to default
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
