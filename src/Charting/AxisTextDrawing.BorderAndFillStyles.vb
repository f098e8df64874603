Namespace Charting
    Partial Module AxisTextDrawing
        ''' <summary>
        ''' Passes g to the dialog picked by e and resets that dialog. If d is False, nothing
        ''' happens.
        ''' </summary>
        Public Sub ApplyBarTypeStyle(ByVal d As Boolean, ByVal e As Integer, ByVal g As Charting2.BarType)
            If Not d Then Exit Sub
            Select Case e
                Case 14
                    ' My.Forms returns the form's default instance and creates it if none exists
                    ' yet, so this works even when the dialog is not open.
                    Dim i As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    ' This is zeroed before each style is stored. Every scatter-plot branch in
                    ' this module except fill structure does the same.
                    i._borderWidth = 0
                    i._barSettings = AppHelpers.DeepClone(g)
                    ' The reset runs only after the field is set, so it runs with the new value
                    ' already in place.
                    i.GhostReset()
                    ' This drops only the local reference; the default instance in My.Forms stays
                    ' alive.
                    i = Nothing
                Case 9
                    Dim k As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    k._intField11 = 0
                    k._barType = AppHelpers.DeepClone(g)
                    k.GhostReset()
                    k = Nothing
                ' Any other e value is ignored without error.
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' This follows the same pattern as ApplyBarTypeStyle: a scatter plot for 14, a histogram
        ''' for 9, and every other e ignored.
        ''' </summary>
        Public Sub ApplyBorderBoxPlotStyle(ByVal d As Boolean, ByVal e As Integer, ByVal g As Charting2.BorderBoxPlotType)
            If Not d Then Exit Sub
            Select Case e
                Case 14
                    Dim i As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    i._borderWidth = 0
                    i._borderBoxPlot = AppHelpers.DeepClone(g)
                    i.GhostReset()
                    i = Nothing
                Case 9
                    Dim k As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    k._intField11 = 0
                    k._borderBoxPlotType = AppHelpers.DeepClone(g)
                    k.GhostReset()
                    k = Nothing
                Case Else

            End Select
        End Sub
        Public Sub ApplyBorderDotPlotStyle(ByVal d As Boolean, ByVal e As Integer, ByVal g As Charting2.BorderDotPlotType)
            If Not d Then Exit Sub
            Select Case e
                Case 14
                    Dim i As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    i._borderWidth = 0
                    i._borderDotPlot = AppHelpers.DeepClone(g)
                    i.GhostReset()
                    i = Nothing
                Case 9
                    Dim k As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    k._intField11 = 0
                    k._borderDotPlotType = AppHelpers.DeepClone(g)
                    k.GhostReset()
                    k = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' Only e = 14 is handled; for any other value this does nothing.
        ''' </summary>
        Public Sub ApplyBorderDTraceStyle(ByVal d As Boolean, ByVal e As Integer, ByVal g As Charting2.BorderDTraceType)
            If Not d Then Exit Sub
            Select Case e
                Case 14
                    Dim i As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    i._borderWidth = 0
                    i._borderDTrace = AppHelpers.DeepClone(g)
                    i.GhostReset()
                    i = Nothing
                Case Else

            End Select
        End Sub
        Public Sub ApplyBorderHistoStyle(ByVal d As Boolean, ByVal e As Integer, ByVal g As Charting2.BorderHistoType)
            If Not d Then Exit Sub
            Select Case e
                Case 14
                    Dim i As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    i._borderWidth = 0
                    i._borderHisto = AppHelpers.DeepClone(g)
                    i.GhostReset()
                    i = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' g is written unchanged as an Integer with no range check. Each dialog takes it into a
        ''' different field.
        ''' </summary>
        Public Sub ApplyFillColor(ByVal d As Boolean, ByVal e As Integer, ByVal g As Integer)
            If Not d Then Exit Sub
            Select Case e
                Case 3
                    Dim i As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
                    i._unusedWidth = g
                    i.GhostReset()
                    i = Nothing
                Case 7
                    Dim k As PASS_2010.FillColorFrm = My.Forms.FillColorFrm
                    k._fillIndex = g
                    k.GhostReset()
                    k = Nothing
                Case 1
                    Dim m As PASS_2010.BarsFrm = My.Forms.BarsFrm
                    m._defaultBorderColor = g
                    ' BarsFrm gets 1 here but 0 in ApplyFillStructure. Keep each argument paired
                    ' with the field set just before it.
                    m.GhostReset(1)
                    m = Nothing
                Case 17
                    Dim o As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
                    o._defaultColor = g
                    o.GhostReset()
                    o = Nothing
                Case 16
                    Dim q As PASS_2010.SymbolFrm = My.Forms.SymbolFrm
                    q._defaultBorderArgb = g
                    ' SymbolFrm gets 2 here but 0 in ApplyFillStructure. Keep each argument paired
                    ' with the field set just before it.
                    q.GhostReset(2)
                    q = Nothing
                Case 2
                    Dim w As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
                    w.OutColorValue = g
                    w.GhostReset()
                    w = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' Unlike the border and bar methods, no width field is zeroed before the fill is stored.
        ''' </summary>
        Public Sub ApplyFillStructure(ByVal d As Boolean, ByVal e As Integer, ByVal g As Charting2.FillStructure)
            If Not d Then Exit Sub
            Select Case e
                Case 14
                    Dim i As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    i._fillData = AppHelpers.DeepClone(g)
                    i.GhostReset()
                    i = Nothing
                Case 9
                    Dim k As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    k._fillStructure = AppHelpers.DeepClone(g)
                    k.GhostReset()
                    k = Nothing
                Case 11
                    Dim m As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
                    m._fillStyle = AppHelpers.DeepClone(g)
                    m.GhostReset()
                    m = Nothing
                Case 10
                    Dim o As PASS_2010.LineDetailFrm = My.Forms.LineDetailFrm
                    o._fill = AppHelpers.DeepClone(g)
                    o.GhostReset()
                    o = Nothing
                Case 16
                    Dim q As PASS_2010.SymbolFrm = My.Forms.SymbolFrm
                    q._fill = AppHelpers.DeepClone(g)
                    q.GhostReset(0)
                    q = Nothing
                Case 20
                    Dim s As PASS_2010.TickmarksFrm = My.Forms.TickmarksFrm
                    s._fillData = AppHelpers.DeepClone(g)
                    s.GhostReset()
                    s = Nothing
                Case 1
                    Dim u As PASS_2010.BarsFrm = My.Forms.BarsFrm
                    u._defaultFill = AppHelpers.DeepClone(g)
                    u.GhostReset(0)
                    u = Nothing
                Case 2
                    Dim w As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
                    ' BorderBoxFrm and BorderDTraceFrm take the fill through a member named
                    ' FillSnapshot or FillSettings, not an underscored field.
                    w.FillSnapshot = AppHelpers.DeepClone(g)
                    w.GhostReset()
                    w = Nothing
                Case 3
                    Dim y As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
                    y._fillSettings = AppHelpers.DeepClone(g)
                    y.GhostReset()
                    y = Nothing
                Case 4
                    Dim aa As PASS_2010.BorderDTraceFrm = My.Forms.BorderDTraceFrm
                    aa.FillSettings = AppHelpers.DeepClone(g)
                    aa.GhostReset()
                    aa = Nothing
                Case 5
                    Dim cb As PASS_2010.BorderHistoFrm = My.Forms.BorderHistoFrm
                    cb._fillSettings = AppHelpers.DeepClone(g)
                    cb.GhostReset()
                    cb = Nothing
                Case Else

            End Select
        End Sub
    End Module
End Namespace
