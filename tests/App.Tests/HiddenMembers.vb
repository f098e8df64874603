' For the tests: a form's or control's private and protected members, read, set or called as its own code and
' event wiring do.
Friend Module HiddenMembers

    Friend Const HiddenMember As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Function GetHidden(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, HiddenMember).GetValue(target)
    End Function

    Sub SetHidden(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, HiddenMember).SetValue(target, value)
    End Sub

    Function CallHidden(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, HiddenMember).Invoke(target, args)
    End Function

    ' Clicks the control as the mouse does (its Click event), on a window that isn't shown.
    Sub Click(ByVal control As Windows.Forms.Control)
        GetType(Windows.Forms.Control).GetMethod("OnClick", HiddenMember).Invoke(control, {EventArgs.Empty})
    End Sub

End Module
