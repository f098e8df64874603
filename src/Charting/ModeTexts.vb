' Sets messages for codes 292 to 294. Codes 292 and 294 share one slot-1 text, 293 has its own,
' and any other code leaves messages unchanged.
Namespace Charting
Module ModeTexts
    Public Sub SelectModeMessages(ByRef code As Integer, ByRef messages As String())
        Select Case code
            Case 292, 294
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976171)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 293
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976252)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub
End Module
End Namespace
