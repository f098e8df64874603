Namespace Charting
''' <summary>
''' The licence and settings record of the program and the record of each catalogued procedure.
''' </summary>
Public Module Codes

    ''' <summary>
    ''' Licence stage set from the licence code. It is stored in PageLayout2.LicenseStage with the
    ''' ProcessStates.ViewMode2 states, so the members both enums name carry the same value and the
    ''' others stay apart. No stage is 0.
    ''' </summary>
    Public Enum Stage
        Trial = ProcessStates.ViewMode2.Trial
        Invalid = ProcessStates.ViewMode2.Invalid
        Registered = 20
        Permanent = 21
        YearEnd = 22
        MonthEnd = 23
    End Enum

    ''' <summary>
    ''' Licence, registration and program settings. Dates are OLE Automation day numbers.
    ''' </summary>
    Public Structure PageLayout2
        Public LicenseCode As Long
        Public LicenseStage As ProcessStates.ViewMode2
        Public LicenseType As ProcessStates.ViewMode2
        Public UserEdition As ProcessStates.ViewMode2
        Public IsRegistered As Boolean
        Public IsValid As Boolean
        Public IsUnLimited As Boolean
        Public IsUpdated As Boolean
        Public RequiresCheck As Boolean
        Public UserEditionExpired As Boolean
        Public Purchased As Boolean
        Public RegisteredName As String
        Public StartDate As Double
        Public ExpiryDate As Double
        Public LastRunDate As Double
        Public LastDateValidation As Double
        Public LastCheckDay As Integer
        Public DaysRemaining As Integer
        Public WarningShown As Boolean
        Public WarningMessage As String
        Public DescriptionMessage As String
        Public SerialText As String
        Public SerialNumber As String
        Public SerialFlag As Boolean
        Public SettingNumber As Integer
        Public SNConfig As String
        Public ConfigName As String
        Public ProductTitle As String
        Public Version As String
        Public DebugOption As String
        Public ExpertMode As String
        Public UnitsOption As String
        Public FileLoaded As Boolean
        Public OutputMainText As String
        Public OutputFileLabel As String
        Public ViewMode As Integer
        Public ClientName As String
        Public ReportDate As Double
    End Structure

    ''' <summary>
    ''' One catalogued procedure, numbered 1 to MaxRecords. Entered is 1 while its window is open.
    ''' </summary>
    Public Structure RegionRecord
        Public Name As String
        Public Title As String
        Public ProcName As String
        Public ProcedureName As String
        Public DocumentName As String
        Public Icon As Image
        Public ImageLarge As Image
        Public SourceImage As Image
        Public Image As Image
        Public UsesTree As Integer
        Public Entered As Integer
        Public InUse As Integer
        Public Flag As Integer
        Public RecordCount As Integer
    End Structure

End Module
End Namespace
