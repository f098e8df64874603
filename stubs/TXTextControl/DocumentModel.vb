' Replacement of the outside rich-text control: the document read out of the control as paragraphs and runs, for the file writers.
Namespace TXTextControl

    ''' <summary>A piece of a paragraph: text in one format, a picture, or a target mark.</summary>
    Friend Class DocRun
        Friend Text As String = ""
        Friend Format As TextFormat
        Friend Image As Image
        Friend Target As DocumentTarget
    End Class

    Friend Class DocParagraph
        Friend ReadOnly Runs As New List(Of DocRun)
        Friend Alignment As System.Windows.Forms.HorizontalAlignment
        Friend Tabs As TabMark
        ''' <summary>False for the last paragraph when the text does not end with a line break.</summary>
        Friend HasBreak As Boolean
        ''' <summary>The line break's format: word processors size an empty paragraph by it.</summary>
        Friend BreakFormat As TextFormat

        ''' <summary>Tab stops in twips, ascending, with their types.</summary>
        Friend Function TabStops() As List(Of KeyValuePair(Of Integer, TabType))
            Dim stops As New List(Of KeyValuePair(Of Integer, TabType))
            For i As Integer = 0 To Tabs.Positions.Length - 1
                Dim position As Integer = Tabs.Positions(i)
                If position > 0 AndAlso Not stops.Any(Function(s) s.Key = position) Then
                    Dim type As TabType = If(Tabs.Types IsNot Nothing AndAlso i < Tabs.Types.Length, Tabs.Types(i), TabType.LeftTab)
                    stops.Add(New KeyValuePair(Of Integer, TabType)(position, type))
                End If
            Next
            Return stops.OrderBy(Function(s) s.Key).ToList()
        End Function
    End Class

    Friend Module DocumentModel

        ''' <summary>Reads the control's text into paragraphs of runs, keeping its selection.</summary>
        Friend Function Read(ByVal tc As TextControl) As List(Of DocParagraph)
            Dim ed = tc.Editor
            Dim keepStart As Integer = ed.SelectionStart, keepLength As Integer = ed.SelectionLength, backward As Boolean = ed.Backward
            tc.Reading = True
            Dim text As String = ed.Text
            Dim targets = tc.DocumentTargets.Items.OrderBy(Function(t) t.Position).ToList()
            Dim images = tc.Images.Items.ToDictionary(Function(i) i.Position)
            ' Read once for all paragraphs: a selection moved to each one re-reads the whole text in Mono's box.
            Dim aligns = tc.ReadAligns(text)
            Dim result As New List(Of DocParagraph)
            Dim para As DocParagraph = Nothing
            Dim run As DocRun = Nothing
            Dim ti As Integer = 0
            ' Texts of the runs are gathered in builders: adding character by character to a string took time growing with the square of a long paragraph.
            Dim texts As New Dictionary(Of DocRun, Text.StringBuilder)
            For i As Integer = 0 To text.Length
                If para Is Nothing Then
                    para = New DocParagraph With {.Tabs = tc.TabsAt(i, text), .Alignment = aligns(result.Count)}
                    result.Add(para)
                    run = Nothing
                End If
                Do While ti < targets.Count AndAlso targets(ti).Position <= i
                    para.Runs.Add(New DocRun With {.Target = targets(ti)})
                    ti += 1
                    run = Nothing
                Loop
                If i = text.Length Then Exit For
                Dim ch As Char = text(i)
                If ch = vbLf Then
                    para.HasBreak = True
                    para.BreakFormat = tc.FormatAt(i)
                    para = Nothing
                ElseIf ch = TextControl.ImageChar AndAlso images.ContainsKey(i) Then
                    para.Runs.Add(New DocRun With {.Image = images(i), .Format = tc.FormatAt(i)})
                    run = Nothing
                Else
                    Dim f As TextFormat = tc.FormatAt(i)
                    If run Is Nothing OrElse Not run.Format.SameAs(f) Then
                        run = New DocRun With {.Format = f}
                        para.Runs.Add(run)
                        texts(run) = New Text.StringBuilder()
                    End If
                    texts(run).Append(ch)
                End If
            Next
            For Each kv In texts : kv.Key.Text = kv.Value.ToString() : Next
            If para IsNot Nothing AndAlso para.Runs.Count = 0 AndAlso result.Count > 1 Then result.Remove(para)
            ed.Select(keepStart, keepLength)
            ed.Backward = backward
            tc.Reading = False
            Return result
        End Function

    End Module

End Namespace
