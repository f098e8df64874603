Imports Charting

Public Class TemplateTests

    ' A panel's field records as DispatchRecord leaves them: record 0 is the file header, fields run
    ' from 1. Field 1 is a text field, field 2 a check box whose data set has two groups, field 3 a
    ' long text (type 46) that SendChunks writes in pieces of 10,000 characters.
    Private Shared Function PanelFields() As PassStructures.WorksheetData()
        Dim fields(3) As PassStructures.WorksheetData
        fields(1).ControlKind = 3
        fields(1).DefaultValues = New Object() {"10 20"}
        fields(2).ControlKind = 2
        fields(2).DefaultValues = New Object() {0}
        fields(2).NumBlocks = 2
        fields(3).ControlKind = 46
        fields(3).ValueCount = 1
        fields(3).DefaultValues = New Object() {"", ""}
        Return fields
    End Function

    Private Shared Function TemplatePath() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "template-" & Guid.NewGuid().ToString("N"))
    End Function

    <Fact>
    Public Sub SavedTemplateOpensWithItsValuesAfterReset()
        Dim fields() As PassStructures.WorksheetData = PanelFields()
        Dim path As String = TemplatePath()
        Dim saved As Integer
        ' Random hex digits, which the packing can't shrink below three pieces.
        Dim longText As String = String.Concat(Enumerable.Range(0, 1000).Select(Function(i) Guid.NewGuid().ToString("N")))
        ScriptRunner.InitializeRecords(fields, 3, Nothing)
        fields(1).Values(0) = "0.01 0.05"
        fields(2).Values(0) = 1
        fields(3).Values(0) = longText

        ScriptRunner.SendChunks(saved, 0, path, 3, fields, 0)
        Assert.Equal(1, saved)

        ScriptRunner.InitializeRecords(fields, 3, Nothing)
        Assert.Equal("10 20", fields(1).Values(0))
        ScriptRunner.LoadRecords(path, 3, 0, fields)
        IO.File.Delete(path)

        Assert.Equal("0.01 0.05", fields(1).Values(0))
        Assert.Equal(1, CInt(fields(2).Values(0)))
        Assert.Equal(longText, fields(3).Values(0))
        ' The header holds the version's four values; a check box with a data set gets State
        ' Values(0) + 1.
        Assert.Equal(4, UBound(fields(0).Values))
        Assert.Equal(2, fields(2).State)
    End Sub

    ' A template whose bytes the disk refuses as the file is closed (a link in the test's folder to the device that
    ' is always full) is not counted as saved: the save shows its failure message and reports failure, as a write
    ' refused as the file is opened does.
    <Fact>
    Public Sub TemplateTheDiskRefusesShowsTheMessageAndIsNotSaved()
        Dim fields() As PassStructures.WorksheetData = PanelFields()
        Dim folder As String = IO.Directory.CreateDirectory(TemplatePath()).FullName
        Dim path As String = IO.Path.Combine(folder, "full")
        Process.Start("ln", "-s /dev/full """ & path & """").WaitForExit()
        Dim saved As Integer = -1
        Dim texts As New List(Of String)
        ScriptRunner.InitializeRecords(fields, 3, Nothing)
        Try
            Dim shown As Integer = ModalForms.CountClosedWhile(Sub() ScriptRunner.SendChunks(saved, 0, path, 3, fields, 0), texts)
            Assert.Equal(1, shown)
            Assert.Equal({StringTable5.GetResourceId(328290)}, texts)
            Assert.Equal(0, saved)
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ' A file that is no template (plain text here) is refused with the program's message (328178), and the
    ' fields keep their values.
    <Fact>
    Public Sub OpeningAFileThatIsNoTemplateShowsTheMessageAndKeepsTheFields()
        Dim fields() As PassStructures.WorksheetData = PanelFields()
        Dim path As String = TemplatePath()
        IO.File.WriteAllText(path, "just some words")
        ScriptRunner.InitializeRecords(fields, 3, Nothing)
        Dim shown As Integer = ModalForms.CountClosedWhile(Sub() ScriptRunner.LoadRecords(path, 3, 0, fields))
        IO.File.Delete(path)
        Assert.Equal(1, shown)
        Assert.Equal("10 20", fields(1).Values(0))
    End Sub

    ' Closing a panel saves its inputs in mode 1 to the project's file numbered with the procedure
    ' id, and the next open reads that file by the same name; under another id, where no file is, the
    ' open clears the name and leaves the fields as they are. (Under the stand-in the closing and
    ' opening names are hidden texts 135842 and 311027; the name LoadRecords maps is used for both.)
    <Fact>
    Public Sub AutoSavedInputsComeBackFromTheNumberedProjectFile()
        Dim fields() As PassStructures.WorksheetData = PanelFields()
        Dim name As String = StringTable5.GetResourceId(311027)
        Dim other As String = name
        Dim saved As Integer
        Dim project As String = AppGlobals.ProjectName
        AppGlobals.ProjectName = TemplatePath()
        Try
            ScriptRunner.InitializeRecords(fields, 3, Nothing)
            fields(1).Values(0) = "0.2 0.4"
            ScriptRunner.SendChunks(saved, 1, name, 3, fields, 12)
            ScriptRunner.InitializeRecords(fields, 3, Nothing)
            ScriptRunner.LoadRecords(name, 3, 12, fields)
            ScriptRunner.LoadRecords(other, 3, 13, fields)

            Assert.Equal(1, saved)
            Assert.Equal("0.2 0.4", fields(1).Values(0))
            Assert.Equal("", other)
        Finally
            For Each file As String In IO.Directory.GetFiles(IO.Path.GetTempPath(), IO.Path.GetFileName(AppGlobals.ProjectName) & "*")
                IO.File.Delete(file)
            Next
            AppGlobals.ProjectName = project
        End Try
    End Sub

    ' A template keeps the decimal and list separators it was saved under (header slots 2 and 3);
    ' opened where the decimal separator differs, the numbers in its texts take the current ones.
    <Fact>
    Public Sub TemplateFromAnotherLocaleOpensWithTheCurrentSeparators()
        Dim fields() As PassStructures.WorksheetData = PanelFields()
        Dim path As String = TemplatePath()
        Dim saved As Integer
        Dim decimalSeparator As String = AppGlobals.DisplayText, listSeparator As String = SpreadDefaults.DefaultText
        Try
            AppGlobals.DisplayText = "."
            SpreadDefaults.DefaultText = ","
            ScriptRunner.InitializeRecords(fields, 3, Nothing)
            fields(1).Values(0) = "0.1,0.25"
            ScriptRunner.SendChunks(saved, 0, path, 3, fields, 0)
            AppGlobals.DisplayText = ","
            SpreadDefaults.DefaultText = ";"
            ScriptRunner.LoadRecords(path, 3, 0, fields)

            Assert.Equal("0,1;0,25", fields(1).Values(0))
        Finally
            AppGlobals.DisplayText = decimalSeparator
            SpreadDefaults.DefaultText = listSeparator
            IO.File.Delete(path)
        End Try
    End Sub

    ' Load Example: the dialog lists the templates named in ReportTitle/ExampleTemplates_<id>, one
    ' a line with the name in its first comma-separated field, its quotes and the blanks and tabs
    ' around it left out (a name in quotes keeps its commas); the one double-clicked opens like a saved template.
    <Fact>
    Public Sub ChosenExampleTemplateOpens()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "examples-" & Guid.NewGuid().ToString("N"))
        Dim fields() As PassStructures.WorksheetData = PanelFields()
        Dim saved As Integer
        Dim listed As String = ""
        IO.Directory.CreateDirectory(folder)
        Try
            AppGlobals.ReportTitle = folder
            IO.File.WriteAllLines(IO.Path.Combine(folder, "ExampleTemplates_5"), {"""First""" & vbTab & ", one", """Second, revised"", two"})
            ScriptRunner.InitializeRecords(fields, 3, Nothing)
            fields(1).Values(0) = "5 6 7"
            ScriptRunner.SendChunks(saved, 0, IO.Path.Combine(folder, "Second, revisedExampleTemplates_5"), 3, fields, 5)
            ScriptRunner.InitializeRecords(fields, 3, Nothing)

            Using dialog As New PASS_2010.ExampleTemplatesFrm(5), picker As New Windows.Forms.Timer With {.Interval = 300}
                AddHandler picker.Tick, Sub()
                                            picker.Stop()
                                            listed = String.Join(";", dialog.TemplatesListBox.Items.Cast(Of String)())
                                            dialog.TemplatesListBox.SelectedIndex = 1
                                            CallHidden(dialog.TemplatesListBox, "OnDoubleClick", EventArgs.Empty)
                                            If dialog.DialogResult <> Windows.Forms.DialogResult.OK Then dialog.CancelButton.PerformClick()
                                        End Sub
                picker.Start()
                Assert.Equal(Windows.Forms.DialogResult.OK, dialog.ShowDialog())
                ScriptRunner.LoadRecords(dialog._chosenTemplatePath, 3, 5, fields)
            End Using
            Assert.Equal("First;Second, revised", listed)
            Assert.Equal("5 6 7", fields(1).Values(0))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ' A macro's template save (step 36) notes the name it saved under; the notes read "saved as portion of file name".
    <Fact>
    Public Sub MacroTemplateSaveNotesTheNameItSavedUnder()
        Dim folder As String = IO.Directory.CreateDirectory(TemplatePath()).FullName
        Try
            AppGlobals.ColorSettings.OpenPath = folder
            AppGlobals.ColorSettings.ProjectName = "R&D, v2.tpl"
            Using panel As PASS_2010.PanelFrm = GuideMePanel(0)
                panel.MacroSaveTemplate()
                Assert.True(IO.File.Exists(IO.Path.Combine(folder, "R&D, v2.tpl")))
                Assert.EndsWith("saved as R&D, v2.tpl", panel.RichTextBox_Notes.Text)
            End Using
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ' A list that can't be read (here held by another writer) leaves the dialog with no templates and its
    ' message, as a missing list does.
    <Fact>
    Public Sub ExampleListThatCannotBeReadListsNoTemplates()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "examples-" & Guid.NewGuid().ToString("N"))
        Dim list As String = IO.Path.Combine(folder, "ExampleTemplates_5")
        Dim result As Windows.Forms.DialogResult
        IO.Directory.CreateDirectory(folder)
        Try
            AppGlobals.ReportTitle = folder
            IO.File.WriteAllLines(list, {"First, one"})
            Using writer As New IO.FileStream(list, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None), dialog As New PASS_2010.ExampleTemplatesFrm(5)
                ' The message is closed with the dialog it stands over.
                Assert.Equal(2, ModalForms.CountClosedWhile(Sub() result = dialog.ShowDialog()))
                Assert.Equal(Windows.Forms.DialogResult.Cancel, result)
                Assert.Equal(0, dialog.TemplatesListBox.Items.Count)
            End Using
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ' Guide Me on a panel whose fields 1 (a text box) and 3 (a check box) have input controls and
    ' field 2 has none: forward visits 1 then 3, highlighting only the current one, back returns
    ' to 1, and the walk ends after the last field.
    <Fact>
    Public Sub GuideMeWalksTheFieldsWithInputControls()
        Dim walk As PassStructures.ColorSet
        Dim fields(3) As PassStructures.WorksheetData
        Using panel As PASS_2010.PanelFrm = GuideMePanel(3)
            panel.Textbox1(1) = New Global.Controls.TextBoxNC
            panel.Checkbox1(3) = New Global.Controls.CheckBoxNC
            fields(1).ControlKind = 0
            fields(3).ControlKind = 2
            For index As Integer = 1 To 3
                fields(index).IsEnabled = 1
            Next
            walk.FocusBackColor = System.Drawing.Color.Yellow

            Evaluator.LoadPanelItems(panel, walk)
            Evaluator.NavigateFields(1, walk, fields, panel)
            Assert.Equal(System.Drawing.Color.Yellow, panel.Textbox1(1).BackColor)
            Evaluator.NavigateFields(1, walk, fields, panel)
            Assert.Equal(System.Drawing.Color.Yellow, panel.Checkbox1(3).BackColor)
            Assert.NotEqual(System.Drawing.Color.Yellow, panel.Textbox1(1).BackColor)
            Evaluator.NavigateFields(2, walk, fields, panel)
            Assert.Equal(System.Drawing.Color.Yellow, panel.Textbox1(1).BackColor)
            Evaluator.NavigateFields(1, walk, fields, panel)
            Evaluator.NavigateFields(1, walk, fields, panel)
            Assert.Equal(1, walk.Completed)
        End Using
    End Sub

    ' Guide Me's Back after a field already walked past has been disabled (a data set turned it off): Back passes
    ' it and lands on the field before it, where it had stayed on the current field at every press.
    <Fact>
    Public Sub GuideMeBackPassesAFieldDisabledSinceItWasVisited()
        Dim fields(3) As PassStructures.WorksheetData
        Dim walk As PassStructures.ColorSet
        Using panel As PASS_2010.PanelFrm = GuideMePanel(3)
            For index As Integer = 1 To 3
                panel.Textbox1(index) = New Global.Controls.TextBoxNC With {.BackColor = System.Drawing.Color.White}
                fields(index).IsEnabled = 1
            Next
            SetHidden(panel, "Records", fields)
            walk.FocusBackColor = System.Drawing.Color.Yellow
            SetHidden(panel, "_macroState", walk)

            CallHidden(panel, "UpdateGuideMeButtons", "SHOW")
            CallHidden(panel, "UpdateGuideMeButtons", "NEXT")
            CallHidden(panel, "UpdateGuideMeButtons", "NEXT")
            fields(2).IsEnabled = 0
            CallHidden(panel, "UpdateGuideMeButtons", "PREVIOUS")
            Assert.Equal(System.Drawing.Color.Yellow, panel.Textbox1(1).BackColor)
            Assert.Equal(System.Drawing.Color.White, panel.Textbox1(3).BackColor)
        End Using
    End Sub

    ' Guide Me's step onto a list field (kinds 40 and 41), a text field of kind 49 or a check box of kind 38 puts the
    ' keyboard on the field it highlights; it had stayed on the field before, which took what was typed next. A
    ' multi-line text field (kind 15), which the panel builds as a text box with a back-space button, is focused and
    ' highlighted through its text box (the walk stopped, reaching it as a picture box).
    <Fact>
    Public Sub GuideMeFocusesTheFieldItHighlights()
        For Each kind As Integer In {40, 41, 49, 38, 15}
            Dim fields(1) As PassStructures.WorksheetData
            Dim walk As PassStructures.ColorSet
            walk.FocusBackColor = System.Drawing.Color.Yellow
            Using panel As PASS_2010.PanelFrm = GuideMePanel(1), host As New Windows.Forms.Form
                Dim field As Windows.Forms.Control
                Select Case kind
                    Case 40, 41 : panel.Combobox1(1) = New Global.Controls.ComboBoxNC : field = panel.Combobox1(1)
                    Case 49, 15 : panel.Textbox1(1) = New Global.Controls.TextBoxNC : field = panel.Textbox1(1)
                    Case Else : panel.Checkbox1(1) = New Global.Controls.CheckBoxNC : field = panel.Checkbox1(1)
                End Select
                Dim fieldBefore As New Windows.Forms.TextBox
                host.Controls.AddRange({fieldBefore, field})
                host.Show()
                fieldBefore.Focus()
                fields(1).ControlKind = kind
                fields(1).IsEnabled = 1

                Evaluator.LoadPanelItems(panel, walk)
                Evaluator.NavigateFields(1, walk, fields, panel)
                Assert.True(host.ActiveControl Is field, "kind " & kind)
                Assert.Equal(System.Drawing.Color.Yellow, field.BackColor)
            End Using
        Next
    End Sub

    ' Guide Me as the panel runs it (its menu items are joined after the Load's stop, so the routine is called by
    ' name): once the walk passes its last field, that field gets its own colour back.
    <Fact>
    Public Sub GuideMeEndGivesTheLastFieldItsColourBack()
        Dim fields(1) As PassStructures.WorksheetData
        Dim walk As PassStructures.ColorSet
        Using panel As PASS_2010.PanelFrm = GuideMePanel(1)
            panel.Textbox1(1) = New Global.Controls.TextBoxNC With {.BackColor = System.Drawing.Color.White}
            fields(1).IsEnabled = 1
            SetHidden(panel, "Records", fields)
            ' The Load sets the highlight colour after the menu set-up where it stops.
            walk.FocusBackColor = System.Drawing.Color.Yellow
            SetHidden(panel, "_macroState", walk)

            CallHidden(panel, "UpdateGuideMeButtons", "SHOW")
            Assert.Equal(System.Drawing.Color.Yellow, panel.Textbox1(1).BackColor)
            CallHidden(panel, "UpdateGuideMeButtons", "NEXT")
            Assert.Equal(System.Drawing.Color.White, panel.Textbox1(1).BackColor)
        End Using
    End Sub

    ' The procedure's heading keeps its favourite, help and PDF buttons when the panel is shown: its Shown handler
    ' hides only the buttons that stand within 5 pixels of their strip's edges. (The panel's Load stops at hidden
    ' texts, so its heading is shown in a window of the panel's width and the handler is called by name.)
    <Fact>
    Public Sub ShownPanelKeepsItsHeadingButtons()
        Using panel As PASS_2010.PanelFrm = GuideMePanel(0), host As New Windows.Forms.Form With {.ClientSize = panel.ClientSize}
            host.Controls.Add(panel.SidePanel)
            host.Show()
            CallHidden(panel, "OnFormActivated", panel, EventArgs.Empty)

            Assert.All({panel.OrangeButtonTwo, panel.SecondOrangeButton, panel.OrangeButton}, Sub(button) Assert.True(button.Visible, button.Name))
        End Using
    End Sub

    ' A data-sheet field (type 48) gives the panel its input sheet: its record holds the sheet's text, and the flag
    ' it sets is what the panel's Load reads to create the sheet, as do the Tools menu's Spreadsheet item, the
    ' template save and the macro commands. (Load itself stops at hidden texts before that point.)
    <Fact>
    Public Sub DataSheetFieldGivesThePanelItsInputSheet()
        Dim fields(1) As PassStructures.WorksheetData
        fields(1).ControlKind = 48
        fields(1).Caption = "Data"
        Using panel As PASS_2010.PanelFrm = GuideMePanel(1)
            ReDim panel.LayoutPanel1(1), panel.Button1(1)
            panel.LayoutPanel1(1) = New Global.Controls.PanelNC
            SetHidden(panel, "Records", fields)
            CallHidden(panel, "AddRowControls", 1, 48, 1, "Data", 10, 10, 0, 30, 100)

            Assert.Equal(1, panel.CurrentIndex)
            Assert.True(panel.SpreadsheetEnabled)
            ' Tools > Spreadsheet shows the sheet the Load would create.
            Using sheet As New PASS_2010.SpreadsheetFrm(PASS_2010.SpreadsheetDataType.Input)
                panel.Spreadsheet = sheet
                panel.Menu_Tools_Spreadsheet.PerformClick()
                Assert.True(sheet.Visible)
            End Using
        End Using
    End Sub

    ' A field whose help tag carries an option number after the separator shows that number in the panel's option
    ' label when the mouse enters it (the Load joins every tagged control to it through AttachTipHandlers, after
    ' the stop at hidden texts, so the joining is called here).
    <Fact>
    Public Sub PointingAtAFieldShowsItsOptionNumber()
        Dim names() As String = AppGlobals.NameList
        Try
            ReDim AppGlobals.NameList(1)
            Using panel As PASS_2010.PanelFrm = GuideMePanel(1)
                Dim field As New Global.Controls.TextBoxNC With {.Tag = "1" & Left(StringTable5.GetResourceId(78962), 1) & "3"}
                panel.PanelNCEleven.Controls.Add(field)
                RichTextFormatter.AttachTipHandlers(panel)

                CallHidden(field, "OnMouseEnter", EventArgs.Empty)
                Assert.Equal(StringTable5.GetResourceId(314359) & "3", panel.Label_OptNum.Text)
            End Using
        Finally
            AppGlobals.NameList = names
        End Try
    End Sub

    ' A heading row (field type 36: underlined where its caption holds 136447, else dotted) built by the panel's
    ' AddRowControls, which sets only the heading's width, lies over none of the field row below it.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub HeadingRowLeavesTheFieldBelowItUncovered(ByVal underlined As Boolean)
        Dim fields(2) As PassStructures.WorksheetData
        fields(1).ControlKind = 36
        fields(1).Caption = If(underlined, StringTable5.GetResourceId(136447), "Heading")
        fields(2).ControlKind = 0
        fields(2).Caption = "Value"
        Using panel As PASS_2010.PanelFrm = GuideMePanel(2)
            ReDim panel.LayoutPanel1(1), panel.HeadingPanel1(2), panel.HeadingPanel2(2), panel.Label1(2), panel.Button1(2)
            panel.LayoutPanel1(1) = New Global.Controls.PanelNC With {.Size = New System.Drawing.Size(600, 300)}
            SetHidden(panel, "Records", fields)
            CallHidden(panel, "AddRowControls", 1, 36, 1, fields(1).Caption, 20, 20, 0, 20, 500)
            CallHidden(panel, "AddRowControls", 1, 0, 2, "Value", 50, 20, 0, 20, 200)

            Dim heading As Windows.Forms.Control = If(underlined, CType(panel.HeadingPanel1(1), Windows.Forms.Control), panel.HeadingPanel2(1))
            Assert.Empty(panel.LayoutPanel1(1).Controls.Cast(Of Windows.Forms.Control)().Where(Function(c) c IsNot heading AndAlso c.Bounds.IntersectsWith(heading.Bounds)))
        End Using
    End Sub

    ' A panel's text field (type 0) drops from what is typed the texts 102634 and 137492 and writes the rest back into
    ' the box; typing then goes on where it was: "cd" typed after a dropped character follows "ab" (the text set anew
    ' put the caret at the start, so "cd" went before "ab"). A text with nothing dropped keeps its selection.
    <Fact>
    Public Sub TypingGoesOnAfterACharacterAPanelFieldDrops()
        Dim fields(1) As PassStructures.WorksheetData
        fields(1).ControlKind = 0
        fields(1).Values = New Object() {""}
        Using panel As PASS_2010.PanelFrm = GuideMePanel(1)
            ReDim panel.LayoutPanel1(1), panel.Label1(1), panel.Button1(1)
            panel.LayoutPanel1(1) = New Global.Controls.PanelNC
            SetHidden(panel, "Records", fields)
            CallHidden(panel, "AddRowControls", 1, 0, 1, "Value", 10, 10, 0, 30, 100)
            For Each typed As Char In "ab" & StringTable5.GetResourceId(102634) & "cd"
                Dim message As Windows.Forms.Message = Windows.Forms.Message.Create(panel.Textbox1(1).Handle, &H102, New IntPtr(AscW(typed)), IntPtr.Zero)
                GetType(Windows.Forms.TextBox).GetMethod("WndProc", HiddenMember).Invoke(panel.Textbox1(1), {message})
            Next
            Assert.StartsWith("ab", panel.Textbox1(1).Text)
            Assert.EndsWith("cd", panel.Textbox1(1).Text)
            Assert.DoesNotContain(StringTable5.GetResourceId(102634), panel.Textbox1(1).Text)
            ' A value put in the field, as DisplayFields does, is selected when the field takes the focus, so "n" typed replaces it.
            panel.Textbox1(1).Text = "12"
            Using host As New Windows.Forms.Form
                host.Controls.Add(panel.LayoutPanel1(1))
                host.Show()
                panel.Textbox1(1).Focus()
                Dim replacing As Windows.Forms.Message = Windows.Forms.Message.Create(panel.Textbox1(1).Handle, &H102, New IntPtr(AscW("n"c)), IntPtr.Zero)
                GetType(Windows.Forms.TextBox).GetMethod("WndProc", HiddenMember).Invoke(panel.Textbox1(1), {replacing})
                Assert.Equal("n", panel.Textbox1(1).Text)
            End Using
        End Using
    End Sub

    ' A check box (field 1) whose data set enables field 9 while unticked and field 2 while ticked. Reset from the File
    ' menu shows the box unticked, so field 2 goes off, as ticking and unticking the box leaves it: the box already
    ' unticked raised no change, and field 2 stayed on. So too from a page not shown, where the box's own handler passes
    ' a change by (its control reads as disabled there): the ticked box went back to unticked with field 2 still on.
    <Fact>
    Public Sub ResetChoiceGovernsItsFieldsAlsoWithoutAChange()
        AppGlobals.ErrorCount = 0
        Dim fields(9) As PassStructures.WorksheetData
        fields(1).ControlKind = 2
        fields(1).DefaultValues = New Object() {0}
        fields(2).ControlKind = 0
        fields(2).DefaultValues = New Object() {"1"}
        Using panel As PASS_2010.PanelFrm = DataSetPanel(fields)
            CallHidden(panel, "AddRowControls", 1, 2, 1, "Known", 10, 10, 0, 20, 100)
            CallHidden(panel, "AddRowControls", 1, 0, 2, "Value", 40, 10, 0, 20, 100)

            CallHidden(panel, "HandleFileMenuClick", panel.HelpMenuItem2, EventArgs.Empty)
            Assert.False(panel.Textbox1(2).Enabled)
            Click(panel.Checkbox1(1))
            Assert.True(panel.Textbox1(2).Enabled)
            panel.LayoutPanel1(1).Enabled = False
            CallHidden(panel, "HandleFileMenuClick", panel.HelpMenuItem2, EventArgs.Empty)
            Assert.False(panel.Checkbox1(1).Checked)
            Assert.Equal(0, fields(2).IsEnabled)
        End Using
    End Sub

    ' A multi-line text field (type 33, field 1) whose data set enables field 2 while it holds text. What is typed in it
    ' is its value, which a template save writes (it kept the value it was filled with); blanked, it turns field 2 off.
    ' Reset from a page not shown puts its text back and field 2 on, as typing the text does: the reset applied the
    ' data sets of the other text fields but passed this kind by, so field 2 stayed off beside the text.
    <Fact>
    Public Sub ResetTextOfAType33FieldGovernsItsFields()
        AppGlobals.ErrorCount = 0
        Dim fields(9) As PassStructures.WorksheetData
        fields(1).ControlKind = 33
        fields(1).DefaultValues = New Object() {"k"}
        fields(1).Values = New Object() {"k"}
        fields(2).ControlKind = 0
        fields(2).DefaultValues = New Object() {"1"}
        fields(2).Values = New Object() {"1"}
        Using panel As PASS_2010.PanelFrm = DataSetPanel(fields)
            CallHidden(panel, "AddRowControls", 1, 33, 1, "Text", 30, 10, 0, 60, 200)
            CallHidden(panel, "AddRowControls", 1, 0, 2, "Value", 100, 10, 0, 20, 100)
            panel.Textbox1(1).Text = "k"
            panel.Textbox1(1).Text = ""
            Assert.Equal("", fields(1).Values(0))
            Assert.False(panel.Textbox1(2).Enabled)
            panel.LayoutPanel1(1).Enabled = False
            CallHidden(panel, "HandleFileMenuClick", panel.HelpMenuItem2, EventArgs.Empty)
            Assert.Equal("k", panel.Textbox1(1).Text)
            Assert.Equal(1, fields(2).IsEnabled)
        End Using
    End Sub

    ' A panel of nine fields whose field 1 has the data set "9<separator>2" (it governs field 2), fields 3-9 having no
    ' control, its first page built and the records in place: the two fields' rows are left to the test to add.
    Private Shared Function DataSetPanel(ByVal fields() As PassStructures.WorksheetData) As PASS_2010.PanelFrm
        For index As Integer = 3 To 9
            fields(index).ControlKind = -1
        Next
        PanelModule.LoadDataSet("9" & Left(StringTable5.GetResourceId(55867), 1) & "2", 1, fields)
        Dim panel As PASS_2010.PanelFrm = GuideMePanel(9)
        ReDim panel.LayoutPanel1(1), panel.Label1(9), panel.Button1(9)
        panel.LayoutPanel1(1) = New Global.Controls.PanelNC
        SetHidden(panel, "Records", fields)
        Return panel
    End Function

    ' A procedure panel (id 5) of fieldCount fields with no input controls yet, open as Guide Me finds it.
    Private Shared Function GuideMePanel(ByVal fieldCount As Integer) As PASS_2010.PanelFrm
        Dim panel As New PASS_2010.PanelFrm
        panel.ProcIdNum = 5
        panel.NumFields = fieldCount
        panel.ActiveTabIndex = 1
        ReDim panel.Textbox1(fieldCount), panel.Combobox1(fieldCount), panel.Checkbox1(fieldCount), panel.Picturebox1(fieldCount)
        If AppGlobals.PanelForms Is Nothing OrElse UBound(AppGlobals.PanelForms) < 5 Then ReDim Preserve AppGlobals.PanelForms(5)
        AppGlobals.PanelForms(5) = panel
        Return panel
    End Function

End Class
