' Shows a FarPoint grid whose contents are stored in a ColumnTable held in _sheetData. A form
' built as the Output type shares its table through StatTransferBridge.CurrentSheetData, so its
' data outlives the window; other types keep a table of their own. On first Load the grid is
' formatted and filled from the table, and on close the grid is read back into the table with
' CaptureSheetState. Edit commands from the main menu and the context menu go to the in-cell
' editor while a cell is being edited, and to the sheet's UndoManager otherwise. ResetSpread
' empties the grid, drops undo history and reloads from a new empty table.
Imports System.Reflection
Imports System.ComponentModel
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports Charting
Namespace PASS_2010
Partial Public Class SpreadsheetFrm
    Inherits System.Windows.Forms.Form

    '---------------------------------------------
    '-------------------Globals-------------------
    '----------Callable by other modules----------
    Friend _sheetData As ColumnTable
    ''' <summary>
    ''' Built with a reference to this form; the File menu's Import item hands the work to it.
    ''' </summary>
    Private _importer As New SpreadsheetImporter(Me)
    ''' <summary>
    ''' Built with a reference to this form; the File menu's Export item hands the work to it.
    ''' </summary>
    Private _exporter As New SpreadsheetExporter(Me)
    ''' <summary>
    ''' Set True on Load only for the Output type. FormClosing checks it so the window state is
    ''' saved and the grid captured once, and then clears it.
    ''' </summary>
    Friend _isShown As Boolean
    ''' <summary>
    ''' For a form that is not the Output type, False makes FormClosing cancel the close and only
    ''' hide the form, so the instance and its grid stay alive.
    ''' </summary>
    Friend _allowClose As Boolean

    '---------------------------------------------
    '-------------------Globals-------------------
    '-------------Only for this module------------
    Private RefreshView As Boolean
    ''' <summary>
    ''' Makes Load run its setup only once. It also tells LoadSheetData whether to keep the table
    ''' given by the constructor (first load) or replace it with an empty one (later resets).
    ''' </summary>
    Private InitializeDone As Boolean

    Dim int_SpreadRowCount As Integer
    Dim int_SpreadColCount As Integer

    Dim str_DataFilePath As String
    Dim str_PreviousValueFilePath As String
    Dim str_RowTitleFilePath As String
    Dim str_ExcelFilePath As String
    ''' <summary>
    ''' Chooses between the shared table and a private one, and decides visibility on Load and
    ''' whether a close is cancelled.
    ''' </summary>
    Private SpreadsheetType As SpreadsheetDataType

    ''' <summary>
    ''' Makes an Output sheet that reuses the shared table, creating it at minimum size only when
    ''' none exists yet, so reopening the form shows the earlier data.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.StartPosition = FormStartPosition.Manual
        If StatTransferBridge.CurrentSheetData Is Nothing Then
            StatTransferBridge.CurrentSheetData = New ColumnTable(StatTransferBridge.MinimumRowCount, StatTransferBridge.MinimumColumnCount)
        End If
        Me._sheetData = StatTransferBridge.CurrentSheetData
        SpreadsheetType = SpreadsheetDataType.Output
        'SpreadsheetFrm
        Me.Text = "Data Spreadsheet"
        Me.Name = "SpreadsheetFrm_Output"
    End Sub

    ''' <summary>
    ''' Always starts with a fresh private table at initial capacities that is not published to
    ''' CurrentSheetData. Only the Output type gets the caption set here; other types change only
    ''' Name and keep the caption from InitializeComponent.
    ''' </summary>
    Friend Sub New(ByVal sdt As SpreadsheetDataType)
        Me.InitializeComponent()
        Me.StartPosition = FormStartPosition.Manual
        Me._sheetData = New ColumnTable(StatTransferBridge.InitialRowCapacity, StatTransferBridge.InitialColumnCapacity)

        SpreadsheetType = sdt

        Select Case SpreadsheetType
            Case SpreadsheetDataType.Output
                'SpreadsheetFrm
                Me.Text = "Data Spreadsheet"
                Me.Name = "SpreadsheetFrm_Output"
            Case Else
                Me.Name = "SpreadsheetFrm_Input"

        End Select

    End Sub

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load can fire more than once, for example when a hidden form is shown again, so scaling,
        ' grid setup and tooltips are guarded to run a single time.
        If Not Me.InitializeDone Then
            If AppGlobals.AnalysisData.ScalingActive Then
                Call ScreenLayoutHelper.ScaleForm(Me)
                ' Scaling the form does not resize button images, so both images are rescaled
                ' separately.
                Btn_Help.Image = ScreenLayoutHelper.ResizeImage(Btn_Help.Image, 1.0, True)
                Btn_PDF.Image = ScreenLayoutHelper.ResizeImage(Btn_PDF.Image, 1.0, True)
            End If

            Call Me.InitializeSpread()

            'Initialize the Tooltips
            Call ToolTipStyler.ConfigureToolTip(Me.ToolTipNC1, Me)

            Call Me.ApplySheetState()
        End If

        InitializeDone = True

        ' Only the Output type is placed at 704 by 462 and made visible. Other types are hidden
        ' even right after loading.
        If SpreadsheetType = SpreadsheetDataType.Output Then
            Call ScreenLayoutHelper.PlaceFormOnScreen(Me, 704, 462, 0, 0, "")
            _isShown = True
            Me.Visible = True
        Else
            Me._isShown = False
            Me.Visible = False
        End If

    End Sub


    Private Sub Me_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Call LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub

    Private Sub SpreadsheetFrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.FpSpread1.Focus()
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A form that is not the Output type is hidden instead of closed unless _allowClose was
        ' set first. The _isShown block below still runs in that case.
        If SpreadsheetType = SpreadsheetDataType.Input And Not _allowClose Then
            e.Cancel = True
            Me.Visible = False
        End If

        ' The grid is copied into the table only if the form was marked as shown. A form whose
        ' _isShown stays False closes without capturing its edits.
        If _isShown Then
            Call ScreenLayoutHelper.SaveWindowState(Me)
            Call CaptureSheetState()
            _isShown = False
        End If
    End Sub

    Private Sub Btn_PDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_PDF.Click
        Me.Menu_Help_ViewPDF.PerformClick()
    End Sub

    Private Sub Btn_Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Help.Click
        Me.Menu_Help_Spreadsheet.PerformClick()
    End Sub

    Private Sub Btn_DataResetTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_DataResetTable.Click
        Call ResetSpread(False)
    End Sub

    Private Sub Btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' While the grid has focus, Tab moves to the Reset button and Shift+Tab to the Close button
    ''' instead of moving between cells. Returning True consumes the key; everything else goes to
    ''' the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData

            Case Keys.Tab
                If Me.FpSpread1.Focused Then
                    Call Me.Btn_DataResetTable.Focus()
                    Return True
                End If

            Case Keys.Shift + Keys.Tab
                If Me.FpSpread1.Focused Then
                    Call Me.Btn_Close.Focus()
                    Return True
                End If

        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub GotFocusSpreadsheet(ByVal sender As Object, ByVal e As EventArgs) Handles FpSpread1.GotFocus
        ' The enhanced focus renderer marks the current cell while the grid has focus;
        ' LostFocusSpreadsheet swaps in the solid one.
        Me.FpSpread1.FocusRenderer = SpreadDefaults.EnhancedFocusRenderer
    End Sub

    Private Sub LostFocusSpreadsheet(ByVal sender As Object, ByVal e As EventArgs) Handles FpSpread1.LostFocus
        Me.FpSpread1.FocusRenderer = SpreadDefaults.SolidFocusRenderer
    End Sub


    Private Sub textBox_EditChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles FpSpread1.EditChange
        ' EditModeOn disables Undo when editing starts, so "Undo Typing" becomes available only
        ' after the text has actually changed.
        Data_Menu_Undo.Enabled = True
    End Sub

    Private Sub Changed_Event(ByVal sender As Object, ByVal e As SheetViewEventArgs) Handles FpSpread1_Sheet1.CellChanged
        If InitializeDone And Not RefreshView Then
        End If
    End Sub

    ''' <summary>
    ''' While a cell is being edited, only text commands make sense. The editor gets the same
    ''' context menu, and the commands that act on whole cells, columns or the sheet are hidden
    ''' until EditModeOff restores them.
    ''' </summary>
    Private Sub EditModeOn(ByVal sender As Object, ByVal e As EventArgs) Handles FpSpread1.EditModeOn
        'Set the context menu
        Me.FpSpread1.EditingControl.ContextMenuStrip = Me.Context_Edit_Data
        Me.Data_Menu_Undo.Enabled = False
        Me.Menu_Edit_Redo.Visible = False
        Me.Menu_Edit_Undo.Text = "Undo Typing"
        Me.Menu_Edit_Clear.Visible = False
        Me.Menu_Edit_Separator2.Visible = False
        Me.Menu_Edit_Separator3.Visible = False
        Me.Menu_Edit_Rename.Visible = False
        Me.Menu_Edit_Reset.Visible = False
        Me.Menu_Edit_AddRowsCols.Visible = False

    End Sub

    Private Sub EditModeOff(ByVal sender As Object, ByVal e As EventArgs) Handles FpSpread1.EditModeOff
        Me.Menu_Edit_Redo.Visible = True
        Me.Menu_Edit_Undo.Text = "Undo"
        Me.Menu_Edit_Clear.Visible = True
        Me.Menu_Edit_Separator2.Visible = True
        Me.Menu_Edit_Separator3.Visible = True
        Me.Menu_Edit_Rename.Visible = True
        Me.Menu_Edit_Reset.Visible = True
        Me.Menu_Edit_AddRowsCols.Visible = True

    End Sub


    ''' <summary>
    ''' A double-click on a column header opens the rename dialog. Cancelling the event stops the
    ''' header from entering edit mode.
    ''' </summary>
    Private Sub Context_Menu_Cell_Click(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpSpread1.CellDoubleClick
        If e.ColumnHeader Then
            Call RenameSpreadCol()
            'Don't allow editing of column header
            e.Cancel = True
        End If
    End Sub

    Private Sub Menu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Menu_File_Export.Click, Menu_File_Close.Click, Menu_File_New.Click, Menu_File_Import.Click
        ' Lets pending window messages, such as the menu closing and repainting, be handled before
        ' the chosen action starts.
        Application.DoEvents()

        ' The handler is shared by all File items, so the action is chosen by the sender's Name.
        Select Case DirectCast(sender, ToolStripMenuItem).Name
            Case Menu_File_New.Name
                Call ResetSpread(False)
            Case Menu_File_Import.Name
                Call _importer.ImportSpreadsheet()
            Case Menu_File_Export.Name
                Call _exporter.ExportSpreadsheet()
            Case Menu_File_Close.Name
                Me.Close()
        End Select

    End Sub


    Private Sub Menu_Edit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Data_Menu_Undo.Click, _
        Data_Menu_Redo.Click, _
        Data_Menu_Cut.Click, _
        Data_Menu_Copy.Click, _
        Data_Menu_Paste.Click, _
        Data_Menu_Clear.Click, _
        Data_Menu_Reset.Click, _
        Data_Menu_Rename.Click, _
        Data_Menu_AddRowsCols.Click, _
        Menu_Edit_Undo.Click, _
        Menu_Edit_Redo.Click, _
        Menu_Edit_Cut.Click, _
        Menu_Edit_Copy.Click, _
        Menu_Edit_Paste.Click, _
        Menu_Edit_Clear.Click, _
        Menu_Edit_AddRowsCols.Click, _
        Menu_Edit_Reset.Click, _
        Menu_Edit_Rename.Click
        Application.DoEvents()
        ' In edit mode the commands act on the editor's text. The cast expects the editing control
        ' to be a GeneralEditor. Only cut, copy, paste and undo apply here; the other items are
        ' hidden in this mode.
        If Me.FpSpread1.EditMode Then
            Dim set1 As FarPoint.Win.Spread.CellType.GeneralEditor = CType(Me.FpSpread1.EditingControl, FarPoint.Win.Spread.CellType.GeneralEditor)
            With set1
                Select Case DirectCast(sender, ToolStripMenuItem).Name
                    Case Data_Menu_Cut.Name, Menu_Edit_Cut.Name
                        .Cut()
                    Case Data_Menu_Copy.Name, Menu_Edit_Copy.Name
                        .Copy()
                    Case Data_Menu_Paste.Name, Menu_Edit_Paste.Name
                        .Paste()
                    Case Data_Menu_Undo.Name, Menu_Edit_Undo.Name
                        .Undo()
                        ' The editor's undo covers the typing done so far, so Undo is disabled
                        ' again until the next EditChange.
                        Data_Menu_Undo.Enabled = False
                End Select
            End With
        Else
            ' Outside edit mode, cut, paste and clear run as undo actions through the UndoManager,
            ' so they can be undone and redone. Copy leaves the cells unchanged and calls the
            ' sheet directly.
            Select Case DirectCast(sender, ToolStripMenuItem).Name
                Case Data_Menu_Cut.Name, Menu_Edit_Cut.Name
                    Dim ucma1 As New FarPoint.Win.Spread.UndoRedo.ClipboardCutUndoAction
                    Dim bln1 As Boolean = Me.FpSpread1.UndoManager.PerformUndoAction(ucma1)
                Case Data_Menu_Copy.Name, Menu_Edit_Copy.Name
                    Me.FpSpread1_Sheet1.ClipboardCopy()
                Case Data_Menu_Paste.Name, Menu_Edit_Paste.Name
                    Dim ucma1 As New FarPoint.Win.Spread.UndoRedo.ClipboardPasteUndoAction
                    Dim bln1 As Boolean = Me.FpSpread1.UndoManager.PerformUndoAction(ucma1)
                Case Data_Menu_Clear.Name, Menu_Edit_Clear.Name
                    Dim cma1 As New ClearRangeUndoAction
                    Dim bln1 As Boolean = Me.FpSpread1.UndoManager.PerformUndoAction(cma1)
                Case Data_Menu_Undo.Name, Menu_Edit_Undo.Name
                    Dim bln1 As Boolean = Me.FpSpread1.UndoManager.Undo()
                Case Data_Menu_Redo.Name, Menu_Edit_Redo.Name
                    Dim bln1 As Boolean = Me.FpSpread1.UndoManager.Redo()
                Case Data_Menu_Reset.Name, Menu_Edit_Reset.Name
                    Call ResetSpread(False)
                Case Data_Menu_Rename.Name, Menu_Edit_Rename.Name
                    Call RenameSpreadCol()
                Case Data_Menu_AddRowsCols.Name, Menu_Edit_AddRowsCols.Name
                    Call AddRowsColsSpreadsheet()
            End Select
        End If

    End Sub

    Private Sub MenuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Menu_Help_Spreadsheet.Click, Menu_Help_ViewPDF.Click
        Application.DoEvents()
        Select Case DirectCast(sender, ToolStripMenuItem).Name
            Case Menu_Help_Spreadsheet.Name
                Call LabelFormatter.ApplyLabelTemplate("Spreadsheet", 0)
            Case Menu_Help_ViewPDF.Name
                Call ShellHelper.OpenPath(0, "Spreadsheet.pdf")
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the context menu opens, despite its name. It repeats the edit-mode item hiding for
    ''' the context menu's own items. Outside edit mode it also enables Undo and Redo only when the
    ''' UndoManager has something to undo or redo.
    ''' </summary>
    Private Sub Context_Menu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Context_Edit_Data.Opening
        If Me.FpSpread1.EditMode Then
            Me.Data_Menu_Redo.Visible = False
            Me.Data_Menu_Undo.Text = "Undo Typing"
            Me.Data_Menu_Clear.Visible = False
            Me.Data_Menu_Separator2.Visible = False
            Me.Data_Menu_Separator3.Visible = False
            Me.Data_Menu_Rename.Visible = False
            Me.Data_Menu_Reset.Visible = False
            Me.Data_Menu_AddRowsCols.Visible = False
        Else
            Me.Data_Menu_Redo.Visible = True
            Me.Data_Menu_Undo.Text = "Undo"
            Me.Data_Menu_Clear.Visible = True
            Me.Data_Menu_Separator2.Visible = True
            Me.Data_Menu_Separator3.Visible = True
            Me.Data_Menu_Rename.Visible = True
            Me.Data_Menu_Reset.Visible = True
            Me.Data_Menu_AddRowsCols.Visible = True

            If Me.FpSpread1.UndoManager.CanUndo Then
                Me.Data_Menu_Undo.Enabled = True
            Else
                Me.Data_Menu_Undo.Enabled = False
            End If

            If Me.FpSpread1.UndoManager.CanRedo Then
                Me.Data_Menu_Redo.Enabled = True
            Else
                Me.Data_Menu_Redo.Enabled = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the table into the grid. The table is 1-based while grid columns are 0-based, hence
    ''' the "- 1". Empty (Nothing) cells are skipped. ColumnTypes holds column numbers, paired by
    ''' position with ColumnWidths, for DataRowCount entries.
    ''' </summary>
    Friend Sub ApplySheetState()
        Dim col, row, widthIndex, labelIndex As Integer
        With Me._sheetData
            For col = 1 To .SheetIndex
                For row = 1 To .RowCount
                    If .CellValues(row, col) IsNot Nothing Then
                        Call StatTransferBridge.SetCellValue(Me.FpSpread1_Sheet1, row, col, .CellValues(row, col))
                    End If
                Next
            Next

            For widthIndex = 1 To .DataRowCount
                ' Example: ColumnTypes(1) = 3 and ColumnWidths(1) = 120 set grid column index 2 to
                ' width 120.
                Me.FpSpread1_Sheet1.Columns(.ColumnTypes(widthIndex) - 1).Width = .ColumnWidths(widthIndex)
            Next

            For labelIndex = 1 To .LastIndex
                ' Headers use ColumnNames for every column up to LastIndex, including columns past
                ' SheetIndex that hold no stored cells.
                Me.FpSpread1_Sheet1.Columns(labelIndex - 1).Label = .ColumnNames(labelIndex)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Copies the grid back into the table. It is the inverse of ApplySheetState, and the two must
    ''' agree on the 1-based layout and on how widths are encoded.
    ''' </summary>
    Friend Sub CaptureSheetState()
        Dim width As Single
        Dim col, c, r As Integer
        With Me._sheetData
            ' Starts from the count of columns holding data, then extends to the last renamed
            ' column. Example: with 2 data columns, LastIndex 5 and column 4 named "Age",
            ' SheetIndex becomes 4, while column 5 named "Variable 5" is dropped.
            .SheetIndex = Me.FpSpread1_Sheet1.NonEmptyColumnCount
            For col = .SheetIndex + 1 To .LastIndex
                ' A name other than the default "Variable " plus its number, such as "Variable 7"
                ' for column 7, or "R7" that a column added at the end gets, counts as a rename, so
                ' the column is kept even when empty.
                If .ColumnNames(col) <> "Variable " & CStr(col) And .ColumnNames(col) <> "R" & CStr(col) Then
                    .SheetIndex = col
                End If
            Next

            ' ReDim discards the old arrays. Each is sized to the count, so index 0 stays unused
            ' and the 1-based loops fit exactly.
            .RowCount = Me.FpSpread1_Sheet1.NonEmptyRowCount
            ReDim .CellValues(.RowCount, .SheetIndex)
            ReDim .ColumnWidths(.SheetIndex)
            ReDim .ColumnTypes(.SheetIndex)
            .DataRowCount = 0

            For c = 1 To .SheetIndex
                For r = 1 To .RowCount
                    .CellValues(r, c) = StatTransferBridge.GetCellValue(Me.FpSpread1_Sheet1, r, c)
                Next

                width = Me.FpSpread1_Sheet1.Columns(c - 1).Width
                ' Only columns widened or narrowed from the default are recorded, packed at the
                ' front. Example: of columns 1 to 3 only column 2 was resized, so DataRowCount =
                ' 1, ColumnTypes(1) = 2 and ColumnWidths(1) = its width.
                If width <> Me.FpSpread1_Sheet1.Columns.Default.Width Then
                    .DataRowCount += 1
                    .ColumnTypes(.DataRowCount) = c
                    .ColumnWidths(.DataRowCount) = width
                End If
            Next

            ' Trims both arrays from SheetIndex down to the number of recorded widths, keeping the
            ' values already stored.
            ReDim Preserve .ColumnTypes(.DataRowCount)
            ReDim Preserve .ColumnWidths(.DataRowCount)
        End With
    End Sub

    Private Sub InitializeSpread()
        ' Formatting runs first because LoadSheetData sizes and styles the sheet that FormatSpread
        ' has set up.
        Call FormatFpSpread()
        Call LoadSheetData()
        Me.FpSpread1.FocusRenderer = SpreadDefaults.SolidFocusRenderer
    End Sub

    Private Sub FormatFpSpread()
        Call StatTransferBridge.FormatSpread(Me.FpSpread1, False)
    End Sub

    Private Sub LoadSheetData()
        ' On the first load InitializeDone is still False, so the table from the constructor is
        ' kept. Later calls, which come from ResetSpread, swap in an empty table. For the Output
        ' type that new table also becomes the shared one.
        If InitializeDone Then
            If SpreadsheetType = SpreadsheetDataType.Output Then
                Me._sheetData = New ColumnTable(StatTransferBridge.MinimumRowCount, StatTransferBridge.MinimumColumnCount)
                StatTransferBridge.CurrentSheetData = Me._sheetData
            Else
                Me._sheetData = New ColumnTable(StatTransferBridge.InitialRowCapacity, StatTransferBridge.InitialColumnCapacity)
            End If
        End If

        '================================================================
        'Set the default renderer for column headers to EnhancedColumnHeaderRenderer
        Dim ech1 As FarPoint.Win.Spread.CellType.EnhancedColumnHeaderRenderer
        With Me.FpSpread1_Sheet1
            ' The grid's row count comes from FirstIndex and its column count from LastIndex, so
            ' the grid is sized before any cell values are written.
            .RowCount = Me._sheetData.FirstIndex
            .ColumnCount = Me._sheetData.LastIndex

            'Set the "Non-captured" cell default values 
            .ColumnHeader.Rows(0).Height = ScreenLayoutHelper.ScaleY(22)
            ' Automatic header text is blanked so that column headers show only the labels taken
            ' from ColumnNames.
            .ColumnHeaderAutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
            .RowHeader.Columns(0).Width = StatTransferBridge.MeasureColumnWidth(Me)
            ech1 = New FarPoint.Win.Spread.CellType.EnhancedColumnHeaderRenderer
            ech1.WordWrap = False
            .ColumnHeader.DefaultStyle.Parent = "Spread_Font_Label_Titles"
            .ColumnHeader.DefaultStyle.Renderer = ech1

            Call StatTransferBridge.ApplySheetViewStyle(Me.FpSpread1_Sheet1)
            ' Runs last, after sizing and styling, so that the stored values, widths and labels
            ' are not overwritten by defaults.
            Call ApplySheetState()
        End With
    End Sub

    Private Sub RenameSpreadCol()
        ' The selection is cleared before the dialog opens. The dialog receives this form and is
        ' disposed once its modal run ends; its result is not used.
        Me.FpSpread1_Sheet1.Models.Selection.ClearSelection()
        Dim frm1 As SpreadVarNameFrm
        frm1 = New SpreadVarNameFrm(Me)
        Call AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, frm1)
        Dim DialogResult1 As System.Windows.Forms.DialogResult = frm1.ShowDialog()
        frm1.Dispose()
    End Sub

    Private Sub AddRowsColsSpreadsheet()
        ' Opens the dialog modally with a reference to this form, centred on it, and disposes it
        ' afterwards.
        Dim frm1 As AddRowsColsFrm
        frm1 = New AddRowsColsFrm(Me)
        Call AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, frm1)
        Dim DialogResult1 As System.Windows.Forms.DialogResult = frm1.ShowDialog()
        frm1.Dispose()

    End Sub

    ''' <summary>
    ''' RefreshView is True for the duration of the reset so that Changed_Event can tell reset
    ''' changes from user edits. Undo history is cleared before reloading, so old actions cannot
    ''' replay onto the new grid. skipFocus lets a caller leave focus where it is.
    ''' </summary>
    Friend Sub ResetSpread(Optional ByVal skipFocus As Boolean = False)
        Me.RefreshView = True
        Me.FpSpread1_Sheet1.Reset()

        Call SpreadHelpers.ClearUndoRedo(Me.FpSpread1)

        Call LoadSheetData()

        If Not skipFocus Then
            Me.FpSpread1.Focus()
        End If

        RefreshView = False
    End Sub

End Class
End Namespace
