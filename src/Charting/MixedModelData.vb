' Declares the serializable value types that hold the state of a mixed-model fit: model terms and
' factors, G and R covariance layouts, per-subject data, optimizer settings, candidate pools and
' the top-level MxM_Type record. None of them has any behaviour except Clone. Clone deep-copies a
' structure so that the copy and the original share no arrays: scalars are assigned, arrays of
' numbers are copied with Array.Clone, and arrays of structures are rebuilt one element at a time
' through each element's own Clone. Structures without Clone (MxM_Type, MxM_MDLType, MxM_TermType,
' MxM_SubjectType and others) still share their arrays when copied by plain assignment.
Namespace Charting
''' <summary>
''' Only structure declarations live here, so the module adds no shared state. Visual Basic promotes
''' types nested in a Module to the enclosing namespace, so they can be named without the module
''' prefix.
''' </summary>
Module MixedModelData
#Region "  MxM Structures  "
	''' <summary>
	''' MxM_Type.Power is a four-dimensional array of this structure. The fields are plain values,
	''' so copying by assignment already gives a fully independent copy.
	''' </summary>
	<Serializable()> Public Structure SimulationType
		Dim Alpha As Double
		Dim NumSimulations As Integer
		Dim NumRejects As Integer
		Dim SampleSize As Integer
		Dim Power As Double
	End Structure

	''' <summary>
	''' Type and internalType are both plain Integer codes. Nothing in this file checks which values
	''' they may hold or how the two relate.
	''' </summary>
	<Serializable()> Public Structure MxM_FactorType ' MxM Factor Type
		Dim VarName As String
		Dim VarNo As Integer ' Variable Number
		Dim [Type] As Integer ' Quantitative, Qualitative, Nested(ie=1,2,2)
		Dim internalType As Integer ' Quantitative, Qualitative, Nested(ie=1,2,2)
	End Structure

	''' <summary>
	''' Has no Clone. Assigning one MxM_MDLType to another copies the scalars and the GroupVar
	''' value, but both copies keep the same Terms array.
	''' </summary>
	<Serializable()> Public Structure MxM_MDLType
		Dim GroupVar As MxM_VarType
		Dim FormError As String
		Dim Intercept As Integer 'indicator to show whether the intercept is estimated or not
		Dim Mdl As String
		Dim MaxOrder As Integer
		Dim NumTerms As Integer
		Dim OutModel As String
		Dim iStructure As Integer
		Dim SubjectVar As Integer
		Dim Terms() As MxM_TermType
	End Structure

	''' <summary>
	''' Holds one candidate solution of the fit: estimates, covariance pieces, likelihood and
	''' per-subject matrices. MxM_Type keeps arrays of these (Pool, Pool1) and single ones
	''' (PoolBest, PoolBest1), so copying one into another by assignment would share every array
	''' unless Clone is used.
	''' </summary>
	<Serializable()> Public Structure MxM_PoolType
		Implements ICloneable
		Dim Azero As Double
		Dim Beta2() As Double
		Dim EVE As Double
		Dim Deriv2 As MxM_DerivType
		Dim GR() As MxM_GrType
		Dim GOkay As Integer
		Dim SubjectData2 As MxM_SData2Type
		Dim LnV As Double
		Dim Likelihood As Double
		Dim LikeTrouble As Integer
		Dim NumRepeated As Integer
		Dim NumPerms As Integer
		Dim NumSubjectVis As Integer
		Dim NumB As Integer

		Dim ParmR() As MxM_RpType
		Dim Perm() As MxM_PermType

		Dim RDim As Integer
		Dim ROKay As Integer
		Dim RAllDiag As Integer
		Dim Sigma2 As Double
		Dim Subject() As MxM_ViType

		Dim TmU2() As Double
		Dim XVX(,) As Double
		Dim XvX1(,) As Double
		Dim XVY() As Double
		Dim YVY As Double

		''' <summary>
		''' Builds the copy field by field in declaration order. Each array field that is Nothing
		''' stays Nothing in the copy, so a partly filled pool clones without error. For example, a
		''' pool with Beta2 set and TmU2 unset yields a copy with its own Beta2 array and TmU2 still
		''' Nothing.
		''' </summary>
		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_PoolType
			copy.Azero = Azero
			' Array.Clone is enough for Double arrays. The elements are values, so the new array
			' shares nothing with the old one.
			If Beta2 IsNot Nothing Then copy.Beta2 = CType(Beta2.Clone(), Double())
			copy.EVE = EVE
			' Deriv2 is a structure field and so is never Nothing, which is why no null check
			' comes first. Its own Clone copies its arrays.
			copy.Deriv2 = CType(Deriv2.Clone(), MxM_DerivType)
			If GR IsNot Nothing Then
				' A plain Array.Clone of an array of structures would copy each element's value,
				' but the arrays inside those elements would still be shared. Each element is
				' therefore cloned separately.
				Dim upper As Integer = GR.GetUpperBound(0)
				' ReDim with the source's upper bound gives the same length, because Visual Basic
				' arrays start at zero. A GR of three groups has upper bound 2, and the copy gets
				' indices 0 through 2.
				ReDim copy.GR(upper)
				For i As Integer = 0 To upper
					copy.GR(i) = CType(GR(i).Clone(), MxM_GrType)
				Next
			End If
			copy.GOkay = GOkay
			' SubjectData2 is a value-type field, so it is cloned without a null check, just like
			' Deriv2.
			copy.SubjectData2 = CType(SubjectData2.Clone(), MxM_SData2Type)
			copy.LnV = LnV
			copy.Likelihood = Likelihood
			copy.LikeTrouble = LikeTrouble
			copy.NumRepeated = NumRepeated
			copy.NumPerms = NumPerms
			copy.NumSubjectVis = NumSubjectVis
			copy.NumB = NumB
			If ParmR IsNot Nothing Then
				' Same per-element copy as GR. MxM_RpType holds its own nested Groups array, which
				' would otherwise end up shared.
				Dim upper As Integer = ParmR.GetUpperBound(0)
				ReDim copy.ParmR(upper)
				For i As Integer = 0 To upper
					copy.ParmR(i) = CType(ParmR(i).Clone(), MxM_RpType)
				Next
			End If
			If Perm IsNot Nothing Then
				' Each MxM_PermType element owns a Group array and an RMatrix, so the elements are
				' cloned one by one.
				Dim upper As Integer = Perm.GetUpperBound(0)
				ReDim copy.Perm(upper)
				For i As Integer = 0 To upper
					copy.Perm(i) = CType(Perm(i).Clone(), MxM_PermType)
				Next
			End If
			copy.RDim = RDim
			copy.ROKay = ROKay
			copy.RAllDiag = RAllDiag
			copy.Sigma2 = Sigma2
			If Subject IsNot Nothing Then
				' Each subject's ViMatrix is a separate array, so every element is cloned rather
				' than copying the array as a whole.
				Dim upper As Integer = Subject.GetUpperBound(0)
				ReDim copy.Subject(upper)
				For i As Integer = 0 To upper
					copy.Subject(i) = CType(Subject(i).Clone(), MxM_ViType)
				Next
			End If
			If TmU2 IsNot Nothing Then copy.TmU2 = CType(TmU2.Clone(), Double())
			' Array.Clone on a two-dimensional array keeps both dimensions and bounds. The result
			' can be cast straight back to Double(,).
			If XVX IsNot Nothing Then copy.XVX = CType(XVX.Clone(), Double(,))
			If XvX1 IsNot Nothing Then copy.XvX1 = CType(XvX1.Clone(), Double(,))
			If XVY IsNot Nothing Then copy.XVY = CType(XVY.Clone(), Double())
			copy.YVY = YVY
			' The structure is returned boxed as Object. Callers need CType back to MxM_PoolType
			' to get a usable value.
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Holds only scalar settings and counters for the Newton-Raphson and Fisher-scoring
	''' iterations. Having no arrays, it needs no Clone: assignment copies everything.
	''' </summary>
	<Serializable()> Public Structure MxM_NewtonType
		Dim Azero As Double
		Dim BestInd As Integer
		Dim BestLike As Double
		Dim iter As Integer
		Dim Lambda As Double
		Dim LastLike As Double
		Dim Likelihood As Double
		Dim MaxNRIters As Integer
		Dim MaxFSIters As Integer
		Dim NumNRIters As Integer
		Dim NumFSIters As Integer
		Dim MaxIters As Integer
		Dim SumInc As Double
		Dim SumLikeInc As Double
		Dim SumParms As Double
	End Structure

	''' <summary>
	''' All fields are scalars, so assignment is a full copy. The iteration limits, mutation factors
	''' and seed are stored here but are used elsewhere.
	''' </summary>
	<Serializable()> Public Structure MxM_DEType
		Dim Inheritance As Double
		Dim iter As Integer
		Dim Mutate As Double
		Dim Mutate1 As Double
		Dim MaxIters As Integer
		Dim MutDecrease As Double
		Dim MinIters As Integer
		Dim MaxObj As Double
		Dim MinObj As Double
		Dim NumInd As Integer
		Dim NumInitialPool As Integer
		Dim NumIndPerParm As Integer
		Dim NumParms As Integer
		Dim NumSupers As Integer
		Dim Range As Double
		Dim RelChange As Double
		Dim Seed As Integer
		Dim superiter As Integer
		Dim Time As Double

	End Structure

	''' <summary>
	''' Has no Clone. Copies made by assignment share the Vars array, so changing one term's Vars
	''' through a copy also changes the original.
	''' </summary>
	<Serializable()> Public Structure MxM_TermType
		Dim Name As String
		Dim NumVars As Integer
		Dim Vars() As MxM_FactorType
	End Structure

	''' <summary>
	''' Used both on its own as MxM_Type.Deriv and inside each pool as Deriv2. Clone copies its
	''' three Double arrays independently.
	''' </summary>
	<Serializable()> Public Structure MxM_DerivType
		Implements ICloneable
		Dim Index As Integer ' Which derivative we are working on
		Dim Prec As Double
		Dim DVector() As Double
		Dim VarCov() As Double
		Dim VarCovInverse() As Double
		Dim VarCovDeterminant As Double

		''' <summary>
		''' Index, Prec and VarCovDeterminant are scalars and are assigned. The three vectors are
		''' copied only when present, so an unset vector stays Nothing.
		''' </summary>
		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_DerivType
			copy.Index = Index
			copy.Prec = Prec
			If DVector IsNot Nothing Then copy.DVector = CType(DVector.Clone(), Double())
			If VarCov IsNot Nothing Then copy.VarCov = CType(VarCov.Clone(), Double())
			If VarCovInverse IsNot Nothing Then copy.VarCovInverse = CType(VarCovInverse.Clone(), Double())
			copy.VarCovDeterminant = VarCovDeterminant
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Describes one G covariance block: its group variable, per-level group matrices, Guids and
	''' the list of non-zero G elements. Several of its members contain arrays of their own, so
	''' Clone has to recurse through them.
	''' </summary>
	<Serializable()> Public Structure MxM_GrType
		Implements ICloneable
		Dim GDMatrices() As MatrixOps.MatrixType
		Dim GroupVar As MxM_VarType
		Dim IStart As Integer
		Dim Groups() As MxM_G_GrpType
		Dim N As Integer
		Dim NumGrpLevels As Integer
		Dim iStructure As Integer

		Dim MaxG As Integer
		Dim GDimension As Integer

		Dim NumGU As Integer
		Dim NumGUDiag As Integer
		Dim OffDiag As Integer
		Dim Guids() As MxM_GuidType
		Dim NonZero2 As GNonZeroList

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_GrType
			' The copy of each MatrixOps.MatrixType goes through that type's own Clone. How deep
			' that copy goes is decided there.
			If GDMatrices IsNot Nothing Then
				Dim upper As Integer = GDMatrices.GetUpperBound(0)
				ReDim copy.GDMatrices(upper)
				For i As Integer = 0 To upper
					copy.GDMatrices(i) = CType(GDMatrices(i).Clone(), MatrixOps.MatrixType)
				Next
			End If
			' GroupVar is a structure, so it is cloned without a null check. This also copies the
			' FactorType it holds through that type's Clone.
			copy.GroupVar = CType(GroupVar.Clone(), MxM_VarType)
			copy.IStart = IStart
			' Each MxM_G_GrpType holds a ParmG vector and a GMatrix, so every element is cloned to
			' keep those arrays separate.
			If Groups IsNot Nothing Then
				Dim upper As Integer = Groups.GetUpperBound(0)
				ReDim copy.Groups(upper)
				For i As Integer = 0 To upper
					copy.Groups(i) = CType(Groups(i).Clone(), MxM_G_GrpType)
				Next
			End If
			copy.N = N
			copy.NumGrpLevels = NumGrpLevels
			copy.iStructure = iStructure
			copy.MaxG = MaxG
			copy.GDimension = GDimension
			copy.NumGU = NumGU
			copy.NumGUDiag = NumGUDiag
			copy.OffDiag = OffDiag
			If Guids IsNot Nothing Then
				Dim upper As Integer = Guids.GetUpperBound(0)
				ReDim copy.Guids(upper)
				For i As Integer = 0 To upper
					copy.Guids(i) = CType(Guids(i).Clone(), MxM_GuidType)
				Next
			End If
			' NonZero2 is a structure field and is cloned directly. Its NonZero array is rebuilt
			' element by element inside GNonZeroList.Clone.
			copy.NonZero2 = CType(NonZero2.Clone(), GNonZeroList)
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Contains only scalars and Double arrays, so Array.Clone on each array gives a complete
	''' independent copy.
	''' </summary>
	<Serializable()> Public Structure MxM_G_GrpType
		Implements ICloneable
		Dim ParmG() As Double
		Dim GMatrix(,) As Double
		Dim GOkay As Integer
		Dim LogGDet As Double

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_G_GrpType
			If ParmG IsNot Nothing Then copy.ParmG = CType(ParmG.Clone(), Double())
			If GMatrix IsNot Nothing Then copy.GMatrix = CType(GMatrix.Clone(), Double(,))
			copy.GOkay = GOkay
			copy.LogGDet = LogGDet
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Groups the Z-matrix terms under one G identifier. NumTrms is copied as a number and is not
	''' checked against the length of Terms2.
	''' </summary>
	<Serializable()> Public Structure MxM_GuidType
		Implements ICloneable

		Dim GroupVar As MxM_VarType
		Dim Name As String

		Dim NumTrms As Integer
		Dim Terms2() As MxM_GMatrixType

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_GuidType
			copy.GroupVar = CType(GroupVar.Clone(), MxM_VarType)
			copy.Name = Name
			copy.NumTrms = NumTrms
			' Each MxM_GMatrixType holds its own Var array, so the terms are cloned one at a time.
			If Terms2 IsNot Nothing Then
				Dim upper As Integer = Terms2.GetUpperBound(0)
				ReDim copy.Terms2(upper)
				For i As Integer = 0 To upper
					copy.Terms2(i) = CType(Terms2(i).Clone(), MxM_GMatrixType)
				Next
			End If
			Return copy
		End Function

	End Structure
	''' <summary>
	''' Four Integer fields and nothing else. Clone only has to assign them.
	''' </summary>
	<Serializable()> Public Structure MxM_GElementType
		Implements ICloneable
		Dim GUid As Integer
		Dim GRow As Integer
		Dim GCol As Integer
		Dim Group As Integer

		Public Function Clone() As Object Implements ICloneable.Clone
			' Declaring a structure variable without New still gives a zero-initialized value, so
			' the copy starts out empty before its fields are filled.
			Dim copy As MxM_GElementType
			copy.GUid = GUid
			copy.GRow = GRow
			copy.GCol = GCol
			copy.Group = Group
			Return copy
		End Function
	End Structure
	''' <summary>
	''' MaxNZ and NumNonZero are copied as they stand. The NonZero array is copied up to its full
	''' upper bound, whatever count NumNonZero records.
	''' </summary>
	<Serializable()> Public Structure GNonZeroList
		Implements ICloneable
		Dim MaxNZ As Integer 'Max number of nonzero elements in the G matrices
		Dim NumNonZero As Integer 'Total number of nonzero elements in the G matrices
		Dim NonZero() As MxM_GElementType

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New GNonZeroList
			copy.MaxNZ = MaxNZ
			copy.NumNonZero = NumNonZero
			' When NonZero is Nothing, the copy's NonZero is left Nothing, while MaxNZ and
			' NumNonZero are still copied.
			If NonZero IsNot Nothing Then
				Dim upper As Integer = NonZero.GetUpperBound(0)
				ReDim copy.NonZero(upper)
				For i As Integer = 0 To upper
					copy.NonZero(i) = CType(NonZero(i).Clone(), MxM_GElementType)
				Next
			End If
			Return copy
		End Function
	End Structure
	''' <summary>
	''' GroupIds, RowIndices and ZValues are copied independently of N. A copy keeps whatever
	''' lengths the source arrays had, even if they disagree with N.
	''' </summary>
	<Serializable()> Public Structure MxM_ZiRowType 'One Level's Zi stuff
		Implements ICloneable
		Dim GroupIds() As Integer 'group identifier
		Dim RowIndices() As Integer 'row of zi
		Dim N As Integer 'length of the arrays above
		Dim ZValues() As Double '(1 * ZiNCol)

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_ZiRowType
			If GroupIds IsNot Nothing Then copy.GroupIds = CType(GroupIds.Clone(), Integer())
			If RowIndices IsNot Nothing Then copy.RowIndices = CType(RowIndices.Clone(), Integer())
			copy.N = N
			If ZValues IsNot Nothing Then copy.ZValues = CType(ZValues.Clone(), Double())
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Clone copies GUid and NumVars as values and rebuilds Var element by element. Each
	''' MxM_VarType holds a FactorType that needs its own Clone.
	''' </summary>
	<Serializable()> Public Structure MxM_GMatrixType
		Implements ICloneable
		Dim GUid As Integer ' Z Matrix Unique Id
		Dim NumVars As Integer ' Number of variables in this Z MAtrix
		Dim Var() As MxM_VarType ' Variables which make up the Z matrix

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_GMatrixType
			copy.GUid = GUid
			copy.NumVars = NumVars
			If Var IsNot Nothing Then
				Dim upper As Integer = Var.GetUpperBound(0)
				ReDim copy.Var(upper)
				For i As Integer = 0 To upper
					copy.Var(i) = CType(Var(i).Clone(), MxM_VarType)
				Next
			End If
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Used as the GroupVar of several other types. Its Clone is what those types call to deep-copy
	''' their group variable.
	''' </summary>
	<Serializable()> Public Structure MxM_VarType 'one variable in a G GUID
		Implements ICloneable
		Dim VarId As Integer ' variable's factor definition number
		Dim IRawPos As Integer
		Dim Level As Integer ' Level is the current rowfactor level
		Dim NumLevels As Integer ' Number of levels for the matrix (the row factor).
		Dim [Type] As Integer
		Dim Var As PassStructures.FactorType

		Public Function Clone() As Object Implements ICloneable.Clone
			' As in MxM_GElementType, the variable starts zero-initialized without New, and every
			' field is then set.
			Dim copy As MxM_VarType
			copy.VarId = VarId
			copy.IRawPos = IRawPos
			copy.Level = Level
			copy.NumLevels = NumLevels
			' Me.Type is written because Type is a reserved word. A bare Type here would not name
			' the field declared as [Type].
			copy.Type = Me.Type
			' Var is a value-type field, so it is copied through PassStructures.FactorType's own
			' Clone with no null check.
			copy.Var = CType(Var.Clone(), PassStructures.FactorType)
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Wraps one array of Zi rows. Each row owns three arrays, so Clone copies the rows one by one.
	''' </summary>
	<Serializable()> Public Structure MxM_ZrType
		Implements ICloneable
		Dim Rows() As MxM_ZiRowType

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_ZrType
			If Rows IsNot Nothing Then
				Dim upper As Integer = Rows.GetUpperBound(0)
				ReDim copy.Rows(upper)
				For i As Integer = 0 To upper
					copy.Rows(i) = CType(Rows(i).Clone(), MxM_ZiRowType)
				Next
			End If
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Holds one R-matrix group's pattern, its parameter index lists, its diagonal and correlation
	''' values, and a grid of derivative details. Clone copies the flat arrays with Array.Clone and
	''' the ViiDetails grid cell by cell.
	''' </summary>
	<Serializable()> Public Structure MxM_RpGrpType
		Implements ICloneable
		Dim RDimension As Integer ' Dimension of R (Nj)
		Dim Pattern As Integer ' Pattern Type Number
		Dim Hetero As Integer ' Is it Heterogeneous (1=yes)
		Dim NDiag As Integer
		Dim NCorr As Integer
		Dim PListDiag() As Integer
		Dim PListCorr() As Integer
		Dim Diag() As Double
		Dim Corr() As Double
		Dim RMatrix(,) As Double ' Matrix of Correlation Estimates
		Dim ViiDetails(,) As MxM_ViiDetailType 'Derivatives of Vi by row and column of R matrix

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_RpGrpType
			copy.RDimension = RDimension
			copy.Pattern = Pattern
			copy.Hetero = Hetero
			copy.NDiag = NDiag
			copy.NCorr = NCorr
			If PListDiag IsNot Nothing Then copy.PListDiag = CType(PListDiag.Clone(), Integer())
			If PListCorr IsNot Nothing Then copy.PListCorr = CType(PListCorr.Clone(), Integer())
			If Diag IsNot Nothing Then copy.Diag = CType(Diag.Clone(), Double())
			If Corr IsNot Nothing Then copy.Corr = CType(Corr.Clone(), Double())
			If RMatrix IsNot Nothing Then copy.RMatrix = CType(RMatrix.Clone(), Double(,))
			' ViiDetails is a two-dimensional array of structures. Both upper bounds are read, and
			' a nested loop clones every cell. A 3 by 3 grid has upper bounds 2 and 2, and all
			' nine cells are cloned.
			If ViiDetails IsNot Nothing Then
				Dim upper1 As Integer = ViiDetails.GetUpperBound(0)
				Dim upper2 As Integer = ViiDetails.GetUpperBound(1)
				ReDim copy.ViiDetails(upper1, upper2)
				For i As Integer = 0 To upper1
					For j As Integer = 0 To upper2
						copy.ViiDetails(i, j) = CType(ViiDetails(i, j).Clone(), MxM_ViiDetailType)
					Next
				Next
			End If
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Each cell owns a Parm array of structures and a DMatrix. Clone rebuilds Parm element by
	''' element and copies DMatrix with Array.Clone.
	''' </summary>
	<Serializable()> Public Structure MxM_ViiDetailType 'This is the I individuals Deriavtive of Vi
		Implements ICloneable
		Dim Formula As Integer
		Dim Parm() As MxM_DerivViiType 'Formula stuff for each parameter
		Dim DMatrix(,) As Double

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_ViiDetailType
			copy.Formula = Formula
			If Parm IsNot Nothing Then
				Dim upper As Integer = Parm.GetUpperBound(0)
				ReDim copy.Parm(upper)
				For i As Integer = 0 To upper
					copy.Parm(i) = CType(Parm(i).Clone(), MxM_DerivViiType)
				Next
			End If
			If DMatrix IsNot Nothing Then copy.DMatrix = CType(DMatrix.Clone(), Double(,))
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Only scalar fields, so Clone is a straight field copy. It starts from a zero-initialized
	''' variable declared without New.
	''' </summary>
	<Serializable()> Public Structure MxM_DerivViiType
		Implements ICloneable
		Dim Coef As Double 'multiplication factor for the particular row ( sigma2 for correlation matrices)
		Dim PListId As Integer 'which parameter in the parameter list the derivative is associated with.
		Dim Power As Double
		Dim Value As Double

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As MxM_DerivViiType
			copy.Coef = Coef
			copy.PListId = PListId
			copy.Power = Power
			copy.Value = Value
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Group and RMatrix are numeric arrays. Clone copies each with Array.Clone when it is present.
	''' </summary>
	<Serializable()> Public Structure MxM_PermType
		Implements ICloneable
		Dim Group() As Integer
		Dim RMatrix(,) As Double ' Matrix of Correlation Estimates

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_PermType
			If Group IsNot Nothing Then copy.Group = CType(Group.Clone(), Integer())
			If RMatrix IsNot Nothing Then copy.RMatrix = CType(RMatrix.Clone(), Double(,))
			Return copy
		End Function
	End Structure

	''' <summary>
	''' NumGroups is copied as a number and is not checked against the length of Groups. Repeated2,
	''' a structure, is cloned with no null check.
	''' </summary>
	<Serializable()> Public Structure MxM_RpType
		Implements ICloneable
		Dim NumGroups As Integer
		Dim Groups() As MxM_RpGrpType
		Dim Repeated2 As MxM_RepeatedType

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_RpType
			copy.NumGroups = NumGroups
			If Groups IsNot Nothing Then
				Dim upper As Integer = Groups.GetUpperBound(0)
				ReDim copy.Groups(upper)
				For i As Integer = 0 To upper
					copy.Groups(i) = CType(Groups(i).Clone(), MxM_RpGrpType)
				Next
			End If
			copy.Repeated2 = CType(Repeated2.Clone(), MxM_RepeatedType)
			Return copy
		End Function
	End Structure

	''' <summary>
	''' PatternName is a String. Strings cannot be changed in place, so sharing the reference in the
	''' copy is harmless, while GroupVar is cloned.
	''' </summary>
	<Serializable()> Public Structure MxM_RepeatedType
		Implements ICloneable
		Dim Heterogeneous As Integer
		Dim Pattern As Integer
		Dim PatternName As String
		Dim GroupVar As MxM_VarType

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As MxM_RepeatedType
			copy.Heterogeneous = Heterogeneous
			copy.Pattern = Pattern
			copy.PatternName = PatternName
			copy.GroupVar = CType(GroupVar.Clone(), MxM_VarType)
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Holds one subject's design and response data: fixed-effect rows in Xi and XCi, responses in
	''' Yi, and sparse Zi and Ri rows. Every array is copied only when present, so subjects that
	''' were never filled clone to the same empty state.
	''' </summary>
	<Serializable()> Public Structure MxM_SDataType
		Implements ICloneable
		Dim Subject As Integer 'current subject
		Dim ObsCount As Integer 'number of observations in subject
		Dim NonZeroCount As Integer 'number of random effects in subject data
		Dim NX As Integer 'width of Xi matrix
		Dim Ri() As MxM_ZiRowType 'matrix of correlation errors within subject
		Dim Row() As Integer
		Dim Xi(,) As Double 'original X data column* Preditor variables (Ni by NX)
		Dim XCi(,) As Double 'Xi data adjusted for covariance parameters (Ni by NX)
		Dim Yi() As Double '(Ni by 1)
		Dim EI(,) As Double '(Ni by 1)
		Dim Zi() As MxM_ZiRowType '(Ni by q) rows of Zi data
		Dim Zr() As MxM_ZrType 'Subsets of Zi for G Guids Nesting

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_SDataType
			copy.Subject = Subject
			copy.ObsCount = ObsCount
			copy.NonZeroCount = NonZeroCount
			copy.NX = NX
			' Ri and Zi are arrays of MxM_ZiRowType, each owning three arrays. They are rebuilt
			' element by element rather than copied with Array.Clone.
			If Ri IsNot Nothing Then
				Dim upper As Integer = Ri.GetUpperBound(0)
				ReDim copy.Ri(upper)
				For i As Integer = 0 To upper
					copy.Ri(i) = CType(Ri(i).Clone(), MxM_ZiRowType)
				Next
			End If
			If Row IsNot Nothing Then copy.Row = CType(Row.Clone(), Integer())
			If Xi IsNot Nothing Then copy.Xi = CType(Xi.Clone(), Double(,))
			If XCi IsNot Nothing Then copy.XCi = CType(XCi.Clone(), Double(,))
			If Yi IsNot Nothing Then copy.Yi = CType(Yi.Clone(), Double())
			If EI IsNot Nothing Then copy.EI = CType(EI.Clone(), Double(,))
			If Zi IsNot Nothing Then
				Dim upper As Integer = Zi.GetUpperBound(0)
				ReDim copy.Zi(upper)
				For i As Integer = 0 To upper
					copy.Zi(i) = CType(Zi(i).Clone(), MxM_ZiRowType)
				Next
			End If
			' Each MxM_ZrType element holds its own Rows array, which MxM_ZrType.Clone copies in
			' turn.
			If Zr IsNot Nothing Then
				Dim upper As Integer = Zr.GetUpperBound(0)
				ReDim copy.Zr(upper)
				For i As Integer = 0 To upper
					copy.Zr(i) = CType(Zr(i).Clone(), MxM_ZrType)
				Next
			End If
			Return copy
		End Function
	End Structure

	''' <summary>
	''' ObsCount is copied as a number. ViMatrix is copied only when it is set.
	''' </summary>
	<Serializable()> Public Structure MxM_ViType
		Implements ICloneable
		Dim ObsCount As Integer ' Responses for Subject I (Ni x 1)
		Dim ViMatrix(,) As Double ' FORMULA VECTORS (conc. dimension of number of derivs)

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_ViType
			copy.ObsCount = ObsCount
			If ViMatrix IsNot Nothing Then copy.ViMatrix = CType(ViMatrix.Clone(), Double(,))
			Return copy
		End Function
	End Structure

	''' <summary>
	''' The top-level record for one analysis: inputs, settings, display flags, pools, per-subject
	''' data and results. It has no Clone, so assigning it copies the scalars and nested structure
	''' values but leaves every array, including Pool, S, GR and Subject, shared between the two
	''' copies.
	''' </summary>
	<Serializable()> Public Structure MxM_Type
		Dim Alpha As Double
		Dim Alphas() As Double ' Alphas sent in to MxM_Main
		Dim Azero As Double
		Dim BestInd As Integer 'Index of best individual in de pool.
		Dim Beta() As Double
		Dim Block1() As MxM_SubjectType
		Dim Block2() As MxM_SubjectType
		Dim BlockPos() As Integer ' Holds the measurement numbers to be split into blocks
		Dim C() As PassStructures.PassChartType
		Dim CorrPositive As Integer
		Dim Combo As Integer
		Dim Dbl As Integer ' Precision
		Dim DE As MxM_DEType
		Dim Deriv As MxM_DerivType 'type for the derivative
		Dim DFmtB As String ' Format for B printing
		Dim DFmtP As String ' Format for P printing
		Dim DFmtM As String
		Dim DFmtL As String
		Dim DFmtV As String
		Dim DFmtT As String
		Dim DFmtLk As String
		Dim DFmtCv As String
		Dim Fixed As MxM_MDLType
		Dim FormError As String ' general variable for holding error message on command
		Dim GR() As MxM_GrType ' G and R matrix types
		Dim Grouping As Integer
		' Grouping for estimation of the covariances.
		' Could be dual (=2) or triple (=3).
		Dim Hat As MxM_HatType
		Dim HortAxis As Integer
		Dim Hy As MxM_SData2Type
		Dim InFlag As Integer
		Dim jAlpha As Integer
		Dim jTrm As Integer
		Dim LastObj As Double
		Dim LikeType As Integer
		Dim LikeName As String
		Dim Lvars() As PassStructures.FactorType 'Levels of the factors are characters
		Dim MSE As Double
		Dim MaxNi As Integer
		Dim MaxTimeDiff As Double
		Dim Mdl As LinearModelTypes.MdlInType ' model stuff, type in X data.
		Dim MdlF As LinearModelTypes.MdlModelType
		Dim MdlR() As LinearModelTypes.MdlModelType
		Dim Min As LinearModelTypes.SubjectStats
		Dim MR As DesignTypes.AnalysisState
		Dim NArray As Integer 'NArray = 1 if array was Dimed
		Dim Nr As MxM_NewtonType ' Main Newton Raphson type that Newton holds the results in.
		Dim NT As Integer ' number of new trend vars
		Dim NumAlphas As Integer

		Dim NumBlocks() As Integer
		Dim NumGReTries As Integer
		Dim NumLVars As Integer ' gets set equal to lvar
		Dim NumPlist As Integer
		Dim NumPlots1 As Integer 'Number of Mean Profile Plots
		Dim NumPlots2 As Integer 'Number of Subject Specific Plots
		Dim NumPlots3 As Integer 'Number of Residual live plots
		Dim NumMeanPlots As Integer
		Dim NumSubjectPlots As Integer
		Dim NumRandom As Integer  'Needed for  mdlrfitP subroutine
		Dim NumRepeated As Integer 'Needed for  mdlrfitP subroutine
		Dim NumVars As Integer 'Needed for  mdlrfitP subroutine
		Dim NumSims As Integer
		Dim NumSubjects As Integer 'number of subjects in the study
		Dim NX As Integer
		Dim NW As Integer
		Dim nz As Integer 'random constant
		Dim NTmU As Integer
		Dim P() As PassStructures.PassPlotType ' number of graphs that can be drawn with the results.
		Dim PList() As MxM_IndexType ' where this particular derivative is in the list
		''' <summary>
		''' Pool and Pool1 are separate arrays. Keeping Pool1's entries independent of Pool needs
		''' MxM_PoolType.Clone for each entry, not assignment alone.
		''' </summary>
		Dim Pool() As MxM_PoolType
		Dim PoolBest As MxM_PoolType 'holds the best overall estimate
		Dim Pool1() As MxM_PoolType ' Stores the pool info from the last iteration
		Dim PoolBest1 As MxM_PoolType 'holds the best overall estimate from last time
		Dim Power(,,,) As SimulationType
		Dim Random() As MxM_MDLType
		Dim RandomType As Integer
		Dim Raw() As MxM_DataType
		Dim RepeatedType As Integer
		Dim Repeated() As MxM_RepeatedType
		Dim RName As String
		Dim RType As Integer
		Dim S() As MxM_SDataType
		Dim S2 As Double
		Dim SectionCount As Integer
		Dim SectionList() As PassStructures.SectionListType
		Dim ShowComp As Integer
		Dim ShowCompDesign As Integer
		Dim ShowCompCombo As Integer
		Dim ShowFES As Integer
		Dim ShowHess As Integer
		Dim ShowHT As Integer
		Dim ShowLTerm As Integer
		Dim ShowLComp As Integer
		Dim ShowLMean As Integer
		Dim ShowLSMeans As Integer
		Dim ShowLSMeansDesign As Integer
		Dim ShowLSMeansCombo As Integer
		Dim ShowNotes As Integer
		Dim ShowPlotType1 As Integer 'Boolean to determine whether or not to show graphs
		Dim ShowPlotType2 As Integer 'Boolean to determine whether or not to show graphs
		Dim ShowPlotType3 As Integer 'Boolean to determine whether or not to show graphs
		Dim ShowPlotsMeans As Integer
		Dim ShowPlotsSubjects As Integer
		Dim ShowPlots As Integer
		Dim ShowRS As Integer
		Dim ShowVC As Integer
		Dim ShowVCE As Integer
		Dim ShowVi As Integer
		Dim Sigma2 As Double
		Dim SimNo As Integer
		Dim SimAlpha As Double
		Dim SimAlphaStr As String

		Dim SolInVar As PassStructures.FactorType
		Dim SolOutVar As PassStructures.FactorType
		Dim SolutionType As Integer
		Dim SolveFor As Integer
		Dim StartingValueTry As Integer
		Dim StartingValueN As Integer
		Dim StartingValues() As Double
		Dim SubjectPos As Integer
		Dim Subject() As MxM_SubjectType
		Dim SubjectVar As PassStructures.FactorType
		Dim TimeVar As PassStructures.FactorType 'Repeated measures variable(s)
		Dim Time1 As Double 'Variable to set a for scaling of the betas
		Dim Time2 As Double ' Variable to set for scaling of the Vcs
		Dim TmU() As Double
		Dim TempFileName1 As String
		Dim TempFileName2 As String
		Dim TempFileNo1 As Integer
		Dim TempFileNo2 As Integer
		Dim Tests() As LinearModelTypes.LinTestType
		Dim UniformScaling As Integer
		Dim Warning As Integer

		Dim WmfMName() As String
		Dim WmfSName() As String
		Dim WmfName1() As String
		Dim WmfName2() As String
		Dim WmfName3() As String
		Dim XVX() As Double
		Dim XVY() As Double
		Dim YVY As Double
		Dim YVar As PassStructures.FactorType
		Dim ZeroVar As Double
		Dim ZeroCorr As Double

	End Structure
	''' <summary>
	''' Holds per-parameter matrices and scalars for one derivative direction, kept in arrays inside
	''' MxM_SData2Type.Pvec. Every array field here is numeric, so Clone uses Array.Clone for each
	''' one and plain assignment for the scalars.
	''' </summary>
	<Serializable()> Public Structure MxM_PvecType
		Implements ICloneable
		Dim D(,) As Double
		Dim P(,) As Double
		Dim DV(,) As Double
		Dim DX(,) As Double
		Dim CP(,) As Double
		Dim CPC(,) As Double
		Dim TCPC(,) As Double
		Dim TrTCPC As Double
		Dim E() As Double
		Dim G1 As Double
		Dim G2 As Double
		Dim G3 As Double
		Dim VVr(,) As Double
		Dim VVrV(,) As Double
		Dim H2r(,) As Double
		Dim H3r(,) As Double

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_PvecType
			If D IsNot Nothing Then copy.D = CType(D.Clone(), Double(,))
			If P IsNot Nothing Then copy.P = CType(P.Clone(), Double(,))
			If DV IsNot Nothing Then copy.DV = CType(DV.Clone(), Double(,))
			If DX IsNot Nothing Then copy.DX = CType(DX.Clone(), Double(,))
			If CP IsNot Nothing Then copy.CP = CType(CP.Clone(), Double(,))
			If CPC IsNot Nothing Then copy.CPC = CType(CPC.Clone(), Double(,))
			If TCPC IsNot Nothing Then copy.TCPC = CType(TCPC.Clone(), Double(,))
			copy.TrTCPC = TrTCPC
			If E IsNot Nothing Then copy.E = CType(E.Clone(), Double())
			copy.G1 = G1
			copy.G2 = G2
			copy.G3 = G3
			If VVr IsNot Nothing Then copy.VVr = CType(VVr.Clone(), Double(,))
			If VVrV IsNot Nothing Then copy.VVrV = CType(VVrV.Clone(), Double(,))
			If H2r IsNot Nothing Then copy.H2r = CType(H2r.Clone(), Double(,))
			If H3r IsNot Nothing Then copy.H3r = CType(H3r.Clone(), Double(,))
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Holds matrices and trace terms for one pair of parameters, stored in the two-dimensional
	''' MxM_SData2Type.Pmat. Like MxM_PvecType, it needs only Array.Clone and scalar assignment.
	''' </summary>
	<Serializable()> Public Structure MxM_PmatType
		Implements ICloneable
		Dim CpCp() As Double
		Dim CQ() As Double
		Dim PCP() As Double
		Dim Q(,) As Double
		Dim S(,) As Double
		Dim H As Double
		Dim W As Double
		Dim TrDVDV As Double
		Dim TrTCPC2 As Double
		Dim Hessian As Double
		Dim H1rs As Double
		Dim H2rs As Double
		Dim H3rs As Double
		Dim Hrs2(,) As Double
		Dim Hrs3(,) As Double
		Dim VVrs(,) As Double
		Dim VVrVVs(,) As Double
		Dim VVrsV(,) As Double
		Dim VVrVVsV(,) As Double
		Dim TrVVrVVs As Double
		Dim TrCQ As Double
		Dim TrCPCP As Double

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_PmatType
			If CpCp IsNot Nothing Then copy.CpCp = CType(CpCp.Clone(), Double())
			If CQ IsNot Nothing Then copy.CQ = CType(CQ.Clone(), Double())
			If PCP IsNot Nothing Then copy.PCP = CType(PCP.Clone(), Double())
			If Q IsNot Nothing Then copy.Q = CType(Q.Clone(), Double(,))
			If S IsNot Nothing Then copy.S = CType(S.Clone(), Double(,))
			copy.H = H
			copy.W = W
			copy.TrDVDV = TrDVDV
			copy.TrTCPC2 = TrTCPC2
			copy.Hessian = Hessian
			copy.H1rs = H1rs
			copy.H2rs = H2rs
			copy.H3rs = H3rs
			If Hrs2 IsNot Nothing Then copy.Hrs2 = CType(Hrs2.Clone(), Double(,))
			If Hrs3 IsNot Nothing Then copy.Hrs3 = CType(Hrs3.Clone(), Double(,))
			If VVrs IsNot Nothing Then copy.VVrs = CType(VVrs.Clone(), Double(,))
			If VVrVVs IsNot Nothing Then copy.VVrVVs = CType(VVrVVs.Clone(), Double(,))
			If VVrsV IsNot Nothing Then copy.VVrsV = CType(VVrsV.Clone(), Double(,))
			If VVrVVsV IsNot Nothing Then copy.VVrVVsV = CType(VVrVVsV.Clone(), Double(,))
			copy.TrVVrVVs = TrVVrVVs
			copy.TrCQ = TrCQ
			copy.TrCPCP = TrCPCP
			Return copy
		End Function
	End Structure
	''' <summary>
	''' Gathers the per-fit matrices: convergence measures, C matrices, gradient, Hessian, V and its
	''' related forms, plus the Pvec and Pmat arrays of structures. Clone recurses into those two
	''' arrays because each of their elements owns many matrices.
	''' </summary>
	<Serializable()> Public Structure MxM_SData2Type 'Derivations of Vi's and Yvar for individual Vi
		Implements ICloneable
		Dim ConvHAbs As Double
		Dim ConvHRel As Double
		Dim CStar(,) As Double
		Dim CMatrix(,) As Double
		Dim CPMatrix(,) As Double
		Dim VarCov(,) As Double
		Dim Gradient() As Double
		Dim GHG As Double
		Dim Hessian(,) As Double
		Dim HessianSing As Integer
		Dim HessWarning As Integer
		Dim MVQVc() As Double
		Dim MVQGrad() As Double
		Dim MVQHess() As Double
		Dim ObsCount As Integer 'number of subject data THE SAME FOR ALL VECTOR TYPES

		Dim Pvec() As MxM_PvecType
		Dim Pmat(,) As MxM_PmatType

		Dim V(,) As Double
		Dim V1(,) As Double
		Dim V1X(,) As Double

		Dim H(,) As Double
		Dim W(,) As Double

		Public Function Clone() As Object Implements ICloneable.Clone
			Dim copy As New MxM_SData2Type
			copy.ConvHAbs = ConvHAbs
			copy.ConvHRel = ConvHRel
			If CStar IsNot Nothing Then copy.CStar = CType(CStar.Clone(), Double(,))
			If CMatrix IsNot Nothing Then copy.CMatrix = CType(CMatrix.Clone(), Double(,))
			If CPMatrix IsNot Nothing Then copy.CPMatrix = CType(CPMatrix.Clone(), Double(,))
			If VarCov IsNot Nothing Then copy.VarCov = CType(VarCov.Clone(), Double(,))
			If Gradient IsNot Nothing Then copy.Gradient = CType(Gradient.Clone(), Double())
			copy.GHG = GHG
			If Hessian IsNot Nothing Then copy.Hessian = CType(Hessian.Clone(), Double(,))
			copy.HessianSing = HessianSing
			copy.HessWarning = HessWarning
			If MVQVc IsNot Nothing Then copy.MVQVc = CType(MVQVc.Clone(), Double())
			If MVQGrad IsNot Nothing Then copy.MVQGrad = CType(MVQGrad.Clone(), Double())
			If MVQHess IsNot Nothing Then copy.MVQHess = CType(MVQHess.Clone(), Double())
			copy.ObsCount = ObsCount
			' Each Pvec element is cloned separately, so its matrices do not stay shared with the
			' original.
			If Pvec IsNot Nothing Then
				Dim upper As Integer = Pvec.GetUpperBound(0)
				ReDim copy.Pvec(upper)
				For i As Integer = 0 To upper
					copy.Pvec(i) = CType(Pvec(i).Clone(), MxM_PvecType)
				Next
			End If
			' Pmat is cloned cell by cell across both dimensions, the same way as ViiDetails. With
			' two parameters this gives a 2 by 2 grid with four cloned cells.
			If Pmat IsNot Nothing Then
				Dim upper1 As Integer = Pmat.GetUpperBound(0)
				Dim upper2 As Integer = Pmat.GetUpperBound(1)
				ReDim copy.Pmat(upper1, upper2)
				For i As Integer = 0 To upper1
					For j As Integer = 0 To upper2
						copy.Pmat(i, j) = CType(Pmat(i, j).Clone(), MxM_PmatType)
					Next
				Next
			End If
			If V IsNot Nothing Then copy.V = CType(V.Clone(), Double(,))
			If V1 IsNot Nothing Then copy.V1 = CType(V1.Clone(), Double(,))
			If V1X IsNot Nothing Then copy.V1X = CType(V1X.Clone(), Double(,))
			If H IsNot Nothing Then copy.H = CType(H.Clone(), Double(,))
			If W IsNot Nothing Then copy.W = CType(W.Clone(), Double(,))
			Return copy
		End Function
	End Structure

	''' <summary>
	''' Has no Clone. Copying by assignment shares the H array.
	''' </summary>
	<Serializable()> Public Structure MxM_HatType
		Dim Done As Integer
		Dim Epsilon As Double
		Dim H(,) As Double
		Dim N As Integer 'number of row columns
	End Structure

	''' <summary>
	''' Has no Clone. The K, Kus, Perm, Times and TimeIndices arrays are shared when a subject is
	''' copied by assignment.
	''' </summary>
	<Serializable()> Public Structure MxM_SubjectType
		Dim N As Integer 'Actual number of elements N (N = ni j some ni
		Dim K() As Integer 'Vector for valid obs over all subjects where col 1 hold i a
		Dim Kus() As Integer ' Zero if this obs is not a valid table N (cols) by 3
		Dim Perm() As Integer
		Dim Times() As Double
		Dim TimeIndices() As Integer
		Dim Block1 As Integer
		Dim Block2 As Integer
	End Structure

	''' <summary>
	''' CType_Renamed is an ordinary Integer field. Its name avoids clashing with the CType keyword.
	''' Every other field is a scalar or a String, so assignment gives an independent copy.
	''' </summary>
	<Serializable()> Public Structure MxM_IndexType
		Dim CType_Renamed As Integer
		Dim Component As Integer
		Dim FormR As Integer
		Dim Group As Integer
		Dim Guid1 As Integer
		Dim Guid2 As Integer
		Dim Hetero As Integer
		Dim Name As String
		Dim Parm As Integer
		Dim Pattern As Integer
		Dim DiagType As Integer
		Dim Value As Double
	End Structure

	''' <summary>
	''' Has no Clone. Copying by assignment shares the Indices and Values arrays.
	''' </summary>
	<Serializable> Public Structure MxM_DataType
		Dim Indices() As Integer
		Dim Perm As Integer
		Dim Row As Integer
		Dim Time3 As Double
		Dim Values() As Double
	End Structure
#End Region
End Module
End Namespace
