' Shows one chart image enlarged, picked out by the slot number in PictureBox1.Tag, which also
' names its temporary files TempN.png and TempN.bmp in the input folder. Loading restores the
' window layout and the zoom checkbox, and closing clears the slot's flag, deletes both temporary
' files and stores the layout and checkbox again. Export copies or converts the bitmap. Printing
' passes the slot to the print form. The size label is recomputed on every resize and every layout
' change.
Imports Charting

Namespace PASS_2010
Public NotInheritable Class BigPicFrm

    Private Sub BigPicFrm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        ScreenLayoutHelper.PlaceFormOnScreen(Me, 1050, 800, 420, 520, "")
        ' The stored text defaults to "True" and is converted to Boolean when it is assigned to
        ' Checked.
        Me.CheckBox1.Checked = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, "%CheckBox1", CStr(True), 500)
    End Sub

    Private Sub BigPicFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        AppGlobals.FlagTable(PictureBox1.Tag) = False
        ' Both temporary formats for this slot are deleted, whichever of them exist.
        Dim tempFile As String = AppGlobals.InputPath & "\Temp" & PictureBox1.Tag & ".png"
        FileUtilities.DeleteFileIfExists(tempFile)
        tempFile = AppGlobals.InputPath & "\Temp" & PictureBox1.Tag & ".bmp"
        FileUtilities.DeleteFileIfExists(tempFile)

        ScreenLayoutHelper.SaveWindowState(Me)
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, "%CheckBox1", CheckBox1.Checked.ToString, True)
    End Sub

    Private Sub BigPicFrm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        HeightandWidth()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim n As Integer = PictureBox1.Tag
        Dim a As String = AppGlobals.InputPath & "\Temp" & n & ".bmp"

        With SaveFileDialog1
            .Title = "Export File As:"
            .InitialDirectory = AppGlobals.LastDirectory
            .Filter = "PNG(*.png)|*.png|Bitmap (*.bmp)|*.bmp"
            .FileName = "Output" & AppGlobals.DefaultOne
            ' FilterIndex counts from 1, so 1 is PNG and 2 is Bitmap, and the last choice is
            ' remembered in DefaultTwo.
            .FilterIndex = AppGlobals.DefaultTwo

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                AppGlobals.LastDirectory = FileUtilities.GetParentPath(SaveFileDialog1.FileName)
                AppGlobals.DefaultTwo = .FilterIndex
                ' The counter advances only on a confirmed save, so if DefaultOne is 1 this export
                ' proposes Output1 and the next proposes Output2.
                AppGlobals.DefaultOne = AppGlobals.DefaultOne + 1
                Select Case True
                    ' The temporary file is already a bitmap, so index 2 copies it and overwrites
                    ' any existing target, while any other index converts it to PNG.
                    Case .FilterIndex = 2
                        My.Computer.FileSystem.CopyFile(a, SaveFileDialog1.FileName, True)
                    Case Else
                        Me.SaveImage(a, SaveFileDialog1.FileName, .FilterIndex)
                End Select
            End If
        End With

    End Sub

    Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        ' PrintingFrm takes the slot number through LineCount.
        AppGlobals.LineCount = PictureBox1.Tag
        Dim result As DialogResult = My.Forms.PrintingFrm.ShowDialog()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        If Me.CheckBox1.Checked = True Then
            PictureBox1.BackgroundImageLayout = Windows.Forms.ImageLayout.Zoom
        Else
            PictureBox1.BackgroundImageLayout = Windows.Forms.ImageLayout.Stretch
        End If
        HeightandWidth()
    End Sub

    Sub HeightandWidth()
        Dim H, W As Integer
        ' A Tag of 0 or less means no slot image is loaded, so the label shows the box size.
        If PictureBox1.Tag > 0 Then
            ' Zoom keeps the image's aspect ratio, so the drawn size is fitted inside the box,
            ' while Stretch fills the whole box.
            If Me.CheckBox1.Checked = True Then
                Dim W_ratio As Double
                Dim H_ratio As Double
                ' For example, a 400x200 image gives 0.5. A 300x300 box gives 1, which is above
                ' 0.5, so H becomes 300*0.5=150 and W becomes 300.
                W_ratio = PictureBox1.BackgroundImage.Height / PictureBox1.BackgroundImage.Width
                H_ratio = PictureBox1.Height / PictureBox1.Width
                If H_ratio < W_ratio Then
                    H = PictureBox1.Height
                    ' Assigning a Double to an Integer rounds it to the nearest whole number.
                    W = PictureBox1.Height / W_ratio
                ElseIf H_ratio > W_ratio Then
                    H = PictureBox1.Width * W_ratio
                    W = PictureBox1.Width
                Else
                    H = PictureBox1.Height
                    W = PictureBox1.Width
                End If

            Else
                H = PictureBox1.Height
                W = PictureBox1.Width
            End If
        Else
            H = PictureBox1.Height
            W = PictureBox1.Width
        End If
        Me.Label1.Text = "Width: " & W & " - Height: " & H
    End Sub


    ''' <summary>Saves the picture file a under fileName as PNG, the save dialog's first choice (a bitmap is copied as is).</summary>
    Private Sub SaveImage(ByVal a As String, ByVal fileName As String, ByVal filterIndex As Integer)
        ' Read and written through streams, as libgdiplus opens a file by its own name, without Mono's mapping of a "\".
        Using stream As New IO.FileStream(a, IO.FileMode.Open, IO.FileAccess.Read), picture As Image = Image.FromStream(stream), target As New IO.FileStream(fileName, IO.FileMode.Create)
            picture.Save(target, System.Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

End Class
End Namespace
