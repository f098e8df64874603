' Builds the pieces a mixed-model simulation needs. It creates the hypothesis contrasts and
' per-term tests for fixed effects, sets up the random-effect (G) and repeated (R) covariance
' structures, and maps optimizer parameters between unbounded and natural scales. It also adds
' each subject's contributions to the information-matrix sums. All state is shared through the Std
' structure passed ByRef. BuildGStructure must run before InitializePool, UnpackRandomParameters
' and LoadGMatrices, because they read the Guids, GDimension, NumGU, OffDiag and NonZero2 data it
' fills. UnpackRandomParameters reads a packed Beta vector into a pool's ParmG and ParmR values
' and checks G, then calls FactorPoolMatrices to build and check R.
Imports PASS_2010

Namespace Charting
Module TermTestBuilder
	''' <summary>
	''' Runs for each model term that has only classification variables. It sizes the term's Test
	''' array by test count and covariate combination. For each combination it builds the whole-term
	''' contrast and computes its F statistic against Pool(0), then writes a title line to the panel
	''' notes. It then adds per-variable tests: one set for one-variable terms, and two passes with
	''' the variable order swapped for two-variable terms. Terms with three or more variables get
	''' only the whole-term test.
	''' </summary>
	Sub BuildTermTests(ByRef Std As MxM_Type, ByRef p As PanelFrm)
		Dim TestNo, LineNo As Integer
		Dim NumXBetas, x, i As Integer
		Dim Title As String
		Dim K, i2 As Integer

		' A ShowComp of 0 turns off all term tests, and no term's Test array is touched.
		If (Std.ShowComp = 0) Then Exit Sub

		NumXBetas = Std.MdlF.Covariates.NumCombos

		For i = 1 To Std.MdlF.NumTerms
			' Terms with any continuous variable, and empty terms with NumVars 0, are skipped, so
			' their Test arrays keep their earlier contents.
			If (Std.MdlF.Terms(i).NumVars > 0) And (Std.MdlF.Terms(i).VarInfo.NumContinuousVars = 0) Then 'only classification variables

				AppHelpers.ShowErrorInReport()
				TestSetupRoutines.SetTestInfo(i, Std)
				' The count from SetTestInfo only sizes the first dimension; NumTests is
				' overwritten further down with the LineNo actually reached.
				TestNo = Std.MdlF.Terms(i).TestInfo.NumTests

				ReDim Std.MdlF.Terms(i).Test(TestNo, NumXBetas)

				' With no covariate combinations, column 0 is the only column used. Otherwise
				' columns 1..NumXBetas are filled and column 0 stays empty; for example, NumXBetas
				' = 3 runs i2 over 1, 2 and 3.
				If NumXBetas = 0 Then
					K = 0
				Else : K = 1
				End If

				For i2 = K To NumXBetas

					' LineNo restarts at 0 for every covariate combination. The next lines address
					' Test(LineNo, i2), so the whole-term test goes in whatever row LineNo holds
					' after BuildTestContrasts.
					LineNo = 0
					x = Std.MdlF.Terms(i).NumVars
					TestSetupRoutines.BuildTestContrasts(x, LineNo, i2, i, Std.MdlF)

					' The whole-term test carries the study Alpha and the term's display name
					' before its F statistic is computed from Pool(0), Hat and Azero.
					Std.MdlF.Terms(i).Test(LineNo, i2).LeastSquares.Alpha = Std.Alpha
					Std.MdlF.Terms(i).Test(LineNo, i2).NumBonferroni = 1
					Std.MdlF.Terms(i).Test(LineNo, i2).Name = Std.MdlF.Terms(i).NameCase
					MixedModelRoutines.ComputeLinearTestF(0, Std.MdlF.Terms(i).Test(LineNo, i2), Std.Pool(0), Std.Hat, Std.Azero, Std.NumPlist)

					' This is the count after the whole-term test only. Cases 1 and 2 below
					' overwrite it, so terms with other variable counts keep this value.
					Std.MdlF.Terms(i).TestInfo.NumTests = LineNo

					Title = "Sim# " & Std.SimNo & " Term " & Std.MdlF.Terms(i).NameCase & " LineNo " & LineNo

					RichTextFormatter.SetFormattedText(p.RichTextBox_Notes, Title)

					' Variable1 and Variable2 tell the Add routines which of the term's variables
					' to treat as first and second.
					Select Case Std.MdlF.Terms(i).TestInfo.NumVars
						Case 1

							Std.MdlF.Terms(i).TestInfo.Variable1 = 1
							TestSetupRoutines.AddSingleVarTests(LineNo, i2, i, Std, p)
							Std.MdlF.Terms(i).TestInfo.NumTests = LineNo

						Case 2

							' The two-variable tests start again from row 0. The first pass treats
							' variable 2 as Variable1. The row at LineNo after that pass gets
							' SkipLine = 1, and then the second pass reverses the order.
							LineNo = 0
							Std.MdlF.Terms(i).TestInfo.Variable1 = 2
							Std.MdlF.Terms(i).TestInfo.Variable2 = 1
							TestSetupRoutines.AddTwoVarTests(LineNo, i2, i, Std, p)
							Std.MdlF.Terms(i).Test(LineNo, i2).SkipLine = 1

							Std.MdlF.Terms(i).TestInfo.Variable1 = 1
							Std.MdlF.Terms(i).TestInfo.Variable2 = 2
							TestSetupRoutines.AddTwoVarTests(LineNo, i2, i, Std, p)

							Std.MdlF.Terms(i).TestInfo.NumTests = LineNo

					End Select
				Next i2

			End If
		Next i
	End Sub

	''' <summary>
	''' Reads the packed vector Beta with one shared cursor, Ioff. For each random statement and
	''' group level it reads the single G terms' variances, then, when OffDiag is 1, the paired
	''' terms' correlations. For each repeated statement and group it then reads NDiag variances
	''' followed by NCorr correlations. The caller must pack Beta in exactly this order, starting at
	''' Beta(1). If any G level fails the positive-definite check, the routine returns before any R
	''' value is read.
	''' </summary>
	Sub UnpackRandomParameters(ByRef Ipool As Integer, _
		ByRef Std As MxM_Type, _
		ByRef Beta() As Double)
		'---------------------------------------------------------------------'
		'	Expand random effect and repeated parameters                      '
		'---------------------------------------------------------------------'
		Dim i As Integer
		Dim k As Integer
		Dim Kcov As Integer
		Dim Ioff As Integer
		Dim NoMatrix(,) As Double
		Dim i1 As Object

		' Both pool flags start at 1 and are only cleared below, so a single failing group level
		' marks the whole pool.
		Std.Pool(Ipool).GOkay = 1
		Std.Pool(Ipool).ROKay = 1

		Ioff = 0

		For i = 1 To Std.NumRandom
			Dim Ig, KG As Integer
			Dim Thetag As Double
			Dim Rho As Double

			For Kcov = 1 To Std.GR(i).NumGrpLevels
				Dim Gmat(,) As Double
				Dim Tol As Double
				Dim Singular As Integer
				Dim GU2 As Integer

				' Gmat is sized by NumGUDiag. The GUid values of single terms used as indices
				' below must therefore lie within 1..NumGUDiag.
				ReDim Gmat(Std.GR(i).NumGUDiag, Std.GR(i).NumGUDiag)

				' Fill the diagonal parameters
				For k = 1 To Std.GR(i).NumGU
					If Std.GR(i).Guids(k).NumTrms = 1 Then
						Ioff = Ioff + 1
						' Kind 2 with Direction 1 is a log. ParmG therefore holds log-variances,
						' while Gmat gets the exp back. For example, Beta = 4 gives ParmG ≈ 1.386
						' and Gmat = 4. A Beta of zero or less gives -600, whose exp is about
						' 2.6e-261.
						Thetag = TransformParameter(2, 1, Beta(Ioff))

						' For a single G term, Terms2(1).GUid is the term's own id, so the
						' variance lands at its own diagonal position and ParmG slot.
						GU2 = Std.GR(i).Guids(k).Terms2(1).GUid

						Std.Pool(Ipool).GR(i).Groups(Kcov).ParmG(GU2) = Thetag

						' Initialize G(,)
						Gmat(GU2, GU2) = TransformParameter(2, 0, Thetag)

					End If

				Next k

				' Get Rho's
				If Std.GR(i).OffDiag = 1 Then

					For k = 1 To Std.GR(i).NumGU
						' Only paired G items, which have NumTrms 2, carry correlations. Ig and KG
						' are the ids of the two single terms the pair joins.
						If Std.GR(i).Guids(k).NumTrms = 2 Then

							Ig = Std.GR(i).Guids(k).Terms2(1).GUid
							KG = Std.GR(i).Guids(k).Terms2(2).GUid

							' When CorrPositive is nonzero, Kind 4 replaces a negative Beta with
							' 0.00001. Otherwise Kind 3 passes Beta through unchanged. Rho goes
							' into ParmG at the pair's Guids position k, not at a GUid.
							If Std.CorrPositive <> 0 Then
								Ioff = Ioff + 1
								Rho = TransformParameter(4, 1, Beta(Ioff))
								Std.Pool(Ipool).GR(i).Groups(Kcov).ParmG(k) = Rho
							Else
								Ioff = Ioff + 1
								Rho = TransformParameter(3, 1, Beta(Ioff))
								Std.Pool(Ipool).GR(i).Groups(Kcov).ParmG(k) = Rho
							End If

							' Initialize G
							Gmat(Ig, KG) = Rho
							' The raw Rho is placed symmetrically off the diagonal, next to
							' variances on the diagonal. The check below is made on that mixed
							' matrix.
							Gmat(KG, Ig) = Gmat(Ig, KG)
						End If
					Next k
				End If

				' We need to check directly to see that G is positive definite.
				Std.Pool(Ipool).GR(i).Groups(Kcov).GOkay = 1

				If Std.GR(i).OffDiag = 1 Then
					' Only matrices with off-diagonal entries are checked. A purely diagonal Gmat
					' holds exp-transformed variances. A negative Tol from InvertWithRankCheck is
					' taken as failure of both the level and the pool.
					Call MatrixOps.InvertWithRankCheck(0, Gmat, NoMatrix, Std.GR(i).NumGUDiag, Tol, Singular, Std.Azero)
					If Tol < 0 Then
						Std.Pool(Ipool).GR(i).Groups(Kcov).GOkay = 0
						Std.Pool(Ipool).GOkay = 0
					End If
				End If

				If Std.Pool(Ipool).GR(i).Groups(Kcov).GOkay = 0 Then Std.Pool(Ipool).GOkay = 0
			Next Kcov
		Next i
		' On G failure the R parameters are not read and FactorPoolMatrices is not called, so
		' ROKay keeps the 1 set at the top.
		If Std.Pool(Ipool).GOkay = 0 Then Exit Sub

		'---------------------------------------------------------------------'
		'		  FILL Rdiag for Repeated from Rp                       '
		'---------------------------------------------------------------------'
		For i = 1 To Std.NumRepeated
			For i1 = 1 To Std.Pool(Ipool).ParmR(i).NumGroups

				' Every repeated group is sized to the full number of unique time points, NTmU.
				Std.Pool(Ipool).ParmR(i).Groups(i1).RDimension = Std.NTmU

				For k = 1 To Std.Pool(Ipool).ParmR(i).Groups(i1).NDiag
					Ioff = Ioff + 1
					' The variances use the log transform as for G. For example, Beta = 2 is
					' stored as about 0.693.
					Std.Pool(Ipool).ParmR(i).Groups(i1).Diag(k) = TransformParameter(2, 1, Beta(Ioff))
				Next k

				' With CorrPositive set, Kind 1 stores a logit; for example, 0.5 becomes 0.
				' Otherwise Kind 0 stores log((1+ρ)/(1-ρ)); for example, 0.5 becomes ln 3 ≈ 1.099.
				If Std.CorrPositive <> 0 Then
					For k = 1 To Std.Pool(Ipool).ParmR(i).Groups(i1).NCorr
						Ioff = Ioff + 1
						Std.Pool(Ipool).ParmR(i).Groups(i1).Corr(k) = TransformParameter(1, 1, Beta(Ioff))
					Next k
				Else
					For k = 1 To Std.Pool(Ipool).ParmR(i).Groups(i1).NCorr
						Ioff = Ioff + 1
						Std.Pool(Ipool).ParmR(i).Groups(i1).Corr(k) = TransformParameter(0, 1, Beta(Ioff))
					Next k

				End If

				' Each group's matrix is built from the Diag and Corr values just stored, over the
				' time points in TmU.
				ModelKernels.BuildRepeatedMatrix(Std.CorrPositive, Std.Pool(Ipool).ParmR(i).Groups(i1), Std.NTmU, Std.TmU)

			Next i1
		Next i
		' FactorPoolMatrices combines the groups into one R matrix per permutation and sets ROKay.
		FactorPoolMatrices(Std.Pool(Ipool))
	End Sub

	''' <summary>
	''' Adds subject j's contributions to pool i's sums. In a first pass over the parameter list it
	''' forms each parameter's block VVr, its products with V1 and the design, and adds them to H2r,
	''' H3r, G1 and G2. In a second pass over ordered parameter pairs it forms second-derivative
	''' blocks and their products and adds them to Hrs2, H1rs, TrVVrVVs and Hrs3. All these fields
	''' are only added to here, so they sum over every subject passed in.
	''' </summary>
	Sub ComputeInformationMatrix(ByRef i As Integer, _
		ByRef Ipar As Integer, _
		ByRef j As Integer, _
		ByRef Std As MxM_Type, _
		ByRef SData As MxM_SDataType, _
		ByRef V As MatrixType(,))

		Dim VVr(,) As Double
		Dim VVrVVs(,) As Double
		Dim X2CVVrV(,) As Double
		Dim EIVVrV(,) As Double
		Dim X2CVVrVVsV(,) As Double
		Dim X2CVVrsV(,) As Double
		Dim TiJ(,) As Double
		Dim TiSJ(,) As Double
		Dim TempIntMat(,) As Double
		Dim P As MxM_SData2Type
		Dim NumSubRows As Integer
		Dim x, y As Integer

		Dim TiJlen, TmiY As Integer
		Dim Ni, Perm, Perm1 As Integer
		Dim PListR As Integer
		Dim Pr As Double
		Dim K, kk As Integer
		Dim j1, j2 As Integer
		Dim r1, s1 As Integer
		Dim TiDiff As Integer

		NumSubRows = Std.Subject(j).N

		' Per-subject scratch products are written into P's Pvec and Pmat. The running sums live
		' in Std.Pool(i).SubjectData2.
		P = CType(Std.Pool(i).SubjectData2.Clone(), MxM_SData2Type)

		Dim LenBeta As Integer = Std.MdlF.NumXs

		' The residual vector SData.EI and XCi are read throughout both passes, so this call and
		' the product below must run first.
		ModelSetup.ComputeResiduals(Std.Pool(i), SData)

		MatrixOps.MultiplyTransposed(0, NumSubRows, LenBeta, LenBeta, SData.Xi, Std.Pool(i).SubjectData2.CMatrix, SData.XCi)


		For PListR = 1 To Std.NumPlist

			ReDim VVr(NumSubRows, NumSubRows)

			Select Case Std.PList(PListR).CType_Renamed

				' For a random-effect parameter the block is copied from the precomputed
				' V(Component, Parm) matrix.
				Case 0 'Random effect
					j1 = Std.PList(PListR).Component
					j2 = Std.PList(PListR).Parm

					For x = 1 To NumSubRows
						For y = 1 To NumSubRows
							VVr(x, y) = V(j1, j2).Values(x, y)
						Next
					Next

				' For a repeated parameter, only row pairs that share a permutation, meaning the
				' same G term, get entries; all others stay 0 from the ReDim. Each repeated
				' statement can contribute through up to three parameter slots of ViiDetails(x,
				' y). The slot whose PListId equals PListR adds its DMatrix(0, slot).
				Case Else

					' Calculate VVr=Vj*Sj*Vj
					' For the GR structure
					For x = 1 To NumSubRows
						TiJlen = Std.Subject(j).TimeIndices(x)
						Ni = Std.Subject(j).Perm(x)
						For y = x To NumSubRows
							TmiY = Std.Subject(j).TimeIndices(y)
							Perm = Std.Subject(j).Perm(y)

							If Ni = Perm Then 'Same G Trm
								For K = 1 To Std.NumRepeated
									Perm1 = Std.Pool(i).Perm(Ni).Group(K)
									If (PListR = Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).Parm(1).PListId) Then
										VVr(x, y) = VVr(x, y) + Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).DMatrix(0, 1)
									End If
									If (PListR = Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).Parm(2).PListId) Then
										VVr(x, y) = VVr(x, y) + Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).DMatrix(0, 2)
									End If
									If (PListR = Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).Parm(3).PListId) Then
										VVr(x, y) = VVr(x, y) + Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).DMatrix(0, 3)
									End If
								Next K
							End If
							' Only the upper triangle is computed, so it is mirrored; on the
							' diagonal, where y = x, this is a no-op.
							VVr(y, x) = VVr(x, y)
						Next y
					Next x

			End Select

			MatrixOps.MultiplyTransposed(0, NumSubRows, NumSubRows, NumSubRows, Std.Pool(i).SubjectData2.V1, VVr, P.Pvec(PListR).VVr)
			MatrixOps.MultiplyTransposed(0, NumSubRows, NumSubRows, NumSubRows, P.Pvec(PListR).VVr, Std.Pool(i).SubjectData2.V1, P.Pvec(PListR).VVrV)

			MatrixOps.MultiplyTransposed(1, NumSubRows, LenBeta, NumSubRows, SData.XCi, P.Pvec(PListR).VVrV, X2CVVrV)

			MatrixOps.MultiplyTransposed(0, LenBeta, NumSubRows, 1, X2CVVrV, SData.EI, P.Pvec(PListR).H2r)
			' The scale factor 1.0 adds this subject's H2r into the pool sum; H3r is added the
			' same way just below.
			MatrixOps.AddScaledMatrix(LenBeta, 1, 1.0, P.Pvec(PListR).H2r, Std.Pool(i).SubjectData2.Pvec(PListR).H2r)

			MatrixOps.MultiplyTransposed(0, LenBeta, NumSubRows, LenBeta, X2CVVrV, SData.XCi, P.Pvec(PListR).H3r)
			MatrixOps.AddScaledMatrix(LenBeta, LenBeta, 1.0, P.Pvec(PListR).H3r, Std.Pool(i).SubjectData2.Pvec(PListR).H3r)


			' Increment G1
			Std.Pool(i).SubjectData2.Pvec(PListR).G1 = Std.Pool(i).SubjectData2.Pvec(PListR).G1 + MatrixOps.TraceOfSubmatrix(NumSubRows, P.Pvec(PListR).VVr)

			' Increment G2
			MatrixOps.MultiplyTransposed(1, NumSubRows, 1, NumSubRows, SData.EI, P.Pvec(PListR).VVrV, EIVVrV)

			' The 1-by-1 result holds the quadratic form of EI with VVrV, and it is subtracted
			' from G2.
			MatrixOps.MultiplyTransposed(0, 1, NumSubRows, 1, EIVVrV, SData.EI, TempIntMat)

			Std.Pool(i).SubjectData2.Pvec(PListR).G2 = Std.Pool(i).SubjectData2.Pvec(PListR).G2 - TempIntMat(1, 1)

		Next

		' Both orders of every parameter pair are visited, so the full square Pmat is filled, not
		' just one triangle.
		For PListR = 1 To Std.NumPlist
			For kk = 1 To Std.NumPlist

				ReDim VVrVVs(NumSubRows, NumSubRows)
				' TiDiff stays 0 only when both parameters share CType, Component and Group. Only
				' then, and only for repeated parameters, is the second-derivative block filled.
				' Otherwise the local VVrVVs stays all zero, and so do VVrs and VVrsV.
				TiDiff = 0
				If Std.PList(PListR).CType_Renamed = Std.PList(kk).CType_Renamed Then

					If Std.PList(PListR).Component <> Std.PList(kk).Component Then
						TiDiff = 1
					ElseIf Std.PList(PListR).Group <> Std.PList(kk).Group Then
						TiDiff = 1
					End If
				Else
					TiDiff = 1
				End If

				If (TiDiff = 0) AndAlso (Std.PList(PListR).CType_Renamed <> 0) Then
					For x = 1 To NumSubRows
						TiJlen = Std.Subject(j).TimeIndices(x)
						Ni = Std.Subject(j).Perm(x)
						For y = x To NumSubRows
							TmiY = Std.Subject(j).TimeIndices(y)
							Perm = Std.Subject(j).Perm(y)

							If Ni = Perm Then
								For K = 1 To Std.NumRepeated
									Perm1 = Std.Pool(i).Perm(Ni).Group(K)
									' Every slot pair is tried. For example, if slot 1 belongs to
									' PListR and slot 2 to kk, DMatrix(1, 2) is added.
									For r1 = 1 To 3
										If (PListR = Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).Parm(r1).PListId) Then
											For s1 = 1 To 3
												If (kk = Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).Parm(s1).PListId) Then
													VVrVVs(x, y) = VVrVVs(x, y) + Std.Pool(i).ParmR(K).Groups(Perm1).ViiDetails(x, y).DMatrix(r1, s1)
												End If
											Next s1
										End If
									Next r1
									' The mirror sits inside the K loop, so the lower entry is
									' refreshed after each repeated statement adds to the upper
									' one.
									If x <> y Then VVrVVs(y, x) = VVrVVs(x, y)
								Next K
							End If
						Next y
					Next x

				End If


				MatrixOps.MultiplyTransposed(0, NumSubRows, NumSubRows, NumSubRows, Std.Pool(i).SubjectData2.V1, VVrVVs, P.Pmat(PListR, kk).VVrs)
				MatrixOps.MultiplyTransposed(0, NumSubRows, NumSubRows, NumSubRows, P.Pmat(PListR, kk).VVrs, Std.Pool(i).SubjectData2.V1, P.Pmat(PListR, kk).VVrsV)

				' This P.Pmat VVrVVs is the product of the two first-pass blocks of PListR and kk.
				' It is not the local second-derivative array VVrVVs used at the line above.
				MatrixOps.MultiplyTransposed(0, NumSubRows, NumSubRows, NumSubRows, P.Pvec(PListR).VVr, P.Pvec(kk).VVr, P.Pmat(PListR, kk).VVrVVs)

				MatrixOps.MultiplyTransposed(0, NumSubRows, NumSubRows, NumSubRows, P.Pmat(PListR, kk).VVrVVs, Std.Pool(i).SubjectData2.V1, P.Pmat(PListR, kk).VVrVVsV)

				MatrixOps.ComputeWeightedProduct(1, NumSubRows, 1, SData.EI, P.Pmat(PListR, kk).VVrVVsV, X2CVVrVVsV)
				MatrixOps.ComputeWeightedProduct(1, NumSubRows, 1, SData.EI, P.Pmat(PListR, kk).VVrsV, X2CVVrsV)

				' Hrs2 gains twice the EI-weighted form of VVrVVsV minus the EI-weighted form of
				' VVrsV.
				Std.Pool(i).SubjectData2.Pmat(PListR, kk).Hrs2(1, 1) = Std.Pool(i).SubjectData2.Pmat(PListR, kk).Hrs2(1, 1) + 2 * X2CVVrVVsV(1, 1) - X2CVVrsV(1, 1)

				' H1rs gains trace(VVrs) minus trace(VVr_r·VVr_s), while TrVVrVVs keeps the second
				' trace alone. For example, traces of 5 and 3 add 2 to H1rs and 3 to TrVVrVVs.
				Std.Pool(i).SubjectData2.Pmat(PListR, kk).H1rs = Std.Pool(i).SubjectData2.Pmat(PListR, kk).H1rs + MatrixOps.TraceOfSubmatrix(NumSubRows, P.Pmat(PListR, kk).VVrs)

				Pr = MatrixOps.TraceOfSubmatrix(NumSubRows, P.Pmat(PListR, kk).VVrVVs)
				Std.Pool(i).SubjectData2.Pmat(PListR, kk).TrVVrVVs = Std.Pool(i).SubjectData2.Pmat(PListR, kk).TrVVrVVs + Pr
				Std.Pool(i).SubjectData2.Pmat(PListR, kk).H1rs = Std.Pool(i).SubjectData2.Pmat(PListR, kk).H1rs - Pr
				MatrixOps.ComputeWeightedProduct(1, NumSubRows, LenBeta, SData.XCi, P.Pmat(PListR, kk).VVrVVsV, TiJ)
				MatrixOps.ComputeWeightedProduct(1, NumSubRows, LenBeta, SData.XCi, P.Pmat(PListR, kk).VVrsV, TiSJ)

				' Hrs3 follows the same 2·TiJ − TiSJ pattern as Hrs2, using the design XCi in
				' place of EI.
				MatrixOps.AddScaledMatrix(LenBeta, LenBeta, 2.0, TiJ, Std.Pool(i).SubjectData2.Pmat(PListR, kk).Hrs3)
				MatrixOps.AddScaledMatrix(LenBeta, LenBeta, -1.0, TiSJ, Std.Pool(i).SubjectData2.Pmat(PListR, kk).Hrs3)
			Next kk
		Next PListR


	End Sub

	''' <summary>
	''' Splits an upper-cased, trimmed list into CovItem entries indexed from 1. An empty item gets
	''' Type 0. An item containing a space becomes a percentile with Type 2. A non-numeric item gets
	''' Type 0. A number becomes a fixed value with Type 1. An empty input is first replaced by a
	''' fixed default list.
	''' </summary>
	Sub ParseCovItems(ByRef Name As String, ByRef VecCov As CovItemType)
		'---------------------------------------------------------------------'
		'	ParseCovItems -- Loads the CovItem array.                         '
		'---------------------------------------------------------------------'
		Dim Vars() As String
		Dim s As String
		Dim L As Integer

		Dim Nams As String = Trim(UCase(Name))

		If Len(Nams) = 0 Then
			Nams = "1 PSI"
		End If

		' NormalizeAndSplit returns the item count, and its pieces are read from index 1.
		VecCov.NumCovItems = TextUtilities.NormalizeAndSplit(Nams, Vars)

		ReDim VecCov.CovItem(VecCov.NumCovItems)

		Dim x As Double
		Dim i As Integer
		For i = 1 To VecCov.NumCovItems
			s = Trim(Vars(i))
			L = Len(s)

			If L = 0 Then
				VecCov.CovItem(i).Type = 0 '0 is the code for an observation.
			ElseIf InStr(s, " ") > 0 Then
				FormattingHelpers.RemoveFirst(s, " ")
				L = Len(s)
				' When nothing usable is left after the first word is removed, the fixed fallback
				' string is used in its place.
				If L = 0 Then s = "BYSD" 'if there are no characters left in the string then use the default strings

				If Not IsNumeric(s) Then s = "BYSD"

				Dim s1 As Object = s
				Dim r1 As Double = SpecialFunctions.ToDoubleSafe(s1)

				s = s1

				' The percentile is the absolute value clamped to 1..99 and divided by 100. For
				' example, -30 gives 0.30, 0.5 gives 0.01 and 250 gives 0.99.
				x = System.Math.Abs(r1)

				If x < 1 Then x = 1
				If x > 99 Then x = 99
				x = x / 100

				VecCov.CovItem(i).Type = 2

				VecCov.CovItem(i).Percentile = x
			ElseIf Not IsNumeric(s) Then
				VecCov.CovItem(i).Type = 0
			Else
				Dim s1 As Object = s
				x = SpecialFunctions.ToDoubleSafe(s1)

				s = s1

				VecCov.CovItem(i).Type = 1

				VecCov.CovItem(i).Value = x
			End If
		Next i
	End Sub

	''' <summary>
	''' Builds the Test0 contrast matrix for term iLinear. For terms with classification variables,
	''' each variable's mixed contrast is placed in its hypothesis slot. The slots are combined into
	''' Cmat and mapped through DMat onto NumDfs columns, and then continuous columns that do not
	''' belong to the term are zeroed. A term without classification variables gets one averaging
	''' row instead. Finally every row is scaled so its largest absolute entry is 1.
	''' </summary>
	Sub BuildTermContrast(ByRef iLinear As Integer, _
				  ByRef Std As MdlModelType)
		Dim i, j, k As Integer

		If iLinear < 1 Or iLinear > Std.NumTerms Then
			Std.Terms(iLinear).Test0.LinearDetail.Nrows = 0
			Std.Terms(iLinear).Test0.LinearDetail.NCols = 0
			Exit Sub
		End If

		ModelMath.BuildHypothesisDesign(Std.Terms(iLinear).Test0, Std.Hypothesis, Std.Vars)

		Dim kContr As Integer

		Std.Terms(iLinear).Test0.Name = Std.Terms(iLinear).NameCase

		' For every class variable in the term construct the term contrast.
		For k = 1 To Std.Terms(iLinear).VarInfo.NumClassVars
			Dim V As Integer
			V = Std.Terms(iLinear).VarInfo.ClassVarId(k)
			' FindPosition gives the slot of variable V among the hypothesis's NumMuCols variable
			' ids, and that slot receives the variable's contrast.
			kContr = ModelKernels.FindPosition(Std.Hypothesis.NumMuCols, V, Std.Hypothesis.VarId)

			Std.Terms(iLinear).Test0.Contrasts.Vectors(kContr).Nrows = Std.Vars(V).NumMixedContrasts
			Std.Terms(iLinear).Test0.Contrasts.Vectors(kContr).NCols = Std.Vars(V).NumLevels

			' A NumMixedContrasts by NumLevels block of the variable's MixedContrast is copied
			' into the slot.
			ModelMath.CopyMatrixSubset(Std.Terms(iLinear).Test0.Contrasts.Vectors(kContr).Nrows, Std.Terms(iLinear).Test0.Contrasts.Vectors(kContr).NCols, Std.Vars(V).MixedContrast, Std.Terms(iLinear).Test0.LinearDetail.Nrows, Std.Terms(iLinear).Test0.LinearDetail.NCols, Std.Terms(iLinear).Test0.Contrasts.Vectors(kContr).XMatrix)
		Next k

		Dim Cmat(,) As Double

		If Std.Terms(iLinear).VarInfo.NumClassVars > 0 Then
			ModelMath.BuildContrastMatrix(Std.NoInt, Std.Terms(iLinear).Test0.Contrasts, Std.Terms(iLinear).Test0.LinearDetail.Nrows, Std.Terms(iLinear).Test0.LinearDetail.NCols, Cmat)


			' Multiplying by DMat turns level-space columns into the NumDfs model columns, which
			' is why NCols is reset just below.
			MatrixOps.MultiplyTransposed(0, Std.Terms(iLinear).Test0.LinearDetail.Nrows, Std.Terms(iLinear).Test0.LinearDetail.NCols, Std.Hypothesis.NumDfs, Cmat, Std.Hypothesis.DMat, Std.Terms(iLinear).Test0.LinearDetail.XMatrix)

			Std.Terms(iLinear).Test0.LinearDetail.NCols = Std.Hypothesis.NumDfs

			Dim l As Integer
			If Std.Terms(iLinear).VarInfo.NumContinuousVars > 0 Then
				'   Zero out all continuous var columns not in term.
				For l = 1 To Std.NumXs
					i = 0
					' A column is zeroed when IsSameTerm returns 0 for it. i is reset to 0 before
					' each call.
					If Not 0 <> ModelTermUtils.IsSameTerm(i, iLinear, l, Std) Then
						For k = 1 To Std.Terms(iLinear).Test0.LinearDetail.Nrows
							Std.Terms(iLinear).Test0.LinearDetail.XMatrix(k, l) = 0
						Next k
					End If
				Next l
			Else
				' Only a classification variable effect.
				' Zero out all continuous var columns.
				For l = 1 To Std.NumXs
					' A pure classification term keeps no slope columns: any column whose
					' degrees-of-freedom entry involves a continuous variable is zeroed.
					If Std.DegreesOfFreedom(l).ClassVarInfo.NumContinuousVars > 0 Then
						For k = 1 To Std.Terms(iLinear).Test0.LinearDetail.Nrows
							Std.Terms(iLinear).Test0.LinearDetail.XMatrix(k, l) = 0
						Next k

					End If
				Next l
			End If


		Else

			Dim Num As Integer
			' This term has no classification variables.
			Std.Terms(iLinear).Test0.LinearDetail.Nrows = 1
			Std.Terms(iLinear).Test0.LinearDetail.NCols = Std.Hypothesis.NumDfs
			ReDim Std.Terms(iLinear).Test0.LinearDetail.XMatrix(Std.Terms(iLinear).Test0.LinearDetail.Nrows, Std.Terms(iLinear).Test0.LinearDetail.NCols)

			Num = Std.Terms(iLinear).VarInfo.NumContinuousVars
			For k = 1 To Std.NumXs
				' A column qualifies when it has exactly the term's continuous variables. It then
				' gets 1/NumLevels; for example, 4 levels give 0.25.
				If Std.DegreesOfFreedom(k).ClassVarInfo.NumContinuousVars = Num Then
					If Num = ModelTermUtils.CountMatchingVariables(0, Std.DegreesOfFreedom(k).ClassVarInfo.ContinuousVarId, Std.Terms(iLinear).VarInfo.ContinuousVarId) Then
						Dim x As Double
						x = 1 / Std.DegreesOfFreedom(k).ClassVarInfo.NumLevels
						Std.Terms(iLinear).Test0.LinearDetail.XMatrix(1, k) = x
					End If
				End If
			Next k

			' The term's own first column is then set to 1, replacing whatever weight the loop
			' gave it.
			Std.Terms(iLinear).Test0.LinearDetail.XMatrix(1, Std.Terms(iLinear).DegreesOfFreedom(1)) = 1

		End If
		' Scale each row so that the max element = 1.  This is done to keep from
		' losing significant digits,
		For j = 1 To Std.Terms(iLinear).Test0.LinearDetail.Nrows
			Dim x As Double

			x = 0
			For i = 1 To Std.Terms(iLinear).Test0.LinearDetail.NCols
				If x < System.Math.Abs(Std.Terms(iLinear).Test0.LinearDetail.XMatrix(j, i)) Then
					x = System.Math.Abs(Std.Terms(iLinear).Test0.LinearDetail.XMatrix(j, i))
				End If
			Next i
			If x <> 0 And x <> 1 Then
				For i = 1 To Std.Terms(iLinear).Test0.LinearDetail.NCols
					Std.Terms(iLinear).Test0.LinearDetail.XMatrix(j, i) = Std.Terms(iLinear).Test0.LinearDetail.XMatrix(j, i) / x
				Next i
			End If
		Next j
	End Sub

	''' <summary>
	''' Adds Anumber times row j of C to row k of Res across Res.NCols columns. C must have at least
	''' that many columns. A zero multiplier skips the loop.
	''' </summary>
	Sub AddScaledRow(ByRef Anumber As Double, _
				ByRef k As Integer, _
				ByRef j As Integer, _
				ByRef Res As CDetailType, _
				ByRef C As CDetailType)
		'---------------------------------------------------------------------'
		'	AddScaledRow:													  '
		'	If the number is not zero add it to the appropriate row of the    '
		'	contrast statement
		' C is the matrix that is being worked with
		' the addition occurs to RES
		'---------------------------------------------------------------------'
		If Anumber <> 0 Then
			Dim i As Integer
			For i = 1 To Res.NCols
				'Accumulate in Result
				Res.XMatrix(k, i) = Res.XMatrix(k, i) + Anumber * C.XMatrix(j, i)
			Next i
		End If
	End Sub

	''' <summary>
	''' For each permutation, builds a fresh RDim-square R matrix by adding every repeated
	''' statement's group contribution. Unless every pattern is identity, it then inverts the matrix
	''' with a rank check. The first negative DG sets ROKay to 0 and stops, so later permutations
	''' keep their old matrices.
	''' </summary>
	Sub FactorPoolMatrices(ByRef p As MxM_PoolType)
		Dim i, j, K As Integer
		Dim DG As Double
		Dim NoMatrix(,) As Double
		Dim Singular As Integer

		p.ROKay = 1

		For i = 1 To p.NumPerms
			' The ReDim zeroes the matrix, so the repeated statements' contributions add up from
			' scratch on every call.
			ReDim p.Perm(i).RMatrix(p.RDim, p.RDim)

			' Loop thru repeated groups
			For j = 1 To p.NumRepeated
				Dim d As Integer
				' Get the G level.
				K = p.Perm(i).Group(j)

				' Find the R pattern for the current repeated.
				d = p.ParmR(j).Groups(K).Pattern

				' Calculate RD*RCorr*RD
				'Convert correlation to covariance.
				MixedModelRoutines.AccumulateRandomEffectMatrix(p.RDim, d, p.Perm(i), p.ParmR(j).Groups(K))

			Next j

			' When RAllDiag is 1, every pattern was identity and R is diagonal, so the inversion
			' check is skipped.
			If p.RAllDiag = 0 Then
				MatrixOps.InvertWithRankCheck(0, p.Perm(i).RMatrix, NoMatrix, p.RDim, DG, Singular, p.Azero)

				If DG < 0 Then
					p.ROKay = 0
					Exit Sub
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Maps a draw u to 1.2u. Values up to 0.6 are shifted by -1 into [-1, -0.4], and the rest by
	''' -0.2 into (0.4, 1.0), so results avoid the band around 0. For example, u = 0.25 gives 0.3
	''' and then -0.7, while u = 0.75 gives 0.9 and then 0.7.
	''' </summary>
	Function RandomDeviate() As Double
		Dim RhsTem As Double

		RhsTem = MersenneRandom.NextDouble() * 1.2

		If RhsTem <= 0.6 Then
			RhsTem = RhsTem - 1
		Else

			RhsTem = RhsTem - 0.2
		End If

		RandomDeviate = RhsTem
	End Function

	''' <summary>
	''' Draws K and L from 1..NumXEff so that they differ from i, from j and from each other. Each
	''' draw gets up to 100 tries, and if none qualifies the last draw is kept. Fewer than four
	''' candidates cannot give four distinct values, so both are set to 1.
	''' </summary>
	Sub PickDistinctPair(ByRef NumXEff As Integer, _
						ByRef i As Integer, _
						ByRef j As Integer, _
						ByRef K As Integer, _
						ByRef L As Integer)
		Dim I1, J1 As Integer
		Dim cnt As Integer
		Dim RAND1 As Integer

		cnt = 100
		If NumXEff < 4 Then
			K = 1
			L = 1
			Exit Sub
		End If

		'Pick K at random from the best solutions
		For I1 = 1 To cnt
			' Scaling by NumXEff, truncating and adding 1 gives an index from 1 to NumXEff. For
			' example, with 10 candidates a draw of 0.37 gives 4.
			RAND1 = Int(MersenneRandom.NextDouble() * NumXEff) + 1
			If RAND1 <> i And RAND1 <> j Then Exit For
		Next I1

		'Pick L at random from the best solutions
		For I1 = 1 To cnt
			J1 = Int(MersenneRandom.NextDouble() * NumXEff) + 1
			If J1 <> i And J1 <> j And J1 <> RAND1 Then Exit For
		Next I1

		K = RAND1
		L = J1

	End Sub

	''' <summary>
	''' Kind 0 is a tanh-style correlation map, Kind 1 logistic, Kind 2 exponential, Kind 3
	''' identity, and Kind 4 floors negatives at 0.00001 in either direction. For Kinds 0 to 2,
	''' inputs at or beyond the bounds map to ±70, or to -600 for Kind 2. Any other Kind returns 0.
	''' </summary>
	Function TransformParameter(ByRef Kind As Integer, _
						ByRef Direction As Integer, _
						ByRef Value As Double) As Double
		'---------------------------------------------------------------------'
		'	Maps a parameter between its natural scale and the unbounded      '
		'	scale. Direction 0 goes to the natural scale.                     '
		'---------------------------------------------------------------------'
		Dim ExpValue As Double
		' Capping the exponent at 70 keeps exp finite, at about 2.5e30. The upper cap makes Kind 0
		' return exactly 1 and Kind 1 return 1 after rounding. Very negative inputs are not
		' capped; their exp underflows toward 0.
		Dim MaxExp As Double = 70
		Dim Rho, Prob, Arg, Positive As Double

		Select Case Kind
			Case 0
				If Direction = 0 Then
					Arg = Value
					If Arg > MaxExp Then Arg = MaxExp
					ExpValue = System.Math.Exp(Arg)
					' Example: Value = ln 3 ≈ 1.099 gives (3 - 1) / (3 + 1) = 0.5, the inverse of
					' the Direction 1 branch.
					Rho = (ExpValue - 1) / (ExpValue + 1)
					TransformParameter = Rho
				Else
					Rho = Value
					If Rho <= -1 Then
						Arg = -MaxExp
					ElseIf Rho >= 1 Then
						Arg = MaxExp
					Else
						Arg = System.Math.Log((1 + Rho) / (1 - Rho))
					End If
					TransformParameter = Arg
				End If

			Case 1
				If Direction = 0 Then
					Arg = Value
					If Arg > MaxExp Then Arg = MaxExp
					ExpValue = System.Math.Exp(Arg)
					' Example: Value 0 gives 1 / 2 = 0.5, and Direction 1 maps 0.5 back to 0.
					Prob = ExpValue / (ExpValue + 1)
					TransformParameter = Prob
				Else
					Prob = Value
					If Prob <= 0 Then
						Arg = -MaxExp
					ElseIf Prob >= 1 Then
						Arg = MaxExp
					Else
						Arg = System.Math.Log(Prob / (1 - Prob))
					End If
					TransformParameter = Arg
				End If

			Case 2
				If Direction = 0 Then
					Arg = Value
					If Arg > MaxExp Then Arg = MaxExp
					Positive = System.Math.Exp(Arg)
					TransformParameter = Positive
				Else
					Positive = Value
					If Positive <= 0 Then
						Arg = -600
					Else
						Arg = System.Math.Log(Positive)
					End If
					TransformParameter = Arg
				End If

			Case 3
				TransformParameter = Value

			Case 4
				If Value < 0 Then
					Positive = 0.00001
				Else
					Positive = Value
				End If
				' The value is already non-negative here, so Abs does not change it.
				TransformParameter = System.Math.Abs(Positive)

		End Select
	End Function

	''' <summary>
	''' The result is indexed by random statement and G-term id, with the second dimension sized to
	''' the largest NumGU over all statements. For each statement it expands the sparse Zr rows into
	''' a dense ZWork. It then forms one product with GDMatrices(j) for every G item j, including
	''' paired items.
	''' </summary>
	Sub BuildZMatrices(ByRef Std As MxM_Type, ByRef SData As MxM_SDataType, ByRef NZ(,) As MatrixType)
		' A routine for initializing Z.  On exit
		'
		'   NZ(i, j) - the Z matrix of random statement i for G term j.
		'
		Dim X, i, j As Integer
		Dim NumSubRows, Ncols As Integer
		Dim ZWork(,) As Double
		Dim k, kk As Integer

		NumSubRows = SData.ObsCount

		X = 0
		For i = 1 To Std.NumRandom
			If X < Std.GR(i).NumGU Then X = Std.GR(i).NumGU
		Next i

		ReDim NZ(Std.NumRandom, X)

		' Loop thru each Random statement
		For i = 1 To Std.NumRandom

			Dim M As Integer
			M = Std.GR(i).NumGU

			Ncols = Std.MdlR(i).NumXs

			' The fresh ReDim zeroes ZWork, so columns not listed in a row's sparse entries stay
			' 0.
			ReDim ZWork(NumSubRows, Ncols)

			For j = 1 To NumSubRows

				' Loop thru simple data
				For k = 1 To SData.Zr(j).Rows(i).N
					' Get the column of z relative to group.
					kk = SData.Zr(j).Rows(i).RowIndices(k)

					ZWork(j, kk) = SData.Zr(j).Rows(i).ZValues(k)

				Next k

			Next j

			For j = 1 To M

				MatrixOps.TripleProductSkipZero(NumSubRows, Ncols, ZWork, Std.GR(i).GDMatrices(j).Values, NZ(i, j).Values)

			Next j
		Next i
	End Sub

	''' <summary>
	''' For each random statement with a positive G dimension, allocates every group level's GMatrix
	''' and fills it from the NonZero2 list. Diagonal entries are the exp of the stored
	''' log-variance, and off-diagonal entries are Rho written symmetrically. GOkay is left at 0 for
	''' each level.
	''' </summary>
	Sub LoadGMatrices(ByRef Ipool As Integer, ByRef Std As MxM_Type, ByRef p As PanelFrm)
		Dim Rho As Double
		Dim i, GDim, Kcov, k, GRow, GCol, GUid As Integer

		For i = 1 To Std.NumRandom
			Std.Pool(Ipool).GR(i).iStructure = Std.GR(i).iStructure
			Std.Pool(Ipool).GR(i).N = Std.GR(i).GDimension
			GDim = Std.GR(i).GDimension

			If GDim > 0 Then
				For Kcov = 1 To Std.GR(i).NumGrpLevels
					ReDim Std.Pool(Ipool).GR(i).Groups(Kcov).GMatrix(GDim, GDim)
					Std.Pool(Ipool).GR(i).Groups(Kcov).GOkay = 0

					For k = 1 To Std.GR(i).NonZero2.NumNonZero
						GRow = Std.GR(i).NonZero2.NonZero(k).GRow
						GCol = Std.GR(i).NonZero2.NonZero(k).GCol
						GUid = Std.GR(i).NonZero2.NonZero(k).GUid

						If GRow = GCol Then
							' Variance on the diagonal
							Std.Pool(Ipool).GR(i).Groups(Kcov).GMatrix(GRow, GCol) = TransformParameter(2, 0, Std.Pool(Ipool).GR(i).Groups(Kcov).ParmG(GUid))
						Else
							If Std.CorrPositive = 1 Then
								Rho = TransformParameter(4, 0, Std.Pool(Ipool).GR(i).Groups(Kcov).ParmG(GUid))
							Else
								Rho = TransformParameter(3, 0, Std.Pool(Ipool).GR(i).Groups(Kcov).ParmG(GUid))
							End If
							Std.Pool(Ipool).GR(i).Groups(Kcov).GMatrix(GRow, GCol) = Rho
							Std.Pool(Ipool).GR(i).Groups(Kcov).GMatrix(GCol, GRow) = Rho
						End If
					Next k
				Next Kcov
			End If
		Next i
	End Sub

	''' <summary>
	''' Kind 0 fills a fixed-effects row and Kind 1 fills a random-effects row plus its sparse form.
	''' Columns are packed over active degrees-of-freedom entries only. Each column is 1 for an
	''' intercept, or otherwise the product over its variables. A classification variable
	''' contributes its contrast at the observed level, and any other variable contributes its raw
	''' value.
	''' </summary>
	Sub ComputeDesignRow(ByRef Kind As Integer, _
						ByRef iRow As Integer, _
						ByRef Std As MxM_Type, _
						ByRef Xrow() As Double, _
						ByRef Zrow As MxM_ZrType)
		Dim Value As Double
		Dim Level As Double
		Dim k, iv, iVar, iCol, iRandom, NumXs, iOff, NumZ As Integer

		Select Case Kind
			Case 0
				' Fixed effects row
				iCol = 0
				ReDim Xrow(Std.MdlF.NumXs + 1)
				For k = 1 To Std.MdlF.NumXs
					If Std.MdlF.DegreesOfFreedom(k).Active = 1 Then
						iCol = iCol + 1
						If Std.MdlF.DegreesOfFreedom(k).NumVars = 0 Then
							Xrow(iCol) = 1
						Else
							For iv = 1 To Std.MdlF.DegreesOfFreedom(k).NumVars
								iVar = Std.MdlF.DegreesOfFreedom(k).VarId(iv)
								If Std.MdlF.Vars(iVar).NumLevels > 1 Then
									' The variable id minus RawOffset gives the variable's
									' position in the raw level indices.
									Level = Std.MdlF.Vars(iVar).Contrast(Std.MdlF.DegreesOfFreedom(k).Lvl(iv), Std.Raw(iRow).Indices(iVar - Std.MR.RawOffset))
									If iv = 1 Then
										Value = Level
									Else
										Value = Value * Level
									End If
								ElseIf iv = 1 Then
									Value = Std.Raw(iRow).Values(iVar)
								Else
									Value = Value * Std.Raw(iRow).Values(iVar)
								End If
							Next iv
							' Example: a class contrast of 1 at the observed level times a
							' covariate of 2.5 gives 2.5.
							Xrow(iCol) = Value
						End If
					End If
				Next k
				' The response Values(0) always goes in slot NumXs + 1, whatever number of active
				' columns was packed before it.
				Xrow(Std.MdlF.NumXs + 1) = Std.Raw(iRow).Values(0)

			Case 1
				' Random effects row
				iCol = 0
				ReDim Xrow(Std.nz + 1)
				ReDim Zrow.Rows(Std.NumRandom)
				For iRandom = 1 To Std.NumRandom
					NumXs = Std.MdlR(iRandom).NumXs
					ReDim Zrow.Rows(iRandom).ZValues(NumXs)
					ReDim Zrow.Rows(iRandom).RowIndices(NumXs)
					iOff = 0
					NumZ = 0
					For k = 1 To NumXs
						If Std.MdlR(iRandom).DegreesOfFreedom(k).Active = 1 Then
							' iCol runs across all random statements, placing them side by side in
							' Xrow. iOff restarts for each statement and is the column number used
							' in Zrow.
							iCol = iCol + 1
							iOff = iOff + 1
							' Intercept columns are always stored in the sparse row with value 1.
							If Std.MdlR(iRandom).DegreesOfFreedom(k).NumVars = 0 Then
								Xrow(iCol) = 1
								NumZ = NumZ + 1
								Zrow.Rows(iRandom).ZValues(NumZ) = 1
								Zrow.Rows(iRandom).RowIndices(NumZ) = iOff
								Zrow.Rows(iRandom).N = NumZ
							Else
								For iv = 1 To Std.MdlR(iRandom).DegreesOfFreedom(k).NumVars
									iVar = Std.MdlR(iRandom).DegreesOfFreedom(k).VarId(iv)
									If Std.MdlR(iRandom).Vars(iVar).NumLevels > 1 Then
										Level = Std.MdlR(iRandom).Vars(iVar).Contrast(Std.MdlR(iRandom).DegreesOfFreedom(k).Lvl(iv), Std.Raw(iRow).Indices(iVar - Std.MR.RawOffset))
										If iv = 1 Then
											Value = Level
										Else
											Value = Value * Level
										End If
									ElseIf iv = 1 Then
										Value = Std.Raw(iRow).Values(iVar)
									Else
										Value = Value * Std.Raw(iRow).Values(iVar)
									End If
								Next iv
								' Only nonzero products go into the sparse row, and the arrays are
								' trimmed to NumZ after the loop.
								If Value <> 0 Then
									NumZ = NumZ + 1
									Zrow.Rows(iRandom).ZValues(NumZ) = Value
									Zrow.Rows(iRandom).RowIndices(NumZ) = iOff
									Zrow.Rows(iRandom).N = NumZ
								End If
								Xrow(iCol) = Value
							End If
						End If
					Next k
					ReDim Preserve Zrow.Rows(iRandom).ZValues(NumZ)
					ReDim Preserve Zrow.Rows(iRandom).RowIndices(NumZ)
				Next iRandom

		End Select
	End Sub

	''' <summary>
	''' Resets Sigma2 and every fixed coefficient to 1, then prepares Pool(0). Each repeated
	''' statement gets a template group 0 with its pattern, heterogeneity and parameter counts, and
	''' that template is cloned into groups 1..NumGroups. It then builds the permutation table of
	''' group-level combinations and tags every subject row with its permutation, using 1 when none
	''' matches. Finally it clones G per random statement and sizes ParmG.
	''' </summary>
	Sub InitializePool(ByRef Std As MxM_Type)


		'------------------------------------------------------------------'
		' InitializePool - Initializes the permuted quantities of MxM_PoolType '
		'------------------------------------------------------------------'
		Dim i, j, k, L As Integer
		Dim NumRepeated As Integer
		Dim RepeatPerm(,) As Integer
		Dim Ngrps() As Integer
		Dim ParmRGrp As MxM_RpGrpType

		Std.Sigma2 = 1
		ReDim Std.Beta(Std.MdlF.NumXs)
		For i = 1 To Std.MdlF.NumXs
			Std.Beta(i) = 1
		Next
		Dim Sigma2 As Double

		Sigma2 = Std.S2

		'
		'  Initialize R stuff
		'
		Std.Pool(0).RDim = Std.NTmU
		Std.Pool(0).Azero = Std.Azero
		Std.Pool(0).NumRepeated = Std.NumRepeated

		ReDim Std.Pool(0).ParmR(Std.NumRepeated)
		ReDim Ngrps(Std.NumRepeated)
		' RAllDiag starts at 1 and is cleared by any non-identity pattern; FactorPoolMatrices uses
		' it to skip the inversion check.
		Std.Pool(0).RAllDiag = 1
		Std.Pool(0).ROKay = 1
		' Loop through all repeated statements
		For i = 1 To Std.NumRepeated

			Std.Pool(0).ParmR(i).Repeated2 = Std.Repeated(i).Clone()
			Std.Pool(0).ParmR(i).NumGroups = Std.Pool(0).ParmR(i).Repeated2.GroupVar.NumLevels
			' A statement without group levels still gets one group, so the loops over groups
			' always run at least once.
			If Std.Pool(0).ParmR(i).NumGroups = 0 Then Std.Pool(0).ParmR(i).NumGroups = 1 ' At least there will be one group
			Ngrps(i) = Std.Pool(0).ParmR(i).NumGroups

			ReDim Std.Pool(0).ParmR(i).Groups(Std.Pool(0).ParmR(i).NumGroups)
			Std.Pool(0).ParmR(i).Groups(0).RDimension = Std.NTmU

			Std.Pool(0).ParmR(i).Groups(0).Pattern = Std.Repeated(i).Pattern

			' Any pattern other than identity is not diagonal
			If Std.Pool(0).ParmR(i).Groups(0).Pattern <> 1 Then
				Std.Pool(0).RAllDiag = 0
			End If

			' Heterogeneous times NTmU gives one variance per time point, with at least one. For
			' example, NTmU = 4 gives 4 variances when heterogeneous and 1 when not.
			Std.Pool(0).ParmR(i).Groups(0).Hetero = System.Math.Abs(Std.Repeated(i).Heterogeneous * Std.NTmU)

			If Std.Pool(0).ParmR(i).Groups(0).Hetero = 0 Then
				Std.Pool(0).ParmR(i).Groups(0).Hetero = 1
			End If

			Select Case Std.Pool(0).ParmR(i).Groups(0).Pattern


				Case 1 ' Identity
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 0
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 2 ' Compound symmetry
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 1
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 3 ' First order AR
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 1
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 4 ' First order MA
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 1
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 5 ' Unstructured
					' For an unstructured pattern, RDimension equals NTmU, so NTmU = 4 gives 3
					' correlations.
					Std.Pool(0).ParmR(i).Groups(0).NCorr = (Std.Pool(0).ParmR(i).Groups(0).RDimension - 1)
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 6 ' Toeplitz
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 1
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 7 ' ARMA(1,1)
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 2
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 8
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 3
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 9
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 4
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 10, 11, 12, 13 ' Spatial patterns
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 1
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				Case 14 ' Unspecified
					' One correlation per time-point pair: NTmU = 4 gives 6.
					Std.Pool(0).ParmR(i).Groups(0).NCorr = (Std.NTmU * (Std.NTmU - 1)) / 2
					Std.Pool(0).ParmR(i).Groups(0).NDiag = Std.Pool(0).ParmR(i).Groups(0).Hetero

				' An unrecognized pattern gets no parameters, so UnpackRandomParameters reads
				' nothing from Beta for it.
				Case Else
					Std.Pool(0).ParmR(i).Groups(0).NDiag = 0
					Std.Pool(0).ParmR(i).Groups(0).NCorr = 0

			End Select

			ReDim Std.Pool(0).ParmR(i).Groups(0).Diag(Std.Pool(0).ParmR(i).Groups(0).NDiag)
			ReDim Std.Pool(0).ParmR(i).Groups(0).Corr(Std.Pool(0).ParmR(i).Groups(0).NCorr)
			ReDim Std.Pool(0).ParmR(i).Groups(0).PListDiag(Std.Pool(0).ParmR(i).Groups(0).NDiag)
			ReDim Std.Pool(0).ParmR(i).Groups(0).PListCorr(Std.Pool(0).ParmR(i).Groups(0).NCorr)

			' Initialize all groups to a copy of group 0.
			For L = 1 To Std.Pool(0).ParmR(i).NumGroups
				' Each group is assigned its own Clone of the template.
				ParmRGrp = Std.Pool(0).ParmR(i).Groups(0).Clone()
				Std.Pool(0).ParmR(i).Groups(L) = ParmRGrp
			Next L
		Next i


		' Each column J1 of RepeatPerm holds one level per repeated statement. It is compared with
		' the subject row's group ids below.
		ModelKernels.BuildIndexTable(Std.NumRepeated, Ngrps, Std.Pool(0).NumPerms, RepeatPerm)
		' The local NumRepeated holds the permutation count here, not Std.NumRepeated, and it
		' bounds the matching loop below.
		NumRepeated = Std.Pool(0).NumPerms
		ReDim Std.Pool(0).Perm(Std.Pool(0).NumPerms)

		Dim J1 As Integer
		For J1 = 1 To Std.Pool(0).NumPerms


			ReDim Std.Pool(0).Perm(J1).Group(Std.NumRepeated)
			' Here we can now set the R(,) for each perm.
			For i = 1 To Std.NumRepeated
				Std.Pool(0).Perm(J1).Group(i) = RepeatPerm(i, J1)
			Next i


		Next J1
		' Subject i is uniquely determined by Tmi
		For i = 1 To Std.NumSubjects
			Dim TiJlen As Integer 'length of Ti
			TiJlen = Std.Subject(i).N
			ReDim Std.Subject(i).Perm(TiJlen)
			Dim GrpId() As Integer
			ReDim GrpId(Std.NumRepeated)

			For j = 1 To TiJlen

				Dim PermXij, Xij As Integer
				' K(j) gives the raw data row for the subject's j-th observation.
				Xij = Std.Subject(i).K(j)

				For k = 1 To Std.NumRepeated

					' Save group id for each repeated statement
					GrpId(k) = Std.Raw(Xij).Indices(Std.Repeated(k).GroupVar.IRawPos)

				Next k


				' Now loop thru the RP permutations.
				Dim OK As Integer
				Dim Perm As Integer
				For J1 = 1 To NumRepeated
					Dim M As Integer

					OK = 0
					' Loop thru repeated statements.
					For M = 1 To Std.NumRepeated
						' Any statement whose group id differs from the permutation's level rules
						' out that permutation.
						If GrpId(M) <> RepeatPerm(M, J1) Then OK = 1

					Next M

					' OK = 0 means the permutation matches; stop.
					If OK = 0 Then
						Perm = J1
						Exit For
					End If
				Next J1

				If Perm <> 0 Then
					PermXij = Perm
				Else
					PermXij = 1
				End If

				' The permutation is stored on both the raw row and the subject.
				' ComputeInformationMatrix uses Subject Perm to find the rows sharing a G term.
				Std.Raw(Xij).Perm = PermXij
				Std.Subject(i).Perm(j) = PermXij

			Next j
		Next i

		' Initialize G structure
		ReDim Std.Pool(0).GR(Std.NumRandom)

		For i = 1 To Std.NumRandom
			Std.Pool(0).GR(i) = Std.GR(i).Clone()
			Std.Pool(0).GR(i).N = Std.GR(i).GDimension

			ReDim Std.Pool(0).GR(i).Groups(Std.GR(i).NumGrpLevels)
			Dim Dim1 As Integer
			Dim1 = Std.GR(i).GDimension

			If Dim1 > 0 Then

				For j = 1 To Std.GR(i).NumGrpLevels
					' ParmG is sized by NumGU, which covers paired items as well.
					' UnpackRandomParameters writes their correlations at those higher indices.
					ReDim Std.Pool(0).GR(i).Groups(j).ParmG(Std.GR(i).NumGU)

				Next j

			End If
		Next i
	End Sub

	''' <summary>
	''' For each random statement, gives every X column a G-term id, sharing one id among columns
	''' with the same variable list. Structured statements then get one paired item for every pair
	''' of single terms. Finally it lists the nonzero G positions: one diagonal entry per column,
	''' plus off-diagonal entries where FindMatchingGroup finds a paired item. Arrays grow in steps
	''' and are trimmed to size.
	''' </summary>
	Sub BuildGStructure(ByRef Std As MxM_Type, ByRef p As PanelFrm)
		Dim NameId As Integer
		Dim i, k, g, x, iGU, iFound, Differ, iv As Integer
		Dim NumGU, i1, i2, iNew As Integer
		Dim TermName, Label As String
		Dim NumVars As Integer

		' Collect the distinct G terms of each random statement
		For i = 1 To Std.NumRandom
			Std.GR(i).GDimension = Std.MdlR(i).NumXs
			Std.GR(i).NumGU = 0
			Std.GR(i).MaxG = 100
			ReDim Std.GR(i).Guids(Std.GR(i).MaxG)
			For x = 0 To Std.GR(i).MaxG
				ReDim Std.GR(i).Guids(x).Terms2(2)
			Next x

			For k = 1 To Std.MdlR(i).NumXs
				iFound = 0
				For iGU = 1 To Std.GR(i).NumGU
					Differ = 0
					' Terms match on identical variable ids in order; levels are not compared. For
					' example, three X columns from the levels of one class variable share a
					' single G term.
					If Std.GR(i).Guids(iGU).Terms2(1).NumVars = Std.MdlR(i).DegreesOfFreedom(k).NumVars Then
						For iv = 1 To Std.GR(i).Guids(iGU).Terms2(1).NumVars
							If Std.GR(i).Guids(iGU).Terms2(1).Var(iv).VarId <> Std.MdlR(i).DegreesOfFreedom(k).VarId(iv) Then
								Differ = 1
								Exit For
							End If
						Next iv
					Else
						Differ = 1
					End If
					If Differ = 0 Then
						iFound = iGU
						Exit For
					End If
				Next iGU

				' When no match is found, the new term goes into slot NumGU + 1.
				If iFound = 0 Then iGU = Std.GR(i).NumGU + 1

				If iFound = 0 Then
					' A new G term
					Std.GR(i).NumGU = Std.GR(i).NumGU + 1
					Std.GR(i).NumGUDiag = Std.GR(i).NumGUDiag + 1
					iFound = Std.GR(i).NumGU
					If iFound > Std.GR(i).MaxG Then
						Std.GR(i).MaxG = iFound + 10
						' Every Guids element gets Terms2 sized 2, since paired items store both
						' single terms at indices 1 and 2.
						ReDim Preserve Std.GR(i).Guids(Std.GR(i).MaxG)
						For x = 0 To Std.GR(i).MaxG
							ReDim Preserve Std.GR(i).Guids(x).Terms2(2)
						Next x
					End If

					Std.MdlR(i).DegreesOfFreedom(k).GUid = Std.GR(i).NumGU
					Std.GR(i).Guids(iGU).NumTrms = 1
					Std.GR(i).Guids(iGU).GroupVar = CType(Std.Random(i).GroupVar.Clone(), MxM_VarType)
					Std.GR(i).Guids(iGU).Terms2(1).NumVars = Std.MdlR(i).DegreesOfFreedom(k).NumVars
					ReDim Std.GR(i).Guids(iGU).Terms2(1).Var(Std.GR(i).Guids(iGU).Terms2(1).NumVars)
					For iv = 1 To Std.GR(i).Guids(iGU).Terms2(1).NumVars
						Std.GR(i).Guids(iGU).Terms2(1).Var(iv).VarId = Std.MdlR(i).DegreesOfFreedom(k).VarId(iv)
						Std.GR(i).Guids(iGU).Terms2(1).Var(iv).Level = Std.MdlR(i).DegreesOfFreedom(k).Lvl(iv)
					Next iv

					TermName = Std.MdlR(i).Terms(Std.MdlR(i).DegreesOfFreedom(k).Term).NameCase
					Label = Std.MdlR(i).DegreesOfFreedom(k).Label
					NumVars = Std.MdlR(i).DegreesOfFreedom(k).NumVars
					Std.GR(i).Guids(iGU).Name = ModelKernels.JoinMatchingParts(Label, TermName, NumVars, Std.MdlR(i).DegreesOfFreedom(k).VarId, NameId)
					Std.GR(i).Guids(iGU).Terms2(1).GUid = iFound
				Else
					Std.MdlR(i).DegreesOfFreedom(k).GUid = iFound
					Std.GR(i).Guids(iGU).Terms2(1).GUid = iFound
				End If
			Next k
		Next i

		' Add the off-diagonal terms for structured random statements
		For i = 1 To Std.NumRandom
			If Std.Random(i).iStructure > 0 Then
				NumGU = Std.GR(i).NumGU
				' n single terms give n(n-1)/2 paired items. For example, 3 singles give ids 4, 5
				' and 6, for the pairs (1,2), (1,3) and (2,3).
				For i1 = 1 To NumGU - 1
					For i2 = i1 + 1 To NumGU
						Std.GR(i).NumGU = Std.GR(i).NumGU + 1
						If Std.GR(i).NumGU > Std.GR(i).MaxG Then
							Std.GR(i).MaxG = Std.GR(i).NumGU + 100
							ReDim Preserve Std.GR(i).Guids(Std.GR(i).MaxG)
							For x = 0 To Std.GR(i).MaxG
								ReDim Preserve Std.GR(i).Guids(x).Terms2(2)
							Next x
						End If

						iNew = Std.GR(i).NumGU
						' The pair's name joins the two single-term names with a resource string
						' between them.
						Std.GR(i).Guids(iNew).Name = Std.GR(i).Guids(i1).Name & StringTable5.GetResourceId(318269) & Std.GR(i).Guids(i2).Name
						Std.GR(i).Guids(iNew).NumTrms = 2
						Std.GR(i).Guids(iNew).GroupVar = CType(Std.Random(i).GroupVar.Clone(), MxM_VarType)
						Std.GR(i).Guids(iNew).Terms2(1) = CType(Std.GR(i).Guids(i1).Terms2(1).Clone(), MxM_GMatrixType)
						Std.GR(i).Guids(iNew).Terms2(2) = CType(Std.GR(i).Guids(i2).Terms2(1).Clone(), MxM_GMatrixType)
						Std.GR(i).OffDiag = 1
					Next i2
				Next i1

				ReDim Preserve Std.GR(i).Guids(Std.GR(i).NumGU)
				For x = 0 To Std.GR(i).NumGU
					ReDim Preserve Std.GR(i).Guids(x).Terms2(2)
				Next x
			End If
		Next i

		' Build the list of non-zero elements of G
		For i = 1 To Std.NumRandom
			Std.GR(i).NonZero2.NumNonZero = 0
			Std.GR(i).NonZero2.MaxNZ = 100
			ReDim Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.MaxNZ)

			For g = 1 To Std.MdlR(i).NumXs
				' Each X column gets a diagonal entry carrying its own G-term id.
				Std.GR(i).NonZero2.NumNonZero = Std.GR(i).NonZero2.NumNonZero + 1
				If Std.GR(i).NonZero2.NumNonZero > Std.GR(i).NonZero2.MaxNZ Then
					Std.GR(i).NonZero2.MaxNZ = Std.GR(i).NonZero2.NumNonZero + 100
					ReDim Preserve Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.MaxNZ)
				End If
				Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero).GCol = g
				Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero).GRow = g
				Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero).GUid = Std.MdlR(i).DegreesOfFreedom(g).GUid
			Next g

			If Std.Random(i).iStructure > 0 Then
				For g = 1 To Std.MdlR(i).NumXs
					For i2 = g + 1 To Std.MdlR(i).NumXs
						iFound = ModelKernels.FindMatchingGroup(i, g, i2, Std)
						' Only a result of 1 or more adds an off-diagonal entry.
						If iFound >= 1 Then
							Std.GR(i).NonZero2.NumNonZero = Std.GR(i).NonZero2.NumNonZero + 1
							If Std.GR(i).NonZero2.NumNonZero > Std.GR(i).NonZero2.MaxNZ Then
								Std.GR(i).NonZero2.MaxNZ = Std.GR(i).NonZero2.NumNonZero + 100
								ReDim Preserve Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.MaxNZ)
							End If
							Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero).GCol = g
							Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero).GRow = i2
							Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero).GUid = iFound
						End If
					Next i2
				Next g
			End If

			ReDim Preserve Std.GR(i).NonZero2.NonZero(Std.GR(i).NonZero2.NumNonZero)
		Next i
	End Sub

	''' <summary>
	''' Sets the model's column count: ModelKind.NumXs, plus 1 when NoInt is nonzero. From it come
	''' DStart, DEnd, RVIDOFF and NumParms, and Dij is an identity map. For example, NumXs 5 with
	''' NoInt 1 gives NumXs = 6, DStart = DEnd = 5, and NumParms = RVIDOFF = 6.
	''' </summary>
	Sub BuildIndexMaps(ByRef Std As MxM_Type, ByRef p As PanelFrm)
		Dim i, g, Offset As Integer
		Dim j As Object

		If Std.MR.ModelKind.NoInt = 0 Then
			Std.MR.NumXs = Std.MR.ModelKind.NumXs
		Else
			Std.MR.NumXs = Std.MR.ModelKind.NumXs + 1
		End If
		'
		Std.MR.DStart = Std.MR.NumXs - 1
		Std.MR.DEnd = Std.MR.DStart
		Std.MR.RVIDOFF = Std.MR.NumXs
		Std.MR.NumParms = Std.MR.DEnd + 1

		ReDim Std.MR.Dij(Std.MR.NumParms)

		For i = 1 To Std.MR.NumParms
			Std.MR.Dij(i) = i
		Next

		MatrixOps.MapIndexToBlockChecked(Std.MR.NumXs, Std.MR.NumXs, Std.MR.Cd, Std.MR.CurD)

		ReDim Std.MR.BlockPosition(Std.MR.NumXs, Std.MR.NumXs)
		ReDim Std.MR.BlockIndex(Std.MR.NumXs, Std.MR.NumXs)

		' Both index ranges start at 0, so row and column 0 also get a stored block index and
		' offset from MapIndexToBlock.
		For g = 0 To Std.MR.NumXs
			For j = 0 To Std.MR.NumXs
				MatrixOps.MapIndexToBlock(g, j, i, Offset)
				Std.MR.BlockIndex(g, j) = i
				Std.MR.BlockPosition(g, j) = Offset
			Next j
		Next g
	End Sub
End Module
End Namespace
