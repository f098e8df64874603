Namespace PASS_2010
Partial NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button01 As Controls.ButtonNC
    Friend WithEvents Button02 As Controls.ButtonNC
    Friend WithEvents Button03 As Controls.ButtonNC
    Friend WithEvents Button04 As Controls.ButtonNC
    Friend WithEvents Button05 As Controls.ButtonNC
    Friend WithEvents Button06 As Controls.ButtonNC
    Friend WithEvents Button07 As Controls.ButtonNC
    Friend WithEvents Button08 As Controls.ButtonNC
    Friend WithEvents Button09 As Controls.ButtonNC
    Friend WithEvents Button10 As Controls.ButtonNC
    Friend WithEvents Button11 As Controls.ButtonNC
    Friend WithEvents Button12 As Controls.ButtonNC
    Friend WithEvents Button13 As Controls.ButtonNC
    Friend WithEvents Button14 As Controls.ButtonNC
    Friend WithEvents Button15 As Controls.ButtonNC
    Friend WithEvents Button16 As Controls.ButtonNC
    Friend WithEvents Button17 As Controls.ButtonNC
    Friend WithEvents Button18 As Controls.ButtonNC
    Friend WithEvents Button19 As Controls.ButtonNC
    Friend WithEvents Button20 As Controls.ButtonNC
    Friend WithEvents Button21 As Controls.ButtonNC
    Friend WithEvents Button22 As Controls.ButtonNC
    Friend WithEvents Button23 As Controls.ButtonNC
    Friend WithEvents Button24 As Controls.ButtonNC
    Friend WithEvents Button25 As Controls.ButtonNC
    Friend WithEvents Button26 As Controls.ButtonNC
    Friend WithEvents Button27 As Controls.ButtonNC
    Friend WithEvents Button28 As Controls.ButtonNC
    Friend WithEvents Button29 As Controls.ButtonNC
    Friend WithEvents Button30 As Controls.ButtonNC
    Friend WithEvents Button31 As Controls.ButtonNC
    Friend WithEvents Button32 As Controls.ButtonNC
    Friend WithEvents Button33 As Controls.ButtonNC
    Friend WithEvents Button34 As Controls.ButtonNC
    Friend WithEvents Button35 As Controls.ButtonNC
    Friend WithEvents Button36 As Controls.ButtonNC
    Friend WithEvents Button37 As Controls.ButtonNC
    Friend WithEvents Button38 As Controls.ButtonNC
    Friend WithEvents Button39 As Controls.ButtonNC
    Friend WithEvents Button40 As Controls.ButtonNC
    Friend WithEvents Button41 As Controls.ButtonNC
    Friend WithEvents Button42 As Controls.ButtonNC
    Friend WithEvents PictureBox01 As Controls.PictureBoxNC
    Friend WithEvents PictureBox02 As Controls.PictureBoxNC
    Friend WithEvents Label01 As Controls.LabelNC
    Friend WithEvents Label02 As Controls.LabelNC
End Class
End Namespace
