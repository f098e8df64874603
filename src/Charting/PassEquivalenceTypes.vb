Imports RENLEVO1
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Namespace Charting
Module PassEquivalenceTypes
    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order when marshaled, so reordering or
    ''' inserting a field changes the unmanaged layout. Ansi charset marshals Name as one byte per
    ''' character. Serializable lets the whole structure, Ns and Name included, go through binary
    ''' serialization, so renaming a field changes which serialized data it matches.
    ''' </summary>
    <Serializable()> <StructLayout(LayoutKind.Sequential, _
            Charset:=CharSet.Ansi)> Public Structure PASSEquivRType

        Public Alpha As Double               'Variable in the routine
        Public AltHypo As Integer            'Primary alternative hypothesis
        Public Beta As Double                '-log(Beta)
        Public BetaTrial As Double           'Declare a trial beta
        Public CC As Integer                 'Continuity correction
        Public COType As Integer             'Type of crossover design used
        Public COV As Double                 'Coefficient of variation
        Public DesignType As Integer         'Design type: Parallel, crossover, or Williams.
        Public DF As Double                  'Degrees of freedom
        Public EVal As Double                'Target effect size
        Public Finish As Integer             'Output limit at end of loop
        Public ForceEqual As Integer         'Force sample sizes to be equal to be more accurate on large sample behavior
        Public HighMeans As Integer          'Creates a better starting N for large sample sizes
        Public iter As Integer               'Refinement #
        Public J As Integer                  'Subscript for improving estimates of Kappa
        Public LimitsEqual As Integer        'Ensure that U - T = T - L
        Public LLVal As Double               'Lower threshold or value for beta
        Public LnR0Val As Double             'Value of Ln( R0 ) at iteration
        Public LnRVal As Double              'Value of Ln( R ) at iteration
        Public M As Double                   'Number of groups
        Public N As Double                   'Smallest sample size
        Public N1 As Double                  'Sample size for group 1
        Public N2 As Double                  'Total of the other samples
        ''' <summary>
        ''' Name is Nothing until assigned.
        ''' </summary>
        Public Name As String                'Name of trial
        Public NRatio As Double              'Ratio of group 1 to other groups
        ''' <summary>
        ''' Ns is an array reference. It is Nothing until dimensioned, and copying the structure
        ''' shares the same array rather than duplicating it.
        ''' </summary>
        Public Ns() As Double                'Sample size for each group
        Public NumNs As Integer              'Number of N's in the loop
        Public NumSeqs As Integer            'Number of Sequences for a Crossover or Williams' design
        Public NumPeriods As Integer         'Number of periods for a Crossover or Williams' design
        Public Old1 As Double                'Two previous estimates to three decimal places
        Public Old2 As Double                'Two previous estimates to three decimal places
        Public OR0 As Double                 'Odds ratio for null hypothesis
        Public OR1 As Double                 'Odds ratio for alternative hypothesis
        Public Power As Double               'Power
        Public PowerTrial As Double          'Declare a trial power
        Public R0Val As Double               'Variable for value of R0
        Public RL As Double                  'Lower value of CI for the ratio
        Public RMean As Double               'Probability or mean for the ratio
        Public RU As Double                  'Upper value of CI for the ratio
        Public RVal As Double                'Value of the odds or risk ratio
        Public S As Double                   'Standard error
        Public Sigma As Double               'Standard deviation
        Public SigmaXbar As Double           'Sigma Xbar
        Public Sm As Double                  'Smallest beta indicating max of a function
        Public SType As Integer              'Sample size type
        Public TestType As Integer           'Choose test type 1, 2, or 3 in TT where 3 is non-inferiority
        Public ThetaL As Double              'Value of thetaL solution
        Public ThetaU As Double              'Value of thetaU solution
        Public TL As Double                  'Lower value of CI for the T
        Public TMean As Double               'Probability or mean in Group 2
        Public TU As Double                  'Upper value of CI for the T
        Public ULVal As Double               'Upper threshold or value for beta
        Public UseR As Integer               'Determine usage of probability or odds ratio
        Public Xa As Double                  'Value of Xa at iteration
        Public Xa1 As Double                 'Value of Xa at iteration for R0
        Public Xa2 As Double                 'Value of Xa at iteration for R
    End Structure
    ''' <summary>
    ''' WorkArrays carries no layout or Serializable attribute, unlike PASSEquivRType.
    ''' </summary>
    Public Structure WorkArrays
        ''' <summary>
        ''' RowCount and ColumnCount are plain fields; nothing here keeps them in step with the
        ''' bounds of Values.
        ''' </summary>
        Public RowCount As Integer
        Public ColumnCount As Integer
        Public Iterations As Integer
        ''' <summary>
        ''' Values is Nothing until dimensioned, and copies of the structure share one array.
        ''' </summary>
        Public Values(,) As Double
    End Structure

    ''' <summary>
    ''' Alternative of the stratified trend test (PowerCalculator2.CalculateStratifiedPower), read
    ''' from AltHypo: Ascending is the upper one-sided test, Constant the lower one-sided test, and
    ''' any other value two-sided.
    ''' </summary>
    Enum PASSTrendAlt
        Ascending = 1
        Constant = 2
    End Enum
End Module
End Namespace
