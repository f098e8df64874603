' Runs the file and window commands of an output window whose behaviour is chosen by the mode in
' _dataStore: one mode gives a gallery window, and the other two give output windows. Menu clicks
' are dispatched by sender name in OnMenuItemClick to save, open, clear, print and options
' routines, most of which delegate to _fileHandler. After a change they refresh the title, save
' state and panels. Clear and FileOpen first call PromptForSave, and the Cancel result it returns
' stops them. The window is created hidden off screen by StartOutputFrm, and ShowOutputFrm makes
' it visible at the position InitializeWindow recorded.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents textControl1 As TXTextControl.TextControl

    Private Sub InitializeWindow()
        ' The Unaware and PerMonitorAware modes both give the output name and icon, and only
        ' SystemAware gives the gallery ones.
        Select Case _dataStore
            Case ScreenLayoutHelper.DpiMode.Unaware
                Me.Name = Chr(223) & " Output"
                Me.Icon = ImageResources.OutputIcon
            Case ScreenLayoutHelper.DpiMode.SystemAware
                Me.Name = Chr(223) & " Gallery"
                Me.Icon = ImageResources.GalleryIcon
            Case ScreenLayoutHelper.DpiMode.PerMonitorAware
                Me.Name = Chr(223) & " Output"
                Me.Icon = ImageResources.OutputIcon
        End Select
        ' The title is set before scaling and placement, and the placed location is kept in
        ' _lastMousePoint so ShowOutputFrm can move the window there the first time it is shown.
        UpdateWindowTitle()
        ScreenLayoutHelper.ScaleForm(Me)
        ScreenLayoutHelper.PlaceFormOnScreen(Me, 1090, 886, 830, 530, "")
        _lastMousePoint = Me.Location
    End Sub

    Friend Sub SaveTempCopy(ByVal mode As ScreenLayoutHelper.DpiMode)
        ' Targets this window in PerMonitorAware mode and the shared AppGlobals.OutputForm
        ' otherwise, while the source is always the active output form.
        With If(mode = ScreenLayoutHelper.DpiMode.PerMonitorAware, Me, AppGlobals.OutputForm)
            ' The active form's document is written to a temporary file under InputPath, so it can
            ' be appended to the target in the same stream format.
            AppGlobals.ActiveOutputForm.textControl1.Save(AppGlobals.InputPath & StringTable5.GetResourceId(101372), CType(8, TXTextControl.StreamType))
            .textControl1.Selection.Start = -1
            ' A separator string is inserted only when the target's input position is past the
            ' start, so an empty target gets no leading separator.
            If .textControl1.InputPosition.TextPosition <> 0 Then
                .textControl1.Selection.Text = StringTable5.GetResourceId(101395)
            End If
            .textControl1.Append(AppGlobals.InputPath & StringTable5.GetResourceId(101372), CType(8, TXTextControl.StreamType), TXTextControl.AppendSettings.None)
            Dim tempFile As String = AppGlobals.InputPath & StringTable5.GetResourceId(101372)
            ' The temporary file is deleted only after Append has read it, so deleting it any
            ' earlier would lose the copied content.
            FileUtilities.DeleteFileIfExists(tempFile)
            ReportWriter.GetPageScale(.ViewMode, .WidthDivide, .HeightDivide)
        End With
    End Sub

    Public Sub StartOutputFrm()
        ' Showing the form while it is parked far off screen creates it without a visible flash,
        ' and it is then hidden until ShowOutputFrm is called.
        Me.Location = New Point(5000, 5000)
        Me.Show()
        Me.Visible = False
    End Sub

    Public Sub ShowOutputFrm()
        If Not _initialized Then StartOutputFrm()
        Me.Visible = True
        ' Only the first showing moves the form to the position recorded at setup, so later
        ' showings keep wherever the user moved it.
        If Not _hasBeenShown Then Me.Location = _lastMousePoint
        If Me.WindowState = FormWindowState.Minimized Then AppHelpers.RestoreWindow(Me)
        BringToFront()
        Focus()
        _hasBeenShown = True
    End Sub


    Private Sub InitializeMenus()
        ClickMenuItem2.Checked = AppGlobals.IsLoaded
        If _dataStore = ScreenLayoutHelper.DpiMode.PerMonitorAware Then
            WindowMenuItemE.Text = "Output File"
            ClickMenuItem2.Visible = False
            FavoritesMenuItem.Image = Nothing
        Else
            ClickMenuItem4.Text = "Gallery File"
            ' This repeats the assignment made before the If and has the same effect.
            ClickMenuItem2.Checked = AppGlobals.IsLoaded
            If _dataStore = ScreenLayoutHelper.DpiMode.Unaware Then
                RecentFilesClearItem.Visible = False
                Separator4.Visible = False
                TenthMenuItem.Visible = False
                MenuItem.Visible = False
            Else
                FavoritesMenuItem.Image = Nothing
            End If
        End If


        ' Sizes the window menu array to 17 slots, indexes 0 to 16, before the main menu is built.
        ReDim MnuWindow(16)
        MenuCommands.InitializeMainMenu(Me)
        If _dataStore = ScreenLayoutHelper.DpiMode.SystemAware Then
            ' Assigning 0 converts to False, which hides the window menu entry for this window's
            ' own kind in gallery and Unaware modes.
            Menu_Window_OutputGallery.Visible = 0
        End If
        If _dataStore = ScreenLayoutHelper.DpiMode.Unaware Then
            Menu_Window_Output.Visible = 0
        End If

        ' Both help entries share one handler, which has to tell them apart by its sender.
        AddHandler Menu_Help_OutputHelp.Click, AddressOf HelpMenuItemClick

        AddHandler Menu_Help_ViewPDF_Output.Click, AddressOf HelpMenuItemClick

    End Sub

    ''' <summary>
    ''' Handles MRU for Output.
    ''' </summary>
    Private Sub OnRecentFilesOpening(ByVal sender As Object,
                            ByVal e As System.EventArgs)
        ' The recent-files list is rebuilt each time the menu opens, so it reflects files saved or
        ' opened since it was last shown.
        _fileHandler.RecentFilesMenuItem = MenuItem
        _fileHandler.InitRecentFiles()
        ' MarginRight holds 0 or 1 here, and any nonzero value shows the item as checked.
        openMenuItem.Checked = AppGlobals.MarginRight
    End Sub


    Private Sub OnMenuItemClick(ByVal sender As System.Object,
                                ByVal e As System.EventArgs)
        ' Lets pending messages run, such as the closing of the dropdown, before a possibly long
        ' command starts.
        Application.DoEvents()
        ' Dispatch compares control names, so each item needs a unique Name, and a sender that is
        ' not a ToolStripMenuItem makes the cast throw.
        Select Case CType(sender, ToolStripMenuItem).Name
            Case ClickMenuItem3.Name
                Clear()
            Case TenthMenuItem.Name
                ' An empty name is passed, so _fileHandler.FileOpen decides which file is used.
                Dim fileOpenRes As Boolean = FileOpen("")
                UpdateSaveState()
            Case ClickMenuItem6.Name
                Dim rbRes As Integer = ReportWriter.OpenOutputFrame(False)
                PanelLayout.ResetPanels()
            Case MenuFileOpenInNewWindow.Name
                Dim fRes As Integer = ReportWriter.OpenOutputFrame(True)
            Case WindowMenuItemE.Name
                SaveTempCopy(_dataStore)
            Case ClickMenuItem2.Name
                If _initialized Then ToggleCheckedState()
            Case RecentFilesClearItem.Name
                FileSave()
                UpdateSaveState()
            Case FavoritesMenuItem.Name
                FileSaveAs()
                UpdateSaveState()
            Case FavoritesClearItem.Name
                FileExport()
            Case CurrentsSaveItem.Name
                Print()
            Case CurrentsClearItem.Name
                PrintPreview()
            Case SaveMenuItem.Name
                textControl1.SectionFormatDialog(0)
            Case openMenuItem.Name
                ' Flips the value between 0 and 1: Abs(1 - 1) gives 0 and Abs(0 - 1) gives 1. The
                ' new value is then written to the main settings file.
                AppGlobals.MarginRight = Math.Abs(AppGlobals.MarginRight - 1)
                ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88232), AppGlobals.MarginRight.ToString, True)
            Case CurrentsMenuItem.Name
                Dim optionsForm As Form = MyServices.Forms.GetOptionsForm()
                AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, optionsForm)
                MyServices.Forms.SetOptionsForm(CType(optionsForm, OptionsFrm))
                ' Opens the options dialog on its third tab, and IsDirty stays True only while the
                ' modal dialog is up.
                MyServices.Forms.GetOptionsForm().MainTabControl.SelectedIndex = 2
                AppGlobals.IsDirty = True
                Dim res As DialogResult = MyServices.Forms.GetOptionsForm().ShowDialog
                ' The dialog is disposed after ShowDialog returns.
                MyServices.Forms.GetOptionsForm().Dispose()
                AppGlobals.IsDirty = False
            Case ClickMenuItem4.Name
                Me.Close()

            Case MenuFileExit.Name
                LicenseChecker.CloseAllWindows()

        End Select
    End Sub ' click

    Public Sub FileSave()
        Try
            Select Case _dataStore
                ' In Unaware mode Save always goes through Save As, so the user picks a file each
                ' time, and the save state is refreshed here only in the other modes.
                Case ScreenLayoutHelper.DpiMode.Unaware ' Save as
                    Dim saveM As System.Windows.Forms.DialogResult
                    saveM = _fileHandler.FileSaveAs
                Case Else
                    Dim saveM As System.Windows.Forms.DialogResult
                    saveM = _fileHandler.FileSave(False)
                    UpdateSaveState()
            End Select
            UpdateWindowTitle()
            ' If the save throws, the title and panel refresh are skipped and only the error
            ' message is shown.
            PanelLayout.ResetPanels()
        Catch ex As Exception
            Dim MsgRes As Windows.Forms.DialogResult =
                MessageBox.Show(ex.Message, "Error Saving File")
        End Try
    End Sub

    Public Sub FileSaveAs()
        Try
            Dim saveM As System.Windows.Forms.DialogResult
            saveM = _fileHandler.FileSaveAs
            UpdateWindowTitle()
            PanelLayout.ResetPanels()
        Catch ex As Exception
            Dim MsgRes As Windows.Forms.DialogResult =
                MessageBox.Show(ex.Message, "Error Saving File")
        End Try
    End Sub

    Public Sub FileExport()
        Try
            _fileHandler.Export()
        Catch ex As Exception
            Dim MsgRes As Windows.Forms.DialogResult =
                MessageBox.Show(ex.Message, "Error Saving File")
        End Try
    End Sub

    Public Sub Clear()
        Dim result As DialogResult
        ' Unaware mode never prompts, and result stays at its default None, which is not Cancel,
        ' so the clear goes ahead without asking.
        If _dataStore <> ScreenLayoutHelper.DpiMode.Unaware Then result = PromptForSave()
        If result <> Windows.Forms.DialogResult.Cancel Then
            ' Undo is off during the reset, so clearing the document cannot be undone back into
            ' the old content.
            textControl1.AllowUndo = False
            _fileHandler.DocumentFileName = ""
            textControl1.ResetContents()
            textControl1.AllowUndo = True
            ' The tree is rebuilt only when it has nodes, so an empty tree is left alone.
            If NavigationTree.Nodes.Count > 0 Then Call TreeView_Init()
            ' Dirty is cleared after the reset, so the emptied document is treated as unchanged.
            _fileHandler.DocumentDirty = False
            UpdateSaveState()
            UpdateWindowTitle()
            PanelLayout.ResetPanels()
        End If
    End Sub

    ''' <summary>
    ''' Open a specific Output file
    ''' </summary>
    ''' <param name="Document">File name of Output file</param>
    ''' <returns>"True" if the file was opened</returns>
    Public Function FileOpen(ByVal Document As String) As Boolean
        Dim result As DialogResult = DialogResult.None
        FileOpen = False
        ' Opening uses the same prompt rule as Clear, so Unaware mode opens without asking about
        ' unsaved changes.
        If _dataStore <> ScreenLayoutHelper.DpiMode.Unaware Then result = PromptForSave()
        If result <> Windows.Forms.DialogResult.Cancel Then
            Dim shownDocument As String = _fileHandler.DocumentFileName
            ' _fileHandler.FileOpen reads DocumentFileName, so the name must be set before the
            ' call, and the old one is kept in case it fails.
            _fileHandler.DocumentFileName = Document
            FileOpen = _fileHandler.FileOpen
            If FileOpen Then
                If _dataStore <> ScreenLayoutHelper.DpiMode.Unaware Then
                    UpdateWindowTitle()
                    PanelLayout.ResetPanels()
                End If
                UpdateSaveState()
                TreeView_Init()
            Else
                ' A file not opened leaves the report under its own name, which Save writes, and the changes No left
                ' unsaved.
                _fileHandler.DocumentFileName = shownDocument
                If result = Windows.Forms.DialogResult.No Then _fileHandler.DocumentDirty = True
            End If
        End If
    End Function

    Public Sub Print()
        textControl1.Print(StringTable5.GetResourceId(101509))
    End Sub

    Public Sub PrintPreview()
        textControl1.PrintPreview(StringTable5.GetResourceId(101509))
    End Sub

    Public Function PromptForSave() As System.Windows.Forms.DialogResult
        ' When nothing is dirty the function returns its default None, which callers read as
        ' permission to go on.
        If _fileHandler.DocumentDirty Then
            PromptForSave =
                        MessageBox.Show("Do you want to save changes to the " &
                        _baseTitle & " file ?",
                        "Save Data",
                        MessageBoxButtons.YesNoCancel)
            Select Case PromptForSave
                Case Is = DialogResult.Yes
                    ' Answering Yes returns the save's own result, so a save that does not return
                    ' OK keeps its result, and a Cancel from it stops Clear and FileOpen.
                    PromptForSave =
                        _fileHandler.FileSave(False)
                    ' A report saved there, perhaps as a file named there, shows its file and saved state, as Save does.
                    If PromptForSave = DialogResult.OK Then UpdateSaveState() : UpdateWindowTitle()
                Case Is = DialogResult.No
                    ' Answering No marks the document clean, which FileOpen undoes if the new file
                    ' then fails to open.
                    _fileHandler.DocumentDirty = False
            End Select
        End If
    End Function

    Public Sub UpdateWindowTitle()
        Select Case _dataStore
            Case ScreenLayoutHelper.DpiMode.Unaware
                ' Trim drops the trailing space when OutputMainText is empty, so the title becomes
                ' plain "Output File". _baseTitle is also the file kind named in the PromptForSave
                ' message.
                _baseTitle = Trim("Output File " & AppGlobals.PageLayoutSettings.OutputMainText)
                Me.Text = _baseTitle
            Case ScreenLayoutHelper.DpiMode.SystemAware
                _baseTitle = "Gallery File"
                If _fileHandler.DocumentFileName <> "" Then
                    Me.Text = _baseTitle +
                          " for " &
                          FileUtilities.BuildLabel(_fileHandler.DocumentFileName,
                                            _currentPageIndex) &
                          StringTable5.GetResourceId(101671)
                Else
                    Me.Text = _baseTitle + " 1"
                End If
            Case ScreenLayoutHelper.DpiMode.PerMonitorAware
                ' For example, with _pageNumber 2 and no file name, the title is "Output File 2
                ' 1".
                _baseTitle = "Output File " & _pageNumber
                If _fileHandler.DocumentFileName <> "" Then
                    Me.Text = _baseTitle +
                          " for " &
                          FileUtilities.BuildLabel(_fileHandler.DocumentFileName,
                                            _currentPageIndex) &
                          StringTable5.GetResourceId(101671)
                Else
                    Me.Text = _baseTitle + " 1"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Updates the checked state of the view menu items.
    ''' </summary>
    ''' <param name="sender">Not Used</param>
    ''' <param name="e">Not Used</param>
    ''' <remarks></remarks>
    Private Sub OnViewMenuOpening(ByVal sender As Object,
                                    ByVal e As System.EventArgs)
        ' The two view items are checked by comparing ViewMode with 512 and 256, so at most one of
        ' them is checked at a time.
        HelpMenu.Checked = textControl1.ViewMode = 512
        MenuViewPageLayout.Checked = textControl1.ViewMode = 256
        ' Each of the other view items shows as checked when its matching toolbar button is
        ' disabled, so the menu mirrors the toolbar state.
        PrintMenuItem.Checked = Not ButtonOrange.Enabled
        SaveMenuItem2.Checked = Not FourteenthButton.Enabled
        ExitMenuItem.Checked = Not FifthButton.Enabled
    End Sub

End Class
End Namespace
