' The output window's part that the report writer calls to place a chart picture
' (ReportWriter.WriteImage).
Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm

    ''' <summary>
    ''' Inserts the picture file at textPosition (-1: the input position), scaled by scale, where 1
    ''' is the picture's own size.
    ''' </summary>
    Public Sub WriteNewImage(ByVal fileName As String, ByVal textPosition As Integer, ByVal scale As Double)
        Dim picture As New TXTextControl.Image
        picture.FileName = fileName
        picture.HorizontalScaling = CInt(scale * 100)
        picture.VerticalScaling = CInt(scale * 100)
        textControl1.Images.Add(picture, textPosition)
    End Sub

End Class
End Namespace
