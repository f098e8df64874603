Option Strict Off
Option Explicit On
Namespace Charting
Partial Module HistogramLayout

    Public Sub ReadLineFill(ByRef text As String, ByRef lineFill As LineFillType)
        Dim parts() As String
        Dim count, index As Integer
        parts = New String() {StringTable5.GetResourceId(2779)}
        count = TextUtilities.SplitByString(text, StringTable5.GetResourceId(322408), parts)
        ' A text with 13 or fewer fields is not read at all, and the whole structure falls back to
        ' defaults.
        If count <= 13 Then
            SetLineFillDefaults(lineFill)
            Exit Sub
        End If
        ' parts(0) is skipped, because index is raised before each read, so the first field read
        ' is parts(1). The field order below is the saved layout, so changing it breaks existing
        ' text.
        index = 0
        index = index + 1
        ' CInt rounds to the nearest integer, with halves going to the even one, and throws
        ' OverflowException outside the Integer range. Version is stored but does not change which
        ' fields are read.
        lineFill.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        lineFill.ActiveFill = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        lineFill.ActiveLine = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        PlotParameterReader.ReadFillSettings(parts(index), lineFill.Fill)
        index = index + 1
        lineFill.FillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        PlotParameterReader.ParseLineGroups(parts(index), lineFill.Line)
        index = index + 1
        PlotParameterReader.ParseLineAddEnds(parts(index), lineFill.LineAddEnds)
        index = index + 1
        lineFill.NumCalcs = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        lineFill.iOption1 = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        lineFill.iOption2 = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        lineFill.iOption3 = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        lineFill.xOption1 = RenderHelpers.ParseDoubleOrZero(parts(index))
        index = index + 1
        lineFill.xOption2 = RenderHelpers.ParseDoubleOrZero(parts(index))
        index = index + 1
        lineFill.xOption3 = RenderHelpers.ParseDoubleOrZero(parts(index))
    End Sub

    Public Sub ReadHistogram(ByRef text As String, ByRef histogram As HistogramType)
        Dim parts() As String
        Dim i, count, index As Integer
        parts = New String() {StringTable5.GetResourceId(2779)}
        count = TextUtilities.SplitByString(text, StringTable5.GetResourceId(322010), parts)
        ' The short-text check only guarantees 11 fields. The counted blocks further down are
        ' checked on their own against UBound(parts).
        If count <= 10 Then
            ApplyHistogramDefaults(1, histogram)
            Exit Sub
        End If
        ' The field order below is the saved layout: lines and order entries have variable counts,
        ' so every later field's position depends on NumLines and NumOrder.
        index = 0
        index = index + 1
        histogram.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        histogram.GroupType = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        histogram.NumItems = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        histogram.NumLines = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        histogram.NumOrder = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        histogram.NumSyms = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        histogram.NumSymRefs = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        index = index + 1
        PlotParameterReader.DeserializeAxisParameters(parts(index), histogram.AxisTop)
        index = index + 1
        PlotParameterReader.DeserializeAxisParameters(parts(index), histogram.AxisBottom)
        index = index + 1
        PlotParameterReader.DeserializeAxisParameters(parts(index), histogram.AxisLeft)
        index = index + 1
        PlotParameterReader.DeserializeAxisParameters(parts(index), histogram.AxisRight)
        index = index + 1
        PlotParameterReader.LoadBorderBoxPlot(parts(index), histogram.BorderBoxHort)
        index = index + 1
        PlotParameterReader.LoadBorderDotPlot(parts(index), histogram.BorderDotHort)
        ' BorderOrderHort always gets two entries, indices 0 and 1, and takes the next two fields.
        ReDim histogram.BorderOrderHort(1)
        For i = 0 To 1
            index = index + 1
            histogram.BorderOrderHort(i) = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        Next i
        index = index + 1
        ReadLineFill(parts(index), histogram.DTraceLine)
        index = index + 1
        ReadLineFill(parts(index), histogram.FreqPoly)
        index = index + 1
        ParseHistoParms(parts(index), histogram.HP)
        ' NumLines fields must still remain after index; for example, with UBound 40 and index 20,
        ' NumLines can be at most 20. A value of -1 gives an empty Line array and reads nothing.
        If histogram.NumLines < -1 OrElse histogram.NumLines > UBound(parts) - index Then
            ' A bad count resets the whole histogram to defaults, so fields already read above are
            ' thrown away.
            ApplyHistogramDefaults(1, histogram)
            Exit Sub
        End If
        ' Line is used from index 1 up, so element 0 is allocated but never read into. With
        ' NumLines 0 the loop does not run.
        ReDim histogram.Line(histogram.NumLines)
        For i = 1 To histogram.NumLines
            index = index + 1
            PlotParameterReader.DeserializeActiveLine(parts(index), histogram.Line(i))
        Next i
        index = index + 1
        PlotParameterReader.ParseLineText(parts(index), histogram.Line1Hort)
        index = index + 1
        PlotParameterReader.ParseLineText(parts(index), histogram.Line1Vert)
        index = index + 1
        PlotParameterReader.ParseLineText(parts(index), histogram.Line2Hort)
        index = index + 1
        PlotParameterReader.ParseLineText(parts(index), histogram.Line2Vert)
        index = index + 1
        PlotParameterReader.ReadTitles(parts(index), histogram.Labs)
        index = index + 1
        LoadLegendConfig(parts(index), histogram.Legend)
        index = index + 1
        ReadLineFill(parts(index), histogram.MeanLineHort)
        index = index + 1
        PlotParameterReader.ReadMetaType(parts(index), histogram.Meta)
        index = index + 1
        ReadLineFill(parts(index), histogram.Normal)
        ' This check uses >= because the loop below reads NumOrder + 1 fields, from 0 to NumOrder.
        ' With UBound 50 and index 30, NumOrder can be at most 19, which reads through parts(50).
        ' A value of -1 gives an empty array.
        If histogram.NumOrder < -1 OrElse histogram.NumOrder >= UBound(parts) - index Then
            ApplyHistogramDefaults(1, histogram)
            Exit Sub
        End If
        ReDim histogram.Order(histogram.NumOrder)
        For i = 0 To histogram.NumOrder
            index = index + 1
            histogram.Order(i) = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
        Next i
        index = index + 1
        PlotParameterReader.ReadPlotData(parts(index), histogram.PD)
        index = index + 1
        PlotParameterReader.ReadSymbolGroupsSettings(parts(index), histogram.Symbols)
        index = index + 1
        histogram.Xfactor = RenderHelpers.ParseDoubleOrZero(parts(index))
        index = index + 1
        histogram.Yfactor = RenderHelpers.ParseDoubleOrZero(parts(index))
        index = index + 1
        PlotParameterReader.ReadDataLimitsSettings(parts(index), histogram.Ex)
    End Sub

#Region "Section 3 Settings Structures"

#Region "Histogram Type"

    ''' <summary>
    ''' These enumerations take implicit values from 0 (Off = 0, First = 1, Second = 2). The
    ''' settings hold them as Integer, so renumbering or reordering members changes the meaning of
    ''' saved values.
    ''' </summary>
    Enum ThreeWayOption
        Off
        First
        Second
    End Enum

    Enum GroupStyle
        Off
        First
        Second
        Third
        Fourth
        Fifth
    End Enum

    Enum SortMode
        Ascending
        Descending
        Custom
    End Enum

    Enum BinaryOption
        Off
        [On]
    End Enum

    ''' <summary>
    ''' Field names and types are part of the serialized form, since the structure is marked
    ''' Serializable.
    ''' </summary>
    <Serializable()> Structure LineFillType
        Dim Version As Integer
        Dim ActiveFill As Integer
        Dim ActiveLine As Integer
        Dim Fill As Charting2.FillStructure
        Dim FillTransparency As Integer
        Dim Line As Charting2.LineGroupsStructure
        Dim LineAddEnds As Charting2.LineAddEndsType 'Add an end caps and fill line ends
        Dim NumCalcs As Integer                       'Number of calculated line options
        Dim iOption1 As Integer                       'Integer option 1
        Dim iOption2 As Integer                       'Integer option 2
        Dim iOption3 As Integer                       'Integer option 3
        Dim xOption1 As Double                        'Real option 1
        Dim xOption2 As Double                        'Real option 2
        Dim xOption3 As Double                        'Real option 3
    End Structure

    ''' <summary>
    ''' Only the first group is meant to be stored. The second group is worked out when the
    ''' histogram is built.
    ''' </summary>
    <Serializable()> Structure HistoParmsType
        'read/write storage when histogram is built. 
        Dim Version As Integer
        Dim Active As Integer
        Dim BinBndSkipType As Integer
        Dim BinBndSkipCount As Integer
        Dim BinCountIn As Integer
        Dim BinMidSkipType As Integer
        Dim BinMidSkipCount As Integer

        Dim BinNumMaxStr As String
        Dim BinNumMinStr As String
        Dim BinIntMinStr As String

        Dim BinType As Integer
        Dim BinUnitIn As Double
        Dim BinUnitType As Integer
        Dim CumulativeScale As Integer
        Dim Faces As Integer
        Dim FillColorSource As Integer
        Dim LineColorSource As Integer
        Dim Histo As LineFillType
        Dim HistoScale As Integer
        Dim HistoType As Integer
        Dim InteriorLines As Integer
        Dim LeftOrTop As Integer
        Dim MaxUniques As Integer
        Dim Position As Integer
        Dim VertHort As Integer

        'non read/write storage
        Dim Bins(,) As ChartHelpers.BinDataType  'Bin Information for cty 3 of histogram
        Dim BinIntMin As Double       'intermediate minimum value (BinUnitIn shifted to boundary)
        Dim BinNumMax As Double       'Bin numerator maximum (BinUnitIn times skip factor)
        Dim BinNumMin As Double       'Bin numerator minimum (BinUnitIn times skip factor)
        Dim BinWidth As Double        'bin width (will equal BinNumer except for BinUnitType 1)
        Dim BottomEdge As Integer    'Bottom edge of the linear scale adjacent to the bars
        Dim Bound1 As Integer        'Horizontal distance to the first bar edge
        Dim Bound2 As Integer        'Vertical distance to the first bar edge
        Dim LeftEdge As Integer      'Left edge of the linear scale adjacent to the bars
        Dim LikertScale As Integer
        Dim MaxCount As Double        'Maximum frequency count of all cells
        Dim MaxNormal As Double       'Maximum value of the normal curve
        Dim MaxCountX As Double       'Maximum values of the X axis for the bar direction
        Dim Means() As Double            'Mean of each group
        Dim N As Integer             'Total number of observations
        Dim NumBinsStr As String      'Num edit boxes filled
        Dim NumBins As Integer        'Number of bins
        Dim NumGroups As Integer      'Number of groups (comparison option only)
        Dim NumGroupsActive As Integer 'Number of data groups active (comparison option only)
        Dim NumUniques As Integer     'Number of unique values
        Dim RightEdge As Integer     'Right edge of the linear scale adjacent to the bars
        Dim ScaleFactor() As Double      'the number of pixels per unit along the x axis
        Dim ScaleC() As Double           'Scale constant
        Dim StdDevs() As Double          'Std Deviation of each group
        Dim TopEdge As Integer       'Top edge of the linear scale adjacent to the bars
        Dim TotalCount() As Integer     'frequency count for bin or category
        Dim U() As Double                'First moment value for uneven case (BinUnitType=1)
        Dim Width As Integer         'Horizontal distance between bars
        Dim XMin As Double            'x axis minimum value to the nearest integer
        Dim XMax As Double            'x axis maximum value to the nearest integer
    End Structure

    <Serializable()> Structure HistogramType
        Dim Version As Integer
        Dim AxisTop As Charting2.AxisParmsType
        Dim AxisBottom As Charting2.AxisParmsType
        Dim AxisLeft As Charting2.AxisParmsType
        Dim AxisRight As Charting2.AxisParmsType
        Dim BorderBoxHort As Charting2.BorderBoxPlotType
        Dim BorderDotHort As Charting2.BorderDotPlotType
        ''' <summary>
        ''' Always two entries after ReadHistogram, indices 0 and 1.
        ''' </summary>
        Dim BorderOrderHort() As Integer
        Dim DTraceLine As LineFillType
        Dim Ex As Charting2.DataLimitsType            'X Y limits
        ''' <summary>
        ''' ReadHistogram never assigns these, MF or MFName, so on a full read they keep whatever
        ''' the caller passed in.
        ''' </summary>
        Dim ExtraLines() As Charting2.ExtraLineStructure
        Dim ExtraLineAddEnds() As Charting2.LineAddEndsType 'Extra Line Add Ends and Fill Line Ends
        Dim FreqPoly As LineFillType
        Dim GroupType As Integer
        Dim HP As HistoParmsType
        Dim Line1Hort As Charting2.Line1Type
        Dim Line1Vert As Charting2.Line1Type
        Dim Line2Hort As Charting2.Line1Type
        Dim Line2Vert As Charting2.Line1Type
        ''' <summary>
        ''' Filled from index 1 through NumLines.
        ''' </summary>
        Dim Line() As Charting2.ActiveLineStructure
        Dim Labs As Charting2.TitlesStructure
        Dim Legend As Charting2.LegendType
        Dim MeanLineHort As LineFillType
        Dim Meta As Charting2.MetaType
        Dim MF As Drawing.Imaging.Metafile
        Dim MFName As String

        Dim Normal As LineFillType

        Dim NumExtraLines As Integer
        Dim NumItems As Integer
        Dim NumLines As Integer
        Dim NumOrder As Integer
        Dim NumSyms As Integer
        Dim NumSymRefs As Integer
        ''' <summary>
        ''' Filled from index 0 through NumOrder.
        ''' </summary>
        Dim Order() As Integer                                    'sort order for manipulating order
        Dim PD As Charting2.PlotDataType
        Dim Symbols As Charting2.SymbolGroupsStructure
        Dim Xfactor As Double
        Dim Yfactor As Double
    End Structure
#End Region

    ''' <summary>
    ''' Unset is -1, so Solid is 0 and each HatchedN member has the value N. For example, Hatched5
    ''' is 5.
    ''' </summary>
    Enum PatternStyle
        Unset = -1
        Solid
        Dashed
        Dotted
        DashDot
        DashDotDot
        Hatched5
        Hatched6
        Hatched7
        Hatched8
        Hatched9
        Hatched10
        Hatched11
        Hatched12
        Hatched13
        Hatched14
        Hatched15
        Hatched16
        Hatched17
        Hatched18
    End Enum

#End Region 'Histogram Section

End Module
End Namespace
