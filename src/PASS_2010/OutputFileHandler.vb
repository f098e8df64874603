' Handles file input and output for a rich-text editor control on an output form: it opens and
' saves RTF documents, exports to other formats and keeps a recent-files menu. Callers must assign
' TextControl and RecentFilesMenuItem first, because every file operation uses _TextControl and
' UpdateMenu rebuilds _RecentFilesMenuItem. A successful open or save records the file name and
' stores its folder in AppGlobals.LanguageCode as the next dialog start directory. It also clears
' the dirty flag and moves the file to the top of the recent list, which each menu rebuild writes
' to the main settings file.
Imports System.IO
Imports TXTextControl
Imports Charting

Namespace PASS_2010
Public NotInheritable Class OutputFileHandler
    Private _DocumentFileName As String = ""
    Private _TextControl As TXTextControl.TextControl
    Private _DocumentDirty As Boolean
    Private _mainForm As OutputFrm
    Private _RecentFilesMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Refers to the same collection object as AppGlobals.RecentFiles, not a copy, so every insert,
    ''' removal or clear here changes that global list; after AddToRecentFiles the newest file is
    ''' first.
    ''' </summary>
    Private _recentFiles As System.Collections.Specialized.StringCollection
    ''' <summary>
    ''' Upper bound used by LimitRecentFiles; a value of zero would empty the list on every add.
    ''' </summary>
    Private _MaxNoOfRecentFiles As Integer
    ''' <summary>
    ''' 1-based position in the export dialog's filter list, remembered between Export calls so the
    ''' last chosen format is preselected.
    ''' </summary>
    Private _FilterIndex As Integer = 1

    ''' <summary>
    ''' Only the form and the recent-file settings are taken here; TextControl and
    ''' RecentFilesMenuItem must be assigned through their properties before any file or menu method
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal mainForm As OutputFrm)
        _mainForm = mainForm
        _recentFiles = AppGlobals.RecentFiles
        _MaxNoOfRecentFiles = AppGlobals.FileCount
    End Sub

#Region "Properties"

    Public WriteOnly Property TextControl() As TXTextControl.TextControl
        Set(ByVal value As TXTextControl.TextControl)
            _TextControl = value
        End Set
    End Property

    Public WriteOnly Property RecentFilesMenuItem() As ToolStripMenuItem
        Set(ByVal value As ToolStripMenuItem)
            _RecentFilesMenuItem = value
        End Set
    End Property

    Public WriteOnly Property mainForm() As OutputFrm
        Set(ByVal value As OutputFrm)
            _mainForm = value
        End Set
    End Property

    Public Property DocumentFileName() As String
        Get
            Return _DocumentFileName
        End Get
        Set(ByVal value As String)
            _DocumentFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Successful opens and saves set this to False; within this class only the property setter can
    ''' set it to True, so edits must be flagged by the caller.
    ''' </summary>
    Public Property DocumentDirty() As Boolean
        Get
            Return _DocumentDirty
        End Get
        Set(ByVal value As Boolean)
            _DocumentDirty = value
        End Set
    End Property

#End Region

#Region "public functions and methods"

    '''<summary>
    ''' Opens a document.
    '''</summary>
    Public Function FileOpen() As Boolean

        ' Returns True only when the control actually loaded a file; a cancelled dialog or a
        ' thrown exception both give False.
        Dim bReturn As Boolean = False
        Dim ls As New LoadSettings()

        Try
            ' With a file name already set, the document is reloaded from it directly; only an
            ' empty name brings up the open dialog.
            If DocumentFileName = "" Then

                Dim openFileDlg As New OpenFileDialog
                With openFileDlg
                    .Title = "Open Document"
                    .Filter = "Rich Text Format (RTF) (*.rtf)|*.rtf|All files (*.*)|*.*"
                    .DereferenceLinks = True
                    .AddExtension = True
                    .CheckFileExists = True
                    .AutoUpgradeEnabled = True
                    ' The folder of the last file opened, saved or exported is kept in
                    ' AppGlobals.LanguageCode and reused here as the starting directory.
                    .InitialDirectory = AppGlobals.LanguageCode
                    If .ShowDialog() = DialogResult.OK Then
                        If .FileName.Length > 0 Then
                            ' load the document
                            _TextControl.Load(.FileName, StreamType.RichTextFormat, ls)
                        End If
                    End If
                End With
            Else
                _TextControl.Load(_DocumentFileName, StreamType.RichTextFormat, ls)
            End If

            ' State is updated only from what LoadSettings reports about a completed load, not
            ' from the dialog's choice.
            If ls.LoadedFile <> "" Then

                _DocumentFileName = ls.LoadedFile

                ' save the new location in the settings
                AppGlobals.LanguageCode = FileUtilities.GetParentPath(_DocumentFileName)

                ' The page layout stored in the file replaces the control's margins and size, so a
                ' later FileSave writes the same layout back.
                _TextControl.PageMargins = ls.PageMargins
                _TextControl.PageSize = ls.PageSize

                ' reset the document dirty flag
                _DocumentDirty = False

                ' Moves the file to the top of the recent list and rebuilds the menu.
                Me.AddToRecentFiles(_DocumentFileName)

                bReturn = True
            End If

        Catch ex As Exception
            ' Any load failure is shown to the user and swallowed; the caller only sees False.
            Dim r As DialogResult = MessageBox.Show(ex.Message, "Error opening the document", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bReturn = False
        End Try

        Return bReturn
    End Function

    '''<summary>
    ''' Saves a document.
    '''</summary>
    Public Function FileSave(Optional ByVal SaveAs As Boolean = False) As DialogResult


        ' The result is OK after a successful save, or whatever the save dialog returned when the
        ' user dismissed it.
        Dim returnValue As DialogResult
        Dim ss As New SaveSettings()

        Dim strMessage As String = ""
        Dim strTitle As String = ""

        ' set page properties
        ss.PageMargins = _TextControl.PageMargins
        ' The page layout travels with the file so that FileOpen can restore it.
        ss.PageSize = _TextControl.PageSize

        If SaveAs = False Then
            ' A document without a file name cannot be saved in place, so a plain save turns into
            ' Save As.
            SaveAs = (DocumentFileName Is Nothing Or DocumentFileName = "")
        End If

        ' Repeats until a save succeeds or the dialog is dismissed; a failed attempt forces Save
        ' As, so the next pass asks for a location instead of repeating the same write.
        Do
            Try
                If SaveAs = False Then

                    ' save the document
                    _TextControl.Save(DocumentFileName, StreamType.RichTextFormat, ss)
                    ' set result value
                    returnValue = DialogResult.OK

                    Exit Do

                Else
                    Dim saveFileDlg As New SaveFileDialog
                    With saveFileDlg
                        ' create file dialog
                        .Title = "Save Document As"
                        .Filter = "Rich Text Format (RTF) (*.rtf)|*.rtf|All files (*.*)|*.*"
                        .DereferenceLinks = True
                        .AddExtension = True
                        .OverwritePrompt = True
                        .AutoUpgradeEnabled = True
                        ' The suggested name is "Doc" plus AppGlobals.FlagFour, which rises by one
                        ' after each successful save or export; with FlagFour at 3 the suggestion
                        ' is Doc3.
                        .FileName = "Doc" & AppGlobals.FlagFour
                        .InitialDirectory = AppGlobals.LanguageCode

                        returnValue = .ShowDialog()

                        If returnValue = DialogResult.OK Then
                            If .FileName.Length > 0 Then

                                _TextControl.Save(.FileName, StreamType.RichTextFormat, ss)

                            End If
                        End If
                    End With

                End If

                ' Reached after the dialog path whether the user saved or cancelled; returnValue
                ' tells which.
                Exit Do

            Catch ioEx As IOException
                ' Retry never leaves the method, because the loop exits only through Exit Do; both
                ' handlers differ only in the resource message they show before the dialog
                ' reappears.
                returnValue = DialogResult.Retry
                SaveAs = True
                strTitle = "Error writing the file"
                strMessage = StringTable5.GetResourceId(314736)
                Dim r As MsgBoxResult = MsgBox(strMessage, MsgBoxStyle.Exclamation, strTitle)
            Catch ex As Exception
                returnValue = DialogResult.Retry
                SaveAs = True
                strTitle = "Error writing the file"
                strMessage = StringTable5.GetResourceId(315036)
                Dim r As MsgBoxResult = MsgBox(strMessage, MsgBoxStyle.Exclamation, strTitle)
            End Try

        Loop

        If returnValue = DialogResult.OK Then

            ' The name comes from what SaveSettings reports after the save, which covers both the
            ' in-place and the dialog path; the counter below also advances on an in-place save.
            _DocumentFileName = ss.SavedFile

            ' save the new location in the settings
            AppGlobals.LanguageCode = FileUtilities.GetParentPath(_DocumentFileName)

            'increment save count
            AppGlobals.FlagFour += 1

            ' Re-adding a name that is already listed only moves it to the top, because
            ' AddToRecentFiles drops the older copy.
            Me.AddToRecentFiles(_DocumentFileName)
            _DocumentDirty = False
        End If

        Return returnValue
    End Function

    '''<summary>
    ''' Saves a document under a new name.
    '''</summary>
    Public Function FileSaveAs() As DialogResult

        Dim returnValue As DialogResult

        ' Forces the dialog even when a file name is already known.
        returnValue = FileSave(True)

        Return returnValue
    End Function

    '''<summary>
    ''' Exports a rich text document.
    ''' The view mode is set to Normal while exporting.
    '''</summary>
    Public Sub Export()

        ' The original view mode is restored after the loop and in both error handlers, so it is
        ' back in place even after a failed write.
        Dim savedViewMode As ViewMode = _TextControl.ViewMode
        Dim returnValue As DialogResult = DialogResult.Cancel

        Dim ss As New SaveSettings()
        Dim strMessage As String = ""
        Dim strTitle As String

        ' set page properties
        ss.PageMargins = _TextControl.PageMargins
        ss.PageSize = _TextControl.PageSize

        Do
            Try
                Dim exportFileDlg As New SaveFileDialog
                With exportFileDlg
                    ' create file dialog
                    .Title = "Export Document"
                    ' The filter is built from seven resource strings; the Select Case below maps
                    ' positions 1 to 7 to stream types, so the entries must stay in that order.
                    .Filter = StringTable5.GetResourceId(315235)
                    .Filter &= StringTable5.GetResourceId(315282)
                    .Filter &= StringTable5.GetResourceId(315345)
                    .Filter &= StringTable5.GetResourceId(315420)
                    .Filter &= StringTable5.GetResourceId(315471)
                    .Filter &= StringTable5.GetResourceId(315538)
                    .Filter &= StringTable5.GetResourceId(315601)
                    .FilterIndex = _FilterIndex
                    .DereferenceLinks = True
                    .AddExtension = True
                    .OverwritePrompt = True
                    .AutoUpgradeEnabled = True
                    .InitialDirectory = AppGlobals.LanguageCode
                    .FileName = "Doc" & AppGlobals.FlagFour

                    returnValue = .ShowDialog()

                    ' Lets pending window messages, such as repainting after the dialog closes, be
                    ' handled before the save starts.
                    System.Windows.Forms.Application.DoEvents()

                    If returnValue = DialogResult.OK Then

                        ' Saving happens in Normal view; the original mode is put back once the
                        ' loop ends.
                        If savedViewMode <> ViewMode.Normal Then
                            _TextControl.ViewMode = ViewMode.Normal
                        End If

                        ' save filter index for future use
                        _FilterIndex = .FilterIndex

                        If .FileName.Length > 0 Then
                            ' save the document with the appropriate stream type
                            Select Case .FilterIndex
                                ' Choosing the fourth filter entry, for example, gives FilterIndex
                                ' 4 and a plain-text save, and that index is preselected next time
                                ' through _FilterIndex.
                                Case 1 'PDF
                                    _TextControl.Save(.FileName, StreamType.AdobePDF, ss)
                                Case 2 'DOCX
                                    _TextControl.Save(.FileName, StreamType.WordprocessingML, ss)
                                Case 3 'TX
                                    _TextControl.Save(.FileName, StreamType.InternalUnicodeFormat, ss)
                                Case 4 'TXT
                                    _TextControl.Save(.FileName, StreamType.PlainText, ss)
                                Case 5 'DOC
                                    _TextControl.Save(.FileName, StreamType.MSWord, ss)
                                Case 6 'RTF
                                    _TextControl.Save(.FileName, StreamType.RichTextFormat, ss)
                                Case 7 'HTML
                                    _TextControl.Save(.FileName, StreamType.HTMLFormat, ss)
                            End Select
                        End If
                    End If
                End With

                ' As in FileSave, the loop ends only here; after an error the export dialog is
                ' shown again with the same suggested name.
                Exit Do

            Catch ioEx As IOException

                ' set the view mode back
                _TextControl.ViewMode = savedViewMode

                returnValue = DialogResult.Retry
                strTitle = "Error writing the file"
                strMessage = StringTable5.GetResourceId(315695)
                Dim r As MsgBoxResult = MsgBox(strMessage, MsgBoxStyle.Exclamation, strTitle)
            Catch ex As Exception

                ' set the view mode back
                _TextControl.ViewMode = savedViewMode

                returnValue = DialogResult.Retry
                strTitle = "Error writing the file"
                strMessage = StringTable5.GetResourceId(316015)
                Dim r As MsgBoxResult = MsgBox(strMessage, MsgBoxStyle.Exclamation, strTitle)
            End Try

        Loop

        ' set the view mode back
        _TextControl.ViewMode = savedViewMode

        ' Only a confirmed dialog leads here; cancelling ends with no message and with the view
        ' mode restored.
        If returnValue = DialogResult.OK Then

            ' save the new location in the settings
            AppGlobals.LanguageCode = FileUtilities.GetParentPath(ss.SavedFile)

            'increment save count
            AppGlobals.FlagFour += 1

            ' show message
            strTitle = "Export"
            strMessage = "The file has been exported to "
            strMessage &= FormattingHelpers.QuoteText(ss.SavedFile, False) & "."

            ' These three target formats get an extra note because, as the message says, their
            ' formatting may differ from the editor's.
            If ss.SavedStreamType = StreamType.HTMLFormat Or ss.SavedStreamType = StreamType.PlainText Or ss.SavedStreamType = StreamType.MSWord Then
                strMessage &= vbCrLf & vbCrLf & "Please note that formatting may differ from the one shown in the editor."
            End If

            Dim r As MsgBoxResult = MsgBox(strMessage, MsgBoxStyle.Information, strTitle)
        End If

    End Sub

#End Region

#Region "private methods"
    ''' <summary>
    ''' Update the recent files menu from FileOpen and FileSave commands
    ''' </summary>
    Public Sub UpdateMenu()
        ' Removes from the end so each RemoveAt leaves the remaining indices valid.
        For i As Integer = _RecentFilesMenuItem.DropDownItems.Count - 1 To 0 Step -1
            _RecentFilesMenuItem.DropDownItems.RemoveAt(i)
        Next i

        ' only store files that exist
        PurgeRecentFiles()

        ' add the recent files to the recently opened files menu
        For fileCount As Integer = 0 To _recentFiles.Count - 1
            ' create a new menu item
            Dim recentFileItem As New ToolStripMenuItem

            ' set text to display (Hotkeys, numbers items); an ampersand in the path is doubled, as the menu would take it
            ' for a mnemonic
            recentFileItem.Text = Replace(CStr(FileUtilities.BuildLabel(_recentFiles(fileCount), _mainForm._currentPageIndex)), "&", "&&")

            ' set the full file name to the tag to provide access
            ' later on
            recentFileItem.Tag = _recentFiles(fileCount)

            ' add the click event
            AddHandler recentFileItem.Click, AddressOf OpenRecentFile

            ' add the new menu item into the menu of 
            ' recently opened files
            _RecentFilesMenuItem.DropDownItems.Add(recentFileItem)

            ' Keys are 1-based, so entry 0 is stored under key number 1.
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(13354), StringTable5.GetResourceId(92433) & CStr(fileCount + 1), _recentFiles(fileCount), False)

        Next fileCount

        ' After the numbered per-entry keys, the entry count is written under its own key.
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(13354), StringTable5.GetResourceId(316559), CStr(_recentFiles.Count), True)

        ' The separator and Clear List item come after the file entries, so positions 0 to Count-1
        ' still match _recentFiles, which OpenRecentFile relies on.
        If _RecentFilesMenuItem.DropDownItems.Count > 0 Then
            _RecentFilesMenuItem.Enabled = True
            ' create clear list item
            _RecentFilesMenuItem.DropDownItems.Add("-")
            Dim itemClearRecentFiles As ToolStripMenuItem = New ToolStripMenuItem("Clear List")
            _RecentFilesMenuItem.DropDownItems.Add(itemClearRecentFiles)
            AddHandler itemClearRecentFiles.Click, AddressOf ClearRecentFiles
        Else
            _RecentFilesMenuItem.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Empties the shared collection and rebuilds; the menu ends up disabled and the stored count
    ''' becomes zero.
    ''' </summary>
    Private Sub ClearRecentFiles(ByVal sender As Object, ByVal e As EventArgs)
        ' clear files
        _recentFiles.Clear()
        ' update recent files / purge files
        UpdateMenu()
    End Sub

    Private Sub OpenRecentFile(ByVal sender As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' The item's position in its parent strip equals its index in _recentFiles, because
        ' UpdateMenu adds file entries in list order before anything else.
        Dim itemIndex As Integer = menuItem.GetCurrentParent().Items.IndexOf(menuItem)

        ' The range check rejects positions beyond the list; the path itself comes from the Tag
        ' set in UpdateMenu.
        If itemIndex >= 0 AndAlso itemIndex < _recentFiles.Count Then
            ' use FileOpen method to load file
            Dim result As Boolean = _mainForm.FileOpen(menuItem.Tag.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Returns the name without its folder or extension and accepts either slash style:
    ''' C:\docs\report.rtf gives report, while C:\a.b\notes gives notes because that dot lies before
    ''' the last separator.
    ''' </summary>
    Private Function GetShortFileName(ByVal fullFileName As String) As String
        ' find last backslash
        Dim indexBackSlash As Integer = fullFileName.LastIndexOf("\")

        ' find last slash
        Dim indexSlash As Integer = fullFileName.LastIndexOf("/")

        ' find max
        indexBackSlash = Math.Max(indexBackSlash, indexSlash)

        ' get extension
        Dim indexPoint As Integer = fullFileName.LastIndexOf(".")

        ' A dot marks an extension only when it follows the last separator.
        If indexPoint > indexBackSlash Then
            Dim fileName As String = fullFileName.Substring(indexBackSlash + 1, indexPoint - indexBackSlash - 1)
            Return fileName
        End If

        Return fullFileName.Substring(indexBackSlash + 1)
    End Function

    ''' <summary>
    ''' Puts the file first, removes later duplicates, trims the list to its maximum and refreshes
    ''' the menu.
    ''' </summary>
    Private Sub AddToRecentFiles(ByVal fullFileName As String)
        'insert file into the first position of the list
        _recentFiles.Insert(0, fullFileName)

        Dim i As Integer = _recentFiles.Count - 1

        ' Each entry, from the end, is compared with all earlier ones and dropped if it repeats
        ' one. Example: [B, A, C] plus A becomes [A, B, A, C]; at i = 2 the second A matches index
        ' 0 and is removed, giving [A, B, C].
        While i >= 1
            Dim j As Integer

            For j = 0 To i - 1
                If _recentFiles(i) = _recentFiles(j) Then
                    ' Remove lowest duplicate entry
                    _recentFiles.RemoveAt(i)
                    Exit For
                End If
            Next j
            i -= 1
        End While

        LimitRecentFiles()

        UpdateMenu()
    End Sub

    ''' <summary>
    ''' Removes entries from the end down to index _MaxNoOfRecentFiles: with 7 entries and a maximum
    ''' of 5, indices 6 and 5 go; the loop does not run when the list is already within the bound.
    ''' </summary>
    Private Sub LimitRecentFiles()
        ' keep only the maximum number of files
        For i As Integer = _recentFiles.Count - 1 To _MaxNoOfRecentFiles Step -1
            _recentFiles.RemoveAt(i)
        Next i
    End Sub

    ''' <summary>
    ''' Re-reads the list and its maximum from AppGlobals and rebuilds the menu; RecentFilesMenuItem
    ''' must already be assigned.
    ''' </summary>
    Public Sub InitRecentFiles()
        _recentFiles = AppGlobals.RecentFiles
        _MaxNoOfRecentFiles = AppGlobals.FileCount
        UpdateMenu()
    End Sub

    ''' <summary>
    ''' Drops entries whose file no longer exists, walking backwards so a removal does not skip an
    ''' unchecked item.
    ''' </summary>
    Private Sub PurgeRecentFiles()
        For j As Integer = _recentFiles.Count - 1 To 0 Step -1
            If Not File.Exists(_recentFiles(j)) Then
                _recentFiles.Remove(_recentFiles(j))
            End If
        Next j
    End Sub


#End Region
End Class
End Namespace
