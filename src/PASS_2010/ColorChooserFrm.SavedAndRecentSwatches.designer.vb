Namespace PASS_2010
Partial Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents basicColor85 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor84 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor83 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor82 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor81 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor80 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor79 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor78 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor77 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor76 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor75 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor74 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor73 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor72 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor71 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor70 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor69 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor68 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor67 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor66 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor65 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor8 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor7 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor6 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor5 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor4 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor3 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor2 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor1 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor16 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor15 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor14 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor13 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor12 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor11 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor10 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor9 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor20 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor19 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor18 As Global.Controls.PictureBoxNC
    Friend WithEvents savedColor17 As Global.Controls.PictureBoxNC
    Friend WithEvents recentColor20 As Global.Controls.PictureBoxNC
    Friend WithEvents recentColor19 As Global.Controls.PictureBoxNC
    Friend WithEvents recentColor18 As Global.Controls.PictureBoxNC
    Friend WithEvents recentColor17 As Global.Controls.PictureBoxNC
End Class
End Namespace
