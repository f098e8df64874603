Namespace Charting
''' <summary>
''' Help topics: the forms' Help buttons name a topic, and it opens through ShellHelper.OpenPath as the other help
''' routes do (index 0 opens the document the topic names; a procedure's index opens that procedure's document).
''' </summary>
Friend Module LabelFormatter

    Public Sub ApplyLabelTemplate(ByVal topic As String, ByVal index As Integer)
        ShellHelper.OpenPath(index, topic)
    End Sub

    Public Sub ApplyIndexedLabel(ByVal procId As Integer, ByVal index As Integer)
        ShellHelper.OpenPath(procId, "")
    End Sub

End Module
End Namespace
