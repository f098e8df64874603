' Adds one subject's contribution to the derivative sums kept in a pool's SubjectData2. For each
' covariance parameter it builds the derivative of the subject's covariance matrix and combines it
' with the pool's V1, V and V1X and the subject's Xi. The resulting P, S and Q matrices and the DV
' trace terms are added into the pool. Calling it for each subject of a pool therefore accumulates
' these sums across subjects, while a cloned SubjectData2 holds the per-subject products.
Option Strict Off
Option Explicit On
Namespace Charting
    Partial Module MixedModelRoutines
        ''' <summary>
        ''' The pool's V1, V and V1X are read with this subject's size numObs, so they must hold
        ''' this subject's matrices when the call is made.
        ''' </summary>
        Public Sub AccumulateDerivativeMatrices(ByRef subjectIndex As Integer, ByRef poolIndex As Integer, ByRef model As MixedModelData.MxM_Type, ByRef subjectData As MixedModelData.MxM_SDataType, ByRef components As MatrixOps.MatrixType(,))
            Dim vdx(,) As Double
            Dim dMat(,) As Double
            Dim d2Mat(,) As Double
            Dim grpIndex As Integer
            Dim deriv As MixedModelData.MxM_SData2Type
            Dim compIndex As Integer
            Dim parmNo As Integer
            Dim notSame As Integer
            Dim iParm As Integer
            Dim k1 As Integer
            Dim jParm As Integer
            Dim k2 As Integer
            Dim numObs As Integer
            Dim numXs As Integer
            Dim permRow As Integer
            Dim permCol As Integer
            Dim row As Integer
            Dim col As Integer
            Dim rep As Integer
            Dim tmiRow As Integer
            Dim tmiCol As Integer
            Dim mode As Integer
            Dim trace As Double
            numObs = model.Subject(subjectIndex).N
            ' deriv holds the per-subject products D, DV, DX, S and Q, so only their sums reach
            ' the pool.
            deriv = model.Pool(poolIndex).SubjectData2.Clone()
            numXs = model.MdlF.NumXs
            For iParm = 1 To model.NumPlist
                ' dMat is reallocated for each parameter so the repeated-effect branch, which adds
                ' into it, starts from zeros.
                ReDim dMat(numObs, numObs)
                Select Case model.PList(iParm).CType_Renamed
                    ' Parameters of type 0 take their derivative directly from the precomputed
                    ' components(Component, Parm) values.
                    Case 0
                        compIndex = model.PList(iParm).Component
                        parmNo = model.PList(iParm).Parm
                        For row = 1 To numObs
                            For col = 1 To numObs
                                dMat(row, col) = components(compIndex, parmNo).Values(row, col)
                            Next col
                        Next row
                    Case Else
                        For row = 1 To numObs
                            tmiRow = model.Subject(subjectIndex).TimeIndices(row)
                            permRow = model.Subject(subjectIndex).Perm(row)
                            For col = row To numObs
                                tmiCol = model.Subject(subjectIndex).TimeIndices(col)
                                permCol = model.Subject(subjectIndex).Perm(col)
                                ' Entries whose observations fall in different Perm blocks stay
                                ' zero. Within a block, each repeated effect adds DMatrix(0, k)
                                ' for every one of the three slots whose PListId is this
                                ' parameter; if Parm(1) and Parm(3) both match, the entry is
                                ' DMatrix(0,1) + DMatrix(0,3).
                                If permRow <> permCol Then
                                Else
                                    For rep = 1 To model.NumRepeated
                                        grpIndex = model.Pool(poolIndex).Perm(permRow).Group(rep)
                                        If iParm = model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).Parm(1).PListId Then
                                            dMat(row, col) = dMat(row, col) + model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).DMatrix(0, 1)
                                        End If
                                        If iParm = model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).Parm(2).PListId Then
                                            dMat(row, col) = dMat(row, col) + model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).DMatrix(0, 2)
                                        End If
                                        If iParm = model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).Parm(3).PListId Then
                                            dMat(row, col) = dMat(row, col) + model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).DMatrix(0, 3)
                                        End If
                                    Next rep
                                End If
                                ' Only entries with row <= col are computed, then mirrored,
                                ' keeping dMat symmetric.
                                dMat(col, row) = dMat(row, col)
                            Next col
                        Next row
                End Select
                mode = -1
                ' D combines V1 with dMat, and DV multiplies D by V. P, formed from Xi and D, is
                ' added into the pool's Pvec P, and DX keeps D with Xi for the second-order terms
                ' below.
                MatrixOps.ComputeWeightedProduct(mode, numObs, numObs, model.Pool(poolIndex).SubjectData2.V1, dMat, deriv.Pvec(iParm).D)
                mode = 0
                MatrixOps.MultiplyTransposed(mode, numObs, numObs, numObs, deriv.Pvec(iParm).D, model.Pool(poolIndex).SubjectData2.V, deriv.Pvec(iParm).DV)
                mode = 1
                MatrixOps.ComputeWeightedProduct(mode, numObs, numXs, subjectData.Xi, deriv.Pvec(iParm).D, deriv.Pvec(iParm).P)
                MatrixOps.AddScaledMatrix(numXs, numXs, 1, deriv.Pvec(iParm).P, model.Pool(poolIndex).SubjectData2.Pvec(iParm).P)
                mode = 0
                MatrixOps.MultiplyTransposed(mode, numObs, numObs, numXs, deriv.Pvec(iParm).D, subjectData.Xi, deriv.Pvec(iParm).DX)
            Next iParm
            For iParm = 1 To model.NumPlist
                For jParm = 1 To model.NumPlist
                    ReDim d2Mat(numObs, numObs)
                    notSame = 0
                    ' Second derivatives are nonzero only for two parameters of the same type,
                    ' component and group; pairs of type 0 keep a zero d2Mat.
                    If model.PList(iParm).CType_Renamed = model.PList(jParm).CType_Renamed Then
                        If model.PList(iParm).Component = model.PList(jParm).Component Then
                            If model.PList(iParm).Group = model.PList(jParm).Group Then
                            Else
                                notSame = 1
                            End If
                        Else
                            notSame = 1
                        End If
                    Else
                        notSame = 1
                    End If
                    If notSame = 0 Then
                        If model.PList(iParm).CType_Renamed = 0 Then
                        Else
                            For row = 1 To numObs
                                tmiRow = model.Subject(subjectIndex).TimeIndices(row)
                                permRow = model.Subject(subjectIndex).Perm(row)
                                For col = row To numObs
                                    tmiCol = model.Subject(subjectIndex).TimeIndices(col)
                                    permCol = model.Subject(subjectIndex).Perm(col)
                                    If permRow <> permCol Then
                                    Else
                                        For rep = 1 To model.NumRepeated
                                            grpIndex = model.Pool(poolIndex).Perm(permRow).Group(rep)
                                            ' Each of the three slots matched to iParm is paired
                                            ' with each slot matched to jParm, adding DMatrix(k1,
                                            ' k2) for every matching pair.
                                            For k1 = 1 To 3
                                                If iParm = model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).Parm(k1).PListId Then
                                                    For k2 = 1 To 3
                                                        If jParm = model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).Parm(k2).PListId Then
                                                            d2Mat(row, col) = d2Mat(row, col) + model.Pool(poolIndex).ParmR(rep).Groups(grpIndex).ViiDetails(row, col).DMatrix(k1, k2)
                                                        End If
                                                    Next k2
                                                End If
                                            Next k1
                                            If row = col Then
                                            Else
                                                d2Mat(col, row) = d2Mat(row, col)
                                            End If
                                        Next rep
                                    End If
                                Next col
                            Next row
                        End If
                    End If
                    mode = 1
                    ' S from V1X and d2Mat, Q from both parameters' DX with V between them, and
                    ' the trace of DV_i*DV_j are all added into the pool's Pmat(iParm, jParm).
                    ' Every ordered pair is visited, so (i, j) and (j, i) are accumulated
                    ' separately.
                    MatrixOps.ComputeWeightedProduct(mode, numObs, numXs, model.Pool(poolIndex).SubjectData2.V1X, d2Mat, deriv.Pmat(iParm, jParm).S)
                    MatrixOps.AddScaledMatrix(numXs, numXs, 1, deriv.Pmat(iParm, jParm).S, model.Pool(poolIndex).SubjectData2.Pmat(iParm, jParm).S)
                    mode = 0
                    MatrixOps.MultiplyTransposed(mode, numObs, numObs, numXs, model.Pool(poolIndex).SubjectData2.V, deriv.Pvec(jParm).DX, vdx)
                    mode = 1
                    MatrixOps.MultiplyTransposed(mode, numObs, numXs, numXs, deriv.Pvec(iParm).DX, vdx, deriv.Pmat(iParm, jParm).Q)
                    MatrixOps.AddScaledMatrix(numXs, numXs, 1, deriv.Pmat(iParm, jParm).Q, model.Pool(poolIndex).SubjectData2.Pmat(iParm, jParm).Q)
                    trace = MatrixOps.ComputeTraceOfProduct(numObs, deriv.Pvec(iParm).DV, deriv.Pvec(jParm).DV)
                    model.Pool(poolIndex).SubjectData2.Pmat(iParm, jParm).TrDVDV = model.Pool(poolIndex).SubjectData2.Pmat(iParm, jParm).TrDVDV + trace
                Next jParm
            Next iParm
        End Sub
    End Module
End Namespace
