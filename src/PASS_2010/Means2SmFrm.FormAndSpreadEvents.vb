' Handles the load, close, keyboard, menu and button events of a form with an editable data spread
' (DataSpread/DataSheetView) and a read-only results spread (Spread/Sheet). Loading scales the
' form, formats both sheets through ConfigureSheet, locks the text fields and wires hover
' handlers, then sets _isLoaded so that later cell changes in the data sheet call
' ComputeStatistics. The reset button clears _isLoaded while it rebuilds the data sheet, then
' restores it and recomputes once. A context menu sends cut, copy, paste, clear, undo and redo
' either to the active cell editor or to the spread's undo manager, depending on edit mode.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class Means2SmFrm
    Inherits System.Windows.Forms.Form

#Region "STANDARD FORM CONTROL CODE"
    Private Sub HandleFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' A second Load after setup only marks the form modified, so scaling and sheet
        ' configuration run once per instance.
        If _isLoaded Then Modified = True : Exit Sub

        ' The form and two button images are scaled only when scaling is active, but the third
        ' button image is always resized with factor 0.9.
        If AppGlobals.AnalysisData.ScalingActive = True Then
            Call ScreenLayoutHelper.ScaleForm(Me)
            OrangeButtonTwo.Image = ScreenLayoutHelper.ResizeImage(OrangeButtonTwo.Image, 1.0, True)
            OrangeButtonOne.Image = ScreenLayoutHelper.ResizeImage(OrangeButtonOne.Image, 1.0, True)
        End If
        OrangeButtonThree.Image = ScreenLayoutHelper.ResizeImage(OrangeButtonThree.Image, 0.9, True)
        SpinBoxSecond.Value = AppGlobals.DefaultTwoAlt
        SpinBoxFirst.Value = AppGlobals.DefaultSix
        ' SpinBoxThird gets the same scaled width as the default columns, and
        ' ConfigureSheet(Sheet) reads it back as the results column width, so this assignment must
        ' come before that call.
        SpinBoxThird.Value = ScreenLayoutHelper.ScaleX(60)
        DataSheetView.Columns.Default.Width = ScreenLayoutHelper.ScaleX(60)
        Sheet.Columns.Default.Width = ScreenLayoutHelper.ScaleX(60)
        StatTransferBridge.FormatSpread(DataSpread, False)
        StatTransferBridge.FormatSpread(Spread, False)
        Call ConfigureSheet(DataSheetView)
        Call ConfigureSheet(Sheet)
        Call ResetInputFields()
        Call InitializeControls()
        Call ToolTipStyler.ConfigureToolTip(ToolTip, Me)
        Call ScreenLayoutHelper.PlaceFormOnScreen(Me, 939, 854, 739, 654, "")

        ' Marks region record 75 as entered and re-indexes the visible panels; HandleFormClosed
        ' sets it back to 0 and re-indexes again.
        AppGlobals.RegionRecords(75).Entered = 1 : PanelLayout.IndexVisiblePanels()

        ' _isLoaded is set only after every setup step, so CellChanged events raised while
        ' DataSheetView is being configured do not call ComputeStatistics.
        _isLoaded = True
        Modified = True
    End Sub

    Private Sub HandleFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call ScreenLayoutHelper.SaveWindowState(Me)
        Modified = False
    End Sub

    Private Sub HandleFormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        AppGlobals.RegionRecords(75).Entered = 0 : PanelLayout.IndexVisiblePanels()
    End Sub

    ''' <summary>
    ''' The title-bar help button shows the same label template as OrangeButtonTwo.
    ''' </summary>
    Private Sub HandleCancelPrompt(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(80281), 0)
    End Sub

    Private Sub HandleSpreadFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        ' The empty If only calls Focus and discards its Boolean result, putting the caret in the
        ' data spread once the form is shown.
        If DataSpread.Focus() Then : End If
    End Sub

    Private Sub HandleExitClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ConfirmButton.Click
        Close()
    End Sub

    ''' <summary>
    ''' With DataSpread focused, Tab jumps straight to CancelButton and Shift+Tab is swallowed.
    ''' Returning True marks the key as handled, so neither the spread nor the form acts on it. All
    ''' other keys go to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case (keyData)
            Case Keys.Tab
                If DataSpread.Focused Then
                    If CancelButton.Focus() Then : End If
                    Return True
                End If
            Case Keys.Tab + Keys.Shift
                If DataSpread.Focused Then Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Adds 75 to AppGlobals.IndexC at most once. The scan starts at index 1 because element 0 is
    ''' used as a counter. If 75 is missing, the array grows by one, 75 fills the new last slot, the
    ''' counter goes up and the layout is rebuilt. For example, {2, 10, 40} becomes {3, 10, 40, 75}.
    ''' </summary>
    Private Sub RecordRecentKey(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OrangeButtonThree.Click
        Dim bPstnFnd As Integer = 0
        For A As Integer = 1 To AppGlobals.IndexC.Length - 1
            If AppGlobals.IndexC(A) = 75 Then bPstnFnd = 1 : Exit For
        Next
        If bPstnFnd = 0 Then
            ReDim Preserve AppGlobals.IndexC(AppGlobals.IndexC.Length)
            AppGlobals.IndexC(AppGlobals.IndexC.Length - 1) = 75 : AppGlobals.IndexC(0) += 1 : PanelLayout.InitializeLayout() : End If
    End Sub

    Private Sub HandleLookupItem(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OrangeButtonOne.Click
        Call ShellHelper.OpenPath(0, StringTable5.GetResourceId(80298))
    End Sub

    Private Sub HandleMessageAction(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OrangeButtonTwo.Click
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(80281), 0)
    End Sub

    Private Sub HandleFocusRendererOn(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataSpread.Enter
        DataSpread.FocusRenderer = SpreadDefaults.EnhancedFocusRenderer
    End Sub

    Private Sub HandleFocusRendererOff(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataSpread.Leave
        DataSpread.FocusRenderer = SpreadDefaults.SolidFocusRenderer
    End Sub
#End Region
#Region "MEANS2SMFRM vb"
    Private Sub HandleEditorNotify(ByVal eventSender As System.Object, ByVal eventArgs As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles DataSpread.EditChange
        ' Any edit inside a cell editor re-enables the undo item, which HandleEditingStarted
        ' disables when editing begins.
        FileMenuItem.Enabled = True
    End Sub

    Private Sub HandleSheetViewChanged(ByVal eventSender As System.Object, ByVal eventArgs As FarPoint.Win.Spread.SheetViewEventArgs) Handles DataSheetView.CellChanged
        ' Every data cell change after loading triggers a full recomputation.
        If _isLoaded Then Call ComputeStatistics()
    End Sub

    Private Sub HandleEditingStarted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataSpread.EditModeOn
        ' The context menu is attached to the live editing control, so right-clicking inside a
        ' cell being edited shows the same menu.
        DataSpread.EditingControl.ContextMenuStrip = RowContextMenu
        FileMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' One handler serves all seven menu items and chooses the action by the sender's Name. In edit
    ''' mode only cut, copy, paste and undo act, on the editor's text, and the method then exits, so
    ''' the other items, ExitMenuItem included, do nothing while a cell is edited.
    ''' </summary>
    Private Sub HandleEditMenuClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileMenuItem.Click, EditMenuItem.Click, ViewMenuItem.Click, PrintMenuItem.Click, ExportMenuItem.Click, HelpMenuItem.Click, ExitMenuItem.Click
        If DataSpread.EditMode = True Then
            Dim cEdit As FarPoint.Win.Spread.CellType.GeneralEditor = DataSpread.EditingControl
            With cEdit
                Select Case CType(eventSender, ToolStripMenuItem).Name
                    Case ViewMenuItem.Name : .Cut()
                    Case PrintMenuItem.Name : .Copy()
                    Case ExportMenuItem.Name : .Paste()
                    Case FileMenuItem.Name : .Undo() : FileMenuItem.Enabled = False
                End Select : End With : Exit Sub : End If

        Select Case CType(eventSender, ToolStripMenuItem).Name
            Case ViewMenuItem.Name
                ' Cut, paste and clear run through UndoManager.PerformUndoAction so the undo item
                ' can reverse them. Copy changes no cells and calls ClipboardCopy directly.
                Dim oCut As New FarPoint.Win.Spread.UndoRedo.ClipboardCutUndoAction
                Dim bUndo As Boolean = DataSpread.UndoManager.PerformUndoAction(oCut)
            Case PrintMenuItem.Name : DataSheetView.ClipboardCopy()
            Case ExportMenuItem.Name
                Dim oPaste As New FarPoint.Win.Spread.UndoRedo.ClipboardPasteUndoAction
                Dim bUndo As Boolean = DataSpread.UndoManager.PerformUndoAction(oPaste)
            Case HelpMenuItem.Name
                Dim oEnter As New ClearRangeUndoAction
                Dim bUndo As Boolean = DataSpread.UndoManager.PerformUndoAction(oEnter)
            Case FileMenuItem.Name : Dim bUndo As Boolean = DataSpread.UndoManager.Undo()
            Case EditMenuItem.Name
                Dim bUndo As Boolean = DataSpread.UndoManager.Redo()
            ' Exit raises CancelButton's click, which runs HandleResetClick and empties the data
            ' sheet.
            Case ExitMenuItem.Name : CancelButton.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' The menu follows edit mode. While editing, redo, clear and their separator are hidden and
    ''' the undo item is relabelled. Otherwise undo and redo are enabled from the manager's CanUndo
    ''' and CanRedo.
    ''' </summary>
    Private Sub HandleMenuOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles RowContextMenu.Opening
        If DataSpread.EditMode Then
            EditMenuItem.Visible = False : FileMenuItem.Text = StringTable5.GetResourceId(15486)
            HelpMenuItem.Visible = False : SecondSeparator.Visible = False
        Else
            HelpMenuItem.Visible = True : EditMenuItem.Visible = True : SecondSeparator.Visible = True
            FileMenuItem.Text = StringTable5.GetResourceId(12679)
            If DataSpread.UndoManager.CanUndo Then
                FileMenuItem.Enabled = True
            Else
                FileMenuItem.Enabled = False
            End If
            If DataSpread.UndoManager.CanRedo Then
                EditMenuItem.Enabled = True
            Else
                EditMenuItem.Enabled = False
            End If
        End If
    End Sub
#End Region

    Private Sub HandleResetClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        ' Clearing _isLoaded first keeps Reset and ConfigureSheet from triggering
        ' ComputeStatistics on each cell change. A single recomputation then runs on the emptied
        ' sheet.
        _isLoaded = False : RemarkTextBox.Text = "" : NameTextBox.Text = "" : CodeTextBox.Text = ""
        ' Reset drops the sheet's size and widths, so they are reapplied. Clearing the undo
        ' history stops undo from bringing back pre-reset data.
        DataSheetView.Reset() : DataSheetView.Columns.Default.Width = ScreenLayoutHelper.ScaleX(60)
        SpreadHelpers.ClearUndoRedo(DataSpread) : Call ConfigureSheet(DataSheetView) : If DataSpread.Focus() Then : End If
        _isLoaded = True : Call ComputeStatistics()
    End Sub

    Private Sub HandleCopyFirstValue(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveButton.Click
        ' Nothing is copied when the trimmed text is empty; otherwise the clipboard is cleared and
        ' the trimmed text placed on it.
        If Trim(NameTextBox.Text) <> "" Then My.Computer.Clipboard.Clear() : My.Computer.Clipboard.SetText(Trim(NameTextBox.Text))
    End Sub

    Private Sub HandleCopySecondValue(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonSecond.Click
        If Trim(RemarkTextBox.Text) <> "" Then My.Computer.Clipboard.Clear() : My.Computer.Clipboard.SetText(Trim(RemarkTextBox.Text))
    End Sub

    Private Sub HandleCopyThirdValue(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonFirst.Click
        If Trim(CodeTextBox.Text) <> "" Then My.Computer.Clipboard.Clear() : My.Computer.Clipboard.SetText(Trim(CodeTextBox.Text))
    End Sub

    Private Sub HandleCopySpreadClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClickMenuItem.Click
        ' Copies from the results spread: the editor's selection while a cell is edited, otherwise
        ' the sheet's selected cells.
        If Spread.EditMode = True Then
            Dim cEdit As FarPoint.Win.Spread.CellType.GeneralEditor = Spread.EditingControl
            cEdit.Copy()
        Else
            Sheet.ClipboardCopy()
        End If
    End Sub

    Private Sub HandleNoOp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Settings are chosen by reference identity. DataSheetView becomes a square of
    ''' _initialSheetSize with numbered column headers. Any other sheet becomes a square of
    ''' _adjustedPollInterval that is read-only, right-aligned and light grey, with numbered row and
    ''' column headers and column width from SpinBoxThird. ApplySheetViewStyle runs after either
    ''' branch.
    ''' </summary>
    Private Sub ConfigureSheet(ByRef targetSheet As FarPoint.Win.Spread.SheetView)
        With targetSheet
            If targetSheet Is DataSheetView Then
                .RowCount = _initialSheetSize
                .ColumnCount = _initialSheetSize
                .ColumnHeader.Rows(0).Height = ScreenLayoutHelper.ScaleY(22)
                .ColumnHeaderAutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
                .RowHeader.Columns(0).Width = ScreenLayoutHelper.ScaleX(60)
            Else
                .RowCount = _adjustedPollInterval
                .ColumnCount = _adjustedPollInterval
                .ColumnHeader.Rows(0).Height = ScreenLayoutHelper.ScaleY(22)
                .RowHeader.Columns(0).Width = ScreenLayoutHelper.ScaleX(60)
                .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
                .ColumnHeaderAutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
                .RowHeaderAutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
                .DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .DefaultStyle.BackColor = Color.FromArgb(251, 251, 251)
                .Columns.Default.Width = CSng(SpinBoxThird.Value)
            End If
            StatTransferBridge.ApplySheetViewStyle(targetSheet)
        End With
    End Sub

    Private Sub ResetInputFields()
        ' All three fields get the same resource string and are locked against typing. The copy
        ' buttons later read and trim their text.
        NameTextBox.Text = StringTable5.GetResourceId(1949)
        RemarkTextBox.Text = StringTable5.GetResourceId(1949)
        CodeTextBox.Text = StringTable5.GetResourceId(1949)
        Spread.FocusRenderer = SpreadDefaults.SolidFocusRenderer
        AppHelpers.SetTextBoxMode(NameTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(RemarkTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(CodeTextBox, AppHelpers.TextBoxMode.Locked)
    End Sub

    Private Sub InitializeControls()
        ' Each spread's Tag holds a resource string. MouseEnter and Enter on both spreads are
        ' routed to RichTextFormatter.OnPageEnter, in addition to the handlers that AttachHandlers
        ' sets on the form.
        RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        DataSpread.Tag = StringTable5.GetResourceId(80373)
        Spread.Tag = StringTable5.GetResourceId(80380)
        AddHandler DataSpread.MouseEnter, AddressOf RichTextFormatter.OnPageEnter
        AddHandler DataSpread.Enter, AddressOf RichTextFormatter.OnPageEnter
        AddHandler Spread.MouseEnter, AddressOf RichTextFormatter.OnPageEnter
        AddHandler Spread.Enter, AddressOf RichTextFormatter.OnPageEnter
    End Sub

End Class
End Namespace
