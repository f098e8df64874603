Namespace Charting
Partial Module FlagInitializer

    Sub InitializeFlags()
        Dim i As Integer = 1
        ' Index 0 is skipped; every record from 1 through MaxRecords inclusive gets Flag 1.
        For j = i To AppGlobals.MaxRecords
            AppGlobals.RegionRecords(j).Flag = 1
        Next j
    End Sub

End Module
End Namespace
