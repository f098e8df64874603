' Wires the procedure panel's menus and carries out their commands: loading and saving record
' files, opening example templates, the options dialog, guide-me and help actions, and switching
' the side panel. InitializeMenuHandlers attaches the click handlers, and HandleFileMenuClick and
' HandleHelpMenuClick then dispatch on the clicked item's Name. Records, CurrentIndex and the
' Spreadsheet grid are shared state. A save first copies the grid into Values(0) of the current
' record, and an open copies that field back into the grid. The last folder, the save counter, the
' warning count and the view mode live in AppGlobals, so they outlast this form.
Imports Charting
Namespace PASS_2010
Partial Public Class PanelFrm
    Inherits Form


    ''' <summary>
    ''' Declared WithEvents so that OpenSelectedRecord can bind to it with a Handles clause; the
    ''' help items below are bound with AddHandler instead.
    ''' </summary>
    Public WithEvents Menu_Tools_Spreadsheet As ToolStripMenuItem

    Public WithEvents Menu_Help_ThisProc As ToolStripMenuItem

    Public WithEvents Menu_Help_GuideMe_Start As ToolStripMenuItem

    Public WithEvents Menu_Help_GuideMe_Forward As ToolStripMenuItem

    Public WithEvents Menu_Help_GuideMe_Backward As ToolStripMenuItem

    Public WithEvents Menu_Help_LoadExample As ToolStripMenuItem

    Public WithEvents Menu_Help_ProcWindow As ToolStripMenuItem

    Public WithEvents Menu_Help_ThisProcPDF As ToolStripMenuItem


    ''' <summary>
    ''' Adds ProcIdNum to AppGlobals.IndexC once only, and rebuilds the layout only when it is new.
    ''' The search starts at slot 1 because slot 0 is incremented with each appended id. For
    ''' example, {2, 5, 9} with ProcIdNum 7 becomes {3, 5, 9, 7}, while ProcIdNum 5 leaves the array
    ''' unchanged.
    ''' </summary>
    Friend Sub RegisterCurrentProc()

        Dim exflag As Integer = 0
        Dim n1 As Integer = 1
        Dim n2 As Integer = UBound(AppGlobals.IndexC)
        For i As Integer = n1 To n2
            If ProcIdNum = AppGlobals.IndexC(i) Then
                exflag = 1
                Exit For
            End If
        Next
        If exflag = 0 Then
            ' ReDim Preserve keeps the existing ids and adds one slot at the end for the new one.
            ReDim Preserve AppGlobals.IndexC(UBound(AppGlobals.IndexC) + 1)
            AppGlobals.IndexC(UBound(AppGlobals.IndexC)) = ProcIdNum
            AppGlobals.IndexC(0) += 1
            PanelLayout.InitializeLayout()
        End If

    End Sub
    ''' <summary>
    ''' Must run before any menu click. The Name-based dispatch in the two handlers depends on the
    ''' items wired here having distinct Names; if two matched, the first Case would win.
    ''' </summary>
    Private Sub InitializeMenuHandlers()
        'sets proc specific menus:
        AddHandler HelpMenuItem2.Click, AddressOf HandleFileMenuClick
        AddHandler FileMenuItem.Click, AddressOf HandleFileMenuClick
        AddHandler SecondMenuItem.Click, AddressOf HandleFileMenuClick
        AddHandler EditMenuItem.Click, AddressOf HandleFileMenuClick
        AddHandler ViewMenuItem.Click, AddressOf HandleFileMenuClick
        AddHandler ToolsMenuItem.Click, AddressOf HandleFileMenuClick
        AddHandler WindowMenuItem.Click, AddressOf HandleFileMenuClick
        AddHandler PrintMenuItem.Click, AddressOf OnRunProcedureClick
        AddHandler FirstMenuItem.Click, AddressOf OnRunProcedureClick
        FirstMenuItem.Visible = False
        ' ReDim without Preserve discards any previous contents and leaves 17 slots, 0 through 16,
        ' before the main menu is initialised.
        ReDim MnuWindow(16)
        MenuCommands.InitializeMainMenu(Me)
        Dim S As String = AppGlobals.RegionRecords(ProcIdNum).ProcedureName
        ' Both help captions start with the current procedure's name from RegionRecords, so they
        ' change with ProcIdNum.
        Dim S1 As String = S & StringTable5.GetResourceId(136848)
        Menu_Help_ThisProc.Text = S1
        Menu_Help_ThisProcPDF.Text = S & StringTable5.GetResourceId(136861)
        Dim tn As Integer = AppGlobals.RegionRecords(ProcIdNum).UsesTree

        AddHandler Menu_Help_GuideMe_Start.Click, AddressOf HandleHelpMenuClick
        AddHandler Menu_Help_GuideMe_Forward.Click, AddressOf HandleHelpMenuClick
        AddHandler Menu_Help_GuideMe_Backward.Click, AddressOf HandleHelpMenuClick
        AddHandler Menu_Help_LoadExample.Click, AddressOf HandleHelpMenuClick
        AddHandler Menu_Help_ThisProc.Click, AddressOf HandleHelpMenuClick
        AddHandler Menu_Help_ProcWindow.Click, AddressOf HandleHelpMenuClick
        AddHandler Menu_Help_ThisProcPDF.Click, AddressOf HandleHelpMenuClick


        ' The spreadsheet item and its separator are shown or hidden together. The icon is set
        ' only when shown, scaled by 0.67.
        If SpreadsheetEnabled = True Then
            Menu_Tools_Spreadsheet.Visible = True
            SecondSeparator.Visible = True
            MenuIcons.SetIcon(Menu_Tools_Spreadsheet, ImageResources.Spreadsheet, 0.67)
        Else
            Menu_Tools_Spreadsheet.Visible = False
            SecondSeparator.Visible = False
        End If

        If AppGlobals.PageLayoutSettings.Purchased = True Then Menu_Help_PurchaseInfo.Visible = False

    End Sub
    Private Sub HandleFileMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender is cast to ToolStripMenuItem, so only menu items may be routed here.
        Select Case CType(sender, ToolStripMenuItem).Name
            Case HelpMenuItem2.Name
                If AppGlobals.ErrorCount = 0 Then
                    ' Records are re-initialised only while AppGlobals.ErrorCount is 0; otherwise
                    ' the click does nothing.
                    ScriptRunner.InitializeRecords(Records, NumFields, Spreadsheet)
                    ScriptRunner.DisplayFields(Records, NumFields, Me)
                End If
            Case FileMenuItem.Name
                Dim OpenFileDialog1 As New OpenFileDialog()
                With OpenFileDialog1
                    .Filter = StringTable5.GetResourceId(136888) & ProcIdNum & StringTable5.GetResourceId(136933) & ProcIdNum
                    .Title = StringTable5.GetResourceId(136944)
                    .InitialDirectory = AppGlobals.ComputerName
                    ' A ShowDialog result of 1 is DialogResult.OK; cancelling skips everything
                    ' below.
                    If .ShowDialog() = 1 Then
                        tfilename = .FileName
                        ' The chosen file's folder becomes the InitialDirectory for the next open
                        ' or save dialog.
                        AppGlobals.ComputerName = FileUtilities.GetParentPath(tfilename)
                        AppGlobals.WarningCount = 0
                        ScriptRunner.LoadRecords(tfilename, NumFields, ProcIdNum, Records)
                        ScriptRunner.DisplayFields(Records, NumFields, Me)
                        ShowSheetOfRecord()
                        RichTextFormatter.SetFormattedText(RichTextBox_Notes, StringTable5.GetResourceId(135857) & FormattingHelpers.QuoteText(tfilename, False) & StringTable5.GetResourceId(135876))
                        TempID = ""
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        If AppGlobals.ColorSettings.Macro_Mode = 1 Then
                            AppGlobals.ColorSettings.TempFilename = tfilename
                            ' Macro log codes are offset from the procedure id: opening logs
                            ' ProcIdNum + 8000 and saving logs ProcIdNum + 7000. For procedure 12
                            ' these are 8012 and 7012.
                            MacroRunner.WriteLogEntry(ProcIdNum + 8000)
                        End If
                    End If
                End With
            Case EditMenuItem.Name
                Close()

            Case ToolsMenuItem.Name
                System.Windows.Forms.Application.DoEvents()
                ' DoEvents lets pending paint messages run before the modal options dialog
                ' appears.
                AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, OptionsFrm)
                Dim dresults As DialogResult = OptionsFrm.ShowDialog()
                OptionsFrm.Dispose()
                ' The side panel and menu caption are refreshed from AppGlobals.StatusCode once
                ' the dialog closes.
                UpdateViewModeMenu()

            Case ViewMenuItem.Name
                Dim SaveFileDialog1 As New SaveFileDialog()
                With SaveFileDialog1
                    .Filter = StringTable5.GetResourceId(136888) & ProcIdNum & StringTable5.GetResourceId(136933) & ProcIdNum
                    .Title = StringTable5.GetResourceId(136991)
                    ' The suggested file name ends with the AppGlobals.FlagTwo counter, which
                    ' rises after each confirmed save, so repeated saves propose different names.
                    .FileName = StringTable5.GetResourceId(137038) & AppGlobals.FlagTwo
                    .InitialDirectory = AppGlobals.ComputerName
                    If .ShowDialog() = 1 Then
                        tfilename = .FileName
                        AppGlobals.ComputerName = FileUtilities.GetParentPath(tfilename)
                        AppGlobals.FlagTwo = AppGlobals.FlagTwo + 1
                        ' A save sets WarningCount to 1, whereas an open resets it to 0.
                        AppGlobals.WarningCount = 1
                        ' The grid is captured into Values(0) of the current record before
                        ' SendChunks, so the saved file includes any unsaved spreadsheet edits.
                        TakeSheetIntoRecord()
                        ' FW starts at 0. Only a value of 1 after SendChunks shows the first notes
                        ' message and writes the macro log; any other value shows the second
                        ' message.
                        Dim FW As Integer
                        ScriptRunner.SendChunks(FW, 0, tfilename, NumFields, Records, ProcIdNum)
                        If FW = 1 Then
                            RichTextFormatter.SetFormattedText(RichTextBox_Notes, StringTable5.GetResourceId(137063))
                            If AppGlobals.ColorSettings.Macro_Mode = 1 Then
                                AppGlobals.ColorSettings.TempFilename = tfilename
                                AppGlobals.ColorSettings.TempID = TempID
                                MacroRunner.WriteLogEntry(ProcIdNum + 7000)
                            End If
                        Else
                            RichTextFormatter.SetFormattedText(RichTextBox_Notes, StringTable5.GetResourceId(137136))
                        End If
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                    End If
                End With

            Case SecondMenuItem.Name
                ' The template form is given ProcIdNum so it can offer that procedure's examples.
                ' It is disposed after use whatever the dialog result.
                Dim ExampleFrm As New ExampleTemplatesFrm(ProcIdNum)
                AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, ExampleFrm)
                If ExampleFrm.ShowDialog() = 1 Then
                    ScriptRunner.LoadRecords(ExampleFrm._chosenTemplatePath, NumFields, ProcIdNum, Records)
                    ScriptRunner.DisplayFields(Records, NumFields, Me)
                    ' Only a file LoadRecords read has a sheet to show: it clears the name of a missing one, which
                    ' leaves the grid as it was.
                    If ExampleFrm._chosenTemplatePath <> "" Then ShowSheetOfRecord()
                    RichTextFormatter.SetFormattedText(RichTextBox_Notes, StringTable5.GetResourceId(137274) & ExampleFrm._selectedTemplate)
                End If
                ExampleFrm.Dispose()

            Case WindowMenuItem.Name
                LicenseChecker.CloseAllWindows()
        End Select
    End Sub
    ''' <summary>
    ''' Takes the panel's grid into the data-sheet field of the current record, so a save writes what the grid shows.
    ''' </summary>
    Private Sub TakeSheetIntoRecord()
        If SpreadsheetEnabled = True Then
            Spreadsheet.CaptureSheetState()
            ' CaptureSheetState runs first so that _sheetData reflects the grid as shown before it
            ' is turned into text. When the spreadsheet is disabled, Values(0) keeps whatever was
            ' loaded.
            Records(CurrentIndex).Values(0) = StatTransferBridge.BuildSheetText(Spreadsheet._sheetData)
        End If
    End Sub
    ''' <summary>
    ''' Puts the data sheet of an opened template or example into the panel's grid, which holds the sheet
    ''' between saves, as a reset does with the default sheet.
    ''' </summary>
    Private Sub ShowSheetOfRecord()
        ' This guards on the grid object itself, not on SpreadsheetEnabled as TakeSheetIntoRecord
        ' does, so a present but disabled grid is still filled.
        If Spreadsheet Is Nothing Then Exit Sub
        Spreadsheet.ResetSpread(True)
        ' Values(0) is parsed into _sheetData before ApplySheetState, mirroring the
        ' capture-then-build order used when saving.
        Spreadsheet._sheetData = StatTransferBridge.ParseSheetData(CStr(Records(CurrentIndex).Values(0)))
        Spreadsheet.ApplySheetState()
    End Sub
    Private Sub OnRunProcedureClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RunProcedure()
    End Sub
    Private Sub HandleHelpMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, ToolStripMenuItem).Name
            Case Menu_Help_GuideMe_Start.Name
                UpdateGuideMeButtons(StringTable5.GetResourceId(103957))
            Case Menu_Help_GuideMe_Forward.Name
                UpdateGuideMeButtons(StringTable5.GetResourceId(137353))
            Case Menu_Help_GuideMe_Backward.Name
                UpdateGuideMeButtons(StringTable5.GetResourceId(137368))
            Case Menu_Help_LoadExample.Name
                ' PerformClick routes this item through the SecondMenuItem case, so both menu
                ' paths load examples the same way.
                SecondMenuItem.PerformClick()
            Case Menu_Help_ThisProc.Name
                LabelFormatter.ApplyIndexedLabel(ProcIdNum, 0)

            Case Menu_Help_ProcWindow.Name
                LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(21944), 0)
            Case Menu_Help_ThisProcPDF.Name
                ' The document to open is chosen from ProcIdNum, with an empty second argument.
                ShellHelper.OpenPath(ProcIdNum, "")
        End Select

    End Sub
    Private Sub OnViewToggleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ToggleEditPanel()
    End Sub
    Private Sub OnViewModeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ToggleViewMode()
    End Sub


    Private Sub OpenSelectedRecord(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_Tools_Spreadsheet.Click
        Dim x As PanelFrm
        x = Me
        ' The panel receives this form and the current record's Caption.
        StatTransferBridge.ShowPanel(x, Records(CurrentIndex).Caption)
    End Sub
    Private Sub ToggleViewMode()
        ' Any StatusCode other than 1 counts as off, so the value 2 would switch to 1.
        If AppGlobals.StatusCode = 1 Then
            AppGlobals.StatusCode = 0
        Else
            AppGlobals.StatusCode = 1
        End If
        UpdateViewModeMenu()

        ' The new mode is written to the main settings file as text, so the choice persists beyond
        ' this session.
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88471), AppGlobals.StatusCode.ToString, True)
    End Sub
    Private Sub UpdateViewModeMenu()
        ' Only StatusCode 1 shows the side panel. The SixthMenuItem caption is switched to match,
        ' so the two always agree.
        If AppGlobals.StatusCode = 1 Then
            CType(SidePanel, Control).Visible = True
            SixthMenuItem.Text = StringTable5.GetResourceId(137385)
        Else
            CType(SidePanel, Control).Visible = False
            SixthMenuItem.Text = StringTable5.GetResourceId(137426)
        End If
    End Sub

End Class
End Namespace
