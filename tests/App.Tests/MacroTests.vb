Imports System.IO
Imports Charting

' Tools > Macros > Play: MacroRunner.PlayMacro reads a macro file as MacroFrm saves it (one step a line: command
' number, then its arguments) and runs each step through MacroExecutor.ExecuteCommand.
Public Class MacroTests
    Inherits WithOwnFolder

    ' The macro dialog's tool tips are looked up in the help tables.
    Public Sub New()
        EmptyHelpTables()
    End Sub

    ' Plays the lines as a macro file, under the given user culture if one is named.
    Private Shared Sub Play(ByVal lines() As String, Optional ByVal cultureName As String = Nothing)
        Dim macroFile As String = Path.Combine(Path.GetTempPath(), "macro-" & Guid.NewGuid().ToString("N") & ".txt")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            If cultureName IsNot Nothing Then Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(cultureName)
            File.WriteAllLines(macroFile, lines)
            MacroRunner.PlayMacro(macroFile)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            File.Delete(macroFile)
        End Try
    End Sub

    ' Variable and label names match without case under a Turkish culture too, whose upper case of i is İ.
    <Fact>
    Public Sub NamesMatchWithoutCaseUnderTurkishCulture()
        Play({"8 Visits, 5", "4 ""Finish""", "8 Visits, 99", "1 ""FINISH""", "9 total, VISITS, 312105, 1"}, "tr-TR")
        Assert.Equal(6.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("total")).Args(1).Value)
    End Sub

    ' A variable may be named as the words a number parser also takes (NaN, Infinity): an unquoted word is a variable,
    ' matched without case, so NaN is the variable nan; so is a word with letters outside ASCII (größe), which was taken
    ' as text. Tabs an editor leaves around a step's arguments (after a comma, at the line's end) are blanks: the
    ' variables are read, where each was taken as text worth 0.
    <Fact>
    Public Sub NumberWordsNonAsciiWordsAndWordsBesideTabsAreVariables()
        Play({"8 nan, 5", "8 infinity, 2", "9 total, NaN, 312105, Infinity"})
        Assert.Equal(7.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("total")).Args(1).Value)
        Play({"8 größe, 5", "9 total, größe, 312105, 2"})
        Assert.Equal(7.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("total")).Args(1).Value)
        Play({"8 count, 2", "9 total," & vbTab & "count, 312105, count" & vbTab})
        Assert.Equal(4.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("total")).Args(1).Value)
    End Sub

    ' A conditional step jumps back to its label while it holds and falls through once it fails; the operators are
    ' spelled as their hidden texts' digits (312105 add, 78956 less than).
    <Fact>
    Public Sub ConditionalJumpLoopsUntilItFails()
        Play({"8 count, 0", "1 ""top""", "9 count, count, 312105, 1", "5 count, 78956, 3, ""top"""})
        Assert.Equal(3.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("count")).Args(1).Value)
    End Sub

    ' A conditional step that jumps to a label written as a word (a variable, whose value the jump compares) leaves
    ' the other variables as they stand: total sums 0 + 1 + 2 over the loop.
    <Fact>
    Public Sub ConditionalJumpToAWordLabelKeepsTheVariables()
        Play({"' recorded", "8 count, 0", "1 top", "9 total, total, 312105, count", "9 count, count, 312105, 1", "5 count, 78956, 3, top"})
        Assert.Equal(3.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("total")).Args(1).Value)
    End Sub

    ' Steps on the data spreadsheet (procedure 73): 33 writes a value into rows of the column that its label names, in
    ' any case, 49 reads a cell of a column given by number back into a variable; a number written keeps its value
    ' under a culture with a decimal comma.
    <Fact>
    Public Sub SheetStepsWriteAndReadTheDataSpreadsheet()
        Assert.Equal(7.5, PlayOnTheSheet({"33 73, ""Dose"", 2, 3, 7.5", "33 73, ""DOSE"", 3, 3, 9", "49 73, 2, 3, dose"}, "de-DE"))
        Assert.Equal(9.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("dose")).Args(1).Value)
    End Sub

    ' Plays the lines with the data spreadsheet's column 2 labelled Dose, then closes the sheet, which writes its place
    ' to the settings file as it closes; gives the sheet's cell in row 2 of that column as it stood before. A step's error
    ' message is closed, so the macro stops there.
    Private Shared Function PlayOnTheSheet(ByVal lines() As String, Optional ByVal cultureName As String = Nothing) As Object
        StatTransferBridge.InitialRowCapacity = 20
        StatTransferBridge.InitialColumnCapacity = 5
        Dim sheet As PASS_2010.SpreadsheetFrm = My.Forms.SpreadsheetFrm
        Try
            StatTransferBridge.SetColumnLabel(2, sheet, "Dose")
            CountClosedWhile(Sub() Play(lines, cultureName))
            Return StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 2, 2)
        Finally
            sheet.Close()
        End Try
    End Function

    ' Step 25 opens a file in a new output window; one that can't be opened there (here not RTF) leaves the window
    ' unnamed, so the window's Save doesn't write its empty report over that file.
    <Fact>
    Public Sub FileNotOpenedByAStepLeavesTheNewWindowUnnamed()
        Dim notes As String = Path.Combine(folder, "notes.rtf")
        File.WriteAllText(notes, "notes")
        AppGlobals.FileIndex = 5
        ReDim AppGlobals.OutputForms(AppGlobals.FileIndex)
        Try
            ModalForms.CountClosedWhile(Sub() Play({"25 """ & notes & """"}))
            Assert.Equal("", AppGlobals.OutputForms(1)._fileHandler.DocumentFileName)
        Finally
            If AppGlobals.OutputForms(1) IsNot Nothing Then AppGlobals.OutputForms(1).Dispose()
            AppGlobals.OutputForms(1) = Nothing
        End Try
    End Sub

    ' A Play clicked while a macro plays, let through as a step opens a window (2 73, the data spreadsheet), is
    ' ignored: the macro that plays goes on to its last step.
    <Fact>
    Public Sub PlayClickedWhileAMacroPlaysIsIgnored()
        AppGlobals.ColorSettings.MacroFolder = Path.Combine(folder, "macros")
        AppGlobals.ColorSettings.Macro_Name = "other"
        File.WriteAllLines(AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & "other" & StringTable5.GetResourceId(78242), {"8 other, 1"})
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.BeginInvoke(New Action(AddressOf macros.PlayButton.PerformClick))
            PlayOnTheSheet({"2 73", "8 last, 3"})
        End Using
        Assert.Equal(3.0, AppGlobals.ColorSettings.ActionList(MacroRunner.FindActionIndex("last")).Args(1).Value)
    End Sub

    ' Tools > Macros > Record: what a panel logs while MacroFrm records is saved by Save Recording as the steps of a
    ' macro file in the user's data folder, the one the options dialog has moved it to since the start included.
    <Fact>
    Public Sub RecordedStepsAreSavedInTheDataFolder()
        Dim startFolder As String = Path.Combine(folder, "macros")
        Dim movedFolder As String = Directory.CreateDirectory(startFolder & "-moved").FullName
        AppGlobals.ColorSettings.MacroFolder = startFolder
        MacroRunner.InitializeCounters()
        ' Set as ScreenLayoutHelper.EnsureDataFolder sets it when the options dialog moves the data folder.
        AppGlobals.ColorSettings.MacroFolder = movedFolder
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.TemplateNameBox.Text = "recorded"
            macros.RecordButton.PerformClick()
            MacroRunner.WriteLogEntry(-5)
            MacroRunner.WriteLogEntry(5)
            macros.SaveRecordingButton.PerformClick()
        End Using

        Dim saved As String = Path.Combine(movedFolder, "recorded" & StringTable5.GetResourceId(78242))
        Assert.Equal({"2 5", "3 5"}, File.ReadAllLines(saved).Skip(1))
    End Sub

    ' Cancel Recording stops the recording and shows the whole dialog again in place of the recording bar.
    <Fact>
    Public Sub CancelledRecordingShowsTheDialogAgain()
        AppGlobals.ColorSettings.MacroFolder = folder
        MacroRunner.InitializeCounters()
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.TemplateNameBox.Text = "dropped"
            macros.RecordButton.PerformClick()
            MacroRunner.WriteLogEntry(5)
            macros.CancelRecordingButton.PerformClick()
            Assert.True(macros.CloseButton.Visible)
            Assert.False(macros.CancelRecordingButton.Visible)
        End Using
    End Sub

    ' Save Macro Set: the macro it names is the one Tools > Macros > Play runs, in the main window's menu and in each
    ' open procedure window's menu.
    <Fact>
    Public Sub MacroSetReachesThePlayItemOfAnOpenProcedureWindow()
        AppGlobals.ColorSettings.MacroFolder = folder
        AppGlobals.ColorSettings.Macro_Name = "daily"
        Try
            InProcedureWindow5(Sub()
                                   Using macros As New PASS_2010.MacroFrm
                                       macros.Show()
                                       macros.MenuMacroSetButton.PerformClick()
                                   End Using
                                   Assert.Equal("daily", AppGlobals.PanelForms(5).Menu_Tools_Macros_Play.ToolTipText)
                               End Sub)
        Finally
            AppGlobals.ColorSettings.Macro_MenuAnnotation = ""
        End Try
    End Sub

    ' The macro dialog names the macro set for Play with its ampersand, as it opens and after Save Macro Set (the label
    ' took "&" for a mnemonic and hid it).
    <Fact>
    Public Sub MacroSetLabelShowsAnAmpersandInTheName()
        AppGlobals.ColorSettings.MacroFolder = folder
        AppGlobals.ColorSettings.Macro_MenuAnnotation = "R&D"
        Try
            Using macros As New PASS_2010.MacroFrm
                macros.Show()
                Dim shown = Function(name As String) New Windows.Forms.Label With {.UseMnemonic = False, .Font = macros.MenuMacroLabel.Font, .Text = "Macro Annotation: " & name}.PreferredWidth
                Assert.Equal(shown("R&D"), macros.MenuMacroLabel.PreferredWidth)
                macros.TemplateNameBox.Text = "Q&A"
                macros.MenuMacroSetButton.PerformClick()
                Assert.Equal(shown("Q&A"), macros.MenuMacroLabel.PreferredWidth)
            End Using
        Finally
            AppGlobals.ColorSettings.Macro_MenuAnnotation = ""
        End Try
    End Sub

    ' A macro name typed in the dialog keeps letters outside the ANSI code page: each key's character (WM_CHAR, as the
    ' keyboard delivers it) reaches the name box and the macro's name as typed, not as "?".
    <Fact>
    Public Sub TypedMacroNameKeepsLettersOutsideTheAnsiCodePage()
        AppGlobals.ColorSettings.MacroFolder = folder
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.TemplateNameBox.Text = ""
            For Each typed As Char In "éσ中"
                Dim message As Windows.Forms.Message = Windows.Forms.Message.Create(macros.TemplateNameBox.Handle, &H102, New IntPtr(AscW(typed)), IntPtr.Zero)
                GetType(Windows.Forms.TextBox).GetMethod("WndProc", HiddenMember).Invoke(macros.TemplateNameBox, {message})
            Next
            Assert.Equal("éσ中", macros.TemplateNameBox.Text)
        End Using
        Assert.Equal("éσ中", AppGlobals.ColorSettings.Macro_Name)
    End Sub

    ' A character the dialog removes from a macro name (hidden text 78944), typed in the middle of a name, leaves the caret
    ' where the typing goes on: "cd" typed after it follows "ab". The box's text was set anew, which put the caret at its
    ' start, so "cd" went before "ab".
    <Fact>
    Public Sub TypingGoesOnAfterACharacterTheMacroNameLoses()
        AppGlobals.ColorSettings.MacroFolder = folder
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.TemplateNameBox.Text = ""
            For Each typed As Char In "ab" & StringTable5.GetResourceId(78944) & "cd"
                Dim message As Windows.Forms.Message = Windows.Forms.Message.Create(macros.TemplateNameBox.Handle, &H102, New IntPtr(AscW(typed)), IntPtr.Zero)
                GetType(Windows.Forms.TextBox).GetMethod("WndProc", HiddenMember).Invoke(macros.TemplateNameBox, {message})
            Next
            Assert.StartsWith("ab", macros.TemplateNameBox.Text)
            Assert.EndsWith("cd", macros.TemplateNameBox.Text)
            Assert.DoesNotContain(StringTable5.GetResourceId(78944), macros.TemplateNameBox.Text)
        End Using
    End Sub

    ' The dialog opens with the last macro's name selected, so a name typed then takes its place: "n" typed gives "n".
    ' The caret kept for a removed character was set also where nothing was removed, which undid the selection.
    <Fact>
    Public Sub NameTypedAsTheDialogOpensReplacesTheLastName()
        AppGlobals.ColorSettings.MacroFolder = folder
        AppGlobals.ColorSettings.Macro_Name = "weekly"
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            Dim message As Windows.Forms.Message = Windows.Forms.Message.Create(macros.TemplateNameBox.Handle, &H102, New IntPtr(AscW("n"c)), IntPtr.Zero)
            GetType(Windows.Forms.TextBox).GetMethod("WndProc", HiddenMember).Invoke(macros.TemplateNameBox, {message})
            Assert.Equal("n", macros.TemplateNameBox.Text)
        End Using
    End Sub

    ' Edit opens the macro's file in an editor; the steps saved there, the steps Play plays, show in the dialog's
    ' preview once the dialog is activated again (as the window manager activates it when the user comes back).
    <Fact>
    Public Sub StepsSavedInTheEditorShowInThePreview()
        AppGlobals.ColorSettings.MacroFolder = Path.Combine(folder, "macros")
        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.TemplateNameBox.Text = "edited"
            File.WriteAllLines(AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & "edited" & StringTable5.GetResourceId(78242), {"8 x, 5"})
            GetType(Windows.Forms.Form).GetMethod("OnActivated", HiddenMember).Invoke(macros, {EventArgs.Empty})
            Assert.Equal("8 x, 5", macros.PreviewBox.Text)
        End Using
    End Sub

    ' A form's Help button opens the document its topic names through LabelFormatter.ApplyLabelTemplate and
    ' ShellHelper.OpenPath; the document here is a script that leaves a mark when it is opened.
    <Fact>
    Public Sub HelpButtonOpensItsTopicsDocument()
        Dim mark As String = Path.Combine(folder, "opened")
        AppGlobals.ReportSubtitle = Path.Combine(folder, "docs")
        Dim document As String = AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & StringTable5.GetResourceId(78927) & StringTable5.GetResourceId(310787)
        MarkingDocument.Write(document, mark)

        Using macros As New PASS_2010.MacroFrm
            macros.Show()
            macros.HelpButton.PerformClick()
        End Using
        Assert.True(MarkingDocument.WasOpened(mark))
    End Sub

End Class
