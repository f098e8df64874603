' Tracks the license stage against an expiry date using a run date that can only move forward.
' Initialize calls SaveToday when FileExists returns 0 for AppGlobals.StatusText, then loads the
' last run date from the layout settings file, raises it to today if today is later, and writes it
' back. RunDailyStep compares the later of today and that stored date with ExpiryDate, moving a
' trial, evaluation or subscription stage to its expired stage. All state is shared through
' AppGlobals.PageLayoutSettings.
Namespace Charting
Partial Module LicenseChecker
    Public Sub RunDailyStep()
        ' Taking the maximum means setting the clock back cannot undo expiry: with today 45000,
        ' LastRunDate 45010 and ExpiryDate 45005, ld_Today is 45010 and the stage expires.
        Dim ld_Today As Double = SpecialFunctions.Maximum(Today.ToOADate, AppGlobals.PageLayoutSettings.LastRunDate)
        Select Case AppGlobals.PageLayoutSettings.LicenseStage
            Case ProcessStates.ViewMode2.Trial
                ' Trial clears WarningShown on every call, expired or not, while Evaluation and
                ' Subscription clear it only when they expire; any other stage is left unchanged.
                AppGlobals.PageLayoutSettings.WarningShown = False
                If ld_Today > AppGlobals.PageLayoutSettings.ExpiryDate Then AppGlobals.PageLayoutSettings.LicenseStage = ProcessStates.ViewMode2.TrialExpired
            Case ProcessStates.ViewMode2.Evaluation
                If ld_Today > AppGlobals.PageLayoutSettings.ExpiryDate Then
                    AppGlobals.PageLayoutSettings.WarningShown = False
                    AppGlobals.PageLayoutSettings.LicenseStage = ProcessStates.ViewMode2.EvaluationExpired
                End If
            Case ProcessStates.ViewMode2.Subscription
                If ld_Today > AppGlobals.PageLayoutSettings.ExpiryDate Then
                    AppGlobals.PageLayoutSettings.WarningShown = False
                    AppGlobals.PageLayoutSettings.LicenseStage = ProcessStates.ViewMode2.SubscriptionExpired
                End If
        End Select
    End Sub

    Public Sub Initialize()
        Dim li_Index As Integer

        li_Index = FileUtilities.FileExists(AppGlobals.StatusText)
        If li_Index = 0 Then
            Call SaveToday()
        End If
        Dim ld_Months As Double

        AppGlobals.PageLayoutSettings.LastRunDate = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(290210), StringTable5.GetResourceId(326109), StringTable5.GetResourceId(1949), 500))
        ld_Months = Today.ToOADate
        ' Keeps the stored date from going backwards: if the file holds a date later than today,
        ' that later date is kept and rewritten.
        If ld_Months < AppGlobals.PageLayoutSettings.LastRunDate Then
            ld_Months = AppGlobals.PageLayoutSettings.LastRunDate
        End If
        AppGlobals.PageLayoutSettings.LastRunDate = ld_Months
        Dim ls_Temp As String = Trim(ld_Months)
        Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(290210), StringTable5.GetResourceId(326109), ls_Temp, True)
    End Sub

    Public Sub SaveToday()
        Dim li_Today As Integer
        Dim ls_Temp As String

        'It is a new project
        li_Today = Today.ToOADate
        ls_Temp = Trim(Str(li_Today))
        Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(324697), StringTable5.GetResourceId(324658), StringTable5.GetResourceId(1949), True)
        Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(290210), StringTable5.GetResourceId(324658), ls_Temp, True)
    End Sub
End Module
End Namespace
