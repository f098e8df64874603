Namespace PASS_2010
' The placement that the written designer code of the chart editors and tool forms shares.
Friend Module ControlPlacement
    ' Names the control, gives buttons, boxes and labels their name as a placeholder text, and puts it in place.
    Friend Sub PlaceControl(ByVal ctl As Control, ByVal name As String, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        ctl.Name = name
        If TypeOf ctl Is ButtonBase OrElse TypeOf ctl Is Label Then ctl.Text = name
        ctl.Location = New System.Drawing.Point(x, y)
        ctl.Size = New System.Drawing.Size(width, height)
        parent.Controls.Add(ctl)
    End Sub
End Module
End Namespace
