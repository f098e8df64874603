' Declares three plain value-type records of integer counts, with no methods or logic.
' CountResults embeds three CountTotals values by value, so each copy of a CountResults carries
' its own independent Totals, Subtotals and Grand tallies.
Imports RENLEVO1
Imports System.Math
Imports VB = Microsoft.VisualBasic

Namespace Charting
Module CountTypes

    ''' <summary>
    ''' A new CountTotals starts with every count at zero, Missing included, so a tally can be built
    ''' by adding straight to the fields.
    ''' </summary>
    Public Structure CountTotals
        Public Cases As Integer
        Public Controls As Integer
        Public Exposed As Integer
        Public Unexposed As Integer
        Public Events As Integer
        Public NonEvents As Integer
        Public Missing As Integer
    End Structure

    Public Structure CountSummary
        Public Year As Integer
        Public Month As Integer
        Public Controls As Integer
        Public Sample As Integer
        Public Positive As Integer
        Public Negative As Integer
        Public Unknown As Integer
    End Structure

    Public Structure CountResults
        Public Observed As Integer
        Public Expected As Integer
        Public Deviance As Integer
        Public Negative As Integer
        Public Outcome As ChartHelpers.Outcome
        Public Cases As Integer
        Public Controls As Integer
        Public Hits As Integer
        Public NonEvents As Integer
        Public Rate As Integer
        Public Ratio As Integer
        Public Odds As Integer
        Public Lift As Integer
        Public Weight As Integer
        Public Score As Integer
        Public PValue As Integer
        Public Totals As CountTypes.CountTotals
        Public Subtotals As CountTypes.CountTotals
        Public Grand As CountTypes.CountTotals
    End Structure

End Module
End Namespace
