' Fits the covariance parameters of a mixed model by two searches, and computes an approximate F
' test for a linear contrast. RunDifferentialEvolution builds candidate parameter vectors in
' model.Pool, keeps the best NumInd of them by likelihood, and evolves them generation by
' generation, using Pool(0) as the trial slot and Pool2 as the offspring buffer.
' RunStartingValueSearch ranks a fixed list of starting values and then chains RunNewtonRaphson
' passes, each in a new Pool slot cloned from the previous one. Both searches finish by copying
' PoolBest into Pool(0) and calling LoadSolutionVector. ComputeLinearTestF reads a fitted pool's
' derivative matrices and fills a test's F value, degrees of freedom and scale.
Option Strict Off
Option Explicit On
Namespace Charting
    Partial Module MixedModelRoutines
        ''' <summary>
        ''' Maximizes pool likelihood by differential evolution. Slots 1..NumInd hold the
        ''' population, slot ns is where each initial candidate is built, and Pool(0) holds the
        ''' trial for the current member during generations. PoolBest holds a clone of the best
        ''' member seen so far. With SolutionType 4 the run reduces to evaluating one supplied
        ''' vector: one individual, one initial candidate and no generations.
        ''' </summary>
        Public Sub RunDifferentialEvolution(ByRef model As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)
            Dim trial As Double
            Dim Var1 As Double
            Dim Var2 As Double
            Dim Var3 As Double
            Dim imaxval As Double
            Dim iminval As Double
            Dim rate As Double
            Dim rmsg As String
            Dim y1 As Integer
            Dim y2 As Integer
            Dim Cov As Double
            Dim svals() As Double
            Dim ParmOne As Integer
            Dim count As Integer
            Dim swav As Integer
            Dim ma1 As Integer
            Dim ug(,) As Double
            Dim qq(,) As Double
            Dim u1 As Double
            Dim v1 As Integer
            Dim iLevel As Integer
            Dim k As Integer
            Dim replaced As Integer
            Dim iTry As Integer
            Dim trialOrder() As Integer
            Dim ip As Integer
            Dim ns As Integer
            Dim ipRan1 As Integer
            Dim ipRan2 As Integer
            Dim ipRan3 As Integer
            Dim kbest As Integer
            Dim iGen As Integer
            Dim iComp As Integer
            Dim lastMax As Double
            Dim buf1 As Integer
            Dim improveCount As Integer
            Dim noImproveCount As Integer
            Dim tIndex As Integer
            Dim tIndexSave As Integer
            Dim Pool2() As MixedModelData.MxM_PoolType
            Dim iEffect As Integer
            Dim iTerm As Integer
            ' ReDim without Preserve discards every member left from an earlier run. Each element
            ' needs Subject sized 0..3 before InitializePool and BuildParameterIndex fill it.
            ReDim model.Pool(0)
            ReDim model.Pool(0).Subject(3)
            TermTestBuilder.InitializePool(model)
            ModelKernels.BuildParameterIndex(model)
            ' SolutionType 4 evaluates a vector supplied through SolInVar instead of searching. If
            ' no variable is selected, the resource message is stored in FormError and nothing is
            ' fitted.
            If model.SolutionType = 4 Then
                If model.SolInVar.Var.VarNo <= 0 Then
                    model.FormError = StringTable5.GetResourceId(1179716)
                    Exit Sub
                End If
                model.InFlag = 1
                model.DE.NumInd = 1
                model.DE.NumInitialPool = 1
                ' Slot 2 is the build slot and Pool is sized 0..3, so slot 1 takes the single
                ' candidate.
                ns = 2
                model.Deriv.Index = 3
                ReDim Preserve model.Pool(model.Deriv.Index)
                For k = 0 To model.Deriv.Index
                    ReDim Preserve model.Pool(k).Subject(3)
                Next k
                ' Called with pool index 0. The candidate loop copies Pool(0) into Pool(ns) and,
                ' with InFlag 1, takes every value from its TmU2 in the order the random draws
                ' would have been made, so TmU2 needs one entry per drawn parameter.
                ModelSetup.LoadSolutionVector(0, 0, model, panel)
                If Len(model.FormError) > 0 Then
                    Exit Sub
                End If
            Else
                model.InFlag = 0
                ' Population size scales with the parameter count and is clamped to 10..30. For
                ' example, NumIndPerParm 5 and NumPlist 3 give 15, so ns is 16 and Pool is sized
                ' 0..17.
                model.DE.NumInd = model.DE.NumIndPerParm * model.NumPlist
                If model.DE.NumInd < 10 Then
                    model.DE.NumInd = 10
                End If
                If model.DE.NumInd > 30 Then
                    model.DE.NumInd = 30
                End If
                ns = model.DE.NumInd + 1
                model.Deriv.Index = ns + 1
                ReDim Preserve model.Pool(model.Deriv.Index)
                For k = 0 To model.Deriv.Index
                    ReDim Preserve model.Pool(k).Subject(3)
                Next k
                'the setting of no of pools for differential evolution
                model.DE.NumInitialPool = model.DE.NumInd
                ' The number of initial candidates is NumInd raised to at least 20, so it lies
                ' between 20 and 30. With NumInd 15, 20 candidates compete for 15 slots.
                If model.DE.NumInitialPool < 20 Then
                    model.DE.NumInitialPool = 20
                End If
            End If
            ' Pool2 collects one trial per member so that no member is overwritten while later
            ' members may still use it as a mutation donor.
            ReDim Pool2(model.DE.NumInd)
            For k = 0 To model.DE.NumInd
                ReDim Pool2(k).Subject(3)
            Next k
            For ip = 1 To model.DE.NumInitialPool
                ' Progress is reported every 20 candidates; with fewer than 20 candidates no
                ' message appears.
                If ip Mod 20 = 0 Then
                    rmsg = StringTable5.GetResourceId(1179811) & CStr(ip)
                    RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, rmsg)
                    AppHelpers.ShowErrorInReport()
                End If
                ' Each candidate starts from the template in slot 0 and stays marked usable until
                ' one of its groups fails the check.
                model.Pool(ns) = model.Pool(0)
                model.Pool(ns).GOkay = 1
                tIndex = 0
                ''grab new start
                For iEffect = 1 To model.NumRandom
                    For iLevel = 1 To model.GR(iEffect).NumGrpLevels
                        ' Restoring tIndex from tIndexSave makes every retry reread the same TmU2
                        ' entries, so a supplied value is retried unchanged while random starts
                        ' get fresh draws.
                        tIndexSave = tIndex
                        For iTry = 1 To model.NumGReTries
                            tIndex = tIndexSave
                            ReDim ug(model.GR(iEffect).NumGUDiag, model.GR(iEffect).NumGUDiag)
                            For iTerm = 1 To model.GR(iEffect).NumGU
                                If model.GR(iEffect).Guids(iTerm).NumTrms = 1 Then
                                    If model.InFlag = 0 Then
                                        ' Diagonal draws are uniform on [0, S2). The stored
                                        ' parameter is TransformParameter(2, 1, draw), and ug
                                        ' receives that stored value passed back through
                                        ' TransformParameter(2, 0, ...).
                                        trial = MersenneRandom.NextDouble() * model.S2
                                    Else
                                        tIndex = tIndex + 1
                                        trial = model.Pool(ns).TmU2(tIndex)
                                    End If
                                    trial = TermTestBuilder.TransformParameter(2, 1, trial)
                                    y1 = model.GR(iEffect).Guids(iTerm).Terms2(1).GUid
                                    model.Pool(ns).GR(iEffect).Groups(iLevel).ParmG(y1) = trial
                                    ug(y1, y1) = TermTestBuilder.TransformParameter(2, 0, trial)
                                End If
                            Next iTerm
                            If model.GR(iEffect).OffDiag = 1 Then
                                For iTerm = 1 To model.GR(iEffect).NumGU
                                    If model.GR(iEffect).Guids(iTerm).NumTrms = 2 Then
                                        y1 = model.GR(iEffect).Guids(iTerm).Terms2(1).GUid
                                        y2 = model.GR(iEffect).Guids(iTerm).Terms2(2).GUid
                                        Var1 = TermTestBuilder.TransformParameter(2, 0, model.Pool(ns).GR(iEffect).Groups(iLevel).ParmG(y1))
                                        Var2 = TermTestBuilder.TransformParameter(2, 0, model.Pool(ns).GR(iEffect).Groups(iLevel).ParmG(y2))
                                        ' Cov bounds the off-diagonal draw by the geometric mean
                                        ' of the two back-transformed diagonal values. For values
                                        ' 4 and 9, Cov is 6, so draws fall in [0, 1.5) when
                                        ' CorrPositive is set and in [-1.5, 1.5) otherwise.
                                        Cov = System.Math.Sqrt(System.Math.Abs(Var1 * Var2))
                                        If model.CorrPositive <> 0 Then
                                            If model.InFlag = 0 Then
                                                trial = MersenneRandom.NextDouble() * Cov / 4
                                            Else
                                                tIndex = tIndex + 1
                                                trial = model.Pool(ns).TmU2(tIndex)
                                            End If
                                            model.Pool(ns).GR(iEffect).Groups(iLevel).ParmG(iTerm) = TermTestBuilder.TransformParameter(4, 1, trial)
                                        Else
                                            If model.InFlag = 0 Then
                                                trial = (MersenneRandom.NextDouble() - 0.5) * 2
                                                trial = trial * Cov / 4
                                            Else
                                                tIndex = tIndex + 1
                                                trial = model.Pool(ns).TmU2(tIndex)
                                            End If
                                            model.Pool(ns).GR(iEffect).Groups(iLevel).ParmG(iTerm) = TermTestBuilder.TransformParameter(3, 1, trial)
                                        End If
                                        ' ug keeps the raw draw, not the transformed parameter,
                                        ' and is filled symmetrically for the inverse check below.
                                        ug(y1, y2) = trial
                                        ug(y2, y1) = ug(y1, y2)
                                    End If
                                Next iTerm
                            End If
                            model.Pool(ns).GR(iEffect).Groups(iLevel).GOkay = 1
                            If model.GR(iEffect).OffDiag = 1 Then
                                ' The group's block is accepted only when InvertWithRankCheck
                                ' leaves u1 not below zero. A rejected group marks the whole
                                ' candidate unusable and starts another try.
                                MatrixOps.InvertWithRankCheck(0, ug, qq, model.GR(iEffect).NumGUDiag, u1, v1, model.Azero)
                                If u1 < 0 Then
                                    model.Pool(ns).GR(iEffect).Groups(iLevel).GOkay = 0
                                    model.Pool(ns).GOkay = 0
                                End If
                            End If
                            If model.Pool(ns).GR(iEffect).Groups(iLevel).GOkay = 1 Then
                                Exit For
                            End If
                        Next iTry
                        ' If every try failed, the candidate keeps GOkay 0, but it is still
                        ' evaluated and may still enter the population.
                        If model.Pool(ns).GR(iEffect).Groups(iLevel).GOkay = 0 Then
                            model.Pool(ns).GOkay = 0
                        End If
                    Next iLevel
                Next iEffect
                tIndexSave = tIndex
                ' Repeated-effect parameters are redrawn together across all effects until
                ' FactorPoolMatrices reports ROKay 1 or the tries run out. Supplied values are
                ' read from where the random-effect reads stopped.
                For iTry = 1 To model.NumGReTries
                    tIndex = tIndexSave
                    For iEffect = 1 To model.NumRepeated
                        For ma1 = 1 To model.Pool(ns).ParmR(iEffect).NumGroups
                            model.Pool(ns).ParmR(iEffect).Groups(ma1).RDimension = model.NTmU
                            For iComp = 1 To model.Pool(ns).ParmR(iEffect).Groups(ma1).NDiag
                                If model.InFlag = 0 Then
                                    trial = MersenneRandom.NextDouble() * model.S2
                                Else
                                    tIndex = tIndex + 1
                                    trial = model.Pool(ns).TmU2(tIndex)
                                End If
                                model.Pool(ns).ParmR(iEffect).Groups(ma1).Diag(iComp) = TermTestBuilder.TransformParameter(2, 1, trial)
                            Next iComp
                            ' Correlations are drawn on [0, 1) and transformed with code 1 when
                            ' CorrPositive is set, otherwise on [-1, 1) with code 0.
                            If model.CorrPositive <> 0 Then
                                For iComp = 1 To model.Pool(ns).ParmR(iEffect).Groups(ma1).NCorr
                                    If model.InFlag = 0 Then
                                        trial = MersenneRandom.NextDouble()
                                    Else
                                        tIndex = tIndex + 1
                                        trial = model.Pool(ns).TmU2(tIndex)
                                    End If
                                    model.Pool(ns).ParmR(iEffect).Groups(ma1).Corr(iComp) = TermTestBuilder.TransformParameter(1, 1, trial)
                                Next iComp
                            Else
                                For iComp = 1 To model.Pool(ns).ParmR(iEffect).Groups(ma1).NCorr
                                    If model.InFlag = 0 Then
                                        trial = (MersenneRandom.NextDouble() - 0.5) * 2
                                    Else
                                        tIndex = tIndex + 1
                                        trial = model.Pool(ns).TmU2(tIndex)
                                    End If
                                    model.Pool(ns).ParmR(iEffect).Groups(ma1).Corr(iComp) = TermTestBuilder.TransformParameter(0, 1, trial)
                                Next iComp
                            End If
                            ' RDimension was set to NTmU above, so each group's matrix is built
                            ' over all time points before FactorPoolMatrices runs.
                            ModelKernels.BuildRepeatedMatrix(model.CorrPositive, model.Pool(ns).ParmR(iEffect).Groups(ma1), model.NTmU, model.TmU)
                        Next ma1
                    Next iEffect
                    TermTestBuilder.FactorPoolMatrices(model.Pool(ns))
                    If model.Pool(ns).ROKay = 1 Then
                        Exit For
                    End If
                Next iTry
                ModelSetup.EvaluateLikelihood(ns, model, panel)
                ' The first candidate seeds MaxObj, BestInd and PoolBest, so later comparisons
                ' have a starting value.
                If ip = 1 Then
                    model.PoolBest = model.Pool(ns).Clone()
                    model.BestInd = ip
                    model.DE.MaxObj = model.Pool(ns).Likelihood
                End If
                ' The first NumInd candidates fill the population directly. A later candidate
                ' replaces the first member, scanning from slot 1, whose likelihood is strictly
                ' lower, which need not be the worst one. With likelihoods -50, -40 and -60, a
                ' candidate at -45 replaces slot 1, not slot 3.
                If ip <= model.DE.NumInd Then
                    model.Pool(ip) = model.Pool(ns).Clone()
                    kbest = ip
                    replaced = 1
                Else
                    replaced = 0
                    For kbest = 1 To model.DE.NumInd
                        If model.Pool(ns).Likelihood > model.Pool(kbest).Likelihood Then
                            model.Pool(kbest) = model.Pool(ns).Clone()
                            replaced = 1
                            Exit For
                        End If
                    Next kbest
                End If
                ' The test is gated by replaced because a For loop that finishes without Exit
                ' leaves kbest at NumInd + 1.
                If replaced = 1 Then
                    If model.Pool(kbest).Likelihood > model.DE.MaxObj Then
                        model.DE.MaxObj = model.Pool(kbest).Likelihood
                        model.BestInd = kbest
                        model.PoolBest = model.Pool(kbest).Clone()
                    End If
                End If
            Next ip
            lastMax = model.DE.MaxObj
            ' Supplied solutions skip evolution: buf1 of 0 makes the generation loop run zero
            ' times.
            If model.InFlag = 0 Then
                buf1 = model.DE.MaxIters
            Else
                buf1 = 0
            End If
            For iGen = 1 To buf1
                model.DE.iter = iGen
                AppHelpers.ShowErrorInReport()
                improveCount = 0
                noImproveCount = 0
                ' Both extremes start at opposite ends of the Double range, so the first member
                ' sets both.
                iminval = 1.7E+308 'DBL_MAX
                imaxval = AppGlobals.MinDoubleLimit ' - DBL_MAX
                ''get the new vector components or trials
                SortRoutines.BuildTestPermutation(2, model.DE.NumInd, trialOrder)
                ReDim svals(model.DE.NumInd)
                For ip = 1 To model.DE.NumInd
                    rate = model.DE.Inheritance
                    model.Pool(ip).GOkay = 1
                    ' Both flags are reset for each member, so a failure from the previous trial
                    ' in slot 0 does not carry over.
                    model.Pool(0).GOkay = 1
                    ipRan1 = trialOrder(ip)
                    TermTestBuilder.PickDistinctPair(model.DE.NumInd, ip, ipRan1, ipRan2, ipRan3)
                    ''now do the new calculations
                    ParmOne = Int(MersenneRandom.NextDouble() * model.NumPlist) + 1
                    ' count numbers the parameters in a fixed order: random-effect diagonals,
                    ' off-diagonals with Cov above zero, then repeated diagonals and correlations.
                    ' swav restores it on each retry so positions stay aligned with ParmOne.
                    count = 0
                    For iEffect = 1 To model.NumRandom
                        For iLevel = 1 To model.GR(iEffect).NumGrpLevels
                            swav = count
                            For iTry = 1 To model.NumGReTries
                                count = swav
                                ReDim ug(model.GR(iEffect).NumGUDiag, model.GR(iEffect).NumGUDiag)
                                For iTerm = 1 To model.GR(iEffect).NumGU
                                    If model.GR(iEffect).Guids(iTerm).NumTrms = 1 Then
                                        count = count + 1
                                        If MersenneRandom.NextDouble() < model.DE.Mutate Or count = ParmOne Then
                                            Var1 = model.Pool(ipRan1).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                            Var2 = model.Pool(ipRan2).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                            Var3 = model.Pool(ipRan3).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                            ' Mutation is the base value plus Inheritance times
                                            ' the donor difference. With base 1.0, donors 2.0 and
                                            ' 1.2 and rate 0.5, the trial is 1.4. Otherwise the
                                            ' parent's value is kept.
                                            trial = Var1 + rate * (Var2 - Var3)
                                        Else
                                            trial = model.Pool(ip).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                        End If
                                        model.Pool(0).GR(iEffect).Groups(iLevel).ParmG(iTerm) = trial
                                        y1 = model.GR(iEffect).Guids(iTerm).Terms2(1).GUid
                                        ug(y1, y1) = TermTestBuilder.TransformParameter(2, 0, trial)
                                    End If
                                Next iTerm
                                If model.GR(iEffect).OffDiag = 1 Then
                                    For iTerm = 1 To model.GR(iEffect).NumGU
                                        If model.GR(iEffect).Guids(iTerm).NumTrms = 2 Then
                                            y1 = model.GR(iEffect).Guids(iTerm).Terms2(1).GUid
                                            y2 = model.GR(iEffect).Guids(iTerm).Terms2(2).GUid
                                            Var1 = TermTestBuilder.TransformParameter(2, 0, model.Pool(ip).GR(iEffect).Groups(iLevel).ParmG(y1))
                                            Var2 = TermTestBuilder.TransformParameter(2, 0, model.Pool(ip).GR(iEffect).Groups(iLevel).ParmG(y2))
                                            Cov = System.Math.Sqrt(System.Math.Abs(Var1 * Var2))
                                            ' A zero bound forces the off-diagonal to 0 and does
                                            ' not advance count, so that term never matches
                                            ' ParmOne.
                                            If Cov > 0 Then
                                                count = count + 1
                                                If MersenneRandom.NextDouble() < model.DE.Mutate Or count = ParmOne Then
                                                    Var1 = model.Pool(ipRan1).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                                    Var2 = model.Pool(ipRan2).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                                    Var3 = model.Pool(ipRan3).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                                    trial = Var1 + rate * (Var2 - Var3)
                                                Else
                                                    trial = model.Pool(0).GR(iEffect).Groups(iLevel).ParmG(iTerm)
                                                End If
                                            Else
                                                trial = 0
                                            End If
                                            ' A trial whose magnitude exceeds Cov is redrawn
                                            ' inside the bound with its sign kept. With Cov 2 and
                                            ' trial -3, the new value is -2 times a uniform draw.
                                            If System.Math.Abs(trial) > Cov Then
                                                trial = System.Math.Sign(trial) * Cov * MersenneRandom.NextDouble()
                                            End If
                                            model.Pool(0).GR(iEffect).Groups(iLevel).ParmG(iTerm) = trial
                                            ug(y1, y2) = trial
                                            ug(y2, y1) = ug(y1, y2)
                                        End If
                                    Next iTerm
                                End If
                                model.Pool(0).GR(iEffect).Groups(iLevel).GOkay = 1
                                If model.GR(iEffect).OffDiag = 1 Then
                                    ' This is the same inverse check used for initial candidates.
                                    ' On retry only the crossover choices are redrawn, because the
                                    ' donors stay fixed.
                                    MatrixOps.InvertWithRankCheck(0, ug, qq, model.GR(iEffect).NumGUDiag, u1, v1, model.Azero)
                                    If u1 < 0 Then
                                        model.Pool(0).GR(iEffect).Groups(iLevel).GOkay = 0
                                        model.Pool(0).GOkay = 0
                                    End If
                                End If
                                If model.Pool(0).GR(iEffect).Groups(iLevel).GOkay = 1 Then
                                    Exit For
                                End If
                            Next iTry
                            If model.Pool(0).GR(iEffect).Groups(iLevel).GOkay = 0 Then
                                model.Pool(0).GOkay = 0
                            End If
                        Next iLevel
                    Next iEffect
                    ' FactorPoolMatrices below sets ROKay from the rebuilt repeated-effect
                    ' matrices of Pool(0).
                    model.Pool(0).ROKay = 1 'just to get things going
                    swav = count
                    For iTry = 1 To model.NumGReTries
                        count = swav
                        For iEffect = 1 To model.NumRepeated
                            For ma1 = 1 To model.Pool(ip).ParmR(iEffect).NumGroups
                                model.Pool(ip).ParmR(iEffect).Groups(ma1).RDimension = model.NTmU
                                For iComp = 1 To model.Pool(ip).ParmR(iEffect).Groups(ma1).NDiag
                                    count = count + 1
                                    ' Repeated-effect parameters are mutated one component at a
                                    ' time from the same three donors, with no bounding, and only
                                    ' FactorPoolMatrices judges whether the result is usable.
                                    If MersenneRandom.NextDouble() < model.DE.Mutate Or count = ParmOne Then
                                        Var1 = model.Pool(ipRan1).ParmR(iEffect).Groups(ma1).Diag(iComp)
                                        Var2 = model.Pool(ipRan2).ParmR(iEffect).Groups(ma1).Diag(iComp)
                                        Var3 = model.Pool(ipRan3).ParmR(iEffect).Groups(ma1).Diag(iComp)
                                        trial = Var1 + rate * (Var2 - Var3)
                                    Else
                                        trial = model.Pool(ip).ParmR(iEffect).Groups(ma1).Diag(iComp)
                                    End If
                                    model.Pool(0).ParmR(iEffect).Groups(ma1).Diag(iComp) = trial
                                Next iComp
                                For iComp = 1 To model.Pool(ip).ParmR(iEffect).Groups(ma1).NCorr
                                    count = count + 1
                                    If MersenneRandom.NextDouble() < model.DE.Mutate Or count = ParmOne Then
                                        Var1 = model.Pool(ipRan1).ParmR(iEffect).Groups(ma1).Corr(iComp)
                                        Var2 = model.Pool(ipRan2).ParmR(iEffect).Groups(ma1).Corr(iComp)
                                        Var3 = model.Pool(ipRan3).ParmR(iEffect).Groups(ma1).Corr(iComp)
                                        trial = Var1 + rate * (Var2 - Var3)
                                    Else
                                        trial = model.Pool(ip).ParmR(iEffect).Groups(ma1).Corr(iComp)
                                    End If
                                    model.Pool(0).ParmR(iEffect).Groups(ma1).Corr(iComp) = trial
                                Next iComp
                                ModelKernels.BuildRepeatedMatrix(model.CorrPositive, model.Pool(0).ParmR(iEffect).Groups(ma1), model.NTmU, model.TmU)
                            Next ma1
                        Next iEffect
                        TermTestBuilder.FactorPoolMatrices(model.Pool(0))
                        If model.Pool(0).ROKay = 1 Then
                            Exit For
                        End If
                    Next iTry
                    ' The trial is evaluated in slot 0 and cloned into Pool2, because the next
                    ' member reuses slot 0.
                    ModelSetup.EvaluateLikelihood(0, model, panel)
                    ' now decide new Pool(ip+d.DE.NumInd) won't destroy (ip)
                    Pool2(ip) = model.Pool(0).Clone()
                Next ip
                ' now save the new pool
                For ip = 1 To model.DE.NumInd
                    ' Selection is greedy per slot: a trial replaces its own parent only when its
                    ' likelihood is strictly higher. Each replacement is counted and compared
                    ' against MaxObj.
                    If Pool2(ip).Likelihood > model.Pool(ip).Likelihood Then
                        model.Pool(ip) = Pool2(ip).Clone()
                        improveCount = improveCount + 1
                        If model.Pool(ip).Likelihood > model.DE.MaxObj Then
                            lastMax = model.DE.MaxObj
                            model.DE.MaxObj = model.Pool(ip).Likelihood
                            model.BestInd = ip
                            model.PoolBest = model.Pool(ip).Clone()
                        End If
                    End If
                    ' The spread is measured over the population after selection.
                    If imaxval < model.Pool(ip).Likelihood Then
                        imaxval = model.Pool(ip).Likelihood
                    End If
                    If iminval > model.Pool(ip).Likelihood Then
                        iminval = model.Pool(ip).Likelihood
                    End If
                Next ip
                ' check stopping rule abs(max-min)/max or no improvement
                If iGen > 5 Then
                    If improveCount = 0 Then
                        noImproveCount = noImproveCount + 1
                        If noImproveCount > 5 Then
                            Exit For
                        End If
                    End If
                    ' The relative spread |max - min| / |max| stops the search once it falls below
                    ' MinObj, and it is checked only after generation 5. For max -100 and min -101
                    ' it is 0.01. A zero max skips the test to avoid dividing by zero.
                    If imaxval <> 0 Then
                        model.DE.RelChange = System.Math.Abs((imaxval - iminval) / imaxval)
                        If model.DE.RelChange < model.DE.MinObj Then
                            Exit For
                        End If
                    End If
                End If
                rmsg = StringTable5.GetResourceId(1179854) & CStr(iGen) & StringTable5.GetResourceId(79075)
                rmsg = rmsg & StringTable5.GetResourceId(79075)
                rmsg = rmsg & StringTable5.GetResourceId(1179879) & FormattingHelpers.FormatNumeric(model.DE.RelChange, StringTable5.GetResourceId(1179906)) & StringTable5.GetResourceId(79075)
                rmsg = rmsg & StringTable5.GetResourceId(79075)
                rmsg = rmsg & StringTable5.GetResourceId(1179941) & CStr(imaxval) & StringTable5.GetResourceId(79075)
                rmsg = rmsg & StringTable5.GetResourceId(1179984) & CStr(iminval) & StringTable5.GetResourceId(79075)
                rmsg = rmsg & StringTable5.GetResourceId(79075)
                ' The report shows -2 times the best likelihood.
                rmsg = rmsg & StringTable5.GetResourceId(1180027) & CStr(-2 * model.DE.MaxObj)
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, rmsg)
                rmsg = ""
                lastMax = model.DE.MaxObj
                AppHelpers.ShowErrorInReport()
                model.DE.iter = iGen
            Next iGen
            ' The best vector found goes into slot 0 before loading. Mode 1 runs only after a real
            ' search; mode 2 always runs.
            model.Pool(0) = model.PoolBest.Clone()
            If model.InFlag = 0 Then
                ModelSetup.LoadSolutionVector(1, 0, model, panel)
            End If
            ModelSetup.LoadSolutionVector(2, 0, model, panel)
        End Sub

        ''' <summary>
        ''' Fits from a likelihood-ranked list of starting values, or from a supplied solution. It
        ''' then runs up to MaxFSIters passes of RunNewtonRaphson mode 1 and up to MaxNRIters passes
        ''' of mode 2, depending on SolutionType. Each pass writes a new slot cloned from the
        ''' previous one, so Pool keeps the whole iteration history.
        ''' </summary>
        Public Sub RunStartingValueSearch(ByRef model As MixedModelData.MxM_Type, ByRef panel As PASS_2010.PanelFrm)
            Dim msg As String
            Dim i As Integer
            Dim ipool As Integer
            Dim iteration As Integer
            Dim bestStart As Double
            Dim blankPool(0) As MixedModelData.MxM_PoolType
            Dim bestTry As Integer
            ReDim blankPool(0).Subject(3)
            ' Every slot an iteration can reach, 0 through MaxFSIters + MaxNRIters + 1, is reset
            ' to an empty member. Pool is not resized here, so it must already be at least that
            ' long.
            For i = 0 To model.Nr.MaxFSIters + model.Nr.MaxNRIters + 1
                model.Pool(i) = blankPool(0).Clone()
            Next i
            ' The list is 1-based. Negative starting values are tried only when correlations may
            ' be negative.
            If model.CorrPositive = 1 Then
                model.StartingValueN = 5
                ReDim model.StartingValues(model.StartingValueN)
                model.StartingValues(1) = 0.00001
                model.StartingValues(2) = 0.1
                model.StartingValues(3) = 0.3
                model.StartingValues(4) = 0.5
                model.StartingValues(5) = 0.7
            Else
                model.StartingValueN = 9
                ReDim model.StartingValues(model.StartingValueN)
                model.StartingValues(1) = 0.00001
                model.StartingValues(2) = 0.1
                model.StartingValues(3) = 0.3
                model.StartingValues(4) = 0.5
                model.StartingValues(5) = 0.7
                model.StartingValues(6) = -0.1
                model.StartingValues(7) = -0.2
                model.StartingValues(8) = -0.3
                model.StartingValues(9) = -0.4
            End If
            TermTestBuilder.InitializePool(model)
            ModelKernels.BuildParameterIndex(model)
            ipool = 0
            ' A supplied solution is loaded and evaluated once, with ComputeHessianAndLikelihood
            ' in mode 2, and any FormError ends the fit.
            If model.SolInVar.Var.VarNo > 0 Then
                model.InFlag = 1
                ModelSetup.LoadSolutionVector(0, ipool, model, panel)
                ModelMath.EvaluatePoolMember(ipool, model, panel)
                ModelKernels.BuildRandomCovariance(ipool, model)
                ModelMath.ComputeHessianAndLikelihood(ipool, 2, model, panel)
                If Len(model.FormError) > 0 Then
                    Exit Sub
                End If
            Else
                model.InFlag = 0
                model.Nr.BestLike = AppGlobals.MinDoubleLimit ' -DBL_MAX
                model.Nr.LastLike = AppGlobals.MinDoubleLimit ' -DBL_MAX
                bestStart = AppGlobals.MinDoubleLimit ' -DBL_MAX
                bestTry = 1
                ' The loop counter is the model's own StartingValueTry field, so each
                ' EvaluatePoolMember call sees a different try index. The best index is kept by
                ' comparing the likelihood in slot 0.
                For model.StartingValueTry = 1 To model.StartingValueN
                    ModelMath.EvaluatePoolMember(ipool, model, panel)
                    If bestStart < model.Pool(0).Likelihood Then
                        bestTry = model.StartingValueTry
                        bestStart = model.Pool(0).Likelihood
                    End If
                Next
                ' Slot 0 holds the results of the last try, so the best try is re-evaluated unless
                ' it was the last one. With 9 values and best try 3, try 3 is run again.
                If bestTry < model.StartingValueN Then
                    model.StartingValueTry = bestTry
                    ModelMath.EvaluatePoolMember(ipool, model, panel)
                End If
                ' Covariance and Hessian are rebuilt and one RunNewtonRaphson mode 0 step is
                ' taken. The rebuilt SubjectData2 is then cloned into Hy before the mode 1
                ' Hessian.
                ModelKernels.BuildRandomCovariance(ipool, model)
                ModelMath.ComputeHessianAndLikelihood(ipool, 0, model, panel)
                ModelSetup.RunNewtonRaphson(ipool, 0, model, panel)
                ModelKernels.BuildRandomCovariance(ipool, model)
                model.Hy = model.Pool(ipool).SubjectData2.Clone()
                ModelMath.ComputeHessianAndLikelihood(ipool, 1, model, panel)
            End If
            ' The starting slot becomes the first best and last likelihood that the iterations
            ' compare against.
            model.Nr.BestLike = model.Pool(ipool).Likelihood
            model.Nr.LastLike = model.Nr.BestLike
            model.Nr.BestInd = ipool
            ' SolutionType above 1 adds the mode 1 phase. Above 2 the mode 2 phase also runs, and
            ' it continues numbering slots from where the first phase stopped.
            If model.SolutionType > 1 Then
                For iteration = 1 To model.Nr.MaxFSIters
                    AppHelpers.ShowErrorInReport()
                    model.Nr.iter = iteration
                    model.Nr.NumFSIters = iteration
                    ipool = ipool + 1
                    ' Cloning leaves the previous slot unchanged, so Nr.BestInd can still point
                    ' back to it.
                    model.Pool(ipool) = model.Pool(ipool - 1).Clone()
                    ModelSetup.RunNewtonRaphson(ipool, 1, model, panel)
                    If Len(model.FormError) > 0 Then
                        Exit Sub
                    End If
                    model.LastObj = model.Nr.LastLike
                    msg = StringTable5.GetResourceId(1177374) & CStr(model.SimNo) & StringTable5.GetResourceId(1180072) & CStr(iteration) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180131) & CStr(model.Nr.Likelihood) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180168) & CStr(model.Nr.LastLike) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180205) & CStr(model.Nr.BestLike) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180242) & CStr(-2 * model.Nr.BestLike)
                    RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, msg)
                    msg = ""
                    ' Stops early when the new slot's ConvHRel falls below DE.MinObj, the same
                    ' tolerance the evolutionary search uses.
                    If model.Pool(ipool).SubjectData2.ConvHRel < model.DE.MinObj Then
                        Exit For
                    End If
                Next iteration
            End If
            If model.SolutionType > 2 Then
                For iteration = 1 To model.Nr.MaxNRIters
                    AppHelpers.ShowErrorInReport()
                    model.Nr.iter = iteration
                    model.Nr.NumNRIters = iteration
                    ipool = ipool + 1
                    model.Pool(ipool) = model.Pool(ipool - 1).Clone()
                    ModelSetup.RunNewtonRaphson(ipool, 2, model, panel)
                    If Len(model.FormError) > 0 Then
                        Exit Sub
                    End If
                    model.LastObj = model.Nr.LastLike
                    msg = StringTable5.GetResourceId(1177374) & CStr(model.SimNo) & StringTable5.GetResourceId(1180283) & CStr(iteration) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180131) & CStr(model.Nr.Likelihood) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180168) & CStr(model.Nr.LastLike) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180205) & CStr(model.Nr.BestLike) & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(79075)
                    msg = msg & StringTable5.GetResourceId(1180242) & CStr(-2 * model.Nr.BestLike)
                    RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, msg)
                    msg = ""
                    If model.Pool(ipool).SubjectData2.ConvHRel < model.DE.MinObj Then
                        Exit For
                    End If
                Next iteration
            End If
            ' PoolBest is taken from whichever slot Nr.BestInd names after the iterations, which
            ' need not be the last one.
            model.PoolBest = model.Pool(model.Nr.BestInd).Clone()
            model.Pool(0) = model.PoolBest.Clone()
            If model.InFlag = 0 Then
                ModelSetup.LoadSolutionVector(1, 0, model, panel)
            End If
            ModelSetup.LoadSolutionVector(2, 0, model, panel)
        End Sub

        ''' <summary>
        ''' Computes an F test for the contrast rows L in test.LinearDetail.XMatrix against a fitted
        ''' pool. It forms L*XvX1*L' and L*CStar*L', inverts both, and takes the quadratic form of
        ''' L*Beta2 with the CStar inverse. A denominator df and a scale Lambda then come from
        ''' traces of per-parameter matrices weighted by W. Arrays are 1-based, except lb(0), which
        ''' holds the mean of L*Beta2.
        ''' </summary>
        Public Sub ComputeLinearTestF(ByRef mode As Integer, ByRef test As LinearModelTypes.LinTestType, ByRef pool As MixedModelData.MxM_PoolType, ByRef hat As MixedModelData.MxM_HatType, ByRef zeroTol As Double, ByRef numParms As Integer)
            Dim detValue As Double
            Dim rankOut As Integer
            Dim lxProd(,) As Double
            Dim fNumer As Double
            Dim lij As Double
            Dim sumA As Double
            Dim sumB As Double
            Dim aVal As Double
            Dim lkj As Double
            Dim c1 As Double
            Dim c2 As Double
            Dim c3 As Double
            Dim rho As Double
            Dim denom As Double
            Dim eVal As Double
            Dim bVal As Double
            Dim iRow As Integer
            Dim jRow As Integer
            Dim kCol As Integer
            Dim iCol As Integer
            Dim jCol As Integer
            Dim lb() As Double
            Dim xvx(,) As Double
            Dim xvxInv(,) As Double
            Dim sum1 As Double
            Dim sum2 As Double
            Dim trace As Double
            Dim vVal As Double
            Dim fNumer2 As Double
            Dim cstar(,) As Double
            Dim cstarInv(,) As Double
            ' With Nrows 0 only this sizing runs, and Active is not set.
            ReDim lb(test.LinearDetail.Nrows)
            ReDim xvx(test.LinearDetail.Nrows, test.LinearDetail.Nrows)
            ReDim xvxInv(test.LinearDetail.Nrows, test.LinearDetail.Nrows)
            ReDim cstar(test.LinearDetail.Nrows, test.LinearDetail.Nrows)
            ReDim cstarInv(test.LinearDetail.Nrows, test.LinearDetail.Nrows)
            If test.LinearDetail.Nrows > 0 Then
                ' The contrast's rank becomes NumDF. A zero rank skips the df work and reports
                ' sentinel values.
                test.LinearDetail.Rank = MatrixOps.ComputeRank(1, test.LinearDetail.Nrows, test.LinearDetail.NCols, test.LinearDetail.XMatrix)
                If test.LinearDetail.Rank > 0 Then
                    ' Modes below 2 recompute the estimability flags from hat; higher modes use
                    ' the flags already stored.
                    If mode < 2 Then
                        ModelMath.FlagEstimableColumns(test.LinearDetail, hat)
                    End If
                    ' A non-estimable contrast gets AppGlobals.MinDoubleLimit in every output as a
                    ' sentinel and is still marked active.
                    If test.LinearDetail.Estimable(0) = 0 Then
                        test.FTestResult.DenDF = AppGlobals.MinDoubleLimit 'most negative but not infinity
                        test.FTestResult.NumDF = AppGlobals.MinDoubleLimit
                        test.FTestResult.ProbLevel = AppGlobals.MinDoubleLimit
                        test.FTestResult.Value = AppGlobals.MinDoubleLimit
                        test.LeastSquares.Mean = AppGlobals.MinDoubleLimit
                        test.LeastSquares.LCL = AppGlobals.MinDoubleLimit
                        test.LeastSquares.UCL = AppGlobals.MinDoubleLimit
                        test.LeastSquares.SE = AppGlobals.MinDoubleLimit
                        test.LeastSquares.T = AppGlobals.MinDoubleLimit
                        test.LeastSquares.ProbLevel = AppGlobals.MinDoubleLimit
                        test.Active = 1
                        Exit Sub
                    End If
                    For iRow = 1 To test.LinearDetail.Nrows
                        AppHelpers.ShowErrorInReport()
                        For jRow = 1 To test.LinearDetail.Nrows
                            sum1 = 0
                            sum2 = 0
                            For iCol = 1 To test.LinearDetail.NCols
                                lij = test.LinearDetail.XMatrix(iRow, iCol)
                                ' Zero contrast coefficients are skipped. Both products share this
                                ' loop, giving xvx = L*XvX1*L' and cstar = L*CStar*L'.
                                If lij <> 0 Then
                                    For jCol = 1 To test.LinearDetail.NCols
                                        lkj = test.LinearDetail.XMatrix(jRow, jCol)
                                        If lkj <> 0 Then
                                            sum1 = sum1 + lij * lkj * pool.XvX1(iCol, jCol)
                                            sum2 = sum2 + lij * lkj * pool.SubjectData2.CStar(iCol, jCol)
                                        End If
                                    Next jCol
                                End If
                            Next iCol
                            xvx(iRow, jRow) = sum1
                            cstar(iRow, jRow) = sum2
                        Next jRow
                    Next iRow
                    MatrixOps.InvertWithRankCheck(0, xvx, xvxInv, test.LinearDetail.Nrows, detValue, rankOut, zeroTol)
                    MatrixOps.InvertWithRankCheck(0, cstar, cstarInv, test.LinearDetail.Nrows, detValue, rankOut, zeroTol)
                    For iRow = 1 To test.LinearDetail.Nrows
                        sum1 = 0
                        For kCol = 1 To test.LinearDetail.NCols
                            sum1 = sum1 + test.LinearDetail.XMatrix(iRow, kCol) * pool.Beta2(kCol)
                        Next kCol
                        lb(iRow) = sum1
                        ' lb(0) starts at 0 from the ReDim, sums the estimates, and is then
                        ' divided by Nrows, so L*Beta2 of (2, 4) leaves lb(0) = 3 for LBMean.
                        lb(0) = lb(0) + sum1
                    Next iRow
                    If test.LinearDetail.Nrows > 0 Then
                        lb(0) = lb(0) / test.LinearDetail.Nrows
                    End If
                    fNumer = 0
                    fNumer2 = 0
                    ' fNumer = lb'*cstarInv*lb is the quadratic form that becomes the F value;
                    ' fNumer2 uses xvxInv instead.
                    For iCol = 1 To test.LinearDetail.Nrows
                        lij = lb(iCol)
                        If lij <> 0 Then
                            For jCol = 1 To test.LinearDetail.Nrows
                                fNumer = fNumer + lij * lb(jCol) * cstarInv(iCol, jCol)
                                fNumer2 = fNumer2 + lij * lb(jCol) * xvxInv(iCol, jCol)
                            Next jCol
                        End If
                    Next iCol
                    ' For each parameter, TCPC combines the contrast product lxProd with the
                    ' pool's CPC, and TrTCPC stores its trace for sumA.
                    MatrixOps.ComputeWeightedProduct(1, test.LinearDetail.Nrows, test.LinearDetail.NCols, test.LinearDetail.XMatrix, xvxInv, lxProd)
                    For jRow = 1 To numParms
                        MatrixOps.MultiplyTransposed(0, test.LinearDetail.NCols, test.LinearDetail.NCols, test.LinearDetail.NCols, lxProd, pool.SubjectData2.Pvec(jRow).CPC, pool.SubjectData2.Pvec(jRow).TCPC)
                        pool.SubjectData2.Pvec(jRow).TrTCPC = MatrixOps.TraceOfSubmatrix(test.LinearDetail.NCols, pool.SubjectData2.Pvec(jRow).TCPC)
                    Next jRow
                    ' Product traces are computed only for kCol >= jRow and then mirrored, because
                    ' the trace of a product of two matrices does not depend on their order.
                    For jRow = 1 To numParms
                        For kCol = jRow To numParms
                            trace = MatrixOps.ComputeTraceOfProduct(test.LinearDetail.NCols, pool.SubjectData2.Pvec(jRow).TCPC, pool.SubjectData2.Pvec(kCol).TCPC)
                            pool.SubjectData2.Pmat(jRow, kCol).TrTCPC2 = trace
                            If jRow = kCol Then
                            Else
                                pool.SubjectData2.Pmat(kCol, jRow).TrTCPC2 = pool.SubjectData2.Pmat(jRow, kCol).TrTCPC2
                            End If
                        Next kCol
                    Next jRow
                    sumA = 0
                    sumB = 0
                    ' sumA = sum of W(j,k)*tr(T_j)*tr(T_k), and sumB = sum of W(j,k)*tr(T_j*T_k),
                    ' where T is each parameter's TCPC.
                    For jRow = 1 To numParms
                        For kCol = 1 To numParms
                            sumA = sumA + pool.SubjectData2.W(jRow, kCol) * pool.SubjectData2.Pvec(jRow).TrTCPC * pool.SubjectData2.Pvec(kCol).TrTCPC
                            sumB = sumB + pool.SubjectData2.W(jRow, kCol) * pool.SubjectData2.Pmat(jRow, kCol).TrTCPC2
                        Next kCol
                    Next jRow
                    ' With rank r, aVal = (A + 6B)/(2r) and bVal = ((r+1)A - (r+4)B)/((r+2)B),
                    ' which stays 0 when B is 0. For r 1, A 0.2 and B 0.1, aVal is 0.4 and bVal is
                    ' -1/3.
                    aVal = (sumA + 6 * sumB) / (2 * test.LinearDetail.Rank)
                    bVal = (test.LinearDetail.Rank + 2) * sumB
                    If bVal <> 0 Then
                        bVal = ((test.LinearDetail.Rank + 1) * sumA - (test.LinearDetail.Rank + 4) * sumB) / bVal
                    End If
                    ' c1, c2 and c3 share the denominator 3r + 2(1 - bVal). With r 1 and bVal -1/3
                    ' it is 17/3; a zero denominator sets all three to 0.
                    denom = 3 * test.LinearDetail.Rank + 2 * (1 - bVal)
                    If denom <> 0 Then
                        c1 = bVal / denom
                        c2 = (test.LinearDetail.Rank - bVal) / denom
                        c3 = (test.LinearDetail.Rank - bVal + 2) / denom
                    Else
                        c1 = 0
                        c2 = 0
                        c3 = 0
                    End If
                    ' eVal = 1/(1 - B/r). For B 0.1 and r 1 this is 1/0.9, about 1.111; a zero
                    ' difference leaves eVal at 0.
                    eVal = 0
                    If test.LinearDetail.Rank > 0 Then
                        eVal = 1 - sumB / test.LinearDetail.Rank
                        If eVal <> 0 Then
                            eVal = 1 / eVal
                        End If
                    End If
                    ' vVal = (2/r)*(1 + c1*aVal)/((1 - c2*aVal)^2*(1 - c3*aVal)), and rho =
                    ' vVal/(2*eVal^2). Any zero denominator gives 0.
                    vVal = 1 - c2 * aVal
                    vVal = vVal * vVal * (1 - c3 * aVal)
                    If vVal <> 0 Then
                        vVal = 2 / test.LinearDetail.Rank * ((1 + c1 * aVal) / vVal)
                    Else
                        vVal = 0
                    End If
                    If eVal * eVal <> 0 Then
                        rho = vVal / (2 * eVal * eVal)
                    Else
                        rho = 0
                    End If
                    ' Denominator df = 4 + (r + 2)/(r*rho - 1). For r 2 and rho 0.75 this is 4 +
                    ' 4/0.5 = 12. When r*rho equals 1, it falls back to 4.
                    test.FTestResult.DenDF = rho * test.LinearDetail.Rank - 1
                    If test.FTestResult.DenDF <> 0 Then
                        test.FTestResult.DenDF = 4 + (test.LinearDetail.Rank + 2) / test.FTestResult.DenDF
                    Else
                        test.FTestResult.DenDF = 4
                    End If
                    'F(1,2)  non-central
                    test.Lambda = eVal * (test.FTestResult.DenDF - 2)
                    ' Lambda = DenDF/(eVal*(DenDF - 2)). With DenDF 12 and eVal 1.2 it is 12/12 =
                    ' 1, and it is 0 when that product is 0.
                    If test.Lambda <> 0 Then
                        test.Lambda = test.FTestResult.DenDF / test.Lambda
                    Else
                        test.Lambda = 0
                    End If
                End If
                ' The F value scales the quadratic form by Lambda and divides by the rank.
                ' ProbLevel is one minus BetaTailProbability at that value with the two df. With
                ' rank 0, none of Lambda, fNumer or DenDF is computed here, and the value and
                ' probability get the sentinel.
                test.FTestResult.NumDF = test.LinearDetail.Rank
                If test.LinearDetail.Rank > 0 Then
                    test.FTestResult.Value = test.Lambda * fNumer / test.LinearDetail.Rank
                    test.FTestResult.LBMean = lb(0)
                    test.FTestResult.ProbLevel = 1 - SpecialFunctions2.BetaTailProbability(test.FTestResult.Value, test.FTestResult.NumDF, test.FTestResult.DenDF)
                Else
                    test.FTestResult.Value = AppGlobals.MinDoubleLimit
                    test.FTestResult.ProbLevel = AppGlobals.MinDoubleLimit
                End If
                test.Active = 1
            End If
        End Sub
    End Module
End Namespace
