' Copies one chart style value into the dialog form chosen by dialogIndex, then calls that form's
' GhostReset. Each Sub returns at once when enabled is False; otherwise it gets the form's default
' instance through My.Forms, assigns the value to a field or property, calls GhostReset and clears
' its local reference. Style structures are stored as whatever AppHelpers.DeepClone returns for
' them, and plain integers are stored as they come. The same index picks the same form in every
' Sub here: 14 is ScatterPlotFrm1, 9 HistogramFrm, 1 BarsFrm, 2 BorderBoxFrm, 3 BorderDotFrm and
' 16 SymbolFrm.
Namespace Charting
    Partial Module AxisTextDrawing
        ''' <summary>
        ''' Passes style to the dialog picked by dialogIndex and resets that dialog. If enabled is False, nothing
        ''' happens.
        ''' </summary>
        Public Sub ApplyBarTypeStyle(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal style As Charting2.BarType)
            ' Returning here comes before any My.Forms access, so a disabled call never creates or
            ' touches a form instance.
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 14
                    ' My.Forms hands back the project's default instance and creates one if none
                    ' exists yet, so the value reaches the same form object that other code gets
                    ' through My.Forms.ScatterPlotFrm1.
                    Dim dialog As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    ' Each style Sub here zeroes a width-like field before storing the style:
                    ' _borderWidth on the scatter form and _intField11 on the histogram form.
                    ' ApplyFillColor and ApplyFillStructure do not.
                    dialog._borderWidth = 0
                    ' Example: ApplyBarTypeStyle(True, 14, s) sets _borderWidth to 0, stores
                    ' DeepClone(s) in _barSettings and then calls GhostReset().
                    dialog._barSettings = AppHelpers.DeepClone(style)
                    ' The value is assigned before GhostReset, so the reset runs with the new
                    ' style already in place. Swapping the two lines would make the reset see the
                    ' old value.
                    dialog.GhostReset()
                    ' Clearing the local variable only drops this reference. The default form
                    ' instance stays alive and is not closed or disposed.
                    dialog = Nothing
                Case 9
                    Dim dialog As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    dialog._intField11 = 0
                    ' On the histogram form the bar style goes to _barType, while the scatter form
                    ' keeps it in _barSettings.
                    dialog._barType = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                ' Any other dialogIndex value is ignored without error.
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' This follows the same pattern as ApplyBarTypeStyle: a scatter plot for 14, a histogram
        ''' for 9, and every other dialogIndex ignored.
        ''' </summary>
        Public Sub ApplyBorderBoxPlotStyle(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal style As Charting2.BorderBoxPlotType)
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 14
                    Dim dialog As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    dialog._borderWidth = 0
                    ' Each style type has its own target field on each form: box plot styles go to
                    ' _borderBoxPlot here and to _borderBoxPlotType on the histogram form.
                    dialog._borderBoxPlot = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 9
                    Dim dialog As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    dialog._intField11 = 0
                    dialog._borderBoxPlotType = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' Routes the same way as ApplyBorderBoxPlotStyle. Index 14 goes to the scatter form's
        ''' _borderDotPlot, 9 goes to the histogram form's _borderDotPlotType, and any other index
        ''' does nothing.
        ''' </summary>
        Public Sub ApplyBorderDotPlotStyle(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal style As Charting2.BorderDotPlotType)
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 14
                    Dim dialog As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    dialog._borderWidth = 0
                    dialog._borderDotPlot = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 9
                    Dim dialog As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    dialog._intField11 = 0
                    dialog._borderDotPlotType = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' Only dialogIndex = 14 is handled; for any other value this does nothing.
        ''' </summary>
        Public Sub ApplyBorderDTraceStyle(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal style As Charting2.BorderDTraceType)
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 14
                    Dim dialog As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    dialog._borderWidth = 0
                    ' DTrace styles have a target field only on the scatter form, which is why
                    ' index 9 is not listed.
                    dialog._borderDTrace = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' Like ApplyBorderDTraceStyle, only index 14 is routed, here into _borderHisto; any other
        ''' index, including 9, does nothing.
        ''' </summary>
        Public Sub ApplyBorderHistoStyle(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal style As Charting2.BorderHistoType)
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 14
                    Dim dialog As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    dialog._borderWidth = 0
                    dialog._borderHisto = AppHelpers.DeepClone(style)
                    dialog.GhostReset()
                    dialog = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' color is written unchanged as an Integer with no range check. Each dialog takes it into a
        ''' different field.
        ''' </summary>
        Public Sub ApplyFillColor(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal color As Integer)
            ' Example: ApplyFillColor(True, 16, c) stores c in SymbolFrm._defaultBorderArgb and
            ' calls GhostReset(2). ApplyFillColor(True, 14, c) falls to Case Else and changes
            ' nothing.
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 3
                    Dim dialog As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
                    dialog._unusedWidth = color
                    dialog.GhostReset()
                    dialog = Nothing
                Case 7
                    Dim dialog As PASS_2010.FillColorFrm = My.Forms.FillColorFrm
                    dialog._fillIndex = color
                    dialog.GhostReset()
                    dialog = Nothing
                Case 1
                    Dim dialog As PASS_2010.BarsFrm = My.Forms.BarsFrm
                    dialog._defaultBorderColor = color
                    ' BarsFrm and SymbolFrm take an argument to GhostReset, and the argument
                    ' depends on the caller. The color path passes 1 for bars and 2 for symbols,
                    ' while ApplyFillStructure passes 0 to both forms.
                    dialog.GhostReset(1)
                    dialog = Nothing
                Case 17
                    Dim dialog As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
                    dialog._defaultColor = color
                    dialog.GhostReset()
                    dialog = Nothing
                Case 16
                    Dim dialog As PASS_2010.SymbolFrm = My.Forms.SymbolFrm
                    dialog._defaultBorderArgb = color
                    dialog.GhostReset(2)
                    dialog = Nothing
                Case 2
                    Dim dialog As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
                    ' OutColorValue is a property rather than a field, so its setter runs before
                    ' GhostReset.
                    dialog.OutColorValue = color
                    dialog.GhostReset()
                    dialog = Nothing
                Case Else

            End Select
        End Sub
        ''' <summary>
        ''' This Sub covers eleven indices, the widest routing in the file: 14, 9, 11, 10, 16, 20,
        ''' 1, 2, 3, 4 and 5. No width field is zeroed on any of these paths.
        ''' </summary>
        Public Sub ApplyFillStructure(ByVal enabled As Boolean, ByVal dialogIndex As Integer, ByVal fill As Charting2.FillStructure)
            If Not enabled Then Exit Sub
            Select Case dialogIndex
                Case 14
                    Dim dialog As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
                    dialog._fillData = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 9
                    Dim dialog As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
                    dialog._fillStructure = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 11
                    Dim dialog As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
                    dialog._fillStyle = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 10
                    Dim dialog As PASS_2010.LineDetailFrm = My.Forms.LineDetailFrm
                    dialog._fill = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 16
                    Dim dialog As PASS_2010.SymbolFrm = My.Forms.SymbolFrm
                    dialog._fill = AppHelpers.DeepClone(fill)
                    ' The fill path passes 0 here, where ApplyFillColor passes 2 for the same
                    ' form.
                    dialog.GhostReset(0)
                    dialog = Nothing
                Case 20
                    Dim dialog As PASS_2010.TickmarksFrm = My.Forms.TickmarksFrm
                    dialog._fillData = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 1
                    Dim dialog As PASS_2010.BarsFrm = My.Forms.BarsFrm
                    dialog._defaultFill = AppHelpers.DeepClone(fill)
                    dialog.GhostReset(0)
                    dialog = Nothing
                Case 2
                    Dim dialog As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
                    ' FillSnapshot and FillSettings on the border box and DTrace forms are
                    ' properties, while the other forms take the fill into fields.
                    dialog.FillSnapshot = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 3
                    Dim dialog As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
                    dialog._fillSettings = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 4
                    Dim dialog As PASS_2010.BorderDTraceFrm = My.Forms.BorderDTraceFrm
                    dialog.FillSettings = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                Case 5
                    Dim dialog As PASS_2010.BorderHistoFrm = My.Forms.BorderHistoFrm
                    dialog._fillSettings = AppHelpers.DeepClone(fill)
                    dialog.GhostReset()
                    dialog = Nothing
                ' Any index not listed above is ignored without error, just as in the other Subs.
                Case Else

            End Select
        End Sub
    End Module
End Namespace
