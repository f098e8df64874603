Namespace Charting
''' <summary>
''' Types of the main window's procedure catalogue and the licence states.
''' </summary>
Public Module ProcessStates

    ''' <summary>
    ''' Licence states, licence kinds and editions. The unset value 0 is Unregistered, so a state
    ''' that nothing has set never counts as valid or active. Codes.Stage shares the values of
    ''' the members it has in common with this enum (Trial, Invalid), because both are stored in
    ''' PageLayout2.LicenseStage.
    ''' </summary>
    Public Enum ViewMode2
        Unregistered = 0
        Trial = 1
        TrialExpired = 2
        Evaluation = 3
        EvaluationExpired = 4
        Subscription = 5
        SubscriptionExpired = 6
        Expired = 7
        Invalid = 8
        Valid = 9
        Active = 10
        Day = 11
        None = 12
        Over30Days = 13
        CdAndCb = 14
        Both = 15
        Reviewed = 16
        MillionAndHalf = 17
        AdvancedMarket = 18
        ENTERPRISE = 19
    End Enum

    ''' <summary>
    ''' One node of the procedure tree: its caption, tag, procedure and table-of-contents ids, and
    ''' the catalogue record numbers it lists (from index 1, sorted by name).
    ''' </summary>
    Public Structure CategoryRecord
        Public Caption As String
        Public TagValue As Integer
        Public ProcId As Integer
        Public TocId As Integer
        Public ShortPrompts() As Integer
    End Structure

    ''' <summary>
    ''' The search terms of one catalogue record, from index 1.
    ''' </summary>
    Public Structure PageRow
        Public ClassificationArray() As String
    End Structure

End Module
End Namespace
