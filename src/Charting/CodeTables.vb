' Defines the integer code sets used by the charting code for widths, styles, axes, fills,
' transparency, drawing elements and many numbered codes. Every one is an Integer-backed enum with
' an explicit value on each member, so reordering members never changes what a stored code means.
' The module has no fields or methods, so it keeps no state and needs no call order. Because the
' module is Friend, these Public enums can be used only inside this assembly.
Namespace Charting
Friend Module CodeTables
    ''' <summary>
    ''' Custom is 0, so any unset WidthTypes field starts as Custom, not Line_Default. WidthTypes,
    ''' StyleTypes and TransparencyTypes repeat the same two names and values, and each member must
    ''' be qualified by its own enum name (or imported) to resolve.
    ''' </summary>
    Public Enum WidthTypes
        Custom = 0
        Line_Default = 1
    End Enum
    Public Enum StyleTypes
        Custom = 0
        Line_Default = 1
    End Enum
    ''' <summary>
    ''' LEFT through BOTTOM run from 0 to 3 without gaps, so a loop from 0 to 3 visits each side
    ''' once. CType from any other Integer still succeeds, but the result has no name.
    ''' </summary>
    Public Enum Axis
        LEFT = 0
        RIGHT = 1
        TOP = 2
        BOTTOM = 3
    End Enum
    ''' <summary>
    ''' The values skip 4 and 6 through 15, so stepping by one from Value0 to Value16 passes through
    ''' unnamed codes. Use [Enum].IsDefined to tell a listed code from a gap.
    ''' </summary>
    Public Enum CodeSet04
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value5 = 5
        Value16 = 16
    End Enum
    Public Enum TransparencyTypes
        Custom = 0
        Line_Default = 1
    End Enum
    Public Enum CodeSet06
        Value0 = 0
        Value1 = 1
    End Enum
    ''' <summary>
    ''' Although listed out of order, the 25 members cover every integer from 0 through 24 exactly
    ''' once. [Enum].GetValues returns them in ascending value order, not in source order.
    ''' </summary>
    Public Enum CodeSet07
        Value0 = 0
        Value22 = 22
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value21 = 21
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value24 = 24
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value23 = 23
    End Enum
    Public Enum CodeSet08
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet09
        Value0 = 0
        Value1 = 1
    End Enum
    ''' <summary>
    ''' There is no zero member, so a CodeSet10 variable's default of 0 matches neither name, and a
    ''' Select Case over the two members takes no named branch until a value is assigned.
    ''' </summary>
    Public Enum CodeSet10
        Value1 = 1
        Value100 = 100
    End Enum
    ''' <summary>
    ''' Solid is 0, so a freshly declared FillTypes value is Solid, not None; a value meant to start
    ''' as None must be set explicitly.
    ''' </summary>
    Public Enum FillTypes
        Solid = 0
        None = 1
        Hatch = 2
    End Enum
    ''' <summary>
    ''' pTransparent is 0, so an unset value of this type reads as pTransparent.
    ''' </summary>
    Public Enum PassFillStyleConstants
        pTransparent = 0
        pSolid = 1
        pGradient = 2
    End Enum
    ''' <summary>
    ''' Apart from Minus1, the members cover 0 through 30 once each, with Graph_Frame as the zero
    ''' default even though it is listed near the end. For example, an array indexed by this enum
    ''' needs 31 slots, and Minus1 must be caught before indexing because index -1 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Enum TotalFunctions
        Minus1 = -1
        Box = 30
        Border = 29
        Axis_Top = 5
        Axis_Line = 4
        Axis_Major_Tick_Marks = 6
        Axis_Major_Grid_Lines = 2
        Axis_Left = 8
        Axis_Left_Line = 7
        Axis_Left_Major_Tick_Marks = 9
        Axis_Left_Major_Grid_Lines = 3
        Lines = 10
        External_Positions = 11
        Poly_Data_Point = 12
        Data_Bars = 13
        Data_Line = 14
        Data_Tick = 15
        Residual_Line = 16
        Regression_Line = 17
        Class_Mean = 18
        Class_Individual = 19
        Mean_Line_Vertical = 20
        Mean_Line_Horiz = 21
        Polygon = 22
        LOWESS = 23
        Med_Smooth = 24
        SPLINE = 25
        Connect_Points = 26
        SUN_GRAPH = 27
        Graph_Frame = 0
        Axis_Annotation_Text = 1
        Text_Comment = 28
    End Enum
    Public Enum CodeSet14
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet15
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet16
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
    End Enum
    ''' <summary>
    ''' The 17 members run from 0 through 16 without gaps, so a range check of Value0 to Value16
    ''' gives the same answer as [Enum].IsDefined.
    ''' </summary>
    Public Enum CodeSet17
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
    End Enum
    Public Enum CodeSet18
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    Public Enum CodeSet19
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    Public Enum CodeSet20
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    ''' <summary>
    ''' The values start at 1, so the default 0 is undefined; for example, ToString on an unassigned
    ''' CodeSet21 returns "0" instead of a member name.
    ''' </summary>
    Public Enum CodeSet21
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
    End Enum
    Public Enum CodeSet22
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    ''' <summary>
    ''' Value1 is listed before Value0, which has no effect on either value; the default is still
    ''' Value0.
    ''' </summary>
    Public Enum CodeSet23
        Value1 = 1
        Value0 = 0
    End Enum
    Public Enum CodeSet24
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet25
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    ''' <summary>
    ''' The 41 members run from 0 through 40 without gaps, so checking that a value is at least
    ''' Value0 and at most Value40 is the same as testing that it is defined.
    ''' </summary>
    Public Enum CodeSet26
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value21 = 21
        Value22 = 22
        Value23 = 23
        Value24 = 24
        Value25 = 25
        Value26 = 26
        Value27 = 27
        Value28 = 28
        Value29 = 29
        Value30 = 30
        Value31 = 31
        Value32 = 32
        Value33 = 33
        Value34 = 34
        Value35 = 35
        Value36 = 36
        Value37 = 37
        Value38 = 38
        Value39 = 39
        Value40 = 40
    End Enum
    Public Enum CodeSet27
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet28
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet29
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet30
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet31
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet32
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet33
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    Public Enum CodeSet34
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    Public Enum CodeSet35
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet36
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet37
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
    End Enum
    Public Enum CodeSet38
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
    End Enum
    Public Enum CodeSet39
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
    End Enum
    Public Enum CodeSet40
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet41
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet42
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    ''' <summary>
    ''' The only members are Minus1 and Value0, so the default is Value0, and any positive value is
    ''' undefined.
    ''' </summary>
    Public Enum CodeSet43
        Minus1 = -1
        Value0 = 0
    End Enum
    ''' <summary>
    ''' Value4 is the only member, so every other integer is undefined, including the default 0.
    ''' </summary>
    Public Enum CodeSet44
        Value4 = 4
    End Enum
    Public Enum CodeSet45
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet46
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
    End Enum
    ''' <summary>
    ''' All values are negative and irregular, and there is no zero member, so a default-initialised
    ''' CodeSet47 matches no name. The largest magnitude, -16777216, fits easily in Integer.
    ''' ToString on a defined value gives its name, such as "Minus1".
    ''' </summary>
    Public Enum CodeSet47
        Minus1 = -1
        Minus20047 = -20047
        Minus9807 = -9807
        Minus335 = -335
        Minus4522063 = -4522063
        Minus5113089 = -5113089
        Minus4673025 = -4673025
        Minus1986049 = -1986049
        Minus19981 = -19981
        Minus20010 = -20010
        Minus4934476 = -4934476
        Minus131072 = -131072
        Minus97536 = -97536
        Minus66816 = -66816
        Minus14746112 = -14746112
        Minus16715778 = -16715778
        Minus15204098 = -15204098
        Minus6618882 = -6618882
        Minus130857 = -130857
        Minus130952 = -130952
        Minus16777216 = -16777216
        Minus7602176 = -7602176
        Minus7583744 = -7583744
        Minus4935168 = -4935168
        Minus15692800 = -15692800
        Minus16743284 = -16743284
        Minus15925108 = -15925108
        Minus11140980 = -11140980
        Minus7602057 = -7602057
        Minus7602110 = -7602110
    End Enum
    Public Enum CodeSet48
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet49
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet50
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet51
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    ''' <summary>
    ''' The seven values 1, 4, 7, 9, 11, 17 and 21 are listed out of order and leave gaps; GetValues
    ''' yields them ascending, and 0 is undefined.
    ''' </summary>
    Public Enum CodeSet52
        Value1 = 1
        Value11 = 11
        Value21 = 21
        Value7 = 7
        Value17 = 17
        Value4 = 4
        Value9 = 9
    End Enum
    Public Enum CodeSet53
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet54
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet55
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet56
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet57
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet58
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet59
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    Public Enum CodeSet60
        Value1 = 1
        Value0 = 0
    End Enum
    Public Enum CodeSet61
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
    End Enum
    Public Enum CodeSet62
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet63
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    ''' <summary>
    ''' Minus1 through Minus34 are contiguous, and Minus999 sits between Minus17 and Minus18 in the
    ''' source. A range test from Minus34 to Minus1 therefore excludes Minus999, and nothing here is
    ''' zero, so the default is undefined.
    ''' </summary>
    Public Enum CodeSet64
        Minus1 = -1
        Minus2 = -2
        Minus3 = -3
        Minus4 = -4
        Minus5 = -5
        Minus6 = -6
        Minus7 = -7
        Minus8 = -8
        Minus9 = -9
        Minus10 = -10
        Minus11 = -11
        Minus12 = -12
        Minus13 = -13
        Minus14 = -14
        Minus15 = -15
        Minus16 = -16
        Minus17 = -17
        Minus999 = -999
        Minus18 = -18
        Minus19 = -19
        Minus20 = -20
        Minus21 = -21
        Minus22 = -22
        Minus23 = -23
        Minus24 = -24
        Minus25 = -25
        Minus26 = -26
        Minus27 = -27
        Minus28 = -28
        Minus29 = -29
        Minus30 = -30
        Minus31 = -31
        Minus32 = -32
        Minus33 = -33
        Minus34 = -34
    End Enum
    Public Enum CodeSet65
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
    Public Enum CodeSet66
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet67
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet68
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
    End Enum
    ''' <summary>
    ''' The values run from 1 to 8 with no zero, so an unassigned value is undefined until code sets
    ''' one of these members.
    ''' </summary>
    Public Enum CodeSet69
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
    End Enum
    Public Enum CodeSet70
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet71
        Value0 = 0
        Value1 = 1
    End Enum
    Public Enum CodeSet72
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum
    Public Enum CodeSet73
        Value0 = 0
        Value1 = 1
    End Enum
    ''' <summary>
    ''' The members are listed in descending order, 3, 2, 1, which does not change their values; the
    ''' default 0 is undefined.
    ''' </summary>
    Public Enum CodeSet74
        Value3 = 3
        Value2 = 2
        Value1 = 1
    End Enum
    Public Enum CodeSet75
        Value0 = 0
        Value1 = 1
    End Enum
    ''' <summary>
    ''' The values run from 0 to 2 without gaps, so as in most sets here, an unset value equals
    ''' Value0.
    ''' </summary>
    Public Enum CodeSet76
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum
End Module
End Namespace
