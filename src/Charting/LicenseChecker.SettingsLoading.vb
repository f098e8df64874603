Namespace Charting
Partial Module LicenseChecker
    ''' <summary>
    ''' Each call assigns every field again from the file instead of merging with values loaded
    ''' earlier. The one exception is IndexC: when its stored count is zero or less, its entries
    ''' past index 0 keep what they held.
    ''' </summary>
    Public Sub LoadSettings()
        Dim x, i As Integer
        Dim tem1 As String
        Dim m5 As String
        Dim segCount As Integer
        Dim segText As String
        ' Left unallocated here. ParseSegments receives it and the code below indexes into it, so
        ' that call must fill it.
        Dim segments() As String
        ' Only Macro_MenuAnnotation below is reached through this With block. Every other assignment names
        ' AppGlobals or another module explicitly.
        With AppGlobals.ColorSettings
            .Macro_MenuAnnotation = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(78891), "", 500)
            ' Val reads only the leading numeric part of the text and gives 0 when there is none.
            ' So "12px" becomes 12, and empty or non-numeric text becomes 0 rather than raising an
            ' error. The same holds for every Val line below.
            AppGlobals.LeftMargin = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(326148), StringTable5.GetResourceId(1949), 500))
            AppGlobals.TopMargin = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(326173), StringTable5.GetResourceId(1949), 500))
            ' The order of the two Replace calls matters. Tabs become line breaks first, and only
            ' then do vertical tabs become tabs, so "a<Tab>b<VT>c" ends as "a", a line break, "b",
            ' a tab, "c". Swapping the calls would turn the vertical tab into a line break as
            ' well.
            AppGlobals.FontName = Trim(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88332), "", 500)).Replace(vbTab, vbCrLf).Replace(vbVerticalTab, vbTab)
            AppGlobals.FontStyleName = Trim(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88205), StringTable5.GetResourceId(20285), 500))
            ' Runs after FontStyleName is assigned on the line above, because it receives that
            ' freshly loaded text together with AppGlobals.LineStructure. Moving it earlier would
            ' pass the previous value.
            PlotParameterReader.ParseTextLine(AppGlobals.FontStyleName, AppGlobals.LineStructure)
            AppGlobals.PageWidth = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88261), StringTable5.GetResourceId(20285), 500))
            AppGlobals.MarginTop = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(326196), StringTable5.GetResourceId(20285), 500))
            AppGlobals.MarginBottom = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88292), StringTable5.GetResourceId(20285), 500))
            AppGlobals.MarginLeft = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(326217), StringTable5.GetResourceId(20285), 500))
            AppGlobals.MarginRight = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88232), StringTable5.GetResourceId(20285), 500))
            AppGlobals.PageHeight = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88309), StringTable5.GetResourceId(20285), 500))
            AppGlobals.ColumnWidth = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88186), StringTable5.GetResourceId(20285), 500))
            AppGlobals.EndIndex = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(326250), StringTable5.GetResourceId(1949), 500))
            AppGlobals.PictureSizeMode = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67117), StringTable5.GetResourceId(9082), 500))
            AppGlobals.PointCount = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(70512), StringTable5.GetResourceId(20285), 500))
            AppGlobals.SeriesCount = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67169), StringTable5.GetResourceId(1949), 500))
            AppGlobals.PictureSizeModeAlt = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(80481), StringTable5.GetResourceId(9082), 500))
            ' These four settings go to StatTransferBridge rather than AppGlobals, read from the
            ' same section as the lines above.
            StatTransferBridge.InitialRowCapacity = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88380), StringTable5.GetResourceId(1996), 500))
            StatTransferBridge.InitialColumnCapacity = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88351), StringTable5.GetResourceId(1975), 500))
            StatTransferBridge.MinimumRowCount = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88440), StringTable5.GetResourceId(326265), 500))
            StatTransferBridge.MinimumColumnCount = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(88409), StringTable5.GetResourceId(58919), 500))
            ' The two SampleRecords entries are read from a second section, each with its own
            ' Width and Height keys. Only indices 0 and 1 are written here.
            With AppGlobals.SampleRecords(0)
                .Width = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326276), StringTable5.GetResourceId(326313), 500))
                .Height = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326322), StringTable5.GetResourceId(326357), 500))
            End With
            With AppGlobals.SampleRecords(1)
                .Width = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326366), StringTable5.GetResourceId(326403), 500))
                .Height = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326412), StringTable5.GetResourceId(326447), 500))
            End With
            AppGlobals.GapSize = CInt(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326456), StringTable5.GetResourceId(1949), 500)))
            AppGlobals.TimeStamp = CLng(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88496), StringTable5.GetResourceId(1949), 500)))
            AppGlobals.ImportSettings = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88550), StringTable5.GetResourceId(1949), 500))
            AppGlobals.ExportFormatSettings = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88575), StringTable5.GetResourceId(1949), 500))
            AppGlobals.FirstRow = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326481), StringTable5.GetResourceId(1949), 500))
            AppGlobals.StartIndex = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326502), StringTable5.GetResourceId(1949), 500))
            AppGlobals.LastRow = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326523), StringTable5.GetResourceId(1949), 500))
            AppGlobals.LineSpacing = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326542), StringTable5.GetResourceId(8434), 500))
            ' ValueLabel is stored first and then copied into FontSettings.FontName on the next
            ' line, so both hold the same text after loading.
            AppGlobals.ValueLabel = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326559), StringTable5.GetResourceId(28276), 500)
            AppGlobals.FontSettings.FontName = AppGlobals.ValueLabel
            AppGlobals.LabelText = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326568), StringTable5.GetResourceId(326587), 500)
            AppGlobals.MinIndex = CInt(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88517), StringTable5.GetResourceId(326598), 500)))
            ' The stored index is an exponent of ten: a MinIndex of 3 gives a MinValue of 1000,
            ' and -2 gives 0.01. MinIndex was already rounded by CInt, so only whole powers
            ' result.
            AppGlobals.MinValue = 10 ^ AppGlobals.MinIndex
            AppGlobals.MaxIndex = CInt(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88530), StringTable5.GetResourceId(326598), 500)))
            AppGlobals.MaxValue = 10 ^ AppGlobals.MaxIndex
            ' These five entries come from a separate section. The reads after them go back to the
            ' second section.
            AppGlobals.TimeoutSeconds = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(326605), StringTable5.GetResourceId(326618), StringTable5.GetResourceId(326647), 500))
            AppGlobals.BatchSize = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(326605), StringTable5.GetResourceId(326658), StringTable5.GetResourceId(2014), 500))
            AppGlobals.FieldCount = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(326605), StringTable5.GetResourceId(326675), StringTable5.GetResourceId(20285), 500))
            AppGlobals.CurrentIndex = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(326605), StringTable5.GetResourceId(326686), StringTable5.GetResourceId(1975), 500))
            AppGlobals.ScaleValue = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(326605), StringTable5.GetResourceId(326715), StringTable5.GetResourceId(1996), 500))
            AppGlobals.WindowIndex = CInt(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(22497), StringTable5.GetResourceId(1949), 500)))
            AppGlobals.StatusCode = CInt(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88471), StringTable5.GetResourceId(1949), 500)))
            ' This read replaces the MaxValue set from MaxIndex a few lines above, so later code
            ' sees this value and not the power of ten. The value handed to ReadIniValue here is
            ' built from two resource strings around AppGlobals.DisplayText, so DisplayText must
            ' already be set when LoadSettings runs.
            AppGlobals.MaxValue = SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326748), StringTable5.GetResourceId(1949) & AppGlobals.DisplayText & StringTable5.GetResourceId(326767), 500))
            With AppGlobals.WindowPlacement
                .Force00 = CInt(SpecialFunctions.ToDoubleSafe(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326794), StringTable5.GetResourceId(1949), 500)))
            End With
            ' ProcessIndex is the only entry read from this section.
            AppGlobals.ProcessIndex = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(305255), StringTable5.GetResourceId(305270), StringTable5.GetResourceId(9082), 500))
            AppGlobals.RowHeight = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(88541), StringTable5.GetResourceId(326809), 500))
            AppGlobals.OffsetY = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326824), StringTable5.GetResourceId(326841), 500))
            AppGlobals.StartValue = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326852), StringTable5.GetResourceId(326867), 500))
            AppGlobals.ImageScale = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326886), StringTable5.GetResourceId(326903), 500))
            AppGlobals.EndValue = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326926), StringTable5.GetResourceId(326265), 500))
            AppGlobals.StepValue = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326935), StringTable5.GetResourceId(326944), 500))
            AppGlobals.ThresholdValue = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326961), StringTable5.GetResourceId(326944), 500))
            AppGlobals.ToleranceValue = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326976), StringTable5.GetResourceId(1975), 500))
            AppGlobals.OffsetX = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(326989), StringTable5.GetResourceId(1996), 500))
            AppGlobals.ImageIndex = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(22478), StringTable5.GetResourceId(327010), StringTable5.GetResourceId(1989), 500))
            segText = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(320984), StringTable5.GetResourceId(321005), StringTable5.GetResourceId(1949), 500)
            TextUtilities.ParseSegments(segCount, segText, segments)
            ' The count is read from segments(1) and the values from segments(2) onward. For
            ' example, with segments(1) = "3" and segments(2) to segments(4) = "10", "20", "30",
            ' IndexC becomes {3, 10, 20, 30}. The parsed text must hold at least as many values as
            ' its count, since segments(x + 1) is read for each x up to that count.
            AppGlobals.IndexC(0) = Val(segments(1))
            If AppGlobals.IndexC(0) > 0 Then
                ' ReDim Preserve up to the count gives indices 0 through the count: one slot for
                ' the count itself plus one per value. Preserve keeps the count already stored at
                ' index 0.
                ReDim Preserve AppGlobals.IndexC(AppGlobals.IndexC(0))
                For x = 1 To AppGlobals.IndexC(0)
                    AppGlobals.IndexC(x) = Val(segments(x + 1))
                Next x
            End If
            ' IndexD is not resized, so it must already have an upper bound of at least 8. Each of
            ' its nine slots reads its own key from one section.
            AppGlobals.IndexD(0) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(321041), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(1) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(73884), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(2) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(73899), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(3) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(327027), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(4) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(327042), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(5) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(327057), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(6) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(327072), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(7) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(327087), StringTable5.GetResourceId(1949), 500))
            AppGlobals.IndexD(8) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321020), StringTable5.GetResourceId(327102), StringTable5.GetResourceId(1949), 500))
            ' Str puts a leading space before a non-negative number, so Trim$ is needed: RGB(255,
            ' 255, 255) is 16777215, and Str gives " 16777215". The trimmed text is passed with
            ' every read in the two loops below.
            tem1 = Trim$(Str(RGB(255, 255, 255)))
            ' Keys are a fixed prefix plus a 1-based number, trimmed for the same leading-space
            ' reason. ValueTable slots are addressed through RainbowColorList, so only the slots
            ' listed there are written. LineSettings counts and index arrays must be filled before
            ' this method runs.
            For i = 1 To AppGlobals.LineSettings.RainbowCount
                ' For i = 12 the key is the prefix followed by "12". Without Trim$ it would be the
                ' prefix, a space, then "12".
                m5 = StringTable5.GetResourceId(92433) & Trim$(Str(i))
                ' Each read value lands in the ValueTable slot named by the list entry, not in
                ' slot i. So every entry in RainbowColorList must lie within ValueTable's bounds.
                AppGlobals.ValueTable(AppGlobals.LineSettings.RainbowColorList(i)) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(20705), m5, tem1, 500))
            Next i
            ' Same section as the loop above, but with its own key prefix. The targets are the
            ' slots listed in ShadeColorList.
            For i = 1 To AppGlobals.LineSettings.ShadeCount
                m5 = StringTable5.GetResourceId(20417) & Trim$(Str(i))
                ' Runs after the rainbow loop, so if a slot appears in both color lists, the value
                ' read here is the one that remains.
                AppGlobals.ValueTable(AppGlobals.LineSettings.ShadeColorList(i)) = Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(20705), m5, tem1, 500))
            Next i
            ' Fixed values, not read from the file. OutputForms is re-created with FileIndex as
            ' its upper bound, giving six slots numbered 0 to 5. Without Preserve, any forms it
            ' held before are dropped.
            AppGlobals.FileCount = 8
            AppGlobals.FileIndex = 5
            ReDim AppGlobals.OutputForms(AppGlobals.FileIndex)
            Dim s, ss As Integer
            ' s receives the text from ReadIniValue through implicit conversion to Integer. Unlike
            ' Val, text that is not a number fails this conversion instead of becoming 0.
            s = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(13354), StringTable5.GetResourceId(316559), StringTable5.GetResourceId(1949), 500)
            ' A new collection is made on each call, so entries from an earlier load are
            ' discarded. A count of 0 or less leaves it empty, because the loop body never runs.
            AppGlobals.RecentFiles = New System.Collections.Specialized.StringCollection
            For ss = 1 To s
                ' tem1 is reused here as a read buffer, so it no longer holds the color text from
                ' above. The key joins the prefix used by the rainbow loop, though in a different
                ' section, to ss through &. That join adds no leading space, so no Trim$ is
                ' needed.
                tem1 = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(13354), StringTable5.GetResourceId(92433) & ss, "", 500)
                ' Empty entries are skipped, so the collection can hold fewer than s items, and
                ' later entries move up to fill the gaps. For example, with entries 1 and 3
                ' present and entry 2 empty, entry 3 ends up at index 1.
                If Len(tem1) <> 0 Then AppGlobals.RecentFiles.Add(tem1)
            Next
            ' The value passed after the key is False here rather than text. The result is
            ' converted to the type of IsLoaded on assignment.
            AppGlobals.IsLoaded = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(13354), StringTable5.GetResourceId(101303), False, 500)

        End With
    End Sub
End Module
End Namespace
