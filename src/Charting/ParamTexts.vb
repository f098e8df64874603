' Codes 295 and 296 both get a seven-slot array with slots 1, 4 and 6 filled; any other code
' leaves messages unchanged.
Namespace Charting
Module ParamTexts
    Public Sub SelectParamMessages(ByRef code As Integer, ByRef messages As String())
        Select Case code
            Case 295, 296
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(976319)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub
End Module
End Namespace
