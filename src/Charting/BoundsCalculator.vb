' Computes a standard error for a reliability coefficient from item variances. It turns two such
' errors into a normal-approximation probability for the chosen alternative hypothesis, and it
' steps a coefficient value until that probability meets a target. ReadKappaTerms checks input
' values, taken from spreadsheet columns or from a typed list, and stores them in SampleVar.
' LoadThresholdStats copies one column of a statistics table into the search inputs.
' SearchClaimValue calls PosteriorProbability repeatedly, and each of those calls runs
' ReliabilityStdError twice. Failures come back as AppGlobals.MinDoubleLimit results, or as a
' Message with a zero return.
Option Strict Off
Option Explicit On
Imports PASS_2010.Common
Namespace Charting
Module BoundsCalculator

    ''' <summary>
    ''' Uses indices 1..K only, so element 0 of each array is unused. The last two sorted items form
    ''' a coupled 2x2 block, so K should be at least 2. Worked example: K=2 and variances 0.3 and
    ''' 0.5 give VW=0.09+0.25=0.34. With Rho=0.5, Kx=0.5+0.34*0.5=0.67, the off-diagonal is
    ''' (1-0.67)/2=0.165, and the diagonals are 0.135 and 0.335.
    ''' </summary>
    Function ReliabilityStdError(ByRef Rho As Double, ByRef ItemVar As Double(), ByRef K As Integer) As Double
        Dim StdErr As Double
        Dim Kx As Double
        Dim j As Integer
        Dim U(,) As Double
        ReDim U(K, K)
        Dim B As Double()
        ReDim B(K)
        Dim i As Integer
        Dim DExp As Double
        Dim DDoubleExp As Double
        Dim VW As Double

        ' ItemVar is passed ByRef, so whatever ordering SortDoubles applies is what the rest of
        ' this function and the caller's array both see.
        Call SortRoutines.SortDoubles(K, ItemVar)

        ' B mirrors ItemVar, so VW ends up as the sum of squared item variances.
        For i = 1 To K
            B(i) = ItemVar(i)
            VW = VW + ItemVar(i) * B(i)
        Next

        Kx = Rho + (VW) * (1 - Rho)

        Dim Ones As Double
        ' Items before the last two keep a plain diagonal entry. For K=2 this loop does not run.
        For i = 1 To K - 2
            U(i, i) = ItemVar(i)
        Next
        U(K, K - 1) = (1 - Kx) / 2
        U(K - 1, K) = U(K, K - 1)
        U(K - 1, K - 1) = ItemVar(K - 1) - U(K - 1, K)
        U(K, K) = ItemVar(K) - U(K, K - 1)

        Dim LW As Double
        DExp = 1 - Kx
        DDoubleExp = 1 - VW
        LW = 0
        Ones = 0
        ' Because B equals ItemVar, Ones adds each diagonal U entry times twice its item variance.
        ' LW adds every nonzero U(i,j) times the squared sum of the two variances.
        For i = 1 To K
            Ones = Ones + U(i, i) * (ItemVar(i) + B(i))
            For j = 1 To K
                If U(i, j) <> 0 Then
                    LW = LW + U(i, j) * ((ItemVar(i) + B(j)) ^ 2)
                End If
            Next j
        Next
        StdErr = (Kx * (DDoubleExp ^ 2)) + ((DExp ^ 2) * LW)
        StdErr = StdErr - ((2 * DExp) * DDoubleExp * Ones)
        StdErr = StdErr - ((Kx * VW - 2 * VW + Kx) ^ 2)
        ' A non-positive variance estimate is returned as it stands, without a root, so callers
        ' must test for a positive result.
        If StdErr > 0 Then StdErr = System.Math.Sqrt(StdErr)
        ' The scaling by (1-VW)^2 is skipped when VW is 1 or more.
        If DDoubleExp > 0 Then StdErr = StdErr / (DDoubleExp ^ 2)
        ReliabilityStdError = StdErr

    End Function

    Sub PosteriorProbability(ByRef IncVar As Double(), ByRef n As Double, ByRef K As Integer, ByRef Inc As Double, ByRef Verify As Double, ByRef ClaimVar As Double, ByRef SampleVar As Double, ByRef PostVar As Double, ByRef BPP As Double, ByRef CK As SampleSizeTypes.KappaType)
        Dim k_Renamed As Integer
        Dim VarI As Double()
        ' Works on a copy, so the sort inside ReliabilityStdError does not reorder IncVar.
        ReDim VarI(K)

        For k_Renamed = 1 To K
            VarI(k_Renamed) = IncVar(k_Renamed)
        Next

        Dim VarIHat As Double
        Dim VarIP As Double

        ' VarIHat is the error at the claimed coefficient Inc, and VarIP is the error at the
        ' comparison value Verify.
        VarIHat = ReliabilityStdError(Inc, VarI, K)

        VarIP = ReliabilityStdError(Verify, VarI, K)

        ' A non-positive error at Verify would make the division below meaningless. Both outputs
        ' are therefore set to the sentinel that SearchClaimValue checks for.
        If Not (VarIP > 0) Then
            BPP = AppGlobals.MinDoubleLimit
            PostVar = AppGlobals.MinDoubleLimit
        Else
            Dim Vn01 As Double
            ' AltHyp 0 takes the upper tail, 1 the lower tail, and 2 adds both tails. For example,
            ' n=100, Inc-Verify=0.1, ClaimVar=1.96, VarIHat=0.5 and VarIP=1 give z=1.0+0.98=1.98,
            ' so BPP is about 0.024.
            If CK.AltHyp = 0 Then
                Vn01 = System.Math.Sqrt(n) * (Inc - Verify) + ClaimVar * VarIHat
                Vn01 = Vn01 / VarIP
                BPP = 1 - SpecialFunctions2.NormalCdf(Vn01)
            ElseIf CK.AltHyp = 1 Then
                Vn01 = System.Math.Sqrt(n) * (Inc - Verify) - ClaimVar * VarIHat
                Vn01 = Vn01 / VarIP
                BPP = SpecialFunctions2.NormalCdf(Vn01)
            ElseIf CK.AltHyp = 2 Then
                Vn01 = System.Math.Sqrt(n) * (Inc - Verify) + ClaimVar * VarIHat
                Vn01 = Vn01 / VarIP
                BPP = 1 - SpecialFunctions2.NormalCdf(Vn01)
                Vn01 = System.Math.Sqrt(n) * (Inc - Verify) - ClaimVar * VarIHat
                Vn01 = Vn01 / VarIP
                BPP = BPP + SpecialFunctions2.NormalCdf(Vn01)
            End If

            ' For any other AltHyp value, BPP keeps its incoming value and PostVar is taken from
            ' it.
            PostVar = 1 - BPP
        End If
    End Sub

    ''' <summary>
    ''' Returns the number of validated terms. Every early exit leaves the Integer default of 0 and
    ''' sets Message, so callers can treat 0 as a failure.
    ''' </summary>
    Function ReadKappaTerms(ByRef CK As SampleSizeTypes.KappaType, ByRef TermMin As Double, ByRef TermMax As Double, ByRef SampleVar(,) As Double, ByRef Term() As Integer, ByRef TermStr() As String, ByRef Message As String, ByRef frm As PASS_2010.PanelFrm) As Integer

        Dim NewList() As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Foo As Double
        Dim IT As SpreadDefaults.ValueType
        Dim SumN As Double
        Dim MaxVar As Integer
        Dim Sum01 As Double
        Dim RelHat As Double

        CK.Term.List = CK.Propstr
        ' When the property string contains Mtr.Thetas, the token is removed and the values are
        ' read from spreadsheet columns. Otherwise the string itself is split into a list of
        ' values.
        If InStr(CK.Term.List, Mtr.Thetas) Then
            Call FormattingHelpers.RemoveFirst(CK.Term.List, Mtr.Thetas)
            If StatTransferBridge.GetNonEmptyColumnCount(frm.Spreadsheet) = 0 Then
                Call StatTransferBridge.ShowPanel(frm, "")
                Message = "Kappa Assesments are Made on Raw Score Proportions."
                Exit Function
            End If

            'Determine the number of variables
            Call CellRangeParser.CollectColumnIndexes(0, CK.Term.List, CK.Term.NumDDiffs, CK.Term.VarNum, frm.Spreadsheet)
            ReDim CK.Term.DDiff(CK.Term.NumDDiffs)
            ReDim TermStr(CK.Term.NumDDiffs)
            IT.InternalType = 0
            MaxVar = StatTransferBridge.GetNonEmptyRowCount(frm.Spreadsheet)
            ReDim SampleVar(CK.Term.NumDDiffs, MaxVar)
            ReDim Term(CK.Term.NumDDiffs)
            For i = 1 To CK.Term.NumDDiffs
                IT.VarNo = CK.Term.VarNum(i)
                Sum01 = 0
                TermStr(i) = StatTransferBridge.GetVariableName(IT.VarNo, frm.Spreadsheet)
                SumN = 0
                k = 0

                ' Valid entries are packed from index 1 upward, so Term(i) holds the count of
                ' valid rows in column i.
                For j = 1 To MaxVar
                    IT.Row = j
                    Foo = CDbl(StatTransferBridge.ReadVariableValue(IT, frm.Spreadsheet))
                    ' A sentinel (empty) cell is rejected when Sum01, the last valid value read,
                    ' is still 0. For example, an empty first row fails at once.
                    If Foo = AppGlobals.MinDoubleLimit Then
                        If Sum01 = 0 Then
                            Call StatTransferBridge.ShowPanel(frm, "")
                            Message = "Kappa allows only one replication per claim in " & TermStr(i) & "."
                            Exit Function
                        End If
                    ElseIf (Foo < TermMin) Or (Foo > TermMax) Then
                        Call StatTransferBridge.ShowPanel(frm, "")
                        Message = "Entry " & Foo & " in " & TermStr(i) & " is not allowed."
                        Exit Function
                    Else
                        k = k + 1
                        Term(i) = k

                        SumN = SumN + Foo
                        SampleVar(i, k) = Foo

                        Sum01 = Foo

                    End If

                Next

                ' Each column needs at least two valid entries, and AddExact(SumN, -1) must return
                ' exactly 0, before the next column is read.
                RelHat = SpecialFunctions.AddExact(SumN, -1)
                If Term(i) < 2 Then
                    Call StatTransferBridge.ShowPanel(frm, "")
                    Message = "Insufficient data for " & TermStr(i) & "."
                    Exit Function
                ElseIf RelHat <> 0 Then
                    Call StatTransferBridge.ShowPanel(frm, "")
                    Message = "Not all entries in " & TermStr(i) & " vary."
                    Exit Function
                End If
            Next
        Else
            'Check Entries when Summing to a constant
            CK.Term.NumDDiffs = 1
            ' NormalizeAndSplit returns the item count and fills NewList from index 1.
            CK.Term.NumItems = TextUtilities.NormalizeAndSplit(CK.Term.List, NewList)

            ReDim CK.Term.Item(CK.Term.NumItems)
            For i = 1 To CK.Term.NumItems

                CK.Term.Item(i) = SpecialFunctions.ToDoubleSafe(NewList(i))

            Next i
            ReDim SampleVar(1, CK.Term.NumItems)
            ReDim TermStr(1)
            ReDim Term(1)
            Sum01 = 0
            SumN = 0


            ' An out-of-range item sets Message but does not stop the loop, and it is not stored.
            ' Valid items stay at their own index, so Term(1) is the index of the last valid item.
            ' TermStr(1) collects Sum01, the latest valid value, as a comma-separated list.
            For i = 1 To CK.Term.NumItems
                If i <= CK.Term.NumItems Then
                    'Check validity of entries
                    If (CK.Term.Item(i) < TermMin) Or (CK.Term.Item(i) > TermMax) Then
                        Message = "Entry " & CK.Term.Item(i) & " is not allowed."
                    Else
                        SumN = SumN + CK.Term.Item(i)
                        SampleVar(1, i) = CK.Term.Item(i)
                        Sum01 = SampleVar(1, i)
                        Term(1) = i

                    End If
                End If
                If i < CK.Term.NumItems Then
                    TermStr(1) = TermStr(1) & Sum01 & ", "
                Else
                    TermStr(1) = TermStr(1) & Sum01
                End If
            Next i
            ' The same AddExact zero check and the two-entry minimum as in the column branch
            ' apply. Unlike that branch, this one shows no panel.
            RelHat = SpecialFunctions.AddExact(SumN, -1)
            If Term(1) < 2 Then
                Message = "Insufficient data for function"
                Exit Function
            ElseIf RelHat <> 0 Then
                Message = "Data entries vary."
                Exit Function
            End If

            ReDim CK.Term.DDiff(CK.Term.NumDDiffs)
        End If

        ReadKappaTerms = CK.Term.NumDDiffs

    End Function


    ''' <summary>
    ''' Moves threshold data for column K_Renamed of StatTable into the search inputs. n and J are
    ''' reset, and VarK takes the first n1 values of SampleVar row jthresholds.
    ''' </summary>
    Sub LoadThresholdStats(ByRef n As Integer, ByRef J As Integer, ByRef K_Renamed As Integer, ByRef Inc As Double, ByRef Verify As Double, ByRef SampleVar(,) As Double, ByRef VarK() As Double, ByRef N11 As Double, ByRef Var11 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef StatTable(,) As Double, ByRef Var12 As Double, ByRef N22 As Double, ByRef Var22 As Double, ByRef VarScore As Double, ByRef CK As SampleSizeTypes.KappaType, ByRef jthresholds As Integer)
        Dim idx As Integer

        n = 0
        J = 0

        CK.numgroups = CInt(n1)

        ReDim VarK(CK.numgroups)
        For idx = 1 To CK.numgroups
            VarK(idx) = SampleVar(jthresholds, idx)

        Next
        n2 = StatTable(2, K_Renamed)
        N22 = StatTable(3, K_Renamed)
        Var22 = StatTable(4, K_Renamed)
        ' For a two-sided test the level is halved before the quantile is taken. With N22=0.05 the
        ' quantile of 0.025, about -1.96, gives VarScore 1.96.
        If CK.AltHyp = 2 Then
            VarScore = System.Math.Abs(SpecialFunctions2.NormalQuantileHalley(N22 / 2))
        Else
            VarScore = System.Math.Abs(SpecialFunctions2.NormalQuantileHalley(N22))
        End If
        N11 = StatTable(5, K_Renamed)
        Var11 = StatTable(6, K_Renamed)
        Var12 = 1 - Var22
        ' n2 is clamped to at least 1. Inc and Verify are set to the sentinel so that later code
        ' starts from an unset state.
        If n2 < 1 Then n2 = 1
        Inc = AppGlobals.MinDoubleLimit
        Verify = AppGlobals.MinDoubleLimit
    End Sub


    ''' <summary>
    ''' Runs a step search that shrinks its step tenfold whenever it overshoots. itcounts is not
    ''' reset, so it keeps counting from the caller's value toward MaximumIt.
    ''' </summary>
    Sub SearchClaimValue(ByRef N As Integer, ByRef itcounts As Integer, ByRef MaximumIt As Double, ByRef n1 As Integer, ByRef SampleVar() As Double, ByRef ClaimRho As Double, ByRef SearchRho As Double, ByRef mvalue As Integer, ByRef Inc As Double, ByRef SampleVars(,) As Double, ByRef BPP As Double, ByRef VarScore As Double, ByRef BVarScore As Double, ByRef PostVar As Double, ByRef CK As SampleSizeTypes.KappaType)
        Dim oldBVarScore As Double

        Dim TotVarZ, VarZTerm As Double

        Dim Diff As Double
        Dim ValueError As Double = 1
        Dim Incriments As Double
        ' The search starts at the claimed value with a step of 0.1. ValueError starts at 1 and
        ' tracks the smallest non-negative gap found so far.
        SearchRho = ClaimRho

        Incriments = 0.1
        Do

            itcounts = itcounts + 1
            ' The arguments map by position: Inc goes in as n, ClaimRho as Inc, SearchRho as
            ' Verify, and PostVar as ClaimVar. The probability comes back in VarZTerm, and TotVarZ
            ' receives PostVar.
            PosteriorProbability(SampleVar, Inc, mvalue, ClaimRho, SearchRho, PostVar, VarScore, TotVarZ, VarZTerm, CK)
            ' oldBVarScore remembers the last value that produced a real probability. A sentinel
            ' result steps back to that value, and Diff=2 forces the overshoot branch.
            If VarZTerm <> AppGlobals.MinDoubleLimit Then

                oldBVarScore = SearchRho
                Diff = VarZTerm - BPP
            Else
                SearchRho = oldBVarScore
                Diff = 2
            End If
            Select Case CK.Search
                Case SearchType.Rho
                    ' A negative Diff steps upward. If SearchRho reaches the bound checked with
                    ' AddExact(SearchRho, -1), it backs off and takes a finer step. For example,
                    ' 0.95 goes to 1.05, back to 0.95, then to 0.96.
                    If Diff < 0 Then
                        SearchRho = SearchRho + Incriments
                        If SpecialFunctions.AddExact(SearchRho, -1) >= 0 Then
                            SearchRho = SearchRho - Incriments
                            Incriments = (Incriments) * 0.1
                            SearchRho = SearchRho + Incriments
                        End If
                    ElseIf Math.Abs(Diff) < ValueError Then
                        ' This branch is reached only for a non-negative Diff that beats
                        ' ValueError. The search steps back, refines the step, and records the new
                        ' best gap.
                        SearchRho = SearchRho - Incriments
                        Incriments = (Incriments) * 0.1
                        SearchRho = SearchRho + Incriments
                        ValueError = Math.Abs(Diff)
                    ElseIf Diff > 0 Then
                        SearchRho = SearchRho - Incriments
                        Incriments = (Incriments) * 0.1
                        SearchRho = SearchRho + Incriments
                    End If
                ' This mirrors the Rho case but searches downward, with the bound checked through
                ' AddExact(SearchRho, 1).
                Case SearchType.Power
                    If Diff < 0 Then
                        SearchRho = SearchRho - Incriments
                        If SpecialFunctions.AddExact(SearchRho, 1) <= 0 Then
                            SearchRho = SearchRho + Incriments
                            Incriments = (Incriments) * 0.1
                            SearchRho = SearchRho - Incriments
                        End If
                    ElseIf Math.Abs(Diff) < ValueError Then
                        SearchRho = SearchRho + Incriments
                        Incriments = (Incriments) * 0.1
                        SearchRho = SearchRho - Incriments
                        ValueError = Math.Abs(Diff)
                    ElseIf Diff > 0 Then
                        SearchRho = SearchRho + Incriments
                        Incriments = (Incriments) * 0.1
                        SearchRho = SearchRho - Incriments
                    End If
            End Select

        Loop Until (Math.Abs(ValueError) < AppGlobals.MinValue) Or (itcounts > MaximumIt)


        ' The result is the last value that gave a valid probability, not the value just stepped
        ' to.
        SearchRho = oldBVarScore
    End Sub

End Module
End Namespace
