' Sets up the three symbol-format tables held in AppGlobals.ReportSettings. It fixes their sizes,
' reallocates the arrays, and fills the primary table with hardcoded values. It then passes each
' secondary and tertiary slot to RenderHelpers.WriteSymbolEntry under a numbered key. All state is
' shared global settings, so callers that read these tables depend on this routine having run
' first.
Namespace Charting
    Partial Module PlotParameterReader

        ''' <summary>
        ''' Rebuilds every table from scratch on each call, so any formats held in the three arrays
        ''' beforehand are lost.
        ''' </summary>
        Public Sub PopulateSymbolTables()
            ' The counts must be assigned before the ReDim statements and loops below, because
            ' both use them as bounds. PrimaryCount must stay at least 60, since the primary table
            ' is filled by literal indices up to 60.
            AppGlobals.ReportSettings.PrimaryCount = 60
            AppGlobals.ReportSettings.SecondaryCount = 20
            AppGlobals.ReportSettings.TertiaryCount = 20

            ' ReDim without Preserve discards old contents and takes the count as the upper bound,
            ' giving indices 0 through the count. A count of 60 yields 61 elements, and index 0 is
            ' never touched by this routine, so tables are used from index 1.
            ReDim AppGlobals.ReportSettings.PrimaryFormats(AppGlobals.ReportSettings.PrimaryCount)
            ReDim AppGlobals.ReportSettings.SecondaryFormats(AppGlobals.ReportSettings.SecondaryCount)
            ReDim AppGlobals.ReportSettings.TertiaryFormats(AppGlobals.ReportSettings.TertiaryCount)

            ' Slot 1 stands alone, being the only slot given -2 as its second argument.
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(1), -2, &HFF000000)

            ' Slots 2 through 20 all take -3. Slots 11–20 carry a ten-value third-argument
            ' sequence that each later block of ten repeats in the same order.
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(2), -3, &HFFFFD9B1)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(3), -3, &HFFFFFEB1)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(4), -3, &HFFBAFFB1)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(5), -3, &HFFB1FAFF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(6), -3, &HFFB8B1FF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(7), -3, &HFFE1B1FF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(8), -3, &HFFFFB1F3)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(9), -3, &HFF000000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(10), -3, &HFFFFFFFF)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(11), -3, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(12), -3, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(13), -3, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(14), -3, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(15), -3, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(16), -3, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(17), -3, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(18), -3, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(19), -3, &HFF000000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(20), -3, &HFFB4B4B4)

            ' From here the primary table is laid out in blocks of ten. Each block shares one
            ' second argument: -4, then -5, -6 and finally 9999. Each block reuses the same ten
            ' third arguments as slots 11–20, so slot n and slot n+10 differ only in the second
            ' argument. For example, slots 21, 31, 41 and 51 all receive the same third value as
            ' slot 11.
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(21), -4, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(22), -4, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(23), -4, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(24), -4, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(25), -4, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(26), -4, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(27), -4, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(28), -4, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(29), -4, &HFF000000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(30), -4, &HFFB4B4B4)

            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(31), -5, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(32), -5, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(33), -5, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(34), -5, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(35), -5, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(36), -5, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(37), -5, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(38), -5, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(39), -5, &HFF000000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(40), -5, &HFFB4B4B4)

            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(41), -6, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(42), -6, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(43), -6, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(44), -6, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(45), -6, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(46), -6, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(47), -6, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(48), -6, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(49), -6, &HFF000000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(50), -6, &HFFB4B4B4)

            ' The last block swaps the small negative second argument for 9999 while keeping the
            ' same third-argument sequence.
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(51), 9999, &HFFFF0000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(52), 9999, &HFFFE8300)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(53), 9999, &HFFFEFB00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(54), 9999, &HFF1EFE00)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(55), 9999, &HFF00EFFE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(56), 9999, &HFF1800FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(57), 9999, &HFF9B00FE)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(58), 9999, &HFFFE00D7)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(59), 9999, &HFF000000)
            PlotHelpers.InitSymbolDefaults(AppGlobals.ReportSettings.PrimaryFormats(60), 9999, &HFFB4B4B4)

            ' Each key is a resource string followed by the slot number. Str puts a leading space
            ' before positive numbers and Trim removes it, so i = 7 appends "7" rather than " 7".
            ' Each secondary slot from 1 to SecondaryCount goes through WriteSymbolEntry, so
            ' raising the count here only works together with the ReDim above.
            For i As Integer = 1 To AppGlobals.ReportSettings.SecondaryCount
                RenderHelpers.WriteSymbolEntry(StringTable5.GetResourceId(321794), StringTable5.GetResourceId(92433) & Trim(Str(i)), AppGlobals.ReportSettings.SecondaryFormats(i))
            Next

            ' Mirrors the secondary loop with a different key prefix but the same first argument.
            ' For example, slot 12 is paired with a key ending in "12". Both loops stop at their
            ' own count, which matches the array upper bound set by ReDim, so no index overruns.
            For i As Integer = 1 To AppGlobals.ReportSettings.TertiaryCount
                RenderHelpers.WriteSymbolEntry(StringTable5.GetResourceId(321794), StringTable5.GetResourceId(321707) & Trim(Str(i)), AppGlobals.ReportSettings.TertiaryFormats(i))
            Next

        End Sub
    End Module
End Namespace
