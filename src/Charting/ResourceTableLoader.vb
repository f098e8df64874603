Namespace Charting
Module ResourceTableLoader

    ''' <summary>
    ''' Loads the procedure catalogue AppGlobals.RegionRecords(1 To MaxRecords) at start. The
    ''' catalogue's texts and images (names, titles, document names, icons) are not in the source,
    ''' so the records stay empty.
    ''' </summary>
    Public Sub LoadResourceTables()
    End Sub

End Module
End Namespace
