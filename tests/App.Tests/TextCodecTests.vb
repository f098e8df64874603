Imports Charting

Public Class TextCodecTests

    <Fact>
    Public Sub LongTemplateTextSurvivesWrapAndUnwrap()
        Dim text As String = String.Join(vbCrLf, Enumerable.Range(1, 500).Select(Function(i) "line " & i & " äöü ½"))
        Dim wrapped As String = TextCodec.Wrap(text)
        Assert.NotEqual(text, wrapped)
        Assert.Equal(text, TextCodec.Unwrap(wrapped))
    End Sub

End Class
