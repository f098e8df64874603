' Declares the serializable value types that carry a linear model's terms, contrasts, hypothesis
' tests, least-squares means and fitted results. The structures from ContrastType through
' TestInfoType implement ICloneable as a deep copy: each Clone builds a fresh instance, copies
' scalars and strings directly, gives every non-Nothing array its own copy, and calls Clone on
' each nested structure, so the copy can be changed without touching the source. The nesting sets
' the order of calls. MdlModelType.Clone reaches MLCatType, CovVarType, MLDFType, HypoTestType and
' MLTermType. Those reach MLVarCCType, TestInfoType and LinTestType, and LinTestType reaches
' ContrastType, CDetailType, FTestType and LSMeanType. The structures from MLCountType onward have
' no Clone, so assigning one copies its scalars but leaves its arrays shared with the source.
Namespace Charting
''' <summary>
''' Because this is a VB Module, its nested structures are promoted to the Charting namespace and
''' can be named without the module prefix.
''' </summary>
Module LinearModelTypes
    ''' <summary>
    ''' A structure is copied by value on assignment, but its Vectors field is a reference, so only
    ''' Clone gives a copy that owns separate CDetailType arrays.
    ''' </summary>
    <Serializable()>
    Public Structure ContrastType
        Implements ICloneable

        ''' <summary>
        ''' Clone copies this count as it stands and never checks it against the length of Vectors.
        ''' </summary>
        Public NumVars As Integer
        Public Vectors() As CDetailType

        ''' <summary>
        ''' Returns the copy boxed as Object; callers unbox it with CType, as LinTestType.Clone does
        ''' for its Contrasts field.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim A As New ContrastType
            Dim J, UB As Integer

            A.NumVars = NumVars
            ' A Nothing array stays Nothing in the copy, so a default ContrastType clones without
            ' error.
            If Not Vectors Is Nothing Then
                ' For an empty array UB is -1, ReDim with -1 makes a zero-length array, and the
                ' loop body never runs, so an empty array stays empty rather than becoming
                ' Nothing.
                UB = Vectors.GetUpperBound(0)
                ReDim A.Vectors(UB)
                For J = 0 To UB
                    ' Each element is cloned on its own. Vectors.Clone() would copy each
                    ' CDetailType value but leave its Estimable and XMatrix arrays shared with the
                    ' source.
                    A.Vectors(J) = CType(Vectors(J).Clone(), CDetailType)
                Next
            End If

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure CDetailType
        Implements ICloneable

        Public Estimable() As Integer
        Public Rank As Integer
        ''' <summary>
        ''' Rank, Nrows and NCols are copied verbatim by Clone; nothing here ties them to the bounds
        ''' of XMatrix or Estimable.
        ''' </summary>
        Public Nrows As Integer
        Public NCols As Integer
        Public XMatrix(,) As Double

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim A As New CDetailType

            ' Integer() holds value types, so Array.Clone gives a fully independent array; CType
            ' restores the typed array from the Object that Clone returns.
            If Not Estimable Is Nothing Then A.Estimable = CType(Estimable.Clone(), Integer())
            A.Rank = Rank
            A.Nrows = Nrows
            A.NCols = NCols
            ' Array.Clone keeps both dimensions, so a 3 by 4 XMatrix yields a new 3 by 4 array
            ' holding the same values.
            If Not XMatrix Is Nothing Then A.XMatrix = CType(XMatrix.Clone(), Double(,))

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure FTestType
        Implements ICloneable

        Public LBMean As Double
        Public Value As Double
        Public NumDF As Double
        Public DenDF As Double
        Public ProbLevel As Double

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Dim without New is enough here, because a structure variable starts with every field
            ' at zero and all five fields are then overwritten.
            Dim A As FTestType

            A.LBMean = LBMean
            A.Value = Value
            A.NumDF = NumDF
            A.DenDF = DenDF
            A.ProbLevel = ProbLevel

            ' With only Double fields, the result equals what plain assignment would give.
            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure LinTestType
        Implements ICloneable

        Public Active As Integer
        Public Contrasts As ContrastType
        Public Name As String
        Public NumBonferroni As Integer
        Public Lambda As Double
        Public FTestResult As FTestType
        Public LeastSquares As LSMeanType
        Public LinearDetail As CDetailType
        Public SkipLine As Integer

        Public Function Clone() As Object Implements ICloneable.Clone
            ' A default LinTestType can be cloned safely, since every nested structure's Clone
            ' tolerates Nothing arrays.
            Dim A As New LinTestType

            A.Active = Active
            ' Plain assignment would copy NumVars but share the Vectors array; Clone gives the
            ' copy its own array of independently cloned details.
            A.Contrasts = CType(Contrasts.Clone(), ContrastType)
            ' Strings cannot be changed in place, so sharing the reference keeps the copies
            ' independent.
            A.Name = Name
            A.NumBonferroni = NumBonferroni
            A.Lambda = Lambda
            ' FTestType and LSMeanType hold only scalars and a string, so their Clone matches
            ' assignment; the call is still unboxed through CType.
            A.FTestResult = CType(FTestResult.Clone(), FTestType)
            A.LeastSquares = CType(LeastSquares.Clone(), LSMeanType)
            ' LinearDetail carries its own Estimable and XMatrix arrays, so it needs Clone to
            ' avoid sharing them with the source test.
            A.LinearDetail = CType(LinearDetail.Clone(), CDetailType)
            A.SkipLine = SkipLine

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure LSMeanType
        Implements ICloneable

        Public Label As String
        Public Mean As Double
        Public SE As Double
        Public T As Double
        Public DenDF As Double
        Public ProbLevel As Double
        Public LCL As Double
        Public UCL As Double
        Public Alpha As Double

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Label is a String and every other field is a Double, so each field copies directly
            ' and the result is already independent.
            Dim A As New LSMeanType

            A.Label = Label
            A.Mean = Mean
            A.SE = SE
            A.T = T
            A.DenDF = DenDF
            A.ProbLevel = ProbLevel
            A.LCL = LCL
            A.UCL = UCL
            A.Alpha = Alpha

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure CovVarType
        Implements ICloneable

        Public CovVarId() As Integer
        Public NumCovVars As Integer
        Public NumCombos As Integer
        ''' <summary>
        ''' Clone copies this two-dimensional array whole. NumCovVars and NumCombos are copied
        ''' beside it and are not compared with its bounds.
        ''' </summary>
        Public Value(,) As Double

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim A As New CovVarType

            ' Each array is guarded separately, so a value with only some arrays allocated clones
            ' to the same mix of Nothing and copied arrays.
            If Not CovVarId Is Nothing Then A.CovVarId = CType(CovVarId.Clone(), Integer())
            A.NumCovVars = NumCovVars
            A.NumCombos = NumCombos
            If Not Value Is Nothing Then A.Value = CType(Value.Clone(), Double(,))

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure HypoTestType
        Implements ICloneable

        Public DMat(,) As Double
        Public Levels() As Integer
        ''' <summary>
        ''' Mu is an Integer matrix, unlike the Double DMat, so the two are unboxed to different
        ''' array types in Clone.
        ''' </summary>
        Public Mu(,) As Integer
        Public NumDfs As Integer
        Public NumMuRows As Integer
        Public NumMuCols As Integer
        Public NumVars As Integer
        Public VarId() As Integer
        Public Vars() As PassStructures.FactorType

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim A As New HypoTestType
            Dim J, UB As Integer

            If Not DMat Is Nothing Then A.DMat = CType(DMat.Clone(), Double(,))
            If Not Levels Is Nothing Then A.Levels = CType(Levels.Clone(), Integer())
            ' Array.Clone keeps the full shape of a two-dimensional array, so Mu's rows and
            ' columns match the source whatever NumMuRows and NumMuCols hold.
            If Not Mu Is Nothing Then A.Mu = CType(Mu.Clone(), Integer(,))
            A.NumDfs = NumDfs
            A.NumMuRows = NumMuRows
            A.NumMuCols = NumMuCols
            A.NumVars = NumVars
            If Not VarId Is Nothing Then A.VarId = CType(VarId.Clone(), Integer())
            ' Vars holds PassStructures.FactorType values. Each one goes through FactorType's own
            ' Clone, and the result is unboxed back to that type.
            If Not Vars Is Nothing Then
                UB = Vars.GetUpperBound(0)
                ReDim A.Vars(UB)
                For J = 0 To UB
                    A.Vars(J) = CType(Vars(J).Clone(), PassStructures.FactorType)
                Next
            End If

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure MdlModelType
        Implements ICloneable

        Public Categories() As MLCatType
        Public CatVarIdUsed() As Integer
        Public Covariates As CovVarType
        Public DegreesOfFreedom() As MLDFType
        Public FormError As String
        Public Hypothesis As HypoTestType
        Public InModel As String
        Public Intercept As Integer
        Public MaxOrder As Integer
        Public NoInt As Integer
        Public NumFactors As Integer
        Public NumTerms As Integer
        Public NumXs As Integer
        Public NumXVars As Integer
        Public NumCatVarIdUsed As Integer
        Public OutModel As String
        Public Terms() As MLTermType
        Public Vars() As PassStructures.FactorType
        Public VLab() As String
        Public XLab() As String
        Public XLab1() As String
        Public XLab2() As String

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Rebuilds the whole model description. The four arrays of structures are copied
            ' element by element, the arrays of integers and strings with Array.Clone, and the two
            ' single structures through their own Clone.
            Dim A As New MdlModelType
            Dim J, I, UB As Integer

            ' Each MLCatType owns its C, CI and CIS arrays, so the elements are cloned one by one
            ' rather than through Categories.Clone().
            If Not Categories Is Nothing Then
                UB = Categories.GetUpperBound(0)
                ReDim A.Categories(UB)
                For J = 0 To UB
                    A.Categories(J) = CType(Categories(J).Clone(), MLCatType)
                Next
            End If
            If Not CatVarIdUsed Is Nothing Then A.CatVarIdUsed = CType(CatVarIdUsed.Clone(), Integer())
            ' Covariates is a structure and can never be Nothing; its Clone handles its own
            ' Nothing arrays, so this call needs no guard.
            A.Covariates = CType(Covariates.Clone(), CovVarType)
            If Not DegreesOfFreedom Is Nothing Then
                UB = DegreesOfFreedom.GetUpperBound(0)
                ReDim A.DegreesOfFreedom(UB)
                For J = 0 To UB
                    ' Each MLDFType clones its LSMean array of LinTestType and its ClassVarInfo,
                    ' so this loop descends several levels for every degree-of-freedom entry.
                    A.DegreesOfFreedom(J) = CType(DegreesOfFreedom(J).Clone(), MLDFType)
                Next
            End If
            A.FormError = FormError
            ' Hypothesis brings along its DMat, Mu and FactorType array through
            ' HypoTestType.Clone.
            A.Hypothesis = CType(Hypothesis.Clone(), HypoTestType)
            A.InModel = InModel
            A.Intercept = Intercept
            A.MaxOrder = MaxOrder
            A.NoInt = NoInt
            A.NumFactors = NumFactors
            A.NumTerms = NumTerms
            A.NumXs = NumXs
            A.NumXVars = NumXVars
            A.NumCatVarIdUsed = NumCatVarIdUsed
            A.OutModel = OutModel
            If Not Terms Is Nothing Then
                UB = Terms.GetUpperBound(0)
                ReDim A.Terms(UB)
                For J = 0 To UB
                    ' Each term clones its whole Test grid as well as its Test0, TestInfo and
                    ' VarInfo, so the work grows with the number of terms times the size of each
                    ' grid.
                    A.Terms(J) = CType(Terms(J).Clone(), MLTermType)
                Next
            End If
            If Not Vars Is Nothing Then
                UB = Vars.GetUpperBound(0)
                ReDim A.Vars(UB)
                For J = 0 To UB
                    A.Vars(J) = CType(Vars(J).Clone(), PassStructures.FactorType)
                Next
            End If
            ' Array.Clone copies the string references; because strings are immutable, the label
            ' arrays of the two models can then be changed independently.
            If Not VLab Is Nothing Then A.VLab = CType(VLab.Clone(), String())
            If Not XLab Is Nothing Then A.XLab = CType(XLab.Clone(), String())
            If Not XLab1 Is Nothing Then A.XLab1 = CType(XLab1.Clone(), String())
            If Not XLab2 Is Nothing Then A.XLab2 = CType(XLab2.Clone(), String())

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure MLCatType
        Implements ICloneable

        Public C() As Object
        Public CI() As Integer
        Public CIS() As Integer
        Public NumC As Integer
        Public RefIndex As Integer

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim A As New MLCatType

            ' For an Object array, Array.Clone copies the element references, so the new array can
            ' be reassigned or resized on its own while each element refers to the same object as
            ' in the source.
            If Not C Is Nothing Then A.C = CType(C.Clone(), Object())
            If Not CI Is Nothing Then A.CI = CType(CI.Clone(), Integer())
            If Not CIS Is Nothing Then A.CIS = CType(CIS.Clone(), Integer())
            ' NumC and RefIndex are copied as they stand; Clone never checks them against the
            ' length of C, CI or CIS.
            A.NumC = NumC
            A.RefIndex = RefIndex

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure MLDFType
        Implements ICloneable

        Public Active As Integer
        Public Label As String
        Public Lvl() As Integer
        Public NumVars As Integer
        Public SubjectType() As Integer
        Public Term As Integer
        Public LSMean() As LinTestType
        Public Type As Integer
        Public VarId() As Integer
        Public NameVars() As String
        Public NameLevels() As String
        Public VarType_Renamed() As Integer
        Public VarianceComponentCount As Integer
        Public GUid As Integer
        Public NumGrps As Integer
        Public GrpLvl() As Integer
        Public ClassVarInfo As MLVarCCType

        Public Function Clone() As Object Implements ICloneable.Clone
            ' The copy owns new integer and string arrays, a new LSMean array and a cloned
            ' ClassVarInfo, so edits to one degree-of-freedom entry never reach another.
            Dim A As New MLDFType
            Dim J, UB As Integer

            A.Active = Active
            A.Label = Label
            If Not Lvl Is Nothing Then A.Lvl = CType(Lvl.Clone(), Integer())
            A.NumVars = NumVars
            If Not SubjectType Is Nothing Then A.SubjectType = CType(SubjectType.Clone(), Integer())
            A.Term = Term
            ' Each LinTestType element clones its contrasts, detail matrix and result structures
            ' in turn, so the loop is not a shallow copy of the array.
            If Not LSMean Is Nothing Then
                UB = LSMean.GetUpperBound(0)
                ReDim A.LSMean(UB)
                For J = 0 To UB
                    A.LSMean(J) = CType(LSMean(J).Clone(), LinTestType)
                Next
            End If
            A.Type = Type
            If Not VarId Is Nothing Then A.VarId = CType(VarId.Clone(), Integer())
            If Not NameVars Is Nothing Then A.NameVars = CType(NameVars.Clone(), String())
            If Not NameLevels Is Nothing Then A.NameLevels = CType(NameLevels.Clone(), String())
            If Not VarType_Renamed Is Nothing Then A.VarType_Renamed = CType(VarType_Renamed.Clone(), Integer())
            A.VarianceComponentCount = VarianceComponentCount
            A.GUid = GUid
            A.NumGrps = NumGrps
            If Not GrpLvl Is Nothing Then A.GrpLvl = CType(GrpLvl.Clone(), Integer())
            ' ClassVarInfo is a structure with three Integer arrays; its Clone keeps them from
            ' being shared.
            A.ClassVarInfo = CType(ClassVarInfo.Clone(), MLVarCCType)

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure MLTermType
        Implements ICloneable

        Public Active As Integer
        Public DegreesOfFreedom() As Integer
        Public LogLike As Double
        Public Name As String
        Public NameCase As String
        Public NumDF As Integer
        Public NumSubTerms As Integer
        Public NumTests As Integer
        Public NumTestVar1 As Integer
        Public NumTestVar2 As Integer
        Public NumVars As Integer
        Public Order As Integer
        Public R2 As Double
        Public RefIndex() As Integer
        Public SubTerms() As Integer
        Public Trm As Integer
        Public TrmUsed As Integer
        Public TestInfo As TestInfoType
        Public Test0 As LinTestType
        Public Test(,) As LinTestType
        Public Type As Integer
        Public VarInfo As MLVarCCType
        Public VarId() As Integer
        Public VarType_Renamed() As Integer

        Public Function Clone() As Object Implements ICloneable.Clone
            ' The two-dimensional Test grid is the only array of structures here; every other
            ' array holds integers, so Array.Clone suffices for those.
            Dim A As New MLTermType
            Dim J, I, UbI, UbJ As Integer

            A.Active = Active
            If Not DegreesOfFreedom Is Nothing Then A.DegreesOfFreedom = CType(DegreesOfFreedom.Clone(), Integer())
            A.LogLike = LogLike
            A.Name = Name
            A.NameCase = NameCase
            A.NumDF = NumDF
            A.NumSubTerms = NumSubTerms
            A.NumTests = NumTests
            A.NumTestVar1 = NumTestVar1
            A.NumTestVar2 = NumTestVar2
            A.NumVars = NumVars
            A.Order = Order
            A.R2 = R2
            If Not RefIndex Is Nothing Then A.RefIndex = CType(RefIndex.Clone(), Integer())
            If Not SubTerms Is Nothing Then A.SubTerms = CType(SubTerms.Clone(), Integer())
            A.Trm = Trm
            A.TrmUsed = TrmUsed
            ' TestInfo and Test0 are single structures that hold arrays, so each goes through its
            ' own Clone rather than plain assignment.
            A.TestInfo = CType(TestInfo.Clone(), TestInfoType)
            A.Test0 = CType(Test0.Clone(), LinTestType)
            ' Both upper bounds are read so the copy has the same shape. A Test(2, 1) grid, for
            ' example, yields six cloned LinTestType values, filled row by row.
            If Not Test Is Nothing Then
                UbI = Test.GetUpperBound(0)
                UbJ = Test.GetUpperBound(1)
                ' If either dimension of the source is empty, its bound is -1, the ReDim makes an
                ' empty grid, and the loops never run.
                ReDim A.Test(UbI, UbJ)
                For I = 0 To UbI
                    For J = 0 To UbJ
                        A.Test(I, J) = CType(Test(I, J).Clone(), LinTestType)
                    Next
                Next
            End If
            A.Type = Type
            A.VarInfo = CType(VarInfo.Clone(), MLVarCCType)
            If Not VarId Is Nothing Then A.VarId = CType(VarId.Clone(), Integer())
            If Not VarType_Renamed Is Nothing Then A.VarType_Renamed = CType(VarType_Renamed.Clone(), Integer())

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure MLVarCCType
        Implements ICloneable

        Public ClassVarId() As Integer
        Public ClassLvl() As Integer
        Public ContinuousVarId() As Integer
        Public NumClassVars As Integer
        Public NumContinuousVars As Integer
        Public NumLevels As Integer

        Public Function Clone() As Object Implements ICloneable.Clone
            ' The three counts are copied verbatim rather than derived from the array lengths, so
            ' they stay whatever the source held.
            Dim A As New MLVarCCType

            If Not ClassVarId Is Nothing Then A.ClassVarId = CType(ClassVarId.Clone(), Integer())
            If Not ClassLvl Is Nothing Then A.ClassLvl = CType(ClassLvl.Clone(), Integer())
            If Not ContinuousVarId Is Nothing Then A.ContinuousVarId = CType(ContinuousVarId.Clone(), Integer())
            A.NumClassVars = NumClassVars
            A.NumContinuousVars = NumContinuousVars
            A.NumLevels = NumLevels

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure MTermType
        Implements ICloneable

        Public Active As Integer
        Public Column As String
        Public DDiff() As Double
        Public DDiffCombo() As Double
        Public Factor() As Integer
        Public Input_Renamed As Integer
        Public InputLabel As String
        Public Item() As Double
        Public Lab() As String
        Public LabExt() As String
        Public LabelNoStar As String
        Public Label As String
        Public List As String
        Public Mag() As Double
        Public Mean() As Double
        Public NumFactors As Integer
        Public NumLevels As Integer
        Public NumLevelsExt As Integer
        Public NumDDiffs As Integer
        Public NumItems As Integer
        Public Pattern() As Double
        Public PatternExt() As Double
        Public TrmUsed As Integer
        Public TrmMdlF As Integer
        Public VarNum() As Integer
        Public X1 As Double

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Every array here holds Doubles, Integers or Strings, so Array.Clone alone makes each
            ' one independent and no element loop is needed.
            Dim A As New MTermType

            A.Active = Active
            A.Column = Column
            If Not DDiff Is Nothing Then A.DDiff = CType(DDiff.Clone(), Double())
            If Not DDiffCombo Is Nothing Then A.DDiffCombo = CType(DDiffCombo.Clone(), Double())
            If Not Factor Is Nothing Then A.Factor = CType(Factor.Clone(), Integer())
            A.Input_Renamed = Input_Renamed
            A.InputLabel = InputLabel
            If Not Item Is Nothing Then A.Item = CType(Item.Clone(), Double())
            If Not Lab Is Nothing Then A.Lab = CType(Lab.Clone(), String())
            If Not LabExt Is Nothing Then A.LabExt = CType(LabExt.Clone(), String())
            A.LabelNoStar = LabelNoStar
            A.Label = Label
            A.List = List
            If Not Mag Is Nothing Then A.Mag = CType(Mag.Clone(), Double())
            If Not Mean Is Nothing Then A.Mean = CType(Mean.Clone(), Double())
            A.NumFactors = NumFactors
            A.NumLevels = NumLevels
            A.NumLevelsExt = NumLevelsExt
            A.NumDDiffs = NumDDiffs
            A.NumItems = NumItems
            If Not Pattern Is Nothing Then A.Pattern = CType(Pattern.Clone(), Double())
            If Not PatternExt Is Nothing Then A.PatternExt = CType(PatternExt.Clone(), Double())
            A.TrmUsed = TrmUsed
            A.TrmMdlF = TrmMdlF
            If Not VarNum Is Nothing Then A.VarNum = CType(VarNum.Clone(), Integer())
            A.X1 = X1

            Return A
        End Function
    End Structure

    <Serializable()>
    Public Structure TestInfoType
        Implements ICloneable

        Public BaseId() As Integer
        Public CType_Renamed() As Integer
        Public Level2 As Integer
        Public NumLevels() As Integer
        Public NumTests As Integer
        Public NumVars As Integer
        Public Variable1 As Integer
        Public Variable2 As Integer
        Public VarId() As Integer

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Like MTermType, only plain arrays and integers are involved, so every array is
            ' copied with a single Array.Clone.
            Dim A As New TestInfoType

            If Not BaseId Is Nothing Then A.BaseId = CType(BaseId.Clone(), Integer())
            If Not CType_Renamed Is Nothing Then A.CType_Renamed = CType(CType_Renamed.Clone(), Integer())
            A.Level2 = Level2
            If Not NumLevels Is Nothing Then A.NumLevels = CType(NumLevels.Clone(), Integer())
            A.NumTests = NumTests
            A.NumVars = NumVars
            A.Variable1 = Variable1
            A.Variable2 = Variable2
            If Not VarId Is Nothing Then A.VarId = CType(VarId.Clone(), Integer())

            Return A
        End Function
    End Structure

    ''' <summary>
    ''' Only Integer fields, so plain assignment already yields a fully independent copy.
    ''' </summary>
    <Serializable()>
    Public Structure MLCountType
        Public Validation As Integer
        Public Filtered As Integer
        Public FMissing As Integer
        Public Total As Integer
        Public Used As Integer
        Public XMissing As Integer
        Public YMissing As Integer
    End Structure

    ''' <summary>
    ''' No Clone: assigning this structure copies only the array references, so both copies then
    ''' read and write the same Row, Resid and RowUsed arrays.
    ''' </summary>
    <Serializable()>
    Public Structure MRArrayType
        Public Row() As Integer
        Public RowNM() As Integer
        Public RowNY() As Integer
        Public Resid() As Double
        Public RowUsed() As Integer
    End Structure

    ''' <summary>
    ''' No Clone, and it mixes Double arrays with Object arrays. Assignment shares every one of
    ''' them, and anything that needs a separate copy has to copy each array itself.
    ''' </summary>
    <Serializable()>
    Public Structure MRMatType
        Public A() As Double
        Public Active() As Integer
        Public AX() As Double
        Public Axx() As Double
        Public AxxEv() As Double
        Public AxxEvC() As Double
        Public Beta() As Object
        Public C() As Double
        Public Collab() As String
        Public Corr() As Double
        Public CorrEv() As Double
        Public CorrEvC() As Double
        Public Dfb() As Double
        Public IncSeqSS() As Object
        Public InvDiag() As Object
        Public Iss() As Integer
        Public LastSS() As Object
        Public MaxHold() As Double
        Public Mean() As Double
        Public MinHold() As Double
        Public MuResid() As Double
        Public PartialCorr() As Object
        Public SeBeta() As Object
        Public SerialCorr() As Object
        Public SimpleCorr() As Object
        Public Smpr2() As Object
        Public Sqr2() As Object
        Public SsResid() As Double
        Public StdBeta() As Object
        Public TvBeta() As Double
        Public TpBeta() As Double
        Public vif() As Object
        Public XX() As Double
        Public XXI() As Double
    End Structure

    ''' <summary>
    ''' Assignment copies its scalars and strings but shares every array, including Term and
    ''' TermUsed, whose MTermType elements have a Clone that would have to be called element by
    ''' element.
    ''' </summary>
    <Serializable()>
    Public Structure MdlInType
        Public BaselineMean As Double
        Public ColLevel() As MxM_LevelType
        Public Combo() As MxM_ComboType
        ''' <summary>
        ''' Cnt and Mean are four-dimensional arrays; any copy that needs its own data must allocate
        ''' all four bounds.
        ''' </summary>
        Public Cnt(,,,) As Double
        Public Groups() As MdlVarType
        Public GrpFactor As Integer
        Public Matrix_Renamed(,) As Double
        Public MaxActiveTerm As Integer
        Public MultipleDDiffTerm As Integer
        Public Mean(,,,) As Double
        Public MeansIn As String
        Public MeansMatrix As Integer
        Public NArray() As MxM_NArrayType
        Public NumCols As Integer
        Public NumDDiffCombos As Integer
        Public NumNArrays As Integer
        Public NumVCGrps As Integer
        Public NumRows As Integer
        Public NumSubjects() As Integer
        Public NumTerms As Integer
        Public NumTermsUsed As Integer
        Public RowLevel() As MxM_LevelType
        Public Term() As MTermType
        Public TermUsed() As MTermType
        Public TimeValues() As Double
        Public TMin As String
        Public VCIn As String
    End Structure

    ''' <summary>
    ''' All scalar fields besides the two matrices; copies made by assignment share
    ''' VarianceCovariance and VcLower.
    ''' </summary>
    <Serializable()>
    Public Structure MdlVarType
        Public LogDet As Double
        Public SignDet As Double
        Public CantCompute As Integer
        Public VarianceCovariance(,) As Double
        Public VcLower(,) As Double
    End Structure

    ''' <summary>
    ''' Group, Mean and Subject are shared between copies made by assignment, and each
    ''' MxM_SimSubjectType also shares its Y array.
    ''' </summary>
    <Serializable()>
    Public Structure MxM_ComboType
        Public Group() As Integer
        Public Mean(,) As Double
        Public Subject() As MxM_SimSubjectType
    End Structure

    <Serializable()>
    Public Structure MxM_LevelType
        Public Level() As Integer
    End Structure

    <Serializable()>
    Public Structure MxM_NArrayType
        Public N() As Integer
    End Structure

    <Serializable()>
    Public Structure MxM_SimSubjectType
        Public Col As Integer
        Public Y() As Double
    End Structure

    ''' <summary>
    ''' Unlike the types above, this has no Serializable attribute and no Clone; Coefficients and
    ''' Residuals are shared by copies made through assignment.
    ''' </summary>
    Public Structure ModelSummary
        Public Df As Integer
        Public Sse As Double
        Public NumObservations As Integer
        Public Mse As Double
        Public NumParameters As Integer
        Public RSquared As Double
        Public Aic As Double
        Public Bic As Double
        Public LogLikelihood As Double
        Public NumIterations As Integer
        Public Coefficients() As Double
        Public Sigma As Double
        Public Residuals() As Double
    End Structure

    ''' <summary>
    ''' Three Doubles only, so assignment gives an independent copy.
    ''' </summary>
    Public Structure ErrorTerms
        Public Lower As Double
        Public Upper As Double
        Public Estimate As Double
    End Structure

    ''' <summary>
    ''' Only scalar fields, so assignment copies it completely.
    ''' </summary>
    Public Structure SubjectStats
        Public SubjectId As Integer
        Public SubjectBic As Double
        Public SubjectMse As Double
        Public SubjectSigma As Double
        Public Lowest As Double
        Public Highest As Double
    End Structure

    ''' <summary>
    ''' Holds many result arrays with no Clone, so two copies made by assignment refer to the same
    ''' arrays, and a change to Fitted or Residual data through one is seen through the other.
    ''' </summary>
    Public Structure RegressionResults
        Public Index As Integer
        Public Estimates() As Double
        Public Ranks() As Integer
        Public Pivots() As Integer
        Public NumRows2 As Integer
        Public StdErrors() As Double
        Public TValues() As Double
        Public PValues() As Double
        Public LowerBounds() As Double
        Public UpperBounds() As Double
        Public Fitted() As Double
        Public Leverage() As Double
        Public CookDistance() As Double
        Public Weights() As Double
        Public Hats() As Double
        Public Predicted() As Double
        Public Variance() As Double
        Public Covariance() As Double
        Public Correlation() As Double
        Public TotalSs As Double
        Public ResidualSs As Double
        Public RowLabels() As String
        Public ColumnLabels() As String
        Public ScaledResiduals() As Double
        Public Studentized() As Double
        Public Alpha2 As Double
        Public ConfidenceLevel As Double
    End Structure

    ''' <summary>
    ''' Nested structures such as Summary and the TermStatistics fields are copied by value on
    ''' assignment, but arrays inside them, such as Summary.Coefficients and this structure's
    ''' Hypotheses, remain shared.
    ''' </summary>
    Public Structure AnalysisOutput
        Public Title As String
        Public Order2 As Integer
        Public Name3 As String
        Public Case0Result As ConfidenceTypes.ConLimType
        Public Case2Result As ConfidenceTypes.ConLimType
        Public Case9Result As ConfidenceTypes.ConLimType
        Public Case1Result As ConfidenceTypes.ConLimType
        Public Case3Result As ConfidenceTypes.ConLimType
        Public Case103Result As ConfidenceTypes.ConLimType
        Public Case203Result As ConfidenceTypes.ConLimType
        Public Limit1 As ConfidenceTypes.ConLimType
        Public Limit2 As ConfidenceTypes.ConLimType
        Public Limit3 As ConfidenceTypes.ConLimType
        Public Limit4 As ConfidenceTypes.ConLimType
        Public Limit5 As ConfidenceTypes.ConLimType
        Public Limit6 As ConfidenceTypes.ConLimType
        Public Limit7 As ConfidenceTypes.ConLimType
        Public Limit8 As ConfidenceTypes.ConLimType
        Public Stats1 As TermStatistics
        Public Stats2 As TermStatistics
        Public Summary As ModelSummary
        Public Footnote As String
        Public Caption As String
        Public Note As String
        Public Description As String
        Public Threshold As Double
        Public guardianangel As ModelData.ParameterSet
        Public Ratio As Double
        Public Scale As Double
        Public Spread As Double
        Public Shift As Double
        Public Bound As Double
        Public Ceiling As Double
        Public Floor As Double
        Public Width As Double
        Public Height As Double
        Public Depth As Double
        Public Hypotheses() As ConfidenceTypes.HypoType
        Public Count As Integer
        Public Weight As Double
        Public Offset As Double
        Public ColumnOneTotal As Double
        Public ColumnTwoTotal As Double
        Public Epsilon As Double
        Public Height2 As Double
        Public Width2 As Double
        Public Minimum As Double
        Public Maximum As Double
        Public Median As Double
        Public Variance As Double
        Public Stats3 As TermStatistics
        Public Stats4 As TermStatistics
        Public Stats5 As TermStatistics
        Public Stats6 As TermStatistics
        Public Sigma2 As Double
        Public Lambda3 As Double
        Public Row2 As Integer
        Public Index2 As Integer
        Public Level3 As Integer
        Public Group2 As Integer
        Public Block As Integer
        Public Stratum As Integer
        Public Sequence As Integer
        Public Cell As Integer
        Public Segment As Integer
        Public Slot As Integer
        Public Position As Integer
        Public [Step] As Integer
        Public Phase As Integer
        Public Pass As Integer
        Public Trial As Integer
        Public Iteration As Integer
        Public Round As Integer
        Public Stage As Integer
        Public Tier As Integer
        Public Bucket As Integer
        Public Chunk As Integer
        Public Batch As Integer
        Public Wave As Integer
        Public Epoch As Integer
        Public Parameters As PassStructures.ParameterSet
        Public Quantile As Double
        Public Skew As Double
        Public Kurtosis As Double
        Public Mode As Double
        Public Range As Double
        Public Dispersion As Double
        Public Deviation As Double
        Public Hypothesis1 As PassStructures.Hypo2Type
        Public Hypothesis2 As PassStructures.Hypo2Type
        Public Bias As Double
        Public Flag As Integer
        Public Gain As Double
        ''' <summary>
        ''' Interval slots of the ratio and odds-ratio routines, named by their method codes, and
        ''' the event and non-event totals of the two groups.
        ''' </summary>
        Public Interval5 As ConfidenceTypes.ConLimType
        Public Interval6 As ConfidenceTypes.ConLimType
        Public Interval19 As ConfidenceTypes.ConLimType
        Public Interval119 As ConfidenceTypes.ConLimType
        Public Interval219 As ConfidenceTypes.ConLimType
        Public minds As ConfidenceTypes.ConLimType
        Public bipolar As ConfidenceTypes.ConLimType
        Public TotalEvents As Double
        Public TotalNonEvents As Double
    End Structure

    ''' <summary>
    ''' The Matrix, Scales and Offsets arrays are shared by copies made through assignment; the
    ''' scalar fields are copied.
    ''' </summary>
    Public Structure CovarianceResults
        Public Index As Integer
        Public Matrix1() As Double
        Public Matrix2() As Double
        Public Matrix3() As Double
        Public Matrix4() As Double
        Public Scales() As Double
        Public Offsets() As Double
        Public Sigma1 As Double
        Public Tolerance As Double
        Public Precision As Double
        Public Lambda2 As Double
        Public Beta3 As Double
        Public Gamma As Double
        Public Delta As Double
    End Structure

    ''' <summary>
    ''' Mostly scalars. Parameters and Limits are structures from other modules, so whether a copy
    ''' shares any data depends on those types.
    ''' </summary>
    Public Structure TermStatistics
        Public Term2 As Integer
        Public Sigma1 As Double
        Public Order3 As Integer
        Public Variance As Double
        Public NumLevels2 As Integer
        Public NumCells As Integer
        Public Mean3 As Double
        Public Epsilon As Double
        Public Alpha3 As Double
        Public ConfidenceLevel As Double
        Public Tolerance As Double
        Public Precision As Double
        Public Sum As Double
        Public SumSquares As Double
        Public Cubes As Double
        Public QuadSum As Double
        Public Threshold As Double
        Public Gamma As Double
        Public Rho As Double
        Public Tau As Double
        Public Phi As Double
        Public Psi As Double
        Public Maximum As Double
        Public Median As Double
        Public Minimum As Double
        Public Range As Double
        Public SkewValue As Double
        Public KurtosisValue As Double
        Public ModeValue As Double
        Public StdDev As Double
        Public Covariance As Double
        Public Correlation As Double
        Public Regression As Double
        Public Count As Integer
        Public LowerLimit As Double
        Public UpperLimit As Double
        Public Parameters As PassStructures.ParameterSet
        Public Segment As Integer
        Public Limits As ConfidenceTypes.ConLimType
        Public Flag As Integer
        Public Gain As Double
    End Structure

    ''' <summary>
    ''' Wraps a single array; copying the wrapper copies the reference, not the values.
    ''' </summary>
    Public Structure ColumnVector
        Public Values() As Double
    End Structure

    ''' <summary>
    ''' Two Doubles only, so assignment copies it completely.
    ''' </summary>
    Public Structure PairedValues
        Public Values As Double
        Public Partner As Double
    End Structure
End Module
End Namespace
