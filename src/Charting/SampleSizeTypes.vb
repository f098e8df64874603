' Declares the serializable value types that the charting and sample-size code keeps its settings,
' parsed inputs, running sums and results in. The types carry no behaviour except for the three
' PassMarkov structures. Their Clone methods chain to give a deep copy: the outer type clones
' every element of its Time and SubTime arrays through PassMarkovIterType.Clone, which in turn
' clones every element of its Group array through PassMarkovGrpType.Clone, which copies that
' record's arrays. Every field is public and mutable, no state is shared between instances, and a
' clone reflects the source only as it was at the moment of the call.
Namespace Charting
''' <summary>
''' Because these structures sit inside a Module, code in the Charting namespace can name them
''' without the SampleSizeTypes prefix, and the module itself can never be instantiated. Fields
''' declared with Dim inside a Structure are public, so any caller can read or overwrite any of
''' them.
''' </summary>
Module SampleSizeTypes

    ''' <summary>
    ''' This is the top level of a three-level nest: it holds arrays of PassMarkovIterType records,
    ''' and each of those holds an array of PassMarkovGrpType records. Assigning one instance to
    ''' another copies the scalar fields but leaves both instances pointing at the same D, Time and
    ''' SubTime arrays, and so at the same nested records. Clone is the way to get a copy that can
    ''' be changed independently. It returns Object, so callers must CType the result back, which
    ''' unboxes it.
    ''' </summary>
    <Serializable()>
    Structure PassMarkovType
        Implements ICloneable

        ''' <summary>
        ''' Clone copies this one-dimensional Double array with Array.Clone. Because the elements
        ''' are values, the copy holds its own numbers and writes to one array never show up in the
        ''' other.
        ''' </summary>
        Dim D() As Double
        ''' <summary>
        ''' Clone copies these counts as plain integers. Nothing in this structure ties them to the
        ''' lengths of D, Time or SubTime. Clone sizes the copied arrays from each array's own upper
        ''' bound, so a count that disagrees with its array carries over into the copy unchanged.
        ''' </summary>
        Dim NumGroups As Integer
        Dim NumIntervals As Integer
        Dim NumStates As Integer
        Dim NumSubTimes As Integer
        Dim NumTimes As Integer
        ''' <summary>
        ''' Each element carries its own Group array. A plain Array.Clone of this array would
        ''' therefore copy the elements but still share their Group arrays, which is why Clone
        ''' rebuilds the array element by element.
        ''' </summary>
        Dim Time() As PassMarkovIterType
        Dim SubTime() As PassMarkovIterType
        Dim TimeValue_Renamed As Double
        Dim Haz1 As Double
        Dim Haz2 As Double
        Dim Loss1 As Double
        Dim Loss2 As Double
        Dim DropIn As Double
        Dim NonCompliance As Double

        ''' <summary>
        ''' Builds the copy in a local structure field by field, deep-copying every array that is
        ''' not Nothing, and returns it boxed as Object.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            ' A structure local declared without New starts with every numeric field at zero and
            ' every array at Nothing. A source array that is Nothing is simply skipped below and
            ' stays Nothing in the copy.
            Dim Copy As PassMarkovType
            ' The Nothing check is needed because calling Clone on a Nothing array would raise a
            ' NullReferenceException.
            If D IsNot Nothing Then
                ' CType converts the Object returned by Array.Clone back to Double(). The new
                ' array has the same length and the same values as D.
                Copy.D = CType(D.Clone(), Double())
            End If
            Copy.NumGroups = NumGroups
            Copy.NumIntervals = NumIntervals
            Copy.NumStates = NumStates
            Copy.NumSubTimes = NumSubTimes
            Copy.NumTimes = NumTimes
            If Time IsNot Nothing Then
                ' For an empty array, GetUpperBound(0) returns -1. New PassMarkovIterType(-1) {}
                ' then gives a zero-length array and the loop does not run, so an empty source
                ' stays empty rather than turning into Nothing. For three elements the upper bound
                ' is 2, and the copy gets indices 0, 1 and 2.
                Dim TimeUpper As Integer = Time.GetUpperBound(0)
                ' The bound in parentheses is the highest index, not the length, so this allocates
                ' TimeUpper + 1 elements to match the source.
                Copy.Time = New PassMarkovIterType(TimeUpper) {}
                For I As Integer = 0 To TimeUpper
                    ' Each element's own Clone deep-copies its Group array. CType unboxes the
                    ' returned Object back into the structure before it is stored.
                    Copy.Time(I) = CType(Time(I).Clone(), PassMarkovIterType)
                Next
            End If
            If SubTime IsNot Nothing Then
                ' SubTime is copied into an array of its own. Even if the source's Time and
                ' SubTime refer to the same array, the copy ends up with two separate arrays that
                ' no longer affect each other.
                Dim SubTimeUpper As Integer = SubTime.GetUpperBound(0)
                Copy.SubTime = New PassMarkovIterType(SubTimeUpper) {}
                For J As Integer = 0 To SubTimeUpper
                    ' The same element-wise deep copy as for Time, so the copy's SubTime records
                    ' never share Group arrays with the source.
                    Copy.SubTime(J) = CType(SubTime(J).Clone(), PassMarkovIterType)
                Next
            End If
            ' The remaining fields are Doubles, so plain assignment copies them fully. A field
            ' added to this structure later stays at its default in clones unless it is also
            ' copied here.
            Copy.TimeValue_Renamed = TimeValue_Renamed
            Copy.Haz1 = Haz1
            Copy.Haz2 = Haz2
            Copy.Loss1 = Loss1
            Copy.Loss2 = Loss2
            Copy.DropIn = DropIn
            Copy.NonCompliance = NonCompliance
            ' Returning the structure as Object boxes it. The caller's CType unboxes it into a
            ' separate value.
            Return Copy
        End Function
    End Structure

    ''' <summary>
    ''' The middle level of the PassMarkov nest, stored in both the Time and SubTime arrays of
    ''' PassMarkovType. Its only reference field is the Group array, so Clone only needs to go
    ''' deeper for that array. Everything else is a value copied directly.
    ''' </summary>
    <Serializable()>
    Structure PassMarkovIterType
        Implements ICloneable

        ''' <summary>
        ''' Each element is a PassMarkovGrpType that holds arrays of its own. Clone therefore copies
        ''' the elements one at a time instead of copying the array as a whole.
        ''' </summary>
        Dim Group() As PassMarkovGrpType
        Dim Phi As Double
        Dim Rho As Double
        Dim Theta As Double
        Dim Gamma As Double
        Dim Neta As Double
        Dim Tm As Integer
        Dim Interval As Integer
        Dim Seg As Integer

        ''' <summary>
        ''' Deep-copies Group element by element and copies the five Double and three Integer fields
        ''' by value. The copy comes back boxed as Object.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim Copy As PassMarkovIterType
            ' Group may still be Nothing in a default instance. The check keeps Clone from failing
            ' and leaves the copy's Group as Nothing as well.
            If Group IsNot Nothing Then
                ' An empty Group array has an upper bound of -1, which yields an empty copy. A
                ' Group with five entries has an upper bound of 4, and five element clones follow.
                Dim GroupUpper As Integer = Group.GetUpperBound(0)
                Copy.Group = New PassMarkovGrpType(GroupUpper) {}
                For I As Integer = 0 To GroupUpper
                    Copy.Group(I) = CType(Group(I).Clone(), PassMarkovGrpType)
                Next
            End If
            ' These are all value types, so assignment alone makes them independent of the source.
            ' Any new field must also be added here to survive cloning.
            Copy.Phi = Phi
            Copy.Rho = Rho
            Copy.Theta = Theta
            Copy.Gamma = Gamma
            Copy.Neta = Neta
            Copy.Tm = Tm
            Copy.Interval = Interval
            Copy.Seg = Seg
            Return Copy
        End Function
    End Structure

    ''' <summary>
    ''' The innermost PassMarkov record, stored in the Group array of PassMarkovIterType. Its three
    ''' arrays hold only Doubles, so one Array.Clone per array already gives a full copy. No deeper
    ''' recursion is needed.
    ''' </summary>
    <Serializable()>
    Structure PassMarkovGrpType
        Implements ICloneable

        Dim T0() As Double
        ''' <summary>
        ''' This field is two-dimensional, unlike T0 and OccProb. Array.Clone keeps both dimensions
        ''' and their bounds, and the cast below must name the same rank, Double(,), or it fails at
        ''' run time.
        ''' </summary>
        Dim T(,) As Double
        Dim Deaths As Double
        Dim Censors As Double
        Dim Active As Double
        Dim AtRisks As Double
        Dim Hazard As Double
        Dim P As Double
        Dim OccProb() As Double

        ''' <summary>
        ''' Copies each of the three Double arrays with Array.Clone when it is present and assigns
        ''' the six scalar Doubles directly. The result comes back boxed as Object.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim Copy As PassMarkovGrpType
            ' Each array is checked on its own, so a record that has T filled in but T0 or OccProb
            ' still Nothing clones without error and keeps the same Nothing fields.
            If T0 IsNot Nothing Then
                Copy.T0 = CType(T0.Clone(), Double())
            End If
            If T IsNot Nothing Then
                ' A 3-by-4 source gives a new 3-by-4 array with the same twelve values. Changing
                ' Copy.T(1, 2) afterwards leaves the source unchanged.
                Copy.T = CType(T.Clone(), Double(,))
            End If
            Copy.Deaths = Deaths
            Copy.Censors = Censors
            Copy.Active = Active
            Copy.AtRisks = AtRisks
            Copy.Hazard = Hazard
            Copy.P = P
            If OccProb IsNot Nothing Then
                Copy.OccProb = CType(OccProb.Clone(), Double())
            End If
            Return Copy
        End Function
    End Structure

    <Serializable()>
    Structure AccrualType
        Dim something As Double
    End Structure

    ''' <summary>
    ''' Mixes text fields whose names end in Str (user-entered strings) with Integer option
    ''' switches, Decimal digit counts and a few Doubles. Unlike the Markov types it has no Clone,
    ''' so assignment copies the values but shares the nested PassChartType and PassPlotType fields'
    ''' arrays, if they contain any. Binary serialization of this type also requires the IndexPair,
    ''' PassChartType and PassPlotType fields to be serializable.
    ''' </summary>
    <Serializable()> Structure CIOnePropType
        Dim Sim1 As IndexPair

        ''' <summary>
        ''' In a default instance the String fields are Nothing, not empty strings. Code that reads
        ''' them before they are assigned must allow for Nothing.
        ''' </summary>
        Dim SType As Integer
        Dim Mean1Str As String
        Dim Mean2Str As String
        Dim Sigma1str As String
        Dim Sigma2str As String
        Dim UseR As Integer
        Dim TestType As Integer
        Dim TestName0 As String
        Dim TestName1 As String
        Dim TestName As String
        Dim HighMeans As Integer
        Dim CC As Integer
        Dim CC1 As Integer
        Dim PrecStr As String
        Dim PrecProbStr As String
        Dim SDSource As Integer
        Dim SDSS As Double
        ''' <summary>
        ''' Sides is a Double here, whereas several other structures in this module declare Sides as
        ''' Integer. Values copied between them pass through a numeric conversion.
        ''' </summary>
        Dim Sides As Double
        Dim Pstr As String
        Dim P1Str As String
        Dim RSquaredstr As String
        Dim PopN As Double
        Dim B0 As Double
        Dim DiffStr As String
        Dim SXstr As String
        Dim SYstr As String
        Dim Method As Integer
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim N1Str As String
        Dim N2Str As String
        Dim SigmasKnown As Integer
        Dim SigmasEqual As Integer
        Dim NsEqual As Integer
        Dim AltHypo As Integer
        Dim Nonparm As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowDetail As Integer
        Dim ShowRef As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalRatio As Integer
        Dim DecimalTime As Integer
        Dim DecimalBound As Integer
        Dim DecimalInfo As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' A small result record: three Doubles and a String. The Decision string starts as Nothing
    ''' until it is assigned.
    ''' </summary>
    <Serializable()>
    Structure Chi2TestType
        Dim Alpha As Double
        Dim Value As Double
        Dim Chi2 As Double
        Dim ProbLevel As Double
        Dim Decision As String
    End Structure

    ''' <summary>
    ''' Holds user strings, per-group arrays and a run of running sums side by side. The arrays
    ''' (Contrast, Mean, Ri, D, Ni, Prop, PropSet) are references, so assigning one instance to
    ''' another leaves both using the same arrays, and a write through either shows in both. The
    ''' Integer fields numgroups and ArrayN are stored separately from those arrays, and nothing
    ''' here keeps them equal to the array lengths.
    ''' </summary>
    <Serializable()>
    Structure CochArmitageType
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim C As PassChartType
        Dim CFlag As Integer
        Dim Contrast() As Double
        Dim ContrastStr As String
        Dim DecimalDose As Integer
        Dim DecimalP As Integer
        Dim DecimalRptProbs As Integer
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim KStr As String
        Dim MCType_Renamed As Integer
        Dim Mean() As Double
        Dim MinDiffStr As String
        Dim NPatternStr As String
        Dim NStr As String
        Dim P As PassPlotType
        Dim Precision As Double
        Dim Term As MTermType
        Dim Ri() As Double
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowReports As Integer
        Dim SmFlag As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim TestType As Integer
        Dim TestStr As String
        Dim AltHyp As Integer
        Dim AltHypTypeStr As String
        Dim AltHypStr As String
        Dim DeltaStr As String
        Dim Propstr As String
        Dim Dosestr As String
        Dim D() As Double
        Dim Ni() As Double
        Dim Prop() As Double
        Dim PropSet() As Double
        Dim AveProp As Double
        ''' <summary>
        ''' These sums are plain fields that start at zero in a fresh instance. A reused instance
        ''' keeps whatever was last stored, since nothing in this structure resets them.
        ''' </summary>
        Dim numgroups As Integer
        Dim ArrayN As Integer
        Dim Delta As Double
        ''' <summary>
        ''' SumN and N1 are Integers while the other sums are Doubles. Integer arithmetic on them is
        ''' limited to 2,147,483,647 before an overflow.
        ''' </summary>
        Dim SumN As Integer
        Dim SumDN As Double
        Dim Dbar As Double
        Dim SumD As Double
        Dim SumNDD As Double
        Dim N1 As Integer
        Dim SumNPDD As Double
        Dim SumNP As Double
        Dim Pprob As Double
        Dim Qprob As Double
        Dim VarU0 As Double
        Dim VarU As Double
        Dim ZAlpha As Double
        Dim MaxGroupNExact As Integer
        Dim MaxMultNExact As Integer
        Dim EqualSpaceDose As Integer
    End Structure

    ''' <summary>
    ''' Follows the same layout as CochArmitageType for its shared fields but has no dose, mean or
    ''' contrast data. The two types are distinct, so a value of one cannot be assigned to the
    ''' other, and fields with the same names must be moved one at a time.
    ''' </summary>
    <Serializable()>
    Structure KappaType
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim C As PassChartType
        Dim CFlag As Integer
        Dim DecimalDose As Integer
        Dim DecimalP As Integer
        Dim DecimalRptProbs As Integer
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim KStr As String
        Dim MinDiffStr As String
        Dim NStr As String
        Dim P As PassPlotType
        Dim Precision As Double
        Dim Term As MTermType
        Dim Ri() As Double
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowReports As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim TestType As Integer
        Dim TestStr As String
        Dim AltHyp As Integer
        Dim AltHypTypeStr As String
        Dim AltHypStr As String
        Dim Propstr As String
        Dim Kappa1str As String
        Dim Kappa0str As String
        ''' <summary>
        ''' The two Double arrays are shared by reference when the structure is copied. numgroups
        ''' and ArrayN are separate Integers that are not tied to the arrays' lengths.
        ''' </summary>
        Dim Prop() As Double
        Dim PropSet() As Double
        Dim AveProp As Double
        Dim numgroups As Integer
        Dim ArrayN As Integer
        Dim Delta As Double
        Dim Search As Integer
        Dim N1 As Integer
        Dim ZAlpha As Double
    End Structure

    ''' <summary>
    ''' Every array here is Nothing in a default instance. Indexing one before it has been sized
    ''' with ReDim or New raises a NullReferenceException. The Integer field InitFlag is just a
    ''' stored number, and nothing in this structure acts on it.
    ''' </summary>
    <Serializable()>
    Structure MCProbType
        Dim A() As Double
        Dim AH() As Double
        Dim B() As Double
        Dim Bh() As Double
        Dim C() As Double
        Dim CCEps As Double
        Dim DFerror As Double
        Dim DFError2 As Double
        Dim DFErrorMax As Double
        Dim DEps As Double
        Dim Fact1() As Double
        Dim Fact2() As Double
        Dim LGDFE As Double
        Dim IFact As Integer
        Dim InitFlag As Integer
        Dim MaxIters As Integer
        Dim NDim As Integer
        Dim PD As Integer
        Dim Ph() As Double
        Dim Pl() As Double
        Dim Precision As Integer
        Dim Sqr2 As Double
        Dim Wh() As Double
        Dim WhLn() As Double
        Dim Wl() As Double
        Dim ZH() As Double
    End Structure

    ''' <summary>
    ''' The two-dimensional Integer arrays must be allocated before use. The existing comments place
    ''' categories in the first index and groups in the second. Integer elements limit each count to
    ''' 2,147,483,647.
    ''' </summary>
    <Serializable()>
    Structure MCSimDetailType 'Columns are groups, Rows are categories
        Dim NCount(,) As Integer 'Cummulative counts for current group(column)
        Dim PCount(,) As Integer 'PCount(r, g-1) = PCount(r, g) + NCount(r,g-1)
        Dim Cnt(,) As Integer 'Individual observations
        Dim Pairs() As Integer 'Array of valid pairs for order combinations used
    End Structure

    ''' <summary>
    ''' Differs from MCSimDetailType only in that NCount and PCount are one-dimensional here, while
    ''' Cnt stays two-dimensional. Code that indexes NCount or PCount through this type passes a
    ''' single subscript.
    ''' </summary>
    <Serializable()>
    Structure MCSimDetailTypec 'Columns are groups, Rows are categories
        Dim NCount() As Integer 'Cummulative counts for current group(column)
        Dim PCount() As Integer 'PCount(r, g-1) = PCount(r, g) + NCount(r,g-1)
        Dim Cnt(,) As Integer 'Individual observations
        Dim Pairs() As Integer 'Array of valid pairs for order combinations used
    End Structure

    ''' <summary>
    ''' Holds two parallel arrays of MCSimDetailType records. Copying the structure copies only the
    ''' references to these arrays, so two copies still read and write the same detail records.
    ''' </summary>
    <Serializable()>
    Structure MCSimOutType
        Dim Al() As MCSimDetailType
        Dim Pwr() As MCSimDetailType
    End Structure

    ''' <summary>
    ''' The same shape as MCSimOutType but built on MCSimDetailTypec, so the two output types cannot
    ''' be assigned to each other directly.
    ''' </summary>
    <Serializable()>
    Structure MCSimOutTypec
        Dim Al() As MCSimDetailTypec
        Dim Pwr() As MCSimDetailTypec
    End Structure

    ''' <summary>
    ''' Most fields here have no As clause, so they are typed Object. Any number stored in them is
    ''' boxed, and reading one back as a Double needs a conversion.
    ''' </summary>
    <Serializable()> Structure MannWhitneytype
        Dim G1 As Integer 'First group to contrast
        Dim G2 As Integer 'Second group to contrast
        Dim Diff0 As Double 'Null value
        ''' <summary>
        ''' Dim N() with no type declares an array of Object. Each element can hold any value, and
        ''' arithmetic on the elements goes through late binding rather than typed Double
        ''' operations.
        ''' </summary>
        Dim N() 'Sample sizes
        Dim VarName() As String 'Variable Name
        Dim U() 'U stats
        Dim Wnmean() 'Mean of U
        Dim SumRanks() 'Sum of ranks
        Dim Multiplicity 'Sum of t^3-t of all the tie sets (t = length of each tie set)
        Dim NumTieSets 'Number of tie sets
        Dim wnsigma 'Sigma of U
        Dim Z 'Z that does not include continuity correction and an estimate of ties
        ''' <summary>
        ''' Four Hypo2Type fields each keep their own copy of a result record. Assigning this
        ''' structure copies them by value if Hypo2Type is a structure, or shares them if it is a
        ''' class.
        ''' </summary>
        Dim ZProb As Hypo2Type 'Prob Type, alternative hypo., test stat, asymptotic p for Z
        Dim zProbcc As Hypo2Type 'same as above but with continuity correction for Z
        Dim ExactProb As Hypo2Type 'exact probability, test stat and alternative hypo.
        Dim zcc As Hypo2Type 'same as Zprob but with confidence band borders
        ''' <summary>
        ''' These five fields are also untyped Object and stay Nothing until they are assigned.
        ''' </summary>
        Dim ksmaxdiff12
        Dim ksmaxdiff21
        Dim KSMaxdiffAbs
        Dim KSProb95
        Dim ksprobExact
    End Structure

    ''' <summary>
    ''' A per-test record used as the element type of NormalityTestType.NTest. All of its fields are
    ''' values, so assigning one record copies it completely.
    ''' </summary>
    <Serializable()>
    Structure NTestType
        Dim Active As Integer
        Dim Alpha As Double
        Dim NMin As Integer
        Dim NMax As Integer
        Dim Reject As Integer
        Dim ZAlpha As Double
        Dim ZAlpha2 As Double
    End Structure

    ''' <summary>
    ''' Stores the sample size three ways: N, NDbl and LogN. These are independent fields, so
    ''' whoever changes N must also update NDbl and LogN or they will disagree.
    ''' </summary>
    <Serializable()> Structure NormalityTestType
        Dim N As Integer
        Dim NDbl As Double
        Dim LogN As Double
        Dim N2 As Integer
        ''' <summary>
        ''' The Double arrays from A through G are Nothing in a default instance and must be
        ''' allocated before they are indexed. Copying this structure shares them rather than
        ''' duplicating them.
        ''' </summary>
        Dim A() As Double
        Dim ACoef2(,) As Double
        Dim ACut2() As Double
        Dim CInit As Integer
        Dim C1() As Double
        Dim C2() As Double
        Dim C3() As Double
        Dim C4() As Double
        Dim C5() As Double
        Dim C6() As Double
        Dim C7() As Double
        Dim C8() As Double
        Dim C9() As Double
        Dim G() As Double 'Constants
        Dim NumTests As Integer
        ''' <summary>
        ''' NumTests is stored separately from this array's length, and nothing here enforces that
        ''' the two match.
        ''' </summary>
        Dim NTest() As NTestType
        Dim Z90 As Double
        Dim Z95 As Double
        Dim Z99 As Double
        Dim Small As Double 'Used to bound values away from 0 or 1
    End Structure

    ''' <summary>
    ''' Every field is a value type, so assigning this record to another variable gives a fully
    ''' independent copy.
    ''' </summary>
    <Serializable()>
    Structure ORProbType
        Dim M1 As Double 'Observed total in one-half table of proportion
        Dim N As Double 'Total of 2x2 table (includes N1, N2)
        Dim N1 As Double 'Sample size for group one
        Dim N2 As Double 'Sample size for group two
        Dim OddsRatio As Double 'Ratio of prop resp in group 1 divided by Prop resp in group two
        Dim Prob As Double 'Probability
        Dim Tail As Integer 'Test tail (-1, 0, or 1)
        Dim X As Double 'Observed successes (in one half of table with proportion)
    End Structure

    ''' <summary>
    ''' Groups four Doubles under one name. It is used as the type of the four P1H0 and P1H1 fields
    ''' in both P2Type and Sens2PType.
    ''' </summary>
    <Serializable()> Structure P2ParmType
        Dim Value As Double
        Dim Difference As Double
        Dim Ratio As Double
        Dim OddsRatio As Double
    End Structure

    ''' <summary>
    ''' Contains only Doubles, one Integer and P2ParmType values, with no arrays or object
    ''' references. Plain assignment therefore produces a fully independent copy, and no Clone is
    ''' needed.
    ''' </summary>
    <Serializable()>
    Structure P2Type
        Dim Alpha As Double 'User specified alpha
        Dim AltHypo As Integer
        Dim Beta As Double 'User specified beta
        Dim BetaTrial As Double 'Trial beta
        Dim Difference As Double 'P1-P2
        Dim ICC As Double
        Dim K1 As Double
        Dim MM1 As Double
        Dim K2 As Double
        Dim MM2 As Double
        Dim M As Double
        Dim M1 As Double 'Observed total in one-half table of proportion
        Dim M2 As Double
        Dim N As Double 'Total of 2x2 table (includes N1, N2)
        Dim N1 As Double 'Sample size or total trials for treatment 1
        Dim N2 As Double 'Sample size or total trials for treatment 2
        Dim NRatio As Double
        Dim OddsRatio As Double
        Dim P1 As Double 'Proportion responding in treatment 1
        Dim P2 As Double 'Proportion responding in treatment 2
        Dim ParmType As Integer
        Dim Power As Double
        Dim PowerTrial As Double 'Trial power
        ''' <summary>
        ''' Each P2ParmType field holds its own four Doubles, so setting one of these fields never
        ''' changes another.
        ''' </summary>
        Dim P1H0L As P2ParmType 'lower null value
        Dim P1H0U As P2ParmType 'upper null value
        Dim P1H0 As P2ParmType 'general purpose null value
        Dim P1H1 As P2ParmType 'alternative value - not powerful enough for sens1 use
        Dim Ratio As Double
        Dim TCrit As Double
        Dim ZCrit As Double
    End Structure

    ''' <summary>
    ''' Mostly holds user text and Integer option switches. Pct is the only array, and copying the
    ''' structure shares it.
    ''' </summary>
    <Serializable()>
    Structure PASSBioMeanType
        Dim AlphaStr As String
        Dim AltHypo As Integer
        Dim BetaStr As String
        Dim C As PassChartType
        Dim COType As Integer
        Dim DecimalMeans As Integer
        Dim DecimalPct As Integer
        Dim DecimalRatio As Integer
        Dim DecimalRptProbs As Integer
        Dim DesignType As Integer
        Dim Grouping As Integer
        Dim HighMeans As Integer
        Dim HortAxis As Integer
        Dim LimitsEqual As Integer
        Dim LowerLimitstr As String
        Dim N1Str As String
        Dim N2Str As String
        Dim NRatio As Double
        Dim P As PassPlotType
        Dim Pct() As Integer
        Dim RefMeanstr As String
        Dim Search As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowReports As Integer
        Dim Sigmastr As String
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim SType As Integer
        Dim TestName As String 'user data entry - Test name
        Dim TestName0 As String
        Dim TestName1 As String
        Dim TestType As Integer
        Dim TrtMeanstr As String
        Dim UpperLimitstr As String
        Dim UseR As Integer
    End Structure

    ''' <summary>
    ''' Only Doubles and Integers, so assigning the whole record copies it completely. The three
    ''' fields ending in Hold are ordinary values that are kept only if some caller stores them.
    ''' </summary>
    <Serializable()>
    Structure PASSCAType
        Dim Alpha As Double
        Dim AltHypo As Integer
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim K1 As Double
        Dim K2 As Double
        Dim K2Hold As Double
        Dim N2Hold As Double
        Dim CA20Hold As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim Phi As Double
        Dim CA1 As Double
        Dim CA20 As Double
        Dim CA21 As Double
        Dim Power As Double
        Dim PowerTrial As Double 'Trial power
        Dim DFlag As Integer
    End Structure

    ''' <summary>
    ''' Several fields reach arrays: A holds PassArrayType records that carry X and Y arrays, and
    ''' AcPrct and CenPrct are Double arrays. Assignment therefore shares all of them, down to the X
    ''' and Y arrays inside each A element.
    ''' </summary>
    <Serializable()> Structure PASSLogRank3Type
        Dim A() As PassArrayType
        Dim Accrual As Double
        Dim AccrualId As Integer
        Dim AcPrct() As Double
        Dim Alpha As Double
        Dim AltHypo As Integer
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim CenPrct() As Double
        Dim ColumnWidth As Double
        Dim DGamma As Double
        Dim DPhi As Double
        Dim DPhiTheta As Double
        Dim DropIn As Double
        Dim E0 As Double
        Dim E1 As Double
        Dim Ed As Double
        Dim Events As Double
        Dim Events1 As Double
        Dim Events2 As Double
        Dim Finish As Integer
        Dim FollowUp As Double
        Dim Hazard1 As Double
        Dim Haz2Type As Integer
        Dim Hazard2 As Double
        Dim HR As Double
        Dim HR0 As Double
        Dim iter As Integer
        Dim Index As Integer
        Dim LogicType As Integer
        Dim Loss1 As Double
        Dim Loss2 As Double
        Dim Lower As Double
        ''' <summary>
        ''' MaxIters is declared as a Double here, although PassROC2Type and MCProbType declare
        ''' MaxIters as Integer.
        ''' </summary>
        Dim MaxIters As Double
        Dim Mort1 As Double
        Dim Mort2 As Double
        Dim MR As Double
        Dim MST1 As Double
        Dim MST2 As Double
        Dim N As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim NumA As Integer
        Dim NonComp As Double

        Dim NumAccrual As Integer
        Dim NumAccrualInts As Integer
        Dim NumFollowup As Integer
        Dim NumFollowUpInts As Integer
        Dim NumInts As Integer
        Dim NumIntervals As Integer
        Dim NumTotalTime As Integer
        ''' <summary>
        ''' Oh has no As clause, so it is an array of Object and can hold values of mixed types.
        ''' </summary>
        Dim Oh()
        Dim Old1 As Double
        Dim Old2 As Double
        Dim PC As Double
        Dim PE As Double
        Dim ParmDbl As Double
        Dim PDeaths As Double
        Dim Power As Double
        Dim PowerTrial As Double 'Trial power
        Dim Prop1 As Double
        Dim Prop2 As Double
        Dim SearchLower As Integer
        Dim Surv1 As Double
        Dim Surv2 As Double
        Dim Sides As Integer
        Dim TotalTime As Double
        Dim T0 As Double
        Dim Type As Integer
        Dim Uniform As Integer
        Dim Upper As Double
        Dim UseDatabase As Integer
        Dim V0 As Double
        Dim V1 As Double
        Dim Xa As Double
        Dim Z0 As Double
    End Structure

    ''' <summary>
    ''' Keeps the user text fields alongside a few parsed Doubles (Gamma, Loss1, Loss2, TimePeriod).
    ''' Those Doubles are separate fields and do not update when the matching strings change.
    ''' </summary>
    <Serializable()>
    Structure PASSLogRankType
        Dim AccrualStr As String
        Dim AccrualTimeStr As String
        Dim AlphaStr As String
        Dim AltHypo As Integer
        Dim BetaStr As String
        Dim DropinStr As String
        Dim EqualNs As Integer
        Dim FollowupStr As String
        Dim FollowUpTimeStr As String
        Dim Gamma As Double
        Dim Grouping As Integer
        Dim Haz1str As String
        Dim Haz2Type As Integer
        Dim Haz2str As String
        Dim HortAxis As Integer
        Dim HR0Str As String
        Dim Hypostr As String
        Dim Loss1 As Double
        Dim Loss1str As String
        Dim Loss2 As Double
        Dim Loss2str As String
        Dim NStr As String
        Dim NonCompStr As String
        Dim NumIntervals As Integer
        Dim ProcType_Renamed As Integer
        Dim PropGrp1Str As String
        Dim SearchLower As Integer
        Dim Sides As Integer
        Dim SolveFor As Integer
        Dim Surv1str As String
        Dim Surv2str As String
        Dim TimePeriod As Double
        Dim TotalTimeStr As String
        Dim ShowReports As Integer
        Dim ShowReports1 As Integer
        Dim ShowDetail As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim Statement As Integer
        Dim DecimalEvents As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalRptProbs1 As Integer
        Dim DecimalMeans As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Apart from the PassChartType and PassPlotType fields, this is made entirely of strings and
    ''' numbers. Sides and MaxIters are Doubles here.
    ''' </summary>
    <Serializable()>
    Structure PASSMCCType
        Dim P0str As String
        Dim OddsRatioStr As String
        Dim Corrstr As String
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim NStr As String
        Dim MStr As String
        Dim Sides As Double
        Dim R0str As String
        Dim Dstr As String
        Dim AStr As String
        Dim TestType As Integer
        Dim MaxIters As Double
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Statement As Integer
        Dim ShowReports As Integer
        Dim ShowRef As Integer
        Dim ShowDefs As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Holds eleven String fields, including T7U alongside T7. Visual Basic names are not
    ''' case-sensitive, so t1 and T1 refer to the same field.
    ''' </summary>
    <Serializable()> Structure PASSP2TitleType
        Dim t1 As String
        Dim t2 As String
        Dim T3 As String
        Dim T4 As String
        Dim T5 As String
        Dim T6 As String
        Dim T7 As String
        Dim T7U As String
        Dim T8 As String
        Dim T9 As String
        Dim T10 As String
    End Structure

    ''' <summary>
    ''' Has exactly the same field list as Sens1TestType, but the two are distinct types. An array
    ''' of one cannot be assigned to a field declared as the other, and values must be copied field
    ''' by field.
    ''' </summary>
    <Serializable()>
    Structure PASSProp1TestType
        Dim Active As Integer
        Dim ActAlpha As Double
        Dim ActAlphaL As Double
        Dim ActAlphaU As Double
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim ForceApprox As Integer
        Dim Name As String
        Dim ShortName As String
        Dim Power As Double
        Dim PowerTrial As Double
        Dim ZCalc As Double
        Dim ZCalcL As Double
        Dim ZCalcU As Double
        Dim ZCrit As Double
    End Structure

    ''' <summary>
    ''' T holds one PASSProp1TestType per test. NumTests is a separate count that is not tied to T's
    ''' length, and copying the structure shares the T array.
    ''' </summary>
    <Serializable()> Structure PASSProp1aType
        Dim Alpha As Double
        Dim ActAlpha As Double
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim Finish As Integer
        Dim iter As Integer
        Dim N As Double
        Dim NumTests As Integer
        Dim Old1 As Double
        Dim Old2 As Double
        Dim PB As Double ' upper bound for power (the higher the better)
        Dim P0 As Double
        Dim P01 As Double
        Dim P02 As Double 'test's critical values
        Dim P1 As Double
        Dim P2 As Double
        Dim Power As Double
        Dim PowerTrial As Double 'Trial power
        Dim R0 As Double
        Dim R01 As Double
        Dim R02 As Double
        Dim T() As PASSProp1TestType
        Dim V As Double ' the expected value of the test statistic
    End Structure

    ''' <summary>
    ''' Only value fields, so an assignment yields an independent copy. The Integer field First is a
    ''' plain number, and nothing here gives it any behaviour.
    ''' </summary>
    <Serializable()> Structure PASSStrataType
        Dim N As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim R1 As Double
        Dim R2 As Double
        Dim NStrata As Integer
        Dim MStrata As Integer
        Dim P2 As Double
        Dim P10 As Double
        Dim P11 As Double
        Dim CC As Integer
        Dim Tj As Double
        Dim Sj As Double
        Dim Grp As Integer
        Dim First As Integer
        Dim W As Double
    End Structure

    ''' <summary>
    ''' Four Double arrays, all Nothing until they are allocated and all shared between copies of
    ''' the structure.
    ''' </summary>
    <Serializable()> Structure Pass1WayDType
        Dim Mean() As Double
        Dim Ri() As Double
        Dim Ni() As Double
        Dim Contrast() As Double
    End Structure

    ''' <summary>
    ''' TestActive, TestName, TestName1, TestName2 and Str_Renamed are separate arrays. Nothing here
    ''' keeps them the same length as one another or as NumTests.
    ''' </summary>
    <Serializable()>
    Structure Pass1WaySimType
        Dim Alpha As Double
        Dim Alpha1 As Double
        Dim Index As Integer
        Dim Test As String
        Dim TestPlotName As String
        Dim NumTests As Integer
        Dim TestType As Integer
        Dim TestActive() As Integer
        Dim TestName() As String
        Dim TestName1() As String
        Dim TestName2() As String
        Dim Str_Renamed() As String
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim NStr As String
        Dim NPatternStr As String
        Dim Grps() As Integer
        Dim Ri() As Double
        Dim Ni() As Integer
        Dim NGroups As Integer
        Dim AltHypo As Integer
        Dim PUsed() As Integer
        Dim CFlag As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        Dim MinDiff As Double
        Dim Used() As Integer 'Shows which from grp array are used
        Dim NumUsed As Integer
        Dim NumJs As Double
        Dim NotesShown As Integer
        Dim TimeShown As Integer
        Dim H0Dist As String
        Dim H1Dist As String
        ''' <summary>
        ''' Tm2 has no As clause and is therefore typed Object.
        ''' </summary>
        Dim Tm2
        ''' <summary>
        ''' A field whose type comes from PassEquivalenceTypes. For binary serialization of this
        ''' structure to succeed, that type must be serializable as well.
        ''' </summary>
        Dim Con As PassEquivalenceTypes.WorkArrays
        Dim PlotFlag As Integer
        Dim RptTitle As String
        Dim ShowReports As Integer
        Dim ShowCI As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowDetail As Integer
        Dim ShowER As Integer
        Dim ShowIP As Integer
        Dim ShowCompare As Integer
        Dim ShowLC As Integer
        Dim ShowComparePlots As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalRatio As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Ni and Ri are Double arrays here, whereas Pass1WaySimType declares Ni as an Integer array.
    ''' Values cannot be assigned directly between the two.
    ''' </summary>
    <Serializable()>
    Structure Pass1WayType
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim C As PassChartType
        Dim CFlag As Integer
        Dim Contrast() As Double
        Dim ContrastStr As String
        Dim DecimalES As Integer
        Dim DecimalMeans As Integer
        Dim DecimalRptProbs As Integer
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim KStr As String
        Dim MCType_Renamed As Integer
        Dim Mean() As Double
        Dim MinDiffStr As String
        Dim Ni() As Double
        Dim NPatternStr As String
        Dim NStr As String
        Dim NCovStr As String
        Dim P As PassPlotType
        Dim Precision As Double
        Dim R2Str As String
        Dim Ri() As Double
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowReports As Integer
        Dim SigmaMstr As String
        Dim Sigmastr As String
        Dim SmFlag As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
    End Structure

    ''' <summary>
    ''' N is stored separately from the X and Y arrays, and nothing keeps it equal to their lengths.
    ''' The existing comment gives the ColFlag range, but the field itself accepts any Integer.
    ''' </summary>
    <Serializable()>
    Structure PassArrayType
        Dim ColFlag As Integer 'Integer from 0 through 11 representing column
        Dim N As Integer
        Dim X() As Double
        Dim Y() As Double
    End Structure

    ''' <summary>
    ''' The same four arrays as Pass1WayDType plus Prop and a grp string. Because they are different
    ''' types, values must be copied field by field.
    ''' </summary>
    <Serializable()> Structure PassCATrendType
        Dim Mean() As Double
        Dim Ri() As Double
        Dim Ni() As Double
        Dim Contrast() As Double
        Dim Prop() As Double
        Dim grp As String
    End Structure

    ''' <summary>
    ''' Apart from the PassChartType and PassPlotType fields, it holds only Integers and strings, so
    ''' an assignment copies everything except whatever arrays those two nested types may contain.
    ''' </summary>
    <Serializable()>
    Structure PassExpo1Type
        Dim Et0Theta As Integer
        Dim Replacement As Integer
        Dim Termination As Integer
        Dim AltHypo As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        Dim UseR As Integer
        Dim N1Str As String
        Dim N2Str As String
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowDetail As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalRatio As Integer
        Dim DecimalTime As Integer
        Dim DecimalBound As Integer
        Dim DecimalInfo As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' A1, A2 and Phi are the only Doubles. The rest are user strings and Integer switches that
    ''' default to zero.
    ''' </summary>
    <Serializable()>
    Structure PassLogRegType
        Dim P0str As String
        Dim P1Str As String
        Dim BStr As String
        Dim SStr As String
        Dim XType As Integer
        Dim A1 As Double
        Dim A2 As Double
        Dim Phi As Double
        Dim ORstr As String
        Dim RSquaredstr As String
        Dim UseR As Integer '   = usercover
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim NStr As String
        Dim AltHypo As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalRatio As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Shares most field names with CIOnePropType and adds gene-count strings, power and alpha
    ''' option fields, and PowConverge. The two are distinct types, so values move between them only
    ''' field by field.
    ''' </summary>
    <Serializable()>
    Structure PassMATtest2Type
        Dim Sim1 As IndexPair

        Dim SType As Integer
        Dim Mean1Str As String
        Dim Mean2Str As String
        Dim Sigma1str As String
        Dim Sigma2str As String
        Dim UseR As Integer
        Dim TestType As Integer
        Dim TestName0 As String
        Dim TestName1 As String
        Dim TestName As String
        Dim HighMeans As Integer
        Dim CC As Integer
        Dim CC1 As Integer
        Dim PrecStr As String
        Dim Pstr As String
        Dim P1Str As String
        Dim RSquaredstr As String
        Dim PopN As Double
        Dim B0 As Double
        Dim DiffStr As String
        Dim SXstr As String
        Dim SYstr As String
        Dim Method As Integer
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim GeneNumStr As String
        Dim TrueNumDiffStr As String
        Dim NumDetectStr As String
        Dim N1Str As String
        Dim N2Str As String
        Dim SigmasKnown As Integer
        Dim SigmasEqual As Integer
        Dim PowerType As Integer
        Dim PowerDetail As Integer
        Dim AlphaType As Integer
        Dim NsEqual As Integer
        Dim AltHypo As Integer
        Dim Nonparm As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        ''' <summary>
        ''' A plain Double that starts at zero in a fresh instance until it is set.
        ''' </summary>
        Dim PowConverge As Double 'Precision criterion for power convergence
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowDetail As Integer
        Dim ShowRef As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalAlphaInd As Integer
        Dim DecimalAlphaAll As Integer
        Dim DecimalRatio As Integer
        Dim DecimalTime As Integer
        Dim DecimalBound As Integer
        Dim DecimalInfo As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' All value fields, so assignment yields an independent copy of the whole record.
    ''' </summary>
    <Serializable()>
    Structure PassP2CType
        Dim ActAlpha As Double
        Dim CondPower As Double
        Dim ID As Integer
        Dim M As Double
        Dim N As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim P1 As Double
        Dim P2 As Double
        Dim Pm As Double
        Dim PMAlpha As Double
        Dim Power As Double 'For user input power with zero targetP1 = targetp2
        Dim Prob As Double
        Dim TargetAlpha As Double
    End Structure

    ''' <summary>
    ''' T is an array of PASSProp1TestType with NumTests kept separately. NumVars is an Integer
    ''' array. Both arrays are shared when the structure is copied.
    ''' </summary>
    <Serializable()>
    Structure PassP2Type
        Dim NumTests As Integer
        Dim T() As PASSProp1TestType
        Dim Alpha As Double
        Dim AlphaStr As String
        Dim AltHypo As Integer
        Dim Beta As Double
        Dim BetaStr As String
        Dim C As PassChartType
        Dim CC As Integer
        Dim CC1 As Integer
        Dim ComputeAllTests As Integer
        Dim DecimalMeans As Integer
        Dim DecimalNs As Integer
        Dim DecimalRatio As Integer
        Dim DecimalRptProbs As Integer
        Dim Df1 As Double
        Dim Df2 As Double
        Dim Epsilonstr As String
        Dim EqualNs As Integer
        Dim ExactTests As Integer
        Dim F2 As Double
        Dim ForceApprox As Integer
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim Hypostr As String
        Dim K1Str As String
        Dim K2Str As String
        Dim Lambda As Double 'Waiting time parameter
        Dim M1Str As String
        Dim M2Str As String
        Dim MaxNExact As Double
        Dim N As Double
        Dim N1Str As String
        Dim N2Str As String
        Dim NStr As String
        Dim NumDF As Double
        Dim NumStrata As Integer
        Dim NumVars() As Integer
        Dim P As PassPlotType
        Dim ParmType As Integer
        Dim Power As Double
        Dim Prop1str As String
        Dim Prop2str As String
        Dim PropsEqual As Integer
        Dim PropType As Integer
        Dim PropTypeLabel As String
        Dim RelRisk As Integer
        Dim Rstr As String
        Dim Search As Integer
        Dim ShowCompare As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowReports As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim TestType As Integer
        Dim UseR As Integer
        Dim WhichTest As Integer
        Dim ZeroMethod As Integer
        Dim ZeroValue As Double
    End Structure

    ''' <summary>
    ''' Mostly user text and option Integers. MaxExactN, PopN and ApproxN are the only numeric
    ''' values, and they stay zero until assigned.
    ''' </summary>
    <Serializable()>
    Structure PassProp1Type
        Dim ActName As String
        Dim ParmStr As String
        Dim MarginStr As String
        Dim MarginName As String
        Dim MarginName1 As String
        Dim MarginNameS As String
        Dim MaxExactN As Double
        Dim ComputeAllTests As Integer
        Dim ParmType As Integer
        Dim MarginType As Integer
        Dim ParmName As String
        Dim ParmNameS As String
        Dim Prop0str As String
        Dim Prop1str As String
        Dim Se0Str As String
        Dim Se1Str As String
        Dim Se2Str As String
        Dim Sp0Str As String
        Dim Sp1Str As String
        Dim PrevalenceStr As String
        Dim PopN As Double
        Dim WhichTest As Integer
        Dim Known As Integer
        Dim VScale As Integer
        Dim UseR As Integer
        Dim MStr As String
        Dim Dstr As String
        Dim SStr As String
        Dim Rstr As String
        Dim N1Str As String
        Dim R1Str As String
        Dim Mean1Str As String
        Dim Mean2Str As String
        Dim Sigmastr As String
        Dim P21Str As String
        Dim P12Str As String
        Dim DiscordantStr As String
        Dim OddsRatioStr As String
        Dim DeltaStr As String
        Dim WhichParms As Integer
        Dim ApproxN As Double
        Dim Hortaxis1 As Integer
        Dim Grouping1 As Integer
        Dim SolveFor1 As Integer
        Dim SolveForPid As Integer
        Dim PowerFlag As Integer
        Dim Wstr As String
        Dim DFstr As String
        Dim Corr0str As String
        Dim Corr1str As String
        Dim KStr As String
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim NStr As String
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim AltHypo As Integer
        Dim Hypostr As String
        Dim Search As Integer
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowCompare As Integer
        Dim ShowRef As Integer
        Dim Statement As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalPlotProps As Integer
        Dim DecimalRptProps As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' R2 and NumVars are arrays shared between copies. Corr is declared as a String here, unlike
    ''' the Double correlation fields in other structures in this module.
    ''' </summary>
    <Serializable()>
    Structure PassProp2Type
        Dim Alpha As Double
        Dim AlphaStr As String
        Dim AltHypo As Integer
        Dim Beta As Double
        Dim BetaStr As String
        Dim C As PassChartType
        Dim CC As Integer
        Dim CC1 As Integer
        Dim Corr1str As String
        Dim Corr2str As String
        Dim DecimalMeans As Integer
        Dim DecimalRatio As Integer
        Dim DecimalRptProbs As Integer
        Dim Df1 As Double
        Dim Df2 As Double
        Dim Epsilonstr As String
        Dim EqualNs As Integer
        Dim F2 As Double
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim Hypostr As String
        Dim Lambda As Double
        Dim N As Double
        Dim N1Str As String
        Dim N2Str As String
        Dim NStr As String
        Dim NumDF As Double
        Dim NumVars() As Integer
        Dim P As PassPlotType
        Dim ParmType As Integer
        Dim Power As Double
        Dim Prop1str As String
        Dim Prop2str As String
        Dim PropsEqual As Integer
        Dim PropType As Integer
        Dim PropTypeLabel As String
        Dim Corr As String
        Dim R2() As Double
        Dim R2AB As Double
        Dim R2ABC As Double
        Dim R2Str As String
        Dim RelRisk As Integer
        Dim Search As Integer
        Dim ShowCompare As Integer
        Dim ShowDefs As Integer
        Dim ShowReports As Integer
        Dim ShowRef As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim TestType As Integer
        Dim TotalR12 As Double
        Dim TotalR2 As Double
        Dim UseR As Integer
        Dim WhichTest As Integer
        Dim ZeroMethod As Integer
        Dim ZeroValue As Double
    End Structure

    ''' <summary>
    ''' The existing comments split the fields into setup and function parts, but the split is only
    ''' in the comments: every field is an ordinary public member of the same structure.
    ''' </summary>
    <Serializable()>
    Structure PassROC2Type
        'Specific to setup analysis ------------------
        Dim AUC1str As String
        Dim AUC2str As String
        Dim AUCsEqual As Integer
        Dim B As Double 'Parameter of the binormal model
        Dim B1 As Double 'Temporary B for group 1
        Dim B2 As Double 'Temporary B for group 2
        Dim FPR1 As Double 'First False Positive Rate
        Dim FPR2 As Double 'Second False Positive Rate
        Dim MaxIters As Integer 'Maximum iterations for convergence
        'Specific to functions----------------------------
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim NdStr As String 'Sample size for group with disease
        Dim NcStr As String 'Sample size for group without disease
        Dim Corr As String
        Dim CorrP As Double
        Dim CorrN As Double
        Dim UseR As Integer
        Dim DataType As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim AltHypo As Integer
        Dim EqualNs As Integer
        Dim Hypostr As String
        Dim NumVars() As Integer
        Dim Alpha As Double
        Dim Beta As Double
        Dim Power As Double 'User specified power
        Dim Search As Integer
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim Statement As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalRatio As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Holds many arrays, including three two-dimensional ones: Vc, VCinMat and Means. Term is an
    ''' array of PassTermType whose elements each carry their own Means array. Copying this
    ''' structure therefore shares every array, down to the inner Means arrays.
    ''' </summary>
    <Serializable()>
    Structure PassRndBlkType
        Dim Alpha() As Double
        Dim Beta() As Double
        Dim DecimalEffectSize As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalTimes As Integer
        Dim Epsilon As Double
        Dim Levels() As Integer
        Dim Levels1 As Double
        Dim Levels3 As Double
        Dim Model() As Integer
        Dim NStr As String
        Dim S1In As String
        Dim S2In As String
        Dim SType As Integer
        Dim SigmaIn As String
        Dim SLast As Double
        Dim SFirst As Double
        Dim SSteps As Double
        Dim Sigma As Double
        Dim VCType As Integer
        Dim VarBar As Double
        Dim CovBar As Double
        Dim MSBin As Double
        Dim MSWin As Double
        Dim MSB As Double
        Dim MSW As Double
        Dim Vc(,) As Double
        Dim ECalc As Double
        Dim G1 As Double
        Dim ESum As Double
        Dim E2Sum As Double
        Dim Eigen() As Double
        Dim A As Double
        Dim V As Double
        Dim Rho As Double
        Dim Rho2 As Double
        Dim MaxTimeDiff As Double
        Dim Statement As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim SigmaB As Double
        Dim SigmaW As Double
        Dim Sigmastr As String
        Dim SigmaM() As Double
        Dim SArray() As Double
        Dim NTm As Integer
        Dim TMetric As String
        Dim Tm() As Double
        Dim VCVarsIn As String 'VC var names
        Dim NumVCVars As Integer 'Num VC vars
        Dim VCVars() As Integer 'VC Variables from the variance components prameter
        Dim VCinMat(,) As Double 'Actual VC matrix (dim MxM)
        ''' <summary>
        ''' An Integer stored by whatever code fills the matrix. Nothing in this structure computes
        ''' it from VCinMat.
        ''' </summary>
        Dim VCEigenNeg As Integer 'Status of eigenvalues
        Dim ErrMsg As String
        Dim MeansIn() As Integer
        Dim MeanVarsIn As String
        Dim Means(,) As Double
        Dim Term() As PassTermType ' A scalar value or an M-dimensional list
        Dim ShowNR As Integer
        Dim ShowES As Integer
        Dim ShowCorr As Integer
        Dim SolveFor As Integer
        Dim Find As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim GroupLab As String
        Dim TimeLab As String
        Dim IntLab As String
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Only strings, Integers and the two nested chart and plot fields. The String fields are
    ''' Nothing in a default instance.
    ''' </summary>
    <Serializable()>
    Structure PassTADType
        Dim Sigmastr As String
        Dim DeltaStr As String
        Dim P1Str As String 'Proportion fratricidal non-transmitters
        Dim P2Str As String 'Proportion fratricidal transmitters
        Dim Search As Integer
        Dim PhiStr As String 'Recombination fraction
        Dim MuStr As String
        Dim RRStr As String 'Relative Risk of a fratricidal TDT mating
        Dim TestType As Integer 'Type of statistic, TDT or S-TDT
        Dim StatType As Integer
        Dim N1Str As String
        Dim N2Str As String
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim UseR As Integer
        Dim NumRMstr As String
        Dim RhoStr As String
        Dim CovType As Integer
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowDetail As Integer
        Dim ShowRef As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim DecimalRptAlphaRho As Integer
        Dim DecimalRptBeta As Integer
        Dim DecimalRptDS As Integer
        Dim DecimalPltAlphaRho As Integer
        Dim DecimalPltDS As Integer
        Dim DecimalPltBeta As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalES As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' Sim and Sim2 are arrays of SimulationMethods.SimDataType, shared between copies of this
    ''' structure. For binary serialization to succeed, that element type must also be serializable.
    ''' </summary>
    <Serializable()>
    Structure PassTSimSeqType
        Dim SimAlpha As Double
        Dim Sim() As SimulationMethods.SimDataType
        Dim Sim2() As SimulationMethods.SimDataType
        Dim Trim_Renamed As Double
        Dim Test As String
        Dim TestPlotName As String
        Dim NumTests As Integer
        Dim TestType As Integer
        Dim TestActive() As Integer
        Dim TestName() As String
        Dim TestName1() As String
        Dim TestName2() As String
        Dim Str_Renamed() As String
        Dim NIMStr As String 'string name for non-inferiority margin
        Dim UseR As Integer
        Dim UseGrp1 As Integer 'set to 1 for non-inferiority hypothesis tests
        Dim UsePercents As Integer 'set to 1 if percents are specified in the dialog box
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim N1Str As String
        Dim N2Str As String
        Dim AltHypo As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        Dim ShowReports As Integer
        Dim ShowSummary As Integer
        Dim ShowCI As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowDetail As Integer
        Dim ShowInputDetail As Integer
        Dim ShowLookDetail As Integer
        Dim ShowBoundary95CIs As Integer
        Dim ShowCompare As Integer
        Dim ShowComparePlots As Integer
        Dim ShowBoundaryPlots As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalInfoPercent As Integer
        Dim DecimalMeans As Integer
        Dim DecimalNIMPercent As Integer
        Dim DecimalES As Integer
        Dim DecimalRatio As Integer
        Dim DecimalTimes As Integer
        Dim DecimalAvgTimes As Integer
        Dim DecimalAvgCounts As Integer
        Dim C As PassChartType
        Dim P As PassPlotType

        Dim AccrualStr As String
        Dim AccrualTimeStr As String
        Dim TotalTimeStr As String
        Dim h1Str As String
        Dim h2Str As String
        Dim Loss1Str As String
        Dim Loss2Str As String
        Dim h2Type As Integer
        Dim NonComplianceRate1Str As String
        Dim NonComplianceHazRate1Str As String
        Dim NonComplianceRate2Str As String
        Dim NonComplianceHazRate2Str As String
        ''' <summary>
        ''' These Integer flags default to zero in a fresh instance. Nothing in this structure links
        ''' them to the string fields they sit beside.
        ''' </summary>
        Dim NC1Copyh2 As Integer
        Dim NC2Copyh1 As Integer
        Dim TrtLossH0 As Integer
        Dim TrtNoncomplianceH0 As Integer
        Dim NCh1Start As Integer
        Dim NCh2Start As Integer

        Dim pexponent As Double
        Dim qexponent As Double

    End Structure

    ''' <summary>
    ''' The same simulation arrays and test-name arrays as PassTSimSeqType, without the sequential
    ''' and survival fields. Values cannot be assigned across the two types directly.
    ''' </summary>
    <Serializable()>
    Structure PassTSimType
        Dim SimAlpha As Double
        Dim Sim() As SimulationMethods.SimDataType
        Dim Sim2() As SimulationMethods.SimDataType
        Dim Trim_Renamed As Double 'Trim in percent
        Dim Test As String
        Dim TestPlotName As String
        Dim NumTests As Integer
        Dim TestType As Integer
        Dim TestActive() As Integer
        Dim TestName() As String
        Dim TestName1() As String
        Dim TestName2() As String
        Dim Str_Renamed() As String
        Dim UseR As Integer '   = usercover
        Dim AlphaStr As String
        Dim BetaStr As String
        Dim N1Str As String
        Dim N2Str As String
        Dim AltHypo As Integer
        Dim SolveFor As Integer
        Dim HortAxis As Integer
        Dim Grouping As Integer
        Dim Search As Integer
        Dim Statement As Integer
        Dim ShowReports As Integer
        Dim ShowCI As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowDetail As Integer
        Dim ShowCompare As Integer
        Dim ShowComparePlots As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim DecimalRatio As Integer
        Dim C As PassChartType
        Dim P As PassPlotType
    End Structure

    ''' <summary>
    ''' The Means array belongs to each element. When PassRndBlkType copies its Term array
    ''' reference, every element's Means array is shared along with it.
    ''' </summary>
    <Serializable()>
    Structure PassTermType
        Dim Type As Integer
        Dim Means() As Double
    End Structure

    ''' <summary>
    ''' Its sample sizes and counts are Integers, while PassTwoStageType stores its N, N1 and R1 as
    ''' Doubles. Moving values from the two-stage type to this one involves a conversion.
    ''' </summary>
    <Serializable()>
    Structure PassThreeStageType
        Dim AveN As Double
        Dim Pet As Double
        Dim PET1 As Double
        Dim PET2 As Double
        Dim N1 As Integer
        Dim N2 As Integer
        Dim N3 As Integer
        Dim R1 As Integer
        Dim R2 As Integer
        Dim R3 As Integer
        Dim TAlpha As Double
        Dim TBeta As Double
        Dim Ok As Integer
    End Structure

    <Serializable()>
    Structure PassTwoStageType
        Dim AveN As Double
        Dim Pet As Double
        Dim N As Double
        Dim N1 As Double
        Dim Corr As Double
        Dim R1 As Double
        Dim TAlpha As Double
        Dim TBeta As Double
        Dim Ok As Integer
    End Structure

    ''' <summary>
    ''' Each Is...Cols Integer sits next to a single Val field and a ColVals array. The structure
    ''' does not choose between them: it stores all three, and the ColVals arrays are Nothing until
    ''' they are allocated.
    ''' </summary>
    <Serializable()>
    Structure RandSurvivalType
        Dim IsHazardCols As Integer
        Dim HazardVal As Double
        Dim HazardColVals() As Double
        Dim AccrualTime As Double
        Dim TotalTime As Double
        Dim AccrualPattern As Integer
        Dim AccrualPatternColVals() As Double
        Dim IsLossCols As Integer
        Dim LossVal As Double
        Dim LossColVals() As Double
        Dim IsNCCols As Integer
        Dim NCVal As Double
        Dim NCColVals() As Double
        Dim IsNCHazardCols As Integer
        Dim NCHazardVal As Double
        Dim NCHazardColVals() As Double
        Dim NChStart As Integer
    End Structure

    ''' <summary>
    ''' T and TSp are two separate arrays of Sens1TestType with one NumTests count between them.
    ''' Nothing here keeps either array's length equal to that count.
    ''' </summary>
    <Serializable()> Structure Sens1PType
        Dim Alpha As Double
        Dim ActAlpha As Double
        Dim ActAlphaSp As Double
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim BetaTrialSp As Double
        Dim Finish As Integer
        Dim iter As Integer
        Dim N As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim NumTests As Integer
        Dim Old1 As Double
        Dim Old2 As Double
        Dim P0 As Double
        Dim P01 As Double
        Dim P02 As Double 'test's critical values
        Dim P1 As Double
        Dim P2 As Double
        Dim Prev As Double
        Dim Power As Double
        Dim PowerTrial As Double
        Dim PowerTrialSp As Double 'Trial power
        Dim R0 As Double
        Dim R0Sp As Double
        Dim R01 As Double
        Dim R02 As Double
        Dim R01Sp As Double
        Dim R02Sp As Double
        Dim Se0 As Double
        Dim Se1 As Double
        Dim Sp0 As Double
        Dim Sp1 As Double
        Dim T() As Sens1TestType
        Dim TSp() As Sens1TestType
        Dim V As Double
    End Structure

    ''' <summary>
    ''' A smaller record with its own T array of Sens1TestType. Copying it shares that array.
    ''' </summary>
    <Serializable()> Structure Sens1SubType
        Dim Alpha As Double
        Dim ActAlpha As Double
        Dim AltHypo As Integer
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim N As Double
        Dim NumTests As Integer
        Dim PopN As Double
        Dim P0 As Double
        Dim P1 As Double
        Dim Prev As Double
        Dim Power As Double
        Dim PowerTrial As Double
        Dim R0 As Double
        Dim R01 As Double
        Dim R02 As Double
        Dim T() As Sens1TestType
        Dim WhichTest As Integer

    End Structure

    ''' <summary>
    ''' Identical in layout to PASSProp1TestType, but it is used as the element type of the T arrays
    ''' in the Sens1PType, Sens1SubType and Sens2Type structures.
    ''' </summary>
    <Serializable()>
    Structure Sens1TestType
        Dim Active As Integer
        Dim ActAlpha As Double
        Dim ActAlphaL As Double
        Dim ActAlphaU As Double
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim ForceApprox As Integer
        Dim Name As String
        Dim ShortName As String
        Dim Power As Double
        Dim PowerTrial As Double
        Dim ZCalc As Double
        Dim ZCalcL As Double
        Dim ZCalcU As Double
        Dim ZCrit As Double
    End Structure

    ''' <summary>
    ''' Several settings come in pairs, with and without an Sp suffix, and each member of a pair is
    ''' its own independent field.
    ''' </summary>
    <Serializable()>
    Structure Sens1Type
        Dim AlphaStr As String 'user alpha string for existing data
        Dim AltHypo As Integer
        Dim AltHypoSp As Integer
        Dim BetaStr As String ' beta string for existing data
        Dim Grouping As Integer
        Dim GroupingSp As Integer
        Dim HortAxis As Integer
        Dim HortAxisSp As Integer
        Dim Hypostr As String
        Dim HypostrSp As String
        Dim PrevalenceStr As String
        Dim PopN As Double
        Dim PowerFlag As Integer
        Dim NStr As String
        Dim SolveFor As Integer
        Dim SolveForSp As Integer
        Dim Se0Str As String
        Dim Se1Str As String
        Dim Sp0Str As String
        Dim Sp1Str As String
        Dim Search As Integer
        Dim WhichTest As Integer
        Dim ShowReports As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowSensitivityPlot As Integer
        Dim ShowSpecificityPlot As Integer
        Dim Statement As Integer
        Dim DecimalRptProbs As Integer
        Dim DecimalMeans As Integer
        Dim DecimalES As Integer
        Dim C As PassChartType 'plot chart parameters chart
        Dim P As PassPlotType 'plot parameters
    End Structure

    ''' <summary>
    ''' All value fields, so an assignment produces a separate record.
    ''' </summary>
    <Serializable()>
    Structure Sens2CType
        Dim Alpha As Double
        Dim AltHypo As Integer
        Dim ApproxN As Double 'approx Max N for exact test
        Dim Beta As Double
        Dim BetaTrial As Double
        Dim Diff As Double ' odds (?) ratio expected at site i
        Dim Dis As Double 'discordant count
        Dim Finish As Integer
        Dim Iter As Integer 'iteration counters
        Dim Index As Integer
        Dim N As Double
        Dim NN As Double 'total sample at site i
        Dim OddsRatio As Double
        Dim Old1 As Double ' values for linear interpolation
        Dim Old2 As Double
        Dim P00 As Double 'probs for a 2x2 table
        Dim P01 As Double
        Dim P10 As Double
        Dim P11 As Double
        Dim Power As Double 'For user input power with zero targetP1 = targetp2
        Dim PowerTrial As Double
        Dim Prevalence As Double
        Dim Se1 As Double
        Dim Se2 As Double
    End Structure

    ''' <summary>
    ''' Has the same field list as P2Type plus Prevalence. Because the types differ, values must be
    ''' moved field by field.
    ''' </summary>
    <Serializable()>
    Structure Sens2PType
        Dim Alpha As Double 'TARGET ALPHA FROM DATA ENTRY
        Dim AltHypo As Integer
        Dim Beta As Double 'user input beta target for approx McNemar
        Dim BetaTrial As Double 'TEMP STORAGE FOR ACTUAL BETA
        Dim Difference As Double 'P1-P2
        Dim ICC As Double
        Dim K1 As Double
        Dim MM1 As Double
        Dim K2 As Double
        Dim MM2 As Double
        Dim M As Double
        Dim M1 As Double 'Observed total in one-half table of proportion
        Dim M2 As Double 'chisquare data
        Dim N As Double 'Total of 2x2 table (includes N1, N2)
        Dim N1 As Double 'SAMPLE SIZE OR TOTAL TRIALS FOR TREATMENT 1
        Dim N2 As Double 'SAMPLE SIZE OR TOTAL TRIALS FOR TREATMENT 2
        Dim NRatio As Double 'N2/N1
        Dim OddsRatio As Double
        Dim P1 As Double 'PROPORTION RESPONDING IN TREATMENT 1
        Dim P2 As Double 'PROPORTION RESPONDING IN TREATMENT 2
        Dim ParmType As Integer
        Dim Power As Double 'USER TARGET POWER FROM DATA ENTRY
        Dim PowerTrial As Double 'TEMP STORAGE FOR ACTUAL POWER
        Dim Prevalence As Double
        Dim P1H0L As P2ParmType 'stores parms at lower null value
        Dim P1H0U As P2ParmType 'stores parms at upper null value
        Dim P1H0 As P2ParmType 'stores for a general purpose null parm value
        Dim P1H1 As P2ParmType 'stores parms alt value - not powerful enough for sens1 use
        Dim Ratio As Double
        Dim TCrit As Double
        Dim ZCrit As Double 'critical Z for sample size use
    End Structure

    ''' <summary>
    ''' Matches PassP2Type field for field except that T holds Sens1TestType rather than
    ''' PASSProp1TestType, and it adds PrevStr.
    ''' </summary>
    <Serializable()>
    Structure Sens2Type
        Dim NumTests As Integer
        Dim T() As Sens1TestType
        Dim Alpha As Double
        Dim AlphaStr As String
        Dim AltHypo As Integer
        Dim Beta As Double
        Dim BetaStr As String
        Dim C As PassChartType
        Dim CC As Integer
        Dim CC1 As Integer
        Dim ComputeAllTests As Integer
        Dim DecimalMeans As Integer
        Dim DecimalNs As Integer
        Dim DecimalRatio As Integer
        Dim DecimalRptProbs As Integer
        Dim Df1 As Double
        Dim Df2 As Double
        Dim Epsilonstr As String
        Dim EqualNs As Integer
        Dim ExactTests As Integer
        Dim F2 As Double
        Dim ForceApprox As Integer
        Dim Grouping As Integer
        Dim HortAxis As Integer
        Dim Hypostr As String
        Dim K1Str As String
        Dim K2Str As String
        Dim Lambda As Double 'Waiting time parameter
        Dim M1Str As String
        Dim M2Str As String
        Dim MaxNExact As Double
        Dim N As Double
        Dim N1Str As String
        Dim N2Str As String
        Dim NStr As String
        Dim NumDF As Double
        Dim NumStrata As Integer
        Dim NumVars() As Integer
        Dim P As PassPlotType
        Dim ParmType As Integer
        Dim Power As Double
        Dim PrevStr As String
        Dim Prop1str As String
        Dim Prop2str As String
        Dim PropsEqual As Integer
        Dim PropType As Integer
        Dim PropTypeLabel As String
        Dim RelRisk As Integer
        Dim Rstr As String
        Dim Search As Integer
        Dim ShowCompare As Integer
        Dim ShowDefs As Integer
        Dim ShowRef As Integer
        Dim ShowReports As Integer
        Dim SolveFor As Integer
        Dim Statement As Integer
        Dim TestType As Integer
        Dim UseR As Integer
        Dim WhichTest As Integer
        Dim ZeroMethod As Integer
        Dim ZeroValue As Double
    End Structure

    ''' <summary>
    ''' Stores its per-look data in separate arrays (N1Subs, N2Subs, LookType, Alphab, Zb and so on)
    ''' beside Integer counts such as NumLooks, nalphab, nzb, nbetaa and nza. Nothing here ties
    ''' those counts to the array lengths, and copying the structure shares every array.
    ''' </summary>
    <Serializable()>
    Structure SequentialParmsType
        Dim BetaSearchIncrement As Double 'used by ESS routine for sequential PASS 
        Dim LastLookMaxIters As Integer ' max iterations to search beta for last look
        Dim NumLooks As Integer ' Number of looks (+-1 look for Termination cases)
        Dim N1Subs() As Integer ' Array to store sample sizes per look
        Dim N2Subs() As Integer
        Dim LookType() As Integer ' Look type for binomial case 1= 1N1 3=1N2 5=1pair 10=PropD
        Dim Props() As Double ' PStar array for PropD case

        Dim SimpleOrCustom As Integer 'For the alpha spending function 0 is simple 1 is custom
        Dim FutFlag As Integer 'Flag to indicate wether or not futility analysis is to be performed.
        Dim EarlyFinishFlag As Integer
        Dim AlphaSpendingFunc As Integer
        Dim AlphaC As Double
        Dim AlphaPercents() As Double 'This holds just the percentage values for custom selection
        Dim Alphab() As Double
        Dim AlphabCum() As Double
        Dim AlphaSpent() As Double
        Dim AlphaSpentCum() As Double
        Dim nalphab As Integer
        Dim Zb() As Double 'Z or t values at the alpha boundaries
        Dim ZbU() As Double
        Dim ZbL() As Double
        Dim ZbActualCL() As Double
        Dim nzb As Integer
        Dim OneMinusAlphaInc() As Double
        Dim OneMinusAlphaCum() As Double

        Dim TypeOfFutBoundary As Integer 'BT Jennison simple, Wang-Tsiatis, custom O'Brien,Fleming,custom
        Dim NumFutSkipped As Integer
        Dim FutBoundariesUsing As Integer

        Dim BetaSpendingFunc As Integer 'Integer corresponding to alpha vs N spending function
        Dim BetaC As Double
        Dim BetaPercents() As Double
        Dim Betaa() As Double
        Dim BetaaCum() As Double
        Dim BetaSpent() As Double
        Dim BetaSpentCum() As Double
        Dim nbetaa As Integer
        Dim Za() As Double
        Dim ZaU() As Double
        Dim ZaL() As Double
        Dim ZaActualCL() As Double
        Dim nza As Integer
        Dim PowerInc() As Double
        Dim PowerCum() As Double
        Dim TimeSubs() As Double
    End Structure

    ''' <summary>
    ''' All value fields, so each record copies independently. The counts are Integers, while
    ''' Weight, Diff and Sigma2 are Doubles.
    ''' </summary>
    <Serializable()>
    Structure SurvSummaryType
        Dim Time As Double
        Dim Y1 As Integer
        Dim d1 As Integer
        Dim Y2 As Integer
        Dim d2 As Integer
        Dim Y As Integer
        Dim d As Integer
        Dim Weight As Double
        Dim Diff As Double
        Dim Sigma2 As Double
    End Structure
    ''' <summary>
    ''' Holds the same six field names as forSurvivalSimSummary, but here the first four are Doubles
    ''' and there they are Integers. The two types are not interchangeable.
    ''' </summary>
    <Serializable()>
    Structure SurvivalSimSummary
        Dim N1used As Double
        Dim N2used As Double
        Dim Events1 As Double
        Dim Events2 As Double
        Dim CumTime1 As Double
        Dim CumTime2 As Double
    End Structure
    ''' <summary>
    ''' Holds two Doubles and an Integer flag. The flag is a plain Integer and accepts values other
    ''' than 0 and 1.
    ''' </summary>
    <Serializable()>
    Structure SurvivalType
        Dim StartTime As Double
        Dim SurvTime As Double
        Dim Event1Censor0 As Integer
    End Structure

    ''' <summary>
    ''' Holds a single Time value rather than separate start and survival times, plus an Integer
    ''' group number.
    ''' </summary>
    <Serializable()>
    Structure Surv2Type
        Dim Time As Double
        Dim Event1Censor0 As Integer
        Dim Group As Integer
    End Structure

    ''' <summary>
    ''' The fields from HypoProb through Multiplicity have no As clause and are therefore Object.
    ''' They start as Nothing, and any number stored in them is boxed.
    ''' </summary>
    <Serializable()>
    Structure WilcoxonType
        Dim AltHypo As Integer
        Dim Z As Hypo2Type
        Dim zcc As Hypo2Type
        Dim HypoProb 'Probability of the test statistic
        Dim SumRanks
        Dim NumTieSets
        Dim NumZeros
        Dim Numlowers
        Dim Numuppers
        Dim MeanRanks
        Dim StddevRanks
        Dim Multiplicity
        Dim BinomProb As Hypo2Type 'For Wilcoxon Binom probability results
        Dim ZProb As Hypo2Type 'Results for Zprob test
        Dim ZccProb As Hypo2Type 'Results for Z Continuity correction test
        Dim ExactProb As Hypo2Type 'Results for exact probability test
    End Structure

    ''' <summary>
    ''' All value fields, so an assignment copies the whole record.
    ''' </summary>
    <Serializable()>
    Structure WinsorType
        Dim N As Integer
        Dim G As Integer
        Dim H As Integer
        Dim WMean As Double
        Dim TMean As Double
        Dim SD As Double 'Used to compute intermediary values
        Dim SumT As Double
        Dim SumW As Double
        Dim Ss As Double
    End Structure


    ''' <summary>
    ''' Uses the same field names as SurvivalSimSummary, with Integer counts, so storing fractional
    ''' values from that type here means converting them to Integer.
    ''' </summary>
    <Serializable()>
    Structure forSurvivalSimSummary
        Dim N1used As Integer
        Dim N2used As Integer
        Dim Events1 As Integer
        Dim Events2 As Integer
        Dim CumTime1 As Double
        Dim CumTime2 As Double
    End Structure

End Module
End Namespace
