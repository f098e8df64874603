' Both routines reset per-case state from column icase of table1out: they zero ncase and nextcase,
' read rows 1 to 4 into u, prob and the aux criteria, and start umax and umin at
' AppGlobals.MinDoubleLimit.
Namespace Charting
Module BoundsHelpers

    Public Sub InitializeBounds(ByRef ncase As Integer, ByRef nextcase As Integer, ByRef icase As Integer, ByRef umax As Double, ByRef umin As Double, _
                            ByRef u As Double, ByRef prob As Double, ByRef minauxcrit As Double, ByRef maxauxcrit As Double, ByRef table1out As Double(,))

        ncase = 0
        nextcase = 0
        u = table1out(1, icase)
        prob = table1out(2, icase)
        minauxcrit = table1out(3, icase)
        maxauxcrit = table1out(4, icase)
        ' A minimum below 1, such as 0.4, is raised to 1.
        If minauxcrit < 1 Then
            minauxcrit = 1
        End If
        umax = AppGlobals.MinDoubleLimit
        umin = AppGlobals.MinDoubleLimit

    End Sub

    Public Sub InitializeComplementBounds(ByRef ncase As Integer, ByRef nextcase As Integer, ByRef icase As Integer, ByRef umax As Double, ByRef umin As Double, _
                    ByRef u As Double, ByRef prob As Double, ByRef minauxcrit As Double, ByRef maxauxcrit As Double, ByRef table1out As Double(,))

        ncase = 0
        nextcase = 0
        ' Row 1 is complemented here, so a stored 0.3 gives u = 0.7; every other field loads as in
        ' InitializeBounds.
        u = 1 - table1out(1, icase)
        prob = table1out(2, icase)
        minauxcrit = table1out(3, icase)
        maxauxcrit = table1out(4, icase)
        If minauxcrit < 1 Then
            minauxcrit = 1
        End If
        umax = AppGlobals.MinDoubleLimit
        umin = AppGlobals.MinDoubleLimit

    End Sub

End Module
End Namespace
