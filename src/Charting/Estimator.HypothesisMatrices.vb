' Turns per-factor contrast definitions into combined contrast matrices for two groups of factors:
' factors 1-3 for the between result and factors 4-6 for the within result.
' BuildHypothesisMatrices and ProcessTerm both choose one matrix per factor: the factor's own
' contrast, an averaging row, or a 1 x 1 unit. Each then chains two KroneckerProduct calls over
' each group of three, storing the between result as computed and the within result transposed.
' BuildHypothesisMatrices writes into a Hypotheses entry, and ProcessTerm writes into a Terms
' entry. InitializeGrid and InitializeChartGrid size the grid arrays those routines index,
' including Factors up to 6.
Namespace Charting
    Friend Partial Module Estimator

        ''' <summary>
        ''' Fills BetweenMatrix and WithinMatrix of the hypothesis at hypothesisIndex. Index 0 of
        ''' every local array and matrix stays unused, because each loop and KroneckerProduct
        ''' argument starts at 1.
        ''' </summary>
        Public Sub BuildHypothesisMatrices(ByRef hypothesisIndex As Integer, ByRef grid As Model2.Grid)
            Dim factorMatrices(6) As MatrixOps.MatrixType
            Dim products(2) As MatrixOps.MatrixType
            Dim factor, row, col As Integer
            Dim scale As Double

            For factor = 1 To 3
                ' An undefined factor becomes a 1 x 1 matrix holding 1, which leaves the Kronecker
                ' product's size and values unchanged, so a group may use fewer than three
                ' factors.
                If grid.Factors(factor).Defined = 0 Then
                    factorMatrices(factor).RowCount = 1
                    factorMatrices(factor).ColumnCount = 1
                    ReDim factorMatrices(factor).Values(factorMatrices(factor).RowCount, factorMatrices(factor).ColumnCount)
                    factorMatrices(factor).Values(1, 1) = 1
                ElseIf grid.Hypotheses(hypothesisIndex).FactorIncluded(factor) = 0 Then
                    factorMatrices(factor).RowCount = 1
                    factorMatrices(factor).ColumnCount = grid.Factors(factor).LevelCount
                    ReDim factorMatrices(factor).Values(factorMatrices(factor).RowCount, factorMatrices(factor).ColumnCount)
                    scale = 1 / Math.Sqrt(factorMatrices(factor).ColumnCount)
                    For row = 1 To factorMatrices(factor).RowCount
                        For col = 1 To factorMatrices(factor).ColumnCount
                            factorMatrices(factor).Values(row, col) = scale
                        Next col
                    Next row
                Else
                    ' A factor in the hypothesis contributes its ContrastCount x LevelCount
                    ' contrast, copied from row and column 1 onward.
                    factorMatrices(factor).RowCount = grid.Factors(factor).ContrastCount
                    factorMatrices(factor).ColumnCount = grid.Factors(factor).LevelCount
                    ReDim factorMatrices(factor).Values(factorMatrices(factor).RowCount, factorMatrices(factor).ColumnCount)
                    For row = 1 To factorMatrices(factor).RowCount
                        For col = 1 To factorMatrices(factor).ColumnCount
                            factorMatrices(factor).Values(row, col) = grid.Factors(factor).Contrast(row, col)
                        Next col
                    Next row
                End If
            Next factor

            ' Combines factor 3 with factor 2, then that product with factor 1, so the dimensions
            ' multiply. For example, factor 3 undefined (1 x 1), factor 2 averaged over 2 levels
            ' (1 x 2) and factor 1 with 2 contrasts over 3 levels give 1 x 2, then 2 x 6.
            MatrixOps.KroneckerProduct(factorMatrices(3).RowCount, factorMatrices(3).ColumnCount, factorMatrices(3).Values, factorMatrices(2).RowCount, factorMatrices(2).ColumnCount, factorMatrices(2).Values, products(1).RowCount, products(1).ColumnCount, products(1).Values)
            MatrixOps.KroneckerProduct(products(1).RowCount, products(1).ColumnCount, products(1).Values, factorMatrices(1).RowCount, factorMatrices(1).ColumnCount, factorMatrices(1).Values, products(2).RowCount, products(2).ColumnCount, products(2).Values)

            With grid.Hypotheses(hypothesisIndex)
                ' The between result is stored as computed, with one row per combined contrast and
                ' one column per combination of between levels.
                .BetweenRows = products(2).RowCount
                .BetweenColumns = products(2).ColumnCount
                ReDim .BetweenMatrix(.BetweenRows, .BetweenColumns)
                For row = 1 To products(2).RowCount
                    For col = 1 To products(2).ColumnCount
                        .BetweenMatrix(row, col) = products(2).Values(row, col)
                    Next col
                Next row
            End With

            ' Clears both products so the within-group calls below write into fresh entries rather
            ' than the between results.
            ReDim products(2)

            ' Applies the same three-way choice as above to factors 4-6.
            For factor = 4 To 6
                If grid.Factors(factor).Defined = 0 Then
                    factorMatrices(factor).RowCount = 1
                    factorMatrices(factor).ColumnCount = 1
                    ReDim factorMatrices(factor).Values(factorMatrices(factor).RowCount, factorMatrices(factor).ColumnCount)
                    factorMatrices(factor).Values(1, 1) = 1
                ElseIf grid.Hypotheses(hypothesisIndex).FactorIncluded(factor) = 0 Then
                    factorMatrices(factor).RowCount = 1
                    factorMatrices(factor).ColumnCount = grid.Factors(factor).LevelCount
                    ReDim factorMatrices(factor).Values(factorMatrices(factor).RowCount, factorMatrices(factor).ColumnCount)
                    scale = 1 / Math.Sqrt(factorMatrices(factor).ColumnCount)
                    For row = 1 To factorMatrices(factor).RowCount
                        For col = 1 To factorMatrices(factor).ColumnCount
                            factorMatrices(factor).Values(row, col) = scale
                        Next col
                    Next row
                Else
                    factorMatrices(factor).RowCount = grid.Factors(factor).ContrastCount
                    factorMatrices(factor).ColumnCount = grid.Factors(factor).LevelCount
                    ReDim factorMatrices(factor).Values(factorMatrices(factor).RowCount, factorMatrices(factor).ColumnCount)
                    For row = 1 To factorMatrices(factor).RowCount
                        For col = 1 To factorMatrices(factor).ColumnCount
                            factorMatrices(factor).Values(row, col) = grid.Factors(factor).Contrast(row, col)
                        Next col
                    Next row
                End If
            Next factor

            MatrixOps.KroneckerProduct(factorMatrices(6).RowCount, factorMatrices(6).ColumnCount, factorMatrices(6).Values, factorMatrices(5).RowCount, factorMatrices(5).ColumnCount, factorMatrices(5).Values, products(1).RowCount, products(1).ColumnCount, products(1).Values)
            MatrixOps.KroneckerProduct(products(1).RowCount, products(1).ColumnCount, products(1).Values, factorMatrices(4).RowCount, factorMatrices(4).ColumnCount, factorMatrices(4).Values, products(2).RowCount, products(2).ColumnCount, products(2).Values)

            With grid.Hypotheses(hypothesisIndex)
                ' The within result is stored transposed: WithinRows takes the product's column
                ' count, WithinColumns takes its row count, and entry (row, col) reads Values(col,
                ' row). Factor 4 with 2 contrasts over 3 levels and factors 5-6 undefined give a 2
                ' x 3 product and a 3 x 2 WithinMatrix.
                .WithinRows = products(2).ColumnCount
                .WithinColumns = products(2).RowCount
                ReDim .WithinMatrix(.WithinRows, .WithinColumns)
                For row = 1 To .WithinRows
                    For col = 1 To .WithinColumns
                        .WithinMatrix(row, col) = products(2).Values(col, row)
                    Next col
                Next row
            End With

            ' Releases the local matrices; the hypothesis keeps the Double values copied into its
            ' own arrays above.
            Erase factorMatrices
            Erase products
        End Sub

        ''' <summary>
        ''' Each ReDim gives indexes 0 to its bound and discards earlier contents. Factors(6)
        ''' therefore makes factors 1-6 addressable, as BuildHypothesisMatrices and ProcessTerm
        ''' require.
        ''' </summary>
        Public Sub InitializeGrid(ByRef grid As Model2.Grid)
            ReDim grid.Charts(2)
            ReDim grid.Options(4)
            ReDim grid.Plots(2)
            ReDim grid.Items(4)
            ReDim grid.Titles(4)
            ReDim grid.Labels(4)
            ReDim grid.Notes(4)
            ReDim grid.Factors(6)
        End Sub

        ''' <summary>
        ''' Gives a ChartGrid the same array bounds that InitializeGrid gives a Grid.
        ''' </summary>
        Public Sub InitializeChartGrid(ByRef grid As Model2.ChartGrid)
            ReDim grid.Charts(2)
            ReDim grid.Options(4)
            ReDim grid.Plots(2)
            ReDim grid.Items(4)
            ReDim grid.Titles(4)
            ReDim grid.Labels(4)
            ReDim grid.Notes(4)
            ReDim grid.Factors(6)
        End Sub

        ''' <summary>
        ''' Builds the contrasts of one model term from its factor mask, as BuildHypothesisMatrices
        ''' does for a hypothesis: a factor in the term contributes its contrast, an active factor
        ''' outside it the averaging row 1/Sqrt(levels), an inactive one its 1 x 1 unit. Factors 1-3
        ''' give BetweenContrast (RowCount x groups) and factors 4-6 WithinContrast (measures x
        ''' ColCount, stored transposed), with factor 1 and factor 4 changing slowest, as
        ''' KroneckerProduct builds them and as ReadPassInputs orders the groups (A1B1, A1B2 …).
        ''' </summary>
        Public Sub ProcessTerm(ByRef termIndex As Integer, ByRef grid As Model2.Grid)
            Dim factorMatrices(6) As MatrixOps.MatrixType
            Dim products(2) As MatrixOps.MatrixType
            Dim factor, row, col As Integer
            For factor = 1 To 6
                With grid.Factors(factor)
                    ' Unlike BuildHypothesisMatrices, this tests only Active and the term's
                    ' FactorMask. Every other case, including an inactive factor, copies the
                    ' stored Rows x Columns Contrast, so the result relies on that stored contrast
                    ' and its sizes.
                    If .Active <> 0 And grid.Terms(termIndex).FactorMask(factor) = 0 Then
                        factorMatrices(factor).RowCount = 1
                        factorMatrices(factor).ColumnCount = .Levels
                        ReDim factorMatrices(factor).Values(1, .Levels)
                        For col = 1 To .Levels
                            ' With Levels = 3, every entry is 1/Sqrt(3), about 0.577.
                            factorMatrices(factor).Values(1, col) = 1 / Math.Sqrt(.Levels)
                        Next col
                    Else
                        factorMatrices(factor).RowCount = .Rows
                        factorMatrices(factor).ColumnCount = .Columns
                        ReDim factorMatrices(factor).Values(.Rows, .Columns)
                        For row = 1 To .Rows
                            For col = 1 To .Columns
                                factorMatrices(factor).Values(row, col) = .Contrast(row, col)
                            Next col
                        Next row
                    End If
                End With
            Next factor

            MatrixOps.KroneckerProduct(factorMatrices(3).RowCount, factorMatrices(3).ColumnCount, factorMatrices(3).Values, factorMatrices(2).RowCount, factorMatrices(2).ColumnCount, factorMatrices(2).Values, products(1).RowCount, products(1).ColumnCount, products(1).Values)
            MatrixOps.KroneckerProduct(products(1).RowCount, products(1).ColumnCount, products(1).Values, factorMatrices(1).RowCount, factorMatrices(1).ColumnCount, factorMatrices(1).Values, products(2).RowCount, products(2).ColumnCount, products(2).Values)
            With grid.Terms(termIndex)
                ' Only the between row count is recorded; the column count remains available from
                ' the bounds of BetweenContrast.
                .RowCount = products(2).RowCount
                ReDim .BetweenContrast(products(2).RowCount, products(2).ColumnCount)
                For row = 1 To products(2).RowCount
                    For col = 1 To products(2).ColumnCount
                        .BetweenContrast(row, col) = products(2).Values(row, col)
                    Next col
                Next row
            End With

            ' Resets the products before the within-group chain. Factor matrices 4-6 were already
            ' filled by the single loop above.
            ReDim products(2)
            MatrixOps.KroneckerProduct(factorMatrices(6).RowCount, factorMatrices(6).ColumnCount, factorMatrices(6).Values, factorMatrices(5).RowCount, factorMatrices(5).ColumnCount, factorMatrices(5).Values, products(1).RowCount, products(1).ColumnCount, products(1).Values)
            MatrixOps.KroneckerProduct(products(1).RowCount, products(1).ColumnCount, products(1).Values, factorMatrices(4).RowCount, factorMatrices(4).ColumnCount, factorMatrices(4).Values, products(2).RowCount, products(2).ColumnCount, products(2).Values)
            With grid.Terms(termIndex)
                ' ColCount is the within product's row count, the number of within contrasts,
                ' which become the columns of the transposed WithinContrast.
                .ColCount = products(2).RowCount
                ReDim .WithinContrast(products(2).ColumnCount, products(2).RowCount)
                For row = 1 To products(2).ColumnCount
                    For col = 1 To products(2).RowCount
                        .WithinContrast(row, col) = products(2).Values(col, row)
                    Next col
                Next row
            End With
        End Sub
    End Module
End Namespace
