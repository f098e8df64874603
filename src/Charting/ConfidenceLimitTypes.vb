Namespace Charting
''' <summary>
''' Option sets of the design records in DesignTypes. No routine reads or sets them yet, so each
''' holds only its starting value.
''' </summary>
Module ConfidenceLimitTypes

    Enum DesignOption
        None = 0
    End Enum

    Enum PeriodPlan
        None = 0
    End Enum

    Enum TestMethod
        None = 0
    End Enum

    Enum RoundingMode
        None = 0
    End Enum

    Enum Sequence
        None = 0
    End Enum

    Enum PowerCurve
        None = 0
    End Enum

End Module
End Namespace
