' Turns worksheet panel items into a configured mixed-model description, then scores candidate
' covariance parameters for that model. LoadModelSettings runs first. It reads scalar settings
' from Items, prunes interaction terms whose main terms are off, and builds term labels, factor
' and design lists, and the random and repeated covariance choices. It returns early at several
' checkpoints with Mx.FormError set. RunNewtonRaphson pulls a pool entry's parameters through
' LoadSolutionVector, tries step lengths and scores each with EvaluateLikelihood, which builds
' each subject's V from BuildPermutationIndex and BuildInformationMatrix and pools weighted
' cross-product sums. ComputeResiduals uses the Beta2 that EvaluateLikelihood leaves in a pool,
' and ParseFormulaFactors turns text column references into factor records.
Option Strict Off
Option Explicit On
Namespace Charting
    Module ModelSetup

        ''' <summary>
        ''' Fills Mx from the worksheet items in a fixed order: scalar settings, term pruning, term
        ''' levels and items, means patterns, variance groups, panel input, then factor, random and
        ''' repeated structures. Later stages read Mx fields set by earlier ones, so reordering
        ''' calls can break them. It also writes back into Items, zeroing or setting interaction
        ''' items, so the caller's worksheet data changes. At each error check it returns with
        ''' FormError set and later fields left as they were.
        ''' </summary>
        Public Sub LoadModelSettings(ByRef Mx As MixedModelData.MxM_Type, ByRef Items() As PassStructures.WorksheetData, ByRef Frm As PASS_2010.PanelFrm)
            Dim i, j As Integer
            Dim s, t As Integer
            Dim ColI As Integer
            Dim NumFactors, NumSubjectFactors As Integer
            Dim Factors() As PassStructures.FactorType
            Dim SubjectFactors() As PassStructures.FactorType
            Dim MdlList As PassStructures.WorksheetData

            Mx.NumSims = SpecialFunctions.ToDoubleSafe(Items(4).Values(0))

            Mx.SimAlpha = SpecialFunctions.ToDoubleSafe(Items(22).Values(0))
            ' An out-of-range simulation alpha falls back to 0.05; for example 0.5 becomes 0.05,
            ' while 0.01 is kept.
            If Mx.SimAlpha < 0.001 Or Mx.SimAlpha > 0.3 Then
                Mx.SimAlpha = 0.05
            End If
            ' Label is the confidence percentage with no decimals: SimAlpha 0.05 gives
            ' 100*(1-0.05)=95, so "95 %".
            Mx.SimAlphaStr = Format(100 * (1 - Mx.SimAlpha), "0") & " %"

            ' Parses the text of item 3 into Mx.Alphas and returns the count; any message left in
            ' FormError is replaced by one fixed message and setup stops before anything else
            ' loads.
            Mx.NumAlphas = PanelModule.ParseIntervalSpec(CStr(Items(3).Values(0)), 0.7, 0.000001, Mx.Alphas, 4, 0, Mx.FormError)
            If Len(Mx.FormError) <> 0 Then
                Mx.FormError = "invalid SimulationAlphas"
                Exit Sub
            End If

            ' Items 300, 306, 312 and 318 start the blocks LoadTermLevels reads for main terms 1
            ' to 4, and items 341 to 387 are the start items LoadTermItems reads for terms 5 to
            ' 15. A value below 2 here switches off every interaction containing term 1 (Trt):
            ' TxP, TxS, TxI, TxPxS, TxPxI, TxSxI and TxPxSxI.
            If SpecialFunctions.ToDoubleSafe(Items(300).Values(0)) < 2 Then
                Items(341).Values(0) = 0
                Items(347).Values(0) = 0
                Items(352).Values(0) = 0

                Items(371).Values(0) = 0
                Items(375).Values(0) = 0
                Items(379).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            ' Same pruning for term 2 (Pd): TxP, PdxS, PdxI and each three-way and four-way term
            ' containing Pd.
            If SpecialFunctions.ToDoubleSafe(Items(306).Values(0)) < 2 Then
                Items(341).Values(0) = 0
                Items(357).Values(0) = 0
                Items(362).Values(0) = 0

                Items(371).Values(0) = 0
                Items(375).Values(0) = 0
                Items(383).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            ' Same pruning for term 3 (S_): TxS, PdxS, SxI and each three-way and four-way term
            ' containing S.
            If SpecialFunctions.ToDoubleSafe(Items(312).Values(0)) < 2 Then
                Items(347).Values(0) = 0
                Items(357).Values(0) = 0
                Items(367).Values(0) = 0

                Items(371).Values(0) = 0
                Items(379).Values(0) = 0
                Items(383).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            ' Same pruning for term 4 (Int): TxI, PdxI, SxI and each three-way and four-way term
            ' containing I.
            If SpecialFunctions.ToDoubleSafe(Items(318).Values(0)) < 2 Then
                Items(352).Values(0) = 0
                Items(362).Values(0) = 0
                Items(367).Values(0) = 0

                Items(375).Values(0) = 0
                Items(379).Values(0) = 0
                Items(383).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            ' Second pass keeps the hierarchy: a disabled two-way term disables the three-way
            ' terms built on it and the four-way term. It must follow the main-term pass so those
            ' zeros spread; for example item 300 below 2 zeroes 341, and this zeroes 371, 375 and
            ' 387 again.
            If Items(341).Values(0) = 0 Then
                Items(371).Values(0) = 0
                Items(375).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            If Items(347).Values(0) = 0 Then
                Items(371).Values(0) = 0
                Items(379).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            If Items(352).Values(0) = 0 Then
                Items(375).Values(0) = 0
                Items(379).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            If Items(357).Values(0) = 0 Then
                Items(371).Values(0) = 0
                Items(383).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            If Items(362).Values(0) = 0 Then
                Items(375).Values(0) = 0
                Items(383).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            If Items(367).Values(0) = 0 Then
                Items(379).Values(0) = 0
                Items(383).Values(0) = 0
                Items(387).Values(0) = 0
            End If

            ' Any disabled three-way term also disables the four-way term at item 387.
            If Items(371).Values(0) = 0 Then
                Items(387).Values(0) = 0
            End If

            If Items(375).Values(0) = 0 Then
                Items(387).Values(0) = 0
            End If

            If Items(379).Values(0) = 0 Then
                Items(387).Values(0) = 0
            End If

            If Items(383).Values(0) = 0 Then
                Items(387).Values(0) = 0
            End If

            Mx.Mdl.BaselineMean = SpecialFunctions.ToDoubleSafe(Items(7).Values(0))

            ' These display flags are set here, not read from items, so ShowPlots always ends up
            ' 1; only ShowNotes comes from the worksheet.
            Mx.ShowRS = 1

            Mx.ShowPlotType1 = 1
            Mx.ShowPlotType2 = 1
            Mx.ShowPlotType3 = 1
            Mx.ShowNotes = Items(26).Values(0)
            If Mx.ShowPlotType1 > 0 Or Mx.ShowPlotType2 > 0 Or Mx.ShowPlotType3 > 0 Then
                Mx.ShowPlots = 1
            End If

            ' Alpha reads item 22 without the range check applied to SimAlpha above, so an item
            ' value of 0.5 stays 0.5 here.
            Mx.Alpha = SpecialFunctions.ToDoubleSafe(Items(22).Values(0))
            ' Item 8 picks the decimal setting: 1 maps to 0, any other value to 2, and the result
            ' goes to DescribeSelection for each format string.
            Mx.Dbl = Items(8).Values(0)
            Select Case Mx.Dbl
                Case 1
                    Mx.Dbl = 0
                Case Else
                    Mx.Dbl = 2
            End Select
            Mx.DFmtB = FormattingHelpers.DescribeSelection(Items(45).Values(0), Mx.Dbl)
            Mx.DFmtP = FormattingHelpers.DescribeSelection(Items(46).Values(0), Mx.Dbl)
            ' DFmtM is built from item 45, the same item as DFmtB.
            Mx.DFmtM = FormattingHelpers.DescribeSelection(Items(45).Values(0), Mx.Dbl)
            Mx.DFmtV = FormattingHelpers.DescribeSelection(Items(66).Values(0), Mx.Dbl)

            ' SolutionType reverses codes 0 to 3 (0 to 3, 1 to 2, 2 to 1, 3 to 0) and keeps 4; any
            ' other value keeps the raw item value assigned first.
            Mx.SolutionType = Items(6).Values(0)
            Select Case Items(6).Values(0)
                Case 0
                    Mx.SolutionType = 3
                Case 1
                    Mx.SolutionType = 2
                Case 2
                    Mx.SolutionType = 1
                Case 3
                    Mx.SolutionType = 0
                Case 4
                    Mx.SolutionType = 4
            End Select

            ' Azero is converted through its string form, so a non-numeric item value makes CDbl
            ' raise an exception.
            Mx.Azero = CDbl(CStr(Items(151).Values(0)))

            Mx.Nr.MaxFSIters = SpecialFunctions.ToDoubleSafe(Items(142).Values(0))

            Mx.Nr.MaxNRIters = SpecialFunctions.ToDoubleSafe(Items(143).Values(0))

            Mx.Nr.Lambda = SpecialFunctions.ToDoubleSafe(Items(144).Values(0))

            Mx.Nr.Azero = Mx.Azero

            Mx.ZeroVar = SpecialFunctions.ToDoubleSafe(Items(152).Values(0))

            Mx.ZeroCorr = SpecialFunctions.ToDoubleSafe(Items(153).Values(0))

            Mx.DE.Mutate1 = 0
            Mx.DE.NumSupers = 1
            Mx.DE.NumIndPerParm = SpecialFunctions.ToDoubleSafe(Items(149).Values(0))
            Mx.DE.NumInitialPool = 100

            ' Items 143 and 144 feed both settings groups: MinIters equals MaxNRIters and
            ' MutDecrease equals Lambda.
            Mx.DE.MinIters = SpecialFunctions.ToDoubleSafe(Items(143).Values(0))

            Mx.DE.MutDecrease = SpecialFunctions.ToDoubleSafe(Items(144).Values(0))

            Mx.DE.MaxIters = SpecialFunctions.ToDoubleSafe(Items(150).Values(0))

            Mx.DE.Inheritance = SpecialFunctions.ToDoubleSafe(Items(146).Values(0))

            Mx.DE.Mutate = SpecialFunctions.ToDoubleSafe(Items(147).Values(0))

            ' The MinObj source depends on the mapped SolutionType: 0, which is raw item 6 equal
            ' to 3, reads item 148; every other type reads item 145.
            Select Case Mx.SolutionType
                Case 0
                    Mx.DE.MinObj = SpecialFunctions.ToDoubleSafe(Items(148).Values(0))
                Case Else
                    Mx.DE.MinObj = SpecialFunctions.ToDoubleSafe(Items(145).Values(0))
            End Select

            Mx.NumGReTries = SpecialFunctions.ToDoubleSafe(Items(154).Values(0))

            Mx.Deriv.Prec = 0.000006

            ' Stored as an absolute value; LoadSolutionVector later passes it as the first
            ' argument to TransformParameter for R correlation parameters.
            Mx.CorrPositive = Math.Abs(Items(225).Values(0))

            Mx.MaxTimeDiff = Math.Abs(CDbl(Items(294).Values(0)))

            ' Fifteen terms with 1-based indexes: 1 to 4 are main terms, 5 to 10 two-way, 11 to 14
            ' three-way and 15 four-way; element 0 is left unused. This index order matches the
            ' pruning above and the item pairs passed to LoadTermItems below.
            Mx.Mdl.NumTerms = 15
            ReDim Mx.Mdl.Term(Mx.Mdl.NumTerms)
            Mx.Mdl.Term(1).Label = "Trt"
            Mx.Mdl.Term(2).Label = "Pd"
            Mx.Mdl.Term(3).Label = "S_"
            Mx.Mdl.Term(4).Label = "Int"
            Mx.Mdl.Term(5).Label = "TxP"
            Mx.Mdl.Term(6).Label = "TxS"
            Mx.Mdl.Term(7).Label = "TxI"
            Mx.Mdl.Term(8).Label = "PdxS"
            Mx.Mdl.Term(9).Label = "PdxI"
            Mx.Mdl.Term(10).Label = "SxI"
            Mx.Mdl.Term(11).Label = "TxPxS"
            Mx.Mdl.Term(12).Label = "TxPxI"
            Mx.Mdl.Term(13).Label = "TxSxI"
            Mx.Mdl.Term(14).Label = "PdxSxI"
            Mx.Mdl.Term(15).Label = "TxPxSxI"

            Mx.Mdl.MeansMatrix = Items(56).Values(0)

            ' Each main term reads its settings from a block starting at the given item, the same
            ' items checked against 2 at the top.
            Call TestSetupRoutines.LoadTermLevels(1, 300, Mx, Items, Frm)
            Call TestSetupRoutines.LoadTermLevels(2, 306, Mx, Items, Frm)
            Call TestSetupRoutines.LoadTermLevels(3, 312, Mx, Items, Frm)
            Call TestSetupRoutines.LoadTermLevels(4, 318, Mx, Items, Frm)

            ' When MeansMatrix is 1, each interaction whose main terms are all active is switched
            ' on again, overriding the earlier pruning. The product of Active flags is nonzero
            ' only if every flag in it is nonzero. It uses the flags as they stand after the
            ' LoadTermLevels calls.
            Select Case Mx.Mdl.MeansMatrix
                Case 1

                    Mx.Mdl.MeansIn = Items(118).Values(0)
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(2).Active) <> 0 Then
                        Items(341).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(3).Active) <> 0 Then
                        Items(347).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(352).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(2).Active * Mx.Mdl.Term(3).Active) <> 0 Then
                        Items(357).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(2).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(362).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(3).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(367).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(2).Active * Mx.Mdl.Term(3).Active) <> 0 Then
                        Items(371).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(2).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(375).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(3).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(379).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(2).Active * Mx.Mdl.Term(3).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(383).Values(0) = 1
                    End If
                    If (Mx.Mdl.Term(1).Active * Mx.Mdl.Term(2).Active * Mx.Mdl.Term(3).Active * Mx.Mdl.Term(4).Active) <> 0 Then
                        Items(387).Values(0) = 1
                    End If
            End Select

            ' Means grid size: columns cross terms 1 and 2, rows cross terms 3 and 4; with 2 Trt
            ' levels and 3 Pd levels NumCols is 6. Both are set before LoadTermItems and the
            ' pattern routines run.
            Mx.Mdl.NumCols = Mx.Mdl.Term(1).NumLevels * Mx.Mdl.Term(2).NumLevels
            Mx.Mdl.NumRows = Mx.Mdl.Term(3).NumLevels * Mx.Mdl.Term(4).NumLevels

            ' Interaction terms 5 to 15 each read from a start and an end item; the start items
            ' are the ones zeroed or set above, so this must come after the pruning.
            Call TestSetupRoutines.LoadTermItems(5, 341, 344, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(6, 347, 350, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(7, 352, 355, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(8, 357, 360, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(9, 362, 365, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(10, 367, 370, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(11, 371, 374, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(12, 375, 378, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(13, 379, 382, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(14, 383, 386, Mx, Items)
            Call TestSetupRoutines.LoadTermItems(15, 387, 390, Mx, Items)

            ' MeansMatrix 0 computes term patterns from Mx alone; any other value derives marginal
            ' means from the form's spreadsheet.
            Select Case Mx.Mdl.MeansMatrix
                Case 0
                    Call TestSetupRoutines.ComputeTermPatterns(Mx)
                Case Else
                    Call PowerPlotHelpers.ComputeMarginalMeans(Mx, Frm.Spreadsheet)
            End Select

            ' BuildExtendedPatterns and InitDDiffCombos must run before Combo is sized, because
            ' NumDDiffCombos is read right after.
            Call TestSetupRoutines.BuildExtendedPatterns(Mx)

            Call TestSetupRoutines.InitDDiffCombos(Mx)

            ReDim Mx.Mdl.Combo(Mx.Mdl.NumDDiffCombos)

            ' Combo entries are used from 1; index 0 stays empty.
            For i = 1 To Mx.Mdl.NumDDiffCombos
                Call ModelBuilder.BuildCombinationMeans(i, Mx)
            Next i
            ' Variance groups and panel input can each set FormError; each is checked straight
            ' away so the later stages do not run on a failed setup.
            Call ModelBuilder.SetupVarianceGroups(Mx, Items, Frm)

            If Len(Mx.FormError) <> 0 Then
                Exit Sub
            End If

            Call ModelBuilder.ReadPanelInput(Mx, Items, Frm)

            If Len(Mx.FormError) <> 0 Then
                Exit Sub
            End If

            Mx.Fixed.Intercept = 1

            ' Item 5 selects the likelihood form: 0 names the log rank form, any other value the
            ' Poisson exponential one, and EvaluateLikelihood branches on the same LikeType.
            Mx.LikeType = Items(5).Values(0)

            ' Collects terms whose Active is exactly 1 into TermUsed in index order and records
            ' the highest such index; for example active terms 1, 2 and 5 give NumTermsUsed 3 and
            ' MaxActiveTerm 5.
            Mx.Mdl.MaxActiveTerm = 0
            Mx.Mdl.NumTermsUsed = 0
            ReDim Mx.Mdl.TermUsed(15)
            For i = 1 To 15
                If Mx.Mdl.Term(i).Active = 1 Then
                    Mx.Mdl.NumTermsUsed = Mx.Mdl.NumTermsUsed + 1
                    Mx.Mdl.Term(i).TrmUsed = i
                    Mx.Mdl.Term(i).LabelNoStar = Mx.Mdl.Term(i).Label

                    ' LabelNoStar is the label with its first "*" removed; Label itself keeps any
                    ' star.
                    FormattingHelpers.RemoveFirst(Mx.Mdl.Term(i).LabelNoStar, "*")
                    Mx.Mdl.TermUsed(Mx.Mdl.NumTermsUsed) = Mx.Mdl.Term(i).Clone
                    Mx.Mdl.MaxActiveTerm = i

                End If
            Next i

            ' Shrinks TermUsed from the fixed 15 slots to exactly NumTermsUsed entries.
            ReDim Preserve Mx.Mdl.TermUsed(Mx.Mdl.NumTermsUsed)

            Select Case Mx.LikeType
                Case 0
                    Mx.LikeName = "log Rank Likelihood"
                Case Else
                    Mx.LikeName = "Poisson Exponential Likelihood"
            End Select

            ReDim Mx.BlockPos(2)
            ReDim Mx.NumBlocks(2)

            ReDim Mx.MR.Design.VLab(10)
            Mx.MR.NumExcludeVars = 0

            Mx.MR.NumNotConstVarsP = 0

            ' Builds a space-separated list of active main-term numbers, for example " 1 2 4" when
            ' term 3 is inactive, and parses it as column references. The loop below takes
            ' Factors(k) for the k-th active term, so it relies on the parser returning one factor
            ' per listed number in that order.
            ReDim MdlList.Values(0)
            For ColI = 1 To 4
                If Mx.Mdl.Term(ColI).Active = 1 Then
                    MdlList.Values(0) = MdlList.Values(0) & " " & ColI
                End If
            Next ColI
            ' DefaultType -1 and ParseFlag 5 are passed to ParsePanelRange for each token.
            s = -1
            t = 5
            Call ParseFormulaFactors(MdlList.Values(0), s, t, NumFactors, Factors, Frm)

            ReDim Mx.MR.Factors(6)
            ' Copies each active main term's parsed factor into MR.Factors and overrides its
            ' variable number with the term index and its name with the term label; the position
            ' counter advances only for active terms.
            For ColI = 1 To 4
                If Mx.Mdl.Term(ColI).Active = 1 Then
                    Mx.MR.NumNotConstVars = Mx.MR.NumNotConstVars + 1
                    Mx.MR.Design.VLab(Mx.MR.NumNotConstVars) = Mx.Mdl.Term(ColI).Label
                    Mx.MR.Factors(Mx.MR.NumNotConstVars) = Factors(Mx.MR.NumNotConstVars).Clone
                    Mx.MR.Factors(Mx.MR.NumNotConstVars).Var.VarNo = ColI
                    Mx.MR.Factors(Mx.MR.NumNotConstVars).VarName = Mx.Mdl.Term(ColI).Label
                    Mx.MR.Factors(Mx.MR.NumNotConstVars).MxM.Class_Item.C_Type = 5
                    Mx.MR.Factors(Mx.MR.NumNotConstVars).Var.InternalType = 2

                End If
            Next ColI

            ' NumTermVars counts the main-term factors only, before the subject factor is
            ' appended.
            Mx.MR.NumTermVars = Mx.MR.NumNotConstVars

            ' The subject factor comes from parsing the fixed string "Temp"; only its first entry
            ' is used, and it gets VarNo 5 and the name "Subj". Random(1).SubjectVar is set to the
            ' same 5 below.
            MdlList.Values(0) = "Temp"
            Call ParseFormulaFactors(MdlList.Values(0), s, t, NumSubjectFactors, SubjectFactors, Frm)
            Mx.MR.NumNotConstVars = Mx.MR.NumNotConstVars + 1
            Mx.MR.Design.VLab(Mx.MR.NumNotConstVars) = "Subj"
            Mx.MR.Factors(Mx.MR.NumNotConstVars) = SubjectFactors(1).Clone

            Mx.MR.Factors(Mx.MR.NumNotConstVars).VarName = Mx.MR.Design.VLab(Mx.MR.NumNotConstVars)
            Mx.MR.Factors(Mx.MR.NumNotConstVars).Var.VarNo = 5
            Mx.MR.Factors(Mx.MR.NumNotConstVars).MxM.Class_Item.C_Type = 5
            Mx.MR.Factors(Mx.MR.NumNotConstVars).Var.InternalType = 2

            ' SubjectPos marks where the subject factor sits, one past the last main-term factor;
            ' three active main terms put it at 4.
            Mx.SubjectPos = Mx.MR.NumNotConstVars
            Mx.MR.Factors(Mx.MR.NumNotConstVars).SubjectType = 1

            ' NumNotConstVarsP reserves one more slot than the filled factors; Design.Vars and
            ' VLab are sized to it, and VLab(0) holds the constant's label.
            Mx.MR.NumNotConstVarsP = Mx.MR.NumNotConstVars + 1
            ReDim Mx.MR.Design.Vars(Mx.MR.NumNotConstVarsP)
            For j = 1 To Mx.MR.NumNotConstVars
                Mx.MR.Design.Vars(j) = Mx.MR.Factors(j).Clone
            Next j

            Mx.MR.Design.NumXVars = Mx.MR.NumNotConstVarsP
            Mx.MR.FirstNonConstVar = 1
            Mx.MR.LastNonConstVar = Mx.MR.NumNotConstVarsP
            ReDim Preserve Mx.MR.Design.VLab(Mx.MR.NumNotConstVarsP)
            Mx.MR.Design.VLab(0) = "Constant"
            Mx.Fixed.Mdl = ""
            Mx.Fixed.Intercept = 1
            ' The fixed model text lists active term labels separated by single spaces, for
            ' example "Trt Pd TxP".
            For i = 1 To Mx.Mdl.MaxActiveTerm
                If Mx.Mdl.Term(i).Active = 1 Then
                    Mx.Fixed.Mdl = Mx.Fixed.Mdl & Mx.Mdl.Term(i).Label & " "
                End If
            Next i
            Mx.Fixed.Mdl = Trim(Mx.Fixed.Mdl)
            Mx.Fixed.MaxOrder = 99

            ' Random starts with one slot; RandomType 1 fills it with a subject-level component,
            ' and any other value leaves NumRandom at 0.
            ReDim Mx.Random(1)

            Mx.RandomType = Items(185).Values(0)
            Select Case Mx.RandomType
                Case 1
                    Mx.NumRandom = 1

                    Mx.Random(1).Mdl = "Subj"
                    Mx.Random(1).SubjectVar = 5
                    Mx.Random(1).iStructure = 1
                    Mx.Random(1).MaxOrder = 99

                Case Else
                    Mx.Random(1).Mdl = ""
                    Mx.NumRandom = 0
            End Select

            ' Any positive RandomType also reads item 186 for a grouping variable. Value 1 needs
            ' term 1 active and 2 needs term 2; a missing term stops setup with a message. Other
            ' values leave the grouping unset.
            Select Case Mx.RandomType
                Case Is > 0
                    Select Case Items(186).Values(0)
                        Case 1
                            If Mx.Mdl.Term(1).Active = 0 Then
                                Mx.FormError = "Time is needed as a variable if used for R matrix structure."
                                Exit Sub
                            End If
                            Mx.Random(1).GroupVar.VarId = 1
                            Mx.Random(1).GroupVar.Var.Var.VarNo = 1

                        Case 2
                            If Mx.Mdl.Term(2).Active = 0 Then
                                Mx.FormError = "Pd is needed as a variable if used for R matrix structure."
                                Exit Sub
                            End If

                            Mx.Random(1).GroupVar.VarId = 2
                            Mx.Random(1).GroupVar.Var.Var.VarNo = 2

                    End Select

            End Select

            ' Both arrays are cut to NumRandom entries; with 0 only element 0 remains.
            ReDim Preserve Mx.MdlR(Mx.NumRandom)
            ReDim Preserve Mx.Random(Mx.NumRandom)

            ReDim Mx.Repeated(1)
            ' RepeatedType is item 207 plus 1, so item values 0 to 13 give structures 1 to 14 and
            ' 14 to 27 give their variants 15 to 28.
            Mx.RepeatedType = Items(207).Values(0) + 1

            ' One repeated structure is always configured, whatever RandomType is.
            Mx.NumRepeated = 1

            Select Case Mx.RepeatedType
                Case 1, 15
                    Mx.Repeated(1).PatternName = "First Order Continuous Autoregressive Structure"
                Case 2, 16
                    Mx.Repeated(1).PatternName = "Compound Symmetric Structure"
                Case 3, 17
                    Mx.Repeated(1).PatternName = "Antedependence Structure"
                Case 4, 18
                    Mx.Repeated(1).PatternName = "Toeplitz Structure"
                Case 5, 19
                    Mx.Repeated(1).PatternName = "First Order Autoregressive Structure"
                Case 6, 20
                    Mx.Repeated(1).PatternName = "Huynh and Feldt Structure"
                Case 7, 21
                    Mx.Repeated(1).PatternName = "Special Huynh and Feldt Structure"
                Case 8, 22
                    Mx.Repeated(1).PatternName = "First Order Moving Average Structure"
                Case 9, 23
                    Mx.Repeated(1).PatternName = "Unstructured"
                Case 10, 24
                    Mx.Repeated(1).PatternName = "Random Coefficients Structure"
                Case 11, 25
                    Mx.Repeated(1).PatternName = "Isotropic Spatial Power Structure"
                Case 12, 26
                    Mx.Repeated(1).PatternName = "General Spatial Power Structure"
                Case 13, 27
                    Mx.Repeated(1).PatternName = "Factor Analytic Structure"
                Case 14, 28
                    Mx.Repeated(1).PatternName = "Exponential Distribution Structure"
                Case Else
                    Mx.Repeated(1).PatternName = ""
            End Select

            ' Types 15 to 28 reuse the name of the type minus 14, append a suffix, set
            ' Heterogeneous to 1 and store the base type as Pattern. For example item 207 equal to
            ' 18 gives type 19 and Pattern 5. Other types keep Pattern equal to the type,
            ' including values outside 1 to 28, whose name is empty.
            Select Case Mx.RepeatedType
                Case 15 To 28
                    Mx.Repeated(1).Heterogeneous = 1
                    Mx.Repeated(1).PatternName = Mx.Repeated(1).PatternName & " with No Variance Sums to 1"
                    Mx.Repeated(1).Pattern = Mx.RepeatedType - 14

                Case Else
                    Mx.Repeated(1).Heterogeneous = 0
                    Mx.Repeated(1).Pattern = Mx.RepeatedType
            End Select

            ' Item 208 picks the within-subject grouping variable by the same rule as the random
            ' grouping: 1 needs term 1 active, 2 needs term 2.
            Select Case Items(208).Values(0)
                Case 1
                    If Mx.Mdl.Term(1).Active = 0 Then
                        Mx.FormError = "Time is needed as a variable if used for Within Subject Structure."
                        Exit Sub
                    End If
                    Mx.Repeated(1).GroupVar.VarId = 1
                    Mx.Repeated(1).GroupVar.Var.Var.VarNo = 1
                Case 2
                    If Mx.Mdl.Term(2).Active = 0 Then
                        Mx.FormError = "Pd is needed as a variable if used for Within Subject Structure."
                        Exit Sub
                    End If
                    Mx.Repeated(1).GroupVar.VarId = 2
                    Mx.Repeated(1).GroupVar.Var.Var.VarNo = 2
            End Select

            ' Builds terms for argument 0, then 1, at the very end, so both calls see the final
            ' random and repeated settings.
            Call ModelBuilder.BuildFixedAndRandomTerms(0, Mx)
            Call ModelBuilder.BuildFixedAndRandomTerms(1, Mx)

        End Sub

        ''' <summary>
        ''' Performs one update of the covariance parameters for pool entry PoolIndex and scores it.
        ''' Mode 0 takes Direction itself as the new parameter vector in a single try. Any other
        ''' mode steps from the current values against Direction, halving the step until the
        ''' likelihood is not below BestLike. Afterwards it rebuilds covariance and Hessian, and for
        ''' Mode above 0 the convergence measures.
        ''' </summary>
        Public Sub RunNewtonRaphson(ByRef PoolIndex As Integer, ByRef Mode As Integer, ByRef Mx As MixedModelData.MxM_Type, ByRef Frm As PASS_2010.PanelFrm)
            Dim Direction() As Double
            Dim Factor As Double
            Dim o, Improved, x As Integer
            Dim StepSize As Double
            Dim NumParms As Integer = Mx.NumPlist
            Dim NumTries As Integer
            Dim OldParms(), NewParms() As Double

            ' Mode 2 copies the pool's current parameters, transformed, into the PList values,
            ' which become the starting vector.
            LoadSolutionVector(2, PoolIndex, Mx, Frm)
            ReDim OldParms(NumParms)
            ReDim NewParms(NumParms)
            For o = 1 To NumParms
                OldParms(o) = Mx.PList(o).Value
                NewParms(o) = OldParms(o)
            Next o
            ' Direction is formed from the pool's VarCov and Gradient once; every try uses it and
            ' only the step length changes.
            MatrixOps.MultiplySparseVector(0, NumParms, NumParms, Mx.Pool(PoolIndex).SubjectData2.VarCov, Mx.Pool(PoolIndex).SubjectData2.Gradient, Direction)
            ReDim Mx.Pool(PoolIndex).TmU2(NumParms)
            ' StepSize starts at twice Lambda because it is halved before the first try; with
            ' Lambda 1 the tries use 1, 0.5, 0.25 and so on.
            Factor = 2
            StepSize = Mx.Nr.Lambda * Factor
            Improved = 0
            ' Mode 0 makes one try; otherwise NumGReTries tries, and with 0 or fewer the loop body
            ' never runs.
            If Mode = 0 Then
                NumTries = 1
            Else
                NumTries = Mx.NumGReTries
            End If
            For x = 1 To NumTries
                StepSize = StepSize / Factor
                Mx.Nr.SumLikeInc = 0
                Mx.Nr.SumInc = 0
                Mx.Nr.SumParms = 0
                If Mode = 0 Then
                    For o = 1 To NumParms
                        NewParms(o) = Direction(o)
                        Mx.Nr.SumInc = Mx.Nr.SumInc + Math.Abs(Direction(o))
                        Mx.Nr.SumParms = Mx.Nr.SumParms + Math.Abs(NewParms(o))
                    Next o
                Else
                    For o = 1 To NumParms
                        NewParms(o) = OldParms(o) - StepSize * Direction(o)
                        Mx.Nr.SumInc = Mx.Nr.SumInc + Math.Abs(Direction(o))
                        Mx.Nr.SumParms = Mx.Nr.SumParms + Math.Abs(NewParms(o))
                    Next o
                End If
                ' Unpacking sets GOkay and ROKay; a try that fails either check is skipped without
                ' evaluation, and the next, shorter step is tried.
                TermTestBuilder.UnpackRandomParameters(PoolIndex, Mx, NewParms)
                If Mx.Pool(PoolIndex).GOkay = 1 And Mx.Pool(PoolIndex).ROKay = 1 Then
                    EvaluateLikelihood(PoolIndex, Mx, Frm)
                    Mx.Nr.Likelihood = Mx.Pool(PoolIndex).Likelihood
                    ' Relative change against the previous call's likelihood: LastLike -100 and
                    ' Likelihood -95 give 1 - 100/95, about -0.053.
                    Mx.Nr.SumLikeInc = 1 - Math.Abs(Mx.Nr.LastLike / Mx.Nr.Likelihood)
                    ' A try is accepted when its likelihood is at least BestLike and the
                    ' evaluation reported no trouble; the first accepted try ends the loop, so
                    ' shorter steps are not tried.
                    If Not (Mx.Nr.Likelihood < Mx.Nr.BestLike Or Mx.Pool(PoolIndex).LikeTrouble = 1) Then
                        Improved = 1
                        Mx.Nr.BestLike = Mx.Nr.Likelihood
                        Mx.Nr.BestInd = PoolIndex
                        Exit For
                    End If
                End If
            Next x
            ' LastLike takes the latest evaluated likelihood even when no try was accepted; if no
            ' try reached evaluation, Nr.Likelihood still holds its earlier value.
            Mx.Nr.LastLike = Mx.Nr.Likelihood
            ' Covariance and Hessian are rebuilt only when the last evaluation reported no
            ' trouble.
            If Mx.Pool(PoolIndex).LikeTrouble = 0 Then
                ModelKernels.BuildRandomCovariance(PoolIndex, Mx)
                ModelMath.ComputeHessianAndLikelihood(PoolIndex, Mode, Mx, Frm)
                If Mode > 0 Then
                    With Mx.Pool(PoolIndex)
                        ' GHG combines the gradient with VarCov when the Hessian is not singular
                        ' and falls back to the gradient's dot product with itself. ConvHRel
                        ' divides by the absolute likelihood unless it is 0; GHG 0.02 with
                        ' likelihood -40 gives 0.0005.
                        If .SubjectData2.HessianSing = 0 Then
                            MatrixOps.QuadraticFormSparse(NumParms, .SubjectData2.Gradient, .SubjectData2.VarCov, .SubjectData2.GHG)
                        Else
                            MatrixOps.DotProduct(NumParms, .SubjectData2.Gradient, .SubjectData2.Gradient, .SubjectData2.GHG)
                        End If
                        .SubjectData2.ConvHAbs = .SubjectData2.GHG
                        If Mx.Nr.Likelihood <> 0 Then
                            .SubjectData2.ConvHRel = Math.Abs(.SubjectData2.GHG / Mx.Nr.Likelihood)
                        Else
                            .SubjectData2.ConvHRel = Math.Abs(.SubjectData2.GHG)
                        End If
                    End With
                End If
            End If
        End Sub

        ''' <summary>
        ''' Computes each observation's residual against the fitted fixed effects in Pool.Beta2, so
        ''' Beta2 must already be set by EvaluateLikelihood. EI is an ObsCount by 1 column used from
        ''' row 1. For example Beta2 (2, 3), an Xi row (1, 4) and Y 15 give fit 14 and residual 1.
        ''' </summary>
        Public Sub ComputeResiduals(ByRef Pool As MixedModelData.MxM_PoolType, ByRef SubjData As MixedModelData.MxM_SDataType)
            Dim g, i As Integer
            Dim NumObs As Integer = SubjData.ObsCount
            Dim NumX As Integer = SubjData.NX
            ReDim SubjData.EI(NumObs, 1)
            Dim Fit As Double
            For i = 1 To NumObs
                Fit = 0
                For g = 1 To NumX
                    Fit = Fit + Pool.Beta2(g) * SubjData.Xi(i, g)
                Next g
                SubjData.EI(i, 1) = SubjData.Yi(i) - Fit
            Next i
        End Sub

        ''' <summary>
        ''' Forms the subject's N by N matrix Info as the sum over random components of Z G
        ''' Z-transposed, plus the sparse R entries in RowIdx, ColIdx and RVal. Only pairs with Row
        ''' at least Col are computed and then mirrored, so Info is symmetric. Info is
        ''' re-dimensioned first, which drops any earlier contents.
        ''' </summary>
        Public Sub BuildInformationMatrix(ByRef N As Integer, ByRef NumRandom As Integer, ByRef SubjData As MixedModelData.MxM_SDataType, ByRef Gr() As MixedModelData.MxM_GrType, ByRef Info(,) As Double, ByRef NumR As Integer, ByRef RowIdx() As Integer, ByRef ColIdx() As Integer, ByRef RVal() As Double)
            ReDim Info(N, N)
            Dim GVal As Double
            Dim GrpNo, Idx As Integer
            Dim ZVal As Double
            Dim e, kk, k, Comp As Integer
            Dim Sum As Double
            Dim Row, Col As Integer
            For Comp = 1 To NumRandom
                For Col = 1 To N
                    For Row = Col To N
                        Sum = 0
                        ' Zr(obs).Rows(Comp) is a sparse list for one observation and component: N
                        ' entries, each a G index and a Z value. A pair's contribution is the sum
                        ' of z_col * G(index_col, index_row) * z_row, with zero Z or G values
                        ' skipped.
                        For k = 1 To SubjData.Zr(Col).Rows(Comp).N
                            Idx = SubjData.Zr(Col).Rows(Comp).RowIndices(k)
                            ZVal = SubjData.Zr(Col).Rows(Comp).ZValues(k)
                            If ZVal <> 0 Then
                                For kk = 1 To SubjData.Zr(Row).Rows(Comp).N
                                    ' The G block comes from the Row observation's group for this
                                    ' component.
                                    GrpNo = SubjData.Zi(Row).GroupIds(Comp)
                                    GVal = Gr(Comp).Groups(GrpNo).GMatrix(Idx, SubjData.Zr(Row).Rows(Comp).RowIndices(kk))
                                    If GVal <> 0 Then
                                        Sum = Sum + SubjData.Zr(Row).Rows(Comp).ZValues(kk) * ZVal * GVal
                                    End If
                                Next kk
                            End If
                        Next k
                        ' Each component adds into the same cell, so the total builds up across
                        ' components.
                        Info(Row, Col) = Info(Row, Col) + Sum
                        Info(Col, Row) = Info(Row, Col)
                    Next Row
                Next Col
            Next Comp
            ' The R triplets come from BuildPermutationIndex with row never above column;
            ' off-diagonal ones are mirrored, and diagonal ones are added once.
            For e = 1 To NumR
                Row = RowIdx(e)
                Col = ColIdx(e)
                Info(Row, Col) = Info(Row, Col) + RVal(e)
                If Row <> Col Then
                    Info(Col, Row) = Info(Row, Col)
                End If
            Next e
        End Sub

        ''' <summary>
        ''' Scores pool entry PoolIndex, storing the Likelihood the optimizer compares. Failed G or
        ''' R checks, or a negative determinant or rank problem in any subject's V, give -1.0E+20. A
        ''' negative EVE, or for nonzero LikeType a non-positive Det2 or negative YVY, gives
        ''' -1.0E+10. Otherwise the result is minus half the sum of the log-determinant terms, EVE
        ''' and the TwoPiValue term.
        ''' </summary>
        Public Sub EvaluateLikelihood(ByRef PoolIndex As Integer, ByRef Mx As MixedModelData.MxM_Type, ByRef Frm As PASS_2010.PanelFrm)
            Dim RowObj As Object
            Dim NumR As Integer
            Dim RVal() As Double
            Dim RowIdx(), ColIdx() As Integer
            Dim V(,), VInv(,) As Double
            Dim Det As Double
            Dim Rank, Rank2 As Integer
            Dim XV(,), XVXSubj(,) As Double
            Dim Det2 As Double
            Dim VY() As Double
            Dim Azero, Quad As Double
            Dim o, r, x, c As Integer
            Dim Part1, Part2, Part3, Part4 As Double
            Dim NumObs, TotalObs, NumX, RankDef As Integer
            Dim SData(0) As MixedModelData.MxM_SDataType

            If Mx.Pool(PoolIndex).ROKay = 0 Then
                Mx.Pool(PoolIndex).Likelihood = -1.0E+20
                Exit Sub
            End If
            If Mx.Pool(PoolIndex).GOkay = 0 Then
                Mx.Pool(PoolIndex).Likelihood = -1.0E+20
                Exit Sub
            End If
            Mx.Pool(PoolIndex).Likelihood = 0
            ' G matrices are loaded before the subject loop, which reads .GR through
            ' BuildInformationMatrix.
            TermTestBuilder.LoadGMatrices(PoolIndex, Mx, Frm)
            NumX = Mx.MdlF.NumXs
            Azero = Mx.Azero
            Dim Sign As Double
            Dim Trouble As Integer
            Dim XBY, YVYSubj As Double
            With Mx.Pool(PoolIndex)
                ReDim .XVX(NumX, NumX)
                ReDim .XVY(NumX)
                .YVY = 0
                .LnV = 0
                TotalObs = 0
                Sign = 1
                Trouble = 0
                .LikeTrouble = 0
                ' For each subject: build V from the R triplets and the random part, invert it,
                ' then add the subject's X and Y cross-products to XVX, XVY and YVY and its log
                ' determinant to LnV.
                For o = 1 To Mx.NumSubjects
                    SData(0) = Mx.S(o).Clone
                    NumObs = Mx.Subject(o).N
                    TotalObs = TotalObs + NumObs
                    BuildPermutationIndex(PoolIndex, o, NumR, RowIdx, ColIdx, RVal, Mx, Frm)
                    BuildInformationMatrix(NumObs, Mx.NumRandom, SData(0), .GR, V, NumR, RowIdx, ColIdx, RVal)
                    ' Only the first three subjects' V matrices are kept for display, and only
                    ' when ShowVi is 1.
                    If o <= 3 AndAlso Mx.ShowVi = 1 Then
                        .NumSubjectVis = o
                        .Subject(o).ObsCount = NumObs
                        ModelMath.CopySymmetricMatrix(NumObs, V, .Subject(o).ViMatrix)
                    End If
                    MatrixOps.InvertWithRankCheck(0, V, VInv, NumObs, Det, Rank, Azero)
                    ' Sign flips on each negative determinant, so two negatives restore it, but
                    ' Trouble stays 1 and the result is still rejected after the loop.
                    If Det < 0 Then
                        Sign = -1 * Sign
                        Trouble = 1
                    End If
                    ' A positive Rank from the inversion counts as failure: LikeTrouble is set and
                    ' the remaining subjects are skipped.
                    If Rank > 0 Then
                        Trouble = 1
                        .LikeTrouble = 1
                        Exit For
                    End If
                    ' A zero determinant adds nothing to LnV instead of taking log 0.
                    If Math.Abs(Det) > 0 Then
                        .LnV = .LnV + Math.Log(Math.Abs(Det))
                    End If
                    ' XV is built from the subject's Xi and VInv, then combined with Xi again to
                    ' give the subject's NumX by NumX block.
                    MatrixOps.MultiplyTransposed(1, NumObs, NumX, NumObs, SData(0).Xi, VInv, XV)
                    MatrixOps.MultiplyTransposed(0, NumX, NumObs, NumX, XV, SData(0).Xi, XVXSubj)
                    For x = 1 To NumX
                        For r = 1 To NumX
                            .XVX(r, x) = .XVX(r, x) + XVXSubj(r, x)
                        Next r
                    Next x
                    MatrixOps.MultiplySparseVector(0, NumX, NumObs, XV, SData(0).Yi, VY)
                    For r = 1 To NumX
                        .XVY(r) = .XVY(r) + VY(r)
                    Next r
                    ' The full double loop gives Yi' VInv Yi for the subject; the row counter is
                    ' declared as Object.
                    YVYSubj = 0
                    For c = 1 To NumObs
                        For RowObj = 1 To NumObs
                            YVYSubj = YVYSubj + SData(0).Yi(RowObj) * VInv(RowObj, c) * SData(0).Yi(c)
                        Next RowObj
                    Next c
                    .YVY = .YVY + YVYSubj
                Next o
                ' Leaving the subject loop through Exit For also lands here with Trouble 1.
                If Sign < 0 Or Trouble = 1 Then
                    Mx.Pool(PoolIndex).Likelihood = -1.0E+20
                    Exit Sub
                End If
                ' Beta2 comes from the inverse of the pooled XVX and the pooled XVY; Det2 and
                ' Rank2 from this inversion feed the branch for nonzero LikeType.
                MatrixOps.InvertWithRankCheck(0, .XVX, .XvX1, NumX, Det2, Rank2, Azero)
                MatrixOps.MultiplySparseVector(0, NumX, NumX, .XvX1, .XVY, .Beta2)
                .NumB = NumX
                XBY = 0
                For r = 1 To NumX
                    XBY = XBY + .Beta2(r) * .XVY(r)
                Next r
                Quad = 0
                For r = 1 To NumX
                    For x = 1 To NumX
                        Quad = Quad + .Beta2(r) * .XVX(r, x) * .Beta2(x)
                    Next x
                Next r
                ' EVE equals YVY - 2 b'XVY + b'XVX b with b = Beta2, using the pooled sums.
                .EVE = .YVY - XBY - XBY + Quad
                ' RankDef is NumX less Rank2; for nonzero LikeType it lowers the observation count
                ' in Sigma2 and in the TwoPiValue term. Sigma2 falls back to 1 when its divisor
                ' would be zero or negative.
                RankDef = NumX - Rank2
                If Mx.LikeType = 0 Then
                    If TotalObs > 0 Then
                        .Sigma2 = .EVE / TotalObs
                    Else
                        .Sigma2 = 1
                    End If
                Else
                    If TotalObs > RankDef Then
                        .Sigma2 = .EVE / (TotalObs - RankDef)
                    Else
                        .Sigma2 = 1
                    End If
                End If
                ' For LikeType 0 with LnV 2, EVE 8 and TotalObs 10 the value is -(10 + 10 ln
                ' TwoPiValue)/2. The other type adds ln Det2 and uses TotalObs - RankDef in the
                ' last term.
                If Mx.LikeType = 0 Then
                    If .EVE < 0 Then
                        .Likelihood = -10000000000.0
                    Else
                        Part1 = .LnV
                        Part2 = .EVE
                        .Likelihood = Part1 + Part2 + TotalObs * Math.Log(AppGlobals.TwoPiValue)
                        .Likelihood = -.Likelihood / 2
                    End If
                Else
                    If Det2 <= 0 Or .EVE < 0 Or .YVY < 0 Then
                        .Likelihood = -10000000000.0
                    Else
                        Part1 = .LnV
                        Part2 = .EVE
                        Part3 = Math.Log(Det2)
                        Part4 = (TotalObs - RankDef) * Math.Log(AppGlobals.TwoPiValue)
                        .Likelihood = Part1 + Part2 + Part3 + Part4
                        .Likelihood = -.Likelihood / 2
                    End If
                End If
            End With
        End Sub

        ''' <summary>
        ''' Lists subject SubjIndex's nonzero R entries as triplets over observation pairs with a at
        ''' most b. Only pairs sharing a Perm value get an entry, read from that Perm's RMatrix at
        ''' their two time indices; pairs with different Perm values stay zero. Arrays are sized
        ''' N*N, though at most N(N+1)/2 are filled, and NumR gives the count; N 2 with Perm (1, 1)
        ''' gives up to three entries: (1,1), (1,2), (2,2).
        ''' </summary>
        Public Sub BuildPermutationIndex(ByRef PoolIndex As Integer, ByRef SubjIndex As Integer, ByRef NumR As Integer, ByRef RowIdx() As Integer, ByRef ColIdx() As Integer, ByRef RVal() As Double, ByRef Mx As MixedModelData.MxM_Type, ByRef Frm As PASS_2010.PanelFrm)
            Dim NumSq, N, Perm1, Perm2 As Integer
            Dim RV As Double
            Dim a, b, Time1, Time2 As Integer
            With Mx.Subject(SubjIndex)
                N = .N
                NumSq = N * N
                ReDim RowIdx(NumSq)
                ReDim ColIdx(NumSq)
                ReDim RVal(NumSq)
                NumR = 0
                For a = 1 To N
                    Time1 = .TimeIndices(a)
                    Perm1 = .Perm(a)
                    For b = a To N
                        Time2 = .TimeIndices(b)
                        Perm2 = .Perm(b)
                        If Perm1 = Perm2 Then
                            RV = Mx.Pool(PoolIndex).Perm(Perm1).RMatrix(Time1, Time2)
                            If RV <> 0 Then
                                NumR = NumR + 1
                                RowIdx(NumR) = a
                                ColIdx(NumR) = b
                                RVal(NumR) = RV
                            End If
                        End If
                    Next b
                Next a
            End With
        End Sub

        ''' <summary>
        ''' Moves covariance parameters between the pool, PList and a spreadsheet column, chosen by
        ''' Mode; other modes do nothing. Each PList entry names a component, group and parameter,
        ''' and CType 0 means a G parameter while any other value means R. Diagonal parameters pass
        ''' through TransformParameter with 2, and R correlations with CorrPositive.
        ''' </summary>
        Public Sub LoadSolutionVector(ByRef Mode As Integer, ByRef PoolIndex As Integer, ByRef Mx As MixedModelData.MxM_Type, ByRef Frm As PASS_2010.PanelFrm)
            Dim Value As Double
            Dim CType1, DiagType, FormR, Grp, Parm, NumRows, LastRow, p, Component As Integer
            Dim CellValue As Object

            Select Case Mode
                Case 0
                    ' Mode 0 reads the solution column only when its last filled row equals
                    ' NumPlist; otherwise it clears FormError and returns without loading. Values
                    ' equal to MinDoubleLimit read as 0, and both pool flags are set to 1
                    ' afterwards.
                    If Mx.SolInVar.Var.VarNo > 0 Then
                        NumRows = StatTransferBridge.GetNonEmptyRowCount(Frm.Spreadsheet)
                        LastRow = StatTransferBridge.FindLastNonEmptyRow(Frm.Spreadsheet, Mx.SolInVar.Var.VarNo)
                        If LastRow <> Mx.NumPlist Then
                            Mx.FormError = ""
                            Exit Sub
                        End If
                        ReDim Mx.Pool(PoolIndex).TmU2(Mx.NumPlist)
                        For p = 1 To Mx.NumPlist
                            Mx.SolInVar.Var.Row = p
                            Value = CDbl(StatTransferBridge.ReadVariableValue(Mx.SolInVar.Var, Frm.Spreadsheet))
                            If Value = AppGlobals.MinDoubleLimit Then
                                Value = 0
                            End If
                            Mx.Pool(PoolIndex).TmU2(p) = Value
                        Next p
                        Mx.Pool(PoolIndex).ROKay = 1
                        Mx.Pool(PoolIndex).GOkay = 1
                    End If
                Case 1
                    ' Mode 1 first overwrites rows 1 to the column's last filled row with
                    ' MinDoubleLimit, then writes one value per parameter in PList order. Its row
                    ' counts come from the default SpreadsheetFrm form instance.
                    If Mx.SolOutVar.Var.VarNo > 0 Then
                        NumRows = StatTransferBridge.GetNonEmptyRowCount(My.Forms.SpreadsheetFrm)
                        LastRow = StatTransferBridge.FindLastNonEmptyRow(My.Forms.SpreadsheetFrm, Mx.SolOutVar.Var.VarNo)
                        For Component = 1 To LastRow
                            StatTransferBridge.WriteCellValue(AppGlobals.MinDoubleLimit, Component, Mx.SolOutVar.Var.VarNo)
                        Next Component
                        For p = 1 To Mx.NumPlist
                            With Mx.PList(p)
                                Component = .Component
                                Grp = .Group
                                Parm = .Parm
                                CType1 = .CType_Renamed
                                DiagType = .DiagType
                                FormR = .FormR
                            End With
                            ' In this mode a non-diagonal G parameter is written as stored,
                            ' without transformation.
                            If CType1 = 0 Then
                                If DiagType = 1 Then
                                    Value = Mx.Pool(PoolIndex).GR(Component).Groups(Grp).ParmG(Parm)
                                    Value = TermTestBuilder.TransformParameter(2, 0, Value)
                                Else
                                    Value = Mx.Pool(PoolIndex).GR(Component).Groups(Grp).ParmG(Parm)
                                End If
                            Else
                                If DiagType = 1 Then
                                    Value = Mx.Pool(PoolIndex).ParmR(Component).Groups(Grp).Diag(Parm)
                                    Value = TermTestBuilder.TransformParameter(2, 0, Value)
                                Else
                                    Value = Mx.Pool(PoolIndex).ParmR(Component).Groups(Grp).Corr(Parm)
                                    Value = TermTestBuilder.TransformParameter(Mx.CorrPositive, 0, Value)
                                End If
                            End If
                            CellValue = Value
                            StatTransferBridge.WriteCellValue(CellValue, p, Mx.SolOutVar.Var.VarNo)
                        Next p
                    End If
                ' Mode 2 stores the transformed values in PList(p).Value, which RunNewtonRaphson
                ' uses as its starting vector.
                Case 2
                    For p = 1 To Mx.NumPlist
                        With Mx.PList(p)
                            Component = .Component
                            Grp = .Group
                            Parm = .Parm
                            CType1 = .CType_Renamed
                            DiagType = .DiagType
                            FormR = .FormR
                        End With
                        If CType1 = 0 Then
                            Value = Mx.Pool(PoolIndex).GR(Component).Groups(Grp).ParmG(Parm)
                            If DiagType = 1 Then
                                Value = TermTestBuilder.TransformParameter(2, 0, Value)
                            End If
                        Else
                            If DiagType = 1 Then
                                Value = Mx.Pool(PoolIndex).ParmR(Component).Groups(Grp).Diag(Parm)
                                Value = TermTestBuilder.TransformParameter(2, 0, Value)
                            Else
                                Value = Mx.Pool(PoolIndex).ParmR(Component).Groups(Grp).Corr(Parm)
                                Value = TermTestBuilder.TransformParameter(Mx.CorrPositive, 0, Value)
                            End If
                        End If
                        Mx.PList(p).Value = Value
                    Next p
            End Select
        End Sub

        ''' <summary>
        ''' Turns a formula or list of column references into factor records in L, used from index
        ''' 1, one per spreadsheet column covered by each token. NumFactors is 0 and L is left
        ''' unchanged when the cleaned text is empty or no token gives a column in range.
        ''' </summary>
        Public Sub ParseFormulaFactors(ByRef Formula As String, ByRef DefaultType As Integer, ByRef ParseFlag As Integer, ByRef NumFactors As Integer, ByRef L() As PassStructures.FactorType, ByVal Frm As PASS_2010.PanelFrm)
            Dim Width As Integer
            Dim Types() As Integer
            Dim VarName() As Object
            Dim Pos, w As Integer
            Dim p, MxPos, NumRows As Integer
            Dim TermI, cMdl As String
            Dim vars(), InputD() As String
            Dim i As Integer
            Dim Order() As Integer
            ReDim Order(0)
            ' Strips brackets and pads +, - and * with spaces so each becomes its own token; the
            ' pattern with parentheses and a digit is also replaced by " * ".
            cMdl = Trim(Formula)
            cMdl = FormattingHelpers.ReplaceUntilStable(cMdl, "[", "")
            cMdl = FormattingHelpers.ReplaceUntilStable(cMdl, "+", " + ")
            cMdl = FormattingHelpers.ReplaceUntilStable(cMdl, "-", " - ")
            cMdl = FormattingHelpers.ReplaceUntilStable(cMdl, "*", " * ")
            cMdl = FormattingHelpers.ReplaceUntilStable(cMdl, " [)] [(]([0-9])", " * ")
            cMdl = FormattingHelpers.ReplaceUntilStable(cMdl, "()", " ")

            cMdl = TextUtilities.RemoveQuotedSections(cMdl, " - ", " + -", "all")
            ' Empty text after cleaning yields no factors.
            If Len(cMdl) < 1 Then
                NumFactors = 0
                Exit Sub
            End If

            ReDim vars(1)
            ReDim InputD(1)
            ' Order, VarName and Types start with room for 100 and grow by 100 whenever NumFactors
            ' passes the current size.
            MxPos = 100

            ReDim Order(MxPos)
            ReDim VarName(MxPos)
            ReDim Types(MxPos)

            TermI = ""
            cMdl = Replace(cMdl, "distributed", " ")
            cMdl = Replace(cMdl, "", " ")

            ' The loop below reads vars from index 1 up to the count returned here.
            NumRows = TextUtilities.SplitOnDelimiter(cMdl, vars)

            NumFactors = 0

            For p = 1 To NumRows

                ' Each token gives a column range Pos to w, a name TermI and a type Width.
                Call CellRangeParser.ParsePanelRange(vars(p), Pos, w, TermI, Width, DefaultType, ParseFlag, Frm)

                If Pos > 0 Then
                    ' A reversed range is swapped, so 5 to 3 becomes 3 to 5 and adds three factors
                    ' for columns 3, 4 and 5. A range reaching outside 1 to the sheet's LastIndex
                    ' is dropped whole.
                    If Pos > w Then
                        SpecialFunctions.SwapInts(Pos, w)
                    End If

                    If 0 < Pos And w <= Frm.Spreadsheet._sheetData.LastIndex And Pos <= Frm.Spreadsheet._sheetData.LastIndex And w > 0 Then
                        For i = Pos To w
                            NumFactors = NumFactors + 1
                            If NumFactors > MxPos Then
                                MxPos = MxPos + 100

                                ReDim Preserve Order(MxPos)
                                ReDim Preserve VarName(MxPos)
                                ReDim Preserve Types(MxPos)
                            End If
                            Order(NumFactors) = i
                            ' Width 5 gives type 5 with an empty name. Otherwise type and name are
                            ' set only when TermI is non-empty, so a bare column keeps type 0 and
                            ' no name.
                            If Width = 5 Then
                                Types(NumFactors) = Width
                                VarName(NumFactors) = ""
                            ElseIf Len(TermI) > 0 Then
                                Types(NumFactors) = Width
                                If IsNumeric(TermI) Then
                                    VarName(NumFactors) = TermI
                                Else
                                    VarName(NumFactors) = TermI
                                End If
                            End If
                        Next i
                    End If
                End If
            Next p

            ' The working buffers are released before L is built.
            ReDim vars(0)
            ReDim InputD(0)
            cMdl = ""

            If NumFactors <= 0 Then
                Exit Sub
            End If

            ' Each factor takes its column number, the sheet's name for that column and its type.
            ' RefFlag is 1 and Ref is set when a name was captured; otherwise RefFlag is 0 and Ref
            ' is empty.
            ReDim L(NumFactors)
            For p = 1 To NumFactors
                L(p).Var.VarNo = Order(p)
                L(p).VarName = StatTransferBridge.GetVariableName(L(p).Var.VarNo, Frm.Spreadsheet)
                L(p).C_Type = Types(p)

                If Len(VarName(p)) = 0 Then
                    L(p).RefFlag = 0
                    L(p).Ref = ""
                Else
                    L(p).RefFlag = 1

                    If IsNumeric(VarName(p)) Then

                        L(p).Ref = VarName(p)

                    Else

                        L(p).Ref = VarName(p)

                    End If

                End If

            Next p

        End Sub

    End Module
End Namespace
