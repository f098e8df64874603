' Builds the numeric pieces of a linear mixed model for repeated-measures data. It expands a cell
' layout into raw observation rows, parses the fixed and random term strings into design columns,
' and numbers the covariance parameters. It then records, for every repeated-measures covariance
' cell, which parameters enter it and by what formula, together with first and second derivatives,
' and can also compute the plain covariance matrix from the same Pattern and Hetero codes.
' BuildSubjectData reads the Subject and Raw lists that PrepareRawData fills and the MdlF and MdlR
' models that InitializeModels builds. BuildRandomCovariance reads the PListDiag and PListCorr
' positions that BuildParameterIndex writes. RunSolver resets the parameter pools and hands the
' model to one of two fitting routines.
Option Strict Off
Option Explicit On
Namespace Charting
''' <summary>
''' The module holds no fields of its own. Its routines read and change the model structures passed
''' to them by reference, often resizing their arrays in place, so callers see the new bounds and
''' contents after a call returns.
''' </summary>
Module ModelKernels

    ''' <summary>
    ''' Fills the one-row hypothesis matrix Test(J, Gk_grp).LinearDetail of term TermId from the
    ''' least-squares-mean details of the term's design columns for group Gk_grp. In Mode 1,
    ''' GL_Point holds one weight per term column. In Mode 2 it holds one weight per level of the
    ''' term's first tested variable, and these weights are first spread over the term's columns.
    ''' Any other Mode leaves the test untouched.
    ''' </summary>
    Public Sub BuildTestContrasts(ByRef Mode As Integer, ByRef J As Integer, ByRef Gk_grp As Integer, ByRef TermId As Integer, ByRef GL_Point As Double(), ByRef Type_Model As LinearModelTypes.MdlModelType)
        Dim I, I1, ipr1 As Integer
        Dim Numdf, GL_Offset As Integer
        Dim iI1, iI2, Level2, IV1, NumLevels1, NumLevelsf1 As Integer
        ' Numdf is the number of design columns the term owns. Both modes loop over this many
        ' weights, so GL_Point must reach index Numdf by the time the loops run.
        Numdf = Type_Model.Terms(TermId).NumDF
        'Is Contrast testing just the mean or
        'the contrast between two means?
        Select Case Mode
            Case 1 'Just Testing means
                'just test the mean
                '    B_hat = f(jg1)*beta = l.beta
                Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.Nrows = 1
                Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.NCols = Type_Model.NumXs
                'Let L be an Nhyp X Numxs matrix
                'j indexes rows and  df indexes columns
                ReDim Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.XMatrix(Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.Nrows, Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.NCols)
                For I = 1 To Numdf
                    ' ipr1 maps the term's I-th column to its position among the model's
                    ' DegreesOfFreedom entries; that entry's LSMean detail for this group is the
                    ' source row.
                    ipr1 = Type_Model.Terms(TermId).DegreesOfFreedom(I)
                    GL_Offset = 1 'Note GL_Coeff is a single point
                    ' Each column passes its weight GL_Point(I) and its LSMean detail to
                    ' TermTestBuilder.AddScaledRow, with the test's detail as the target.
                    ' GL_Offset is 1 for every column.
                    TermTestBuilder.AddScaledRow(GL_Point(I), 1, GL_Offset, Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail, Type_Model.DegreesOfFreedom(ipr1).LSMean(Gk_grp).LinearDetail)
                Next I

            Case 2 'Testing the contrast between two means
                'Testing the difference between two factor level means
                iI1 = Type_Model.Terms(TermId).TestInfo.Variable1
                iI2 = Type_Model.Terms(TermId).TestInfo.Variable2
                Level2 = Type_Model.Terms(TermId).TestInfo.Level2
                IV1 = Type_Model.Terms(TermId).VarId(iI1)
                ' NumLevels1 sizes the rebuilt weight vector from the term's VarInfo. NumLevelsf1
                ' counts the levels of the first tested variable and bounds how many input weights
                ' are copied.
                NumLevels1 = Type_Model.Terms(TermId).VarInfo.NumLevels
                NumLevelsf1 = Type_Model.Vars(IV1).NumLevels
                ' The incoming weights are copied aside before GL_Point is resized, because the
                ' ReDim below discards its contents.
                Dim GL_Temp(NumLevelsf1) As Double
                For I = 1 To NumLevelsf1
                    GL_Temp(I) = GL_Point(I)
                Next I
                ' GL_Point is ByRef, so this ReDim replaces the caller's array. After the call the
                ' caller holds the per-column weights, not the per-level weights it passed in.
                ReDim GL_Point(NumLevels1)
                For I1 = 1 To NumLevels1
                    ' A column gets a weight only when its level of the second variable equals
                    ' Level2. That weight is the input weight of the column's level of the first
                    ' variable; every other entry stays zero from the ReDim. Example: with weights
                    ' (1, -1, 0) over three levels of the first variable and Level2 = 2, a column
                    ' at levels (2, 2) gets -1 and a column at levels (2, 1) gets 0.
                    If Type_Model.DegreesOfFreedom(Type_Model.Terms(TermId).DegreesOfFreedom(I1)).Lvl(iI2) = Level2 Then
                        GL_Point(I1) = GL_Temp(Type_Model.DegreesOfFreedom(Type_Model.Terms(TermId).DegreesOfFreedom(I1)).Lvl(iI1))
                    End If
                Next I1
                ' From here the row is built exactly as in Mode 1, but with the remapped
                ' per-column weights.
                Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.Nrows = 1
                Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.NCols = Type_Model.NumXs
                ReDim Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.XMatrix(Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.Nrows, Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail.NCols)
                For I = 1 To Numdf
                    GL_Offset = 1 'Note GL_Coeff is a single point
                    TermTestBuilder.AddScaledRow(GL_Point(I), 1, GL_Offset, Type_Model.Terms(TermId).Test(J, Gk_grp).LinearDetail, Type_Model.DegreesOfFreedom(Type_Model.Terms(TermId).DegreesOfFreedom(I)).LSMean(Gk_grp).LinearDetail)
                Next I
        End Select 'taking the linear transformation of the LSMean -- L_s

    End Sub


    ''' <summary>
    ''' Reports whether NofAs lies within AppGlobals.Epsilon10 of the nearest integer. It returns -1
    ''' (the Visual Basic True value) when it does and 0 otherwise. RaiseToPower uses this to choose
    ''' between repeated multiplication and the general power operator.
    ''' </summary>
    Public Function CheckIntegral(ByRef NofAs As Double) As Integer
        'Determines if NofAs is an integer (no remainder)
        Dim Max As Double
        Dim A2 As Double
        Dim treal As Integer
        'not the best way to do this
        treal = CInt(NofAs)
        A2 = Math.Abs(NofAs - treal)
        Max = AppGlobals.Epsilon10
        ' The comparison is strict, so a distance exactly equal to Epsilon10 counts as not
        ' integral.
        If A2 < Max Then
            CheckIntegral = -1
        Else
            CheckIntegral = 0
        End If
    End Function


    ''' <summary>
    ''' For every repeated-measures component and every group in pool IRep, builds a square table of
    ''' covariance-cell details sized by the number of time points. Each cell records which
    ''' parameter list entries feed it, with their transformed values, coefficients, powers and a
    ''' Formula code. ComputeDerivatives then fills the cell's derivative matrix. Only the upper
    ''' triangle is computed, and each result is copied to its mirror cell. Pattern selects the
    ''' correlation layout, and Hetero selects whether one variance parameter is shared by all time
    ''' points.
    ''' </summary>
    Public Sub BuildRandomCovariance(ByRef IRep As Integer, ByRef V_Dim As MixedModelData.MxM_Type)
        Dim grp_Randm, i_var, Index_Int_Grp, iGrp_Type, j, jj, Ir, Id, index As Integer
        Dim NumLevels, NumNatVars, NumLagVars, NumDiag, NumCorr, JJ1, LSeg As Integer
        Dim Diag, DiagRow, DiagCol, Corr_value, VMult, VPower, RHolder As Double

        For i_var = 1 To V_Dim.NumRepeated
            For grp_Randm = 1 To V_Dim.Pool(IRep).ParmR(i_var).NumGroups
                With V_Dim.Pool(IRep).ParmR(i_var).Groups(grp_Randm)
                    ' RDimension is overwritten with the model's time-point count NTmU, so every
                    ' group's table gets one row and column per time point, whatever its earlier
                    ' size.
                    .RDimension = V_Dim.NTmU
                    NumLevels = .RDimension
                    NumNatVars = .RDimension - 1
                    ' Indices run from 0 to NumLevels, although cells are filled from 1. The ReDim
                    ' drops any earlier details.
                    ReDim .ViiDetails(NumLevels, NumLevels)
                    For Ir = 0 To NumLevels
                        For Id = 0 To NumLevels
                            ' Parm slots 1 and 2 carry the row and column variance parameters, and
                            ' slot 3 carries the correlation. In DMatrix, row and column 0 receive
                            ' first derivatives and the 1..3 block receives second derivatives,
                            ' indexed by the same slots.
                            ReDim .ViiDetails(Ir, Id).Parm(3)
                            ReDim .ViiDetails(Ir, Id).DMatrix(3, 3)
                        Next Id
                    Next Ir

                    ' Formula codes are passed as iGrp_Type. Code 0 makes the cell the variance
                    ' itself; 1 makes it variance times correlation raised to the slot 3 power; 2
                    ' makes it sqrt(row variance) times sqrt(column variance) times correlation to
                    ' that power. Pattern 1 leaves off-diagonal cells as allocated; 2 uses one
                    ' correlation for every pair; 3 raises it to the index distance; 4 to the time
                    ' distance; 5 to 9 use one correlation per lag; 10 to 13 use one correlation
                    ' over a band of lags; 14 uses one correlation per pair.
                    Select Case .Pattern
                        Case 1
                            ' With Hetero = 1, a single variance Diag(1) and its parameter id
                            ' PListDiag(1) are used along the whole diagonal. Otherwise the else
                            ' branch gives each time point its own Diag(j) and PListDiag(j).
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                ' Variance parameters go through TransformParameter with arguments
                                ' 2 and 0 throughout this module, so the stored value is the
                                ' transformed one, not the raw Diag entry.
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                NumDiag = .PListDiag(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    ' Diagonal cells use Formula 0, with the variance in slot 1
                                    ' and coefficient and power both 1, so the cell equals that
                                    ' parameter.
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ' ComputeDerivatives reads the slots just set, so it has to
                                    ' follow the SetParameterDetail calls for the cell.
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                            Else
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    ' NumDiag is the parameter list position that
                                    ' BuildParameterIndex recorded for variance j. It is stored
                                    ' with the cell as PListId.
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                            End If
                        ' Pattern 2 uses one correlation for every pair of time points.
                        Case 2
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                Index_Int_Grp = 0
                                ' Correlations go through TransformParameter with
                                ' V_Dim.CorrPositive as the first argument and 0 as the second.
                                ' Here one transformed Corr(1) serves every off-diagonal cell.
                                Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                                NumDiag = .PListDiag(1)
                                NumCorr = .PListCorr(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                    ' Only the upper triangle (jj > j) is built; for NumLevels = 3
                                    ' the pairs are (1,2), (1,3) and (2,3).
                                    For jj = j + 1 To NumLevels
                                        Index_Int_Grp = 1
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        ' Formula 1 cells take the shared variance in slot 1 and
                                        ' the correlation in slot 3. With power 1, the cell equals
                                        ' variance times correlation.
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            Else
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                'Do not vary for each correlation position
                                Index_Int_Grp = 0
                                ' The correlation is read once, outside the loops; the per-pair
                                ' loop below varies only the two variance parameters.
                                Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                                NumCorr = .PListCorr(1)
                                ' The outer loop stops at NumNatVars = NumLevels - 1 because the
                                ' last row has no cell to the right of its diagonal.
                                For j = 1 To NumNatVars
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    DiagRow = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    For jj = j + 1 To NumLevels
                                        ' JJ1 is the parameter id of the column time point's
                                        ' variance, stored in slot 2, while NumDiag for the row
                                        ' time point goes in slot 1.
                                        JJ1 = .PListDiag(jj)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagCol = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(jj))
                                        Index_Int_Grp = 1
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        ' Formula 2 stores both variances with power 0.5 and the
                                        ' correlation with power 1, so the cell stands for
                                        ' sqrt(row variance) times sqrt(column variance) times
                                        ' correlation. Example: variances 4 and 9 with correlation
                                        ' 0.5 describe 2 * 3 * 0.5 = 3.
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, DiagRow, .ViiDetails(j, jj))
                                        Index_Int_Grp = 2
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, JJ1, VMult, VPower, DiagCol, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(j, jj))
                                        ' ComputeDerivatives builds the square roots into its
                                        ' Formula 2 expressions directly from the slot 1 and slot
                                        ' 2 values.
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            End If
                        ' Pattern 3 raises the one correlation to the distance between time-point
                        ' indices.
                        Case 3
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                Index_Int_Grp = 0
                                Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                                NumDiag = .PListDiag(1)
                                NumCorr = .PListCorr(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                For j = 1 To NumNatVars
                                    For jj = j + 1 To NumLevels
                                        ' RHolder is the index distance |j - jj| and is passed as
                                        ' the slot 3 power. Example: for cell (1, 3) the power is
                                        ' 2, so with correlation 0.5 and variance 4 the cell
                                        ' stands for 4 * 0.25 = 1.
                                        RHolder = Math.Abs(j - jj)
                                        Index_Int_Grp = 1
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, jj))
                                        'DIAG is multiplied by RHO**magnitude(j-jj)
                                        Index_Int_Grp = 3
                                        iGrp_Type = 1
                                        VMult = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, RHolder, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            Else
                                Index_Int_Grp = 0
                                Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                                NumCorr = .PListCorr(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                For j = 1 To NumNatVars
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    DiagRow = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    For jj = j + 1 To NumLevels
                                        RHolder = Math.Abs(j - jj)
                                        JJ1 = .PListDiag(jj)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagCol = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(jj))
                                        Index_Int_Grp = 1
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, DiagRow, .ViiDetails(j, jj))
                                        Index_Int_Grp = 2
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, JJ1, VMult, VPower, DiagCol, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 2
                                        VMult = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, RHolder, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            End If
                        ' Pattern 4 works like pattern 3 but measures distance in the time values
                        ' V_Dim.TmU instead of in indices.
                        Case 4
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                Index_Int_Grp = 0
                                Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                                NumDiag = .PListDiag(1)
                                NumCorr = .PListCorr(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                For j = 1 To NumNatVars
                                    For jj = j + 1 To NumLevels
                                        ' Example: with time values 0, 1 and 3, cell (1, 3) gets
                                        ' power 3 and cell (2, 3) gets power 2, so unequally
                                        ' spaced times decay differently per pair. The power is a
                                        ' Double and may be non-integral, and RaiseToPower takes
                                        ' its ^ branch for such values.
                                        RHolder = Math.Abs(V_Dim.TmU(j) - V_Dim.TmU(jj))
                                        Index_Int_Grp = 1
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 1
                                        VMult = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, RHolder, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            Else
                                Index_Int_Grp = 0
                                Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                                NumCorr = .PListCorr(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                For j = 1 To NumNatVars
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    DiagRow = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    For jj = j + 1 To NumLevels
                                        JJ1 = .PListDiag(jj)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagCol = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(jj))
                                        RHolder = Math.Abs(V_Dim.TmU(j) - V_Dim.TmU(jj))
                                        Index_Int_Grp = 1
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, DiagRow, .ViiDetails(j, jj))
                                        Index_Int_Grp = 2
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, JJ1, VMult, VPower, DiagCol, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 2
                                        VMult = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, RHolder, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            End If
                        ' Patterns 5 to 9 use a separate correlation Corr(lag) for each lag.
                        ' Pattern 5 covers every lag up to NumLevels - 1, and patterns 6 to 9
                        ' cover lags 1 to 4, capped at NumNatVars. Example: pattern 7 with four
                        ' time points fills lags 1 and 2, leaving cell (1, 4) as allocated.
                        Case 5, 6, 7, 8, 9
                            If .Pattern = 5 Then
                                NumLagVars = NumNatVars
                            Else
                                NumLagVars = .Pattern - 5
                                If NumLagVars > NumNatVars Then NumLagVars = NumNatVars
                            End If
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                NumDiag = .PListDiag(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                'Get Corr for each lag
                                For j = 1 To NumLagVars
                                    Index_Int_Grp = 0
                                    Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(j))
                                    NumCorr = .PListCorr(j)
                                    ' For lag j, the loop walks the j-th superdiagonal: jj runs
                                    ' from 1 to NumLevels - j and LSeg = jj + j is the partner
                                    ' column, so the band never runs past the matrix edge.
                                    For jj = 1 To NumLevels - j
                                        LSeg = jj + j
                                        Index_Int_Grp = 1
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(jj, LSeg))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(jj, LSeg))
                                        ComputeDerivatives(.ViiDetails(jj, LSeg))
                                        'Symmetric Matrix
                                        .ViiDetails(LSeg, jj) = .ViiDetails(jj, LSeg)
                                    Next jj
                                Next j
                            Else
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                ' Each lag reads its own Corr(j) and PListCorr(j) before walking
                                ' its diagonal, so the correlation arrays must hold at least
                                ' NumLagVars entries.
                                For j = 1 To NumLagVars
                                    Index_Int_Grp = 0
                                    Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(j))
                                    NumCorr = .PListCorr(j)
                                    For jj = 1 To NumLevels - j
                                        LSeg = jj + j
                                        ' In Formula 2 cells the row and column variances change
                                        ' along the band, so both are re-read for every pair
                                        ' rather than once per lag.
                                        NumDiag = .PListDiag(jj)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagRow = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(jj))
                                        JJ1 = .PListDiag(LSeg)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagCol = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(LSeg))
                                        Index_Int_Grp = 1
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, DiagRow, .ViiDetails(jj, LSeg))
                                        Index_Int_Grp = 2
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, JJ1, VMult, VPower, DiagCol, .ViiDetails(jj, LSeg))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(jj, LSeg))
                                        ComputeDerivatives(.ViiDetails(jj, LSeg))
                                        'Symmetric Matrix
                                        .ViiDetails(LSeg, jj) = .ViiDetails(jj, LSeg)
                                    Next jj
                                Next j
                            End If
                        ' Patterns 10 to 13 share one correlation Corr(1) over lags 1 to Pattern -
                        ' 9, capped at NumNatVars; cells beyond that band stay as allocated.
                        ' Example: pattern 11 with five time points fills lags 1 and 2 with the
                        ' same correlation.
                        Case 10, 11, 12, 13
                            NumLagVars = .Pattern - 9
                            If NumLagVars > NumNatVars Then NumLagVars = NumNatVars
                            'Do not vary for each correlation position
                            'just get Corr
                            Index_Int_Grp = 0
                            ' The correlation is read before the Hetero split because both
                            ' branches use the same value for every lag.
                            Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(1))
                            NumCorr = .PListCorr(1)
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                NumDiag = .PListDiag(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                For j = 1 To NumLagVars
                                    For jj = 1 To NumLevels - j
                                        LSeg = jj + j
                                        Index_Int_Grp = 1
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(jj, LSeg))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(jj, LSeg))
                                        ComputeDerivatives(.ViiDetails(jj, LSeg))
                                        'Symmetric Matrix
                                        .ViiDetails(LSeg, jj) = .ViiDetails(jj, LSeg)
                                    Next jj
                                Next j
                            Else
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                For j = 1 To NumLagVars
                                    For jj = 1 To NumLevels - j
                                        LSeg = jj + j
                                        NumDiag = .PListDiag(jj)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagRow = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(jj))
                                        JJ1 = .PListDiag(LSeg)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagCol = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(LSeg))
                                        'The 1/2 in formula 9.23 on p. 214 of MXM manual
                                        Index_Int_Grp = 1
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, DiagRow, .ViiDetails(jj, LSeg))
                                        Index_Int_Grp = 2
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, JJ1, VMult, VPower, DiagCol, .ViiDetails(jj, LSeg))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(jj, LSeg))
                                        ComputeDerivatives(.ViiDetails(jj, LSeg))
                                        'Symmetric Matrix
                                        .ViiDetails(LSeg, jj) = .ViiDetails(jj, LSeg)
                                    Next jj
                                Next j
                            End If
                        ' Pattern 14 gives every pair of time points its own correlation, taken in
                        ' row order through the upper triangle.
                        Case 14
                            If .Hetero = 1 Then
                                Index_Int_Grp = 2
                                iGrp_Type = 0
                                Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(1))
                                NumDiag = .PListDiag(1)
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                ' index counts pairs in the order the loops visit them, so for
                                ' three time points the pairs (1,2), (1,3) and (2,3) read Corr(1),
                                ' Corr(2) and Corr(3). BuildRepeatedMatrix walks pairs in the same
                                ' order, and the two agree only while their loop orders match.
                                index = 0
                                For j = 1 To NumNatVars
                                    For jj = j + 1 To NumLevels
                                        index = index + 1
                                        Index_Int_Grp = 0
                                        Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(index))
                                        NumCorr = .PListCorr(index)
                                        Index_Int_Grp = 1
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 1
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            Else
                                For j = 1 To NumLevels
                                    Index_Int_Grp = 2
                                    iGrp_Type = 0
                                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                    NumDiag = .PListDiag(j)
                                    Index_Int_Grp = 1
                                    iGrp_Type = 0
                                    VMult = 1
                                    VPower = 1
                                    SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, Diag, .ViiDetails(j, j))
                                    ComputeDerivatives(.ViiDetails(j, j))
                                Next j
                                index = 0
                                For j = 1 To NumNatVars
                                    For jj = j + 1 To NumLevels
                                        index = index + 1
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagRow = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(j))
                                        NumDiag = .PListDiag(j)
                                        Index_Int_Grp = 2
                                        iGrp_Type = 0
                                        DiagCol = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, .Diag(jj))
                                        JJ1 = .PListDiag(jj)
                                        Index_Int_Grp = 0
                                        Corr_value = TermTestBuilder.TransformParameter(V_Dim.CorrPositive, Index_Int_Grp, .Corr(index))
                                        NumCorr = .PListCorr(index)
                                        Index_Int_Grp = 1
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumDiag, VMult, VPower, DiagRow, .ViiDetails(j, jj))
                                        Index_Int_Grp = 2
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 0.5
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, JJ1, VMult, VPower, DiagCol, .ViiDetails(j, jj))
                                        Index_Int_Grp = 3
                                        iGrp_Type = 2
                                        VMult = 1
                                        VPower = 1
                                        SetParameterDetail(Index_Int_Grp, iGrp_Type, NumCorr, VMult, VPower, Corr_value, .ViiDetails(j, jj))
                                        ComputeDerivatives(.ViiDetails(j, jj))
                                        'Symmetric Matrix
                                        .ViiDetails(jj, j) = .ViiDetails(j, jj)
                                    Next jj
                                Next j
                            End If
                    End Select
                End With
            Next grp_Randm
        Next i_var
    End Sub

    ''' <summary>
    ''' Builds the fixed-effects model MdlF and one model MdlR per random component from clones of
    ''' MR.BaseModel, and parses their term strings into design columns. It links each random and
    ''' repeated component to the raw-data position of its grouping variable and lays out the random
    ''' columns in GR. Level labels, contrast matrices, the G structure and the index maps follow,
    ''' in that order. Error text left in a FormError field ends the routine early, so the later
    ''' steps are not run.
    ''' </summary>
    Public Sub InitializeModels(ByRef Model As MixedModelData.MxM_Type, ByRef Panel As PASS_2010.PanelFrm)
        Dim iRand, iRep, iVar, iPos, VarNo, iStart, NoIntercept As Integer
        ' Each model starts from its own Clone of BaseModel before its terms are parsed.
        Model.MdlF = CType(Model.MR.BaseModel.Clone(), LinearModelTypes.MdlModelType)
        Model.MdlF.Intercept = Model.Fixed.Intercept
        ' NoInt is the complement of Intercept: an Intercept of 1 gives NoInt 0, and an Intercept
        ' of 0 gives NoInt 1. It is later passed to AssignLevelLabels.
        Model.MdlF.NoInt = 1 - Model.MdlF.Intercept
        Model.MdlF.OutModel = Model.Fixed.OutModel
        ' The fixed part is parsed with component index 0 and the specification Random(0). An
        ' unknown variable name leaves MdlF.FormError set, and that text is copied to the model
        ' before returning.
        ParseModelTerms(0, Model.MdlF, Model.Random(0))
        If Len(Model.MdlF.FormError) > 0 Then
            Model.FormError = Model.MdlF.FormError
            Exit Sub
        End If
        ' GR gets one entry per random component, indexed from 1; the ReDim drops earlier layouts.
        ReDim Model.GR(Model.NumRandom)
        iStart = 0
        For iRand = 1 To Model.NumRandom
            Model.MdlR(iRand) = CType(Model.MR.BaseModel.Clone(), LinearModelTypes.MdlModelType)
            Model.MdlR(iRand).Intercept = Model.Random(iRand).Intercept
            Model.MdlR(iRand).NoInt = 1 - Model.MdlR(iRand).Intercept
            Model.MdlR(iRand).OutModel = Model.Random(iRand).OutModel
            ' A positive VarId names a grouping variable. Its raw position is found by matching
            ' variable numbers against the base model's variables from VarOffset + 1 onward.
            ' IRawPos stores the loop position iVar, not the offset position. BuildSubjectData
            ' reads Raw(...).Indices at IRawPos to assign each observation's group.
            If Model.Random(iRand).GroupVar.VarId > 0 Then
                Model.Random(iRand).GroupVar.Var = CType(Model.MdlR(iRand).Vars(Model.Random(iRand).GroupVar.VarId).Clone(), PassStructures.FactorType)
                For iVar = 1 To Model.MR.NumVars
                    iPos = iVar + Model.MR.VarOffset
                    VarNo = Model.MR.BaseModel.Vars(iPos).Var.VarNo
                    ' When no variable number matches, IRawPos and NumLevels keep their earlier
                    ' values, and NumGrpLevels is raised to 1 further down.
                    If VarNo = Model.Random(iRand).GroupVar.Var.Var.VarNo Then
                        Model.Random(iRand).GroupVar.IRawPos = iVar
                        Model.Random(iRand).GroupVar.NumLevels = Model.Random(iRand).GroupVar.Var.NumLevels
                        Model.GR(iRand).NumGrpLevels = Model.Random(iRand).GroupVar.NumLevels
                        Exit For
                    End If
                Next iVar
            End If
            ParseModelTerms(iRand, Model.MdlR(iRand), Model.Random(iRand))
            If Len(Model.MdlR(iRand).FormError) > 0 Then
                Model.FormError = Model.MdlR(iRand).FormError
                Exit Sub
            End If
            ' IStart is the running offset of this component's columns within the combined random
            ' design. Example: components with 3 and 2 columns get IStart 0 and 3, giving 5 random
            ' columns in all.
            Model.GR(iRand).IStart = iStart
            Model.GR(iRand).N = Model.MdlR(iRand).NumXs
            iStart = iStart + Model.GR(iRand).N
            Model.GR(iRand).iStructure = Model.Random(iRand).iStructure
            Model.GR(iRand).GroupVar = CType(Model.Random(iRand).GroupVar.Clone(), MixedModelData.MxM_VarType)
            ' At least one group level is kept, so that loops over group levels, such as those in
            ' BuildParameterIndex, run once for an ungrouped component.
            If Model.GR(iRand).NumGrpLevels < 1 Then Model.GR(iRand).NumGrpLevels = 1
        Next iRand
        For iRep = 1 To Model.NumRepeated
            If Model.Repeated(iRep).GroupVar.VarId > 0 Then
                ' Repeated components clone their grouping variable from BaseModel directly, while
                ' random components clone it from their own parsed model MdlR. The raw-position
                ' lookup is the same for both.
                Model.Repeated(iRep).GroupVar.Var = CType(Model.MR.BaseModel.Vars(Model.Repeated(iRep).GroupVar.VarId).Clone(), PassStructures.FactorType)
                For iVar = 1 To Model.MR.NumVars
                    iPos = iVar + Model.MR.VarOffset
                    VarNo = Model.MR.BaseModel.Vars(iPos).Var.VarNo
                    If VarNo = Model.Repeated(iRep).GroupVar.Var.Var.VarNo Then
                        Model.Repeated(iRep).GroupVar.IRawPos = iVar
                        Model.Repeated(iRep).GroupVar.NumLevels = Model.Repeated(iRep).GroupVar.Var.NumLevels
                        Exit For
                    End If
                Next iVar
            End If
        Next iRep
        NoIntercept = Model.MdlF.NoInt
        ' After each label and contrast call, the routine stops if Model.FormError holds text.
        ModelAnalysis.AssignLevelLabels(NoIntercept, Model.MR.LevelOffset, Model.MR.VarOffset, Model.MdlF)
        If Len(Model.FormError) > 0 Then Exit Sub
        For iRand = 1 To Model.NumRandom
            NoIntercept = Model.MdlR(iRand).NoInt
            ModelAnalysis.AssignLevelLabels(NoIntercept, Model.MR.LevelOffset, Model.MR.VarOffset, Model.MdlR(iRand))
            If Len(Model.FormError) > 0 Then Exit Sub
        Next iRand
        ModelAnalysis.BuildContrastMatrices(Model.MR.VarOffset, Model.MR.NumVars, Model.MdlF)
        If Len(Model.FormError) > 0 Then Exit Sub
        For iRand = 1 To Model.NumRandom
            ModelAnalysis.BuildContrastMatrices(Model.MR.VarOffset, Model.MR.NumVars, Model.MdlR(iRand))
            If Len(Model.FormError) > 0 Then Exit Sub
        Next iRand
        ' BuildGStructure runs before BuildIndexMaps, and only the latter is followed by an error
        ' check.
        TermTestBuilder.BuildGStructure(Model, Panel)
        TermTestBuilder.BuildIndexMaps(Model, Panel)
        If Len(Model.FormError) > 0 Then Exit Sub
    End Sub

    ''' <summary>
    ''' Numbers every covariance parameter in the single list PList. Random-effect variances come
    ''' first, plus covariances when OffDiag is 1, for each component and group level. Then come the
    ''' repeated-measures variances and correlations for each component and group of Pool(0). For
    ''' the repeated parameters it writes the assigned list positions back into PListDiag and
    ''' PListCorr, where BuildRandomCovariance reads them. NumPlist holds the final count.
    ''' </summary>
    Public Sub BuildParameterIndex(ByRef Model As MixedModelData.MxM_Type)
        Dim Chunk, Capacity, NumParms, iRand, iLevel, iGu, Guid, iRep, iGrp, o, Pattern, Hetero As Integer
        ' The list grows in chunks: when NumParms passes Capacity, Capacity becomes NumParms + 100
        ' and the array is resized with its contents kept. Example: the 101st parameter raises the
        ' capacity to 201.
        Chunk = 100
        Capacity = Chunk
        ReDim Model.PList(Capacity)
        NumParms = 0
        For iRand = 1 To Model.NumRandom
            For iLevel = 1 To Model.GR(iRand).NumGrpLevels
                For iGu = 1 To Model.GR(iRand).NumGU
                    ' A G unit with one term is a variance. Its Parm and Guid1 are that term's
                    ' GUid, and DiagType 1 sets it apart from the covariance entries, which get 0.
                    If Model.GR(iRand).Guids(iGu).NumTrms = 1 Then
                        Guid = Model.GR(iRand).Guids(iGu).Terms2(1).GUid
                        NumParms = NumParms + 1
                        If NumParms > Capacity Then
                            Capacity = NumParms + Chunk
                            ReDim Preserve Model.PList(Capacity)
                        End If
                        With Model.PList(NumParms)
                            .CType_Renamed = 0
                            .Component = iRand
                            .Group = iLevel
                            .Parm = Guid
                            .DiagType = 1
                            .FormR = 0
                            .Guid1 = Guid
                            ' Names join resource strings with the component number and the G unit
                            ' index. The group level is appended only when the component has more
                            ' than one level.
                            .Name = StringTable5.GetResourceId(1056154) & CStr(iRand) & StringTable5.GetResourceId(55867) & CStr(iGu)
                            If Model.GR(iRand).NumGrpLevels > 1 Then
                                .Name = .Name & StringTable5.GetResourceId(55867) & CStr(iLevel) & StringTable5.GetResourceId(55617)
                            Else
                                .Name = .Name & StringTable5.GetResourceId(55617)
                            End If
                        End With
                    End If
                Next iGu
                ' Covariance entries are added after all variances of the same group level, so
                ' within a level the variances come first. Their Parm is the G unit index iGu, and
                ' the GUids of both terms are kept.
                If Model.GR(iRand).OffDiag = 1 Then
                    For iGu = 1 To Model.GR(iRand).NumGU
                        If Model.GR(iRand).Guids(iGu).NumTrms = 2 Then
                            NumParms = NumParms + 1
                            If NumParms > Capacity Then
                                Capacity = NumParms + Chunk
                                ReDim Preserve Model.PList(Capacity)
                            End If
                            With Model.PList(NumParms)
                                .CType_Renamed = 0
                                .Component = iRand
                                .Group = iLevel
                                .Parm = iGu
                                .DiagType = 0
                                .FormR = 0
                                .Guid1 = Model.GR(iRand).Guids(iGu).Terms2(1).GUid
                                .Guid2 = Model.GR(iRand).Guids(iGu).Terms2(2).GUid
                                .Name = StringTable5.GetResourceId(1056154) & CStr(iRand) & StringTable5.GetResourceId(55867) & CStr(iGu)
                                If Model.GR(iRand).NumGrpLevels > 1 Then
                                    .Name = .Name & StringTable5.GetResourceId(55867) & CStr(iLevel) & StringTable5.GetResourceId(55617)
                                Else
                                    .Name = .Name & StringTable5.GetResourceId(55617)
                                End If
                            End With
                        End If
                    Next iGu
                End If
            Next iLevel
        Next iRand
        For iRep = 1 To Model.NumRepeated
            ' Repeated-measures parameters are read from Pool(0) only.
            For iGrp = 1 To Model.Pool(0).ParmR(iRep).NumGroups
                Pattern = Model.Pool(0).ParmR(iRep).Groups(iGrp).Pattern
                Hetero = Model.Pool(0).ParmR(iRep).Groups(iGrp).Hetero
                For o = 1 To Model.Pool(0).ParmR(iRep).Groups(iGrp).NDiag
                    NumParms = NumParms + 1
                    ' PListDiag(o) receives this variance's list position, which
                    ' BuildRandomCovariance later stores in the covariance cells as PListId.
                    Model.Pool(0).ParmR(iRep).Groups(iGrp).PListDiag(o) = NumParms
                    If NumParms > Capacity Then
                        Capacity = NumParms + Chunk
                        ReDim Preserve Model.PList(Capacity)
                    End If
                    With Model.PList(NumParms)
                        ' CType_Renamed is 1 for repeated-measures entries and 0 for random-effect
                        ' entries. Pattern and Hetero are copied so that each entry carries its
                        ' group's structure codes.
                        .CType_Renamed = 1
                        .Component = iRep
                        .Group = iGrp
                        .Parm = o
                        .DiagType = 1
                        .FormR = 0
                        .Pattern = Pattern
                        .Hetero = Hetero
                        .Name = StringTable5.GetResourceId(1179586) & CStr(iRep) & StringTable5.GetResourceId(55867) & CStr(o)
                        If Model.Pool(0).ParmR(iRep).NumGroups > 1 Then
                            .Name = .Name & StringTable5.GetResourceId(55867) & CStr(iGrp) & StringTable5.GetResourceId(55617)
                        Else
                            .Name = .Name & StringTable5.GetResourceId(55617)
                        End If
                    End With
                Next o
                For o = 1 To Model.Pool(0).ParmR(iRep).Groups(iGrp).NCorr
                    NumParms = NumParms + 1
                    Model.Pool(0).ParmR(iRep).Groups(iGrp).PListCorr(o) = NumParms
                    If NumParms > Capacity Then
                        Capacity = NumParms + Chunk
                        ReDim Preserve Model.PList(Capacity)
                    End If
                    With Model.PList(NumParms)
                        .CType_Renamed = 1
                        .Component = iRep
                        .Group = iGrp
                        .Parm = o
                        .DiagType = 0
                        .FormR = 0
                        .Pattern = Pattern
                        .Hetero = Hetero
                        .Name = StringTable5.GetResourceId(1179586) & CStr(iRep) & StringTable5.GetResourceId(55867) & CStr(o)
                        If Model.Pool(0).ParmR(iRep).NumGroups > 1 Then
                            .Name = .Name & StringTable5.GetResourceId(55867) & CStr(iGrp) & StringTable5.GetResourceId(55617)
                        Else
                            .Name = .Name & StringTable5.GetResourceId(55617)
                        End If
                    End With
                Next o
                ' FormR is 1 on the last entry added for this group, marking where the group's
                ' parameters end.
                Model.PList(NumParms).FormR = 1
            Next iGrp
        Next iRep
        ' The final ReDim Preserve trims unused capacity, leaving entries 0 to NumParms; with no
        ' parameters only entry 0 remains.
        Model.NumPlist = NumParms
        ReDim Preserve Model.PList(NumParms)
    End Sub

    ''' <summary>
    ''' Computes the numeric covariance matrix RMatrix of one repeated-measures group from its
    ''' current Diag and Corr values, using the same Pattern and Hetero codes as
    ''' BuildRandomCovariance. Variances go through TransformParameter with 2 and 0, and
    ''' correlations with CorrPositive and 0. Off-diagonal cells are filled symmetrically, and Times
    ''' supplies the time values used by Pattern 4.
    ''' </summary>
    Public Sub BuildRepeatedMatrix(ByRef CorrPositive As Integer, ByRef RGroup As MixedModelData.MxM_RpGrpType, ByRef GroupIndex As Integer, ByRef Times() As Double)
        Dim NumLevels, NumNatVars, NumLag, Index_Int_Grp, iGrp_Type, x, y, lag, k As Integer
        Dim Diag, Power, CorrValue As Double
        Dim SD() As Double
        NumLevels = RGroup.RDimension
        NumNatVars = RGroup.RDimension - 1
        Select Case RGroup.Pattern
            Case 1
                ' Each pattern reallocates RMatrix from 0 to NumLevels, which zeroes it, so cells
                ' a pattern leaves alone (such as lags outside a band) stay 0. A Pattern outside 1
                ' to 14 leaves RMatrix unchanged.
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    ' With Hetero = 1, one variance Diag(1) fills the whole diagonal; otherwise
                    ' Diag(x) is used for each time point.
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                Else
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        RGroup.RMatrix(x, x) = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                    Next x
                End If
            Case 2
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    Index_Int_Grp = 0
                    ' With a shared variance, the covariance is simply correlation times that
                    ' variance. Example: variance 2 and correlation 0.3 put 0.6 in every
                    ' off-diagonal cell.
                    CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1)) * Diag
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                        For y = x + 1 To NumLevels
                            RGroup.RMatrix(x, y) = CorrValue
                            RGroup.RMatrix(y, x) = CorrValue
                        Next y
                    Next x
                Else
                    ReDim SD(NumLevels)
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                        ' SD holds standard deviations taken from the absolute transformed
                        ' variances, so a negative variance does not send Math.Sqrt a negative
                        ' argument. Off-diagonal cells are the correlation times the two standard
                        ' deviations.
                        SD(x) = Math.Sqrt(Math.Abs(Diag))
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                    Index_Int_Grp = 0
                    CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1))
                    For x = 1 To NumNatVars
                        For y = x + 1 To NumLevels
                            RGroup.RMatrix(x, y) = CorrValue * SD(x) * SD(y)
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                End If
            Case 3
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                    Index_Int_Grp = 0
                    CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1))
                    ' Power resets to 1 for each row and is multiplied by the correlation once per
                    ' step to the right, so cell (x, y) gets correlation^(y - x). Example:
                    ' variance 2, correlation 0.5 and three time points give 1 at (1,2) and (2,3)
                    ' and 0.5 at (1,3).
                    For x = 1 To NumNatVars
                        Power = 1
                        For y = x + 1 To NumLevels
                            Power = Power * CorrValue
                            RGroup.RMatrix(x, y) = Power * Diag
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                Else
                    ReDim SD(NumLevels)
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                        RGroup.RMatrix(x, x) = Diag
                        SD(x) = Math.Sqrt(Math.Abs(Diag))
                    Next x
                    Index_Int_Grp = 0
                    CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1))
                    For x = 1 To NumNatVars
                        Power = 1
                        For y = x + 1 To NumLevels
                            Power = Power * CorrValue
                            RGroup.RMatrix(x, y) = Power * SD(x) * SD(y)
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                End If
            Case 4
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                    Index_Int_Grp = 0
                    CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1))
                    For x = 1 To NumNatVars
                        For y = x + 1 To NumLevels
                            ' The exponent is the distance between time values. Example: times 0,
                            ' 1 and 3 with correlation 0.5 and variance 2 give 1 at (1,2), 0.25 at
                            ' (1,3) and 0.5 at (2,3).
                            Power = Math.Abs(Times(x) - Times(y))
                            ' A negative correlation is replaced by its absolute value, and a zero
                            ' correlation gives 0 off the diagonal, so the ^ operator receives
                            ' only positive bases.
                            If CorrValue < 0 Then CorrValue = -CorrValue
                            If CorrValue > 0 Then
                                Power = CorrValue ^ Power
                            Else
                                Power = 0
                            End If
                            RGroup.RMatrix(x, y) = Power * Diag
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                Else
                    ReDim SD(NumLevels)
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                        RGroup.RMatrix(x, x) = Diag
                        SD(x) = Math.Sqrt(Math.Abs(Diag))
                    Next x
                    Index_Int_Grp = 0
                    CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1))
                    For x = 1 To NumNatVars
                        For y = x + 1 To NumLevels
                            Power = Math.Abs(Times(x) - Times(y))
                            ' The same rule holds here without changing CorrValue: a negative
                            ' correlation enters as its absolute value, and zero gives 0.
                            If CorrValue > 0 Then
                                Power = CorrValue ^ Power
                            ElseIf CorrValue < 0 Then
                                Power = Math.Abs(CorrValue) ^ Power
                            Else
                                Power = 0
                            End If
                            RGroup.RMatrix(x, y) = Power * SD(x) * SD(y)
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                End If
            Case 5, 6, 7, 8, 9
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                ' Pattern 5 uses every lag up to NumLevels - 1, while patterns 6 to 9 use lags 1
                ' to 4, capped at NumLevels - 1. Each lag reads its own Corr(lag).
                If RGroup.Pattern = 5 Then
                    NumLag = NumLevels - 1
                Else
                    NumLag = RGroup.Pattern - 5
                    If NumLag > NumLevels - 1 Then NumLag = NumLevels - 1
                End If
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                    For lag = 1 To NumLag
                        Index_Int_Grp = 0
                        CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(lag)) * Diag
                        ' For one lag, the loop fills one superdiagonal: x runs to NumLevels - lag
                        ' and y = x + lag. With four time points, lag 2 fills (1,3) and (2,4).
                        For x = 1 To NumLevels - lag
                            y = x + lag
                            RGroup.RMatrix(x, y) = CorrValue
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next x
                    Next lag
                Else
                    ReDim SD(NumLevels)
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                        RGroup.RMatrix(x, x) = Diag
                        SD(x) = Math.Sqrt(Math.Abs(Diag))
                    Next x
                    For lag = 1 To NumLag
                        Index_Int_Grp = 0
                        CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(lag))
                        For x = 1 To NumLevels - lag
                            y = x + lag
                            RGroup.RMatrix(x, y) = CorrValue * SD(x) * SD(y)
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next x
                    Next lag
                End If
            Case 10, 11, 12, 13
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                ' Patterns 10 to 13 fill lags 1 to Pattern - 9 (capped) with the single Corr(1),
                ' which is read once before the Hetero split.
                NumLag = RGroup.Pattern - 9
                If NumLag > NumLevels - 1 Then NumLag = NumLevels - 1
                Index_Int_Grp = 0
                CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(1))
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                    For lag = 1 To NumLag
                        For x = 1 To NumLevels - lag
                            y = x + lag
                            RGroup.RMatrix(x, y) = CorrValue * Diag
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next x
                    Next lag
                Else
                    ReDim SD(NumLevels)
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                        RGroup.RMatrix(x, x) = Diag
                        SD(x) = Math.Sqrt(Math.Abs(Diag))
                    Next x
                    For lag = 1 To NumLag
                        For x = 1 To NumLevels - lag
                            y = x + lag
                            RGroup.RMatrix(x, y) = CorrValue * SD(x) * SD(y)
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next x
                    Next lag
                End If
            Case 14
                ReDim RGroup.RMatrix(NumLevels, NumLevels)
                If RGroup.Hetero = 1 Then
                    Index_Int_Grp = 2
                    iGrp_Type = 0
                    Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(1))
                    For x = 1 To NumLevels
                        RGroup.RMatrix(x, x) = Diag
                    Next x
                    ' k numbers the pairs row by row through the upper triangle, the same order
                    ' BuildRandomCovariance uses. Corr must therefore hold NumLevels * (NumLevels
                    ' - 1) / 2 entries; four time points need six.
                    k = 0
                    For x = 1 To NumNatVars
                        For y = x + 1 To NumLevels
                            k = k + 1
                            Index_Int_Grp = 0
                            CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(k))
                            RGroup.RMatrix(x, y) = CorrValue * Diag
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                Else
                    ReDim SD(NumLevels)
                    For x = 1 To NumLevels
                        Index_Int_Grp = 2
                        iGrp_Type = 0
                        Diag = TermTestBuilder.TransformParameter(Index_Int_Grp, iGrp_Type, RGroup.Diag(x))
                        RGroup.RMatrix(x, x) = Diag
                        SD(x) = Math.Sqrt(Math.Abs(Diag))
                    Next x
                    k = 0
                    For x = 1 To NumNatVars
                        For y = x + 1 To NumLevels
                            k = k + 1
                            Index_Int_Grp = 0
                            CorrValue = TermTestBuilder.TransformParameter(CorrPositive, Index_Int_Grp, RGroup.Corr(k))
                            RGroup.RMatrix(x, y) = CorrValue * SD(x) * SD(y)
                            RGroup.RMatrix(y, x) = RGroup.RMatrix(x, y)
                        Next y
                    Next x
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Turns the cell layout in Model.Mdl into raw observation rows, one per subject per time
    ''' point. Each row has the response in Values(0) and level codes for the model's variables in
    ''' Indices and Values. The routine also sets each variable's level count and identity category
    ''' tables, the response variance S2, each subject's rows and times, and each variable's base
    ''' category from its C_Type.
    ''' </summary>
    Public Sub PrepareRawData(ByRef Model As MixedModelData.MxM_Type, ByRef Panel As PASS_2010.PanelFrm)
        Dim NumLevels, iTime, iVar, VarNo, r, y, iCol, NSub, [iS], iSubj, iRow As Integer
        Dim Count, Sum, SumSq As Double
        ' Every counted row is used, and the row count Rows is set to the same total.
        Model.MR.CountKind.Used = Model.MR.CountKind.Total
        ReDim Model.MR.BaseModel.Categories(Model.MR.NumVars)
        Model.MR.Rows = Model.MR.CountKind.Total
        ' NTmU is the number of time points, one per row of the cell layout, and TmU copies their
        ' time values. BuildRandomCovariance sets each repeated group's dimension from this count.
        Model.NTmU = Model.Mdl.NumRows
        ReDim Model.TmU(Model.NTmU)
        For iTime = 1 To Model.NTmU
            Model.TmU(iTime) = Model.Mdl.TimeValues(iTime)
        Next iTime
        For iVar = 1 To Model.MR.NumVars
            VarNo = Model.MR.BaseModel.Vars(iVar).Var.VarNo
            ' Variable numbers 1 to 4 take their level counts from the layout's terms. Number 5 is
            ' the subject variable, whose levels are the subjects of the sample-size array
            ' selected by NArray.
            Select Case VarNo
                Case 1, 2, 3, 4
                    NumLevels = Model.Mdl.Term(VarNo).NumLevels
                    Model.MR.BaseModel.Vars(iVar).NumLevels = NumLevels
                    Model.MR.BaseModel.Categories(iVar).NumC = NumLevels
                Case 5
                    NumLevels = Model.Mdl.NumSubjects(Model.NArray)
                    Model.MR.BaseModel.Vars(iVar).NumLevels = NumLevels
                    Model.MR.BaseModel.Categories(iVar).NumC = NumLevels
            End Select
            ' Categories map level r to itself in C, CI and CIS, with the first level as
            ' reference, so raw codes and category numbers coincide.
            With Model.MR.BaseModel.Categories(iVar)
                ReDim .C(NumLevels)
                ReDim .CI(NumLevels)
                ReDim .CIS(NumLevels)
                .RefIndex = 1
                For r = 1 To NumLevels
                    .C(r) = r
                    .CI(r) = r
                    .CIS(r) = r
                Next r
            End With
            With Model.MR.BaseModel.Vars(iVar)
                ReDim .Levels(NumLevels)
                .RefIndex = 1
                .Ref = 1
                For r = 1 To NumLevels
                    .Levels(r) = r
                Next r
            End With
        Next iVar
        ReDim Model.Raw(Model.MR.CountKind.Used)
        iSubj = 0
        iRow = 0
        Sum = 0
        SumSq = 0
        Count = 0
        ' Rows are generated column by column, then subject by subject, then time point by time
        ' point, and subjects are numbered consecutively across columns. Example: two columns with
        ' 3 and 2 subjects and 4 time points give 20 rows and subjects 1 to 5, with rows 1 to 4
        ' belonging to subject 1.
        For iCol = 1 To Model.Mdl.NumCols
            NSub = Model.Mdl.NArray(Model.NArray).N(iCol)
            For [iS] = 1 To NSub
                iSubj = iSubj + 1
                For iTime = 1 To Model.Mdl.NumRows
                    iRow = iRow + 1
                    With Model.Raw(iRow)
                        ReDim .Indices(Model.MR.NumVars)
                        ReDim .Values(Model.MR.NumVars)
                        .Indices(0) = iRow
                        .Row = iRow
                        ' The response comes from the selected combination Model.Combo. Its
                        ' running count, sum and sum of squares feed S2 further down.
                        .Values(0) = Model.Mdl.Combo(Model.Combo).Subject(iSubj).Y(iTime)
                        Count = Count + 1
                        Sum = Sum + .Values(0)
                        SumSq = SumSq + .Values(0) * .Values(0)
                        .Time3 = Model.Mdl.TimeValues(iTime)
                        For iVar = 1 To Model.MR.NumVars
                            ' Codes 1 and 2 come from the column's levels, codes 3 and 4 from the
                            ' time point's levels, and code 5 is the subject number. Other
                            ' variable numbers leave the entry at zero.
                            Select Case Model.MR.DataVars(iVar).Var.VarNo
                                Case 1
                                    .Indices(iVar) = Model.Mdl.ColLevel(iCol).Level(1)
                                    .Values(iVar) = .Indices(iVar)
                                Case 2
                                    .Indices(iVar) = Model.Mdl.ColLevel(iCol).Level(2)
                                    .Values(iVar) = .Indices(iVar)
                                Case 3
                                    .Indices(iVar) = Model.Mdl.RowLevel(iTime).Level(1)
                                    .Values(iVar) = .Indices(iVar)
                                Case 4
                                    .Indices(iVar) = Model.Mdl.RowLevel(iTime).Level(2)
                                    .Values(iVar) = .Indices(iVar)
                                Case 5
                                    .Indices(iVar) = iSubj
                                    .Values(iVar) = iSubj
                            End Select
                        Next iVar
                    End With
                Next iTime
            Next [iS]
        Next iCol
        ' S2 is the variance with divisor Count, computed as the sum of squares minus Count times
        ' the squared mean. Example: responses 1, 2 and 3 give mean 2, corrected sum 14 - 12 = 2
        ' and S2 = 2/3. A single observation, or a non-positive corrected sum such as constant
        ' responses produce, sets S2 to 1.
        If Count > 1 Then
            Sum = Sum / Count
            SumSq = SumSq - Count * Sum * Sum
            If SumSq > 0 Then
                Model.S2 = SumSq / Count
            Else
                Model.S2 = 1
            End If
        Else
            Model.S2 = 1
        End If
        ' The subject count is the category count of the variable at SubjectPos, so that position
        ' must point at the subject variable whose levels were set above.
        Model.NumSubjects = Model.MR.BaseModel.Categories(Model.SubjectPos).NumC
        ReDim Model.Subject(Model.NumSubjects)
        For iRow = 1 To Model.MR.CountKind.Used
            iSubj = Model.Raw(iRow).Indices(Model.SubjectPos)
            ' Rows are appended to their subject's Kus list in row order, growing it one element
            ' at a time from the zero count the ReDim leaves.
            With Model.Subject(iSubj)
                .N = .N + 1
                ReDim Preserve .Kus(.N)
                .Kus(.N) = iRow
            End With
        Next iRow
        For iSubj = 1 To Model.NumSubjects
            With Model.Subject(iSubj)
                ReDim .K(.N)
                ReDim .Times(.N)
                ReDim .TimeIndices(.N)
                For r = 1 To .N
                    .K(r) = .Kus(r)
                    ' Times are taken by position: a subject's r-th row gets the r-th time value.
                    ' This holds because each subject's rows were generated in time order, one per
                    ' time point.
                    .Times(r) = Model.TmU(r)
                    .TimeIndices(r) = r
                Next r
            End With
        Next iSubj
        For iVar = 1 To Model.MR.NumVars
            With Model.MR.BaseModel.Vars(iVar).MxM.Class_Item
                .NumCat = Model.MR.BaseModel.Categories(iVar).NumC
                ReDim .Cat(.NumCat)
                For y = 1 To .NumCat
                    .Cat(y) = CStr(Model.MR.BaseModel.Categories(iVar).C(y))
                Next y
                ' C_Type picks the base category: 0 the first, 1 the last, and 2 to 4 the negative
                ' codes -1 to -3. Other types leave BaseId unchanged.
                Select Case .C_Type
                    Case 0
                        .BaseId = 1
                    Case 1
                        .BaseId = .NumCat
                    Case 2
                        .BaseId = -1
                    Case 3
                        .BaseId = -2
                    Case 4
                        .BaseId = -3
                End Select
                ' The clamp matters only when NumCat is below the chosen id, for example for a
                ' variable with zero categories and C_Type 0.
                If .BaseId > .NumCat Then .BaseId = .NumCat
            End With
        Next iVar
    End Sub

    ''' <summary>
    ''' Merges two space-separated strings part by part: where Flags(r) equals Flag, Text2's r-th
    ''' part is replaced by Text1's, and the parts are rejoined with single spaces. Example: Text1
    ''' "a b c", Text2 "x y z", NumParts 3, Flags (1, 0, 1) and Flag 1 give "a y c". If either
    ''' string is empty the result is empty. If either string does not split into exactly NumParts
    ''' parts, Text2 is returned unchanged.
    ''' </summary>
    Public Function JoinMatchingParts(ByRef Text1 As String, ByRef Text2 As String, ByRef NumParts As Integer, ByRef Flags() As Integer, ByRef Flag As Integer) As String
        Dim Parts1() As String = Nothing
        Dim Parts2() As String = Nothing
        Dim Count1, Count2, r As Integer
        Dim Joined As String
        If Len(Text1) = 0 Or Len(Text2) = 0 Then
            JoinMatchingParts = ""
            Exit Function
        End If
        ' Parts are read from index 1 up to the count SplitByAnyChar returns, and Flags must cover
        ' the same range.
        Count1 = TextUtilities.SplitByAnyChar(Text1, " ", Parts1)
        Count2 = TextUtilities.SplitByAnyChar(Text2, " ", Parts2)
        If Count1 = NumParts And Count2 = NumParts Then
            For r = 1 To Count1
                If Flags(r) = Flag Then Parts2(r) = Parts1(r)
            Next r
            Joined = Parts2(1)
            For r = 2 To NumParts
                Joined = Joined & " " & Parts2(r)
            Next r
            JoinMatchingParts = Joined
        Else
            JoinMatchingParts = Text2
        End If
    End Function

    ''' <summary>
    ''' Turns the term list in Type_Model.OutModel into model terms and design columns. An
    ''' intercept, when present, becomes term 1, named MEAN, with column 1. Each word then becomes a
    ''' term whose variables are looked up by name, whose column count comes from
    ''' ModelAnalysis.AccumulateFactorialTerms, and whose columns each record one combination of
    ''' variable levels. Multi-variable terms then get a display name and a sub-term list, and each
    ''' column gets its class-variable levels. An unknown variable name sets FormError and returns
    ''' at once.
    ''' </summary>
    Public Sub ParseModelTerms(ByRef Irep As Integer, ByRef Type_Model As LinearModelTypes.MdlModelType, ByRef Model As MixedModelData.MxM_MDLType)
        Dim Variables() As String = Nothing
        Dim Var_Id_2() As String = Nothing
        Dim LCon(), TermLevels(), TermBaseId(), TermCType() As Integer
        Dim NumWords, TG, Idf, TermParse, term_id, TNeg, ADD, LD, I, j, jk, jprb, found, TERM_id_2, The_Term As Integer
        'Initialize Terms() arrays to value of Grand Mean
        Type_Model.NumXs = Type_Model.Intercept
        ' NumXs starts at the intercept count and grows by each term's column count. An empty
        ' OutModel yields only the intercept term, or no terms at all.
        If Len(Type_Model.OutModel) > 0 Then
            NumWords = TextUtilities.SplitByAnyChar(Type_Model.OutModel, " ", Variables)
        Else
            NumWords = 0
        End If
        Type_Model.NumTerms = NumWords + Type_Model.Intercept
        ReDim Type_Model.Terms(Type_Model.NumTerms)
        ' The TestInfo arrays get room for two variables (indices 0 to 2) on every term, including
        ' index 0.
        For term_id = 0 To Type_Model.NumTerms
            ReDim Type_Model.Terms(term_id).TestInfo.BaseId(2)
            ReDim Type_Model.Terms(term_id).TestInfo.CType_Renamed(2)
            ReDim Type_Model.Terms(term_id).TestInfo.NumLevels(2)
            ReDim Type_Model.Terms(term_id).TestInfo.VarId(2)
        Next term_id
        ReDim Type_Model.DegreesOfFreedom(Type_Model.NumXs)
        ' TG counts terms and Idf counts design columns. Both start past the intercept when there
        ' is one, so the first parsed term becomes term 2 and its first column becomes column 2.
        Select Case Type_Model.Intercept
            Case 0
                TG = 0
                Idf = 0
            Case Else
                TG = 1
                Idf = 1
                With Type_Model.Terms(TG)
                    .Name = "MEAN"
                    .Active = 1
                    .[Type] = 0
                    .Order = 1
                    .NumDF = 1
                    .NumVars = 0
                    .NumSubTerms = 0
                    ReDim .DegreesOfFreedom(1)
                    .DegreesOfFreedom(1) = Idf
                End With
                With Type_Model.DegreesOfFreedom(Idf)
                    .Active = 1
                    .Term = 1
                    .[Type] = 0
                    .NumVars = 0
                End With
        End Select
        For TermParse = 1 To NumWords
            LD = Len(Variables(TermParse))
            Select Case LD
                Case Is > 0
                    TG = TG + 1
                    With Type_Model.Terms(TG)
                        .Active = 1
                        .Name = Variables(TermParse)
                        '   This gets the number of Vars() in the Term named
                        .NumVars = TextUtilities.SplitByAnyChar(.Name, " ", Var_Id_2) '  This will strip out blanks
                        ReDim .VarId(.NumVars)
                        ReDim TermLevels(.NumVars)
                        ReDim TermBaseId(.NumVars)
                        ReDim LCon(.NumVars)
                        ReDim TermCType(.NumVars)
                        For I = 1 To .NumVars
                            'TNeg stores the Id of the Variable named Var_Id_2(I)
                            TNeg = 0
                            For j = 1 To Type_Model.NumXVars
                                ' The name is compared with the upper-cased variable name, so a
                                ' name from OutModel matches only if it is itself upper case.
                                If Var_Id_2(I) = UCase(Type_Model.Vars(j).VarName) Then
                                    TNeg = j
                                    Exit For
                                End If
                            Next j
                            ' The first unknown name stops parsing, and terms and columns already
                            ' built remain in place. The message names the offending variable.
                            If TNeg = 0 Then
                                Type_Model.FormError = "The variable """ & Var_Id_2(I) & """ is not a valid variable! "
                                Exit Sub
                            End If
                            .VarId(I) = TNeg
                            TermLevels(I) = Type_Model.Vars(TNeg).NumLevels
                            TermCType(I) = Type_Model.Vars(TNeg).C_Type
                            If TermLevels(I) < 1 Then TermLevels(I) = 1
                            ' A level count below 1 is raised to 1, and every variable gets
                            ' TermBaseId -99 before AccumulateFactorialTerms is called; .NumDF is
                            ' read after that call as the term's column count.
                            TermBaseId(I) = -99
                        Next I
                        ModelAnalysis.AccumulateFactorialTerms(.NumDF, .NumVars, LCon, TermLevels, TermBaseId, TermCType)
                        Type_Model.NumXs = Type_Model.NumXs + .NumDF
                        ' DegreesOfFreedom grows with ReDim Preserve, so the columns of earlier
                        ' terms, including the intercept, keep their contents.
                        ReDim Preserve Type_Model.DegreesOfFreedom(Type_Model.NumXs)
                        ReDim .DegreesOfFreedom(.NumDF)
                        ' Each column gets the next global column number Idf and copies the term's
                        ' variable ids, the current level combination LCon and each variable's
                        ' SubjectType. ModelAnalysis.AdvanceCounters then steps LCon to the next
                        ' combination for the following column.
                        For ADD = 1 To .NumDF
                            Idf = Idf + 1
                            '   Idf - > location for column of design, X, matrix
                            .DegreesOfFreedom(ADD) = Idf
                            With Type_Model.DegreesOfFreedom(Idf)
                                .NumVars = Type_Model.Terms(TG).NumVars
                                .Active = 1
                                .Term = TG
                                ReDim .VarId(Type_Model.Terms(TG).NumVars)
                                ReDim .Lvl(Type_Model.Terms(TG).NumVars)
                                ReDim .SubjectType(Type_Model.Terms(TG).NumVars)
                                For jk = 1 To Type_Model.Terms(TG).NumVars
                                    .VarId(jk) = Type_Model.Terms(TG).VarId(jk)
                                    .Lvl(jk) = LCon(jk)
                                    .SubjectType(jk) = Type_Model.Vars(Type_Model.Terms(TG).VarId(jk)).SubjectType
                                Next jk
                            End With
                            ModelAnalysis.AdvanceCounters(.NumVars, LCon, TermLevels, TermBaseId)
                        Next ADD
                    End With
                ' Empty words add no term.
                Case Is <= 0
                    'Activated for a value of grand mean
            End Select
        Next TermParse
        ' NameCase is the term's name in the variables' own case: the name itself for the
        ' intercept, the variable's name for a single variable, and the names joined with spaces
        ' for more.
        For TermParse = 1 To Type_Model.NumTerms
            Select Case Type_Model.Terms(TermParse).NumVars
                Case 0
                    Type_Model.Terms(TermParse).NameCase = Type_Model.Terms(TermParse).Name
                Case 1
                    Type_Model.Terms(TermParse).NameCase = Type_Model.Vars(Type_Model.Terms(TermParse).VarId(1)).VarName
                Case Else
                    For I = 1 To Type_Model.Terms(TermParse).NumVars
                        Type_Model.Terms(TermParse).NameCase = Type_Model.Terms(TermParse).NameCase & Type_Model.Vars(Type_Model.Terms(TermParse).VarId(I)).VarName
                        If I < Type_Model.Terms(TermParse).NumVars Then
                            Type_Model.Terms(TermParse).NameCase = Type_Model.Terms(TermParse).NameCase & " "
                        End If
                    Next I
                    'Find the sub terms of this term
                    ReDim Type_Model.Terms(TermParse).SubTerms(Type_Model.NumTerms)
                    Type_Model.Terms(TermParse).NumSubTerms = 0
                    ' A term j counts as a sub-term when every one of its variables appears in
                    ' this term; the jk > 0 test excludes the intercept, which has none. Example:
                    ' for term A B C, the terms A, B C and A C qualify, while A D does not.
                    For j = 1 To Type_Model.NumTerms
                        If TermParse <> j Then
                            jk = 0
                            For jprb = 1 To Type_Model.Terms(j).NumVars
                                TERM_id_2 = Type_Model.Terms(j).VarId(jprb)
                                found = 0
                                For I = 1 To Type_Model.Terms(TermParse).NumVars
                                    If Type_Model.Terms(TermParse).VarId(I) = TERM_id_2 Then
                                        found = 1
                                        jk = jk + 1
                                        Exit For
                                    End If
                                Next I
                                If found = 0 Then Exit For
                            Next jprb
                            If jk = Type_Model.Terms(j).NumVars And jk > 0 Then
                                Type_Model.Terms(TermParse).NumSubTerms = Type_Model.Terms(TermParse).NumSubTerms + 1
                                Type_Model.Terms(TermParse).SubTerms(Type_Model.Terms(TermParse).NumSubTerms) = j
                            End If
                        End If
                    Next j
                    ' SubTerms was sized to NumTerms and is trimmed to the count found; when none
                    ' are found it keeps its full size.
                    If Type_Model.Terms(TermParse).NumSubTerms > 0 Then ReDim Preserve Type_Model.Terms(TermParse).SubTerms(Type_Model.Terms(TermParse).NumSubTerms)
            End Select
        Next TermParse
        For The_Term = 1 To Type_Model.NumTerms
            ModelTermUtils.InitTermVariables(The_Term, Type_Model)
        Next The_Term
        For Idf = 1 To Type_Model.NumXs
            ' Each column receives a Clone of its term's VarInfo after the InitTermVariables pass,
            ' so the column data reflects the state that pass leaves.
            Type_Model.DegreesOfFreedom(Idf).ClassVarInfo = CType(Type_Model.Terms(Type_Model.DegreesOfFreedom(Idf).Term).VarInfo.Clone(), LinearModelTypes.MLVarCCType)
        Next Idf
        'Find class level of each variable for this column.
        For Idf = 1 To Type_Model.NumXs
            ' ClassLvl(k) is the column's level of the k-th class variable, found by matching ids.
            ' A class variable absent from the column's variable list keeps 0.
            ReDim Type_Model.DegreesOfFreedom(Idf).ClassVarInfo.ClassLvl(Type_Model.DegreesOfFreedom(Idf).ClassVarInfo.NumClassVars)
            For jprb = 1 To Type_Model.DegreesOfFreedom(Idf).ClassVarInfo.NumClassVars
                For I = 1 To Type_Model.DegreesOfFreedom(Idf).NumVars
                    If Type_Model.DegreesOfFreedom(Idf).VarId(I) = Type_Model.DegreesOfFreedom(Idf).ClassVarInfo.ClassVarId(jprb) Then
                        Type_Model.DegreesOfFreedom(Idf).ClassVarInfo.ClassLvl(jprb) = Type_Model.DegreesOfFreedom(Idf).Lvl(I)
                        Exit For
                    End If
                Next I
            Next jprb
        Next Idf
    End Sub

    ''' <summary>
    ''' Given two design columns of random component IRep, returns the index of the two-term G unit
    ''' whose term GUids are the columns' GUids in either order, or 0 if there is none. The columns
    ''' are compared only when their subject-type variables sit at the same level. The column with
    ''' fewer variables is taken as the first, and on a tie Col2 is.
    ''' </summary>
    Public Function FindMatchingGroup(ByRef IRep As Integer, ByRef Col1 As Integer, ByRef Col2 As Integer, ByRef Model As MixedModelData.MxM_Type) As Integer
        Dim LCon1 As LinearModelTypes.MLDFType
        Dim LCon2 As LinearModelTypes.MLDFType
        Dim NumVars1, NumVars2, Level1, Level2, Guid1, Guid2, GuidA, GuidB, Matched, Found, ByasVar1 As Integer
        If Model.MdlR(IRep).DegreesOfFreedom(Col1).NumVars < Model.MdlR(IRep).DegreesOfFreedom(Col2).NumVars Then
            LCon1 = CType(Model.MdlR(IRep).DegreesOfFreedom(Col1).Clone(), LinearModelTypes.MLDFType)
            LCon2 = CType(Model.MdlR(IRep).DegreesOfFreedom(Col2).Clone(), LinearModelTypes.MLDFType)
        Else
            LCon1 = CType(Model.MdlR(IRep).DegreesOfFreedom(Col2).Clone(), LinearModelTypes.MLDFType)
            LCon2 = CType(Model.MdlR(IRep).DegreesOfFreedom(Col1).Clone(), LinearModelTypes.MLDFType)
        End If
        NumVars1 = LCon1.NumVars
        NumVars2 = LCon2.NumVars
        ' Level1 starts at -1 and Level2 at 0, so if neither column has a subject-type variable
        ' the levels differ and the result is 0. With several subject-type variables, the last
        ' one's level is used.
        Level1 = -1
        Level2 = 0
        For ByasVar1 = 1 To NumVars1
            If LCon1.SubjectType(ByasVar1) = 1 Then Level1 = LCon1.Lvl(ByasVar1)
        Next ByasVar1
        For ByasVar1 = 1 To NumVars2
            If LCon2.SubjectType(ByasVar1) = 1 Then Level2 = LCon2.Lvl(ByasVar1)
        Next ByasVar1
        If Level1 = Level2 Then
            Guid1 = LCon1.GUid
            Guid2 = LCon2.GUid
            Found = 0
            ' The first matching G unit is returned, and the order within the pair does not
            ' matter.
            For ByasVar1 = 1 To Model.GR(IRep).NumGU
                If Model.GR(IRep).Guids(ByasVar1).NumTrms = 2 Then
                    GuidA = Model.GR(IRep).Guids(ByasVar1).Terms2(1).GUid
                    GuidB = Model.GR(IRep).Guids(ByasVar1).Terms2(2).GUid
                    Matched = 0
                    If GuidA = Guid1 And GuidB = Guid2 Then Matched = 1
                    If GuidA = Guid2 And GuidB = Guid1 Then Matched = 1
                    If Matched = 1 Then
                        Found = ByasVar1
                        Exit For
                    End If
                End If
            Next ByasVar1
            FindMatchingGroup = Found
        Else
            FindMatchingGroup = 0
        End If
    End Function

    ''' <summary>
    ''' Builds per-subject design data in Model.S. For each observation it stores the fixed-effect
    ''' row Xi, the response Yi, the random-effect row Zr, and group ids for the random and repeated
    ''' components. It also sets NX, nz, MaxNi (largest observation count) and NT (total
    ''' observations). Rows come from TermTestBuilder.ComputeDesignRow, called in Mode 0 for the
    ''' fixed part and Mode 1 for the random part.
    ''' </summary>
    Public Sub BuildSubjectData(ByRef Model As MixedModelData.MxM_Type)
        Dim XRow() As Double = Nothing
        Dim ZRow() As Double = Nothing
        Dim ZrTemp As MixedModelData.MxM_ZrType
        Dim iSubj, iRand, iObs, g, y, Ni, NX, NZ, YCol, iRow, Mode As Integer
        Dim SData(0) As MixedModelData.MxM_SDataType
        ReDim Model.S(Model.NumSubjects)
        ' A single scratch record SData(0) is refilled for each subject.
        SData(0).NX = Model.MdlF.NumXs
        SData(0).NonZeroCount = 0
        For iRand = 1 To Model.NumRandom
            SData(0).NonZeroCount = SData(0).NonZeroCount + Model.MdlR(iRand).NumXs
        Next iRand
        ' NZ is the total number of random-effect columns across components, the same sum that
        ' InitializeModels used for the GR offsets.
        NZ = SData(0).NonZeroCount
        Model.nz = NZ
        ' The response is read from position NX + 1 of the fixed-effect row that ComputeDesignRow
        ' returns.
        YCol = SData(0).NX + 1
        NX = SData(0).NX
        Model.NX = NX
        Model.nz = NZ
        Model.MaxNi = 0
        Model.NT = 0
        For iSubj = 1 To Model.NumSubjects
            Ni = Model.Subject(iSubj).N
            If Ni > Model.MaxNi Then Model.MaxNi = Ni
            SData(0).ObsCount = Ni
            Model.NT = Model.NT + Ni
            SData(0).Subject = iSubj
            ReDim SData(0).Xi(Ni, NX)
            ReDim SData(0).Zi(Ni)
            ReDim SData(0).Zr(Ni)
            ReDim SData(0).Yi(Ni)
            ReDim SData(0).Ri(Ni)
            ReDim SData(0).Row(Ni)
            For iObs = 1 To Ni
                ReDim SData(0).Ri(iObs).GroupIds(Model.NumRepeated)
                ReDim SData(0).Zi(iObs).GroupIds(Model.NumRandom)
                ReDim SData(0).Zi(iObs).RowIndices(NZ)
                ReDim SData(0).Zi(iObs).ZValues(NZ)
                iRow = Model.Subject(iSubj).K(iObs)
                SData(0).Row(iObs) = iRow
                Mode = 0
                ' XRow is passed by reference and filled by ComputeDesignRow. In Mode 0 a
                ' throwaway ZrTemp receives the random part.
                TermTestBuilder.ComputeDesignRow(Mode, iRow, Model, XRow, ZrTemp)
                For g = 1 To NX
                    SData(0).Xi(iObs, g) = XRow(g)
                Next g
                SData(0).Yi(iObs) = XRow(YCol)
                Mode = 1
                ' Mode 1 writes the random-effect row straight into this observation's Zr entry.
                TermTestBuilder.ComputeDesignRow(Mode, iRow, Model, ZRow, SData(0).Zr(iObs))
                For y = 1 To Model.NumRandom
                    If Model.Random(y).GroupVar.VarId > 0 Then
                        SData(0).Zi(iObs).GroupIds(y) = Model.Raw(iRow).Indices(Model.Random(y).GroupVar.IRawPos)
                    End If
                    ' A group id of 0, from a component without a grouping variable or from a zero
                    ' raw code, becomes 1, so that every observation belongs to a group.
                    If SData(0).Zi(iObs).GroupIds(y) = 0 Then SData(0).Zi(iObs).GroupIds(y) = 1
                Next y
                For y = 1 To Model.NumRepeated
                    If Model.Repeated(y).GroupVar.VarId > 0 Then
                        SData(0).Ri(iObs).GroupIds(y) = Model.Raw(iRow).Indices(Model.Repeated(y).GroupVar.IRawPos)
                    End If
                    If SData(0).Ri(iObs).GroupIds(y) = 0 Then SData(0).Ri(iObs).GroupIds(y) = 1
                Next y
            Next iObs
            ' The scratch record is stored as a Clone because its arrays are reallocated for the
            ' next subject.
            Model.S(iSubj) = CType(SData(0).Clone(), MixedModelData.MxM_SDataType)
        Next iSubj
    End Sub

    ''' <summary>
    ''' Resets both parameter pools to fresh records with a four-entry Subject array (indices 0 to
    ''' 3). It then runs the fitting routine chosen by SolutionType and stores the elapsed time in
    ''' Model.DE.Time.
    ''' </summary>
    Public Sub RunSolver(ByRef Model As MixedModelData.MxM_Type, ByRef Panel As PASS_2010.PanelFrm)
        Dim PoolInit(0) As MixedModelData.MxM_PoolType
        ReDim PoolInit(0).Subject(3)
        Model.Pool(0) = CType(PoolInit(0).Clone(), MixedModelData.MxM_PoolType)
        Model.Pool(1) = CType(PoolInit(0).Clone(), MixedModelData.MxM_PoolType)
        ' DateAndTime.Timer gives seconds since midnight, so the difference of the two readings is
        ' the run time in seconds.
        Dim StartTime As Object = DateAndTime.Timer
        ' SolutionType 0 or 4 selects RunDifferentialEvolution; any other value selects
        ' RunStartingValueSearch.
        Select Case Model.SolutionType
            Case 0, 4
                MixedModelRoutines.RunDifferentialEvolution(Model, Panel)
            Case Else
                MixedModelRoutines.RunStartingValueSearch(Model, Panel)
        End Select
        Dim EndTime As Object = DateAndTime.Timer
        Model.DE.Time = CDbl(EndTime - StartTime)
    End Sub

    ''' <summary>
    ''' Stores one parameter reference in slot Parm1 of a covariance cell (list id Parm3,
    ''' coefficient Parm4, power Parm5, value Parm6) and sets the cell's Formula to Parm2. The slot
    ''' must already exist; BuildRandomCovariance allocates slots 0 to 3. Because every call
    ''' overwrites Formula, all the calls for one cell pass the same code.
    ''' </summary>
    Public Sub SetParameterDetail(ByRef Parm1 As Integer, ByRef Parm2 As Integer, ByRef Parm3 As Integer, ByRef Parm4 As Double, ByRef Parm5 As Double, ByRef Parm6 As Double, ByRef Parm7 As MixedModelData.MxM_ViiDetailType)
        Parm7.Formula = Parm2
        With Parm7
            With .Parm(Parm1)
                .PListId = Parm3
                .Coef = Parm4
                .Power = Parm5
                .Value = Parm6
            End With
        End With
    End Sub

    ''' <summary>
    ''' Fills a cell's derivative matrix from its Formula and slot values. Row and column 0 hold
    ''' first derivatives with respect to slot parameters 1 to 3, and the 1..3 block holds second
    ''' derivatives, mirrored so DMatrix stays symmetric. Entries that are not written keep their
    ''' earlier values, which are zero after BuildRandomCovariance's ReDim.
    ''' </summary>
    Public Sub ComputeDerivatives(ByRef CovMat_p_rm As MixedModelData.MxM_ViiDetailType)
        Dim Const1, Parm1, Parm2, Parm3, Const3 As Double
        Dim expC As Double
        Dim SqrtDiag1, SqrtDiag2 As Double
        Select Case CovMat_p_rm.Formula
            ' Formula 0: the cell equals its slot 1 parameter, so the first derivative with
            ' respect to that parameter is 1 and the second derivatives are 0.
            Case 0
                CovMat_p_rm.DMatrix(0, 1) = 1
                CovMat_p_rm.DMatrix(1, 0) = 1
            ' Formula 1: cell = v * r^p, where v is the slot 1 value, r the slot 3 value and p the
            ' slot 3 power. The first derivatives are r^p for v and p v r^(p-1) for r. The second
            ' derivatives are 0 for v, p(p-1) v r^(p-2) for r, and p r^(p-1) for the cross term.
            ' Example: v = 4, r = 0.5, p = 2 give 0.25, 4, 8 and 1.
            Case 1
                Parm1 = CovMat_p_rm.Parm(3).Value
                Parm2 = CovMat_p_rm.Parm(3).Power
                Parm3 = CovMat_p_rm.Parm(1).Value
                ' If r or v is zero nothing is written, which also keeps the division by r in
                ' Const1 away from zero.
                If (Parm1 <> 0) And (Parm3 <> 0) Then
                    expC = RaiseToPower(Parm1, Parm2)
                    Const1 = expC / Parm1
                    ' With p = 1 the formulas reduce to r for v and v for r, with cross term 1 and
                    ' no curvature.
                    Select Case Parm2
                        Case 1
                            CovMat_p_rm.DMatrix(1, 0) = Parm1
                            CovMat_p_rm.DMatrix(3, 0) = Parm3
                        Case Else
                            CovMat_p_rm.DMatrix(1, 0) = expC
                            CovMat_p_rm.DMatrix(3, 0) = Parm2 * Parm3 * Const1
                    End Select
                    CovMat_p_rm.DMatrix(0, 1) = CovMat_p_rm.DMatrix(1, 0)
                    CovMat_p_rm.DMatrix(0, 3) = CovMat_p_rm.DMatrix(3, 0)
                    Select Case Parm2
                        Case 1
                            CovMat_p_rm.DMatrix(1, 1) = 0
                            CovMat_p_rm.DMatrix(3, 3) = 0
                            CovMat_p_rm.DMatrix(1, 3) = 1
                        Case Else
                            CovMat_p_rm.DMatrix(1, 1) = 0
                            CovMat_p_rm.DMatrix(3, 3) = Parm2 * (Parm2 - 1) * Parm3 * Const1 / Parm1
                            CovMat_p_rm.DMatrix(1, 3) = Parm2 * Const1
                    End Select
                    CovMat_p_rm.DMatrix(3, 1) = CovMat_p_rm.DMatrix(1, 3)
                End If
            ' Formula 2: cell = sqrt|a| * sqrt|b| * r^p, where a and b are the slot 1 and slot 2
            ' values. The first derivatives are sqrt|b| / (2 sqrt|a|) * r^p for a, its mirror for
            ' b, and p sqrt|a| sqrt|b| r^(p-1) for r. Example: a = 4, b = 9, r = 0.5, p = 1 give
            ' 0.375 for a, about 0.167 for b and 6 for r.
            Case 2
                Parm1 = CovMat_p_rm.Parm(3).Value
                Parm2 = CovMat_p_rm.Parm(3).Power
                Parm3 = CovMat_p_rm.Parm(1).Value
                Const3 = CovMat_p_rm.Parm(2).Value
                ' A zero in a, b or r skips the cell, which keeps the divisions by the square
                ' roots and by r away from zero.
                If (Parm3 <> 0) And (Const3 <> 0) And (Parm1 <> 0) Then
                    expC = RaiseToPower(Parm1, Parm2)
                    Const1 = expC / Parm1
                    SqrtDiag1 = Math.Sqrt(Math.Abs(Parm3))
                    SqrtDiag2 = Math.Sqrt(Math.Abs(Const3))
                    If SqrtDiag1 > 0 Then
                        CovMat_p_rm.DMatrix(1, 0) = SqrtDiag2 / SqrtDiag1 * expC / 2
                    End If
                    If SqrtDiag2 > 0 Then
                        CovMat_p_rm.DMatrix(2, 0) = SqrtDiag1 / SqrtDiag2 * expC / 2
                    End If
                    CovMat_p_rm.DMatrix(3, 0) = Parm2 * SqrtDiag1 * SqrtDiag2 * expC / Parm1
                    CovMat_p_rm.DMatrix(0, 1) = CovMat_p_rm.DMatrix(1, 0)
                    CovMat_p_rm.DMatrix(0, 2) = CovMat_p_rm.DMatrix(2, 0)
                    CovMat_p_rm.DMatrix(0, 3) = CovMat_p_rm.DMatrix(3, 0)
                    ' The second derivative in a is -(1/4) |a|^(-3/2) sqrt|b| r^p, and the (1,2)
                    ' entry is the cross term r^p / (4 sqrt|a| sqrt|b|).
                    CovMat_p_rm.DMatrix(1, 1) = -0.25 / SqrtDiag1 ^ 3 * SqrtDiag2 * expC
                    CovMat_p_rm.DMatrix(2, 2) = -0.25 / SqrtDiag2 ^ 3 * SqrtDiag1 * expC
                    CovMat_p_rm.DMatrix(3, 3) = Parm2 * (Parm2 - 1) * SqrtDiag1 * SqrtDiag2 * Const1 / Parm1
                    CovMat_p_rm.DMatrix(1, 2) = 0.25 / SqrtDiag1 / SqrtDiag2 * expC
                    CovMat_p_rm.DMatrix(1, 3) = Parm2 / 2 / SqrtDiag1 * SqrtDiag2 * Const1
                    CovMat_p_rm.DMatrix(2, 3) = Parm2 / 2 * SqrtDiag1 / SqrtDiag2 * Const1
                    CovMat_p_rm.DMatrix(2, 1) = CovMat_p_rm.DMatrix(1, 2)
                    CovMat_p_rm.DMatrix(3, 1) = CovMat_p_rm.DMatrix(1, 3)
                    CovMat_p_rm.DMatrix(3, 2) = CovMat_p_rm.DMatrix(2, 3)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enumerates every combination of levels of NumFactors factors as the columns of Table, with
    ''' the last factor changing fastest. NumCells becomes the product of the level counts. Example:
    ''' levels 2 and 3 give six cells, with factor 1 reading 1,1,1,2,2,2 and factor 2 reading
    ''' 1,2,3,1,2,3.
    ''' </summary>
    Public Sub BuildIndexTable(ByRef NumFactors As Integer, ByRef Levels() As Integer, ByRef NumCells As Integer, ByRef Table(,) As Integer)
        Dim j, o, Count, Level, Span As Integer
        ' A factor with zero levels makes NumCells 0 and leaves the table with no cells.
        NumCells = 1
        For j = 1 To NumFactors
            NumCells = NumCells * Levels(j)
        Next j
        ' Levels(0) is overwritten with the cell count, so callers must not keep other data in
        ' that entry.
        Levels(0) = NumCells
        ReDim Table(NumFactors, NumCells)
        For j = 1 To NumFactors
            ' Span is the product of the level counts of the later factors, that is, how many
            ' consecutive cells share one level of factor j.
            Span = 1
            For o = j + 1 To NumFactors
                Span = Span * Levels(o)
            Next o
            Count = 0
            Level = 1
            For o = 1 To NumCells
                Count = Count + 1
                ' After Span cells the level advances; it wraps back to 1 past Levels(j), so the
                ' pattern repeats once for each combination of the earlier factors.
                If Count > Span Then
                    Count = 1
                    Level = Level + 1
                End If
                If Level > Levels(j) Then Level = 1
                Table(j, o) = Level
            Next o
        Next j
    End Sub

    ''' <summary>
    ''' Linear search over List(1..Count) that returns the 1-based position of the first entry equal
    ''' to Value, or 0 when nothing matches or Count is below 1.
    ''' </summary>
    Public Function FindPosition(ByRef Count As Integer, ByRef Value As Integer, ByRef List() As Integer) As Integer
        Dim j, Pos As Integer
        Pos = 0
        For j = 1 To Count
            If Value = List(j) Then
                Pos = j
                Exit For
            End If
        Next j
        FindPosition = Pos
    End Function

    ''' <summary>
    ''' Computes Base raised to Exponent with guarded cases. A zero base gives 0, even with a zero
    ''' exponent, and a zero exponent gives 1. A non-integral exponent uses the ^ operator for a
    ''' positive base and gives 0 otherwise. An integral exponent is handled by repeated
    ''' multiplication, so negative bases work. Example: (-0.5, 3) gives -0.125, while (-0.5, 2.5)
    ''' gives 0.
    ''' </summary>
    Public Function RaiseToPower(ByRef Base As Double, ByRef Exponent As Double) As Double
        Dim n, g As Integer
        Dim Result As Double
        Result = 0
        If Base = 0 Then
            Result = 0
        ElseIf Exponent = 0 Then
            Result = 1
        ElseIf CheckIntegral(Exponent) = 0 Then
            If Base > 0 Then
                Result = Base ^ Exponent
            Else
                Result = 0
            End If
        Else
            ' An exponent near an integer but not exactly equal to it misses the Case matches and
            ' reaches Case Else, where CInt rounds it before the loop.
            Select Case Exponent
                Case 0
                    Result = 1
                Case 1
                    Result = Base
                Case 2
                    Result = Base * Base
                Case 3
                    Result = Base * Base * Base
                Case 4
                    Result = Base * Base * Base * Base
                ' An exponent above 4 multiplies Base CInt(Exponent) times. Example: Base 2 with
                ' Exponent 5 gives 32.
                Case Else
                    Result = 1
                    n = CInt(Exponent)
                    For g = 1 To n
                        Result = Result * Base
                    Next g
            End Select
        End If
        RaiseToPower = Result
    End Function

End Module
End Namespace
