' Chooses messages for codes 40, 41, 42 and 199, each time replacing the caller's array with a
' seven-slot one; unmatched codes leave it as passed.
Namespace Charting
Module ProgressTexts
    Public Sub SelectProgressMessages(ByRef code As Integer, ByRef messages As String())
        Select Case code
            Case 40
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976426)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 41
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976533)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 42
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(148066)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 199
                ' Unlike the other cases, 199 uses its own ids for slots 4 and 6 and also fills
                ' slots 2 and 3, so only slots 0 and 5 stay empty.
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976620)
                messages(2) = StringTable5.GetResourceId(976665)
                messages(3) = StringTable5.GetResourceId(976682)
                messages(4) = StringTable5.GetResourceId(976701)
                messages(6) = StringTable5.GetResourceId(976746)
        End Select
    End Sub
End Module
End Namespace
