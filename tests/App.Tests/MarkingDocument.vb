Imports System.IO

' A help document for the tests: a script that leaves a mark file when the system opens it.
Friend Module MarkingDocument

    Sub Write(ByVal document As String, ByVal mark As String)
        File.WriteAllText(document, "#!/bin/sh" & vbLf & "touch '" & mark & "'" & vbLf)
        Process.Start("chmod", "+x " & document).WaitForExit()
    End Sub

    ' Waits up to five seconds for the opened document to leave its mark.
    Function WasOpened(ByVal mark As String) As Boolean
        For wait As Integer = 1 To 50
            If File.Exists(mark) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return File.Exists(mark)
    End Function

End Module
