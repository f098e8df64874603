Namespace Charting
Partial Module FlagInitializer

    ''' <summary>
    ''' Sizes the table of procedure windows at start: PanelForms is read and filled by procedure number, 1 to
    ''' MaxRecords, and is Nothing until sized.
    ''' </summary>
    Sub InitializeDefaults()
        ReDim AppGlobals.PanelForms(AppGlobals.MaxRecords)
    End Sub

    Sub InitializeFlags()
        Dim i As Integer = 1
        ' Index 0 is skipped; every record from 1 through MaxRecords inclusive gets Flag 1.
        For j = i To AppGlobals.MaxRecords
            AppGlobals.RegionRecords(j).Flag = 1
        Next j
    End Sub

End Module
End Namespace
