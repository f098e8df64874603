' Takes the values held on the options form, copies them into shared settings in
' Charting.AppGlobals and Charting.StatTransferBridge, and writes them to the main settings file.
' Everything else in the program that reads those shared fields sees the new values at once. The
' file is also written so they can be read back later. Two values are derived rather than copied:
' each limit is ten raised to its stored exponent. Once the values are stored, a changed macro
' folder or output folder prompts the user with a yes/no question, and the answer is passed on to
' the folder setup helpers. A second handler runs the label template routine when the form's Help
' button is clicked.
Imports System.Math
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Namespace PASS_2010
Partial Public Class OptionsFrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Assigns every global first and only then writes the file, so each WriteIniValue call below
    ''' reads the value just assigned. Moving a write above its assignment would persist the old
    ''' value.
    ''' </summary>
    Private Sub SaveSettings()
        Charting.AppGlobals.ColumnWidth = LogLevel
        Charting.AppGlobals.PageWidth = RetryLimit
        Charting.AppGlobals.MarginRight = TimeoutSeconds
        Charting.AppGlobals.MarginBottom = BufferSize
        Charting.AppGlobals.PageHeight = MaxConnections
        Charting.AppGlobals.WindowIndex = IdleTimeout
        Charting.AppGlobals.StatusCode = RefreshInterval
        Charting.AppGlobals.TimeStamp = ExpiryDays
        Charting.AppGlobals.FontName = CachePath
        Charting.StatTransferBridge.InitialColumnCapacity = EnableCache
        Charting.StatTransferBridge.InitialRowCapacity = ThumbnailSize
        Charting.StatTransferBridge.MinimumColumnCount = WindowWidth
        Charting.StatTransferBridge.MinimumRowCount = WindowHeight
        Charting.AppGlobals.MinIndex = DecimalDigits
        ' The ^ operator yields a Double, so the limit follows directly from the exponent. For
        ' example, MinIndex 3 gives MinValue 1000, and MinIndex -2 gives 0.01.
        Charting.AppGlobals.MinValue = 10 ^ Charting.AppGlobals.MinIndex
        Charting.AppGlobals.MaxIndex = Precision
        ' Same derivation as MinValue. MaxIndex 6 gives MaxValue 1,000,000.
        Charting.AppGlobals.MaxValue = 10 ^ Charting.AppGlobals.MaxIndex
        Charting.AppGlobals.RowHeight = ScaleFactor
        Charting.AppGlobals.ImportSettings = FontChoice
        Charting.AppGlobals.ExportFormatSettings = ColorChoice
        Charting.AppGlobals.FontStyleName = DefaultPath
        ' Runs after FontStyleName is assigned, so LineStructure is parsed from the new text
        ' rather than the previous one.
        Charting.PlotParameterReader.ParseTextLine(Charting.AppGlobals.FontStyleName, Charting.AppGlobals.LineStructure)

        ' Entries from here to the export format go under two sections, keyed by resource 67102
        ' and resource 22478. Each key name comes from the string table.
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88186), Charting.AppGlobals.ColumnWidth.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88205), Charting.AppGlobals.FontStyleName, True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88232), Charting.AppGlobals.MarginRight.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88261), Charting.AppGlobals.PageWidth.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88292), Charting.AppGlobals.MarginBottom.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88309), Charting.AppGlobals.PageHeight.ToString(), True)
        ' A value stands on one line of the settings file, so the text box's line breaks go in as tabs; LoadSettings
        ' turns them back.
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88332), (Charting.AppGlobals.FontName & "").Replace(vbTab, vbVerticalTab).Replace(vbCr, "").Replace(vbLf, vbTab), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88351), Charting.StatTransferBridge.InitialColumnCapacity.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88380), Charting.StatTransferBridge.InitialRowCapacity.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88409), Charting.StatTransferBridge.MinimumColumnCount.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(88440), Charting.StatTransferBridge.MinimumRowCount.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(22497), Charting.AppGlobals.WindowIndex.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88471), Charting.AppGlobals.StatusCode.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88496), Charting.AppGlobals.TimeStamp.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88517), Charting.AppGlobals.MinIndex.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88530), Charting.AppGlobals.MaxIndex.ToString(), True)
        ' MaxValue is written alongside its exponent. MinValue is only recomputed in memory here
        ' and is not written.
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(326748), Charting.AppGlobals.MaxValue.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88541), Charting.AppGlobals.RowHeight.ToString(), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88550), CStr(Charting.AppGlobals.ImportSettings), True)
        Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(22478), Charting.StringTable5.GetResourceId(88575), CStr(Charting.AppGlobals.ExportFormatSettings), True)

        ' Both folder prompts below share these two variables. The message text is rebuilt each
        ' time by plain assignment before more text is appended.
        Dim d As System.Windows.Forms.DialogResult
        Dim e As String
        ' UCase makes the comparison ignore letter case. For example, a stored folder of C:\Data
        ' and an entry of c:\data count as unchanged and raise no prompt. An empty entry also
        ' skips the prompt.
        If UCase(Charting.AppGlobals.ColorSettings.MacroFolder) <> UCase(BackupPath) And BackupPath <> "" Then
            e = Charting.StringTable5.GetResourceId(88606)
            e += Charting.StringTable5.GetResourceId(88703)
            e += Charting.StringTable5.GetResourceId(88833)
            ' MsgBox returns a MsgBoxResult. Its Yes value has the same number as
            ' DialogResult.Yes, so the cast keeps the answer intact for the comparison below.
            d = CType(MsgBox(e, MsgBoxStyle.YesNo, Charting.StringTable5.GetResourceId(89173)), System.Windows.Forms.DialogResult)
            ' The helper is called whether the user answers Yes or No. The answer only changes the
            ' Boolean passed in.
            Charting.ScreenLayoutHelper.EnsureDataFolder(BackupPath, d = System.Windows.Forms.DialogResult.Yes)
        End If

        ' Applies the same case-insensitive, non-empty check as the macro folder, this time
        ' comparing the output path with the export path entered on the form.
        If UCase(Charting.AppGlobals.OutputPath) <> UCase(ExportPath) And ExportPath <> "" Then
            e = Charting.StringTable5.GetResourceId(89198)
            e += Charting.StringTable5.GetResourceId(89299)
            e += Charting.StringTable5.GetResourceId(89435)
            d = CType(MsgBox(e, MsgBoxStyle.YesNo, Charting.StringTable5.GetResourceId(89749)), System.Windows.Forms.DialogResult)
            ' As with the data folder, the helper is always called once the path has changed. The
            ' second argument is True only when the user clicked Yes.
            Charting.ScreenLayoutHelper.EnsureWorkFolder(ExportPath, d = System.Windows.Forms.DialogResult.Yes)
        End If
    End Sub

    ''' <summary>
    ''' Wired to the form's HelpButtonClicked event, whose arguments are CancelEventArgs, despite
    ''' the method's name.
    ''' </summary>
    Private Sub HandleClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim hfx As String
        hfx = ""
        ' Calls the label template routine with an empty string and zero.
        Call Charting.LabelFormatter.ApplyLabelTemplate(hfx, 0)
    End Sub

End Class
End Namespace
