' Copies the passed code into a local; messages and code stay unchanged.
Namespace Charting
Module SeverityProbe
    Public Sub InspectSeverityCode(ByRef code As Integer, ByRef messages As String())
        Dim value As Integer = code
    End Sub
End Module
End Namespace
