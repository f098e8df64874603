Namespace PASS_2010
''' <summary>The form whose graphics give the device for metafile pictures of a plot.</summary>
Public Class FigForm
    Inherits System.Windows.Forms.Form
End Class
End Namespace
