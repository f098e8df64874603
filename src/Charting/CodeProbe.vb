' Reads code into a local only; neither ByRef argument is changed.
Namespace Charting
Module CodeProbe
    Public Sub InspectCode(ByRef code As Integer, ByRef messages As String())
        Dim value As Integer = code
    End Sub
End Module
End Namespace
