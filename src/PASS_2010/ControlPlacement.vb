Namespace PASS_2010
' What the written designer code of the forms shares: placing a control, and making menu items.
Friend Module ControlPlacement
    ' Names the control, gives buttons, boxes and labels their name as a placeholder text, and puts it in place.
    Friend Sub PlaceControl(ByVal ctl As Control, ByVal name As String, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        ctl.Name = name
        If TypeOf ctl Is ButtonBase OrElse TypeOf ctl Is Label Then ctl.Text = name
        ctl.Location = New System.Drawing.Point(x, y)
        ctl.Size = New System.Drawing.Size(width, height)
        parent.Controls.Add(ctl)
    End Sub

    ''' <summary>A menu item named as its field; the name stands as its text until the program sets
    ''' one.</summary>
    Friend Function NewMenuItem(ByVal name As String) As ToolStripMenuItem
        Return New ToolStripMenuItem(name) With {.Name = name}
    End Function
End Module
End Namespace
