' Builds the warning and description texts for the current license type and stores them on
' AppGlobals.PageLayoutSettings. For a license of type Day or one flagged RequiresCheck, the first
' check also writes the trial state to the layout settings file. CheckLicense fills month-end
' data, picks the message pair by LicenseType, then decides whether StoreTrialState must run.
' StoreTrialState sets IsUpdated, so the loop repeats the message selection once more and then
' exits. Messages are built from StringTable5 resource strings, with the expiry date or a day
' count placed between them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Namespace Charting
Partial Module LicenseChecker
	Public Sub CheckLicense()
        ' The loop runs at most twice: a first pass that calls StoreTrialState sets IsUpdated to
        ' True, so the second pass rebuilds the messages and leaves through the GoTo.
        Do
            PopulateMonthEnds()

            Select Case AppGlobals.PageLayoutSettings.LicenseType
                Case ProcessStates.ViewMode2.Day  ' Dia
                    AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(324713)
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(324742)
                Case ProcessStates.ViewMode2.None  'Ninguno
                    AppGlobals.PageLayoutSettings.WarningMessage = ""
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(324767)
                Case ProcessStates.ViewMode2.Over30Days  'Mayor a 30 dias
                    ' Dates are OLE Automation day numbers, so the warning appears only in the
                    ' last 31 days: with ExpiryDate 45000, any day after 44969 shows it, and
                    ' earlier days leave WarningMessage empty.
                    If Today.ToOADate > CDbl(AppGlobals.PageLayoutSettings.ExpiryDate - 31.0#) Then
                        AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(324832) & System.DateTime.FromOADate(AppGlobals.PageLayoutSettings.ExpiryDate).ToShortDateString & StringTable5.GetResourceId(55617)
                    Else
                        AppGlobals.PageLayoutSettings.WarningMessage = ""
                    End If
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(324873) & System.DateTime.FromOADate(AppGlobals.PageLayoutSettings.ExpiryDate).ToShortDateString & StringTable5.GetResourceId(55617)
                Case ProcessStates.ViewMode2.CdAndCb  'CD y CB
                    AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(324940)
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(325035)
                Case ProcessStates.ViewMode2.Both  'Ambos
                    ' Uses the same 31-day window as above, but outside it a fixed resource
                    ' message is shown instead of an empty one.
                    If Today.ToOADate > CDbl(AppGlobals.PageLayoutSettings.ExpiryDate - 31.0#) Then
                        AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(325126) & System.DateTime.FromOADate(AppGlobals.PageLayoutSettings.ExpiryDate).ToShortDateString & StringTable5.GetResourceId(55617)
                    Else
                        AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(325215)
                    End If
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(325278) & System.DateTime.FromOADate(AppGlobals.PageLayoutSettings.ExpiryDate).ToShortDateString & StringTable5.GetResourceId(55617)
                Case ProcessStates.ViewMode2.Reviewed  'Revisado
                    AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(325363)
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(325474)
                Case ProcessStates.ViewMode2.MillionAndHalf  'Millon y medio
                    ' Counts both ends inclusively: StartDate 100 and ExpiryDate 129 give 30. CInt
                    ' rounds any fractional remainder.
                    AppGlobals.PageLayoutSettings.DaysRemaining = CInt(AppGlobals.PageLayoutSettings.ExpiryDate - AppGlobals.PageLayoutSettings.StartDate + 1)
                    AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(325581) & CStr(AppGlobals.PageLayoutSettings.DaysRemaining) & StringTable5.GetResourceId(325656)
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(325701) & CStr(AppGlobals.PageLayoutSettings.DaysRemaining) & StringTable5.GetResourceId(325656)
                Case ProcessStates.ViewMode2.AdvancedMarket  'Mercado Avanzado
                    AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(325772)
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(325855)
                Case Else
                    AppGlobals.PageLayoutSettings.WarningMessage = StringTable5.GetResourceId(325934)
                    AppGlobals.PageLayoutSettings.DescriptionMessage = StringTable5.GetResourceId(326015)
            End Select

            ' State is written only for licenses flagged RequiresCheck or of type Day; every other
            ' license exits after the first pass.
            If AppGlobals.PageLayoutSettings.RequiresCheck Or AppGlobals.PageLayoutSettings.LicenseType = ProcessStates.ViewMode2.Day Then
                If AppGlobals.PageLayoutSettings.IsUpdated = False Then
                    StoreTrialState()
                Else
                    GoTo MESSAGE
                End If
            Else
                GoTo MESSAGE
            End If
        Loop
MESSAGE:
    End Sub

    Public Sub StoreTrialState()
        Dim Dia As String

        ' Today has no time part, so its OA date is a whole number, and this string converts back
        ' with CInt below.
        Dia = VB.Trim(CStr(Today.ToOADate))
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(324697), StringTable5.GetResourceId(324706), StringTable5.GetResourceId(20285), True)
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Layout, StringTable5.GetResourceId(290210), StringTable5.GetResourceId(324658), Dia, True)
        ' Setting this flag is what lets CheckLicense leave its loop on the next pass.
        AppGlobals.PageLayoutSettings.IsUpdated = True  'Marca de actualizada
        ' LastCheckDay holds the same day number that was just written to the file, so memory and
        ' file agree.
        AppGlobals.PageLayoutSettings.LastCheckDay = CInt(Dia)
    End Sub

End Module
End Namespace
