' Starts the program, shuts it down, and loads or saves serial settings, all through the shared
' AppGlobals state. RunStartup fills AppGlobals step by step: screen scaling, registry options and
' data folders, then culture formats and tables, then the licence check, the splash screen and the
' plot tables. UpdateConfig(0) loads the serial values from the layout settings file before
' CheckLicense runs. CloseAllWindows asks every output form to save before it closes any window,
' then closes the forms and saves folder settings.
Namespace Charting
Partial Module LicenseChecker
    Public Sub RunStartup()

        AppGlobals.PageLayoutSettings.ProductTitle = StringTable5.GetResourceId(324394)
        ' Width and Height must hold 120 before the scale factors are worked out, because both
        ' divide by them.
        AppGlobals.AnalysisData.Width = 120
        AppGlobals.AnalysisData.Height = 120
        Using gPanel As System.Drawing.Graphics = My.Forms.PanelFrm.CreateGraphics()
            ' The Using block disposes the panel's Graphics once both DPI values have been copied.
            AppGlobals.AnalysisData.DpiX = gPanel.DpiX
            AppGlobals.AnalysisData.DpiY = gPanel.DpiY
        End Using
        ' On a 96 DPI screen this gives 1.03 * 96 / 120 = 0.824, and at 144 DPI it gives 1.236.
        AppGlobals.AnalysisData.ScaleFactorX = 1.03 * AppGlobals.AnalysisData.DpiX / AppGlobals.AnalysisData.Width
        AppGlobals.AnalysisData.ScaleFactorY = 1.03 * AppGlobals.AnalysisData.DpiY / AppGlobals.AnalysisData.Height
        ' The scaling flag is set when either axis differs from the 120 reference, so it stays off
        ' only on a 120 x 120 DPI screen.
        If AppGlobals.AnalysisData.DpiX <> AppGlobals.AnalysisData.Width Or AppGlobals.AnalysisData.DpiY <> AppGlobals.AnalysisData.Height Then AppGlobals.AnalysisData.ScalingActive = True

        AppGlobals.ModeSwitch = AppGlobals.SwitchState.On

        AppGlobals.LastMessage = My.Application.Info.AssemblyName
        AppGlobals.SelectedRow = 7

        Dim sDirectoryPath, sFolder As String

        Dim sTemp As String = StringTable5.GetResourceId(313597) & AppGlobals.LastMessage

        AppGlobals.SelectedName = StringTable5.GetResourceId(324427) & sTemp

        ScreenLayoutHelper.DetectWindowsVersion()

        AppGlobals.PageLayoutSettings.DebugOption = RegistryHelpers.GetRegistryValue(3, StringTable5.GetResourceId(324444), StringTable5.GetResourceId(324459), StringTable5.GetResourceId(314320))

        AppGlobals.PageLayoutSettings.ExpertMode = RegistryHelpers.GetRegistryValue(3, StringTable5.GetResourceId(324444), StringTable5.GetResourceId(324488), StringTable5.GetResourceId(314320))

        AppGlobals.PageLayoutSettings.UnitsOption = RegistryHelpers.GetRegistryValue(3, StringTable5.GetResourceId(324444), StringTable5.GetResourceId(324505), StringTable5.GetResourceId(314320))

        sFolder = ScreenLayoutHelper.GetSpecialFolderPath(35)
        ' If the special folder lookup returns nothing, the registry value is tried next. If that
        ' is also empty, a message is shown but startup still goes on with an empty folder.
        If sFolder = "" Then
            sFolder = RegistryHelpers.GetRegistryValue(4, "", StringTable5.GetResourceId(324528), "")
            If sFolder = "" Then
                MsgBox(StringTable5.GetResourceId(312587))
            End If
        End If

        TextUtilities.TrimTrailingSeparator(sFolder)

        AppGlobals.StatusText = sFolder & StringTable5.GetResourceId(324557)

        ' Only the folder part of StatusText is created here. The two resource pieces added
        ' afterwards are appended once the directory exists.
        If Not FileUtilities.DirectoryExists(AppGlobals.StatusText) Then
            Dim tDirInfo As IO.DirectoryInfo
            tDirInfo = IO.Directory.CreateDirectory(AppGlobals.StatusText)
        End If
        AppGlobals.StatusText = AppGlobals.StatusText & StringTable5.GetResourceId(324588)

        AppGlobals.StatusText = AppGlobals.StatusText & StringTable5.GetResourceId(324603)

        Initialize()

        sDirectoryPath = My.Application.Info.DirectoryPath

        TextUtilities.TrimTrailingSeparator(sDirectoryPath)

        AppGlobals.CodePrefix = sDirectoryPath

        AppGlobals.ReportTitle = AppGlobals.CodePrefix & StringTable5.GetResourceId(324612)

        AppGlobals.ReportSubtitle = AppGlobals.CodePrefix & StringTable5.GetResourceId(324649)

        ScreenLayoutHelper.EnsureWorkFolder("", False)
        ScreenLayoutHelper.InitializeAppFolders()
        ScreenLayoutHelper.EnsureDataFolder("", False)
        FlagInitializer.InitializeDefaults()
        ScreenLayoutHelper.ResizeAllImages()
        FlagInitializer.InitializeFlags()

        ' The current culture's number format, date format and list separator are read once here
        ' and kept in SpreadDefaults.
        SpreadDefaults.DefaultNumberFormat = System.Globalization.CultureInfo.CurrentCulture.NumberFormat

        AppGlobals.DisplayText = SpreadDefaults.DefaultNumberFormat.NumberDecimalSeparator

        SpreadDefaults.DefaultDateFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat

        SpreadDefaults.DefaultText = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        ' Command() returns the command-line arguments as one string, which is stored as
        ' SelectedKey.
        AppGlobals.SelectedKey = Command()

        InitializeTables()

        ResourceTableLoader.LoadResourceTables()

        ' UpdateConfig(0) runs after the resource tables are loaded and before CheckLicense, so
        ' the serial values read from the settings file are in place when the licence is checked.
        UpdateConfig(0)

        CheckLicense()

        ' The registration dialog is modal and is shown before the splash screen, so an
        ' unregistered user deals with it first.
        If Not AppGlobals.PageLayoutSettings.IsRegistered Then
            AppHelpers.SetCenterScreenStart(My.Forms.RegistrationFrm)
            My.Forms.RegistrationFrm.ShowDialogAndDispose()
        End If

        AppHelpers.SetCenterScreenStart(My.Forms.SplashScreenFrm)

        My.Forms.SplashScreenFrm.Show()

        ' DoEvents lets the splash screen paint before the long table set-up below begins.
        Application.DoEvents()

        PlotHelpers.InitializeSymbolTables()

        PlotParameterReader.InitializeFills()

        PlotParameterReader.InitializeGradients()

        PlotParameterReader.ApplyDefaultStyles()

        PlotParameterReader.BuildCharacterMap()

        PlotParameterReader.DrawLegend()

        PlotParameterReader.InitializeMarkers()

        PlotParameterReader.PopulateSymbolTables()

        LoadSettings()
        Application.DoEvents()

        MacroRunner.InitializeCounters()

        AppGlobals.IndexE(0) = 0

        ReportWriter.InitializeOutputFrames()
        Application.DoEvents()
    End Sub

    Public Sub CloseAllWindows()

        ' Every save prompt runs before any window is hidden, so Cancel on any form ends shutdown
        ' with all windows still open, those answered No before it with their changes unsaved.
        Dim answeredNo As New List(Of PASS_2010.OutputFrm)
        Dim answer As DialogResult = AppGlobals.OutputForm.PromptForSave()
        If answer = DialogResult.Cancel Then Exit Sub
        If answer = DialogResult.No Then answeredNo.Add(AppGlobals.OutputForm)

        Dim I, J, K As Integer

        For I = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(I) Is Nothing Then
                answer = AppGlobals.OutputForms(I).PromptForSave()
                ' On Cancel, each form answered No earlier is marked DocumentDirty again, and
                ' shutdown stops with every window left open.
                If answer = DialogResult.Cancel Then answeredNo.ForEach(Sub(form) form._fileHandler.DocumentDirty = True) : Exit Sub
                If answer = DialogResult.No Then answeredNo.Add(AppGlobals.OutputForms(I))
            End If
        Next I

        ' IsActive is set only after every save prompt has passed without Cancel.
        AppGlobals.IsActive = True

        My.Forms.PASSFrm.Hide()
        AppGlobals.OutputForm.Hide()
        AppGlobals.ActiveOutputForm.Hide()

        AppGlobals.OutputForm.Close()
        AppGlobals.ActiveOutputForm.Close()

        ' The loop visits slots 1 to FileIndex, skipping empty ones, just as the prompt loop does.
        For J = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(J) Is Nothing Then
                AppGlobals.OutputForms(J).Close()
            End If
        Next J

        ' Each region record whose Entered equals 1 has its panel form hidden and closed, except
        ' indices 72, 75, 137, 138, 144 and 305, which are left as they are.
        For K = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(K).Entered = 1 Then
                Select Case K
                    Case 72, 137, 138, 144, 305, 75
                    Case Else
                        AppGlobals.PanelForms(K).Hide()
                        AppGlobals.PanelForms(K).Close()
                End Select
            End If
        Next K

        ' Each of these forms is closed only if it is open.
        If My.Forms.Means2SmFrm.IsOpen Then
            My.Forms.Means2SmFrm.Close()
        End If

        If My.Forms.ChiSquareFrm.IsOpen Then
            My.Forms.ChiSquareFrm.Close()
        End If

        If My.Forms.ProbCalcFrm.IsOpen Then
            My.Forms.ProbCalcFrm.Close()
        End If

        If My.Forms.OddsRatioFrm.IsOpen Then
            My.Forms.OddsRatioFrm.Close()
        End If

        If My.Forms.SigmaFrm.IsOpen Then
            My.Forms.SigmaFrm.Close()
        End If

        If My.Forms.SurviveFrm.IsOpen Then
            My.Forms.SurviveFrm.Close()
        End If

        ScreenLayoutHelper.CleanupOnStartup()

        ' Folder settings are saved before PASSFrm, the main form, is closed last.
        ScreenLayoutHelper.SaveFolderSettings()

        My.Forms.PASSFrm.Close()

    End Sub

    ''' <summary>
    ''' A mode of 0 reads the settings and 1 writes the serial text. Any other value does nothing.
    ''' </summary>
    Public Sub UpdateConfig(ByRef mode As Integer)
        Dim sValue As String

        Select Case mode
            Case 0
                ' Val turns a non-numeric setting into 0, so SettingNumber never fails to parse.
                AppGlobals.PageLayoutSettings.SettingNumber = CInt(Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(290210), StringTable5.GetResourceId(324658), StringTable5.GetResourceId(1949), 500)))
                AppGlobals.PageLayoutSettings.SerialText = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(324697), StringTable5.GetResourceId(324658), StringTable5.GetResourceId(1949), 500)
                AppGlobals.PageLayoutSettings.SerialNumber = ScreenLayoutHelper.ParseNumericString(AppGlobals.PageLayoutSettings.SerialText)
                ' Unlike Val, CInt throws on text that is not numeric. SerialFlag is True only
                ' when the value converts to exactly 1.
                AppGlobals.PageLayoutSettings.SerialFlag = CInt(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(324697), StringTable5.GetResourceId(324706), StringTable5.GetResourceId(1949), 500)) = 1
            Case 1
                sValue = Trim(AppGlobals.PageLayoutSettings.SerialText)
                ' The serial text is trimmed before it is checked. Blank text is saved as the same
                ' default resource string that the reads in mode 0 fall back to.
                If Len(sValue) > 0 Then
                    ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(324697), StringTable5.GetResourceId(324658), sValue, True)
                Else
                    ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(324697), StringTable5.GetResourceId(324658), StringTable5.GetResourceId(1949), True)
                End If
        End Select
    End Sub
End Module
End Namespace
