' Sets up and runs the tests of a power calculation for a mixed model with up to four class
' factors. The fifteen term slots are fixed by SetupTermFactors: 1 to 4 are main effects, 5 to 10
' two-way, 11 to 14 three-way and 15 the four-way interaction. LoadTermLevels or LoadTermItems
' read each term's levels, DDiff values and pattern from worksheet rows. ComputeTermPatterns and
' BuildExtendedPatterns then build and rescale the interaction patterns, and InitDDiffCombos
' expands every combination of DDiff values. SetTestInfo, ComputeLSMeans, the Add*Tests routines
' and RecordPowerResults fill the tests in MdlF, evaluate them and tally rejections per alpha,
' term and combo.
Namespace Charting
Module TestSetupRoutines
    '
    Public Sub InitDDiffCombos(ByRef d As MixedModelData.MxM_Type)

        ' Builds the full Cartesian product of DDiff values across all 15 term slots, so that one
        ' combo index picks exactly one value for every term. Terms with no values are first given
        ' one slot, so they contribute a factor of 1 to the product and one fixed value to every
        ' combo.
        Dim termIndex As Integer
        Dim k1, k2, k3, k4, k5, k6, k7, k8, k9, k10, k11, k12, k13, k14, k15 As Integer
        ' NumDDiffCombos starts at 1 and becomes the product of every slot's NumDDiffs. For
        ' example, term 1 with 3 values, term 5 with 2 and every other slot with 1 gives 3 x 2 = 6
        ' combos.
        d.Mdl.NumDDiffCombos = 1
        For termIndex = 1 To 15
            ' A slot with no values gets one entry, and ReDim leaves DDiff(1) at its default, so
            ' every combo uses that default for this term. This guarantees that each nested loop
            ' below runs at least once; without it a zero count would make the product 0 and skip
            ' every combo.
            If d.Mdl.Term(termIndex).NumDDiffs < 1 Then
                d.Mdl.Term(termIndex).NumDDiffs = 1
                ReDim d.Mdl.Term(termIndex).DDiff(1)
            End If
            d.Mdl.NumDDiffCombos = d.Mdl.NumDDiffCombos * d.Mdl.Term(termIndex).NumDDiffs
        Next
        For termIndex = 1 To 15
            ' Every slot, active or not, gets DDiffCombo sized to the total combo count, because
            ' the nested loops below write all 15 slots for every combo.
            ReDim d.Mdl.Term(termIndex).DDiffCombo(d.Mdl.NumDDiffCombos)
            ' MultipleDDiffTerm records which active term varies across combos. While it is 0, the
            ' first active term with more than one value sets it to that term's index. Once it is
            ' positive, a second such term sets it to -1, and after that it is left alone.
            If d.Mdl.Term(termIndex).Active <> 0 Then
                If d.Mdl.Term(termIndex).NumDDiffs > 1 Then
                    If d.Mdl.MultipleDDiffTerm = 0 Then
                        d.Mdl.MultipleDDiffTerm = termIndex
                    ElseIf d.Mdl.MultipleDDiffTerm > 0 Then
                        d.Mdl.MultipleDDiffTerm = -1
                    End If
                End If
            End If
        Next

        ' comboIndex counts up with term 15 varying fastest and term 1 slowest. In the 3 x 2
        ' example, combos 1 and 2 use term 1's first value with term 5's values 1 and 2, combos 3
        ' and 4 use term 1's second value, and so on up to 6.
        Dim comboIndex As Integer = 0
        For k1 = 1 To d.Mdl.Term(1).NumDDiffs
            For k2 = 1 To d.Mdl.Term(2).NumDDiffs
                For k3 = 1 To d.Mdl.Term(3).NumDDiffs
                    For k4 = 1 To d.Mdl.Term(4).NumDDiffs
                        For k5 = 1 To d.Mdl.Term(5).NumDDiffs
                            For k6 = 1 To d.Mdl.Term(6).NumDDiffs
                                For k7 = 1 To d.Mdl.Term(7).NumDDiffs
                                    For k8 = 1 To d.Mdl.Term(8).NumDDiffs
                                        For k9 = 1 To d.Mdl.Term(9).NumDDiffs
                                            For k10 = 1 To d.Mdl.Term(10).NumDDiffs
                                                For k11 = 1 To d.Mdl.Term(11).NumDDiffs
                                                    For k12 = 1 To d.Mdl.Term(12).NumDDiffs
                                                        For k13 = 1 To d.Mdl.Term(13).NumDDiffs
                                                            For k14 = 1 To d.Mdl.Term(14).NumDDiffs
                                                                For k15 = 1 To d.Mdl.Term(15).NumDDiffs
                                                                    ' Writes the chosen value of every term into slot
                                                                    ' comboIndex, so a later reader needs only the combo
                                                                    ' number to recover the whole set of DDiff values
                                                                    ' for that combo.
                                                                    comboIndex = comboIndex + 1
                                                                    d.Mdl.Term(1).DDiffCombo(comboIndex) = d.Mdl.Term(1).DDiff(k1)
                                                                    d.Mdl.Term(2).DDiffCombo(comboIndex) = d.Mdl.Term(2).DDiff(k2)
                                                                    d.Mdl.Term(3).DDiffCombo(comboIndex) = d.Mdl.Term(3).DDiff(k3)
                                                                    d.Mdl.Term(4).DDiffCombo(comboIndex) = d.Mdl.Term(4).DDiff(k4)
                                                                    d.Mdl.Term(5).DDiffCombo(comboIndex) = d.Mdl.Term(5).DDiff(k5)
                                                                    d.Mdl.Term(6).DDiffCombo(comboIndex) = d.Mdl.Term(6).DDiff(k6)
                                                                    d.Mdl.Term(7).DDiffCombo(comboIndex) = d.Mdl.Term(7).DDiff(k7)
                                                                    d.Mdl.Term(8).DDiffCombo(comboIndex) = d.Mdl.Term(8).DDiff(k8)
                                                                    d.Mdl.Term(9).DDiffCombo(comboIndex) = d.Mdl.Term(9).DDiff(k9)
                                                                    d.Mdl.Term(10).DDiffCombo(comboIndex) = d.Mdl.Term(10).DDiff(k10)
                                                                    d.Mdl.Term(11).DDiffCombo(comboIndex) = d.Mdl.Term(11).DDiff(k11)
                                                                    d.Mdl.Term(12).DDiffCombo(comboIndex) = d.Mdl.Term(12).DDiff(k12)
                                                                    d.Mdl.Term(13).DDiffCombo(comboIndex) = d.Mdl.Term(13).DDiff(k13)
                                                                    d.Mdl.Term(14).DDiffCombo(comboIndex) = d.Mdl.Term(14).DDiff(k14)
                                                                    d.Mdl.Term(15).DDiffCombo(comboIndex) = d.Mdl.Term(15).DDiff(k15)
                                                                Next k15
                                                            Next k14
                                                        Next k13
                                                    Next k12
                                                Next k11
                                            Next k10
                                        Next k9
                                    Next k8
                                Next k7
                            Next k6
                        Next k5
                    Next k4
                Next k3
            Next k2
        Next k1
    End Sub
    '
    '
    '  This sub collects the pattern for all of the terms in the model on the
    '  table of all fixed terms. It then collapses the pattern of each term.
    '  This is to facilitate the power calculations.
    '
    Public Sub BuildExtendedPatterns(ByRef d As MixedModelData.MxM_Type)
        '
        Dim termIndex, factorIndex, varIndex, levelIndex As Integer
        Dim scale As Double, scaled() As Double

        '
        '  Count the number of rows in the multi-way table associated with all
        '  the fixed terms in the model.
        '
        Dim numRows As Integer = 1
        ' numRows is the cell count of the table spanned by the active main effects: the product
        ' of NumLevels over active slots 1 to 4. For example, active factors with 2, 3 and 4
        ' levels give 24 rows. An inactive main effect adds no factor.
        For termIndex = 1 To 4
            If d.Mdl.Term(termIndex).Active = 1 Then
                numRows = numRows * d.Mdl.Term(termIndex).NumLevels
            End If
        Next
        ' For each active term, the term's own pattern is spread over that full table. Factors the
        ' term uses carry their own per-level pattern. Other active main effects carry a flat
        ' weight of 1 on each level. Inactive main effects collapse to one level with weight 1.
        For termIndex = 1 To 15
            With d.Mdl.Term(termIndex)
                If .Active = 1 Then
                    ' PatternExt is sized to numRows before BuildQuadrupleTerms fills it and sets
                    ' NumLevelsExt.
                    ReDim .PatternExt(numRows)
                    ' used marks which of the four main effects appear in this term's Factor list.
                    ' A main effect lists itself, so for term 2 only used(2) is 1, and for term 11
                    ' used(1), used(2) and used(3) are 1.
                    Dim used(4) As Integer
                    Dim levels(4) As Integer
                    For factorIndex = 1 To .NumFactors
                        used(.Factor(factorIndex)) = 1
                    Next factorIndex
                    ' patterns holds one level-indexed weight vector per main effect; all four are
                    ' always filled so the four-way builder can be called for every term, whatever
                    ' its order.
                    Dim patterns(4) As LinearModelTypes.ColumnVector
                    For varIndex = 1 To 4
                        If used(varIndex) = 1 Then
                            ' A factor the term uses contributes its own Pattern, copied level by
                            ' level from the main effect's slot, which LoadTermLevels filled.
                            levels(varIndex) = d.Mdl.Term(varIndex).NumLevels
                            ReDim patterns(varIndex).Values(levels(varIndex))
                            For levelIndex = 1 To levels(varIndex)
                                patterns(varIndex).Values(levelIndex) = d.Mdl.Term(varIndex).Pattern(levelIndex)
                            Next levelIndex
                        ElseIf d.Mdl.Term(varIndex).Active = 0 Then
                            ' An inactive main effect is treated as one level with weight 1, so it
                            ' neither enlarges the table nor changes any product of weights.
                            levels(varIndex) = 1
                            ReDim patterns(varIndex).Values(1)
                            patterns(varIndex).Values(1) = 1
                        Else
                            ' An active main effect that is not in this term keeps its full level
                            ' count but a flat weight of 1, so the term's pattern is repeated
                            ' unchanged across that factor's levels.
                            levels(varIndex) = d.Mdl.Term(varIndex).NumLevels
                            ReDim patterns(varIndex).Values(levels(varIndex))
                            For levelIndex = 1 To levels(varIndex)
                                patterns(varIndex).Values(levelIndex) = 1
                            Next levelIndex
                        End If
                    Next varIndex
                    ' Combines the four per-factor vectors into one pattern over all cells of the
                    ' table, with NumLevelsExt and LabExt returned by the builder. The level
                    ' counts passed here multiply to the same numRows computed above.
                    MatrixMath.BuildQuadrupleTerms _
                    (levels(1) _
                    , patterns(1).Values _
                    , levels(2) _
                    , patterns(2).Values _
                    , levels(3) _
                    , patterns(3).Values _
                    , levels(4) _
                    , patterns(4).Values _
                    , .NumLevelsExt _
                    , .PatternExt _
                    , .LabExt)
                    '
                    '  Collapse the extended pattern
                    '
                    PowerPlotHelpers.ScaleAndCenterValues(.NumLevelsExt, .PatternExt, scale, scaled)
                    ' The rescaled values returned by ScaleAndCenterValues replace the extended
                    ' pattern level by level; the loop reads NumLevelsExt entries from scaled.
                    For levelIndex = 1 To .NumLevelsExt
                        .PatternExt(levelIndex) = scaled(levelIndex)
                    Next levelIndex
                End If
            End With
        Next termIndex
    End Sub
    '
    '
    '  For vars in fixed terms
    '
    Public Sub BuildTestContrasts _
    (ByRef contrastType As Integer _
    , ByRef testNo As Integer _
    , ByRef comboNo As Integer _
    , ByRef termNo As Integer _
    , ByRef mdl As LinearModelTypes.MdlModelType)
        '
        Dim contrast(,) As Double, dfNo, termRef, levelIndex, numLevels1, dfIndex, numDF, numLevels2, numRows, rowNo, varId1, varId2, numRows1, numRows2, numCols, one As Integer
        ' Weights passed to AddScaledRow: +1 for the first level's LS-mean row and -1 for the
        ' compared level's row.
        Dim plusOne As Double = 1.0#, minusOne As Double = -1.0#
        ' numDF is the number of degrees-of-freedom entries of the term; only the interaction case
        ' reads it, as the number of contrast columns used per row.
        numDF = mdl.Terms(termNo).NumDF
        ' contrastType 1 compares every level of one variable with level 1, and 2 builds an
        ' interaction contrast from a Kronecker product of two variables' contrast matrices. Any
        ' other value leaves the test slot unchanged.
        Select Case contrastType
            Case 1
                '
                '  Variable in a fixed term. All levels within the variable
                '  are tested for equality.
                '
                numLevels1 = mdl.Terms(termNo).TestInfo.NumLevels(1)
                varId1 = mdl.Terms(termNo).TestInfo.VarId(1)
                termRef = 1
                With mdl.Terms(termNo).Test(testNo, comboNo)
                    ' The test matrix has one row per comparison with level 1 and one column per
                    ' model column (NumXs); 4 levels give a 3 by NumXs matrix.
                    .LinearDetail.Nrows = numLevels1 - 1
                    .LinearDetail.NCols = mdl.NumXs
                    ' ReDim without Preserve clears any earlier content of this test slot, which
                    ' matters because AddScaledRow accumulates into the rows.
                    ReDim mdl.Terms(termNo).Test(testNo, comboNo).LinearDetail.XMatrix(.LinearDetail.Nrows, .LinearDetail.NCols)
                    ' Row k combines the LS-mean row of the term's first degree of freedom with
                    ' weight +1 and that of degree of freedom k+1 with weight -1, giving level 1
                    ' minus level k+1. With 3 levels the rows are L1 - L2 and L1 - L3, which
                    ' together test that all levels are equal. It reads LSMean(comboNo), so those
                    ' LS-mean rows must already exist for this combo.
                    For levelIndex = 2 To numLevels1
                        rowNo = levelIndex - 1
                        dfIndex = 1
                        dfNo = mdl.Terms(termNo).DegreesOfFreedom(dfIndex)
                        ' one is assigned again before each call because it is passed by
                        ' reference.
                        one = 1
                        TermTestBuilder.AddScaledRow(plusOne, rowNo, one, mdl.Terms(termNo).Test(testNo, comboNo).LinearDetail, mdl.DegreesOfFreedom(dfNo).LSMean(comboNo).LinearDetail)
                        dfIndex = levelIndex
                        dfNo = mdl.Terms(termNo).DegreesOfFreedom(dfIndex)
                        one = 1
                        TermTestBuilder.AddScaledRow(minusOne, rowNo, one, mdl.Terms(termNo).Test(testNo, comboNo).LinearDetail, mdl.DegreesOfFreedom(dfNo).LSMean(comboNo).LinearDetail)
                    Next levelIndex
                End With
            Case 2
                '
                '  Determine the row and cols in the matrix C'
                '
                termRef = termNo
                ' varId2 supplies the outer factor of the Kronecker product and varId1 the inner
                ' one, so within each level of varId2 the columns run over the levels of varId1.
                varId2 = mdl.Terms(termRef).VarId(2)
                varId1 = mdl.Terms(termRef).VarId(1)
                numLevels1 = mdl.Vars(varId2).NumLevels
                numLevels2 = mdl.Vars(varId1).NumLevels
                ' Each variable's MixedContrast has levels-minus-one rows, so the product has (l1
                ' - 1)(l2 - 1) rows and l1 x l2 columns. For example, 3 and 4 levels give a 6 by
                ' 12 contrast.
                numRows1 = numLevels1 - 1
                numRows2 = numLevels2 - 1
                numRows = numRows1 * numRows2
                numCols = numLevels1 * numLevels2
                MatrixOps.KroneckerProductSparse(numRows1, numLevels1 _
                            , mdl.Vars(varId2).MixedContrast, numRows2 _
                            , numLevels2, mdl.Vars(varId1).MixedContrast _
                            , numRows, numCols, contrast)
                With mdl.Terms(termNo).Test(testNo, comboNo)
                    .LinearDetail.Nrows = numRows
                    .LinearDetail.NCols = mdl.NumXs
                    ' The test slot is reallocated to numRows by NumXs before rows are accumulated
                    ' into it.
                    ReDim mdl.Terms(termNo).Test(testNo, comboNo).LinearDetail.XMatrix(.LinearDetail.Nrows, .LinearDetail.NCols)
                    '
                    '  Load C' into the linear detail of the test
                    '
                    For rowNo = 1 To numRows
                        For dfIndex = 1 To numDF
                            dfNo = mdl.Terms(termNo).DegreesOfFreedom(dfIndex)
                            one = 1
                            TermTestBuilder.AddScaledRow(contrast(rowNo, dfIndex), rowNo, one, mdl.Terms(termNo).Test(testNo, comboNo).LinearDetail, mdl.DegreesOfFreedom(dfNo).LSMean(comboNo).LinearDetail)
                        Next dfIndex
                    Next rowNo
                End With
        End Select
    End Sub
    '
    '
    '  This sub estimates the power for all of the tests connected
    '  to a fixed effect.
    '
    Public Sub RunContrastTest _
    (ByRef testNo As Integer _
    , ByRef comboNo As Integer _
    , ByRef termNo As Integer _
    , ByRef numBonferroni As Integer _
    , ByRef contrast() As Double _
    , ByRef mxm As MixedModelData.MxM_Type)
        '
        Dim numVars As Integer = mxm.MdlF.Terms(termNo).NumVars
        ' The term's variable count is passed as the first argument, so the kind of contrast built
        ' for the level-weight vector follows whether the term has one or two variables.
        ModelKernels.BuildTestContrasts(numVars, testNo, comboNo, termNo, contrast, mxm.MdlF)
        ' Alpha and the Bonferroni count are written to the same test object that
        ' ComputeLinearTestF then evaluates.
        mxm.MdlF.Terms(termNo).Test(testNo, comboNo).LeastSquares.Alpha = mxm.Alpha
        mxm.MdlF.Terms(termNo).Test(testNo, comboNo).NumBonferroni = numBonferroni
        ' The F test is evaluated against the shared Pool(0), Hat, Azero and NumPlist; the leading
        ' 0 differs from the 1 that ComputeLSMeans passes for LS-mean tests.
        MixedModelRoutines.ComputeLinearTestF _
        (0, mxm.MdlF.Terms(termNo).Test(testNo, comboNo) _
        , mxm.Pool(0) _
        , mxm.Hat _
        , mxm.Azero _
        , mxm.NumPlist)
    End Sub
    '
    '
    '  This estimates power for the comparisons of the levels of the
    '  variable in fixed term termNo.
    '
    Public Sub AddSingleVarTests _
    (ByRef testNo As Integer _
    , ByRef comboNo As Integer _
    , ByRef termNo As Integer _
    , ByRef mxm As MixedModelData.MxM_Type _
    , ByRef panel As PASS_2010.PanelFrm)
        '
        If mxm.ShowComp <> 0 And mxm.MdlF.Terms(termNo).TestInfo.NumVars = 1 Then
            '
            Dim levelIndex As Integer _
                , contrast() As Double _
                , note As String _
                , baseId As Integer _
                , firstName As String _
                , caseName As String _
                , numBonferroni As Integer _
                , level1 As Integer _
                , level2 As Integer _
                , secondName As String _
                , capFlag As Integer _
                , numCust1 As Integer _
                , numCust2 As Integer
            '
            Dim testVar As Integer = mxm.MdlF.Terms(termNo).TestInfo.Variable1 _
                , varId As Integer = mxm.MdlF.Terms(termNo).TestInfo.VarId(1)
            ' Runs only when comparisons are shown and the term has a single class variable.
            ' testVar is the TestInfo slot of the tested variable and baseId its reference level.
            ' testNo is ByRef and grows by one for each test created, so the caller gets back the
            ' next free number.
            baseId = mxm.MdlF.Terms(termNo).TestInfo.BaseId(testVar)
            caseName = mxm.MdlF.Terms(termNo).NameCase
            ' The variable's CType_Renamed chooses the comparison family: 0 to 4 compare each
            ' level with the base level, 5 compares each level with the rest, 6 runs every pair,
            ' and 7 uses up to two custom weight vectors. Any other value creates no tests.
            Select Case mxm.MdlF.Terms(termNo).TestInfo.CType_Renamed(testVar)
                Case 0, 1, 2, 3, 4
                    ' The Bonferroni count equals the size of the family: L - 1 comparisons
                    ' against the base level, so 4 levels give 3.
                    numBonferroni = mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar) - 1
                    For level1 = 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                        If level1 <> baseId Then
                            testNo = testNo + 1
                            ' A progress note is written to the panel's notes box before the test
                            ' is run.
                            note = vbTab & vbTab & vbTab & vbTab & "SimNo = " & mxm.SimNo _
                                 & ", Contrast = " & mxm.MdlF.Terms(termNo).NameCase _
                                 & ", Test = " & testNo
                            With panel
                                RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                            End With
                            capFlag = 0
                            firstName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId).MxM.Class_Item.Cat(baseId)))

                            capFlag = 0
                            secondName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId).MxM.Class_Item.Cat(level1)))

                            ' The test name reads "case, base - level", for example "A, Low -
                            ' High" when the base category is Low and the compared one High.
                            mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = caseName & ", " & firstName & " - " & secondName
                            ' contrast is re-created with every weight at 0, then gets +1 on the
                            ' base level and -1 on the compared level. With 4 levels, base 1 and
                            ' level 3 the weights are (1, 0, -1, 0).
                            ReDim contrast(mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar))
                            contrast(baseId) = 1.0#
                            contrast(level1) = -1.0#
                            RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                        End If
                    Next level1
                Case 5
                    '
                    '  Sum contrast
                    '
                    numBonferroni = mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                    ' Sum contrasts: the family has L tests, one per level, and no level is
                    ' skipped, including the base.
                    For level1 = 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                        testNo = testNo + 1
                        ' The first part of the label is the fixed word "base", not a category
                        ' name.
                        firstName = "base"
                        capFlag = 0
                        secondName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId).MxM.Class_Item.Cat(level1)))
                        mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = caseName & ", " & firstName & " - " & secondName
                        ReDim contrast(mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar))
                        For levelIndex = 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                            contrast(levelIndex) = 1.0#
                        Next levelIndex
                        ' The chosen level gets -(L - 1) and every other level +1, so the weights
                        ' sum to zero. With 4 levels and level 2 the vector is (1, -3, 1, 1).
                        contrast(level1) = -(mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar) - 1.0#)
                        RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                    Next level1
                Case 6
                    '
                    '  Pairwise comparisons
                    '
                    numBonferroni = mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                    ' The pairwise family has L(L - 1)/2 tests, so 4 levels give 6. The division
                    ' is done in Double and converted back with CInt, which is exact because L(L -
                    ' 1) is even.
                    numBonferroni = CInt(numBonferroni * (numBonferroni - 1) / 2.0#)
                    ' Pairs are visited with level1 below level2, so each unordered pair appears
                    ' once and testNo advances numBonferroni times in total.
                    For level1 = 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar) - 1
                        For level2 = level1 + 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                            testNo = testNo + 1
                            capFlag = 0
                            firstName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId).MxM.Class_Item.Cat(level1)))

                            capFlag = 0
                            secondName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId).MxM.Class_Item.Cat(level2)))

                            mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = caseName & ", " & firstName & " - " & secondName
                            ReDim contrast(mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar))
                            ' Weight +1 on the lower level and -1 on the higher one tests their
                            ' difference.
                            contrast(level1) = 1.0#
                            contrast(level2) = -1.0#
                            RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                        Next level2
                    Next level1
                Case 7
                    '
                    '  Custom contrasts
                    '
                    numBonferroni = 0
                    ' Custom weights are read from the tested variable's class settings. The
                    ' family size counts how many of the two custom vectors are present, so it is
                    ' 0, 1 or 2.
                    numCust1 = mxm.MdlF.Vars(mxm.MdlF.Terms(termNo).TestInfo.VarId(testVar)).MxM.Class_Item.NCust1
                    numCust2 = mxm.MdlF.Vars(mxm.MdlF.Terms(termNo).TestInfo.VarId(testVar)).MxM.Class_Item.NCust2
                    If numCust1 > 0 Then numBonferroni = numBonferroni + 1
                    If numCust2 > 0 Then numBonferroni = numBonferroni + 1
                    ' The first custom vector fills levels 1 up to the smaller of NCust1 and L.
                    ' Levels past NCust1 keep weight 0, and entries beyond L are not read. NCust1
                    ' = 2 with weights (1, -1) on 4 levels gives (1, -1, 0, 0).
                    If numCust1 > 0 Then
                        testNo = testNo + 1
                        mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = caseName & ", Contrast 1"
                        ReDim contrast(mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar))
                        For levelIndex = 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                            If levelIndex <= numCust1 Then
                                contrast(levelIndex) = mxm.MdlF.Vars(mxm.MdlF.Terms(termNo).TestInfo.VarId(testVar)).MxM.Class_Item.Cust1(levelIndex)
                            End If
                        Next levelIndex
                        RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                    End If
                    '
                    If numCust2 > 0 Then
                        ' The second custom contrast is numbered after the first, so when both are
                        ' present they take consecutive test numbers.
                        testNo = testNo + 1
                        mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = caseName & ", Contrast 2"
                        ReDim contrast(mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar))
                        For levelIndex = 1 To mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar)
                            If levelIndex <= numCust2 Then
                                contrast(levelIndex) = mxm.MdlF.Vars(mxm.MdlF.Terms(termNo).TestInfo.VarId(testVar)).MxM.Class_Item.Cust2(levelIndex)
                            End If
                        Next levelIndex
                        RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                    End If
            End Select
        End If
    End Sub
    '
    '  This subroutine estimates the power of contrasts over the levels of the
    '  first variable of a two-variable interaction, for each level of the
    '  second variable.
    '
    Public Sub AddTwoVarTests _
    (ByRef testNo As Integer _
    , ByRef comboNo As Integer _
    , ByRef termNo As Integer _
    , ByRef mxm As MixedModelData.MxM_Type _
    , ByRef panel As PASS_2010.PanelFrm)
        '
        If mxm.ShowComp <> 0 And mxm.MdlF.Terms(termNo).TestInfo.NumVars = 2 Then
            '
            Dim contrast() As Double _
                , note As String _
                , level2 As Integer _
                , level1 As Integer _
                , otherLevel As Integer _
                , levelIndex As Integer _
                , firstName As String _
                , secondName As String _
                , numBonferroni As Integer _
                , numLevels2 As Integer _
                , numCust1 As Integer _
                , numCust2 As Integer _
                , capFlag As Integer
            '
            Dim testVar1 As Integer _
                , testVar2 As Integer _
                , varId1 As Integer _
                , varId2 As Integer _
                , varName1 As String _
                , whereText As String
            '
            With mxm.MdlF.Terms(termNo)
                ' testVar1 is the variable whose levels are compared and testVar2 the one held
                ' fixed; both index the TestInfo slots filled by SetTestInfo.
                testVar1 = .TestInfo.Variable1
                testVar2 = .TestInfo.Variable2
                varId1 = .TestInfo.VarId(testVar1)
                varId2 = .TestInfo.VarId(testVar2)
                varName1 = mxm.MR.ModelKind.Vars(varId1).VarName
                ' numLevels2 is the number of slices, and it multiplies every family size below.
                numLevels2 = .TestInfo.NumLevels(testVar2)

                ' The whole comparison family is repeated once for each level of the second
                ' variable, and TestInfo.Level2 is set to that level before the slice's tests are
                ' built and run.
                For level2 = 1 To .TestInfo.NumLevels(testVar2)
                    .TestInfo.Level2 = level2
                    ' whereText labels the slice as the second variable's name, " = " and its
                    ' category.
                    whereText = mxm.MR.ModelKind.Vars(varId2).VarName _
                        & " = " & mxm.MR.ModelKind.Vars(varId2).MxM.Class_Item.Cat(level2)
                    ' The comparison type of the compared variable, not that of the fixed one,
                    ' selects the family built within each slice.
                    Select Case .TestInfo.CType_Renamed(testVar1)
                        Case 0, 1, 2, 3, 4
                            '
                            '  Pairwise comparison for a fixed value of the other variable in the interaction
                            '
                            numBonferroni = numLevels2 * (mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar1) - 1)
                            '
                            For level1 = 1 To .TestInfo.NumLevels(testVar1)
                                ' The base level is skipped. The family multiplies the per-slice
                                ' count by the number of slices: 3 compared levels and 4 slices
                                ' give 4 x (3 - 1) = 8.
                                If level1 <> .TestInfo.BaseId(testVar1) Then
                                    testNo = testNo + 1
                                    note = StringTable5.GetResourceId(1177512) & mxm.MdlF.Terms(termNo).NameCase & ", Test = " & testNo
                                    With panel
                                        RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                                    End With
                                    capFlag = 0
                                    firstName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MdlF.Vars(varId1).MxM.Class_Item.Cat(.TestInfo.BaseId(testVar1))))

                                    capFlag = 0
                                    secondName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId1).MxM.Class_Item.Cat(level1)))

                                    ' The name joins the slice text, a resource string, the
                                    ' compared variable's name and "base - level".
                                    mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = whereText & StringTable5.GetResourceId(318269) & varName1 & ", " & firstName & " - " & secondName
                                    ' Same base-versus-level weights as in the single-variable
                                    ' case; the vector spans only the compared variable's levels.
                                    ReDim contrast(.TestInfo.NumLevels(testVar1))
                                    contrast(.TestInfo.BaseId(testVar1)) = 1.0#
                                    contrast(level1) = -1.0#
                                    RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                                End If
                            Next level1
                        ' Sum contrasts in each slice: the family has slices x L tests, so 4
                        ' slices and 3 levels give 12.
                        Case 5
                            '
                            '  Sum contrast
                            '
                            numBonferroni = numLevels2 * mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar1)
                            '
                            For level1 = 1 To .TestInfo.NumLevels(testVar1)
                                testNo = testNo + 1
                                note = StringTable5.GetResourceId(1177512) & mxm.MdlF.Terms(termNo).NameCase & ", Test = " & testNo
                                With panel
                                    RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                                End With
                                firstName = "base"
                                capFlag = 0
                                secondName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId1).MxM.Class_Item.Cat(level1)))
                                mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = whereText & StringTable5.GetResourceId(318269) & varName1 & ", " & firstName & " - " & secondName
                                ReDim contrast(.TestInfo.NumLevels(testVar1))
                                For levelIndex = 1 To .TestInfo.NumLevels(testVar1)
                                    contrast(levelIndex) = 1.0#
                                Next levelIndex
                                ' With L = 3 and level1 = 1 the weights become (-2, 1, 1). The
                                ' right side is Integer arithmetic, converted to Double on
                                ' assignment.
                                contrast(level1) = -(.TestInfo.NumLevels(testVar1) - 1)
                                RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                            Next level1
                        Case 6
                            '
                            '  Pairwise comparisons over the levels of the variable in the interaction
                            '  for every level of the other variable in the interaction.
                            '
                            numBonferroni = mxm.MdlF.Terms(termNo).TestInfo.NumLevels(testVar1)
                            ' Per-slice pairs L(L - 1)/2, multiplied by the number of slices: 3
                            ' compared levels and 4 slices give 3 x 4 = 12.
                            numBonferroni = CInt(numBonferroni * (numBonferroni - 1) / 2.0#)
                            numBonferroni = numLevels2 * numBonferroni
                            '
                            For level1 = 1 To .TestInfo.NumLevels(testVar1) - 1
                                ' otherLevel runs above level1, so each pair is tested once per
                                ' slice.
                                For otherLevel = level1 + 1 To .TestInfo.NumLevels(testVar1)
                                    testNo = testNo + 1
                                    note = StringTable5.GetResourceId(1177512) & mxm.MdlF.Terms(termNo).NameCase & ", Test = " & testNo
                                    With panel
                                        RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                                    End With
                                    capFlag = 0
                                    firstName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId1).MxM.Class_Item.Cat(level1)))

                                    capFlag = 0
                                    secondName = CStr(FormattingHelpers.CapitalizeFirst(capFlag, mxm.MR.ModelKind.Vars(varId1).MxM.Class_Item.Cat(otherLevel)))

                                    mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = whereText & StringTable5.GetResourceId(318269) & varName1 & ", " & firstName & " - " & secondName
                                    ReDim contrast(.TestInfo.NumLevels(testVar1))
                                    contrast(level1) = 1.0#
                                    contrast(otherLevel) = -1.0#
                                    RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                                Next otherLevel
                            Next level1
                        Case 7
                            '
                            '  Custom contrasts
                            '
                            numBonferroni = 0
                            ' Custom vectors come only from the compared variable. The family is
                            ' the number of vectors present times the number of slices, so both
                            ' vectors and 3 slices give 6.
                            numCust1 = mxm.MdlF.Vars(.TestInfo.VarId(testVar1)).MxM.Class_Item.NCust1
                            numCust2 = mxm.MdlF.Vars(.TestInfo.VarId(testVar1)).MxM.Class_Item.NCust2
                            If numCust1 > 0 Then numBonferroni = numBonferroni + 1
                            If numCust2 > 0 Then numBonferroni = numBonferroni + 1
                            numBonferroni = numLevels2 * numBonferroni
                            If numCust1 > 0 Then
                                testNo = testNo + 1
                                note = StringTable5.GetResourceId(1177512) & mxm.MdlF.Terms(termNo).NameCase & ", Test = " & testNo
                                With panel
                                    RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                                End With
                                mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = whereText & StringTable5.GetResourceId(318269) & varName1 & ", Contrast 1"
                                ReDim contrast(.TestInfo.NumLevels(testVar1))
                                ' Levels beyond NCust1 keep weight 0; the same rule holds for the
                                ' second vector with NCust2.
                                For levelIndex = 1 To .TestInfo.NumLevels(testVar1)
                                    If levelIndex <= numCust1 Then
                                        contrast(levelIndex) = mxm.MdlF.Vars(.TestInfo.VarId(testVar1)).MxM.Class_Item.Cust1(levelIndex)
                                    End If
                                Next levelIndex
                                RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                            End If
                            '
                            If numCust2 > 0 Then
                                ' The second custom test is named and built like the first and
                                ' takes the next test number.
                                testNo = testNo + 1
                                mxm.MdlF.Terms(termNo).Test(testNo, comboNo).Name = whereText & StringTable5.GetResourceId(318269) & varName1 & ", Contrast 2"
                                ReDim contrast(.TestInfo.NumLevels(testVar1))
                                For levelIndex = 1 To .TestInfo.NumLevels(testVar1)
                                    If levelIndex <= numCust2 Then
                                        contrast(levelIndex) = mxm.MdlF.Vars(.TestInfo.VarId(testVar1)).MxM.Class_Item.Cust2(levelIndex)
                                    End If
                                Next levelIndex
                                RunContrastTest(testNo, comboNo, termNo, numBonferroni, contrast, mxm)
                            End If
                    End Select
                Next level2
            End With
        End If
    End Sub
    '
    Public Sub SetTestInfo(ByRef termNo As Integer, ByRef mxm As MixedModelData.MxM_Type)
        '
        Dim numCustom1 As Integer, numCustom2 As Integer
        ' Clears the term's test description, then fills it only for terms with no continuous
        ' variables and one or two class variables. Any other term keeps NumVars and NumTests at
        ' 0, and AddSingleVarTests and AddTwoVarTests check NumVars before building tests.
        With mxm.MdlF.Terms(termNo)
            .TestInfo.NumVars = 0
            .TestInfo.NumTests = 0
            .TestInfo.VarId(1) = 0
            .TestInfo.VarId(2) = 0
            .TestInfo.NumLevels(1) = 0
            .TestInfo.NumLevels(2) = 0
            If .VarInfo.NumContinuousVars = 0 Then
                If .NumVars = 1 Then
                    ' Slot 1 takes the term's first class variable; its level count, base level
                    ' and comparison type are copied from that variable's class settings.
                    .TestInfo.VarId(1) = .VarInfo.ClassVarId(1)
                    .TestInfo.NumLevels(1) = mxm.MdlF.Vars(.TestInfo.VarId(1)).NumLevels
                    .NumTestVar1 = .TestInfo.NumLevels(1)
                    .TestInfo.BaseId(1) = mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.BaseId
                    .TestInfo.CType_Renamed(1) = mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.C_Type
                    '
                    If mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.NCust1 > 0 Then numCustom1 = 1
                    ' numCustom1 counts how many of the variable's two custom vectors are present,
                    ' from 0 to 2; as a local it starts at 0 on every call.
                    If mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.NCust2 > 0 Then numCustom1 = numCustom1 + 1
                    .TestInfo.NumVars = 1
                    ' The test count comes from ComputeRecursive, given the comparison type, the
                    ' level count and the custom-vector count, with zeros in the places of the
                    ' absent second variable.
                    .TestInfo.NumTests = ModelHelpers.ComputeRecursive _
                        (.TestInfo.CType_Renamed(1) _
                         , 0 _
                         , .TestInfo.NumLevels(1) _
                         , 0 _
                         , numCustom1 _
                         , 0)
                ' With two class variables both slots are filled side by side, and each variable
                ' gets its own custom-vector count.
                ElseIf .NumVars = 2 Then
                    .TestInfo.VarId(1) = .VarInfo.ClassVarId(1)
                    .TestInfo.VarId(2) = .VarInfo.ClassVarId(2)
                    .TestInfo.NumLevels(1) = mxm.MdlF.Vars(.TestInfo.VarId(1)).NumLevels
                    .TestInfo.NumLevels(2) = mxm.MdlF.Vars(.TestInfo.VarId(2)).NumLevels
                    .TestInfo.BaseId(1) = mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.BaseId
                    .TestInfo.BaseId(2) = mxm.MdlF.Vars(.TestInfo.VarId(2)).MxM.Class_Item.BaseId
                    .TestInfo.CType_Renamed(1) = mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.C_Type
                    .TestInfo.CType_Renamed(2) = mxm.MdlF.Vars(.TestInfo.VarId(2)).MxM.Class_Item.C_Type
                    If mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.NCust1 > 0 Then numCustom1 = 1
                    If mxm.MdlF.Vars(.TestInfo.VarId(1)).MxM.Class_Item.NCust2 > 0 Then numCustom1 = numCustom1 + 1
                    If mxm.MdlF.Vars(.TestInfo.VarId(2)).MxM.Class_Item.NCust1 > 0 Then numCustom2 = 1
                    If mxm.MdlF.Vars(.TestInfo.VarId(2)).MxM.Class_Item.NCust2 > 0 Then numCustom2 = numCustom2 + 1
                    .NumTestVar1 = .TestInfo.NumLevels(1)
                    .NumTestVar2 = .TestInfo.NumLevels(2)
                    ' The same helper is called with both variables' types, level counts and
                    ' custom counts.
                    .TestInfo.NumTests = ModelHelpers.ComputeRecursive _
                    (.TestInfo.CType_Renamed(1) _
                         , .TestInfo.CType_Renamed(2) _
                         , .TestInfo.NumLevels(1) _
                         , .TestInfo.NumLevels(2) _
                         , numCustom1 _
                         , numCustom2)
                    .TestInfo.NumVars = 2
                End If
            End If
            ' NumTestVar1 and NumTestVar2 are copied from TestInfo at the end, so a term that
            ' fails both checks above ends with both set to 0.
            .NumTestVar1 = .TestInfo.NumLevels(1)
            .NumTestVar2 = .TestInfo.NumLevels(2)
        End With
    End Sub
    '
    '
    '  This subroutine loads the levels and the pattern of a term from the
    '  user input.
    '
    Public Sub LoadTermLevels _
    (ByRef termNo As Integer _
    , ByRef row As Integer _
    , ByRef mxm As MixedModelData.MxM_Type _
    , ByRef sheetData() As PassStructures.WorksheetData _
    , ByRef panel As PASS_2010.PanelFrm)
        '
        Dim items() As String _
            , cellValue As SpreadDefaults.ValueType _
            , itemIndex As Integer _
            , levelIndex As Integer _
            , lastValue As Double _
            , readValue As Double _
            , values() As Double _
            , scale As Double _
            , half As Integer _
            , toggle As Integer _
            , parseFlag As Integer _
            , separator As String
        '
        Call SetupTermFactors(termNo, row, mxm, sheetData)
        ' SetupTermFactors runs first and decides Active and NumLevels from the worksheet, so
        ' everything below uses those values and applies only to active terms.
        With mxm
            If .Mdl.Term(termNo).Active = 1 Then
                ' Default level labels are the level numbers as text; Str puts a leading space
                ' before a positive number, so level 3 is labeled " 3".
                ReDim .Mdl.Term(termNo).Lab(.Mdl.Term(termNo).NumLevels)
                For itemIndex = 1 To .Mdl.Term(termNo).NumLevels
                    .Mdl.Term(termNo).Lab(itemIndex) = Str(itemIndex)
                Next itemIndex
                ' The worksheet layout is fixed relative to row: the input mode is one row below,
                ' the value list three rows below and the custom pattern four rows below. With a
                ' means matrix the mode is forced to -100 instead of being read.
                If .Mdl.MeansMatrix = 0 Then
                    .Mdl.Term(termNo).Input_Renamed = CInt(sheetData(row + 1).Values(0))
                Else
                    .Mdl.Term(termNo).Input_Renamed = -100
                End If
                '
                Select Case .Mdl.Term(termNo).Input_Renamed
                    Case -100, 0
                    Case Else
                        .Mdl.Term(termNo).List = CStr(sheetData(row + 3).Values(0))
                        .Mdl.Term(termNo).NumItems = TextUtilities.NormalizeAndSplit(.Mdl.Term(termNo).List, items)
                        ReDim .Mdl.Term(termNo).Item(.Mdl.Term(termNo).NumItems)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumItems
                            .Mdl.Term(termNo).Item(levelIndex) = SpecialFunctions.ToDoubleSafe(items(levelIndex))
                        Next levelIndex
                End Select
                '
                '  Validate the DDiffPattern
                '
                Select Case .Mdl.Term(termNo).Input_Renamed
                    ' Mode -100 keeps one DDiff slot and reallocates Pattern to NumLevels entries,
                    ' leaving both at their defaults.
                    Case -100
                        '
                        '   DDiff in LS means
                        '
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(85578)
                        '
                        .Mdl.Term(termNo).NumDDiffs = 1
                        .Mdl.Term(termNo).NumItems = 1
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim .Mdl.Term(termNo).Pattern(.Mdl.Term(termNo).NumLevels)
                    ' Mode 0 takes a custom pattern from four rows below, either as a reference to
                    ' spreadsheet columns marked by ":" or as a plain list of values.
                    Case 0
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177541)
                        '
                        '  Custom DDiffPattern
                        '
                        .Mdl.Term(termNo).List = CStr(sheetData(row + 4).Values(0))
                        ' The list text is passed through RemoveFirst with the ":" separator, and
                        ' the panel's spreadsheet is shown. A spreadsheet with no non-empty column
                        ' raises error 33000.
                        If InStr(.Mdl.Term(termNo).List, ":") <> 0 Then
                            separator = ":"
                            FormattingHelpers.RemoveFirst(.Mdl.Term(termNo).List, separator)
                            StatTransferBridge.ShowPanel(panel, "")
                            If StatTransferBridge.GetNonEmptyColumnCount(panel.Spreadsheet) = 0 Then
                                Err.Description = StringTable5.GetResourceId(1169149)
                                Err.Raise(33000)
                            End If
                            '
                            '  Validate the pattern
                            parseFlag = 0
                            ' CollectColumnIndexes fills NumDDiffs and VarNum from the column
                            ' list, one entry per column; each column then yields one DDiff value.
                            CellRangeParser.CollectColumnIndexes(parseFlag, .Mdl.Term(termNo).List, .Mdl.Term(termNo).NumDDiffs, .Mdl.Term(termNo).VarNum, panel.Spreadsheet)

                            ReDim .Mdl.Term(termNo).Pattern(.Mdl.Term(termNo).NumLevels)
                            ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                            '
                            cellValue.InternalType = 0
                            ' Each column is read over rows 1 to NumLevels. A cell equal to
                            ' MinDoubleLimit takes the last value read before it, or 0 if none
                            ' came before. Cells 2, MinDoubleLimit and 5 give 2, 2 and 5.
                            For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                                cellValue.VarNo = .Mdl.Term(termNo).VarNum(itemIndex)
                                lastValue = 0.0#
                                ReDim values(.Mdl.Term(termNo).NumLevels)
                                For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                                    cellValue.Row = levelIndex
                                    readValue = CDbl(StatTransferBridge.ReadVariableValue(cellValue, panel.Spreadsheet))
                                    If readValue = AppGlobals.MinDoubleLimit Then
                                        values(levelIndex) = lastValue
                                    Else
                                        values(levelIndex) = readValue
                                        lastValue = readValue
                                    End If
                                Next levelIndex
                                ' ScaleAndCenterValues writes this column's scale into
                                ' DDiff(itemIndex) and the rescaled values into Pattern. Each
                                ' column rewrites Pattern, so the shape kept is the last column's,
                                ' while every column keeps its own DDiff.
                                PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, .Mdl.Term(termNo).DDiff(itemIndex), .Mdl.Term(termNo).Pattern)
                                ' A zero scale returned for any column raises error 33000 with
                                ' that column's number in the message.
                                If .Mdl.Term(termNo).DDiff(itemIndex) = 0.0# Then
                                    Err.Description = StringTable5.GetResourceId(1177550) & .Mdl.Term(termNo).VarNum(itemIndex) & StringTable5.GetResourceId(1177595)
                                    Err.Raise(33000)
                                End If
                            Next itemIndex
                        Else
                            '
                            '  Pattern given as a list of values
                            '
                            .Mdl.Term(termNo).NumDDiffs = 1
                            .Mdl.Term(termNo).NumItems = TextUtilities.NormalizeAndSplit(.Mdl.Term(termNo).List, items)
                            ReDim .Mdl.Term(termNo).Item(.Mdl.Term(termNo).NumItems)
                            For levelIndex = 1 To .Mdl.Term(termNo).NumItems
                                .Mdl.Term(termNo).Item(levelIndex) = SpecialFunctions.ToDoubleSafe(items(levelIndex))
                            Next levelIndex
                            ReDim values(.Mdl.Term(termNo).NumLevels)
                            lastValue = 0.0#
                            ' With an empty list lastValue stays 0, so every level gets 0.
                            For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                                If levelIndex <= .Mdl.Term(termNo).NumItems Then
                                    values(levelIndex) = .Mdl.Term(termNo).Item(levelIndex)
                                    lastValue = values(levelIndex)
                                Else
                                    values(levelIndex) = lastValue
                                End If
                            Next levelIndex
                            ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                            ' The list's scale goes into DDiff(1) and its rescaled values into
                            ' Pattern; a zero scale raises error 33000 naming the term.
                            PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, .Mdl.Term(termNo).DDiff(1), .Mdl.Term(termNo).Pattern)
                            If .Mdl.Term(termNo).DDiff(1) = 0.0# Then
                                Err.Description = StringTable5.GetResourceId(1177618) & .Mdl.Term(termNo).Label & StringTable5.GetResourceId(1177595)
                                Err.Raise(33000)
                            End If
                        End If
                    ' Modes 1 to 10 each fill values with a fixed shape, rescale it into Pattern,
                    ' discard the scale, and copy every item of the list into DDiff, so NumDDiffs
                    ' equals the number of items. Mode 1 is the increasing trend 1, 2, ..., L.
                    Case 1
                        '
                        '  Linear trend
                        '
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177705)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            values(levelIndex) = levelIndex
                        Next levelIndex
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    ' Mode 2 is the decreasing trend L, L - 1, ..., 1.
                    Case 2
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177724)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            values(levelIndex) = .Mdl.Term(termNo).NumLevels - levelIndex + 1
                        Next levelIndex
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    ' Mode 3 puts 1 on the first level and 0 on every other level.
                    Case 3
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177747)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            values(levelIndex) = 0.0#
                        Next levelIndex
                        values(1) = 1.0#
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    ' Mode 4 is the complement of mode 3: 0 on level 1 and 1 on the rest.
                    Case 4
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177768)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            values(levelIndex) = 1.0#
                        Next levelIndex
                        values(1) = 0.0#
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    ' Mode 5 sets every level to 1 except the last, which gets 10; with a single
                    ' level that one value is 10.
                    Case 5
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177787)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            values(levelIndex) = 1.0#
                        Next levelIndex
                        values(.Mdl.Term(termNo).NumLevels) = 10.0#
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    ' Mode 6 sets every level to 1 except the last, which gets -1.
                    Case 6
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177806)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            values(levelIndex) = 1.0#
                        Next levelIndex
                        values(.Mdl.Term(termNo).NumLevels) = -1.0#
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    Case 7
                        '
                        '  Pattern is split at the midpoint between levels
                        '
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177823)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        ' half uses integer division, so with an odd level count the extra level
                        ' falls in the second group: 5 levels give 2, 2, 1, 1, 1.
                        half = .Mdl.Term(termNo).NumLevels \ 2
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            If levelIndex <= half Then
                                values(levelIndex) = 2.0#
                            Else
                                values(levelIndex) = 1.0#
                            End If
                        Next levelIndex
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    Case 8
                        '
                        '  Pattern is split at the midpoint between levels
                        '
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177854)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        ' Mode 8 mirrors mode 7 with 1 in the first group and 2 after it: 5 levels
                        ' give 1, 1, 2, 2, 2.
                        half = .Mdl.Term(termNo).NumLevels \ 2
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            If levelIndex <= half Then
                                values(levelIndex) = 1.0#
                            Else
                                values(levelIndex) = 2.0#
                            End If
                        Next levelIndex
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    Case 9
                        '
                        '  Every other level starting with first
                        '
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177883)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        ' toggle starts at 0, so levels 1, 3, 5 and so on get 1 and the others 0:
                        ' 4 levels give 1, 0, 1, 0.
                        toggle = 0
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            If toggle = 0 Then
                                toggle = 1
                                values(levelIndex) = 1.0#
                            Else
                                toggle = 0
                                values(levelIndex) = 0.0#
                            End If
                        Next levelIndex
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                    Case 10
                        '
                        '  Every other level starting with second
                        '
                        .Mdl.Term(termNo).InputLabel = StringTable5.GetResourceId(1177916)
                        .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                        ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                        ReDim values(.Mdl.Term(termNo).NumLevels)
                        ' toggle starts at 1, which shifts the alternation by one level: 4 levels
                        ' give 0, 1, 0, 1.
                        toggle = 1
                        For levelIndex = 1 To .Mdl.Term(termNo).NumLevels
                            If toggle = 0 Then
                                toggle = 1
                                values(levelIndex) = 1.0#
                            Else
                                toggle = 0
                                values(levelIndex) = 0.0#
                            End If
                        Next levelIndex
                        PowerPlotHelpers.ScaleAndCenterValues(.Mdl.Term(termNo).NumLevels, values, scale, .Mdl.Term(termNo).Pattern)
                        For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                            .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                        Next itemIndex
                End Select
            End If
        End With
    End Sub

    '
    '  This subroutine collects the user provided information about the means.
    '
    Public Sub LoadTermItems _
        (ByRef termNo As Integer _
        , ByRef row As Integer _
        , ByRef listRow As Integer _
        , ByRef mxm As MixedModelData.MxM_Type _
        , ByRef sheetData() As PassStructures.WorksheetData)
        '
        '
        Dim items() As String _
            , itemIndex As Integer
        '
        Call SetupTermFactors(termNo, row, mxm, sheetData)
        '
        With mxm
            ' Term setup runs first; an inactive term is left untouched.
            If .Mdl.Term(termNo).Active = 1 Then
                If .Mdl.MeansMatrix = 0 Then
                    ' The list is read from the caller's listRow rather than a fixed offset from
                    ' row. Every parsed item becomes one DDiff value, and no Pattern is computed
                    ' here.
                    .Mdl.Term(termNo).List = CStr(sheetData(listRow).Values(0))
                    '
                    .Mdl.Term(termNo).NumItems = TextUtilities.NormalizeAndSplit(.Mdl.Term(termNo).List, items)
                    ReDim .Mdl.Term(termNo).Item(.Mdl.Term(termNo).NumItems)
                    For itemIndex = 1 To .Mdl.Term(termNo).NumItems
                        .Mdl.Term(termNo).Item(itemIndex) = SpecialFunctions.ToDoubleSafe(items(itemIndex))
                    Next itemIndex
                    '
                    .Mdl.Term(termNo).NumDDiffs = .Mdl.Term(termNo).NumItems
                    ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                    For itemIndex = 1 To .Mdl.Term(termNo).NumDDiffs
                        .Mdl.Term(termNo).DDiff(itemIndex) = .Mdl.Term(termNo).Item(itemIndex)
                    Next itemIndex
                Else
                    '
                    '  Multiple means defined by a full rank reference cell model.
                    '
                    .Mdl.Term(termNo).NumItems = 1
                    ' With a means matrix the term gets a single Item and a single DDiff, both 1.
                    .Mdl.Term(termNo).NumDDiffs = 1
                    ReDim .Mdl.Term(termNo).Item(.Mdl.Term(termNo).NumItems)
                    ReDim .Mdl.Term(termNo).DDiff(.Mdl.Term(termNo).NumDDiffs)
                    .Mdl.Term(termNo).Item(1) = 1.0#
                    .Mdl.Term(termNo).DDiff(1) = 1.0#
                End If
            End If
        End With
    End Sub
    '
    '  This sub builds the pattern for all of the interaction terms in the model.
    '  It then collapses the pattern of each term. This is to facilitate the power
    '  calculations.
    '
    Public Sub ComputeTermPatterns(ByRef d As MixedModelData.MxM_Type)
        '
        Dim termIndex, factor1, factor2, factor3, factor4, levelIndex, levels1, levels2, levels3, levels4 As Integer
        Dim numLevels As Integer
        Dim scale As Double
        Dim scaled() As Double

        '
        '   Collapse the two-way interactions
        '
        termIndex = 5
        ' Slots 5 to 10 are the two-way interactions; the Do loop runs its body before the exit
        ' test, starting at slot 5.
        Do
            With d.Mdl.Term(termIndex)
                If .Active = 1 Then
                    factor1 = .Factor(1)
                    factor2 = .Factor(2)
                    levels1 = d.Mdl.Term(factor1).NumLevels
                    levels2 = d.Mdl.Term(factor2).NumLevels
                    ' The pair pattern is built from the two main effects' patterns, so those
                    ' patterns must be loaded first. NumLevels is overwritten with the count
                    ' returned by BuildPairTerms.
                    MatrixMath.BuildPairTerms(levels1, d.Mdl.Term(factor1).Pattern, levels2, d.Mdl.Term(factor2).Pattern, numLevels, .Pattern, .Lab)
                    .NumLevels = numLevels
                End If
            End With
            termIndex = termIndex + 1
        Loop Until termIndex > 10
        ' The three-way slots 11 to 14 are also built straight from main-effect patterns, not from
        ' the two-way results, so the order of these loops does not change the outcome.
        termIndex = 11
        Do
            With d.Mdl.Term(termIndex)
                If .Active = 1 Then
                    '
                    '   Collapse the triple interactions
                    '
                    factor1 = .Factor(1)
                    factor2 = .Factor(2)
                    factor3 = .Factor(3)
                    levels1 = d.Mdl.Term(factor1).NumLevels
                    levels2 = d.Mdl.Term(factor2).NumLevels
                    levels3 = d.Mdl.Term(factor3).NumLevels
                    MatrixMath.BuildTripleTerms(levels1, d.Mdl.Term(factor1).Pattern, levels2, d.Mdl.Term(factor2).Pattern, levels3, d.Mdl.Term(factor3).Pattern, numLevels, .Pattern, .Lab)
                    .NumLevels = numLevels
                End If
            End With
            termIndex = termIndex + 1
        Loop Until termIndex > 14
        ' Slot 15 is the single four-way interaction, combining all four main-effect patterns.
        termIndex = 15
        Do
            With d.Mdl.Term(termIndex)
                If .Active = 1 Then
                    '
                    '   Collapse the quad interactions
                    '
                    factor1 = .Factor(1)
                    factor2 = .Factor(2)
                    factor3 = .Factor(3)
                    factor4 = .Factor(4)
                    levels1 = d.Mdl.Term(factor1).NumLevels
                    levels2 = d.Mdl.Term(factor2).NumLevels
                    levels3 = d.Mdl.Term(factor3).NumLevels
                    levels4 = d.Mdl.Term(factor4).NumLevels
                    MatrixMath.BuildQuadrupleTerms(levels1, d.Mdl.Term(factor1).Pattern, levels2, d.Mdl.Term(factor2).Pattern, levels3, d.Mdl.Term(factor3).Pattern, levels4, d.Mdl.Term(factor4).Pattern, numLevels, .Pattern, .Lab)
                    .NumLevels = numLevels
                End If
            End With
            termIndex = termIndex + 1
        Loop Until termIndex > 15
        '
        '  To facilitate the power calculations the pattern of each
        '  interaction term is collapsed.
        '
        For termIndex = 5 To 15
            With d.Mdl.Term(termIndex)
                If .Active = 1 Then
                    Call PowerPlotHelpers.ScaleAndCenterValues(.NumLevels, .Pattern, scale, scaled)
                    For levelIndex = 1 To .NumLevels
                        .Pattern(levelIndex) = scaled(levelIndex)
                    Next levelIndex
                End If
            End With
        Next termIndex
    End Sub
    '
    '  This sub computes the LS means of the terms without continuous variables.
    '
    Public Sub ComputeLSMeans(ByRef d As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)
        '
        Dim dfNo As Integer
        Dim note As String
        Dim varIndex, itemIndex, termIndex, firstCombo, comboIndex, xIndex, contVar, covIndex, covId As Integer
        Dim covValue As Double
        Dim one As Integer
        '
        d.Min.Lowest = 1.7E+308
        d.Min.Highest = AppGlobals.MinDoubleLimit
        ' Nothing is computed unless LS means or comparisons are to be shown.
        If d.ShowLSMeans = 1 Or d.ShowComp = 1 Then
            ' Covariate items of type 0 take the covariate's mean before any LS mean is built.
            For varIndex = 1 To d.MdlF.NumXVars
                If d.MdlF.Vars(varIndex).MxM.COV.NumCovItems > 0 Then
                    For itemIndex = 1 To d.MdlF.Vars(varIndex).MxM.COV.NumCovItems
                        If d.MdlF.Vars(varIndex).MxM.COV.CovItem(itemIndex).Type = 0 Then
                            d.MdlF.Vars(varIndex).MxM.COV.CovItem(itemIndex).Value = d.MdlF.Vars(varIndex).Mean
                        End If
                    Next itemIndex
                End If
            Next varIndex
            ' Only terms with no continuous variables get LS means, one LS-mean test per degree of
            ' freedom of the term.
            For termIndex = 1 To d.MdlF.NumTerms
                If d.MdlF.Terms(termIndex).VarInfo.NumContinuousVars = 0 Then
                    note = StringTable5.GetResourceId(1177947) & d.MdlF.Terms(termIndex).NameCase
                    With panel
                        RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                    End With
                    AppHelpers.ShowErrorInReport()
                    For itemIndex = 1 To d.MdlF.Terms(termIndex).NumDF
                        note = StringTable5.GetResourceId(1177947) & d.MdlF.Terms(termIndex).NameCase & StringTable5.GetResourceId(1177972) & dfNo
                        With panel
                            RichTextFormatter.SetFormattedText(.RichTextBox_Notes, note)
                        End With
                        ' dfNo is taken from the term's list of degrees of freedom before
                        ' BuildLsMeanTest builds the LS-mean test for it.
                        dfNo = d.MdlF.Terms(termIndex).DegreesOfFreedom(itemIndex)
                        ModelMath.BuildLsMeanTest(termIndex, dfNo, d.Alpha, d.MdlF)
                        ' With covariate combinations, LSMean is enlarged with Preserve to one
                        ' entry per combination while keeping slot 0, and combinations 1 to
                        ' NumCombos are processed. Without any, only slot 0 is processed, in
                        ' place.
                        If d.MdlF.Covariates.NumCombos > 0 Then
                            ReDim Preserve d.MdlF.DegreesOfFreedom(dfNo).LSMean(d.MdlF.Covariates.NumCombos)
                            firstCombo = 1
                        Else
                            firstCombo = 0
                        End If
                        For comboIndex = firstCombo To d.MdlF.Covariates.NumCombos
                            If d.MdlF.Covariates.NumCombos > 0 Then
                                ' Each combination's entry is replaced by a clone of LSMean(0),
                                ' cast back to LinTestType, and then scaled below.
                                d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex) = CType(d.MdlF.DegreesOfFreedom(dfNo).LSMean(0).Clone(), LinearModelTypes.LinTestType)
                            End If
                            ' For every model column, each continuous variable in that column
                            ' multiplies the LS-mean row entry by this combination's covariate
                            ' value, so a column with two continuous variables is scaled by both
                            ' values.
                            For xIndex = 1 To d.MdlF.NumXs
                                For contVar = 1 To d.MdlF.DegreesOfFreedom(xIndex).ClassVarInfo.NumContinuousVars
                                    covId = d.MdlF.DegreesOfFreedom(xIndex).ClassVarInfo.ContinuousVarId(contVar)
                                    ' Maps the continuous variable's id to its position in the
                                    ' covariate list; when no covariate matches, covId keeps the
                                    ' variable's id and that id is used as the column index.
                                    For covIndex = 1 To d.MdlF.Covariates.NumCovVars
                                        If covId = d.MdlF.Covariates.CovVarId(covIndex) Then
                                            covId = covIndex
                                            Exit For
                                        End If
                                    Next covIndex
                                    ' Without combinations the row index is 0, so Value(0, ...)
                                    ' supplies the covariate values for the single case.
                                    covValue = d.MdlF.Covariates.Value(comboIndex, covId)
                                    d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex).LinearDetail.XMatrix(1, xIndex) = d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex).LinearDetail.XMatrix(1, xIndex) * covValue
                                Next contVar
                            Next xIndex
                            one = 1
                            ' The LS-mean test is evaluated with first argument 1, unlike the 0
                            ' used for term and contrast tests.
                            MixedModelRoutines.ComputeLinearTestF(one, d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex), d.Pool(0), d.Hat, d.Azero, d.NumPlist)
                            ' Tracks the range of LS means for uniform scaling: means 2.5, 7.0 and
                            ' 4.1 leave Lowest at 2.5 and Highest at 7.0.
                            If d.UniformScaling = 1 Then
                                If d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex).LeastSquares.Mean < d.Min.Lowest Then
                                    d.Min.Lowest = d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex).LeastSquares.Mean
                                End If
                                If d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex).LeastSquares.Mean > d.Min.Highest Then
                                    d.Min.Highest = d.MdlF.DegreesOfFreedom(dfNo).LSMean(comboIndex).LeastSquares.Mean
                                End If
                            End If
                        Next comboIndex
                    Next itemIndex
                End If
            Next termIndex
        End If
    End Sub
    '
    '  This sub tests each term of the full model and counts the rejections
    '  for every alpha. It then links the terms of the full model to the
    '  terms that were used.
    '
    Public Sub RecordPowerResults(ByRef d As MixedModelData.MxM_Type)
        '
        Dim alphaIndex, termIndex, prevTerm, usedTerm As Integer
        ' Every term with at least one variable gets its overall contrast rebuilt into Test0 and
        ' evaluated at the main alpha.
        For termIndex = 1 To d.MdlF.NumTerms
            If d.MdlF.Terms(termIndex).NumVars > 0 Then
                TermTestBuilder.BuildTermContrast(termIndex, d.MdlF)
                d.MdlF.Terms(termIndex).Test0.LeastSquares.Alpha = d.Alpha
                MixedModelRoutines.ComputeLinearTestF(0, d.MdlF.Terms(termIndex).Test0, d.Pool(0), d.Hat, d.Azero, d.NumPlist)
                ' A result is counted only when the contrast rank is positive, the denominator df
                ' is positive and the p-value is non-negative; otherwise no counter changes for
                ' any alpha.
                If d.MdlF.Terms(termIndex).Test0.LinearDetail.Rank > 0 _
                    AndAlso d.MdlF.Terms(termIndex).Test0.FTestResult.DenDF > 0 _
                    AndAlso d.MdlF.Terms(termIndex).Test0.FTestResult.ProbLevel >= 0 Then
                    For alphaIndex = 1 To d.NumAlphas
                        ' A rejection is counted when alpha is strictly greater than the p-value,
                        ' so a p-value equal to alpha is not a rejection.
                        If d.Alphas(alphaIndex) > d.MdlF.Terms(termIndex).Test0.FTestResult.ProbLevel Then
                            d.Power(d.NArray, d.Combo, termIndex, alphaIndex).NumRejects = d.Power(d.NArray, d.Combo, termIndex, alphaIndex).NumRejects + 1
                        End If
                        ' Counters are kept per sample-size index NArray, combo, term and alpha,
                        ' and each counted call is one simulation. Power is the running fraction:
                        ' 37 rejections in 50 simulations give 0.74.
                        With d.Power(d.NArray, d.Combo, termIndex, alphaIndex)
                            .NumSimulations = .NumSimulations + 1
                            .Power = .NumRejects / .NumSimulations
                            .Alpha = d.Alphas(alphaIndex)
                            ' The sample size stored is the subject count for the current NArray.
                            .SampleSize = d.Mdl.NumSubjects(d.NArray)
                        End With
                    Next alphaIndex
                End If
            End If
        Next termIndex
        ' Term k of the fitted model, for k above 1, is linked to entry k - 1 of TermUsed. The
        ' links run both ways: term k stores both indices, and TermUsed and the input term it
        ' names store k. Term 1 gets no link.
        For termIndex = 1 To d.MdlF.NumTerms
            If termIndex > 1 Then
                prevTerm = termIndex - 1
                usedTerm = d.Mdl.TermUsed(prevTerm).TrmUsed
                d.MdlF.Terms(termIndex).Trm = prevTerm
                d.MdlF.Terms(termIndex).TrmUsed = usedTerm
                d.Mdl.TermUsed(prevTerm).TrmMdlF = termIndex
                d.Mdl.Term(usedTerm).TrmMdlF = termIndex
            End If
        Next termIndex
    End Sub
    '
    Public Sub SetupTermFactors _
            (ByRef termNo As Integer _
            , ByRef row As Integer _
            , ByRef mxm As MixedModelData.MxM_Type _
            , ByRef sheetData() As PassStructures.WorksheetData)
        '
        '
        Dim termIndex As Integer
        Dim factorIndex As Integer, numFactors As Integer, numPairTerms As Integer, numTripleTerms As Integer
        Dim factorLevels(4) As Integer, factors(4) As Integer _
            , pairTerms(6) As Integer, tripleTerms(4) As Integer
        ' The first Select fixes which main effects (1 to 4 as A to D) each interaction slot
        ' combines, and for the higher slots which lower-order slots must also exist. Slot 12
        ' (ABD) uses factors 1, 2 and 4 and pair slots 5, 7 and 9. Main effects leave every count
        ' at 0.
        Select Case termNo
            Case 5
                '
                '  Interaction AB
                '
                numFactors = 2
                factors(1) = 1
                factors(2) = 2
            Case 6
                '
                '  Interaction AC
                '
                numFactors = 2
                factors(1) = 1
                factors(2) = 3
            Case 7
                '
                '  Interaction AD
                '
                numFactors = 2
                factors(1) = 1
                factors(2) = 4
            Case 8
                '
                '   Interaction BC
                '
                numFactors = 2
                factors(1) = 2
                factors(2) = 3
            Case 9
                '
                '   Interaction BD
                '
                numFactors = 2
                factors(1) = 2
                factors(2) = 4
            Case 10
                '
                '   Interaction CD
                '
                numFactors = 2
                factors(1) = 3
                factors(2) = 4
            Case 11
                '
                '  Interaction ABC
                '
                numFactors = 3
                factors(1) = 1
                factors(2) = 2
                factors(3) = 3
                numPairTerms = 3
                pairTerms(1) = 5
                pairTerms(2) = 6
                pairTerms(3) = 8
            Case 12
                '
                '  Interaction ABD
                '
                numFactors = 3
                factors(1) = 1
                factors(2) = 2
                factors(3) = 4
                numPairTerms = 3
                pairTerms(1) = 5
                pairTerms(2) = 7
                pairTerms(3) = 9
            Case 13
                '
                '  Interaction ACD
                '
                numFactors = 3
                factors(1) = 1
                factors(2) = 3
                factors(3) = 4
                numPairTerms = 3
                pairTerms(1) = 6
                pairTerms(2) = 7
                pairTerms(3) = 10
            Case 14
                '
                '  Interaction BCD
                '
                numFactors = 3
                factors(1) = 2
                factors(2) = 3
                factors(3) = 4
                numPairTerms = 3
                pairTerms(1) = 8
                pairTerms(2) = 9
                pairTerms(3) = 10
            Case 15
                '
                '  Interaction ABCD
                '
                numFactors = 4
                factors(1) = 1
                factors(2) = 2
                factors(3) = 3
                factors(4) = 4
                numPairTerms = 6
                pairTerms(1) = 5
                pairTerms(2) = 6
                pairTerms(3) = 7
                pairTerms(4) = 8
                pairTerms(5) = 9
                pairTerms(6) = 10
                numTripleTerms = 4
                tripleTerms(1) = 11
                tripleTerms(2) = 12
                tripleTerms(3) = 13
                tripleTerms(4) = 14
        End Select
        '
        Select Case termNo
            Case 1, 2, 3, 4
                '
                '  Main effect
                '
                termIndex = termNo
                ' A main effect's level count is the absolute value of its worksheet cell, rounded
                ' by CInt to the nearest even integer on a tie, so 2.5 gives 2; a result of 0
                ' becomes 1.
                mxm.Mdl.Term(termIndex).NumLevels = CInt(Math.Abs(SpecialFunctions.ToDoubleSafe(sheetData(row).Values(0))))
                If mxm.Mdl.Term(termIndex).NumLevels = 0 Then mxm.Mdl.Term(termIndex).NumLevels = 1
                ' Only a count above one makes a main effect active, and then its single Factor
                ' entry is its own slot number.
                If mxm.Mdl.Term(termIndex).NumLevels > 1 Then mxm.Mdl.Term(termNo).Active = 1
                If mxm.Mdl.Term(termIndex).Active = 1 Then
                    mxm.Mdl.Term(termIndex).NumFactors = 1
                    ReDim mxm.Mdl.Term(termIndex).Factor(mxm.Mdl.Term(termIndex).NumFactors)
                    mxm.Mdl.Term(termIndex).Factor(1) = termNo
                End If
            Case 5, 6, 7, 8, 9, 10
                '
                '  Interaction Term (2 way)
                '
                termIndex = termNo
                ' Interaction slots read Active directly from the worksheet cell. NumLevels starts
                ' at 1 and becomes the product of the factors' level counts, so AB with 3 and 4
                ' levels gives 12.
                mxm.Mdl.Term(termIndex).Active = CInt(sheetData(row).Values(0))
                '
                mxm.Mdl.Term(termIndex).NumLevels = 1
                If mxm.Mdl.Term(termIndex).Active = 1 Then
                    mxm.Mdl.Term(termIndex).NumFactors = numFactors
                    ReDim mxm.Mdl.Term(termIndex).Factor(mxm.Mdl.Term(termIndex).NumFactors)

                    For factorIndex = 1 To numFactors
                        mxm.Mdl.Term(termIndex).Factor(factorIndex) = factors(factorIndex)
                        factorLevels(factorIndex) = mxm.Mdl.Term(factors(factorIndex)).NumLevels
                        ' A factor with fewer than two levels raises error 33000 naming both
                        ' terms, so the main effects must be set up before any interaction that
                        ' uses them.
                        If factorLevels(factorIndex) <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178008) & mxm.Mdl.Term(factors(factorIndex)).Label & StringTable5.GetResourceId(1178085)
                            Err.Raise(33000)
                        End If
                        mxm.Mdl.Term(termIndex).NumLevels = mxm.Mdl.Term(termIndex).NumLevels * factorLevels(factorIndex)
                    Next factorIndex
                End If
            Case 11, 12, 13, 14
                '
                '  Interaction Term (3 way)
                '
                termIndex = termNo
                ' Three-way slots follow the same rule as two-way ones, with level counts from
                ' three factors: 2, 3 and 4 levels give 24.
                mxm.Mdl.Term(termIndex).Active = CInt(sheetData(row).Values(0))
                mxm.Mdl.Term(termIndex).NumLevels = 1
                If mxm.Mdl.Term(termIndex).Active = 1 Then
                    mxm.Mdl.Term(termIndex).NumFactors = numFactors
                    ReDim mxm.Mdl.Term(termIndex).Factor(mxm.Mdl.Term(termIndex).NumFactors)

                    For factorIndex = 1 To numFactors
                        mxm.Mdl.Term(termIndex).Factor(factorIndex) = factors(factorIndex)
                        factorLevels(factorIndex) = mxm.Mdl.Term(factors(factorIndex)).NumLevels
                        If factorLevels(factorIndex) <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178008) & mxm.Mdl.Term(factors(factorIndex)).Label & StringTable5.GetResourceId(1178085)
                            Err.Raise(33000)
                        End If
                        If mxm.Mdl.Term(pairTerms(factorIndex)).NumLevels <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178136) & mxm.Mdl.Term(pairTerms(factorIndex)).Label & StringTable5.GetResourceId(1178209)
                            Err.Raise(33000)
                        End If
                        mxm.Mdl.Term(termIndex).NumLevels = mxm.Mdl.Term(termIndex).NumLevels * factorLevels(factorIndex)
                    Next factorIndex
                    ' Every two-way interaction inside this term must already have more than one
                    ' level, so the two-way slots must be loaded before any three-way slot; a
                    ' failure raises error 33000.
                    For factorIndex = 1 To numPairTerms
                        If mxm.Mdl.Term(pairTerms(factorIndex)).NumLevels <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178136) & mxm.Mdl.Term(pairTerms(factorIndex)).Label & StringTable5.GetResourceId(1178209)
                            Err.Raise(33000)
                        End If
                    Next factorIndex
                End If
            ' Case Else covers slot 15, the four-way interaction, which takes its Active flag and
            ' level product the same way.
            Case Else
                '
                '  Interaction Term (4 way)
                '
                termIndex = termNo
                mxm.Mdl.Term(termIndex).Active = CInt(sheetData(row).Values(0))
                mxm.Mdl.Term(termIndex).NumLevels = 1
                If mxm.Mdl.Term(termIndex).Active = 1 Then
                    mxm.Mdl.Term(termIndex).NumFactors = numFactors
                    ReDim mxm.Mdl.Term(termIndex).Factor(mxm.Mdl.Term(termIndex).NumFactors)
                    For factorIndex = 1 To numFactors
                        mxm.Mdl.Term(termIndex).Factor(factorIndex) = factors(factorIndex)
                        factorLevels(factorIndex) = mxm.Mdl.Term(factors(factorIndex)).NumLevels
                        If factorLevels(factorIndex) <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178008) & mxm.Mdl.Term(factors(factorIndex)).Label & StringTable5.GetResourceId(1178085)
                            Err.Raise(33000)
                        End If
                        mxm.Mdl.Term(termIndex).NumLevels = mxm.Mdl.Term(termIndex).NumLevels * factorLevels(factorIndex)
                    Next factorIndex
                    ' All six pair slots must already have more than one level before slot 15 is
                    ' accepted.
                    For factorIndex = 1 To numPairTerms
                        If mxm.Mdl.Term(pairTerms(factorIndex)).NumLevels <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178136) & mxm.Mdl.Term(pairTerms(factorIndex)).Label & StringTable5.GetResourceId(1178209)
                            Err.Raise(33000)
                        End If
                    Next factorIndex
                    ' The four triple slots are checked last, so they too must be loaded before
                    ' slot 15; any with one level or fewer raises error 33000.
                    For factorIndex = 1 To numTripleTerms
                        If mxm.Mdl.Term(tripleTerms(factorIndex)).NumLevels <= 1 Then
                            Err.Description = StringTable5.GetResourceId(1177985) & mxm.Mdl.Term(termIndex).Label & StringTable5.GetResourceId(1178136) & mxm.Mdl.Term(tripleTerms(factorIndex)).Label & StringTable5.GetResourceId(1178209)
                            Err.Raise(33000)
                        End If
                    Next factorIndex
                End If
        End Select
    End Sub


End Module
End Namespace
