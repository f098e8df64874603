' Only code 291 replaces messages, with a seven-slot array filling slots 1, 4 and 6; other codes
' leave it unchanged.
Namespace Charting
Module StatusTexts
    Public Sub SelectStatusMessages(ByRef code As Integer, ByRef messages As String())
        Select Case code
            Case 291
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976064)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub
End Module
End Namespace
