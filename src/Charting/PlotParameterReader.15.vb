Namespace Charting
    Partial Module PlotParameterReader

        Public Sub PopulateSymbolTables()
            ' These counts size the arrays below, so they must be set before the ReDim lines.
            ' Raising SymbolCount above 60 leaves the extra slots as ReDim creates them, since
            ' only slots 1 to 60 are initialised here.
            AppGlobals.SymbolCatalog.SymbolCount = 60
            AppGlobals.SymbolCatalog.SecondarySymbolCount = 20
            AppGlobals.SymbolCatalog.TertiarySymbolCount = 20

            ' ReDim (n) gives indexes 0 to n, so each table holds count + 1 entries. Index 0 is
            ' never filled; the code below uses 1 to count. Without Preserve, any earlier contents
            ' are discarded, so calling this again resets all three tables.
            ReDim AppGlobals.SymbolCatalog.Symbols(AppGlobals.SymbolCatalog.SymbolCount)
            ReDim AppGlobals.SymbolCatalog.SecondarySymbols(AppGlobals.SymbolCatalog.SecondarySymbolCount)
            ReDim AppGlobals.SymbolCatalog.TertiarySymbols(AppGlobals.SymbolCatalog.TertiarySymbolCount)

            ' Slot 1 is the only slot with marker -2.
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(1), -2, &HFF000000)

            ' Slots 11 to 20 use the colour sequence that each later block repeats.
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(2), -3, &HFFFFD9B1)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(3), -3, &HFFFFFEB1)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(4), -3, &HFFBAFFB1)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(5), -3, &HFFB1FAFF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(6), -3, &HFFB8B1FF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(7), -3, &HFFE1B1FF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(8), -3, &HFFFFB1F3)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(9), -3, 0)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(10), -3, &HFFFFFFFF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(11), -3, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(12), -3, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(13), -3, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(14), -3, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(15), -3, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(16), -3, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(17), -3, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(18), -3, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(19), -3, 0)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(20), -3, &HFFB4B4B4)

            ' From slot 21 on, each block of ten shares one marker value and repeats the same ten
            ' colours in the same order. For example, slot 45 gets marker -6 and the same colour
            ' as slot 25.
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(21), -4, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(22), -4, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(23), -4, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(24), -4, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(25), -4, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(26), -4, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(27), -4, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(28), -4, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(29), -4, 0)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(30), -4, &HFFB4B4B4)

            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(31), -5, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(32), -5, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(33), -5, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(34), -5, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(35), -5, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(36), -5, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(37), -5, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(38), -5, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(39), -5, 0)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(40), -5, &HFFB4B4B4)

            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(41), -6, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(42), -6, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(43), -6, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(44), -6, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(45), -6, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(46), -6, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(47), -6, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(48), -6, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(49), -6, 0)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(50), -6, &HFFB4B4B4)

            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(51), 9999, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(52), 9999, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(53), 9999, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(54), 9999, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(55), 9999, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(56), 9999, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(57), 9999, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(58), 9999, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(59), 9999, 0)
            PlotHelpers.InitSymbolDefaults(AppGlobals.SymbolCatalog.Symbols(60), 9999, &HFFB4B4B4)

            ' Both loops run from 1 to count, matching the 1-based fill of the main table. The two
            ' tables share the first resource argument and differ only in the name resource that
            ' the index is appended to.
            For i As Integer = 1 To AppGlobals.SymbolCatalog.SecondarySymbolCount
                ' Str returns a positive number with a leading space, and Trim removes it, so i =
                ' 7 appends "7" rather than " 7" to the resource text.
                RenderHelpers.WriteSymbolEntry(StringTable5.GetResourceId(321794), StringTable5.GetResourceId(92433) & Trim(Str(i)), AppGlobals.SymbolCatalog.SecondarySymbols(i))
            Next

            For i As Integer = 1 To AppGlobals.SymbolCatalog.TertiarySymbolCount
                RenderHelpers.WriteSymbolEntry(StringTable5.GetResourceId(321794), StringTable5.GetResourceId(321707) & Trim(Str(i)), AppGlobals.SymbolCatalog.TertiarySymbols(i))
            Next

        End Sub
    End Module
End Namespace
