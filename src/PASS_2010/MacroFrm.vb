' A dialog for working with macro files: the user picks or types a name, records a new macro,
' saves or cancels the recording, edits, plays or deletes the file, and sets the menu annotation.
' The state it shares lives in AppGlobals.ColorSettings. Macro_Name follows the cleaned name box,
' Macro_Recording chooses between the full dialog and the small recording bar drawn by
' Panel_Setup, and Macro_Mode is 1 while recording and 0 otherwise, with MacroRunner.ReservedHook
' called after most changes to it. Each file path is built from Macro_Path, the name and an
' extension from StringTable5. After a change to the name or the files, the list, the name and the
' preview are refreshed.
Imports System.IO
Imports Charting

Namespace PASS_2010
Public Class MacroFrm
    'this is the dialog box that appears after the macro menu item has been selected


    Private MacroName_Backup As String
    ''' <summary>
    ''' MacroCount and MacroNumbers are passed to FileUtilities.ListFiles in
    ''' MenuTool_Macro_Fill_ListBox and read right after that call, which fills the list box from
    ''' them.
    ''' </summary>
    Private MacroCount As Integer
    Private MacroNumbers() As String

    'form load
    Private Sub MacroFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'keep the name of the macro so that it can be restored
        MacroName_Backup = AppGlobals.ColorSettings.Macro_Name

        'display this name
        Me.TemplateNameBox.Text = AppGlobals.ColorSettings.Macro_Name

        'show the menu annotation of the macro set
        If Len(AppGlobals.ColorSettings.Macro_MenuAnnotation) = 0 Then
            Me.MenuMacroLabel.Text = "(no annotation)"
        Else
            ' A Label shows a single & as a mnemonic underline, so each & is doubled to show it
            ' literally.
            Me.MenuMacroLabel.Text = "Macro Annotation: " & Replace(AppGlobals.ColorSettings.Macro_MenuAnnotation, "&", "&&")
        End If

        'tooltips
        ToolTipStyler.ConfigureToolTip(Me.ToolTip, Me)

        'scale the form and the help buttons
        ScreenLayoutHelper.ScaleForm(Me)
        Me.PdfButton.Image = ScreenLayoutHelper.ResizeImage(Me.PdfButton.Image, 1, True)
        Me.HelpButton.Image = ScreenLayoutHelper.ResizeImage(Me.HelpButton.Image, 1, True)

        'form setup
        Panel_Setup()

        'make the cursor normal
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Only CloseReason.None is handled: it turns off recording mode and puts back the name kept at
    ''' load. Any other reason leaves the settings as they are. e.Cancel is read and written back
    ''' unchanged, so this handler never cancels the close.
    ''' </summary>
    Private Sub MacroFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason

        Select Case UnloadMode
            Case CloseReason.None
                'stop recording
                AppGlobals.ColorSettings.Macro_Mode = 0
                MacroRunner.ReservedHook()

                'restore macro name
                AppGlobals.ColorSettings.Macro_Name = MacroName_Backup
        End Select

        e.Cancel = Cancel
    End Sub

    'form closed
    Private Sub MacroFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' SaveFormPosition picks its key from Macro_Recording, so this saves the position of
        ' whichever layout is showing at close.
        SaveFormPosition()
    End Sub

#Region "BUTTON CLICKS"

#Region "Record Macro"
    ''' <summary>
    ''' Needs a non-blank trimmed name and asks before replacing an existing file. It then clears
    ''' the step buffer and switches to the recording bar.
    ''' </summary>
    Private Sub RecordButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecordButton.Click

        Dim TrimName As String
        TrimName = Trim(AppGlobals.ColorSettings.Macro_Name)

        'check for no name given
        If Len(TrimName) = 0 Then
            MsgBox("The Macro NAME must be given.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        'add path and extension to the file name
        TrimName = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & TrimName & StringTable5.GetResourceId(78242)

        'ask before overwriting an existing macro
        Dim msgresults As Integer
        ' A nonzero result from FileExists is taken as the file being present, here and in the
        ' other handlers.
        If FileUtilities.FileExists(TrimName) <> 0 Then
            Dim msg As String
            msg = StringTable5.GetResourceId(78251) & FormattingHelpers.QuoteText(AppGlobals.ColorSettings.Macro_Name, False) & StringTable5.GetResourceId(78276)
            msg += StringTable5.GetResourceId(78387)
            msg += StringTable5.GetResourceId(78535)
            msg += StringTable5.GetResourceId(78671)
            Dim title As String = StringTable5.GetResourceId(78720)
            msgresults = MsgBox(msg, MsgBoxStyle.YesNo, title)
        Else
            ' With no file under that name, there is nothing to overwrite, so recording starts
            ' without asking.
            msgresults = MsgBoxResult.Yes
        End If

        If msgresults = MsgBoxResult.Yes Then
            'start a new recording
            AppGlobals.ColorSettings.Macro_MaxSteps = 100
            AppGlobals.ColorSettings.Macro_StepCount = 0
            ' With MaxSteps at 100, this array has slots 0 to 100. The save handler writes from
            ' index 1, so slot 0 is never written to the file.
            ReDim AppGlobals.ColorSettings.Macro_Steps(AppGlobals.ColorSettings.Macro_MaxSteps)
            ' The position is saved before Macro_Recording becomes 1, so the full dialog's
            ' position goes under its own key before Panel_Setup switches to the bar.
            SaveFormPosition()
            AppGlobals.ColorSettings.Macro_Recording = 1
            Panel_Setup()
            ' Recording mode is turned on only after the layout has changed and the start time has
            ' been set.
            AppGlobals.ColorSettings.Macro_Mode = 1
            AppGlobals.ColorSettings.Macro_StartTime = StringTable5.GetResourceId(78793) & DateString & StringTable5.GetResourceId(78830) & TimeString
            MacroRunner.WriteLogEntry(-1000)
            MacroRunner.ReservedHook()
        End If

    End Sub
#End Region

#Region "Save Recording"
    ''' <summary>
    ''' Stops recording and writes steps 1 to Macro_StepCount, one per line. If there are no steps
    ''' or the name is blank, no file is written, but the dialog still leaves the recording layout.
    ''' </summary>
    Private Sub SaveRecordingButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveRecordingButton.Click

        Dim TrimName As String
        Dim MacroFile As New DataFile

        'stop recording
        AppGlobals.ColorSettings.Macro_Mode = 0
        MacroRunner.ReservedHook()

        'write the recorded steps to the macro file
        If AppGlobals.ColorSettings.Macro_StepCount > 0 Then
            TrimName = Trim(AppGlobals.ColorSettings.Macro_Name)
            If Len(TrimName) > 0 Then
                TrimName = System.IO.Path.Combine(AppGlobals.ColorSettings.Macro_Path, TrimName & StringTable5.GetResourceId(78242))
                MacroFile.Open(FileUtilities.CopyStatus.Failed, TrimName)
                For iCount As Integer = 1 To AppGlobals.ColorSettings.Macro_StepCount
                    MacroFile.WriteLine(AppGlobals.ColorSettings.Macro_Steps(iCount))
                Next
                MacroFile.Close()
            End If
        End If

        ' This runs before Macro_Recording is reset, so the bar's position is stored under the
        ' bar's key.
        SaveFormPosition()
        AppGlobals.ColorSettings.Macro_Recording = 0
        MenuTool_Macro_Fill_ListBox()
        Panel_Setup()
        ' Calling the handler directly cleans the name again, syncs Macro_Name and reloads the
        ' preview, so the file just written is shown.
        TemplateNameBox_TextChanged(TemplateNameBox, New System.EventArgs())

    End Sub
#End Region

#Region "Cancel Recording"
    ''' <summary>
    ''' Discards the recording. StepCount goes to 0 and the array shrinks to one slot, so nothing
    ''' from it can be saved later.
    ''' </summary>
    Private Sub CancelRecordingButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelRecordingButton.Click

        'stop recording and throw away the recorded steps
        AppGlobals.ColorSettings.Macro_Mode = 0
        MacroRunner.ReservedHook()
        AppGlobals.ColorSettings.Macro_StepCount = 0
        ReDim AppGlobals.ColorSettings.Macro_Steps(0)
        SaveFormPosition()
        AppGlobals.ColorSettings.Macro_Recording = 0
        Panel_Setup()
        TemplateNameBox_TextChanged(TemplateNameBox, New System.EventArgs())

    End Sub
#End Region

#Region "Edit Macro Text"

    ''' <summary>
    ''' With a blank name, only recording mode is turned off. If the file is missing, it is created
    ''' with a single starter line, so the command started by Shell always has a file to open.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButton.Click

        Dim TrimName As String
        Dim MacroFile As New DataFile

        AppGlobals.ColorSettings.Macro_Mode = 0
        MacroRunner.ReservedHook()

        TrimName = Trim(AppGlobals.ColorSettings.Macro_Name)

        'check for no name given
        If Len(TrimName) > 0 Then
            TrimName = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & TrimName & StringTable5.GetResourceId(78242)

            'create the file if it is not there yet
            If FileUtilities.FileExists(TrimName) = 0 Then
                MacroFile.Open(FileUtilities.CopyStatus.Failed, TrimName)
                MacroFile.WriteLine(StringTable5.GetResourceId(78839))
                MacroFile.Close()
            End If

            'open the macro file in the editor
            TrimName = StringTable5.GetResourceId(78874) & TrimName
            ' Wait is False, so this returns at once; the preview shows the edits once the dialog is
            ' activated again.
            Shell(TrimName, AppWinStyle.NormalFocus, False, -1)

            TemplateNameBox_TextChanged(TemplateNameBox, New System.EventArgs())
        End If

    End Sub

#End Region

#Region "Play Macro"
    ''' <summary>
    ''' Plays only when the name is non-blank and the file exists; otherwise nothing happens.
    ''' </summary>
    Private Sub PlayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayButton.Click

        AppGlobals.ColorSettings.Macro_Mode = 0

        Dim TrimName As String = Trim(AppGlobals.ColorSettings.Macro_Name)

        If Len(TrimName) > 0 Then
            TrimName = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & TrimName & StringTable5.GetResourceId(78242)
            If FileUtilities.FileExists(TrimName) <> 0 Then
                MacroRunner.PlayMacro(TrimName)
            End If
        End If

    End Sub
#End Region

#Region "Delete Macro from the list"

    ''' <summary>
    ''' Sends the file to the Recycle Bin and clears the name and the list entry. The call at the
    ''' end runs even when nothing was deleted, so the preview always follows the current name.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        AppGlobals.ColorSettings.Macro_Mode = 0

        Dim TrimName As String = Trim(AppGlobals.ColorSettings.Macro_Name)

        If Len(TrimName) > 0 Then
            TrimName = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & TrimName & StringTable5.GetResourceId(78242)

            'delete file
            If FileUtilities.FileExists(TrimName) <> 0 Then
                FileUtilities.SendFileToRecycleBin(TrimName)
                ' Setting Text also raises TextChanged, which syncs Macro_Name and the preview.
                Me.TemplateNameBox.Text = ""
                AppGlobals.ColorSettings.Macro_Name = ""
                MenuTool_Macro_Fill_ListBox()
            End If
        End If

        TemplateNameBox_TextChanged(TemplateNameBox, New System.EventArgs())

    End Sub

#End Region

#Region "Modify Macro Set Menu Annotation"

    ''' <summary>
    ''' The annotation is taken from the current macro name, not from free text, and a blank name
    ''' gives "(no annotation)". It is stored in the main settings file.
    ''' </summary>
    Private Sub MenuMacroSetButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuMacroSetButton.Click

        AppGlobals.ColorSettings.Macro_MenuAnnotation = AppGlobals.ColorSettings.Macro_Name

        If Len(AppGlobals.ColorSettings.Macro_MenuAnnotation) = 0 Then
            Me.MenuMacroLabel.Text = "(no annotation)"
        Else
            Me.MenuMacroLabel.Text = "Macro Annotation: " & Replace(AppGlobals.ColorSettings.Macro_MenuAnnotation, "&", "&&")
        End If

        'store the setting
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(78891), AppGlobals.ColorSettings.Macro_MenuAnnotation, True)

        'update the play macro menu items
        MacroRunner.UpdateMenuItem(My.Forms.PassFrm.Menu_Tools_Macros_Play)
        ' Panel forms are indexed from 1 to MaxRecords. Only those whose RegionRecords entry has a
        ' nonzero InUse get their Play menu item refreshed.
        For iCount As Integer = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(iCount).InUse <> 0 Then
                MacroRunner.UpdateMenuItem(AppGlobals.PanelForms(iCount).Menu_Tools_Macros_Play)
            End If
        Next

    End Sub

#End Region

#Region "OTHER BUTTONS AND CLICKS"

    Private Sub PdfButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PdfButton.Click
        ShellHelper.OpenPath(0, StringTable5.GetResourceId(78914))
    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(78927), 0)
    End Sub

    'user closes dialog
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        'exit the macro box
        Me.Close()

        AppGlobals.ColorSettings.Macro_Mode = 0
        MacroRunner.ReservedHook()

    End Sub

    'selecting a different macro to display in the list box
    Private Sub List2Box_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List2Box.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, as after MenuTool_Macro_Fill_ListBox finds
        ' no match, so the name box is left as it is then.
        If Me.List2Box.SelectedIndex >= 0 Then
            Me.TemplateNameBox.Text = Me.List2Box.Items.Item(Me.List2Box.SelectedIndex).ToString
        End If

    End Sub

    'selecting a macro to edit
    Private Sub List2Box_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List2Box.DoubleClick

        ' A double-click reuses the Edit handler, so both paths behave the same.
        Me.EditButton.PerformClick()

    End Sub

    'deleting a macro with the delete key
    Private Sub List2Box_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles List2Box.KeyUp

        If e.KeyCode = Keys.Delete Then
            ' The Delete key goes through the Delete button, with its checks on the name and the
            ' file.
            Me.DeleteButton.PerformClick()
        End If

    End Sub

    'setting the name of the file
    Private Sub TemplateNameBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemplateNameBox.TextChanged
        'remove characters that are not allowed in a file name
        Dim filename As String = Me.TemplateNameBox.Text
        ' The name is passed to FormattingHelpers.RemoveFirst once for each of eight resource
        ' strings. One of them (21941) is the separator put between Macro_Path and the name when
        ' paths are built.
        Dim removeChar As String = StringTable5.GetResourceId(78944)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(78947)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(21941)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(78950)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(78953)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(78956)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(78959)
        FormattingHelpers.RemoveFirst(filename, removeChar)
        removeChar = StringTable5.GetResourceId(78962)
        FormattingHelpers.RemoveFirst(filename, removeChar)

        ' If this changes the text, TextChanged is raised again. The nested calls stop once a pass
        ' leaves the text the same.
        ' The caret keeps its distance from the end, so typing goes on after a removed character.
        ' A name left as it is keeps its selection (the whole name, selected as the dialog opens).
        Dim fromEnd As Integer = Me.TemplateNameBox.TextLength - Me.TemplateNameBox.SelectionStart
        If filename <> Me.TemplateNameBox.Text Then
            Me.TemplateNameBox.Text = filename
            ' For example, with 10 characters and the caret at 7, fromEnd is 3. After one
            ' character is removed, the length is 9 and the caret goes to 6. Math.Max keeps the
            ' caret from going below 0.
            Me.TemplateNameBox.SelectionStart = Math.Max(0, Me.TemplateNameBox.TextLength - fromEnd)
        End If

        ' Every button reads the name from Macro_Name, so it must hold the cleaned text, not the
        ' raw box.
        AppGlobals.ColorSettings.Macro_Name = filename

        LoadMacroPreview(filename)

    End Sub

    Private Sub TemplateNameBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TemplateNameBox.KeyPress
        'detects when an enter key has been pressed, enter key is ASCII character # 13
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter in the name box starts a recording through the Record button, with its name
            ' and overwrite checks.
            Me.RecordButton.PerformClick()
        End If
        If KeyAscii = 0 Then
            ' A null character is marked handled, so it is not put into the box.
            e.Handled = True
        End If
    End Sub

#End Region

#End Region

#Region "subroutines"

    'fills the list box with the macro files
    Private Sub MenuTool_Macro_Fill_ListBox()
        Dim UName As String
        Dim Ext As String = StringTable5.GetResourceId(78242)
        ' The search pattern is Macro_Path, a resource string and the macro extension. That same
        ' extension is later cut from the found names.
        Dim Pattern As String = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21845) & Ext
        Dim ItemText As String
        Dim i As Integer

        FileUtilities.ListFiles(0, Pattern, Ext, MacroCount, MacroNumbers)
        Me.List2Box.Items.Clear()

        If MacroCount > 0 Then
            ' MacroNumbers is passed with the bounds 1 and MacroCount. When MacroCount is 0, the
            ' list stays empty and the selection is not touched.
            AppHelpers.AddItemsToListBox(Me.List2Box, MacroNumbers, 1, MacroCount)

            'select the current macro
            UName = UCase(AppGlobals.ColorSettings.Macro_Name)
            For i = 0 To MacroCount - 1
                ItemText = CStr(Me.List2Box.Items(i))
                If UCase(ItemText) = UName Then
                    Me.List2Box.SelectedIndex = i
                    Exit Sub
                End If
            Next
            ' With no match, the selection is cleared, so the typed name is not replaced by
            ' another macro.
            Me.List2Box.SelectedIndex = -1
        End If
    End Sub

    'shows the full dialog or the small recording bar
    Private Sub Panel_Setup()
        ' The form is hidden while its size and controls change. DoEvents lets the hide be
        ' processed before the layout work starts.
        Me.Visible = False
        Application.DoEvents()

        ' Any value other than 0 or 1 matches no case, so the controls stay as they were but the
        ' form is still shown again.
        Select Case AppGlobals.ColorSettings.Macro_Recording
            Case 0
                Me.Text = StringTable5.GetResourceId(78965)
                ' The 79006 key is the same one SaveFormPosition uses when Macro_Recording is 0,
                ' so the full dialog returns where it was last saved.
                ScreenLayoutHelper.PlaceFormOnScreen(Me, 796, 632, 796, 632, StringTable5.GetResourceId(79006))
                Me.CloseButton.Visible = True
                Me.BlueBorderPanel.Visible = True
                Me.SeparatorPanel.Visible = True
                Me.BorderPanel.Visible = True
                Me.RightButtonsPanel.Visible = True
                Me.SaveRecordingButton.Visible = False
                Me.CancelRecordingButton.Visible = False
                Me.TopMost = False
            Case 1
                Me.Text = StringTable5.GetResourceId(79031) & FormattingHelpers.QuoteText(AppGlobals.ColorSettings.Macro_Name, False)
                ' The 79052 key matches the one SaveFormPosition uses when Macro_Recording is 1,
                ' so the bar keeps its own saved position.
                ScreenLayoutHelper.PlaceFormOnScreen(Me, 413, 83, 413, 83, StringTable5.GetResourceId(79052))
                Me.CloseButton.Visible = False
                Me.BlueBorderPanel.Visible = False
                Me.SeparatorPanel.Visible = False
                Me.BorderPanel.Visible = False
                Me.RightButtonsPanel.Visible = False
                Me.SaveRecordingButton.Visible = True
                Me.CancelRecordingButton.Visible = True
                ' While recording, the bar stays above other windows so Save and Cancel can still
                ' be reached.
                Me.TopMost = True
        End Select

        Me.Visible = True
    End Sub

    'shows the steps of the macro file in the preview box
    Private Sub LoadMacroPreview(ByRef MacroName As String)
        Dim LineText As String
        Dim FileName As String
        Dim MacroFile As New DataFile

        Me.PreviewBox.Text = ""
        Dim Preview As String = Trim(MacroName)
        FileName = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & Preview & StringTable5.GetResourceId(78242)
        Preview = ""

        If FileUtilities.FileExists(FileName) <> 0 Then
            ' The file is opened with CopyStatus.Skipped here, while the handlers that write pass
            ' CopyStatus.Failed.
            MacroFile.Open(FileUtilities.CopyStatus.Skipped, FileName)
            Do Until MacroFile.IsEndOfText()
                LineText = MacroFile.ReadLine()
                If Len(Preview) = 0 Then
                    Preview = LineText
                Else
                    Preview = Preview & StringTable5.GetResourceId(79075) & LineText
                End If
            Loop
            MacroFile.Close()
            Me.PreviewBox.Text = Preview
            Preview = ""
        End If
    End Sub

    'saves the position of the form for the current mode
    Private Sub SaveFormPosition()
        ' Values other than 0 and 1 save nothing. Each key matches the one Panel_Setup reads for
        ' that layout.
        Select Case AppGlobals.ColorSettings.Macro_Recording
            Case 0
                ScreenLayoutHelper.SaveWindowStateAs(Me, StringTable5.GetResourceId(79006))
            Case 1
                ScreenLayoutHelper.SaveWindowStateAs(Me, StringTable5.GetResourceId(79052))
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Activated also fires when focus comes back from any other window, so the list and the
    ''' preview are rebuilt from disk every time.
    ''' </summary>
    Private Sub MacroFrm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Refills the list and the preview whenever the dialog is activated, so files changed while
        ' another window had focus (the editor that Edit opens) are shown.
        MenuTool_Macro_Fill_ListBox()
        LoadMacroPreview(AppGlobals.ColorSettings.Macro_Name)
    End Sub

End Class
End Namespace
