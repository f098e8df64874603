Imports System.IO
Imports Charting

' Tools > Options: a value changed in OptionsFrm is written to the Main settings file as the dialog
' closes with OK (OptionsFrm.SaveSettings), and LicenseChecker.LoadSettings reads it back at the next
' start.
Public Class OptionsTests
    Inherits WithOwnFolder

    ' A procedure button's tool tip is looked up in the help tables.
    Public Sub New()
        EmptyHelpTables()
    End Sub

    ' The options dialog closed by its close box or its Cancel button, not OK, saves nothing: the changed
    ' option isn't read at the next start.
    <Fact>
    Public Sub OptionChangedAndClosedIsNotSaved()
        Assert.NotEqual(37, OptionReadAfterClosing(Sub(options) options.Close()))
        Assert.NotEqual(37, OptionReadAfterClosing(Sub(options) options.Button1.PerformClick()))
    End Sub

    ' Options changed and closed with OK are read at the next start: a number box's value (SpinBox4, the sheet's
    ' columns); the precision (MaxIndex) is the precision the distributions use, as
    ' in the session that set it (MaxValue = 10 ^ MaxIndex); its multi-line text box (NameTextBox, where Enter starts a
    ' new line as the dialog has no default button) keeps all its lines at the next start, not only the first, and a
    ' pasted tab stays a tab.
    <Fact>
    Public Sub SettingsSavedOnOkAreReadAtTheNextStart()
        Dim before As String = AppGlobals.FontName, precision As Double = AppGlobals.MaxValue
        AppGlobals.TimeStamp = 0
        AppGlobals.FontName = "first" & vbCrLf & "a" & vbTab & "b"
        Try
            Using options As PASS_2010.OptionsFrm = ShownOptions()
                options.LimitSpinBox.Value = -9
                options.SpinBox4.Value = 37
                Try
                    options.Button2.PerformClick()
                Catch ex As NullReferenceException
                    ' Closing re-applies page settings to the output windows, which no test opens.
                End Try
            End Using
            AppGlobals.FontName = ""
            StatTransferBridge.InitialColumnCapacity = 0
            LicenseChecker.LoadSettings()
            Assert.Equal(37, StatTransferBridge.InitialColumnCapacity)
            Assert.Equal(0.000000001, AppGlobals.MaxValue, 15)
            Assert.Equal("first" & vbCrLf & "a" & vbTab & "b", AppGlobals.FontName)
        Finally
            AppGlobals.FontName = before
            AppGlobals.MaxValue = precision
        End Try
    End Sub

    ' The options dialog shows the data folder's path with its ampersand (the label took "&" for a mnemonic and hid it).
    <Fact>
    Public Sub DataFolderLabelShowsAnAmpersandInThePath()
        Dim before As String = AppGlobals.ColorSettings.MacroFolder
        AppGlobals.TimeStamp = 0
        AppGlobals.ColorSettings.MacroFolder = Path.Combine(folder, "R&D")
        Try
            Using options As PASS_2010.OptionsFrm = ShownOptions()
                Dim label As Windows.Forms.Label = options.UserDataDirectoryLabel
                Assert.Equal(New Windows.Forms.Label With {.UseMnemonic = False, .Font = label.Font, .Text = AppGlobals.ColorSettings.MacroFolder}.PreferredWidth, label.PreferredWidth)
            End Using
        Finally
            AppGlobals.ColorSettings.MacroFolder = before
        End Try
    End Sub

    ' The options dialog, shown.
    Private Shared Function ShownOptions() As PASS_2010.OptionsFrm
        Dim options As New PASS_2010.OptionsFrm
        Try
            options.Show()
        Catch ex As NullReferenceException
            ' The first control's help text is looked up in AppGlobals.NameList, which nothing loads.
        End Try
        Return options
    End Function

    ' Opens the favourites dialog as the main window does and, once it is shown, runs act on it; act
    ' closes it with OK or Cancel.
    Private Shared Sub OnFavouritesDialog(ByVal act As Action(Of PASS_2010.FavoritesFrm))
        Using picker As New Windows.Forms.Timer With {.Interval = 300}
            AddHandler picker.Tick, Sub()
                                        picker.Stop()
                                        act(Windows.Forms.Application.OpenForms.OfType(Of PASS_2010.FavoritesFrm).First())
                                    End Sub
            picker.Start()
            My.Forms.GetFavoritesForm().ShowFavoritesDialog()
        End Using
    End Sub

    ' Sets the dialog's number box SpinBox4 to 37, closes the dialog by close, and gives the value LoadSettings reads
    ' back at the next start.
    Private Shared Function OptionReadAfterClosing(ByVal close As Action(Of PASS_2010.OptionsFrm)) As Integer
        ' Another test's LoadSettings may have left the stand-in's default 1949, an index ComboBox1 doesn't hold.
        AppGlobals.TimeStamp = 0
        Using options As PASS_2010.OptionsFrm = ShownOptions()
            options.SpinBox4.Value = 37
            Try
                close(options)
            Catch ex As NullReferenceException
                ' Closing re-applies page settings to the output windows, which no test opens.
            End Try
        End Using

        StatTransferBridge.InitialColumnCapacity = 0
        LicenseChecker.LoadSettings()
        Return StatTransferBridge.InitialColumnCapacity
    End Function

    ' The output window's File-menu toggle of the same setting as the options dialog's LogCheckBox
    ' (AppGlobals.MarginRight) is read back at the next start.
    <Fact>
    Public Sub OutputWindowToggleIsReadAtTheNextStart()
        AppGlobals.MarginRight = 0
        Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            output.openMenuItem.PerformClick()
        End Using

        AppGlobals.MarginRight = 0
        LicenseChecker.LoadSettings()
        Assert.Equal(1, AppGlobals.MarginRight)
    End Sub

    ' A data folder set in the options (EnsureDataFolder, as SaveSettings calls it) that can't be made, where the
    ' default folder it falls back to can't be made either (both under a file): the last message names that folder.
    <Fact>
    Public Sub DataFolderNotMadeIsNamedInTheMessage()
        Dim blocker As String = Path.Combine(folder, "file")
        Dim messages As New List(Of String)
        Dim before() As String = {AppGlobals.SelectedName, AppGlobals.DateText, AppGlobals.LastMessage}
        File.WriteAllText(blocker, "")
        AppGlobals.DateText = Path.Combine(blocker, "base")
        AppGlobals.LastMessage = "App"
        ' The folder is written to the registry under the program's key, here a key of the test's own.
        AppGlobals.SelectedName = Path.GetFileName(folder)
        Try
            CountClosedWhile(Sub() ScreenLayoutHelper.EnsureDataFolder(Path.Combine(blocker, "chosen"), False), messages)
            Assert.Contains(AppGlobals.DateText & StringTable5.GetResourceId(21941) & "App" & StringTable5.GetResourceId(313162), messages.Last())
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(AppGlobals.SelectedName & StringTable5.GetResourceId(21941) & StringTable5.GetResourceId(87049))
            AppGlobals.SelectedName = before(0) : AppGlobals.DateText = before(1) : AppGlobals.LastMessage = before(2)
        End Try
    End Sub

    ' The main window's tool bar Options button (OnNavButtonClick, ButtonOrange3) opens the options
    ' dialog through the File menu's Options item.
    <Fact>
    Public Sub ToolbarOptionsButtonOpensTheOptionsDialog()
        Dim names() As String = AppGlobals.NameList
        Dim output As PASS_2010.OutputFrm = AppGlobals.OutputForm, activeOutput As PASS_2010.OutputFrm = AppGlobals.ActiveOutputForm
        Dim opened As Boolean = False
        Try
            AppGlobals.TimeStamp = 0
            ReDim AppGlobals.NameList(99999)
            ' Closing the dialog re-applies the page settings to the two output windows.
            AppGlobals.OutputForm = New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            AppGlobals.ActiveOutputForm = New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            Using closer As New Windows.Forms.Timer With {.Interval = 300}
                AddHandler closer.Tick, Sub()
                                            closer.Stop()
                                            For Each dialog As PASS_2010.OptionsFrm In Windows.Forms.Application.OpenForms.OfType(Of PASS_2010.OptionsFrm).ToList()
                                                opened = True
                                                dialog.Close()
                                            Next
                                        End Sub
                closer.Start()
                CallHidden(main, "OnNavButtonClick", main.ButtonOrange3, EventArgs.Empty)
            End Using
            Assert.True(opened)
        Finally
            AppGlobals.OutputForm.Dispose()
            AppGlobals.ActiveOutputForm.Dispose()
            AppGlobals.OutputForm = output
            AppGlobals.ActiveOutputForm = activeOutput
            AppGlobals.NameList = names
        End Try
    End Sub

    ' File > Options in a procedure window: the side panel's option (CheckBox2, AppGlobals.StatusCode) unticked and
    ' closed with OK hides the side panel in that window at once, and its View item offers to show it
    ' (PanelFrm.UpdateViewModeMenu), as its own View toggle does; the window kept the panel and the item to hide it, so
    ' the item's first click showed it again.
    <Fact>
    Public Sub ProcedureWindowFollowsTheSidePanelOption()
        Dim status As Integer = AppGlobals.StatusCode, names() As String = AppGlobals.NameList
        Dim output As PASS_2010.OutputFrm = AppGlobals.OutputForm, activeOutput As PASS_2010.OutputFrm = AppGlobals.ActiveOutputForm
        Try
            AppGlobals.TimeStamp = 0
            AppGlobals.StatusCode = 1
            ReDim AppGlobals.NameList(99999)
            ' Closing the dialog re-applies the page settings to the two output windows.
            AppGlobals.OutputForm = New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            AppGlobals.ActiveOutputForm = New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            Using panel As New PASS_2010.PanelFrm, host As New Windows.Forms.Form, picker As New Windows.Forms.Timer With {.Interval = 300}
                ' As the window's Load leaves it with the side panel shown (the Load stops at hidden texts, so the panel is
                ' shown in a window of its own).
                host.Controls.Add(panel.SidePanel)
                host.Show()
                CallHidden(panel, "UpdateViewModeMenu")
                AddHandler picker.Tick, Sub()
                                            picker.Stop()
                                            Dim options As PASS_2010.OptionsFrm = Windows.Forms.Application.OpenForms.OfType(Of PASS_2010.OptionsFrm).First()
                                            options.CheckBox2.Checked = False
                                            options.Button2.PerformClick()
                                        End Sub
                picker.Start()
                CallHidden(panel, "HandleFileMenuClick", panel.ToolsMenuItem, EventArgs.Empty)
                Assert.Equal(0, AppGlobals.StatusCode)
                Assert.Equal(StringTable5.GetResourceId(137426), panel.SixthMenuItem.Text)
                Assert.False(panel.SidePanel.Visible)
            End Using
        Finally
            AppGlobals.OutputForm.Dispose()
            AppGlobals.ActiveOutputForm.Dispose()
            AppGlobals.OutputForm = output
            AppGlobals.ActiveOutputForm = activeOutput
            AppGlobals.NameList = names
            AppGlobals.StatusCode = status
        End Try
    End Sub

    ' View > the side panel item of a procedure window (SixthMenuItem, PanelFrm.ToggleViewMode) hides the side panel,
    ' offers to show it, and the choice is read at the next start; its next click shows the panel again. View > the pin
    ' item (FifthMenuItem, ToggleEditPanel) turns the main panel and the bottom one in turn, its caption following.
    <Fact>
    Public Sub ProcedureWindowViewItemsToggleTheirPanels()
        Dim status As Integer = AppGlobals.StatusCode
        Try
            AppGlobals.StatusCode = 1
            Using panel As New PASS_2010.PanelFrm, host As New Windows.Forms.Form
                ' The window's Load stops at hidden texts, so the side panel is shown in a window of its own.
                host.Controls.Add(panel.SidePanel)
                host.Show()
                panel.SixthMenuItem.PerformClick()
                Assert.False(panel.SidePanel.Visible)
                Assert.Equal(StringTable5.GetResourceId(137426), panel.SixthMenuItem.Text)
                AppGlobals.StatusCode = 1
                LicenseChecker.LoadSettings()
                Assert.Equal(0, AppGlobals.StatusCode)
                panel.SixthMenuItem.PerformClick()
                Assert.True(panel.SidePanel.Visible)
                panel.FifthMenuItem.PerformClick()
                Assert.Equal(StringTable5.GetResourceId(93049), panel.FifthMenuItem.Text)
                panel.FifthMenuItem.PerformClick()
                Assert.Equal(StringTable5.GetResourceId(137467), panel.FifthMenuItem.Text)
            End Using
        Finally
            AppGlobals.StatusCode = status
        End Try
    End Sub

    ' The options dialog's font button (OkButton) opens the text-format dialog under its title (87850,
    ' PlotHelpers.EditTextFormat); the data and temporary folders' Set buttons open a folder dialog showing their
    ' descriptions (87873, 87942; FileUtilities.BrowseForFolder). A timer closes each, as its close box does.
    <Fact>
    Public Sub FontAndFolderButtonsOpenTheirDialogs()
        Dim shown As New List(Of String()), names() As String = AppGlobals.NameList
        AppGlobals.TimeStamp = 0
        ' With the help texts' table the dialog's Load runs to its end, where the buttons start to answer.
        ReDim AppGlobals.NameList(99999)
        ' The text-format dialog draws its buttons from the fill patterns, which the start sets.
        PlotParameterReader.InitializeFills()
        Try
            Using options As PASS_2010.OptionsFrm = ShownOptions(), closer As New Windows.Forms.Timer With {.Interval = 300}
                AddHandler closer.Tick, Sub()
                                            For Each modal In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                                closer.Stop()
                                                shown.Add({modal.Text}.Concat(Descendants(modal).Select(Function(c) c.Text)).ToArray())
                                                modal.Close()
                                            Next
                                        End Sub
                For Each button As Windows.Forms.Button In {options.OkButton, options.ChangeUserDataDirButton, options.ChangeTempDataDirButton}
                    closer.Start()
                    ' Raised as the mouse raises it: the folder buttons' tab isn't the one shown.
                    Click(button)
                Next
            End Using
        Finally
            AppGlobals.NameList = names
        End Try
        Assert.Equal(3, shown.Count)
        Assert.Equal(StringTable5.GetResourceId(87850), shown(0)(0))
        Assert.Contains(StringTable5.GetResourceId(87873), shown(1))
        Assert.Contains(StringTable5.GetResourceId(87942), shown(2))
    End Sub

    ' The data and temporary folders' Set buttons (OptionsFrm.HandleButtonClick, FileUtilities.BrowseForFolder): a folder
    ' chosen in the folder dialog and taken with OK shows in the folder's label. The dialog's tree is opened as a user
    ' opens it, from the desktop through My Computer (MyComputer://) and the disk down to the folder, each node known
    ' by its path (RealPath).
    <Fact>
    Public Sub FolderChosenInTheFolderDialogShowsInItsLabel()
        Dim names() As String = AppGlobals.NameList, steps As New List(Of String) From {Directory.CreateDirectory(Path.Combine(folder, "chosen")).FullName}
        Do While Path.GetDirectoryName(steps(0)) IsNot Nothing
            steps.Insert(0, Path.GetDirectoryName(steps(0)))
        Loop
        steps.Insert(0, "MyComputer://")
        AppGlobals.TimeStamp = 0
        ' With the help texts' table the dialog's Load runs to its end, where the buttons start to answer.
        ReDim AppGlobals.NameList(99999)
        Try
            Using options As PASS_2010.OptionsFrm = ShownOptions(), picker As New Windows.Forms.Timer With {.Interval = 300}
                AddHandler picker.Tick, Sub()
                                            For Each modal In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                                picker.Stop()
                                                Dim tree As Windows.Forms.TreeView = Descendants(modal).OfType(Of Windows.Forms.TreeView)().Single()
                                                Dim node As Windows.Forms.TreeNode = tree.Nodes(0)
                                                For Each stepPath As String In steps
                                                    node.Expand()
                                                    node = node.Nodes.Cast(Of Object)().First(Function(n) n.RealPath = stepPath)
                                                Next
                                                tree.SelectedNode = node
                                                modal.AcceptButton.PerformClick()
                                            Next
                                        End Sub
                Dim buttons() As Windows.Forms.Button = {options.ChangeUserDataDirButton, options.ChangeTempDataDirButton}
                Dim labels() As Windows.Forms.Label = {options.UserDataDirectoryLabel, options.TempDirectoryLabel}
                For i As Integer = 0 To 1
                    picker.Start()
                    Click(buttons(i))
                    Assert.Equal(steps.Last(), labels(i).Text)
                Next
            End Using
        Finally
            AppGlobals.NameList = names
        End Try
    End Sub

    ' View > the tiles view (ButtonState.Standard): the main window's procedure buttons take their
    ' look from the hidden tile template, ProcButtonMediumBase (PassFrm.ApplyButtonStyle).
    <Fact>
    Public Sub TilesViewButtonsTakeTheTileTemplate()
        Dim recent() As Integer = AppGlobals.IndexD
        Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
        Dim scaleX As Single = AppGlobals.AnalysisData.ScaleFactorX, scaleY As Single = AppGlobals.AnalysisData.ScaleFactorY
        Try
            ' The tile's image is the procedure's large image at half the screen scale.
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
            AppGlobals.IndexD = {1, 3}
            AppGlobals.RegionRecords(3).Name = "Proc3"
            AppGlobals.RegionRecords(3).ImageLarge = ImageResources.Procs_Recent
            SetHidden(main, "_configPath", "31")
            CallHidden(main, "SetDisplayMode", 2)
            Dim button = main.ContentPanel.Controls.OfType(Of Windows.Forms.Button)().Single(Function(b) b.Text = "Proc3")
            Assert.Equal(main.ProcButtonMediumBase.Size, button.Size)
        Finally
            SetHidden(main, "_buttonBinder", 0)
            AppGlobals.AnalysisData.ScaleFactorX = scaleX
            AppGlobals.AnalysisData.ScaleFactorY = scaleY
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.RegionRecords(3).ImageLarge = Nothing
            AppGlobals.IndexD = recent
        End Try
    End Sub

    ' Help > View PDF: the main window's item opens its document in the documents folder through
    ' ShellHelper.OpenPath; the document here is a script that leaves a mark when it is opened.
    <Fact>
    Public Sub HelpItemOpensItsDocument()
        Dim mark As String = Path.Combine(folder, "opened")
        AppGlobals.ReportSubtitle = Path.Combine(folder, "docs")
        Dim document As String = AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & StringTable5.GetResourceId(327897) & StringTable5.GetResourceId(310787)
        MarkingDocument.Write(document, mark)

        MenuCommands.HelpMenuClicked(MyServices.Forms.GetPassForm().Menu_Help_ViewPDF_QuickStart, EventArgs.Empty)
        Assert.True(MarkingDocument.WasOpened(mark))
    End Sub

    ' The tool bar's Favorites drop-down, filled beside the Favorites list (SetPanelState), gives its cells the
    ' width of the list's items, so a long procedure name shows whole in the grid that opens.
    <Fact>
    Public Sub FavouritesDropDownShowsLongNamesWhole()
        Dim favourites() As Integer = AppGlobals.IndexC
        Dim name As String = AppGlobals.RegionRecords(4).Name
        Try
            AppGlobals.IndexC = {1, 4}
            AppGlobals.RegionRecords(4).Name = "Two-Sample T-Tests Assuming Equal Variance"
            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            PanelLayout.SetPanelState(PanelLayout.ValueKind.Zero, main, True)
            Dim button As Controls.DropDownButtonOrange = main.FavoritesButton
            Assert.InRange(button.ButtonWidth, Windows.Forms.TextRenderer.MeasureText(AppGlobals.RegionRecords(4).Name, button.Font).Width, Integer.MaxValue)
        Finally
            AppGlobals.RegionRecords(4).Name = name
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' The favourites dialog's only favourite, chosen, is both the first and the last: neither
    ' Move Up nor Move Down is enabled, as neither can move it.
    <Fact>
    Public Sub OnlyFavouriteCanMoveNeitherUpNorDown()
        Dim favourites() As Integer = AppGlobals.IndexC
        Dim up As Boolean = True, down As Boolean = True
        Try
            AppGlobals.IndexC = {1, 3}
            AppGlobals.RegionRecords(3).Name = "Proc3"
            OnFavouritesDialog(Sub(dialog)
                                   dialog.FavoritesListBox.SelectedIndex = 0
                                   up = dialog.MoveUpButton.Enabled
                                   down = dialog.MoveDownButton.Enabled
                                   dialog.CancelButton.PerformClick()
                               End Sub)
            Assert.False(up)
            Assert.False(down)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' The last favourite, chosen, can't move down; a procedure added after it makes it the last but
    ' one, and Move Down is enabled for it.
    <Fact>
    Public Sub FavouriteBeforeAnAddedOneCanMoveDown()
        Dim favourites() As Integer = AppGlobals.IndexC
        Dim name As String = AppGlobals.RegionRecords(4).Name
        Dim downBefore As Boolean = True, downAfter As Boolean = False
        Try
            AppGlobals.IndexC = {1, 3}
            AppGlobals.RegionRecords(3).Name = "Proc3"
            AppGlobals.RegionRecords(4).Name = "Proc4"
            OnFavouritesDialog(Sub(dialog)
                                   dialog.FavoritesListBox.SelectedIndex = 0
                                   downBefore = dialog.MoveDownButton.Enabled
                                   dialog.ProcedureListBox.SelectedItem = "Proc4"
                                   dialog.AddtoFavsBtn.PerformClick()
                                   downAfter = dialog.MoveDownButton.Enabled
                                   dialog.CancelButton.PerformClick()
                               End Sub)
            Assert.False(downBefore)
            Assert.True(downAfter)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.RegionRecords(4).Name = name
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' The favourites dialog's Move Up, Move Down and Remove move and take off the chosen favourite, and OK keeps the
    ' list as it then stands: 3 4 5 with 5 moved up, 3 moved down and the last removed is 5 3.
    <Fact>
    Public Sub FavouritesMovedAndRemovedAreKeptOnOk()
        Dim favourites() As Integer = AppGlobals.IndexC
        Try
            AppGlobals.IndexC = {3, 3, 4, 5}
            For proc As Integer = 3 To 5
                AppGlobals.RegionRecords(proc).Name = "Proc" & proc
            Next
            OnFavouritesDialog(Sub(dialog)
                                   dialog.FavoritesListBox.SelectedIndex = 2
                                   dialog.MoveUpButton.PerformClick()
                                   dialog.FavoritesListBox.SelectedIndex = 0
                                   dialog.MoveDownButton.PerformClick()
                                   dialog.FavoritesListBox.SelectedIndex = 2
                                   dialog.RemoveButton.PerformClick()
                                   dialog.OKButton.PerformClick()
                               End Sub)
            Assert.Equal({2, 5, 3}, AppGlobals.IndexC)
        Finally
            For proc As Integer = 3 To 5
                AppGlobals.RegionRecords(proc).Name = Nothing
            Next
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' Customize Favorites: a procedure added in the favourites dialog is in the main window's
    ' Favorites list, its tool bar's Favorites drop-down and its Favorites node (30), and in the
    ' dialog's list when it opens again.
    <Fact>
    Public Sub FavouriteAddedShowsInTheListsAndTheNode()
        Dim favourites() As Integer = AppGlobals.IndexC
        Dim listed As String = ""
        Try
            ReDim AppGlobals.IndexC(0)
            AppGlobals.RegionRecords(3).Name = "Proc3"
            OnFavouritesDialog(Sub(dialog)
                                   dialog.ProcedureListBox.SelectedItem = "Proc3"
                                   dialog.AddtoFavsBtn.PerformClick()
                                   dialog.OKButton.PerformClick()
                               End Sub)

            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            Assert.Equal("Proc3", main.FavoritesList.Items(0).Text)
            Assert.Equal(1, main.FavoritesButton.ButtonCount)
            Assert.Equal("Proc3", main.FavoritesButton.DDWT.ButtonTextString)
            ' The search row's Favorites button shows the node (the window is not shown, so its click is raised).
            Click(main.CatFavorites)
            Assert.Contains(main.ContentPanel.Controls.OfType(Of Windows.Forms.Button)(), Function(b) b.Text = "Proc3")

            OnFavouritesDialog(Sub(dialog)
                                   listed = String.Join(";", dialog.FavoritesListBox.Items.Cast(Of String)())
                                   dialog.CancelButton.PerformClick()
                               End Sub)
            Assert.Equal("Proc3", listed)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' A procedure button's context item (PassFrm.UpdateRecentList) adds the button's procedure to the
    ' favourites elsewhere than the Favorites node: it shows in the main window's Favorites list and in
    ' its Favorites node (30). In that node, the same item takes it off the favourites.
    <Fact>
    Public Sub ButtonItemAddsTheFavouriteAndTakesItOffInTheFavoritesNode()
        Dim favourites() As Integer = AppGlobals.IndexC, recent() As Integer = AppGlobals.IndexD
        Try
            ReDim AppGlobals.IndexC(0)
            AppGlobals.IndexD = {1, 3}
            AppGlobals.RegionRecords(3).Name = "Proc3"
            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            For Each node As Integer In {31, 30}
                main.FillListBoxfromNode(node)
                Dim button = main.ContentPanel.Controls.OfType(Of Windows.Forms.Button)().Single(Function(b) b.Text = "Proc3")
                CallHidden(button, "OnMouseDown", New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, 5, 5, 0))
                CallHidden(main, "OnMenuItemClick", main.ExportMenu, EventArgs.Empty)
                If node = 31 Then
                    Assert.Equal({1, 3}, AppGlobals.IndexC)
                    Assert.Equal("Proc3", main.FavoritesList.Items(0).Text)
                End If
            Next
            Assert.Equal({0}, AppGlobals.IndexC)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.IndexC = favourites
            AppGlobals.IndexD = recent
        End Try
    End Sub

    ' A procedure button's context items: Load opens its procedure as the button does (73, the data spreadsheet, here),
    ' and PDF opens the procedure's document through ShellHelper.OpenPath. (A list holding 73 stops at hidden texts, so
    ' the button is pressed as the lists make it.)
    <Fact>
    Public Sub ButtonContextItemsOpenTheProcedureAndItsDocument()
        Dim mark As String = Path.Combine(folder, "opened")
        Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
        Try
            AppGlobals.RegionRecords(73).Name = "Proc73"
            AppGlobals.RegionRecords(73).DocumentName = "Proc73"
            AppGlobals.ReportSubtitle = Path.Combine(folder, "docs")
            MarkingDocument.Write(AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & "Proc73" & StringTable5.GetResourceId(310787), mark)
            MyServices.Forms.GetSpreadsheetForm().Hide()
            CallHidden(main, "OnProcButtonMouseDown", New Global.Controls.ButtonOrange With {.Text = "Proc73"}, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, 5, 5, 0))
            CallHidden(main, "OnMenuItemClick", main.ViewMenu, EventArgs.Empty)
            Assert.True(MyServices.Forms.GetSpreadsheetForm().Visible)
            CallHidden(main, "OnMenuItemClick", main.DoeGroup, EventArgs.Empty)
            Assert.True(MarkingDocument.WasOpened(mark))
        Finally
            MyServices.Forms.GetSpreadsheetForm().Hide()
            AppGlobals.RegionRecords(73).Name = Nothing
            AppGlobals.RegionRecords(73).DocumentName = Nothing
        End Try
    End Sub

    ' Procedures 62 and 73 open their own windows from their buttons (PassFrm.SelectProcedure), whatever else is open.
    ' Added in Customize Favorites, the main window's Favorites list's items (MenuCommands.WindowTagMenuClicked, which
    ' opens by number through PanelModule.OpenSelectedForm) open the same windows, also with six problems open (the six
    ' calculators, from the Tools menu): they built a procedure panel, which stopped in its Panel_Init and left the
    ' procedure counted as open, and the six-problem limit refused them.
    <Fact>
    Public Sub FavouriteProcedureWindowAndSpreadsheetOpenAsFromTheirButtons()
        Dim favourites() As Integer = AppGlobals.IndexC
        Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
        Dim tools() As Windows.Forms.ToolStripMenuItem = {main.Menu_Tools_ProbCalculator, main.Menu_Tools_SDEstimator, main.Menu_Tools_ChiSquare, main.Menu_Tools_ORProp, main.Menu_Tools_SurvivalConversion, main.Menu_Tools_Means2Sm}
        Try
            ReDim AppGlobals.IndexC(0)
            AppGlobals.RegionRecords(62).Name = "Proc62"
            AppGlobals.RegionRecords(73).Name = "Proc73"
            OnFavouritesDialog(Sub(dialog)
                                   For Each name As String In {"Proc62", "Proc73"}
                                       dialog.ProcedureListBox.SelectedItem = name
                                       dialog.AddtoFavsBtn.PerformClick()
                                   Next
                                   dialog.OKButton.PerformClick()
                               End Sub)
            For Each item In tools
                MenuCommands.ToolsMenuClicked(item, EventArgs.Empty)
            Next
            Assert.Equal(6, PanelModule.SumFlags())
            Assert.Equal(0, ModalForms.CountClosedWhile(Sub()
                                                            main.FavoritesList.Items(0).PerformClick()
                                                            main.FavoritesList.Items(1).PerformClick()
                                                        End Sub))
            Assert.True(My.Forms.ProcedureWindow.Visible)
            Assert.True(MyServices.Forms.GetSpreadsheetForm().Visible)
            Assert.Equal(0, AppGlobals.RegionRecords(62).Entered + AppGlobals.RegionRecords(73).Entered)
        Finally
            For Each proc As Integer In {62, 73, 72, 75, 137, 138, 144, 305}
                AppGlobals.RegionRecords(proc).Entered = 0
            Next
            For Each f As Windows.Forms.Form In {My.Forms.ProbCalcFrm, My.Forms.SigmaFrm, My.Forms.ChiSquareFrm, My.Forms.OddsRatioFrm, My.Forms.SurviveFrm, My.Forms.Means2SmFrm}
                f.Close()
            Next
            AppGlobals.RegionRecords(62).Name = Nothing
            AppGlobals.RegionRecords(73).Name = Nothing
            My.Forms.ProcedureWindow.Close()
            MyServices.Forms.GetSpreadsheetForm().Hide()
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' The search row's Recent button shows node 31; its procedure buttons' context item adds to the favourites, and
    ' keeps the add caption FillListBoxfromNode gives it in every node but the Favorites node.
    <Fact>
    Public Sub RecentListContextItemKeepsItsAddCaption()
        Dim recent() As Integer = AppGlobals.IndexD
        Try
            AppGlobals.IndexD = {1, 3}
            AppGlobals.RegionRecords(3).Name = "Proc3"
            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            Click(main.CatRecent)
            Assert.Equal(StringTable5.GetResourceId(143187), main.ExportMenu.Text)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.IndexD = recent
        End Try
    End Sub

    ' The search row's All button shows node 32, every procedure with a name (PassFrm.BuildIndexList joins them with
    ' ": " and drops the last separator whole).
    <Fact>
    Public Sub AllListShowsTheNamedProcedures()
        Try
            AppGlobals.RegionRecords(3).Name = "Proc3"
            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            Click(main.CatAll)
            Assert.Equal("Proc3", main.ContentPanel.Controls.OfType(Of Windows.Forms.Button)().Single().Text)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
        End Try
    End Sub

    ' Two list clicks that wait while the main window is busy (Recent, then Favorites) leave the list last clicked:
    ' the first fill lets the second through as it shows its wait cursor (PassFrm.HandleNodeSelection).
    <Fact>
    Public Sub QueuedListClicksShowTheLastList()
        Dim favourites() As Integer = AppGlobals.IndexC, recent() As Integer = AppGlobals.IndexD
        Try
            AppGlobals.IndexC = {1, 144}
            AppGlobals.IndexD = {1, 3}
            AppGlobals.RegionRecords(3).Name = "Proc3"
            AppGlobals.RegionRecords(144).Name = "Odds"
            Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
            Dim window As IntPtr = main.Handle
            main.BeginInvoke(New Action(Sub() Click(main.CatRecent)))
            main.BeginInvoke(New Action(Sub() Click(main.CatFavorites)))
            Windows.Forms.Application.DoEvents()
            Assert.Equal("Odds", main.ContentPanel.Controls.OfType(Of Windows.Forms.Button)().Single().Text)
        Finally
            AppGlobals.RegionRecords(3).Name = Nothing
            AppGlobals.RegionRecords(144).Name = Nothing
            AppGlobals.IndexC = favourites
            AppGlobals.IndexD = recent
        End Try
    End Sub

    ' A category's procedure buttons, more rows than the main window's panel shows, keep clear of its vertical scroll
    ' bar (PassFrm.PlaceProcButton): rows as wide as the panel put their last button under the bar.
    <Fact>
    Public Sub ProcedureButtonsKeepClearOfTheScrollBar()
        Dim main As PASS_2010.PassFrm = MyServices.Forms.GetPassForm()
        Dim categories As Object = GetHidden(main, "_categories"), width As Integer = main.Width
        Try
            ' Seven buttons of the default 75 pixels, 4 apart, fill the panel's width.
            main.Width += 7 * 79 + 1 - main.ContentPanel.ClientSize.Width
            SetHidden(main, "_categories", {New ProcessStates.CategoryRecord With {.ShortPrompts = Enumerable.Range(0, 201).ToArray()}})
            CallHidden(main, "LoadCategory", 0)
            Dim room As Integer = main.ContentPanel.ClientSize.Width - Windows.Forms.SystemInformation.VerticalScrollBarWidth
            Assert.All(main.ContentPanel.Controls.Cast(Of Windows.Forms.Control)(), Sub(button) Assert.InRange(button.Right, 0, room))
        Finally
            SetHidden(main, "_categories", categories)
            main.Width = width
        End Try
    End Sub

End Class
