' Declares the value-type records that hold a design's settings and an analysis run's working
' state; there are no methods, so all behaviour lies in the code that fills and reads these
' fields. AnalysisState is the hub: it embeds a DesignParameters, a CovarianceData and an
' ObjectBag by value, and ObjectBag in turn embeds two ObjectTriple values. Assigning an
' AnalysisState copies the scalar fields of all these nested records, but array and Object fields
' are copied only as references, so copy and original share them.
Imports RENLEVO1
Imports System.Math
Imports VB = Microsoft.VisualBasic

Namespace Charting
Module DesignTypes

    ''' <summary>
    ''' A DesignParameters created with New starts with every number at zero and each enum field at
    ''' the value 0, whether or not 0 is a named member.
    ''' </summary>
    Public Structure DesignParameters

        Public Variance As Double
        ''' <summary>
        ''' Means, Weights and Profile have no bounds here, so they stay Nothing until allocated;
        ''' indexing one first raises NullReferenceException.
        ''' </summary>
        Public Means() As Double
        Public Threshold As Double
        Public Weights() As Double
        Public SampleSize1 As Integer
        Public SampleSize2 As Integer
        ''' <summary>
        ''' Option is a reserved word, so the declaration needs brackets, while member access such
        ''' as p.Option does not.
        ''' </summary>
        Public [Option] As ConfidenceLimitTypes.DesignOption
        Public Stage As Integer
        Public Replicates As Integer
        Public Groups As Integer
        Public Plan As ConfidenceLimitTypes.PeriodPlan
        Public Periods As Integer
        Public Sequences As Integer
        Public Subjects As Integer
        Public Margin As Double
        Public Order As Integer
        Public Method As ConfidenceLimitTypes.TestMethod
        Public MaxIterations As Integer
        Public Seed As Integer
        Public Precision As Integer
        Public Dimension As Integer
        Public Rounding As ConfidenceLimitTypes.RoundingMode
        Public Profile() As Double

    End Structure

    ''' <summary>
    ''' Passing an AnalysisState ByVal copies every inline field, so a callee's changes to scalar
    ''' fields are lost to the caller while its changes to array elements remain visible.
    ''' </summary>
    Public Structure AnalysisState

        Public ArrayKind As LinearModelTypes.MRArrayType
        Public Mean1 As Double
        Public Mean2 As Double
        Public StdDev As Double
        Public TrialCount As Integer
        Public Bias As Double
        Public Title As String
        Public Lower As Double
        Public Label As String
        Public Upper As Double
        Public Effect As Double
        Public Tolerance As Double
        ''' <summary>
        ''' Held by value: reading this field into a variable gives an independent copy of the
        ''' scalar settings, though its arrays are still shared.
        ''' </summary>
        Public Parameters As DesignTypes.DesignParameters
        Public Level As Integer
        Public Delta As Double
        Public Caption As String
        Public Covariance As DesignTypes.CovarianceData
        Public Flag As Integer
        Public Scale As Double
        ''' <summary>
        ''' Factors, Levels, Combos, Grid and DataVars are separate arrays; nothing here ties their
        ''' lengths to Count or any other counter.
        ''' </summary>
        Public Factors() As PassStructures.FactorType
        Public Risk As Double
        Public Count As Integer
        Public Weight As Double
        Public BoundKind As PassStructures.ErrorBounds
        Public Index As Integer
        Public Slope As Double
        Public Name1 As String
        Public Name2 As String
        Public Description As String
        Public Notes As String
        Public Unit As String
        Public Code As String
        Public Source As String
        Public Tag As String
        Public Trials As Integer
        Public Shift As Double
        Public Cycles As Integer
        Public Rounds As Integer
        Public Levels() As PassStructures.FactorType
        Public Mode As Integer
        Public Indices() As Integer
        ''' <summary>
        ''' Matrix and Table are two-dimensional, and their bounds are not kept in step with Rows,
        ''' Columns or Cells by this structure.
        ''' </summary>
        Public Matrix(,) As Integer
        Public Rows As Integer
        Public Table(,) As Integer
        Public Columns As Integer
        Public MatrixKind As LinearModelTypes.MRMatType
        Public Sign As Integer
        Public Cells As Integer
        Public Folds As Integer
        Public Steps As Integer
        Public Restarts As Integer
        Public Attempts As Integer
        Public ModelKind As LinearModelTypes.MdlModelType
        Public Sigma As Double
        Public Gamma As Double
        Public Kappa As Double
        Public Theta As Double
        Public Omega As Double
        Public Phase As Integer
        Public Block As Integer
        Public Lag As Integer
        Public Depth As Integer
        Public Pivot As Integer
        Public Batch As Integer
        Public Offset As Integer
        Public Center As Double
        Public Spread As Double
        Public Criterion As ModelData.ObjectSlots
        Public Mark As Integer
        Public CountKind As LinearModelTypes.MLCountType
        Public Quota As Integer
        Public Minimum As Integer
        Public Maximum As Integer
        Public Limit As Integer
        Public Pass As Integer
        Public Route As Integer
        Public Ranks() As Integer
        Public Codes() As Integer
        Public Width As Double
        Public Height As Double
        Public Sequences() As ConfidenceLimitTypes.Sequence
        Public Group As Integer
        Public Intercept As Double
        Public Curvature As Double
        Public Drift As Double
        Public Curves() As ConfidenceLimitTypes.PowerCurve
        Public Floor As Double
        Public Ceiling As Double
        Public Search As ModelData.ResultRecord
        Public Penalty As Double
        Public Bonus As Double
        ''' <summary>
        ''' ObjectBag's eleven Object fields plus its two ObjectTriple values give seventeen Object
        ''' slots reached through this one field.
        ''' </summary>
        Public Objects As DesignTypes.ObjectBag
        Public Gap As Double
        ''' <summary>
        ''' Error is also a keyword, hence the brackets; state.Error needs none.
        ''' </summary>
        Public [Error] As ErrorTexts.CalibrationRecord
        Public Bins As Integer
        Public Spacing As Double
        Public Repeats As Integer
        Public Quotient As Double
        Public Sweeps As Integer
        Public Momentum As Double
        Public Noise As Double
        Public Skew As Double
        Public Kurtosis As Double
        Public Passes As Integer
        Public Orders() As Integer
        Public Lambda As Double
        Public Epsilon As Double
        Public Cutoff As Double
        Public Bound As Double
        Public Choice As Integer
        Public Coefficient As Double
        Public Values() As SpreadDefaults.ValueType
        Public Key As String
        Public Extras() As Object
        Public Combos() As PassStructures.FactorType
        Public Rank As Integer
        Public Slot As Integer
        Public Grid() As PassStructures.FactorType
        Public Checksum As Integer
        ''' <summary>
        ''' The model-run fields the mixed-model routines read: variable counts and offsets, the base
        ''' model and the design, the data variables and the parameter block layout.
        ''' </summary>
        Public BaseModel As LinearModelTypes.MdlModelType
        Public Design As LinearModelTypes.MdlModelType
        Public DataVars() As PassStructures.FactorType
        Public NumVars As Integer
        Public NumXs As Integer
        Public NumParms As Integer
        Public NumNotConstVars As Integer
        Public NumNotConstVarsP As Integer
        Public FirstNonConstVar As Integer
        Public LastNonConstVar As Integer
        Public NumExcludeVars As Integer
        Public NumTermVars As Integer
        Public VarOffset As Integer
        Public LevelOffset As Integer
        Public RawOffset As Integer
        Public RVIDOFF As Integer
        Public DStart As Integer
        Public DEnd As Integer
        Public Dij() As Integer
        Public BlockIndex(,) As Integer
        Public BlockPosition(,) As Integer
        Public Cd As Integer
        Public CurD As Integer
    End Structure

    ''' <summary>
    ''' Size is not linked to the lengths of Diagonal, Row, Column or the other arrays, each of
    ''' which is Nothing until allocated.
    ''' </summary>
    Public Structure CovarianceData

        Public Size As Integer
        Public Diagonal() As Double
        Public BoundKind As PassStructures.ErrorBounds
        Public Version As Integer
        Public Row() As Double
        Public Nugget As Double
        Public Revision As Integer
        Public Column() As Double
        Public Lower() As Double
        Public Upper() As Double
        Public Center() As Double
        Public Variance As Double
        Public Residuals() As Double
        Public [Error] As Double
        Public Entries As Integer
        Public Passes As Integer
        Public Limit As Integer
        Public Weights() As Double
        Public Scores() As Double
        Public Ratio As Double
        Public Deltas() As Double
        Public Gradients() As Double

    End Structure

    ''' <summary>
    ''' Every slot is typed Object, so a stored value needs a cast such as DirectCast to be used as
    ''' its real type, and an unset slot is Nothing.
    ''' </summary>
    Public Structure ObjectBag

        Public First As Object
        Public Second As Object
        Public Third As Object
        Public Fourth As Object
        Public Triple As DesignTypes.ObjectTriple
        Public SecondTriple As DesignTypes.ObjectTriple
        Public Fifth As Object
        Public Sixth As Object
        Public Seventh As Object
        Public Eighth As Object
        Public Ninth As Object
        Public Tenth As Object
        Public Eleventh As Object

    End Structure

    ''' <summary>
    ''' All fields are Double, Count included, so a fresh instance is all zeros and Total / Count
    ''' gives NaN for 0 / 0, or Infinity when only Count is 0, instead of raising an error.
    ''' </summary>
    Public Structure MomentSums

        Public M2 As Double
        Public M3 As Double
        Public M4 As Double
        Public Mean As Double
        Public SumSquares As Double
        Public SumCubes As Double
        Public SumProducts As Double
        Public Covariance As Double
        Public Correlation As Double
        Public Count As Double
        Public Total As Double
        Public Smallest As Double
        Public Largest As Double
        Public Median As Double
        Public Skewness As Double
        Public Dispersion As Double
        Public Quartile As Double

    End Structure

    ''' <summary>
    ''' Copying an ObjectTriple copies its three references, so both copies point at the same Head,
    ''' Middle and Tail objects.
    ''' </summary>
    Public Structure ObjectTriple

        Public Head As Object
        Public Middle As Object
        Public Tail As Object

    End Structure

End Module
End Namespace
