Imports Charting

' For the tests: a class whose each test has its own temporary folder, deleted after it, with the Main and window
' settings files (AppGlobals.SourceName, TargetName) in it, where dialogs keep their lists and windows their place;
' the settings files named before are named again after the test.
Public MustInherit Class WithOwnFolder
    Implements IDisposable

    Protected ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private ReadOnly settingsBefore() As String = {AppGlobals.SourceName, AppGlobals.TargetName}

    Public Sub New()
        AppGlobals.SourceName = IO.Path.Combine(folder, "settings.ini")
        AppGlobals.TargetName = AppGlobals.SourceName
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppGlobals.SourceName = settingsBefore(0)
        AppGlobals.TargetName = settingsBefore(1)
        IO.Directory.Delete(folder, True)
    End Sub

End Class

' For the tests: program state that the windows read and nothing in the program sets, and a procedure window opened
' as the program opens it.
Friend Module ProgramState

    ' Tool tips and help texts are looked up in KeyList and UnitList by hidden texts; the program fills those tables
    ' nowhere, so empty ones stand in.
    Sub EmptyHelpTables()
        If AppGlobals.KeyList Is Nothing Then ReDim AppGlobals.KeyList(999999)
        If AppGlobals.UnitList Is Nothing Then ReDim AppGlobals.UnitList(999999)
    End Sub

    ' Runs the test with procedure window 5 open as PanelModule.OpenSelectedForm opens it (the window is made before its
    ' set-up stops at the hidden field table), then disposes it and puts the procedure records back. Windows other tests
    ' left open count towards the limit of six open procedures, so none counts while it runs.
    Sub InProcedureWindow5(ByVal test As Action)
        LicenseChecker.InitializeTables()
        If AppGlobals.PanelForms Is Nothing OrElse UBound(AppGlobals.PanelForms) < AppGlobals.MaxRecords Then ReDim Preserve AppGlobals.PanelForms(AppGlobals.MaxRecords)
        Dim records() As Codes.RegionRecord = CType(AppGlobals.RegionRecords.Clone(), Codes.RegionRecord())
        For k As Integer = 0 To UBound(records)
            AppGlobals.RegionRecords(k).Entered = 0
        Next
        Try
            Try
                PanelModule.OpenSelectedForm(5)
            Catch ex As Exception
            End Try
            test()
        Finally
            records.CopyTo(AppGlobals.RegionRecords, 0)
            If AppGlobals.PanelForms(5) IsNot Nothing Then AppGlobals.PanelForms(5).Dispose()
        End Try
    End Sub

End Module
