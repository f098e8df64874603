' Parses a model formula into its terms and factors, then picks from a set of candidate points the
' rows whose model rows give the largest information-matrix determinant it can find. ParseLine
' handles the text. It normalises the formula, expands factor chains through ParseFormulaTerms and
' BuildColumnLabels, multiplies out products through ReadNextToken and JoinSplitParts, and records
' factors, terms, level grids and the column count in a ReportUtilities.ReportLayout.
' UpdatePanelResults needs the layout fields that ParseLine fills: it builds candidates, turns
' them into model rows with BuildCoefficientMatrix, and in each trial seeds a selection with
' SampleAndUpdate and improves it with OptimizeSelection. All matrix routines share one layout, a
' p by p matrix stored flat with element (r, c) at (r - 1) * p + c, which AccumulateOuterProduct
' rebuilds and InvertSymmetricBand inverts, while MultiplyMatrixVector and EliminateColumn keep
' each candidate's variance in step with the inverse.
Namespace Charting
Module ModelSolver

     ''' <summary>
     ''' Enumerates every combination of levels in mixed radix. With Cg2 = 0 it sizes Nda to Ck rows
     ''' by Nt columns, where Nt is the product of Nd(1..Ck), and fills column j with the j-th
     ''' combination. With any other Cg2 it only advances the counter N by one step, the last digit
     ''' moving fastest and carrying leftwards. For Nd = (2, 3) the columns are (1,1), (1,2), (1,3),
     ''' (2,1), (2,2), (2,3).
     ''' </summary>
     Public Sub BuildPartitionTable(ByRef Cg2 As Integer, ByRef Ck As Integer, ByRef N() As Integer, ByRef Nd() As Integer, ByRef Nda(,) As Integer, ByRef Nt As Integer)

          Dim i As Integer
          Dim j As Integer
          Dim g As Integer

          If Cg2 = 0 Then

               ' Nt starts from Nd(Ck) and the loop multiplies in the other digits' ranges, so it
               ' ends as the total number of combinations; the digits before Ck are preset to 1.
               Nt = Nd(Ck)
               For i = 1 To (Ck - 1)
                    Nt = Nt * Nd(i)
                    N(i) = 1
               Next i
               ReDim Nda(Ck, Nt)

               i = Ck
               ' N(Ck) is not preset, so it must start at 0, as a freshly ReDim'd array does. The
               ' first increment then yields 1 and the first column is all ones; a higher start
               ' would shift the table and skip combinations.
               For j = 1 To Nt
                    ' Each column is the counter after one more step, so Nt steps visit each
                    ' combination once before the counter would wrap.
                    Call BuildPartitionTable(1, i, N, Nd, Nda, Nt)
                    For g = 1 To Ck
                         Nda(g, j) = N(g)
                    Next
               Next j
          Else
               N(Ck) = N(Ck) + 1 'Increment radix numbers
               ' An overflowing digit resets to 1 and carries into digit Ck - 1 by recursion; the
               ' first digit has nothing to carry into and simply wraps to 1.
               If N(Ck) > Nd(Ck) Then

                    N(Ck) = 1
                    If Ck >= 2 Then
                         Call BuildPartitionTable(1, Ck - 1, N, Nd, Nda, Nt)
                    End If
               End If

          End If

     End Sub

     ''' <summary>
     ''' Draws a whole number no greater than X. The sum 1 + X times the value from
     ''' MersenneRandom.NextSingleUnit is rounded to the nearest integer when stored in the Integer
     ''' Scaler, and draws that land above X are redrawn. With X = 4, a draw of 0.5 gives 3.0 and
     ''' returns 3, while 0.9 gives 4.6, rounds to 5 and is drawn again. X must be at least 1; with
     ''' X = 0 every value is 1 and the loop does not end.
     ''' </summary>
     Public Function DrawRandomCount(ByRef X As Integer) As Integer

          Dim Scaler As Integer
          Do
               Scaler = 1 + X * MersenneRandom.NextSingleUnit()
          Loop While Scaler > X
          DrawRandomCount = Scaler

     End Function

     ''' <summary>
     ''' Turns the formula in Function_Name into a sorted, duplicate-free list of model terms and
     ''' fills Func_Stat. Sections holds one entry per distinct factor with its level values; Groups
     ''' holds one entry per term with the indices of its factors; CellValues holds the full grid of
     ''' level combinations; ShadeMode holds the number of model-matrix columns. Func_Stat.Title
     ''' doubles as the error message, and any non-empty value means parsing stopped there.
     ''' Function_Name_2 names the factors to treat as categorical and gives their level counts.
     ''' </summary>
     Public Sub ParseLine(ByRef Function_Name As String, ByRef Function_Name_2 As String, ByRef Function_Mod As String, ByRef Func_Stat As ReportUtilities.ReportLayout)

          Dim LimX As Integer
          Dim Found As Integer
          Dim Factor_Parts() As String
          Dim Run_Length As Integer
          Dim Term_Product As Double
          Dim j, k, Count As Integer
          Dim Counters(), Levels() As Integer
          Dim Max_Order, Num_Parts, Num_Factors As Integer
          Dim F0 As String
          Dim Total As Double
          Dim Terms(), Parts() As String

          ' Title is cleared first because every later step signals failure by setting it, and the
          ' checks below test its length.
          Func_Stat.Title = ""
          Function_Mod = Function_Name
          ' These replacements map alternative tokens from the string table onto the few markers
          ' the parser uses later: resource 312105 separates terms, 78950 joins factors inside a
          ' term, and 78962 links a chain of factors to be expanded. The Do loops and
          ' ReplaceUntilStable repeat until no match is left, which also catches matches that a
          ' replacement creates.
          Do While InStr(Function_Mod, StringTable5.GetResourceId(317395)) <> 0
               Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(317395), StringTable5.GetResourceId(80413))
          Loop
          Function_Mod = FormattingHelpers.ReplaceUntilStable(Function_Mod, StringTable5.GetResourceId(1058697), StringTable5.GetResourceId(1058702))
          Function_Mod = FormattingHelpers.ReplaceUntilStable(Function_Mod, StringTable5.GetResourceId(1058705), StringTable5.GetResourceId(1058702))
          Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(80413), StringTable5.GetResourceId(312105))
          Do While InStr(Function_Mod, StringTable5.GetResourceId(1058710)) <> 0
               Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(1058710), StringTable5.GetResourceId(312105))
          Loop
          Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(1058715), StringTable5.GetResourceId(78962))
          Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(1058720), StringTable5.GetResourceId(78962))
          Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(1058725), StringTable5.GetResourceId(78950))
          Function_Mod = FormattingHelpers.ReplaceAll(Function_Mod, StringTable5.GetResourceId(1058730), StringTable5.GetResourceId(78950))

          ' Expands every marker chain into its terms, with at most FooterRows factors per term;
          ' on a malformed chain LimX comes back as -1 and Title holds the message.
          Function_Mod = ParseFormulaTerms(Function_Mod, Func_Stat.FooterRows, LimX, Func_Stat.Title)

          If Len(Func_Stat.Title) > 0 Then
               Exit Sub
          End If
          Function_Mod = ReplaceSubstringPairs(Function_Mod)
          If LimX < 0 Then
               Exit Sub
          End If
          ' NormalizeExpression rewrites bracketed regions, and ReplaceSubstringPairs runs again
          ' afterwards because the rewrite can expose new pairs.
          Function_Mod = NormalizeExpression(Function_Mod)
          Function_Mod = ReplaceSubstringPairs(Function_Mod)

          ' On each pass ReadNextToken multiplies out the last product it finds, and LimX comes
          ' back as that operator's position, or 0 when none is left. The loop ends when nothing
          ' remains to expand, or when a pass leaves the text unchanged and LimX is forced to 0,
          ' which stops a product that cannot be expanded from looping forever.
          Do

               AppHelpers.ShowErrorInReport()

               F0 = ReadNextToken(Function_Mod, Func_Stat.FooterRows, LimX, Func_Stat.Title)
               If Len(Func_Stat.Title) > 0 Then
                    Exit Sub
               End If

               ' Each intermediate result is cleaned the same way as the input before the next
               ' pass.
               F0 = ReplaceSubstringPairs(F0)
               F0 = NormalizeExpression(F0)
               F0 = ReplaceSubstringPairs(F0)

               If F0 = Function_Mod Then

                    LimX = 0

               End If

               Function_Mod = F0

          Loop While LimX > 0

          ' Trailing term separators left by the expansions are stripped so the split below yields
          ' no empty last term; an empty string ends the loop at once.
          Do
               If Right(Function_Mod, 1) = StringTable5.GetResourceId(312105) Then
                    Function_Mod = Left(Function_Mod, Len(Function_Mod) - 1)
               End If
          Loop While Right(Function_Mod, 1) = StringTable5.GetResourceId(312105)

          ReDim Parts(1)
          ' Alignment briefly holds the raw term count; it is reduced twice below, to the terms
          ' kept and then to the distinct ones.
          Func_Stat.Alignment = TextUtilities.SplitByAnyChar(Function_Mod, StringTable5.GetResourceId(312105), Parts)
          Max_Order = 1
          Count = 0
          ' Each term's factors are sorted and rejoined, so the same product written in another
          ' order becomes one identical string that later deduplication can catch. Terms with more
          ' factors than FooterRows are dropped and the survivors are packed to the front of
          ' Parts. Max_Order records the largest factor count kept.
          For j = 1 To Func_Stat.Alignment
               ReDim Terms(1)
               Func_Stat.ItemCount = TextUtilities.SplitByAnyChar(Parts(j), StringTable5.GetResourceId(78950), Terms)
               If Func_Stat.ItemCount <= Func_Stat.FooterRows Then
                    Count = Count + 1
                    If Func_Stat.ItemCount > Max_Order Then
                         Max_Order = Func_Stat.ItemCount
                    End If
                    SortRoutines.SortStringsOrdinal(Func_Stat.ItemCount, Terms)
                    Parts(Count) = Terms(1)
                    For k = 2 To Func_Stat.ItemCount
                         Parts(Count) = Parts(Count) & StringTable5.GetResourceId(78950) & Terms(k)
                    Next k
               End If
          Next j
          Func_Stat.Alignment = Count
          SortRoutines.SortStringsOrdinal(Func_Stat.Alignment, Parts)

          ReDim Terms(Func_Stat.Alignment)
          Count = 0
          Func_Stat.ItemCount = 0
          ' Terms are regrouped by order: first all single-factor terms, then two-factor terms and
          ' so on, each group keeping the sorted order. Num_Parts is the joiner count plus one;
          ' CountOccurrences stops counting above Max_Order, a limit that no kept term reaches.
          For j = 1 To Max_Order
               For k = 1 To Func_Stat.Alignment
                    Num_Parts = CInt(CountOccurrences(Parts(k), StringTable5.GetResourceId(78950), Max_Order) + 1)
                    If Num_Parts = j And Num_Parts <= Func_Stat.FooterRows Then
                         Count = Count + 1
                         If j = 1 Then
                              Func_Stat.ItemCount = Count
                         End If
                         Terms(Count) = Parts(k)
                    End If
               Next k
          Next j

          ' After the sort equal terms sit next to each other, so one pass comparing neighbours
          ' removes duplicates. Count starts at 1, so Terms(1) is always kept.
          Count = 1
          For j = 2 To Func_Stat.Alignment
               If Terms(j) <> Terms(j - 1) Then
                    Count = Count + 1
                    Terms(Count) = Terms(j)
               End If
          Next j
          Func_Stat.Alignment = Count
          AppHelpers.ShowErrorInReport()

          ' The cleaned term list is written back into Function_Mod, which the caller receives
          ' through ByRef.
          For j = 1 To Func_Stat.Alignment
               If j = 1 Then
                    Function_Mod = Terms(j)
               Else
                    Function_Mod = Function_Mod & StringTable5.GetResourceId(312105) & Terms(j)
               End If
          Next j
          Function_Mod = Trim(Function_Mod)

          ' Splitting on resource 1058730, sorting, and dropping adjacent duplicates leaves the
          ' distinct factor names, which become Sections in sorted order. EndIndex = 1 is the
          ' default for a factor not named in Function_Name_2.
          Num_Parts = TextUtilities.SplitByAnyChar(Function_Mod, StringTable5.GetResourceId(1058730), Parts)
          SortRoutines.SortStringsOrdinal(Num_Parts, Parts)
          Count = 1
          For j = 2 To Num_Parts
               If Parts(j) <> Parts(j - 1) Then
                    Count = Count + 1
                    Parts(Count) = Parts(j)
               End If
          Next j
          Func_Stat.ItemCount = Count
          ReDim Func_Stat.Sections(Func_Stat.ItemCount)
          For j = 1 To Func_Stat.ItemCount
               Func_Stat.Sections(j).Caption = Parts(j)
               Func_Stat.Sections(j).EndIndex = 1
          Next j

          ' Each entry of Function_Name_2 (split on resource 1058735) must be a name and a level
          ' count separated by resource 1058742, and the matching section becomes categorical
          ' (StartIndex = 1) with that many levels. Parsing stops with a message in Title if an
          ' entry has no count, fewer than 2 levels, or names no factor in the formula. An empty
          ' first entry means there are no categorical factors.
          ReDim Factor_Parts(1)
          Num_Factors = TextUtilities.SplitByAnyChar(Function_Name_2, StringTable5.GetResourceId(1058735), Factor_Parts)
          If Len(Factor_Parts(1)) = 0 Then
               Num_Factors = 0
          Else
               For j = 1 To Num_Factors
                    Count = TextUtilities.SplitByAnyChar(Factor_Parts(j), StringTable5.GetResourceId(1058742), Parts)
                    If Count < 2 Then
                         Func_Stat.Title = StringTable5.GetResourceId(1058747) & Factor_Parts(j) & StringTable5.GetResourceId(1058774)
                         Exit Sub
                    End If
                    Found = 0
                    For k = 1 To Func_Stat.ItemCount
                         If Parts(1) = Func_Stat.Sections(k).Caption Then
                              Func_Stat.Sections(k).StartIndex = 1
                              Func_Stat.Sections(k).EndIndex = CInt(Val(Parts(2)))
                              If Func_Stat.Sections(k).EndIndex < 2 Then
                                   Func_Stat.Title = StringTable5.GetResourceId(1058747) & Factor_Parts(j) & StringTable5.GetResourceId(1058831)
                                   Exit Sub
                              End If
                              Found = 1
                              Exit For
                         End If
                    Next k
                    If Found = 0 Then
                         Func_Stat.Title = StringTable5.GetResourceId(1058747) & Factor_Parts(j) & StringTable5.GetResourceId(1058890)
                         Exit Sub
                    End If
               Next j
          End If

          ' Groups(j) records term j: its text, its factor count, and each factor's index into
          ' Sections. Factors are in sorted order, so a repeated factor occupies adjacent
          ' positions.
          ReDim Func_Stat.Groups(Func_Stat.Alignment)
          For j = 1 To Func_Stat.Alignment
               Num_Parts = TextUtilities.SplitByAnyChar(Terms(j), StringTable5.GetResourceId(78950), Parts)
               Func_Stat.Groups(j).Label = Terms(j)
               Func_Stat.Groups(j).Count = Num_Parts
               ReDim Func_Stat.Groups(j).Names(Num_Parts)
               ReDim Func_Stat.Groups(j).Indices(Num_Parts)
               For k = 1 To Num_Parts
                    For Count = 1 To Func_Stat.ItemCount
                         If Parts(k) = Func_Stat.Sections(Count).Caption Then
                              Func_Stat.Groups(j).Indices(k) = Count
                              Func_Stat.Groups(j).Names(k) = Func_Stat.Sections(Count).Caption
                         End If
                    Next Count
               Next k
               ' Run_Length counts adjacent repeats of one factor, which for a non-categorical
               ' factor is the power it is raised to, and EndIndex keeps the highest power seen.
               ' For a term made of the first section twice and the second once, the indices are
               ' (1, 1, 2) and Sections(1).EndIndex becomes 2.
               Run_Length = 1
               For k = 1 To Num_Parts - 1
                    If Func_Stat.Groups(j).Indices(k) = Func_Stat.Groups(j).Indices(k + 1) Then
                         Run_Length = Run_Length + 1
                         If Func_Stat.Sections(Func_Stat.Groups(j).Indices(k)).StartIndex = 0 Then
                              If Func_Stat.Sections(Func_Stat.Groups(j).Indices(k)).EndIndex < Run_Length Then
                                   Func_Stat.Sections(Func_Stat.Groups(j).Indices(k)).EndIndex = Run_Length
                              End If
                         End If
                    Else
                         Run_Length = 1
                    End If
               Next k
          Next j

          ' A non-categorical factor gets one level more than its highest power, spaced evenly
          ' from -1 to 1. Power 2 gives EndIndex 3 and values -1, 0, 1, and the default power 1
          ' gives -1 and 1. A categorical factor's values are simply 1 to EndIndex.
          For j = 1 To Func_Stat.ItemCount
               If Func_Stat.Sections(j).StartIndex = 0 Then
                    Func_Stat.Sections(j).EndIndex = Func_Stat.Sections(j).EndIndex + 1
                    ReDim Func_Stat.Sections(j).Values(Func_Stat.Sections(j).EndIndex)
                    For k = 1 To Func_Stat.Sections(j).EndIndex
                         Func_Stat.Sections(j).Values(k) = -1.0 + 2.0 / (Func_Stat.Sections(j).EndIndex - 1) * (k - 1)
                    Next k
               Else
                    ReDim Func_Stat.Sections(j).Values(Func_Stat.Sections(j).EndIndex)
                    For k = 1 To Func_Stat.Sections(j).EndIndex
                         Func_Stat.Sections(j).Values(k) = k
                    Next k
               End If
          Next j

          ' Levels holds each factor's level count. BuildPartitionTable writes every combination
          ' into CellValues and leaves the number of combinations in PageNumber. Counters is
          ' freshly allocated, so its last element starts at 0 as BuildPartitionTable requires.
          ReDim Levels(Func_Stat.ItemCount)
          For j = 1 To Func_Stat.ItemCount
               Levels(j) = Func_Stat.Sections(j).EndIndex
          Next j
          ReDim Func_Stat.CellValues(1, 1)
          ReDim Counters(Func_Stat.ItemCount)
          BuildPartitionTable(0, Func_Stat.ItemCount, Counters, Levels, Func_Stat.CellValues, Func_Stat.PageNumber)

          ' Total counts model-matrix columns the way BuildCoefficientMatrix fills them: 1 for the
          ' intercept plus, for each term, the product of (levels - 1) over its categorical
          ' factors, where non-categorical factors contribute 1. A non-categorical factor, a
          ' 3-level categorical factor and their product give 1 + 1 + 2 + 2 = 6.
          Total = 1.0
          For j = 1 To Func_Stat.Alignment
               Term_Product = 1.0
               For k = 1 To Func_Stat.Groups(j).Count
                    If Func_Stat.Sections(Func_Stat.Groups(j).Indices(k)).StartIndex = 1 Then
                         Term_Product = Term_Product * (Func_Stat.Sections(Func_Stat.Groups(j).Indices(k)).EndIndex - 1.0)
                    End If
               Next k
               Total = Total + Term_Product
          Next j
          Func_Stat.ShadeMode = CInt(Total)
          ' With RightMargin above 1, RightMargin block columns take the place of the single
          ' intercept column. With one block and HeaderRows = 0 there is no intercept at all. Both
          ' cases match the column layout BuildCoefficientMatrix writes.
          If Func_Stat.RightMargin > 1 Then
               Func_Stat.ShadeMode = Func_Stat.ShadeMode + Func_Stat.RightMargin - 1
          ElseIf Func_Stat.HeaderRows = 0 Then
               Func_Stat.ShadeMode = Func_Stat.ShadeMode - 1
          End If
          ' The model is rejected when it has more columns than LeftMargin, the number of rows
          ' UpdatePanelResults selects; the message includes the column count.
          If Func_Stat.ShadeMode > Func_Stat.LeftMargin Then
               Func_Stat.Title = StringTable5.GetResourceId(1058931) & CStr(Func_Stat.ShadeMode) & StringTable5.GetResourceId(1058992)
          End If

          F0 = ""
          Terms = Nothing
          Array.Clear(Parts, 0, Parts.Length)

     End Sub

     ''' <summary>
     ''' Chooses Comp_Mode.LeftMargin rows from the candidate points so that the information matrix
     ''' of their model rows has as large a determinant as the search finds. It builds the
     ''' candidates in Y_Deriv, expands them into model rows in Jacobian_J_File, and runs
     ''' BorderStyle trials, each a random start followed by an exchange search. The best rows come
     ''' back in Num_Swapped. Weights(0) ends as the best determinant, and Weights(trial) as each
     ''' usable trial's determinant.
     ''' </summary>
     Public Sub UpdatePanelResults(ByRef Comp_Mode As ReportUtilities.ReportLayout, ByRef Y_Deriv As Double(,), ByRef Jacobian_J_File As Double(,), ByRef Num_Swapped As Integer(), ByRef Frm As PASS_2010.PanelFrm)

          Dim Det_Value As Double
          Dim Pivot_Rows(), Pivot_Cols() As Integer
          Dim Ridge, Inv_Ridge As Double
          Dim Coded_Value As Double
          Dim Row_Group, Row_Index, Factor, Is_Fixed, Row_Count As Integer
          Dim Variances() As Double
          Dim Best_Rows(), Candidates() As Integer
          Dim k, k2, k3, Trial, k4, Column As Integer
          Dim Num_Columns As Integer
          Dim Group_Sizes() As Integer
          Dim Matrix_Size, Num_Candidates As Integer
          Dim Step_Size() As Object
          Dim Num_Points As Integer
          Dim Info_Matrix() As Double
          Dim Levels() As Object

          RichTextFormatter.SetFormattedText(Frm.RichTextBox_Notes, StringTable5.GetResourceId(1059009))

          ' At least one factor is assumed, so the arrays sized from ItemCount below have room.
          If Comp_Mode.ItemCount = 0 Then

               Comp_Mode.ItemCount = 1

          End If

          ' Levels holds the current setting of each factor, followed by one indicator per block,
          ' RightMargin in all.
          ReDim Levels(Comp_Mode.ItemCount + Comp_Mode.RightMargin)
          ReDim Comp_Mode.Weights(Comp_Mode.BorderStyle)
          If Comp_Mode.ItemCount < Comp_Mode.RightMargin Then
               ReDim Group_Sizes(Comp_Mode.RightMargin)
          Else
               ReDim Group_Sizes(Comp_Mode.ItemCount)
          End If
          ' The row and candidate buffers are sized by whichever is larger, LeftMargin (rows to
          ' select) or Version.
          If Comp_Mode.Version <= Comp_Mode.LeftMargin Then
               ReDim Variances(Comp_Mode.LeftMargin + 1)
               ReDim Num_Swapped(Comp_Mode.LeftMargin + 1)
               ReDim Best_Rows(Comp_Mode.LeftMargin + 1)
               ReDim Candidates(Comp_Mode.LeftMargin + 1)
          Else
               ReDim Variances(Comp_Mode.Version)
               ReDim Num_Swapped(Comp_Mode.Version + 1)
               ReDim Best_Rows(Comp_Mode.Version + 1)
               ReDim Candidates(Comp_Mode.Version + 1)
          End If
          ReDim Step_Size(Comp_Mode.ItemCount)
          ' Num_Columns is the number of leading rows of Y_Deriv written per candidate. It is the
          ' factors plus block indicators when there are several blocks, the factors alone with
          ' one block, and FontSize when BottomMargin supplies the candidates. With a single
          ' block, that block's quota RowHeights(1) is set to all rows to be chosen.
          If Comp_Mode.BottomMargin <= 0 Then
               If Comp_Mode.RightMargin > 1 Then
                    Num_Columns = Comp_Mode.ItemCount + Comp_Mode.RightMargin
               Else
                    Comp_Mode.RowHeights(1) = Comp_Mode.LeftMargin
                    Num_Columns = Comp_Mode.ItemCount
               End If
          Else
               Num_Columns = Comp_Mode.FontSize
          End If

          Num_Candidates = 0
          ' The first IndentLevel candidates are forced into every design: they enter the
          ' selection in order, and the exchange search never removes them. When TopMargin is
          ' positive they are spread over blocks by the quotas in RowHeights. With RowHeights(1) =
          ' 2, candidates 1 and 2 get block 1's indicator and candidate 3 starts block 2.
          If Comp_Mode.IndentLevel > 0 Then
               Row_Group = 1
               Row_Count = 0
               For k = 1 To Comp_Mode.IndentLevel
                    Num_Swapped(k) = k
                    Candidates(k) = k
                    Best_Rows(k) = k
                    Num_Candidates = Num_Candidates + 1
                    If Comp_Mode.TopMargin > 0 Then
                         Row_Count = Row_Count + 1
                         If Row_Count > Comp_Mode.RowHeights(Row_Group) Then
                              Row_Count = 1
                              Row_Group = Row_Group + 1
                         End If
                         Y_Deriv(Comp_Mode.ItemCount + Row_Group, Num_Candidates) = 1.0
                    End If
               Next k
          End If

          ' Weights(0) holds the best determinant so far, and starting it at 0 lets the first
          ' usable trial win. Matrix_Size is the element count of the flat p by p matrices, where
          ' p is ShadeMode.
          Comp_Mode.Weights(0) = 0.0
          Matrix_Size = Comp_Mode.ShadeMode * Comp_Mode.ShadeMode
          ' Candidate generation and the search run only when rows remain to be chosen beyond the
          ' forced ones. Ridge is a small diagonal load that keeps the starting information matrix
          ' invertible before enough rows have been chosen.
          If Comp_Mode.LeftMargin <> Comp_Mode.IndentLevel Then
               Ridge = 0.001
               Inv_Ridge = 1.0 / Ridge
               ' With BottomMargin set, the candidates are the first BottomMargin columns already
               ' present in Y_Deriv.
               If Comp_Mode.BottomMargin > 0 Then
                    For Num_Candidates = 1 To Comp_Mode.BottomMargin
                         Candidates(Num_Candidates) = Num_Candidates
                    Next Num_Candidates
                    Num_Candidates = Comp_Mode.BottomMargin
               ElseIf Comp_Mode.Orientation <> 0 Then
                    RichTextFormatter.SetFormattedText(Frm.RichTextBox_Notes, StringTable5.GetResourceId(1059040))
                    For Factor = 1 To Comp_Mode.ItemCount
                         If Comp_Mode.Sections(Factor).StartIndex = 0 Then
                              Step_Size(Factor) = 2.0 / (Comp_Mode.Sections(Factor).EndIndex - 1.0)
                         Else
                              Step_Size(Factor) = 1.0
                         End If
                    Next Factor
                    ' k advances by the number of free blocks, so the outer loop visits
                    ' LineSpacing settings while Num_Points counts the candidates they produce.
                    Num_Points = Comp_Mode.LineSpacing * (Comp_Mode.RightMargin - Comp_Mode.TopMargin)
                    For k = 1 To Num_Points Step Comp_Mode.RightMargin - Comp_Mode.TopMargin
                         ' The first setting puts every factor at its lowest level, and later
                         ' settings advance like an odometer: factors already at their top reset
                         ' to the lowest level, and the first factor that can still rise steps up
                         ' before Exit For. Comparing with 1 - step / 2 rather than 1 absorbs
                         ' rounding from the repeated additions. With 3 levels a factor runs -1,
                         ' 0, 1 and then resets.
                         If k <= 1 Then
                              For Factor = 1 To Comp_Mode.ItemCount
                                   If Comp_Mode.Sections(Factor).StartIndex = 0 Then
                                        Levels(Factor) = -1.0
                                   Else
                                        Levels(Factor) = 1.0
                                   End If
                              Next Factor
                         Else
                              For Factor = 1 To Comp_Mode.ItemCount
                                   If Comp_Mode.Sections(Factor).StartIndex = 0 Then
                                        If Levels(Factor) < 1.0 - Step_Size(Factor) / 2.0 Then
                                             Levels(Factor) = Levels(Factor) + Step_Size(Factor)
                                             Exit For
                                        Else
                                             Levels(Factor) = -1.0
                                        End If
                                   Else
                                        If Levels(Factor) < Comp_Mode.Sections(Factor).EndIndex Then
                                             Levels(Factor) = Levels(Factor) + 1.0
                                             Exit For
                                        Else
                                             Levels(Factor) = 1.0
                                        End If
                                   End If
                              Next Factor
                         End If
                         ' Each free block gets one candidate: all block indicators are cleared,
                         ' this block's indicator is set to 1, and the factor settings are copied
                         ' in.
                         For k2 = 1 To Comp_Mode.RightMargin - Comp_Mode.TopMargin
                              Num_Candidates = Num_Candidates + 1
                              Column = k2 + Comp_Mode.ItemCount + Comp_Mode.TopMargin
                              For k3 = 1 To Comp_Mode.RightMargin
                                   Levels(k3 + Comp_Mode.ItemCount) = 0.0
                              Next k3
                              Levels(Column) = 1.0
                              Candidates(Num_Candidates) = Num_Candidates
                              For k3 = 1 To Num_Columns
                                   Is_Fixed = 0
                                   If k3 <= Comp_Mode.ItemCount Then
                                        If Comp_Mode.Sections(k3).StartIndex <> 0 Then
                                             Is_Fixed = 1
                                        End If
                                   End If
                                   If Is_Fixed = 0 Then
                                        Coded_Value = CDbl(Levels(k3))
                                        ' Non-categorical columns up to Precision are rescaled
                                        ' from -1..1 to 0..1, so -1, 0 and 1 become 0, 0.5 and 1;
                                        ' categorical factors keep their level numbers.
                                        If k3 <= Comp_Mode.Precision Then
                                             Coded_Value = (Coded_Value + 1.0) / 2.0
                                        End If
                                        Y_Deriv(k3, Num_Candidates) = Coded_Value
                                   Else
                                        Y_Deriv(k3, Num_Candidates) = CDbl(Levels(k3))
                                   End If
                              Next k3
                         Next k2
                    Next k
               Else
                    ' Otherwise the first free block uses the factor values already in Y_Deriv,
                    ' and each later block repeats them. Every block gets LineSpacing candidates
                    ' with its indicator set, and each copies its factor values from the candidate
                    ' LineSpacing places earlier.
                    RichTextFormatter.SetFormattedText(Frm.RichTextBox_Notes, StringTable5.GetResourceId(1059040))
                    For Row_Group = 1 To Comp_Mode.RightMargin - Comp_Mode.TopMargin
                         Row_Index = Row_Group + Comp_Mode.TopMargin
                         For k = 1 To Comp_Mode.LineSpacing
                              Num_Candidates = Num_Candidates + 1
                              Candidates(Num_Candidates) = Num_Candidates
                              Y_Deriv(Comp_Mode.ItemCount + Row_Index, Num_Candidates) = 1.0
                              If Row_Group > 1 Then
                                   For k4 = 1 To Comp_Mode.ItemCount
                                        Y_Deriv(k4, Num_Candidates) = Y_Deriv(k4, Num_Candidates - Comp_Mode.LineSpacing)
                                   Next k4
                              End If
                         Next k
                    Next Row_Group
               End If
          End If

          ' Each candidate becomes one column of Jacobian_J_File, the model row that
          ' BuildCoefficientMatrix derives from its factor settings.
          Num_Points = Num_Candidates
          ReDim Jacobian_J_File(Comp_Mode.ShadeMode, Num_Points + 1)
          ReDim Info_Matrix(Comp_Mode.ShadeMode * Comp_Mode.ShadeMode)
          BuildCoefficientMatrix(Comp_Mode, Num_Points, Y_Deriv, Jacobian_J_File)

          If Comp_Mode.LeftMargin <> Comp_Mode.IndentLevel Then
               ReDim Pivot_Rows(Comp_Mode.ShadeMode)
               ReDim Pivot_Cols(Comp_Mode.ShadeMode)
               ' Each trial restores the block quotas from RowHeights because SampleAndUpdate uses
               ' them up.
               For Trial = 1 To Comp_Mode.BorderStyle
                    AppHelpers.ShowErrorInReport()
                    RichTextFormatter.SetFormattedText(Frm.RichTextBox_Notes, StringTable5.GetResourceId(1059071) & CStr(Trial))
                    Det_Value = 1.0
                    For k = 1 To Comp_Mode.RightMargin
                         Group_Sizes(k) = Comp_Mode.RowHeights(k)
                    Next k
                    ' Without forced rows, the starting inverse is (1 / Ridge) times the identity,
                    ' the inverse of Ridge times the identity, stored flat with a diagonal entry
                    ' every ShadeMode + 1 elements, and Det_Value stays 1. With forced rows, their
                    ' information matrix plus Ridge on the diagonal is inverted, which also sets
                    ' Det_Value.
                    If Comp_Mode.IndentLevel = 0 Then
                         k4 = 0
                         For k = 1 To Comp_Mode.ShadeMode - 1
                              k4 = k4 + 1
                              Info_Matrix(k4) = Inv_Ridge
                              For k2 = 1 To Comp_Mode.ShadeMode
                                   k4 = k4 + 1
                                   Info_Matrix(k4) = 0.0
                              Next k2
                         Next k
                         Info_Matrix(Matrix_Size) = Inv_Ridge
                    Else
                         AccumulateOuterProduct(Comp_Mode.IndentLevel, Comp_Mode.ShadeMode, Matrix_Size, Jacobian_J_File, Info_Matrix, Num_Swapped)
                         For k = 1 To Comp_Mode.ShadeMode
                              k2 = k + (k - 1) * Comp_Mode.ShadeMode
                              Info_Matrix(k2) = Info_Matrix(k2) + Ridge
                         Next k
                         InvertSymmetricBand(Info_Matrix, Comp_Mode.ShadeMode, Matrix_Size, Det_Value, Pivot_Rows, Pivot_Cols)
                    End If
                    ' Variances receives each candidate's quadratic form x' M x against the
                    ' current inverse, which SampleAndUpdate uses to rank points.
                    MultiplyMatrixVector(Comp_Mode.ShadeMode, Variances, Jacobian_J_File, Info_Matrix, Num_Points)
                    SampleAndUpdate(Comp_Mode, Info_Matrix, Jacobian_J_File, Num_Points, Det_Value, Variances, Num_Swapped, Candidates, Comp_Mode.LeftMargin, Group_Sizes)
                    ' The start is then rebuilt exactly from the chosen rows, without Ridge, in
                    ' place of the rank-one updates. A determinant at or below 1E-32 marks a
                    ' singular start, and the trial is skipped with Weights(Trial) left at 0.
                    AccumulateOuterProduct(Comp_Mode.LeftMargin, Comp_Mode.ShadeMode, Matrix_Size, Jacobian_J_File, Info_Matrix, Num_Swapped)
                    InvertSymmetricBand(Info_Matrix, Comp_Mode.ShadeMode, Matrix_Size, Det_Value, Pivot_Rows, Pivot_Cols)
                    If Det_Value > 1.0E-32 Then
                         MultiplyMatrixVector(Comp_Mode.ShadeMode, Variances, Jacobian_J_File, Info_Matrix, Num_Points)
                         ' OptimizeSelection exchanges rows while the determinant grows, and the
                         ' result is recomputed from scratch before it is compared with the best;
                         ' because of >=, a tie goes to the later trial.
                         OptimizeSelection(Variances, Info_Matrix, Jacobian_J_File, Num_Points, Comp_Mode.ShadeMode, Matrix_Size, Det_Value, Comp_Mode.LeftMargin, Num_Swapped, Candidates, Comp_Mode.IndentLevel, Comp_Mode.RowGap, Comp_Mode.WrapWidth, Comp_Mode.RightMargin, Pivot_Cols, Pivot_Rows)
                         AccumulateOuterProduct(Comp_Mode.LeftMargin, Comp_Mode.ShadeMode, Matrix_Size, Jacobian_J_File, Info_Matrix, Num_Swapped)
                         InvertSymmetricBand(Info_Matrix, Comp_Mode.ShadeMode, Matrix_Size, Det_Value, Pivot_Rows, Pivot_Cols)
                         If Det_Value >= Comp_Mode.Weights(0) Then
                              Comp_Mode.Weights(0) = Det_Value
                              For k = 1 To Comp_Mode.LeftMargin
                                   Best_Rows(k) = Num_Swapped(k)
                              Next k
                         End If
                         Comp_Mode.Weights(Trial) = Det_Value
                    End If
               Next Trial
          End If

          ' The best selection is rebuilt once more, leaving Info_Matrix as its inverse and
          ' Det_Value as its determinant. When no search ran, Best_Rows still holds the forced
          ' rows 1 to IndentLevel.
          AccumulateOuterProduct(Comp_Mode.LeftMargin, Comp_Mode.ShadeMode, Matrix_Size, Jacobian_J_File, Info_Matrix, Best_Rows)
          InvertSymmetricBand(Info_Matrix, Comp_Mode.ShadeMode, Matrix_Size, Det_Value, Pivot_Rows, Pivot_Cols)
          ReDim Candidates(1)
          ReDim Num_Swapped(Comp_Mode.LeftMargin)
          ' Num_Swapped receives the chosen row numbers in the order given by the index list that
          ' ArgSortInts writes into Candidates.
          SortRoutines.ArgSortInts(0, Comp_Mode.LeftMargin, Best_Rows, Candidates)
          For k = 1 To Comp_Mode.LeftMargin
               Num_Swapped(k) = Best_Rows(Candidates(k))
          Next k

     End Sub

     ''' <summary>
     ''' For each of the Nt columns x of Misfit, stores in dVolume the quadratic form x' M x, where
     ''' M is the Nd by Nd matrix held flat in Delaunay_Vol with element (r, c) at (r - 1) * Nd + c.
     ''' With M = (2, 0, 0, 1) and x = (1, 3), the result is 1 * 2 + 3 * 3 = 11. This gives every
     ''' candidate its variance value against the current inverse.
     ''' </summary>
     Public Sub MultiplyMatrixVector(ByRef Nd As Integer, ByRef dVolume() As Double, ByRef Misfit As Double(,), ByRef Delaunay_Vol As Double(), ByRef Nt As Integer)

          Dim Summation, Delaunay_Det As Double
          Dim j, JX, i, IR, Rows As Integer

          For JX = 1 To Nt

               Delaunay_Det = 0.0#

               For IR = 1 To Nd

                    Summation = 0.0#
                    ' i is the offset of row IR, so the inner sum is row IR of M times x, and the
                    ' outer sum dots that with x.
                    i = (IR - 1) * Nd
                    For j = 1 To Nd

                         Rows = j + i
                         Summation = Summation + Delaunay_Vol(Rows) * Misfit(j, JX)

                    Next j

                    Delaunay_Det = Delaunay_Det + Misfit(IR, JX) * Summation

               Next IR

               dVolume(JX) = Delaunay_Det

          Next JX

     End Sub

     ''' <summary>
     ''' Exchange search: it repeatedly finds the pair (selected row out, candidate in) that raises
     ''' the determinant most and applies it. It stops when no pair gains enough or when the exact
     ''' determinant does not rise. Positions 1 to Num_Fixed of Selected are never exchanged.
     ''' Num_Selected and Num_Candidates limit the pairs tried to that many lowest-variance selected
     ''' rows and highest-variance candidates.
     ''' </summary>
     Public Sub OptimizeSelection(ByRef Variances As Double(), ByRef Info_Matrix As Double(), ByRef Design As Double(,), ByRef Num_Points As Integer, ByRef Num_Params As Integer, ByRef Matrix_Size As Integer, ByRef Det_Value As Double, ByRef Num_Rows As Integer, ByRef Selected As Integer(), ByRef Candidates As Integer(), ByRef Num_Fixed As Integer, ByRef Num_Selected As Integer, ByRef Num_Candidates As Integer, ByRef Block_Size As Integer, ByRef Pivot_Cols As Integer(), ByRef Pivot_Rows As Integer())

          Dim New_Det As Double
          Dim Best_Pos, Best_Point As Integer
          Dim Sum, Best_Ratio, Ratio, Var_Out, Cross As Double
          Dim k, m, n, Pos, First, Block_Out, Old_Point, Block_In, Point_Out, Point_In As Integer
          Dim Projection(Num_Params) As Object

          First = Num_Fixed + 1
          Do
               If Num_Selected <> Num_Rows Then
                    ' SortIndicesByValue with Order 2 brings the Num_Selected smallest-variance
                    ' selected rows to the front, after the fixed ones, and Order 1 brings the
                    ' Num_Candidates largest-variance candidates forward; only those front entries
                    ' are tried. A sort is skipped when its limit equals the full count.
                    SortIndicesByValue(Variances, Selected, First, Num_Rows, Num_Selected, 2)
               End If
               If Num_Candidates <> Num_Points Then
                    SortIndicesByValue(Variances, Candidates, First, Num_Points - Num_Fixed, Num_Candidates, 1)
               End If
               Best_Ratio = 1.0
               For k = First To Num_Fixed + Num_Selected
                    Point_Out = Selected(k)
                    ' Block_Out is Point_Out minus Block_Size times the rounded quotient, and only
                    ' a candidate with the same value can be exchanged for it. With Block_Size 1
                    ' every value is 0, so all pairs qualify.
                    Block_Out = CInt(Point_Out / Block_Size)
                    Block_Out = Point_Out - Block_Out * Block_Size
                    Var_Out = Variances(Point_Out)
                    ' Projection = M x_out is computed once per outgoing row and reused for every
                    ' candidate.
                    For m = 1 To Num_Params
                         Sum = 0.0
                         For n = 1 To Num_Params
                              Pos = (n - 1) * Num_Params + m
                              Sum = Sum + Design(n, Point_Out) * Info_Matrix(Pos)
                         Next n
                         Projection(m) = Sum
                    Next m
                    ' Candidates grows in steps of 500 so the loop below never reads past its end.
                    Do While Num_Fixed + Num_Candidates > UBound(Candidates)
                         ReDim Preserve Candidates(Num_Fixed + Num_Candidates + 500)
                    Loop
                    For m = First To Num_Fixed + Num_Candidates
                         Point_In = Candidates(m)
                         Block_In = CInt(Point_In / Block_Size)
                         Block_In = Point_In - Block_In * Block_Size
                         If Block_Out = Block_In Then
                              Cross = 0.0
                              For n = 1 To Num_Params
                                   Cross = Cross + Projection(n) * Design(n, Point_In)
                              Next n
                              ' (1 + d_in)(1 - d_out) + d_io squared is the factor by which the
                              ' determinant changes when x_out is swapped for x_in, where the d
                              ' are variances and d_io = x_out' M x_in. Averaging it with p - 1
                              ' ones keeps the ranking of pairs but shrinks the threshold: with p
                              ' = 4, clearing 1.0001 after averaging needs a raw factor above
                              ' 1.0004.
                              Ratio = (1.0 + Variances(Point_In)) * (1.0 - Var_Out) + Cross * Cross
                              Ratio = (Ratio + Num_Params - 1.0) / Num_Params
                              If Ratio > Best_Ratio Then
                                   Best_Ratio = Ratio
                                   Best_Pos = k
                                   Best_Point = Point_In
                              End If
                         End If
                    Next m
               Next k
               ' No pair gains enough, so the search ends with the current selection.
               If Best_Ratio < 1.0001 Then
                    Return
               End If
               Old_Point = Selected(Best_Pos)
               Selected(Best_Pos) = Best_Point
               ' The swap is checked against the exact determinant recomputed from all selected
               ' rows. If that did not rise, the swap is undone and the search ends, so Det_Value
               ' never decreases.
               AccumulateOuterProduct(Num_Rows, Num_Params, Matrix_Size, Design, Info_Matrix, Selected)
               InvertSymmetricBand(Info_Matrix, Num_Params, Matrix_Size, New_Det, Pivot_Rows, Pivot_Cols)
               If New_Det <= Det_Value Then
                    Selected(Best_Pos) = Old_Point
                    Return
               End If
               Det_Value = New_Det
               ' Variances are refreshed from the new inverse before the next round of pairs.
               MultiplyMatrixVector(Num_Params, Variances, Design, Info_Matrix, Num_Points)
          Loop

     End Sub

     ''' <summary>
     ''' Adds candidate Point to the selection and updates the inverse in Info_Matrix with a
     ''' rank-one formula rather than a new inversion. With d = x' M x taken from Variances(Point),
     ''' M becomes M - (M x)(M x)' / (1 + d), the determinant is multiplied by 1 + d, and each
     ''' candidate's variance drops by (x_k' M x) squared / (1 + d). For d = 0.5, a determinant of 2
     ''' becomes 3. The point is stored at Selected(Num_Rows + 1) and Num_Rows grows by one.
     ''' </summary>
     Public Sub EliminateColumn(ByRef Variances As Double(), ByRef Info_Matrix As Double(), ByRef Design As Double(,), ByRef Num_Points As Integer, ByRef Num_Params As Integer, ByRef Det_Value As Double, ByRef Num_Rows As Integer, ByRef Selected As Integer(), ByRef Point As Integer)

          Dim k, m, Offset, Position As Integer
          Dim Scale, Factor, Total As Double
          Dim Projection(Num_Params) As Object

          ' Scale is taken before any update because the last loop changes Variances(Point)
          ' itself.
          Scale = 1.0 + Variances(Point)
          Det_Value = Det_Value * Scale
          For k = 1 To Num_Params
               Offset = (k - 1) * Num_Params
               Total = 0.0
               For m = 1 To Num_Params
                    Total = Total + Info_Matrix(m + Offset) * Design(m, Point)
               Next m
               Projection(k) = Total
          Next k
          For k = 1 To Num_Params
               Offset = (k - 1) * Num_Params
               Factor = CDbl(Projection(k) / Scale)
               For m = 1 To Num_Params
                    Position = m + Offset
                    Info_Matrix(Position) = Info_Matrix(Position) - Projection(m) * Factor
               Next m
          Next k
          ' These updates use the old Projection = M x, so the variances match the new inverse
          ' without another full matrix product.
          For k = 1 To Num_Points
               Total = 0.0
               For m = 1 To Num_Params
                    Total = Total + Projection(m) * Design(m, k)
               Next m
               Variances(k) = Variances(k) - Total * Total / Scale
          Next k
          Num_Rows = Num_Rows + 1
          Selected(Num_Rows) = Point

     End Sub

     ''' <summary>
     ''' Converts each candidate's factor settings (the columns of Misfit) into its model row (the
     ''' columns of dAmp). A row holds the intercept or block columns, then for each term in Groups
     ''' the product of its non-categorical factor values times the effect codes of its categorical
     ''' factors. The column count matches the ShadeMode that ParseLine computed. Sections(f).Values
     ''' of categorical factors serves as scratch for the current point, so the level values
     ''' ParseLine stored there are overwritten.
     ''' </summary>
     Public Sub BuildCoefficientMatrix(ByRef Frm As ReportUtilities.ReportLayout, ByRef Nt As Integer, ByRef Misfit As Double(,), ByRef dAmp(,) As Double)

          Dim Step_Count, Term, Member, Period, Level, Level_Index As Integer
          Dim Num_Coded, Num_Combos, Num_Levels, Num_Continuous As Integer
          Dim Product As Double
          Dim Point, Group, Factor As Integer

          ' With BottomMargin set, Misfit already holds model rows: the first FontSize rows of the
          ' first BottomMargin columns are copied as they are, Nt becomes BottomMargin, and dAmp
          ' keeps the size the caller gave it.
          If Frm.BottomMargin <> 0 Then

               Nt = Frm.BottomMargin
               For Term = 1 To Frm.FontSize
                    For Point = 1 To Frm.BottomMargin
                         dAmp(Term, Point) = Misfit(Term, Point)
                    Next Point
               Next Term

          Else

               ReDim dAmp(Frm.ShadeMode, Frm.Version)
               Dim Factor_Values(Frm.ItemCount) As Object
               Dim Factor_Types(Frm.ItemCount) As Object

               For Factor = 1 To Frm.ItemCount
                    Factor_Types(Factor) = Frm.Sections(Factor).StartIndex
               Next Factor

               For Point = 1 To Frm.Version
                    If Point Mod 100 = 0 Then
                         AppHelpers.ShowErrorInReport()
                    End If
                    For Factor = 1 To Frm.ItemCount
                         ' A categorical factor with E levels is effect coded into E - 1 values:
                         ' level L gives 1 in position L and 0 elsewhere, and the last level gives
                         ' -1 everywhere. With E = 3, level 2 codes as (0, 1) and level 3 as (-1,
                         ' -1).
                         If Factor_Types(Factor) = 1 Then
                              Factor_Values(Factor) = Misfit(Factor, Point)
                              Num_Levels = Frm.Sections(Factor).EndIndex
                              For Level = 1 To Num_Levels - 1
                                   If Factor_Values(Factor) = Num_Levels Then
                                        Frm.Sections(Factor).Values(Level) = -1.0
                                   ElseIf Factor_Values(Factor) = Level Then
                                        Frm.Sections(Factor).Values(Level) = 1.0
                                   Else
                                        Frm.Sections(Factor).Values(Level) = 0.0
                                   End If
                              Next Level
                         End If
                    Next Factor

                    ' Column 1 is the intercept only with a single block and HeaderRows = 1;
                    ' otherwise the first term starts in column 1. Term always holds the last
                    ' column written.
                    If Frm.RightMargin = 1 Then
                         If Frm.HeaderRows = 1 Then
                              Term = 1
                              dAmp(Term, Point) = 1.0
                         Else
                              Term = 0
                         End If
                    Else
                         Term = 0
                    End If

                    ' Num_Combos, the product of (levels - 1) over the term's categorical factors,
                    ' is the number of columns the term needs. With no categorical factor, the
                    ' term is one column holding the product of its non-categorical values.
                    For Group = 1 To Frm.Alignment
                         Product = 1.0
                         Num_Continuous = 0
                         Num_Coded = 0
                         Num_Combos = 1
                         For Member = 1 To Frm.Groups(Group).Count
                              Factor = Frm.Groups(Group).Indices(Member)
                              If Factor_Types(Factor) = 0 Then
                                   Product = Product * Misfit(Factor, Point)
                                   Num_Continuous = Num_Continuous + 1
                              Else
                                   Num_Coded = Num_Coded + 1
                                   Num_Combos = Num_Combos * (Frm.Sections(Factor).EndIndex - 1)
                              End If
                         Next Member
                         If Num_Coded = 0 Then
                              Term = Term + 1
                              dAmp(Term, Point) = Product
                         Else
                              For Level = 1 To Num_Combos
                                   dAmp(Term + Level, Point) = Product
                              Next Level
                              ' Each combination column takes one effect code from every
                              ' categorical factor, with the term's last factor cycling fastest:
                              ' Period starts at 1 and is multiplied by (levels - 1) after each
                              ' factor. Two 3-level factors use codes (1,1), (1,2), (2,1), (2,2),
                              ' giving four columns.
                              Period = 1
                              For Member = Frm.Groups(Group).Count To 1 Step -1
                                   Factor = Frm.Groups(Group).Indices(Member)
                                   If Factor_Types(Factor) = 1 Then
                                        Num_Levels = Frm.Sections(Factor).EndIndex
                                        ' Level_Index moves to the next code after Period columns
                                        ' and wraps from levels - 1 back to 1; with Period 1 and 3
                                        ' levels it runs 1, 2, 1, 2.
                                        Level_Index = 1
                                        Step_Count = 0
                                        For Level = 1 To Num_Combos
                                             Step_Count = Step_Count + 1
                                             If Step_Count > Period Then
                                                  Level_Index = Level_Index + 1
                                                  If Level_Index = Num_Levels Then
                                                       Level_Index = 1
                                                  End If
                                                  Step_Count = 1
                                             End If
                                             dAmp(Term + Level, Point) = dAmp(Term + Level, Point) * Frm.Sections(Factor).Values(Level_Index)
                                        Next Level
                                        Period = Period * (Num_Levels - 1)
                                   End If
                              Next Member
                              Term = Term + Num_Combos
                         End If
                    Next Group

                    ' With several blocks, the block indicators stored after the factors in Misfit
                    ' are appended and take the place of the intercept.
                    If Frm.RightMargin > 1 Then
                         For Factor = 1 To Frm.RightMargin
                              dAmp(Term + Factor, Point) = Misfit(Factor + Frm.ItemCount, Point)
                         Next Factor
                    End If
               Next Point

          End If

     End Sub

     ''' <summary>
     ''' Sets Var_N to the sum of x x' over the Nr columns of Misfit listed in Indexes(1..Nr),
     ''' stored flat as an Nd by Nd matrix of Nv_At_D elements. For the single column x = (1, 2) the
     ''' result is (1, 2, 2, 4). Var_N is zeroed first, so every call starts fresh, and a column
     ''' listed twice is counted twice.
     ''' </summary>
     Public Sub AccumulateOuterProduct(ByRef Nr As Integer, ByRef Nd As Integer, ByRef Nv_At_D As Integer, ByRef Misfit As Double(,), ByRef Var_N As Double(), ByRef Indexes As Integer())

          Dim i, j, Rows, IR, JX As Integer

          For i = 1 To Nv_At_D

               Var_N(i) = 0.0#

          Next i

          For IR = 1 To Nr

               JX = Indexes(IR)
               For j = 1 To Nd

                    Rows = 0
                    ' i walks elements j, j + Nd, j + 2 * Nd and so on, which are entries (1, j),
                    ' (2, j) and onward, and Rows is the matching row number.
                    For i = j To Nv_At_D Step Nd

                         Rows = Rows + 1
                         Var_N(i) = Var_N(i) + Misfit(Rows, JX) * Misfit(j, JX)

                    Next i

               Next j

          Next IR

     End Sub

     ''' <summary>
     ''' Inverts the Nr by Nr matrix held flat in Var_N, in place, by Gauss-Jordan elimination with
     ''' full pivoting, and returns in Var_Max the product of the pivots, which the callers use as
     ''' the determinant. An exactly zero pivot sets Var_Max to 0 and returns at once, leaving Var_N
     ''' partly eliminated. Num_Swapped and Order_Swapped record the pivot moves and must allow
     ''' index Nr.
     ''' </summary>
     Public Sub InvertSymmetricBand(ByRef Var_N As Double(), ByRef Nr As Integer, ByRef Nv_At_D As Integer, ByRef Var_Max As Double, ByRef Num_Swapped As Integer(), ByRef Order_Swapped As Integer())

          Dim Pivot, Temp As Double
          Dim Col, Position, Row_Pos, Row_Offset, Row, Swap_Pos, Pos, Col_Offset, Row_Base, Col_Base, k, Col_Pos, Pivot_Pos, Diag, Offset As Integer

          Var_Max = 1.0#
          Offset = 0 - Nr
          For k = 1 To Nr

               Offset = Offset + Nr
               Num_Swapped(k) = k
               Order_Swapped(k) = k
               Diag = Offset + k
               ' The entry of largest magnitude among those not yet eliminated becomes the pivot,
               ' and its offset within a block and its block number are recorded so the
               ' interchanges can be undone.
               Pivot = Var_N(Diag)
               For Row = k To Nr
                    Row_Offset = Nr * (Row - 1)
                    For Col = k To Nr
                         Position = Row_Offset + Col
                         If Math.Abs(Pivot) - Math.Abs(Var_N(Position)) < 0.0# Then
                              Pivot = Var_N(Position)
                              Num_Swapped(k) = Col
                              Order_Swapped(k) = Row
                         End If
                    Next Col
               Next Row

               ' The pivot is brought onto the diagonal by exchanging, within every block of Nr
               ' elements, the entries at offset k and at the pivot's offset, and then exchanging
               ' whole blocks. These swaps negate entries, and the reverse pass below negates the
               ' other way.
               Row = Num_Swapped(k)
               If Row - k > 0 Then
                    Col_Pos = k - Nr
                    For Col = 1 To Nr
                         Col_Pos = Col_Pos + Nr
                         Temp = -Var_N(Col_Pos)
                         Swap_Pos = Col_Pos - k + Row
                         Var_N(Col_Pos) = Var_N(Swap_Pos)
                         Var_N(Swap_Pos) = Temp
                    Next Col
               End If

               Col = Order_Swapped(k)
               If Col - k > 0 Then
                    Col_Offset = Nr * (Col - 1)
                    For Row = 1 To Nr
                         Pos = Offset + Row
                         Swap_Pos = Col_Offset + Row
                         Temp = -Var_N(Pos)
                         Var_N(Pos) = Var_N(Swap_Pos)
                         Var_N(Swap_Pos) = Temp
                    Next Row
               End If

               If Pivot = 0.0# Then
                    Var_Max = 0.0#
                    Exit Sub
               End If

               ' Elimination for pivot k divides the pivot's block by minus the pivot, updates the
               ' rest of the matrix from it, divides the entries at offset k by the pivot, and
               ' replaces the pivot with its reciprocal; Var_Max picks up the pivot.
               For Col = 1 To Nr
                    If Col - k <> 0 Then
                         Row_Pos = Offset + Col
                         Var_N(Row_Pos) = Var_N(Row_Pos) / -Pivot
                    End If
               Next Col

               For Col = 1 To Nr
                    Row_Pos = Offset + Col
                    Temp = Var_N(Row_Pos)
                    Position = Col - Nr
                    For Row = 1 To Nr
                         Position = Position + Nr
                         If Col - k <> 0 Then
                              If Row - k <> 0 Then
                                   Pivot_Pos = Position - Col + k
                                   Var_N(Position) = Temp * Var_N(Pivot_Pos) + Var_N(Position)
                              End If
                         End If
                    Next Row
               Next Col

               Pivot_Pos = k - Nr
               For Row = 1 To Nr
                    Pivot_Pos = Pivot_Pos + Nr
                    If Row - k <> 0 Then
                         Var_N(Pivot_Pos) = Var_N(Pivot_Pos) / Pivot
                    End If
               Next Row

               Var_Max = Var_Max * Pivot
               Var_N(Diag) = 1.0# / Pivot

          Next k

          ' The interchanges are undone in reverse order, from k = Nr - 1 down to 1, with the
          ' roles of the two records swapped, because an interchange in a matrix appears as the
          ' opposite interchange in its inverse. Step Nr needs nothing undone, since its search
          ' covers only its own diagonal entry.
          k = Nr
          Do
               k = k - 1
               If k <= 0 Then
                    Exit Sub
               End If

               Col = Num_Swapped(k)
               If Col - k > 0 Then
                    Row_Base = Nr * (k - 1)
                    Col_Base = Nr * (Col - 1)
                    For Row = 1 To Nr
                         Pos = Row_Base + Row
                         Temp = Var_N(Pos)
                         Swap_Pos = Col_Base + Row
                         Var_N(Pos) = -Var_N(Swap_Pos)
                         Var_N(Swap_Pos) = Temp
                    Next Row
               End If

               Row = Order_Swapped(k)
               If Row - k > 0 Then
                    Col_Pos = k - Nr
                    For Col = 1 To Nr
                         Col_Pos = Col_Pos + Nr
                         Temp = Var_N(Col_Pos)
                         Swap_Pos = Col_Pos - k + Row
                         Var_N(Col_Pos) = -Var_N(Swap_Pos)
                         Var_N(Swap_Pos) = Temp
                    Next Col
               End If
          Loop

     End Sub

     ''' <summary>
     ''' Partial bubble sort of Index(First..Last) by Values(Index(...)). Each pass walks from Last
     ''' back to the unsorted front, swapping neighbours, so pass p leaves the p-th largest value
     ''' (Order 1) or p-th smallest (any other Order) at First + p - 1. Only the first Passes places
     ''' are guaranteed sorted, and Values itself is never moved. With Index pointing at values 3,
     ''' 1, 4, 2, one Order 1 pass gives 4, 3, 1, 2.
     ''' </summary>
     Public Sub SortIndicesByValue(ByRef Values As Double(), ByRef Index As Integer(), ByRef First As Integer, ByRef Last As Integer, ByRef Passes As Integer, ByRef Order As Integer)

          Dim Pass, k, Pos, Temp, Count As Integer

          For Pass = 1 To Passes
               ' Count shrinks each pass because the front Pass - 1 places are already final.
               Count = Last - Pass - First + 1
               For k = 1 To Count
                    Pos = Last - k + 1
                    If Order = 1 Then
                         If Values(Index(Pos)) > Values(Index(Pos - 1)) Then
                              Temp = Index(Pos - 1)
                              Index(Pos - 1) = Index(Pos)
                              Index(Pos) = Temp
                         End If
                    Else
                         If Values(Index(Pos)) < Values(Index(Pos - 1)) Then
                              Temp = Index(Pos - 1)
                              Index(Pos - 1) = Index(Pos)
                              Index(Pos) = Temp
                         End If
                    End If
               Next k
          Next Pass

     End Sub

     ''' <summary>
     ''' Builds a random starting selection on top of the IndentLevel forced rows. It first adds a
     ''' random number of randomly drawn points, from 1 up to half of ShadeMode rounded, then fills
     ''' up to Num_Rows by repeatedly taking the candidate with the largest variance. Each point
     ''' goes in through EliminateColumn, which keeps Info_Matrix, Det_Value and Variances current.
     ''' With several blocks each point must come from a block whose quota in Group_Quota is not
     ''' used up, and quotas are decremented as points are taken.
     ''' </summary>
     Public Sub SampleAndUpdate(ByRef Comp_Mode As ReportUtilities.ReportLayout, ByRef Info_Matrix As Double(), ByRef Design As Double(,), ByRef Num_Points As Integer, ByRef Det_Value As Double, ByRef Variances As Double(), ByRef Selected As Integer(), ByRef Candidates As Integer(), ByRef Num_Rows As Integer, ByRef Group_Quota As Integer())

          Dim Attempts, k, Num_Free, Num_Random, Point, Group, Num_Selected, Position As Integer
          Dim Half As Integer = CInt(Comp_Mode.ShadeMode / 2)

          Num_Random = DrawRandomCount(Half)
          Num_Selected = Comp_Mode.IndentLevel
          ' Num_Free counts the points after the forced ones, and drawn points are offset by
          ' IndentLevel, so a forced point is never drawn.
          Num_Free = Num_Points - Comp_Mode.IndentLevel
          For k = 1 To Num_Random
               Attempts = 0
               Do
                    Point = DrawRandomCount(Num_Free) + Comp_Mode.IndentLevel
                    If Comp_Mode.RightMargin = 1 Then
                         Exit Do
                    End If
                    ' A point's block is its position after the forced points taken modulo
                    ' RightMargin, with 0 meaning the last block: with IndentLevel 2 and
                    ' RightMargin 3, point 7 is in block 2 and point 8 in block 3. After 100 draws
                    ' from full blocks the last draw is used anyway, and that block's quota can go
                    ' negative.
                    Group = (Point - Comp_Mode.IndentLevel) Mod Comp_Mode.RightMargin
                    If Group <= 0 Then
                         Group = Comp_Mode.RightMargin
                    End If
                    If Group_Quota(Group) <> 0 Then
                         Exit Do
                    End If
                    Attempts = Attempts + 1
               Loop While Attempts < 100
               If Comp_Mode.RightMargin <> 1 Then
                    Group_Quota(Group) = Group_Quota(Group) - 1
               End If
               EliminateColumn(Variances, Info_Matrix, Design, Num_Points, Comp_Mode.ShadeMode, Det_Value, Num_Selected, Selected, Point)
          Next k

          ' Greedy fill: one bubble pass over Candidates from Position to Num_Free brings the
          ' largest-variance candidate to Position. If that candidate's block is full, Position
          ' moves on and the next pass looks further down, for up to 100 tries.
          For k = 1 To Num_Rows - Comp_Mode.IndentLevel - Num_Random
               Position = Comp_Mode.IndentLevel + 1
               Attempts = 0
               Do
                    SortIndicesByValue(Variances, Candidates, Position, Num_Free, 1, 1)
                    If Position > UBound(Candidates) Then
                         ReDim Preserve Candidates(Position + 500)
                    End If
                    Point = Candidates(Position)
                    If Comp_Mode.RightMargin = 1 Then
                         Exit Do
                    End If
                    Group = (Point - Comp_Mode.IndentLevel) Mod Comp_Mode.RightMargin
                    If Group <= 0 Then
                         Group = Comp_Mode.RightMargin
                    End If
                    If Group_Quota(Group) <> 0 Then
                         Group_Quota(Group) = Group_Quota(Group) - 1
                         Exit Do
                    End If
                    Position = Position + 1
                    Attempts = Attempts + 1
               Loop While Attempts < 100
               EliminateColumn(Variances, Info_Matrix, Design, Num_Points, Comp_Mode.ShadeMode, Det_Value, Num_Selected, Selected, Point)
          Next k

     End Sub

     ''' <summary>
     ''' Multiplies out the last product in Expression. It finds the last operator matched by the
     ''' patterns in resources 1059092 and 319739, takes the operand on each side (a bracketed group
     ''' or a plain name), lets JoinSplitParts form every product of their terms with up to
     ''' Max_Order factors, and returns the expression with that span replaced. Position returns the
     ''' operator position, 0 when there is none (the expression comes back unchanged), or -1 on an
     ''' error, with the text in Error_Message.
     ''' </summary>
     Public Function ReadNextToken(ByRef Expression As String, ByRef Max_Order As Integer, ByRef Position As Integer, ByRef Error_Message As String) As String

          Dim Result As String = Nothing
          Dim Left_Start, Right_End As Integer
          Dim Left_Operand, Right_Operand, Ch, Inner As String
          Dim k, Length, Num_Terms, Depth As Integer
          Dim Work As String = Expression

          Error_Message = ""
          Do
               AppHelpers.ShowErrorInReport()
               Length = Len(Work)
               Position = 0
               ' Scanning from the right means the last operator in the text is handled first.
               For k = Length - 1 To 1 Step -1
                    Ch = Mid(Work, k, 2)
                    If Ch = StringTable5.GetResourceId(1059092) Then
                         Position = k + 1
                         Exit For
                    ElseIf Ch = StringTable5.GetResourceId(319739) Then
                         Position = k
                         Exit For
                    End If
               Next k

               If Position = 0 Then
                    Result = Work
                    Return Result
               End If

               ' An operator at the first character has no left operand, which is an error.
               If Position = 1 Then
                    Position = -1
                    Error_Message = StringTable5.GetResourceId(1059097)
                    Result = ""
                    Return Result
               End If

               Left_Operand = Mid(Work, Position - 1, 1)
               ' A left operand ending in the closing character is a bracketed group. The scan
               ' walks back to the matching opening character, collects the group into
               ' Left_Operand, and counts in Num_Terms the brackets that touch a factor joiner
               ' (78950).
               If Left_Operand = StringTable5.GetResourceId(55617) Then
                    Depth = 1
                    Num_Terms = 1
                    For k = Position - 2 To 1 Step -1
                         Ch = Mid(Work, k, 1)
                         Select Case Ch
                              Case StringTable5.GetResourceId(55889)
                                   Depth = Depth - 1
                                   Left_Operand = Ch & Left_Operand
                                   If k > 1 Then
                                        If Mid(Work, k - 1, 1) = StringTable5.GetResourceId(78950) Then
                                             Num_Terms = Num_Terms + 1
                                        End If
                                   End If
                              Case StringTable5.GetResourceId(55617)
                                   Depth = Depth + 1
                                   If Mid(Work, k + 1, 1) = StringTable5.GetResourceId(78950) Then
                                        Num_Terms = Num_Terms + 1
                                   End If
                                   Left_Operand = Ch & Left_Operand
                              Case Else
                                   Left_Operand = Ch & Left_Operand
                         End Select
                         Left_Start = k
                         If Depth = 0 Then
                              Exit For
                         End If
                    Next k

                    If Depth <> 0 Then
                         Error_Message = StringTable5.GetResourceId(1059146)
                         Position = -1
                         Return Result
                    End If

                    ' A group holding inner products is expanded first by recursion. If that
                    ' changes it, the group is replaced in Work and the whole scan restarts on the
                    ' new text.
                    If Num_Terms > 1 Then
                         Inner = ReadNextToken(Left_Operand, Max_Order, Position, Error_Message)
                         If Len(Error_Message) > 0 Then
                              Return Result
                         End If
                         If Position < 0 Then
                              Return Result
                         End If
                         If Inner <> Left_Operand Then
                              Work = FormattingHelpers.ReplaceAll(Work, Left_Operand, Inner)
                              Continue Do
                         End If
                    End If
               Else
                    ' A plain operand runs back to the nearest opening, closing, term-separator or
                    ' factor-joiner character, and Left_Start is its first position.
                    If Position <= 2 Then
                         Left_Start = Position - 1
                    Else
                         For k = Position - 2 To 1 Step -1
                              Ch = Mid(Work, k, 1)
                              Select Case Ch
                                   Case StringTable5.GetResourceId(55889), StringTable5.GetResourceId(78950), StringTable5.GetResourceId(312105), StringTable5.GetResourceId(55617)
                                        Left_Start = k + 1
                                        Exit For
                                   Case Else
                                        Left_Start = k
                                        Left_Operand = Ch & Left_Operand
                              End Select
                         Next k
                    End If
               End If
               Exit Do
          Loop

          ' The operator is located again because the recursive call above may have overwritten
          ' Position through ByRef.
          Length = Len(Work)
          Position = 0
          For k = Length - 1 To 1 Step -1
               Ch = Mid(Work, k, 2)
               If Ch = StringTable5.GetResourceId(1059092) Then
                    Position = k + 1
                    Exit For
               ElseIf Ch = StringTable5.GetResourceId(319739) Then
                    Position = k
                    Exit For
               End If
          Next k

          ' The right operand mirrors the left. A bracketed group runs to its matching closing
          ' character, with Num_Terms counting nested groups, and a plain name runs to the next
          ' delimiter; Right_End is the operand's last position.
          Right_Operand = Mid(Work, Position + 1, 1)
          If Right_Operand = StringTable5.GetResourceId(55889) Then
               Depth = 1
               Num_Terms = 1
               For k = Position + 2 To Length
                    Ch = Mid(Work, k, 1)
                    Select Case Ch
                         Case StringTable5.GetResourceId(55617)
                              Depth = Depth - 1
                              Right_Operand = Right_Operand & Ch
                         Case StringTable5.GetResourceId(55889)
                              Depth = Depth + 1
                              Num_Terms = Num_Terms + 1
                              Right_Operand = Right_Operand & Ch
                         Case Else
                              Right_Operand = Right_Operand & Ch
                    End Select
                    Right_End = k
                    If Depth = 0 Then
                         Exit For
                    End If
               Next k

               If Depth <> 0 Then
                    Error_Message = StringTable5.GetResourceId(1059165)
                    Position = -1
                    Return Result
               End If

               ' An expanded right group is used directly, with no restart of the scan.
               If Num_Terms > 1 Then
                    Right_Operand = ReadNextToken(Right_Operand, Max_Order, Position, Error_Message)
                    If Position < 0 Then
                         Return Result
                    End If
               End If
          Else
               If Position + 2 > Length Then
                    Right_End = Position + 1
               Else
                    For k = Position + 2 To Length
                         Ch = Mid(Work, k, 1)
                         Select Case Ch
                              Case StringTable5.GetResourceId(55889), StringTable5.GetResourceId(78950), StringTable5.GetResourceId(312105), StringTable5.GetResourceId(55617)
                                   Right_End = k - 1
                                   Exit For
                              Case Else
                                   Right_End = k
                                   Right_Operand = Right_Operand & Ch
                         End Select
                    Next k
               End If
          End If

          ' The combined terms from JoinSplitParts replace positions Left_Start to Right_End;
          ' setting k to Right_End skips the rest of the replaced span.
          Left_Operand = JoinSplitParts(Left_Operand, Right_Operand, Max_Order, Error_Message)
          If Len(Error_Message) > 0 Then
               Return Result
          End If

          Right_Operand = ""
          For k = 1 To Length
               If k < Left_Start Or k > Right_End Then
                    Right_Operand = Right_Operand & Mid(Work, k, 1)
               ElseIf k = Left_Start Then
                    Right_Operand = Right_Operand & Left_Operand
                    k = Right_End
               End If
          Next k
          ' Any pattern 1058710 the join produced is turned into the term separator, the same
          ' mapping ParseLine applies to its input.
          Right_Operand = FormattingHelpers.ReplaceAll(Right_Operand, StringTable5.GetResourceId(1058710), StringTable5.GetResourceId(312105))
          Result = Right_Operand
          Right_Operand = ""
          Left_Operand = ""
          Return Result

     End Function

     ''' <summary>
     ''' Counts the characters of Text equal to Ch but stops once the count passes Limit, so the
     ''' result is at most Limit + 1. With five matches and Limit 2 it returns 3, which is enough to
     ''' tell that a term is over the limit.
     ''' </summary>
     Public Function CountOccurrences(ByRef Text As String, ByRef Ch As String, ByRef Limit As Integer) As Double

          Dim Result As Double
          Dim k, Length As Integer
          Dim Count As Integer = 0

          Length = Len(Text)
          For k = 1 To Length
               If Mid(Text, k, 1) = Ch Then
                    Count = Count + 1
                    If Count > Limit Then
                         Exit For
                    End If
               End If
          Next k
          Result = Count
          Return Result

     End Function

     ''' <summary>
     ''' Forms the products of two operands. It strips enclosing bracket pairs from each, splits
     ''' each into its top-level terms, joins every left term to every right term with the factor
     ''' joiner (78950), and keeps a product only if it has at most Max_Order factors. The kept
     ''' products are joined with the term separator and wrapped in one bracket pair if either
     ''' operand had brackets. Two terms on each side give up to four products.
     ''' </summary>
     Public Function JoinSplitParts(ByRef Left_Text As String, ByRef Right_Text As String, ByRef Max_Order As Integer, ByRef Error_Message As String) As String

          Dim Result As String = Nothing
          Dim m As Object = Nothing
          Dim Num_Left, Num_Right As Integer
          Dim Left_Work, Right_Work As String
          Dim Left_Parts(), Right_Parts() As String
          Dim Done As Integer
          Dim Term, Joined As String
          Dim k, Left_Length, Right_Length, Num_Ops As Integer
          Dim Had_Brackets As Integer

          Error_Message = ""
          Left_Work = Left_Text
          Right_Work = Right_Text
          Had_Brackets = 0

          Do
               Left_Length = Len(Left_Work)
               ' Outer brackets are peeled repeatedly while the first and last characters are the
               ' opening and closing characters, stopping once fewer than 3 characters remain.
               If Left(Left_Work, 1) = StringTable5.GetResourceId(55889) And Right(Left_Work, 1) = StringTable5.GetResourceId(55617) Then
                    Left_Work = Mid(Left_Work, 2, Left_Length - 2)
                    Left_Length = Left_Length - 2
                    Had_Brackets = 1
                    Done = 0
                    If Left_Length < 3 Then
                         Done = 1
                    End If
               Else
                    Done = 1
               End If
          Loop Until Done = 1

          Do
               Right_Length = Len(Right_Work)
               If Left(Right_Work, 1) = StringTable5.GetResourceId(55889) And Right(Right_Work, 1) = StringTable5.GetResourceId(55617) Then
                    Right_Work = Mid(Right_Work, 2, Right_Length - 2)
                    Right_Length = Right_Length - 2
                    Had_Brackets = 1
                    Done = 0
                    If Right_Length < 3 Then
                         Done = 1
                    End If
               Else
                    Done = 1
               End If
          Loop Until Done = 1

          ' An operand that is empty after peeling is reported in Error_Message together with both
          ' original operands, and Nothing is returned.
          If Left_Length < 1 Or Right_Length < 1 Then
               Error_Message = StringTable5.GetResourceId(1059184) & Left_Text & StringTable5.GetResourceId(1059231) & Right_Text
               Return Result
          End If

          ' The arrays are sized by the operand lengths, enough for any number of terms, and they
          ' start empty as SplitIntoGroups requires.
          ReDim Left_Parts(Left_Length)
          ReDim Right_Parts(Right_Length)
          Call SplitIntoGroups(Left_Work, Num_Left, Left_Parts)
          Call SplitIntoGroups(Right_Work, Num_Right, Right_Parts)

          Joined = ""
          For k = 1 To Num_Left
               For m = 1 To Num_Right
                    Term = Left_Parts(k) & StringTable5.GetResourceId(78950) & Right_Parts(CInt(m))
                    ' A product that still holds a bracket or an expansion marker is kept whatever
                    ' its order; otherwise its joiner count must be at most Max_Order - 1. With
                    ' Max_Order 2, a two-factor left term times a one-factor right term has two
                    ' joiners and is dropped.
                    If InStr(Term, StringTable5.GetResourceId(55889)) > 0 Or InStr(Term, StringTable5.GetResourceId(78962)) > 0 Then
                         Num_Ops = 0
                    Else
                         Num_Ops = CInt(CountOccurrences(Term, StringTable5.GetResourceId(78950), Max_Order))
                    End If
                    If Num_Ops <= Max_Order - 1 Then
                         If Len(Joined) > 0 Then
                              Joined = Joined & StringTable5.GetResourceId(312105) & Term
                         Else
                              Joined = Term
                         End If
                    End If
               Next m
          Next k

          Array.Clear(Left_Parts, 0, Left_Parts.Length)
          Array.Clear(Right_Parts, 0, Right_Parts.Length)

          If Had_Brackets = 0 Or Len(Joined) = 0 Then
               Result = Joined
          Else
               Result = StringTable5.GetResourceId(55889) & Joined & StringTable5.GetResourceId(55617)
          End If
          Joined = ""
          Return Result

     End Function

     ''' <summary>
     ''' Expands Num_Items factor labels into all their products of up to Max_Order factors,
     ''' returned as one string. Each label comes first, then every pair, every triple and so on,
     ''' separated by the term separator (312105), with factors inside a product joined by 78950.
     ''' For three labels at order 2, the result lists the three labels followed by the products of
     ''' labels 1-2, 1-3 and 2-3.
     ''' </summary>
     Public Function BuildColumnLabels(ByRef Num_Items As Integer, ByRef Max_Order As Integer, ByRef Labels As String()) As String

          Dim Term As String = Nothing
          Dim k2 As Integer
          Dim Result As String
          Dim k, Item, Count, m, n As Integer
          Dim Codes() As String
          Dim Last, Max_Size, Limit As Integer
          Dim Order As Integer = Max_Order
          Dim Total As Double
          Dim Num_Codes As Integer
          Dim Combos As Double
          Dim Joined As String
          Dim New_Codes() As String

          ' The order is lowered until the term count, the sum of C(Num_Items, k) for k up to the
          ' order, is at most 2000, but never below 1. With 20 labels, order 4 gives 20 + 190 +
          ' 1140 + 4845 = 6195 terms, so order 3 (1350 terms) is used.
          Limit = 2000
          Do
               Total = 0.0
               For k = 1 To Order
                    Combos = 1.0
                    For m = 1 To k
                         Combos = Combos * (Num_Items - m + 1) / m
                    Next m
                    Total = Total + Combos
               Next k
               If Total > Limit Then
                    Order = Order - 1
               End If
          Loop While Total > Limit And Order > 1

          ReDim Codes(Num_Items)
          Joined = ""
          For k = 1 To Num_Items
               If Order > 1 Then
                    ' Each item gets the one-character code Chr(k + 64), so item 1 is A, and a
                    ' product is the string of its items' codes. The codes are needed only when
                    ' Order > 1, the only case in which the product loop runs.
                    Codes(k) = Chr(k + 64)
               End If
               If k = 1 Then
                    Joined = Labels(k)
               Else
                    Joined = Joined & StringTable5.GetResourceId(312105) & Labels(k)
               End If
          Next k

          Num_Codes = Num_Items
          If Order > Num_Items Then
               Max_Size = Num_Items
          Else
               Max_Size = Order
          End If

          ' Products of size k come from those of size k - 1 by appending each item whose code is
          ' larger than the last one, so each set of items appears once, in increasing order.
          ' New_Codes gets room for C(Num_Items, k) plus 10, which absorbs rounding in the
          ' floating-point count.
          For k = 2 To Max_Size
               Combos = 1.0
               For m = 1 To k
                    Combos = Combos * (Num_Items - m + 1) / m
               Next m
               Combos = Int(Combos + 10.0)
               ReDim New_Codes(CInt(Combos))
               Count = 0
               For m = 1 To Num_Codes
                    Last = Asc(Right(Codes(m), 1)) - 64
                    For n = Last + 1 To Num_Items
                         Count = Count + 1
                         New_Codes(Count) = Codes(m) & Chr(n + 64)
                    Next n
               Next m
               Num_Codes = Count
               ReDim Codes(Num_Codes)
               For m = 1 To Count
                    Codes(m) = New_Codes(m)
                    ' The code string is turned back into labels by subtracting 64 from each
                    ' character's code.
                    For k2 = 1 To Len(New_Codes(m))
                         Item = Asc(Mid(New_Codes(m), k2, 1)) - 64
                         If k2 = 1 Then
                              Term = Labels(Item)
                         Else
                              Term = Term & StringTable5.GetResourceId(78950) & Labels(Item)
                         End If
                    Next k2
                    Joined = Joined & StringTable5.GetResourceId(312105) & Term
               Next m
          Next k

          Codes = Nothing
          New_Codes = Nothing
          Result = Joined
          Joined = ""
          Return Result

     End Function

     ''' <summary>
     ''' Expands the first chain of factors linked by the expansion marker (78962) into every
     ''' product of its factors up to Max_Order, through BuildColumnLabels, and splices the result
     ''' into Formula in place of the chain. It then recurses until no marker is left. Position is 0
     ''' when Formula had no marker, and -1 on error, with the reason in Error_Message.
     ''' </summary>
     Public Function ParseFormulaTerms(ByRef Formula As String, ByRef Max_Order As Integer, ByRef Position As Integer, ByRef Error_Message As String) As String

          Dim Pieces() As String = Nothing
          Dim Result As String = Nothing
          Dim Factors(), Originals() As String
          Dim Factor As String
          Dim k As Integer
          Dim Ch As String
          Dim m As Integer
          Dim Length As Integer
          Dim Depth As Integer
          Dim Capacity As Integer
          Dim Order As Integer
          Dim Num_Factors As Integer
          Dim Num_Pieces As Integer
          Dim In_Bracket As Integer
          Dim Expanded, Joined As String

          Error_Message = ""
          Length = Len(Formula)
          Position = InStr(Formula, StringTable5.GetResourceId(78962))
          If Position = 0 Then
               Result = Formula
               Return Result
          End If

          Capacity = 10
          ReDim Factors(Capacity)
          Num_Factors = 1
          Factors(Num_Factors) = ""
          In_Bracket = 0
          ' The first factor is read leftwards from the marker. It stops at an unbracketed opening
          ' character or at a term separator, factor joiner or marker, and a bracketed group is
          ' read whole up to its opening character. One of those separators at position 1 leaves
          ' no factor and is an error.
          For k = Position - 1 To 1 Step -1
               AppHelpers.ShowErrorInReport()
               Ch = Mid(Formula, k, 1)
               If In_Bracket = 0 Then
                    If Ch = StringTable5.GetResourceId(55889) Then
                         Exit For
                    End If
                    If Ch = StringTable5.GetResourceId(78950) Or Ch = StringTable5.GetResourceId(312105) Or Ch = StringTable5.GetResourceId(78962) Or k = 1 Then
                         If k = 1 And (Ch = StringTable5.GetResourceId(78950) Or Ch = StringTable5.GetResourceId(312105) Or Ch = StringTable5.GetResourceId(78962)) Then
                              Error_Message = StringTable5.GetResourceId(1059242)
                              Position = -1
                              Return Result
                         End If
                         If Ch = StringTable5.GetResourceId(78950) Or Ch = StringTable5.GetResourceId(312105) Or Ch = StringTable5.GetResourceId(78962) Then
                              Exit For
                         End If
                         If k = 1 Then
                              Factors(Num_Factors) = Ch & Factors(Num_Factors)
                         End If
                    ElseIf Ch = StringTable5.GetResourceId(55617) Then
                         In_Bracket = 1
                         Factors(Num_Factors) = Ch & Factors(Num_Factors)
                    Else
                         Factors(Num_Factors) = Ch & Factors(Num_Factors)
                    End If
               Else
                    If Ch = StringTable5.GetResourceId(55889) Then
                         In_Bracket = 0
                         Factors(Num_Factors) = Ch & Factors(Num_Factors)
                         Exit For
                    Else
                         Factors(Num_Factors) = Ch & Factors(Num_Factors)
                    End If
               End If
          Next k

          If In_Bracket <> 0 Then
               Error_Message = StringTable5.GetResourceId(1059146)
               Position = -1
               Return Result
          End If

          ' Each pass reads one more factor to the right of Position. Another marker sets Position
          ' to the next factor's start and the loop continues, while a closing character, term
          ' separator or factor joiner at depth 0, or the end of the text, ends the chain with
          ' Position 0. Factors grows by 10 when full.
          Do
               Num_Factors = Num_Factors + 1
               If Num_Factors > Capacity Then
                    Capacity = Num_Factors + 10
                    ReDim Preserve Factors(Capacity)
               End If
               Factors(Num_Factors) = ""
               Depth = 0
               For k = Position + 1 To Length
                    Ch = Mid(Formula, k, 1)
                    If Depth = 0 Then
                         If k = Length Then
                              ' A chain may not end with any character of resource 1059303, and a
                              ' final closing character belongs to an enclosing group, so it is
                              ' left out of the factor.
                              If InStr(StringTable5.GetResourceId(1059303), Ch) > 0 Then
                                   Error_Message = StringTable5.GetResourceId(1059310)
                                   Position = -1
                                   Return Result
                              End If
                              If Ch = StringTable5.GetResourceId(55617) Then
                                   Position = 0
                                   Exit For
                              End If
                              Factors(Num_Factors) = Factors(Num_Factors) & Ch
                              Position = 0
                              Exit For
                         End If
                         If Ch = StringTable5.GetResourceId(78962) Then
                              Position = k
                              Exit For
                         End If
                         If Ch = StringTable5.GetResourceId(55617) Or Ch = StringTable5.GetResourceId(78950) Or Ch = StringTable5.GetResourceId(312105) Then
                              Position = 0
                              Exit For
                         End If
                         If Ch = StringTable5.GetResourceId(55889) Then
                              Depth = Depth + 1
                              Factors(Num_Factors) = Factors(Num_Factors) & Ch
                         Else
                              Factors(Num_Factors) = Factors(Num_Factors) & Ch
                         End If
                    Else
                         If Ch = StringTable5.GetResourceId(55617) Then
                              Depth = Depth - 1
                              Factors(Num_Factors) = Factors(Num_Factors) & Ch
                         Else
                              If Ch = StringTable5.GetResourceId(55889) Then
                                   Depth = Depth + 1
                              End If
                              Factors(Num_Factors) = Factors(Num_Factors) & Ch
                         End If
                         If k = Length Then
                              Position = 0
                         End If
                    End If
               Next k

               If Depth <> 0 Then
                    Error_Message = StringTable5.GetResourceId(1059165)
                    Position = -1
                    Return Result
               End If

               If Len(Factors(Num_Factors)) = 0 Or Len(Factors(Num_Factors)) = 0 Then
                    Error_Message = StringTable5.GetResourceId(1059373)
                    Position = -1
                    Return Result
               End If
          Loop While Position > 0

          ' Originals keeps each factor as written so the chain can later be found in Formula
          ' exactly. A factor may carry its own order after separator 1058702; that order must be
          ' numeric and then overrides Max_Order for the whole chain, the last such suffix
          ' winning.
          ReDim Preserve Factors(Num_Factors)
          ReDim Originals(Num_Factors)
          Order = Max_Order
          For m = 1 To Num_Factors
               Originals(m) = Factors(m)
               Factor = Factors(m)
               FormattingHelpers.RemoveFirst(Factor, StringTable5.GetResourceId(80413))
               If InStr(Factor, StringTable5.GetResourceId(1058702)) > 0 Then
                    Num_Pieces = TextUtilities.SplitByAnyChar(Factor, StringTable5.GetResourceId(1058702), Pieces)
                    If Num_Pieces = 2 Then
                         If IsNumeric(Pieces(2)) Then
                              Order = CInt(Val(Pieces(2)))
                         Else
                              Error_Message = StringTable5.GetResourceId(318072) & Factors(m)
                              Position = -1
                              Return Result
                         End If
                         Factors(m) = Pieces(1)
                    Else
                         Error_Message = StringTable5.GetResourceId(318072) & Factors(m)
                         Position = -1
                         Return Result
                    End If
               End If
          Next m

          ReDim Pieces(Num_Factors)
          For m = 1 To Num_Factors
               ' Factors that contain a chain of their own are expanded first, using the same
               ' order.
               If InStr(Factors(m), StringTable5.GetResourceId(78962)) > 0 Then
                    Pieces(m) = ParseFormulaTerms(Factors(m), Order, Position, Error_Message)
                    If Position < 0 Then
                         Return Result
                    End If
               Else
                    Pieces(m) = Factors(m)
               End If
          Next m

          Expanded = BuildColumnLabels(Num_Factors, Order, Pieces)
          Joined = ""
          For m = 1 To Num_Factors
               If m = 1 Then
                    Joined = Originals(m)
               Else
                    Joined = Joined & StringTable5.GetResourceId(78962) & Originals(m)
               End If
          Next m

          ' Every copy of the chain as written, markers and order suffixes included, is replaced
          ' by the expansion; markers still present belong to later chains, which the recursion
          ' handles.
          Joined = FormattingHelpers.ReplaceAll(Formula, Joined, Expanded)
          If InStr(Joined, StringTable5.GetResourceId(78962)) > 0 Then
               Joined = ParseFormulaTerms(Joined, Order, Position, Error_Message)
               If Len(Error_Message) > 0 Then
                    Return Result
               End If
          End If

          Result = Joined
          Factors = Nothing
          Pieces = Nothing
          Expanded = ""
          Joined = ""
          Return Result

     End Function

     ''' <summary>
     ''' Finds an opening pair (resource 1059402) with a matching closing pair (resource 1059407)
     ''' and deletes the first character of the opening pair and the last character of the closing
     ''' pair. It repeats on the result until the text stops changing. For an opening pair at
     ''' position 3 whose closing pair ends at 10, characters 3 and 10 are dropped and characters 4
     ''' to 9 keep their order.
     ''' </summary>
     Public Function ReplaceSubstringPairs(ByRef Text As String) As String

          Dim Head, Middle, Tail, Result, Ch, Pair As String
          Dim k, Start, Open_Pos, Close_Pos, Length, Depth As Integer
          Dim Work As String = Text

          Start = 1
          Do
               Open_Pos = InStr(Start, Work, StringTable5.GetResourceId(1059402))
               If Open_Pos > 0 Then
                    Close_Pos = InStr(Open_Pos, Work, StringTable5.GetResourceId(1059407))
               Else
                    Close_Pos = 0
               End If

               If Open_Pos > 0 And Close_Pos > 0 Then
                    ' Depth starts at 2, and a closing pair counts only when the depth is back at
                    ' 2, so closing pairs belonging to groups opened inside are passed over. An
                    ' opening pair with no match moves the search start past it.
                    Depth = 2
                    Length = Len(Work)
                    Close_Pos = 0
                    For k = Open_Pos + 2 To Length - 1
                         Ch = Mid(Work, k, 1)
                         Pair = Mid(Work, k, 2)
                         If Pair = StringTable5.GetResourceId(1059407) And Depth = 2 Then
                              Close_Pos = k + 1
                              Exit For
                         End If
                         Select Case Ch
                              Case StringTable5.GetResourceId(55617)
                                   Depth = Depth - 1
                              Case StringTable5.GetResourceId(55889)
                                   Depth = Depth + 1
                         End Select
                    Next k

                    If Close_Pos = 0 Then
                         Start = Open_Pos + 1
                    Else
                         If Open_Pos = 1 Then
                              Head = ""
                         Else
                              Head = Left(Work, Open_Pos - 1)
                         End If
                         If Close_Pos > 0 Then
                              Middle = Mid(Work, Open_Pos + 1, Close_Pos - Open_Pos - 1)
                              If Close_Pos >= Length Then
                                   Tail = ""
                              Else
                                   Tail = Right(Work, Length - Close_Pos)
                              End If
                              Work = Head & Middle & Tail
                         End If
                         Exit Do
                    End If
               Else
                    Exit Do
               End If
          Loop

          ' The recursion repeats the search on the changed text, and unchanged text ends it.
          If Work <> Text Then
               Work = ReplaceSubstringPairs(Work)
          End If

          Result = Work
          Work = ""
          Return Result

     End Function

     ''' <summary>
     ''' Rewrites bracketed regions in Expression until a full scan finds nothing to change. A
     ''' region starts with the opening character at position 1 or with one of the pairs in
     ''' resources 1059402 and 1059417. The scan follows the depth to the matching close (the
     ''' closing character, or pair 1059407 or 1059412), and when the region is long enough it
     ''' replaces every copy of it with a shorter form. That form drops the enclosing characters
     ''' and, in some cases, adds the term separator or the closing character. After each
     ''' replacement the scan starts over from the beginning.
     ''' </summary>
     Public Function NormalizeExpression(ByRef Expression As String) As String

          Dim Segment, Inner, Result, Next_Ch, Pair, Lead As String
          Dim First_Pass, k, m, Length, Depth As Integer
          Dim Work As String = Expression

          While True
               Length = Len(Work)
               Depth = 0
               First_Pass = 0
               For k = 1 To Length - 1
                    ' At k = 1 this inner loop runs twice, first checking the single character and
                    ' then the pair starting there; at every other k it runs once, for the pair.
                    Do
                         If k = 1 And First_Pass = 0 Then
                              Pair = Mid(Work, k, 1)
                         Else
                              Pair = Mid(Work, k, 2)
                         End If

                         Select Case Pair
                              Case StringTable5.GetResourceId(55889)
                                   Depth = Depth + 1
                                   For m = k + 1 To Length
                                        Pair = Mid(Work, m, 2)
                                        Select Case Pair
                                             Case StringTable5.GetResourceId(1059407)
                                                  Depth = Depth - 2
                                                  If Depth <= 0 Then
                                                       ' A close by pair 1059407 that is followed by
                                                       ' anything other than the term separator or the
                                                       ' closing character ends the search for this region
                                                       ' without a change.
                                                       If m + 2 < Length Then
                                                            Next_Ch = Mid(Work, m + 2, 1)
                                                            If Not (Next_Ch = StringTable5.GetResourceId(312105) Or Next_Ch = StringTable5.GetResourceId(55617)) Then
                                                                 Exit For
                                                            End If
                                                       End If
                                                       If m - k > 4 Then
                                                            Segment = Mid(Work, k, m + 2 - k)
                                                            Inner = Mid(Segment, 2, Len(Segment) - 2)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                                  Depth = Depth + 1
                                             Case StringTable5.GetResourceId(1059412)
                                                  Depth = Depth - 1
                                                  If Depth <= 0 Then
                                                       If m - k > 1 Then
                                                            Segment = Mid(Work, k, m + 2 - k)
                                                            Inner = Mid(Segment, 2, Len(Segment) - 3) & StringTable5.GetResourceId(312105)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                             Case StringTable5.GetResourceId(55617)
                                                  Depth = Depth - 1
                                                  If Depth <= 0 Then
                                                       If m - k > 1 Then
                                                            Segment = Mid(Work, k, m - k + 1)
                                                            Inner = Mid(Segment, 2, Len(Segment) - 2)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                             Case Else
                                                  Lead = Left(Pair, 1)
                                                  Select Case Lead
                                                       Case StringTable5.GetResourceId(55889)
                                                            Depth = Depth + 1
                                                       Case StringTable5.GetResourceId(55617)
                                                            Depth = Depth - 1
                                                            If Depth <= 0 Then
                                                                 Exit For
                                                            End If
                                                  End Select
                                        End Select
                                   Next m

                              Case StringTable5.GetResourceId(1059402)
                                   Depth = Depth + 2
                                   For m = k + 2 To Length
                                        Pair = Mid(Work, m, 2)
                                        Select Case Pair
                                             Case StringTable5.GetResourceId(1059407)
                                                  Depth = Depth - 2
                                                  If Depth <= 0 Then
                                                       If m + 2 < Length Then
                                                            Next_Ch = Mid(Work, m + 2, 1)
                                                            If Not (Next_Ch = StringTable5.GetResourceId(312105) Or Next_Ch = StringTable5.GetResourceId(55617)) Then
                                                                 Exit For
                                                            End If
                                                       End If
                                                       If m - k > 2 Then
                                                            Segment = Mid(Work, k, m - k + 2)
                                                            Inner = Mid(Segment, 2, Len(Segment) - 2)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                                  Depth = Depth + 1
                                             Case StringTable5.GetResourceId(1059412)
                                                  Depth = Depth - 1
                                                  If Depth <= 1 Then
                                                       If m - k > 2 Then
                                                            Segment = Mid(Work, k, m - k + 2)
                                                            Inner = StringTable5.GetResourceId(55889) & Mid(Segment, 3, Len(Segment) - 4) & StringTable5.GetResourceId(312105)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                             Case Else
                                                  Lead = Left(Pair, 1)
                                                  Select Case Lead
                                                       Case StringTable5.GetResourceId(55889)
                                                            Depth = Depth + 1
                                                       Case StringTable5.GetResourceId(55617)
                                                            Depth = Depth - 1
                                                            If Depth <= 0 Then
                                                                 Exit For
                                                            End If
                                                  End Select
                                        End Select
                                   Next m
                                   Depth = Depth - 1

                              Case StringTable5.GetResourceId(1059417)
                                   Depth = Depth + 1
                                   For m = k + 2 To Length
                                        Pair = Mid(Work, m, 2)
                                        Select Case Pair
                                             Case StringTable5.GetResourceId(55617)
                                                  Depth = Depth - 1
                                                  If Depth <= 0 Then
                                                       If m - k > 2 Then
                                                            Segment = Mid(Work, k, Length - k + 1)
                                                            Inner = StringTable5.GetResourceId(312105) & Mid(Segment, 3, Len(Segment) - 3)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                             Case StringTable5.GetResourceId(1059407)
                                                  Depth = Depth - 2
                                                  If Depth <= 0 Then
                                                       If m + 2 < Length Then
                                                            Next_Ch = Mid(Work, m + 2, 1)
                                                            If Not (Next_Ch = StringTable5.GetResourceId(312105) Or Next_Ch = StringTable5.GetResourceId(55617)) Then
                                                                 Exit For
                                                            End If
                                                       End If
                                                       If m - k > 2 Then
                                                            Segment = Mid(Work, k, m - k + 2)
                                                            Inner = StringTable5.GetResourceId(312105) & Mid(Segment, 3, Len(Segment) - 4) & StringTable5.GetResourceId(55617)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                                  Depth = Depth + 1
                                             Case StringTable5.GetResourceId(1059412)
                                                  Depth = Depth - 1
                                                  If Depth <= 0 Then
                                                       If m - k > 2 Then
                                                            Segment = Mid(Work, k, m - k + 2)
                                                            Inner = StringTable5.GetResourceId(312105) & Mid(Segment, 3, Len(Segment) - 4) & StringTable5.GetResourceId(312105)
                                                            Work = FormattingHelpers.ReplaceAll(Work, Segment, Inner)
                                                            Continue While
                                                       End If
                                                  End If
                                             Case Else
                                                  Lead = Left(Pair, 1)
                                                  Select Case Lead
                                                       Case StringTable5.GetResourceId(55889)
                                                            Depth = Depth + 1
                                                       Case StringTable5.GetResourceId(55617)
                                                            Depth = Depth - 1
                                                            If Depth <= 0 Then
                                                                 Exit For
                                                            End If
                                                  End Select
                                        End Select
                                   Next m
                                   Depth = Depth - 1
                         End Select

                         If First_Pass <> 0 Then
                              Exit Do
                         End If
                         First_Pass = 1
                    Loop
               Next k
               ' Reaching this point means a full scan made no replacement.
               Exit While
          End While

          Result = Work
          Work = ""
          Return Result

     End Function

     ''' <summary>
     ''' Splits Text at term separators (312105) outside brackets, appending characters to
     ''' Groups(1), Groups(2) and so on, and returns the number of groups in Count; separators
     ''' inside a bracketed group stay in that group. A trailing separator does not create an empty
     ''' last group, and empty text gives Count 1. Groups must start empty and large enough, since
     ''' text is appended to what is already there, and it is resized to Count at the end.
     ''' </summary>
     Public Sub SplitIntoGroups(ByRef Text As String, ByRef Count As Integer, ByRef Groups As String())

          Dim Ch As String = Nothing
          Dim k As Integer
          Dim Depth As Integer = 0

          Count = 1
          For k = 1 To Len(Text)
               Ch = Mid(Text, k, 1)
               Select Case Ch
                    Case StringTable5.GetResourceId(55889)
                         Depth = Depth + 1
                         Groups(Count) = Groups(Count) & Ch
                    Case StringTable5.GetResourceId(55617)
                         Depth = Depth - 1
                         Groups(Count) = Groups(Count) & Ch
                    Case StringTable5.GetResourceId(312105)
                         If Depth <= 0 Then
                              Count = Count + 1
                         Else
                              Groups(Count) = Groups(Count) & Ch
                         End If
                    Case Else
                         Groups(Count) = Groups(Count) & Ch
               End Select
          Next k
          If Ch = StringTable5.GetResourceId(312105) Then
               Count = Count - 1
          End If
          ReDim Preserve Groups(Count)

     End Sub

End Module
End Namespace
