' Supports fitting a mixed linear model and preparing its tests. It pools a least-squares pass
' over all subjects, checks which rows of a coefficient matrix are estimable, builds LS-mean and
' contrast rows, evaluates one candidate variance-parameter vector, and assembles gradient,
' Hessian and adjusted covariance matrices. The routines mutate the model structure passed ByRef,
' so results pass between them through its fields rather than through return values. RunModelFit
' fills model.Hat, which FlagEstimableColumns reads, and EvaluatePoolMember copies its member into
' Pool(0), which InitializeTests then tests. ComputeHessianAndLikelihood leaves
' SubjectData2.Hessian and VarCov, which BuildDesignAndHessians copies into H and W.
Namespace Charting
''' <summary>
''' Arrays here are sized with Visual Basic's inclusive upper bound and filled from index 1. Slot 0
''' is either unused or, as in Estimable(0), Tests(0) and Pool(0), holds a summary or a designated
''' entry.
''' </summary>
Module ModelMath
''' <summary>
''' Builds target as a full symmetric matrix from only the diagonal and lower triangle of source, so
''' entries of source above the diagonal are never read. target is replaced by a fresh (n, n) array,
''' which discards its previous contents. Example: n = 2 with source(2,1) = 5 gives target(1,2) =
''' target(2,1) = 5.
''' </summary>
Public Sub CopySymmetricMatrix(ByRef n As Integer, ByRef source As Double(,), ByRef target As Double(,))
Dim row As Integer

Dim col As Integer

target = New Double(n, n) {}
For col = 1 To n
    target(col, col) = source(col, col)
    For row = col + 1 To n
        target(row, col) = source(row, col)
        target(col, row) = source(row, col)
    Next row
Next col
End Sub
''' <summary>
''' Fits the fixed effects by pooling normal equations over subjects. Each subject's X'X and X'y are
''' added to running totals and y'y is summed directly, so no stacked design matrix is formed. It
''' then solves through a rank-checked inverse, forms the residual sum of squares, and stores MSE
''' and the product of the inverse with X'X in model.Hat for later estimability checks.
''' </summary>
Public Sub RunModelFit(ByRef model As MixedModelData.MxM_Type)
Dim subjectData(0) As MixedModelData.MxM_SDataType, quadForm As Double, crossTerm As Double, subjectIndex As Integer, row As Integer, col As Integer, k As Integer, nObs As Integer
Dim numX As Integer, totalObs As Integer, deficiency As Integer, sse As Double, rank As Integer, det As Double

Dim xtx(,) As Double, xtxInv(,) As Double, xtxSubject(,) As Double, xty() As Double, xtySubject() As Double, beta() As Double, yty As Double

numX = model.MdlF.NumXs
ReDim xtx(numX, numX)
ReDim xty(numX)
yty = 0 : totalObs = 0
For subjectIndex = 1 To model.NumSubjects
    ' The subject record is cloned into subjectData(0), and the matrix calls below receive that
    ' clone rather than model.S(subjectIndex) itself.
    subjectData(0) = CType(model.S(subjectIndex).Clone, MixedModelData.MxM_SDataType)
    ' nObs comes from model.Subject, not from the cloned record. The two must agree on the
    ' observation count for Xi and Yi to be indexed 1..nObs correctly.
    nObs = model.Subject(subjectIndex).N : totalObs = totalObs + nObs
    Call MatrixOps.MultiplyTransposeSymmetric(nObs, numX, subjectData(0).Xi, xtxSubject)
    Call MatrixOps.MultiplySparseVector(1, nObs, numX, subjectData(0).Xi, subjectData(0).Yi, xtySubject)
    For k = 1 To nObs : yty = yty + subjectData(0).Yi(k) * subjectData(0).Yi(k) : Next k
    For col = 1 To numX
        xty(col) = xty(col) + xtySubject(col)
        ' Only the lower triangle (row >= col) is accumulated here. The upper triangle is filled
        ' once, after all subjects, by the loop below.
        For row = col To numX
            xtx(row, col) = xtx(row, col) + xtxSubject(row, col)
        Next row
    Next col
Next subjectIndex
' Mirrors the accumulated lower triangle so that xtx is symmetric before inversion.
For col = 1 To numX
    For row = col + 1 To numX : xtx(col, row) = xtx(row, col) : Next row
Next col
' The rank comes back with the inverse. A singular X'X, for example dummy columns that sum to
' another column, gives a rank below numX, and the shortfall becomes the degrees-of-freedom
' correction used below.
Call MatrixOps.InvertWithRankCheck(0, xtx, xtxInv, numX, det, rank, model.Azero)
Call MatrixOps.MultiplySparseVector(0, numX, numX, xtxInv, xty, beta)
Call MatrixOps.QuadraticFormSparse(numX, beta, xtx, quadForm)
Call MatrixOps.DotProduct(numX, beta, xty, crossTerm)
' When crossTerm holds beta'X'y and quadForm holds beta'X'X beta, this is the expansion of (y - X
' beta)'(y - X beta). The residual sum of squares therefore comes from the pooled totals without
' revisiting the data.
sse = yty - 2 * crossTerm + quadForm
deficiency = numX - rank
' The denominator is totalObs minus the rank deficiency. Example: 20 observations, numX = 5 and
' rank = 4 give deficiency 1 and MSE = sse / 19. A non-positive denominator, as with no
' observations, sets MSE to 1 instead of dividing.
If (totalObs - deficiency <= 0) Then : model.MSE = 1
Else : model.MSE = sse / (totalObs - deficiency)
End If
' Hat.H holds the product of xtxInv and xtx. Hat.Epsilon is the tolerance FlagEstimableColumns
' uses when comparing a row with its projection through H.
model.Hat.N = numX
model.Hat.Epsilon = 0.00001
Call MatrixOps.MultiplyTransposed(0, numX, numX, numX, xtxInv, xtx, model.Hat.H)
End Sub
''' <summary>
''' Marks each row of detail.XMatrix as estimable (1) or not (0) by comparing it entry by entry with
''' its projection through hat.H. Estimable(0) ends as 1 only when every row passes. hat must
''' already have been filled, as RunModelFit does.
''' </summary>
Public Sub FlagEstimableColumns(ByRef detail As LinearModelTypes.CDetailType, ByRef hat As MixedModelData.MxM_HatType)
Dim col As Integer, projected As Double(,), row As Integer

ReDim detail.Estimable(detail.Nrows)
Call MatrixOps.MultiplyTransposed(0, detail.Nrows, detail.NCols, hat.N, detail.XMatrix, hat.H, projected)
detail.Estimable(0) = 1
For row = 1 To detail.Nrows
    detail.Estimable(row) = 1
    For col = 1 To detail.NCols
        If (detail.XMatrix(row, col) <> 0) Then
            ' Nonzero coefficients use a relative tolerance. Example: with Epsilon 0.00001 and x =
            ' 2, a deviation up to 0.00002 still passes.
            If (Math.Abs(detail.XMatrix(row, col) - projected(row, col)) >= hat.Epsilon * Math.Abs(detail.XMatrix(row, col))) Then
                detail.Estimable(row) = 0
                detail.Estimable(0) = 0
            End If
        Else
            ' A zero coefficient cannot scale the tolerance, so an absolute bound of Epsilon is
            ' used. A projected value of 0.000001 passes, while 0.0001 fails.
            If (Math.Abs(detail.XMatrix(row, col) - projected(row, col)) >= hat.Epsilon) Then
                detail.Estimable(row) = 0
                detail.Estimable(0) = 0
            End If
        End If
    Next col
Next row
End Sub
''' <summary>
''' Builds the one-row coefficient vector for an LS mean of degrees-of-freedom entry dfIndex within
''' term termIndex, and stores it with the requested alpha in that entry's LSMean(0). Fixed-effect
''' column col is described by DegreesOfFreedom(col). Its coefficient depends on how that column's
''' class variables and levels overlap with those of the target.
''' </summary>
Public Sub BuildLsMeanTest(ByRef termIndex As Integer, ByRef dfIndex As Integer, ByRef alpha As Double, ByRef model As LinearModelTypes.MdlModelType)
Dim lsTest As LinearModelTypes.LinTestType, col As Integer, matchedVarIds As Integer()

' A term index outside 1..NumTerms leaves LSMean(0) unchanged.
If (termIndex < 1 Or termIndex > model.NumTerms) Then Exit Sub
lsTest = CType(model.DegreesOfFreedom(dfIndex).LSMean(0).Clone, LinearModelTypes.LinTestType)
With lsTest
.LeastSquares.Alpha = alpha
.Name = model.DegreesOfFreedom(dfIndex).Label
Dim numClassVars As Integer = model.DegreesOfFreedom(dfIndex).ClassVarInfo.NumClassVars
Dim targetLevels(numClassVars) As Integer, targetVarIds(numClassVars) As Integer, numLevels(numClassVars) As Integer, matchedPositions() As Integer
Dim varMatches As Integer, levelMatches As Integer, divisor As Integer, k As Integer, m As Integer, n As Integer, found As Integer, classVarId As Integer
' Levels come from the dfIndex entry while variable ids come from the term, paired by position k.
' Both must therefore list their class variables in the same order.
For k = 1 To numClassVars
    targetLevels(k) = model.DegreesOfFreedom(dfIndex).ClassVarInfo.ClassLvl(k)
    targetVarIds(k) = model.Terms(termIndex).VarInfo.ClassVarId(k)
    numLevels(k) = model.Vars(targetVarIds(k)).NumLevels
Next k
.LinearDetail.Nrows = 1
.LinearDetail.NCols = model.NumXs
ReDim .LinearDetail.XMatrix(.LinearDetail.Nrows, .LinearDetail.NCols)
For col = 1 To model.NumXs
    ' Columns with no class variables get coefficient 1.
    Select Case model.DegreesOfFreedom(col).ClassVarInfo.NumClassVars
        Case 0
            .LinearDetail.XMatrix(1, col) = 1
        Case Else
            ReDim matchedVarIds(numClassVars), matchedPositions(numClassVars) : varMatches = 0 : levelMatches = 0 : divisor = model.DegreesOfFreedom(col).ClassVarInfo.NumLevels
            ' For each target variable, this looks for the same variable among the column's class
            ' variables and counts it as a variable match. It also counts a level match when the
            ' levels agree. matchedVarIds records which target variables occur in the column.
            For k = 1 To numClassVars
                For m = 1 To model.DegreesOfFreedom(col).ClassVarInfo.NumClassVars
                    classVarId = model.DegreesOfFreedom(col).ClassVarInfo.ClassVarId(m)
                    If (targetVarIds(k) = classVarId) Then
                        matchedVarIds(k) = model.DegreesOfFreedom(col).ClassVarInfo.ClassVarId(m)
                        varMatches = varMatches + 1
                        If (targetLevels(k) = model.DegreesOfFreedom(col).ClassVarInfo.ClassLvl(m)) Then : matchedPositions(k) = m : levelMatches = levelMatches + 1 : End If
                        Exit For
                    End If
                Next m
            Next k
            ' Select Case takes the first matching branch. When the column has exactly the
            ' target's variables, the second branch applies rather than the numClassVars branch.
            Select Case varMatches
                ' The column shares no variable with the target, so it is averaged over its own
                ' cells. Example: a column whose NumLevels is 4 gets 1/4.
                Case 0
                    .LinearDetail.XMatrix(1, col) = 1 / model.DegreesOfFreedom(col).ClassVarInfo.NumLevels
                ' All of the column's variables are among the target's. The coefficient is 1 if
                ' every one of its levels agrees with the target cell, otherwise 0.
                Case model.DegreesOfFreedom(col).ClassVarInfo.NumClassVars
                    Select Case levelMatches
                        Case varMatches
                            .LinearDetail.XMatrix(1, col) = 1
                        Case Else
                            .LinearDetail.XMatrix(1, col) = 0
                    End Select
                ' The column holds every target variable plus others. If the target levels agree,
                ' the coefficient averages over the extra variables' levels. Example: target A = 2
                ' and a column A x B at A = 2, with B having 3 levels, gives divisor 3 and
                ' coefficient 1/3, while a column at A = 1 gives 0.
                Case numClassVars
                    Select Case levelMatches
                        Case varMatches
                            divisor = 1
                            For m = 1 To model.DegreesOfFreedom(col).ClassVarInfo.NumClassVars
                                found = 0
                                For n = 1 To varMatches
                                    If (matchedVarIds(n) = model.DegreesOfFreedom(col).ClassVarInfo.ClassVarId(m)) Then : found = 1 : Exit For : End If
                                Next n
                                If (found = 0) Then : divisor = divisor * model.Vars(model.DegreesOfFreedom(col).ClassVarInfo.ClassVarId(m)).NumLevels : End If
                            Next m
                            .LinearDetail.XMatrix(1, col) = 1 / divisor
                        Case Else
                            .LinearDetail.XMatrix(1, col) = 0
                    End Select
                ' A partial overlap on both sides falls back to averaging over the column's
                ' NumLevels, the same as having no overlap.
                Case Else
                    .LinearDetail.XMatrix(1, col) = 1 / model.DegreesOfFreedom(col).ClassVarInfo.NumLevels
            End Select
    End Select
Next col
' The edited clone is written back, replacing LSMean(0) of the dfIndex entry.
model.DegreesOfFreedom(dfIndex).LSMean(0) = CType(lsTest.Clone, LinearModelTypes.LinTestType)
End With
End Sub
''' <summary>
''' Gives test one contrast vector per hypothesis variable. Each vector is a single row of ones
''' whose length is the variable's number of levels, or a 1x1 [1] when the variable has at most one
''' level. Example: 3 levels give [1 1 1]. BuildContrastMatrix later combines these vectors.
''' </summary>
Public Sub BuildHypothesisDesign(ByRef test As LinearModelTypes.LinTestType, ByRef hypothesis As LinearModelTypes.HypoTestType, ByRef factors() As PassStructures.FactorType)
Dim muCol As Integer, row As Integer, col As Integer, numCols As Integer, numRows As Integer, varId As Integer

' Vectors is reallocated without Preserve, so any contrast vectors test held before are discarded.
test.Contrasts.NumVars = hypothesis.NumMuCols : ReDim test.Contrasts.Vectors(hypothesis.NumMuCols)
For muCol = 1 To hypothesis.NumMuCols
    varId = hypothesis.VarId(muCol)
    Select Case factors(varId).NumLevels
        Case Is <= 1 : numRows = 1 : numCols = 1
        Case Else : numRows = 1 : numCols = factors(varId).NumLevels
    End Select
    With test.Contrasts.Vectors(muCol)
    .NCols = numCols : .Nrows = numRows : ReDim .XMatrix(numRows, numCols)
    For row = 1 To numRows
        For col = 1 To numCols : .XMatrix(row, col) = 1 : Next col
    Next row
    End With
Next muCol
End Sub
''' <summary>
''' Copies rows 1..sourceRows and columns 1..sourceCols of source into a freshly sized target, and
''' reports those dimensions back through targetRows and targetCols. The counts are assigned before
''' the ReDim, so a caller may pass the same variables for the source and target sizes, as
''' BuildContrastMatrix does.
''' </summary>
Public Sub CopyMatrixSubset(ByRef sourceRows As Integer, ByRef sourceCols As Integer, ByRef source(,) As Double, ByRef targetRows As Integer, ByRef targetCols As Integer, ByRef target(,) As Double)
Dim row As Integer, col As Integer

targetRows = sourceRows : targetCols = sourceCols : ReDim target(targetRows, targetCols)
For row = 1 To targetRows
    For col = 1 To targetCols
        target(row, col) = source(row, col)
    Next col
Next row
End Sub
''' <summary>
''' Returns in result a symmetric size x size matrix built from two columns of data. When colA =
''' colB it is the outer product of column colA with itself; otherwise it is the sum of both cross
''' outer products. result is reallocated and zeroed on entry, so nothing carries over between calls
''' despite the additions. Only rows 1..size of data are read.
''' </summary>
Public Sub AccumulateCrossProducts(ByRef colA As Integer, ByRef colB As Integer, ByRef size As Integer, ByRef numRows As Integer, ByRef data(,) As Double, ByRef result(,) As Double)
Dim row As Integer, col As Integer, productAB As Double, productBA As Double

ReDim result(size, size)
If (colA = colB) Then
    For row = 1 To size
        For col = row To size
            ' Only entries with col >= row are computed, and each value is mirrored at once, so
            ' the lower triangle needs no pass of its own.
            productAB = data(row, colA) * data(col, colB)
            result(row, col) = result(row, col) + productAB : result(col, row) = result(row, col)
        Next col
    Next row
Else
    For row = 1 To size
        For col = row To size
            productAB = data(row, colA) * data(col, colB)
            ' Adding both orders keeps the result symmetric. Example: with column a = (1, 2) and
            ' column b = (3, 4), result(1, 2) = 1*4 + 3*2 = 10 = result(2, 1).
            productBA = data(row, colB) * data(col, colA)
            result(row, col) = result(row, col) + productAB + productBA : result(col, row) = result(row, col)
        Next col
    Next row
End If
End Sub
''' <summary>
''' Produces a label that fits within maxWidth as measured by ReportWriter.MeasureTextWidth. Mode 0
''' builds the label from the variable names in dfInfo and shortens every name equally. Any other
''' mode shortens the supplied text from the right.
''' </summary>
Public Function BuildAbbreviatedLabel(ByRef mode As Integer, ByRef maxWidth As Integer, ByRef text As String, ByRef dfInfo As LinearModelTypes.MLDFType) As String
Dim label As String, prefixLength As Integer, index As Integer, gaveUp As Integer, name As String, width As Integer

With dfInfo
Select Case mode
    Case Is = 0
        ' An entry without variables uses its stored Label unchanged, with no width check.
        If (.NumVars = 0) Then
            label = .Label
        Else
            label = ""
            For index = 1 To .NumVars
                name = .NameVars(index)
                If (Len(name) > 0) Then
                    If (Len(label) = 0) Then : label = name
                    Else : label = label & StringTable5.GetResourceId(78950) & name
                    End If
                End If
            Next index
            ' If the joined names are too wide, every name is cut to the same prefix length and
            ' the label is rebuilt and measured again. The prefix starts at 9 characters and drops
            ' by one each pass, and names shorter than the prefix stay whole. If even 1-character
            ' prefixes are too wide, gaveUp ends the loop and the 1-character version is returned.
            gaveUp = 0 : prefixLength = 10 : width = ReportWriter.MeasureTextWidth(label)
            Do While (width > maxWidth And gaveUp = 0)
                prefixLength = prefixLength - 1
                If (prefixLength < 1) Then : gaveUp = 1
                Else
                    label = ""
                    For index = 1 To .NumVars
                        name = .NameVars(index)
                        If (Len(name) > 0) Then
                            If (Len(label) = 0) Then : label = Left(name, prefixLength)
                            Else : label = label & StringTable5.GetResourceId(78950) & Left(name, prefixLength)
                            End If
                        End If
                    Next index
                    width = ReportWriter.MeasureTextWidth(label)
                End If
            Loop
        End If
    Case Else
        label = text
        ' maxWidth first acts as a character count before the measured width is checked. Example:
        ' a 12-character text with maxWidth 8 is cut to 8 characters.
        If (Len(label) > maxWidth) Then : label = Left(label, maxWidth) : End If
        prefixLength = Len(label) : width = ReportWriter.MeasureTextWidth(label)
        Do While (width > maxWidth)
            prefixLength = prefixLength - 1
            ' When the length reaches 0, the loop ends by setting width to -1. The label then
            ' keeps its last 1-character value rather than becoming empty.
            If (prefixLength < 1) Then : width = -1
            Else
                label = Left(label, prefixLength)
                width = ReportWriter.MeasureTextWidth(label)
            End If
        Loop
End Select
End With
BuildAbbreviatedLabel = label
End Function
''' <summary>
''' For each random effect, builds one numX x numX 0/1 pattern matrix per unit listed in GR. Each
''' matrix marks every position that the NonZero2 list assigns to that unit, together with its
''' mirror, so each pattern is symmetric. The arrays are reallocated on every call, which clears
''' earlier patterns, and the whole nonzero list is scanned once per unit.
''' </summary>
Sub BuildGroupMatrices(ByRef model As MixedModelData.MxM_Type)
Dim guIndex As Integer, numGU As Integer, row As Integer, col As Integer, nzIndex As Integer, numX As Integer, randomIndex As Integer

For randomIndex = 1 To model.NumRandom
    numGU = model.GR(randomIndex).NumGU : numX = model.MdlR(randomIndex).NumXs
    ReDim model.GR(randomIndex).GDMatrices(numGU)
    For guIndex = 1 To numGU
        ReDim model.GR(randomIndex).GDMatrices(guIndex).Values(numX, numX)
        With model.GR(randomIndex)
        For nzIndex = 1 To .NonZero2.NumNonZero
            If (guIndex = .NonZero2.NonZero(nzIndex).GUid) Then
                row = .NonZero2.NonZero(nzIndex).GRow : col = .NonZero2.NonZero(nzIndex).GCol
                model.GR(randomIndex).GDMatrices(guIndex).Values(row, col) = 1
                If (row = col) Then : Else : model.GR(randomIndex).GDMatrices(guIndex).Values(col, row) = 1 : End If
            End If
        Next nzIndex
        End With
    Next guIndex
Next randomIndex
End Sub
''' <summary>
''' Turns the parameter values of pool member poolIndex into ParmG and ParmR entries and matrices,
''' checks them, evaluates the likelihood, and records the member as the current best. Values are
''' read from TmU2 in one running sequence: the ParmG values in random-effect and group-level order
''' come first, then the ParmR values. With InFlag 0 nothing is read, and 1 or the current starting
''' value is used instead.
''' </summary>
Public Sub EvaluatePoolMember(ByRef poolIndex As Integer, ByRef model As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)
Dim paramValue As Double, guRow As Integer, guCol As Integer, groupIndex As Integer, gMatrix As Double(,), rank As Integer, randomIndex As Integer, levelIndex As Integer, guIndex As Integer, retry As Integer, itemIndex As Integer, det As Double
Dim gInverse As Double(,), repeatedIndex As Integer, bestIndex As Integer, candidate As Integer, paramCounter As Integer, firstCounter As Integer

' The member's GOkay starts at 1. It is cleared if any group level's G matrix fails the
' determinant check.
model.Pool(poolIndex).GOkay = 1 : paramCounter = 0
For randomIndex = 1 To model.NumRandom
    For levelIndex = 1 To model.GR(randomIndex).NumGrpLevels
        ' Each retry rewinds paramCounter, so with InFlag not 0 every retry reads the same
        ' entries of TmU2. With InFlag 0 every retry fills the same starting values.
        firstCounter = paramCounter
        For retry = 1 To model.NumGReTries
            paramCounter = firstCounter
            gMatrix = New Double(model.GR(randomIndex).NumGUDiag, model.GR(randomIndex).NumGUDiag) {}
            For guIndex = 1 To model.GR(randomIndex).NumGU
                ' A single-term unit gives a diagonal entry. Its value is transformed with mode 1
                ' and stored in ParmG; that result is then transformed again with mode 0 to fill
                ' the G matrix diagonal.
                If (model.GR(randomIndex).Guids(guIndex).NumTrms = 1) Then
                    If (model.InFlag = 0) Then : paramValue = 1
                    Else : paramCounter = paramCounter + 1 : paramValue = model.Pool(poolIndex).TmU2(paramCounter)
                    End If
                    paramValue = TermTestBuilder.TransformParameter(2, 1, paramValue)
                    guRow = model.GR(randomIndex).Guids(guIndex).Terms2(1).GUid
                    model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).ParmG(guRow) = paramValue : gMatrix(guRow, guRow) = TermTestBuilder.TransformParameter(2, 0, paramValue)
                End If
            Next guIndex
            ' Off-diagonal terms exist only when OffDiag is 1. ParmG is indexed here by the unit
            ' index guIndex, whereas the diagonal entries above use the row's GUid. ParmG stores
            ' the transformed value, with mode 3 or 4 chosen by CorrPositive, while gMatrix
            ' receives paramValue as read.
            If (model.GR(randomIndex).OffDiag = 1) Then
                For guIndex = 1 To model.GR(randomIndex).NumGU
                    If (model.GR(randomIndex).Guids(guIndex).NumTrms = 2) Then
                        guRow = model.GR(randomIndex).Guids(guIndex).Terms2(1).GUid : guCol = model.GR(randomIndex).Guids(guIndex).Terms2(2).GUid
                        If (model.CorrPositive = 0) Then
                            If (model.InFlag = 0) Then : paramValue = model.StartingValues(model.StartingValueTry)
                            Else : paramCounter = paramCounter + 1 : paramValue = model.Pool(poolIndex).TmU2(paramCounter)
                            End If
                            model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).ParmG(guIndex) = TermTestBuilder.TransformParameter(3, 1, paramValue)
                        Else
                            If (model.InFlag = 0) Then : paramValue = model.StartingValues(model.StartingValueTry)
                            Else : paramCounter = paramCounter + 1 : paramValue = model.Pool(poolIndex).TmU2(paramCounter)
                            End If
                            model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).ParmG(guIndex) = TermTestBuilder.TransformParameter(4, 1, paramValue)
                        End If
                        gMatrix(guRow, guCol) = paramValue : gMatrix(guCol, guRow) = gMatrix(guRow, guCol)
                    End If
                Next guIndex
            End If
            model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).GOkay = 1
            ' Only G matrices with off-diagonal terms are inverted. A negative determinant marks
            ' this level and the whole member as not okay, while diagonal-only G matrices are
            ' accepted without a check.
            If (model.GR(randomIndex).OffDiag = 1) Then
                Call MatrixOps.InvertWithRankCheck(0, gMatrix, gInverse, model.GR(randomIndex).NumGUDiag, det, rank, model.Azero)
                If (det < 0.0#) Then : model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).GOkay = 0 : model.Pool(poolIndex).GOkay = 0 : End If
            End If
            If (model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).GOkay = 1) Then : Exit For
            End If
        Next retry
        ' A level that still fails after all retries clears the member's GOkay.
        If (model.Pool(poolIndex).GR(randomIndex).Groups(levelIndex).GOkay = 0) Then : model.Pool(poolIndex).GOkay = 0 : End If
    Next levelIndex
Next randomIndex
' The ParmR values continue in TmU2 right after the last ParmG value, and each retry rewinds to
' that point.
firstCounter = paramCounter
For retry = 1 To model.NumGReTries
    paramCounter = firstCounter
    For repeatedIndex = 1 To model.NumRepeated
        For groupIndex = 1 To model.Pool(poolIndex).ParmR(repeatedIndex).NumGroups
            With model.Pool(poolIndex).ParmR(repeatedIndex)
            ' Each group's RDimension is set to the model-wide NTmU.
            .Groups(groupIndex).RDimension = model.NTmU
            For itemIndex = 1 To .Groups(groupIndex).NDiag
                If (model.InFlag = 0) Then : paramValue = 1
                Else : paramCounter = paramCounter + 1 : paramValue = model.Pool(poolIndex).TmU2(paramCounter)
                End If
                .Groups(groupIndex).Diag(itemIndex) = TermTestBuilder.TransformParameter(2, 1, paramValue)
            Next itemIndex
            ' CorrPositive selects transform mode 1 instead of 0 for the correlations, and the
            ' same flag is passed on to BuildRepeatedMatrix.
            If (model.CorrPositive = 0) Then
                For itemIndex = 1 To .Groups(groupIndex).NCorr
                    If (model.InFlag = 0) Then : paramValue = model.StartingValues(model.StartingValueTry)
                    Else : paramCounter = paramCounter + 1 : paramValue = model.Pool(poolIndex).TmU2(paramCounter)
                    End If
                    .Groups(groupIndex).Corr(itemIndex) = TermTestBuilder.TransformParameter(0, 1, paramValue)
                Next itemIndex
            Else
                For itemIndex = 1 To .Groups(groupIndex).NCorr
                    If (model.InFlag = 0) Then : paramValue = model.StartingValues(model.StartingValueTry)
                    Else : paramCounter = paramCounter + 1 : paramValue = model.Pool(poolIndex).TmU2(paramCounter)
                    End If
                    .Groups(groupIndex).Corr(itemIndex) = TermTestBuilder.TransformParameter(1, 1, paramValue)
                Next itemIndex
            End If
            End With
            ModelKernels.BuildRepeatedMatrix(model.CorrPositive, model.Pool(poolIndex).ParmR(repeatedIndex).Groups(groupIndex), model.NTmU, model.TmU)
        Next groupIndex
    Next repeatedIndex
    ' ROKay is read after FactorPoolMatrices, and the first attempt with ROKay = 1 ends the
    ' retries. If no attempt succeeds, the member is still evaluated below using the last attempt.
    Call TermTestBuilder.FactorPoolMatrices(model.Pool(poolIndex))
    If (model.Pool(poolIndex).ROKay = 1) Then : Exit For : End If
Next retry
' The likelihood is evaluated whatever values GOkay and ROKay ended with.
Call ModelSetup.EvaluateLikelihood(poolIndex, model, panel)
model.PoolBest = CType(model.Pool(poolIndex).Clone, MixedModelData.MxM_PoolType)
' bestIndex is not assigned in this method, so it keeps the Integer default 0. Pool(0) therefore
' receives a copy of this member, BestInd becomes 0 and MaxObj takes the member's likelihood.
' InitializeTests later reads Pool(0).
model.BestInd = bestIndex : model.DE.MaxObj = model.Pool(poolIndex).Likelihood : model.Pool(bestIndex) = CType(model.Pool(poolIndex).Clone, MixedModelData.MxM_PoolType)
candidate = bestIndex
If (model.Pool(candidate).Likelihood > model.DE.MaxObj) Then
    model.DE.MaxObj = model.Pool(candidate).Likelihood : model.BestInd = candidate
    model.PoolBest = CType(model.Pool(candidate).Clone, MixedModelData.MxM_PoolType)
End If
model.LastObj = model.DE.MaxObj
End Sub
''' <summary>
''' Rebuilds the G structures for pool member poolIndex, sweeps the subjects to accumulate
''' per-parameter pieces, then combines those pieces into a gradient and Hessian whose form depends
''' on LikeType and iterationMode. The Hessian is inverted into VarCov. If that inverse looks
''' degenerate, parameters with a non-positive variance are dropped by zeroing their Hessian rows
''' and columns before a second inversion.
''' </summary>
Public Sub ComputeHessianAndLikelihood(ByRef poolIndex As Integer, ByRef iterationMode As Integer, ByRef model As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)
Dim zeroTol As Double, hDet As Double, zMatrices(,) As MatrixOps.MatrixType, notes As String, h2Product(,) As Double, h3Product(,) As Double, hRank As Integer
Dim p As Integer, q As Integer, subjectIndex As Integer, nObs As Integer, numX As Integer, permCount As Integer, permWeights() As Double, permIndexA() As Integer, permIndexB() As Integer
Dim subjectData(0) As MixedModelData.MxM_SDataType, det As Double, rank As Integer

Call TermTestBuilder.LoadGMatrices(poolIndex, model, panel)
Call BuildGroupMatrices(model)
numX = model.MdlF.NumXs : zeroTol = model.Azero : Call AppHelpers.ShowErrorInReport()
model.Pool(poolIndex).SubjectData2 = CType(model.Hy.Clone, MixedModelData.MxM_SData2Type)
With model.Pool(poolIndex).SubjectData2
' The Pvec and Pmat buffers are allocated before the LikeTrouble check. They therefore exist with
' the correct sizes even when the method returns early.
ReDim .Pvec(model.NumPlist), .Pmat(model.NumPlist, model.NumPlist), .H(model.NumPlist, model.NumPlist)
For p = 1 To model.NumPlist
    With .Pvec(p)
    ReDim .P(numX, numX), .H2r(numX, 1), .H3r(numX, numX)
    End With
    For q = 1 To model.NumPlist : ReDim model.Pool(poolIndex).SubjectData2.Pmat(p, q).Hrs2(1, 1), model.Pool(poolIndex).SubjectData2.Pmat(p, q).Hrs3(numX, numX) : Next q
Next p
' A member already flagged with LikeTrouble returns here, leaving Gradient, Hessian and VarCov as
' they were.
If (model.Pool(poolIndex).LikeTrouble = 1) Then : Exit Sub : End If
Call MatrixMath.Factorize(numX, model.Pool(poolIndex).XvX1, .CMatrix, .CPMatrix, model.Azero) : notes = panel.RichTextBox_Notes.Text
For subjectIndex = 1 To model.NumSubjects
    subjectData(0) = CType(model.S(subjectIndex).Clone, MixedModelData.MxM_SDataType) : nObs = model.Subject(subjectIndex).N : .ObsCount = nObs
    Call ModelSetup.BuildPermutationIndex(poolIndex, subjectIndex, permCount, permIndexA, permIndexB, permWeights, model, panel)
    Call ModelSetup.BuildInformationMatrix(nObs, model.NumRandom, subjectData(0), model.Pool(poolIndex).GR, .V, permCount, permIndexA, permIndexB, permWeights)
    ' V, V1 and V1X are overwritten for each subject. They hold only the current subject's values
    ' when ComputeInformationMatrix runs.
    Call MatrixOps.InvertWithRankCheck(0, .V, .V1, nObs, det, rank, zeroTol)
    Call MatrixOps.MultiplyTransposed(1, nObs, nObs, numX, .V1, subjectData(0).Xi, .V1X)
    Call TermTestBuilder.BuildZMatrices(model, subjectData(0), zMatrices)
    Call TermTestBuilder.ComputeInformationMatrix(poolIndex, iterationMode, subjectIndex, model, subjectData(0), zMatrices)
Next subjectIndex
ReDim .Hessian(model.NumPlist, model.NumPlist), .Gradient(model.NumPlist)
For p = 1 To model.NumPlist
    ' G3 is corrected by the trace of H3r only after all subjects have contributed. It enters the
    ' gradient only when LikeType is not 0.
    .Pvec(p).G3 -= MatrixOps.TraceOfSubmatrix(numX, .Pvec(p).H3r)
    ' Example: with G1 = 3, G2 = -1 and G3 = 0.5, mode 0 gives 1 for either LikeType. Other modes
    ' give 2 under LikeType 0 and 2.5 otherwise.
    If (model.LikeType = 0) Then
        Select Case iterationMode
            Case 0 : .Gradient(p) = -.Pvec(p).G2
            Case Else : .Gradient(p) = .Pvec(p).G1 + .Pvec(p).G2
        End Select
    Else
        Select Case iterationMode
            Case 0 : .Gradient(p) = -.Pvec(p).G2
            Case Else : .Gradient(p) = .Pvec(p).G1 + .Pvec(p).G2 + .Pvec(p).G3
        End Select
    End If
Next p
For p = 1 To model.NumPlist
    For q = 1 To model.NumPlist
        Call MatrixOps.MultiplyTransposed(1, numX, 1, 1, .Pvec(p).H2r, .Pvec(q).H2r, h2Product)
        Call MatrixOps.MultiplyTransposed(0, numX, numX, numX, .Pvec(p).H3r, .Pvec(q).H3r, h3Product)
        ' Inside this With, .Hessian is the scalar field of Pmat(p, q), and the assignment below
        ' copies it into the matrix SubjectData2.Hessian(p, q). H2rs is Hrs2(1,1) minus twice the
        ' H2r product. H3rs is the trace of Hrs3 minus the trace of the H3r product.
        With model.Pool(poolIndex).SubjectData2.Pmat(p, q)
        .H2rs = .Hrs2(1, 1) - h2Product(1, 1) * 2 : .H3rs = MatrixOps.TraceOfSubmatrix(numX, .Hrs3) : .H3rs -= MatrixOps.TraceOfSubmatrix(numX, h3Product)
        ' Mode 0 negates H1rs, mode 1 halves its negative, and other modes average it with H2rs. A
        ' LikeType other than 0 brings in H3rs as well. Example: LikeType 0, mode 1 and H1rs = 4
        ' give a Hessian entry of -2.
        If (model.LikeType = 0) Then
            Select Case iterationMode
                Case Is = 0 : .Hessian = -.H1rs
                Case Is = 1 : .Hessian = -.H1rs * 0.5
                Case Else : .Hessian = (.H1rs + .H2rs) * 0.5
            End Select
        Else
            Select Case iterationMode
                Case Is = 0 : .Hessian = -(.H1rs + .H3rs)
                Case Is = 1 : .Hessian = (-.H1rs + .H3rs) * 0.5
                Case Else : .Hessian = (.H1rs + .H2rs + .H3rs) * 0.5
            End Select
        End If
        model.Pool(poolIndex).SubjectData2.Hessian(p, q) = .Hessian
        End With
    Next q
Next p
End With
With model.Pool(poolIndex).SubjectData2
Call MatrixOps.InvertWithRankCheck(0, .Hessian, .VarCov, model.NumPlist, det, rank, zeroTol)
.HessWarning = 0
' HessWarning 1 flags a determinant at or below zeroTol. HessWarning 2 flags a non-positive
' variance on the VarCov diagonal and overrides 1.
If (det <= zeroTol) Then : .HessWarning = 1 : End If
For p = 1 To model.NumPlist
    If (.VarCov(p, p) <= zeroTol) Then : .HessWarning = 2 : End If
Next p
' Zeroing a parameter's row and column removes it from the second inversion. If only the
' determinant raised the warning, no diagonal entry is at or below zeroTol, so nothing is zeroed
' and the same Hessian is inverted again.
If (.HessWarning > 0) Then
    For p = 1 To model.NumPlist
        If (.VarCov(p, p) <= zeroTol) Then
            For q = 1 To model.NumPlist
                .Hessian(p, q) = 0 : .Hessian(q, p) = 0
            Next q
        End If
    Next p
    Call MatrixOps.InvertWithRankCheck(0, .Hessian, .VarCov, model.NumPlist, det, rank, zeroTol)
End If
Call AppHelpers.ShowErrorInReport()
Call MatrixOps.InvertWithRankCheck(0, .H, .W, model.NumPlist, hDet, hRank, model.Azero)
End With
End Sub
''' <summary>
''' Combines the contrast vectors into one matrix by Kronecker products, starting from a 1x1 [1] and
''' taking the vectors from last to first. The dimensions multiply: vectors of size 1x3 and 1x2 give
''' a 1x6 result. With the all-ones vectors from BuildHypothesisDesign, every entry of that result
''' is 1.
''' </summary>
Public Sub BuildContrastMatrix(ByRef contrastIndex As Integer, ByRef contrast As LinearModelTypes.ContrastType, ByRef rows As Integer, ByRef cols As Integer, ByRef result(,) As Double)
Dim vectorCols As Integer, product As Double(,), v As Integer, vectorRows As Integer, kron As Double(,), kronRows As Integer, kronCols As Integer, row As Integer, col As Integer

rows = 1 : cols = 1 : ReDim product(rows, cols)
product(1, 1) = 1
For v = contrast.NumVars To 1 Step -1
    vectorRows = contrast.Vectors(v).Nrows : vectorCols = contrast.Vectors(v).NCols
    Call MatrixOps.KroneckerProductSparse(rows, cols, product, vectorRows, vectorCols, contrast.Vectors(v).XMatrix, kronRows, kronCols, kron)
    ' product keeps the running result for the next step. result is filled from kron, the last
    ' product computed.
    rows = kronRows : cols = kronCols : Call CopyMatrixSubset(kronRows, kronCols, kron, rows, cols, product)
Next v
ReDim result(rows, cols)
For row = 1 To rows
    For col = 1 To cols
        result(row, col) = kron(row, col)
    Next col
Next row
End Sub
''' <summary>
''' When L variables exist, builds test 0 with one coefficient row per L variable and one column per
''' fixed-effect column, reading the coefficients from the spreadsheet. It then computes the test's
''' F statistic against Pool(0), Hat and the variance parameters.
''' </summary>
Sub InitializeTests(ByRef model As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)
Dim value As Double, lVarIndex As Integer, col As Integer

If (model.NumLVars > 0) Then
    model.Tests(0).Active = 1
    model.Tests(0).LinearDetail.NCols = model.MdlF.NumXs : model.Tests(0).LinearDetail.Nrows = model.NumLVars
    ReDim model.Tests(0).LinearDetail.XMatrix(model.Tests(0).LinearDetail.Nrows, model.Tests(0).LinearDetail.NCols)
    model.Tests(0).Name = ""
    ' The test name joins the variable names, with a separator placed only between names.
    For lVarIndex = 1 To model.Tests(0).LinearDetail.Nrows
        model.Tests(0).Name = model.Tests(0).Name & model.Lvars(lVarIndex).VarName
        If (lVarIndex < model.NumLVars) Then : model.Tests(0).Name = model.Tests(0).Name & StringTable5.GetResourceId(318269) : End If
        For col = 1 To model.Tests(0).LinearDetail.NCols
            ' Fixed-effect column col is read from spreadsheet row col, so each L variable
            ' supplies its coefficients down a column.
            model.Lvars(lVarIndex).Var.Row = col
            value = CDbl(StatTransferBridge.ReadVariableValue(model.Lvars(lVarIndex).Var, panel.Spreadsheet))
            ' MinDoubleLimit marks a cell without a usable value, and such a cell becomes a 0
            ' coefficient.
            If (value = AppGlobals.MinDoubleLimit) Then : value = 0.0# : End If
            model.Tests(0).LinearDetail.XMatrix(lVarIndex, col) = value
        Next col
    Next lVarIndex
    Call MixedModelRoutines.ComputeLinearTestF(0, model.Tests(0), model.Pool(0), model.Hat, model.Azero, model.NumPlist)
End If
End Sub
''' <summary>
''' Builds the per-parameter derivative matrices for pool member poolIndex and, from them, an
''' adjusted fixed-effect covariance CStar. It then prepares the fixed-effect design tables:
''' pairwise level contrasts, the covariate grid and the hypothesis cell-to-column map DMat.
''' SubjectData2.Hessian and VarCov are read here but are filled by ComputeHessianAndLikelihood, not
''' by this method.
''' </summary>
Public Sub BuildDesignAndHessians(ByRef poolIndex As Integer, ByRef model As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)

Dim zeroTol As Double, qValue As Double, pcpValue As Double, sValue As Double, level As Integer, p As Integer, q As Integer, subjectIndex As Integer, row As Integer, col As Integer, k As Integer, m As Integer, n As Integer, nObs As Integer, numX As Integer, totalObs As Integer
Dim found As Integer, matched As Integer, classCount As Integer, nonClassCount As Integer, termIndex As Integer, varIndex As Integer, repeatCount As Integer, blockSize As Integer, valueRow As Integer, rep As Integer, muRow As Integer, muCol As Integer, dfIndex As Integer, dfVarIndex As Integer, dfLevel As Integer, contrastRow As Integer
Dim zMatrices As MatrixOps.MatrixType(,), permCount As Integer, permWeights() As Double, permIndexA() As Integer, permIndexB() As Integer, det As Double, rank As Integer
Dim pcp As Double(,), weightedSum As Double(,), term As Double(,), subjectData(0) As MixedModelData.MxM_SDataType

Call TermTestBuilder.LoadGMatrices(poolIndex, model, panel)
Call BuildGroupMatrices(model)
numX = model.MdlF.NumXs : zeroTol = model.Azero
With model.Pool(poolIndex)
ReDim .SubjectData2.Pvec(model.NumPlist), .SubjectData2.Pmat(model.NumPlist, model.NumPlist), .SubjectData2.H(model.NumPlist, model.NumPlist)
For p = 1 To model.NumPlist
    With .SubjectData2.Pvec(p)
    ReDim .P(numX, numX)
    End With
    ' Fresh S and Q arrays are allocated only for pairs with q >= p. Each one is cloned into (q,
    ' p) at this point, before the subject sweep fills anything.
    For q = p To model.NumPlist
        With .SubjectData2.Pmat(p, q)
        ReDim .S(numX, numX), .Q(numX, numX)
        End With
        If (p <> q) Then
            .SubjectData2.Pmat(q, p) = CType(.SubjectData2.Pmat(p, q).Clone, MixedModelData.MxM_PmatType)
        End If
    Next q
Next p
totalObs = 0
For subjectIndex = 1 To model.NumSubjects
    ' Hy.ObsCount and SubjectData2.ObsCount both take this subject's count before the routines
    ' below are called.
    subjectData(0) = CType(model.S(subjectIndex).Clone, MixedModelData.MxM_SDataType) : nObs = model.Subject(subjectIndex).N : model.Hy.ObsCount = nObs : .SubjectData2.ObsCount = nObs : totalObs = totalObs + nObs
    Call ModelSetup.BuildPermutationIndex(poolIndex, subjectIndex, permCount, permIndexA, permIndexB, permWeights, model, panel)
    Call ModelSetup.BuildInformationMatrix(nObs, model.NumRandom, subjectData(0), model.Pool(poolIndex).GR, .SubjectData2.V, permCount, permIndexA, permIndexB, permWeights)
    Call MatrixOps.InvertWithRankCheck(0, .SubjectData2.V, .SubjectData2.V1, nObs, det, rank, zeroTol)
    Call MatrixOps.MultiplyTransposed(1, nObs, nObs, numX, .SubjectData2.V1, subjectData(0).Xi, .SubjectData2.V1X)
    Call TermTestBuilder.BuildZMatrices(model, subjectData(0), zMatrices)
    Call MixedModelRoutines.AccumulateDerivativeMatrices(subjectIndex, poolIndex, model, subjectData(0), zMatrices)
Next subjectIndex
Call AppHelpers.ShowErrorInReport()
For p = 1 To model.NumPlist
    ' CP combines XvX1 with P, and CPC combines that result with XvX1 again. CP is needed below
    ' for each pair's pcp product.
    Call MatrixOps.MultiplyTransposed(0, numX, numX, numX, model.Pool(poolIndex).XvX1, .SubjectData2.Pvec(p).P, .SubjectData2.Pvec(p).CP)
    Call MatrixOps.MultiplyTransposed(0, numX, numX, numX, .SubjectData2.Pvec(p).CP, model.Pool(poolIndex).XvX1, .SubjectData2.Pvec(p).CPC)
Next p
' H and W receive the Hessian and its inverse VarCov, so that W(p, q) can weight each pair's term
' below.
Call MatrixOps.CopyUpperTriangle(model.NumPlist, model.NumPlist, .SubjectData2.Hessian, .SubjectData2.H)
Call MatrixOps.CopyUpperTriangle(model.NumPlist, model.NumPlist, .SubjectData2.VarCov, .SubjectData2.W)
ReDim .SubjectData2.CStar(numX, numX) : ReDim weightedSum(numX, numX)
For p = 1 To model.NumPlist
    For q = 1 To model.NumPlist
        ' term is reallocated, and so zeroed, for each pair, so it holds only Q - pcp - S/4 for
        ' that pair. weightedSum adds W(p, q) times term over all pairs. Example: Q = 1, pcp = 0.2
        ' and S = 0.4 give 0.7 for that entry.
        ReDim term(numX, numX)
        Call MatrixOps.MultiplyTransposed(0, numX, numX, numX, .SubjectData2.Pvec(p).P, .SubjectData2.Pvec(q).CP, pcp)
        For row = 1 To numX
            For col = 1 To numX
                qValue = .SubjectData2.Pmat(p, q).Q(row, col) : pcpValue = pcp(row, col) : sValue = .SubjectData2.Pmat(p, q).S(row, col)
                term(row, col) = term(row, col) + qValue - pcpValue - sValue / 4
            Next col
        Next row
        Call MatrixOps.AddScaledMatrix(numX, numX, .SubjectData2.W(p, q), term, weightedSum)
    Next q
Next p
Call AppHelpers.ShowErrorInReport()
Call MatrixOps.ComputeWeightedProductPanel(1, numX, numX, model.Pool(poolIndex).XvX1, weightedSum, .SubjectData2.CStar, panel)
' CStar becomes XvX1 plus twice the weighted correction. It is computed on the upper triangle and
' mirrored, so it stays symmetric.
For p = 1 To numX : For q = p To numX : .SubjectData2.CStar(p, q) = model.Pool(poolIndex).XvX1(p, q) + 2 * .SubjectData2.CStar(p, q) : .SubjectData2.CStar(q, p) = .SubjectData2.CStar(p, q) : Next q : Next p
End With
For varIndex = 1 To model.MdlF.NumXVars
    With model.MdlF.Vars(varIndex)
    ' Variables with at most one level, or with a SubjectType other than 0, get no mixed
    ' contrasts.
    If (.NumLevels <= 1 Or .SubjectType <> 0) Then
    Else
        ' Each variable with L levels gets L - 1 contrasts comparing level 1 with every other
        ' level. Example: for 3 levels the rows are [1, -1, 0] and [1, 0, -1].
        .NumMixedContrasts = .NumLevels - 1 : ReDim .MixedContrast(.NumMixedContrasts, .NumLevels)
        For contrastRow = 1 To .NumLevels - 1
            .MixedContrast(contrastRow, 1) = 1
            For level = 2 To .NumLevels
                If (level = contrastRow + 1) Then : .MixedContrast(contrastRow, level) = -1
                Else : .MixedContrast(contrastRow, level) = 0
                End If
            Next level
        Next contrastRow
    End If
    End With
Next varIndex
With model.MdlF.Covariates
ReDim .CovVarId(model.MdlF.NumXVars) : .NumCovVars = 0
' Variables with NumLevels 0 are collected once each, in the order they first appear across the
' terms.
For termIndex = 1 To model.MdlF.NumTerms
    For k = 1 To model.MdlF.Terms(termIndex).NumVars
        varIndex = model.MdlF.Terms(termIndex).VarId(k)
        If (model.MdlF.Vars(varIndex).NumLevels = 0) Then
            found = 0
            For m = 1 To .NumCovVars : If (varIndex <> .CovVarId(m)) Then : Else : found = 1 : Exit For : End If : Next m
            If (found <> 0) Then
            Else : .NumCovVars = .NumCovVars + 1 : .CovVarId(.NumCovVars) = varIndex
            End If
        End If
    Next k
Next termIndex
ReDim Preserve .CovVarId(.NumCovVars)
If (.NumCovVars > 0) Then
    .NumCombos = 1
    For k = 1 To .NumCovVars
        ' NumCombos is the product of the collected variables' item counts. Items of Type 0 take
        ' the variable's mean as their value.
        varIndex = .CovVarId(k) : .NumCombos = .NumCombos * model.MdlF.Vars(varIndex).MxM.COV.NumCovItems
        For m = 1 To model.MdlF.Vars(varIndex).MxM.COV.NumCovItems
            If (model.MdlF.Vars(varIndex).MxM.COV.CovItem(m).Type <> 0) Then
            Else : model.MdlF.Vars(varIndex).MxM.COV.CovItem(m).Value = model.MdlF.Vars(varIndex).Mean
            End If
        Next m
    Next k
    ReDim .Value(.NumCombos, .NumCovVars)
    ' Fills a full grid of combinations in which the last variable changes fastest. blockSize is
    ' the run length of each value, and repeatCount is how often the full cycle repeats. Example:
    ' item counts 2 and 3 give 6 combinations; column 2 reads c1 c2 c3 c1 c2 c3 and column 1 reads
    ' a a a b b b.
    blockSize = 1
    For k = .NumCovVars To 1 Step -1
        ' NumCombos is a product that includes both blockSize and this variable's item count, so
        ' the division is exact and CInt only changes the type.
        varIndex = .CovVarId(k) : repeatCount = CInt(model.MdlF.Covariates.NumCombos / (blockSize * model.MdlF.Vars(varIndex).MxM.COV.NumCovItems))
        valueRow = 0
        For rep = 1 To repeatCount
            For m = 1 To model.MdlF.Vars(varIndex).MxM.COV.NumCovItems
                For n = 1 To blockSize
                    valueRow = valueRow + 1 : .Value(valueRow, k) = model.MdlF.Vars(varIndex).MxM.COV.CovItem(m).Value
                Next n
            Next m
        Next rep
        blockSize = blockSize * model.MdlF.Vars(varIndex).MxM.COV.NumCovItems
    Next k
End If
End With
With model.MdlF.Hypothesis
' The hypothesis variables are the distinct variables with more than one level across all terms,
' kept in order of first appearance along with their level counts. There is one degrees-of-freedom
' column per fixed-effect column.
ReDim .VarId(model.MdlF.NumXVars), .Levels(model.MdlF.NumXVars)
.NumMuCols = 0
.NumDfs = model.MdlF.NumXs
For termIndex = 1 To model.MdlF.NumTerms
    For k = 1 To model.MdlF.Terms(termIndex).NumVars
        varIndex = model.MdlF.Terms(termIndex).VarId(k)
        If (model.MdlF.Vars(varIndex).NumLevels <= 1) Then
        Else
            found = 0
            For m = 1 To .NumMuCols : If (varIndex <> .VarId(m)) Then : Else : found = 1 : Exit For : End If : Next m
            If (found <> 0) Then
            Else : .NumMuCols = .NumMuCols + 1 : .VarId(.NumMuCols) = varIndex : .Levels(.NumMuCols) = model.MdlF.Vars(varIndex).NumLevels
            End If
        End If
    Next k
Next termIndex
ReDim .Vars(.NumMuCols)
For k = 1 To .NumMuCols
    .Vars(k) = CType(model.MdlF.Vars(.VarId(k)).Clone, PassStructures.FactorType)
Next k
Call AppHelpers.ShowErrorInReport()
' BuildIndexTable fills Mu. Below, Mu(muCol, muRow) is compared with a column's level for
' hypothesis variable muCol.
Call ModelKernels.BuildIndexTable(.NumMuCols, .Levels, .NumMuRows, .Mu)
ReDim .DMat(.NumMuRows, .NumDfs)
For muRow = 1 To .NumMuRows
    For dfIndex = 1 To .NumDfs
        ' DMat(muRow, dfIndex) is 1 when every class variable of the column takes the level that
        ' cell muRow has, and columns without class variables are 1 in every cell. All other
        ' entries keep the 0 from the ReDim. Example: a column A = 2 x B = 1 is 1 only in cells
        ' where A is at level 2 and B is at level 1.
        found = 0 : matched = 0 : nonClassCount = 0 : classCount = 0 : matched = 0
        For dfVarIndex = 1 To model.MdlF.DegreesOfFreedom(dfIndex).NumVars
            varIndex = model.MdlF.DegreesOfFreedom(dfIndex).VarId(dfVarIndex)
            If (model.MdlF.Vars(varIndex).NumLevels <= 1) Then : nonClassCount = nonClassCount + 1
            Else
                dfLevel = model.MdlF.DegreesOfFreedom(dfIndex).Lvl(dfVarIndex) : classCount = classCount + 1 : found = 0
                For muCol = 1 To .NumMuCols
                    If (varIndex <> .VarId(muCol)) Then
                    Else
                        If (dfLevel <> .Mu(muCol, muRow)) Then
                        Else : found = 1 : Exit For
                        End If
                    End If
                Next muCol
                If (found <> 1) Then
                Else : matched = matched + 1
                End If
            End If
        Next dfVarIndex
        If (classCount = 0) Then
            .DMat(muRow, dfIndex) = 1
        Else
            If (classCount = matched) Then : .DMat(muRow, dfIndex) = 1
            End If
        End If
    Next dfIndex
Next muRow
' With more than one covariate combination, the combination displays are switched off and the
' matching design displays are switched on instead.
If (model.MdlF.Covariates.NumCombos <= 1) Then
Else
    If (model.ShowCompCombo = 1) Then : model.ShowCompDesign = 1 : model.ShowCompCombo = 0 : End If
    If (model.ShowLSMeansCombo = 1) Then : model.ShowLSMeansDesign = 1 : model.ShowLSMeansCombo = 0 : End If
End If
End With
End Sub
End Module
End Namespace
