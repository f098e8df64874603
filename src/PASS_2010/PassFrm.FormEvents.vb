' Handles the main window's load, close, resize and command-key events, and switches its top-level
' display mode. Loading builds menus, the tree and the controls, then scales and places the form.
' It reads the saved startup mode and compact-menu flag from the fallback settings file, and
' finally sets IsInitialized so that closing goes through the exit question. Closing either
' cancels and hands off to the exit dialog or LicenseChecker.CloseAllWindows, or, when
' AppGlobals.IsActive is true, saves the window state and both settings. SetDisplayMode records
' the mode in _buttonBinder, which closing writes back as the next startup mode.
#Region "Imports"
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Math
Imports Controls
Imports Controls.NCSUtilities
Imports Controls.SpecialNumbers
Imports Charting

#End Region

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

#Region "Class Level Declarations"

    Public WithEvents Menu_Window_OutputSaved2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_PASSHome As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_182_Sens1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_183_Sens2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_181_Sens2P As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_187_MeansOnePoisson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_186_MeansTwoPoisson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_185_WilliamsTest As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Tools_Means2Sm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RecentList As System.Windows.Forms.ContextMenuStrip
    Public WithEvents FavoritesList As System.Windows.Forms.ContextMenuStrip
    Public WithEvents CurrentsList As System.Windows.Forms.ContextMenuStrip


#End Region
#Region " Form Event Routines "

    ''' <summary>
    ''' Layout stays suspended for the whole setup and resumes only at the end, so the many control
    ''' changes below cause a single layout pass.
    ''' </summary>
    Private Sub InitializeForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SuspendLayout()

        ToolTipStyler.ConfigureToolTip(ToolTipNC, Me)

        ReDim ButtonCats(0)
        WireMenuClicks()
        BuildTreeNodes()
        InitializeComponent()
        PopulateFormControls()
        InitializeMenus()
        WireButtonEvents()


        ' The three context menus take the Help menu's font so their items match the menu bar.
        RecentList.Font = Menu_Help.Font
        FavoritesList.Font = Menu_Help.Font
        CurrentsList.Font = Menu_Help.Font

        MyServices.Forms.TheSplashScreen.Close()
        ScreenLayoutHelper.ScaleForm(Me)

        MainSplitContainer.SplitterDistance = ScreenLayoutHelper.ScaleX(300)
        SearchButton.Height = ComboBox.Height
        Call ScreenLayoutHelper.PlaceFormOnScreen(Me, 1050, 800, 710, 520, "")

        ' Reads the startup mode under the form's name, falling back to "2" when the key is
        ' absent.
        Dim s_setting As String = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback,
                                               Me.Name,
                                                  "Startup_PASSTool",
                                                  CStr(2),
                                                  500)
        ' The integer is cast to ButtonState without a range check; a value matching no enum case
        ' still reaches SetDisplayMode and selects no case there.
        Dim StartUPCategoryTool As ButtonState = CType(CInt(s_setting), ButtonState)

        _configPath = CStr(31) 'It is the begining of a family of numbers
        ' If _buttonBinder already equals this mode, SetDisplayMode returns at once and
        ' HandleNodeSelection is not run.
        Call SetDisplayMode(StartUPCategoryTool)

        With Tree
            .ItemHeight = ScreenLayoutHelper.ScaleY(24)
            .ImageList = New ImageList
            .ImageList.ColorDepth = Windows.Forms.ColorDepth.Depth32Bit
            .ImageList.TransparentColor = Color.WhiteSmoke
            ' At 96 DPI the icons stay a fixed 16x16; at any other DPI they are 22 units scaled on
            ' each axis.
            If AppGlobals.AnalysisData.DpiX = 96 Then
                .ImageList.ImageSize = New Size(16, 16)
            Else
                .ImageList.ImageSize = New Size(ScreenLayoutHelper.ScaleX(22), ScreenLayoutHelper.ScaleY(22))
            End If
            ' Images are keyed "0" to "3"; ImageIndex 1 makes the light blue circle the default
            ' for nodes without their own index.
            .ImageList.Images.Add(CStr(0), ImageResources.TreeCircle_Gold)
            .ImageList.Images.Add(CStr(1), ImageResources.TreeCircle_LightBlue)
            .ImageList.Images.Add(CStr(2), ImageResources.TreeCircle_DarkBlue)
            .ImageList.Images.Add(CStr(3), ImageResources.TreeCircle_Blue)
            .ImageIndex = 1
        End With

        'Remember the state of the Turn off unused menus button
        Me.SetPanelMode(CBool(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, "Turn off unused menus", CStr(True), 500)))

        ' Trim removes the joining space when either the message or the version is empty.
        Text = Trim(AppGlobals.LastMessage & " " & AppGlobals.PageLayoutSettings.Version)

        _isLoaded = True
        ' Set up: closing the window now asks the exit question (OnFormClosing).
        IsInitialized = True
        ResumeLayout()

    End Sub

    ''' <summary>
    ''' When AppGlobals.IsActive is False, the close is always cancelled, and shutdown happens only
    ''' through LicenseChecker.CloseAllWindows. The exit question is asked only when IsInitialized
    ''' is set and WindowIndex is 0.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not AppGlobals.IsActive Then
            If (IsInitialized) And (AppGlobals.WindowIndex = 0) Then

                Dim t_exitwindow As New ExitWindowFrm
                Dim t_result As DialogResult = t_exitwindow.ShowDialog
                ' The answer is read before Dispose so it is taken from a live dialog.
                Dim ExitWindowAnswer As Integer = t_exitwindow.ExitWindowAnswer
                t_exitwindow.Dispose()
                Application.DoEvents()

                Select Case ExitWindowAnswer
                    ' 0 minimizes instead of closing, 1 clears IsInitialized so a repeated close
                    ' skips the question, and 2 or any other value leaves the window as it is.
                    Case 0  'user says no, minimize window
                        Me.WindowState = FormWindowState.Minimized
                    Case 1 'user says yes
                        IsInitialized = False
                        LicenseChecker.CloseAllWindows()
                    Case 2
                        'cancel
                    Case Else
                End Select
            Else
                LicenseChecker.CloseAllWindows()
            End If
            e.Cancel = True
        Else
            ' The close proceeds here; _buttonBinder is stored as its integer text, and _isCompact
            ' as "True" or "False", matching the CInt and CBool parsing done on load.
            Call ScreenLayoutHelper.SaveWindowState(Me)

            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, "Startup_PASSTool", CStr(_buttonBinder), True)
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, "Turn off unused menus", _isCompact.ToString(), True) 'save the user choice. 

            Application.DoEvents()
        End If

    End Sub

    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Nothing is rearranged while minimized.
        If System.Windows.Forms.FormWindowState.Minimized = Me.WindowState Then Exit Sub

        ' The anchor button is Open_Results_Button when a file is loaded, otherwise PrintButton;
        ' ordinary header controls must also clear its right edge.
        Dim CashButton As ButtonOrange
        If AppGlobals.PageLayoutSettings.FileLoaded Then
            CashButton = Open_Results_Button
        Else
            CashButton = PrintButton
        End If

        ' SaveButton, CancelButton and NavigationPanel are never hidden. Other controls hide when
        ' their right edge plus 10 scaled units passes SaveButton's left edge. For example, with
        ' ScaleX(10) = 10 and SaveButton.Left = 800, a control whose Right is 795 gives 805 > 800
        ' and is hidden.
        For Each VenusControler As System.Windows.Forms.Control In HeaderPanel.Controls
            If Not VenusControler Is Me.SaveButton And Not VenusControler Is Me.CancelButton And Not VenusControler Is Me.NavigationPanel Then
                If Not VenusControler Is CashButton And Not VenusControler Is Me.Open_Results_Button And Not VenusControler Is Me.Search_Documents_Button Then
                    If (SaveButton.Left < (VenusControler.Right + ScreenLayoutHelper.ScaleX(10))) Then
                        VenusControler.Visible = False
                    Else
                        If (CashButton.Right > (VenusControler.Left - ScreenLayoutHelper.ScaleX(10))) Then
                            VenusControler.Visible = False
                        Else
                            VenusControler.Visible = True
                        End If
                    End If
                Else
                    ' The anchor, Open_Results_Button and Search_Documents_Button are checked only
                    ' against SaveButton, but PrintButton stays hidden whenever a file is loaded.
                    If (SaveButton.Left < (VenusControler.Right + ScreenLayoutHelper.ScaleX(10))) Then
                        VenusControler.Visible = False
                    ElseIf VenusControler Is PrintButton Then
                        If AppGlobals.PageLayoutSettings.FileLoaded Then
                            PrintButton.Visible = False
                        Else
                            PrintButton.Visible = True
                        End If
                    Else
                        VenusControler.Visible = True
                    End If
                End If
            End If
        Next

        ' The background is reapplied after visibility changes so hidden controls leave no stale
        ' drawing.
        ScreenLayoutHelper.ApplyPanelBackground(HeaderPanel)
        HeaderPanel.Refresh()

    End Sub

    ''' <summary>
    ''' Despite its name, this runs on Shown, painting the header background once the form is first
    ''' displayed.
    ''' </summary>
    Private Sub OnPanelResize(sender As Object, e As System.EventArgs) Handles Me.Shown
        ScreenLayoutHelper.ApplyPanelBackground(HeaderPanel)
    End Sub

#End Region

#Region " Processing Commands "

    ''' <summary>
    ''' Return in the combo box applies the filter. Return or Space in the tree is treated as a
    ''' mouse selection of the current node. Every other key goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Processed = false means that the keystring was not processed by this function

        Dim Processed As Boolean = False
        If ComboBox.Focused Then
            Select Case keyData
                Case System.Windows.Forms.Keys.Return
                    ApplyFilter()
                    Processed = True
            End Select
        ElseIf Tree.Focused Then
            Select Case keyData
                Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Space
                    Call Me.OnTreeNodeSelected(Tree, New TreeViewEventArgs(Tree.SelectedNode, TreeViewAction.ByMouse))
                    Processed = True
                Case Else
                    'Do Nothing
            End Select
        End If
        If Processed = False Then Processed = MyBase.ProcessCmdKey(msg, keyData)

        Return Processed

    End Function

#End Region

#Region " Top menu selection logic "
    ''' <summary>
    ''' Calling with the current mode does nothing. Otherwise all three buttons are re-enabled and
    ''' checks cleared, then only the button for the new mode is disabled and its menu item checked.
    ''' A mode matching no case leaves all three enabled and unchecked.
    ''' </summary>
    Private Sub SetDisplayMode(ByVal i_VenusTool As ButtonState)
        If _buttonBinder = i_VenusTool Then Exit Sub

        _buttonBinder = i_VenusTool

        Me.ButtonThree.Enabled = True
        Me.ButtonFour.Enabled = True
        Me.ButtonFive.Enabled = True
        Me.ClearCheckedItems()

        Select Case i_VenusTool
            Case ButtonState.Basic
                Me.ButtonThree.Enabled = False
                Me.FirstMenuItem.Checked = True
            Case ButtonState.Standard
                Me.ButtonFour.Enabled = False
                Me.SecondMenuItem.Checked = True
            Case ButtonState.Advanced
                Me.ButtonFive.Enabled = False
                Me.ThirdMenuItem.Checked = True
        End Select

        ' The tree is refreshed through _configPath after every actual mode change.
        Call HandleNodeSelection(_configPath)
    End Sub

#End Region


End Class
End Namespace
