' Declares the records that the repeated-measures and multivariate power code passes around, with
' no procedures of its own. Grid is the top record: it holds arrays of GridFactor, FitState,
' GridHypothesis, GridStage and GridEntry, and FitState, GridStage and GridEntry each carry a
' ValueCell, so one Grid nests the whole design and its results. All of these are Structures, so
' assigning one copies its scalar fields while its arrays stay shared by reference. Every array
' starts as Nothing and every count is a separate field, so an array must be ReDimmed and its
' count set before a loop reads it.
Namespace Charting
''' <summary>
''' Records of the repeated-measures and multivariate power routines (Estimator, ReportModule,
''' StatisticsCalculator): the design grid with its factors, hypotheses, terms and stages, the
''' result cell of one test, and the inputs of the simulation search. Arrays are used from index 1.
''' </summary>
Module Model2

    ''' <summary>
    ''' Result of one test or term: degrees of freedom, statistics, noncentralities and power per
    ''' test (arrays indexed by test), plus the report cells (labels, totals, percentages) and the
    ''' period figures written by Estimator.ExportCells.
    ''' </summary>
    Structure ValueCell
        Dim Kind As Integer
        Dim Mode As Integer
        Dim Status As Integer
        Dim WithinFlag As Integer
        Dim TermName As String
        Dim FactorCountInTerm As Integer
        Dim CellCount As Integer
        Dim BetweenCellCount As Integer
        ''' <summary>
        ''' TotalN is a separate scalar and is not derived from GroupSizes here. The two agree only
        ''' when whatever fills one also sets the other.
        ''' </summary>
        Dim GroupSizes() As Double
        Dim TotalN As Double
        Dim SolveValue As Double
        Dim SampleCount As Double
        Dim FactorWeights() As Double
        Dim ModelInfo As String
        Dim Alpha As Double
        Dim EffectDf As Double
        Dim EffectSum As Double
        Dim ErrorDf As Double
        Dim HypothesisDf As Double
        Dim ResidualDf As Double
        Dim ErrorRank As Double
        Dim HypothesisRank As Double
        Dim HypothesisSS As Double
        Dim ErrorSS As Double
        Dim TraceE As Double
        Dim TraceH As Double
        Dim ParamA As Double
        Dim ParamB As Double
        Dim ParamASquared As Double
        Dim ParamBSquared As Double
        Dim MinDim As Double
        Dim RowRank As Double
        Dim ColumnRank As Double
        Dim MinRank As Double
        Dim RowRankSquared As Double
        Dim ColumnRankSquared As Double
        Dim Epsilon As Double
        Dim EpsilonCorrection As Double
        Dim AdjustedEpsilon As Double
        Dim EffectSize As Double
        Dim EffectScale As Double
        ''' <summary>
        ''' NumeratorDf through Power are per-test arrays, each dimensioned on its own. With arrays
        ''' used from index 1, three tests need ReDim Power(3), which gives slots 0 to 3 and leaves
        ''' slot 0 unused.
        ''' </summary>
        Dim NumeratorDf() As Double
        Dim DenominatorDf() As Double
        Dim TestStatistic() As Double
        Dim RawStatistic() As Double
        Dim FValue() As Double
        Dim EffectF() As Double
        Dim CriticalF() As Double
        Dim CriticalValue() As Double
        Dim Lambda() As Double
        Dim Noncentrality() As Double
        Dim Beta() As Double
        Dim BetaError() As Double
        Dim Power() As Double
        Dim Label As String
        Dim Description As String
        Dim Code As String
        Dim Short_Description As String
        Dim Level As Integer
        Dim ResponseType As Integer
        Dim CategoryCount As Integer
        Dim Maximum As Double
        Dim Direction As Integer
        Dim PrimaryValue As Double
        Dim SecondaryValue As Double
        Dim Total As Double
        Dim Divisor As Double
        Dim OverallPercentage As Double
        ''' <summary>
        ''' ItemPercentages and Values1 to Values9 have no count field in this structure, so their
        ''' used length must be read from UBound.
        ''' </summary>
        Dim ItemPercentages() As Double
        Dim Values1() As Double
        Dim Values2() As Double
        Dim Values3() As Double
        Dim Values4() As Double
        Dim Values5() As Double
        Dim Values6() As Double
        Dim Values7() As Double
        Dim Values8() As Double
        Dim Values9() As Double
        Dim Period_ROM_Before_Pit_Grade_Consideration As Double
        Dim Period_Mine_Adjust_Percent As Double
        Dim Process_Grade As Double
        Dim TIC As Double
        Dim TIC_Carried_Forward As Double
        Dim Mining_Grade_ROM_Mining_Pit As Double
        Dim Mining_Grade_ROM_Process_Pit As Double
        Dim Mining_Grade_Strip_Length As Double
        ''' <summary>
        ''' The carr_ arrays are reference fields. When a ValueCell is copied, for example from
        ''' Terms(k).Results into a local, the copy and the original point at the same arrays:
        ''' writing an element through either changes both, while the scalar fields are copied
        ''' apart.
        ''' </summary>
        Dim carr_Begin() As Double
        Dim carr_End() As Double
        Dim carr_Mining_Grade() As Double
        Dim carr_Mining_TIC() As Double
        Dim carr_Period_Grade() As Double
        Dim carr_Period_OB() As Double
        Dim carr_Period_ROM() As Double
        Dim carr_Period_Strip_Ratio() As Double
    End Structure

    ''' <summary>
    ''' One fitted series (Estimator.FitSeries) and one model term: the six-factor mask, the
    ''' between and within contrasts of the term (RowCount x ColCount) and its results.
    ''' </summary>
    Structure FitState
        ''' <summary>
        ''' Cell is a nested structure, so reading Terms(k).Cell into a local gives a copy. Changes
        ''' must be written back through Terms(k).Cell, or they are lost.
        ''' </summary>
        Dim Cell As FitCell
        Dim Confidence As Double
        Dim IsVariable As Integer
        Dim VariableName As String
        Dim ValueCount As Integer
        ''' <summary>
        ''' ValueCount is stored beside Values, not taken from its bound, so after a ReDim Preserve
        ''' of Values the count must be moved in step.
        ''' </summary>
        Dim Values() As Double
        Dim Deviations() As Double
        ''' <summary>
        ''' Nothing in the declaration fixes FactorMask's length at six; that bound comes only from
        ''' how the array is dimensioned.
        ''' </summary>
        Dim FactorMask() As Integer
        Dim RowCount As Integer
        Dim ColCount As Integer
        ''' <summary>
        ''' BetweenContrast and WithinContrast are two-dimensional, so ReDim Preserve can grow only
        ''' their last dimension. Changing RowCount while keeping data needs a new array and a copy.
        ''' </summary>
        Dim BetweenContrast(,) As Double
        Dim WithinContrast(,) As Double
        ''' <summary>
        ''' Results nests a whole ValueCell, with its many arrays, inside each term, so Grid.Terms
        ''' holds one result record per term.
        ''' </summary>
        Dim Results As ValueCell
    End Structure

    ''' <summary>
    ''' All four fields of FitCell are value types, so unlike a ValueCell, a copy of it shares
    ''' nothing with the original.
    ''' </summary>
    Structure FitCell
        Dim Probability As Double
        Dim Order As Integer
        Dim StepCount As Integer
        Dim Sigma As Double
    End Structure

    ''' <summary>
    ''' One factor of the design: its levels and contrast matrix (Rows x Columns, or ContrastCount
    ''' x LevelCount for the hypothesis builder).
    ''' </summary>
    Structure GridFactor
        Dim Name As String
        Dim Active As Integer
        Dim Defined As Integer
        Dim Levels As Integer
        Dim LevelCount As Integer
        Dim ContrastCount As Integer
        Dim Rows As Integer
        Dim Columns As Integer
        ''' <summary>
        ''' Contrast is sized either Rows by Columns or ContrastCount by LevelCount, and the
        ''' structure does not check its bounds against whichever pair is set.
        ''' </summary>
        Dim Contrast(,) As Double
    End Structure

    ''' <summary>
    ''' Each matrix has its own row and column counts, and each pair describes only its own matrix.
    ''' ReDimming one matrix means updating its matching pair.
    ''' </summary>
    Structure GridHypothesis
        Dim FactorIncluded() As Integer
        Dim BetweenRows As Integer
        Dim BetweenColumns As Integer
        Dim BetweenMatrix(,) As Double
        Dim WithinRows As Integer
        Dim WithinColumns As Integer
        Dim WithinMatrix(,) As Double
    End Structure

    ''' <summary>
    ''' A stage stores its outcome in its own ValueCell, separate from any term's Results, beside
    ''' the hypothesis and contrast matrices sized by HypothesisRows and ContrastColumns.
    ''' </summary>
    Structure GridStage
        Dim HypothesisRows As Integer
        Dim ContrastColumns As Integer
        Dim HypothesisMatrix(,) As Double
        Dim ContrastMatrix(,) As Double
        Dim Result As ValueCell
    End Structure

    ''' <summary>
    ''' Includes has no count field, so its length is read from UBound.
    ''' </summary>
    Structure GridEntry
        Dim Includes() As Integer
        Dim Result As ValueCell
    End Structure

    ''' <summary>
    ''' Grid, ChartGrid and DesignInputType each hold their own arrays of these small value records.
    ''' Those arrays stay independent unless one is assigned to another, which shares it.
    ''' </summary>
    Structure PlotOptions
        Dim NP As Integer
        Dim PowerId As Integer
        Dim ShowPlots As Integer
        Dim DecimalPltProbs As Integer
    End Structure

    Structure ChartOptions
        Dim PowerDisplay As Integer
    End Structure

    ''' <summary>
    ''' The design grid: factors, terms, hypotheses and stages, the means and covariance inputs,
    ''' the report settings, and the period report criteria read by Estimator.ExportCells.
    ''' </summary>
    Structure Grid
        Dim Caption As String
        Dim Title As String
        Dim ErrorMessage As String
        Dim ErrorText As String
        Dim ConditionText As String
        ''' <summary>
        ''' Nothing ties FactorCount, BetweenFactorCount and WithinFactorCount to each other or to
        ''' UBound(Factors). A new Grid has FactorCount 0 and Factors Nothing, so a loop from 1 To
        ''' FactorCount runs no pass and never touches the array.
        ''' </summary>
        Dim Factors() As GridFactor
        Dim FactorCount As Integer
        Dim BetweenFactorCount As Integer
        Dim WithinFactorCount As Integer
        Dim FactorWeights() As Double
        ''' <summary>
        ''' Terms, Hypotheses, Stages and Entries are arrays of structures. An element changed
        ''' through a local copy, such as Dim t = Terms(k), is not stored until Terms(k) = t is
        ''' assigned.
        ''' </summary>
        Dim Terms() As FitState
        Dim TermCount As Integer
        Dim TermIndex As Integer
        Dim Hypotheses() As GridHypothesis
        Dim Stages() As GridStage
        Dim Entries() As GridEntry
        Dim Scales() As Double
        ''' <summary>
        ''' CrossProducts, ErrorCovariance, MeanMatrix, Covariance and CovarianceInput are
        ''' two-dimensional Double arrays, so a Grid copied by assignment shares them with the
        ''' original.
        ''' </summary>
        Dim CrossProducts(,) As Double
        Dim ErrorCovariance(,) As Double
        Dim ModelInfo As String
        Dim SampleCount As Double
        Dim VariableCount As Integer
        Dim TotalCount As Double
        Dim TotalN As Double
        Dim GroupCount As Integer
        ''' <summary>
        ''' GroupCount is kept apart from GroupSizes and GroupLabels. With arrays from index 1, a
        ''' GroupCount of 3 pairs with an upper bound of 3 on both arrays, and a mismatch is not
        ''' detected here.
        ''' </summary>
        Dim GroupSizes() As Double
        Dim GroupLabels() As String
        Dim BetweenCellCount As Integer
        Dim MeasureCount As Integer
        Dim TimePoints() As Integer
        Dim MeansText As String
        Dim MeansCount As Integer
        Dim MeansValues() As Double
        Dim MeanVector() As Double
        Dim MeanVectorCount As Integer
        Dim MeanMatrix(,) As Double
        Dim MeanScales() As Double
        Dim MeanScaleCount As Integer
        Dim StdDevs() As Double
        Dim Covariance(,) As Double
        Dim CovarianceMode As Integer
        Dim CovarianceLabel As String
        Dim CovarianceText As String
        Dim CovarianceColumns As String
        ''' <summary>
        ''' CovarianceColumns holds text, while CovarianceColumnCount and CovarianceColumnIndexes
        ''' hold numbers. The structure keeps both forms and does not derive one from the other.
        ''' </summary>
        Dim CovarianceColumnCount As Integer
        Dim CovarianceColumnIndexes() As Integer
        Dim CovarianceInput(,) As Double
        Dim CorrelationPattern As Integer
        Dim PatternOption As Integer
        Dim PatternText As String
        Dim BaseCorrelation As Double
        Dim ParamA As Double
        Dim FarCorrelation As Double
        Dim MaxDistance As Double
        Dim Value As Double
        Dim ContrastOption As Integer
        Dim ResponseColumns As String
        Dim UseSpreadsheet As Integer
        Dim SearchOption As Integer
        Dim SolveMode As Integer
        Dim SolveValue As Double
        Dim MaxIterations As Integer
        Dim ReportOption As Integer
        Dim ShowSummary As Integer
        Dim ShowDefinitions As Integer
        Dim ShowCovariance As Integer
        Dim ShowReferences As Integer
        Dim ShowMeans As Integer
        Dim DecimalsPower As Integer
        Dim DecimalsEffect As Integer
        Dim DecimalsN As Integer
        Dim RatioFormatIndex As Integer
        Dim TotalFormatIndex As Integer
        Dim ValueFormatMode As Integer
        Dim TestIndex As Integer
        Dim SelectedTestCount As Integer
        ''' <summary>
        ''' SelectedTestCount is a plain integer and is not computed from TestSelected here. The
        ''' test arrays beside it are each dimensioned separately.
        ''' </summary>
        Dim TestSelected() As Integer
        Dim TestNames() As String
        Dim TestLabels() As String
        Dim TestDescriptions() As String
        Dim MaxReportRows As Integer
        Dim LastRow As Integer
        Dim SectionCount As Integer
        Dim ItemCount As Integer
        Dim CurrentItem As Integer
        Dim ItemNames() As String
        Dim FirstSetting As Integer
        Dim SecondSetting As Integer
        Dim ThirdSetting As Integer
        Dim FourthSetting As Integer
        Dim TextFlag As Integer
        Dim XSpec As String
        Dim StartText As String
        Dim EndText As String
        Dim RangeMode As Integer
        Dim PointCount As Integer
        ''' <summary>
        ''' PointCount is a separate integer, not the bound of XValues or RangeValues.
        ''' </summary>
        Dim XValues() As Double
        Dim RangeValues() As Double
        Dim Plots() As PlotOptions
        Dim Charts() As ChartOptions
        Dim Options() As String
        Dim Items() As String
        Dim Titles() As String
        Dim Labels() As String
        Dim Notes() As String
        ''' <summary>
        ''' In a new Grid these fields are 0 or Nothing, so anything that reads them before they are
        ''' assigned gets those defaults.
        ''' </summary>
        Dim lngFormat_Tonnes As Integer
        Dim lngFormat_Grade As Integer
        Dim lngFormat_TIC As Integer
        Dim lngMax_Level As Integer
        Dim lngMiningPeriodType As Integer
        Dim lngStrLenAnnMsg As Integer
        Dim strLast_Description As String
        Dim carr_Mine_Tonnes() As Double
        Dim carr_Type_Descriptions() As String
    End Structure

    ''' <summary>
    ''' The arrays a chart grid holds (Estimator.InitializeChartGrid), with the bounds of Grid.
    ''' </summary>
    Structure ChartGrid
        ''' <summary>
        ''' These fields have the same types as the matching Grid fields, so grid.Plots =
        ''' chartGrid.Plots hands over the array itself without copying elements, and later writes
        ''' through either show in both.
        ''' </summary>
        Dim Charts() As ChartOptions
        Dim Options() As String
        Dim Plots() As PlotOptions
        Dim Items() As String
        Dim Titles() As String
        Dim Labels() As String
        Dim Notes() As String
        Dim Factors() As GridFactor
    End Structure

    ''' <summary>
    ''' State of the sample-size search on the noncentral F power (StatisticsCalculator).
    ''' </summary>
    Structure PowerSearchType
        ''' <summary>
        ''' Every field is a value type and the record holds no arrays, so copying it gives a full
        ''' snapshot of the search state that later changes to either side do not affect.
        ''' </summary>
        Dim DesignType As Integer
        Dim GroupCount As Integer
        Dim RatioMode As Integer
        Dim AllocationRatio As Double
        Dim N As Double
        Dim N2 As Double
        Dim Alpha As Double
        Dim Beta As Double
        Dim TargetBeta As Double
        Dim Power As Double
        Dim EffectSize As Double
        Dim EffectScale As Double
        Dim Lambda As Double
        Dim DF1 As Double
        Dim DF2 As Double
        Dim CriticalValue As Double
    End Structure

    ''' <summary>
    ''' Inputs of the simulated design (StatisticsCalculator.LoadSimulationInputs): groups, means,
    ''' standard deviations, the covariance pattern and the report settings read from the sheet.
    ''' </summary>
    Structure DesignInputType
        ''' <summary>
        ''' The means, standard deviations, covariance, pattern, plots and charts here are fields of
        ''' their own, so filling this record does not fill the matching Grid fields.
        ''' </summary>
        Dim DesignType As Integer
        Dim GroupMode As Integer
        Dim FixN As Integer
        Dim N0Item As Integer
        Dim ItemSwitch As Integer
        Dim GroupCount As Integer
        Dim Means() As Double
        Dim MeansSpec As String
        Dim MeansFromColumns As Integer
        Dim StdDevs() As Double
        Dim FirstSDText As String
        Dim LastSDText As String
        Dim SpacingMode As Integer
        Dim Times() As Integer
        ''' <summary>
        ''' Covariance and CovInput are two-dimensional, so ReDim Preserve keeps their data only
        ''' when the last dimension changes.
        ''' </summary>
        Dim Covariance(,) As Double
        Dim CovarianceMode As Integer
        Dim CovColumns As String
        Dim CovColCount As Integer
        Dim CovCols() As Integer
        Dim CovInput(,) As Double
        Dim CorrPattern As Integer
        Dim Rho As Double
        Dim RhoText As String
        Dim RhoBeyondLag As Double
        Dim MaxLag As Double
        Dim Delta As Double
        Dim Theta As Double
        Dim EffectSize As Integer
        Dim RatioMode As Integer
        Dim AllocationText As String
        Dim SolveForText As String
        Dim TestText As String
        Dim HypothesisText As String
        Dim ErrorMessage As String
        Dim ReportType As Integer
        Dim ReportTypeSaved As Integer
        Dim OutputCount As Integer
        Dim DecimalPlaces As Integer
        Dim Simulations As Integer
        Dim Setting161 As Integer
        Dim Setting162 As Integer
        Dim Setting176 As Integer
        Dim Setting180 As Integer
        Dim Setting182 As Integer
        Dim Setting183 As Integer
        Dim Setting191 As Integer
        Dim Setting193 As Integer
        Dim LabelA() As String
        Dim LabelB() As String
        Dim LabelC() As String
        ''' <summary>
        ''' Plots and Charts are separate from Grid.Plots and Grid.Charts unless one array is
        ''' assigned to the other.
        ''' </summary>
        Dim Plots() As PlotOptions
        Dim Charts() As ChartOptions
    End Structure

End Module
End Namespace
