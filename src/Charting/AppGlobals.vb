' Holds the shared state of the Charting namespace: named numeric and text constants, number
' format strings, control characters, and public fields that any code can read or overwrite. A VB
' module has one shared copy, so each field exists once per application and keeps its value
' between calls. Code that reads a field therefore sees whatever value was last assigned to it.
' Initialized fields and fixed-size arrays are set up in declaration order when the module is
' first used. Unsized arrays and reference-type fields such as RecentFiles stay Nothing until
' assigned.
Namespace Charting
Module AppGlobals

    Public Const BlockSize8 As Short = 8
    Public Const BlockSize10 As Short = 10
    Public ReportSettings As ChartHelpers.ReportOptions
    Public LayoutSettings As ChartStructures.LayoutDescriptor
    Public ChartSettings As ChartHelpers.ChartOptions
    Public GridSettings As ChartHelpers.GridOptions
    Public PrintSettings As ChartHelpers.PrintOptions
    Public ColumnSettings As ChartHelpers.ColumnOptions
    Public ExportSettings As ChartHelpers.ExportOptions
    Public PageIndex As Integer
    Public TextSettings As ChartStructures.TextSymbolStructure
    ''' <summary>
    ''' String fields start as Nothing; VB's = operator and Len treat Nothing as an empty string,
    ''' but .NET members such as .Length throw on it.
    ''' </summary>
    Public HeaderText As String
    Public FooterText As String
    Public TitleText As String
    Public FontSettings As ChartStructures.FontType
    Public MetaSettings As ChartStructures.MetaType
    ''' <summary>
    ''' Declared without bounds, so these arrays are Nothing until some code ReDims or assigns them,
    ''' and indexing them before that throws NullReferenceException.
    ''' </summary>
    Public WidthTable() As Integer
    Public HeightTable() As Integer
    Public OffsetTable() As Integer
    Public DataSettings As FitLine
    Public RowCount As Integer
    Public ColumnCount As Integer
    Public ScaleFactor As Double
    Public DefaultFileName As String
    Public DefaultCount As Integer
    Public Const Value42 As Double = 42
    Public Const Value39 As Short = 39
    Public Const Value330 As Short = 330
    Public LineSettings As ColorTable
    Public Const Ratio012 As Double = 0.12
    Public Const Ratio050 As Double = 0.5
    Public Const UnitValue As Double = 1
    Public IsEnabled As Boolean
    Public Const Value5 As Integer = 5
    Public Const Value26 As Integer = 26
    Public Const Value35 As Integer = 35
    Public Const Zero As Integer = 0
    Public Const One As Integer = 1
    Public Const ErrorCode As Integer = -2147024809
    Public CurrentIndex As Integer
    Public CodePrefix As String
    Public ReportTitle As String
    Public ReportSubtitle As String
    Public OutputPath As String
    Public InputPath As String
    Public ProjectName As String
    Public UserName As String
    Public ComputerName As String
    Public LanguageCode As String
    Public CultureName As String
    Public DateText As String
    Public IsVisible As Boolean
    Public Const ValueZero As Double = 0
    Public Const ValueOne As Double = 1
    Public Const ValueTwo As Double = 2
    Public Const ValueThree As Double = 3
    Public Const ValueFour As Double = 4
    Public Const ValueFive As Double = 5
    Public Const ValueSix As Double = 6
    Public Const ValueSeven As Double = 7
    Public Const ValueEight As Double = 8
    Public Const ValueNine As Double = 9
    Public Const ValueTen As Double = 10
    Public Const ValueEleven As Double = 11
    Public Const ValueTwelve As Double = 12
    Public Const Value20 As Double = 20
    Public Const Value24 As Double = 24
    Public Const Value30 As Double = 30
    Public Const Value60 As Double = 60
    Public Const Value100 As Double = 100
    Public Const Value180 As Double = 180
    Public Const Value255 As Double = 255
    Public Const Value300 As Double = 300
    Public Const Value360 As Double = 360
    Public Const Value1010 As Double = 1010
    Public Const Value9000 As Double = 9000
    Public Const Tolerance0005 As Double = 0.0005
    Public Const Tolerance001 As Double = 0.01
    Public Const Ratio005 As Double = 0.05
    Public Const Ratio010 As Double = 0.1
    Public Const Ratio020 As Double = 0.2
    Public Const Ratio025 As Double = 0.25
    Public Const Ratio030 As Double = 0.3
    Public Const Ratio0375 As Double = 0.375
    Public Const Ratio040 As Double = 0.4
    Public Const Ratio050Alt As Double = 0.5
    Public Const Ratio075 As Double = 0.75
    Public Const Ratio09375 As Double = 0.9375
    ''' <summary>
    ''' These literals are cut to about 15 significant digits, so they differ from exact values in
    ''' the last places; for example, PiValue is 3.14159265358979 while Math.PI is
    ''' 3.141592653589793.
    ''' </summary>
    Public Const OneThird As Double = 0.333333333333333
    Public Const PiValue As Double = 3.14159265358979
    Public Const HalfPiValue As Double = 1.57079632679489
    Public Const TwoPiValue As Double = 6.28318530717958
    Public Const MaxExponent As Short = 709
    Public Const MinExponent As Short = -743
    ''' <summary>
    ''' Natural logarithms of 10 and 2 to 15 digits; LogTwo further down computes ln 2 again at
    ''' start-up through Math.Log, so the two may differ in the last digit.
    ''' </summary>
    Public Const LnTen As Double = 2.30258509299405
    Public Const LnTwo As Double = 0.693147180559945
    Public Const LargeValue1 As Double = 9.876E+300
    Public Const LargeValue2 As Double = 9.8888E+300
    Public Const MinDoubleLimit As Double = -1.7E+308
    Public Const Epsilon10 As Double = 0.0000000001
    Public Const NearOne As Double = 0.9999999999
    Public Const LargeValue3 As Double = 99996789
    Public Const TinyValue As Double = 1.111111E-300
    Public Const Epsilon12 As Double = 0.000000000001
    Public Const NearOneAlt As Double = 0.9999999912345
    ''' <summary>
    ''' 24 hours times 60 minutes gives 1440.
    ''' </summary>
    Public Const MinutesPerDay As Short = 1440
    ''' <summary>
    ''' NegativeMax, PositiveMax and MinDoubleLimit all lie inside the Double range of about
    ''' ±1.797E+308, so they are finite; doubling PositiveMax, for example, gives 2E+308 and
    ''' overflows to positive infinity.
    ''' </summary>
    Public Const NegativeMax As Double = -1.0E+308
    Public Const PositiveMax As Double = 1.0E+308
    Public Const NegativeLarge As Double = -1.0E+24
    Public SampleIndex As Integer
    Public MeanValue As Double
    Public DeviationValue As Double
    ''' <summary>
    ''' Two-dimensional arrays without bounds, which must be ReDim'd with both dimensions before any
    ''' element is used.
    ''' </summary>
    Public MatrixA(,) As Double
    Public MatrixB(,) As Double
    Public VectorCount As Integer
    Public VectorValues() As Double
    ''' <summary>
    ''' Custom .NET numeric format strings: each 0 forces a digit and each # prints one only when
    ''' needed, so the leading # signs never pad; for example, 1234.5678 formats as "1234.6" with
    ''' FormatOneDecimal and as "1234.5678" with FormatFour.
    ''' </summary>
    Public Const FormatSix As String = "#0.000000"
    Public Const FormatFour As String = "#0.0000"
    Public Const FormatOneDecimal As String = "###########0.0"
    Public Const FormatTwoDecimal As String = "###########0.00"
    Public Const FormatThreeDecimal As String = "#########0.000"
    Public Const FormatFourDecimal As String = "#########0.0000"
    Public Const FormatSixDecimal As String = "#########0.000000"
    Public Const FormatEightDecimal As String = "#########0.00000000"
    Public Const FormatTenDecimal As String = "#########0.0000000000"
    Public Const FormatTwoFixed As String = "###0.00"
    Public Const FormatZeroDecimal As String = "#########0"
    ''' <summary>
    ''' Sixteen decimals with an exponent of at least three digits that always shows its sign; for
    ''' example, 1234.5 becomes "1.2345000000000000E+003".
    ''' </summary>
    Public Const FormatScientific As String = "0.0000000000000000E+000"
    ''' <summary>
    ''' Chr with a constant argument is a constant expression, which lets these control characters
    ''' be Const; Chr(9), Chr(10) and Chr(13) are tab, line feed and carriage return.
    ''' </summary>
    Public Const NullChar As String = Chr(0)
    Public Const CharCode1 As String = Chr(1)
    Public Const CharCode2 As String = Chr(2)
    Public Const CharCode3 As String = Chr(3)
    Public Const CharCode4 As String = Chr(4)
    Public Const CharCode5 As String = Chr(5)
    Public Const CharCode6 As String = Chr(6)
    Public Const CharCode7 As String = Chr(7)
    ''' <summary>
    ''' NewLine holds only a line feed, whereas CrLf holds the two-character carriage return and
    ''' line feed pair.
    ''' </summary>
    Public Const NewLine As String = Chr(10)
    Public Const CarriageReturn As String = Chr(13)
    Public Const Space As String = " "
    Public Const NullSpace As String = Chr(0) & " "
    Public Const Quote As String = Chr(34)
    Public Const Period As String = "."
    Public Const Comma As String = ","
    Public Const Tab As String = Chr(9)
    Public Const CrLf As String = Chr(13) & Chr(10)
    Public Const BarLine As String = "||||||||||||||||||||||||||||||||||||||||"
    Public ColorSettings As MacroRunner.SessionState
    Public ModeSwitch As SwitchState
    Public LastMessage As String
    Public SelectedRow As Integer
    Public SelectedName As String
    Public SelectedColumn As Integer
    Public SelectedKey As String
    Public PageLayoutSettings As Codes.PageLayout2
    Public Const Value3131 As Double = 3131
    Public Const TreeCode As String = "TREE3131"
    Public WindowIndex As Integer
    Public WindowPlacement As PassStructures.WindowPlacementType
    Public SummaryData As SystemInfo
    Public IsActive As Boolean
    Public StatusCode As Integer
    Public StatusText As String
    Public SourceName As String
    Public TargetName As String
    Public FilterText As String
    Public AnalysisData As ScreenScaling
    Public SampleCount As Integer
    Public GroupCount As Integer
    Public ItemCount As Integer
    Public DisplayText As String
    Public PanelForms() As PASS_2010.PanelFrm
    Public ScaleValue As Double
    Public StartIndex As Integer
    Public EndIndex As Integer
    Public LeftMargin As Integer
    Public TopMargin As Integer
    Public LineSpacing As Double
    Public FontName As String
    Public FontStyleName As String
    Public LineStructure As ChartStructures.TextLineStructure
    Public PageWidth As Integer
    Public PageHeight As Integer
    Public MarginTop As Integer
    Public MarginBottom As Integer
    Public MarginLeft As Integer
    Public MarginRight As Integer
    Public ColumnWidth As Integer
    Public RowHeight As Double
    Public FirstRow As Integer
    Public LastRow As Integer
    Public GapSize As Integer
    Public LabelText As String
    Public ValueLabel As String
    Public MinValue As Double
    Public MaxValue As Double
    Public MinIndex As Integer
    Public MaxIndex As Integer
    Public PointCount As Integer
    Public SeriesCount As Integer
    Public PictureSizeMode As PictureBoxSizeMode
    Public PictureSizeModeAlt As PictureBoxSizeMode
    Public ImageScale As Double
    Public ImageIndex As Integer
    Public OffsetX As Double
    Public OffsetY As Double
    Public StartValue As Double
    Public EndValue As Double
    Public StepValue As Double
    Public ThresholdValue As Double
    Public ToleranceValue As Double
    Public TimeStamp As Long
    Public SampleRecordSettings As PassStructures.Dimensions
    Public ProcessIndex As Integer
    Public IsRunning As Boolean
    Public RetryCount As Integer
    Public TimeoutSeconds As Integer
    Public BatchSize As Integer
    Public ImportSettings As ReportWriter.PageSizeKind
    Public ExportFormatSettings As ReportWriter.Orientation2
    Public ProcessData As ReportPosition
    Public OutputForms() As PASS_2010.OutputFrm
    Public OutputForm As PASS_2010.OutputFrm
    Public ActiveOutputForm As PASS_2010.OutputFrm
    ''' <summary>
    ''' StringCollection is a class, so RecentFiles stays Nothing until an instance is created and
    ''' assigned.
    ''' </summary>
    Public RecentFiles As System.Collections.Specialized.StringCollection
    Public FileCount As Integer
    Public FileIndex As Integer
    Public IsLoaded As Boolean
    Public IsSaved As Boolean
    Public IsDirty As Boolean
    Public LineCount As Integer
    Public ColumnIndex As Integer
    Public FileSize As Long
    Public ErrorCount As Integer
    Public WarningCount As Integer
    Public ResultCount As Integer
    Public ResultText As String
    Public FieldCount As Integer
    Public ValueCount As Integer
    Public GroupIndex As Integer
    Public NameCount As Integer
    Public NameList() As String
    Public TitleCount As Integer
    Public TitleList() As String
    Public LabelCount As Integer
    Public LabelList() As String
    Public UnitCount As Integer
    Public UnitList() As String
    Public KeyList() As String
    Public ColumnCount2 As Integer
    Public RowCount2 As Integer
    Public TestCount As Integer
    Public NormalityTests() As SampleSizeTypes.NormalityTestType
    Public SampleValues() As Double
    Public ReferenceValues() As Double
    Public ProbCalcCount As Integer
    Public ProbCalcTypes() As PASS_2010.ProbCalcType
    Public ProbIndex As Integer
    Public ProbCount As Integer
    Public ProbLimit As Integer
    Public ProbOffset As Integer
    ''' <summary>
    ''' Unlike the Const members above, these fields have initializers that run once when the module
    ''' is first used, and any code can overwrite them later; all four Flag fields start at 1.
    ''' </summary>
    Public SingleScale As Single = 5.0F
    Public LargeConstant As Double = 8012252554.4242
    ''' <summary>
    ''' The bound 330 is an upper index, so the array has 331 Integer elements, 0 to 330, all
    ''' starting at 0.
    ''' </summary>
    Public ValueTable(330) As Integer
    Public DefaultTwo As Integer = 2
    Public DefaultOne As Integer = 1
    Public FlagOne As Integer = 1
    Public FlagTwo As Integer = 1
    Public FlagThree As Integer = 1
    Public FlagFour As Integer = 1
    ''' <summary>
    ''' Math.Log and Math.Sqrt are not constant expressions, so these values are computed at module
    ''' start-up and stored in fields rather than in Const members.
    ''' </summary>
    Public LogTwo As Double = Math.Log(2)
    ''' <summary>
    ''' Holds DBNull.Value, not Nothing, so a check against it needs Is DBNull.Value or IsDBNull
    ''' rather than Is Nothing.
    ''' </summary>
    Public EmptyValue As Object = DBNull.Value
    Public SqrtTwo As Double = Math.Sqrt(2)
    Public DefaultSix As Integer = 6
    Public DefaultTwoAlt As Integer = 2
    ''' <summary>
    ''' Each bound is an upper index: LabelsA and LabelsB hold 17 entries (0 to 16), SampleRecords
    ''' holds 2, FlagTable holds 101 False values and IndexC holds 1.
    ''' </summary>
    Public LabelsA(16) As String
    Public LabelsB(16) As String
    Public MaxRecords As Integer = 305
    Public SampleRecords(1) As PassStructures.Dimensions
    Public DefaultSixAlt As Integer = 6
    Public FlagTable(100) As Boolean
    ''' <summary>
    ''' The bound is evaluated once at module initialization, after MaxRecords has been set to 305
    ''' earlier in declaration order. That gives an upper index of 355 and 356 records, and changing
    ''' MaxRecords later does not resize the array.
    ''' </summary>
    Public RegionRecords(MaxRecords + 50) As Codes.RegionRecord
    Public IndexA(8) As Integer
    Public IndexB(8) As Integer
    Public IndexC(0) As Integer
    Public IndexD(8) As Integer
    Public IndexE(20) As Integer

    ''' <summary>
    ''' On is bracketed because it is a VB keyword; Off is 0, so any unassigned SwitchState field
    ''' such as ModeSwitch reads as Off.
    ''' </summary>
    Public Enum SwitchState As Integer
        Off = 0
        [On] = 1
    End Enum

End Module
End Namespace
