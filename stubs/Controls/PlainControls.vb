' Replacement of the outside custom control library "Controls": the controls that add nothing
' the program uses to the Windows Forms control they stand for.

Namespace Controls

    Public Class PanelNC
        Inherits Panel

        ' An auto-sized panel takes the size its controls need, those anchored to its right or bottom edge included, as
        ' the framework counts them; Mono leaves those out, so a docked strip of right-anchored buttons shrank to nothing.
        Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
            Dim preferred As Size = MyBase.GetPreferredSize(proposedSize)
            If Not AutoSize Then Return preferred
            For Each child As Control In Controls
                If (child.Anchor And (AnchorStyles.Left Or AnchorStyles.Top)) = (AnchorStyles.Left Or AnchorStyles.Top) Then Continue For
                If Visible AndAlso Not child.Visible Then Continue For
                preferred = New Size(Math.Max(preferred.Width, child.Right + child.Margin.Right + Padding.Right), Math.Max(preferred.Height, child.Bottom + child.Margin.Bottom + Padding.Bottom))
            Next
            Return preferred
        End Function
    End Class

    Public Class LabelNC
        Inherits Label
    End Class

    Public Class ButtonNC
        Inherits Button
    End Class

    Public Class CheckBoxNC
        Inherits CheckBox
    End Class

    Public Class PictureBoxNC
        Inherits PictureBox
    End Class

    Public Class SpinBoxNC
        Inherits NumericUpDown

        ' A press on the arrows takes the focus, as the code reads Focused to tell a user's change
        ' (Mono leaves it where it was).
        Public Overrides Sub UpButton()
            Focus()
            MyBase.UpButton()
        End Sub

        Public Overrides Sub DownButton()
            Focus()
            MyBase.DownButton()
        End Sub

        ' A typed number is taken when the focus leaves the box, as the framework's box takes it (Mono takes it only
        ' at Enter or when the form validates its active control, so a number typed before clicking another box was lost).
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ValidateEditText()
            MyBase.OnLeave(e)
        End Sub

        ' The number ends where the arrows begin (Mono lays its box under them, so a right-aligned
        ' number was hidden).
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If Controls.Count = 2 AndAlso TypeOf Controls(1) Is TextBox Then Controls(1).Width = Math.Max(0, Controls(0).Left - Controls(1).Left)
        End Sub
    End Class

    Public Class RadioButtonNC
        Inherits RadioButton

        ' An arrow key moves to the next or previous control of the radio's group, and checks a radio it reaches, as
        ' the framework does; Mono looks for the next control among the window's own controls only, so in a group that
        ' stands in a panel the arrows did nothing.
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If Parent IsNot Nothing AndAlso Array.IndexOf({Keys.Left, Keys.Up, Keys.Right, Keys.Down}, keyData) >= 0 Then
                Parent.SelectNextControl(Me, keyData = Keys.Right OrElse keyData = Keys.Down, False, False, True)
                For Each sibling As Control In Parent.Controls
                    Dim reached As RadioButton = TryCast(sibling, RadioButton)
                    If reached IsNot Nothing AndAlso reached IsNot Me AndAlso reached.Focused AndAlso reached.AutoCheck Then reached.Checked = True
                Next
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function
    End Class

    Public Class ComboBoxNC
        Inherits ComboBox
    End Class

    Public Class TextBoxNC
        Inherits TextBox
    End Class

    Public Class ListBoxNC
        Inherits ListBox
    End Class

    Public Class TabControlNC
        Inherits TabControl
    End Class

    Public Class ToolTipNC
        Inherits ToolTip
    End Class

    ' Fills its container unless the designer docks it otherwise (the forms set Dock only where it isn't Fill).
    Public Class PanelBlueBorder
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

    Public Class PanelBlueTop
        Inherits Panel
    End Class

    ' Fills its container unless the designer docks it otherwise (the forms set Dock only where it isn't Fill).
    Public Class PanelFormBack
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

    Public Class ButtonGreen
        Inherits Button
    End Class

    Public Class ButtonRed
        Inherits Button
    End Class

End Namespace
