' Shows and persists the application's options dialog, including the user-data and temp folders,
' by keeping a set of option values in step with the form's controls. Load attaches handlers,
' places the form, fills the controls through LoadOptions and only then sets _hasPendingChanges,
' which every change handler checks before writing anything. Each handler works out which control
' raised the event by comparing Name and updates the matching option value. Closing saves the
' window state, saves the settings unless the dialog was cancelled, and reapplies page settings to
' the output forms.
Namespace PASS_2010
Partial Public NotInheritable Class OptionsFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents NoteLabel18 As Controls.LabelNC
    Friend WithEvents NoteLabel16 As Controls.LabelNC
    Friend WithEvents NoteLabel15 As Controls.LabelNC
    Friend WithEvents TempDirectoryLabel As Controls.LabelNC
    Friend WithEvents UserDataDirectoryLabel As Controls.LabelNC
    Friend WithEvents InstallDirectoryLabel As Controls.LabelNC
    Friend WithEvents ChangeTempDataDirButton As Controls.ButtonNC
    Friend WithEvents ChangeUserDataDirButton As Controls.ButtonNC
    Friend WithEvents OptionsLayoutPanel As System.Windows.Forms.TableLayoutPanel

    ''' <summary>
    ''' Runs in a fixed order: handlers are attached, the form is laid out, the controls are filled,
    ''' and only then do the flags open the form to user changes.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not _hasPendingChanges Then
            ' Guarded by _hasPendingChanges, so the rich-text handlers are attached on the first
            ' load only and are not added a second time if Load runs again.
            Charting.RichTextFormatter.AttachHandlers(Me, Charting.RichTextFormatter.ContentKind.Number)
        End If
        Charting.ScreenLayoutHelper.ScaleForm(Me)
        Charting.ScreenLayoutHelper.PlaceFormOnScreen(Me, 770, 678, 770, 678, MainTabControl.SelectedIndex, 0)
        If Charting.AppGlobals.IsDirty Then
            MainTabControl.SelectedIndex = 0
        End If
        LoadOptions()
        ' Set only after LoadOptions, so the change handlers below ignore the events raised while
        ' the controls are being filled and do not write those values back.
        _hasPendingChanges = True
        _isFormReady = True
    End Sub

    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The selected tab index is stored as a string with the window state.
        Charting.ScreenLayoutHelper.SaveWindowState(Me, CStr(MainTabControl.SelectedIndex))
        _isFormReady = False
        ' A cancelled dialog still saves the window state but skips SaveSettings.
        If Not _dialogCancelled Then
            SaveSettings()
        End If
        ' Each output form is checked on its own, and page settings are reapplied only to a
        ' document with no unsaved edits.
        If Not Charting.AppGlobals.OutputForm.TextControl1.DocumentDirty Then
            Charting.ReportWriter.ApplyPageSettings(Charting.AppGlobals.OutputForm)
        End If
        If Not Charting.AppGlobals.ActiveOutputForm.TextControl1.DocumentDirty Then
            Charting.ReportWriter.ApplyPageSettings(Charting.AppGlobals.ActiveOutputForm)
        End If
    End Sub

    ''' <summary>
    ''' Sends the clicked box and its matching option to SetValueFromCheck. A box not listed here is
    ''' ignored.
    ''' </summary>
    Private Sub HandleCheckBoxClick(sender As Object, e As EventArgs)
        If _hasPendingChanges Then
            Select Case CType(sender, CheckBox).Name
                Case ShowCheckBox.Name
                    Charting.PlotHelpers.SetValueFromCheck(ShowCheckBox, LogLevel)
                Case EnableCheckBox.Name
                    Charting.PlotHelpers.SetValueFromCheck(EnableCheckBox, RetryLimit)
                Case LogCheckBox.Name
                    Charting.PlotHelpers.SetValueFromCheck(LogCheckBox, TimeoutSeconds)
                Case ApplyCheckBox.Name
                    Charting.PlotHelpers.SetValueFromCheck(ApplyCheckBox, BufferSize)
                Case AutoSaveCheckBox.Name
                    Charting.PlotHelpers.SetValueFromCheck(AutoSaveCheckBox, MaxConnections)
                Case CheckBox1.Name
                    Charting.PlotHelpers.SetValueFromCheck(CheckBox1, IdleTimeout)
                Case CheckBox2.Name
                    Charting.PlotHelpers.SetValueFromCheck(CheckBox2, RefreshInterval)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Adds the click handler only while _hasPendingChanges is False, which keeps each button from
    ''' getting the handler twice after loading.
    ''' </summary>
    Private Sub AttachButtonClick(ByRef button As Button)
        If Not _hasPendingChanges Then
            AddHandler button.Click, AddressOf HandleButtonClick
        End If
    End Sub

    Private Sub HandleButtonClick(sender As Object, e As EventArgs)
        If _hasPendingChanges Then
            Select Case CType(sender, Button).Name
                Case OkButton.Name
                    Charting.PlotHelpers.EditTextFormat(OkButton, DefaultPath, Charting.StringTable5.GetResourceId(87850), True)
                Case ChangeUserDataDirButton.Name
                    Charting.FileUtilities.BrowseForFolder(BackupPath, Charting.StringTable5.GetResourceId(87873))
                    ' Once the folder browser returns, the label is refreshed from BackupPath. The
                    ' temp-folder case below does the same with ExportPath.
                    Me.SetLabelText(UserDataDirectoryLabel, BackupPath, "")
                Case ChangeTempDataDirButton.Name
                    Charting.FileUtilities.BrowseForFolder(ExportPath, Charting.StringTable5.GetResourceId(87942))
                    Me.SetLabelText(TempDirectoryLabel, ExportPath, "")
            End Select
        End If
    End Sub

    Private Sub HandleGroupOneChanged(sender As Object, e As EventArgs)
        If _hasPendingChanges Then
            ' Only the button that becomes checked is handled. The event from the button that
            ' loses its check is skipped, so FontChoice is set once for each switch.
            If CType(sender, RadioButton).Checked Then
                Select Case CType(sender, RadioButton).Name
                    ' Because the sender must be checked, the first branch of each case is the one
                    ' taken: AltRadioButton sets None, OptionRadioButton sets Left and
                    ' RadioButton1 sets Right.
                    Case AltRadioButton.Name
                        If AltRadioButton.Checked Then
                            FontChoice = Charting.ReportWriter.PageSizeKind.None
                        ElseIf OptionRadioButton.Checked Then
                            FontChoice = Charting.ReportWriter.PageSizeKind.Left
                        Else
                            FontChoice = Charting.ReportWriter.PageSizeKind.Right
                        End If
                    Case OptionRadioButton.Name
                        If OptionRadioButton.Checked Then
                            FontChoice = Charting.ReportWriter.PageSizeKind.Left
                        ElseIf AltRadioButton.Checked Then
                            FontChoice = Charting.ReportWriter.PageSizeKind.None
                        Else
                            FontChoice = Charting.ReportWriter.PageSizeKind.Right
                        End If
                    Case RadioButton1.Name
                        If RadioButton1.Checked Then
                            FontChoice = Charting.ReportWriter.PageSizeKind.Right
                        ElseIf AltRadioButton.Checked Then
                            FontChoice = Charting.ReportWriter.PageSizeKind.None
                        Else
                            FontChoice = Charting.ReportWriter.PageSizeKind.Left
                        End If
                End Select
            End If
        End If
    End Sub

    Private Sub HandleGroupTwoChanged(sender As Object, e As EventArgs)
        If _hasPendingChanges Then
            ' Follows the same pattern as the first group: checking RadioButton3 sets ColorChoice
            ' to Portrait and checking RadioButton2 sets it to Landscape.
            If CType(sender, RadioButton).Checked Then
                Select Case CType(sender, RadioButton).Name
                    Case RadioButton3.Name
                        If RadioButton3.Checked Then
                            ColorChoice = Charting.ReportWriter.Orientation2.Portrait
                        Else
                            ColorChoice = Charting.ReportWriter.Orientation2.Landscape
                        End If
                    Case RadioButton2.Name
                        If RadioButton2.Checked Then
                            ColorChoice = Charting.ReportWriter.Orientation2.Landscape
                        Else
                            ColorChoice = Charting.ReportWriter.Orientation2.Portrait
                        End If
                End Select
            End If
        End If
    End Sub

    Private Sub HandleComboChanged(sender As Object, e As EventArgs)
        If _hasPendingChanges Then
            Select Case CType(sender, ComboBox).Name
                Case ComboBox1.Name
                    ' Stores the position in the list, not the item text, so nothing selected
                    ' gives -1.
                    ExpiryDays = ComboBox1.SelectedIndex
            End Select
        End If
    End Sub

    Private Sub HandleTextModified(sender As Object, e As EventArgs)
        If _hasPendingChanges Then
            ' Acts only when Modified is True and then clears it, so the same edit is not copied
            ' into CachePath a second time.
            If CType(sender, TextBox).Modified Then
                CType(sender, TextBox).Modified = False
                Select Case CType(sender, TextBox).Name
                    Case NameTextBox.Name
                        CachePath = NameTextBox.Text
                End Select
            End If
        End If
    End Sub
End Class
End Namespace
