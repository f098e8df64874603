Namespace PASS_2010
''' <summary>The data view that the plot forms close as they close.</summary>
Public Class DataViewFrm
    Inherits System.Windows.Forms.Form
End Class
End Namespace
