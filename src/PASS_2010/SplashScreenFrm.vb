' Sizes the splash form on load to its centered background image plus two pixels each way.
Namespace PASS_2010
Public NotInheritable Class SplashScreenFrm

    Private Sub SplashScreenFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackgroundImageLayout = ImageLayout.Center
        Me.Height = BackgroundImage.Size.Height + 2
        Me.Width = BackgroundImage.Size.Width + 2

    End Sub
End Class
End Namespace
