Namespace PASS_2010
Partial Class Means2SmFrm
    Inherits System.Windows.Forms.Form

End Class
End Namespace
