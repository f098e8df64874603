Namespace Charting
''' <summary>
''' Records of confidence limits, hypothesis tests and bracketing searches shared by the interval
''' routines (ConfidenceLimits, ProportionIntervals, BlendCalculator, LinearModelTypes, common).
''' </summary>
Module ConfidenceTypes

    ''' <summary>
    ''' A point estimate with its lower and upper confidence limits and standard error.
    ''' </summary>
    <Serializable()>
    Structure ConLimType
        Dim Value As Double
        Dim Lower As Double
        Dim Upper As Double
        Dim SE As Double
    End Structure

    ''' <summary>
    ''' One hypothesis test: the hypothesised value, the estimate, its standard error, the test
    ''' statistic Ts and its probability.
    ''' </summary>
    <Serializable()>
    Structure HypoType
        Dim HypoValue As Double
        Dim Value As Double
        Dim SE As Double
        Dim Ts As Double
        Dim Prob As Double
    End Structure

    ''' <summary>
    ''' Limits tested against a margin, with the p-values at each end and the conclusion texts.
    ''' </summary>
    <Serializable()>
    Structure Bounds
        Dim Limits As ConLimType
        Dim LowerMargin As Double
        Dim UpperMargin As Double
        Dim LowerPValue As Double
        Dim UpperPValue As Double
        Dim MaxAbsLimit As Double
        Dim MaxPValue As Double
        Dim Conclusion As String
        Dim UpperConclusion As String
    End Structure

    ''' <summary>
    ''' State of a bracketing search for the parameter ParmDbl that gives the target Power: the
    ''' bracket Lower…Upper, the last two trial values and the finish flag (-1 when done).
    ''' </summary>
    Structure SearchStateType
        Dim Power As Double
        Dim PowerTrial As Double
        Dim LogicType As Integer
        Dim Upper As Double
        Dim Lower As Double
        Dim ParmDbl As Double
        Dim Finish As Integer
        Dim Old1 As Double
        Dim Old2 As Double
        Dim Iter As Integer
        Dim MaxIters As Double
        Dim UpFlag As Integer
        Dim DownFlag As Integer
    End Structure

End Module
End Namespace
