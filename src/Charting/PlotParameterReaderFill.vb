Namespace Charting
Partial Module PlotParameterReader
    ''' <summary>
    ''' An empty field: handing it to a record reader gives that record its defaults.
    ''' </summary>
    Friend Const bi_clear As String = ""
    ''' <summary>
    ''' Field separators of the records read by the Deserialize*/Parse* readers, and the seed of a
    ''' split's unused slot 0. The writers take their separators from the hidden string table.
    ''' </summary>
    Friend Const bpv_delimit As String = "|"
    Friend Const SEP As String = "|"
    Friend Const EOR As String = ""

    ''' <summary>
    ''' Reads a fill record in SerializeFill's order: Version, BrushType, GradientType, Angle,
    ''' Center X and Y, the solid colour as ARGB, then the gradient record. Text with fewer fields
    ''' gives a solid white fill with white gradient stops.
    ''' </summary>
    Public Sub ReadFillSettings(ByRef text As String, ByRef value As ChartStructures.FillStructure)
        Dim parts() As String = New String() {EOR}
        Dim count As Integer = TextUtilities.SplitByString(text, "<Fill>", parts)
        If count < 8 Then
            value.Version = 0
            value.BrushType = PassFillStyleConstants.pSolid
            value.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
            value.Angle = 0
            value.Center.X = 50
            value.Center.Y = 50
            value.SolidColor = Color.White
            ReadGradientSettings(bi_clear, value.Gradient)
            Exit Sub
        End If
        value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(1)))
        value.BrushType = CInt(RenderHelpers.ParseDoubleOrZero(parts(2)))
        value.GradientType = CInt(RenderHelpers.ParseDoubleOrZero(parts(3)))
        value.Angle = CInt(RenderHelpers.ParseDoubleOrZero(parts(4)))
        value.Center.X = CSng(RenderHelpers.ParseDoubleOrZero(parts(5)))
        value.Center.Y = CSng(RenderHelpers.ParseDoubleOrZero(parts(6)))
        value.SolidColor = Color.FromArgb(CInt(RenderHelpers.ParseDoubleOrZero(parts(7))))
        ReadGradientSettings(parts(8), value.Gradient)
    End Sub
End Module
End Namespace
