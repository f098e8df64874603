' For the tests: the modal windows (messages, questions) that a routine shows while it runs.
Friend Module ModalForms

    ' Runs the routine while a timer closes, every 200 ms, each modal window it shows (as the close
    ' box does), or clicks its button captioned answer where it has one (answers split by "|" go to the windows in
    ' turn, the last to the rest); returns how many were closed, and adds the messages' texts to texts and the windows
    ' themselves to closedWindows where they are given.
    Function CountClosedWhile(ByVal routine As Action, Optional ByVal texts As List(Of String) = Nothing, Optional ByVal answer As String = Nothing, Optional ByVal closedWindows As List(Of Windows.Forms.Form) = Nothing) As Integer
        Dim closed As Integer = 0
        Dim answers() As String = If(answer, "").Split("|"c)
        Using closer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each modal In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                            Dim caption As String = If(answer Is Nothing, Nothing, answers(Math.Min(closed, answers.Length - 1)))
                                            closed += 1
                                            If texts IsNot Nothing Then texts.Add(CStr(GetHidden(modal, "msgbox_text")))
                                            If closedWindows IsNot Nothing Then closedWindows.Add(modal)
                                            Dim button = modal.Controls.OfType(Of Windows.Forms.Button)().FirstOrDefault(Function(b) caption IsNot Nothing AndAlso b.Text.Replace("&", "") = caption)
                                            If button Is Nothing Then modal.Close() Else button.PerformClick()
                                        Next
                                    End Sub
            closer.Start()
            routine()
        End Using
        Return closed
    End Function

    ' Every control inside the parent, at any depth.
    Function Descendants(ByVal parent As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        Return parent.Controls.Cast(Of Windows.Forms.Control).SelectMany(Function(child) {child}.Concat(Descendants(child)))
    End Function

End Module
