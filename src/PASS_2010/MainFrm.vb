Namespace PASS_2010
''' <summary>
''' The window of the saved colours that SaveColorFrm reads and writes: SelectedPB holds the colour to save,
''' PicBox(1 to 20) show the saved colours (AppGlobals.GridSettings.ColorsSaved).
''' </summary>
Public Class MainFrm
    Inherits System.Windows.Forms.Form

    Friend SelectedPB As New PictureBox
    Friend PicBox(20) As PictureBox

    Public Sub New()
        For i As Integer = 1 To 20
            PicBox(i) = New PictureBox With {.Size = New Size(20, 20), .Location = New Point(5 + 25 * ((i - 1) Mod 10), 5 + 25 * ((i - 1) \ 10))}
            Me.Controls.Add(PicBox(i))
        Next
        SelectedPB.Size = New Size(45, 45)
        SelectedPB.Location = New Point(260, 5)
        Me.Controls.Add(SelectedPB)
    End Sub
End Class
End Namespace
