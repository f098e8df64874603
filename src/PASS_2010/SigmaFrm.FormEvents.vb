' Runs the load, close, resize and splitter events of a form that holds a spreadsheet grid, a tab
' control and a splitter. The first load scales and places the form, formats the grid, fills the
' input boxes with starting values, runs RunCalculation for four modes and attaches page handlers;
' _isSilent then stops that setup from running again. The splitter distance recorded at load is a
' ceiling: moves beyond it are pulled back, and the distance reaches the resize handler through
' _pageNumber. Closing saves the window state, and closed clears region record 137's Entered flag
' before re-indexing panels.
Option Strict Off
Option Explicit On
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only at the end of first-load setup, so later loads skip the setup, and OnSplitterMoved
    ''' ignores any splitter events raised while load is still placing the splitter.
    ''' </summary>
    Private _isSilent As Boolean
    ''' <summary>
    ''' Holds the current splitter distance, not a page; the resize and splitter handlers pass it to
    ''' SetSplitPanelCollapsed.
    ''' </summary>
    Private _pageNumber As Integer
    ''' <summary>
    ''' Scaled splitter distance taken at load; the splitter may never move past it.
    ''' </summary>
    Private _baseSplitterDistance As Integer
    ''' <summary>
    ''' Holds the form's height as it was at load.
    ''' </summary>
    Private _columnIndex As Integer
    Private _inputText As String
    Private _outputText As String
    Private _helpText As String
    Private _notesText As String
    ''' <summary>
    ''' True once the Load handler finishes, false as soon as closing starts; Friend so other code
    ''' in the assembly can check it.
    ''' </summary>
    Friend IsFormReady As Boolean

    Private Sub OnFormLoad(eventSender As Object, eventArgs As System.EventArgs) Handles MyBase.Load
        If Not _isSilent Then
            ' Scaling and the two resized images apply only when ScalingActive, but the primary
            ' button image is shrunk to 0.9 in every case.
            If AppGlobals.AnalysisData.ScalingActive Then
                ScreenLayoutHelper.ScaleForm(Me)
                TertiaryButton.Image = ScreenLayoutHelper.ResizeImage(TertiaryButton.Image, 1.0#, True)
                SecondaryButton.Image = ScreenLayoutHelper.ResizeImage(SecondaryButton.Image, 1.0#, True)
            End If
            PrimaryButton.Image = ScreenLayoutHelper.ResizeImage(PrimaryButton.Image, 0.9#, True)
            ScreenLayoutHelper.PlaceFormOnScreen(Me, 848, 677, 619, 677, MainTabControl.SelectedIndex, CStr(0))
            StatTransferBridge.FormatSpread(DataSpread, False)
            Me.Init_xfpGrid1(DataSheet)
            ConfigureControls()
            WireEvents()
            ToolTipStyler.ConfigureToolTip(InfoToolTip, Me)
            ' OnFormClosed resets this flag to 0 and re-indexes, so the set and reset stay paired
            ' around the form's lifetime.
            AppGlobals.RegionRecords(137).Entered = 1
            PanelLayout.IndexVisiblePanels()
            ' One scaled value serves as both the start position and the ceiling, and it is
            ' written back so the splitter matches it.
            _baseSplitterDistance = ScreenLayoutHelper.ScaleX(MainSplitter.SplitterDistance)
            _pageNumber = _baseSplitterDistance
            MainSplitter.SplitterDistance = _baseSplitterDistance
            MainSplitter.IsSplitterFixed = False

            _columnIndex = Me.Height
            With MainTabControl
                .MinimumSize = New System.Drawing.Size(ScreenLayoutHelper.ScaleX(578), ScreenLayoutHelper.ScaleY(537))
            End With
            ' A docked control gets its size from its container, so docking is turned off before
            ' the height is set.
            MainTabControl.Dock = DockStyle.None
            ' Fills the footer's inner height: for example, footer height 600 with top and bottom
            ' padding of 5 gives 590.
            MainTabControl.Height = ((FooterPanel.Height - FooterPanel.Padding.Top) - FooterPanel.Padding.Bottom)
            _isSilent = True
        End If
        ' Set even when setup was skipped on a later load.
        IsFormReady = True
    End Sub

    Private Sub OnFormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The state is saved under the selected tab index as a string, before the ready flag is
        ' cleared.
        ScreenLayoutHelper.SaveWindowState(Me, CStr(MainTabControl.SelectedIndex))
        IsFormReady = False
    End Sub

    Private Sub OnFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        AppGlobals.RegionRecords(137).Entered = 0
        PanelLayout.IndexVisiblePanels()
    End Sub

    Private Sub OnPreviewClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(295864), 0)
    End Sub

    ''' <summary>
    ''' Puts keyboard focus in the grid once the form is first shown.
    ''' </summary>
    Private Sub OnSpreadEnter(eventSender As Object, eventArgs As System.EventArgs) Handles Me.Shown
        DataSpread.Focus()
    End Sub

    Private Sub OnResizeLayout(eventSender As Object, eventArgs As System.EventArgs) Handles Me.Resize
        ' Collapse state is worked out again from the last stored distance, then the tab control
        ' is stretched to the footer's inner area.
        AppHelpers.SetSplitPanelCollapsed(_pageNumber, MainSplitter)
        With MainTabControl
            .Height = ((FooterPanel.Height - FooterPanel.Padding.Top) - FooterPanel.Padding.Bottom)
            .Width = ((FooterPanel.Width - FooterPanel.Padding.Left) - FooterPanel.Padding.Right)
            .Refresh()
        End With
    End Sub

    Private Sub OnExitClick(eventSender As Object, eventArgs As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub OnSplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles MainSplitter.SplitterMoved
        If _isSilent Then
            ' Clamp example: base 300, drag to 350 resets to 300; drag to 250 stays, and
            ' _pageNumber becomes 250.
            If MainSplitter.SplitterDistance > _baseSplitterDistance Then
                MainSplitter.SplitterDistance = _baseSplitterDistance
            End If
            _pageNumber = MainSplitter.SplitterDistance
            AppHelpers.SetSplitPanelCollapsed(_pageNumber, MainSplitter)
            With MainTabControl
                .Width = ((FooterPanel.Width - FooterPanel.Padding.Left) - FooterPanel.Padding.Right)
                .Refresh()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Tab from the grid goes to SaveButton and Shift+Tab goes to MainTabControl; returning True
    ''' uses up the key. Other keys, and tabs from other controls, fall through to the base.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Select Case keyData 'support switching focus with tab and shift-tab
            Case System.Windows.Forms.Keys.Tab
                If DataSpread.Focused Then
                    SaveButton.Focus()
                    Return True
                End If
            Case System.Windows.Forms.Keys.Shift + System.Windows.Forms.Keys.Tab
                If DataSpread.Focused Then
                    MainTabControl.Focus()
                    Return True
                End If
        End Select
        'this function MUST be called for the arrow buttons to work in the Spread!: http://www.codeproject.com/KB/cpp/FarPoint1.aspx
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Adds 137 to AppGlobals.IndexC at most once. Slot 0 holds the count, so the search starts at
    ''' 1. Example: {2, 40, 55} becomes {3, 40, 55, 137}, and the layout is rebuilt.
    ''' </summary>
    Private Sub RegisterUsage(eventSender As Object, eventArgs As System.EventArgs) Handles PrimaryButton.Click
        Dim iIndex As Integer = 0
        Dim i As Integer
        For i = 1 To (AppGlobals.IndexC.Length - 1)
            If AppGlobals.IndexC(i) = 137 Then
                iIndex = 1
                Exit For
            End If
        Next i
        If iIndex = 0 Then
            ' A new upper bound equal to the old Length grows the array by exactly one slot.
            ReDim Preserve AppGlobals.IndexC(AppGlobals.IndexC.Length)
            AppGlobals.IndexC(AppGlobals.IndexC.Length - 1) = 137
            AppGlobals.IndexC(0) = AppGlobals.IndexC(0) + 1
            PanelLayout.InitializeLayout()
        End If
    End Sub

    Private Sub OnShowInfo(eventSender As Object, eventArgs As System.EventArgs) Handles SecondaryButton.Click
        ShellHelper.OpenPath(0, StringTable5.GetResourceId(136390))
    End Sub

    Private Sub OnShowHelp(eventSender As Object, eventArgs As System.EventArgs) Handles TertiaryButton.Click
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(295864), 0)
    End Sub

    ''' <summary>
    ''' Fills defaults group by group and runs RunCalculation after each group, so each calculation
    ''' sees that group's values; moving a call changes what it reads. Numbers assigned to Text are
    ''' turned into strings implicitly under Option Strict Off.
    ''' </summary>
    Private Sub ConfigureControls()
        DataSpread.FocusRenderer = SpreadDefaults.SolidFocusRenderer
        AppHelpers.SetTextBoxMode(CodeTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(NameTextBox2, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(NameTextBox, AppHelpers.TextBoxMode.Locked)
        PrimaryRadio.Checked = True

        DetailTextBox.Text = 1
        EntryTextBox.Text = 4
        AppHelpers.SetTextBoxMode(SearchTextBox2, AppHelpers.TextBoxMode.Locked)

        RunCalculation(CalcMode.Input)

        _inputText = 1
        _outputText = 1
        _helpText = 4
        _notesText = 5
        AppHelpers.SetTextBoxMode(TextBoxNc1, AppHelpers.TextBoxMode.Locked)

        RadioButtonNc1.Checked = True

        TextBoxNc5.Text = 50
        TextBoxNc4.Text = 0
        TextBoxNc7.Text = 95
        TextBoxNc6.Text = 1.645
        AppHelpers.SetTextBoxMode(TextBox1, AppHelpers.TextBoxMode.Locked)

        RunCalculation(CalcMode.Help)

        TextBox4.Text = 2
        TextBox3.Text = 10
        AppHelpers.SetTextBoxMode(TextBox2, AppHelpers.TextBoxMode.Locked)

        RunCalculation(CalcMode.Notes)

        TextBox7.Text = 1
        TextBox6.Text = 5
        SearchTextBox.Text = 0.05
        AppHelpers.SetTextBoxMode(TextBox5, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(TextBox8, AppHelpers.TextBoxMode.Locked)

        RunCalculation(CalcMode.Output)

        PathTextBox.Text = 2
        ReferenceTextBox.Text = 1
        ValueTextBox.Text = 3
        AppHelpers.SetTextBoxMode(NoteTextBox, AppHelpers.TextBoxMode.Locked)
        AppHelpers.SetTextBoxMode(InputTextBox, AppHelpers.TextBoxMode.Locked)

        OptionRadioButton.Checked = True
    End Sub

    ''' <summary>
    ''' Handlers are attached to the whole form first. The grid then gets its tag and OnPageEnter
    ''' for both mouse entry and focus entry, so either way of reaching the grid triggers it.
    ''' </summary>
    Private Sub WireEvents()
        RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        With DataSpread

            .Tag = StringTable5.GetResourceId(295881)
            AddHandler DataSpread.MouseEnter, New System.EventHandler(AddressOf RichTextFormatter.OnPageEnter)

            AddHandler DataSpread.Enter, New System.EventHandler(AddressOf RichTextFormatter.OnPageEnter)
        End With
    End Sub

End Class
End Namespace
