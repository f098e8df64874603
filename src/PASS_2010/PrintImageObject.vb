Imports Charting

Namespace PASS_2010
''' <summary>
''' Prints the picture of slot AppGlobals.LineCount (the Temp&lt;slot&gt;.bmp that BigPicFrm shows) on the printer
''' chosen in the print dialog, fitted to the page margins. The dialog's answer is the form's DialogResult.
''' </summary>
Public Class PrintImageObject
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Using document As New System.Drawing.Printing.PrintDocument, dialog As New PrintDialog
            dialog.Document = document
            Me.DialogResult = dialog.ShowDialog()
            If Me.DialogResult = DialogResult.OK Then
                AddHandler document.PrintPage, AddressOf OnPrintPage
                document.Print()
            End If
        End Using
    End Sub

    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Using picture As Image = Image.FromFile(AppGlobals.InputPath & "\Temp" & AppGlobals.LineCount & ".bmp")
            Dim scale As Single = Math.Min(e.MarginBounds.Width / picture.Width, e.MarginBounds.Height / picture.Height)
            e.Graphics.DrawImage(picture, e.MarginBounds.Left, e.MarginBounds.Top, picture.Width * scale, picture.Height * scale)
        End Using
    End Sub
End Class
End Namespace
