Namespace Charting
''' <summary>
''' The records behind the module's shared settings that no other structure holds: screen scaling, the colour
''' table, the report's writing position, the system version and the fitted line reused between plots; and
''' the last picture folder.
''' </summary>
Partial Module AppGlobals

    ''' <summary>
    ''' The folder a picture was last saved to, offered first the next time.
    ''' </summary>
    Public LastDirectory As String

    ''' <summary>
    ''' Screen scaling (AnalysisData), set at start from the screen's DPI against the 120 DPI reference.
    ''' </summary>
    Public Structure ScreenScaling
        Public Width As Integer
        Public Height As Integer
        Public DpiX As Single
        Public DpiY As Single
        Public ScaleFactorX As Single
        Public ScaleFactorY As Single
        Public ScalingActive As Boolean
        Public ScreenHeight As Integer
        Public DocumentHeight As Integer
    End Structure

    ''' <summary>
    ''' One slot of the colour table (ValueTable): its category, its colour family and its place in the family.
    ''' </summary>
    Public Structure ColorEntry
        Public Category As Integer
        Public Family As Integer
        Public Position As Integer
    End Structure

    ''' <summary>
    ''' The colour table's classification (LineSettings): the entries, the lists of slots per category and the
    ''' family lookup.
    ''' </summary>
    Public Structure ColorTable
        Public ColorEntries() As ColorEntry
        Public EntryCount As Integer
        Public MaxColorIndex As Integer
        Public NamedColorCount As Integer
        Public NamedColorList() As Integer
        Public PaletteSize As Integer
        Public PaletteColorList() As Integer
        Public RainbowCount As Integer
        Public RainbowColorList() As Integer
        Public ShadeCount As Integer
        Public ShadeColorList() As Integer
        Public FamilyCount As Integer
        Public FamilySize As Integer
        Public FamilyMemberCounts() As Integer
        Public FamilyLookup(,) As Integer
        Public GroupCount As Integer
        Public UsedGroupCount As Integer
    End Structure

    ''' <summary>
    ''' Where the report is being written (ProcessData): the cursor against the page limit, tabs, marks and pages.
    ''' </summary>
    Public Structure ReportPosition
        Public CursorPosition As Integer
        Public PageLimit As Integer
        Public Increment As Integer
        Public UnitFactor As Double
        Public Start As Integer
        Public TabColumn As Integer
        Public TabRow As Integer
        Public PageRow As Integer
        Public PageColumn As Integer
        Public PageNumber As Integer
        Public PageBreakFlag As Integer
        Public MarkStart As Integer
        Public MarkEnd As Integer
    End Structure

    Public Structure VersionNumber
        Public Major As Integer
        Public Minor As Integer
    End Structure

    ''' <summary>
    ''' The system's version and display name (SummaryData).
    ''' </summary>
    Public Structure SystemInfo
        Public Version As VersionNumber
        Public OsName As String
    End Structure

    ''' <summary>
    ''' A fitted line kept for the next plot (DataSettings), used while UsePrevious is set.
    ''' </summary>
    Public Structure FitLine
        Public UsePrevious As Integer
        Public Intercept As Double
        Public Slope As Double
    End Structure

End Module
End Namespace
