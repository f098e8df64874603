' Runs a form with two spreadsheet grids. Edits in either grid, or changes to a spin box,
' recalculate a chi-square result. Cell changes on ActiveSheet use the Independence mode, while
' cell changes on SheetView and SpinBox value changes use GoodnessOfFit. The _isLoaded flag gates
' those recalculations: Load sets it only after both grids are configured, and the reset handler
' clears it while reinitialising, then recalculates once itself. Load and Closed mark region
' record 138 as entered or left, and the splitter handlers keep the left pane no wider than its
' scaled starting width.
Imports Charting
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.UndoRedo

Namespace PASS_2010
Partial Public NotInheritable Class ChiSquareFrm
    Inherits System.Windows.Forms.Form

    Private Sub OnFormLoad(ByVal d As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Setup runs only on the first Load; a repeated Load skips it and only sets IsDirty again.
        If _isLoaded = False Then

            ' The form and the help and PDF icons are scaled only when scaling is active, but the
            ' favourites icon is resized to 0.9 either way.
            If AppGlobals.AnalysisData.ScalingActive Then
                ScreenLayoutHelper.ScaleForm(Me)
                Me.Btn_Help.Image = ScreenLayoutHelper.ResizeImage(Me.Btn_Help.Image, 1.0, True)
                Me.Btn_PDF.Image = ScreenLayoutHelper.ResizeImage(Me.Btn_PDF.Image, 1.0, True)
            End If
            Me.Btn_AddtoFav.Image = ScreenLayoutHelper.ResizeImage(Me.Btn_AddtoFav.Image, 0.9, True)

            StatTransferBridge.FormatSpread(Me.DataSheet, False)
            Dim spread As FpSpread = SpreadSheet
            StatTransferBridge.FormatSpread(spread, False)
            SpreadSheet = spread

            ConfigureSheetLayout(Me.ActiveSheet)
            Dim sheet As SheetView = SheetView
            ConfigureSheetLayout(sheet)
            SheetView = sheet

            ResetTextBoxes()
            WireEventHandlers()
            ToolTipStyler.ConfigureToolTip(Me.ToolTipNC1, Me)

            ' Placement is keyed on the current tab index, the same index OnFormClosing saves with
            ' the window state.
            ScreenLayoutHelper.PlaceFormOnScreen(Me, 848, 677, 619, 677, Me.MainTabs.SelectedIndex, 0)
            ' OnFormClosed sets this entry back to 0, and both places then re-index the visible
            ' panels.
            AppGlobals.RegionRecords(138).Entered = 1
            PanelLayout.IndexVisiblePanels()

            ' _initialSplitterDistance becomes the upper limit that OnSplitterMoved enforces.
            ' _lastColumnIndex starts equal to it and is what the resize handler passes to
            ' SetSplitPanelCollapsed.
            _initialSplitterDistance = ScreenLayoutHelper.ScaleX(Me.MainSplitter.SplitterDistance)
            _lastColumnIndex = _initialSplitterDistance
            Me.MainSplitter.SplitterDistance = _initialSplitterDistance
            Me.MainSplitter.IsSplitterFixed = False
            _lastSelectionIndex = Me.Height
            Me.MainTabs.MinimumSize = New Size(ScreenLayoutHelper.ScaleX(578), ScreenLayoutHelper.ScaleY(537))
            ' With docking off, the tab control is sized by hand from the input panel's inner
            ' size, here and in the resize and splitter handlers. For example, a panel 600 high
            ' with 5 padding top and bottom gives 590.
            Me.MainTabs.Dock = DockStyle.None
            Me.MainTabs.Height = Me.InputPanel.Height - Me.InputPanel.Padding.Top - Me.InputPanel.Padding.Bottom

            _isLoaded = True
        End If

        ' IsDirty is set on every Load and cleared again in OnFormClosing.
        IsDirty = True
    End Sub
    Private Sub OnFormClosing(ByVal d As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ScreenLayoutHelper.SaveWindowState(Me, CStr(Me.MainTabs.SelectedIndex))
        IsDirty = False
    End Sub
    Private Sub OnFormClosed(ByVal d As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        AppGlobals.RegionRecords(138).Entered = 0
        PanelLayout.IndexVisiblePanels()
    End Sub

    Private Sub OnHelpMenuOpening(ByVal d As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(15469), 0)
    End Sub
    Private Sub FocusSpreadOnEnter(ByVal d As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.DataSheet.Focus()

    End Sub
    Private Sub OnFormResize(ByVal d As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The stored splitter distance is reapplied before the tab control is fitted to the
        ' resized panel.
        AppHelpers.SetSplitPanelCollapsed(_lastColumnIndex, Me.MainSplitter)
        Me.MainTabs.Height = Me.InputPanel.Height - Me.InputPanel.Padding.Top - Me.InputPanel.Padding.Bottom
        Me.MainTabs.Width = Me.InputPanel.Width - Me.InputPanel.Padding.Left - Me.InputPanel.Padding.Right
        Me.MainTabs.Refresh()
    End Sub

    ''' <summary>
    ''' Handles RunButton and simply closes the form.
    ''' </summary>
    Private Sub OnExitClick(ByVal d As Object, ByVal e As System.EventArgs) Handles RunButton.Click
        Me.Close()
    End Sub

    Private Sub OnSplitterMoved(ByVal d As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles MainSplitter.SplitterMoved
        ' Moves during Load are ignored, including the one caused by setting SplitterDistance
        ' there before _isLoaded becomes True.
        If _isLoaded = False Then Return
        ' Clamps the pane width. With a limit of 300, a drag to 350 snaps back to 300 and 300 is
        ' stored, while a drag to 250 keeps 250.
        If Me.MainSplitter.SplitterDistance > _initialSplitterDistance Then
            Me.MainSplitter.SplitterDistance = _initialSplitterDistance
        End If
        Me._lastColumnIndex = Me.MainSplitter.SplitterDistance
        AppHelpers.SetSplitPanelCollapsed(_lastColumnIndex, Me.MainSplitter)
        Me.MainTabs.Width = Me.InputPanel.Width - Me.InputPanel.Padding.Left - Me.InputPanel.Padding.Right
        Me.MainTabs.Refresh()
    End Sub
    ''' <summary>
    ''' Tab from either grid leaves the grid instead of moving between cells: it goes to
    ''' CalculateButton on the first tab and to ButtonTwo otherwise. Shift+Tab goes to MainTabs.
    ''' Returning True consumes the key; any other key, or any key when neither grid has focus, goes
    ''' to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case (Keys.Tab)
                If Me.DataSheet.Focused Or SpreadSheet.Focused Then
                    If Me.MainTabs.SelectedIndex = 0 Then
                        Me.CalculateButton.Focus()
                    Else
                        ButtonTwo.Focus()
                    End If
                    Return True
                End If
            Case (Keys.Tab Or Keys.Shift)
                If Me.DataSheet.Focused Or SpreadSheet.Focused Then
                    Me.MainTabs.Focus()
                    Return True
                End If
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' IndexC(0) holds the entry count and entries start at index 1. If 138 is already listed
    ''' nothing changes; otherwise it is appended and the layout is rebuilt. For example, {2, 5, 9}
    ''' becomes {3, 5, 9, 138}.
    ''' </summary>
    Private Sub OnAddPageClick(ByVal d As Object, ByVal e As System.EventArgs) Handles Btn_AddtoFav.Click
        Dim i As Integer
        Dim iVal As Integer = 0


        For i = 1 To AppGlobals.IndexC.Length - 1
            If 138 = AppGlobals.IndexC(i) Then
                iVal = 1
                Exit For
            End If
        Next i
        If iVal <> 0 Then Exit Sub
        ' ReDim Preserve with the old length as the new upper bound grows the array by exactly one
        ' slot.
        ReDim Preserve AppGlobals.IndexC(AppGlobals.IndexC.Length)
        AppGlobals.IndexC(AppGlobals.IndexC.Length - 1) = 138
        AppGlobals.IndexC(0) += 1
        PanelLayout.InitializeLayout()
    End Sub

    Private Sub OnPageSettingsClick(ByVal d As Object, ByVal e As System.EventArgs) Handles Btn_PDF.Click
        Dim iMode As Integer = 0
        ShellHelper.OpenPath(iMode, StringTable5.GetResourceId(15404))
    End Sub

    Private Sub OnHelpClick(ByVal d As Object, ByVal e As EventArgs) Handles Btn_Help.Click
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(15469), 0)
    End Sub

    ''' <summary>
    ''' The grid uses the enhanced focus renderer while it has focus and the solid one after it
    ''' loses focus.
    ''' </summary>
    Private Sub OnDefaultFocusRendererClick(ByVal d As Object, ByVal e As EventArgs) Handles DataSheet.Enter
        DataSheet.FocusRenderer = SpreadDefaults.EnhancedFocusRenderer
    End Sub

    Private Sub OnAlternateFocusRendererClick(ByVal d As Object, ByVal e As EventArgs) Handles DataSheet.Leave
        DataSheet.FocusRenderer = SpreadDefaults.SolidFocusRenderer
    End Sub

    ''' <summary>
    ''' Typing in a cell enables CopyMenuItem, which runs the editor's Undo while in edit mode.
    ''' </summary>
    Private Sub OnEditorNotify(ByVal d As Object, ByVal e As EditorNotifyEventArgs) Handles DataSheet.EditChange
        CopyMenuItem.Enabled = True
    End Sub

    Private Sub OnSheetViewChanged(ByVal d As Object, ByVal e As SheetViewEventArgs) Handles ActiveSheet.CellChanged
        If _isLoaded = False Then Return
        CalculateChiSquare(CalculationMode.Independence)
    End Sub
    Private Sub OnEditModeStarted(ByVal d As Object, ByVal e As System.EventArgs) Handles DataSheet.EditModeOn
        ' Attaches GridContextMenu to the in-cell editor so the same menu serves during editing,
        ' with in-editor undo disabled until something changes.
        Me.DataSheet.EditingControl.ContextMenuStrip = Me.GridContextMenu
        Me.CopyMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name. In edit mode, the actions apply to the cell editor's text,
    ''' and the cast assumes the editing control is a GeneralEditor. Outside edit mode, cut, paste
    ''' and clear go through UndoManager as undo actions so they can be undone, while copy changes
    ''' nothing and runs directly.
    ''' </summary>
    Private Sub OnEditMenuItemClick(ByVal d As Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click, MenuItemTwo.Click, MenuItemThree.Click, MenuItemFour.Click, CopyMenuItem.Click, PasteMenuItem.Click, MenuItemFive.Click
        Dim GenEditor As FarPoint.Win.Spread.CellType.GeneralEditor
        Dim CCUA As FarPoint.Win.Spread.UndoRedo.ClipboardCutUndoAction
        Dim CPUA As FarPoint.Win.Spread.UndoRedo.ClipboardPasteUndoAction
        Dim ERRCCD As ClearRangeUndoAction
        If Me.DataSheet.EditMode = True Then
            GenEditor = CType(Me.DataSheet.EditingControl, GeneralEditor)

            With GenEditor
                Select Case CType(d, System.Windows.Forms.ToolStripMenuItem).Name
                    Case Me.PrintMenuItem.Name
                        .Cut()
                    Case MenuItemTwo.Name
                        .Copy()
                    Case MenuItemThree.Name
                        .Paste()
                    Case Me.CopyMenuItem.Name
                        .Undo()
                        Me.CopyMenuItem.Enabled = False
                End Select
            End With
        Else
            Select Case CType(d, System.Windows.Forms.ToolStripMenuItem).Name
                Case Me.PrintMenuItem.Name
                    CCUA = New FarPoint.Win.Spread.UndoRedo.ClipboardCutUndoAction
                    Me.DataSheet.UndoManager.PerformUndoAction(CCUA)
                Case MenuItemTwo.Name
                    Me.ActiveSheet.ClipboardCopy()
                Case MenuItemThree.Name
                    CPUA = New FarPoint.Win.Spread.UndoRedo.ClipboardPasteUndoAction
                    Me.DataSheet.UndoManager.PerformUndoAction(CPUA)
                Case MenuItemFour.Name
                    ERRCCD = New ClearRangeUndoAction
                    Me.DataSheet.UndoManager.PerformUndoAction(ERRCCD)
                ' Outside edit mode, CopyMenuItem and PasteMenuItem act as undo and redo.
                Case Me.CopyMenuItem.Name
                    Me.DataSheet.UndoManager.Undo()
                Case Me.PasteMenuItem.Name
                    Me.DataSheet.UndoManager.Redo()
                Case MenuItemFive.Name
                    ' Clicks CalculateButton, whose handler resets the sheet.
                    Me.CalculateButton.PerformClick()

            End Select
        End If
    End Sub
    ''' <summary>
    ''' In edit mode, the menu shows only the editor actions and relabels CopyMenuItem. Otherwise,
    ''' it shows the sheet actions and enables undo and redo from the undo manager's current state.
    ''' </summary>
    Private Sub OnEditMenuOpening(ByVal d As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridContextMenu.Opening
        If Me.DataSheet.EditMode = True Then
            Me.PasteMenuItem.Visible = False
            Me.CopyMenuItem.Text = StringTable5.GetResourceId(15486)
            MenuItemFour.Visible = False
            SeparatorOne.Visible = False
        Else
            MenuItemFour.Visible = True
            Me.PasteMenuItem.Visible = True
            SeparatorOne.Visible = True
            Me.CopyMenuItem.Text = StringTable5.GetResourceId(12679)

            If Me.DataSheet.UndoManager.CanUndo = True Then
                Me.CopyMenuItem.Enabled = True
            Else
                Me.CopyMenuItem.Enabled = False
            End If
            If Me.DataSheet.UndoManager.CanRedo = True Then
                Me.PasteMenuItem.Enabled = True
            Else
                Me.PasteMenuItem.Enabled = False
            End If
        End If
    End Sub

    Private Sub OnResetClick(ByVal d As Object, ByVal e As EventArgs) Handles CalculateButton.Click
        ' Clearing _isLoaded stops the cell changes caused by Reset and ConfigureSheetLayout from
        ' each triggering a recalculation. Clearing the undo history means undo cannot bring back
        ' the contents from before the reset. A single Independence recalculation runs at the end.
        _isLoaded = False
        Me.ActiveSheet.Reset()
        SpreadHelpers.ClearUndoRedo(Me.DataSheet)
        ConfigureSheetLayout(Me.ActiveSheet)
        Me.DataSheet.Focus()
        _isLoaded = True
        CalculateChiSquare(CalculationMode.Independence)
    End Sub

    Private Sub OnCopyTextClick(ByVal d As Object, ByVal e As EventArgs) Handles ButtonOne.Click
        ' Copies only when the result text is not blank, and copies it trimmed.
        If Trim(Me.ResultTextBox.Text) <> "" Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(Trim(Me.ResultTextBox.Text))
        End If
    End Sub

    ''' <summary>
    ''' The second grid mirrors the first: it has the same renderer switching and its own
    ''' SheetContextMenu and MenuItemSix.
    ''' </summary>
    Private Sub OnSecondSpreadDefaultRendererClick(ByVal d As Object, ByVal e As EventArgs) Handles SpreadSheet.Enter
        SpreadSheet.FocusRenderer = SpreadDefaults.EnhancedFocusRenderer
    End Sub

    Private Sub OnSecondSpreadAlternateRendererClick(ByVal d As Object, ByVal e As EventArgs) Handles SpreadSheet.Leave
        SpreadSheet.FocusRenderer = SpreadDefaults.SolidFocusRenderer
    End Sub

    Private Sub OnSecondEditorNotify(ByVal d As Object, ByVal e As EditorNotifyEventArgs) Handles SpreadSheet.EditChange
        MenuItemSix.Enabled = True
    End Sub

    Private Sub OnSecondSheetViewChanged(ByVal d As Object, ByVal e As SheetViewEventArgs) Handles SheetView.CellChanged
        If _isLoaded = False Then Return
        CalculateChiSquare(CalculationMode.GoodnessOfFit)
    End Sub
    Private Sub OnSecondEditModeStarted(ByVal d As Object, ByVal e As System.EventArgs) Handles SpreadSheet.EditModeOn
        SpreadSheet.EditingControl.ContextMenuStrip = SheetContextMenu
        MenuItemSix.Enabled = False
    End Sub

    ''' <summary>
    ''' A spin box change recalculates in the same mode as an edit to the second grid, once the form
    ''' is loaded.
    ''' </summary>
    Private Sub OnThirdSheetViewChanged(ByVal d As Object, ByVal e As System.EventArgs) Handles SpinBox.ValueChanged
        If _isLoaded = False Then Return
        CalculateChiSquare(CalculationMode.GoodnessOfFit)
    End Sub
    ''' <summary>True while the form is shown; CloseAllWindows closes the open tool forms.</summary>
    Friend ReadOnly Property IsOpen As Boolean
        Get
            Return Me.Visible
        End Get
    End Property
End Class
End Namespace
