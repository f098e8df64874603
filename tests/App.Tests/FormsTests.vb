Imports System.Windows.Forms

Public Class FormsTests

    ' Closing the main window asks ExitWindowFrm what to do (PassFrm.OnFormClosing, while the program is not
    ' shutting down): closed without an answer, the window stays as it was; Minimize minimises it. Either way
    ' the close itself is cancelled. The dialog is answered by a timer that runs in its modal loop.
    <Fact>
    Public Sub ClosingTheMainWindowAsksWhetherToMinimise()
        Charting.AppGlobals.IsActive = False
        Charting.AppGlobals.WindowIndex = 0
        Dim onClosing As Reflection.MethodInfo = GetType(PASS_2010.PassFrm).GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly, Nothing, {GetType(Object), GetType(FormClosingEventArgs)}, Nothing)
        Using main As New PASS_2010.PassFrm
            main.IsInitialized = True
            For Each answer As Integer In {-1, 0}
                Dim chosen As Integer = answer
                Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
                Using answerer As New Timer With {.Interval = 300}
                    AddHandler answerer.Tick, Sub()
                                                  For Each dialog As PASS_2010.ExitWindowFrm In Application.OpenForms.OfType(Of PASS_2010.ExitWindowFrm)().ToList()
                                                      answerer.Stop()
                                                      If chosen < 0 Then dialog.Close() Else dialog.Controls.OfType(Of Button)().Single(Function(b) CInt(b.Tag) = chosen).PerformClick()
                                                  Next
                                              End Sub
                    answerer.Start()
                    onClosing.Invoke(main, {main, closing})
                End Using
                Assert.True(closing.Cancel)
                Assert.Equal(If(answer = 0, FormWindowState.Minimized, FormWindowState.Normal), main.WindowState)
            Next
        End Using
    End Sub

    ' File > Exit closes the program's windows (LicenseChecker.CloseAllWindows), first asking to save the report with
    ' changes; answered Cancel there, nothing closes.
    <Fact>
    Public Sub ExitItemAsksToSaveTheChangedReport()
        Dim output As PASS_2010.OutputFrm = Charting.AppGlobals.OutputForm, index As Integer = Charting.AppGlobals.FileIndex
        Using main As New PASS_2010.PassFrm, report As New PASS_2010.OutputFrm(Charting.ScreenLayoutHelper.DpiMode.SystemAware, 0)
            Try
                Charting.AppGlobals.OutputForm = report
                Charting.AppGlobals.FileIndex = 0
                report._fileHandler.DocumentDirty = True
                Assert.Equal(1, ModalForms.CountClosedWhile(Sub() main.menuHomeExit.PerformClick(), answer:="Cancel"))
                Assert.True(report._fileHandler.DocumentDirty)
            Finally
                Charting.AppGlobals.OutputForm = output
                Charting.AppGlobals.FileIndex = index
            End Try
        End Using
    End Sub

    ' View > Expand All opens every category of the main window's tree, View > Collapse All closes them all.
    <Fact>
    Public Sub ViewItemsExpandAndCollapseTheWholeTree()
        Using main As New PASS_2010.PassFrm
            GetType(PASS_2010.PassFrm).GetMethod("BuildTreeNodes", HiddenMember, Nothing, Type.EmptyTypes, Nothing).Invoke(main, Nothing)
            Dim categories = main.Tree.Nodes.Cast(Of TreeNode)().Where(Function(n) n.Nodes.Count > 0).ToList()
            Assert.NotEmpty(categories)
            main.MenuItemTwo.PerformClick()
            Assert.True(categories.All(Function(n) n.IsExpanded))
            main.MenuItemThree.PerformClick()
            Assert.True(categories.All(Function(n) Not n.IsExpanded))
        End Using
    End Sub

    ' The main window's tool bar keeps its show/hide toggle (Button01, OnToggleToolbarClick) as the window is
    ' sized: OnFormResize hides only what stands within 10 pixels of PrintButton or SaveButton. (The window's
    ' Load stops at hidden texts, so its tool bar is shown in a window of its size and the handler is called
    ' by name.)
    <Fact>
    Public Sub ResizedMainWindowKeepsItsToolbarToggle()
        Charting.AppGlobals.PageLayoutSettings = New Charting.Codes.PageLayout2
        Using main As New PASS_2010.PassFrm, host As New Form With {.ClientSize = main.ClientSize}
            host.Controls.Add(main.HeaderPanel)
            host.Show()
            CallHidden(main, "OnFormResize", main, EventArgs.Empty)

            Assert.True(main.Button01.Visible)
            Assert.True(main.OkButton.Visible)
        End Using
    End Sub

    ' The main window's procedure column, docked strips above and below its tree: Tab from the search box (which the
    ' Load focuses) walks its rows from the top down, the tree after the buttons above it and the help row at its foot
    ' last; the procedure area beside it likewise, the title row's display-mode buttons before the procedure buttons
    ' below them. (The Load stops at hidden texts, so the split view is shown in a window of its size, with a procedure
    ' button added as the lists add theirs.)
    <Fact>
    Public Sub MainWindowPanesTabWalkTheirRowsFromTheTop()
        EmptyHelpTables()
        Dim rows As New List(Of String)
        Using main As New PASS_2010.PassFrm, host As New Form With {.ClientSize = main.ClientSize}
            host.Controls.Add(main.MainSplitContainer)
            ReDim main.ButtonCats(0)
            CallHidden(main, "AddProcButton", "procedure", 1)
            AddHandler host.Shown, Sub()
                                       Dim current As Control = main.ComboBox
                                       Do
                                           current = TabFrom(host, current)
                                           If current Is main.ComboBox OrElse rows.Count = 9 Then Exit Do
                                           Dim row As String = If(current Is main.Tree, current.Name, current.Parent.Name)
                                           If rows.LastOrDefault() <> row Then rows.Add(row)
                                       Loop
                                       host.Close()
                                   End Sub
            host.ShowDialog()
        End Using
        Assert.Equal({"Panel26", "PanelNC2", "PanelTwo", "Tree", "panelHelp", "PanelNC6", "ContentPanel"}, rows)
    End Sub

    ' A procedure window's strips docked at the top (the menu bar with its tool bar toggle, the tool bar, the side row with
    ' Close and help): Tab from the run button at the foot of the fields goes through them from the top down, and on to the
    ' fields, past the read-only notes (no tab stop, as the chi-square window's notes). (The Load stops at hidden texts,
    ' so they are shown in a window of its size.)
    <Fact>
    Public Sub ProcedureWindowTabWalksItsStripsFromTheTop()
        Dim strips As New List(Of String)
        Dim reached As Control = Nothing
        Using panel As New PASS_2010.PanelFrm, host As New Form With {.ClientSize = panel.ClientSize}
            host.Controls.AddRange(panel.Controls.Cast(Of Control)().ToArray())
            AddHandler host.Shown, Sub()
                                       Dim current As Control = panel.GreenButton
                                       Do
                                           current = TabFrom(host, current)
                                           Dim strip As Control = current
                                           While strip.Parent IsNot host : strip = strip.Parent : End While
                                           If strip Is panel.panel_SplitContainer1 OrElse strips.Count = 9 Then reached = current : Exit Do
                                           If strips.LastOrDefault() <> strip.Name Then strips.Add(strip.Name)
                                       Loop
                                       host.Close()
                                   End Sub
            host.ShowDialog()
        End Using
        Assert.Equal({"PanelMenuStrip", "MainPanel", "SidePanel"}, strips)
        Assert.Equal("GreenButton", reached.Name)
    End Sub

    ' A procedure panel's locked field (its record's IsLocked 1) is built disabled: the panel's build stopped at a locked
    ' text box, given a see-through back colour that text boxes refuse. (The Load stops at hidden texts, so the row is
    ' added by name as Panel_Init adds each record's.)
    <Fact>
    Public Sub PanelBuildsALockedTextFieldDisabled()
        Dim fields(1) As Charting.PassStructures.WorksheetData
        fields(1).ControlKind = 0
        fields(1).IsLocked = 1
        Using panel As New PASS_2010.PanelFrm
            ReDim panel.LayoutPanel1(1), panel.Textbox1(1), panel.Label1(1), panel.Button1(1)
            panel.LayoutPanel1(1) = New Global.Controls.PanelNC
            SetHidden(panel, "Records", fields)
            CallHidden(panel, "AddRowControls", 1, 0, 1, "Value", 10, 10, 0, 30, 100)
            Assert.False(panel.Textbox1(1).Enabled)
        End Using
    End Sub

    ' The output window's text stays its first stop; after it Tab takes the strips docked at the top from the top down
    ' (the menu bar with its tool bar toggle, the tool bar with its PDF button before Help, the page and zoom bar), and
    ' the tree's heading with its buttons before the tree.
    <Fact>
    Public Sub OutputWindowTabWalksItsStripsFromTheTop()
        Using output As New PASS_2010.OutputFrm(Charting.ScreenLayoutHelper.DpiMode.Unaware, 0)
            For Each pair As Control() In {New Control() {output.MainSplitContainer, output.Panel8}, New Control() {output.Panel8, output.PrimaryPanel}, New Control() {output.PrimaryPanel, output.SecondaryPanel}, New Control() {output.EighthButton, output.NinthButton}, New Control() {output.PanelNavPane, output.NavigationTree}}
                Assert.True(pair(0).TabIndex < pair(1).TabIndex, pair(0).Name & " after " & pair(1).Name)
            Next
        End Using
    End Sub

    ' The control that Tab from current reaches in the window shown (SelectNextControl, as the Tab key does), inside any
    ' container it enters (the host window is not focused under Xvfb, so no control reports Focused).
    Private Shared Function TabFrom(ByVal host As Form, ByVal current As Control) As Control
        host.SelectNextControl(current, True, True, True, True)
        current = host.ActiveControl
        While TypeOf current Is ContainerControl AndAlso CType(current, ContainerControl).ActiveControl IsNot Nothing
            current = CType(current, ContainerControl).ActiveControl
        End While
        Return current
    End Function

    ' The main window's procedure column keeps the width its Load gives it (SplitterDistance ScaleX(300),
    ' then PlaceFormOnScreen) when the window is placed at the least size the code keeps (710 by 520), so
    ' the category buttons above the tree stand whole in it.
    <Fact>
    Public Sub MainWindowAtItsLeastSizeShowsTheCategoryButtonsWhole()
        Charting.AppGlobals.AnalysisData.ScalingActive = False
        Using main As New PASS_2010.PassFrm
            main.MainSplitContainer.SplitterDistance = Charting.ScreenLayoutHelper.ScaleX(300)
            main.Size = New Drawing.Size(Charting.ScreenLayoutHelper.ScaleX(710), Charting.ScreenLayoutHelper.ScaleY(520))
            Dim row As Control = main.CatAll.Parent
            Assert.Empty(row.Controls.Cast(Of Control)().Where(Function(b) Not row.ClientRectangle.Contains(b.Bounds)).Select(Function(b) b.Name))
        End Using
    End Sub

    ' The main window's Window menu sets the numbered output windows apart with Menu_Window_Separator2, which
    ' PanelLayout.SetFormProperties shows only while one is open, as in the panel and output windows: with
    ' none open no two separators stand together, with one the separator stands right above it. (The window
    ' list reaches the items by hidden member names, so the test sets them as it does.)
    <Fact>
    Public Sub MainWindowMenuSetsNumberedOutputWindowsApart()
        Using main As New PASS_2010.PassFrm
            Dim items As ToolStripItemCollection = main.WindowMenu.DropDownItems
            For Each open As Boolean In {False, True}
                For Each item As ToolStripItem In {main.Menu_Window_OutputSaved1, main.Menu_Window_OutputSaved2, main.Menu_Window_OutputSaved3, main.Menu_Window_OutputSaved4, main.Menu_Window_OutputSaved5}
                    item.Available = False
                Next
                main.Menu_Window_Separator2.Available = open
                main.Menu_Window_OutputSaved1.Available = open
                Dim shown As List(Of ToolStripItem) = items.Cast(Of ToolStripItem)().Where(Function(i) i.Available).ToList()
                Assert.DoesNotContain(Enumerable.Range(1, shown.Count - 1), Function(k) TypeOf shown(k) Is ToolStripSeparator AndAlso TypeOf shown(k - 1) Is ToolStripSeparator)
                If open Then Assert.Same(main.Menu_Window_Separator2, shown(shown.IndexOf(main.Menu_Window_OutputSaved1) - 1))
            Next
        End Using
    End Sub

    ' Help > Contact Us in a procedure panel and in the output window opens the contact window, as the
    ' main window's item does: MenuCommands.HelpMenuClicked serves their Help items under the main
    ' window's item names.
    <Fact>
    Public Sub PanelAndOutputContactItemsOpenTheContactWindow()
        Dim opened As New List(Of Form)
        Using closer As New Timer With {.Interval = 300}, output As New PASS_2010.OutputFrm(Charting.ScreenLayoutHelper.DpiMode.Unaware, 0)
            AddHandler closer.Tick, Sub()
                                        closer.Stop()
                                        For Each contact As Form In Application.OpenForms.OfType(Of PASS_2010.ContactUsFrm)().ToList()
                                            opened.Add(contact) : contact.Close()
                                        Next
                                    End Sub
            For Each item As ToolStripMenuItem In {My.Forms.GetPanelForm().Menu_Help_ContactUs, output.Menu_Help_ContactUs}
                closer.Start()
                Charting.MenuCommands.HelpMenuClicked(item, EventArgs.Empty)
            Next
        End Using
        Assert.Equal(2, opened.Count)
    End Sub

    ' The axis-extension, colour, line-format and shape dialogs (PlotHelpers.EditAxisExtension, ChooseColor,
    ' EditLineFormat, EditShape) and the Help menu's About and Contact windows (MenuCommands.HelpMenuClicked) open centred over the window they
    ' are opened from, as the chart editors' other dialogs and the Help menu's citation dialog do; they opened at the
    ' screen's top-left corner. With no window
    ' manager here the centring itself is not done, so the dialogs' start position is what is checked as they open.
    <Theory>
    <InlineData("axis")>
    <InlineData("colour")>
    <InlineData("line")>
    <InlineData("shape")>
    <InlineData("about")>
    <InlineData("contact")>
    Public Sub WrittenDialogsOpenOverTheirWindow(ByVal dialog As String)
        Dim start As FormStartPosition = FormStartPosition.Manual
        Using closer As New Timer With {.Interval = 300}
            AddHandler closer.Tick, Sub()
                                        For Each modal As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                            closer.Stop()
                                            start = modal.StartPosition : modal.Close()
                                        Next
                                    End Sub
            closer.Start()
            Select Case dialog
                Case "axis" : Charting.PlotHelpers.EditAxisExtension(New Charting.Charting2.MetaType, "", 9)
                Case "colour" : Charting.PlotHelpers.ChooseColor(New Button, Drawing.Color.Red, 0)
                Case "shape"
                    Charting.LicenseChecker.InitializeTables() : Charting.PlotHelpers.InitializeSymbolTables()
                    Charting.PlotParameterReader.InitializeFills() : Charting.PlotParameterReader.InitializeGradients() : Charting.PlotParameterReader.ApplyDefaultStyles()
                    Dim plot As Charting.Charting2.ScatterPlotType
                    Charting.PlotHelpers.ApplyDefaults(plot)
                    Charting.PlotHelpers.EditShape(New Button, plot.Symbols.Group(1).Shape, "", 16)
                Case "line" : Charting.PlotHelpers.EditLineFormat("", New Charting.Charting2.LineGroupsStructure, New Charting.Charting2.LineAddEndsType, New Charting.Charting2.SymbolGroupsStructure, 0)
                Case "about" : Charting.MenuCommands.HelpMenuClicked(Charting.MyServices.Forms.GetPassForm().Menu_Help_About, EventArgs.Empty)
                Case "contact" : Charting.MenuCommands.HelpMenuClicked(Charting.MyServices.Forms.GetPassForm().ContactUsMenuItem, EventArgs.Empty)
            End Select
        End Using
        Assert.Equal(FormStartPosition.CenterParent, start)
    End Sub

    ' Escape closes Help > About and Help > Contact Us (MenuCommands.HelpMenuClicked), as Enter does on their Close button.
    <Fact>
    Public Sub AboutAndContactWindowsCloseAtEscape()
        Dim results As New List(Of DialogResult)
        Using closer As New Timer With {.Interval = 300}
            AddHandler closer.Tick, Sub()
                                        For Each modal As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                            closer.Stop()
                                            CallHidden(modal, "ProcessDialogKey", Keys.Escape)
                                            results.Add(modal.DialogResult) : modal.Close()
                                        Next
                                    End Sub
            For Each item As ToolStripMenuItem In {Charting.MyServices.Forms.GetPassForm().Menu_Help_About, Charting.MyServices.Forms.GetPassForm().ContactUsMenuItem}
                closer.Start()
                Charting.MenuCommands.HelpMenuClicked(item, EventArgs.Empty)
            Next
        End Using
        Assert.Equal({DialogResult.Cancel, DialogResult.Cancel}, results.ToArray())
    End Sub

    ' Help > Serial Number and Help > Citation in the main window open the registration and citation dialogs
    ' (MenuCommands.HelpMenuClicked, ShowDialogAndDispose and ShowAndDispose), each closed here by its Close button
    ' from a timer that runs in its modal loop; one the button left open is seen again and closed by its close box. The
    ' registration dialog re-checks the licence of a first start as it loads.
    <Fact>
    Public Sub SerialNumberAndCitationItemsOpenTheirDialogs()
        Charting.AppGlobals.PageLayoutSettings = New Charting.Codes.PageLayout2
        ' The registration dialog writes the serial to the licence settings file as it closes.
        Dim layoutFileBefore As String = Charting.AppGlobals.StatusText
        Charting.AppGlobals.StatusText = IO.Path.Combine(IO.Path.GetTempPath(), "registration-" & Guid.NewGuid().ToString("N") & ".ini")
        Dim opened As New List(Of Type)
        Dim main As PASS_2010.PassFrm = Charting.MyServices.Forms.GetPassForm()
        Using closer As New Timer With {.Interval = 300}
            AddHandler closer.Tick, Sub()
                                        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                            If opened.LastOrDefault() Is dialog.GetType() Then dialog.Close() Else Click(Descendants(dialog).First(Function(c) c.Name = "Btn_Close"))
                                            opened.Add(dialog.GetType())
                                        Next
                                    End Sub
            For Each item As ToolStripMenuItem In {main.Menu_Help_SerialNumber, main.Menu_Help_Citation}
                closer.Start()
                Charting.MenuCommands.HelpMenuClicked(item, EventArgs.Empty)
            Next
        End Using
        IO.File.Delete(Charting.AppGlobals.StatusText)
        Charting.AppGlobals.StatusText = layoutFileBefore
        Assert.Equal({GetType(PASS_2010.RegistrationFrm), GetType(PASS_2010.CitationFrm)}, opened)
    End Sub

    ' The registration dialog's link (LinkLabel1) and its title bar's help button open their documents through
    ' ShellHelper.OpenPath, which names a missing document in a message under title 486; the link is then marked
    ' visited. The dialog's Load re-checks the licence, so the link's and button's events are raised on it as built.
    <Fact>
    Public Sub RegistrationLinkAndHelpButtonReachTheirDocuments()
        Dim titles() As String = Charting.AppGlobals.TitleList
        Dim shown As New List(Of Form)
        Dim dialog As New PASS_2010.RegistrationFrm
        Try
            ReDim Charting.AppGlobals.TitleList(486)
            Charting.AppGlobals.TitleList(486) = "help-" & Guid.NewGuid().ToString("N")
            Charting.AppGlobals.ReportSubtitle = IO.Path.Combine(IO.Path.GetTempPath(), "help-" & Guid.NewGuid().ToString("N"))
            ModalForms.CountClosedWhile(Sub()
                                            GetType(LinkLabel).GetMethod("OnLinkClicked", HiddenMember).Invoke(dialog.LinkLabel1, {New LinkLabelLinkClickedEventArgs(New LinkLabel.Link())})
                                            GetType(Form).GetMethod("OnHelpButtonClicked", HiddenMember).Invoke(dialog, {New System.ComponentModel.CancelEventArgs()})
                                        End Sub, closedWindows:=shown)
            Assert.Equal({Charting.AppGlobals.TitleList(486), Charting.AppGlobals.TitleList(486)}, shown.Select(Function(w) w.Text))
            Assert.True(dialog.LinkLabel1.LinkVisited)
        Finally
            dialog.Dispose()
            Charting.AppGlobals.TitleList = titles
        End Try
    End Sub

    ' The scatter-plot editor's button strip: Tab from Cancel takes its help pair as it stands, the PDF button left of
    ' Help first, as in the chi-square window's pair. (The Load stops at hidden texts, so the strip is shown in a window
    ' of its size.)
    <Fact>
    Public Sub ScatterEditorTabTakesItsHelpPairFromTheLeft()
        Dim walked As New List(Of String)
        Using editor As New PASS_2010.ScatterPlotFrm1, host As New Form With {.ClientSize = editor.Panel_Buttons.Size}
            host.Controls.Add(editor.Panel_Buttons)
            AddHandler host.Shown, Sub()
                                       Dim current As Control = editor.Btn_Cancel
                                       For Each press In {1, 2}
                                           current = TabFrom(host, current)
                                           walked.Add(current.Name)
                                       Next
                                       host.Close()
                                   End Sub
            host.ShowDialog()
        End Using
        Assert.Equal({"Btn_PDF", "Btn_Help"}, walked)
    End Sub

    ' The histogram editor's pages that hold the parts' panels are walked by Tab row by row as their controls stand, and
    ' so is each panel on them: a control moved onto a page or into a part's panel is reached where it stands.
    <Fact>
    Public Sub HistogramEditorPagesTabRowByRow()
        Using editor As New PASS_2010.HistogramFrm
            AssertTabFollowsRows(editor.TabPanel_2, editor.TabPanel_5, editor.TabPanel_9, editor.TabPanel_10, editor.TabPanel_11, editor.TabPanel_12, editor.TabPanel_13)
        End Using
    End Sub

    ' The scatter-plot editor's pages likewise.
    <Fact>
    Public Sub ScatterEditorPagesTabRowByRow()
        Using editor As New PASS_2010.ScatterPlotFrm1
            AssertTabFollowsRows(editor.TabPanel_2, editor.TabPanel_3, editor.TabPanel_6, editor.TabPanel_7, editor.TabPanel_8, editor.TabPanel_9, editor.TabPanel_10)
        End Using
    End Sub

    ' In each container and the panels in it, each control that Tab reaches stands below the one before it, or right of
    ' it in the same row.
    Private Shared Sub AssertTabFollowsRows(ByVal ParamArray containers() As Control)
        For Each container As Control In containers
            Dim walk As List(Of Control) = container.Controls.Cast(Of Control)().Where(Function(c) c.TabStop OrElse c.HasChildren).OrderBy(Function(c) c.TabIndex).ToList()
            For i As Integer = 1 To walk.Count - 1
                Dim sameRow As Boolean = Math.Abs(walk(i).Top - walk(i - 1).Top) <= 4
                Assert.True(If(sameRow, walk(i).Left > walk(i - 1).Left, walk(i).Top > walk(i - 1).Top), walk(i - 1).Name & " before " & walk(i).Name)
            Next
            AssertTabFollowsRows(walk.Where(Function(c) TypeOf c Is Panel).ToArray())
        Next
    End Sub

    ' The scatter-plot editor's Tab from its panel toggle (NavButton) while the panel is folded (PointCount 0) goes to
    ' Button20 (ProcessCmdKey); the side button's selection leaves every page but the toggle's disabled, so Button20
    ' stands on that page, or the key was taken and the focus stayed on the toggle. (The Load stops at hidden texts,
    ' so the pages are shown in a window as the selection leaves them.)
    <Fact>
    Public Sub ScatterEditorTabFromThePanelToggleReachesButton20()
        Dim pointCount As Integer = Charting.AppGlobals.PointCount
        Dim reached As Control = Nothing
        Using editor As New PASS_2010.ScatterPlotFrm1, host As New Form With {.ClientSize = New Drawing.Size(600, 600)}
            For Each page As Control In {editor.NavButton.Parent, editor.Button20.Parent}.Distinct().ToList()
                page.Enabled = page Is editor.NavButton.Parent
                host.Controls.Add(page)
            Next
            Charting.AppGlobals.PointCount = 0
            AddHandler host.Shown, Sub()
                                       editor.NavButton.Focus()
                                       CallHidden(editor, "ProcessCmdKey", New Message, Keys.Tab)
                                       reached = host.ActiveControl
                                       host.Close()
                                   End Sub
            host.ShowDialog()
        End Using
        Charting.AppGlobals.PointCount = pointCount
        Assert.Equal("Button20", reached?.Name)
    End Sub

    ' The scatter-plot editor's Help and PDF buttons open the topic ShowHelp names (through
    ' LabelFormatter.ApplyLabelTemplate) and the document ShowMessage names, each through
    ' ShellHelper.OpenPath, which names a missing document in a message under title 486. The
    ' editor's Load stops at hidden texts, so the buttons' clicks are raised on the editor as built.
    <Fact>
    Public Sub ScatterEditorHelpButtonsReachTheirDocuments()
        Dim titles() As String = Charting.AppGlobals.TitleList
        Dim shown As New List(Of String)
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            ReDim Charting.AppGlobals.TitleList(486)
            Charting.AppGlobals.TitleList(486) = "help-" & Guid.NewGuid().ToString("N")
            Charting.AppGlobals.ReportSubtitle = IO.Path.Combine(IO.Path.GetTempPath(), "help-" & Guid.NewGuid().ToString("N"))
            Using closer As New Timer With {.Interval = 300}
                AddHandler closer.Tick, Sub()
                                            closer.Stop()
                                            For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                If open.Modal Then shown.Add(open.Text) : open.Close()
                                            Next
                                        End Sub
                For Each button As Control In {editor.Btn_Help, editor.Btn_PDF}
                    closer.Start()
                    Click(button)
                Next
            End Using
            Assert.Equal({Charting.AppGlobals.TitleList(486), Charting.AppGlobals.TitleList(486)}, shown)
        Finally
            editor.Dispose()
            Charting.AppGlobals.TitleList = titles
        End Try
    End Sub

End Class
