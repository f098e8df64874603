Namespace Charting
''' <summary>
''' Stand-in for the program's hidden-string table. The texts are not in the source, so each id is returned as its
''' digits: every screen shows which text is missing, and code that converts a text keeps running.
''' </summary>
Friend Module StringTable5

    Public Function GetResourceId(ByVal id As Integer) As String
        Return CStr(id)
    End Function

End Module

''' <summary>The same hidden-string table under its other name: it hands each id on to StringTable5.</summary>
Friend Module ResourceStrings

    Public Function GetString(ByVal id As Integer) As String
        Return StringTable5.GetResourceId(id)
    End Function

    Public Function Translate1(ByVal id As Object) As String
        Return CStr(id)
    End Function

End Module
End Namespace
