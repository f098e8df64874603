' Handles the main form's menu, toolbar and header-button events. Most header buttons do no work
' of their own: OnNavButtonClick turns their clicks into PerformClick calls on menu items, so each
' action runs through one menu handler. State is shared through AppGlobals. RegionRecords supplies
' button images, and IndexC holds region indexes with its count in slot 0.
' PanelLayout.InitializeLayout rebuilds the layout whenever IndexC changes. Header buttons respond
' only after WireButtonEvents has attached OnNavButtonClick, and help items only after
' InitializeMenus has attached OnHelpMenuClick.
Imports Charting
Imports NCSS1

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits Form

    ''' <summary>
    ''' Copies size, alignment, colours and padding from a template button onto tb, choosing the
    ''' template by state. The image comes from the RegionRecords entry indexed by tb.Tag, so Tag
    ''' must hold an integer index. Basic uses the record's Image as is, Standard scales ImageLarge
    ''' by 0.5, and Advanced scales ImageLarge by 1.
    ''' </summary>
    Private Sub ApplyButtonStyle(ByRef tb As Button, ByVal manualSize As ButtonState)
        ' Each listed state replaces this new button. A state outside the three cases styles tb
        ' from this default button and leaves tb's image unchanged.
        Dim btn As New ButtonOrange

        Select Case manualSize
            Case ButtonState.Basic
                btn = Me.ButtonOrange1
                tb.Image = AppGlobals.RegionRecords(CInt(tb.Tag)).Image
            Case ButtonState.Standard
                btn = Me.ProcButtonMediumBase
                tb.Image = ScreenLayoutHelper.ResizeImage(AppGlobals.RegionRecords(CInt(tb.Tag)).ImageLarge, 0.5, True)
            Case ButtonState.Advanced
                btn = Me.SelectedButton
                tb.Image = ScreenLayoutHelper.ResizeImage(AppGlobals.RegionRecords(CInt(tb.Tag)).ImageLarge, 1, True)
        End Select

        With btn
            tb.Height = .Height
            tb.Width = .Width
            tb.TextAlign = .TextAlign
            tb.ForeColor = .ForeColor
            tb.Padding = New Padding(.Padding.Left, .Padding.Top, .Padding.Right, .Padding.Bottom)
            tb.ImageAlign = .ImageAlign
            tb.TextImageRelation = .TextImageRelation
        End With
    End Sub

    ''' <summary>
    ''' Searches records 1 to MaxRecords for the one whose Name matches strActiveInstance, then
    ''' removes or adds that index in IndexC. Which one happens depends on whether Label19's text
    ''' contains resource string 143090. Either change rebuilds the panel layout.
    ''' </summary>
    Private Sub UpdateRecentList(ByVal strActiveInstance As String)
        'If button is clicked on this instance, then dropdown list needs to be updated
        Dim j As Integer
        Dim k As Integer = AppGlobals.MaxRecords
        For i As Integer = 1 To k  'Identify this instance in the record list
            If strActiveInstance = AppGlobals.RegionRecords(i).Name Then
                j = i
                Exit For
            End If
        Next i

        ' When no record matches, j stays 0, so IndexC is left alone.
        If j <= AppGlobals.MaxRecords And j > 0 Then

            If InStr(Label19.Text, StringTable5.GetResourceId(143090)) <> 0 Then
                'Remove this instance from the list
                Dim l As Integer
                l = 0
                ' Removes j by shifting the entries that differ from j down to slots 1..l.
                ' Example: IndexC = {3, 5, 7, 9} with j = 7 gives l = 2 and slots 1 and 2 holding
                ' 5 and 9. The ReDim then drops the stale slot 3, and the count in slot 0 goes
                ' from 3 to 2.
                For i As Integer = 1 To UBound(AppGlobals.IndexC)
                    If j <> AppGlobals.IndexC(i) Then
                        l = l + 1
                        AppGlobals.IndexC(l) = AppGlobals.IndexC(i)
                    End If
                Next
                ReDim Preserve AppGlobals.IndexC(0 To l)
                AppGlobals.IndexC(0) = AppGlobals.IndexC(0) - 1
                PanelLayout.InitializeLayout()
                ' Returning here keeps the add branch below from putting the removed index
                ' straight back.
                Exit Sub
            End If

            'Add this instance to the list if it is not already there
            Dim bFound As Integer
            bFound = 0
            ' bFound works as a flag: 1 means j is already listed, so nothing is added.
            For i As Integer = 1 To UBound(AppGlobals.IndexC)
                If j = AppGlobals.IndexC(i) Then
                    bFound = 1
                    Exit For
                End If
            Next
            If bFound = 0 Then
                ' Grows the array by one slot, stores j in the new last slot and raises the count
                ' in slot 0. This keeps the count in step with UBound.
                ReDim Preserve AppGlobals.IndexC(UBound(AppGlobals.IndexC) + 1)
                AppGlobals.IndexC(UBound(AppGlobals.IndexC)) = j
                AppGlobals.IndexC(0) = AppGlobals.IndexC(0) + 1
                PanelLayout.InitializeLayout()
            End If

        End If

    End Sub

    Private Sub InitializeMenus()
        ' MnuWindow gets 17 slots (0 to 16) before the main menu is initialized with this form.
        ReDim MnuWindow(0 To 16)
        MenuCommands.InitializeMainMenu(Me)

        'Disable some menu options so they are not visible
        Menu_Window_PASSHome.Visible = False
        Me.SeparatorFive.Visible = False

        'Add A Click Handler for all the help items
        AddHandler Menu_Help_PASSHomeHelp.Click, AddressOf OnHelpMenuClick
        AddHandler Menu_Help_ViewPDF_PASSHome.Click, AddressOf OnHelpMenuClick

        ' The ToolStripMenuItem1 entry is shown only in the ENTERPRISE edition.
        Select Case AppGlobals.PageLayoutSettings.UserEdition
            Case ProcessStates.ViewMode2.ENTERPRISE
                Me.ToolStripMenuItem1.Visible = True
            Case Else
                Me.ToolStripMenuItem1.Visible = False
        End Select

        ' Purchase information is hidden once the edition has expired and shown otherwise.
        If AppGlobals.PageLayoutSettings.UserEditionExpired Then
            Menu_Help_PurchaseInfo.Visible = False
        Else
            Menu_Help_PurchaseInfo.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name, so the sender must be a ToolStripMenuItem or the CType
    ''' fails. Header buttons reach this handler through PerformClick in OnNavButtonClick. A name
    ''' that matches neither case does nothing.
    ''' </summary>
    Private Sub OnHelpMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Handles all PASS Help button menu options
        Application.DoEvents()
        Dim strMnuName As String
        strMnuName = CType(sender, System.Windows.Forms.ToolStripMenuItem).Name
        Select Case strMnuName
            Case Menu_Help_PASSHomeHelp.Name
                Dim strHelp As String = "PASS_Home_Page.htm"
                ' The home help page name is passed with 0 to LabelFormatter.ApplyLabelTemplate.
                LabelFormatter.ApplyLabelTemplate(strHelp, 0)
            Case Menu_Help_ViewPDF_PASSHome.Name
                Dim intPASSHome As New Integer
                intPASSHome = 0
                Dim strFileName As String = "PASS_Home_Help.pdf"
                ' The help PDF file name is passed with 0 to ShellHelper.OpenPath.
                ShellHelper.OpenPath(intPASSHome, strFileName)
        End Select
    End Sub

    Private Sub ShowOptionsDialog(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        ' The dialog is positioned before ShowDialog blocks. Disposing it afterwards means the
        ' next My.Forms.OptionsFrm access creates a fresh form.
        AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, My.Forms.OptionsFrm)
        My.Forms.OptionsFrm.ShowDialog()
        My.Forms.OptionsFrm.Dispose()
    End Sub

    Private Sub OnSessionEnded(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        ' IsInitialized is cleared before LicenseChecker closes the windows.
        IsInitialized = False
        LicenseChecker.CloseAllWindows()
    End Sub

    Private Sub OnToolbarToggleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        ApplyToolbarState()
    End Sub

    Private Sub OnActiveClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The three display-mode handlers map to Basic, Standard and Advanced. They do nothing
        ' while _isLoaded is False.
        If _isLoaded Then
            SetDisplayMode(ButtonState.Basic)
        End If
    End Sub

    Private Sub OnInactiveClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _isLoaded Then
            SetDisplayMode(ButtonState.Standard)
        End If
    End Sub

    Private Sub OnDisabledClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _isLoaded Then
            SetDisplayMode(ButtonState.Advanced)
        End If
    End Sub

    Private Sub OnExpandAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Tree.ExpandAll()
    End Sub

    Private Sub OnCollapseAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Tree.CollapseAll()
    End Sub

    Private Sub OnToggleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ApplyToolbarState()
    End Sub

    Private Sub OnPageSizeClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A fixed ID is handed to PanelModule.OpenSelectedForm.
        Dim ID As Integer = 66
        PanelModule.OpenSelectedForm(ID)
    End Sub

    Private Sub ClearCheckedItems()
        'This procedure unchecks the submenus
        Me.FirstMenuItem.Checked = False
        Me.SecondMenuItem.Checked = False
        Me.ThirdMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' Gives every ButtonOrange in HeaderPanel the OnNavButtonClick handler and rescales its image
    ''' at factor 1.0. The named buttons below are then wired and rescaled one by one.
    ''' </summary>
    Private Sub WireButtonEvents()
        Dim i As ButtonOrange

        For Each ctrl As Control In Me.HeaderPanel.Controls
            ' TryCast yields Nothing for other control types, so the TypeOf test skips them.
            i = TryCast(ctrl, ButtonOrange)

            If TypeOf i Is ButtonOrange Then
                With CType(ctrl, ButtonOrange)
                    AddHandler ctrl.Click, AddressOf OnNavButtonClick

                    If Not .Image Is Nothing Then
                        .Image = ScreenLayoutHelper.ResizeImage(.Image, 1.0F, True)
                    End If
                End With

            End If
        Next
        AddHandler Me.ButtonThree.Click, AddressOf OnNavButtonClick
        AddHandler Me.ButtonFour.Click, AddressOf OnNavButtonClick
        AddHandler Me.ButtonFive.Click, AddressOf OnNavButtonClick
        AddHandler Me.ButtonTwo.Click, AddressOf OnNavButtonClick
        AddHandler Me.ButtonOne.Click, AddressOf OnNavButtonClick

        Me.ButtonThree.Image = ScreenLayoutHelper.ResizeImage(Me.ButtonThree.Image, 1.0F, True)
        Me.ButtonFour.Image = ScreenLayoutHelper.ResizeImage(Me.ButtonFour.Image, 1.0F, True)
        Me.ButtonFive.Image = ScreenLayoutHelper.ResizeImage(Me.ButtonFive.Image, 1.0F, True)

        AddHandler Me.ButtonOrange5.Click, AddressOf OnNavButtonClick
        AddHandler Me.ButtonOrange4.Click, AddressOf OnNavButtonClick

        Me.ButtonOrange5.Image = ScreenLayoutHelper.ResizeImage(Me.ButtonOrange5.Image, 1.0F, True)
        Me.ButtonOrange4.Image = ScreenLayoutHelper.ResizeImage(Me.ButtonOrange4.Image, 1.0F, True)

        Me.RecentButton.Image = ScreenLayoutHelper.ResizeImage(Me.RecentButton.Image, 1.0F, True)
        Me.FavoritesButton.Image = ScreenLayoutHelper.ResizeImage(Me.FavoritesButton.Image, 1.0F, True)
        Me.CurrentButton.Image = ScreenLayoutHelper.ResizeImage(Me.CurrentButton.Image, 1.0F, True)

        'Toggletoolbar button uses a non-ButtonOrange control so needs to be reset
        Me.Button01.Image = ScreenLayoutHelper.ResizeImage(Me.Button01.Image, 1.0F, True)

        ScreenLayoutHelper.ApplyPanelBackground(Me.HeaderPanel)

    End Sub

    ''' <summary>
    ''' Maps the clicked button's Name to a menu item and clicks it. Some buttons share a target:
    ''' CancelButton and ButtonOrange5 both open home help, and SaveButton and ButtonOrange4 both
    ''' open the PDF. The sender must be a Button.
    ''' </summary>
    Private Sub OnNavButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Pass certain toolbar buttons as menu item clicks
        Dim strCntlName As String = (CType(sender, Button).Name)
        Select Case strCntlName
            Case Me.OkButton.Name
                Me.Menu_Window_Output.PerformClick()
            Case Me.CancelButton.Name, Me.ButtonOrange5.Name
                Me.Menu_Help_PASSHomeHelp.PerformClick()
            Case Me.SaveButton.Name, Me.ButtonOrange4.Name
                Me.Menu_Help_ViewPDF_PASSHome.PerformClick()
            Case Me.PrintButton.Name
                Me.Menu_Help_PurchaseInfo.PerformClick()
            Case Me.CloseButton.Name
                Me.Menu_Window_OutputGallery.PerformClick()
            ' ButtonThree, ButtonFour and ButtonFive focus PanelNC6 before clicking their menu
            ' item. ButtonTwo and ButtonOne focus PanelTwo after the click.
            Case Me.ButtonThree.Name
                Me.PanelNC6.Focus()
                Me.FirstMenuItem.PerformClick()
            Case Me.ButtonFour.Name
                Me.PanelNC6.Focus()
                Me.SecondMenuItem.PerformClick()
            Case Me.ButtonFive.Name
                Me.PanelNC6.Focus()
                Me.ThirdMenuItem.PerformClick()
            Case Me.ButtonTwo.Name
                Me.MenuItemTwo.PerformClick()
                Me.PanelTwo.Focus()
            Case Me.ButtonOne.Name
                Me.MenuItemThree.PerformClick()
                Me.PanelTwo.Focus()
            Case Me.ButtonOrange3.Name
                Me.menuHomeOptions.PerformClick()
            Case Me.ButtonOrange2.Name
                Me.Menu_Help_Support.PerformClick()
        End Select
        ' Runs for every name, matched or not, so the cursor always ends as an arrow.
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Forwards the toggle to MenuItem01, then restores the ToggleToolbar3 image.
    ''' </summary>
    Private Sub OnToggleToolbarClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.MenuItem01.PerformClick()
        Me.Button01.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0F, True)
    End Sub

    ''' <summary>
    ''' Leaving the toggle button restores the ToggleToolbar3 image.
    ''' </summary>
    Private Sub OnToolbarMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Button01.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0F, True)
    End Sub

    ''' <summary>
    ''' This handler swaps in the ToggleToolbar1 image, while the handlers around it restore
    ''' ToggleToolbar3.
    ''' </summary>
    Private Sub OnToolbarToolOneClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Button01.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar1, 1.0F, True)
    End Sub

    Private Sub OnToolbarCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Button01.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0F, True)
    End Sub

    Private Sub OnRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Forms.FavoritesFrm.ShowFavoritesDialog()
    End Sub

    Private Sub OnSearchAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The search handlers pass node keys "30", "31" and "32" to HandleNodeSelection. Each then
        ' clears the tree selection so no node stays highlighted.
        Me.HandleNodeSelection(CStr(30))
        Me.Tree.SelectedNode = Nothing
    End Sub

    Private Sub OnSearchRecentClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.HandleNodeSelection(CStr(31))
        Me.Tree.SelectedNode = Nothing
    End Sub

    Private Sub OnSearchFavoritesClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.HandleNodeSelection(CStr(32))
        Me.Tree.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' Passes the opposite of _isCompact to SetPanelMode. OnToolbarToggleClick and OnToggleClick
    ''' both route through this method.
    ''' </summary>
    Private Sub ApplyToolbarState()
        If _isCompact Then
            SetPanelMode(False)
        Else
            SetPanelMode(True)
        End If
    End Sub

End Class
End Namespace
