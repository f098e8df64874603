' Sets up shared startup state in AppGlobals in a fixed order. It fills in fixed counts, a scale
' factor and a powers-of-ten table, then two label tables read from StringTable5, then the
' PanelColorizer color and lookup tables. Last, it makes sure at least one normality-test record
' exists. Results go into module-level globals rather than return values, so later code reads them
' through AppGlobals. The normality-test block runs only when TestCount is zero, so a repeat call
' keeps any test records already present.
Namespace Charting
Partial Module LicenseChecker

    Public Sub InitializeTables()
        Dim i As Integer
        AppGlobals.ResultCount = 8
        AppGlobals.ScaleFactor = 0.072
        AppGlobals.PageIndex = 3
        AppGlobals.VectorCount = 10
        ' ReDim (10) gives indices 0..10, which is eleven slots, and the loop below runs 0 To
        ' VectorCount inclusive, so the literal 10 and VectorCount must stay equal. Each slot
        ' holds 10 raised to its index; for example, VectorValues(3) = 1000.
        ReDim AppGlobals.VectorValues(10)
        For i = 0 To AppGlobals.VectorCount
            AppGlobals.VectorValues(i) = Math.Pow(10, i)
        Next
        ' LabelsA is not resized here and indices 0..16 are written, so it must already have at
        ' least 17 slots.
        AppGlobals.LabelsA(0) = StringTable5.GetResourceId(327117)
        AppGlobals.LabelsA(1) = StringTable5.GetResourceId(327142)
        AppGlobals.LabelsA(2) = StringTable5.GetResourceId(327171)
        AppGlobals.LabelsA(3) = StringTable5.GetResourceId(327202)
        AppGlobals.LabelsA(4) = StringTable5.GetResourceId(327235)
        AppGlobals.LabelsA(5) = StringTable5.GetResourceId(327270)
        AppGlobals.LabelsA(6) = StringTable5.GetResourceId(327307)
        AppGlobals.LabelsA(7) = StringTable5.GetResourceId(327346)
        AppGlobals.LabelsA(8) = StringTable5.GetResourceId(327387)
        AppGlobals.LabelsA(9) = StringTable5.GetResourceId(327430)
        AppGlobals.LabelsA(10) = StringTable5.GetResourceId(327475)
        AppGlobals.LabelsA(11) = StringTable5.GetResourceId(327522)
        AppGlobals.LabelsA(12) = StringTable5.GetResourceId(327571)
        AppGlobals.LabelsA(13) = StringTable5.GetResourceId(327622)
        AppGlobals.LabelsA(14) = StringTable5.GetResourceId(327675)
        AppGlobals.LabelsA(15) = StringTable5.GetResourceId(327730)
        AppGlobals.LabelsA(16) = StringTable5.GetResourceId(327787)
        ' LabelsB is filled with the same resource ids in the same order as LabelsA, so the two
        ' tables start with equal entries.
        AppGlobals.LabelsB(0) = StringTable5.GetResourceId(327117)
        AppGlobals.LabelsB(1) = StringTable5.GetResourceId(327142)
        AppGlobals.LabelsB(2) = StringTable5.GetResourceId(327171)
        AppGlobals.LabelsB(3) = StringTable5.GetResourceId(327202)
        AppGlobals.LabelsB(4) = StringTable5.GetResourceId(327235)
        AppGlobals.LabelsB(5) = StringTable5.GetResourceId(327270)
        AppGlobals.LabelsB(6) = StringTable5.GetResourceId(327307)
        AppGlobals.LabelsB(7) = StringTable5.GetResourceId(327346)
        AppGlobals.LabelsB(8) = StringTable5.GetResourceId(327387)
        AppGlobals.LabelsB(9) = StringTable5.GetResourceId(327430)
        AppGlobals.LabelsB(10) = StringTable5.GetResourceId(327475)
        AppGlobals.LabelsB(11) = StringTable5.GetResourceId(327522)
        AppGlobals.LabelsB(12) = StringTable5.GetResourceId(327571)
        AppGlobals.LabelsB(13) = StringTable5.GetResourceId(327622)
        AppGlobals.LabelsB(14) = StringTable5.GetResourceId(327675)
        AppGlobals.LabelsB(15) = StringTable5.GetResourceId(327730)
        AppGlobals.LabelsB(16) = StringTable5.GetResourceId(327787)
        PanelColorizer.InitColorTable()
        PanelColorizer.BuildLookupTables()
        ' This runs only when no test records exist. It creates a single record at index 0 and
        ' sets TestCount to 1. ReDim NTest(8) then gives that record nine slots, 0..8, for
        ' NumTests = 8.
        If AppGlobals.TestCount = 0 Then
            ReDim AppGlobals.NormalityTests(0)
            AppGlobals.TestCount = 1
            AppGlobals.NormalityTests(0).NumTests = 8
            ReDim AppGlobals.NormalityTests(0).NTest(AppGlobals.NormalityTests(0).NumTests)
        End If
    End Sub

End Module
End Namespace
