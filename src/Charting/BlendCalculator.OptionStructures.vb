' Declares three value-type records inside the BlendCalculator module: SolverOptions, Inputs and
' Options. They hold almost the same fields, including chart and plot types. SolverOptions alone
' nests the SubMode and Mode2 enums, which name integer codes that its Integer fields carry. With
' Option Strict Off, an Integer field can be assigned to or compared with these enums without an
' explicit conversion.
Option Strict Off
Option Explicit On

Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' Fields declared with Dim in a Structure are Public. A new value starts with every String as
    ''' Nothing and every number as zero, including Weight, Ratio and Scale. Assigning a
    ''' SolverOptions copies all of its fields, so changing the copy leaves the source unchanged.
    ''' </summary>
    Public Structure SolverOptions
        Dim Source As PassStructures.IndexPair
        Dim Index As Integer
        Dim Title As String
        Dim Label As String
        Dim Description As String
        Dim Comment As String
        Dim Width As Integer
        Dim Height As Integer
        Dim Code As String
        Dim Name As String
        Dim Owner As String
        Dim Rank As Integer
        Dim Level As Integer
        Dim Count As Integer
        Dim Offset As Integer
        Dim Text As String
        Dim Note As String
        Dim Sequence As Integer
        Dim Weight As Double
        Dim Prefix As String
        Dim Suffix As String
        Dim Key As String
        Dim Ratio As Double
        Dim Scale As Double
        Dim Tag As String
        Dim Reference As String
        Dim Category As String
        Dim Position As Integer
        Dim Region As String
        Dim Group As String
        Dim Section As String
        Dim Kind As String
        Dim Start As Integer
        ''' <summary>
        ''' The brackets let the reserved word End serve as a field name.
        ''' </summary>
        Dim [End] As Integer
        Dim Minimum As Integer
        Dim Maximum As Integer
        Dim Left As Integer
        Dim Right As Integer
        Dim Top As Integer
        Dim Bottom As Integer
        Dim Depth As Integer
        Dim Stage As Integer
        Dim Version As Integer
        Dim Flags As Integer
        Dim Mode As Integer
        Dim Priority As Integer
        Dim Channel As Integer
        Dim Slot As Integer
        Dim Cycle As Integer
        Dim Phase As Integer
        Dim Round As Integer
        Dim Turn As Integer
        Dim Span As Integer
        ''' <summary>
        ''' These enum-typed fields start at the member whose value is zero, or at an unnamed zero
        ''' value if the enum has no such member.
        ''' </summary>
        Dim ChartType As PassStructures.PassChartType
        Dim PlotType As PassStructures.PassPlotType
        ''' <summary>
        ''' Interval methods chosen by Position; each MethodN has the value N.
        ''' </summary>
        Enum SubMode
            ''' <summary>
            ''' A zeroed Position equals 0, so a fresh SolverOptions maps to Method0. The values 0
            ''' through 6 run without gaps.
            ''' </summary>
            Method0 = 0
            Method1 = 1
            Method2 = 2
            Method3 = 3
            Method4 = 4
            Method5 = 5
            Method6 = 6
            ''' <summary>
            ''' The codes jump after 6, so 7 through 18 have no name, and neither do the values
            ''' between 19, 119 and 219. Converting such an Integer gives an enum value that matches
            ''' no member, and no error is raised.
            ''' </summary>
            Method19 = 19
            Method119 = 119
            Method219 = 219
        End Enum
        ''' <summary>
        ''' Interval sides chosen by Maximum; any other value is the lower one-sided limit.
        ''' </summary>
        Enum Mode2
            ''' <summary>
            ''' A zero-initialized Maximum reads as TwoSided, so a fresh SolverOptions defaults to
            ''' the two-sided case.
            ''' </summary>
            TwoSided = 0
            UpperOneSided = 1
        End Enum
    End Structure

    ''' <summary>
    ''' Inputs has the same fields in the same order as SolverOptions, with two differences. Offset
    ''' is absent, and Factor, a Double, sits after Weight. It nests no enums.
    ''' </summary>
    Public Structure Inputs
        Dim Source As PassStructures.IndexPair
        Dim Index As Integer
        Dim Title As String
        Dim Label As String
        Dim Description As String
        Dim Comment As String
        Dim Width As Integer
        Dim Height As Integer
        Dim Code As String
        Dim Name As String
        Dim Owner As String
        Dim Rank As Integer
        Dim Level As Integer
        Dim Count As Integer
        Dim Text As String
        Dim Note As String
        Dim Sequence As Integer
        Dim Weight As Double
        Dim Factor As Double
        Dim Prefix As String
        Dim Suffix As String
        Dim Key As String
        Dim Ratio As Double
        Dim Scale As Double
        Dim Tag As String
        Dim Reference As String
        Dim Category As String
        Dim Position As Integer
        Dim Region As String
        Dim Group As String
        Dim Section As String
        Dim Kind As String
        Dim Start As Integer
        Dim [End] As Integer
        Dim Minimum As Integer
        Dim Maximum As Integer
        Dim Left As Integer
        Dim Right As Integer
        Dim Top As Integer
        Dim Bottom As Integer
        Dim Depth As Integer
        Dim Stage As Integer
        Dim Version As Integer
        Dim Flags As Integer
        Dim Mode As Integer
        Dim Priority As Integer
        Dim Channel As Integer
        Dim Slot As Integer
        Dim Cycle As Integer
        Dim Phase As Integer
        Dim Round As Integer
        Dim Turn As Integer
        Dim Span As Integer
        Dim ChartType As PassStructures.PassChartType
        Dim PlotType As PassStructures.PassPlotType
    End Structure

    ''' <summary>
    ''' Options repeats the SolverOptions field list in the same order, Offset included, but without
    ''' the nested enums. Code that needs SubMode or Mode2 names them through SolverOptions, for
    ''' example SolverOptions.SubMode.
    ''' </summary>
    Public Structure Options
        Dim Source As PassStructures.IndexPair
        Dim Index As Integer
        Dim Title As String
        Dim Label As String
        Dim Description As String
        Dim Comment As String
        Dim Width As Integer
        Dim Height As Integer
        Dim Code As String
        Dim Name As String
        Dim Owner As String
        Dim Rank As Integer
        Dim Level As Integer
        Dim Count As Integer
        Dim Offset As Integer
        Dim Text As String
        Dim Note As String
        Dim Sequence As Integer
        Dim Weight As Double
        Dim Prefix As String
        Dim Suffix As String
        Dim Key As String
        Dim Ratio As Double
        Dim Scale As Double
        Dim Tag As String
        Dim Reference As String
        Dim Category As String
        Dim Position As Integer
        Dim Region As String
        Dim Group As String
        Dim Section As String
        Dim Kind As String
        Dim Start As Integer
        Dim [End] As Integer
        Dim Minimum As Integer
        Dim Maximum As Integer
        Dim Left As Integer
        Dim Right As Integer
        Dim Top As Integer
        Dim Bottom As Integer
        Dim Depth As Integer
        Dim Stage As Integer
        Dim Version As Integer
        Dim Flags As Integer
        Dim Mode As Integer
        Dim Priority As Integer
        Dim Channel As Integer
        Dim Slot As Integer
        Dim Cycle As Integer
        Dim Phase As Integer
        Dim Round As Integer
        Dim Turn As Integer
        Dim Span As Integer
        Dim ChartType As PassStructures.PassChartType
        Dim PlotType As PassStructures.PassPlotType
    End Structure

End Module
End Namespace
