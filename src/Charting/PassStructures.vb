' Declares the data structures that carry spreadsheet input, factor definitions, probability
' settings, report and export options, window placement and chart layout through the charting
' code. Nearly every type here is a Structure, so assigning one variable to another copies every
' field, but array and Object fields in the copy still point at the same data as the original. Six
' structures implement ICloneable to give copies with independent arrays, and FactorType's Clone
' reaches down through MxM_InVarType into CovItemType, CovItem1Type and ClassItemType. Apart from
' CHType's few members, the remaining types are field holders related to each other only by
' nesting.
Namespace Charting

    ''' <summary>
    ''' A VB Module cannot be instantiated, and its members, nested types included, are promoted to
    ''' the enclosing namespace, so code that imports Charting can name these structures without the
    ''' PassStructures prefix.
    ''' </summary>
    Module PassStructures


#Region "Spreadsheet Input Types"
        ''' <summary>
        ''' Pairs a covariate list with a classification item. A plain assignment of this structure
        ''' would share COV.CovItem and Class_Item's Cat, Cust1 and Cust2 arrays with the original;
        ''' Clone instead asks each part for its own copy, so the result shares no arrays.
        ''' </summary>
        <Serializable()> Public Structure MxM_InVarType
            Implements System.ICloneable
            Public COV As CovItemType
            Public Class_Item As ClassItemType
            ''' <summary>
            ''' Returns the copy boxed as Object, as ICloneable requires. Callers such as
            ''' FactorType.Clone assign the result back to the structure type, an implicit unboxing
            ''' conversion that throws InvalidCastException if the object is some other type.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim new_MxM_InVarType As New MxM_InVarType
                ' COV.Clone also returns Object and is unboxed into the field here. Because the
                ' parts are cloned rather than copied from Me, the new structure gets its own
                ' CovItem array instead of a reference to the original's.
                new_MxM_InVarType.COV = Me.COV.Clone
                new_MxM_InVarType.Class_Item = Me.Class_Item.Clone
                Return new_MxM_InVarType
            End Function
        End Structure

        ''' <summary>
        ''' One covariate entry: a type code, a value and a percentile. All three fields are value
        ''' types, so Clone gives the same result as plain assignment; it lets CovItemType.Clone
        ''' call Clone on every element in the same way.
        ''' </summary>
        <Serializable()> Public Structure CovItem1Type
            Implements System.ICloneable
            Public Type As Int32
            Public Value As Double
            Public Percentile As Double
            ''' <summary>
            ''' A field added to this structure must also be copied here, otherwise the clone gets
            ''' that field's default of 0, since New CovItem1Type starts with every field zeroed.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim new_CovItem1Type As New CovItem1Type
                new_CovItem1Type.Type = Me.Type
                new_CovItem1Type.Value = Me.Value
                new_CovItem1Type.Percentile = Me.Percentile
                Return new_CovItem1Type
            End Function
        End Structure

        ''' <summary>
        ''' A count plus an array of covariate entries. NumCovItems is copied as a separate number
        ''' and is never compared with the array's length, so Clone reproduces whatever pair it is
        ''' given, even one where the two disagree.
        ''' </summary>
        <Serializable()> Public Structure CovItemType
            Implements System.ICloneable
            Public NumCovItems As Int32
            Public CovItem() As CovItem1Type
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim new_CovItemType As New CovItemType
                new_CovItemType.NumCovItems = Me.NumCovItems
                ' A Nothing array leaves the copy's CovItem as Nothing, its default. An empty
                ' array has upper bound -1; ReDim with -1 creates another empty array and the loop
                ' below then runs zero times.
                If Me.CovItem IsNot Nothing Then
                    ' ReDim on the copy's field allocates a fresh array of the same length, for
                    ' example upper bound 2 gives three slots 0 to 2, so writes to the copy's
                    ' elements never reach the original's array.
                    ReDim new_CovItemType.CovItem(Me.CovItem.GetUpperBound(0))
                    For idx As Int32 = 0 To Me.CovItem.GetUpperBound(0)
                        ' Each element's Clone result is unboxed back into CovItem1Type. As that
                        ' structure holds only values, this gives the same element a direct copy
                        ' would, but through the same Clone path as the other types.
                        new_CovItemType.CovItem(idx) = Me.CovItem(idx).Clone
                    Next
                End If
                Return new_CovItemType
            End Function
        End Structure


        ''' <summary>
        ''' A classification item with a base id and name, category names and two Double arrays. The
        ''' counts NumCat, NCust1 and NCust2 sit beside the arrays Cat, Cust1 and Cust2, but nothing
        ''' here keeps them equal to the arrays' lengths; Clone copies counts and arrays
        ''' independently.
        ''' </summary>
        <Serializable()> Public Structure ClassItemType
            Implements System.ICloneable
            Public BaseId As Int32
            Public Base As String
            Public Cat() As String
            Public C_Type As Int32
            Public Cust1() As Double
            Public Cust2() As Double
            Public NCust1 As Int32
            Public NCust2 As Int32
            Public NumCat As Int32
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim new_ClassItem As New ClassItemType
                new_ClassItem.BaseId = Me.BaseId
                new_ClassItem.Base = Me.Base
                ' "Is Nothing = False" has the same meaning as IsNot Nothing. Array.Clone makes a
                ' shallow copy, a new String array whose entries refer to the same strings; since
                ' strings are immutable, replacing Cat(0) in the copy leaves the original's Cat
                ' untouched.
                If Me.Cat Is Nothing = False Then
                    new_ClassItem.Cat = DirectCast(Me.Cat.Clone, String())
                End If
                new_ClassItem.C_Type = Me.C_Type
                ' A Double array's clone holds copies of the values themselves, so Cust1 and Cust2
                ' in the copy are fully independent of the original; when the source array is
                ' Nothing the copy's field is simply left Nothing.
                If Me.Cust1 Is Nothing = False Then
                    new_ClassItem.Cust1 = DirectCast(Me.Cust1.Clone, Double())
                End If
                If Me.Cust2 Is Nothing = False Then
                    new_ClassItem.Cust2 = DirectCast(Me.Cust2.Clone, Double())
                End If
                new_ClassItem.NCust1 = Me.NCust1
                new_ClassItem.NCust2 = Me.NCust2
                new_ClassItem.NumCat = Me.NumCat
                Return new_ClassItem
            End Function
        End Structure
        ''' <summary>
        ''' Everything held for one factor: values and levels, contrast matrices, interval settings,
        ''' reference choice, labels and the nested MxM input. Clone gives new arrays and a deep
        ''' copy of MxM, but Ref, Varin and the objects inside C are references that the clone still
        ''' shares with the original.
        ''' </summary>
        <Serializable()> Public Structure FactorType
            Implements System.ICloneable
            Public CatVarIdUsed As Int32
            ''' <summary>
            ''' Contrast and MixedContrast are two-dimensional. Array.Clone keeps both dimensions
            ''' and their bounds, so a 3 by 2 matrix comes back from Clone as a separate 3 by 2
            ''' matrix.
            ''' </summary>
            Public Contrast(,) As Double
            Public C_Type As Int32
            Public CTypeDef As Int32
            Public DecimalPlaces As Int32
            Public Fixed As Int32
            ''' <summary>
            ''' C is an Object array. Cloning it copies only the references it holds, so a mutable
            ''' object stored in C is shared between a factor and its clone, and changing that
            ''' object through one is seen through the other.
            ''' </summary>
            Public C() As Object
            Public CI() As Int32
            Public CIS() As Int32
            Public MxM As MxM_InVarType
            Public HasMissing As Int32
            Public inputtype As Int32
            Public IntervalIndex As Int32
            Public IntervalMin As Double
            Public IntervalWidth As Double
            Public Levels() As Int32
            Public MixedContrast(,) As Double
            Public NumValues As Int32
            Public Mean As Double
            Public MeanCnt As Double
            Public NumCs As Int32
            Public NumIntervals As Int32
            Public NumVLs As Int32
            Public NumLevels As Int32
            Public NumMixedContrasts As Int32
            Public NumContrasts As Int32
            Public RefIndex As Int32
            Public RefFlag As Int32
            Public RefDef As Int32
            ''' <summary>
            ''' Ref and Varin are Object fields that Clone copies by assignment, so when they hold a
            ''' reference-type object the factor and its clone point at the same instance.
            ''' </summary>
            Public Ref As Object
            Public SubjectType As Int32
            Public UpperLimits As String
            ''' <summary>
            ''' Var embeds a SpreadDefaults.ValueType by value; Clone copies it through that type's
            ''' own Clone, so how deep that copy goes is decided by SpreadDefaults.ValueType.
            ''' </summary>
            Public Var As SpreadDefaults.ValueType
            Public VarName As String
            Public VarLabel As String
            Public Varin As Object
            Public Values() As Double
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim new_FactorType As New FactorType
                new_FactorType.CatVarIdUsed = Me.CatVarIdUsed
                ' Every array field goes through the same guard: a Nothing array stays Nothing,
                ' otherwise Array.Clone yields a new array of the same shape. Calling Clone on a
                ' Nothing array would throw NullReferenceException for a factor whose arrays were
                ' never allocated.
                If Me.Contrast IsNot Nothing Then
                    new_FactorType.Contrast = DirectCast(Me.Contrast.Clone, Double(,))
                End If
                new_FactorType.C_Type = Me.C_Type
                new_FactorType.CTypeDef = Me.CTypeDef
                new_FactorType.DecimalPlaces = Me.DecimalPlaces
                new_FactorType.Fixed = Me.Fixed
                If Me.C IsNot Nothing Then
                    new_FactorType.C = DirectCast(Me.C.Clone, Object())
                End If
                If Me.CI IsNot Nothing Then
                    new_FactorType.CI = DirectCast(Me.CI.Clone, Int32())
                End If
                If Me.CIS IsNot Nothing Then
                    new_FactorType.CIS = DirectCast(Me.CIS.Clone, Int32())
                End If
                ' MxM is a structure, so this call works even on a factor whose MxM was never
                ' filled in; the nested Clone methods copy COV.CovItem and the Class_Item arrays
                ' only when they exist.
                new_FactorType.MxM = Me.MxM.Clone
                new_FactorType.HasMissing = Me.HasMissing
                new_FactorType.inputtype = Me.inputtype
                new_FactorType.IntervalIndex = Me.IntervalIndex
                new_FactorType.IntervalMin = Me.IntervalMin
                new_FactorType.IntervalWidth = Me.IntervalWidth
                If Me.Levels IsNot Nothing Then
                    new_FactorType.Levels = DirectCast(Me.Levels.Clone, Int32())
                End If
                If Me.MixedContrast IsNot Nothing Then
                    new_FactorType.MixedContrast = DirectCast(Me.MixedContrast.Clone, Double(,))
                End If
                ' The remaining Int32, Double and String fields are copied by assignment. A field
                ' added to FactorType but not listed in this method comes back in the clone as its
                ' default, 0 for numbers and Nothing for strings, arrays and objects.
                new_FactorType.NumValues = Me.NumValues
                new_FactorType.Mean = Me.Mean
                new_FactorType.MeanCnt = Me.MeanCnt
                new_FactorType.NumCs = Me.NumCs
                new_FactorType.NumIntervals = Me.NumIntervals
                new_FactorType.NumVLs = Me.NumVLs
                new_FactorType.NumLevels = Me.NumLevels
                new_FactorType.NumMixedContrasts = Me.NumMixedContrasts
                new_FactorType.NumContrasts = Me.NumContrasts
                new_FactorType.RefIndex = Me.RefIndex
                new_FactorType.RefFlag = Me.RefFlag
                new_FactorType.RefDef = Me.RefDef
                new_FactorType.Ref = Me.Ref
                new_FactorType.SubjectType = Me.SubjectType
                new_FactorType.UpperLimits = Me.UpperLimits
                new_FactorType.Var = Me.Var.Clone
                new_FactorType.VarName = Me.VarName
                new_FactorType.VarLabel = Me.VarLabel
                new_FactorType.Varin = Me.Varin
                If Me.Values IsNot Nothing Then
                    new_FactorType.Values = DirectCast(Me.Values.Clone, Double())
                End If
                Return new_FactorType
            End Function
        End Structure

        ''' <summary>
        ''' A flat record of counts, moments, limits and named shape parameters. Every field is a
        ''' value type, so Clone gives the same result as assignment and adds only the ICloneable
        ''' interface. Unlike the structures above it carries no Serializable attribute.
        ''' </summary>
        Public Structure ParameterSet
            Implements System.ICloneable
            Public Count As Int32
            Public Mean4 As Double
            Public StdDev2 As Double
            Public Minimum As Double
            Public Maximum As Double
            Public Lower2 As Double
            Public Upper2 As Double
            Public Weight As Double
            Public Scale As Double
            Public Offset As Double
            Public Flags As Int32
            Public Low As Double
            Public High As Double
            Public Sigma3 As Double
            Public Theta2 As Double
            Public Gamma As Double
            Public Delta2 As Double
            Public Epsilon As Double
            Public Zeta As Double
            Public Eta As Double
            Public Kappa As Double
            Public Lambda As Double
            Public Nu As Double
            Public Xi As Double
            Public Index As Int32
            Public Rho As Double
            ''' <summary>
            ''' Copies each field in turn. A field added to ParameterSet must be added here as well,
            ''' or the copy gets 0 for it because New ParameterSet starts with every field zeroed.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim new_ParameterSet As New ParameterSet
                new_ParameterSet.Count = Me.Count
                new_ParameterSet.Mean4 = Me.Mean4
                new_ParameterSet.StdDev2 = Me.StdDev2
                new_ParameterSet.Minimum = Me.Minimum
                new_ParameterSet.Maximum = Me.Maximum
                new_ParameterSet.Lower2 = Me.Lower2
                new_ParameterSet.Upper2 = Me.Upper2
                new_ParameterSet.Weight = Me.Weight
                new_ParameterSet.Scale = Me.Scale
                new_ParameterSet.Offset = Me.Offset
                new_ParameterSet.Flags = Me.Flags
                new_ParameterSet.Low = Me.Low
                new_ParameterSet.High = Me.High
                new_ParameterSet.Sigma3 = Me.Sigma3
                new_ParameterSet.Theta2 = Me.Theta2
                new_ParameterSet.Gamma = Me.Gamma
                new_ParameterSet.Delta2 = Me.Delta2
                new_ParameterSet.Epsilon = Me.Epsilon
                new_ParameterSet.Zeta = Me.Zeta
                new_ParameterSet.Eta = Me.Eta
                new_ParameterSet.Kappa = Me.Kappa
                new_ParameterSet.Lambda = Me.Lambda
                new_ParameterSet.Nu = Me.Nu
                new_ParameterSet.Xi = Me.Xi
                new_ParameterSet.Index = Me.Index
                new_ParameterSet.Rho = Me.Rho
                Return new_ParameterSet
            End Function
        End Structure


#End Region

#Region "Chart Types"

        ''' <summary>
        ''' One chart's counts, current set and point, titles, image and metafile names and group
        ''' names. GraphData is a single Double, not an array, and GroupName is allocated separately
        ''' from NumGroups, with nothing here tying the count to the array's length.
        ''' </summary>
        <Serializable()> Public Structure CHType
            Public NumSets As Int32
            Public NumPoints As Int32
            Public ThisSet As Int32
            Public ThisPoint As Int32
            Public GraphData As Double
            Public ThickLines As Int32
            Public PatternData As Int32
            Public ImageFile As String
            Public RightTitle As String
            Public BottomTitle As String
            Public LeftTitle As String
            Public GraphTitle As String
            Public MetaFileName As String
            Public NumRows As Int32
            Public NumGroups As Int32
            Public GroupName() As String
            Public Sub SetLabel(ByVal Idx As Int32, ByVal Value As String)
            End Sub
            Public Sub SetValue(ByVal NumPoints As Int32, ByVal Value As Double)


            End Sub
            Public Sub SetText(ByVal Idx As Int32, ByVal Value As String)

            End Sub
            Public Sub SetName(ByVal Idx As Int32, ByVal Value As String)
            End Sub
            ''' <summary>
            ''' The parameter NumPoints hides the field of the same name, so the text comes from the
            ''' argument: ToText(12) returns "12" whatever the field holds. The Int32 becomes a
            ''' decimal string through VB's implicit conversion on the assignment to st1.
            ''' </summary>
            Public Function ToText(ByVal NumPoints As Int32) As String
                Dim st1 As String = NumPoints
                Return st1
            End Function
        End Structure

#End Region

#Region "Powerplot"
        ''' <summary>
        ''' Plot display switches held as Int32 flags. PassOptions, ReportSettings, ExportOptions,
        ''' SeriesSettings and OutputOptions each embed one by value, so every copy of those
        ''' structures carries its own separate copy of these settings.
        ''' </summary>
        <Serializable()> Public Structure PassPlotType
            Public ShowPlots As Int32
            Public DecimalPltProbs As Int32
            Public Interactive As Int32
            Public NP As Int32
            Public PowerId As Int32
            Public PowerDisplay As Int32
            Public Sub Reset()
            End Sub
        End Structure
#End Region

#Region "Input Variable Informaton"
        ''' <summary>
        ''' Inside a Structure, fields declared with Dim are Public by default, so these members,
        ''' and those of the Dim-style structures that follow, are as visible as the fields declared
        ''' Public elsewhere in this module.
        ''' </summary>
        <Serializable()> Public Structure DistTitleType
            Dim Label As String 'Variable Label from input file
            Dim Word1 As String 'First Word in Data
            Dim Word2 As String 'Second Word
            Dim N As Int32 'Sample Size
        End Structure
#End Region

#Region "Prob Calc"
    ''' <summary>
    ''' Three tail probabilities for one statistic. Although this and the following structures sit
    ''' at a shallower indentation, they are still nested in PassStructures, because the module ends
    ''' only at End Module.
    ''' </summary>
    <Serializable()> Public Structure Hypo2Type
        Dim Upper As Double 'Probability > X0 when x->Inf
        Dim Lower As Double 'Probability < X0 when x->-Inf
        Dim Both As Double 'Probability < -X0 or > X0 when x-> + or - Inf
    End Structure
    ''' <summary>
    ''' A sample summary with its mean and median confidence limits. N is a Double rather than an
    ''' integer type, so arithmetic with it on Double values needs no conversion and no integer
    ''' division can occur.
    ''' </summary>
    <Serializable()> Public Structure MeanType
        Dim Alpha As Double 'Significance Level
        Dim LCL As Double 'Lower Confidence Limit
        Dim LCLMedian As Double 'LCL for median
        Dim Mean As Double 'Sample Mean
        Dim median As Double 'Sample Median
        Dim N As Double 'Sample Size
        Dim SE As Double 'Standard Error of the Mean
        Dim StdDev As Double 'Standard Deviation
        Dim SumSquares As Double 'Sum of Squares
        Dim TAlpha As Double ' A 1 - Alpha percentage point of the t distribution for N-1 degrees of freedom
        Dim UCL As Double 'Upper Confidence limit
        Dim UCLMedian As Double 'UCL for median
    End Structure
    <Serializable()> Public Structure OrderCategoryStructure
        Dim Alpha As Double 'Probability of Type I error 
        Dim AltHypo As Int32 '0 = Treatment Stochastically larger 1 = ...Stoch larger
        Dim Beta As Double 'Probability of Type II error 
        Dim PC0() As Double 'Vectors of probability parameters
        Dim PC1() As Double 'Vectors of probability parameters
        Dim I As Double 'Sequence of Odds Ratios
        Dim Theta As Double
        Dim N1 As Double
        Dim N2 As Double 'Sample two sizes
        Dim NumCats As Int32 'Number of Categories
        Dim Power As Double
        Dim UseR As Int32
    End Structure
#End Region

#Region "Titles"
    ''' <summary>
    ''' A page title with five lines, each split into an a and a b part, and one Bold flag per line
    ''' numbered to match. Every String field starts as Nothing until assigned, and the Bold flags
    ''' start at 0.
    ''' </summary>
    <Serializable()> Public Structure PageTitleType
        Dim Title As String
        Dim Line1a As String
        Dim Line1b As String
        Dim Line2a As String
        Dim Line2b As String
        Dim Line3a As String
        Dim Line3b As String
        Dim Line4a As String
        Dim Line4b As String
        Dim Line5a As String
        Dim Line5b As String
        Dim Bold1 As Int32
        Dim Bold2 As Int32
        Dim Bold3 As Int32
        Dim Bold4 As Int32
        Dim Bold5 As Int32
    End Structure
#End Region

#Region "PassChartTitleType"
    ''' <summary>
    ''' Switches and strings used to build a chart's titles: Int32 flags and formats paired with
    ''' strings such as KStr, LeadStr, MStr and TailStr. Pct is the only array, so it is the only
    ''' member a copy of this structure shares with the original.
    ''' </summary>
    <Serializable()> Public Structure PassChartTitlesType
        Dim ARatio As Int32
        Dim Fmt As Int32
        Dim IdSkip As Int32
        Dim IdBeta As Int32
        Dim IdPower As Int32
        Dim IdUniform As Int32
        Dim KFlag As Int32
        Dim KFmt As Int32
        Dim Kjt As Int32
        Dim KStr As String
        Dim LeadFlag As Int32
        Dim LeadStr As String
        Dim MFlag As Int32
        Dim MStr As String
        Dim MFmt As Int32
        Dim Mjt As Int32
        Dim NumTails As Int32
        Dim NumParmIdStrs As Int32
        Dim Pct() As Int32
        Dim PctFlag As Int32
        Dim S1 As String
        Dim Special As Int32
        Dim TailID As Int32
        Dim TailStr As String
        Dim TestName As String
        Dim WithFlag As Int32
    End Structure
#End Region

#Region "PassChartType"
    ''' <summary>
    ''' Two Int32 chart settings. Like PassPlotType it is embedded by value in the option structures
    ''' below, so copying one of them copies these two values as well.
    ''' </summary>
    <Serializable()> Public Structure PassChartType
        Dim Interactive As Int32
        Dim PowerDisplay As Int32
    End Structure
#End Region

#Region "Poisson 1"
    ''' <summary>
    ''' Settings and results for a one-sample Poisson calculation. It keeps both a target and an
    ''' actual alpha, and holds N as an Int32, whereas Poisson2Structure holds its sizes N1 and N2
    ''' as Double.
    ''' </summary>
    <Serializable()> Public Structure Poisson1Structure
        Dim AlphaActual As Double
        Dim AlphaTarget As Double
        Dim AltHypo As Int32 '0 = Treatment Stochastically larger 1 = Treatment Stoch smaller
        Dim Beta As Double
        Dim I As Double 'Parameter used bye the Poisson distribution
        Dim Mean0 As Double
        Dim Mean1 As Double
        Dim N As Int32
        Dim Power As Double
    End Structure
#End Region

#Region "Poisson 2"
    ''' <summary>
    ''' Settings and results for a two-sample Poisson calculation: two rates Lambda1 and Lambda2,
    ''' sizes N1 and N2, values T1 and T2, null and alternative values Delta0, DeltaA, Rho0 and
    ''' RhoA, and Int32 codes for test and response type.
    ''' </summary>
    <Serializable()> Public Structure Poisson2Structure
        Dim Alpha As Double
        Dim AltHypo As Int32 '0 = Treatment Stochastically larger 1 = Treatment Stoch smaller
        Dim Beta As Double
        Dim Delta0 As Double
        Dim DeltaA As Double
        Dim I As Double 'Parameter used bye the Poisson distribution
        Dim Lambda1 As Double
        Dim Lambda2 As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim Power As Double
        Dim ResponseType As Int32 '0 = Counts 1 = Rates
        Dim Rho0 As Double
        Dim RhoA As Double
        Dim T1 As Double
        Dim T2 As Double
        Dim TestType As Int32
        Dim UseR As Int32
    End Structure
#End Region

#Region "ProbTicksInc"
    ''' <summary>
    ''' A probability procedure's name, help id, frame labels and the labels and texts for its input
    ''' and output sides. InLab, OutLab, InText and OutText are four separately allocated arrays,
    ''' and nothing here keeps their lengths equal.
    ''' </summary>
    <Serializable()> Public Structure ProbCalcType
        Dim HelpId As Int32
        Dim ProbName As String 'Name of Probability Procedure
        Dim InLab() As String 'Labels on Left Hand Side
        Dim OutLab() As String 'Labels on Right Hand Side
        Dim InText() As String
        Dim OutText() As String
        Dim InFrameLab As String
        Dim OutFrameLab As String
    End Structure
#End Region

#Region "RulerType"
    <Serializable()> Public Structure RulerType
        ''' <summary>
        ''' Nothing here ties NumItems to the lengths of TB and Style. Each array is
        ''' allocated separately and stays Nothing until it is set.
        ''' </summary>
        Dim NumItems As Int32
        Dim TB() As Single
        Dim Style() As Int32
    End Structure
#End Region

#Region "SectionListType"
    <Serializable()> Public Structure SectionListType
        Dim SectionId As Int32
        Dim Id As Int32
    End Structure
#End Region

#Region "Williams"
    ''' <summary>
    ''' Settings and results for a Williams calculation. G is an Int32 while N is a Double, and
    ''' AlphaType is an Int32 code stored next to the Alpha value itself.
    ''' </summary>
    <Serializable()> Public Structure WilliamsStructure
        Dim Alpha As Double
        Dim AlphaType As Int32
        Dim Beta As Double
        Dim Delta As Double
        Dim G As Int32
        Dim N As Double
        Dim Power As Double
        Dim Sigma As Double
    End Structure
#End Region

#Region "Window Placement Type"
    ''' <summary>
    ''' Holds one WindowFrame per window plus the Force00 mode. Every member is a value type with no
    ''' arrays, so assigning a WindowPlacementType copies all frames, and later edits to the copy
    ''' leave the original untouched.
    ''' </summary>
    <Serializable()> Public Structure WindowPlacementType
        Dim Force00 As Int32 ' This new field will have values:
        ' 0 = Use windows present location (default)
        ' 1 = Use specific values for Top, Left and Bottom
        ' 2 = Use previous window values (use memory values)
        Dim PASSHome As WindowFrame
        Dim Output As WindowFrame
        Dim PanelFrm As WindowFrame
        Dim Spreadsheet_Input As WindowFrame
        Dim Spreadsheet_Output As WindowFrame
        Dim SigmaFrm As WindowFrame
        Dim OddsRatioFrm As WindowFrame
        Dim ProbCalcFrm As WindowFrame
        Dim ChiSquareFrm As WindowFrame
        Dim SurviveFrm As WindowFrame
        Dim Means2SmFrm As WindowFrame
    End Structure
#End Region

#Region "Other Structures"
        ''' <summary>
        ''' Channels is an array of IndexArray, each holding its own Values array, giving a
        ''' two-level jagged list. Copying a GroupEntry shares the outer Channels array and, through
        ''' it, every inner Values array.
        ''' </summary>
        Public Structure GroupEntry
            Public ColorValue As Int32
            Public Channels() As IndexArray
            Public Space As Int32
        End Structure

        ''' <summary>
        ''' One contrast. Indexes and Weights are separate arrays, and NumItems is not tied to
        ''' either length by anything here; Value and Total are single Doubles.
        ''' </summary>
        Public Structure ContrastInfo
            Public Value As Double
            Public NumItems As Int32
            Public Indexes() As Int32
            Public Weights() As Double
            Public Total As Double
        End Structure

        ''' <summary>
        ''' Display and report switches are Int32 flags rather than Boolean, and Chart and Plot are
        ''' embedded by value. A copy of PassOptions therefore shares only its strings with the
        ''' original, which cannot be changed in place, so the copy behaves as independent.
        ''' </summary>
        Public Structure PassOptions
            Public Name As String
            Public Title As String
            Public SubTitle As String
            Public Header As String
            Public Mode As Int32
            Public Zoom As Double
            Public Precision As Int32
            Public Footer As String
            Public Comment As String
            Public ShowTitles As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public ShowReport As Int32
            Public ShowNotes As Int32
            Public ShowInput As Int32
            Public ShowDefinitions As Int32
            Public ShowReferences As Int32
            Public ShowCharts As Int32
            Public ShowGrid As Int32
            Public ShowLegend As Int32
            Public ShowBorder As Int32
            Public ShowColor As Int32
            Public ShowHeader As Int32
            Public Chart As PassChartType
            Public Plot As PassPlotType
        End Structure

        ''' <summary>
        ''' Five title strings, each Nothing until set; since strings are immutable, copies of a
        ''' LabelSet stay independent of each other.
        ''' </summary>
        Public Structure LabelSet
            Public Title As String
            Public SubTitle As String
            Public Caption As String
            Public Note As String
            Public Model As String
        End Structure

        Public Structure IndexPair
            Public Row As Int32
            Public Column As Int32
        End Structure

        Public Structure NamedValue
            Public Id As Int32
            Public Name As String
        End Structure

        ''' <summary>
        ''' Describes where a value sits and how it is shown, with Int32 position, length, decimals
        ''' and style codes. DefaultValue embeds a SpreadDefaults.ValueType, so how it copies is
        ''' decided by that type.
        ''' </summary>
        Public Structure ValueSpec
            Public Kind As Int32
            Public Row As Int32
            Public Column As Int32
            Public Position As Int32
            Public Length As Int32
            Public Decimals As Int32
            Public Style As Int32
            Public DefaultValue As SpreadDefaults.ValueType
        End Structure

        ''' <summary>
        ''' One window's position, size and state as Int32 values; WindowPlacementType holds one of
        ''' these per window by value, and a default frame is all zeros.
        ''' </summary>
        Public Structure WindowFrame
            Public Top As Int32
            Public Left As Int32
            Public Height As Int32
            Public Width As Int32
            Public State As Int32
        End Structure

        ''' <summary>
        ''' X1 to Y2 are Single while MinValue and MaxValue are Double. AutoScale is a true Boolean,
        ''' unlike the Int32 flags elsewhere in this module, and defaults to False.
        ''' </summary>
        Public Structure PlotRange
            Public X1 As Single
            Public Y1 As Single
            Public X2 As Single
            Public Y2 As Single
            Public MinValue As Double
            Public MaxValue As Double
            Public AutoScale As Boolean
        End Structure

        Public Structure Dimensions
            Public Width As Int32
            Public Height As Int32
        End Structure

        ''' <summary>
        ''' A result's id, grid position, count and caption; all value types and a string, so copies
        ''' are independent.
        ''' </summary>
        Public Structure ResultRecord
            Public Id As Int32
            Public Row As Int32
            Public Column As Int32
            Public Count As Int32
            Public Caption As String
        End Structure

        ''' <summary>
        ''' Embeds a FileInfo2 by value, so each copy of a TableEntry carries its own file numbers
        ''' and Path string.
        ''' </summary>
        Public Structure TableEntry
            Public Name As String
            Public File As FileInfo2
            Public Flags As Int32
        End Structure

        ''' <summary>
        ''' One report row holding both a numeric Value and a Text, with its grid position and a
        ''' Level; SeriesGroup keeps an array of these rows.
        ''' </summary>
        Public Structure ReportRow
            Public Row As Int32
            Public Column As Int32
            Public Level As Int32
            Public Value As Double
            Public Text As String
            Public Id As Int32
        End Structure

        ''' <summary>
        ''' Wrapping one Int32 array lets GroupEntry.Channels and ProjectOptions.Levels hold a
        ''' separately sized array for each element. Each Values starts as Nothing and must be
        ''' allocated before use.
        ''' </summary>
        Public Structure IndexArray
            Public Values() As Int32
        End Structure

        ''' <summary>
        ''' Five Int32 tallies; nothing here keeps Remaining equal to Total minus Used or Count
        ''' within Total.
        ''' </summary>
        Public Structure CountSet
            Public Position As Int32
            Public Total As Int32
            Public Count As Int32
            Public Used As Int32
            Public Remaining As Int32
        End Structure

        ''' <summary>
        ''' Size is kept apart from Items and is never checked against the array's length.
        ''' </summary>
        Public Structure IndexedList
            Public Size As Int32
            Public Items() As Int32
        End Structure

        ''' <summary>
        ''' Row, Column, RowCount, ColumnCount and Alignment are Short, range -32768 to 32767, while
        ''' FirstRow and FirstColumn are Int32. Assigning an Int32 of 40000 to RowCount throws
        ''' OverflowException under VB's default integer overflow checking.
        ''' </summary>
        Public Structure WorksheetData
            Public Id As Int32
            Public Values() As Object
            Public Labels() As Object
            Public NumBlocks As Int32
            ''' <summary>
            ''' Blocks, Entries and Links all hold ShortEntry items, directly or through BlockInfo.
            ''' NumBlocks, NumEntries and LinkCount are separate counts that nothing here ties to
            ''' the arrays' lengths.
            ''' </summary>
            Public Blocks() As BlockInfo
            Public NumEntries As Int32
            Public Row As Short
            Public Column As Short
            Public RowCount As Short
            Public ColumnCount As Short
            Public FirstRow As Int32
            Public FirstColumn As Int32
            Public Entries() As ShortEntry
            Public ControlKind As Int32
            Public NumItems As Int32
            Public ItemIds() As Int32
            Public SelectedItem As Int32
            Public ControlGroup As Int32
            Public IsVisible As Int32
            Public TabIndex As Int32
            Public Left As Int32
            Public Top As Int32
            Public Width As Int32
            Public Height As Int32
            Public Caption As String
            Public ForeColor As Int32
            Public BackColor As Int32
            Public Alignment As Short
            Public MaxLength As Int32
            Public ToolTip As String
            Public MinValue As Int32
            Public MaxValue As Int32
            Public Increment As Int32
            Public Decimals() As Int32
            Public IsEnabled As Int32
            Public IsLocked As Int32
            Public ColorValues() As Int32
            ''' <summary>
            ''' Values, Labels and DefaultValues are Object arrays, so a copy of WorksheetData
            ''' shares the arrays and any objects stored in them.
            ''' </summary>
            Public DefaultValues() As Object
            Public ValueCount As Int32
            Public PanelIndex As Int32
            Public RangeStart As Int32
            Public RangeEnd As Int32
            Public ItemName As String
            Public Setting As Int32
            Public HasPrefix As Int32
            Public Editable As Int32
            Public Changed As Int32
            Public Kind As Int32
            Public State As Int32
            Public Links() As ShortEntry
            Public LinkCount As Int32
            Public LinkCapacity As Int32
            Public PanelHasTextTypeControls As Int32
            Public DefSize As Int32
        End Structure

        ''' <summary>
        ''' Test inputs and results: N1 and N2 are Int32 while Mean, StdDev, Delta and Ratio are
        ''' Double, and a second Mean2 and StdDev2 follow the integration fields.
        ''' </summary>
        Public Structure SampleParams
            Public Alpha As Double
            Public Beta As Double
            Public Power As Double
            Public N1 As Int32
            Public N2 As Int32
            Public Mean As Double
            Public StdDev As Double
            Public Delta As Double
            Public High As Double
            Public Low As Double
            Public Ratio As Double
            ''' <summary>
            ''' Integration settings that SpecialFunctions3 sets and ExactOddsMath reads: bounds Low…High,
            ''' RelTolerance, MaxLevels, DensityType and the integrand's Alpha and Beta.
            ''' </summary>
            Public RelTolerance As Double
            Public MaxLevels As Int32
            Public DensityType As Int32
            Public Mean2 As Double
            Public StdDev2 As Double
        End Structure

        ''' <summary>
        ''' Design is a two-dimensional Int32 array. NumRows, NumColumns and NumLevels are kept
        ''' apart from the arrays' bounds, and Triples holds IndexTriple items counted by
        ''' NumTriples.
        ''' </summary>
        Public Structure DesignArrays
            Public Rows() As Int32
            Public Columns() As Int32
            Public Levels() As Int32
            Public NumTriples As Int32
            Public Triples() As IndexTriple
            Public Count As Int32
            Public NumRows As Int32
            Public NumColumns As Int32
            Public NumLevels As Int32
            Public Order() As Int32
            Public NumFactors As Int32
            Public NumBlocks As Int32
            Public Seed As Int32
            Public Design(,) As Int32
            Public Blocks() As Int32
        End Structure

        ''' <summary>
        ''' Holds one ValueRecord in Value and an array of them in Items. GroupSet keeps an array of
        ''' CovariateSet, giving three levels of nesting, and copying any level shares the arrays
        ''' below it.
        ''' </summary>
        Public Structure CovariateSet
            Public Count As Int32
            Public Value As ValueRecord
            Public Items() As ValueRecord
        End Structure

        ''' <summary>
        ''' Cells is a two-dimensional Int32 array, with NumRows and NumColumns kept as separate
        ''' numbers beside it.
        ''' </summary>
        Public Structure MatrixEntry
            Public Row As Int32
            Public Column As Int32
            Public Name As String
            Public Kind As String
            Public NumRows As Int32
            Public Cells(,) As Int32
            Public NumColumns As Int32
            Public Options As Int32
        End Structure

        Public Structure BoundsPair
            Public Lower As Double
            Public Upper As Double
            Public Kind As Int32
        End Structure

        ''' <summary>
        ''' Created is stored as an Int32 rather than a Date, and Path is a String that starts as
        ''' Nothing.
        ''' </summary>
        Public Structure FileInfo2
            Public FileType As Int32
            Public Version As Int32
            Public Size As Int32
            Public Created As Int32
            Public Status As Int32
            Public Path As String
        End Structure

        ''' <summary>
        ''' Eight state flags held as Int32 rather than Boolean; CBool turns any nonzero value into
        ''' True, so 1 and -1 both read as set.
        ''' </summary>
        Public Structure FlagSet
            Public IsActive As Int32
            Public IsVisible As Int32
            Public IsEnabled As Int32
            Public IsSelected As Int32
            Public IsChecked As Int32
            Public IsLocked As Int32
            Public IsDefault As Int32
            Public IsModified As Int32
        End Structure

        ''' <summary>
        ''' Index and Data are Object fields, so copying the record shares whatever reference
        ''' objects they hold, while Value is embedded by value.
        ''' </summary>
        Public Structure ValueRecord
            Public Kind As Int32
            Public Id As Int32
            Public Index As Object
            Public Value As SpreadDefaults.ValueType
            Public Data As Object
        End Structure

        ''' <summary>
        ''' A report's position, type, file, page, header and footer settings, its Show switches and
        ''' embedded Chart and Plot settings, followed by the test settings described below.
        ''' </summary>
        Public Structure ReportSettings
            Public Position As Int32
            Public ReportType As Int32
            Public Title As String
            Public SubTitle As String
            Public Heading As String
            Public Description As String
            Public Format As Int32
            Public Quality As Int32
            Public FileName As String
            Public Folder As String
            Public Extension As String
            Public PageSize As Int32
            Public PageCount As Int32
            Public StartPage As Int32
            Public LeftHeader As String
            Public CenterHeader As String
            Public RightHeader As String
            Public Note As String
            Public Margin As Double
            Public Spacing As Double
            Public LeftFooter As String
            Public CenterFooter As String
            Public RightFooter As String
            Public FontSize As Int32
            Public Header As String
            Public Footer As String
            Public HeaderFont As String
            Public FooterFont As String
            Public NumColumns As Int32
            Public NumRows As Int32
            Public Decimals As Int32
            Public Orientation As Int32
            Public Copies As Int32
            Public ShowTitles As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public ShowReport As Int32
            Public ShowNotes As Int32
            Public ShowInput As Int32
            Public ShowDefinitions As Int32
            Public ShowReferences As Int32
            Public ShowCharts As Int32
            Public ShowGrid As Int32
            Public ShowLegend As Int32
            Public ShowBorder As Int32
            Public ShowColor As Int32
            Public ShowPageNumbers As Int32
            Public ShowDate As Int32
            Public ShowHeader As Int32
            Public Chart As PassChartType
            Public Plot As PassPlotType
            ''' <summary>
            ''' Test settings read by the power routines: population size (0 = unlimited), the
            ''' alternative and sides, normal or t statistics, variances, and the null slope.
            ''' </summary>
            Public PopulationSize As Double
            Public RatioParm As Double
            Public Alternative As Int32
            Public AltHypothesis As Int32
            Public TestSides As Int32
            Public Maximum As Int32
            Public UseNormal As Int32
            Public EqualVariances As Int32
            Public N2FromRatio As Int32
            Public CountInput As Int32
            Public DistType As Int32
            Public EffectSizeType As Int32
            Public NullSlope As Double
            Public Reset As Int32
            Public ScaleByCount As Int32
        End Structure

        ''' <summary>
        ''' Five Int32 tallies; nothing here keeps Valid, Missing, Excluded and Errors summing to
        ''' Total.
        ''' </summary>
        Public Structure CounterSet
            Public Total As Int32
            Public Valid As Int32
            Public Missing As Int32
            Public Excluded As Int32
            Public Errors As Int32
        End Structure

        Public Structure TextSet
            Public Text1 As String
            Public Text2 As String
            Public Text3 As String
            Public Text4 As String
            Public Text5 As String
            Public Reference As String
        End Structure

        Public Structure LabelInfo
            Public Id As Int32
            Public Row As Int32
            Public Column As Int32
            Public Text As String
        End Structure

        ''' <summary>
        ''' Start, Finish, Elapsed, Minimum and Maximum are Long, 64-bit, so they hold values past
        ''' Int32's 2,147,483,647. Nothing here keeps Elapsed equal to Finish minus Start.
        ''' </summary>
        Public Structure LongRange
            Public Start As Long
            Public Finish As Long
            Public StartText As String
            Public FinishText As String
            Public Units As Int32
            Public Elapsed As Long
            Public Minimum As Long
            Public Maximum As Long
        End Structure

        ''' <summary>
        ''' File, title and format settings for an export plus Show and Export switches, with Chart
        ''' and Plot embedded by value as in the other option structures.
        ''' </summary>
        Public Structure ExportOptions
            Public FileName As String
            Public Folder As String
            Public Title As String
            Public SubTitle As String
            Public Description As String
            Public Quality As Int32
            Public Format As Int32
            Public Header As String
            Public Footer As String
            Public Creator As String
            Public Subject As String
            Public HeaderFont As String
            Public FooterFont As String
            Public Orientation As Int32
            Public ShowTitles As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public ShowReport As Int32
            Public ShowNotes As Int32
            Public ShowInput As Int32
            Public ShowDefinitions As Int32
            Public ShowReferences As Int32
            Public ShowCharts As Int32
            Public ShowGrid As Int32
            Public ExportData As Int32
            Public ExportCharts As Int32
            Public ShowAxes As Int32
            Public ExportText As Int32
            Public Chart As PassChartType
            Public Plot As PassPlotType
        End Structure

        ''' <summary>
        ''' Each Color field starts as Color.Empty until assigned. Series and Groups are arrays that
        ''' NumSeries and GroupCount count separately, with nothing here tying those counts to the
        ''' arrays' lengths.
        ''' </summary>
        Public Structure ColorSet
            Public ForeColor As Color
            Public BackColor As Color
            Public LineColor As Color
            Public LineWidth As Int32
            Public LineStyle As Int32
            Public Series() As SeriesGroup
            Public NumSeries As Int32
            Public SymbolSize As Int32
            Public SymbolStyle As Int32
            Public FillStyle As Int32
            Public Transparency As Int32
            Public Palette As Int32
            Public Groups() As GuideStep
            Public GroupCount As Int32
            Public CurrentGroup As Int32
            Public PreviousStep As Int32
            Public Completed As Int32
            Public Loaded As Int32
            Public DefaultBackColor As Color
            Public FocusBackColor As Color
        End Structure

        ''' <summary>
        ''' One step of a panel's Guide Me script, as Evaluator.LoadPanelItems reads it: ItemType is
        ''' the step kind and ItemValue the field it visits; Rows holds the conditions of kinds 11-14.
        ''' </summary>
        Public Structure GuideStep
            Public ItemType As Int32
            Public ItemValue As Int32
            Public PreviousStep As Int32
            Public RowCount As Int32
            Public Rows() As GuideCondition
        End Structure

        ''' <summary>
        ''' One condition row of a GuideStep, holding both NumericValue and TextValue with an IsText
        ''' flag beside them and Int32 codes for comparison and connector.
        ''' </summary>
        Public Structure GuideCondition
            Public CompareKind As Int32
            Public Connector As Int32
            Public ColumnIndex As Int32
            Public IsText As Int32
            Public NumericValue As Double
            Public TextValue As String
        End Structure

        ''' <summary>
        ''' Nine chart caption strings and a Count kept apart from them.
        ''' </summary>
        Public Structure Captions
            Public Count As Int32
            Public Title As String
            Public SubTitle As String
            Public XAxis As String
            Public YAxis As String
            Public ZAxis As String
            Public Legend As String
            Public Footnote As String
            Public Note As String
            Public Source As String
        End Structure

        ''' <summary>
        ''' Values 0 to 4 are explicit. Because the enum is stored as Integer, a conversion such as
        ''' CType(7, OutputMode) succeeds and yields a value that matches no named member.
        ''' </summary>
        Public Enum OutputMode As Integer
            ModeZero = 0
            ModeOne = 1
            ModeTwo = 2
            ModeThree = 3
            ModeFour = 4
        End Enum

        Public Structure IdPair
            Public Position As Int32
            Public Id As Int32
        End Structure

        ''' <summary>
        ''' Tolerance, Alpha and Beta are Double; the other settings are Int32 codes and Show
        ''' switches, plus Label, Formula, Notes and Reference strings.
        ''' </summary>
        Public Structure AnalysisOptions
            Public Method As Int32
            Public SolveFor As Int32
            Public NumGroups As Int32
            Public Seed As Int32
            Public Mode As Int32
            Public Iterations As Int32
            Public Tolerance As Double
            Public MaxIterations As Int32
            Public Decimals As Int32
            Public TestType As Int32
            Public Sides As Int32
            Public Distribution As Int32
            Public Estimator As Int32
            Public Transform As Int32
            Public Correction As Int32
            Public Alpha As Double
            Public Beta As Double
            Public NumSimulations As Int32
            Public Label As String
            Public ReportType As Int32
            Public ChartType As Int32
            Public LayoutKind As Int32
            Public ShowSteps As Int32
            Public ShowIterations As Int32
            Public ShowWarnings As Int32
            Public ShowErrors As Int32
            Public ShowTime As Int32
            Public ShowSeed As Int32
            Public ShowProgress As Int32
            Public Formula As String
            Public Notes As String
            Public Reference As String
            Public NumPoints As Int32
        End Structure

        ''' <summary>
        ''' Values holds Double points allocated separately and shared by plain copies; the
        ''' remaining members are strings, Int32 switches and the embedded Chart and Plot settings.
        ''' </summary>
        Public Structure SeriesSettings
            Public Name As String
            Public Label As String
            Public Format As Int32
            Public Values() As Double
            Public Header As String
            Public Footer As String
            Public HeaderFont As String
            Public FooterFont As String
            Public ShowTitles As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public ShowLabels As Int32
            Public ShowReport As Int32
            Public ShowNotes As Int32
            Public ShowMarkers As Int32
            Public ShowInput As Int32
            Public ShowDefinitions As Int32
            Public ShowReferences As Int32
            Public ShowCharts As Int32
            Public ShowGrid As Int32
            Public ShowValues As Int32
            Public ShowAxes As Int32
            Public Chart As PassChartType
            Public Plot As PassPlotType
        End Structure

        Public Structure GroupSet
            Public Count As Int32
            Public Items() As CovariateSet
        End Structure

        ''' <summary>
        ''' Output name, title, page and header settings with Show switches, and Chart and Plot
        ''' embedded by value.
        ''' </summary>
        Public Structure OutputOptions
            Public ReportType As Int32
            Public Name As String
            Public Title As String
            Public Extension As String
            Public PageSize As Int32
            Public Header As String
            Public Footer As String
            Public Comment As String
            Public Orientation As Int32
            Public ShowTitles As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public ShowReport As Int32
            Public ShowNotes As Int32
            Public ShowInput As Int32
            Public ShowDefinitions As Int32
            Public ShowReferences As Int32
            Public ShowCharts As Int32
            Public ShowGrid As Int32
            Public ShowLegend As Int32
            Public ShowBorder As Int32
            Public ShowColor As Int32
            Public ShowHeader As Int32
            Public Chart As PassChartType
            Public Plot As PassPlotType
        End Structure

        ''' <summary>
        ''' Bounds, limits and an estimate with its standard error and confidence as Double, plus an
        ''' Int32 Count.
        ''' </summary>
        Public Structure ErrorBounds
            Public Lower As Double
            Public Upper As Double
            Public LowerLimit As Double
            Public UpperLimit As Double
            Public Eta As Double
            Public Estimate As Double
            Public StdError As Double
            Public Confidence As Double
            Public Count As Int32
        End Structure

        ''' <summary>
        ''' Wraps one Object in a structure; copying the holder copies only the reference, so both
        ''' copies refer to the same object.
        ''' </summary>
        Public Structure ObjectHolder
            Public Item As Object
        End Structure

        ''' <summary>
        ''' Rows holds ReportRow items with NumRows as a separate count, alongside the group's name
        ''' and Int32 codes.
        ''' </summary>
        Public Structure SeriesGroup
            Public Rows() As ReportRow
            Public Name As String
            Public SymbolStyle As Int32
            Public NumRows As Int32
            Public Kind As Int32
            Public Index As Int32
        End Structure

        Public Structure BlockInfo
            Public Entries() As ShortEntry
            Public Count As Int32
        End Structure

        Public Structure IndexTriple
            Public Kind As Int32
            Public Size As Int32
            Public Position As Int32
        End Structure

        ''' <summary>
        ''' Mostly Int32 Show switches. SelectedItems and Counts are the only arrays; SelectedItems
        ''' is counted by NumSelected, and nothing here ties Counts to another field.
        ''' </summary>
        Public Structure SimulationSettings
            Public NumSimulations As Int32
            Public RandomSeed As Int32
            Public ShowProgress As Int32
            Public ShowHistogram As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public ShowDistribution As Int32
            Public ShowNumerics As Int32
            Public ShowPower As Int32
            Public ShowAlpha As Int32
            Public ShowBeta As Int32
            Public ShowSampleSize As Int32
            Public ShowMeans As Int32
            Public ShowVariances As Int32
            Public ShowMedians As Int32
            Public ShowPercentiles As Int32
            Public ShowCorrelations As Int32
            Public ShowConfidence As Int32
            Public ShowBias As Int32
            Public ShowCoverage As Int32
            Public ShowRejections As Int32
            Public ShowIterations As Int32
            Public ShowTime As Int32
            Public ShowSeeds As Int32
            Public ShowWarnings As Int32
            Public ShowErrors As Int32
            Public ShowNotes As Int32
            Public ShowReferences As Int32
            Public ShowDefinitions As Int32
            Public ShowInput As Int32
            Public ShowOutput As Int32
            Public ShowCharts As Int32
            Public ShowLegend As Int32
            Public ShowGrid As Int32
            Public ShowTitles As Int32
            Public ShowLabels As Int32
            Public ShowFootnotes As Int32
            Public ShowCaptions As Int32
            Public ShowBorders As Int32
            Public ShowColors As Int32
            Public ShowScale As Int32
            Public ShowAxes As Int32
            Public ShowMarkers As Int32
            Public ShowLines As Int32
            Public ShowValues As Int32
            Public ShowTable As Int32
            Public ShowReport As Int32
            Public ShowPlots As Int32
            Public SelectedItems() As Int32
            Public NumSelected As Int32
            Public NumColumns As Int32
            Public NumRows As Int32
            Public LayoutKind As Int32
            Public Minimum As Double
            Public Maximum As Double
            Public NumBins As Int32
            Public Tolerance As Double
            Public MaxIterations As Int32
            Public Decimals As Int32
            Public PlotWidth As Int32
            Public PlotHeight As Int32
            Public ChartType As Int32
            Public SymbolSize As Int32
            Public SymbolStyle As Int32
            Public LineWidth As Int32
            Public LineStyle As Int32
            Public FillStyle As Int32
            Public ForeColor As Int32
            Public BackColor As Int32
            Public GridColor As Int32
            Public FontSize As Int32
            Public Counts() As Int32
            Public OutputIndex As Int32
        End Structure

        ''' <summary>
        ''' Value is Short, so it cannot hold numbers outside -32768 to 32767, while Group is Int32.
        ''' </summary>
        Public Structure ShortEntry
            Public Value As Short
            Public Group As Int32
        End Structure

        ''' <summary>
        ''' fValue holds Doubles and fAlphaValue Objects; nothing here requires the two arrays to
        ''' have the same length.
        ''' </summary>
        Public Structure ValueArrays
            Public fValue() As Double
            Public fAlphaValue() As Object
        End Structure

        Public Structure FontStyle2
            Public Font As Charting2.FontType
            ''' <summary>
            ''' Color starts as Color.Empty, not Color.Black, until it is assigned.
            ''' </summary>
            Public Color As Color
            Public Alignment As Int32
            Public Rotation As Int32
            Public FormatType As Int32
        End Structure

        ''' <summary>
        ''' NumValues and ColorCount are stored apart from Values and Colors and are not checked
        ''' against their lengths.
        ''' </summary>
        Public Structure SubgroupData
            Public Values() As Int32
            Public NumValues As Int32
            Public ColorCount As Int32
            Public Total As Int32
            ''' <summary>
            ''' Copying a SubgroupData shares both Values and Colors, and through Colors the nested
            ''' IndexArray arrays as well.
            ''' </summary>
            Public Colors() As GroupEntry
            Public Title As String
            Public Style As Int32
        End Structure

        ''' <summary>
        ''' Project-wide counts, data file settings, method codes and display switches, plus the
        ''' colour-page and palette fields. Groups and Levels are arrays of structures that
        ''' themselves hold arrays, and Contrasts embeds a ContrastInfo with two arrays, so a plain
        ''' copy of ProjectOptions shares all of these.
        ''' </summary>
        Public Structure ProjectOptions
            Public ProjectType As Int32
            Public Version As Int32
            Public NumGroups As Int32
            Public NumEntries As Int32
            Public Groups() As GroupEntry
            Public NumFactors As Int32
            Public NumLevels As Int32
            Public NumCovariates As Int32
            Public NumResponses As Int32
            Public NumSubjects As Int32
            Public NumPeriods As Int32
            Public NumSequences As Int32
            ''' <summary>
            ''' DataFormat is Short, while FirstRow and LastRow are Int32.
            ''' </summary>
            Public DataFormat As Short
            Public DataFile As String
            Public FirstRow As Int32
            Public LastRow As Int32
            Public Levels() As IndexArray
            Public NumIndexes As Int32
            Public SolveFor As Int32
            Public TestType As Int32
            Public Sides As Int32
            Public Distribution As Int32
            Public Method As Int32
            Public Correction As Int32
            Public Transform As Int32
            Public Estimator As Int32
            Public Design As Int32
            Public Allocation As Int32
            Public Covariance As Int32
            Public Spacing As Int32
            Public Rounding As Int32
            Public DecimalPlaces As Int32
            Public MaxIterations As Int32
            Public Seed As Int32
            Public Notes As String
            Public ShowReport As Int32
            Public ShowCharts As Int32
            Public ShowSummary As Int32
            Public ShowDetails As Int32
            Public Total As Int32
            Public ShowNotes As Int32
            Public ShowReferences As Int32
            Public ShowDefinitions As Int32
            Public ShowInput As Int32
            Public ShowTitles As Int32
            Public ShowLegend As Int32
            Public ShowGrid As Int32
            Public ShowLabels As Int32
            Public ShowValues As Int32
            Public ShowAxes As Int32
            Public Description As String
            Public Precision As Int32
            Public IsModified As Int32
            Public Contrasts As ContrastInfo
            ''' <summary>
            ''' The colour page of a panel: the group being edited, a flag set while the page
            ''' rewrites its own boxes, the level range and the page's caption, selection, default
            ''' colour, display mode and refresh switch.
            ''' </summary>
            Public CurrentGroup As Int32
            Public Updating As Int32
            Public Range As LevelRange
            Public Caption As String
            Public Selection As Int32
            Public DefaultColor As Int32
            Public DisplayMode As Int32
            Public AutoRefresh As Int32
            ''' <summary>
            ''' The palette's style (0 stripes, 1 and 2 fixed lists, 3-6 colour families, 7 a
            ''' gradient between the first and last colour, 8 shades, 9 rainbow) and its stripe width.
            ''' </summary>
            Public PaletteStyle As Int32
            Public StripeSettings As StripeOptions
        End Structure

        Public Structure LevelRange
            Public Levels As Int32
            Public StartIndex As Int32
        End Structure

        Public Structure StripeOptions
            Public StripeWidth As Int32
        End Structure

        Public Structure PlotLayout
            Public NumPages As Int32
            Public NumColumns As Int32
            Public Id As Int32
            Public CurrentLine As Int32
            Public CurrentColumn As Int32
            Public FileType As Int32
            Public ColorIndex As Int32
            ''' <summary>
            ''' reportline is a String, so each change builds a new string and a copied layout keeps
            ''' its own line text.
            ''' </summary>
            Public reportline As String
            Public Border As Int32
            Public cutline As Int32
            Public rptheight As Double
            Public rptwidth As Double
            Public metrate As Double
            Public Rptnum As Int32
            ''' <summary>
            ''' Ruler and PageTitle are structures held by value. Copying a PlotLayout copies their
            ''' numbers and strings but shares Ruler's TB and Style arrays.
            ''' </summary>
            Public Ruler As RulerType
            Public NumTitles As Int32
            Public PageTitle As PageTitleType
            Public Alignment As Int32
            Public LineSpacing As Int32
            Public SectionStarted As Int32
            Public BoldHeaders As Int32
            Public UnderlineHeaders As Int32
            Public HeaderTargetMode As Int32
            Public FieldTargetMode As Int32
        End Structure

        Public Structure NamedEntry
            Public Id As Int32
            Public ColorIndex As Int32
            Public Name As String
            Public FontStyleBoldOrNot As Int32
        End Structure

        Public Structure ModeFlags
            Public Flags As Int32
            Public Left As Int32
            Public Top As Int32
        End Structure

        ''' <summary>
        ''' Mean is a Double but Minimum, Maximum and Range are Int32. A fractional value converted
        ''' into them by CInt or implicit conversion is rounded to the nearest even whole number, so
        ''' 2.5 becomes 2.
        ''' </summary>
        Public Structure SummaryStats
            Public Mean As Double
            Public Count As Int32
            Public Valid As Int32
            Public Missing As Int32
            Public Minimum As Int32
            Public Maximum As Int32
            Public Range As Int32
        End Structure
#End Region

    End Module
End Namespace
