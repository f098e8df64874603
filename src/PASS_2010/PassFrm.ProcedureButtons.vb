' Builds a panel of procedure buttons styled after a template button and opens the procedure a
' button or its menu names, found by its index in the region record table. Shared fields pass
' state between handlers: mouse-down stores the pressed button and its text, which the menu-click
' and validating handlers read later. A focus flag set during validation is cleared when a menu
' drop-down closes. A separate routine fills a category node with record ids ordered by record
' name.
Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits NodeText into record ids with a separator taken from the string table. The parts are
    ''' used from index 1 to n, so slot 0 of each array sized n is left unused.
    ''' </summary>
    Private Sub FillProcedureData(ByRef TocaoNode As Charting.ProcessStates.CategoryRecord, ByVal NewCaption As String, ByVal NewTag As Integer, ByVal NewPID As Integer, ByVal NewTOCID As Integer, ByVal NodeText As String)
        Dim TOCparts() As String

        With TocaoNode
            .Caption = NewCaption
            .TagValue = NewTag
            .ProcId = NewPID
            .TocId = NewTOCID
        End With

        Dim arrayindexes() As Integer
        Dim n As Integer = Charting.TextUtilities.SplitByAnyChar(NodeText, Charting.StringTable5.GetResourceId(55867), TOCparts)
        ' _itemNames is a form field, replaced on every call; it holds the record names that are
        ' sorted below.
        _itemNames = New String(n) {}
        arrayindexes = New Integer(n) {}

        For i = 1 To n
            _itemNames(i) = Charting.AppGlobals.RegionRecords(CInt(TOCparts(i))).Name
        Next
        ' ArgSortMixedStrings fills arrayindexes from the names. The loop below then uses those
        ' indexes to choose which original part lands in each ShortPrompts slot.
        Charting.SortRoutines.ArgSortMixedStrings(0, n, _itemNames, arrayindexes)

        TocaoNode.ShortPrompts = New Integer(n) {}
        For i = 1 To n
            TocaoNode.ShortPrompts(i) = CInt(TOCparts(arrayindexes(i)))
        Next

    End Sub

    Public Sub ShowAllProcs()
        FillListBoxfromNode(32)
    End Sub

    Private Sub WireMenuClicks()
        AddHandler ViewMenu.Click, AddressOf OnMenuItemClick
        AddHandler ExportMenu.Click, AddressOf OnMenuItemClick
        AddHandler DoeGroup.Click, AddressOf OnMenuItemClick
    End Sub

    Private Sub OnButtonValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'So focus will go back to the right button, since this menu will not do it automatically
        If _lastButtonClicked.Focused Then Exit Sub
        Dim bRetVal As Boolean = _lastButtonClicked.Focus
        ' OnMenuDropDownClosed acts only while this flag is set: it moves focus to ContentPanel
        ' and then clears the flag.
        _focusSuppressed = True
    End Sub

    Private Sub OnMenuDropDownClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        'Rev 6.0.9.50; Closeing event will be called on outer menu, but apparently not on
        'inner so that needs to go back here
        If Not _focusSuppressed Then Exit Sub
        Dim bRetVal As Boolean = ContentPanel.Focus
        _focusSuppressed = False
    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name. _currentProcName was set on mouse-down, so each item acts
    ''' on the text of the button pressed last.
    ''' </summary>
    Private Sub OnMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, System.Windows.Forms.ToolStripMenuItem).Name
            Case ViewMenu.Name : SelectProcedure(CStr(_currentProcName))
            Case ExportMenu.Name : UpdateRecentList(CStr(_currentProcName))
            Case DoeGroup.Name : OpenProcedure(CStr(_currentProcName))
        End Select

    End Sub

    Private Sub FocusPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bRetVal As Boolean = ContentPanel.Focus
    End Sub

    Private Sub OnProcButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Re-entry guard: a click that arrives while SelectProcedure is still running is ignored.
        If _clickInProgress Then Exit Sub
        _clickInProgress = True
        Dim bRetVal As Boolean = ContentPanel.Focus

        _currentProcName = CType(sender, System.Windows.Forms.Button).Text
        CType(Me, PassFrm).SelectProcedure(CType(sender, System.Windows.Forms.Button).Text)

        _clickInProgress = False
    End Sub

    Private Sub OnProcButtonMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _currentProcName = CType(sender, System.Windows.Forms.Button).Text
        ' The cast needs a ButtonOrange sender; AddProcButton attaches this handler only to
        ' ButtonOrange buttons.
        _lastButtonClicked = CType(sender, Global.Controls.ButtonOrange)
    End Sub

    ''' <summary>
    ''' Appearance and context menu are copied from SelectedButton, and ipos is kept in Tag. Two
    ''' MouseDown handlers are attached: one records state here, the other is the shared
    ''' ButtonMouseDown.
    ''' </summary>
    Private Sub AddProcButton(ByVal bt As String, ByVal ipos As Integer)
        'Add new button to Pane1
        Dim lbtn As New Global.Controls.ButtonOrange
        With lbtn
            .Visible = True
            .Text = bt
            .Tag = ipos
            .Font = SelectedButton.Font
            .FlatStyle = CType(SelectedButton, System.Windows.Forms.Button).FlatStyle
            .BackColor = CType(SelectedButton, System.Windows.Forms.Button).BackColor
            .BackgroundImageLayout = CType(SelectedButton, System.Windows.Forms.Button).BackgroundImageLayout
            .FlatAppearance.BorderSize = CType(SelectedButton, System.Windows.Forms.Button).FlatAppearance.BorderSize
            .FlatAppearance.BorderColor = CType(SelectedButton, System.Windows.Forms.Button).FlatAppearance.BorderColor
            .ContextMenuStrip = CType(SelectedButton, System.Windows.Forms.Button).ContextMenuStrip

            'added with 7.1.0.1
            ApplyButtonStyle(lbtn, _buttonBinder)

            ContentPanel.Controls.Add(lbtn)
            AddHandler .Click, AddressOf OnProcButtonClick
            AddHandler .MouseDown, AddressOf OnProcButtonMouseDown
            AddHandler .MouseDown, AddressOf ButtonMouseDown
            AddHandler .MouseMove, AddressOf ButtonMouseMove
            AddHandler .MouseLeave, AddressOf ButtonMouseLeave
            AddHandler .LostFocus, AddressOf ButtonFocusLost
        End With

        ' The tooltip text depends on whether Label19 contains a given string-table text.
        If InStr(Label19.Text, Charting.StringTable5.GetResourceId(143090)) <> 0 Then
            Charting.ToolTipStyler.SetTipTextSafely(ToolTipNC, lbtn, Charting.StringTable5.GetResourceId(161756)) 'added with 7.2.0.4
            ToolTipNC = ToolTipNC
        Else
            Charting.ToolTipStyler.SetTipTextSafely(ToolTipNC, lbtn, Charting.StringTable5.GetResourceId(161946)) 'added with 7.2.0.4
            ToolTipNC = ToolTipNC
        End If

        'added with 6.0.5.0 to store the cat list
        ReDim Preserve ButtonCats(ButtonCats.Length)
        ' ReDim Preserve grew the array by one, so ButtonCats gains one entry per button, in
        ' creation order. ButtonCats must already exist, since reading Length on Nothing throws.
        ButtonCats(ButtonCats.Length - 1) = ipos
    End Sub

    Private Sub ClearProcButtons()
        ' added 12/13/05
        With ContentPanel.Controls
            .Clear()
        End With
        ButtonNine.Visible = False
    End Sub

    Friend Sub SelectProcedure(ByVal sSearchText As String)
        Dim ipos As Integer

        ' Linear search where the first matching name wins. If nothing matches, ipos stays 0 and
        ' the range check below skips all action.
        For i = 1 To Charting.AppGlobals.MaxRecords
            If sSearchText = Charting.AppGlobals.RegionRecords(i).Name Then
                ipos = i
                Exit For
            End If
        Next

        If ipos <= Charting.AppGlobals.MaxRecords And ipos > 0 Then
            ' Indexes 62 and 73 open dedicated windows; any other valid index goes to
            ' OpenSelectedForm.
            Select Case ipos
                Case 62 : My.Forms.ProcedureWindow.ShowWindow()
                Case 73 : Charting.StatTransferBridge.ShowMainForm()
                Case Else : Charting.PanelModule.OpenSelectedForm(ipos)
            End Select
        End If
    End Sub

    Private Sub OpenProcedure(ByVal LastButtonText As String)
        Dim ipos As Integer
        ' Uses the same name-to-index lookup as SelectProcedure, then hands the index to
        ' ShellHelper.OpenPath with an empty second argument.
        For i = 1 To Charting.AppGlobals.MaxRecords
            If LastButtonText = Charting.AppGlobals.RegionRecords(i).Name Then
                ipos = i
                Exit For
            End If
        Next

        If ipos <= Charting.AppGlobals.MaxRecords And ipos > 0 Then
            Charting.ShellHelper.OpenPath(ipos, "")
        End If
    End Sub
End Class
End Namespace
