Namespace Charting
''' <summary>
''' Records of the heat-map legend plot (LegendPlotter.DrawLegendPlot) and of one simulated sample
''' summary in the normality-test simulation (TestPlanner.RunSimulation).
''' </summary>
Module HeatMapPlotTypes

    ''' <summary>
    ''' Colour steps of the heat map: NumSteps colours with their brushes and pens, the legend tick
    ''' values X0, X(…), X100 between LMin and LMax, and the offsets XPop/YPop of the points. Type 0
    ''' places points in data units, any other type on the page.
    ''' </summary>
    Structure HeatMapPlotType
        Dim Type As Integer
        Dim NumSteps As Integer
        Dim Colors() As Integer
        Dim Brush() As Charting2.BrushType
        Dim Pen() As Charting2.PenType
        Dim NumLegendTicks As Integer
        Dim LegendFont As Integer
        Dim LegendRef As Charting2.RefStructure
        Dim LMin As Double
        Dim LMax As Double
        Dim X0 As Double
        Dim X() As Double
        Dim X100 As Double
        Dim XPop As Double
        Dim YPop As Double
    End Structure

    Structure HeatMapPoint
        Dim X As Double
        Dim Y As Double
        Dim Group As Integer
    End Structure

    ''' <summary>
    ''' Summary of one simulated sample with its normality statistics (dispersion, Anderson-Darling,
    ''' Shapiro-Wilk, Kolmogorov-Smirnov).
    ''' </summary>
    Structure SimResult
        Dim NumRows As Integer
        Dim NumMissing As Integer
        Dim Count As Double
        Dim Sum As Double
        Dim Mean As Double
        Dim Median As Double
        Dim Range As Double
        Dim NumUnique As Integer
        Dim Variance As Double
        Dim StdDev As Double
        Dim DispersionStat As Double
        Dim ADStat As Double
        Dim ADProb As Double
        Dim SWStat As Double
        Dim SWProb As Double
        Dim KSStat As Double
    End Structure

End Module
End Namespace
