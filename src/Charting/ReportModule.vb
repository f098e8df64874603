' Builds power-analysis results for the terms of a repeated-measures design with between-subject
' factors and within-subject measures, and formats report sentences from them. ReadPassInputs runs
' first: it copies worksheet settings into a Model2.Grid, builds each factor's contrast matrix,
' lists the factor-combination terms, reads the group-by-measure means from the spreadsheet, and
' builds the covariance matrix. ComputeFitParameters then takes one term and one mean scale from
' that grid, forms its hypothesis and error matrices, and fills the term's Results with three
' multivariate test statistics, their F degrees of freedom, noncentrality and power.
' FormatReportLine reads a grid and a Results record and writes one text line.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
Module ReportModule

    ''' <summary>
    ''' Fills lines(row) from string-table templates, swapping each placeholder token for a value
    ''' from grid or results. lineKind 0 replaces the line with a design summary. lineKind 1 appends
    ''' to whatever text lines(row) already holds and describes one item of a list of grid.ItemCount
    ''' items. Any other lineKind leaves the line unchanged. Resource ids are passed through
    ''' GetResourceId and are not interpreted here.
    ''' </summary>
    Public Sub FormatReportLine(ByRef lineKind As Integer, ByRef row As Integer, ByRef column As Integer, ByRef item As Integer, ByRef lines As String(), ByRef grid As Model2.Grid, ByRef results As Model2.ValueCell)
        Dim numText As String

        ' No line is written past grid.MaxReportRows. ReadPassInputs sets that limit to 0 when its
        ' report flag is off, which suppresses every row from 1 upward.
        If row > grid.MaxReportRows Then
            Exit Sub
        End If
        Select Case lineKind
            Case 0
                lines(row) = StringTable5.GetResourceId(1343691)
                lines(row) = lines(row) & StringTable5.GetResourceId(1343829)
                lines(row) = lines(row) & StringTable5.GetResourceId(1343965)
                If grid.BetweenFactorCount = 1 Then
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1343988), "", "")
                Else
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1343988), StringTable5.GetResourceId(1343999), StringTable5.GetResourceId(984866))
                End If
                If grid.MeasureCount = 1 Then
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344002), "", "")
                Else
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344002), StringTable5.GetResourceId(1343999), StringTable5.GetResourceId(984866))
                End If
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344011), Trim(CStr(grid.BetweenFactorCount)), StringTable5.GetResourceId(984866))
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344020), Trim(CStr(grid.WithinFactorCount)), StringTable5.GetResourceId(984866))
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(321895), Trim(CStr(grid.GroupCount)), StringTable5.GetResourceId(984866))
                ' SolveMode 0 means a list of means was supplied, so the solved value is shown
                ' formatted with a resource prefix. Any other mode shows it as plain trimmed text.
                If grid.SolveMode = 0 Then
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(323261), StringTable5.GetResourceId(1344029) & FormattingHelpers.FormatNumeric(results.SolveValue, AppGlobals.LabelsB(1)), StringTable5.GetResourceId(984866))
                Else
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(323261), Trim(CStr(results.SolveValue)), StringTable5.GetResourceId(984866))
                End If
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(984859), Trim(CStr(results.TotalN)), StringTable5.GetResourceId(984866))
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1199449), Trim(CStr(grid.MeasureCount)), StringTable5.GetResourceId(984866))

            ' The connector before this item depends on where the item falls in the list. The last
            ' item (item = ItemCount) gets one text, and the one before it gets a text that
            ' depends on whether there are exactly two items. Every earlier item gets a third
            ' text.
            Case 1
                lines(row) = lines(row) & StringTable5.GetResourceId(1344058)
                lines(row) = lines(row) & StringTable5.GetResourceId(1344163)
                If item = grid.ItemCount Then
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(136506), StringTable5.GetResourceId(136506))
                ElseIf item = grid.ItemCount - 1 Then
                    If grid.ItemCount = 2 Then
                        lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(1204318), StringTable5.GetResourceId(136506))
                    Else
                        lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(1344243), StringTable5.GetResourceId(136506))
                    End If
                Else
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(55867), StringTable5.GetResourceId(136506))
                End If
                ' Test names are stored at indices 2 to 4, matching the TestIndex offset that
                ' ReadPassInputs applies.
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1344254), grid.TestNames(grid.TestIndex), StringTable5.GetResourceId(136506))
                ' A value equal to AppGlobals.MinDoubleLimit marks a result that was not computed,
                ' so the token becomes empty text. Otherwise power is shown as a percentage, for
                ' example 0.8 gives 80 formatted with LabelsB(0).
                If results.Power(grid.TestIndex) = AppGlobals.MinDoubleLimit Then
                    numText = ""
                Else
                    numText = FormattingHelpers.FormatNumeric(100.0 * results.Power(grid.TestIndex), AppGlobals.LabelsB(0))
                End If
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(988278), numText, StringTable5.GetResourceId(984866))
                If results.Alpha = AppGlobals.MinDoubleLimit Then
                    numText = ""
                Else
                    numText = FormattingHelpers.FormatNumeric(100.0 * results.Alpha, AppGlobals.LabelsB(0))
                End If
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(321874), numText, StringTable5.GetResourceId(984866))
                ' Two factors in the term get one wording, and any other count gets another.
                If results.FactorCountInTerm = 2 Then
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(985016), StringTable5.GetResourceId(1344263), StringTable5.GetResourceId(984866))
                Else
                    lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(985016), StringTable5.GetResourceId(1344284), StringTable5.GetResourceId(984866))
                End If
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(322349), results.TermName, StringTable5.GetResourceId(984866))
                ' The mean effect per degree of freedom is shown only when EffectDf is positive,
                ' which avoids dividing by zero. For example, EffectSum 12 with EffectDf 3 gives
                ' 4.
                If results.EffectDf > 0 Then
                    numText = FormattingHelpers.FormatNumeric(results.EffectSum / results.EffectDf, AppGlobals.LabelsB(grid.DecimalsEffect))
                Else
                    numText = ""
                End If
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(1204727), numText, StringTable5.GetResourceId(984866))
                numText = FormattingHelpers.FormatNumeric(results.EffectSum, AppGlobals.LabelsB(grid.DecimalsN))
                lines(row) = FormattingHelpers.ReplaceWithFallback(lines(row), StringTable5.GetResourceId(993492), numText, StringTable5.GetResourceId(984866))
        End Select
    End Sub

    ''' <summary>
    ''' Fills grid.Terms(termIndex).Results for one term and one mean scale, using the three
    ''' multivariate tests stored at indices 2 to 4. The hypothesis matrix is H = D' (B N⁻¹ B')⁻¹ D.
    ''' Here D is the contrast-transformed, scaled mean matrix, B is the between contrast and N
    ''' holds the group sizes. The error matrix is E = Covariance × ErrorDf. Each statistic is
    ''' converted to an approximate F with its own degrees of freedom, and power is 1 minus the
    ''' noncentral distribution value at the critical F.
    ''' </summary>
    Public Sub ComputeFitParameters(ByRef termIndex As Integer, ByRef scaleIndex As Integer, ByRef grid As Model2.Grid)
        Dim hypDet As Double
        Dim errDet As Double
        Dim totalDet As Double
        Dim product(,) As Double
        Dim effectRow() As Double
        Dim hypInverse(,) As Double
        Dim denomTerm As Double
        Dim errMat(,) As Double
        Dim errInverse(,) As Double
        Dim scaleFactor As Double
        Dim hypMat(,) As Double
        Dim n As Integer
        Dim firstTest As Integer
        Dim m As Integer
        Dim k As Integer
        Dim p As Integer
        Dim rowCount As Integer
        Dim colCount As Integer
        Dim doneFlag As Integer
        Dim rootTwo As Double
        Dim effect(,) As Double
        Dim totalMat(,) As Double
        Dim covMat(,) As Double
        Dim pathFlag As Integer
        Dim slot As Integer = termIndex

        grid.Terms(slot).Results.Status = 1
        ' ApplyCorrection runs before RowCount and ColCount are read, so the sizes used below are
        ' the ones after the correction.
        Estimator.ApplyCorrection(termIndex, grid)
        rowCount = grid.Terms(slot).RowCount
        colCount = grid.Terms(slot).ColCount
        ' Arrays are 1-based and the zero row and column are left unused. effectRow is allocated
        ' only when the between contrast has a single row, because only then is it filled and used
        ' by the rank-one branch.
        ReDim effect(rowCount, colCount)
        If rowCount = 1 Then
            ReDim effectRow(colCount)
        End If
        grid.Terms(slot).Results.TotalN = grid.TotalN
        ' This is the error degrees of freedom for a one-way layout of the groups. For example,
        ' TotalN 40 over 4 groups gives 36.
        grid.Terms(slot).Results.ErrorDf = grid.TotalN - grid.GroupCount
        ReDim grid.Terms(termIndex).Results.GroupSizes(grid.GroupCount)
        For n = 1 To grid.GroupCount
            grid.Terms(slot).Results.GroupSizes(n) = grid.GroupSizes(n)
        Next
        rootTwo = AppGlobals.SqrtTwo
        grid.Terms(slot).Results.SolveValue = grid.SolveValue
        ' Computes effect = B × (MeanScales(scaleIndex) × MeanMatrix) × W, where B is the between
        ' contrast and W is the within contrast. For a single-row B, each entry is also copied
        ' into effectRow multiplied by AppGlobals.SqrtTwo.
        For n = 1 To rowCount
            For m = 1 To colCount
                For k = 1 To grid.GroupCount
                    For p = 1 To grid.MeasureCount
                        effect(n, m) = effect(n, m) + grid.Terms(slot).BetweenContrast(n, k) * grid.MeanScales(scaleIndex) * grid.MeanMatrix(k, p) * grid.Terms(slot).WithinContrast(p, m)
                    Next
                Next
                If rowCount = 1 Then
                    effectRow(m) = effect(n, m) * rootTwo
                End If
            Next
        Next

        ' Builds B N⁻¹ B' by dividing each group's contribution by its size. p is set equal to k,
        ' so only matching group indices are paired, which is what a diagonal N gives.
        ReDim hypInverse(rowCount, rowCount)
        For n = 1 To rowCount
            For m = 1 To rowCount
                For k = 1 To grid.GroupCount
                    p = k
                    hypInverse(n, m) = hypInverse(n, m) + grid.Terms(slot).BetweenContrast(n, k) * grid.Terms(slot).BetweenContrast(m, p) / grid.GroupSizes(k)
                Next
            Next
        Next
        ' The matrix is inverted in place, so hypInverse holds (B N⁻¹ B')⁻¹ when the hypothesis
        ' matrix is built below.
        MatrixOps.GaussJordanInvert(hypInverse, rowCount, hypDet, AppGlobals.MinValue)

        ' hypMat(n, m) sums effect(k, n) × hypInverse(k, p) × effect(p, m), which gives the
        ' colCount × colCount hypothesis matrix H.
        ReDim hypMat(colCount, colCount)
        For n = 1 To colCount
            For m = 1 To colCount
                For k = 1 To rowCount
                    For p = 1 To rowCount
                        hypMat(n, m) = hypMat(n, m) + effect(k, n) * hypInverse(k, p) * effect(p, m)
                    Next
                Next
            Next
        Next

        ' Only the leading colCount × colCount block of grid.Covariance is copied.
        ReDim covMat(colCount, colCount)
        For n = 1 To colCount
            For m = 1 To colCount
                covMat(n, m) = grid.Covariance(n, m)
            Next
        Next

        slot = termIndex
        ' The steps after this reset read .ErrorDf, .GroupSizes, .Alpha, .HypothesisRank and
        ' .ErrorRank, and this method does not assign any of them after the reset.
        Estimator.ResetResults(grid.Terms(termIndex).Results)
        With grid.Terms(slot).Results
            .TraceH = 0.0
            .TraceE = 0.0
            For n = 1 To colCount
                .TraceH = .TraceH + hypMat(n, n)
                .TraceE = .TraceE + covMat(n, n)
            Next
            ' The covariance trace is scaled by ErrorDf so that TraceE is the trace of E, matching
            ' the errMat built below.
            .TraceE = .TraceE * .ErrorDf
            .ParamA = rowCount
            .ParamB = colCount
            ' MinDim is the smaller of the contrast row and column counts. It divides the trace
            ' statistics and enters their degrees of freedom.
            If .ParamA < .ParamB Then
                .MinDim = .ParamA
            Else
                .MinDim = .ParamB
            End If
            .ParamASquared = .ParamA * .ParamA
            .ParamBSquared = .ParamB * .ParamB

            ' totalMat starts as H + E and errInverse as a copy of E. Both are inverted in place
            ' next, so afterwards they hold (H + E)⁻¹ and E⁻¹, while errMat keeps E itself.
            ReDim totalMat(colCount, colCount)
            ReDim errInverse(colCount, colCount)
            ReDim errMat(colCount, colCount)
            For n = 1 To colCount
                For m = 1 To colCount
                    errMat(n, m) = covMat(n, m) * .ErrorDf
                    errInverse(n, m) = errMat(n, m)
                    totalMat(n, m) = hypMat(n, m) + errMat(n, m)
                Next
            Next
            MatrixOps.GaussJordanInvert(errInverse, colCount, errDet, AppGlobals.MinValue)
            MatrixOps.GaussJordanInvert(totalMat, colCount, totalDet, AppGlobals.MinValue)
            MatrixOps.MultiplyMatrices(0, colCount, colCount, colCount, errMat, totalMat, product)
            ' Index 2 is the ratio of the values returned by the E inversion and the H + E
            ' inversion. When the H + E value is 0, the statistic is set to 1, which later gives
            ' an F of 0.
            If totalDet = 0 Then
                .TestStatistic(2) = 1.0
            Else
                .TestStatistic(2) = errDet / totalDet
            End If
            .RawStatistic(2) = .TestStatistic(2)
            ' Index 3 is trace(H (H + E)⁻¹), which is Pillai's trace. Index 4 on the next line is
            ' trace(H E⁻¹), the Hotelling–Lawley trace. RawStatistic keeps these untransformed
            ' values before they are rescaled below.
            .TestStatistic(3) = MatrixOps.TraceOfMatrixProduct(colCount, hypMat, totalMat)
            .TestStatistic(4) = MatrixOps.TraceOfMatrixProduct(colCount, hypMat, errInverse)
            .RawStatistic(3) = .TestStatistic(3)
            .RawStatistic(4) = .TestStatistic(4)
            ' The default numerator degrees of freedom is rows × columns, for example 2 × 3 = 6.
            ' The rank-one branch overrides it.
            .NumeratorDf(2) = rowCount * colCount
            .NumeratorDf(3) = .NumeratorDf(2)
            .NumeratorDf(4) = .NumeratorDf(2)
            pathFlag = 0
            doneFlag = 0
            ' For a rank-one hypothesis all three tests reduce to one exact F. The numerator
            ' degrees of freedom are ParamB, and the denominator degrees of freedom are
            ' HypothesisRank + ErrorRank − ParamB. The noncentrality is the quadratic form of
            ' effectRow with covMat multiplied by n1·n2/(n1 + n2). This branch reads GroupSizes(1)
            ' and GroupSizes(2), so it needs at least two groups.
            If .HypothesisRank = 1 Then
                .NumeratorDf(2) = .ParamB * .HypothesisRank
                .DenominatorDf(2) = .HypothesisRank + .ErrorRank - .ParamB
                MatrixOps.QuadraticForm(colCount, effectRow, covMat, .Lambda(2))
                .Lambda(2) = .Lambda(2) * .GroupSizes(1) * .GroupSizes(2) / (.GroupSizes(1) + .GroupSizes(2))
                .CriticalF(2) = CDbl(SpecialFunctions2.CriticalValueBoxed(1 - .Alpha, .NumeratorDf(2), .DenominatorDf(2), 0))
                ' The critical value has already been requested with these degrees of freedom. A
                ' non-positive denominator degrees of freedom only changes the result to Beta 1
                ' and Power 0.
                If .DenominatorDf(2) <= 0 Then
                    .Beta(2) = 1.0
                    .Power(2) = 0.0
                Else
                    .Beta(2) = SpecialFunctions2.RegularizedBetaCdf(.CriticalF(2), .NumeratorDf(2), .DenominatorDf(2), .Lambda(2))
                    .Power(2) = 1 - .Beta(2)
                End If
                ' Tests 3 and 4 copy every value from test 2, since in the rank-one case they
                ' share the same F.
                For n = 3 To 4
                    .NumeratorDf(n) = .NumeratorDf(2)
                    .DenominatorDf(n) = .DenominatorDf(2)
                    .Lambda(n) = .Lambda(2)
                    .EffectF(n) = .EffectF(2)
                    .CriticalF(n) = .CriticalF(2)
                    If .DenominatorDf(n) <= 0 Then
                        .Beta(n) = 1.0
                        .Power(n) = 0.0
                    Else
                        .Beta(n) = .Beta(2)
                        .Power(n) = .Power(2)
                    End If
                Next
                pathFlag = 1
                doneFlag = 1
            End If

            ' This general path applies approximate F transforms to each statistic.
            If doneFlag = 0 Then
                If pathFlag = 0 Then
                    ' This is Rao's scale factor s. It is 1 when the numerator degrees of freedom
                    ' are at most 3, and sqrt((a²b² − 4)/(a² + b² − 5)) otherwise. For example, a
                    ' = 2 and b = 3 give NumeratorDf 6, denomTerm 8 and s = sqrt(32/8) = 2. When
                    ' denomTerm is not above AppGlobals.MinValue, s is set to 0.
                    If .NumeratorDf(2) <= 3 Then
                        scaleFactor = 1.0
                    Else
                        denomTerm = .ParamASquared + .ParamBSquared - 5
                        If denomTerm > AppGlobals.MinValue Then
                            scaleFactor = Math.Sqrt(Math.Abs((.ParamASquared * .ParamBSquared - 4) / denomTerm))
                        Else
                            scaleFactor = 0.0
                        End If
                    End If
                    ' Continuing the example with ErrorDf 20: the denominator degrees of freedom
                    ' are 2 × (20 − (3 − 2 + 1)/2) − (6 − 2)/2 = 2 × 19 − 2 = 36. The statistic
                    ' then becomes 1 − Λ^(1/s).
                    .DenominatorDf(2) = scaleFactor * (.ErrorDf - (.ParamB - .ParamA + 1) / 2) - (.NumeratorDf(2) - 2) / 2
                    .TestStatistic(2) = 1 - .TestStatistic(2) ^ (1 / scaleFactor)
                    firstTest = 2
                Else
                    firstTest = 3
                End If
                ' Pillai's trace is divided by MinDim, with denominator degrees of freedom MinDim
                ' × (ErrorDf − b + MinDim). For example, MinDim 2, ErrorDf 20 and b 3 give 2 × 19
                ' = 38.
                .DenominatorDf(3) = .MinDim * (.ErrorDf - .ParamB + .MinDim)
                .TestStatistic(3) = .TestStatistic(3) / .MinDim
                ' For Hotelling–Lawley, U/MinDim is mapped to U/(1 + U) so the same F formula
                ' below applies. The denominator degrees of freedom are MinDim × (ErrorDf − b − 1)
                ' + 2, for example 2 × 16 + 2 = 34.
                .DenominatorDf(4) = .MinDim * (.ErrorDf - .ParamB - 1) + 2
                .TestStatistic(4) = .TestStatistic(4) / .MinDim
                .TestStatistic(4) = .TestStatistic(4) / (1 + .TestStatistic(4))
                For n = firstTest To 4
                    ' F = (stat/df1) / ((1 − stat)/df2), and the noncentrality is df1 × F. For
                    ' example, stat 0.2, df1 6 and df2 36 give F = 0.0333/0.0222 = 1.5 and lambda
                    ' = 9.
                    If .DenominatorDf(n) > 0 Then
                        .EffectF(n) = .TestStatistic(n) / .NumeratorDf(n) / ((1 - .TestStatistic(n)) / .DenominatorDf(n))
                        .CriticalF(n) = CDbl(SpecialFunctions2.CriticalValueBoxed(1 - .Alpha, .NumeratorDf(n), .DenominatorDf(n), 0))
                        .Lambda(n) = .NumeratorDf(n) * .EffectF(n)
                        .Beta(n) = SpecialFunctions2.RegularizedBetaCdf(.CriticalF(n), .NumeratorDf(n), .DenominatorDf(n), .Lambda(n))
                        .Power(n) = 1 - .Beta(n)
                    Else
                        ' When the denominator degrees of freedom are not positive, every output
                        ' is set to AppGlobals.MinDoubleLimit. FormatReportLine then shows power
                        ' as empty text.
                        .EffectF(n) = AppGlobals.MinDoubleLimit
                        .CriticalF(n) = AppGlobals.MinDoubleLimit
                        .Lambda(n) = AppGlobals.MinDoubleLimit
                        .Beta(n) = AppGlobals.MinDoubleLimit
                        .Power(n) = AppGlobals.MinDoubleLimit
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads all inputs for one run from the worksheet items and the panel's spreadsheet into grid.
    ''' It stops at the first problem and leaves the text in grid.ErrorMessage, so callers must
    ''' check that before using grid. Sheet indexes are fixed item positions, and many option values
    ''' are shifted by 2 so they line up with the test and option numbering used elsewhere.
    ''' </summary>
    Public Sub ReadPassInputs(ByRef sheet As PassStructures.WorksheetData(), ByRef grid As Model2.Grid, ByRef panel As PASS_2010.PanelFrm)
        Dim errorText As String
        Dim colItem As Integer
        Dim optItem As Integer
        Dim status As Integer
        Dim columnCount As Integer
        Dim recordStatus As Integer
        Dim columnIndexes() As Integer
        Dim exponent As Double
        Dim n As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim i5 As Integer
        Dim i6 As Integer
        Dim rowItem As Integer
        Dim minLevels As Integer
        Dim termNo As Integer
        Dim rowNo As Integer
        Dim colNo As Integer
        Dim measureSpan As Double
        Dim measureNo As Integer
        Dim prefix1 As String
        Dim prefix2 As String
        Dim prefix3 As String
        Dim suffix1 As String
        Dim suffix2 As String
        Dim suffix3 As String
        Dim maxVarNo As Integer
        Dim levels1 As Integer
        Dim levels2 As Integer
        Dim levels3 As Integer
        Dim corrSize As Integer
        Dim corr As Double
        Dim rowNorm As Double
        Dim distance As Double
        Dim varTypes() As SpreadDefaults.ValueType
        Dim record() As Object
        Dim corrWork(,) As Object

        ' Terms 0 to 63 cover every subset of the six factors, one bit per factor. FactorMask is
        ' 1-based, with indices 1 to 6.
        ReDim grid.Terms(63)
        For n = 0 To 63
            ReDim grid.Terms(n).FactorMask(6)
        Next
        For n = 1 To 3
            grid.Factors(n).Name = CStr(sheet(194 + n).Values(0))
        Next

        ' Several flags are read by late-binding a Math member named by a resource string on the
        ' worksheet value, then converting the result to an integer.
        grid.SolveMode = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(128).Values(0)}, Nothing, Nothing, Nothing))
        grid.MeansText = UCase(Trim(CStr(sheet(5).Values(0))))
        If Len(grid.MeansText) = 0 Then
            grid.MeansText = StringTable5.GetResourceId(9076)
        End If
        ' The lower bound passed to the parser is −1 in solve mode 0 and 1 otherwise. The bounds
        ' 1.0E+200 and 0.001 are passed along with them.
        If grid.SolveMode = 0 Then
            grid.MeansCount = PanelModule.ParseIntervalSpec(grid.MeansText, 1.0E+200, 0.001, grid.MeansValues, -1, 2, grid.ErrorMessage)
        Else
            grid.MeansCount = PanelModule.ParseIntervalSpec(grid.MeansText, 1.0E+200, 0.001, grid.MeansValues, 1, 2, grid.ErrorMessage)
        End If
        If grid.ErrorMessage <> "" Then
            Exit Sub
        End If

        ' In mode 0 the parsed values form one vector of means, one per group. They move to
        ' MeanVector and MeansCount is set to 1, so there is a single pass over that vector.
        If grid.SolveMode = 0 Then
            grid.MeanVectorCount = grid.MeansCount
            ReDim grid.MeanVector(grid.MeanVectorCount)
            For n = 1 To grid.MeanVectorCount
                grid.MeanVector(n) = grid.MeansValues(n)
            Next
            grid.MeansCount = 1
        End If

        ' These options are stored 2 higher than the worksheet value and clamped to at least 2.
        grid.ContrastOption = CInt(sheet(194).Values(0) + 2)
        If grid.ContrastOption < 2 Then
            grid.ContrastOption = 2
        End If
        grid.PatternOption = CInt(sheet(248).Values(0) + 2)
        If grid.PatternOption < 2 Then
            grid.PatternOption = 2
        End If
        grid.Caption = CStr(sheet(174).Values(0))
        grid.ReportOption = CInt(sheet(247).Values(0) + 2)
        grid.TestIndex = CInt(sheet(24).Values(0) + 2)
        grid.ShowSummary = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(181).Values(0)}, Nothing, Nothing, Nothing))
        grid.ShowDefinitions = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(182).Values(0)}, Nothing, Nothing, Nothing))
        grid.ShowCovariance = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(251).Values(0)}, Nothing, Nothing, Nothing))
        grid.ShowReferences = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(183).Values(0)}, Nothing, Nothing, Nothing))
        grid.ShowMeans = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(193).Values(0)}, Nothing, Nothing, Nothing))
        grid.Plots(1).ShowPlots = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(184).Values(0)}, Nothing, Nothing, Nothing))
        grid.Plots(2).ShowPlots = CInt(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(298).Values(0)}, Nothing, Nothing, Nothing))
        grid.Plots(1).DecimalPltProbs = CInt(sheet(21).Values(0))
        grid.Plots(2).DecimalPltProbs = CInt(sheet(21).Values(0))
        grid.DecimalsPower = CInt(SpecialFunctions.ToDoubleSafe(Trim(CStr(sheet(161).Values(0)))))
        grid.DecimalsN = CInt(SpecialFunctions.ToDoubleSafe(Trim(CStr(sheet(176).Values(0)))))
        grid.TestSelected(2) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(219).Values(0)}, Nothing, Nothing, Nothing)
        grid.TestSelected(3) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(220).Values(0)}, Nothing, Nothing, Nothing)
        grid.TestSelected(4) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(221).Values(0)}, Nothing, Nothing, Nothing)
        grid.TestLabels(2) = StringTable5.GetResourceId(1344323)
        grid.TestLabels(3) = StringTable5.GetResourceId(1344334)
        grid.TestLabels(4) = StringTable5.GetResourceId(1344347)
        grid.TestNames(2) = StringTable5.GetResourceId(1344360)
        grid.TestNames(3) = StringTable5.GetResourceId(1344425)
        grid.TestNames(4) = StringTable5.GetResourceId(1344506)
        grid.TestDescriptions(2) = StringTable5.GetResourceId(1344589)
        grid.TestDescriptions(3) = StringTable5.GetResourceId(1344616)
        grid.TestDescriptions(4) = StringTable5.GetResourceId(1344659)
        grid.SelectedTestCount = 0
        ' The count includes indices 0 and 1, although this method sets only indices 2 to 4.
        For n = 0 To 4
            If grid.TestSelected(n) <> 0 Then
                grid.SelectedTestCount = grid.SelectedTestCount + 1
            End If
        Next

        ' A specific resource text selects 5000 rows. Any other value is read as a number and its
        ' sign is dropped. When the report flag read through the late-bound Math member is 0, the
        ' limit is set to 0, which suppresses all report lines.
        If sheet(175).Values(0) = StringTable5.GetResourceId(983137) Then
            grid.MaxReportRows = 5000
        Else
            grid.MaxReportRows = Math.Abs(CInt(sheet(175).Values(0)))
        End If
        If NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {sheet(28).Values(0)}, Nothing, Nothing, Nothing) = 0 Then
            grid.MaxReportRows = 0
        End If
        grid.DecimalsEffect = CInt(SpecialFunctions.ToDoubleSafe(Trim(CStr(sheet(162).Values(0)))))
        ' When no scale is parsed, a single scale of 1 is used. Scales are made non-negative so
        ' they cannot flip the sign of the means in ComputeFitParameters.
        grid.MeanScaleCount = PanelModule.ParseIntervalSpec(Trim(CStr(sheet(249).Values(0))), 100000.0, 0.0, grid.MeanScales, 1, 2, errorText)
        If grid.MeanScaleCount <= 0 Then
            grid.MeanScaleCount = 1
            ReDim grid.MeanScales(grid.MeanScaleCount)
            grid.MeanScales(1) = 1.0
        End If
        For n = 1 To grid.MeanScaleCount
            grid.MeanScales(n) = Math.Abs(grid.MeanScales(n))
        Next
        grid.SearchOption = CInt(sheet(186).Values(0))
        ' Positive search options are shifted by 2. Zero and negative values are kept as they are.
        If grid.SearchOption > 0 Then
            grid.SearchOption = grid.SearchOption + 2
        End If
        grid.MaxIterations = CInt(Val(sheet(191).Values(0)))
        grid.ResponseColumns = Trim(CStr(sheet(1).Values(0)))
        ' A non-empty response column spec switches on spreadsheet input.
        If Len(grid.ResponseColumns) > 0 Then
            grid.UseSpreadsheet = 1
        Else
            grid.UseSpreadsheet = 0
        End If

        ' Only factors 1 to 4 get levels here. Factors 5 and 6 keep whatever levels grid already
        ' holds.
        grid.Factors(1).Levels = CInt(SpecialFunctions.ToDoubleSafe(sheet(2).Values(0)))
        grid.Factors(2).Levels = CInt(SpecialFunctions.ToDoubleSafe(sheet(201).Values(0)))
        grid.Factors(3).Levels = CInt(SpecialFunctions.ToDoubleSafe(sheet(205).Values(0)))
        grid.Factors(4).Levels = CInt(SpecialFunctions.ToDoubleSafe(sheet(9).Values(0)))
        grid.GroupCount = 1
        grid.MeasureCount = 1
        grid.BetweenFactorCount = 0
        grid.WithinFactorCount = 0
        ' Factors 1 to 3 are between-subject and 4 to 6 are within-subject. GroupCount is the
        ' product of active between levels and MeasureCount the product of active within levels. A
        ' between factor needs at least 2 levels to count, while a within factor only needs 1.
        For n = 1 To 6
            With grid.Factors(n)
                If n <= 3 Then
                    If .Levels < 2 Then
                        .Levels = 0
                    End If
                End If
                .Active = 0
                If .Levels > 0 Then
                    If n <= 3 Then
                        grid.GroupCount = grid.GroupCount * .Levels
                        grid.BetweenFactorCount = grid.BetweenFactorCount + 1
                    Else
                        grid.MeasureCount = grid.MeasureCount * .Levels
                        grid.WithinFactorCount = grid.WithinFactorCount + 1
                    End If
                    .Active = 1
                    ' A between factor gets Levels−1 normalized contrast rows. Row i has −(L − i)
                    ' in column i and 1 in each later column. For L = 3, row 1 is (−2, 1, 1)/√6
                    ' and row 2 is (0, −1, 1)/√2. These rows are mutually orthogonal and of unit
                    ' length.
                    If n <= 3 Then
                        .Columns = .Levels
                        .Rows = .Levels - 1
                        ReDim .Contrast(.Rows, .Columns)
                        For i1 = 1 To .Rows
                            rowNorm = 0.0
                            For i2 = i1 To .Columns
                                If i1 = i2 Then
                                    .Contrast(i1, i2) = -(.Columns - i2)
                                Else
                                    .Contrast(i1, i2) = 1.0
                                End If
                                rowNorm += .Contrast(i1, i2) * .Contrast(i1, i2)
                            Next
                            rowNorm = Math.Sqrt(Math.Abs(rowNorm))
                            For i2 = i1 To .Columns
                                .Contrast(i1, i2) = .Contrast(i1, i2) / rowNorm
                            Next
                        Next
                    Else
                        ' A within factor keeps all its levels through an identity contrast.
                        .Columns = .Levels
                        .Rows = .Levels
                        ReDim .Contrast(.Rows, .Columns)
                        For i1 = 1 To .Rows
                            .Contrast(i1, i1) = 1.0
                        Next
                    End If
                Else
                    ' An inactive factor gets a 1×1 contrast of 1, so it has no effect when
                    ' contrasts are combined.
                    .Columns = 1
                    .Rows = 1
                    ReDim .Contrast(.Rows, .Columns)
                    .Contrast(1, 1) = 1.0
                End If
            End With
        Next

        ' In mode 0 the means list must give exactly one value per group.
        If grid.SolveMode = 0 Then
            If grid.MeanVectorCount <> grid.GroupCount Then
                grid.ErrorMessage = StringTable5.GetResourceId(1344704) & CStr(grid.MeanVectorCount) & StringTable5.GetResourceId(1344743) & CStr(grid.GroupCount) & StringTable5.GetResourceId(1344842)
                grid.ErrorMessage = grid.ErrorMessage & StringTable5.GetResourceId(1344847)
                Exit Sub
            End If
        End If

        ReDim grid.MeanMatrix(grid.GroupCount, grid.MeasureCount)
        termNo = -1
        grid.TermIndex = 0
        ' The six nested 0/1 loops count termNo from 0 to 63, with i1 as the lowest bit. So termNo
        ' 1 is factor 1 alone, 8 is factor 4 alone, and 9 is factors 1 and 4. Term 0, which has no
        ' factors, is skipped.
        For i6 = 0 To 1
            For i5 = 0 To 1
                For i4 = 0 To 1
                    For i3 = 0 To 1
                        For i2 = 0 To 1
                            For i1 = 0 To 1
                                termNo = termNo + 1
                                If termNo > 0 Then
                                    With grid.Terms(termNo)
                                        .FactorMask(1) = i1
                                        .FactorMask(2) = i2
                                        .FactorMask(3) = i3
                                        .FactorMask(4) = i4
                                        .FactorMask(5) = i5
                                        .FactorMask(6) = i6
                                        .Results.FactorCountInTerm = 0
                                        .Results.CellCount = 1
                                        .Results.BetweenCellCount = 1
                                        For n = 1 To 6
                                            If .FactorMask(n) > 0 Then
                                                If n <= 3 Then
                                                    minLevels = 1
                                                Else
                                                    minLevels = 0
                                                End If
                                                ' When any masked factor is inactive, the whole term
                                                ' is cleared and the loop stops, so only terms made
                                                ' entirely of active factors keep FactorCountInTerm
                                                ' > 0. TermName joins the factor names with no
                                                ' separator.
                                                If grid.Factors(n).Levels > minLevels Then
                                                    .Results.TermName = .Results.TermName & grid.Factors(n).Name
                                                    .Results.FactorCountInTerm = .Results.FactorCountInTerm + 1
                                                    .Results.CellCount = .Results.CellCount * grid.Factors(n).Levels
                                                    If n <= 3 Then
                                                        .Results.BetweenCellCount = .Results.BetweenCellCount * grid.Factors(n).Levels
                                                    End If
                                                Else
                                                    .Results.TermName = ""
                                                    .Results.FactorCountInTerm = 0
                                                    .Results.CellCount = 0
                                                    .Results.BetweenCellCount = 0
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        ' Terms 9 to 15 are the non-empty combinations of factors
                                        ' 1 to 3 with factor 4, and those terms are flagged as
                                        ' within terms.
                                        If 9 <= termNo And termNo <= 15 Then
                                            If .Results.FactorCountInTerm > 0 Then
                                                .Results.WithinFlag = 1
                                            End If
                                        End If
                                        If .Results.FactorCountInTerm > 0 Then
                                            ' Picks the worksheet item numbers that hold the
                                            ' contrast spec for this term. Terms 1 to 7 and 9 to
                                            ' 15 share items by their between bits, and term 8
                                            ' reuses term 1's items. Any other term passes rowItem
                                            ' 0.
                                            Select Case termNo
                                                Case 1, 9
                                                    rowItem = 4
                                                    colItem = 159
                                                    optItem = 3
                                                Case 2, 10
                                                    rowItem = 202
                                                    colItem = 203
                                                    optItem = 204
                                                Case 4, 12
                                                    rowItem = 206
                                                    colItem = 207
                                                    optItem = 208
                                                Case 8
                                                    rowItem = 4
                                                    colItem = 159
                                                    optItem = 3
                                                Case 3, 11
                                                    rowItem = 13
                                                    colItem = 185
                                                    optItem = 11
                                                Case 5, 13
                                                    rowItem = 214
                                                    colItem = 215
                                                    optItem = 11
                                                Case 6, 14
                                                    rowItem = 216
                                                    colItem = 217
                                                    optItem = 11
                                                Case 7, 15
                                                    rowItem = 231
                                                    colItem = 232
                                                    optItem = 11
                                                Case Else
                                                    rowItem = 0
                                            End Select
                                            Estimator.FitSeries(rowItem, colItem, optItem, sheet, grid.Terms(termNo), grid.SearchOption, grid.UseSpreadsheet, grid.ErrorMessage)
                                            If Len(grid.ErrorMessage) > 0 Then
                                                Exit Sub
                                            End If
                                        End If
                                    End With
                                End If
                            Next
                        Next
                    Next
                Next
            Next
        Next

        ' TermCount is increased from whatever value it already holds. Each active term is
        ' processed in increasing term order.
        For termNo = 1 To 63
            If grid.Terms(termNo).Results.FactorCountInTerm > 0 Then
                grid.TermCount = grid.TermCount + 1
                Estimator.ProcessTerm(termNo, grid)
            End If
        Next

        ' The response spec must name exactly one spreadsheet column per group.
        CellRangeParser.CollectColumnIndexes(1, grid.ResponseColumns, columnCount, columnIndexes, panel.Spreadsheet)
        If columnCount <> grid.GroupCount Then
            grid.ErrorMessage = StringTable5.GetResourceId(1344920) & CStr(grid.GroupCount)
            Exit Sub
        End If
        ReDim varTypes(columnCount)
        maxVarNo = 0
        For n = 1 To columnCount
            varTypes(n).VarNo = columnIndexes(n)
            If maxVarNo < columnIndexes(n) Then
                maxVarNo = columnIndexes(n)
            End If
        Next
        ReDim record(maxVarNo)
        ' Spreadsheet row measureNo holds that measure's mean for each group column, so MeanMatrix
        ' is filled as group × measure.
        For measureNo = 1 To grid.MeasureCount
            StatTransferBridge.FillRecordValues(measureNo, columnCount, varTypes, record, recordStatus, panel.Spreadsheet)
            For colNo = 1 To grid.GroupCount
                grid.MeanMatrix(colNo, measureNo) = CDbl(record(varTypes(colNo).VarNo))
                ' A missing cell comes back as AppGlobals.MinDoubleLimit and is treated as a mean
                ' of 0.
                If grid.MeanMatrix(colNo, measureNo) = AppGlobals.MinDoubleLimit Then
                    grid.MeanMatrix(colNo, measureNo) = 0.0
                End If
            Next
        Next

        ' The labels are built from the first letter of each between factor that has more than one
        ' level, followed by the level number, with factor 3 varying fastest. For example, factors
        ' named Age (2 levels) and Sex (3 levels) give A1S1, A1S2, A1S3, A2S1 and so on.
        grid.BetweenCellCount = 1
        For n = 1 To 3
            If grid.Factors(n).Levels > 1 Then
                grid.BetweenCellCount = grid.BetweenCellCount * grid.Factors(n).Levels
            End If
        Next
        ReDim grid.GroupLabels(grid.BetweenCellCount)
        levels1 = grid.Factors(1).Levels
        If levels1 < 1 Then
            levels1 = 1
        End If
        levels2 = grid.Factors(2).Levels
        If levels2 < 1 Then
            levels2 = 1
        End If
        levels3 = grid.Factors(3).Levels
        If levels3 < 1 Then
            levels3 = 1
        End If
        If levels1 > 1 Then
            prefix1 = Left(grid.Factors(1).Name, 1)
        Else
            prefix1 = ""
        End If
        If levels2 > 1 Then
            prefix2 = Left(grid.Factors(2).Name, 1)
        Else
            prefix2 = ""
        End If
        If levels3 > 1 Then
            prefix3 = Left(grid.Factors(3).Name, 1)
        Else
            prefix3 = ""
        End If
        termNo = 0
        For i1 = 1 To levels1
            If levels1 > 1 Then
                suffix1 = Trim(CStr(i1))
            Else
                suffix1 = ""
            End If
            For i2 = 1 To levels2
                If levels2 > 1 Then
                    suffix2 = Trim(CStr(i2))
                Else
                    suffix2 = ""
                End If
                For i3 = 1 To levels3
                    If levels3 > 1 Then
                        suffix3 = Trim(CStr(i3))
                    Else
                        suffix3 = ""
                    End If
                    termNo = termNo + 1
                    grid.GroupLabels(termNo) = prefix1 & suffix1 & prefix2 & suffix2 & prefix3 & suffix3
                Next
            Next
        Next

        grid.CovarianceLabel = Trim(CStr(sheet(164).Values(0)))
        grid.CovarianceText = Trim(CStr(sheet(164).Values(0)))
        ' Mode 2 builds the covariance from a correlation pattern. Any other mode reads it from
        ' spreadsheet columns, which must be named.
        grid.CovarianceMode = CInt(SpecialFunctions.ToDoubleSafe(sheet(166).Values(0)) + 2)
        Select Case grid.CovarianceMode
            Case 2
                grid.CorrelationPattern = CInt(sheet(192).Values(0))
                ' Pattern 0 sets ParamA to 0, so every pair gets the base correlation. Pattern 1
                ' sets ParamA to 1, so the exponent equals the distance and the correlation decays
                ' as base^distance. Other pattern values leave ParamA and Value unchanged.
                Select Case grid.CorrelationPattern
                    Case 0
                        grid.ParamA = 0.0
                        grid.Value = 1.0
                    Case 1
                        grid.ParamA = 1.0
                        grid.Value = 1.0
                End Select
                grid.BaseCorrelation = SpecialFunctions.ToDoubleSafe(sheet(172).Values(0))
                grid.PatternText = CStr(sheet(164).Values(0))
                grid.MaxDistance = 100000.0
                grid.FarCorrelation = grid.BaseCorrelation
            Case Else
                grid.CovarianceColumns = CStr(sheet(178).Values(0))
                If Len(grid.CovarianceColumns) = 0 Then
                    StatTransferBridge.ShowPanel(panel, "")
                    grid.ErrorMessage = StringTable5.GetResourceId(1294040)
                    Exit Sub
                End If
        End Select

        Select Case grid.CovarianceMode
            Case 2
                Estimator.BuildFromRange(grid)
                corrSize = grid.MeasureCount - 1
                If corrSize < 1 Then
                    corrSize = 1
                End If
                measureSpan = grid.MeasureCount - 1.0
                ' Any error from BuildFromSpec stops the run before the covariance is built from
                ' StdDevs and TimePoints.
                Estimator.BuildFromSpec(grid)
                If Len(grid.ErrorMessage) > 0 Then
                    Exit Sub
                End If
                ReDim grid.Covariance(grid.MeasureCount, grid.MeasureCount)
                ReDim corrWork(corrSize, corrSize)
                ' The diagonal first holds standard deviations so that off-diagonal covariances
                ' can be formed as sd_i × sd_j × corr. The diagonal is squared only after that
                ' loop, so this order must be kept.
                For n = 1 To grid.MeasureCount
                    grid.Covariance(n, n) = grid.StdDevs(n)
                Next
                For n = 1 To grid.MeasureCount
                    For termNo = n + 1 To grid.MeasureCount
                        distance = Math.Abs(grid.TimePoints(n) - grid.TimePoints(termNo))
                        If distance < grid.MaxDistance Then
                            ' The exponent is (1 − ParamA × (1 − d))^Value. For pattern 1 with
                            ' base 0.5 and time points 0 and 2, d = 2, the exponent is 2 and corr
                            ' = 0.25. Pairs at or beyond MaxDistance use FarCorrelation, which
                            ' equals the base correlation.
                            exponent = (1 - grid.ParamA * (1 - distance)) ^ grid.Value
                            corr = grid.BaseCorrelation ^ exponent
                        Else
                            corr = grid.FarCorrelation
                        End If
                        grid.Covariance(n, termNo) = grid.Covariance(n, n) * grid.Covariance(termNo, termNo) * corr
                        grid.Covariance(termNo, n) = grid.Covariance(n, termNo)
                    Next
                Next
                For n = 1 To grid.MeasureCount
                    grid.Covariance(n, n) = grid.Covariance(n, n) * grid.Covariance(n, n)
                Next
            Case Else
                ' When no columns are found, grid.Covariance is left as it was.
                CellRangeParser.CollectColumnIndexes(1, grid.CovarianceColumns, grid.CovarianceColumnCount, grid.CovarianceColumnIndexes, panel.Spreadsheet)
                If grid.CovarianceColumnCount > 0 Then
                    ReDim varTypes(grid.CovarianceColumnCount)
                    maxVarNo = 0
                    For n = 1 To grid.CovarianceColumnCount
                        varTypes(n).VarNo = grid.CovarianceColumnIndexes(n)
                        If maxVarNo < grid.CovarianceColumnIndexes(n) Then
                            maxVarNo = grid.CovarianceColumnIndexes(n)
                        End If
                    Next
                    ReDim grid.CovarianceInput(grid.CovarianceColumnCount, grid.CovarianceColumnCount)
                    ReDim record(maxVarNo)
                    ' Spreadsheet row r, column c gives input entry (r, c). Diagonal entries have
                    ' their sign dropped.
                    For rowNo = 1 To grid.CovarianceColumnCount
                        StatTransferBridge.FillRecordValues(rowNo, grid.CovarianceColumnCount, varTypes, record, recordStatus, panel.Spreadsheet)
                        For colNo = 1 To grid.CovarianceColumnCount
                            SpecialFunctions.ToDoubleOrZero(record(varTypes(colNo).VarNo), grid.CovarianceInput(rowNo, colNo), status)
                            If rowNo = colNo Then
                                grid.CovarianceInput(rowNo, rowNo) = Math.Abs(grid.CovarianceInput(rowNo, rowNo))
                            End If
                        Next
                    Next
                    ReDim grid.Covariance(grid.MeasureCount, grid.MeasureCount)
                    ReDim grid.TimePoints(grid.MeasureCount)
                    ' Expands the input to MeasureCount × MeasureCount. Indices past the input
                    ' size are clamped to its last row or column. For example, a 2×2 input with 3
                    ' measures fills (1,3) from input (1,2) and (3,3) from input (2,2). TimePoints
                    ' become 0 to MeasureCount−1.
                    For rowNo = 1 To grid.MeasureCount
                        grid.TimePoints(rowNo) = rowNo - 1
                        If rowNo > grid.CovarianceColumnCount Then
                            n = grid.CovarianceColumnCount
                        Else
                            n = rowNo
                        End If
                        For colNo = rowNo To grid.MeasureCount
                            If colNo > grid.CovarianceColumnCount Then
                                i1 = grid.CovarianceColumnCount
                            Else
                                i1 = colNo
                            End If
                            ' Each pair takes the upper entry if it is present, otherwise the
                            ' transposed entry, otherwise 0. So only one triangle of the input
                            ' needs values, and the result is always symmetric.
                            If grid.CovarianceInput(n, i1) <> AppGlobals.MinDoubleLimit Then
                                grid.Covariance(rowNo, colNo) = grid.CovarianceInput(n, i1)
                                grid.Covariance(colNo, rowNo) = grid.CovarianceInput(n, i1)
                            ElseIf grid.CovarianceInput(i1, n) <> AppGlobals.MinDoubleLimit Then
                                grid.Covariance(rowNo, colNo) = grid.CovarianceInput(i1, n)
                                grid.Covariance(colNo, rowNo) = grid.CovarianceInput(i1, n)
                            Else
                                grid.Covariance(rowNo, colNo) = 0.0
                                grid.Covariance(colNo, rowNo) = 0.0
                            End If
                        Next
                    Next
                End If
        End Select
    End Sub

End Module
End Namespace
