' Runs the panel form's lifecycle. On load it wires menus, sets the title, selects the first tab
' and sizes the splitter. When a spreadsheet is enabled, it loads the current record's first value
' into a hidden input spreadsheet. Resize and splitter events keep the layout within the stored
' menu depth, but only once MenuEnabled is True, so events raised during loading are ignored. On
' closing, the window state is saved and the grid is written back into the record before the
' spreadsheet is disposed; after close, data is sent on when no errors were counted, and the
' region record is released.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
        Inherits System.Windows.Forms.Form

    Public WithEvents Menu_Help_PurchaseInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_PASSHome As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Output As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputGallery As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSpreadsheet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Separator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_OutputSaved1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Favorites As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Recent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Separator As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_Last1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHelpContactUs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_182_Sens1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_183_Sens2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_181_Sens2P As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_187_MeansOnePoisson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_186_MeansTwoPoisson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_185_WilliamsTest As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Means2Sm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileOptions As System.Windows.Forms.ToolStripMenuItem


    ''' <summary>
    ''' MenuEnabled stays False during the loading steps, so OnWindowResize and OnSplitterMoved do
    ''' nothing while layout changes; it is set True only near the end, after the view mode menu is
    ''' updated.
    ''' </summary>
    Private Sub InitializePanel(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        MenuEnabled = False
        ActiveTabIndex = 0

        InitializeMenuHandlers()
        _macroState.DefaultBackColor = Color.White
        _macroState.FocusBackColor = Color.Yellow

        Me.Text = Trim(AppGlobals.RegionRecords(ProcIdNum).ProcName & StringTable5.GetResourceId(80413) & AppGlobals.PageLayoutSettings.OutputFileLabel)
        ' Load logs the negated procedure id, while OnPanelClosed logs ProcIdNum + 6000.
        MacroRunner.WriteLogEntry(-ProcIdNum)
        ' A synthetic left-button mouse-down on the first tab button selects it through the normal
        ' tab handler.
        TabButton_MouseDown(TabButton1(1), New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))

        If Not MenuEnabled Then
            ' Both depths start at the scaled 654; _menuDepthB later acts as the upper limit in
            ' OnSplitterMoved.
            _menuDepthB = ScreenLayoutHelper.ScaleX(654)
            _menuDepthA = _menuDepthB

            panel_SplitContainer1.SplitterDistance = _menuDepthB
        End If

        If SpreadsheetEnabled Then

            If Spreadsheet Is Nothing Then
                Spreadsheet = New SpreadsheetFrm(SpreadsheetDataType.Input)
            End If

            ' The record's first value holds the sheet as text; OnPanelClosing turns the sheet
            ' back into text with BuildSheetText.
            Spreadsheet._sheetData = StatTransferBridge.ParseSheetData(CStr(Records(CurrentIndex).Values(0)))
            Spreadsheet.Text = StringTable5.GetResourceId(135801) & AppGlobals.RegionRecords(ProcIdNum).ProcName

            ' The spreadsheet is shown at an off-screen point and then hidden, so the form is
            ' loaded without the user seeing it.
            Spreadsheet.Location = New System.Drawing.Point(5000, 5000)
            Spreadsheet.Show()
            Spreadsheet.Visible = False
        End If

        ' The setting defaults to "True" when absent; OnPanelClosing writes _isClosing under the
        ' same key, and that value becomes this argument on the next load.
        SwitchPanelMode(CBool(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101152), CStr(True), 500)))

        ScreenLayoutHelper.PlaceFormOnScreen(Me, 1090, 886, 830, 530, "")

        UpdateViewModeMenu()

        MenuEnabled = True

        PanelLayout.IndexVisiblePanels()

        Me.ResumeLayout()
    End Sub

    Private Sub OnFormActivated(sender As Object, e As EventArgs) Handles Me.Shown
        ' Once the form is first shown, focus moves to the active tab button and control
        ' visibility is recomputed for the final size.
        _activeTabButton.Focus()

        HideOverlappingControls()
        ShowControlsInBounds()
    End Sub

    Private Sub OnWindowResize(sender As Object, e As EventArgs) Handles Me.Resize
        'bypasses our code if the window is minimized.
        If Not (Me.WindowState = FormWindowState.Minimized) Then
            If MenuEnabled Then
                ' The collapse state is reapplied with the last depth the user chose, _menuDepthA.
                AppHelpers.SetSplitPanelCollapsed(_menuDepthA, panel_SplitContainer1)
                RichTextBox_Notes.Refresh()

                HideOverlappingControls()
                ShowControlsInBounds()
            End If

        End If
    End Sub

    'make sure that the input sheet gets unloaded
    Private Sub OnPanelClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ScreenLayoutHelper.SaveWindowState(Me)

        ' This is the value read back by SwitchPanelMode's argument at the next load.
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101152), _isClosing.ToString(), True)

        If Spreadsheet IsNot Nothing Then
            ' The grid is captured first, as the File menu's save does: a macro step may have written it while hidden.
            Spreadsheet.CaptureSheetState()
            Spreadsheet._allowClose = True
            Spreadsheet.Close()

            ' The sheet data is read after Close but before Dispose, so the captured grid is
            ' stored in the record and not lost.
            Records(CurrentIndex).Values(0) = StatTransferBridge.BuildSheetText(Spreadsheet._sheetData)

            Spreadsheet.Dispose()
        End If


    End Sub

    Private Sub OnPanelClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' HasData is never assigned here, so it is passed to SendChunks as 0.
        Dim HasData As Integer

        If AppGlobals.ErrorCount = 0 Then

            MacroRunner.WriteLogEntry(ProcIdNum + 6000)
            AppGlobals.WarningCount = 1
            tfilename = StringTable5.GetResourceId(135842)
            ScriptRunner.SendChunks(HasData, 1, tfilename, NumFields, Records, ProcIdNum)

        End If

        ' Clearing both flags marks the region record as free, whether or not data was sent.
        AppGlobals.RegionRecords(ProcIdNum).Entered = 0
        AppGlobals.RegionRecords(ProcIdNum).InUse = 0

        ' The visible panels are re-indexed once this panel is gone.
        PanelLayout.IndexVisiblePanels()

    End Sub

    Private Sub OnSplitterMoved(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.SplitterEventArgs)
        If Not MenuEnabled Then Exit Sub

        ' The splitter cannot go beyond _menuDepthB: dragged to 700 with _menuDepthB at 654, it
        ' snaps back to 654, and _menuDepthA becomes 654.
        If panel_SplitContainer1.SplitterDistance > _menuDepthB Then
            panel_SplitContainer1.SplitterDistance = _menuDepthB

        End If

        _menuDepthA = panel_SplitContainer1.SplitterDistance
        AppHelpers.SetSplitPanelCollapsed(_menuDepthA, panel_SplitContainer1)

    End Sub

    Private Sub OnPanelEnter(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs)
        ' The sender must be a Panel, or the DirectCast throws.
        DirectCast(EventSender, Panel).Focus()
    End Sub

End Class
End Namespace
