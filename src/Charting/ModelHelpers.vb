' Builds display text and level labels for a mixed model held in MixedModelData.MxM_Type, working
' on the model passed by reference. DescribeCovariates turns one row of covariate values into a
' single line of text. AdjustTermMeans handles one term of up to four factors: it labels the
' term's levels, gathers its cell means from the four-index Mdl.Mean table and passes them to
' PowerPlotHelpers.ScaleAndCenterValues. It then subtracts each of the term's cell means from the
' higher-order cells that contain it. In Mdl.Mean an index of 0 marks a factor that is not part of
' a cell, and because each call rewrites higher-order cells, results depend on which terms were
' processed before.
Namespace Charting
Partial Module ModelHelpers
    ''' <summary>
    ''' Returns an empty string when the model has no covariates. Otherwise it returns a prefix
    ''' resource string followed by one item of name, separator and formatted value per covariate
    ''' for the given row, with a further separator between items. rowIndex selects the first
    ''' dimension of Covariates.Value and the covariate's position i selects the second. Neither
    ''' argument is changed, even though both are ByRef.
    ''' </summary>
    Function DescribeCovariates(ByRef rowIndex As Integer, ByRef model As MixedModelData.MxM_Type) As String
        Dim description As String
        Dim varId, i As Integer
        Dim item As String
        Dim returnValue As String

        ' With zero covariates the code jumps straight to the shared exit, so no prefix is
        ' emitted.
        If model.MdlF.Covariates.NumCovVars = 0 Then
            returnValue = ""
            GoTo Exit_Function
        End If

        description = StringTable5.GetResourceId(1171604)
        ' Covariate positions are 1-based, and CovVarId maps each position to an index into Vars
        ' so the display name can be fetched.
        For i = 1 To model.MdlF.Covariates.NumCovVars
            varId = model.MdlF.Covariates.CovVarId(i)
            ' The value is formatted with the model's DFmtCv, so every covariate in the line
            ' shares one number format.
            item = model.MdlF.Vars(varId).VarName & StringTable5.GetResourceId(76574) & FormattingHelpers.FormatNumeric(model.MdlF.Covariates.Value(rowIndex, i), model.DFmtCv) 'displays covariate name and covariate value
            ' The first item follows the prefix directly and later items get the separator first.
            ' With two covariates the text is prefix, item1, separator, item2, with no trailing
            ' separator.
            If i = 1 Then
                description = description & item
            Else
                description = description & StringTable5.GetResourceId(318269) & item
            End If
        Next
        returnValue = description

' Single exit point, reached both by the GoTo for the empty case and by falling out of the loop.
Exit_Function:
        Return (returnValue)
    End Function

    ''' <summary>
    ''' Terms 1 to 4 are single factors, 5 to 10 pairs, 11 to 14 triples and 15 the four-way term,
    ''' and the case alone decides how many entries of Term(term).Factor are read. Terms with one
    ''' level or fewer, and any termIndex outside 1 to 15, leave the model untouched. Otherwise the
    ''' term's Lab array is rebuilt, so earlier labels are discarded.
    ''' </summary>
    Sub AdjustTermMeans(ByRef termIndex As Integer, ByRef model As MixedModelData.MxM_Type)
        Dim means() As Double
        Dim levelIndex() As Integer
        Dim factorIndex, level, factor1, factor2, factor3, factor4, term, level1, level2, level3 As Integer
        Dim idx1, idx2, idx3, idx4 As Integer
        Dim activeCount, levelCount As Integer
        Dim level4 As Object
        Dim loopIndex() As Integer
        Dim cellIndex() As Integer
        Dim max1 As Integer
        Dim max2 As Integer
        Dim max3 As Integer
        Dim max4 As Integer

        Select Case termIndex
            Case Is = 1, 2, 3, 4
                term = termIndex
                ' A single-level term has nothing to label or compare, so it is skipped entirely.
                If model.Mdl.Term(term).NumLevels > 1 Then

                    'set local variables
                    factorIndex = termIndex
                    ' Lab and means are sized NumLevels + 1 so that levels can use 1-based
                    ' positions, and slot 0 stays unused.
                    model.Mdl.Term(term).Lab = New String(model.Mdl.Term(term).NumLevels) {}
                    means = New Double(model.Mdl.Term(term).NumLevels) {}
                    ' levelIndex starts all zero, so every factor other than this one reads slot 0
                    ' of Mean; for factor 2 at level 3 the read is Mean(0, 3, 0, 0).
                    levelIndex = New Integer(4) {}

                    'Label level
                    For level = 1 To model.Mdl.Term(term).NumLevels
                        model.Mdl.Term(term).Lab(level) = CStr(level)
                        levelIndex(factorIndex) = level
                        ' Only levelIndex(factorIndex) is overwritten on each pass, so the other
                        ' three entries stay 0 and each read hits the single-factor cell.
                        means(level) = model.Mdl.Mean(levelIndex(1), levelIndex(2), levelIndex(3), levelIndex(4))
                    Next

                    'Remove mean
                    Call PowerPlotHelpers.ScaleAndCenterValues(model.Mdl.Term(term).NumLevels, means, model.Mdl.Term(term).DDiff(1), model.Mdl.Term(term).Pattern)
                    ' cellIndex is likewise zero except at this term's factor, so
                    ' Mean(cellIndex...) addresses the term's own cell.
                    cellIndex = New Integer(4) {}
                    max1 = model.Mdl.Term(1).NumLevels
                    max2 = model.Mdl.Term(2).NumLevels
                    max3 = model.Mdl.Term(3).NumLevels
                    max4 = model.Mdl.Term(4).NumLevels
                    ' A factor with a single level contributes only slot 0, so its loop below runs
                    ' once. A factor with n levels runs 0 to n, covering both its absent slot and
                    ' each level.
                    If max1 = 1 Then max1 = 0
                    If max2 = 1 Then max2 = 0
                    If max3 = 1 Then max3 = 0
                    If max4 = 1 Then max4 = 0
                    For level = 1 To model.Mdl.Term(term).NumLevels
                        cellIndex(factorIndex) = level
                        For idx1 = 0 To max1
                            levelIndex(1) = idx1
                            For idx2 = 0 To max2
                                levelIndex(2) = idx2
                                For idx3 = 0 To max3
                                    levelIndex(3) = idx3
                                    For idx4 = 0 To max4
                                        levelIndex(4) = idx4
                                        ' Only cells whose entry for this factor equals the
                                        ' current level are visited; the other factors range
                                        ' freely.
                                        If cellIndex(factorIndex) = levelIndex(factorIndex) Then
                                            ' Indices are never negative, so this counts the
                                            ' nonzero indices, which is the number of factors the
                                            ' visited cell involves.
                                            activeCount = Math.Abs(Math.Sign(idx1) + Math.Sign(idx2) + Math.Sign(idx3) + Math.Sign(idx4))
                                            ' Only cells of higher order than this term change, so
                                            ' the subtracted Mean(cellIndex...) has one nonzero
                                            ' index and is never altered inside these loops.
                                            ' Example: with factors of 2, 3, 1 and 1 levels, max1
                                            ' = 2, max2 = 3 and max3 = max4 = 0. For level 2 of
                                            ' factor 1, Mean(2,1,0,0), Mean(2,2,0,0) and
                                            ' Mean(2,3,0,0) each lose Mean(2,0,0,0), which itself
                                            ' is left alone.
                                            If activeCount > 1 Then model.Mdl.Mean(idx1, idx2, idx3, idx4) = model.Mdl.Mean(idx1, idx2, idx3, idx4) - model.Mdl.Mean(cellIndex(1), cellIndex(2), cellIndex(3), cellIndex(4))
                                        End If
                                    Next
                                Next
                            Next
                        Next
                    Next
                End If
            ' Two-factor terms: Factor(1) and Factor(2) name the two of the four Mean dimensions
            ' that the term spans.
            Case Is = 5, 6, 7, 8, 9, 10
                term = termIndex
                If model.Mdl.Term(term).NumLevels > 1 Then

                    'set local variables
                    means = New Double(model.Mdl.Term(term).NumLevels) {}
                    levelIndex = New Integer(4) {}
                    loopIndex = New Integer(4) {}
                    model.Mdl.Term(term).Lab = New String(model.Mdl.Term(term).NumLevels) {}
                    factor1 = model.Mdl.Term(term).Factor(1)
                    factor2 = model.Mdl.Term(term).Factor(2)

                    'Label level
                    levelCount = 0
                    ' The second factor varies fastest, so factors with 2 and 3 levels give
                    ' positions 1 to 6 for (1,1), (1,2), (1,3), (2,1), (2,2) and (2,3). Because
                    ' means holds only NumLevels entries, the product of the factors' level counts
                    ' is expected not to exceed the term's NumLevels.
                    For level1 = 1 To model.Mdl.Term(factor1).NumLevels
                        For level2 = 1 To model.Mdl.Term(factor2).NumLevels
                            levelCount = levelCount + 1
                            ' The label joins the two level numbers with a separator resource
                            ' string.
                            model.Mdl.Term(term).Lab(levelCount) = CStr(level1) & StringTable5.GetResourceId(55867) & CStr(level2)
                            levelIndex(factor1) = level1
                            levelIndex(factor2) = level2
                            ' Each pair's mean comes from the two-factor cell, with the other two
                            ' indices remaining 0.
                            means(levelCount) = model.Mdl.Mean(levelIndex(1), levelIndex(2), levelIndex(3), levelIndex(4))
                        Next
                    Next


                    'Remove mean
                    Call PowerPlotHelpers.ScaleAndCenterValues(model.Mdl.Term(term).NumLevels, means, model.Mdl.Term(term).DDiff(1), model.Mdl.Term(term).Pattern)
                    cellIndex = New Integer(4) {}
                    max1 = model.Mdl.Term(1).NumLevels
                    max2 = model.Mdl.Term(2).NumLevels
                    max3 = model.Mdl.Term(3).NumLevels
                    max4 = model.Mdl.Term(4).NumLevels
                    If max1 = 1 Then max1 = 0
                    If max2 = 1 Then max2 = 0
                    If max3 = 1 Then max3 = 0
                    If max4 = 1 Then max4 = 0
                    ' This is the same subtraction as for single factors, but a visited cell must
                    ' match the current levels of both factors.
                    For level1 = 1 To model.Mdl.Term(factor1).NumLevels
                        cellIndex(factor1) = level1
                        For level2 = 1 To model.Mdl.Term(factor2).NumLevels
                            cellIndex(factor2) = level2
                            For idx1 = 0 To max1
                                loopIndex(1) = idx1
                                For idx2 = 0 To max2
                                    loopIndex(2) = idx2
                                    For idx3 = 0 To max3
                                        loopIndex(3) = idx3
                                        For idx4 = 0 To max4
                                            loopIndex(4) = idx4
                                            ' If either factor of the term has only one level, its
                                            ' loop index only reaches 0 while its cellIndex entry
                                            ' is at least 1. The test then never passes, and no
                                            ' cell is adjusted for that term.
                                            If cellIndex(factor1) = loopIndex(factor1) And cellIndex(factor2) = loopIndex(factor2) Then
                                                activeCount = Math.Abs(Math.Sign(idx1) + Math.Sign(idx2) + Math.Sign(idx3) + Math.Sign(idx4))
                                                ' Only cells with more than two nonzero indices, the
                                                ' three- and four-factor cells that contain this
                                                ' pair, lose the pair's mean.
                                                If activeCount > 2 Then model.Mdl.Mean(idx1, idx2, idx3, idx4) = model.Mdl.Mean(idx1, idx2, idx3, idx4) - model.Mdl.Mean(cellIndex(1), cellIndex(2), cellIndex(3), cellIndex(4))
                                            End If
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                End If
            ' Three-factor terms follow the same pattern, with Factor(1) to Factor(3) and a third
            ' level loop.
            Case Is = 11, 12, 13, 14
                term = termIndex
                If model.Mdl.Term(term).NumLevels > 1 Then

                    'set local variables
                    means = New Double(model.Mdl.Term(term).NumLevels) {}
                    levelIndex = New Integer(4) {}
                    loopIndex = New Integer(4) {}
                    model.Mdl.Term(term).Lab = New String(model.Mdl.Term(term).NumLevels) {}
                    factor1 = model.Mdl.Term(term).Factor(1)
                    factor2 = model.Mdl.Term(term).Factor(2)
                    factor3 = model.Mdl.Term(term).Factor(3)

                    'Label level
                    levelCount = 0
                    For level1 = 1 To model.Mdl.Term(factor1).NumLevels
                        For level2 = 1 To model.Mdl.Term(factor2).NumLevels
                            For level3 = 1 To model.Mdl.Term(factor3).NumLevels
                                levelCount = levelCount + 1
                                ' Labels join the three level numbers with the same separator.
                                model.Mdl.Term(term).Lab(levelCount) = CStr(level1) & StringTable5.GetResourceId(55867) & CStr(level2) & StringTable5.GetResourceId(55867) & CStr(level3)
                                levelIndex(factor1) = level1
                                levelIndex(factor2) = level2
                                levelIndex(factor3) = level3
                                means(levelCount) = model.Mdl.Mean(levelIndex(1), levelIndex(2), levelIndex(3), levelIndex(4))
                            Next
                        Next
                    Next

                    'Remove mean
                    Call PowerPlotHelpers.ScaleAndCenterValues(model.Mdl.Term(term).NumLevels, means, model.Mdl.Term(term).DDiff(1), model.Mdl.Term(term).Pattern)
                    cellIndex = New Integer(4) {}
                    max1 = model.Mdl.Term(1).NumLevels
                    max2 = model.Mdl.Term(2).NumLevels
                    max3 = model.Mdl.Term(3).NumLevels
                    max4 = model.Mdl.Term(4).NumLevels
                    If max1 = 1 Then max1 = 0
                    If max2 = 1 Then max2 = 0
                    If max3 = 1 Then max3 = 0
                    If max4 = 1 Then max4 = 0
                    For level1 = 1 To model.Mdl.Term(factor1).NumLevels
                        cellIndex(factor1) = level1
                        For level2 = 1 To model.Mdl.Term(factor2).NumLevels
                            cellIndex(factor2) = level2
                            For level3 = 1 To model.Mdl.Term(factor3).NumLevels
                                cellIndex(factor3) = level3
                                For idx1 = 0 To max1
                                    loopIndex(1) = idx1
                                    For idx2 = 0 To max2
                                        loopIndex(2) = idx2
                                        For idx3 = 0 To max3
                                            loopIndex(3) = idx3
                                            For idx4 = 0 To max4
                                                loopIndex(4) = idx4
                                                If cellIndex(factor1) = loopIndex(factor1) And cellIndex(factor2) = loopIndex(factor2) And cellIndex(factor3) = loopIndex(factor3) Then
                                                    activeCount = Math.Abs(Math.Sign(idx1) + Math.Sign(idx2) + Math.Sign(idx3) + Math.Sign(idx4))
                                                    ' Only four-factor cells qualify, because they alone
                                                    ' have more than three nonzero indices.
                                                    If activeCount > 3 Then model.Mdl.Mean(idx1, idx2, idx3, idx4) = model.Mdl.Mean(idx1, idx2, idx3, idx4) - model.Mdl.Mean(cellIndex(1), cellIndex(2), cellIndex(3), cellIndex(4))
                                                End If
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                End If
            ' The four-way term is the highest order, so after its means are labelled and passed
            ' to ScaleAndCenterValues there are no larger cells to adjust.
            Case Is = 15
                term = termIndex
                If model.Mdl.Term(term).NumLevels > 1 Then

                    'set local variables
                    means = New Double(model.Mdl.Term(term).NumLevels) {}
                    levelIndex = New Integer(4) {}
                    loopIndex = New Integer(4) {}
                    model.Mdl.Term(term).Lab = New String(model.Mdl.Term(term).NumLevels) {}
                    factor1 = model.Mdl.Term(term).Factor(1)
                    factor2 = model.Mdl.Term(term).Factor(2)
                    factor3 = model.Mdl.Term(term).Factor(3)
                    factor4 = model.Mdl.Term(term).Factor(4)

                    'Label level
                    levelCount = 0
                    For level1 = 1 To model.Mdl.Term(factor1).NumLevels
                        For level2 = 1 To model.Mdl.Term(factor2).NumLevels
                            For level3 = 1 To model.Mdl.Term(factor3).NumLevels
                                ' level4 is declared as Object, so it is converted with CInt
                                ' before it is used as an index.
                                For level4 = 1 To model.Mdl.Term(factor4).NumLevels
                                    levelCount = levelCount + 1
                                    model.Mdl.Term(term).Lab(levelCount) = CStr(level1) & StringTable5.GetResourceId(55867) & CStr(level2) & StringTable5.GetResourceId(55867) & CStr(level3) & StringTable5.GetResourceId(55867) & level4
                                    levelIndex(factor1) = level1
                                    levelIndex(factor2) = level2
                                    levelIndex(factor3) = level3
                                    levelIndex(factor4) = CInt(level4)
                                    means(levelCount) = model.Mdl.Mean(levelIndex(1), levelIndex(2), levelIndex(3), levelIndex(4))
                                Next
                            Next
                        Next
                    Next

                    'Remove mean
                    Call PowerPlotHelpers.ScaleAndCenterValues(model.Mdl.Term(term).NumLevels, means, model.Mdl.Term(term).DDiff(1), model.Mdl.Term(term).Pattern)
                End If
        End Select
    End Sub
End Module
End Namespace
