' Declares assembly-internal value types that hold charting and statistics model data, plus one
' enum of result kinds. There are no methods; the types only store values and nest inside one
' another by value, since LimitRecord embeds a ValueSet and thirteen DistributionParams, and
' ParameterSet embeds a whole LimitRecord. Assigning one of these types, or passing it ByVal,
' copies every nested field. Array and Object fields copy only their references, so a copy shares
' that data with its source.
Namespace Charting
''' <summary>
''' Because the module is Friend, its nested types are visible only inside this assembly, and VB
''' lets code name them without the ModelData prefix.
''' </summary>
Friend Module ModelData

    ''' <summary>
    ''' Dim inside a Structure declares a public member, so every field is public. A new InputRecord
    ''' starts with all numbers at zero and all strings Nothing, so code must check Title,
    ''' Description, Unit, Label and Notes for Nothing before calling string methods on them.
    ''' </summary>
    Structure InputRecord
        Dim Title As String 'Username
        Dim Description As String 'Job
        Dim Year As Integer 'Order
        Dim Month As Integer 'Num
        Dim Day As Integer '106 Anlys Typ
        Dim Hour As Integer 'ActO
        Dim Minute As Integer 'ActT
        Dim Second As Integer 'NoHyp
        Dim Width As Integer 'Num
        Dim Height As Integer 'Func
        Dim Depth As Integer 'Stat
        Dim Rank As Integer
        Dim Unit As String 'Date
        Dim Label As String 'Hyp DCT
        Dim Notes As String 'User DCT
        Dim Level As Integer 'Units
        Dim Stage As Integer 'Rel Err
        Dim Phase As Integer 'Data Var
        Dim Shift As Integer 'No. Err
        Dim Offset As Integer 'Random
        Dim Gap As Integer
        Dim Span As Integer
        Dim Margin As Integer
        Dim Padding As Integer
        Dim Spacing As Integer 'Lat Dat
        Dim Columns As Integer 'Prob
        Dim Rows As Integer
        Dim Pages As Integer 'Control
        Dim Copies As Integer 'Stub
        Dim Batch As Integer 'Graph
        Dim Queue As Integer 'RC
        Dim Slot As Integer 'FORRAT
        Dim Lane As Integer 'RCTYP
        Dim Bank As Integer 'DETL
        Dim Cell As Integer 'DUCT
        Dim Tile As Integer 'MISC
        Dim Frame As Integer 'SECT1,2,OUT
        Dim Track As Integer 'RXR
        Dim Route As Integer 'SHEATH
        Dim Gate As Integer 'User Command File
        ''' <summary>
        ''' Flag is the only 16-bit field in the record, so assigning an Integer outside -32768 to
        ''' 32767 to it throws an OverflowException under VB's default overflow checking.
        ''' </summary>
        Dim Flag As Short 'User Headfile
        Dim Code As Integer
    End Structure

    ''' <summary>
    ''' All three fields default to zero, so a fresh SampleRecord has weight 0.0 until it is set.
    ''' </summary>
    Structure SampleRecord
        Dim Index As Integer 'Nsamp
        Dim Weight As Double 'Z (Intgl Pts)
        Dim Count As Integer 'Method (paeiIntegrationMethods Enum)
    End Structure
    
    Structure SeriesRecord
        ''' <summary>
        ''' Values is Nothing until it is allocated with ReDim or New, and copying a SeriesRecord
        ''' shares this same array rather than duplicating it.
        ''' </summary>
        Dim Values() As Double 'Array From
        Dim Points As Integer 'Array Type
        Dim Scale As Double 'Array Step/Interval
        Dim Index As Integer 'Nsamp
        Dim Group As Integer 'Array Size
    End Structure

    ''' <summary>
    ''' Eight independent integer counters, all zero when declared and with nothing here tying them
    ''' together.
    ''' </summary>
    Structure CountSet
        Dim Counter1 As Integer 'Order
        Dim Counter2 As Integer 'Num
        Dim Counter3 As Integer '106 Anlys Typ
        Dim Counter4 As Integer 'ActO
        Dim Counter5 As Integer 'ActT
        Dim Counter6 As Integer 'NoHyp
        Dim Counter7 As Integer 'Num
        Dim Counter8 As Integer 'Func
    End Structure

    ''' <summary>
    ''' Payload fields are typed Object, so storing a Double or Integer boxes it, and reading it
    ''' back needs a conversion such as CDbl or DirectCast.
    ''' </summary>
    Structure ObjectSlots
        Dim Epsilon As Double
        Dim Tier As Integer
        Dim Payload1 As Object
        Dim Payload2 As Object
        Dim Payload3 As Object
        Dim Payload4 As Object
        Dim Payload5 As Object
        Dim Payload6 As Object
        Dim Payload7 As Object
        Dim Payload8 As Object
        Dim Payload9 As Object
        Dim Payload10 As Object
        Dim Payload11 As Object
        Dim Payload12 As Object
        Dim Weight As Double
    End Structure

    ''' <summary>
    ''' LimitRecord embeds this type thirteen times by value, so its seven fields are copied
    ''' thirteen times with every LimitRecord assignment. DistName is Nothing until it is assigned.
    ''' </summary>
    Structure DistributionParams
        Dim Location As Double 'value
        Dim DistName As String 'units
        Dim Shape As Double '+ error
        Dim Spread As Double '- error
        Dim Skew As Double 'variance
        Dim Kurtosis As Double 'measurement error
        Dim Offset As Double 'sampling error
    End Structure

    ''' <summary>
    ''' The eight array fields are each Nothing until allocated and are shared, not cloned, when the
    ''' record is copied, so writing to Fitted or Residuals through a copy also changes the
    ''' original.
    ''' </summary>
    Structure ResultRecord
        Dim Mean As Double 'error %
        Dim Samples() As Double 'design
        Dim Variance As Double 'CV
        Dim Deviation As Double 'Mean
        Dim Name As String 'SD or RSD
        Dim Trials As Integer 'Stat
        Dim Lower() As Double 'effluent
        Dim Upper() As Double 'stack flow
        Dim Quantiles() As Double 'O2 or CO2
        Dim Iterations As Integer
        Dim Minimum As Double
        Dim Maximum As Double
        Dim Weights() As Double
        Dim Residuals() As Double
        Dim Fitted() As Double
        Dim Predicted() As Double
        Dim Observed() As Double
        Dim Status As Integer
        Dim Tolerance As Double
    End Structure

    ''' <summary>
    ''' Copying a LimitRecord duplicates its nested ValueSet and thirteen DistributionParams field
    ''' by field, so passing it ByRef avoids a large copy on each call.
    ''' </summary>
    Structure LimitRecord
        ''' <summary>
        ''' Baseline is stored inline, so assigning record.Baseline.Alpha works only when record is
        ''' a variable or field. Through a property or function result, VB rejects the assignment
        ''' because the expression is a value.
        ''' </summary>
        Dim Baseline As ValueSet        'Compliance Strategy
        Dim Alpha As Double 'Single Test Statistic Critical Value
        Dim Beta As Double 'Paired-Unpaired Toggle Value
        Dim Gamma As Double 'Normal threshold value
        Dim Delta As Double 'Hypothesis test critical value
        ''' <summary>
        ''' Enum fields start at underlying value zero whether or not Bounds names a member with
        ''' that value.
        ''' </summary>
        Dim LowerBound As ConfidenceTypes.Bounds 'Hypothesis (enum)
        Dim UpperBound As ConfidenceTypes.Bounds 'Results Option (enum)
        Dim PrimaryDist As DistributionParams 'Mean (Contact mean)
        Dim SecondaryDist As DistributionParams 'Mean (facility mean)
        Dim TertiaryDist As DistributionParams
        Dim QuaternaryDist As DistributionParams
        Dim Epsilon As Double
        Dim Zeta As Double
        Dim Eta As Double
        Dim Theta As Double
        Dim Iota As Double
        Dim Kappa As Double
        Dim Lambda As Double
        Dim Order As Integer
        Dim Caption As String
        Dim ComponentDist1 As DistributionParams
        Dim ComponentDist2 As DistributionParams
        Dim ComponentDist3 As DistributionParams
        Dim ComponentDist4 As DistributionParams
        Dim ComponentDist5 As DistributionParams
        Dim ComponentDist6 As DistributionParams
        Dim ComponentDist7 As DistributionParams
        Dim ComponentDist8 As DistributionParams
        Dim ComponentDist9 As DistributionParams
        Dim Sigma As Double
        Dim Formula As String
        Dim Rho As Double
        Dim Comment As String
        Dim Reference As String
        Dim Source As String
        Dim Version As String
        Dim Threshold As Double
        Dim Tag As String
        Dim Priority As Integer
        Dim PrimaryHypothesis As ConfidenceTypes.HypoType
        Dim AltHypothesis As ConfidenceTypes.HypoType
        Dim LimitType1 As ConfidenceTypes.ConLimType
        Dim LimitType2 As ConfidenceTypes.ConLimType
        Dim LimitType3 As ConfidenceTypes.ConLimType
        Dim LimitType4 As ConfidenceTypes.ConLimType
        Dim LimitType5 As ConfidenceTypes.ConLimType
        Dim LimitType6 As ConfidenceTypes.ConLimType
        Dim LimitType7 As ConfidenceTypes.ConLimType
        Dim LimitType8 As ConfidenceTypes.ConLimType
        Dim LimitType9 As ConfidenceTypes.ConLimType
        Dim LimitType10 As ConfidenceTypes.ConLimType
        Dim LimitType11 As ConfidenceTypes.ConLimType
        Dim LimitType12 As ConfidenceTypes.ConLimType
        Dim Sequence As Integer
        Dim Mode As String
        Dim Revision As Integer
        Dim Path As String
        Dim Shape As Double
        Dim Stretch As Double
        ''' <summary>
        ''' The four cells of the paired table as the odds-ratio routine received them.
        ''' </summary>
        Dim CellA As Double
        Dim CellB As Double
        Dim CellC As Double
        Dim CellD As Double
    End Structure

    ''' <summary>
    ''' ParameterSet is the largest type in the module, because Limits holds an entire LimitRecord
    ''' inline, so each ByVal pass or assignment copies all of it.
    ''' </summary>
    Structure ParameterSet
        Dim Kind As Integer
        Dim Param1 As Double
        Dim Param2 As Double
        Dim Param3 As Double
        Dim Param4 As Double
        Dim Param5 As Double
        Dim Param6 As Double
        Dim Param7 As Double
        Dim Param8 As Double
        Dim Param9 As Double
        Dim Param10 As Double
        Dim Param11 As Double
        Dim Param12 As Double
        Dim Param13 As Double
        Dim Count As Integer
        Dim Param14 As Double
        Dim Param15 As Double
        Dim Param16 As Double
        Dim Param17 As Double
        Dim Param18 As Double
        Dim Param19 As Double
        Dim Param20 As Double
        Dim Param21 As Double
        Dim LimitType1 As ConfidenceTypes.ConLimType
        Dim LimitType2 As ConfidenceTypes.ConLimType
        Dim LimitType3 As ConfidenceTypes.ConLimType
        Dim LimitType4 As ConfidenceTypes.ConLimType
        Dim LimitType5 As ConfidenceTypes.ConLimType
        Dim LimitType6 As ConfidenceTypes.ConLimType
        Dim Param22 As Double
        Dim Param23 As Double
        Dim Param24 As Double
        Dim Param25 As Double
        Dim Param26 As Double
        Dim Param27 As Double
        Dim Param28 As Double
        Dim Param29 As Double
        Dim Param30 As Double
        Dim Param31 As Double
        Dim Param32 As Double
        Dim Param33 As Double
        Dim Param34 As Double
        ''' <summary>
        ''' Reading ps.Limits into a local variable gives an independent copy, and changes to that
        ''' local do not reach ps until it is assigned back.
        ''' </summary>
        Dim Limits As LimitRecord
        Dim Param35 As Double
        Dim Param36 As Double
        Dim Param37 As Double
    End Structure

    ''' <summary>
    ''' All 22 fields are numeric and start at zero, so an untouched ValueSet cannot be told apart
    ''' from one deliberately filled with zeros.
    ''' </summary>
    Structure ValueSet
        Dim Alpha As Double
        Dim Beta As Double
        Dim Gamma As Double
        Dim Delta As Double
        Dim Index As Integer
        Dim Epsilon As Double
        Dim Eta As Double
        Dim Iota As Double
        Dim Zeta As Double
        Dim Theta As Double
        Dim Cutoff As Double
        Dim Sigma As Double
        Dim Tau As Double
        Dim Upsilon As Double
        Dim Phi As Double
        Dim Chi As Double
        Dim Psi As Double
        Dim Omega As Double
        Dim Param1 As Double
        Dim Param2 As Double
        Dim Param3 As Double
        Dim Param4 As Double
    End Structure

    Structure MeasureRecord
        Dim Measure As Double
        Dim Cycle As Integer
        ''' <summary>
        ''' Step is bracketed because it is a VB keyword. After a dot, code can write rec.Step
        ''' without brackets.
        ''' </summary>
        Dim [Step] As Integer
        Dim Index As Integer
        Dim Revision As Integer
    End Structure

    ''' <summary>
    ''' All three strings are Nothing until assigned, so a blank label and a missing label differ.
    ''' </summary>
    Structure LabelSet
        Dim Primary As String
        Dim Secondary As String
        Dim Tertiary As String
    End Structure

End Module

''' <summary>
''' ResultKind sits at namespace level outside the module. None is 0, the value any unassigned
''' ResultKind holds, and First through Fifth map to 1 through 5, so CInt(ResultKind.Third) is 3.
''' </summary>
Friend Enum ResultKind
    None = 0
    First = 1
    Second = 2
    Third = 3
    Fourth = 4
    Fifth = 5
End Enum
End Namespace
