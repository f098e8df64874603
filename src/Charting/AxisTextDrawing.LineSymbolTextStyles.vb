' Pushes chart style settings chosen elsewhere into one of several chart forms, then calls that
' form's GhostReset. Each Apply routine takes an apply flag, a numeric form code and a settings
' value. When the flag is False, or the code matches none of the routine's cases, nothing changes.
' A matching branch gets the form through MyServices.Forms, stores the result of
' AppHelpers.DeepClone on the settings in one of the form's fields, and calls GhostReset after the
' fields are assigned. ComputeAxisStep stands apart: it returns a random number between two
' limits, whole or fractional, drawn from MersenneRandom.
Namespace Charting
Partial Module AxisTextDrawing
    ''' <summary>
    ''' Handles codes 14, 9, 13, 2, 3, 4 and 5, the most of any routine here. Only codes 14 and 9
    ''' also set a flag field to 0 before the settings are stored; the other codes just store the
    ''' settings and reset.
    ''' </summary>
    Public Sub ApplyLineGroups(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.LineGroupsStructure)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    ' In every routine that handles them, code 14 writes to ScatterPlotFrm1 and
                    ' code 9 writes to HistogramFrm. The two forms use different field names for
                    ' the same kind of setting.
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 0
                        ._lineGroupsData = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ._intField11 = 0
                        ._lineGroupsStructure = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 13
                    With MyServices.Forms.LineFormatFrm()
                        .PreviousLineGroups = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 2
                    With MyServices.Forms.BorderBoxFrm()
                        .LineGroupSnapshot = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 3
                    With MyServices.Forms.BorderDotFrm()
                        ._lineGroupSettings = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 4
                    With MyServices.Forms.BorderDTraceFrm()
                        .LineGroups = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 5
                    With MyServices.Forms.BorderHistoFrm()
                        ._lineGroups = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Only the scatter and histogram forms take these settings. This is the one routine that sets
    ''' their flag field (_borderWidth or _intField11) to 1 rather than 0.
    ''' </summary>
    Public Sub ApplyLineAddEnds(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.LineAddEndsType)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 1
                        ._lineAddEnds = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ._intField11 = 1
                        ._lineAddEndsType = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps as ApplyTickmark and ApplyTextLine: clear the flag field to 0, store
    ''' the cloned settings, then call GhostReset.
    ''' </summary>
    Public Sub ApplyMetaType(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.MetaType)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 0
                        ._metaSettings = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ._intField11 = 0
                        ._metaType = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Code 16, for SymbolFrm, is the only case. This is the one routine that passes an argument,
    ''' 1, to GhostReset.
    ''' </summary>
    Public Sub ApplyShape(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.ShapeStructure)
        If apply Then
            Select Case formType
                Case 16
                    With MyServices.Forms.SymbolFrm()
                        ._shape = AppHelpers.DeepClone(settings)
                        .GhostReset(1)
                    End With
            End Select
        End If
    End Sub
    Public Sub ApplySymbol(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.SymbolStructure)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 0
                        ._symbolData = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ' This branch does not touch _intField11, so the field keeps whatever
                        ' value an earlier call, such as ApplyLineAddEnds, left in it.
                        ._symbolStructure = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 3

            End Select
        End If
    End Sub
    Public Sub ApplyTickmark(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.TickmarkStructure)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 0
                        ._tickmarkData = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ._intField11 = 0
                        ._tickmarkStructure = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
            End Select
        End If
    End Sub
    Public Sub ApplyTextLine(ByVal apply As Boolean, ByVal formType As Integer, ByVal settings As ChartStructures.TextLineStructure)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 0
                        ._textLineData = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ._intField11 = 0
                        ._textLineStructure = AppHelpers.DeepClone(settings)
                        .GhostReset()
                    End With
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The four integers and the scale are value types, so they are assigned directly with no
    ''' cloning. The scatter form names them _valueOffsetA to _valueOffsetD and _scaleFactor; the
    ''' histogram form names them _intField7 to _intField10 and _doubleField1, in the same order.
    ''' </summary>
    Public Sub ApplyFormatValues(ByVal apply As Boolean, ByVal formType As Integer, ByVal valueA As Integer, ByVal valueB As Integer, ByVal valueC As Integer, ByVal valueD As Integer, ByVal scale As Double)
        If apply Then
            Select Case formType
                Case 14 'Reg
                    With MyServices.Forms.ScatterPlotFrm1()
                        ._borderWidth = 0
                        ._valueOffsetA = valueA
                        ._valueOffsetB = valueB
                        ._valueOffsetC = valueC
                        ._valueOffsetD = valueD
                        ._scaleFactor = scale
                        .GhostReset()
                    End With
                Case 9 'Histo
                    With MyServices.Forms.HistogramFrm()
                        ._intField11 = 0
                        ._intField7 = valueA
                        ._intField8 = valueB
                        ._intField9 = valueC
                        ._intField10 = valueD
                        ._doubleField1 = scale
                        .GhostReset()
                    End With
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Despite its name, the function returns a random value between the two limits. Callers get an
    ''' Object holding a Double, even in the whole-number case.
    ''' </summary>
    Public Function ComputeAxisStep(ByVal lowValue As Double, ByVal highValue As Double, ByVal wholeNumbers As Boolean) As Object
        Dim result As Double
        ' Only the fractional branch uses range.
        Dim range As Double = Math.Abs(highValue - lowValue)
        If wholeNumbers Then
            ' CInt rounds each limit to the nearest integer, sending halves to the even one, so
            ' the drawn integer can fall just outside the unrounded limits.
            result = MersenneRandom.NextInt32Inclusive(CInt(lowValue), CInt(highValue))
            ' A lower limit of 2.4 rounds to 2; a draw of 2 is below 2.4, so it becomes 3.
            If result < lowValue Then result = result + 1
            ' An upper limit of 5.6 rounds to 6; a draw of 6 is above 5.6, so it becomes 5.
            If result > highValue Then result = result - 1
        Else
            ' The span is an absolute value, so the result counts up from the smaller limit.
            ' Limits 10 and 4 give values from 4 upward within a span of 6.
            result = Math.Min(lowValue, highValue) + range * MersenneRandom.NextDouble
        End If
        ' A whole-number result is still returned as a Double, for example 3.0.
        Return result
    End Function
End Module
End Namespace
