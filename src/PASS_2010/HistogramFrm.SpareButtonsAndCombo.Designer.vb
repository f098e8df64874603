Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button6 As Controls.ButtonNC
    Friend WithEvents Button7 As Controls.ButtonNC
    Friend WithEvents Button8 As Controls.ButtonNC
    Friend WithEvents Button9 As Controls.ButtonNC
    Friend WithEvents ComboBox9 As Controls.ComboBoxNC
End Class
End Namespace
