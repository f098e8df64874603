' Shows the image file named by Parameters.MetaFileName in a picture box, either zoomed to fit the
' form or at actual size, following a shared size-mode setting. Load applies the saved mode and
' draws the image, and only then sets IsLoaded. IsLoaded gates the checkbox and resize handlers,
' so they do nothing during startup. Toggling the checkbox stores the new mode in the settings
' file and redraws. Parameters.MetaFileName must name a readable file before the form loads.
Imports System.Drawing
Imports Charting

Namespace PASS_2010
Public NotInheritable Class MetaDisplayFrm

    Friend IsLoaded As Boolean = False
    Friend Parameters As Charting2.SpInParmsType

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub MetafileDisplayFrm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        ScreenLayoutHelper.PlaceFormOnScreen(Me, 500, 500, 300, 300, "")
        ' Any mode other than Zoom counts as actual size, so the box is undocked and can take the
        ' image's own size.
        Select Case AppGlobals.PictureSizeModeAlt
            Case PictureBoxSizeMode.Zoom
                ActualSizeCheckBox.Checked = False
                PreviewBox.Dock = DockStyle.Fill
            Case Else
                ActualSizeCheckBox.Checked = True
                PreviewBox.Dock = DockStyle.None
        End Select
        RestoreMetafileToDisplay()
        IsLoaded = True
    End Sub
    Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    Private Sub ActualSizeCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ActualSizeCheckBox.CheckedChanged
        ' Setting Checked in Load raises this event before IsLoaded is set, so it is ignored
        ' there.
        If IsLoaded Then
            If ActualSizeCheckBox.Checked Then
                AppGlobals.PictureSizeModeAlt = PictureBoxSizeMode.Normal
                PreviewBox.Dock = DockStyle.None
            Else
                AppGlobals.PictureSizeModeAlt = PictureBoxSizeMode.Zoom
                PreviewBox.Dock = DockStyle.Fill
            End If
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(80481), CStr(AppGlobals.PictureSizeModeAlt), True)
            ResetDisplay()
        End If
    End Sub

    Private Sub RestoreMetafileToDisplay()
        PreviewBox.SizeMode = AppGlobals.PictureSizeModeAlt
        ' The bytes are held in memory so the image keeps a readable stream and no file handle stays open.
        Dim inStream As New IO.MemoryStream(IO.File.ReadAllBytes(Parameters.MetaFileName))
        Dim oldImage As Image = PreviewBox.Image
        PreviewBox.Image = Image.FromStream(inStream)
        ' The old image is disposed only after the new one is in place, so the box never holds a
        ' disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()
        PreviewBox.Size = PreviewBox.Image.Size
    End Sub
    Private Sub MetafileDisplayFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AppGlobals.SeriesCount = 0
        ScreenLayoutHelper.SaveWindowState(Me)
    End Sub

    Private Sub MetafileDisplayFrm_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If IsLoaded Then ResetDisplay()
    End Sub

    Public Sub ResetDisplay()
        If IsLoaded Then
            ' Each redraw reads the file from disk again.
            If Me.WindowState <> FormWindowState.Minimized Then RestoreMetafileToDisplay()
        End If
    End Sub

End Class
End Namespace
