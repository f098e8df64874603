Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Charting
Namespace PASS_2010
Partial Public Class PassFrm
	Inherits System.Windows.Forms.Form

    Private Sub AddTreeNode(ByVal CatNum As Integer, ByVal CatName As String, ByRef FirstNode As TreeNode, ByRef SecNode As TreeNode)
        Dim TempNode As New TreeNode
        ' Names starting with "Sec." go under the most recent top-level node kept in SecNode, so
        ' an earlier call without that prefix must have set SecNode.
        If VB.Left(CatName, 4) <> "Sec." Then
            With TempNode
                .Text = CatName
                .Name = CatName
                .Tag = "CATEGORY: " & CatNum.ToString
                .ImageIndex = 3
            End With
            Dim n As Integer = FirstNode.Nodes.Add(TempNode)
            'Flag that we need to start putting the categories (too) or the chapters on the second
            'treeview.  Assign the secnode as this node.
            SecNode = TempNode
        Else
            With TempNode
                ' Drops the four-character prefix, so "Sec.Means" becomes "Means".
                .Text = VB.Right(CatName, CatName.Length - 4) 'Remove the "Sec." on this part
                .Name = VB.Right(CatName, CatName.Length - 4)
                .Tag = "CATEGORY: " & CatNum.ToString
                .ImageIndex = 2
            End With
            Dim n As Integer = SecNode.Nodes.Add(TempNode)
        End If
    End Sub

    Private Sub LoadCategory(ByVal ShortCategoryIndex As Integer)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim ThisCategory As ProcessStates.CategoryRecord = _categories(ShortCategoryIndex)

        'remove all selections and ButtonCats() array
        Call ClearProcButtons()

        ' Resets ButtonCats to one element, discarding the previous category's entries.
        ReDim ButtonCats(0)

        'Display the User Message type
        DirectCast(Label19, Label).Text = ThisCategory.Caption & " - " & (ThisCategory.ShortPrompts.Length - 1) & " questions"

        Dim i As Integer

        ' Slot 0 of ShortPrompts is never used, so the question count above is Length - 1.
        For i = 1 To ThisCategory.ShortPrompts.Length - 1
            Call AddProcButton(AppGlobals.RegionRecords(ThisCategory.ShortPrompts(i)).Name, ThisCategory.ShortPrompts(i))
        Next

        ExportMenu.Text = ""

    End Sub

    Private Sub BuildIndexList(ByRef strMsg As String)
        Dim temp As Integer

        'Put together a list of the items that have text

        For temp = 1 To AppGlobals.MaxRecords
            ' Appends onto what strMsg already holds, one "index: " per record with text.
            If AppGlobals.RegionRecords(temp).Name <> "" Then
                strMsg = strMsg & temp & ": "
            End If

        Next
        strMsg = VB.Left(strMsg, Len(strMsg) - 2)
    End Sub

    Private Sub BuildSummaryText(ByRef strMsg As String)

        Dim i As Integer

        'Put together a message from the IndexC array

        If AppGlobals.IndexC(0) > 0 Then
            ' IndexC(0) holds the count and items sit in 1 to count, so {3,4,7,9} gives "4: 7: 9".
            strMsg = CStr(AppGlobals.IndexC(1))

            If AppGlobals.IndexC(0) > 1 Then
                For i = 2 To AppGlobals.IndexC(0)
                    strMsg = strMsg & ": " & CStr(AppGlobals.IndexC(i))
                Next

            End If
        End If
        ' Shown even when IndexC is empty, which leaves strMsg unchanged.
        DirectCast(ButtonNine, Control).Visible = True
    End Sub

    Private Sub BuildTitleText(ByRef strMsg As String)

        Dim i As Integer

        'Put together a message from the IndexD array

        If AppGlobals.IndexD(0) > 0 Then
            strMsg = CStr(AppGlobals.IndexD(1))

            If AppGlobals.IndexD(0) > 1 Then
                For i = 2 To AppGlobals.IndexD(0)
                    strMsg = strMsg & ": " & CStr(AppGlobals.IndexD(i))
                Next

            End If
        Else
            strMsg = ""
        End If
    End Sub

End Class
End Namespace
