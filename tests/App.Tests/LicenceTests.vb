Imports Charting

Public Class LicenceTests
    Implements IDisposable

    ' Each test's settings folder, deleted after it with the licence settings file named in it; the files named before
    ' are named again after the test.
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "licence-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly layoutFileBefore As String = AppGlobals.StatusText
    Private ReadOnly settingsBefore() As String = {AppGlobals.SourceName, AppGlobals.TargetName}

    Public Sub Dispose() Implements IDisposable.Dispose
        AppGlobals.StatusText = layoutFileBefore
        AppGlobals.SourceName = settingsBefore(0)
        AppGlobals.TargetName = settingsBefore(1)
        IO.Directory.Delete(folder, True)
    End Sub

    ' A fresh, empty settings folder with the licence (Layout) settings file path in it, and a
    ' licence state that nothing has set, as at the first start.
    Private Function FreshLayoutFile() As String
        IO.Directory.CreateDirectory(folder)
        AppGlobals.PageLayoutSettings = New Codes.PageLayout2
        AppGlobals.SelectedRow = 7
        AppGlobals.StatusText = IO.Path.Combine(folder, "layout.ini")
        Return AppGlobals.StatusText
    End Function

    Private Shared Function Layout(ByVal section As Integer, ByVal key As Integer) As String
        Return ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(section), StringTable5.GetResourceId(key), "")
    End Function

    <Fact>
    Public Sub FirstStartFromEmptySettingsFolderIsUnregistered()
        Dim file As String = FreshLayoutFile()
        Dim today As String = CStr(CInt(Date.Today.ToOADate))

        ' The start's licence steps, in RunStartup's order.
        LicenseChecker.Initialize()
        LicenseChecker.UpdateConfig(0)
        LicenseChecker.CheckLicense()

        With AppGlobals.PageLayoutSettings
            Assert.False(.IsRegistered)
            Assert.False(.IsValid)
            Assert.Equal(ProcessStates.ViewMode2.Invalid, .LicenseStage)
            Assert.Equal(StringTable5.GetResourceId(1949), .SerialText)
        End With
        ' The Layout file holds the default serial, the first-run day and the last run day.
        Assert.True(IO.File.Exists(file))
        Assert.Equal(StringTable5.GetResourceId(1949), Layout(324697, 324658))
        Assert.Equal(today, Layout(290210, 324658))
        Assert.Equal(today, Layout(290210, 326109))

        ' In that state a calculation chosen from a procedure window's Run menu is refused: the
        ' licence message, then the registration dialog, each closed here by a timer that runs in
        ' their modal loops. The window is the one the second opening shows, whose Load joins the
        ' Run menu before it stops (its error messages closed).
        AppGlobals.ActiveOutputForm = New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
        AppGlobals.ActiveOutputForm.ProcNotRunning = True
        Dim dialogs As New List(Of Windows.Forms.Form)
        InProcedureWindow5(Sub()
                               ModalForms.CountClosedWhile(Sub() PanelModule.OpenSelectedForm(5))
                               Dim panel As PASS_2010.PanelFrm = AppGlobals.PanelForms(5)
                               Using closer As New Windows.Forms.Timer With {.Interval = 300}
                                   AddHandler closer.Tick, Sub()
                                                               For Each open As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                                                   If open.Modal AndAlso Not dialogs.Contains(open) Then dialogs.Add(open) : open.Close()
                                                               Next
                                                           End Sub
                                   Dim foreColor As Drawing.Color = panel.GreenButton.ForeColor
                                   closer.Start()
                                   ' The messages the opening left run first, as the window's message loop runs them
                                   ' before a click; left queued, Mono's licence message is gone before the first tick.
                                   Windows.Forms.Application.DoEvents()
                                   panel.PrintMenuItem.PerformClick()
                                   Assert.Equal(foreColor, panel.GreenButton.ForeColor)
                               End Using
                           End Sub)
        Assert.True(AppGlobals.ActiveOutputForm.ProcNotRunning)
        Assert.Equal(2, dialogs.Count)
        Assert.Equal(AppGlobals.LastMessage & StringTable5.GetResourceId(136677), dialogs(0).Text)
        Assert.IsType(Of PASS_2010.RegistrationFrm)(dialogs(1))
    End Sub

    <Fact>
    Public Sub AnEnteredSerialIsStoredAndReadBackButRegistersNothing()
        FreshLayoutFile()
        LicenseChecker.Initialize()
        AppGlobals.PageLayoutSettings.SerialText = " 1234-5678 "

        ' As the registration dialog does on close, then as the next start reads it.
        LicenseChecker.UpdateConfig(1)
        AppGlobals.PageLayoutSettings = New Codes.PageLayout2
        LicenseChecker.UpdateConfig(0)
        LicenseChecker.CheckLicense()

        Assert.Equal("1234-5678", AppGlobals.PageLayoutSettings.SerialText)
        Assert.Equal("12345678", AppGlobals.PageLayoutSettings.SerialNumber)
        Assert.False(AppGlobals.PageLayoutSettings.IsRegistered)
        Assert.Equal(ProcessStates.ViewMode2.Invalid, AppGlobals.PageLayoutSettings.LicenseStage)
    End Sub

    ' Closing the registration dialog puts the configuration name into the title of each open
    ' procedure window and of the main window (MyServices.Forms.MainFrm), after the program's name.
    <Fact>
    Public Sub ClosingTheRegistrationDialogRetitlesTheMainAndOpenProcedureWindows()
        FreshLayoutFile()
        AppGlobals.SourceName = IO.Path.Combine(folder, "settings.ini")
        AppGlobals.TargetName = AppGlobals.SourceName
        InProcedureWindow5(Sub()
                               AppGlobals.RegionRecords(5).ProcName = "Means"
                               AppGlobals.PageLayoutSettings.ConfigName = "Site"
                               Using registration As New PASS_2010.RegistrationFrm
                                   registration.Show()
                                   registration.Close()
                               End Using
                               Assert.Equal("Means Site", AppGlobals.PanelForms(5).Text)
                               Assert.Equal(Trim(AppGlobals.LastMessage & " Site"), MyServices.Forms.GetPassForm().Text)
                           End Sub)
    End Sub

    ' The registration dialog's Load gives the serial number's caption a two-line text, which reaches over the serial
    ' number box beside it: the box's middle is the box's.
    <Fact>
    Public Sub SerialNumberBoxIsNotUnderItsCaption()
        FreshLayoutFile()
        Using registration As New PASS_2010.RegistrationFrm
            registration.Show()
            Dim box As Windows.Forms.Control = registration.SerialNumberTextBox
            Assert.Same(box, box.Parent.GetChildAtPoint(New Drawing.Point(box.Left + box.Width \ 2, box.Top + box.Height \ 2)))
        End Using
    End Sub

    <Fact>
    Public Sub WindingTheClockBackDoesNotReopenAnExpiredTrial()
        FreshLayoutFile()
        Dim later As Double = Date.Today.AddDays(30).ToOADate
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(290210), StringTable5.GetResourceId(326109), CStr(later), True)

        LicenseChecker.Initialize()
        Assert.Equal(later, AppGlobals.PageLayoutSettings.LastRunDate)
        Assert.Equal(CStr(later), Layout(290210, 326109))

        ' A trial that ends before the stored last run day has expired, though today is earlier.
        AppGlobals.PageLayoutSettings.LicenseStage = ProcessStates.ViewMode2.Trial
        AppGlobals.PageLayoutSettings.ExpiryDate = Date.Today.AddDays(10).ToOADate
        LicenseChecker.RunDailyStep()
        Assert.Equal(ProcessStates.ViewMode2.TrialExpired, AppGlobals.PageLayoutSettings.LicenseStage)
    End Sub

End Class
