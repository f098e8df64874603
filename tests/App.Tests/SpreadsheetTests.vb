Imports System.IO
Imports Charting

' The data spreadsheet's File > Export and File > Import: SpreadsheetExporter writes the grid's
' columns, under their names, to a .csv or .txt file, and SpreadsheetImporter reads such a file back
' into a grid. The file dialogs are skipped: the tests call the file step that follows each dialog.
Public Class SpreadsheetTests
    Inherits WithOwnFolder

    Private Shared Function NewSheet() As PASS_2010.SpreadsheetFrm
        StatTransferBridge.InitialRowCapacity = 20
        StatTransferBridge.InitialColumnCapacity = 5
        Dim sheet As New PASS_2010.SpreadsheetFrm(PASS_2010.SpreadsheetDataType.Input)
        sheet.Show()
        Return sheet
    End Function

    Private Shared Function RunFileStep(ByVal worker As Object, ByVal methodName As String, ByVal fileName As String) As Boolean
        Dim args() As Object = {fileName, False}
        CallHidden(worker, methodName, args)
        Return CBool(args(1))
    End Function

    ' Exported columns come back on import, and the export leaves the output window's mark of its own copied picture
    ' (AppGlobals.ColumnIndex, which Paste reads) as the last Cut or Copy set it; the export's column loop ran on it and
    ' left it at the column count + 1.
    <Theory>
    <InlineData(".csv")>
    <InlineData(".txt")>
    Public Sub ExportedColumnsComeBackOnImportAndLeaveTheCopiedPictureMark(ByVal extension As String)
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "sheet-" & Guid.NewGuid().ToString("N") & extension)
        Dim mark As Integer = AppGlobals.ColumnIndex
        Try
            Using source As PASS_2010.SpreadsheetFrm = NewSheet()
                StatTransferBridge.SetColumnLabel(1, source, "Dose")
                StatTransferBridge.SetColumnLabel(2, source, "Group")
                StatTransferBridge.WriteCellValue(1.5, 1, 1, source)
                StatTransferBridge.WriteCellValue(2.25, 2, 1, source)
                StatTransferBridge.WriteCellValue("a, b", 1, 2, source)
                StatTransferBridge.WriteCellValue("c", 2, 2, source)
                AppGlobals.ColumnIndex = 1
                Assert.False(RunFileStep(New SpreadsheetExporter(source), "ExportFile", fileName))
            End Using
            Assert.Equal(1, AppGlobals.ColumnIndex)

            Using target As PASS_2010.SpreadsheetFrm = NewSheet()
                Assert.False(RunFileStep(New SpreadsheetImporter(target), "ImportFile", fileName))
                Assert.Equal("Dose", StatTransferBridge.GetVariableName(1, target))
                Assert.Equal("Group", StatTransferBridge.GetVariableName(2, target))
                Assert.Equal(1.5, StatTransferBridge.GetCellValue(target.FpSpread1_Sheet1, 1, 1))
                Assert.Equal(2.25, StatTransferBridge.GetCellValue(target.FpSpread1_Sheet1, 2, 1))
                Assert.Equal("a, b", StatTransferBridge.GetCellValue(target.FpSpread1_Sheet1, 1, 2))
                Assert.Equal("c", StatTransferBridge.GetCellValue(target.FpSpread1_Sheet1, 2, 2))
                Assert.Equal(2, StatTransferBridge.GetNonEmptyRowCount(target))
            End Using
        Finally
            AppGlobals.ColumnIndex = mark
            File.Delete(fileName)
        End Try
    End Sub

    ' A file wider than the sheet grows it by a block of columns under default names; exported again, the file
    ' keeps its own columns and gains none of those empty ones.
    <Fact>
    Public Sub WideFileExportsItsOwnColumnsOnly()
        Dim source As String = Path.Combine(Path.GetTempPath(), "sheet-" & Guid.NewGuid().ToString("N") & ".csv")
        Dim target As String = Path.ChangeExtension(source, ".txt")
        Try
            File.WriteAllLines(source, {"a,b,c,d,e,f,g", "1,2,3,4,5,6,7"})
            Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
                Assert.False(RunFileStep(New SpreadsheetImporter(sheet), "ImportFile", source))
                Assert.False(RunFileStep(New SpreadsheetExporter(sheet), "ExportFile", target))
            End Using
            Assert.Equal("a" & vbTab & "b" & vbTab & "c" & vbTab & "d" & vbTab & "e" & vbTab & "f" & vbTab & "g", File.ReadAllLines(target)(0).TrimStart(ChrW(&HFEFF)))
        Finally
            File.Delete(source)
            File.Delete(target)
        End Try
    End Sub

    ' A procedure's variable field may name a column in any letter case (VarSelFrm writes the names).
    <Fact>
    Public Sub ColumnNamedInAnyCaseIsFound()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            StatTransferBridge.SetColumnLabel(2, sheet, "Dose")
            Dim count As Integer
            Dim columns() As Integer = Nothing
            CellRangeParser.CollectColumnIndexes(0, "dose", count, columns, sheet)
            Assert.Equal(1, count)
            Assert.Equal(2, columns(1))
        End Using
    End Sub

    ' Edit > Rename on a new sheet's first column, closed with OK (Enter) and its name untouched, leaves the column's
    ' default name "Variable 1" as it was; its space was replaced as a typed name's would be.
    <Fact>
    Public Sub ColumnRenamedToItsOwnNameKeepsIt()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 0)
            Dim name As String = StatTransferBridge.GetVariableName(1, sheet)
            Using ok As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler ok.Tick, Sub()
                                        For Each dialog In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                            dialog.AcceptButton.PerformClick()
                                        Next
                                    End Sub
                ok.Start()
                sheet.Menu_Edit_Rename.PerformClick()
            End Using
            Assert.Equal("Variable 1", name)
            Assert.Equal(name, StatTransferBridge.GetVariableName(1, sheet))
            Assert.Equal(name, sheet.FpSpread1_Sheet1.Columns(0).Label)
        End Using
    End Sub

    ' A value written far below and right of the sheet's last cell, as a macro step or a procedure's output column
    ' may write it, grows the sheet until the cell lies inside it, and a procedure reads it back.
    <Fact>
    Public Sub ValueWrittenFarPastTheSheetReadsBack()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            StatTransferBridge.WriteCellValue(7.5, 250, 18, sheet)
            Dim cell As New SpreadDefaults.ValueType With {.Row = 250, .VarNo = 18}
            Assert.Equal(7.5, StatTransferBridge.ReadVariableValue(cell, sheet))
        End Using
    End Sub

    ' A procedure reading a row (FillRecordValues) counts a variable with no column as missing; it marked slot 0 instead,
    ' so the count went by the variable's flag from the row before (0 here).
    <Fact>
    Public Sub VariableWithoutAColumnCountsAsMissing()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            Dim variables(1) As SpreadDefaults.ValueType
            Dim values(0) As Object
            Dim missingCount As Integer
            StatTransferBridge.FillRecordValues(1, 1, variables, values, missingCount, sheet)
            Assert.Equal(1, missingCount)
        End Using
    End Sub

    ' The Delete key runs the clear action that StatTransferBridge.ConfigureKeyMap binds to it; Undo brings the
    ' value back.
    <Fact>
    Public Sub DeleteKeyClearsTheActiveCell()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            StatTransferBridge.WriteCellValue(4.5, 2, 1, sheet)
            sheet.FpSpread1_Sheet1.SetActiveCell(1, 0)
            Assert.True(CBool(CallHidden(sheet.FpSpread1, "ProcessCmdKey", New System.Windows.Forms.Message, System.Windows.Forms.Keys.Delete)))
            Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 2, 1))
            sheet.FpSpread1.UndoManager.Undo()
            Assert.Equal(4.5, StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 2, 1))
        End Using
    End Sub

    ' Ctrl+Shift+Left extends the selection to the block's left edge (MyExtendSelectionLeft); an edge left of the
    ' view is scrolled to the view's left side, as Ctrl+Shift+Up puts its edge at the top.
    <Fact>
    Public Sub ExtendingLeftShowsTheNewEdgeAtTheLeft()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            For column As Integer = 16 To 41
                StatTransferBridge.WriteCellValue(1.0, 1, column, sheet)
            Next
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 40)
            sheet.FpSpread1.ShowColumn(0, 40, FarPoint.Win.Spread.HorizontalPosition.Right)
            CallHidden(sheet.FpSpread1, "ProcessCmdKey", New System.Windows.Forms.Message, System.Windows.Forms.Keys.Left Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control)
            Dim edge As Integer = sheet.FpSpread1_Sheet1.GetSelection(0).Column
            Assert.True(edge < 20)
            Assert.Equal(edge, sheet.FpSpread1.GetViewportLeftColumn(0))
        End Using
    End Sub

    ' Ctrl+Shift+Up and Ctrl+Shift+Left from a block that reaches row or column 1 (SelectionSearch.FindSelectionStartRow
    ' and FindSelectionStartColumn) scroll that first row or column into view, as Down and Right show the sheet's last.
    <Fact>
    Public Sub ExtendingToTheFirstRowOrColumnShowsIt()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            For k As Integer = 1 To 41
                StatTransferBridge.WriteCellValue(1.0, k, 1, sheet)
                StatTransferBridge.WriteCellValue(1.0, 1, k, sheet)
            Next
            sheet.FpSpread1_Sheet1.SetActiveCell(40, 0)
            sheet.FpSpread1.ShowRow(0, 40, FarPoint.Win.Spread.VerticalPosition.Bottom)
            CallHidden(sheet.FpSpread1, "ProcessCmdKey", New System.Windows.Forms.Message, System.Windows.Forms.Keys.Up Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control)
            Assert.Equal(0, sheet.FpSpread1.GetViewportTopRow(0))
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 40, True)
            sheet.FpSpread1.ShowColumn(0, 40, FarPoint.Win.Spread.HorizontalPosition.Right)
            CallHidden(sheet.FpSpread1, "ProcessCmdKey", New System.Windows.Forms.Message, System.Windows.Forms.Keys.Left Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control)
            Assert.Equal(0, sheet.FpSpread1.GetViewportLeftColumn(0))
        End Using
    End Sub

    ' A procedure's variable field opens VarSelFrm on its panel's sheet (ShowVarSelDialog): the dialog lists the
    ' sheet's named columns, and the one picked comes back as the field's text on OK.
    <Fact>
    Public Sub VariableDialogListsTheColumnsAndHandsBackThePick()
        ' The list opens in the order and the number of columns last chosen (unsorted, one column here), which the
        ' start reads from the settings the dialog writes as it closes.
        AppGlobals.IsRunning = False
        AppGlobals.ProcessIndex = 1
        Dim listed As String = "", selected As String = ""
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet(), panel As New PASS_2010.PanelFrm, picker As New System.Windows.Forms.Timer With {.Interval = 300}
            StatTransferBridge.SetColumnLabel(1, sheet, "Dose")
            StatTransferBridge.SetColumnLabel(2, sheet, "Group")
            StatTransferBridge.WriteCellValue(1.5, 1, 1, sheet)
            StatTransferBridge.WriteCellValue("a", 1, 2, sheet)
            panel.Spreadsheet = sheet
            AddHandler picker.Tick, Sub()
                                        Dim dialog As PASS_2010.VarSelFrm = System.Windows.Forms.Application.OpenForms.OfType(Of PASS_2010.VarSelFrm)().FirstOrDefault()
                                        If dialog Is Nothing Then Exit Sub
                                        picker.Stop()
                                        listed = String.Join(";", dialog.ListBox_Vars.Items.Cast(Of Object)())
                                        dialog.ListBox_Vars.SelectedIndex = 1
                                        dialog.Btn_OK.PerformClick()
                                    End Sub
            picker.Start()
            PASS_2010.VarSelFrm.ShowVarSelDialog(selected, False, "Data", "", panel)
        End Using
        Assert.StartsWith("Dose;Group", listed)
        Assert.Equal("Group", selected)
    End Sub

    ' A panel's variable field that takes a value or "%" and column names (type 44) opens the variable dialog on the
    ' names; with the selection cleared there and OK pressed, the field keeps what it held, as Cancel keeps it (it
    ' came back without its "%", the bare name "Group").
    <Fact>
    Public Sub VariableFieldClearedInTheDialogKeepsItsMark()
        AppGlobals.IsRunning = False
        AppGlobals.ProcessIndex = 1
        AppGlobals.ErrorCount = 0
        Dim labels() As String = AppGlobals.LabelList
        Dim fields(1) As PassStructures.WorksheetData
        fields(1).ControlKind = 44
        fields(1).Values = New Object() {""}
        Try
            AppGlobals.LabelList = {""}
            Using sheet As PASS_2010.SpreadsheetFrm = NewSheet(), panel As New PASS_2010.PanelFrm With {.NumFields = 1, .Spreadsheet = sheet}, picker As New System.Windows.Forms.Timer With {.Interval = 300}
                ReDim panel.Textbox1(1), panel.Combobox1(1), panel.Checkbox1(1), panel.Label1(1), panel.Button1(1), panel.LayoutPanel1(1)
                panel.LayoutPanel1(1) = New Global.Controls.PanelNC
                SetHidden(panel, "Records", fields)
                CallHidden(panel, "AddRowControls", 1, 44, 1, "Value", 10, 10, 0, 30, 100)
                StatTransferBridge.SetColumnLabel(1, sheet, "Group")
                panel.Combobox1(1).Text = "%Group"
                AddHandler picker.Tick, Sub()
                                            Dim dialog As PASS_2010.VarSelFrm = System.Windows.Forms.Application.OpenForms.OfType(Of PASS_2010.VarSelFrm)().FirstOrDefault()
                                            If dialog Is Nothing Then Exit Sub
                                            picker.Stop()
                                            dialog.Btn_Clear.PerformClick()
                                            dialog.Btn_OK.PerformClick()
                                        End Sub
                picker.Start()
                CallHidden(panel, "OnFieldEdit", panel.Combobox1(1), EventArgs.Empty)
                Assert.Equal("%Group", panel.Combobox1(1).Text)
            End Using
        Finally
            AppGlobals.LabelList = labels
        End Try
    End Sub

    ' The variable dialog's column count lays the list out in that many whole columns: five columns of a
    ' 474-pixel list are 94 pixels wide (95, rounded, ran past the list, which then scrolled its first column away).
    <Fact>
    Public Sub VariableDialogColumnsFitTheList()
        AppGlobals.IsRunning = False
        AppGlobals.ProcessIndex = 1
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet(), dialog As New PASS_2010.VarSelFrm("", False, "Data", "", sheet)
            dialog.RB_5.PerformClick()
            Assert.InRange(5 * dialog.ListBox_Vars.ColumnWidth, 1, dialog.ListBox_Vars.ClientSize.Width)
        End Using
    End Sub

    ' On a screen the start scales (0.824 at 96 DPI) the variable dialog's Load keeps it centred on the panel it was
    ' centred on unscaled (its centre moved 46 pixels left and 50 up) and lays the chosen columns out in the scaled
    ' list: three columns stayed 158 pixels wide, set for the unscaled list, and ran past its 391 pixels.
    <Fact>
    Public Sub ScaledVariableDialogStaysCentredAndItsColumnsFitTheList()
        AppGlobals.IsRunning = False
        AppGlobals.ProcessIndex = 3
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        AppGlobals.AnalysisData.ScaleFactorY = 0.824
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            Using sheet As PASS_2010.SpreadsheetFrm = NewSheet(), panel As New PASS_2010.PanelFrm With {.Bounds = New System.Drawing.Rectangle(100, 100, 1000, 800)}, dialog As New PASS_2010.VarSelFrm("", False, "Data", "", sheet)
                AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, panel, dialog)
                CallHidden(dialog, "VarSelFrm_Load", dialog, EventArgs.Empty)
                Assert.InRange(dialog.Left + dialog.Width \ 2, 599, 601)
                Assert.InRange(dialog.Top + dialog.Height \ 2, 499, 501)
                Assert.InRange(3 * dialog.ListBox_Vars.ColumnWidth, dialog.ListBox_Vars.ClientSize.Width - 2, dialog.ListBox_Vars.ClientSize.Width)
            End Using
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
    End Sub

    ' The panel's reset to defaults (its File menu's first item) takes its data sheet back to the default in the grid
    ' too: the grid kept its columns, names and values while the sheet's names went back, so a column added after it
    ' went in among the grid's columns (grid 8 columns, names 5; header "Dose", name "Variable 1").
    ' An example opened (File > Load Example) shows its sheet in the grid as well: the grid kept the values typed
    ' before, which the next save or close then wrote over the example's sheet (value 1.5 left in the grid); one whose
    ' file is missing loads nothing and leaves the grid as it was (1.5 dropped). A macro's
    ' template save (step 36) takes the grid into the sheet field first, as the File menu's save does (the file held
    ' the field's sheet as last saved or opened, without the value typed since). A macro's step 14 that sets the field
    ' shows that sheet in the grid (the grid kept its old values, which step 49 read and the next save wrote over the
    ' field). Closing the panel keeps what was written in the hidden grid, as a macro's step 33 writes (the auto-save
    ' wrote the sheet as last captured, without it).
    <Fact>
    Public Sub PanelSheetGridFollowsResetExampleMacroStepsAndClose()
        AppGlobals.ErrorCount = 0
        Dim fields(1) As PassStructures.WorksheetData
        fields(1).ControlKind = 48
        fields(1).DefaultValues = New Object() {""}
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet(), panel As New PASS_2010.PanelFrm With {.NumFields = 1, .Spreadsheet = sheet, .SpreadsheetEnabled = True, .CurrentIndex = 1}
            ReDim panel.Textbox1(1), panel.Combobox1(1), panel.Checkbox1(1)
            SetHidden(panel, "Records", fields)
            StatTransferBridge.SetColumnLabel(1, sheet, "Dose")
            StatTransferBridge.WriteCellValue(1.5, 1, 1, sheet)
            StatTransferBridge.InsertColumns(6, 3, sheet)
            CallHidden(panel, "HandleFileMenuClick", panel.HelpMenuItem2, EventArgs.Empty)
            Assert.Equal(sheet._sheetData.LastIndex, sheet.FpSpread1_Sheet1.ColumnCount)
            Assert.Equal(sheet._sheetData.ColumnNames(1), sheet.FpSpread1_Sheet1.Columns(0).Label)
            Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))

            Dim saved As Integer
            AppGlobals.ReportTitle = folder
            ScriptRunner.SendChunks(saved, 0, Path.Combine(folder, "FirstExampleTemplates_0"), 1, fields, 0)
            ' An example whose file is missing loads nothing and leaves the grid as it was (its values were dropped).
            For Each example In {"First", "Gone"}
                File.WriteAllLines(Path.Combine(folder, "ExampleTemplates_0"), {example & ", one"})
                StatTransferBridge.WriteCellValue(1.5, 1, 1, sheet)
                Using picker As New System.Windows.Forms.Timer With {.Interval = 300}
                    AddHandler picker.Tick, Sub()
                                                Dim dialog As PASS_2010.ExampleTemplatesFrm = System.Windows.Forms.Application.OpenForms.OfType(Of PASS_2010.ExampleTemplatesFrm)().FirstOrDefault()
                                                If dialog Is Nothing Then Exit Sub
                                                picker.Stop()
                                                dialog.OkButton.PerformClick()
                                            End Sub
                    picker.Start()
                    CallHidden(panel, "HandleFileMenuClick", panel.SecondMenuItem, EventArgs.Empty)
                End Using
                Assert.Equal(If(example = "First", Nothing, CObj(1.5)), StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
            Next

            StatTransferBridge.WriteCellValue("typed", 1, 1, sheet)
            AppGlobals.ColorSettings.OpenPath = folder
            AppGlobals.ColorSettings.ProjectName = "macro-template"
            panel.MacroSaveTemplate()
            ScriptRunner.LoadRecords(Path.Combine(folder, "macro-template"), 1, 0, fields)
            Assert.Contains("typed", CStr(fields(1).Values(0)))

            AppGlobals.ColorSettings.CurrentField = 1
            AppGlobals.ColorSettings.NumOptions = 1
            AppGlobals.ColorSettings.OptionButton = New String() {"", ""}
            panel.MacroOptionUpdate()
            Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
            StatTransferBridge.WriteCellValue("written", 1, 1, sheet)
            CallHidden(panel, "OnPanelClosing", panel, New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.UserClosing, False))
            Assert.Contains("written", CStr(fields(1).Values(0)))
        End Using
    End Sub

    ' Edit > Add Rows/Cols (AddRowsColsFrm) adds the rows typed in its first box when the user moves on to the
    ' second box before pressing OK.
    <Fact>
    Public Sub AddRowsDialogTakesANumberTypedBeforeMovingOn()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet(), dialog As New PASS_2010.AddRowsColsFrm(sheet)
            AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New System.Windows.Forms.MethodInvoker(
                Sub()
                    dialog.Controls(0).Focus()
                    dialog.Controls(0).Text = "5"
                    dialog.Controls(1).Focus()
                    CType(dialog.Controls(2), System.Windows.Forms.Button).PerformClick()
                End Sub))
            dialog.ShowDialog()
            Assert.Equal(25, sheet.FpSpread1_Sheet1.RowCount)
        End Using
    End Sub

    ' Edit > Copy of a column and Edit > Paste into another give the same values, also those that need 17 digits
    ' (they came back cut to 15: 1/3 as 0.333333333333333, 0.1 + 0.2 as 0.3).
    <Fact>
    Public Sub CopiedColumnPastesBackTheSameValues()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            Dim values() As Double = {1 / 3, 0.1 + 0.2, -2.5, 1.0E+20}
            For row As Integer = 1 To values.Length
                StatTransferBridge.WriteCellValue(values(row - 1), row, 1, sheet)
            Next
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 0, True)
            sheet.FpSpread1_Sheet1.Models.Selection.SetSelection(0, 0, values.Length, 1)
            sheet.Data_Menu_Copy.PerformClick()
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 2, True)
            sheet.Data_Menu_Paste.PerformClick()
            For row As Integer = 1 To values.Length
                Assert.Equal(values(row - 1), CDbl(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, row, 3)))
            Next
        End Using
    End Sub

    ' Cut empties the selected cell, Undo brings its value back and Redo empties it again, each through the sheet's undo
    ' manager; Clear empties it too (the grid's menu, whose items share the Edit menu's handler).
    <Fact>
    Public Sub EditMenuCutUndoRedoAndClearActOnTheSelectedCell()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            StatTransferBridge.WriteCellValue(4.5, 1, 1, sheet)
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 0, True)
            sheet.Data_Menu_Cut.PerformClick()
            Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
            sheet.Data_Menu_Undo.PerformClick()
            Assert.Equal(4.5, StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
            sheet.Data_Menu_Redo.PerformClick()
            Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
            sheet.Data_Menu_Undo.PerformClick()
            sheet.Data_Menu_Clear.PerformClick()
            Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
        End Using
    End Sub

    ' Edit > Reset, File > New and the Reset button each take the sheet back to a new one: the value written is gone.
    <Fact>
    Public Sub ResetItemsAndButtonEmptyTheSheet()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            For Each reset As Action In {Sub() sheet.Menu_Edit_Reset.PerformClick(), Sub() CType(GetHidden(sheet, "_Menu_File_New"), System.Windows.Forms.ToolStripMenuItem).PerformClick(), Sub() sheet.Btn_DataResetTable.PerformClick()}
                StatTransferBridge.WriteCellValue(4.5, 1, 1, sheet)
                reset()
                Assert.Null(StatTransferBridge.GetCellValue(sheet.FpSpread1_Sheet1, 1, 1))
            Next
        End Using
    End Sub

    ' While a cell is typed in, the Edit menu offers only what acts on the cell's text: its whole-sheet items (Rename and
    ' Reset among them) are hidden, and come back when the typing ends.
    <Fact>
    Public Sub TypingInACellHidesTheWholeSheetItems()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            sheet.FpSpread1_Sheet1.SetActiveCell(0, 0)
            Dim items() As System.Windows.Forms.ToolStripItem = {sheet.Menu_Edit_Rename, sheet.Menu_Edit_Reset}
            CallHidden(sheet.FpSpread1, "OnKeyPress", New System.Windows.Forms.KeyPressEventArgs("7"c))
            Assert.True(sheet.FpSpread1.EditMode)
            Assert.All(items, Sub(item) Assert.False(item.Available))
            CallHidden(sheet.FpSpread1, "EndCellEdit", True, True)
            Assert.All(items, Sub(item) Assert.True(item.Available))
        End Using
    End Sub

    ' Tab from the grid goes to the Reset button and Shift+Tab to the Close button (the form's ProcessCmdKey), rather
    ' than from cell to cell.
    <Fact>
    Public Sub TabLeavesTheGridForItsButtons()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            For Each key In {System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.Tab Or System.Windows.Forms.Keys.Shift}
                sheet.FpSpread1.Focus()
                Assert.True(CBool(CallHidden(sheet, "ProcessCmdKey", New System.Windows.Forms.Message, key)))
                Assert.True(If(key = System.Windows.Forms.Keys.Tab, sheet.Btn_DataResetTable, sheet.Btn_Close).Focused)
            Next
        End Using
    End Sub

    ' The Close button hides a procedure's input sheet, which keeps its data for the procedure.
    <Fact>
    Public Sub CloseButtonHidesTheInputSheet()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            sheet.Btn_Close.PerformClick()
            Assert.False(sheet.Visible)
            Assert.False(sheet.IsDisposed)
        End Using
    End Sub

    ' The Help button opens the sheet's help document and the PDF button its user guide, through the Help menu's items
    ' and ShellHelper.OpenPath; the documents here are scripts that leave a mark when they are opened.
    <Fact>
    Public Sub HelpAndPdfButtonsOpenTheirDocuments()
        AppGlobals.ReportSubtitle = Path.Combine(folder, "docs")
        For Each document In {"Spreadsheet", "Spreadsheet.pdf"}
            MarkingDocument.Write(AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & document & StringTable5.GetResourceId(310787), Path.Combine(folder, document))
        Next
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            sheet.Btn_Help.PerformClick()
            Assert.True(MarkingDocument.WasOpened(Path.Combine(folder, "Spreadsheet")))
            sheet.Btn_PDF.PerformClick()
            Assert.True(MarkingDocument.WasOpened(Path.Combine(folder, "Spreadsheet.pdf")))
        End Using
    End Sub

    ' A double-click on a column header opens the rename dialog for that column, not the header's own editing.
    <Fact>
    Public Sub DoubleClickOnAColumnHeaderOpensTheRenameDialog()
        Using sheet As PASS_2010.SpreadsheetFrm = NewSheet()
            Dim args As FarPoint.Win.Spread.CellClickEventArgs = CType(Activator.CreateInstance(GetType(FarPoint.Win.Spread.CellClickEventArgs), HiddenMember, Nothing, {True}, Nothing), FarPoint.Win.Spread.CellClickEventArgs)
            Assert.Equal(1, ModalForms.CountClosedWhile(Sub() CallHidden(sheet, "Context_Menu_Cell_Click", sheet.FpSpread1, args)))
            Assert.True(args.Cancel)
        End Using
    End Sub

    <Fact>
    Public Sub ImportOfAMissingFileFails()
        Using target As PASS_2010.SpreadsheetFrm = NewSheet()
            Assert.True(RunFileStep(New SpreadsheetImporter(target), "ImportFile", Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")))
        End Using
    End Sub

End Class
