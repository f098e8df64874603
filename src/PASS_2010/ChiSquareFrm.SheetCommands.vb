' Runs the context menu and buttons for the form's spreadsheet controls. Edit commands go either
' to the active in-cell editor or through the sheet's UndoManager, and the menu's Opening handler
' shows or enables items to match the path that will apply. Reset rebuilds the sheet layout,
' clears undo history and reruns the goodness-of-fit calculation. Helpers size each sheet, lock
' the result text boxes and attach RichTextFormatter page-enter handlers to both grids.
Option Strict Off
Option Explicit On

Imports Controls
Imports Charting
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.UndoRedo

Namespace PASS_2010
Partial Public NotInheritable Class ChiSquareFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all seven menu items, and the sender's Name picks the action. In edit
    ''' mode only cut, copy, paste and undo have a case, so Delete, Redo and Reset do nothing while
    ''' a cell is being edited.
    ''' </summary>
    Private Sub EditMenuClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mult_Menu_Cut.Click, Mult_Menu_Copy.Click, Mult_Menu_Paste.Click, Mult_Menu_Delete.Click, MenuItemSix.Click, MenuItemSeven.Click, Mult_Menu_Reset.Click
        If (SpreadSheet.EditMode = True) Then
            ' The late-bound conversion under Option Strict Off requires the active cell editor to
            ' be a GeneralEditor.
            Dim MyEditor As GeneralEditor = SpreadSheet.EditingControl
            With MyEditor
                Select Case CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name
                    Case Mult_Menu_Cut.Name
                        .Cut()
                    Case Mult_Menu_Copy.Name
                        .Copy()
                    Case Mult_Menu_Paste.Name
                        .Paste()
                    Case MenuItemSix.Name
                        .Undo()
                        ' ContextMenuOpening does not set Enabled in edit mode, so this item stays
                        ' disabled until the menu opens outside edit mode and CanUndo re-enables
                        ' it.
                        MenuItemSix.Enabled = False
                End Select
            End With
        Else
            Select Case CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name
                Case Mult_Menu_Cut.Name
                    ' Cut, paste and delete run as undo actions, so UndoManager records them and
                    ' MenuItemSix can reverse them. Copy changes no cells and calls ClipboardCopy
                    ' directly.
                    Dim ActionToPerform As New ClipboardCutUndoAction
                    Dim ActionResult As Boolean = SpreadSheet.UndoManager.PerformUndoAction(ActionToPerform)
                Case Mult_Menu_Copy.Name
                    SheetView.ClipboardCopy()
                Case Mult_Menu_Paste.Name
                    Dim ActionToPerform As New ClipboardPasteUndoAction
                    Dim ActionResult As Boolean = SpreadSheet.UndoManager.PerformUndoAction(ActionToPerform)
                Case Mult_Menu_Delete.Name
                    Dim ActionToPerform As New ClearRangeUndoAction
                    Dim ActionResult As Boolean = SpreadSheet.UndoManager.PerformUndoAction(ActionToPerform)
                Case MenuItemSix.Name
                    Dim ActionResult As Boolean = SpreadSheet.UndoManager.Undo()
                Case MenuItemSeven.Name
                    Dim ActionResult As Boolean = SpreadSheet.UndoManager.Redo()
                Case Mult_Menu_Reset.Name
                    ' Reset reuses ButtonTwo's click path, which is ResetSpreadSheet.
                    ButtonTwo.PerformClick()
            End Select
        End If

    End Sub

    'MASTER ROUTINE USED TO DEACTIVATED/ACTIVATE AND SET EDIT MENU ITEMS
    Private Sub ContextMenuOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles SheetContextMenu.Opening
        'SET THE UNDO MENU ITEM BASED ON THE UNDO MANAGER
        If (SpreadSheet.EditMode = True) Then
            ' The editor has no redo or delete here, so those items and their separator are
            ' hidden, and the undo item gets different resource text.
            MenuItemSeven.Visible = False
            MenuItemSix.Text = StringTable5.GetResourceId(15486)
            Mult_Menu_Delete.Visible = False
            Mult_Menu_Separator2.Visible = False
        Else
            Mult_Menu_Delete.Visible = True
            MenuItemSeven.Visible = True
            Mult_Menu_Separator2.Visible = True
            MenuItemSix.Text = StringTable5.GetResourceId(12679)
            ' Outside edit mode, Undo and Redo are enabled only when the sheet's UndoManager has
            ' an action in that direction.
            If SpreadSheet.UndoManager.CanUndo Then
                MenuItemSix.Enabled = True
            Else
                MenuItemSix.Enabled = False
            End If
            If SpreadSheet.UndoManager.CanRedo Then
                MenuItemSeven.Enabled = True
            Else
                MenuItemSeven.Enabled = False
            End If
        End If
    End Sub

    Private Sub ResetSpreadSheet(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonTwo.Click

        ' _isLoaded stays False throughout the reset and layout rebuild and becomes True only just
        ' before the recalculation runs.
        _isLoaded = False
        SheetView.Reset()
        ' Undo history is cleared after Reset so recorded actions cannot be replayed against the
        ' blank sheet.
        Call SpreadHelpers.ClearUndoRedo(SpreadSheet)
        ConfigureSheetLayout(SheetView)
        ' The Boolean result of Focus is not used.
        Dim Success As Boolean = SpreadSheet.Focus
        _isLoaded = True

        CalculateChiSquare(CalculationMode.GoodnessOfFit)

    End Sub


    Private Sub CopyTextToClipboard(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonThree.Click

        'WRITE EDIT BOX CLEARED TO CLIPBOARD IN CASE (BUT IS NOT RESTORED SO CTRL Z NOT POSSIBLE)
        If Trim(TextBoxFour.Text) = "" Then Exit Sub

        'SAVE CONTENTS OF EDITBOX BEFORE YOU CLEAR THE TEXT
        My.Computer.Clipboard.Clear()
        ' Blank or whitespace-only text exits earlier, leaving the clipboard untouched. Otherwise
        ' the trimmed text replaces whatever the clipboard held.
        My.Computer.Clipboard.SetText(Trim(TextBoxFour.Text))

    End Sub

    'USED TO CREATE SHADOW COPY OF SPREADSHEET FOR CODE TO USE
    Private Sub ConfigureSheetLayout(ByRef x As FarPoint.Win.Spread.SheetView)
        ' ActiveSheet gets a 1000 by 1000 grid with numbered column headers and a row header sized
        ' against DataSheet. Any other sheet gets 1000 rows with two labelled, fixed-width columns
        ' and a row header sized against SpreadSheet. Both branches finish with the shared style
        ' from StatTransferBridge.
        With x
            If x Is ActiveSheet Then
                .RowCount = 1000
                .ColumnCount = 1000
                .ColumnHeader.Rows(0).Height = ScreenLayoutHelper.ScaleY(22)
                .ColumnHeaderAutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
                .RowHeader.Columns(0).Width = SpreadHelpers.MeasureTextWidth(x, DataSheet)
            Else
                .RowCount = 1000
                .ColumnCount = 2
                .ColumnHeader.Rows(0).Height = ScreenLayoutHelper.ScaleY(37)
                .SetColumnLabel(0, 0, StringTable5.GetResourceId(14829))
                .SetColumnWidth(0, ScreenLayoutHelper.ScaleX(112))
                .SetColumnLabel(0, 1, StringTable5.GetResourceId(14852))
                .SetColumnWidth(1, ScreenLayoutHelper.ScaleX(118))
                .RowHeader.Columns(0).Width = SpreadHelpers.MeasureTextWidth(x, SpreadSheet)
            End If
            StatTransferBridge.ApplySheetViewStyle(x)
        End With
    End Sub

    ''' <summary>
    ''' Five boxes receive the same resource text, and all thirteen listed boxes are then locked.
    ''' That includes TotalTextBox, ExpectedTextBox, SampleTextBox and ResultTextBox, whose text is
    ''' left as it is.
    ''' </summary>
    Private Sub ResetTextBoxes()
        NameTextBox.Text = StringTable5.GetResourceId(1949)
        DegreesTextBox.Text = StringTable5.GetResourceId(1949)
        ValueTextBox.Text = StringTable5.GetResourceId(1949)
        TextBoxTwo.Text = StringTable5.GetResourceId(1949)
        TextBoxOne.Text = StringTable5.GetResourceId(1949)
        ' The solid focus renderer is applied to SpreadSheet on every reset of the text boxes.
        SpreadSheet.FocusRenderer = SpreadDefaults.SolidFocusRenderer
        AppHelpers.SetTextBoxMode(NameTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(DegreesTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(ValueTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TotalTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(ExpectedTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(SampleTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(ResultTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBoxTwo, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBoxOne, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBoxSix, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBoxFive, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBoxThree, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBoxFour, AppHelpers.TextBoxMode.Locked)
    End Sub

    ''' <summary>
    ''' Each grid gets its own Tag text, and OnPageEnter is wired to both MouseEnter and Enter. That
    ''' way the same handler runs whether the grid is reached by pointer or by keyboard focus.
    ''' </summary>
    Private Sub WireEventHandlers()
        RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        DataSheet.Tag = StringTable5.GetResourceId(15519)
        SpreadSheet.Tag = StringTable5.GetResourceId(15526)
        AddHandler DataSheet.MouseEnter, AddressOf RichTextFormatter.OnPageEnter
        AddHandler DataSheet.Enter, AddressOf RichTextFormatter.OnPageEnter
        AddHandler SpreadSheet.MouseEnter, AddressOf RichTextFormatter.OnPageEnter
        AddHandler SpreadSheet.Enter, AddressOf RichTextFormatter.OnPageEnter
    End Sub
End Class


End Namespace
