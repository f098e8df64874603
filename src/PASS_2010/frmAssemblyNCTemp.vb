Namespace PASS_2010
''' <summary>
''' The window of the report colours that SaveSlicesFrm fills: NumBoxes is the number of colours in a run,
''' PicBox(1 to 20) show the report colours (AppGlobals.GridSettings.ReportColors).
''' </summary>
Public Class frmAssemblyNCTemp
    Inherits System.Windows.Forms.Form

    Friend NumBoxes As New NumericUpDown With {.Minimum = 1, .Maximum = 20, .Value = 1}
    Friend PicBox(20) As PictureBox

    Public Sub New()
        For i As Integer = 1 To 20
            PicBox(i) = New PictureBox With {.Size = New Size(20, 20), .Location = New Point(5 + 25 * ((i - 1) Mod 10), 5 + 25 * ((i - 1) \ 10))}
            Me.Controls.Add(PicBox(i))
        Next
        NumBoxes.Location = New Point(260, 5)
        Me.Controls.Add(NumBoxes)
    End Sub
End Class
End Namespace
