' Declares the settings records for scatter plots and their border plots as plain serializable
' value types that hold data but no code. ScatterPlotType is the root record. It embeds four
' AxisParmsType records, a horizontal and a vertical record for each border plot kind, many
' LineType and BarType records, and the PlotDataType, MetaType, TitlesStructure and LegendType
' records that the PlotParameterReader readers fill. Small records such as FillStructure,
' LineGroupsStructure, TextLineStructure and SymbolStructure recur inside the larger ones, so a
' change to one of them reaches every record that embeds it. Assigning a structure copies each
' nested structure field, but array fields are copied as references, so two copies share array
' contents until one of them is re-dimensioned.
Namespace Charting
''' <summary>
''' The chart settings records: a plot (ScatterPlotType) and the axis, legend, line, fill, symbol and
''' border-plot records it is built from. PlotParameterReader writes and reads each record field by
''' field; the fields below follow the order of its Serialize and Describe functions, Version first.
''' Arrays are sized by the code with ReDim.
''' </summary>
Public Module Charting2

    ''' <summary>
    ''' The tick types (RefStructure.MajorType) with reference points, as the histogram's tick dialog
    ''' sets them: 1 a count and 2 an interval between them (ConfigureAxis reads the points for these).
    ''' </summary>
    Public Enum eLABELPOS
        ''' <summary>
        ''' mSPECIFIC and mDATUMSPECIFIC both equal 1, and mSHORT and mENDS both equal 2. A stored
        ''' number therefore cannot tell the two names of a pair apart: a test against either name
        ''' matches the same value, and converting the number back to a name yields only one of
        ''' them.
        ''' </summary>
        mSPECIFIC = 1
        mSHORT = 2
        mENDS = 2
        mDATUMSPECIFIC = 1
    End Enum

    ''' <summary>
    ''' g_Linear = 1 is the only named value, so any other number stored where this enum is used has
    ''' no name here.
    ''' </summary>
    Public Enum BrushGradType
        g_Linear = 1
    End Enum

    ''' <summary>FillStructure.GradientType: 0 is a linear gradient along Angle, 7 a circular path.</summary>
    Public Enum PassLinearGradientModeConstants
        pLinearGradientModeVertical = 0
    End Enum

    ''' <summary>
    ''' InternalRadial = 7 and pLinearGradientModeVertical = 0 are the only gradient numbers with
    ''' names. FillStructure.GradientType is a plain Integer, so these enums are matched against it
    ''' by number.
    ''' </summary>
    Public Enum LinearGradientModeEnum
        InternalRadial = 7
    End Enum

    ''' <summary>Kinds of fitted lines and plots that the regression code tells apart.</summary>
    Public NotInheritable Class Def
        ''' <summary>
        ''' The values run from 0 to 4 without gaps, so each stored Integer in that range maps to
        ''' exactly one name.
        ''' </summary>
        Public Enum Lines
            Original = 0
            Vertically = 1
            Normal = 2
            Mean = 3
            Horizontally = 4
        End Enum
        ''' <summary>
        ''' DiabeticEye = 1 is the only named value; a stored 0 has no name in this enum.
        ''' </summary>
        Public Enum PlotType
            DiabeticEye = 1
        End Enum
    End Class

    ''' <summary>
    ''' The end coordinates X1, X2, Y1 and Y2 are held as text rather than numbers. Like every
    ''' String field in a structure, they start as Nothing in a new instance, not as an empty
    ''' string.
    ''' </summary>
    <Serializable()> Public Structure ActiveLineStructure
        Dim Version As Integer
        Dim Active As Integer
        Dim Line As LineGroupsStructure
        Dim LineAddEnds As LineAddEndsType
        Dim X1 As String
        Dim X2 As String
        Dim Y1 As String
        Dim Y2 As String
    End Structure

    ''' <summary>
    ''' Wraps a PenType with two Integer settings; BoxPlotType holds one as AdjValue.
    ''' </summary>
    <Serializable()> Public Structure AdjValueType
        Dim Version As Integer
        Dim PN As PenType
        Dim Type As Integer
        Dim TickLength As Integer
    End Structure

    ''' <summary>
    ''' ScatterPlotType holds four of these, AxisTop, AxisBottom, AxisLeft and AxisRight, and each
    ''' has its own copy of the grid, tick, label and Ref records. Maximum, Minimum, Intercept,
    ''' Slope, ProbShape, LogBaseIdOpposite and ScaleOpposite are Double, while the other numeric
    ''' settings are Integer, so an Integer field given a fractional value is rounded.
    ''' </summary>
    <Serializable()> Public Structure AxisParmsType
        Dim Version As Integer
        Dim Active As Integer
        Dim Begin As Integer
        Dim Color As Integer
        Dim CrossesAxis As String
        Dim DataBar As Bar0Type
        Dim DataTick As DataTickmarkStructure
        Dim DataTickLength As Double
        Dim EndPt As Integer
        ''' <summary>
        ''' GridMajor and GridMinor are separate GridParmsType copies; changing one leaves the other
        ''' as it was.
        ''' </summary>
        Dim GridMajor As GridParmsType
        Dim GridMinor As GridParmsType
        Dim Label As TextLineStructure
        Dim Level1 As Integer
        Dim Level2 As Integer
        Dim Line As LineGroupsStructure
        Dim LineAddEnds As LineAddEndsType
        Dim LogBaseId As Integer
        Dim LogFormat As Integer
        Dim LogScaleActive As Integer
        Dim Maximum As Double
        Dim Minimum As Double
        Dim PositionLabel As Integer
        Dim ProbScale As Integer
        Dim ProbShape As Double
        ''' <summary>
        ''' Ref embeds a RefStructure whose five arrays are shared, not copied, when this record is
        ''' assigned to another variable.
        ''' </summary>
        Dim Ref As RefStructure
        Dim RotationLabel As Integer
        Dim Scale As Integer
        Dim TickMajor As TickmarkStructure
        Dim TickMinor As TickmarkStructure
        Dim WhichAxis As Integer
        Dim Width As Integer
        Dim Intercept As Double
        Dim LogBaseIdOpposite As Double
        Dim ScaleOpposite As Double
        Dim Slope As Double
    End Structure

    ''' <summary>
    ''' Holds two fill records (Fill and Fill1), two border colours, and both a SymType and a
    ''' SymbolStructure; AxisParmsType embeds one as DataBar.
    ''' </summary>
    <Serializable()> Public Structure Bar0Type
        Dim Version As Integer
        Dim Active As Integer
        Dim BarWidth As BarWidthType
        Dim BorderColor As Integer
        Dim BorderColor1 As Integer
        Dim Fill As FillStructure
        Dim Fill1 As FillStructure
        Dim Position As Integer
        Dim Sym As SymType
        Dim Symbol As SymbolStructure
    End Structure

    ''' <summary>
    ''' ScatterPlotType keeps four of these: DataBarLeft, DataBarRight, DataBarTop and
    ''' DataBarBottom. Unlike Bar0Type, this record has a single Fill, with separate transparency
    ''' Integers for the border and the fill.
    ''' </summary>
    <Serializable()> Public Structure BarType
        Dim Version As Integer
        Dim Active As Integer
        Dim BorderColor As Integer
        Dim BorderColorTransparency As Integer
        Dim BorderType As Integer
        Dim BorderWidth As Integer
        Dim Fill As FillStructure
        Dim FillTransparency As Integer
        Dim FillType As Integer
        Dim Width As Integer
    End Structure

    ''' <summary>
    ''' Bar0Type, BoxPlotType, DotPlotType, DensityTraceType and PercentileType each embed one.
    ''' PercentEmpty is its only Double, so Type, Amount and Amounthold hold whole numbers.
    ''' </summary>
    <Serializable()> Public Structure BarWidthType
        Dim Version As Integer
        Dim Type As Integer
        Dim Amount As Integer
        Dim Amounthold As Integer
        Dim PercentEmpty As Double
    End Structure

    ''' <summary>
    ''' ScatterPlotType holds two of these, BorderBoxHort and BorderBoxVert. The fence, box frame,
    ''' median and plot frame each have their own LineGroupsStructure paired with a LineAddEndsType.
    ''' The Show* Integers are kept apart from the parts they name, so clearing a Show field leaves
    ''' that part's settings in place.
    ''' </summary>
    <Serializable()> Public Structure BorderBoxPlotType
        ''' <summary>
        ''' VertHort is declared Integer, not enumVERTHORT, so this enum's 0 and 1 are compared with
        ''' it by number.
        ''' </summary>
        Public Enum enumVERTHORT
            Vert = 0
            Hort = 1
        End Enum
        Dim Version As Integer
        Dim Active As Integer
        Dim Fence As LineGroupsStructure
        Dim FenceAddEnds As LineAddEndsType
        Dim FenceColorSource As Integer
        Dim BoxFill As FillStructure
        Dim BoxFillColorSource As Integer
        Dim BoxFillTransparency As Integer
        Dim BoxFrame As LineGroupsStructure
        Dim BoxFrameAddEnds As LineAddEndsType
        Dim BoxFrameColorSource As Integer
        Dim GroupType As Integer
        Dim MarginBetween As Integer
        Dim MarginInside As Integer
        Dim MarginOutside As Integer
        Dim Median As LineGroupsStructure
        Dim MedianAddEnds As LineAddEndsType
        Dim MedianColorSource As Integer
        Dim MultInnerFence As Double
        Dim MultOuterFence As Double
        ''' <summary>
        ''' Each outlier setting comes as a pair of separate Integers, a plain field and a *Sev
        ''' field, for example OutColor and OutColorSev.
        ''' </summary>
        Dim OutColor As Integer
        Dim OutColorSev As Integer
        Dim OutSize As Integer
        Dim OutSizeSev As Integer
        Dim OutTransparency As Integer
        Dim OutTransparencySev As Integer
        Dim PlotFrame As LineGroupsStructure
        Dim PlotFrameAddEnds As LineAddEndsType
        Dim PlotFill As FillStructure
        Dim PlotFillTransparency As Integer
        Dim Position As Integer
        Dim ShowFence As Integer
        Dim ShowBoxFill As Integer
        Dim ShowBoxFrame As Integer
        Dim ShowMedian As Integer
        Dim ShowOutliers As Integer
        Dim ShowOutliersSev As Integer
        Dim ShowPlotFrame As Integer
        Dim ShowPlotFill As Integer
        Dim VertHort As Integer
        ''' <summary>
        ''' From BoxWidth on, the edges and positions are Integers and are rounded when set from
        ''' fractional coordinates. Bound1, Bound2, XMin, XMax, BoxWidth and FrameWidth keep
        ''' fractions. NumGroups is a Double here, while NumGroupsActive is an Integer.
        ''' </summary>
        Dim BoxWidth As Double
        Dim XMin As Double
        Dim BoxLeftOrTop As Integer
        Dim N As Integer
        Dim GroupStart As Integer
        Dim NumGroupsActive As Integer
        Dim FrameWidth As Double
        Dim Bound1 As Double
        Dim Bound2 As Double
        Dim BottomEdge As Integer
        Dim LeftEdge As Integer
        Dim RightEdge As Integer
        Dim TopEdge As Integer
        Dim FrameLeftOrTop As Integer
        Dim FrameRightOrBottom As Integer
        Dim NumGroups As Double
        Dim XMax As Double
    End Structure

    ''' <summary>
    ''' ScatterPlotType holds two of these, BorderDTraceHort and BorderDTraceVert. NumGroups is an
    ''' Integer here but a Double in BorderHistoType and BorderBoxPlotType.
    ''' </summary>
    <Serializable()> Public Structure BorderDTraceType
        Dim Version As Integer
        Dim Active As Integer
        Dim DTFrame As LineGroupsStructure
        Dim DTFrameAddEnds As LineAddEndsType
        Dim DTFill As FillStructure
        Dim DTFillTransparency As Integer
        Dim DTraceType As Integer
        Dim Faces As Integer
        Dim FillColorSource As Integer
        Dim LineColorSource As Integer
        Dim MarginInside As Integer
        Dim MarginOutside As Integer
        Dim NumCalcs As Integer
        Dim PcntData As Integer
        Dim PlotFrame As LineGroupsStructure
        Dim PlotFrameAddEnds As LineAddEndsType
        Dim PlotFill As FillStructure
        Dim PlotFillTransparency As Integer
        Dim PolygonFillType As Integer
        Dim Position As Integer
        Dim ShowFrameBaseOnly As Integer
        Dim ShowDTFrame As Integer
        Dim ShowDTFill As Integer
        Dim ShowPlotFrame As Integer
        Dim ShowPlotFill As Integer
        Dim VertHort As Integer
        Dim Width As Integer
        Dim N As Integer
        Dim NumGroups As Integer
        Dim XMin As Double
        Dim XMax As Double
        Dim Bound1 As Double
        Dim Bound2 As Double
        Dim LeftOrTop As Double
    End Structure

    ''' <summary>
    ''' ScatterPlotType holds two of these, BorderDotHort and BorderDotVert. This record has a
    ''' single Frame and a single Fill beside the dot settings.
    ''' </summary>
    <Serializable()> Public Structure BorderDotPlotType
        ''' <summary>
        ''' Vert = 0 and Horz = 1 are the same numbers BorderBoxPlotType.enumVERTHORT uses, so one
        ''' VertHort Integer compares the same way against either enum.
        ''' </summary>
        Public Enum VertHorts
            Vert = 0
            Horz = 1
        End Enum
        ''' <summary>
        ''' Top and Left share 0, and Bottom and Right share 1, so a Position of 0 matches both Top
        ''' and Left. Converting 0 back to a name gives only one of the two.
        ''' </summary>
        Public Enum PositionTypes
            Top = 0
            Bottom = 1
            Left = 0
            Right = 1
        End Enum
        Dim Version As Integer
        Dim Active As Integer
        Dim DotColorSource As Integer
        Dim DotFill As FillStructure
        Dim DotTransparency As Integer
        Dim DotSize As Integer
        Dim DotStyle As Integer
        Dim Fill As FillStructure
        Dim FillTransparency As Integer
        Dim Frame As LineGroupsStructure
        Dim FrameAddEnds As LineAddEndsType
        Dim GroupType As Integer
        Dim MarginInside As Integer
        Dim MarginOutside As Integer
        Dim Position As Integer
        Dim ShowFill As Integer
        Dim ShowFrame As Integer
        Dim Space As Integer
        Dim VertHort As Integer
        Dim Width As Integer
        Dim LeftOrTop As Double
        Dim Bound2 As Double
        Dim Bound1 As Double
        Dim FrameWidth As Integer
        Dim N As Integer
        Dim XMin As Double
        Dim XMax As Double
        Dim BottomEdge As Double
        Dim RightEdge As Double
    End Structure

    ''' <summary>
    ''' NumBars is held as text, while NumBins is a Double. MaxCount is an Integer beside the Double
    ''' MaxCountX, and N and NumGroups are Doubles here.
    ''' </summary>
    <Serializable()> Public Structure BorderHistoType
        Dim Version As Integer
        Dim Active As Integer
        Dim Faces As Integer
        Dim FillColorSource As Integer
        Dim LineColorSource As Integer
        Dim HistoFrame As LineGroupsStructure
        Dim HistoFrameAddEnds As LineAddEndsType
        Dim HistoFill As FillStructure
        Dim HistoFillTransparency As Integer
        Dim HistoType As Integer
        Dim MarginInside As Integer
        Dim MarginOutside As Integer
        Dim NumBars As String
        Dim PlotFrame As LineGroupsStructure
        Dim PlotFrameAddEnds As LineAddEndsType
        Dim PlotFill As FillStructure
        Dim PlotFillTransparency As Integer
        Dim Position As Integer
        Dim ShowFrameBaseOnly As Integer
        Dim ShowHistoFrame As Integer
        Dim ShowHistoFill As Integer
        Dim ShowPlotFrame As Integer
        Dim ShowPlotFill As Integer
        Dim VertHort As Integer
        Dim Width As Double
        Dim NumBins As Double
        Dim NumGroupsActive As Integer
        Dim LeftEdge As Integer
        Dim BottomEdge As Integer
        Dim RightEdge As Integer
        Dim TopEdge As Integer
        Dim XMin As Double
        Dim MaxCount As Integer
        Dim N As Double
        Dim BinWidth As Double
        Dim LeftOrTop As Double
        Dim MaxCountX As Double
        Dim Bound1 As Double
        Dim Bound2 As Double
        Dim XMax As Double
        Dim NumGroups As Double
    End Structure

    ''' <summary>
    ''' Holds a FiveNumberSummaryType (Fns) next to a SymType/SymbolStructure pair for the median
    ''' and for each outlier class: Median/MedianSym, OutMild/OutMildSym, OutSevere/OutSevereSym and
    ''' Out/OutSym. Pt25, Pt50 and Pt75 are Integers, unlike the Double Q25, Q50 and Q75 inside Fns.
    ''' </summary>
    <Serializable()> Public Structure BoxPlotType
        Dim Version As Integer
        Dim Active As Integer
        Dim AdjValue As AdjValueType
        Dim Barwidth As BarWidthType
        Dim BorderColor As Integer
        Dim Bottom As Integer
        Dim BoxWidth As Integer
        Dim Brsh As BrushType
        Dim Factor1 As Double
        Dim Factor2 As Double
        Dim Fence As LineGroupsStructure
        Dim Fill As FillStructure
        Dim Fns As FiveNumberSummaryType
        Dim LeftEdge As Integer
        Dim LineWidth As Integer
        Dim Median As SymType
        Dim MedianSym As SymbolStructure
        Dim N As Integer
        Dim Orientation As Integer
        Dim Outliers As Integer
        Dim Outlier As ActiveLineStructure
        Dim OutMild As SymType
        Dim OutMildSym As SymbolStructure
        Dim OutSevere As SymType
        Dim OutSevereSym As SymbolStructure
        Dim Out As SymType
        Dim OutSym As SymbolStructure
        Dim PN As PenType
        Dim Position As Integer
        Dim Pt25 As Integer
        Dim Pt50 As Integer
        Dim Pt75 As Integer
        Dim RefLine As ActiveLineStructure
        Dim ExtraLines As Integer
        Dim RightEdge As Integer
        Dim Shape As Integer
        Dim Top As Integer
    End Structure

    ''' <summary>
    ''' Unlike most records here, this one has no Version field. Brush is a System.Drawing.Brush, a
    ''' reference type, so copying the structure copies only the reference and both copies point at
    ''' one brush object. Color() and Position() are independent arrays, and nothing here ties their
    ''' lengths to N.
    ''' </summary>
    <Serializable()> Public Structure Brush0Type
        Dim Angle As Integer
        Dim Bounds As RectangleF
        Dim Brush As Brush
        Dim BrushType As Integer
        Dim Color() As Color
        Dim N As Integer
        Dim Position() As Double
    End Structure

    ''' <summary>
    ''' Keeps a colour twice, as an Integer (Color) and as a System.Drawing.Color (ColorX). The
    ''' structure has no code, so setting one leaves the other unchanged.
    ''' </summary>
    <Serializable()> Public Structure BrushType
        Dim Version As Integer
        Dim Brush As Integer
        Dim Color As Integer
        Dim ColorX As Color
        Dim Pattern As Integer
    End Structure

    ''' <summary>
    ''' ScatterPlotType embeds this record as Ex. The limits are Doubles, while XIntsOnly and
    ''' YIntsOnly are Integers.
    ''' </summary>
    <Serializable()> Public Structure DataLimitsType
        Dim Version As Integer
        Dim NumGroups As Integer
        Dim NumPointsPerGroup As Integer
        Dim XMin As Double
        Dim XMax As Double
        Dim XIntsOnly As Integer
        Dim YMin As Double
        Dim YMax As Double
        Dim YIntsOnly As Integer
    End Structure

    ''' <summary>
    ''' Wraps a TickmarkStructure with an Active Integer; AxisParmsType uses it as DataTick.
    ''' ScatterPlotType's DataTickLeft, DataTickRight, DataTickTop and DataTickBottom hold bare
    ''' TickmarkStructure records without this wrapper.
    ''' </summary>
    <Serializable()> Public Structure DataTickmarkStructure
        Dim Version As Integer
        Dim Active As Integer
        Dim Tick As TickmarkStructure
    End Structure

    ''' <summary>
    ''' XY is a two-dimensional array that stays Nothing until it is re-dimensioned with two bounds.
    ''' HistoType and ViolinType each embed one of these records.
    ''' </summary>
    <Serializable()> Public Structure DensityTraceType
        Dim Version As Integer
        Dim BarWidth As BarWidthType
        Dim DensityPercent As Double
        Dim DSum As Double
        Dim MaxDensity As Double
        Dim NumDensities As Integer
        Dim TraceDone As Integer
        Dim Type As Integer
        Dim Wide As Double
        Dim XY(,) As DensityPointStructure
        Dim MaxXDensity As Double
        Dim XMax As Double
        Dim XMin As Double
    End Structure

    ''' <summary>
    ''' Shares many field names and types with BoxPlotType, such as BarWidth, Brsh, Fill, PN,
    ''' Factor1, Factor2 and the four edges. The two are unrelated types, though, so neither can be
    ''' assigned to the other.
    ''' </summary>
    <Serializable()> Public Structure DotPlotType
        Dim Version As Integer
        Dim Active As Integer
        Dim BarWidth As BarWidthType
        Dim BorderColor As Integer
        Dim Bottom As Integer
        Dim BoxWidth As Integer
        Dim Brsh As BrushType
        Dim DotSize As Integer
        Dim Dot As SymType
        Dim DotSym As SymbolStructure
        Dim DotColor As Integer
        Dim Factor1 As Double
        Dim Factor2 As Double
        Dim Fill As FillStructure
        Dim LeftEdge As Integer
        Dim LineWidth As Integer
        Dim N As Integer
        Dim Orientation As Integer
        Dim PN As PenType
        Dim Position As Integer
        Dim RightEdge As Integer
        Dim Top As Integer
        Dim Type As Integer
    End Structure

    ''' <summary>
    ''' Has no Version field. ScatterPlotType stores these in ExtraLines() and the matching
    ''' LineAddEndsType values in a separate array, ExtraLineAddEnds(); nothing in the structures
    ''' keeps the two arrays and NumExtraLines in step.
    ''' </summary>
    <Serializable()> Public Structure ExtraLineStructure
        Dim Active As Integer
        Dim Label As String
        Dim Line As LineGroupsStructure
        Dim LineDirection As Integer
        Dim Value As Double
    End Structure

    ''' <summary>
    ''' The most widely embedded record here: bars, border plots, legends, symbols, line formats and
    ''' the plot background all carry one. X() and Y() are separate Single arrays, Nothing in a new
    ''' instance. Gradient has its own Position() and Color() arrays, so a copied FillStructure
    ''' shares all four arrays with the original. Initialized starts False, as every Boolean field
    ''' does.
    ''' </summary>
    <Serializable()> Public Structure FillStructure
        Dim Version As Integer
        Dim BrushType As Integer
        Dim GradientType As Integer
        Dim Angle As Integer
        Dim Center As PointF
        Dim SolidColor As Color
        Dim Gradient As GradientStructure
        Dim Bounds As RectangleF
        Dim Nodes As Integer
        Dim CenterLast As PointF
        Dim X() As Single
        Dim Y() As Single
        Dim IsColorBar As Boolean
        Dim LineWidth As Integer
        Dim Initialized As Boolean
        Dim AbsCenter As PointF
        Dim CenterFlag As Integer
        Dim AngleLast As Single
    End Structure

    ''' <summary>
    ''' Every summary value is a Double except Percentile, which is an Integer; BoxPlotType and
    ''' ViolinType each embed one as Fns.
    ''' </summary>
    <Serializable()> Public Structure FiveNumberSummaryType
        Dim Version As Integer
        Dim OuterFence As Double
        Dim InnerFence As Double
        Dim Percentile As Integer
        Dim UpperAdjacent As Double
        Dim Q75 As Double
        Dim Q50 As Double
        Dim Q25 As Double
        Dim LowerAdjacent As Double
        Dim LowerSevere As Double
        Dim UpperSevere As Double
    End Structure

    ''' <summary>
    ''' Bold, Italics and Underline are Integers, not Booleans. Size is also an Integer, so a
    ''' fractional point size cannot be held.
    ''' </summary>
    <Serializable()> Public Structure FontType
        Dim Version As Integer
        Dim Angle As Integer
        Dim Bold As Integer
        Dim FontName As String
        Dim ScreenFontNumber As Integer
        Dim PrinterFontNumber As Integer
        Dim Italics As Integer
        Dim Size As Integer
        Dim Underline As Integer
    End Structure

    ''' <summary>
    ''' Position() and Color() are sized separately, and N is a plain Integer with no tie to either
    ''' length.
    ''' </summary>
    <Serializable()> Public Structure GradientStructure
        Dim Version As Integer
        Dim N As Integer
        Dim Position() As Double
        Dim Color() As Color
    End Structure

    ''' <summary>
    ''' Every numeric field here, Version included, is a Double, whereas most Version fields in this
    ''' module are Integer.
    ''' </summary>
    <Serializable()> Public Structure GridParmsType
        Dim Version As Double
        Dim Line As LineGroupsStructure
        Dim LineAddEnds As LineAddEndsType
        Dim Color As Double
        Dim Pattern As Double
        Dim Active As Double
        Dim Width As Double
    End Structure

    ''' <summary>
    ''' The running sums, Count and the fitted Slope, Intercept and RSquared are all Doubles, as are
    ''' OnOff and LineType. The structure has no code, so nothing here updates the fitted values
    ''' when the sums change.
    ''' </summary>
    <Serializable()> Public Structure GroupStatistics
        Dim Count As Double
        Dim Intercept As Double
        Dim LineType As Double
        Dim Major As Double
        Dim Minor As Double
        Dim OnOff As Double
        Dim RSquared As Double
        Dim Slope As Double
        Dim SumX As Double
        Dim SumXX As Double
        Dim SumXY As Double
        Dim SumY As Double
        Dim SumYY As Double
        ' The point the sums are taken about (PlotHelpers.Render takes the group's first point), so
        ' that data far from 0 keep their spread in the sums of squares.
        Dim OriginX As Double
        Dim OriginY As Double
    End Structure

    ''' <summary>
    ''' MaxHold and MinHold are text beside the Double HistoMax and HistoMin, and BinWidthHold and
    ''' NumBinsHold are Doubles kept beside BinWidth and NumBins. Each of the four SymType fields
    ''' (Bars, DTLine, Freq and Normal) carries its own BrushType, PenType and FillStructure.
    ''' </summary>
    <Serializable()> Public Structure HistoType
        Dim Version As Double
        Dim Bars As SymType
        Dim BinWidth As Double
        Dim BinWidthHold As Double
        Dim Count As Double
        Dim Cumulative As Double
        Dim DTLine As SymType
        Dim DTrace As DensityTraceType
        Dim Freq As SymType
        Dim HistoMax As Double
        Dim HistoMin As Double
        Dim MaxBinCount As Double
        Dim MaxHold As String
        Dim Mean As Double
        Dim MinHold As String
        Dim Normal As SymType
        Dim NumBins As Double
        Dim NumBinsHold As Double
        Dim NumericReport As Double
        Dim NumNormals As Double
        Dim RefNumPlacement As Double
        Dim Sigma As Double
        Dim SumWeights As Double
        Dim ShowBarLines As Double
        Dim VertScaleType As Double
        Dim Wide As Double
        Dim ZMin As Double
    End Structure

    ''' <summary>
    ''' Codes() is Nothing until it is sized, and CodeCount is kept separately from it.
    ''' </summary>
    <Serializable()> Public Structure LayoutDescriptor
        Dim CodeCount As Integer
        Dim Codes() As Integer
    End Structure

    ''' <summary>
    ''' LegendType keeps four arrays of these: GLab, TLab, VLab and SLab. Each element holds two
    ''' TextLineStructure records, Title and TxT, whose strings start as Nothing.
    ''' </summary>
    <Serializable()> Public Structure LegendGroupType
        Dim CombiningText As String
        Dim CustomFont As Integer
        Dim CustomLabel As Integer
        Dim CustomLayout As Integer
        Dim CustomTitle As Integer
        Dim LabelOrder As Integer
        Dim Length As Integer
        Dim NewColumn As Integer
        Dim RefLineLabel As String
        Dim Show As Integer
        Dim ShowByGroups As Integer
        Dim ShowSymbols As Integer
        Dim ShowVertSpace As Integer
        Dim SymbolSize As Integer
        Dim Title As TextLineStructure
        Dim TxT As TextLineStructure
        Dim VerticalSpace As Integer
        Dim Width As Integer
        Dim LineWidth As Integer
        Dim LineLength As Single
        Dim TWidth As Single
        Dim THeight As Single
        Dim TitleWidth As Single
        Dim TitleHeight As Single
        Dim CustomWidth As Integer
        Dim CustomLength As Integer
        Dim CustomSize As Integer
        Dim SymRadius As Double
        Dim SymRadiusTrend As Double
    End Structure

    ''' <summary>
    ''' Has no Version field. All six arrays start as Nothing and are sized independently of
    ''' NumColumns and NumSections.
    ''' </summary>
    <Serializable()> Public Structure LegendTempType
        Dim CumHort() As Double
        Dim MaxColHeight() As Double
        Dim MaxHeight As Integer
        Dim MaxRows As Integer
        Dim MaxSymWidth() As Double
        Dim MaxTextWidth() As Double
        Dim MaxTitleWidth() As Double
        Dim NumColumns As Integer
        Dim NumSections As Integer
        Dim RowsThisColumn() As Integer
        Dim SectionCount() As Integer
    End Structure

    ''' <summary>
    ''' NumGroups, NumGLab, NumTLab, NumVLab, NumSLab and NumEntries are Doubles. Copying a
    ''' LegendType copies the references to EntryOrder, GLab, GroupOrder, TLab, VLab, SLab, Entry
    ''' and SectionCount, so the copy and the original share those elements.
    ''' </summary>
    <Serializable()> Public Structure LegendType
        Dim Version As Double
        Dim Active As Integer
        Dim ActiveOnlyIfMultiGroups As Integer
        Dim EntryDirection As Integer
        Dim EntryOrder() As Integer
        Dim Fill As FillStructure
        Dim Frame As LineGroupsStructure
        Dim FrameAddEnds As LineAddEndsType
        Dim Height As Double
        Dim Inside As Double
        Dim Label As TextLineStructure
        Dim Label2 As TextLineStructure
        Dim MarginInsideBetweenColumns As Integer
        Dim MarginInsideBetweenSymText As Integer
        Dim MarginInsideBottom As Integer
        Dim MarginInsideLeft As Integer
        Dim MarginInsideRight As Integer
        Dim MarginInsideTop As Integer
        Dim MarginBottom As Integer
        Dim MarginLeft As Integer
        Dim MarginRight As Integer
        Dim MarginTop As Integer
        Dim MarginBetweenRowSections As Integer
        Dim NumGroups As Double
        Dim NumColumns As Integer
        Dim Order As Integer
        Dim Position As Double
        Dim ShiftH As Integer
        Dim ShiftV As Integer
        Dim ShowFrame As Integer
        Dim ShowFill As Integer
        Dim ShowGroups As Integer
        Dim SpacingAfter As Integer
        Dim SpacingBefore As Integer
        Dim Transparency As Integer
        Dim Width As Double
        Dim GLabColorSource As Integer
        Dim NumGLab As Double
        Dim GLabTextSource As Integer
        Dim GLabDisplayAsSquares As Integer
        Dim GLabUseActualSymSize As Integer
        Dim VertSpacingType As Integer
        Dim GLab() As LegendGroupType
        Dim GroupOrder() As Integer
        Dim NumTLab As Double
        Dim TLabColorSource As Integer
        Dim TLabWidthSource As Integer
        Dim TLab() As LegendGroupType
        Dim NumVLab As Double
        Dim VLabColorSource As Integer
        Dim VLabWidthSource As Integer
        Dim VLab() As LegendGroupType
        Dim NumSLab As Double
        Dim SLabColorSource As Double
        Dim SLabDisplayAsSquares As Double
        Dim SLabUseActualSymSize As Double
        Dim SLab() As LegendGroupType
        Dim Entry() As LegendEntryStructure
        Dim EntryId As Integer
        Dim VertPosition As Integer
        Dim Left As Integer
        Dim Top As Integer
        Dim MaxBoxHeight As Double
        Dim Orientation As Integer
        Dim MaxTHeight As Integer
        Dim NumEntries As Double
        Dim ShowLegend As Integer
        Dim THeightTitle As Integer
        Dim NumSections As Integer
        Dim TWidthTitle As Double
        Dim SectionCount() As Integer
        Dim HortPosition As Integer
    End Structure

    ''' <summary>
    ''' ScatterPlotType holds four of these: Line1Hort, Line1Vert, Line2Hort and Line2Vert.
    ''' PlotDataType has Double fields with the same four names, and those are separate values from
    ''' these records.
    ''' </summary>
    <Serializable()> Public Structure Line1Type
        Dim Version As Double
        Dim Active As Integer
        Dim Line As LineGroupsStructure
        Dim LineAddEnds As LineAddEndsType
        Dim Txt As String
    End Structure

    ''' <summary>
    ''' Sits next to the LineGroupsStructure fields of the axis, line, grid, legend, border plot and
    ''' sunflower records; all four of its fields are Doubles.
    ''' </summary>
    <Serializable()> Public Structure LineAddEndsType
        Dim Version As Double
        Dim Active As Double
        Dim AddToStart As Double
        Dim AddToEnd As Double
    End Structure

    ''' <summary>
    ''' Carries only a Version field.
    ''' </summary>
    <Serializable()> Public Structure LineDetailStructure
        Dim Version As Integer
    End Structure

    ''' <summary>
    ''' FillType, StyleType, TransparencyType and WidthType are Doubles beside an Integer
    ''' Transparency. LineGroupsStructure holds one of these records per element of its Group()
    ''' array.
    ''' </summary>
    <Serializable()> Public Structure LineFormatStructure
        Dim Version As Double
        Dim FillType As Double
        Dim StyleType As Double
        Dim TransparencyType As Double
        Dim WidthType As Double
        Dim Transparency As Integer
        Dim Style As LineStyleStructure
        Dim Fill As FillStructure
    End Structure

    ''' <summary>
    ''' Group() is Nothing in a new instance and must be re-dimensioned before any element is read.
    ''' NumGroups is a Double kept apart from the array. Copying the structure shares Group()
    ''' between the copies, so an element edited through one copy shows in the other.
    ''' </summary>
    <Serializable()> Public Structure LineGroupsStructure
        Dim Version As Double
        Dim Active As Double
        Dim NumGroups As Double
        Dim DisplayOrientation As Integer
        Dim Group() As LineFormatStructure
        Dim Grp As Integer
    End Structure

    ''' <summary>
    ''' Eight Single coordinates, with no Version field.
    ''' </summary>
    <Serializable()> Public Structure LinePointsStructure
        Dim BX1 As Single
        Dim BX2 As Single
        Dim BY1 As Single
        Dim BY2 As Single
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
    End Structure

    ''' <summary>
    ''' The dash pattern is held in the nested LinePatternStructure, and Width is an Integer.
    ''' </summary>
    <Serializable()> Public Structure LineStyleStructure
        Dim BeginArrow As Integer
        Dim EndArrow As Integer
        Dim Pattern As LinePatternStructure
        Dim Width As Integer
    End Structure

    ''' <summary>
    ''' ScatterPlotType uses this one type for many separate lines, including CLInd, CLMean,
    ''' ConnLine, the four DataLine fields, Lowess, MeanLineHort, MeanLineVert, MedSmooth, Poly,
    ''' RegLine, ResidLine and Spline. X0, X1, Y0 and Y1 are Integers, while the options, Alpha and
    ''' Length are Doubles.
    ''' </summary>
    <Serializable()> Public Structure LineType
        Dim Version As Double
        Dim Active As Double
        Dim Line As LineGroupsStructure
        Dim LineAddEnds As LineAddEndsType
        Dim Option1 As Double
        Dim Option2 As Double
        Dim Option3 As Double
        Dim Alpha As Double
        Dim NumCalcs As Double
        Dim PN As PenType
        Dim Length As Double
        Dim X0 As Integer
        Dim X1 As Integer
        Dim Y0 As Integer
        Dim Y1 As Integer
    End Structure

    ''' <summary>
    ''' Carries only a Version field.
    ''' </summary>
    <Serializable()> Public Structure MDPlotFtype
        Dim Version As Integer
    End Structure

    ''' <summary>
    ''' OutMin is an Integer, while OutMax, InMin and InMax are Doubles, so a fractional value
    ''' stored in OutMin is rounded. X() is Nothing until it is sized.
    ''' </summary>
    <Serializable()> Public Structure MetaRefNumbersType
        Dim Base As Double
        Dim Decimals As Integer
        Dim DecimalsIn As Double
        Dim InMax As Double
        Dim InMin As Double
        Dim Interval As Double
        Dim MinMaxFixed As Integer
        Dim NumActiveTicks As Integer
        Dim NumTicks As Integer
        Dim OutMax As Double
        Dim OutMin As Integer
        Dim Range As Double
        Dim RangeRatio As Double
        Dim S As String
        Dim TargetTicks As Double
        Dim X() As Double
    End Structure

    ''' <summary>
    ''' ReadMetaType reads or resets only Version through TitleRight2; InterceptX and the fields
    ''' after it keep whatever they held before the call. AxisLineLeft and AxisLineTop are Doubles,
    ''' while AxisLineRight and AxisLineBottom are Integers.
    ''' </summary>
    <Serializable()> Public Structure MetaType
        Dim Version As Integer
        Dim AxisTop As Integer
        Dim AxisBottom As Integer
        Dim AxisLeft As Integer
        Dim AxisRight As Integer
        Dim ExtendXLeft As Integer
        Dim ExtendXRight As Integer
        Dim ExtendXLeftActive As Integer
        Dim ExtendXRightActive As Integer
        Dim ExtendYTop As Integer
        Dim ExtendYBottom As Integer
        Dim ExtendYTopActive As Integer
        Dim ExtendYBottomActive As Integer
        Dim Bottom As Integer
        Dim LegendTop As Integer
        Dim LegendLeft As Integer
        Dim LegendLength As Integer
        Dim Placement As Integer
        Dim RightEdge As Integer
        Dim ShowAxisLeft As Integer
        Dim ShowAxisRight As Integer
        Dim ShowAxisTop As Integer
        Dim ShowAxisBottom As Integer
        Dim ShowLegend As Integer
        Dim TitleTop1 As Integer
        Dim TitleTop2 As Integer
        Dim TitleBottom1 As Integer
        Dim TitleBottom2 As Integer
        Dim TitleLeft1 As Integer
        Dim TitleLeft2 As Integer
        Dim TitleRight1 As Integer
        Dim TitleRight2 As Integer
        Dim InterceptX As Double
        Dim InterceptY As Double
        Dim SlopeX As Double
        Dim SlopeY As Double
        Dim XMin As Double
        Dim PlotLeft As Integer
        Dim PlotRight As Integer
        Dim AxisLabelLeft As Integer
        Dim AxisLabelRight As Integer
        Dim AxisLineBottom As Integer
        Dim AxisLineLeft As Double
        Dim AxisLineRight As Integer
        Dim AxisLineTop As Double
        Dim XMax As Double
        Dim YMax As Double
        Dim YMin As Double
        Dim AxisLabelBottom As Integer
        Dim AxisLabelTop As Integer
        Dim AxisActiveBottom As Double
        Dim AxisActiveLeft As Double
        Dim AxisActiveRight As Double
        Dim AxisActiveTop As Double
        Dim AxisExactBottom As Double
        Dim AxisExactLeft As Double
        Dim AxisExactRight As Double
        Dim AxisExactTop As Double
        Dim PlotBottom As Integer
        Dim PlotTop As Double
    End Structure

    ''' <summary>
    ''' Colour is held both as a Double (Color) and as a System.Drawing.Color (ColorX), and Pen and
    ''' PenX are both Doubles. Inside the structure, none of these is derived from another.
    ''' </summary>
    <Serializable()> Public Structure PenType
        Dim Version As Double
        Dim Color As Double
        Dim ColorX As Color
        Dim Pattern As Double
        Dim Pen As Double
        Dim Width As Double
        Dim PenX As Double
    End Structure

    ''' <summary>
    ''' Counts(), Pcnt() and Pcntiles() are three Double arrays, each Nothing until it is sized;
    ''' NumPercents is a Double kept apart from them.
    ''' </summary>
    <Serializable()> Public Structure PercentileType
        Dim Version As Double
        Dim Percentile As Double
        Dim BarWidth As BarWidthType
        Dim Median As LineType
        Dim NumPercents As Double
        Dim Counts() As Double
        Dim Pcnt() As Double
        Dim Pcntiles() As Double
    End Structure

    ''' <summary>
    ''' X, Y and Z are held as text with an Integer Group; ScatterPlotInType keeps an array of these
    ''' in XYData().
    ''' </summary>
    <Serializable()> Public Structure PlotArrayType
        Dim Group As Integer
        Dim X As String
        Dim Y As String
        Dim Z As String
    End Structure

    ''' <summary>
    ''' CurrentCurve is an Integer kept beside Curves(), which starts as Nothing.
    ''' </summary>
    <Serializable()> Public Structure PlotDataSet
        Dim CurrentCurve As Integer
        Dim Curves() As CurveStructure
    End Structure

    ''' <summary>
    ''' ReadPlotData fills the fields in declaration order from Version to XProbShape, reading
    ''' GroupVars(1) to GroupVars(NumGroupVars) right after MaxGroupVars. BackgroundFrameAddEnds is
    ''' neither read nor reset by it, and GroupVars(0) gets a value only in that reader's default
    ''' branch.
    ''' </summary>
    <Serializable()> Public Structure PlotDataType
        Dim Version As Integer
        Dim BorderTop As Integer
        Dim BorderBottom As Integer
        Dim BorderLeft As Integer
        Dim BorderRight As Integer
        Dim DataHeight As Integer
        Dim DataWidth As Integer
        Dim GraphSizeHeight As Integer
        Dim GraphSizeWidth As Integer
        Dim PlotType As Integer
        Dim Overlay As Integer
        Dim Alpha As Double
        Dim N As Integer
        Dim ShowBackgroundFill As Integer
        Dim ShowBackgroundFrame As Integer
        Dim ShowInteriorFill As Integer
        Dim BackgroundFrame As LineGroupsStructure
        Dim BackgroundFill As FillStructure
        Dim BackgroundTransparency As Integer
        Dim InteriorTransparency As Integer
        Dim InteriorFill As FillStructure
        Dim NumPolys As Integer
        Dim NumConfLimits As Integer
        Dim NumSplines As Integer
        Dim SmoothSize As Integer
        Dim Xlogscale As Integer
        Dim Ylogscale As Integer
        Dim XMin As Double
        Dim XMax As Double
        Dim YMin As Double
        Dim YMax As Double
        Dim ZMin As Double
        Dim ZMax As Double
        Dim XAxisSet As Integer
        Dim YAxisSet As Integer
        Dim ZAxisSet As Integer
        Dim Line1Vert As Double
        Dim Line2Vert As Double
        Dim Line1Hort As Double
        Dim Line2Hort As Double
        Dim NumGroups As Integer
        Dim NumGroupVars As Integer
        Dim MaxGroupVars As Integer
        Dim GroupVars() As Integer
        Dim DataLabelVar As Integer
        Dim RadiusVar As Integer
        Dim RadiusPctMin As Integer
        Dim RadiusPctMax As Integer
        Dim Xadd As Double
        Dim Yadd As Double
        Dim Xpower As Integer
        Dim Ypower As Integer
        Dim Xprobscale As Integer
        Dim Yprobscale As Integer
        Dim YProbshape As Double
        Dim XProbShape As Double
        Dim BackgroundFrameAddEnds As LineAddEndsType
    End Structure

    ''' <summary>
    ''' The text fields MaxLineStr, MaxRefPtStr, MinLineStr and MinRefPtStr sit beside the Double
    ''' fields MaxLine, MaxRefPt, MinLine and MinRefPt. RefValue, RefLab, MinorValue, XMajor and
    ''' XMinor stay Nothing until they are sized. NumRefs, NumMinorValues, NMajor and NMinor are
    ''' separate Integers.
    ''' </summary>
    <Serializable()> Public Structure RefStructure
        Dim Version As Integer
        Dim Active As Integer
        Dim Characters As Integer
        Dim DecimalsIn As Integer
        Dim ExtendMinorTicks As Integer
        Dim Label As TextLineStructure
        Dim MaxHold As String
        Dim MaxLineStr As String
        Dim MaxRefPtStr As String
        Dim Maximum As Double
        Dim MinHold As String
        Dim MinLineStr As String
        Dim MinRefPtStr As String
        Dim Minimum As Double
        Dim MajorCountIn As Integer
        Dim MajorList As String
        Dim MajorUnitIn As Double
        Dim MajorUnitType As Integer
        Dim MajorType As Integer
        Dim MinorCountIn As Integer
        Dim MinorList As String
        Dim MinorType As Integer
        Dim Position As Integer
        Dim Rotation As Integer
        Dim Type As Integer
        Dim NumRefs As Integer
        Dim RefValue() As Double
        Dim RefLab() As String
        Dim MajorCount As Integer
        Dim MinorCount As Integer
        Dim MajorUnit As Double
        Dim Decimals As Integer
        Dim MaxPlot As Double
        Dim MinPlot As Double
        Dim MaxLine As Double
        Dim MinLine As Double
        Dim MaxRefPt As Double
        Dim MinRefPt As Double
        Dim DataMax As Double
        Dim DataMin As Double
        Dim DataMaxNice As Double
        Dim DataMinNice As Double
        Dim LabHeight As Single
        Dim LabWidth As Single
        Dim NumMinorValues As Integer
        Dim MinorValue() As Double
        Dim NMajor As Integer
        Dim NMinor As Integer
        Dim XMajor() As Double
        Dim XMinor() As Double
    End Structure

    <Serializable()> Public Structure SPSubsType
        Dim HVarNo As Integer
        Dim VVarNo As Integer
    End Structure

    ''' <summary>
    ''' Bundles the input text, an SpInParmsType and the XYData() array of PlotArrayType.
    ''' </summary>
    <Serializable()> Public Structure ScatterPlotInType
        Dim InString As String
        Dim SPL As SpInParmsType
        Dim XYData() As PlotArrayType
    End Structure

    ''' <summary>
    ''' Copying this record copies every embedded record by value. Its own arrays (Line, Order,
    ''' BorderOrderHort, BorderOrderVert, ExtraLines and ExtraLineAddEnds) and the arrays inside
    ''' nested records stay shared between the copies. NumItems, NumLines, NumOrder, NumSyms and
    ''' NumSymRefs are Integers stored apart from those arrays.
    ''' </summary>
    <Serializable()> Public Structure ScatterPlotType
        Dim Version As Integer
        Dim NumItems As Integer
        Dim NumLines As Integer
        Dim NumOrder As Integer
        Dim NumSyms As Integer
        Dim NumSymRefs As Integer
        Dim AxisTop As AxisParmsType
        Dim AxisBottom As AxisParmsType
        Dim AxisLeft As AxisParmsType
        Dim AxisRight As AxisParmsType
        Dim BorderBoxHort As BorderBoxPlotType
        Dim BorderBoxVert As BorderBoxPlotType
        Dim BorderDotHort As BorderDotPlotType
        Dim BorderDotVert As BorderDotPlotType
        Dim BorderDTraceHort As BorderDTraceType
        Dim BorderDTraceVert As BorderDTraceType
        Dim BorderHistoHort As BorderHistoType
        Dim BorderHistoVert As BorderHistoType
        Dim BorderOrderHort() As Integer
        Dim BorderOrderVert() As Integer
        Dim CLInd As LineType
        Dim CLMean As LineType
        Dim ConnLine As LineType
        Dim DataBarLeft As BarType
        Dim DataBarRight As BarType
        Dim DataBarTop As BarType
        Dim DataBarBottom As BarType
        Dim DataLineLeft As LineType
        Dim DataLineRight As LineType
        Dim DataLineTop As LineType
        Dim DataLineBottom As LineType
        Dim DataTickLeft As TickmarkStructure
        Dim DataTickRight As TickmarkStructure
        Dim DataTickTop As TickmarkStructure
        Dim DataTickBottom As TickmarkStructure
        Dim Line() As ActiveLineStructure
        Dim Line1Hort As Line1Type
        Dim Line1Vert As Line1Type
        Dim Line2Hort As Line1Type
        Dim Line2Vert As Line1Type
        Dim Labs As TitlesStructure
        Dim Legend As LegendType
        Dim Lowess As LineType
        Dim MeanLineHort As LineType
        Dim MeanLineVert As LineType
        Dim MedSmooth As LineType
        Dim Meta As MetaType
        Dim Order() As Integer
        Dim PD As PlotDataType
        Dim Poly As LineType
        Dim RegLine As LineType
        Dim ResidLine As LineType
        Dim Spline As LineType
        Dim Sun As SunFlowerStructure
        ''' <summary>
        ''' Symbols and ExtraSymbols are two independent SymbolGroupsStructure copies.
        ''' </summary>
        Dim Symbols As SymbolGroupsStructure
        Dim ExtraSymbols As SymbolGroupsStructure
        Dim Xfactor As Double
        Dim Yfactor As Double
        Dim Ex As DataLimitsType
        Dim ExtraLines() As ExtraLineStructure
        Dim NumExtraLines As Integer
        Dim ExtraLineAddEnds() As LineAddEndsType
        Dim MFName As String
    End Structure

    ''' <summary>
    ''' FontName and Text start as Nothing in a new instance.
    ''' </summary>
    <Serializable()> Public Structure ShapeStructure
        Dim Alphabet As Integer
        Dim CharacterSet As Integer
        Dim CodePage As Integer
        Dim FontName As String
        Dim ShapeType As Integer
        Dim Text As String
        Dim Value As Integer
    End Structure

    ''' <summary>
    ''' GroupName() is Nothing until it is sized, and NumGroups and NumRows are Integers held apart
    ''' from it.
    ''' </summary>
    <Serializable()> Public Structure SpInParmsType
        Dim EditInteractive As Integer
        Dim FormType As Integer
        Dim GraphicsInitType As Integer
        Dim GroupName() As String
        Dim Labels As SpLabelsStructure
        Dim MetaFileName As String
        Dim NumGroups As Integer
        Dim NumRows As Integer
    End Structure

    ''' <summary>
    ''' IsSplit is an Integer, not a Boolean, kept beside two TextLineStructure records.
    ''' </summary>
    <Serializable()> Public Structure SplitLabel
        Dim FirstLine As TextLineStructure
        Dim IsSplit As Integer
        Dim SecondLine As TextLineStructure
    End Structure

    ''' <summary>
    ''' ScatterPlotType embeds this record as Sun; MaxPetals and the three bin counts are Integers.
    ''' </summary>
    <Serializable()> Public Structure SunFlowerStructure
        Dim Version As Integer
        Dim Active As Integer
        Dim Line As LineGroupsStructure
        Dim LineAddEnds As LineAddEndsType
        Dim MaxPetals As Integer
        Dim NumXBins As Integer
        Dim NumYBins As Integer
        Dim NumZBins As Integer
    End Structure

    ''' <summary>
    ''' Holds a BrushType, a PenType and a FillStructure together. Text is a Boolean here, unlike
    ''' SymbolStructure.Text, which is a String.
    ''' </summary>
    <Serializable()> Public Structure SymType
        Dim Version As Double
        Dim Brsh As BrushType
        Dim PN As PenType
        Dim Fontnum As Double
        Dim Radius As Double
        Dim Text As Boolean
        Dim Type As Double
        Dim Fill As FillStructure
    End Structure

    ''' <summary>
    ''' Group(), Value() and Ref() are three arrays, each Nothing until it is sized, with NumGroups
    ''' and NumRefs as separate Integers.
    ''' </summary>
    <Serializable()> Public Structure SymbolGroupsStructure
        Dim Version As Integer
        Dim NumGroups As Integer
        Dim Group() As SymbolStructure
        Dim NumRefs As Integer
        Dim Value() As String
        Dim Ref() As SymbolRefStructure
        Dim ShowSymbols As Integer
    End Structure

    ''' <summary>
    ''' BorderColor is a System.Drawing.Color, and the two transparencies are separate Integers.
    ''' Shape and Fill are nested records that are copied with this one.
    ''' </summary>
    <Serializable()> Public Structure SymbolStructure
        Dim Version As Integer
        Dim BorderWidth As Integer
        Dim FontSize As Integer
        Dim PcntSize As Double
        Dim Radius As Double
        Dim BorderColor As Color
        Dim Shape As ShapeStructure
        Dim Fill As FillStructure
        Dim BorderColorTransparency As Integer
        Dim FillTransparency As Integer
        Dim Text As String
    End Structure

    ''' <summary>
    ''' LocationH and LocationV are text, while ShiftH, ShiftV, MarginAbove and MarginBelow are
    ''' Doubles. Text and TextHold are two independent strings.
    ''' </summary>
    <Serializable()> Public Structure TextLineStructure
        Dim Version As Double
        Dim Active As Double
        Dim Color As Integer
        Dim Font As FontType
        Dim HortAlign As Integer
        Dim LocationH As String
        Dim LocationV As String
        Dim MarginAbove As Double
        Dim MarginBelow As Double
        Dim Rotation As Double
        Dim ShiftH As Double
        Dim ShiftV As Double
        Dim Text As String
        Dim Transparency As Double
        Dim VertAlign As Integer
        Dim TextHold As String
        Dim VertPosition As Integer
    End Structure

    ''' <summary>
    ''' D() is Nothing until it is sized, and each TextSymbolEntry in it holds its own Code() array.
    ''' </summary>
    <Serializable()> Public Structure TextSymbolStructure
        Dim D() As TextSymbolEntry
        Dim N As Integer
    End Structure

    ''' <summary>
    ''' Unit is the only Double; the other fields are Integers.
    ''' </summary>
    <Serializable()> Public Structure TickParmsType
        Dim Version As Integer
        Dim Type As Integer
        Dim Length As Integer
        Dim Number As Integer
        Dim Width As Integer
        Dim Unit As Double
    End Structure

    ''' <summary>
    ''' Length and Transparency are Doubles, and Width is an Integer. ScatterPlotType holds four
    ''' bare copies of this record, and AxisParmsType holds two (TickMajor and TickMinor) plus one
    ''' inside DataTick.
    ''' </summary>
    <Serializable()> Public Structure TickmarkStructure
        Dim Version As Integer
        Dim Active As Integer
        Dim AxisFill As Integer
        Dim TickFill As FillStructure
        Dim Width As Integer
        Dim Length As Double
        Dim Position As Integer
        Dim Transparency As Double
    End Structure

    ''' <summary>
    ''' ReadTitles fills Version and the nine text lines in declaration order, then NumComments and
    ''' Comments(1) to Comments(NumComments). Comments(0) is allocated by its ReDim but never
    ''' filled.
    ''' </summary>
    <Serializable()> Public Structure TitlesStructure
        Dim Version As Integer
        Dim DataPoint As TextLineStructure
        Dim TitleLeft1 As TextLineStructure
        Dim TitleLeft2 As TextLineStructure
        Dim TitleRight1 As TextLineStructure
        Dim TitleRight2 As TextLineStructure
        Dim TitleBottom1 As TextLineStructure
        Dim TitleBottom2 As TextLineStructure
        Dim TitleTop1 As TextLineStructure
        Dim TitleTop2 As TextLineStructure
        Dim NumComments As Integer
        Dim Comments() As TextLineStructure
    End Structure

    ''' <summary>
    ''' Combines a DensityTraceType, a FiveNumberSummaryType, a median SymbolStructure and two
    ''' LineType records.
    ''' </summary>
    <Serializable()> Public Structure ViolinType
        Dim Version As Integer
        Dim Dtrace As DensityTraceType
        Dim MedianSym As SymbolStructure
        Dim Fns As FiveNumberSummaryType
        Dim IQRLine As LineType
        Dim AdjValueLine As LineType
    End Structure

    ''' <summary>
    ''' Six PointF values in start, end and origin pairs; PlotDataSet keeps these in Curves().
    ''' </summary>
    <Serializable()> Public Structure CurveStructure
        Dim StartPoint1 As PointF
        Dim StartPoint2 As PointF
        Dim EndPoint1 As PointF
        Dim EndPoint2 As PointF
        Dim OriginPoint1 As PointF
        Dim OriginPoint2 As PointF
    End Structure

    ''' <summary>
    ''' The element type of DensityTraceType.XY(,), holding two Doubles.
    ''' </summary>
    <Serializable()> Public Structure DensityPointStructure
        Dim Partner As Double
        Dim Values As Double
    End Structure

    ''' <summary>
    ''' LegendType keeps these in Entry(), and every measure here is a Double.
    ''' </summary>
    <Serializable()> Public Structure LegendEntryStructure
        Dim Height As Double
        Dim HortSymbol As Double
        Dim HortText As Double
        Dim MaxHeight As Double
        Dim MaxTitleHeight As Double
        Dim SymbolSpace As Double
        Dim TitleHeight As Double
        Dim TitleWidth As Double
        Dim Vert As Double
        Dim VerticalSpace As Double
        Dim WidthEntry As Double
        Dim WidthSymbol As Double
        Dim WidthText As Double
    End Structure

    ''' <summary>
    ''' The eight Dash and eight Space values are named Double fields rather than an array, so any
    ''' loop over them has to name each field.
    ''' </summary>
    <Serializable()> Public Structure LinePatternStructure
        Dim PatternChoice As Integer
        Dim Dash1 As Double
        Dim Dash2 As Double
        Dim Dash3 As Double
        Dim Dash4 As Double
        Dim Dash5 As Double
        Dim Dash6 As Double
        Dim Dash7 As Double
        Dim Dash8 As Double
        Dim Space1 As Double
        Dim Space2 As Double
        Dim Space3 As Double
        Dim Space4 As Double
        Dim Space5 As Double
        Dim Space6 As Double
        Dim Space7 As Double
        Dim Space8 As Double
    End Structure

    ''' <summary>
    ''' Eleven String fields, each Nothing in a new instance.
    ''' </summary>
    <Serializable()> Public Structure SpLabelsStructure
        Dim X As String
        Dim Y As String
        Dim Z As String
        Dim G As String
        Dim T As String
        Dim T1 As String
        Dim T2 As String
        Dim M As String
        Dim R As String
        Dim A As String
        Dim B As String
    End Structure

    ''' <summary>
    ''' LocationX and LocationY are text; SymbolGroupsStructure keeps these records in Ref().
    ''' </summary>
    <Serializable()> Public Structure SymbolRefStructure
        Dim Active As Integer
        Dim LocationX As String
        Dim LocationY As String
        Dim Valid As Integer
    End Structure

    ''' <summary>
    ''' Code() is Nothing until it is sized, with N kept as a separate Integer.
    ''' </summary>
    <Serializable()> Public Structure TextSymbolEntry
        Dim Code() As Integer
        Dim N As Integer
        Dim FixedFontName As String
    End Structure
    ''' <summary>
    ''' The limits are Integers, so fractional values stored here are rounded.
    ''' </summary>
    <Serializable()> Public Structure XYMinMaxType
        Dim NotFirst As Integer
        Dim XMin As Integer
        Dim XMax As Integer
        Dim YMin As Integer
        Dim YMax As Integer
    End Structure

    ''' <summary>
    ''' Unlike the records above, this one lacks &lt;Serializable()&gt;, so runtime serialization
    ''' rejects it and any serializable type that holds one.
    ''' </summary>
    Public Structure AXSubsType
        Dim Fmt As String
    End Structure

    ''' <summary>
    ''' Two Integer coordinates, not marked &lt;Serializable()&gt;.
    ''' </summary>
    Public Structure PointApiType
        Dim X As Integer
        Dim Y As Integer
    End Structure

End Module
End Namespace
