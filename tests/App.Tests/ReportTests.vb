Imports Charting
Imports PASS_2010

' The report writer's job: a section title, a row of values and a chart picture written through
' ReportWriter reach the output window's text, the title and the row as its navigation nodes, and
' the window saves the report as RTF and opens it again.
Public Class ReportTests
    Inherits WithOwnFolder

    <Fact>
    Public Sub SectionRowAndPictureReachTheOutputWindowAndItsNavigationTree()
        AppGlobals.AnalysisData.DpiX = 96
        AppGlobals.ColumnWidth = 1
        AppGlobals.PageLayoutSettings.ViewMode = 1
        AppGlobals.LineStructure.Font.FontName = "DejaVu Sans"
        AppGlobals.LineStructure.Font.Size = 10
        AppGlobals.LabelText = "Black"
        ' The recent list as the start sets it.
        AppGlobals.RecentFiles = New Specialized.StringCollection
        AppGlobals.FileCount = 8
        ' The windows are made but not shown: their Load stops at the window menu's hidden names.
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
        Dim output As OutputFrm = AppGlobals.ActiveOutputForm
        Dim picture As String = IO.Path.Combine(folder, "chart.png")
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(picture, Drawing.Imaging.ImageFormat.Png)
        End Using

        Dim layout As PassStructures.PlotLayout
        ReportWriter.PrepareFramesForUpdate(layout)
        layout.PageTitle.Title = "Sample Size"
        ReportWriter.SetRulerTabs(layout.Ruler, 2, 0.5, 3.0, 0, 1)
        ReportWriter.WriteReport(layout)
        ReportWriter.InvokeLateCall("Power", 0, 0.8, 0, layout)
        ReportWriter.AppendTextAndReset("Results", 0, layout)
        ReportWriter.WriteImage(picture, -1, 0.5)

        Assert.Contains("Power", output.textControl1.Text)
        Assert.Contains("0.8", output.textControl1.Text)
        Assert.Equal(1, output.NavigationTree.Nodes.Count)
        Assert.StartsWith("Sample Size", output.NavigationTree.Nodes(0).Text)
        Assert.StartsWith("Results", output.NavigationTree.Nodes(0).Nodes(0).Text)
        ' The window's file handler saves the report as RTF and opens it again with the same text.
        Dim saved As String = IO.Path.Combine(folder, "report.rtf")
        Dim written As String = output.textControl1.Text
        output._fileHandler.TextControl = output.textControl1 ' as the window's Load hands it on
        output._fileHandler.DocumentFileName = saved
        Assert.Equal(Windows.Forms.DialogResult.OK, output._fileHandler.FileSave())
        Assert.Contains("\picscalex50", IO.File.ReadAllText(saved))
        ' Emptied, the window's tree empties too; the opened report's sections come back in it.
        Dim section As String = output.NavigationTree.Nodes(0).Name
        output.ProcNotRunning = True
        output.textControl1.Text = ""
        Assert.Equal(0, output.NavigationTree.Nodes.Count)
        Assert.True(output._fileHandler.FileOpen())
        Assert.Equal(written, output.textControl1.Text)
        Assert.NotEmpty(output.NavigationTree.Nodes.Find(section, True))
    End Sub

    ' Send to Gallery (the output window's File menu) copies the output's report into the Gallery
    ' window, after the page-break text when the Gallery already holds a report.
    <Fact>
    Public Sub SendToGalleryAppendsTheOutputToTheGallery()
        AppGlobals.InputPath = IO.Path.GetTempPath()
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
        AppGlobals.ActiveOutputForm.textControl1.Text = "Power 0.8"
        AppGlobals.ActiveOutputForm.WindowMenuItemE.PerformClick()
        Assert.Equal("Power 0.8", AppGlobals.OutputForm.textControl1.Text)
        AppGlobals.ActiveOutputForm.WindowMenuItemE.PerformClick()
        Assert.Equal("Power 0.8" & StringTable5.GetResourceId(101395) & "Power 0.8", AppGlobals.OutputForm.textControl1.Text)
    End Sub

    ' Edit > Font with nothing selected opens on the format of the text typed at the caret and sets the format of the
    ' text typed next: characters typed after Bold is chosen in the dialog are bold in the saved report, and the
    ' dialog opened again in the plain text before them shows it plain.
    <Fact>
    Public Sub FontChosenWithNothingSelectedFormatsTheTextTypedNext()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "ab"
        Dim choice As String = "Bold", shown As String = Nothing
        Using chooser As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler chooser.Tick, Sub()
                                         For Each dialog In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                             Dim controls As New List(Of Windows.Forms.Control) From {dialog}
                                             For i As Integer = 0 To Integer.MaxValue
                                                 If i >= controls.Count Then Exit For
                                                 controls.AddRange(controls(i).Controls.Cast(Of Windows.Forms.Control)())
                                             Next
                                             Dim styles = controls.OfType(Of Windows.Forms.ListBox)().First(Function(l) l.Items.Contains("Bold"))
                                             shown = CStr(styles.SelectedItem)
                                             If choice IsNot Nothing Then styles.SelectedItem = choice
                                             controls.OfType(Of Windows.Forms.Button)().First(Function(b) b.Text = "OK").PerformClick()
                                         Next
                                     End Sub
            chooser.Start()
            output.ClickMenuItem5.PerformClick()
            TypeIntoReport(output, "xy")
            choice = Nothing
            output.textControl1.InputPosition = New TXTextControl.InputPosition(1)
            output.ClickMenuItem5.PerformClick()
        End Using
        Assert.Equal("Regular", shown)
        Assert.Equal("abxy", output.textControl1.Text)
        Dim saved As String = IO.Path.Combine(folder, "report.rtf")
        output.textControl1.Save(saved, TXTextControl.StreamType.RichTextFormat)
        Assert.Matches("\\b\b[^}]*xy", IO.File.ReadAllText(saved))
    End Sub

    ''' <summary>Types the characters into the report's text box at its caret, as the keyboard delivers them.</summary>
    Private Shared Sub TypeIntoReport(ByVal output As OutputFrm, ByVal text As String)
        Dim box = CType(GetHidden(output.textControl1, "Editor"), Windows.Forms.RichTextBox)
        For Each typed As Char In text
            Dim message As Windows.Forms.Message = Windows.Forms.Message.Create(box.Handle, &H102, New IntPtr(AscW(typed)), IntPtr.Zero)
            GetType(Windows.Forms.TextBoxBase).GetMethod("WndProc", HiddenMember).Invoke(box, {message})
        Next
    End Sub

    ' The output window's Edit menu offers its picture item (which opens the picture window on the
    ' selected picture) only while a picture is selected.
    <Fact>
    Public Sub EditMenuOffersThePictureItemOnlyWithAPictureSelected()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        Dim picture As String = IO.Path.Combine(folder, "chart.png")
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(picture, Drawing.Imaging.ImageFormat.Png)
        End Using
        output.Menu_Edit.ShowDropDown()
        Dim offered = output.Menu_Edit.DropDownItems.Cast(Of Windows.Forms.ToolStripItem)().Where(Function(i) i.Available).ToList()
        Assert.DoesNotContain(output.ClickMenuItem7, offered)
        Assert.DoesNotContain(output.HelpMenuItem, offered)
        output.Menu_Edit.HideDropDown()
        output.textControl1.Images.Add(New TXTextControl.Image With {.FileName = picture}, 0)
        output.textControl1.Select(0, 1)
        output.Menu_Edit.ShowDropDown()
        Assert.True(output.ClickMenuItem7.Available)
        output.Menu_Edit.HideDropDown()
    End Sub

    ' The tool bar's Copy button copies the selection also after the Edit menu was opened with nothing selected (the
    ' button clicks the menu's Copy item, which that opening had disabled).
    <Fact>
    Public Sub CopyButtonCopiesAfterTheEditMenuOpenedWithNothingSelected()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        Windows.Forms.Clipboard.SetText("before")
        output.Menu_Edit.ShowDropDown()
        output.Menu_Edit.HideDropDown()
        output.textControl1.Select(0, 5)
        Click(output.SixthButton)
        Assert.Equal("Power", Windows.Forms.Clipboard.GetText())
    End Sub

    ' The tree button beside the report (shown while the navigation tree is hidden) shows the tree and narrows its strip
    ' to 10 pixels, leaving none of the strip's controls cut there; the help and PDF buttons stayed in it as slivers.
    <Fact>
    Public Sub TreeShownLeavesNoControlCutInTheStripBesideTheReport()
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0), host As New Windows.Forms.Form
            host.Controls.Add(output.MainSplitContainer)
            host.Show()
            Click(output.TenthButton)
            Dim strip As Windows.Forms.Control = output.ButtonPanel
            Assert.Equal(10, strip.Width)
            Assert.Empty(strip.Controls.Cast(Of Windows.Forms.Control)().Where(Function(c) c.Visible AndAlso c.Right > strip.ClientSize.Width).Select(Function(c) c.Name))
        End Using
    End Sub

    ' The output window narrowed (570 wide, its Resize handler ArrangeControls) shows no tool-bar control over the
    ' help and PDF pair at its right end; the drop-down button before them covered the help button.
    <Fact>
    Public Sub NarrowedOutputWindowShowsNoToolBarButtonOverTheHelpPair()
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0), host As New Windows.Forms.Form With {.ClientSize = New Drawing.Size(570, 100)}
            host.Controls.Add(output.PrimaryPanel)
            host.Show()
            CallHidden(output, "ArrangeControls", output, EventArgs.Empty)
            Dim pair() As Windows.Forms.Control = {output.EighthButton, output.NinthButton}
            Assert.Empty(output.PrimaryPanel.Controls.Cast(Of Windows.Forms.Control)().Where(Function(c) c.Visible AndAlso Not pair.Contains(c) AndAlso pair.Any(Function(b) b.Bounds.IntersectsWith(c.Bounds))).Select(Function(c) c.Name))
        End Using
    End Sub

    ' View > Normal (the continuous view) hides the Fit to Window button, as its menu item; the window resized after it
    ' (ArrangeControls) keeps the button hidden, which it showed again among the zoom controls.
    <Fact>
    Public Sub ResizedContinuousViewKeepsFitToWindowHidden()
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0), host As New Windows.Forms.Form
            host.Controls.Add(output.SecondaryPanel)
            host.Show()
            output.Menu_View.DropDownItems("HelpMenu").PerformClick()
            CallHidden(output, "ArrangeControls", output, EventArgs.Empty)
            Assert.False(output.FifthButton.Visible)
        End Using
    End Sub

    ' When the picture window can't be opened on the selected picture (its picture data holds no
    ' chart after the PNG's end), the report still saves the picture as data, not as a link to the
    ' temporary file that the attempt wrote.
    <Fact>
    Public Sub PictureThatCannotBeOpenedStaysInTheSavedReport()
        ' The work files' names start with the work folder's path (their hidden separator is left out).
        AppGlobals.InputPath = IO.Path.Combine(folder, "work")
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Dim picture As String = IO.Path.Combine(folder, "plain.png")
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(picture, Drawing.Imaging.ImageFormat.Png)
        End Using
        output.WriteNewImage(picture, -1, 1)
        output.textControl1.Select(0, 1)
        ' The failed attempt's messages are closed as they come.
        Using closer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(x) Not TypeOf x Is OutputFrm AndAlso Not TypeOf x Is BigPicFrm).ToList()
                                            f.Close()
                                        Next
                                    End Sub
            closer.Start()
            output.ClickMenuItem7.PerformClick()
        End Using
        Dim saved As String = IO.Path.Combine(folder, "report.rtf")
        output.textControl1.Save(saved, TXTextControl.StreamType.RichTextFormat)
        Assert.Contains("\pict", IO.File.ReadAllText(saved))
    End Sub

    ' A report saved from the output window is in its recent files list at the next start
    ' (LicenseChecker.LoadSettings reads the list that the window's file handler writes).
    <Fact>
    Public Sub SavedReportIsInTheRecentFilesAtTheNextStart()
        Dim saved As String = IO.Path.Combine(folder, "report.rtf")
        Dim output As OutputFrm = SavedReport(saved)

        AppGlobals.RecentFiles = New Specialized.StringCollection
        LicenseChecker.LoadSettings()
        Assert.Equal({saved}, AppGlobals.RecentFiles.Cast(Of String)().ToArray())
    End Sub

    ' The recent files list in the output window's File menu shows a saved report's path with its ampersand (the menu
    ' draws its items' text through TextRenderer, which takes "&" for a mnemonic and hid it).
    <Fact>
    Public Sub RecentFilesMenuShowsAnAmpersandInThePath()
        Dim saved As String = IO.Path.Combine(folder, "R&D.rtf")
        Dim output As OutputFrm = SavedReport(saved)
        Dim item As Windows.Forms.ToolStripItem = output.MenuItem.DropDownItems(0)
        Assert.Equal(saved, item.Tag)
        Assert.Equal(Windows.Forms.TextRenderer.MeasureText(saved, item.Font, Drawing.Size.Empty, Windows.Forms.TextFormatFlags.NoPrefix), Windows.Forms.TextRenderer.MeasureText(item.Text, item.Font))
    End Sub

    ' An output window holding a report saved to the file saved through its file handler, the recent files list
    ' started empty.
    Private Shared Function SavedReport(ByVal saved As String) As OutputFrm
        AppGlobals.RecentFiles = New Specialized.StringCollection
        AppGlobals.FileCount = 8
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power"
        output._fileHandler.TextControl = output.textControl1
        output._fileHandler.DocumentFileName = saved
        output._fileHandler.FileSave()
        Return output
    End Function

    ' Window > (a numbered output window's item) shows the window of that title, also after a
    ' numbered window before it was closed and its slot emptied (SetFormProperties lists the open
    ' windows from the first item on), and with an ampersand in its title, which the item shows doubled.
    <Fact>
    Public Sub WindowItemShowsItsOutputWindowAfterAnEarlierOneClosedAndWithAnAmpersandInItsTitle()
        AppGlobals.FileIndex = 5
        ReDim AppGlobals.OutputForms(AppGlobals.FileIndex)
        Dim shown As Boolean
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 2) With {.Text = "Output 2 for R&D.rtf"}
            AppGlobals.OutputForms(2) = output
            AddHandler output.HandleCreated, Sub() shown = True
            output.Menu_Window_OutputSaved1.Text = "Output 2 for R&&D.rtf"
            ' Its Load stops at the window menu's hidden names; the error messages are closed.
            ModalForms.CountClosedWhile(Sub() MenuCommands.WindowMenuItemClicked(output.Menu_Window_OutputSaved1, EventArgs.Empty))
        End Using
        AppGlobals.OutputForms(2) = Nothing
        Assert.True(shown)
        ' Mono keeps the wait cursor the item sets over every window until it is put back.
        Assert.Equal(Windows.Forms.Cursors.Default, Windows.Forms.Cursor.Current)
    End Sub

    ' File > New Window makes a numbered output window in the first free slot (its Load stops at the window menu's
    ' hidden names, and New Window ends at ResetPanels's hidden member; their error messages are closed).
    <Fact>
    Public Sub NewWindowItemMakesANumberedWindowInTheFirstFreeSlot()
        Dim before() As Object = {AppGlobals.FileIndex, AppGlobals.OutputForms}
        AppGlobals.FileIndex = 2
        ReDim AppGlobals.OutputForms(2)
        Try
            Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
                ModalForms.CountClosedWhile(Sub()
                                                Try
                                                    output.ClickMenuItem6.PerformClick()
                                                Catch ex As MissingMemberException
                                                End Try
                                            End Sub)
            End Using
            Assert.NotNull(AppGlobals.OutputForms(1))
        Finally
            If AppGlobals.OutputForms(1) IsNot Nothing Then AppGlobals.OutputForms(1).Dispose()
            AppGlobals.FileIndex = CInt(before(0))
            AppGlobals.OutputForms = CType(before(1), OutputFrm())
        End Try
    End Sub

    ' An output window that opened the report file of the given name and RTF text as the recent files menu opens it
    ' (the recent files list started empty), with the number of message boxes the open showed.
    Private Function OpenedReport(ByVal name As String, ByVal rtf As String, Optional ByRef messages As Integer = 0, Optional ByRef opened As Boolean = False) As OutputFrm
        AppGlobals.RecentFiles = New Specialized.StringCollection
        Dim report As String = IO.Path.Combine(folder, name)
        IO.File.WriteAllText(report, rtf)
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output._fileHandler.TextControl = output.textControl1
        output.ProcNotRunning = True
        Dim done As Boolean
        messages = ModalForms.CountClosedWhile(Sub() done = output.FileOpen(report))
        opened = done
        Return output
    End Function

    ' Opens a node's right-click menu in the window's navigation tree (shown in a form of its own, expanded, the menu
    ' joined as the window's Load joins it), and clicks its Delete item; gives the item's text as the menu named it.
    Private Shared Function DeleteThroughRightClick(ByVal output As OutputFrm, ByVal node As Windows.Forms.TreeNode) As String
        CallHidden(output, "AttachMenuHandlers")
        Using host As New Windows.Forms.Form
            host.Controls.Add(output.NavigationTree)
            host.Show()
            output.NavigationTree.ExpandAll()
            Dim place As Drawing.Rectangle = node.Bounds
            CallHidden(output, "TreeView_MouseUp", output.NavigationTree, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, place.X + 2, place.Y + 2, 0))
            output.ContextMenu.Close()
            Dim named As String = output.EighthMenuItem.Text
            output.EighthMenuItem.PerformClick()
            Return named
        End Using
    End Function

    ' A report of two sections, each a title over a result title and a row, with the targets the
    ' report writer sets at each title's last character (section names "T1…", result names "T2…",
    ' two-character prefixes as the hidden ones are) and the navigation tree built from them, its
    ' menu joined as the window's Load joins it.
    Private Function TwoSectionReport() As OutputFrm
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        CallHidden(output, "AttachMenuHandlers")
        For Each line As String In {"T1A|Section A", "T2A|Results A", "|Power 0.8", "T1B|Section B", "T2B|Results B", "|Power 0.9"}
            Dim parts As String() = line.Split("|"c)
            output.textControl1.Selection.Text = parts(1)
            If parts(0) <> "" Then
                Dim position As Integer = output.textControl1.InputPosition.TextPosition
                output.textControl1.InputPosition = New TXTextControl.InputPosition(position - 1)
                output.textControl1.DocumentTargets.Add(New TXTextControl.DocumentTarget(parts(0)) With {.Name = parts(1)})
                output.textControl1.InputPosition = New TXTextControl.InputPosition(position)
            End If
            output.textControl1.Selection.Text = vbLf
        Next
        output.ProcNotRunning = True
        output.TreeView_Init()
        Return output
    End Function

    ' A chart picture copied in the report (Ctrl+C on it) and pasted with Edit > Paste over selected text takes the
    ' text's place, as pasted text does, in one step of Undo; the text stayed behind the picture ("abc " picture "def").
    <Fact>
    Public Sub PicturePastedOverSelectedTextTakesItsPlace()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        CallHidden(output, "AttachMenuHandlers")
        Dim picture As String = IO.Path.Combine(folder, "chart.png")
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(picture, Drawing.Imaging.ImageFormat.Png)
        End Using
        output.textControl1.Selection.Text = "abc def"
        output.textControl1.Images.Add(New TXTextControl.Image With {.FileName = picture}, 0)
        Dim written As String = output.textControl1.Text
        output.textControl1.Select(0, 1)
        output.textControl1.Copy()
        output.textControl1.Select(5, 3)
        output.ContextMenuEditPaste.PerformClick()
        Assert.Equal(ChrW(&HFFFC) & "abc " & ChrW(&HFFFC), output.textControl1.Text)
        output.Undo()
        Assert.Equal(written, output.textControl1.Text)
    End Sub

    ' The tree's Delete takes out the selected section's lines and no more (its selection spans
    ' line breaks), and Undo brings them back as they were.
    <Fact>
    Public Sub TreeDeleteTakesOutTheSectionAndUndoBringsItBack()
        Dim output As OutputFrm = TwoSectionReport()
        Dim written As String = output.textControl1.Text
        output.NavigationTree.SelectedNode = output.NavigationTree.Nodes(0)
        output.EighthMenuItem.PerformClick()
        Assert.Equal("Section B" & vbLf & "Results B" & vbLf & "Power 0.9" & vbLf, output.textControl1.Text)
        output.Undo()
        Assert.Equal(written, output.textControl1.Text)
    End Sub

    ' The tree's right-click menu on a section: Go To puts the caret on the section's title line, Copy copies the
    ' section's lines, and Cut takes them out onto the clipboard.
    <Fact>
    Public Sub TreeGoToCopyAndCutReachTheSelectedSection()
        Dim output As OutputFrm = TwoSectionReport()
        output.NavigationTree.SelectedNode = output.NavigationTree.Nodes(1)
        output.SixthMenuItem.PerformClick()
        Assert.Equal(4, output.textControl1.InputPosition.Line)
        output.NavigationTree.SelectedNode = output.NavigationTree.Nodes(0)
        Windows.Forms.Clipboard.SetText("before")
        output.SeventhMenuItem.PerformClick()
        Assert.StartsWith("Section A", Windows.Forms.Clipboard.GetText())
        Windows.Forms.Clipboard.SetText("before")
        output.NinthMenuItem.PerformClick()
        Assert.StartsWith("Section A", Windows.Forms.Clipboard.GetText())
        Assert.StartsWith("Section B", output.textControl1.Text)
    End Sub

    ' Collapse All and Expand All, in the View menu and in the tree's right-click menu, fold and unfold every section.
    <Fact>
    Public Sub TreeCollapseAndExpandAllFoldAndUnfoldEverySection()
        Dim output As OutputFrm = TwoSectionReport()
        Dim sections = output.NavigationTree.Nodes.Cast(Of Windows.Forms.TreeNode)()
        output.NavigationTree.ExpandAll()
        Dim fold = Sub(collapse As Windows.Forms.ToolStripItem, expand As Windows.Forms.ToolStripItem)
                       collapse.PerformClick()
                       Assert.True(sections.All(Function(n) Not n.IsExpanded))
                       expand.PerformClick()
                       Assert.True(sections.All(Function(n) n.IsExpanded))
                   End Sub
        fold(output.WindowMenuItemD, output.WindowMenuItemC)
        fold(output.PrintMenuItem2, output.ZoomMenuItem)
    End Sub

    ' With the caret at the end of the report, the tree lights the last section (or its last
    ' result), not the first.
    <Fact>
    Public Sub CaretAtTheEndOfTheReportLightsTheLastSection()
        Dim output As OutputFrm = TwoSectionReport()
        output.textControl1.Select(output.textControl1.Text.Length, 0)
        output.InputPositionEvents()
        Dim last As Windows.Forms.TreeNode = output.NavigationTree.Nodes(1)
        Assert.True(last.BackColor = output.NodeBackColor OrElse last.Nodes(0).BackColor = output.NodeBackColor)
        Assert.NotEqual(output.NodeBackColor, output.NavigationTree.Nodes(0).BackColor)
    End Sub

    ' In a report whose bookmarks stand at the start of their lines (a word processor's), the caret on a section's
    ' last line lights that section, not the next one, whose bookmark starts the line below.
    <Fact>
    Public Sub CaretOnTheLineBeforeASectionLightsItsOwnSection()
        Using output As OutputFrm = OpenedReport("starts.rtf", "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Intro\par {\*\bkmkstart I1a}{\*\bkmkend I1a}Input A\par row a\par {\*\bkmkstart I1b}{\*\bkmkend I1b}Input B\par row b\par}")
            output.textControl1.Select(output.textControl1.Text.IndexOf("row a") + 2, 0)
            output.InputPositionEvents()
            Assert.Equal(output.NodeBackColor, output.NavigationTree.Nodes(0).BackColor)
            Assert.NotEqual(output.NodeBackColor, output.NavigationTree.Nodes(1).BackColor)
        End Using
    End Sub

    ' A report file with a bookmark of one character (a word processor's "A") opens with its tree, as the recent
    ' files menu opens it: the tree's rebuild read the name's second character and threw, so the open said it
    ' failed and the tree stayed hidden under "Organizing Input...".
    <Fact>
    Public Sub ReportWithAOneCharacterBookmarkOpensWithItsTree()
        Dim messages As Integer, opened As Boolean
        Using output As OutputFrm = OpenedReport("notes.rtf", "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Intro\par {\*\bkmkstart A}Point{\*\bkmkend A}\par End\par}", messages, opened)
            Assert.Equal(0, messages)
            Assert.True(opened)
            Assert.Equal("", output.VersionLabel.Text)
            Dim node As Windows.Forms.TreeNode = output.NavigationTree.Nodes.Find("A", True).Single()
            ' Its node's menu, right-clicked, names a collection, and its Delete takes out the node's text.
            Assert.Equal("Delete this Collection", DeleteThroughRightClick(output, node))
            Assert.DoesNotContain("Point", output.textControl1.Text)
        End Using
    End Sub

    ' A report file whose first bookmark is no input field opens with an End node over it; that node's Delete, from
    ' its right-click menu, takes out the text before the first input field and keeps the rest (it threw: its
    ' selection read the End node's parent, and a top-level node has none).
    <Fact>
    Public Sub TreeDeleteOnTheEndNodeTakesOutTheTextBeforeTheFirstField()
        Dim messages As Integer
        Using output As OutputFrm = OpenedReport("toc.rtf", "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Title {\*\bkmkstart _Toc1}T{\*\bkmkend _Toc1}\par Intro\par Input {\*\bkmkstart I1b}F{\*\bkmkend I1b}\par Value\par}", messages)
            Assert.Equal(0, messages)
            Dim node As Windows.Forms.TreeNode = output.NavigationTree.Nodes(0)
            Assert.Equal("End", node.Text)
            DeleteThroughRightClick(output, node)
            Assert.Equal("Input F" & vbLf & "Value", output.textControl1.Text.TrimEnd(ChrW(10)))
        End Using
    End Sub

    ' A line typed above the report's input fields moves them under the same names; an input field's Delete, from
    ' its node's right-click menu, still takes out that field's own lines (it took the lines before them: the node
    ' kept the field's old place).
    <Fact>
    Public Sub TreeDeleteAfterTextTypedAboveTakesOutTheFieldsOwnLines()
        Using output As OutputFrm = OpenedReport("fields.rtf", "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Input {\*\bkmkstart I1a}A{\*\bkmkend I1a}\par Alpha row\par Input {\*\bkmkstart I1b}B{\*\bkmkend I1b}\par Beta row\par}")
            output.textControl1.InputPosition = New TXTextControl.InputPosition(0)
            output.textControl1.Selection.Text = "Report of today" & vbLf
            DeleteThroughRightClick(output, output.NavigationTree.Nodes(1))
            Assert.Equal("Report of today" & vbLf & "Input A" & vbLf & "Alpha row", output.textControl1.Text.TrimEnd(ChrW(10)))
        End Using
    End Sub

    ' An input field whose bookmark starts the report's second line (a word processor's heading): its Delete takes
    ' out its own lines and keeps the first line (it took the report from its start).
    <Fact>
    Public Sub TreeDeleteOfAFieldStartingTheSecondLineKeepsTheFirst()
        Using output As OutputFrm = OpenedReport("second.rtf", "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Title\par {\*\bkmkstart I1a}{\*\bkmkend I1a}Input A\par Alpha row\par}")
            CallHidden(output, "AttachMenuHandlers")
            output.NavigationTree.SelectedNode = output.NavigationTree.Nodes(0)
            output.EighthMenuItem.PerformClick()
            Assert.Equal("Title", output.textControl1.Text.TrimEnd(ChrW(10)))
        End Using
    End Sub

    ' Two input fields on the report's first line: the first one's Delete ends at the head of the line holding the
    ' next one, so it takes out nothing and returns (it stepped back from the next field's place for the line above,
    ' which the first line has none of, without end). Run on a thread of its own, so that an endless step fails.
    <Fact>
    Public Sub TreeDeleteOfAFieldBeforeAnotherOnTheFirstLineReturns()
        AppGlobals.RecentFiles = New Specialized.StringCollection
        Dim report As String = IO.Path.Combine(folder, "oneline.rtf")
        IO.File.WriteAllText(report, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 One {\*\bkmkstart I1a}{\*\bkmkend I1a}line two {\*\bkmkstart I1b}{\*\bkmkend I1b}fields\par Row\par}")
        Dim text As String = Nothing
        Dim worker As New Threading.Thread(
            Sub()
                Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
                    output._fileHandler.TextControl = output.textControl1
                    output.ProcNotRunning = True
                    output.FileOpen(report)
                    CallHidden(output, "AttachMenuHandlers")
                    output.NavigationTree.SelectedNode = output.NavigationTree.Nodes(0)
                    output.EighthMenuItem.PerformClick()
                    text = output.textControl1.Text
                End Using
            End Sub) With {.IsBackground = True}
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        Assert.True(worker.Join(20000))
        Assert.Equal("One line two fields" & vbLf & "Row", text.TrimEnd(ChrW(10)))
    End Sub

    ' The status bar names the page the view's top lies in, as the text control counts pages:
    ' scrolled past the middle of page 1, it still shows page 1.
    <Fact>
    Public Sub StatusBarShowsThePageAtTheTopOfTheView()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Using host As New Windows.Forms.Form With {.Width = 800, .Height = 600}
            host.Controls.Add(output.textControl1)
            host.Show()
            output.textControl1.Text = String.Join(vbLf, Enumerable.Range(1, 300))
            Dim editor As Windows.Forms.RichTextBox = CType(GetHidden(output.textControl1, "Editor"), Windows.Forms.RichTextBox)
            Dim pitch As Double = output.textControl1.PageSize.Height * 14.4 + 567, pages As Double
            For line As Integer = 0 To 150 Step 5
                editor.Select(editor.TextLength, 0) : editor.ScrollToCaret()
                editor.Select(editor.GetFirstCharIndexFromLine(line), 0) : editor.ScrollToCaret()
                Windows.Forms.Application.DoEvents()
                pages = output.textControl1.ScrollLocation.Y / pitch
                If pages > 0.55 Then Exit For
            Next
            Assert.InRange(pages, 0.55, 0.95)
            output.VerticalScrollEvents()
            Assert.Equal(StringTable5.GetResourceId(101130) & "1" & StringTable5.GetResourceId(101143) & output.textControl1.Pages, output.Label.Text)
        End Using
        output.Dispose()
    End Sub

    ' View > Next Page and Previous Page put the caret on the next and the previous page of a report of several pages.
    <Fact>
    Public Sub NextAndPreviousPageItemsMoveTheCaretAPage()
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0), host As New Windows.Forms.Form With {.Width = 800, .Height = 600}
            host.Controls.Add(output.textControl1)
            host.Show()
            output.textControl1.Text = String.Join(vbLf, Enumerable.Range(1, 300))
            output.textControl1.Select(0, 0)
            PrivateItem(output, "SecondMenuItem").PerformClick()
            Assert.Equal(2, output.textControl1.InputPosition.Page)
            PrivateItem(output, "MenuItem2").PerformClick()
            Assert.Equal(1, output.textControl1.InputPosition.Page)
        End Using
    End Sub

    ' View > Normal shows the status bar's text for the continuous view, and View > Page Layout the page again, as a
    ' scroll in that view would.
    <Fact>
    Public Sub ViewModeItemsShowTheirViewsPageText()
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            output.textControl1.Text = "Power"
            output.Menu_View.DropDownItems("HelpMenu").PerformClick()
            Assert.Equal(StringTable5.GetResourceId(102292), output.Label.Text)
            output.Menu_View.DropDownItems("MenuViewPageLayout").PerformClick()
            Assert.Equal(StringTable5.GetResourceId(101130) & "1" & StringTable5.GetResourceId(101143) & "1", output.Label.Text)
        End Using
    End Sub

    ' View > Preview, Buttons and Ruler show and hide the tool bar, the button panels and the ruler: the first click shows
    ' each (the Load that would set their states stops before), the second hides it.
    <Fact>
    Public Sub ViewItemsShowAndHideTheirPanes()
        EmptyHelpTables()
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            ModalForms.CountClosedWhile(Sub() output.Show())
            Dim toggle = Sub(item As Windows.Forms.ToolStripItem, pane As Windows.Forms.Control)
                             item.PerformClick()
                             Assert.True(pane.Visible)
                             item.PerformClick()
                             Assert.False(pane.Visible)
                         End Sub
            toggle(output.FileMenuItem, output.PrimaryPanel)
            toggle(PrivateItem(output, "MenuViewStatusBar"), output.TopPanel)
            toggle(PrivateItem(output, "MenuViewHorizontalRuler"), output.TextRuler)
        End Using
    End Sub

    ' A scroll and a caret move re-arm the window's timers; a closed window's Dispose stops them,
    ' so neither ticks on the gone window.
    <Fact>
    Public Sub DisposedWindowStopsItsReArmedTimers()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 1)
        CallHidden(output, "OnVerticalScrollTimerTick", output, EventArgs.Empty)
        CallHidden(output, "OnInputPositionTimerTick", output, EventArgs.Empty)
        output.Dispose()
        Assert.False(output.SecondTimer.Enabled)
        Assert.False(output.ThirdTimer.Enabled)
    End Sub

    ' The Edit menu's Delete takes out the selected text.
    <Fact>
    Public Sub EditMenuDeleteTakesOutTheSelection()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        output.textControl1.Select(5, 4)
        output.Menu_Edit_Delete.PerformClick()
        Assert.Equal("Power", output.textControl1.Text)
    End Sub

    ' File > Print opens the print dialog on the report, and File > Print Preview the print preview window (with no
    ' printer here, a message follows the preview).
    <Fact>
    Public Sub PrintAndPrintPreviewItemsOpenTheirWindows()
        Dim shown As New List(Of Windows.Forms.Form)
        Using output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            output.textControl1.Text = "Power 0.8"
            ModalForms.CountClosedWhile(Sub() PrivateItem(output, "CurrentsSaveItem").PerformClick(), closedWindows:=shown)
            Assert.Equal({"Print"}, shown.Select(Function(w) w.Text))
            shown.Clear()
            ModalForms.CountClosedWhile(Sub() PrivateItem(output, "CurrentsClearItem").PerformClick(), closedWindows:=shown)
        End Using
        Assert.IsType(Of Windows.Forms.PrintPreviewDialog)(shown.FirstOrDefault())
    End Sub

    ' The Edit menu's Cut takes the selected text out of the report onto the clipboard.
    <Fact>
    Public Sub EditMenuCutMovesTheSelectionToTheClipboard()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        output.textControl1.Select(5, 4)
        PrivateItem(output, "ExportMenuItem").PerformClick()
        Assert.Equal("Power", output.textControl1.Text)
        Assert.Equal(" 0.8", Windows.Forms.Clipboard.GetText())
    End Sub

    ' The Edit menu's Undo takes back the last change to the report, and its Redo makes it again.
    <Fact>
    Public Sub EditMenuUndoAndRedoTakeBackAndRedoTheLastChange()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        output.textControl1.Select(5, 4)
        output.Menu_Edit_Delete.PerformClick()
        PrivateItem(output, "FavoritesAddItem").PerformClick()
        Assert.Equal("Power 0.8", output.textControl1.Text)
        PrivateItem(output, "FavoritesRemoveItem").PerformClick()
        Assert.Equal("Power", output.textControl1.Text)
    End Sub

    ' The Edit menu's Select All selects the whole report.
    <Fact>
    Public Sub EditMenuSelectAllSelectsTheWholeReport()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        PrivateItem(output, "PrintPreviewItem").PerformClick()
        Assert.Equal("Power 0.8", output.textControl1.Selection.Text)
    End Sub

    ' The Edit menu's Page Break writes the page-break text (hidden, as its digits) at the caret.
    <Fact>
    Public Sub EditMenuPageBreakIsWrittenAtTheCaret()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        output.textControl1.Select(5, 0)
        output.FourthMenuItem.PerformClick()
        Assert.Equal("Power" & StringTable5.GetResourceId(101395) & " 0.8", output.textControl1.Text)
    End Sub

    ' Edit > Find asks for a text and selects it in the report, and Edit > Replace asks for a text and its replacement
    ' and replaces it there (EditMenuItemClick's Find and Replace cases); a timer types each answer and clicks OK.
    <Fact>
    Public Sub FindAndReplaceItemsSelectAndReplaceTheTextAsked()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        output.textControl1.Text = "Power 0.8"
        Dim answers As New Queue(Of String)({"0.8", "0.8", "0.9"})
        Using typist As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler typist.Tick, Sub()
                                        For Each prompt In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                            ModalForms.Descendants(prompt).OfType(Of Windows.Forms.TextBox)().Single().Text = answers.Dequeue()
                                            prompt.AcceptButton.PerformClick()
                                        Next
                                    End Sub
            typist.Start()
            PrivateItem(output, "ViewMenuItem").PerformClick()
            Assert.Equal("0.8", output.textControl1.Selection.Text)
            PrivateItem(output, "ViewZoomItem").PerformClick()
        End Using
        Assert.Equal("Power 0.9", output.textControl1.Text)
    End Sub

    ' File > Options (OnMenuItemClick's options case) opens the options dialog; a timer closes it. With the help texts'
    ' table the dialog's Load runs to its end; its closing re-applies the page settings to the two output windows.
    <Fact>
    Public Sub OptionsItemOpensTheOptionsDialog()
        Dim before() As Object = {AppGlobals.NameList, AppGlobals.OutputForm, AppGlobals.ActiveOutputForm}, shown As New List(Of Windows.Forms.Form)
        AppGlobals.TimeStamp = 0 ' an index the dialog's list holds (LoadSettings may have left another)
        ReDim AppGlobals.NameList(99999)
        Try
            AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
            AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            ModalForms.CountClosedWhile(Sub() PrivateItem(AppGlobals.ActiveOutputForm, "CurrentsMenuItem").PerformClick(), closedWindows:=shown)
        Finally
            AppGlobals.NameList = CType(before(0), String())
            AppGlobals.OutputForm = CType(before(1), OutputFrm)
            AppGlobals.ActiveOutputForm = CType(before(2), OutputFrm)
        End Try
        Assert.IsType(Of PASS_2010.OptionsFrm)(shown.Single())
    End Sub

    ' The window's menu item of the given name, which the window keeps private.
    Private Shared Function PrivateItem(ByVal output As OutputFrm, ByVal name As String) As Windows.Forms.ToolStripMenuItem
        Return CType(GetHidden(output, "_" & name), Windows.Forms.ToolStripMenuItem)
    End Function

    ' File > Close closes a numbered output window. (Shown, its Load would stop at the window menu's hidden names, and
    ' the error closes every window; not shown, it is closed without its closing's events.)
    <Fact>
    Public Sub CloseItemClosesANumberedWindow()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 1)
        output.ClickMenuItem4.PerformClick()
        Assert.True(output.IsDisposed)
    End Sub

    ' Clear in a numbered output window with unsaved changes asks whether to save them (PromptForSave):
    ' answered Cancel (the question closed), the report stays as it was and still counts as unsaved.
    <Fact>
    Public Sub ClearAnsweredCancelKeepsTheReport()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 1)
        output._fileHandler.TextControl = output.textControl1
        output.textControl1.Text = "Power"
        output._fileHandler.DocumentDirty = True
        Dim asked As Integer = ModalForms.CountClosedWhile(Sub() output.Clear())
        Assert.Equal(1, asked)
        Assert.Equal("Power", output.textControl1.Text)
        Assert.True(output._fileHandler.DocumentDirty)
    End Sub

    ' Open in a numbered output window with unsaved changes, answered No at the save-changes question, that opens
    ' nothing (the file isn't RTF, or its dialog is cancelled): the window keeps its report, its file and its changes
    ' unsaved, so a later Save writes its own file and closing still asks.
    <Fact>
    Public Sub OpenAnsweredNoThatOpensNothingKeepsTheChangesUnsaved()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 1)
        output._fileHandler.TextControl = output.textControl1
        output.textControl1.Text = "Power"
        Dim own As String = IO.Path.Combine(folder, "report.rtf"), other As String = IO.Path.Combine(folder, "other.rtf")
        output._fileHandler.DocumentFileName = own
        output._fileHandler.DocumentDirty = True
        IO.File.WriteAllText(other, "not RTF")
        ' The question answered No, then the open's error message.
        Assert.Equal(2, ModalForms.CountClosedWhile(Sub() Assert.False(output.FileOpen(other)), answer:="No"))
        Assert.Equal("Power", output.textControl1.Text)
        Assert.True(output._fileHandler.DocumentDirty)
        Assert.Equal(own, output._fileHandler.DocumentFileName)
    End Sub

    ' Runs the routine while a timer answers, every 200 ms, each modal window it shows: a Save As dialog is given the
    ' name report.rtf and saved, an open dialog is cancelled, and the questions are clicked with the answers in turn.
    Private Shared Sub SaveAsReportWhile(ByVal routine As Action, ParamArray answers() As String)
        Dim questions As Integer = 0
        Using timer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each modal In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                           Dim controls = ModalForms.Descendants(modal)
                                           If modal.Text = "Open Document" Then modal.Close() : Continue For
                                           Dim caption As String = "Save"
                                           If modal.Text = "Save Document As" Then
                                               controls.OfType(Of Windows.Forms.ComboBox)().First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown).Text = "report.rtf"
                                           Else
                                               caption = answers(questions)
                                               questions += 1
                                           End If
                                           controls.OfType(Of Windows.Forms.Button)().First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
                                       Next
                                   End Sub
            timer.Start()
            routine()
        End Using
    End Sub

    ' Open in a numbered output window whose report has no file yet, answered Yes at the save-changes question and saved
    ' there as a file, that then opens nothing (its dialog cancelled): the window shows the report under the file it was
    ' saved as, with nothing left to save, as after Save As.
    <Fact>
    Public Sub OpenAfterSavingAsThatOpensNothingShowsTheSavedFile()
        AppGlobals.RecentFiles = New Specialized.StringCollection
        AppGlobals.FileCount = 8
        AppGlobals.LanguageCode = folder
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 1)
        output._fileHandler.TextControl = output.textControl1
        output.textControl1.Text = "Power"
        output._fileHandler.DocumentDirty = True
        ' The question answered Yes, the Save As dialog given the file's name, the open dialog cancelled.
        SaveAsReportWhile(Sub() Assert.False(output.FileOpen("")), "Yes")
        Assert.Equal(IO.Path.Combine(folder, "report.rtf"), output._fileHandler.DocumentFileName)
        Assert.False(output.FirstButton.Enabled)
        Dim shown As String = output.Text
        output.UpdateWindowTitle()
        Assert.Equal(output.Text, shown)
    End Sub

    ' File > Save As in a numbered output window writes its report under the name given, and File > Save then writes a
    ' later change to that file (each ends at ResetPanels's hidden member, whose error message is answered OK).
    <Fact>
    Public Sub SaveAsThenSaveItemsWriteTheReportToTheFileNamed()
        AppGlobals.RecentFiles = New Specialized.StringCollection
        AppGlobals.FileCount = 8
        AppGlobals.LanguageCode = folder
        Dim saved As String = IO.Path.Combine(folder, "report.rtf")
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, 1)
        output._fileHandler.TextControl = output.textControl1
        output.textControl1.Text = "Power 0.8"
        SaveAsReportWhile(Sub() PrivateItem(output, "FavoritesMenuItem").PerformClick(), "OK")
        Assert.Contains("Power 0.8", IO.File.ReadAllText(saved))
        output.textControl1.Text = "Power 0.9"
        SaveAsReportWhile(Sub() PrivateItem(output, "RecentFilesClearItem").PerformClick(), "OK")
        Assert.Contains("Power 0.9", IO.File.ReadAllText(saved))
        Assert.False(output._fileHandler.DocumentDirty)
    End Sub

    ' Exit (File > Exit, the main window's close) asks about every output window's unsaved changes before it closes
    ' any; answered No at one window and Cancel at a later one, it ends with every window open, and the one answered
    ' No still holds its changes unsaved, so closing it, or the next exit, asks again.
    <Fact>
    Public Sub ExitCancelledAfterANoKeepsThatWindowsChangesUnsaved()
        Dim before() As Object = {AppGlobals.OutputForm, AppGlobals.FileIndex, AppGlobals.OutputForms}
        Try
            AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
            AppGlobals.FileIndex = 2
            ReDim AppGlobals.OutputForms(2)
            For window As Integer = 1 To 2
                AppGlobals.OutputForms(window) = New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, window)
                AppGlobals.OutputForms(window).textControl1.Text = "Power"
                AppGlobals.OutputForms(window)._fileHandler.DocumentDirty = True
            Next
            Assert.Equal(2, ModalForms.CountClosedWhile(Sub() LicenseChecker.CloseAllWindows(), answer:="No|Cancel"))
            Assert.Equal("Power", AppGlobals.OutputForms(1).textControl1.Text)
            Assert.True(AppGlobals.OutputForms(1)._fileHandler.DocumentDirty)
        Finally
            AppGlobals.OutputForm = CType(before(0), OutputFrm)
            AppGlobals.FileIndex = CInt(before(1))
            AppGlobals.OutputForms = CType(before(2), OutputFrm())
        End Try
    End Sub

    ' Exit answered Yes at a numbered output window whose report has no file yet, saved there as a file, and Cancel at a
    ' later window: the first window stays titled with the file it was saved as, with nothing left to save, as after Save As.
    <Fact>
    Public Sub ExitCancelledAfterASaveShowsTheSavedFile()
        AppGlobals.RecentFiles = New Specialized.StringCollection
        AppGlobals.FileCount = 8
        AppGlobals.LanguageCode = folder
        Dim before() As Object = {AppGlobals.OutputForm, AppGlobals.FileIndex, AppGlobals.OutputForms}
        Try
            AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
            AppGlobals.FileIndex = 2
            ReDim AppGlobals.OutputForms(2)
            For window As Integer = 1 To 2
                AppGlobals.OutputForms(window) = New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, window)
                AppGlobals.OutputForms(window)._fileHandler.TextControl = AppGlobals.OutputForms(window).textControl1
                AppGlobals.OutputForms(window).textControl1.Text = "Power"
                AppGlobals.OutputForms(window)._fileHandler.DocumentDirty = True
            Next
            ' The first question answered Yes, the Save As dialog given the file's name, the second question Cancel.
            SaveAsReportWhile(Sub() LicenseChecker.CloseAllWindows(), "Yes", "Cancel")
            Dim saved As OutputFrm = AppGlobals.OutputForms(1)
            Assert.Equal(IO.Path.Combine(folder, "report.rtf"), saved._fileHandler.DocumentFileName)
            Assert.False(saved._fileHandler.DocumentDirty)
            Assert.False(saved.FirstButton.Enabled)
            Dim shown As String = saved.Text
            saved.UpdateWindowTitle()
            Assert.Equal(saved.Text, shown)
        Finally
            AppGlobals.OutputForm = CType(before(0), OutputFrm)
            AppGlobals.FileIndex = CInt(before(1))
            AppGlobals.OutputForms = CType(before(2), OutputFrm())
        End Try
    End Sub

    ' A report that reaches its page limit starts the next page with a page break before the page's
    ' header (WriteReport and the other callers of FlushPageBreak set the flags that it reads).
    <Fact>
    Public Sub ReportPastItsPageLimitBreaksBeforeTheNextPage()
        AppGlobals.ColumnWidth = 1
        AppGlobals.PageLayoutSettings.ViewMode = 1
        AppGlobals.PageWidth = 0
        AppGlobals.MarginBottom = 0
        AppGlobals.MarginRight = 1
        AppGlobals.PageHeight = 0
        AppGlobals.FontName = ""
        AppGlobals.ColorSettings.NumberingMode = 0
        AppGlobals.LineStructure.Font.FontName = "DejaVu Sans"
        AppGlobals.LineStructure.Font.Size = 10
        AppGlobals.LabelText = "Black"
        AppGlobals.ProcessData = New ReportPosition With {.PageLimit = 50, .Increment = 10}
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Dim layout As PassStructures.PlotLayout
        layout.PageTitle.Title = "Sample Size"
        ReportWriter.SetRulerTabs(layout.Ruler, 2, 0.5, 3.0, 0, 1)
        ReportWriter.WriteReport(layout)
        ReportWriter.AppendText("Power", 0, layout)
        AppGlobals.ProcessData.CursorPosition = AppGlobals.ProcessData.PageLimit
        ReportWriter.WriteReport(layout)
        Dim lineEnd As String = StringTable5.GetResourceId(102634)
        Assert.Contains("Power" & lineEnd & StringTable5.GetResourceId(101395) & "Sample Size", AppGlobals.ActiveOutputForm.textControl1.Text)
    End Sub

    ' File > Clear with text selected at the end of a report longer than the window empties it (Mono's box, emptied with the
    ' selection still on the old lines, threw as its scroll bar went, and the report stayed).
    <Fact>
    Public Sub ClearWithTextSelectedInALongReportEmptiesIt()
        Dim output As New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Using host As New Windows.Forms.Form With {.Width = 400, .Height = 300}
            output.textControl1.Dock = Windows.Forms.DockStyle.Fill
            host.Controls.Add(output.textControl1)
            host.Show()
            output.textControl1.Text = String.Join(vbLf, Enumerable.Range(1, 100).Select(Function(i) "Power 0.8 row " & i))
            Windows.Forms.Application.DoEvents()
            output.textControl1.Select(output.textControl1.Text.Length - 50, 50)
            Windows.Forms.Application.DoEvents()
            Try
                output.ClickMenuItem3.PerformClick()
            Catch ex As MissingMemberException
                ' Clear ends at the window list's hidden member names, after the report is emptied.
            End Try
            Assert.Equal("", output.textControl1.Text)
        End Using
        output.Dispose()
    End Sub

    ' A second report written into the output window keeps the tree the report writer built when the report is then
    ' edited: the window still knew the first report's target names, so the first key typed rebuilt the tree.
    <Fact>
    Public Sub SecondReportsTreeStaysAsWrittenWhenTheReportIsEdited()
        AppGlobals.ColumnWidth = 1
        AppGlobals.PageLayoutSettings.ViewMode = 1
        AppGlobals.LineStructure.Font.FontName = "DejaVu Sans"
        AppGlobals.LineStructure.Font.Size = 10
        AppGlobals.LabelText = "Black"
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
        Dim output As OutputFrm = AppGlobals.ActiveOutputForm
        For Each title As String In {"Sample Size", "Power"}
            AppGlobals.ProcessData.CursorPosition = 0 ' as each run's page settings set it
            Dim layout As PassStructures.PlotLayout
            ReportWriter.PrepareFramesForUpdate(layout)
            layout.PageTitle.Title = title
            ReportWriter.SetRulerTabs(layout.Ruler, 2, 0.5, 3.0, 0, 1)
            ReportWriter.WriteReport(layout)
            ReportWriter.AppendTextAndReset("Results", 0, layout)
        Next
        output.ProcNotRunning = True
        output.textControl1.Selection.Text = "x"
        Assert.StartsWith("Power", output.NavigationTree.Nodes(0).Text)
        Assert.StartsWith("Results", output.NavigationTree.Nodes(0).Nodes(0).Text)
    End Sub

    ' A section of charts (RenderSectionRuler, as the group-sequential reports write them) whose first chart file is
    ' missing writes its heading and passes the chart by, as it passes a later missing one: the first chart's file was
    ' opened to size the section before that check, and the whole section threw.
    <Fact>
    Public Sub ChartSectionWhoseFirstChartIsMissingStillWritesItsHeading()
        AppGlobals.ErrorCount = 0
        AppGlobals.ColumnWidth = 1
        AppGlobals.PageLayoutSettings.ViewMode = 1
        AppGlobals.LineStructure.Font.FontName = "DejaVu Sans"
        AppGlobals.LineStructure.Font.Size = 10
        AppGlobals.LabelText = "Black"
        AppGlobals.ProcessData = New ReportPosition With {.PageLimit = 50, .Increment = 10}
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Dim layout As PassStructures.PlotLayout
        layout.PageTitle.Title = "Sample Size"
        Dim rulers(1) As PassStructures.RulerType
        ReportWriter.SetRulerTabs(rulers(1), 2, 0.5, 3.0, 0, 1)
        Dim sections(0) As PassStructures.SectionListType
        Dim charts() As String = {"", IO.Path.Combine(folder, "chart1.emf")}
        ReportWriter.RenderSectionRuler(1, "Boundaries", 4, 4, 1, charts, 0, Nothing, rulers, sections, layout)
        Assert.Contains("Boundaries", AppGlobals.ActiveOutputForm.textControl1.Text)
    End Sub

    ' A value wrapped into rows of the column width (AppendWrappedLines) whose first piece is already longer than the
    ' width keeps the pieces after it in the report; they were passed by up to the last piece and lost.
    <Fact>
    Public Sub WrappedValueWithAFirstPieceWiderThanTheColumnKeepsTheLaterPieces()
        Dim position As ReportPosition = AppGlobals.ProcessData
        AppGlobals.ColumnWidth = 1
        AppGlobals.PageLayoutSettings.ViewMode = 1
        AppGlobals.LineStructure.Font.FontName = "DejaVu Sans"
        AppGlobals.LineStructure.Font.Size = 10
        AppGlobals.LabelText = "Black"
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Dim layout As PassStructures.PlotLayout
        layout.PageTitle.Title = "Sample Size"
        ReportWriter.SetRulerTabs(layout.Ruler, 2, 0.5, 3.0, 0, 1)
        ReportWriter.WriteReport(layout)
        Dim v() As Object = {Nothing, "Note", "abcdefghijkl mno pqr"}
        ReportWriter.AppendWrappedLines(10, v, " ", layout)
        Dim text As String = AppGlobals.ActiveOutputForm.textControl1.Text
        Assert.Contains("abcdefghijkl", text)
        Assert.Contains("mno", text)
        Assert.Contains("pqr", text)
        AppGlobals.ProcessData = position
    End Sub

    ' A matrix heading cell (AppendFormattedSegment) is written in the report's font, size and label colour, as the
    ' report's rows are: its style carried only bold and italics, so the cell kept the size and font of the text
    ' before it and took an empty colour.
    <Fact>
    Public Sub MatrixHeadingCellTakesTheReportsFontSizeAndColour()
        AppGlobals.LineStructure.Font.FontName = "DejaVu Sans"
        AppGlobals.LineStructure.Font.Size = 10
        AppGlobals.LabelText = "Blue"
        AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        Dim selection = AppGlobals.ActiveOutputForm.textControl1.Selection
        selection.FontName = "DejaVu Serif"
        selection.FontSize = 400
        selection.ForeColor = Drawing.Color.Red
        selection.Text = "Title"
        Dim layout As PassStructures.PlotLayout
        ReportWriter.AppendFormattedSegment(0, "Alpha", 0, layout)
        Assert.Contains("Alpha", AppGlobals.ActiveOutputForm.textControl1.Text)
        Assert.Equal("DejaVu Sans", selection.FontName)
        Assert.Equal(200, selection.FontSize)
        Assert.Equal(Drawing.Color.Blue.ToArgb(), selection.ForeColor.ToArgb())
    End Sub

End Class
