' Fills a legend structure in place from one delimited text record, or resets it to fixed defaults
' when the split yields too few values. LoadLegendConfig splits the text once into the array S,
' then moves a single cursor, iWork, forward through it. Because of that cursor, the position of
' every field depends on the counts read before it. Numeric fields go through
' RenderHelpers.ParseDoubleOrZero and CInt, while nested text, line, fill and end settings are
' handed whole to PlotParameterReader routines. The four label lists (GLab, TLab, VLab, SLab) each
' arrive as a count, some shared settings, then one fixed-width block per entry.
Namespace Charting
Partial Module HistogramLayout

     ''' <summary>
     ''' ILeg is changed through ByRef and is the only result. Arrays are rebuilt with ReDim without
     ''' Preserve, so earlier entries are dropped. Scalar fields that a branch does not assign keep
     ''' whatever ILeg already held.
     ''' </summary>
     Public Sub LoadLegendConfig(ByRef CSVString As String, ByRef ILeg As Charting2.LegendType)
          ' Purpose:        Read a Legend definition into the legend structure.
          Dim iWork As Integer, S() As String
          Dim i As Integer, NLab As Integer, nGroup As Integer, j As Integer
          Dim NVLab As Integer, NSLab As Integer
          ' ReqNValues keeps only the split's return value for the threshold test below; all later
          ' reads index S directly.
          Dim ReqNValues As Integer

          ' S is seeded with one resource string before the split. Every read below expects
          ' SplitByString to leave the record's fields in S, indexed from 0.
          ReDim S(0)
          S(0) = StringTable5.GetResourceId(2779)
          ' The separator also comes from the resource table. The returned value alone decides
          ' whether the record is parsed or replaced by defaults.
          ReqNValues = TextUtilities.SplitByString(CSVString, StringTable5.GetResourceId(322399), S)
          ' A return of 11 or less takes the default branch and leaves the method. Anything above
          ' goes to the parser, which with every count at 0 reads S(1) through S(112). If S ends
          ' before the cursor does, the array access raises IndexOutOfRangeException.
          If ReqNValues <= 11 Then
               With ILeg
                    .Version = 0
                    .Active = 0
                    .ActiveOnlyIfMultiGroups = 1
                    .NumColumns = 0
                    .EntryDirection = 0
                    ' EntryOrder always gets six slots, 0 to 5. The default is the identity order
                    ' 0,1,2,3,4,5, while the parsed branch fills the same slots from S(5) through
                    ' S(10).
                    ReDim .EntryOrder(5)
                    .EntryOrder(0) = 0
                    .EntryOrder(1) = 1
                    .EntryOrder(2) = 2
                    .EntryOrder(3) = 3
                    .EntryOrder(4) = 4
                    .EntryOrder(5) = 5

                    ' Label, Label2, Frame and Fill are built from the same resource string by the
                    ' same PlotParameterReader routines the parsed branch uses, so defaults and
                    ' stored records share one code path for these nested settings.
                    Call PlotParameterReader.ParseTextLine(StringTable5.GetResourceId(80413), .Label)
                    Call PlotParameterReader.ParseTextLine(StringTable5.GetResourceId(80413), .Label2)
                    Call PlotParameterReader.ParseLineGroups(StringTable5.GetResourceId(80413), .Frame)
                    .FrameAddEnds.Active = 0
                    Call PlotParameterReader.ReadFillSettings(StringTable5.GetResourceId(80413), .Fill)
                    .GLabColorSource = 0
                    .GLabTextSource = 1
                    .NumGLab = 0
                    ' With NumGLab at 0 both arrays get upper bound 0, which is exactly one group
                    ' entry at index 0. GroupOrder is sized together with GLab because the loop
                    ' writes one order value per label.
                    ReDim .GLab(.NumGLab), .GroupOrder(.NumGLab)
                    .GLabDisplayAsSquares = 0
                    .GLabUseActualSymSize = 0
                    .VertSpacingType = 0
                    For j = 0 To .NumGLab
                         ' The default group order is the identity mapping: entry j sits at
                         ' position j.
                         .GroupOrder(j) = j

                         ' Each label text is a CreateTextLine result passed through
                         ' AppHelpers.DeepClone and cast back to TextLineStructure. Its text is a
                         ' resource string followed by the index, so entry 0 ends in "0" and entry
                         ' 3 in "3". The TLab, VLab and SLab defaults repeat this pattern.
                         .GLab(j).TxT = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(322417) & j.ToString, CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .GLab(j).Title = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(47733), CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .GLab(j).SymbolSize = 100
                         .GLab(j).Show = 1
                         .GLab(j).CustomFont = 0
                         .GLab(j).CustomLabel = 0
                         .GLab(j).CustomLayout = 0
                         .GLab(j).CustomTitle = 0
                         .GLab(j).CustomSize = 0
                         .GLab(j).NewColumn = 0
                         .GLab(j).ShowVertSpace = 0
                         .GLab(j).VerticalSpace = 10
                    Next j

                    .TLabColorSource = 0
                    .TLabWidthSource = 0
                    ' NumTLab = 4 gives upper bound 4, so the defaults create five TLab entries,
                    ' indices 0 to 4. GLab, VLab and SLab each get a single entry.
                    .NumTLab = 4
                    ReDim .TLab(.NumTLab)
                    For i = 0 To .NumTLab
                         .TLab(i).TxT = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(322417) & i.ToString, CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .TLab(i).Title = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(47733), CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .TLab(i).Width = 1
                         .TLab(i).Show = 1
                         .TLab(i).CustomFont = 0
                         .TLab(i).CustomWidth = 0
                         .TLab(i).CustomLength = 0
                         .TLab(i).CustomLayout = 0
                         .TLab(i).CustomTitle = 0
                         .TLab(i).Length = 20
                         .TLab(i).ShowByGroups = 0
                         .TLab(i).LabelOrder = 0
                         .TLab(i).CombiningText = StringTable5.GetResourceId(322428)
                         .TLab(i).ShowSymbols = 0
                         .TLab(i).NewColumn = 0
                         .TLab(i).ShowVertSpace = 0
                         .TLab(i).VerticalSpace = 10
                    Next i

                    .VLabColorSource = 0
                    .VLabWidthSource = 0
                    .NumVLab = 0
                    ReDim .VLab(.NumVLab)
                    For i = 0 To .NumVLab
                         .VLab(i).TxT = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(322417) & i.ToString, CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         ' VLab titles use a different resource string from the other lists. Its
                         ' other defaults match TLab's, minus ShowByGroups, LabelOrder,
                         ' CombiningText and ShowSymbols.
                         .VLab(i).Title = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(322433), CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .VLab(i).Width = 1
                         .VLab(i).Show = 1
                         .VLab(i).CustomFont = 0
                         .VLab(i).CustomWidth = 0
                         .VLab(i).CustomLength = 0
                         .VLab(i).CustomLayout = 0
                         .VLab(i).CustomTitle = 0
                         .VLab(i).Length = 20
                         .VLab(i).NewColumn = 0
                         .VLab(i).ShowVertSpace = 0
                         .VLab(i).VerticalSpace = 10
                    Next i

                    ' SLab defaults follow GLab's, with SymbolSize 100 and squares and actual
                    ' symbol size off, and add a Width of 1.
                    .SLabColorSource = 0
                    .SLabDisplayAsSquares = 0
                    .SLabUseActualSymSize = 0
                    .NumSLab = 0
                    ReDim .SLab(.NumSLab)
                    For i = 0 To .NumSLab
                         .SLab(i).TxT = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(322417) & i.ToString, CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .SLab(i).Title = CType(AppHelpers.DeepClone(PlotHelpers.CreateTextLine(CShort(1), StringTable5.GetResourceId(47733), CShort(8), Color.Black, StringTable5.GetResourceId(28276), CShort(0), CShort(0), CShort(0), CShort(0), 1, 1, 6, 6, 0)), Charting2.TextLineStructure)
                         .SLab(i).Width = 1
                         .SLab(i).Show = 1
                         .SLab(i).CustomFont = 0
                         .SLab(i).CustomSize = 0
                         .SLab(i).CustomLayout = 0
                         .SLab(i).CustomTitle = 0
                         .SLab(i).SymbolSize = 100
                         .SLab(i).NewColumn = 0
                         .SLab(i).ShowVertSpace = 0
                         .SLab(i).VerticalSpace = 10
                    Next i

                    ' Every outer and inner margin defaults to 10 except
                    ' MarginInsideBetweenSymText, which is 0. NumGroups starts at 1 even though
                    ' ShowGroups is 0.
                    .ShowGroups = 0
                    .Inside = 0
                    .NumGroups = 1
                    .Position = 0
                    .Width = 100
                    .Height = 500
                    .Transparency = 0
                    .ShiftH = 0
                    .ShiftV = 0
                    .MarginBottom = 10
                    .MarginLeft = 10
                    .MarginRight = 10
                    .MarginTop = 10
                    .MarginBetweenRowSections = 10
                    .MarginInsideBetweenColumns = 10
                    .MarginInsideBetweenSymText = 0
                    .MarginInsideBottom = 10
                    .MarginInsideLeft = 10
                    .MarginInsideRight = 10
                    .MarginInsideTop = 10
                    .SpacingAfter = 0
                    .SpacingBefore = 0
                    .Order = 0
               End With
               ' Leaving here keeps the default branch from falling into the parser, which would
               ' index S far beyond the few fields the split produced.
               Exit Sub
          End If
          '   Version standard
          iWork = 0
          ' iWork is always incremented before a read, so the first field used is S(1) and S(0) is
          ' never read. Adding or removing a single read anywhere shifts every later field by one
          ' position.
          iWork = iWork + 1
          ' CInt rounds the parsed Double to the nearest integer, with ties going to the even
          ' value, so 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer range raises
          ' OverflowException. The same conversion applies to every numeric field below.
          ILeg.Version = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.Active = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.ActiveOnlyIfMultiGroups = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.EntryDirection = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          ' ReDim gives EntryOrder six fresh slots on every parse, whatever size it had before.
          ReDim ILeg.EntryOrder(5)
          iWork = iWork + 1
          ILeg.EntryOrder(0) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.EntryOrder(1) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.EntryOrder(2) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.EntryOrder(3) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.EntryOrder(4) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.EntryOrder(5) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ' Fill, Frame and FrameAddEnds, at S(11) to S(13), are each one field of S passed whole
          ' to a parser, so their inner text cannot contain the outer separator without being cut
          ' apart by the split.
          Call PlotParameterReader.ReadFillSettings(S(iWork), ILeg.Fill)
          iWork = iWork + 1
          Call PlotParameterReader.ParseLineGroups(S(iWork), ILeg.Frame)
          iWork = iWork + 1
          Call PlotParameterReader.ParseLineAddEnds(S(iWork), ILeg.FrameAddEnds)
          iWork = iWork + 1
          ILeg.Height = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.Inside = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ' Label and Label2 are S(16) and S(17), each parsed as a complete text line.
          Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.Label)
          iWork = iWork + 1
          Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.Label2)
          iWork = iWork + 1
          ILeg.MarginInsideBetweenColumns = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginInsideBetweenSymText = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginInsideBottom = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginInsideLeft = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginInsideRight = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginInsideTop = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginBottom = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginLeft = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginRight = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginTop = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.MarginBetweenRowSections = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ' NumGroups, at S(29), is stored as a plain value and sizes no array. Only NumGLab,
          ' NumTLab, NumVLab and NumSLab decide how many entry blocks follow.
          ILeg.NumGroups = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.NumColumns = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.Order = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.Position = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.ShiftH = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.ShiftV = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.ShowFrame = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.ShowFill = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.ShowGroups = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.SpacingAfter = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.SpacingBefore = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.Transparency = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.Width = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.GLabColorSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ' NumGLab is S(43), but the arrays are not sized until VertSpacingType at S(47) has been
          ' read, since the remaining group settings sit between the count and the first entry
          ' block.
          ILeg.NumGLab = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.GLabTextSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.GLabDisplayAsSquares = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.GLabUseActualSymSize = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.VertSpacingType = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          ' Both arrays get upper bound NumGLab, so a count of 2 yields three entries and three
          ' blocks. A count of -1 gives empty arrays, the loop is skipped, and the next read is
          ' NumTLab.
          ReDim ILeg.GLab(ILeg.NumGLab)
          ReDim ILeg.GroupOrder(ILeg.NumGLab)
          ' Each group entry consumes 13 fields, ending with its GroupOrder value. With NumGLab =
          ' 1 the blocks occupy S(48) to S(60) and S(61) to S(73), and NumTLab is then read from
          ' S(74).
          For nGroup = 0 To ILeg.NumGLab
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.GLab(nGroup).TxT)
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.GLab(nGroup).Title)
               iWork = iWork + 1
               ILeg.GLab(nGroup).CustomFont = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).CustomLabel = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).CustomLayout = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).CustomTitle = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).CustomSize = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).Show = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).SymbolSize = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).NewColumn = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).ShowVertSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.GLab(nGroup).VerticalSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               ' RefLineLabel is not part of the group block. It is set to an empty string rather
               ' than read, and the cursor does not move.
               ILeg.GLab(nGroup).RefLineLabel = ""
               '   Not defined
               iWork = iWork + 1
               ILeg.GroupOrder(nGroup) = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          Next nGroup
          iWork = iWork + 1
          ' NumTLab, TLabColorSource and TLabWidthSource form the three-field header of the TLab
          ' list; the array is sized only after all three are read.
          ILeg.NumTLab = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.TLabColorSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.TLabWidthSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          ReDim ILeg.TLab(ILeg.NumTLab)
          ' Each TLab entry takes 17 fields. With every count at 0 the single entry is S(64) to
          ' S(80).
          For NLab = 0 To ILeg.NumTLab
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.TLab(NLab).TxT)
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.TLab(NLab).Title)
               iWork = iWork + 1
               ILeg.TLab(NLab).CustomFont = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).CustomLayout = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).CustomTitle = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).CustomLength = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).CustomWidth = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).Length = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).Show = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).ShowByGroups = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).LabelOrder = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ' CombiningText is kept as the raw field text with no numeric parsing, so whatever
               ' lies between two separators is stored as is, including an empty field.
               ILeg.TLab(NLab).CombiningText = S(iWork)
               iWork = iWork + 1
               ILeg.TLab(NLab).ShowSymbols = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).Width = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).NewColumn = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).ShowVertSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.TLab(NLab).VerticalSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               ILeg.TLab(NLab).RefLineLabel = ""
               '   Not defined, must remain null
          Next NLab
          iWork = iWork + 1
          ' The VLab header has the same three-field shape as the TLab header: count, color
          ' source, width source.
          ILeg.NumVLab = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.VLabColorSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.VLabWidthSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          ReDim ILeg.VLab(ILeg.NumVLab)
          ' Each VLab entry takes 14 fields. Unlike the other lists, its RefLineLabel is read from
          ' the record as raw text, between Width and NewColumn. With every count at 0 the entry
          ' is S(84) to S(97).
          For NVLab = 0 To ILeg.NumVLab
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.VLab(NVLab).TxT)
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.VLab(NVLab).Title)
               iWork = iWork + 1
               ILeg.VLab(NVLab).CustomFont = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).CustomLayout = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).CustomTitle = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).CustomLength = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).CustomWidth = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).Length = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).Show = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).Width = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).RefLineLabel = S(iWork)
               iWork = iWork + 1
               ILeg.VLab(NVLab).NewColumn = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).ShowVertSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.VLab(NVLab).VerticalSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          Next NVLab
          iWork = iWork + 1
          ' The SLab header has four fields, one more than TLab and VLab, because it also carries
          ' SLabDisplayAsSquares and SLabUseActualSymSize.
          ILeg.NumSLab = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.SLabColorSource = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.SLabDisplayAsSquares = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          iWork = iWork + 1
          ILeg.SLabUseActualSymSize = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
          ReDim ILeg.SLab(ILeg.NumSLab)
          ' Each SLab entry takes 11 fields, and this is the last block read. With every count at
          ' 0 it spans S(102) to S(112), so the shortest full record has 113 fields counting the
          ' unread S(0). Fields after the last SLab block are ignored.
          For NSLab = 0 To ILeg.NumSLab
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.SLab(NSLab).TxT)
               iWork = iWork + 1
               Call PlotParameterReader.ParseTextLine(S(iWork), ILeg.SLab(NSLab).Title)
               iWork = iWork + 1
               ILeg.SLab(NSLab).CustomFont = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).CustomLayout = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).CustomTitle = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).CustomSize = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).Show = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).SymbolSize = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).NewColumn = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).ShowVertSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               iWork = iWork + 1
               ILeg.SLab(NSLab).VerticalSpace = CInt(RenderHelpers.ParseDoubleOrZero(S(iWork)))
               ' As in the GLab and TLab loops, RefLineLabel is cleared here instead of being
               ' read, and no field is consumed for it.
               ILeg.SLab(NSLab).RefLineLabel = ""
               '   Not defined
          Next NSLab

     End Sub

End Module
End Namespace
