' Builds and maintains a navigation tree over the document targets of a TX Text Control editor,
' and connects the tree, its context menu and the editor's events. TreeView_Init turns the
' targets, in document order, into top-level nodes and child nodes whose Tag holds each target's
' text position. The select handler and the menu's go-to move the caret to that position, and
' SelectNodeText turns a node into a whole-line text range for cut, copy and delete. Editor
' changes mark the file dirty and then either rebuild the tree or refresh the stored positions.
' Scroll handling, caret handling and large-document rebuilds are deferred through three timers;
' each timer restarts on every event, and its tick handler here does the work and disables it.
Imports TXTextControl
Imports System.Drawing.Printing
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Namespace PASS_2010
Partial Public Class OutputFrm
    Inherits Form

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Rebuilds the tree from scratch. p counts top-level nodes and indexes the shared nodegroup
    ''' array from 1, so every child attaches to the most recent top-level node. Targets that come
    ''' before any level-1 target go under a generated End node, which keeps collecting them until
    ''' the first level-1 target appears. The tree stays hidden during the rebuild while
    ''' VersionLabel and DoEvents show progress.
    ''' </summary>
    Public Sub TreeView_Init()
        Dim Node As TreeNode
        Dim ChildNode As TreeNode
        Dim Target As DocumentTarget
        Dim Findoptions1 As New FindOptions
        Dim TargetNumber As Integer
        Dim l As IEnumerator
        Dim Node2 As TreeNode
        Dim p As Integer
        Dim n As Integer

        VersionLabel.Text = "Organizing Input..."
        Application.DoEvents()

        NavigationTree.Visible = False
        NavigationTree.Nodes.Clear()
        p = 0
        n = textControl1.DocumentTargets.Count
        For Each Target In textControl1.DocumentTargets
            ' The second character of the target name picks the node level: a 1 makes a top-level
            ' input node, and any other character makes a child node. Val returns 0 for a
            ' non-digit or a name of one character, so such a target becomes a child.
            TargetNumber = Val(Mid(Target.TargetName, 2, 1))
            Select Case TargetNumber
                Case 1 ' Add Input Nodes
                    Node = New TreeNode
                    Node.Text = Target.Name
                    Node.Name = Target.TargetName 'Expects the frame name to be in the form I123, where 123 is the frame's Instance value
                    ' Tag stores the target's character position; the go-to, SelectNodeText and
                    ' OnDocumentChanged all read or refresh it.
                    Node.Tag = Target.Start
                    p = p + 1
                    ' ReDim Preserve grows nodegroup by one slot per top-level node and leaves
                    ' slot 0 unused. Slots past p left from an earlier, larger build are never
                    ' read here, because p restarts at 0.
                    ReDim Preserve nodegroup(p)
                    nodegroup(p) = Node
                    NavigationTree.Nodes.Add(Node)
                Case Else ' Add Children Nodes
                    If p > 0 Then
                        ChildNode = New TreeNode
                        ChildNode.Text = Target.Name
                        ChildNode.Name = Target.TargetName
                        ChildNode.Tag = Target.Start
                        nodegroup(p).Nodes.Add(ChildNode)
                    Else
                        'Add target END node
                        Node2 = New TreeNode
                        Node2.Text = "End"
                        ' The z prefix keeps the End node's name different from its target's name,
                        ' which the child below carries, so OnDocumentChanged never matches the
                        ' End node to a target.
                        Node2.Name = "z" & Target.TargetName 'Expects the frame name to be in the form I123, where 123 is the frame's Instance value
                        Node2.Tag = Target.Start
                        p = p + 1
                        ReDim Preserve nodegroup(p)
                        nodegroup(p) = Node2
                        NavigationTree.Nodes.Add(Node2)

                        ChildNode = New TreeNode
                        ChildNode.Text = Target.Name
                        ChildNode.Name = Target.TargetName
                        ChildNode.Tag = Target.Start
                        nodegroup(p).Nodes.Add(ChildNode)
                    End If

            End Select

        Next
        Call InputPositionEvents()
        ' InputPositionEvents runs first. This loop then expands only the first top-level node
        ' whose BackColor equals NodeBackColor, and expands none if no node has it.
        For Each Node In NavigationTree.Nodes
            If Node.BackColor = NodeBackColor Then
                Node.Expand()
                Exit For
            End If
        Next
        NavigationTree.Visible = True
        VersionLabel.Text = ""

    End Sub
    Private Sub CloseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ContextMenu.Close()
    End Sub
    ''' <summary>
    ''' A right-click selects the node under the pointer before the menu opens, so the menu handlers
    ''' act on that node; a click on empty space shows no menu. Labels follow the same name digit
    ''' TreeView_Init uses. An End node's name begins with z, so its second character is the first
    ''' character of its target's name.
    ''' </summary>
    Private Sub TreeView_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ContextMenu.Close()
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                Dim currentMouseOverNode As TreeNode = NavigationTree.GetNodeAt(e.X, e.Y)
                NavigationTree.SelectedNode = currentMouseOverNode
                ' Display a shortcut menu.
                If Not (currentMouseOverNode Is Nothing) Then
                    Select Case Val(Mid(currentMouseOverNode.Name, 2, 1))
                        Case 1 'is input node
                            NinthMenuItem.Text = "Cut this Input Field"
                            SeventhMenuItem.Text = "Copy this Input Field"
                            EighthMenuItem.Text = "Delete this Input Field"
                        Case Else ' is collection node
                            NinthMenuItem.Text = "Cut this Collection"
                            SeventhMenuItem.Text = "Copy this Collection"
                            EighthMenuItem.Text = "Delete this Collection"
                    End Select
                    ContextMenu.Show(sender, New Point(e.X, e.Y))
                End If
        End Select
    End Sub
    Private Sub TreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Call textControl1.Focus()
        ' Only mouse selections move the caret. Selections made from code, such as the one in
        ' TreeView_MouseUp, report another action and leave the caret alone.
        If e.Action = TreeViewAction.ByMouse Then
            textControl1.InputPosition = New InputPosition(CInt(e.Node.Tag))
            Application.DoEvents()
            If textControl1.Pages > 1 Then
                ' \ binds tighter than -, so the vertical offset is caret Y minus 400: a caret at
                ' Y 5000 scrolls to 4600, and the horizontal offset is fixed at -700. Single-page
                ' documents skip the scroll.
                textControl1.ScrollLocation = New Point(-700, textControl1.InputPosition.Location.Y - 800 \ 2)
                Application.DoEvents()
            End If
        End If
        Call textControl1.Focus()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' One handler serves all six menu items and tells them apart by Name, so those names must
    ''' differ. It relies on SelectedNode being set, which TreeView_MouseUp does before the menu
    ''' opens.
    ''' </summary>
    Private Sub OnContextMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clickedItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case clickedItem.Name
            Case SixthMenuItem.Name
                Call textControl1.Focus()
                textControl1.InputPosition = New InputPosition(CInt(NavigationTree.SelectedNode.Tag))
                Application.DoEvents()
                If textControl1.Pages > 1 Then
                    textControl1.ScrollLocation = New Point(-700, textControl1.InputPosition.Location.Y - 800 \ 2)
                    Application.DoEvents()
                End If
                Call textControl1.Focus()
                Application.DoEvents()

            Case NinthMenuItem.Name
                ' Cut, Copy and Delete all first select the node's range through SelectNodeText;
                ' for Delete, Clear then removes that selection.
                Call SelectNodeText()
                textControl1.Cut()
            Case SeventhMenuItem.Name
                Call SelectNodeText()
                textControl1.Copy()
            Case EighthMenuItem.Name
                Call SelectNodeText()
                textControl1.Clear()
            Case ZoomMenuItem.Name
                NavigationTree.ExpandAll()
            Case PrintMenuItem2.Name
                NavigationTree.CollapseAll()
        End Select
    End Sub
    Private Sub OnSplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        If _initialized Then
            With EleventhButton
                ' Each button stays visible only while its left edge is at least 5 pixels right of
                ' StatusLabel's right edge. Before _initialized is set, nothing changes.
                .Visible = If(.Left < StatusLabel.Right + 5, False, True)
            End With
            With TwelfthButton
                .Visible = If(.Left < StatusLabel.Right + 5, False, True)
            End With
            With ThirteenthButton
                .Visible = If(.Left < StatusLabel.Right + 5, False, True)
            End With
        End If
    End Sub

    Private Sub AttachMenuHandlers()

        ' Must run once before the menu is used. A second call would add duplicate handlers, and
        ' each menu action would then run twice.
        AddHandler SixthMenuItem.Click, AddressOf OnContextMenuItemClick
        AddHandler NinthMenuItem.Click, AddressOf OnContextMenuItemClick
        AddHandler SeventhMenuItem.Click, AddressOf OnContextMenuItemClick
        AddHandler EighthMenuItem.Click, AddressOf OnContextMenuItemClick
        AddHandler ZoomMenuItem.Click, AddressOf OnContextMenuItemClick
        AddHandler PrintMenuItem2.Click, AddressOf OnContextMenuItemClick

    End Sub
    ''' <summary>
    ''' Selects whole lines. The range starts at the beginning of the line holding the character
    ''' just before the node's position, and ends at the beginning of the line holding the character
    ''' just before the next node's position, or at the document's end for the last node. A
    ''' collection node ends at its next sibling or, when it is the last child, at the next
    ''' top-level node. Example: a target at 120 on a line beginning at 100, with the next target at
    ''' 300 on a line beginning at 280, gives Start1 100, j 280 and a length of 180.
    ''' </summary>
    Private Sub SelectNodeText()
        Dim PosI As Integer
        Dim Start1 As Integer
        Dim ii As Integer
        Dim j As Integer

        Start1 = 0
        Call textControl1.Focus()
        'Select section
        PosI = CInt(NavigationTree.SelectedNode.Tag)
        textControl1.InputPosition = New InputPosition(PosI - 1)

        ii = textControl1.InputPosition.Line
        If ii > 1 Then
            Do While textControl1.InputPosition.Line = ii
                ii = textControl1.InputPosition.Line
                textControl1.InputPosition = New InputPosition(textControl1.InputPosition.TextPosition - 1)
            Loop
            Start1 = textControl1.InputPosition.TextPosition + 1
        Else
            Start1 = 0
        End If

        ' A top-level node runs to the next one: an input field, or the End node that holds the sections before the first.
        Select Case If(NavigationTree.SelectedNode.Parent Is Nothing, 1, Val(Mid(NavigationTree.SelectedNode.Name, 2, 1)))
            Case 1 'If selected node is actual input field
                If NavigationTree.Nodes.Count - 1 = NavigationTree.SelectedNode.Index Then
                    ' Lines(Lines.Count) is taken as the last line, so its Start plus Length is
                    ' the document's end.
                    j = textControl1.Lines(textControl1.Lines.Count).Start + textControl1.Lines(textControl1.Lines.Count).Length
                Else

                    textControl1.InputPosition = New InputPosition(CInt(NavigationTree.Nodes(NavigationTree.SelectedNode.Index + 1).Tag) - 1)
                    ii = textControl1.InputPosition.Line
                    'Loop through the contents of the input field, until find the end of the line above the start of next field
                    Do While textControl1.InputPosition.Line = ii AndAlso ii > 1
                        ii = textControl1.InputPosition.Line
                        textControl1.InputPosition = New InputPosition(textControl1.InputPosition.TextPosition - 1)
                    Loop
                    j = If(ii > 1, textControl1.InputPosition.TextPosition + 1, 0)
                End If

            Case Else 'Is collection node
                If NavigationTree.SelectedNode.Parent.Nodes.Count - 1 = NavigationTree.SelectedNode.Index Then
                    If NavigationTree.Nodes.Count - 1 = NavigationTree.SelectedNode.Parent.Index Then
                        j = textControl1.Lines(textControl1.Lines.Count).Start + textControl1.Lines(textControl1.Lines.Count).Length
                    Else
                        textControl1.InputPosition = New InputPosition(CInt(NavigationTree.Nodes(NavigationTree.SelectedNode.Parent.Index + 1).Tag) - 1)
                        ii = textControl1.InputPosition.Line
                        'Loop through the contents of the input field, until find the end of the line above the start of next field
                        Do While textControl1.InputPosition.Line = ii AndAlso ii > 1
                            ii = textControl1.InputPosition.Line
                            textControl1.InputPosition = New InputPosition(textControl1.InputPosition.TextPosition - 1)
                        Loop
                        j = If(ii > 1, textControl1.InputPosition.TextPosition + 1, 0)
                    End If
                Else
                    textControl1.InputPosition = New InputPosition(CInt(NavigationTree.SelectedNode.Parent.Nodes(NavigationTree.SelectedNode.Index + 1).Tag) - 1)
                    ii = textControl1.InputPosition.Line
                    'Loop through the contents of the input field, until find the end of the line above the start of next field
                    Do While textControl1.InputPosition.Line = ii AndAlso ii > 1
                        ii = textControl1.InputPosition.Line
                        textControl1.InputPosition = New InputPosition(textControl1.InputPosition.TextPosition - 1)
                    Loop
                    j = If(ii > 1, textControl1.InputPosition.TextPosition + 1, 0)
                End If
        End Select

        textControl1.Select(Start1, j - Start1)
    End Sub
    ''' <summary>
    ''' Runs on every edit. The dirty flag and save state always update; the rest is skipped while
    ''' ProcNotRunning is False or the tree panel is collapsed.
    ''' </summary>
    Private Sub OnDocumentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textControl1.Changed

        _fileHandler.DocumentDirty = True
        Call UpdateSaveState()
        If Not ProcNotRunning Then Exit Sub

        Call VerticalScrollEvents()

        'If reportsplitcontainer is collapsed then do not check
        If MainSplitContainer.Panel1Collapsed Then Exit Sub

        TargetChangedFlag = CheckTargetChanged()

        If TargetChangedFlag Then

            ' Documents over 30 pages delay the rebuild. Stopping and re-enabling Timer restarts
            ' its 2-second wait on each change, so steady typing keeps putting the rebuild off
            ' until BackTimer_Tick finally rebuilds and disables Timer. Smaller documents rebuild
            ' at once.
            If textControl1.Pages > 30 Then
                Timer.Stop()
                Timer.Enabled = True
                Timer.Interval = 2000
                Exit Sub
            End If
            Call TreeView_Init()

        Else
            ' Text typed or replaced before a target moves it under the same name: each node takes its target's new
            ' place, and an End node its first child's, as TreeView_Init gives them, for the go-to, the highlight and
            ' the node's Cut, Copy and Delete.
            Dim k As Integer = 0
            ' Targets and nodes are walked together in order, and k advances only on a name match,
            ' so a node with no matching target at position k keeps its old Tag. Example: a top
            ' node and its two children matched against three targets in the same order move k
            ' from 0 to 3 and refresh all three Tags.
            Dim targets As List(Of DocumentTarget) = textControl1.DocumentTargets.Cast(Of DocumentTarget)().ToList()
            For Each node As TreeNode In NavigationTree.Nodes
                Dim own As Boolean = k < targets.Count AndAlso node.Name = targets(k).TargetName
                If own Then node.Tag = targets(k).Start : k += 1
                For Each child As TreeNode In node.Nodes
                    If k < targets.Count AndAlso child.Name = targets(k).TargetName Then child.Tag = targets(k).Start : k += 1
                Next
                If Not own AndAlso node.Nodes.Count > 0 Then node.Tag = node.Nodes(0).Tag
            Next
        End If

    End Sub
    ''' <summary>
    ''' Each caret move restarts ThirdTimer's 100 ms wait, so InputPositionEvents runs once, in
    ''' TimerScrollBar_Tick, after the caret stops moving; that tick then disables the timer.
    ''' </summary>
    Private Sub OnInputPositionTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles textControl1.InputPositionChanged
        ThirdTimer.Stop()
        ThirdTimer.Enabled = True
        ThirdTimer.Interval = 100
    End Sub
    Private Sub OnPageFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textControl1.PageFormatChanged
        ' Only records the change, and ignores it until _initialized is set.
        If _initialized Then PageFormatChanged = True
    End Sub


    Private Sub HandleFormResize(ByVal sender As Object, ByVal e As EventArgs) Handles textControl1.Resize
        If _initialized Then
            ' Zoom is recalculated only in the two fit modes, and not while the window is
            ' minimized.
            If Me.WindowState <> FormWindowState.Minimized Then
                If (PageFit = OutputFrm._PageFit.FitToWidth) Or (PageFit = OutputFrm._PageFit.FitToWindow) Then RecalculateZoom()
            End If
        End If
    End Sub

    Private Sub OnImageClick(ByVal sender As Object, ByVal e As TXTextControl.ImageEventArgs) Handles textControl1.ImageRightClicked
        ' Cursor.Position is in screen coordinates; PointToClient converts it to the form's client
        ' coordinates, which Show takes together with Me.
        ContextMenuEdit.Show(Me, Me.PointToClient(Cursor.Position))
    End Sub
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs) Handles textControl1.ImageDoubleClicked
        Call ExportPageImage()
    End Sub

    Private Sub OnDocumentLinkClick(ByVal sender As Object, ByVal e As TXTextControl.DocumentLinkEventArgs) Handles textControl1.DocumentLinkClicked
        e.DocumentLink.ScrollTo()

    End Sub

    Private Sub OnHypertextLinkClick(ByVal sender As Object, ByVal e As TXTextControl.HypertextLinkEventArgs) Handles textControl1.HypertextLinkClicked
        If e.HypertextLink.Target.StartsWith("http://") Then
            Dim p1 As System.Diagnostics.Process = System.Diagnostics.Process.Start(e.HypertextLink.Target)
        End If
    End Sub
    Private Sub OnVerticalScrollTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles textControl1.VScroll

        ' Each scroll restarts SecondTimer's 100 ms wait. Timer1_Tick then runs
        ' VerticalScrollEvents once and disables the timer.
        SecondTimer.Stop()
        SecondTimer.Enabled = True
        SecondTimer.Interval = 100
    End Sub
    Private Sub BackTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Completes the deferred rebuild that OnDocumentChanged starts for documents over 30
        ' pages.
        TreeView_Init()
        Timer.Enabled = False

    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        VerticalScrollEvents()

        SecondTimer.Enabled = False
    End Sub
    Private Sub TimerScrollBar_Tick(ByVal sender As Object, ByVal e As EventArgs)

        Call InputPositionEvents()

        ThirdTimer.Enabled = False
    End Sub

End Class
End Namespace
