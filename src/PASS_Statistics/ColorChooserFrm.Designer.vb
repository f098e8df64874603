Namespace PASS_Statistics
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents basicColor25 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor24 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor23 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor22 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor21 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor20 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor19 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor18 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor17 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor64 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor63 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor62 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor61 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor60 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor59 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor58 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor57 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor56 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor55 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor54 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor53 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor52 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor51 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor50 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor49 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor48 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor47 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor46 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor45 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor44 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor43 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor42 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor41 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor40 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor39 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor38 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor37 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor36 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor35 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor34 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor33 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor88 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor87 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor86 As Global.Controls.PictureBoxNC
    Friend WithEvents basicColor85 As Global.Controls.PictureBoxNC
End Class
End Namespace
