' Moves the focused selection among the side buttons with the Up and Down keys by replaying a left
' mouse-down on the neighbouring entry of Buttons. Other keys, and arrows when that button lacks
' focus, go to the base form.
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Starts True, so Up and Down are consumed while the selected side button has focus, even
        ' when nothing moves; any other focused control gets them through the base handler.
        Dim handled = True

        If keyData = Keys.Up Or keyData = Keys.Down Then
            If _orangeButton.Focused = True Then
                Select Case (keyData)
                    Case Keys.Up
                        ' IndexOf gives -1 when _orangeButton is not in Buttons, so the > 0 check
                        ' skips the move then, as it does at the first button.
                        Dim selectbutton = Array.IndexOf(Buttons, _orangeButton)
                        If selectbutton > 0 Then
                            OnButtonMouseDown(Buttons(selectbutton - 1), New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
                        End If
                    Case Keys.Down
                        Dim selectbutton = Array.IndexOf(Buttons, _orangeButton)
                        ' With index 2 and ButtonCount 5, Buttons(3) gets the mouse-down; at index
                        ' 4 Down does nothing.
                        If selectbutton < ButtonCount - 1 Then
                            OnButtonMouseDown(Buttons(selectbutton + 1), New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
                        End If
                End Select
            Else
                handled = MyBase.ProcessCmdKey(msg, keyData)
            End If
        Else
            handled = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return handled
    End Function

    Private Sub HandleValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Runs on each help-button click; text is local, so whatever ApplyLabelTemplate leaves in
        ' it is discarded.
        Dim text As String = ""
        Charting.LabelFormatter.ApplyLabelTemplate(text, 0)
    End Sub

End Class
End Namespace
