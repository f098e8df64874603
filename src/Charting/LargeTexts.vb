' Selects a message array for a code, following the same pattern as the other text selectors but
' adding one larger case. Codes 289, 168, 169 and the pairs 235/236 and 237/238 each build
' seven-slot arrays, with their own text in slot 1 and the shared ids in slots 4 and 6. Unmatched
' codes leave messages untouched.
Namespace Charting
Module LargeTexts
    Public Sub SelectLargeMessages(ByRef code As Integer, ByRef messages As String())
        Select Case code
            Case 288
                ' New String(20) allocates 21 slots, but only 1 through 12 are filled, so slot 0
                ' and slots 13 through 20 stay Nothing for any reader walking the whole array.
                messages = New String(20) {}
                messages(1) = StringTable5.GetResourceId(976781)
                messages(2) = StringTable5.GetResourceId(976820)
                messages(3) = StringTable5.GetResourceId(976865)
                messages(4) = StringTable5.GetResourceId(976938)
                messages(5) = StringTable5.GetResourceId(976989)
                messages(6) = StringTable5.GetResourceId(977050)
                messages(7) = StringTable5.GetResourceId(977103)
                messages(8) = StringTable5.GetResourceId(977134)
                messages(9) = StringTable5.GetResourceId(977161)
                messages(10) = StringTable5.GetResourceId(977224)
                messages(11) = StringTable5.GetResourceId(977293)
                messages(12) = StringTable5.GetResourceId(977342)
            Case 289
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(977403)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 168
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(977496)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 169
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(977601)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Codes 235 and 236 share one text; for example, 236 gets slot 1 from 977674, just as
            ' 235 does.
            Case 235, 236
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(977674)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 237, 238
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(977806)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub
End Module
End Namespace
