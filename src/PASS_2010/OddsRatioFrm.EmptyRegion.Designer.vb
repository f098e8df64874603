Namespace PASS_2010
Partial Class OddsRatioFrm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
