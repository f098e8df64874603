' Builds the data a repeated-measures mixed-model simulation needs and draws simulated subject
' responses from it. SetupVarianceGroups fills one covariance matrix per variance group from panel
' settings, checks that each can be factored, and stores the factor in VcLower. ReadPanelInput
' fills the per-column sample-size arrays NArray. BuildCombinationMeans fills the cell-mean grid
' and each column's group number. BuildSubjectData reads all three, taking VcLower, NArray, Mean
' and Group as inputs, and draws each subject's response vector through ApplyCovarianceAdjustment.
' BuildFixedAndRandomTerms separately describes the fixed and random terms of the model.
Imports PASS_2010

Namespace Charting
Module ModelBuilder

    ''' <summary>
    ''' With id = 0 this builds the fixed-effects term list from the active model terms; any other
    ''' id builds the random-effects part, chosen by Mxm.RandomType.
    ''' </summary>
    Public Sub BuildFixedAndRandomTerms(ByRef id As Integer, ByRef Mxm As MixedModelData.MxM_Type)
       Dim t As Integer

       Select Case id
       Case 0
          ' Fixed effects model
          Mxm.Fixed.NumTerms = Mxm.Mdl.NumTerms
          ' Terms is sized for every model term because the active count is not yet known;
          ' NumTerms is overwritten with the real count after the loop.
          ReDim Mxm.Fixed.Terms(Mxm.Mdl.NumTerms)
          Dim i As Integer, j As Integer
          Dim t2 As Integer
          ' t counts active terms only, so the active terms are packed into Terms(1..t) with no
          ' gaps where inactive terms were skipped.
          t = 0
          For i = 1 To Mxm.Mdl.NumTerms
             If Mxm.Mdl.Term(i).Active = 1 Then
                t = t + 1
                ' The first active label starts OutModel and later ones are appended with " + ".
                ' For example, active terms labelled A, B and A*B give "A + B + A*B".
                If t = 1 Then
                   Mxm.Fixed.OutModel = Mxm.Mdl.Term(i).Label
                Else
                   Mxm.Fixed.OutModel = Mxm.Fixed.OutModel & " + " & Mxm.Mdl.Term(i).Label
                End If
                With Mxm.Fixed.Terms(t)
                   .Name = Mxm.Mdl.Term(i).Label
                   .NumVars = Mxm.Mdl.Term(i).NumFactors
                   ReDim .Vars(.NumVars)
                   For j = 1 To .NumVars
                      ' Factor(j) holds the index of another model term. The variable therefore
                      ' takes that term's label as its name and its index as VarNo.
                      t2 = Mxm.Mdl.Term(i).Factor(j)
                      .Vars(j).VarName = Mxm.Mdl.Term(t2).Label
                      .Vars(j).VarNo = t2
                      .Vars(j).internalType = 2
                   Next j
                End With
             End If
          Next i
          ' NumTerms now matches the packed entries. Callers must not read Terms beyond t, even
          ' though the array is larger.
          Mxm.Fixed.NumTerms = t
       Case Else
          Select Case Mxm.RandomType
          ' RandomType 0 means no random terms. Random(0) is given an empty term list so later
          ' code sees zero terms instead of an unallocated array.
          Case 0
             Mxm.Random(0).NumTerms = 0
             ReDim Mxm.Random(0).Terms(Mxm.Random(0).NumTerms)
          Case Else
             'Slopes are fixed but intercepts are random
             Mxm.Random(1).NumTerms = 1
             ReDim Mxm.Random(1).Terms(Mxm.Random(1).NumTerms)
             Mxm.Random(1).OutModel = "Idntcp"
             With Mxm.Random(1)
                .Terms(1).Name = "Idntcp"
                .Terms(1).NumVars = 1
                ReDim .Terms(1).Vars(.Terms(1).NumVars)
                .Terms(1).Vars(1).VarName = "Idntcp"
                .Terms(1).Vars(1).VarNo = 5
                .Terms(1).Vars(1).internalType = 2
             End With
          End Select
       End Select
    End Sub

    ''' <summary>
    ''' Fills Combo(id).Mean with one cell mean per (row, column) and records each column's variance
    ''' group and factor levels. Columns are the crossed levels of terms 1 and 2, and rows the
    ''' crossed levels of terms 3 and 4. The loops assume NumCols and NumRows equal those level
    ''' products.
    ''' </summary>
    Public Sub BuildCombinationMeans(ByRef id As Integer, ByRef Mxm As MixedModelData.MxM_Type)
       Dim t As Double
       Dim r As Integer, c As Integer, r2 As Integer, col As Integer
       Dim t2 As Integer, i As Integer, t3 As Integer
       ' Mean, Group, ColLevel and RowLevel are all re-created on each call, so results from an
       ' earlier id are discarded for the shared ColLevel and RowLevel arrays.
       ReDim Mxm.Mdl.Combo(id).Mean(Mxm.Mdl.NumRows, Mxm.Mdl.NumCols)
       ReDim Mxm.Mdl.Combo(id).Group(Mxm.Mdl.NumCols)
       ReDim Mxm.Mdl.ColLevel(Mxm.Mdl.NumCols)
       For c = 0 To Mxm.Mdl.NumCols
          ReDim Mxm.Mdl.ColLevel(c).Level(2)
       Next c
       ReDim Mxm.Mdl.RowLevel(Mxm.Mdl.NumRows)
       For r = 0 To Mxm.Mdl.NumRows
          ReDim Mxm.Mdl.RowLevel(r).Level(2)
       Next r
       ' c is a single running cell counter across all four nested loops. It indexes PatternExt,
       ' so the pattern arrays must be laid out column by column, with rows varying fastest inside
       ' each column.
       c = 0
       Dim t1 As Integer, vc As Integer, row As Integer
       For t1 = 1 To Mxm.Mdl.Term(1).NumLevels
          For t2 = 1 To Mxm.Mdl.Term(2).NumLevels
             ' Term 2 varies fastest. For example, with 3 levels in term 2, t1 = 2 and t2 = 1 give
             ' column 4.
             col = t2 + (t1 - 1) * Mxm.Mdl.Term(2).NumLevels
             ' The group for a column comes from term 1's level when GrpFactor is 1, from term 2's
             ' level when it is 2, and is 1 otherwise. This matches the NumVCGrps counts set in
             ' SetupVarianceGroups.
             Select Case Mxm.Mdl.GrpFactor
             Case 1
                vc = t1
             Case 2
                vc = t2
             Case Else
                vc = 1
             End Select
             Mxm.Mdl.Combo(id).Group(col) = vc
             For t3 = 1 To Mxm.Mdl.Term(3).NumLevels
                For i = 1 To Mxm.Mdl.Term(4).NumLevels
                      ' Term 4 varies fastest within the rows, so with 2 levels in term 4, t3 = 2
                      ' and i = 1 give row 3.
                      row = i + (t3 - 1) * Mxm.Mdl.Term(4).NumLevels
                      Mxm.Mdl.RowLevel(row).Level(1) = t3
                      Mxm.Mdl.RowLevel(row).Level(2) = i
                      ' Each cell mean starts at the baseline and adds PatternExt(c) *
                      ' DDiffCombo(id) for every active term among terms 1 to 15. A cell whose
                      ' active patterns are all zero therefore keeps the baseline mean. Term must
                      ' hold at least 15 entries.
                      t = Mxm.Mdl.BaselineMean
                      c = c + 1
                      For r2 = 1 To 15
                         If Mxm.Mdl.Term(r2).Active = 1 Then
                            t = t + Mxm.Mdl.Term(r2).PatternExt(c) * Mxm.Mdl.Term(r2).DDiffCombo(id)
                         End If
                      Next r2
                      Mxm.Mdl.Combo(id).Mean(row, col) = t
                Next i
             Next t3
             ' Level(0) holds the variance group, and Level(1) and Level(2) hold the levels of
             ' terms 1 and 2 for this column.
             Mxm.Mdl.ColLevel(col).Level(0) = vc
             Mxm.Mdl.ColLevel(col).Level(1) = t1
             Mxm.Mdl.ColLevel(col).Level(2) = t2
          Next t2
       Next t1
    End Sub

    ''' <summary>
    ''' Draws a response vector for every subject, column by column, using column counts from
    ''' NArray(d.NArray), means from Combo(d.Combo) and the VcLower factor of the column's variance
    ''' group. NArray(...).N(0) is reset and rebuilt as the total subject count.
    ''' </summary>
    Public Sub BuildSubjectData(ByRef d As MixedModelData.MxM_Type, ByRef Sheet As SpreadsheetFrm)
       Dim fromSheet As Integer
       Dim wr As SpreadDefaults.ValueType
       Dim combo As Integer, row As Integer, v1 As Double
       Dim n As Integer, i As Integer, col As Integer, m() As Double, j As Integer, sub1 As Integer
       Dim subj As Integer

       wr.VarNo = 1
       wr.Row = 0
       combo = d.Combo
       ' Subject is sized from NumSubjects for the current NArray index. That count must be at
       ' least the sum of N(1..NumCols), or the subject index below runs past the array.
       ReDim d.Mdl.Combo(combo).Subject(d.Mdl.NumSubjects(d.NArray))
       ' sub1 numbers subjects consecutively across all columns. For example, N = (3, 2) gives
       ' subjects 1 to 3 in column 1 and subjects 4 and 5 in column 2, and N(0) ends at 5.
       sub1 = 0
       d.Mdl.NArray(d.NArray).N(0) = 0
       For col = 1 To d.Mdl.NumCols
          ' m is rebuilt for each column as that column's vector of row means, indexed 1..NumRows,
          ' to match what ApplyCovarianceAdjustment expects.
          ReDim m(d.Mdl.NumRows)
          n = d.Mdl.NArray(d.NArray).N(col)
          d.Mdl.NArray(d.NArray).N(0) = d.Mdl.NArray(d.NArray).N(0) + n
          ' i is the variance group that BuildCombinationMeans stored for this column. It selects
          ' which group's factor shapes this column's draws.
          i = d.Mdl.Combo(combo).Group(col)
          For row = 1 To d.Mdl.NumRows
             m(row) = d.Mdl.Combo(combo).Mean(row, col)
          Next row
          For subj = 1 To n
             sub1 = sub1 + 1
             d.Mdl.Combo(combo).Subject(sub1).Col = col
             If fromSheet = 0 Then
                ' The subject's responses are the column means plus correlated normal noise drawn
                ' through the group's VcLower factor.
                Call ApplyCovarianceAdjustment(d.Mdl.NumRows, m, d.Mdl.Groups(i).VcLower, d.Mdl.Combo(combo).Subject(sub1).Y)
             Else
                ' In this branch the values are read from variable 1 of the sheet, one sheet row
                ' per measurement, continuing down the sheet across subjects in the same order as
                ' sub1.
                ReDim d.Mdl.Combo(d.Combo).Subject(sub1).Y(d.Mdl.NumRows)
                For j = 1 To d.Mdl.NumRows
                   wr.Row = wr.Row + 1
                   v1 = StatTransferBridge.ReadVariableValue(wr, Sheet)
                   ' A cell equal to the missing-value sentinel is not stored, so that entry of Y
                   ' keeps its ReDim default of zero.
                   If v1 = AppGlobals.MinDoubleLimit Then
                      v1 = 0
                   Else
                      d.Mdl.Combo(combo).Subject(sub1).Y(j) = v1
                   End If
                Next j
             End If
          Next subj
       Next col
       v1 = 0
    End Sub

    ''' <summary>
    ''' Fills d.Mdl.NArray with per-column sample sizes from the panel. Any failure sets
    ''' d.FormError, shows the panel when the sheet holds the data, and leaves early, so callers
    ''' must check FormError.
    ''' </summary>
    Public Sub ReadPanelInput(ByRef d As MixedModelData.MxM_Type, ByRef varNames() As PassStructures.WorksheetData, ByRef Sheet As PanelFrm)
       Dim i As Integer, j As Integer, p As Integer, cnt As Integer
       Dim N() As Double, vo() As Integer, v As Double
       Dim cn As String, varname As String
       Dim wr As SpreadDefaults.ValueType

       ' A value of 0 means sizes are given either as a sheet column, marked by "=" in the text,
       ' or as a list. Any other value means one entry per group is given and repeated across
       ' every column.
       Select Case varNames(2).Values(0)
       Case 0
          cn = varNames(1).Values(0)
          If InStr(cn, "=") Then
             'Have a sample size variable
             varname = "="
             ' The "=" marker is removed so that only the column reference remains for
             ' CollectColumnIndexes.
             Call FormattingHelpers.RemoveFirst(cn, varname)
             If (StatTransferBridge.GetNonEmptyColumnCount(Sheet.Spreadsheet) = 0) Then
                Call StatTransferBridge.ShowPanel(Sheet, "")
                d.FormError = "Need to specify group sizes for each row of the design."
                Exit Sub
             End If
             ' Each matching column becomes its own NArray, so cnt columns give cnt alternative
             ' sets of sample sizes.
             Call CellRangeParser.CollectColumnIndexes(0, cn, cnt, vo, Sheet.Spreadsheet)
             If (cnt = 0) Then
                Call StatTransferBridge.ShowPanel(Sheet, "")
                d.FormError = "The column " & vbCrLf & " must contain the sample sizes for each row in the design."
                Exit Sub
             End If
             d.Mdl.NumNArrays = cnt
             ReDim d.Mdl.NArray(cnt)
             For i = 1 To cnt
                ReDim d.Mdl.NArray(i).N(d.Mdl.NumCols)
                wr.InternalType = 0
                wr.VarNo = vo(i)
                For j = 1 To d.Mdl.NumCols
                   ' Sheet row j supplies the size for design column j. Any value below 1 rejects
                   ' the whole input.
                   wr.Row = j
                   v = StatTransferBridge.ReadVariableValue(wr, Sheet.Spreadsheet)
                   If v < 1 Then
                      Call StatTransferBridge.ShowPanel(Sheet, "")
                      d.FormError = "Column " & d.Mdl.NumCols & vbCrLf & "is not a list of sample sizes."
                      Exit Sub
                   End If
                   d.Mdl.NArray(i).N(j) = v
                Next j
             Next i
          Else
             'Single fixed sample size
             d.Mdl.NumNArrays = 1
             ReDim d.Mdl.NArray(d.Mdl.NumNArrays)
             cn = varNames(1).Values(0)
             varname = "="
             ' ParseSpreadsheetRange accepts values from 1 to 1,000,000, fills N(1..j) and reports
             ' the count in j.
             Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, 1, 1000000, N, j, d.FormError, Sheet.Spreadsheet)
             If (Len(d.FormError) > 0) Then Exit Sub
             ReDim d.Mdl.NArray(1).N(d.Mdl.NumCols)
             For i = 1 To d.Mdl.NumCols
                ' When fewer values than columns are given, the last value is repeated. For
                ' example, j = 2 with 4 columns gives N(1), N(2), N(2), N(2).
                If i < j Then
                   d.Mdl.NArray(1).N(i) = N(i)
                Else
                   d.Mdl.NArray(1).N(i) = N(j)
                End If
             Next i
          End If
       Case Else
          ' Number of groups specified
          cn = varNames(1).Values(0)
          varname = "="
          Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, 1, 1000000, N, j, d.FormError, Sheet.Spreadsheet)
          If (Len(d.FormError) > 0) Then Exit Sub
          ' Each parsed value becomes a separate NArray in which every column has that same size,
          ' so values 10 and 20 give two equal-sized designs.
          d.Mdl.NumNArrays = j
          ReDim d.Mdl.NArray(j)
          For i = 1 To j
             ReDim d.Mdl.NArray(i).N(d.Mdl.NumCols)
             For p = 1 To d.Mdl.NumCols
                d.Mdl.NArray(i).N(p) = N(i)
             Next p
          Next i
       End Select
    End Sub

    ''' <summary>
    ''' Builds one NumRows by NumRows covariance matrix per variance group from panel settings, then
    ''' factors each one. The diagonal comes from one of three variance layouts. Off-diagonals come
    ''' either from correlations scaled by the standard deviations or from a full matrix typed into
    ''' the sheet. An optional constant is then added to every element.
    ''' </summary>
    Public Sub SetupVarianceGroups(ByRef d As MixedModelData.MxM_Type, ByRef varNames() As PassStructures.WorksheetData, ByRef Sheet As PanelFrm)
       Dim var() As Double
       Dim s2() As Double
       Dim i As Integer, j As Integer, k As Integer
       Dim s3 As Double
       Dim s4 As Double
       Dim ind As Integer, ind2 As Integer
       Dim jj() As Integer
       Dim sr As SpreadDefaults.ValueType
       Dim rd As Object
       Dim g As Integer, row As Integer, col As Integer, n2 As Integer
       Dim t As Double, delta As Double, dist As Double, val1 As Double
       Dim cn As String, varname As String

       d.Mdl.TMin = varNames(290).Values(0)  'First repeated measure time
       ' The time axis is built before TimeValues is used below; a FormError from that call stops
       ' setup.
       Call PowerPlotHelpers.BuildTimeAxis(d)
       If Len(d.FormError) > 0 Then Exit Sub
       d.Mdl.GrpFactor = varNames(245).Values(0)
       'Determines the variance components specified by the user.
       Select Case d.Mdl.GrpFactor
       Case 1 'One factor specified
          If d.Mdl.Term(1).Active = False Then
             d.FormError = "One group factor is specified, but" & vbCrLf & "no factor in the model is defined as a group factor."
             Exit Sub
          End If
          d.Mdl.NumVCGrps = d.Mdl.Term(1).NumLevels
       Case 2
          If d.Mdl.Term(2).Active = False Then
             d.FormError = "Two group factors are specified, but" & vbCrLf & "only one factor in the model is defined as a group factor."
             Exit Sub
          End If
          d.Mdl.NumVCGrps = d.Mdl.Term(2).NumLevels
       Case Else 'No factor specified
          d.Mdl.NumVCGrps = 1
       End Select

       'Defines the variance components for each group.
       ReDim d.Mdl.Groups(d.Mdl.NumVCGrps)
       For g = 1 To d.Mdl.NumVCGrps
          ReDim d.Mdl.Groups(g).VarianceCovariance(d.Mdl.NumRows, d.Mdl.NumRows)
       Next g
       ' Values of 1 or below mean the matrix is built from summary settings. Only a value of
       ' exactly 1 also fills the off-diagonals, so a smaller value leaves a diagonal matrix.
       If varNames(222).Values(0) <= 1 Then
          Select Case varNames(223).Values(0)
          Case 0
             cn = varNames(224).Values(0)
             varname = "correlation between adjcent time points"
             Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, 0, 1.0E+20, var, i, d.FormError, Sheet.Spreadsheet)
             If Len(d.FormError) > 0 Then Exit Sub
             ' Groups beyond the number of values given reuse the last value. For example, 3
             ' groups and 2 values give group 3 the second value.
             For g = 1 To d.Mdl.NumVCGrps
                If g <= i Then
                   ind = g
                Else
                   ind = i
                End If
                For row = 1 To d.Mdl.NumRows
                   d.Mdl.Groups(g).VarianceCovariance(row, row) = var(ind)
                Next row
             Next g
          ' Case 1 fixes the first and last variances and interpolates the middle ones linearly in
          ' time.
          Case 1
             cn = varNames(224).Values(0)
             varname = "correlation between adjcent time points"
             Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, AppGlobals.Epsilon10, 1.0E+20, var, k, d.FormError, Sheet.Spreadsheet)
             If Len(d.FormError) > 0 Then Exit Sub
             cn = varNames(246).Values(0)
             varname = "correlation at last time point"
             Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, AppGlobals.Epsilon10, 1.0E+20, s2, j, d.FormError, Sheet.Spreadsheet)
             If Len(d.FormError) > 0 Then Exit Sub
             For g = 1 To d.Mdl.NumVCGrps
                If g <= k Then
                   ind = g
                Else
                   ind = k
                End If
                If g <= j Then
                   ind2 = g
                Else
                   ind2 = j
                End If
                For row = 1 To d.Mdl.NumRows
                   Select Case row
                   Case Is = 1
                      d.Mdl.Groups(g).VarianceCovariance(row, row) = var(ind)
                   Case Is = d.Mdl.NumRows
                      d.Mdl.Groups(g).VarianceCovariance(row, row) = s2(ind2)
                   Case Else
                      delta = d.Mdl.TimeValues(1) - d.Mdl.TimeValues(d.Mdl.NumRows)
                      If delta <> 0 Then
                         ' For example, a first variance of 4, a last variance of 2 and times 0 to
                         ' 4 give a slope of (4 - 2) / (0 - 4) = -0.5 and an intercept of 4. Time
                         ' 2 then gets a variance of 3. When the first and last times are equal,
                         ' the first variance is used throughout.
                         Dim slope As Double = (var(ind) - s2(ind2)) / (d.Mdl.TimeValues(1) - d.Mdl.TimeValues(d.Mdl.NumRows))
                         Dim Int1 As Double = var(ind) - slope * d.Mdl.TimeValues(1)
                         d.Mdl.Groups(g).VarianceCovariance(row, row) = Int1 + slope * d.Mdl.TimeValues(row)
                      Else
                         d.Mdl.Groups(g).VarianceCovariance(row, row) = var(ind)
                      End If
                   End Select
                Next row
             Next g
          Case Else
             cn = varNames(295).Values(0)
             varname = "correlation distance parameters"
             Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, AppGlobals.Epsilon10, 1.0E+20, var, i, d.FormError, Sheet.Spreadsheet)
             If Len(d.FormError) > 0 Then Exit Sub
             ' col runs on across groups, so the list is read as NumRows variances for group 1,
             ' then NumRows for group 2, and so on. The last value repeats once the list is
             ' exhausted.
             col = 0
             For g = 1 To d.Mdl.NumVCGrps ' First entries are assigned to the
                'diagonal - the variances.
                For row = 1 To d.Mdl.NumRows
                   col = col + 1
                   If col > i Then
                      ind = i
                   Else
                      ind = col
                   End If
                   d.Mdl.Groups(g).VarianceCovariance(row, row) = var(ind)
                Next row
             Next g
          End Select
          If varNames(222).Values(0) = 1 Then
             ' t is a time cut-off. Pairs of occasions that both fall at or before t use the first
             ' correlation, and all other pairs use the second.
             t = SpecialFunctions.ToDoubleSafe(varNames(294).Values(0))
             Select Case varNames(291).Values(0)
             ' Case 0 uses the same correlation for every pair on the same side of the cut-off.
             Case 0
                cn = varNames(292).Values(0)
                varname = "between random terms"
                Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, -0.999999999, 0.999999999, var, k, d.FormError, Sheet.Spreadsheet)
                cn = varNames(293).Values(0)
                varname = "between random terms"
                Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, -0.999999999, 0.999999999, s2, j, d.FormError, Sheet.Spreadsheet)
                For g = 1 To d.Mdl.NumVCGrps
                   If g <= k Then
                      s3 = var(g)
                   Else
                      s3 = var(k)
                   End If
                   If g <= j Then
                      s4 = s2(g)
                   Else
                      s4 = s2(j)
                   End If
                   For row = 1 To d.Mdl.NumRows
                      For col = row + 1 To d.Mdl.NumRows
                         If d.Mdl.TimeValues(row) <= t And d.Mdl.TimeValues(col) <= t Then
                            d.Mdl.Groups(g).VarianceCovariance(row, col) = s3
                            d.Mdl.Groups(g).VarianceCovariance(col, row) = s3
                         Else
                            d.Mdl.Groups(g).VarianceCovariance(row, col) = s4
                            d.Mdl.Groups(g).VarianceCovariance(col, row) = s4
                         End If
                      Next col
                   Next row
                Next g
             ' Case 1 lets the early correlation decay with the time gap by raising it to the
             ' power of the gap. For example, 0.5 with a gap of 2 gives 0.25.
             Case 1
                cn = varNames(292).Values(0)
                varname = "between random terms"
                Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, -0.999999999, 0.999999999, var, k, d.FormError, Sheet.Spreadsheet)
                cn = varNames(293).Values(0)
                varname = "between random terms"
                Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, -0.999999999, 0.999999999, s2, j, d.FormError, Sheet.Spreadsheet)
                For g = 1 To d.Mdl.NumVCGrps
                   If g <= k Then
                      s3 = var(g)
                   Else
                      s3 = var(k)
                   End If
                   If g <= j Then
                      s4 = s2(g)
                   Else
                      s4 = s2(j)
                   End If
                   For row = 1 To d.Mdl.NumRows
                      For col = row + 1 To d.Mdl.NumRows
                         If d.Mdl.TimeValues(row) <= t And d.Mdl.TimeValues(col) <= t Then
                            dist = Math.Abs(d.Mdl.TimeValues(row) - d.Mdl.TimeValues(col))
                            If dist = 0 Then
                               d.Mdl.Groups(g).VarianceCovariance(row, col) = s3
                               d.Mdl.Groups(g).VarianceCovariance(col, row) = s3
                            Else
                               d.Mdl.Groups(g).VarianceCovariance(row, col) = s3 ^ dist
                               d.Mdl.Groups(g).VarianceCovariance(col, row) = s3 ^ dist
                            End If
                         Else
                            d.Mdl.Groups(g).VarianceCovariance(row, col) = s4
                            d.Mdl.Groups(g).VarianceCovariance(col, row) = s4
                         End If
                      Next col
                   Next row
                Next g
             ' Case Else takes one correlation per lag and per group, starting at (NumRows - 1) *
             ' (g - 1). For example, with 4 rows, group 2 at lag 2 reads entry 2 + 3 = 5. The last
             ' value repeats once the list runs out.
             Case Else
                cn = varNames(296).Values(0)
                varname = "between random terms"
                Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, -0.999999999, 0.999999999, var, k, d.FormError, Sheet.Spreadsheet)
                For g = 1 To d.Mdl.NumVCGrps
                   For row = 1 To d.Mdl.NumRows
                      For col = row + 1 To d.Mdl.NumRows
                         ind = Math.Abs(row - col) + (d.Mdl.NumRows - 1) * (g - 1)
                         If ind <= k Then
                            s3 = var(ind)
                         Else
                            s3 = var(k)
                         End If
                         d.Mdl.Groups(g).VarianceCovariance(row, col) = s3
                         d.Mdl.Groups(g).VarianceCovariance(col, row) = s3
                      Next col
                   Next row
                Next g
             End Select

             ' The off-diagonals so far are correlations. Multiplying by both standard deviations
             ' turns them into covariances, so a correlation of 0.5 with variances 4 and 9 gives
             ' 0.5 * 2 * 3 = 3. A row whose variance is zero keeps its raw values.
             For g = 1 To d.Mdl.NumVCGrps
                For row = 1 To d.Mdl.NumRows
                   s3 = Math.Sqrt(Math.Abs(d.Mdl.Groups(g).VarianceCovariance(row, row)))
                   If s3 > 0 Then
                      For col = row + 1 To d.Mdl.NumRows
                         s4 = Math.Sqrt(Math.Abs(d.Mdl.Groups(g).VarianceCovariance(col, col)))
                         d.Mdl.Groups(g).VarianceCovariance(row, col) = d.Mdl.Groups(g).VarianceCovariance(row, col) * s3 * s4
                         d.Mdl.Groups(g).VarianceCovariance(col, row) = d.Mdl.Groups(g).VarianceCovariance(row, col)
                      Next col
                   End If
                Next row
             Next g
          End If
       Else
          'Read in vc components from variance component screen.
          d.Mdl.VCIn = varNames(297).Values(0)
          ' The sheet must name exactly one column per occasion. Column jj(k) holds matrix column
          ' k.
          Call CellRangeParser.CollectColumnIndexes(0, d.Mdl.VCIn, n2, jj, Sheet.Spreadsheet)
          If n2 <> d.Mdl.NumRows Then
             d.FormError = "The number of entries must equal the number of occassions on the time screen."
             Exit Sub
          End If
          sr.InternalType = 0
          For g = 1 To d.Mdl.NumVCGrps
             For rd = 1 To d.Mdl.NumRows
                ' Each group occupies a block of NumRows sheet rows, so with 3 occasions group 2
                ' starts at sheet row 4. Only the upper triangle is read and then mirrored.
                sr.Row = rd + (g - 1) * d.Mdl.NumRows
                For ind = rd To d.Mdl.NumRows
                   sr.VarNo = jj(ind)
                   val1 = StatTransferBridge.ReadVariableValue(sr, Sheet.Spreadsheet)
                   If val1 = AppGlobals.MinDoubleLimit Then val1 = 0
                   ' Each diagonal entry must be strictly positive, and a missing cell counts as 0
                   ' and is rejected.
                   If rd = ind Then
                      If val1 <= 0 Then
                         d.FormError = "Variance terms on the main" & vbCrLf & " diagonal cannot be negative."
                         Exit Sub
                      End If
                   End If
                   d.Mdl.Groups(g).VarianceCovariance(ind, rd) = val1
                   d.Mdl.Groups(g).VarianceCovariance(rd, ind) = val1
                Next ind
             Next rd
          Next g
       End If

       ' A value of 1 adds one constant per group to every element of the matrix, including the
       ' diagonal. Groups beyond the list reuse its last value.
       j = varNames(159).Values(0)
       Select Case j
       Case 1
          cn = varNames(161).Values(0)
          varname = "variance component"
          Call PassPowerCalc.ParseSpreadsheetRange(cn, varname, AppGlobals.Epsilon10, 1.0E+20, var, i, d.FormError, Sheet.Spreadsheet)
          If Len(d.FormError) > 0 Then Exit Sub
          For g = 1 To d.Mdl.NumVCGrps
             If g <= i Then
                ind = g
             Else
                ind = i
             End If
             For row = 1 To d.Mdl.NumRows
                For col = row To d.Mdl.NumRows
                   d.Mdl.Groups(g).VarianceCovariance(row, col) = d.Mdl.Groups(g).VarianceCovariance(row, col) + var(ind)
                   d.Mdl.Groups(g).VarianceCovariance(col, row) = d.Mdl.Groups(g).VarianceCovariance(row, col)
                Next col
             Next row
          Next g
       End Select
       ' Each group's matrix is factored into VcLower, which BuildSubjectData later uses. If the
       ' matrix cannot be computed, setup stops with an error, so no group is left with an
       ' unusable factor.
       For g = 1 To d.Mdl.NumVCGrps
          Call MatrixMath.ComputeInverse(d.Mdl.NumRows, d.Mdl.Groups(g).VarianceCovariance, _
                          d.Mdl.Groups(g).VcLower, d.Azero, d.Mdl.Groups(g).SignDet, _
                          d.Mdl.Groups(g).LogDet, d.Mdl.Groups(g).CantCompute)
          If d.Mdl.Groups(g).CantCompute Then
             d.FormError = "Elements of the Variance-Covariance can not form a positive definite matrix."
             Exit Sub
          End If
       Next g
    End Sub

    ' =========================   MultiVariate Normals  =============================
    Public Sub ApplyCovarianceAdjustment(ByRef Dimn As Integer, ByRef Mean As Double(), ByRef L As Double(,), ByRef yreps As Double())
       Dim z() As Double
       Dim j As Integer

       If Dimn < 1 Then Exit Sub
       ReDim z(Dimn)
       For j = 1 To Dimn
          z(j) = Sampler.SampleNormal(1)
       Next j
       Call MatrixMath.MultiplyVector(Dimn, L, z, yreps)
       For j = 1 To Dimn
          yreps(j) = yreps(j) + Mean(j)
       Next j
    End Sub

    ' Returns the next value from a fixed table of normal deviates.
    Public Function NextTabulatedValue() As Object
        Dim idum(201) As Double
        Dim I11 As Integer
        Dim i As Integer
        ' RowCount2 is a shared global counter that advances on every call, so successive calls
        ' step through the table in order.
        AppGlobals.RowCount2 = AppGlobals.RowCount2 + 1
        I11 = 0
        idum(I11 + 1) = -0.09291332568
        I11 = I11 + 1
        idum(I11 + 1) = -1.187748653
        I11 = I11 + 1
        idum(I11 + 1) = -1.94199937
        I11 = I11 + 1
        idum(I11 + 1) = -0.3805270181
        I11 = I11 + 1
        idum(I11 + 1) = -1.422271359
        I11 = I11 + 1
        idum(I11 + 1) = 0.7404973843
        I11 = I11 + 1
        idum(I11 + 1) = 0.2325524784
        I11 = I11 + 1
        idum(I11 + 1) = -0.9477096948
        I11 = I11 + 1
        idum(I11 + 1) = -1.050292399
        I11 = I11 + 1
        idum(I11 + 1) = 1.099227326
        I11 = I11 + 1
        idum(I11 + 1) = -0.2017069977
        I11 = I11 + 1
        idum(I11 + 1) = -0.5894288747
        I11 = I11 + 1
        idum(I11 + 1) = 1.682698226
        I11 = I11 + 1
        idum(I11 + 1) = 0.2160824296
        I11 = I11 + 1
        idum(I11 + 1) = -3.255189198
        I11 = I11 + 1
        idum(I11 + 1) = -0.6214436122
        I11 = I11 + 1
        idum(I11 + 1) = -0.1072943647
        I11 = I11 + 1
        idum(I11 + 1) = 0.5187090965
        I11 = I11 + 1
        idum(I11 + 1) = -1.470478977
        I11 = I11 + 1
        idum(I11 + 1) = 0.9032475591
        I11 = I11 + 1
        idum(I11 + 1) = 0.4808282344
        I11 = I11 + 1
        idum(I11 + 1) = 1.420247588
        I11 = I11 + 1
        idum(I11 + 1) = 1.979788224
        I11 = I11 + 1
        idum(I11 + 1) = 0.9542982669
        I11 = I11 + 1
        idum(I11 + 1) = -0.4970994548
        I11 = I11 + 1
        idum(I11 + 1) = 0.1050862441
        I11 = I11 + 1
        idum(I11 + 1) = 1.731073186
        I11 = I11 + 1
        idum(I11 + 1) = -0.4671934201
        I11 = I11 + 1
        idum(I11 + 1) = 0.8667228742
        I11 = I11 + 1
        idum(I11 + 1) = -0.1722461665
        I11 = I11 + 1
        idum(I11 + 1) = 1.342466743
        I11 = I11 + 1
        idum(I11 + 1) = -0.7909184735
        I11 = I11 + 1
        idum(I11 + 1) = -0.2552764753
        I11 = I11 + 1
        idum(I11 + 1) = 1.200299902
        I11 = I11 + 1
        idum(I11 + 1) = -0.02913743886
        I11 = I11 + 1
        idum(I11 + 1) = 1.294919202
        I11 = I11 + 1
        idum(I11 + 1) = -1.811825151
        I11 = I11 + 1
        idum(I11 + 1) = -0.546585192
        I11 = I11 + 1
        idum(I11 + 1) = 0.4502821769
        I11 = I11 + 1
        idum(I11 + 1) = -0.5134295142
        I11 = I11 + 1
        idum(I11 + 1) = 0.4156237948
        I11 = I11 + 1
        idum(I11 + 1) = 1.441425087
        I11 = I11 + 1
        idum(I11 + 1) = 0.06029664315
        I11 = I11 + 1
        idum(I11 + 1) = 1.030911607
        I11 = I11 + 1
        idum(I11 + 1) = -1.296456324
        I11 = I11 + 1
        idum(I11 + 1) = 1.5404756
        I11 = I11 + 1
        idum(I11 + 1) = 0.8088211338
        I11 = I11 + 1
        idum(I11 + 1) = -0.06402940182
        I11 = I11 + 1
        idum(I11 + 1) = 1.198777203
        I11 = I11 + 1
        idum(I11 + 1) = 0.3030652365
        I11 = I11 + 1
        idum(I11 + 1) = 0.7437115605
        I11 = I11 + 1
        idum(I11 + 1) = 0.7963853955
        I11 = I11 + 1
        idum(I11 + 1) = -0.2601807262
        I11 = I11 + 1
        idum(I11 + 1) = 0.992836354
        I11 = I11 + 1
        idum(I11 + 1) = -0.4257075077
        I11 = I11 + 1
        idum(I11 + 1) = 0.103775865
        I11 = I11 + 1
        idum(I11 + 1) = -1.334320322
        I11 = I11 + 1
        idum(I11 + 1) = -0.7107221133
        I11 = I11 + 1
        idum(I11 + 1) = 0.7547765377
        I11 = I11 + 1
        idum(I11 + 1) = 0.3135933284
        I11 = I11 + 1
        idum(I11 + 1) = 0.6982118645
        I11 = I11 + 1
        idum(I11 + 1) = -0.6594954286
        I11 = I11 + 1
        idum(I11 + 1) = 0.4276873073
        I11 = I11 + 1
        idum(I11 + 1) = 0.7445707852
        I11 = I11 + 1
        idum(I11 + 1) = 0.6499380134
        I11 = I11 + 1
        idum(I11 + 1) = -0.9938950382
        I11 = I11 + 1
        idum(I11 + 1) = -0.1054279854
        I11 = I11 + 1
        idum(I11 + 1) = 1.067598195
        I11 = I11 + 1
        idum(I11 + 1) = 1.0570631
        I11 = I11 + 1
        idum(I11 + 1) = 1.475574928
        I11 = I11 + 1
        idum(I11 + 1) = -1.404992359
        I11 = I11 + 1
        idum(I11 + 1) = -0.5532571637
        I11 = I11 + 1
        idum(I11 + 1) = 1.287938604
        I11 = I11 + 1
        idum(I11 + 1) = -1.378117541
        I11 = I11 + 1
        idum(I11 + 1) = -0.0192241574
        I11 = I11 + 1
        idum(I11 + 1) = 0.5210317691
        I11 = I11 + 1
        idum(I11 + 1) = 1.286600717
        I11 = I11 + 1
        idum(I11 + 1) = -0.2902355263
        I11 = I11 + 1
        idum(I11 + 1) = 0.4000002152
        I11 = I11 + 1
        idum(I11 + 1) = -0.8713184396
        I11 = I11 + 1
        idum(I11 + 1) = 0.4561827892
        I11 = I11 + 1
        idum(I11 + 1) = -0.3077352166
        I11 = I11 + 1
        idum(I11 + 1) = -0.1868904982
        I11 = I11 + 1
        idum(I11 + 1) = -1.444724108
        I11 = I11 + 1
        idum(I11 + 1) = 1.382714298
        I11 = I11 + 1
        idum(I11 + 1) = 2.178350622
        I11 = I11 + 1
        idum(I11 + 1) = -0.6775626849
        I11 = I11 + 1
        idum(I11 + 1) = 0.04740217726
        I11 = I11 + 1
        idum(I11 + 1) = 0.2232119474
        I11 = I11 + 1
        idum(I11 + 1) = 0.8524318055
        I11 = I11 + 1
        idum(I11 + 1) = 1.44614469
        I11 = I11 + 1
        idum(I11 + 1) = 0.146811497
        I11 = I11 + 1
        idum(I11 + 1) = 0.5765250153
        I11 = I11 + 1
        idum(I11 + 1) = 0.565775881
        I11 = I11 + 1
        idum(I11 + 1) = -0.08409085376
        I11 = I11 + 1
        idum(I11 + 1) = -0.1953573863
        I11 = I11 + 1
        idum(I11 + 1) = 1.352070646
        I11 = I11 + 1
        idum(I11 + 1) = -1.207795731
        I11 = I11 + 1
        idum(I11 + 1) = -0.7568285269
        I11 = I11 + 1
        idum(I11 + 1) = -1.0519277
        I11 = I11 + 1
        idum(I11 + 1) = -0.9736588087
        I11 = I11 + 1
        idum(I11 + 1) = -0.01721193096
        I11 = I11 + 1
        idum(I11 + 1) = -0.03443940207
        I11 = I11 + 1
        idum(I11 + 1) = 1.247020389
        I11 = I11 + 1
        idum(I11 + 1) = -0.5551970019
        I11 = I11 + 1
        idum(I11 + 1) = 0.8798627339
        I11 = I11 + 1
        idum(I11 + 1) = -1.014543041
        I11 = I11 + 1
        idum(I11 + 1) = 0.9270272008
        I11 = I11 + 1
        idum(I11 + 1) = 1.766937295
        I11 = I11 + 1
        idum(I11 + 1) = -0.5063755722
        I11 = I11 + 1
        idum(I11 + 1) = -1.394325319
        I11 = I11 + 1
        idum(I11 + 1) = 0.6185574136
        I11 = I11 + 1
        idum(I11 + 1) = 1.371942951
        I11 = I11 + 1
        idum(I11 + 1) = -1.481157162
        I11 = I11 + 1
        idum(I11 + 1) = 0.06633978727
        I11 = I11 + 1
        idum(I11 + 1) = -1.904700272
        I11 = I11 + 1
        idum(I11 + 1) = 1.890460815
        I11 = I11 + 1
        idum(I11 + 1) = -0.7612489928
        I11 = I11 + 1
        idum(I11 + 1) = 1.883663966
        I11 = I11 + 1
        idum(I11 + 1) = -1.422282458
        I11 = I11 + 1
        idum(I11 + 1) = -0.4465248492
        I11 = I11 + 1
        idum(I11 + 1) = 1.317579095
        I11 = I11 + 1
        idum(I11 + 1) = -0.6052714474
        I11 = I11 + 1
        idum(I11 + 1) = -1.354759451
        I11 = I11 + 1
        idum(I11 + 1) = -0.618072131
        I11 = I11 + 1
        idum(I11 + 1) = -1.408396114
        I11 = I11 + 1
        idum(I11 + 1) = -1.008842972
        I11 = I11 + 1
        idum(I11 + 1) = 1.570947304
        I11 = I11 + 1
        idum(I11 + 1) = -0.5576705603
        I11 = I11 + 1
        idum(I11 + 1) = -1.199320223
        I11 = I11 + 1
        idum(I11 + 1) = 0.1518204099
        I11 = I11 + 1
        idum(I11 + 1) = 1.560141882
        I11 = I11 + 1
        idum(I11 + 1) = 0.3239959088
        I11 = I11 + 1
        idum(I11 + 1) = -2.236736086
        I11 = I11 + 1
        idum(I11 + 1) = 0.4151023682
        I11 = I11 + 1
        idum(I11 + 1) = -0.6695238182
        I11 = I11 + 1
        idum(I11 + 1) = 1.625972399
        I11 = I11 + 1
        idum(I11 + 1) = -0.2410914945
        I11 = I11 + 1
        idum(I11 + 1) = 0.5976573824
        I11 = I11 + 1
        idum(I11 + 1) = -0.408413384
        I11 = I11 + 1
        idum(I11 + 1) = 0.3293260788
        I11 = I11 + 1
        idum(I11 + 1) = 0.8308120832
        I11 = I11 + 1
        idum(I11 + 1) = -0.4789933504
        I11 = I11 + 1
        idum(I11 + 1) = 1.381506795
        I11 = I11 + 1
        idum(I11 + 1) = 0.04117592748
        I11 = I11 + 1
        idum(I11 + 1) = -0.4326950372
        I11 = I11 + 1
        idum(I11 + 1) = -0.1374496381
        I11 = I11 + 1
        idum(I11 + 1) = 0.4027280959
        I11 = I11 + 1
        idum(I11 + 1) = 0.6429144996
        I11 = I11 + 1
        idum(I11 + 1) = 0.18959104
        I11 = I11 + 1
        idum(I11 + 1) = 1.584319367
        I11 = I11 + 1
        idum(I11 + 1) = 0.5255779578
        I11 = I11 + 1
        idum(I11 + 1) = -0.2596653867
        I11 = I11 + 1
        idum(I11 + 1) = 0.19741955
        I11 = I11 + 1
        idum(I11 + 1) = 1.086921384
        I11 = I11 + 1
        idum(I11 + 1) = 1.361413391
        I11 = I11 + 1
        idum(I11 + 1) = 0.9391023238
        I11 = I11 + 1
        idum(I11 + 1) = -2.078535099
        I11 = I11 + 1
        idum(I11 + 1) = -0.4122549188
        I11 = I11 + 1
        idum(I11 + 1) = -0.9970047042
        I11 = I11 + 1
        idum(I11 + 1) = 0.1349930155
        I11 = I11 + 1
        idum(I11 + 1) = 0.4492488268
        I11 = I11 + 1
        idum(I11 + 1) = -1.519581904
        I11 = I11 + 1
        idum(I11 + 1) = -1.112438109
        I11 = I11 + 1
        idum(I11 + 1) = -1.572622158
        I11 = I11 + 1
        idum(I11 + 1) = -0.4775790886
        I11 = I11 + 1
        idum(I11 + 1) = 0.01022008922
        I11 = I11 + 1
        idum(I11 + 1) = -0.2876256027
        I11 = I11 + 1
        idum(I11 + 1) = 0.428687687
        I11 = I11 + 1
        idum(I11 + 1) = 0.692463973
        I11 = I11 + 1
        idum(I11 + 1) = -1.425414212
        I11 = I11 + 1
        idum(I11 + 1) = 1.112788853
        I11 = I11 + 1
        idum(I11 + 1) = 0.973545913
        I11 = I11 + 1
        idum(I11 + 1) = 1.024470782
        I11 = I11 + 1
        idum(I11 + 1) = -2.529476544
        I11 = I11 + 1
        idum(I11 + 1) = 0.0261921062
        I11 = I11 + 1
        idum(I11 + 1) = -1.148704553
        I11 = I11 + 1
        idum(I11 + 1) = 0.1180527376
        I11 = I11 + 1
        idum(I11 + 1) = 1.191644916
        I11 = I11 + 1
        idum(I11 + 1) = 0.8544478963
        I11 = I11 + 1
        idum(I11 + 1) = -0.602545596
        I11 = I11 + 1
        idum(I11 + 1) = 0.03385672705
        I11 = I11 + 1
        idum(I11 + 1) = 0.8658007717
        I11 = I11 + 1
        idum(I11 + 1) = -0.1428414113
        I11 = I11 + 1
        idum(I11 + 1) = 0.2506041926
        I11 = I11 + 1
        idum(I11 + 1) = -1.730129089
        I11 = I11 + 1
        idum(I11 + 1) = 0.07398250801
        I11 = I11 + 1
        idum(I11 + 1) = -1.830606305
        I11 = I11 + 1
        idum(I11 + 1) = -0.4867494589
        I11 = I11 + 1
        idum(I11 + 1) = -0.5587559003
        I11 = I11 + 1
        idum(I11 + 1) = 0.3448966891
        I11 = I11 + 1
        idum(I11 + 1) = 0.7366834218
        I11 = I11 + 1
        idum(I11 + 1) = 0.2741894632
        I11 = I11 + 1
        idum(I11 + 1) = 0.7905944731
        I11 = I11 + 1
        idum(I11 + 1) = 0.02343717521
        I11 = I11 + 1
        idum(I11 + 1) = -1.242219604
        I11 = I11 + 1
        idum(I11 + 1) = 1.700065089
        I11 = I11 + 1
        idum(I11 + 1) = -0.3037866277
        I11 = I11 + 1
        idum(I11 + 1) = 1.4628056
        I11 = I11 + 1
        idum(I11 + 1) = 0.9382989667
        I11 = I11 + 1
        idum(I11 + 1) = 0.9382989667
        ' The counter wraps into the range 1 to 201 by repeatedly subtracting 201. For example,
        ' 405 becomes 204 and then 3, so the table repeats every 201 calls.
        i = AppGlobals.RowCount2
        Do While i > 201
            i = i - 201
        Loop
        NextTabulatedValue = idum(i)

    End Function

End Module
End Namespace
