Namespace Charting
Partial Module RenderHelpers
    ''' <summary>
    ''' A fill that paints the gradient: gradient brush, linear along angle 0, centred.
    ''' </summary>
    Public Function ToFillStructure(ByVal gradient As ChartStructures.GradientStructure) As ChartStructures.FillStructure
        Dim fill As ChartStructures.FillStructure
        fill.BrushType = PassFillStyleConstants.pGradient
        fill.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        fill.Center = New PointF(50, 50)
        fill.Gradient = gradient
        Return fill
    End Function
End Module
End Namespace
