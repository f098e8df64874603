' Provides dense matrix arithmetic on 1-based Double arrays: products, transposes, traces,
' Kronecker products and quadratic forms. It also covers pivot-sweep inversion with rank counting,
' symmetric eigen decomposition, and paged report printing of matrices. Dimensions and arrays are
' passed ByRef, index 0 is left unused, and the routines that build a new matrix mostly ReDim
' their output, so callers pass an array variable that gets replaced. Packed symmetric storage is
' addressed through MapIndexToBlock, which PrintMatrixPages and ComputeEigenDecomposition both use
' when their format flag is zero. ComputeEigenDecomposition must run ReduceToTridiagonal before
' ComputeTridiagonalEigen, because the second works on the diagonal, off-diagonal and transform
' that the first leaves behind.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Namespace Charting
Module MatrixOps

#Region "Type Declarations"

    ''' <summary>
    ''' Clone copies the counts and gives the copy its own Values array. A plain structure copy
    ''' would share the array, so writes through one copy would show in the other. A Values of
    ''' Nothing stays Nothing.
    ''' </summary>
    <Serializable()> Public Structure MatrixType
        Implements ICloneable

        ' Matrix data type.
        Public ColumnCount As Integer       ' Number of columns.
        Public RowCount As Integer          ' Number of rows.
        Public Values(,) As Double          ' Data.

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim new_obj As MatrixType
            new_obj.ColumnCount = ColumnCount
            new_obj.RowCount = RowCount
            ' Make a deep copy of the data.
            If Values IsNot Nothing Then new_obj.Values = CType(Values.Clone(), Double(,))
            Return new_obj
        End Function
    End Structure

    ''' <summary>
    ''' Holds the settings PrintMatrixPages reads. NumRows and NumColumns give the matrix extent,
    ''' MaxRows and MaxColumns the block printed per page, and NumHeaders selects one or two header
    ''' lines.
    ''' </summary>
    <Serializable()> Public Structure MatPrintType
        Public BoldHeaders As Integer
        Public BoldRowLabels As Integer
        Public CFlag As Integer
        ''' <summary>
        ''' Indexed by the column position within the current page, not by matrix column, so entry 1
        ''' formats the first printed data column of every page.
        ''' </summary>
        Public ColFormat() As String
        Public ColHead() As String
        Public ColumnHeading As String
        Public CornerText1 As String
        Public CornerText2 As String
        Public DataRuler As PassStructures.RulerType
        Public Dbl As Integer
        Public DoubleSpace As Integer
        ''' <summary>
        ''' Nonzero prints matrix column 1 as an extra leading column and shifts every data column
        ''' read by this amount.
        ''' </summary>
        Public FixedColumn As Integer
        Public FixedColumnFormat As String
        Public FixedColumnLabel1 As String
        Public FixedColumnLabel2 As String
        Public Footer1 As String
        Public Footer2 As String
        Public Footer3 As String
        Public Footer4 As String
        Public LabelRuler As PassStructures.RulerType
        ''' <summary>
        ''' Nonzero reads values(row, column) directly; zero reads packed blocks through
        ''' MapIndexToBlock.
        ''' </summary>
        Public MatFormat As Integer
        Public MaxColumns As Integer
        Public MaxRows As Integer
        Public NumColumns As Integer
        Public NumHeaders As Integer
        Public NumRows As Integer
        Public Page As PassStructures.PageTitleType
        Public PrintedTitle As Integer
        Public RowsPerCell As Integer
        Public SectionTitle As String
        Public SkipTotal As Integer
        Public SwitchRC As Integer
        Public UnderlineHeaders As Integer
        Public UnderlineNextToLast As Integer
    End Structure

#End Region

#Region "Public Subs and Functions"
    ''' <summary>
    ''' Packs the lower triangle row by row: element (m, n) with m &gt;= n gets linear index i =
    ''' m(m-1)/2 + n, and the indexes are swapped otherwise, so (m, n) and (n, m) share one slot. i
    ''' is then split into blocks of 32000, with p the 1-based block and q the offset in it.
    ''' Example: (3, 2) gives i = 5, p = 1, q = 6; i = 32000 gives p = 2, q = 1.
    ''' </summary>
    Public Sub MapIndexToBlock(ByRef m As Integer, ByRef n As Integer, ByRef p As Integer, ByRef q As Integer)
        ' Calculates the block indexes of element (m, n) of a packed symmetric matrix.
        ' Inputs are m and n indexes; output indexes are p and q.

        Dim i As Integer

        If m >= n Then
            i = (m * m - m) \ 2 + n
        Else
            i = (n * n - n) \ 2 + m
        End If

        p = Int(i / 32000.0#)
        q = i + 1 - p * 32000
        p = p + 1

    End Sub

    ''' <summary>
    ''' Same mapping as MapIndexToBlock, but whenever the element falls outside the first block (p
    ''' &gt; 1), q is forced to 32000. For i = 32000 this yields p = 2, q = 32000.
    ''' </summary>
    Public Sub MapIndexToBlockChecked(ByRef m As Integer, ByRef n As Integer, ByRef p As Integer, ByRef q As Integer)
        ' Calculates the block indexes of element (m, n) of a packed symmetric matrix.
        ' Inputs are m and n indexes; output indexes are p and q.

        Dim i As Integer

        If m >= n Then
            i = (m * m - m) \ 2 + n
        Else
            i = (n * n - n) \ 2 + m
        End If
        p = Int(i / 32000.0#)
        q = i + 1 - p * 32000
        p = p + 1
        If p > 1 Then
            q = 32000
        End If
    End Sub

    ''' <summary>
    ''' For k up to m, copies the diagonal and each mirrored pair (k, i), (i, k) with i from k + 1
    ''' to n, so with m = n every entry of A, both triangles, ends up in the freshly reallocated B.
    ''' </summary>
    Public Sub CopyUpperTriangle(ByRef m As Integer, ByRef n As Integer, ByRef A(,) As Double, ByRef B(,) As Double)

        Dim k As Integer
        Dim i As Integer

        ReDim B(m, n)

        For k = 1 To m
            B(k, k) = A(k, k)
            For i = k + 1 To n
                B(k, i) = A(k, i)
                B(i, k) = A(i, k)
            Next i
        Next k
    End Sub

    ''' <summary>
    ''' g is not reallocated, so it must already cover rows row1..row2 and columns col1..col2. With
    ''' Nr = 0 the block is copied as is. Any other Nr first sets entries of A with magnitude below
    ''' AppGlobals.MinValue to zero, so the caller's A changes as well as g.
    ''' </summary>
    Public Sub CopyWithThreshold(ByRef row1 As Integer, ByRef row2 As Integer, ByRef col1 As Integer, ByRef col2 As Integer, ByRef A(,) As Double, ByRef g(,) As Double, ByRef Nr As Integer)

        ' Fills the array g with elements from the matrix A.

        Dim i As Integer
        Dim j As Integer

        If Nr = 0 Then
            For i = row1 To row2
                ' AppHelpers.ShowErrorInReport runs only on rows whose index is a multiple of 500,
                ' not once per element.
                If i Mod 500 = 0 Then AppHelpers.ShowErrorInReport()
                For j = col1 To col2
                    g(i, j) = A(i, j)
                Next j
            Next i
        Else
            For i = row1 To row2
                If i Mod 500 = 0 Then AppHelpers.ShowErrorInReport()
                For j = col1 To col2
                    ' If the absolute value of the data is below the minimum, clear it to zero.
                    If Abs(A(i, j)) < AppGlobals.MinValue Then A(i, j) = 0#
                    g(i, j) = A(i, j)
                Next j
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Resets every field to the defaults of a fresh structure through AppHelpers.DeepClone, then
    ''' gives ColFormat indexes 0 to 10. Unset entries are Nothing, which VB string comparison
    ''' treats as "", so those columns print unformatted.
    ''' </summary>
    Public Sub CreatePrintSettings(ByRef vMatPrint As MatPrintType)
        Dim blank As MatPrintType

        vMatPrint = AppHelpers.DeepClone(blank)
        ReDim vMatPrint.ColFormat(10)
    End Sub

    ''' <summary>
    ''' Cuts the matrix into blocks of MaxRows rows by MaxColumns columns and emits one page per
    ''' block, with column blocks innermost. Example: 25 rows and 7 columns with MaxRows = 10 and
    ''' MaxColumns = 3 give row blocks 1-10, 11-20 and 21-25 and column blocks 1-3, 4-6 and 7, so
    ''' nine pages. MaxRows and MaxColumns must be positive because the loops step by them.
    ''' </summary>
    Public Sub PrintMatrixPages(ByRef cFlag As Integer, ByRef vMatPrint As MatPrintType, ByRef values(,) As Double, ByRef rowLabels() As String, ByRef colHeads() As String, ByRef colHeads2() As String, ByRef layout As PassStructures.PlotLayout)
        ' Prints a matrix page by page, keeping track of column headings.

#Region "Local Variables"

        Dim li As Integer
        Dim NL2 As Integer
        Dim col1 As Integer
        Dim col2 As Integer
        Dim i As Integer
        Dim i1 As Integer
        Dim k As Integer
        Dim CurrentRow As Integer
        Dim CurrentCol As Integer
        Dim RowIndex As Integer
        Dim OutCol As Integer
        Dim Cell As Object
        Dim Ruler1 As PassStructures.RulerType

#End Region

        ReDim Ruler1.TB(20)
        ReDim Ruler1.Style(20)
        Ruler1.NumItems = 2
        Ruler1.TB(1) = 3300.0!
        Ruler1.Style(1) = 2
        Ruler1.TB(2) = 5555.0!
        Ruler1.Style(2) = 1
        layout.SectionStarted = 1

        With vMatPrint
            For RowIndex = 1 To .NumRows Step .MaxRows
                If RowIndex Mod 10 = 0 Then AppHelpers.ShowErrorInReport()
                NL2 = RowIndex + .MaxRows - 1
                If NL2 > .NumRows Then NL2 = .NumRows

                For col1 = 1 To .NumColumns Step .MaxColumns
                    col2 = col1 + .MaxColumns - 1
                    If col2 > .NumColumns Then col2 = .NumColumns

                    ' Rulers, page title, section title and headers are reapplied for every page,
                    ' so each column block repeats them along with the row labels.
                    layout.Ruler = .LabelRuler
                    layout.PageTitle = .Page
                    ReportWriter.WriteReport(layout)
                    ReportWriter.ApplyTabStops(.LabelRuler, layout)
                    ReportWriter.SetScrollDirections(layout, 1, 1)
                    ReportWriter.AppendTextAndReset(.SectionTitle, 0, layout)
                    ReportWriter.WriteEmptyRow(layout)
                    ReportWriter.SetScrollDirections(layout, 0, 0)
                    ReportWriter.ApplyTabStops(.LabelRuler, layout)
                    ' Add titles.
                    Select Case .NumHeaders
                        Case 1
                            layout.UnderlineHeaders = .UnderlineHeaders
                            layout.BoldHeaders = .BoldHeaders
                            ReportWriter.AppendFormattedSegment(0, .CornerText1, 0, layout)
                            If .FixedColumn <> 0 Then
                                ReportWriter.AppendFormattedSegment(1, .FixedColumnLabel1, 0, layout)
                            End If
                            ' Position code 0 is used for labels and corner text, 1 for inner
                            ' cells, and 2 for the last column of the page block.
                            For i = col1 To col2
                                If i = col2 Then
                                    li = 2
                                Else
                                    li = 1
                                End If
                                ReportWriter.AppendFormattedSegment(li, colHeads(i), 0, layout)
                            Next i
                            ' Header styling is cleared so that the data rows print plain.
                            layout.UnderlineHeaders = 0
                            layout.BoldHeaders = 0
                        Case 2
                            layout.UnderlineHeaders = 0
                            layout.BoldHeaders = .BoldHeaders
                            ReportWriter.AppendFormattedSegment(0, .CornerText1, 0, layout)
                            If .FixedColumn <> 0 Then
                                ReportWriter.AppendFormattedSegment(1, .FixedColumnLabel1, 0, layout)
                            End If
                            For i = col1 To col2
                                If i = col2 Then
                                    li = 2
                                Else
                                    li = 1
                                End If
                                ReportWriter.AppendFormattedSegment(li, colHeads(i), 0, layout)
                            Next i
                            layout.UnderlineHeaders = .UnderlineHeaders
                            ReportWriter.AppendFormattedSegment(0, .CornerText2, 0, layout)
                            If .FixedColumn <> 0 Then
                                ReportWriter.AppendFormattedSegment(1, .FixedColumnLabel2, 0, layout)
                            End If
                            For i = col1 To col2
                                If i = col2 Then
                                    li = 2
                                Else
                                    li = 1
                                End If
                                ReportWriter.AppendFormattedSegment(li, colHeads2(i), 0, layout)
                            Next i
                            layout.UnderlineHeaders = 0
                            layout.BoldHeaders = 0
                    End Select

                    ReportWriter.ApplyTabStops(.DataRuler, layout)

                    For i1 = RowIndex To NL2
                        If i1 Mod 10 = 0 Then AppHelpers.ShowErrorInReport()

                        OutCol = 0
                        ReportWriter.AppendFormattedSegment(0, rowLabels(i1), 0, layout)

                        ' The fixed column always shows matrix column 1 of the current row, read
                        ' directly or through MapIndexToBlock depending on MatFormat.
                        If .FixedColumn <> 0 Then  ' Print the fixed column.
                            If .MatFormat <> 0 Then
                                CurrentCol = i1
                                CurrentRow = 1
                            Else
                                MapIndexToBlock(i1, 1, CurrentCol, CurrentRow)
                            End If
                            Cell = values(CurrentCol, CurrentRow)
                            ' A value equal to AppGlobals.MinDoubleLimit marks a missing cell and
                            ' is passed on as DBNull instead of a number.
                            If Cell = AppGlobals.MinDoubleLimit Then Cell = System.DBNull.Value

                            If .FixedColumnFormat <> "" Then
                                ReportWriter.AppendFormattedSegment(1, FormattingHelpers.FormatNumeric(Cell, .FixedColumnFormat), .Dbl, layout)
                            Else
                                ReportWriter.AppendFormattedSegment(1, Cell, .Dbl, layout)
                            End If
                        End If

                        ' Data column k is read from matrix column k + FixedColumn, so with a
                        ' fixed column the printed columns start at matrix column 2. OutCol
                        ' restarts at 1 on each row and picks the ColFormat entry.
                        For k = col1 To col2 ' Print columns.
                            OutCol = OutCol + 1
                            If .MatFormat <> 0 Then
                                CurrentCol = i1
                                CurrentRow = k + .FixedColumn
                            Else
                                MapIndexToBlock(i1, k + .FixedColumn, CurrentCol, CurrentRow)
                            End If
                            If k = col2 Then
                                li = 2
                            Else
                                li = 1
                            End If
                            Cell = values(CurrentCol, CurrentRow)
                            If Cell = AppGlobals.MinDoubleLimit Then Cell = System.DBNull.Value

                            ' cFlag 0 prints values as they are. cFlag 1 prints a negative value
                            ' as its magnitude followed by a suffix from StringTable5, so -2.5
                            ' prints as formatted 2.5 plus that suffix. Any other cFlag prints no
                            ' data cells.
                            Select Case cFlag
                                Case 0
                                    If .ColFormat(OutCol) <> "" Then
                                        ReportWriter.AppendFormattedSegment(li, FormattingHelpers.FormatNumeric(Cell, .ColFormat(OutCol)), .Dbl, layout)
                                    Else
                                        ReportWriter.AppendFormattedSegment(li, Cell, .Dbl, layout)
                                    End If

                                Case 1
                                    ' The test reads the raw array instead of Cell, since Cell may
                                    ' already have been replaced by DBNull.
                                    If values(CurrentCol, CurrentRow) = AppGlobals.MinDoubleLimit Or values(CurrentCol, CurrentRow) >= 0.0# Then
                                        If .ColFormat(OutCol) <> "" Then
                                            ReportWriter.AppendFormattedSegment(li, FormattingHelpers.FormatNumeric(Cell, .ColFormat(OutCol)), .Dbl, layout)
                                        Else
                                            ReportWriter.AppendFormattedSegment(li, Cell, .Dbl, layout)
                                        End If
                                    Else
                                        If .ColFormat(OutCol) <> "" Then
                                            ReportWriter.AppendFormattedSegment(li, FormattingHelpers.FormatNumeric(Abs(Cell), .ColFormat(OutCol)) & StringTable5.GetResourceId(78950), .Dbl, layout)
                                        Else
                                            ReportWriter.AppendFormattedSegment(li, Cell & StringTable5.GetResourceId(78950), .Dbl, layout)
                                        End If
                                    End If

                            End Select
                        Next k
                    Next i1
                    ' Up to four non-empty footers close each page, after its data rows.
                    If .Footer1 <> "" Then ReportWriter.AppendText(.Footer1, 0, layout)
                    If .Footer2 <> "" Then ReportWriter.AppendText(.Footer2, 0, layout)
                    If .Footer3 <> "" Then ReportWriter.AppendText(.Footer3, 0, layout)
                    If .Footer4 <> "" Then ReportWriter.AppendText(.Footer4, 0, layout)

                Next col1
            Next RowIndex
        End With

    End Sub

    ''' <summary>
    ''' Returns Int((m - n - lo) / s) - 1, floored at zero. Example: m = 100, n = 10, lo = 5, s = 20
    ''' gives Int(4.25) - 1 = 3, while m = 30 with the same others gives -1, returned as 0. s must
    ''' be nonzero, because the quotient passes through CInt.
    ''' </summary>
    Public Function CalcPageCount(ByRef m As Integer, ByRef n As Integer, ByRef s As Integer, ByRef lo As Integer) As Integer
        ' Calculates the number of distinct elements.
        ' If the number of elements is negative then set to zero.

        Dim count As Integer

        count = CInt(Int((m - n - lo) / s) - 1.0#)

        If count < 0 Then count = 0
        CalcPageCount = count
    End Function

    ''' <summary>
    ''' c is reallocated and summed up from zero. With ACol = 0, A is Nr by NC, B is NC by D and c
    ''' is Nr by D. Otherwise A is Nr by NC, B is Nr by D and c is NC by D; the transpose is read by
    ''' swapping A's indexes, never formed.
    ''' </summary>
    Public Sub MultiplyMatrices(ByRef ACol As Integer, ByRef Nr As Integer, ByRef NC As Integer, ByRef D As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef c(,) As Double)
        ' Resulting matrix is C = AB, or C = A(t)B when ACol <> 0.

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        If ACol = 0 Then
            ReDim c(Nr, D)

            For i = 1 To Nr
                For k = 1 To D
                    For j = 1 To NC
                        c(i, k) = c(i, k) + A(i, j) * B(j, k)
                    Next j
                Next k
            Next i

        Else
            ReDim c(NC, D)
            For i = 1 To NC
                For k = 1 To D
                    For j = 1 To Nr
                        c(i, k) = c(i, k) + A(j, i) * B(j, k)
                    Next j
                Next k
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Gives the same c and follows the same dimension rules as MultiplyMatrices, but sums each
    ''' entry in a local and stores it once, with the result column index outermost.
    ''' </summary>
    Public Sub MultiplyTransposed(ByRef ACol As Integer, ByRef Nr As Integer, ByRef NC As Integer, ByRef D As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef c(,) As Double)
        ' Resulting matrix is C = AB, or C = A(t)B when ACol <> 0.

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim s As Double

        If ACol = 0 Then
            ReDim c(Nr, D)

            For k = 1 To D
                For i = 1 To Nr
                    s = 0.0#
                    For j = 1 To NC
                        s = s + A(i, j) * B(j, k)
                    Next j
                    c(i, k) = s
                Next i
            Next k

        Else
            ReDim c(NC, D)
            For k = 1 To D
                For i = 1 To NC
                    s = 0.0#
                    For j = 1 To Nr
                        s = s + A(j, i) * B(j, k)
                    Next j
                    c(i, k) = s
                Next i
            Next k
        End If

    End Sub

    ''' <summary>
    ''' A is Nr by D and B is Nr by Nr. Each entry sums A(J2, i) * B(j, J2) * A(j, k), which equals
    ''' A(t) B A when B is symmetric. Only entries with k &gt;= i are computed, then copied to (k,
    ''' i). NC acts only as a sign flag: -1 negates the result and any other value leaves it as is.
    ''' </summary>
    Public Sub ComputeWeightedProduct(ByRef NC As Integer, ByRef Nr As Integer, ByRef D As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef c(,) As Double)
        ' Matrix transpose times matrix times matrix: C = A(t) B A.

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim J2 As Integer
        Dim s As Double
        Dim ai As Double

        ReDim c(D, D)
        For i = 1 To D
            For k = i To D
                s = 0.0#
                For J2 = 1 To Nr
                    ai = A(J2, i)
                    ' A zero A(J2, i) contributes nothing, so the whole inner sum over j is
                    ' skipped for it.
                    If ai <> 0.0# Then
                        For j = 1 To Nr
                            s = s + ai * A(j, k) * B(j, J2)
                        Next j
                    End If
                Next J2
                If NC = -1 Then
                    c(i, k) = -s
                Else
                    c(i, k) = s
                End If
                c(k, i) = c(i, k)
            Next k
        Next i
    End Sub

    ''' <summary>
    ''' Same computation as ComputeWeightedProduct, except that AppHelpers.ShowErrorInReport is
    ''' called once per result row when D exceeds 10.
    ''' </summary>
    Public Sub ComputeWeightedProductPanel(ByRef NC As Integer, ByRef Nr As Integer, ByRef D As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef c(,) As Double, ByRef vMainForm As PASS_2010.PanelFrm)
        ' Matrix transpose times matrix times matrix: C = A(t) B A.

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim J2 As Integer
        Dim s As Double
        Dim ai As Double

        ReDim c(D, D)
        For i = 1 To D
            If D > 10 Then AppHelpers.ShowErrorInReport()
            For k = i To D
                s = 0.0#
                For J2 = 1 To Nr
                    ai = A(J2, i)
                    If ai <> 0.0# Then
                        For j = 1 To Nr
                            s = s + ai * A(j, k) * B(j, J2)
                        Next j
                    End If
                Next J2
                If NC = -1 Then
                    c(i, k) = -s
                Else
                    c(i, k) = s
                End If
                c(k, i) = c(i, k)
            Next k
        Next i
    End Sub

    ''' <summary>
    ''' Entry (k, J2) is the double sum of A(k, i) * B(i, j) * A(J2, j) over i and j. It is computed
    ''' for every pair with no use of symmetry, so B need not be symmetric.
    ''' </summary>
    Public Sub TripleProduct(ByRef NC As Integer, ByRef Nr As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef C(,) As Double)
        ' Matrix times matrix times matrix transpose: C = A B A(t).
        ' Dimensions of A are NC by Nr, B is Nr by Nr, C is NC by NC.

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim J2 As Integer
        Dim s As Double
        Dim ak As Double

        ReDim C(NC, NC)

        For k = 1 To NC
            For J2 = 1 To NC
                s = 0.0#
                For i = 1 To Nr
                    ak = A(k, i)
                    For j = 1 To Nr
                        s = s + ak * A(J2, j) * B(i, j)
                    Next j
                Next i
                C(k, J2) = s
            Next J2
        Next k
    End Sub

    ''' <summary>
    ''' Gives the same result as TripleProduct, but skips the whole inner sum whenever A(k, i) is
    ''' zero, which saves work when A is sparse.
    ''' </summary>
    Public Sub TripleProductSkipZero(ByRef NC As Integer, ByRef Nr As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef c(,) As Double)
        ' Matrix times matrix times matrix transpose: C = A B A(t),
        ' skipping zero elements of A.

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim J1 As Integer
        Dim s As Double
        Dim ak As Double

        ReDim c(NC, NC)

        For k = 1 To NC
            For J1 = 1 To NC
                s = 0.0#
                For i = 1 To Nr
                    ak = A(k, i)
                    If ak <> 0.0# Then
                        For j = 1 To Nr
                            s = s + ak * A(J1, j) * B(i, j)
                        Next j
                    End If
                Next i
                c(k, J1) = s
            Next J1
        Next k

    End Sub

    ''' <summary>
    ''' Each entry builds up in the zeroed, reallocated D. (k, J1) and (J1, k) are computed
    ''' separately even though they are equal.
    ''' </summary>
    Public Sub MultiplyByTranspose(ByRef NC As Integer, ByRef Nr As Integer, ByRef A(,) As Double, ByRef D(,) As Double)
        ' Matrix times its transpose: D = A A(t).

        Dim i As Integer
        Dim k As Integer
        Dim J1 As Integer

        ReDim D(NC, NC)

        For k = 1 To NC
            For J1 = 1 To NC
                For i = 1 To Nr
                    D(k, J1) = D(k, J1) + A(k, i) * A(J1, i)
                Next i
            Next J1
        Next k

    End Sub

    ''' <summary>
    ''' A is Nr by NC. Only entries with J1 &gt;= k are summed, and each sum is stored in both
    ''' mirrored positions, which halves the work.
    ''' </summary>
    Public Sub MultiplyTransposeSymmetric(ByRef Nr As Integer, ByRef NC As Integer, ByRef A(,) As Double, ByRef D(,) As Double)
        ' Matrix transpose times matrix: D = A(t) A.

        Dim i As Integer
        Dim k As Integer
        Dim J1 As Integer
        Dim s As Double

        ReDim D(NC, NC)

        For k = 1 To NC
            For J1 = k To NC
                s = 0.0#
                For i = 1 To Nr
                    s = s + A(i, J1) * A(i, k)
                Next i
                D(J1, k) = s
                D(k, J1) = s
            Next J1
        Next k

    End Sub

    ''' <summary>
    ''' Each mode first gathers the positions of the nonzero entries of v into idx, then sums over
    ''' those only. Example: v = (0, 3, 0, 1) gives idx = (2, 4) and count = 2, so in mode 0
    ''' result(i) = A(i, 2) * 3 + A(i, 4) * 1. v has NC entries in mode 0 and Nr in modes 1 and 2;
    ''' mode 2 reads A as Nr by Nr. Any other mode leaves result untouched.
    ''' </summary>
    Public Sub MultiplySparseVector(ByRef mode As Integer, ByRef Nr As Integer, ByRef NC As Integer, ByRef A(,) As Double, ByRef v() As Double, ByRef result() As Double)
        ' Mode 0: result = A v; mode 1: result = A(t) v; mode 2: result(1) = v(t) A v.
        ' Only the nonzero elements of v are used.

        Dim s As Double
        Dim i As Integer
        Dim j As Integer
        Dim idx() As Integer
        Dim count As Integer
        Dim k As Integer
        Dim u As Integer

        Select Case mode
            Case 0
                ReDim result(Nr)
                ReDim idx(NC)
                count = 0
                For k = 1 To NC
                    If v(k) <> 0.0# Then
                        count = count + 1
                        idx(count) = k
                    End If
                Next k
                For i = 1 To Nr
                    s = 0.0#
                    For u = 1 To count
                        k = idx(u)
                        s = s + A(i, k) * v(k)
                    Next u
                    result(i) = s
                Next i

            Case 1
                ReDim result(NC)
                ReDim idx(Nr)
                count = 0
                For k = 1 To Nr
                    If v(k) <> 0.0# Then
                        count = count + 1
                        idx(count) = k
                    End If
                Next k
                For i = 1 To NC
                    s = 0.0#
                    For u = 1 To count
                        k = idx(u)
                        s = s + A(k, i) * v(k)
                    Next u
                    result(i) = s
                Next i

            Case 2
                ReDim result(1)
                ReDim idx(Nr)
                count = 0
                For k = 1 To Nr
                    If v(k) <> 0.0# Then
                        count = count + 1
                        idx(count) = k
                    End If
                Next k
                s = 0.0#
                For u = 1 To count
                    i = idx(u)
                    For k = 1 To count
                        j = idx(k)
                        s = s + v(i) * v(j) * A(i, j)
                    Next k
                Next u
                result(1) = s
        End Select
    End Sub

    ''' <summary>
    ''' Gathers the nonzero positions of v once, so the double loop runs count squared times instead
    ''' of n squared. Every ordered pair (i, j) is summed, so A need not be symmetric. n &lt; 1
    ''' gives 0.
    ''' </summary>
    Public Sub QuadraticFormSparse(ByRef n As Integer, ByRef v() As Double, ByRef A(,) As Double, ByRef result As Double)
        ' result = v(t) A v, using only the nonzero elements of v.

        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim u As Integer

        result = 0.0#
        If n < 1 Then
            result = 0.0#
            Exit Sub
        End If

        Dim idx(n) As Integer
        Dim count As Integer = 0
        For i = 1 To n
            If v(i) <> 0.0# Then
                count = count + 1
                idx(count) = i
            End If
        Next i
        For k = 1 To count
            i = idx(k)
            For u = 1 To count
                j = idx(u)
                result = result + v(i) * v(j) * A(i, j)
            Next u
        Next k
    End Sub

    ''' <summary>
    ''' Sums a(i) * b(i) for i from 1 to n; n &lt; 1 leaves the result at 0.
    ''' </summary>
    Public Sub DotProduct(ByRef n As Integer, ByRef a() As Double, ByRef b() As Double, ByRef result As Double)
        Dim i As Integer

        result = 0.0#
        For i = 1 To n
            result = result + a(i) * b(i)
        Next i
    End Sub

    ''' <summary>
    ''' A is copied into work first, so the caller's matrix is left intact. GaussJordanInvert then
    ''' inverts work in place with AppGlobals.MinValue as the pivot tolerance. Any pivot at or below
    ''' that tolerance, negative ones included, has its row and column cleared, so the matching
    ''' elements of v drop out of the sum.
    ''' </summary>
    Public Sub QuadraticForm(ByRef n As Integer, ByRef v() As Double, ByRef A(,) As Double, ByRef result As Double)
        ' result = v(t) A(inverse) v.

        Dim det As Double
        Dim i As Integer
        Dim j As Integer

        result = 0.0#
        If n < 1 Then
            result = 0.0#
            Exit Sub
        End If

        Dim work(n, n) As Double
        For i = 1 To n
            For j = 1 To n
                work(i, j) = A(i, j)
            Next j
        Next i
        GaussJordanInvert(work, n, det, AppGlobals.MinValue)
        For i = 1 To n
            For j = 1 To n
                result = result + v(i) * v(j) * work(i, j)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' B's row i and A's row k map to C row (i - 1) * rowsA + k, and B's column j and A's column m
    ''' map to C column (j - 1) * colsA + m. So block (i, j) of C is B(i, j) times A. Example: rowsA
    ''' = 2, i = 2, k = 1 lands on row 3. rowsC and colsC are outputs.
    ''' </summary>
    Public Sub KroneckerProduct(ByRef rowsA As Integer, ByRef colsA As Integer, ByRef A(,) As Double, ByRef rowsB As Integer, ByRef colsB As Integer, ByRef B(,) As Double, ByRef rowsC As Integer, ByRef colsC As Integer, ByRef C(,) As Double)
        Dim col As Integer
        Dim row As Integer = 0
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim m As Integer

        rowsC = rowsA * rowsB
        colsC = colsA * colsB
        ReDim C(rowsC, colsC)

        For i = 1 To rowsB
            For k = 1 To rowsA
                row = row + 1
                col = 0
                For j = 1 To colsB
                    For m = 1 To colsA
                        col = col + 1
                        C(row, col) = A(k, m) * B(i, j)
                    Next m
                Next j
            Next k
        Next i
    End Sub

    ''' <summary>
    ''' A zero B(i, j) leaves its colsA-wide stretch at the zero set by ReDim. col still advances by
    ''' colsA, so later blocks land in the same columns as in KroneckerProduct.
    ''' </summary>
    Public Sub KroneckerProductSparse(ByRef rowsA As Integer, ByRef colsA As Integer, ByRef A(,) As Double, ByRef rowsB As Integer, ByRef colsB As Integer, ByRef B(,) As Double, ByRef rowsC As Integer, ByRef colsC As Integer, ByRef C(,) As Double)
        ' Same as KroneckerProduct, but skips the zero elements of B.

        Dim bij As Double
        Dim col As Integer
        Dim row As Integer = 0
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim m As Integer

        rowsC = rowsA * rowsB
        colsC = colsA * colsB
        ReDim C(rowsC, colsC)

        For i = 1 To rowsB
            For k = 1 To rowsA
                row = row + 1
                col = 0
                For j = 1 To colsB
                    bij = B(i, j)
                    If bij <> 0.0# Then
                        For m = 1 To colsA
                            col = col + 1
                            C(row, col) = A(k, m) * bij
                        Next m
                    Else
                        col = col + colsA
                    End If
                Next j
            Next k
        Next i
    End Sub

#Region "Matrix Invert"
    ''' <summary>
    ''' Pivots are taken down the diagonal in order with no row exchanges. The comparison is signed,
    ''' so a negative pivot counts as too small. det is the product of the accepted pivots and is
    ''' set to 0 whenever a pivot is rejected. Example: the 1 by 1 matrix (4) becomes (0.25) with
    ''' det = 4.
    ''' </summary>
    Public Sub GaussJordanInvert(ByRef A(,) As Double, ByRef n As Integer, ByRef det As Double, ByRef tolerance As Double)
        ' In-place inversion by sweeping the pivots.  Pivots not above the
        ' tolerance are cleared together with their row and column.

        Dim pivot As Double
        Dim factor As Double
        Dim r As Integer
        Dim c As Integer
        Dim k As Integer
        Dim m As Integer
        Dim z As Integer

        det = 1.0#
        For r = 1 To n
            If r Mod 20 = 0 Then AppHelpers.ShowErrorInReport()
            pivot = A(r, r)
            If pivot > tolerance Then
                det = det * pivot
                ' Setting A(r, r) to 1 before the row division leaves 1 / pivot there. Likewise,
                ' clearing A(k, r) before the row update leaves -factor / pivot in column r. This
                ' is how the inverse overwrites A without a second array.
                A(r, r) = 1.0#
                For c = 1 To n
                    A(r, c) = A(r, c) / pivot
                Next c
                For k = 1 To n
                    If k <> r Then
                        factor = A(k, r)
                        A(k, r) = 0.0#
                        For m = 1 To n
                            A(k, m) = A(k, m) - A(r, m) * factor
                        Next m
                    End If
                Next k
            Else
                ' A rejected pivot zeroes row and column r, so that variable takes no part in
                ' later sweeps or in the result.
                det = 0.0#
                For z = 1 To n
                    A(r, z) = 0.0#
                    A(z, r) = 0.0#
                Next z
            End If
        Next r
    End Sub

    ''' <summary>
    ''' A is left unchanged: all work happens on the copy B made by CopyWithThreshold with Nr = 0,
    ''' which clears no small values. The threshold is relative to A's original diagonal: tolerance
    ''' itself when A(r, r) &lt; tolerance, otherwise tolerance * A(r, r). For example, 1E-12 and
    ''' A(r, r) = 1000 give 1E-9. The pivot is compared by magnitude, so negative pivots are
    ''' accepted.
    ''' </summary>
    Public Sub InvertWithRankCheck(ByRef mode As Integer, ByRef A(,) As Double, ByRef B(,) As Double, ByRef n As Integer, ByRef det As Double, ByRef deficient As Integer, ByRef tolerance As Double)
        ' Inverts A into B.  Mode 0 sweeps the full matrix; otherwise only the
        ' diagonal is inverted.  deficient counts the pivots that were too small.

        Dim limit As Double
        Dim pivot As Double
        Dim factor As Double
        Dim r As Integer
        Dim c As Integer
        Dim k As Integer
        Dim m As Integer
        Dim z As Integer
        Dim i As Integer

        ReDim B(n, n)
        CopyWithThreshold(1, n, 1, n, A, B, 0)
        deficient = 0
        det = 1.0#

        If mode = 0 Then
            For r = 1 To n
                If r Mod 100 = 0 Then AppHelpers.ShowErrorInReport()
                pivot = B(r, r)
                If A(r, r) < tolerance Then
                    limit = tolerance
                Else
                    limit = tolerance * A(r, r)
                End If
                If Abs(pivot) > limit Then
                    det = det * pivot
                    B(r, r) = 1.0#
                    For c = 1 To n
                        B(r, c) = B(r, c) / pivot
                    Next c
                    For k = 1 To n
                        If k <> r Then
                            factor = B(k, r)
                            ' Rows whose entry in the pivot column is already zero need no update
                            ' and are skipped.
                            If factor <> 0.0# Then
                                B(k, r) = 0.0#
                                For m = 1 To n
                                    B(k, m) = B(k, m) - B(r, m) * factor
                                Next m
                            End If
                        End If
                    Next k
                Else
                    ' A rejected pivot adds one to deficient, leaves det as it is, and zeroes row
                    ' and column r of B.
                    deficient = deficient + 1
                    For z = 1 To n
                        B(r, z) = 0.0#
                        B(z, r) = 0.0#
                    Next z
                End If
            Next r
        Else
            ' Diagonal mode replaces each accepted B(i, i) with its reciprocal. Off-diagonal
            ' entries and rejected diagonal entries keep the values copied from A.
            For i = 1 To n
                pivot = B(i, i)
                If A(i, i) < tolerance Then
                    limit = tolerance
                Else
                    limit = tolerance * A(i, i)
                End If
                If Abs(pivot) > limit Then
                    det = det * pivot
                    B(i, i) = 1.0# / B(i, i)
                Else
                    deficient = deficient + 1
                End If
            Next i
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Sums the first n diagonal entries and returns the total boxed as Object; n &lt; 1 returns 0.
    ''' </summary>
    Public Function TraceOfSubmatrix(ByRef n As Integer, ByRef A(,) As Double) As Object
        Dim trace As Double
        Dim i As Integer

        If n < 1 Then
            trace = 0.0#
        Else
            trace = A(1, 1)
            For i = 2 To n
                trace = trace + A(i, i)
            Next i
        End If
        Return trace
    End Function

    ''' <summary>
    ''' Builds the full n by n product with MultiplyTransposed before taking its trace, at a cost of
    ''' order n cubed. TraceOfMatrixProduct reaches the same value in order n squared.
    ''' </summary>
    Public Function ComputeTraceOfProduct(ByRef n As Integer, ByRef A(,) As Double, ByRef B(,) As Double) As Object
        Dim product(0, 0) As Double

        MultiplyTransposed(0, n, n, n, A, B, product)
        ComputeTraceOfProduct = TraceOfSubmatrix(n, product)
    End Function

    ''' <summary>
    ''' Uses trace(AB) = sum over i and j of A(i, j) * B(j, i), so no product matrix is formed.
    ''' </summary>
    Public Function TraceOfMatrixProduct(ByRef n As Integer, ByRef A(,) As Double, ByRef B(,) As Double) As Double
        Dim s As Double = 0.0#
        Dim i As Integer
        Dim j As Integer

        For i = 1 To n
            For j = 1 To n
                s = s + A(i, j) * B(j, i)
            Next j
        Next i
        Return s
    End Function

    ''' <summary>
    ''' T is reallocated as NC by Nr.
    ''' </summary>
    Public Sub TransposeMatrix(ByRef Nr As Integer, ByRef NC As Integer, ByRef A(,) As Double, ByRef T(,) As Double)
        Dim i As Integer
        Dim j As Integer

        ReDim T(NC, Nr)
        For i = 1 To Nr
            For j = 1 To NC
                T(j, i) = A(i, j)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Each row r is copied out, sorted by SortRoutines.SortDoubles over its first counts(r)
    ''' entries, and written back. Entries past counts(r) are untouched, and a count of 0 leaves the
    ''' row as it is.
    ''' </summary>
    Public Sub ReorderByIndex(ByRef n As Integer, ByRef counts() As Integer, ByRef A(,) As Double)
        ' Sorts the first counts(i) elements of each row i of A.

        Dim maxCount As Integer = counts(1)
        Dim cnt As Integer
        Dim rowValues() As Double
        Dim i As Integer
        Dim r As Integer
        Dim j As Integer
        Dim k As Integer

        For i = 2 To n
            If maxCount < counts(i) Then maxCount = counts(i)
        Next i
        For r = 1 To n
            cnt = counts(r)
            ReDim rowValues(cnt)
            For j = 1 To cnt
                rowValues(j) = A(r, j)
            Next j
            SortRoutines.SortDoubles(cnt, rowValues)
            For k = 1 To cnt
                A(r, k) = rowValues(k)
            Next k
        Next r
    End Sub

    ''' <summary>
    ''' B is updated in place and must already be at least Nr by NC. Scales of 1 and -1 take loops
    ''' without the multiplication and give the same sums.
    ''' </summary>
    Public Sub AddScaledMatrix(ByRef Nr As Integer, ByRef NC As Integer, ByRef scale As Double, ByRef A(,) As Double, ByRef B(,) As Double)
        ' B = B + scale * A.

        Dim i As Integer
        Dim j As Integer

        If scale = 1.0# Then
            For i = 1 To Nr
                For j = 1 To NC
                    B(i, j) = B(i, j) + A(i, j)
                Next j
            Next i
        ElseIf scale = -1.0# Then
            For i = 1 To Nr
                For j = 1 To NC
                    B(i, j) = B(i, j) - A(i, j)
                Next j
            Next i
        Else
            For i = 1 To Nr
                For j = 1 To NC
                    B(i, j) = B(i, j) + scale * A(i, j)
                Next j
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Rank is n minus the number of pivots InvertWithRankCheck rejects at the fixed tolerance
    ''' AppGlobals.Epsilon12. A 3 by 3 matrix with one rejected pivot gives 2. Unless mode is 0 and
    ''' A is square, A is first replaced by the n by n product A A(t), which has the same rank as A.
    ''' </summary>
    Public Function ComputeRank(ByRef mode As Integer, ByRef n As Integer, ByRef m As Integer, ByRef A(,) As Double) As Integer
        Dim det As Double
        Dim rank As Integer
        Dim tolerance As Double
        Dim product(0, 0) As Double
        Dim inverse(0, 0) As Double

        tolerance = AppGlobals.Epsilon12
        If mode = 0 And n = m Then
            InvertWithRankCheck(0, A, inverse, n, det, rank, tolerance)
            rank = n - rank
        Else
            MultiplyByTranspose(n, m, A, product)
            InvertWithRankCheck(0, product, inverse, n, det, rank, tolerance)
            rank = n - rank
        End If
        Return rank
    End Function

#Region "Eigen Decomposition"

    ''' <summary>
    ''' Mode 0 reads A as packed symmetric blocks through MapIndexToBlock and writes into
    ''' eigenVectors as given, so the caller must size eigenVectors and eigenValues to at least n.
    ''' Any other mode reallocates both and copies A as a full square matrix. The work copy in
    ''' eigenVectors goes through ReduceToTridiagonal, then ComputeTridiagonalEigen, leaving the
    ''' eigenvectors as its columns.
    ''' </summary>
    Public Sub ComputeEigenDecomposition(ByRef n As Integer, ByRef mode As Integer, ByRef A(,) As Double, ByRef eigenValues() As Double, ByRef eigenVectors(,) As Double)
        ' Eigenvalues and eigenvectors of a symmetric matrix, sorted in
        ' descending order of the eigenvalues.

        Dim q As Integer
        Dim p As Integer
        Dim offDiag(n) As Double
        Dim best As Integer
        ' Caps the QL iterations per eigenvalue. If the cap is reached, ComputeTridiagonalEigen
        ' returns early, and the sort below still runs on whatever values it left.
        Dim maxIter As Integer = 200
        Dim bestValue As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        AppHelpers.ShowErrorInReport()
        If mode = 0 Then
            For i = 1 To n
                offDiag(i) = 0.0#
                For j = 1 To n
                    MapIndexToBlock(i, j, p, q)
                    eigenVectors(i, j) = A(p, q)
                Next j
            Next i
        Else
            ReDim eigenVectors(n, n)
            ReDim eigenValues(n)
            For i = 1 To n
                offDiag(i) = 0.0#
                For j = 1 To n
                    eigenVectors(i, j) = A(i, j)
                Next j
            Next i
        End If

        ReduceToTridiagonal(n, eigenValues, eigenVectors, offDiag)
        ComputeTridiagonalEigen(n, maxIter, eigenValues, eigenVectors, offDiag)
        AppHelpers.ShowErrorInReport()

        ' Selection sort into descending order. Each swap of two eigenvalues also swaps the
        ' matching eigenvector columns, so the pairs stay aligned. Because the test is >=, the
        ' last of equal values is chosen: (2, 5, 5) first swaps positions 1 and 3 to give (5, 5,
        ' 2).
        For i = 1 To n - 1
            If i Mod 4 = 0 Then AppHelpers.ShowErrorInReport()
            best = i
            bestValue = eigenValues(i)
            For j = i + 1 To n
                If eigenValues(j) >= bestValue Then
                    best = j
                    bestValue = eigenValues(j)
                End If
            Next j
            If best <> i Then
                eigenValues(best) = eigenValues(i)
                eigenValues(i) = bestValue
                For k = 1 To n
                    SpecialFunctions.SwapDoubleValues(eigenVectors(k, i), eigenVectors(k, best))
                Next k
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Expects diag to hold the diagonal and offDiag(i) the subdiagonal entry between rows i - 1
    ''' and i, as ReduceToTridiagonal leaves them. Every rotation is also applied to the columns of
    ''' z, turning the transform it holds into eigenvectors. On return diag holds the eigenvalues,
    ''' unsorted.
    ''' </summary>
    Public Sub ComputeTridiagonalEigen(ByRef n As Integer, ByRef maxIter As Integer, ByRef diag() As Double, ByRef z(,) As Double, ByRef offDiag() As Double)
        ' QL iteration with implicit shifts on a tridiagonal matrix.

        Dim b As Double
        Dim cosVal As Double
        Dim dd As Double
        Dim f As Double
        Dim g As Double
        Dim sgn As Double
        Dim sinVal As Double
        Dim p As Double
        Dim r As Double
        Dim i As Integer
        Dim ip As Integer
        Dim iter As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim again As Boolean
        Dim notFound As Boolean

        If n > 1 Then
            ' Shifts the subdiagonal down by one, so offDiag(m) couples diag(m) and diag(m + 1) in
            ' the loops below.
            For i = 2 To n
                offDiag(i - 1) = offDiag(i)
            Next i
            offDiag(n) = 0.0#
            For l = 1 To n
                If l Mod 4 = 0 Then AppHelpers.ShowErrorInReport()
                iter = 0
                Do
                    notFound = True
                    ' Finds the first m at or after l whose coupling is negligible, meaning adding
                    ' it to dd leaves dd unchanged in floating point. If there is none, m becomes
                    ' n. m = l means diag(l) has converged.
                    For m = l To n - 1
                        dd = Abs(diag(m)) + Abs(diag(m + 1))
                        If Abs(offDiag(m)) + dd = dd Then
                            notFound = False
                            Exit For
                        End If
                    Next m
                    If notFound Then m = n
                    If m <> l Then
                        ' Reaching maxIter leaves the routine at once, so the remaining
                        ' eigenvalues stay unconverged.
                        If iter = maxIter Then Exit Sub
                        iter = iter + 1
                        ' The shift comes from the leading 2 by 2 block. offDiag(l) is nonzero
                        ' here, because a zero would have stopped the search at m = l. sgn follows
                        ' g's sign, with 0 taken as +1, so g + Abs(r) * sgn adds magnitudes
                        ' instead of cancelling.
                        g = (diag(l + 1) - diag(l)) / (2.0# * offDiag(l))
                        r = Sqrt(g * g + 1.0#)
                        sgn = Sign(g)
                        If sgn = 0.0# Then sgn = 1.0#
                        g = diag(m) - diag(l) + offDiag(l) / (g + Abs(r) * sgn)
                        sinVal = 1.0#
                        cosVal = 1.0#
                        p = 0.0#
                        For i = m - 1 To l Step -1
                            ip = i + 1
                            f = sinVal * offDiag(i)
                            b = cosVal * offDiag(i)
                            ' Each plane rotation divides by whichever of f and g is larger in
                            ' magnitude. This keeps the ratio at most 1 before the square root, so
                            ' it cannot overflow.
                            If Abs(f) >= Abs(g) Then
                                cosVal = g / f
                                r = Sqrt(cosVal * cosVal + 1.0#)
                                offDiag(ip) = f * r
                                sinVal = 1.0# / r
                                cosVal = cosVal * sinVal
                            Else
                                sinVal = f / g
                                r = Sqrt(sinVal * sinVal + 1.0#)
                                offDiag(ip) = g * r
                                cosVal = 1.0# / r
                                sinVal = sinVal * cosVal
                            End If
                            g = diag(ip) - p
                            r = (diag(i) - g) * sinVal + 2.0# * cosVal * b
                            p = sinVal * r
                            diag(ip) = g + p
                            g = cosVal * r - b
                            ' Applies the same rotation to columns i and ip of z to build up the
                            ' eigenvectors.
                            For k = 1 To n
                                f = z(k, ip)
                                z(k, ip) = sinVal * z(k, i) + cosVal * f
                                z(k, i) = cosVal * z(k, i) - sinVal * f
                            Next k
                        Next i
                        ' Completes the sweep: p carries the shift correction into diag(l), and
                        ' offDiag(m) is cleared before convergence at l is tested again.
                        diag(l) = diag(l) - p
                        offDiag(l) = g
                        offDiag(m) = 0.0#
                        again = True
                    Else
                        again = False
                    End If
                Loop While again
            Next l
        End If
    End Sub

    ''' <summary>
    ''' Works through rows n down to 2 and reads only the lower triangle of the input. On return
    ''' diag holds the diagonal, offDiag(i) the subdiagonal entry between rows i - 1 and i with
    ''' offDiag(1) = 0, and a holds the orthogonal transform of the reduction.
    ''' </summary>
    Public Sub ReduceToTridiagonal(ByRef n As Integer, ByRef diag() As Double, ByRef a(,) As Double, ByRef offDiag() As Double)
        ' Householder reduction of a symmetric matrix to tridiagonal form.
        ' The transformation matrix is accumulated in a.

        Dim g As Double
        Dim f As Double
        Dim sgn As Double
        Dim h As Double
        Dim hh As Double
        Dim scale As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        If n > 1 Then
            For i = n To 2 Step -1
                If i Mod 4 = 0 Then AppHelpers.ShowErrorInReport()
                l = i - 1
                h = 0.0#
                scale = 0.0#
                ' For l = 1 the single subdiagonal entry needs no reflection and is taken as it
                ' is.
                If l > 1 Then
                    ' The row is scaled by the sum of the magnitudes left of the diagonal to guard
                    ' the sum of squares against overflow and underflow. A row whose scale is
                    ' below AppGlobals.MinValue gets no reflection, and h stays 0.
                    For k = 1 To l
                        scale = scale + Abs(a(i, k))
                    Next k
                    If Abs(scale) < AppGlobals.MinValue Then
                        offDiag(i) = a(i, l)
                    Else
                        For k = 1 To l
                            a(i, k) = a(i, k) / scale
                            h = h + a(i, k) * a(i, k)
                        Next k
                        f = a(i, l)
                        ' g takes the sign opposite to f, so f - g, stored in a(i, l) as the last
                        ' entry of the Householder vector u, adds magnitudes without losing
                        ' precision. h then becomes u(t) u / 2.
                        sgn = Sign(f)
                        If sgn = 0.0# Then sgn = 1.0#
                        g = -Sqrt(h) * sgn
                        offDiag(i) = scale * g
                        h = h - f * g
                        a(i, l) = f - g
                        f = 0.0#
                        If h <> 0.0# Then
                            For j = 1 To l
                                ' Column i above the diagonal stores u / h for the accumulation
                                ' pass. Meanwhile offDiag(j) holds p = A u / h, and f collects
                                ' u(t) p.
                                a(j, i) = a(i, j) / h
                                g = 0.0#
                                For k = 1 To j
                                    g = g + a(j, k) * a(i, k)
                                Next k
                                If l > j Then
                                    For k = j + 1 To l
                                        g = g + a(k, j) * a(i, k)
                                    Next k
                                End If
                                offDiag(j) = g / h
                                f = f + offDiag(j) * a(i, j)
                            Next j
                            ' hh = u(t) p / 2h. q = p - hh u replaces p in offDiag, and A becomes
                            ' A - q u(t) - u q(t), updated on the lower triangle only.
                            hh = f / (h + h)
                            For j = 1 To l
                                f = a(i, j)
                                g = offDiag(j) - hh * f
                                offDiag(j) = g
                                For k = 1 To j
                                    a(j, k) = a(j, k) - f * offDiag(k) - g * a(i, k)
                                Next k
                            Next j
                        End If
                    End If
                Else
                    offDiag(i) = a(i, l)
                End If
                ' diag(i) keeps h, which the accumulation pass uses only as a flag: zero means no
                ' reflection was applied at row i.
                diag(i) = h
            Next i
        End If

        ' Row 1 has no reflection and no subdiagonal, so both entries are cleared before
        ' accumulation.
        diag(1) = 0.0#
        offDiag(1) = 0.0#
        ' For each row with a reflection, applies it to the transform built so far in the leading
        ' (i - 1) by (i - 1) block. Then the final diagonal entry moves into diag(i), and row and
        ' column i become identity.
        For i = 1 To n
            l = i - 1
            If diag(i) <> 0.0# Then
                For j = 1 To l
                    g = 0.0#
                    For k = 1 To l
                        g = g + a(i, k) * a(k, j)
                    Next k
                    For k = 1 To l
                        a(k, j) = a(k, j) - g * a(k, i)
                    Next k
                Next j
            End If
            diag(i) = a(i, i)
            a(i, i) = 1.0#
            If l >= 1 Then
                For j = 1 To l
                    a(i, j) = 0.0#
                    a(j, i) = 0.0#
                Next j
            End If
        Next i
        AppHelpers.ShowErrorInReport()
    End Sub
#End Region

#End Region
End Module
End Namespace
