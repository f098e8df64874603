' Builds worksheet entry records from panel string tables, saves their values to a data file and
' reads them back, and shows them in panel controls. DispatchRecord fills lines from the loader
' chosen by panel number and turns each line into an entry's kind, layout and default values.
' InitializeRecords copies those defaults into Values, and DisplayFields pushes Values(0) to the
' controls. SendChunks writes a header and then each entry's values by kind, and LoadRecords reads
' them back by the kind already held in data, so entries must be built before a load and the
' per-kind layouts of the two methods must stay in step. The header's time stamp and display text
' are compared with AppGlobals on load and decide whether InvertRatios and ReplaceTokens adjust
' the loaded text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Namespace Charting
Module ScriptRunner

    ''' <summary>
    ''' The numbers match the data(0).Values slots that LoadRecords fills from a file header written
    ''' by SendChunks. Slot 1 holds the saved TimeStamp, slot 2 the saved DisplayText that
    ''' ReplaceTokens treats as the old marker, slot 3 the saved DefaultText it treats as the old
    ''' separator, and slot 4 the save time.
    ''' </summary>
    Enum ValueSlot
        Counter = 1
        Marker = 2
        Separator = 3
        Terminator = 4
    End Enum

    ''' <summary>
    ''' Each value equals an entry ControlKind that SendChunks and LoadRecords store as wrapped
    ''' text. Kinds 46, 47, 50 and 60 are stored as a count of chunks followed by the chunks, and 48
    ''' as one string.
    ''' </summary>
    Enum ColumnAlignment
        ColumnLeft = 46
        ColumnRight = 50
        ColumnCenter = 47
        ColumnFill = 48
        ColumnJustify = 60
    End Enum

    ''' <summary>
    ''' Reads a file written by SendChunks into data. data must already hold entries built by
    ''' DispatchRecord for the same panel, because each item's layout in the file is picked by the
    ''' ControlKind in memory, not by anything stored. The header goes to data(0).Values and each
    ''' item's values to data(i).Values, and then each entry with blocks gets its State from its
    ''' loaded value. An empty fileName does nothing. Any exception while reading shows a message
    ''' and leaves data filled only as far as the read got.
    ''' </summary>
    Public Sub LoadRecords(ByRef fileName As String, ByRef upperBound As Integer, ByRef fileNumber As Integer, ByRef data() As PassStructures.WorksheetData)
        Dim itemCount As Integer, valueCount As Integer, headerCount As Integer, chunkCount As Integer
        Dim textValue As String, chunk As String
        Dim path As String
        Dim dataFile As New DataFile
        Dim buffer As String
        Dim headerIndex, itemIndex, valueIndex, chunkIndex, textIndex, slot, entryIndex As Integer
        Try
            If Len(fileName) > 0 Then
                ' Only a name that equals this resource string in upper case is turned into a
                ' composed project path; any other name is used as the full path. Trim removes the
                ' leading space Str gives a non-negative number, so fileNumber 3 adds "3", not "
                ' 3". SendChunks builds the same path for modes other than 0 and 2.
                If UCase(fileName) = StringTable5.GetResourceId(311027) Then
                    path = AppGlobals.ProjectName & StringTable5.GetResourceId(21941) & fileName & StringTable5.GetResourceId(21961) & Trim(Str(fileNumber))
                Else
                    path = fileName
                End If
                If FileUtilities.FileExists(path) <> 0 Then
                    ' The wait cursor is set only once the file is known to exist; it is reset
                    ' both in the Catch and after the Try.
                    Cursor.Current = Cursors.WaitCursor
                    dataFile.Open(FileUtilities.CopyStatus.Idle, path)
                    ' With files from SendChunks the first value is the version number 4, which
                    ' doubles as the header count. The four values after it (saved TimeStamp,
                    ' DisplayText, DefaultText and save time) land in data(0).Values(1) to (4).
                    ' ReDim without Preserve replaces any earlier header array.
                    FileUtilities.ReadVariantValue(dataFile, headerCount)
                    ReDim data(0).Values(headerCount)
                    For headerIndex = 1 To headerCount
                        FileUtilities.ReadVariantValue(dataFile, data(0).Values(headerIndex))
                    Next headerIndex
                    FileUtilities.ReadVariantValue(dataFile, itemCount)
                    ' The array only grows, and Preserve keeps the entries already built; a file
                    ' with fewer items than upperBound leaves the entries past itemCount
                    ' untouched.
                    If itemCount > upperBound Then
                        ReDim Preserve data(itemCount)
                    End If
                    For itemIndex = 1 To itemCount
                        ' The stored valueCount, not the entry's own ValueCount, sets how many
                        ' slots the default branch and kind 45 read. A file count larger than the
                        ' entry's Values array raises an index error, which the Catch reports.
                        FileUtilities.ReadVariantValue(dataFile, valueCount)
                        Select Case data(itemIndex).ControlKind
                            ' Kind 45 stores Values(0) as text, which is trimmed before it is
                            ' stored back. When the file's time stamp differs from the current
                            ' AppGlobals.TimeStamp, the text also passes through InvertRatios
                            ' first. Its remaining slots follow as plain values.
                            Case 45
                                FileUtilities.ReadVariantValue(dataFile, data(itemIndex).Values(0))
                                textValue = Trim(CStr(data(itemIndex).Values(0)))
                                If AppGlobals.TimeStamp <> data(0).Values(1) Then
                                    InvertRatios(textValue)
                                End If
                                data(itemIndex).Values(0) = textValue
                                For valueIndex = 1 To valueCount
                                    FileUtilities.ReadVariantValue(dataFile, data(itemIndex).Values(valueIndex))
                                Next valueIndex
                            ' For wrapped text kinds, a chunk count is followed by that many
                            ' chunks, which SendChunks cut at 10000 characters. They are joined in
                            ' order before TextCodec.Unwrap restores the value, and a count of 0
                            ' gives Unwrap an empty buffer.
                            Case 46, 47, 50
                                FileUtilities.ReadVariantValue(dataFile, chunkCount)
                                buffer = ""
                                For chunkIndex = 1 To chunkCount
                                    FileUtilities.ReadVariantValue(dataFile, chunk)
                                    buffer &= chunk
                                    chunk = ""
                                Next chunkIndex
                                data(itemIndex).Values(0) = TextCodec.Unwrap(buffer)
                                buffer = ""
                            ' Kind 60 has the same chunked layout as 46, 47 and 50 and is read by
                            ' a separate loop.
                            Case 60
                                FileUtilities.ReadVariantValue(dataFile, chunkCount)
                                buffer = ""
                                For textIndex = 1 To chunkCount
                                    FileUtilities.ReadVariantValue(dataFile, chunk)
                                    buffer &= chunk
                                    chunk = ""
                                Next textIndex
                                data(itemIndex).Values(0) = TextCodec.Unwrap(buffer)
                                buffer = ""
                            ' Kind 48 is one wrapped string, not chunked.
                            Case 48
                                FileUtilities.ReadVariantValue(dataFile, textValue)
                                data(itemIndex).Values(0) = TextCodec.Unwrap(textValue)
                            ' All other kinds store slots 0 through valueCount one after another,
                            ' as the default branch of SendChunks writes them.
                            Case Else
                                For slot = 0 To valueCount
                                    FileUtilities.ReadVariantValue(dataFile, data(itemIndex).Values(slot))
                                Next slot
                        End Select
                    Next itemIndex
                    ' A file saved under a different DisplayText has its markers and separators
                    ' rewritten by ReplaceTokens. ReplaceTokens reads the saved marker and
                    ' separator from data(0).Values(2) and (3), which were set above.
                    If AppGlobals.DisplayText <> data(0).Values(2) Then
                        ReplaceTokens(itemCount, data)
                    End If
                    ' Only entries with blocks get a State. Text kinds get 2 when Values(0) has
                    ' non-blank text and 1 when it is blank. List kinds get their stored index
                    ' plus one, so index 0 gives 1 and index 2 gives 3. Kinds 4, 41, 43, 44 and 45
                    ' leave it to PanelModule.UpdateEntryState. Kind -1, the blank-line
                    ' placeholder DispatchRecord makes, and any kind not listed keep their State.
                    For entryIndex = 1 To itemCount
                        If data(entryIndex).NumBlocks > 0 Then
                            Select Case data(entryIndex).ControlKind
                                Case -1
                                Case 0, 3, 5, 8, 9, 10, 11, 12, 13, 15, 30, 31, 32, 33
                                    If Len(Trim(CStr(data(entryIndex).Values(0)))) > 0 Then
                                        data(entryIndex).State = 2
                                    Else
                                        data(entryIndex).State = 1
                                    End If
                                Case 1, 2, 14, 21, 38, 40, 42
                                    data(entryIndex).State = CInt(data(entryIndex).Values(0) + 1)
                                Case 4, 41, 43, 44, 45
                                    PanelModule.UpdateEntryState(data(entryIndex))
                            End Select
                        End If
                    Next entryIndex
                Else
                    ' fileName is ByRef, so the caller's name is cleared when the file does not
                    ' exist, which lets the caller tell that nothing was loaded.
                    fileName = ""
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(StringTable5.GetResourceId(328178), MsgBoxStyle.OkOnly)
        End Try
        ' Close and the cursor reset run after both success and failure, including when no file
        ' was opened.
        dataFile.Close()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the header and every entry's values to a data file in the layout LoadRecords reads.
    ''' success is 0 until all items are written and the file is closed, then 1. Mode 0 is the
    ''' interactive call: it shows the wait cursor and the missing-name message. Modes 0 and 2 take
    ''' fileName as the full path, and any other mode builds the composed project path from fileName
    ''' and fileNumber, as LoadRecords does.
    ''' </summary>
    Public Sub SendChunks(ByRef success As Integer, ByRef mode As Integer, ByRef fileName As String, ByRef itemCount As Integer, ByRef data() As PassStructures.WorksheetData, ByRef fileNumber As Integer)
        Dim path As String
        Dim dataFile As New DataFile
        Dim lastLength As Integer, version As Integer, chunkCount As Integer
        Dim ratio As Double
        Dim chunkSize As Integer
        Dim chunk As String, text As String
        Dim itemIndex, chunkIndex, textIndex, slot As Integer
        Try
            success = 0
            If mode = 0 Then
                Cursor.Current = Cursors.WaitCursor
            End If
            If Len(fileName) > 0 Then
                If mode = 0 Or mode = 2 Then
                    path = fileName
                Else
                    path = AppGlobals.ProjectName & StringTable5.GetResourceId(21941) & fileName & StringTable5.GetResourceId(21961) & Trim(Str(fileNumber))
                End If
                dataFile.Open(FileUtilities.CopyStatus.Copying, path)
                ' LoadRecords reads this value as headerCount, so it must equal the number of
                ' header values written after it; four follow here.
                version = 4
                FileUtilities.WriteVariantValue(dataFile, version)
                ' The order of these four values sets their slots in data(0).Values on load:
                ' TimeStamp goes to 1, DisplayText to 2, DefaultText to 3 and the save time to 4.
                ' LoadRecords and ReplaceTokens read slots 1 to 3 by position.
                FileUtilities.WriteVariantValue(dataFile, AppGlobals.TimeStamp)
                FileUtilities.WriteVariantValue(dataFile, AppGlobals.DisplayText)
                FileUtilities.WriteVariantValue(dataFile, SpreadDefaults.DefaultText)
                FileUtilities.WriteVariantValue(dataFile, Now)
                FileUtilities.WriteVariantValue(dataFile, itemCount)
                For itemIndex = 1 To itemCount
                    ' ValueCount is written for every kind, even the wrapped ones that do not use
                    ' it on load, so LoadRecords can read it before choosing a layout.
                    FileUtilities.WriteVariantValue(dataFile, data(itemIndex).ValueCount)
                    Select Case data(itemIndex).ControlKind
                        ' The wrapped text is cut into 10000-character chunks. For 25000
                        ' characters the ratio is 2.5, Ceiling gives 3 chunks, and lastLength is
                        ' 25000 - 2 * 10000 = 5000, so the chunks cover characters 1-10000,
                        ' 10001-20000 and 20001-25000. Exactly 20000 characters gives 2 full
                        ' chunks, and empty text gives a count of 0 with no chunks.
                        Case 46, 47, 50
                            chunkSize = 10000
                            text = TextCodec.Wrap(CStr(data(itemIndex).Values(0)))
                            ratio = text.Length / chunkSize
                            chunkCount = CInt(Math.Ceiling(ratio))
                            lastLength = text.Length - (chunkCount - 1) * chunkSize
                            FileUtilities.WriteVariantValue(dataFile, chunkCount)
                            For chunkIndex = 1 To chunkCount
                                ' Only the last chunk uses lastLength. Mid takes a 1-based start
                                ' of (chunkIndex - 1) * chunkSize + 1, which gives 1, 10001, 20001
                                ' and so on.
                                If chunkIndex = chunkCount Then
                                    chunk = Mid(text, (chunkIndex - 1) * chunkSize + 1, lastLength)
                                Else
                                    chunk = Mid(text, (chunkIndex - 1) * chunkSize + 1, chunkSize)
                                End If
                                FileUtilities.WriteVariantValue(dataFile, chunk)
                            Next chunkIndex
                            text = ""
                            chunk = ""
                        ' Kind 60 uses the same chunk layout as 46, 47 and 50 in its own loop.
                        Case 60
                            chunkSize = 10000
                            text = TextCodec.Wrap(CStr(data(itemIndex).Values(0)))
                            ratio = text.Length / chunkSize
                            chunkCount = CInt(Math.Ceiling(ratio))
                            lastLength = text.Length - (chunkCount - 1) * chunkSize
                            FileUtilities.WriteVariantValue(dataFile, chunkCount)
                            For textIndex = 1 To chunkCount
                                If textIndex = chunkCount Then
                                    chunk = Mid(text, (textIndex - 1) * chunkSize + 1, lastLength)
                                Else
                                    chunk = Mid(text, (textIndex - 1) * chunkSize + 1, chunkSize)
                                End If
                                FileUtilities.WriteVariantValue(dataFile, chunk)
                            Next textIndex
                            text = ""
                            chunk = ""
                        ' Kind 48 is wrapped but written as a single string of any length.
                        Case 48
                            text = CStr(data(itemIndex).Values(0))
                            text = TextCodec.Wrap(text)
                            FileUtilities.WriteVariantValue(dataFile, text)
                        ' Other kinds write slots 0 through ValueCount, one value each.
                        Case Else
                            For slot = 0 To data(itemIndex).ValueCount
                                FileUtilities.WriteVariantValue(dataFile, data(itemIndex).Values(slot))
                            Next slot
                    End Select
                Next itemIndex
                ' Closed before success is set: the last bytes reach the file as it closes, and a refusal there fails the save.
                dataFile.Close()
                success = 1
            Else
                ' With no file name nothing is written and success stays 0; only mode 0 tells the
                ' user.
                Cursor.Current = Cursors.Default
                If mode = 0 Then
                    MsgBox(StringTable5.GetResourceId(328237), MsgBoxStyle.OkOnly)
                End If
            End If
        Catch ex As Exception
            ' A failure while opening or writing leaves success at 0 and shows a message in every
            ' mode, including the non-interactive ones.
            Cursor.Current = Cursors.Default
            MsgBox(StringTable5.GetResourceId(328290), MsgBoxStyle.OkOnly)
        End Try
        dataFile.Close()
        ' The cursor is reset only in mode 0, the only mode that set it.
        If mode = 0 Then
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Builds the entry array for one panel. A loader picked by panelNumber fills lines and
    ''' itemCount; lines(0) carries a version number, and each of lines(1) to lines(itemCount)
    ''' describes one entry as delimited fields. Each entry gets its ControlKind and ControlGroup,
    ''' its control item ids, its layout, caption and name, and DefaultValues sized by ValueCount.
    ''' Values is sized the same but left empty until InitializeRecords or LoadRecords fills it.
    ''' When itemCount is above 0, any earlier contents of data are discarded.
    ''' </summary>
    Public Sub DispatchRecord(ByRef panelNumber As Integer, ByRef itemCount As Integer, ByRef data() As PassStructures.WorksheetData, ByRef language As String)
        Dim unusedValue As Integer, lineNumber As Integer
        Dim lines() As String
        ' Each range of panel numbers maps to one loader, and several loaders serve more than one
        ' range, so a new panel number needs its own Case here. No loader runs for a number not
        ' listed.
        Select Case panelNumber
            Case 1, 2, 3
                StringTable4.LoadStrings(panelNumber, language, itemCount, lines)
            Case 4, 5
                StringTableLoader5.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 6 To 11
                ResourceTables2.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 12 To 17
                StringTableLoader.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 18 To 21
                ResourceTables.LoadTable(panelNumber, language, itemCount, lines)
            Case 22, 23, 24
                LocalizedStrings2.LoadStrings(panelNumber, language, itemCount, lines)
            Case 25, 26
                Localization.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 27 To 35
                StringTables2.LoadTable(panelNumber, language, itemCount, lines)
            Case 36 To 39
                StringTables8.LoadStrings(panelNumber, language, itemCount, lines)
            Case 40, 41, 42
                StringTable3.LoadSection(panelNumber, language, itemCount, lines)
            Case 43, 44, 45
                ResourceLoader4.FillTable(panelNumber, language, itemCount, lines)
            Case 46 To 49
                ResourceTables3.FillResourceTable(panelNumber, language, itemCount, lines)
            Case 50 To 53
                ResourceTables3.FillResourceTable(panelNumber, language, itemCount, lines)
            Case 54 To 57
                ResourceTables3.FillResourceTable(panelNumber, language, itemCount, lines)
            Case 58 To 61
                StringTables4.FillStringTable(panelNumber, language, itemCount, lines)
            Case 63, 64
                StringTable2.LoadStrings(panelNumber, language, itemCount, lines)
            Case 66
                Labels.LoadLabels(panelNumber, language, itemCount, lines)
            Case 107, 109 To 113
                StringTableLoader3.LoadStrings(panelNumber, language, itemCount, lines)
            Case 114 To 118
                StringTables10.PopulateStrings(panelNumber, language, itemCount, lines)
            Case 119 To 123
                StringTableLoader6.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 124 To 127, 168, 235 To 238
                StringTables5.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 128, 129, 139, 140, 141
                ResourceLoader2.LoadTable(panelNumber, language, itemCount, lines)
            Case 132 To 135, 239, 240
                StringTables6.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 130, 131, 142, 143
                ResourceTable.PopulateTable(panelNumber, language, itemCount, lines)
            Case 145, 146, 147
                StringTableLoader4.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 148
                StringTables3.LoadBranchedStringTable(panelNumber, language, itemCount, lines)
            Case 149, 150
                ResourceLoader.LoadStrings(panelNumber, language, itemCount, lines)
            Case 151, 152
                StringTableLoader6.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 153, 154
                StringTableLoader7.BuildStringTable(panelNumber, language, itemCount, lines)
            Case 155
                StringTableLoader3.LoadStrings(panelNumber, language, itemCount, lines)
            Case 157, 169, 195, 229, 230, 254, 255
                StringTables9.FillStringTable(panelNumber, language, itemCount, lines)
            Case 158, 159, 199, 250, 252
                ResourceLoader.LoadStrings(panelNumber, language, itemCount, lines)
            Case 160 To 163, 189, 190, 211 To 216
                StringTables8.LoadStrings(panelNumber, language, itemCount, lines)
            Case 164 To 167
                LocaleStrings.LoadLanguagePack(panelNumber, language, itemCount, lines)
            Case 181 To 187
                StringTables3.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 188, 204 To 210
                StringTables3.LoadBranchedStringTable(panelNumber, language, itemCount, lines)
            Case 191 To 194, 217 To 228
                LabelTables.BuildLabelTable(panelNumber, language, itemCount, lines)
            Case 196, 197, 198, 231 To 234, 248
                StringTableLoader4.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 200 To 203
                LocalizedStrings.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 241 To 244
                StringTableLoader2.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 245, 246, 247
                StringTables.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 249, 251, 253
                StringTables7.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 256 To 259
                StringTableLoader7.BuildStringTable(panelNumber, language, itemCount, lines)
            Case 288, 289
                StringTable.LoadStringTable(panelNumber, language, itemCount, lines)
            Case 291, 295, 296
                MessageTable.LoadTable(panelNumber, language, itemCount, lines)
            Case 292, 293, 294
                ResourceLoader3.LoadStringTable(panelNumber, language, itemCount, lines)
        End Select

        Dim fileVersion, index, itemIndex, slot, fieldCount As Integer
        Dim caption As String
        Dim fields() As String
        ' With itemCount 0, data is left as passed in and the entry loop below does not run.
        If itemCount > 0 Then
            ' ReDim without Preserve clears every entry, including data(0). Each entry gets
            ' Entries 0 to 5 and ItemIds 0 to 3, so an entry can use at most three
            ' control types, at indexes 1 to 3.
            ReDim data(itemCount)
            ' The loop starts at 0, so the header entry data(0) also gets its Entries and ItemIds
            ' arrays.
            For index = 0 To itemCount
                data(index).NumEntries = 5
                ReDim data(index).Entries(data(index).NumEntries)
                ReDim data(index).ItemIds(3)
            Next index
            lineNumber = 8
            ' An empty lines(0) gives version 0 instead of a conversion error.
            If Len(lines(0)) > 0 Then
                fileVersion = CInt(SpecialFunctions.NormalizeNumericString(lines(0)))
            Else
                fileVersion = 0
            End If
        End If

        ' Every entry starts enabled and unchanged. Lines of length 0 or 1 become placeholders in
        ' the Else branch below.
        For itemIndex = 1 To itemCount
            data(itemIndex).IsEnabled = 1
            data(itemIndex).Changed = 0
            lineNumber = lineNumber + 1
            If Len(lines(itemIndex)) > 1 Then
                ' A line starting with this 4-character resource prefix has it cut off before
                ' splitting. Editable is 1 on both branches, so the prefix only changes the text
                ' that is split.
                If Left(lines(itemIndex), 4) = StringTable5.GetResourceId(328488) Then
                    data(itemIndex).Editable = 1
                    lines(itemIndex) = Right(lines(itemIndex), lines(itemIndex).Length - 4)
                Else
                    data(itemIndex).Editable = 1
                End If
                ReDim fields(1)
                ' fieldCount is the number of fields found, and fields are read from index 1. Most
                ' kinds read 1 Id, 2 ControlKind, 3 ControlGroup, 4 PanelIndex, 5 range, 6 Width,
                ' 7 position pair, 8 name and 9 default; the caption and later fields vary by
                ' kind. The field after the last one a kind uses is passed to
                ' PanelModule.LoadDataSet when fieldCount reaches it. For kind 2, a line with 11
                ' fields passes fields(11).
                fieldCount = TextUtilities.SplitWithLimits(lines(itemIndex), StringTable5.GetResourceId(268574), fields, 8, 1)
                ' The name gets a resource suffix and the entry's index. Str adds a leading space
                ' for positive numbers, so entry 7 ends in the suffix followed by " 7".
                fields(8) = fields(8) & StringTable5.GetResourceId(78962) & Str(itemIndex)
                With data(itemIndex)
                    ' ControlKind picks the branch below. LoadRecords, SendChunks, ReplaceTokens
                    ' and DisplayFields later switch on it too.
                    .ControlKind = CInt(SpecialFunctions.NormalizeNumericString(fields(2)))
                    .ControlGroup = CInt(SpecialFunctions.NormalizeNumericString(fields(3)))
                    Select Case .ControlKind
                        ' Kinds 0 and 30 register item ids 2 and 14 and keep a single value slot.
                        Case 0, 30
                            .NumItems = 2
                            .ItemIds(1) = 2
                            .ItemIds(2) = 14
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            caption = Trim(fields(10))
                            ' A leading prefix character sets HasPrefix and is cut from the
                            ' caption. The first number of the position pair then goes to
                            ' Top, and Left keeps its value.
                            If Left(caption, 1) = StringTable5.GetResourceId(311314) Then
                                .HasPrefix = 1
                                .Caption = Right(caption, Len(caption) - 1)
                                PanelModule.ParseRoundedPair(fields(7), .Top, unusedValue)
                            Else
                                .HasPrefix = 0
                                .Caption = caption
                                PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            End If
                            ' PanelIndex and Id use CInt on the raw text, while Width goes through
                            ' NormalizeNumericString first.
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            ' UnescapeMarker replaces the table's marker in the default with the
                            ' current AppGlobals.DisplayText.
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            ' Field 11 exists only when fieldCount is above 10, so the data set is
                            ' optional.
                            If fieldCount > 10 Then
                                PanelModule.LoadDataSet(fields(11), itemIndex, data)
                            End If
                        ' Kinds 1 and 40, and 42 below, read the setting from field 10 and the
                        ' caption from field 11, so their data set moves to field 12. They have no
                        ' Width.
                        Case 1, 40
                            .ValueCount = 0
                            .NumItems = 1
                            .ItemIds(1) = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .Setting = CInt(SpecialFunctions.NormalizeNumericString(fields(10)))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(11))
                            If fieldCount > 11 Then
                                PanelModule.LoadDataSet(fields(12), itemIndex, data)
                            End If
                        ' Kind 2 keeps its default as a number, converted with CInt and not passed
                        ' through UnescapeMarker.
                        Case 2
                            .ValueCount = 0
                            .NumItems = 1
                            .ItemIds(1) = 3
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = CInt(fields(9))
                            If fieldCount > 10 Then
                                PanelModule.LoadDataSet(fields(11), itemIndex, data)
                            End If
                        ' Kinds 3 and 33 differ only in the item id: 8 for 33 and 4 for 3.
                        Case 3, 33
                            If .ControlKind = 33 Then
                                .NumItems = 1
                                .ItemIds(1) = 8
                            Else
                                .NumItems = 1
                                .ItemIds(1) = 4
                            End If
                            .ValueCount = 0
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(10))
                            If fieldCount > 10 Then
                                PanelModule.LoadDataSet(fields(11), itemIndex, data)
                            End If
                        ' Kinds 4 and 41 have the layout of 1 and 40 but register item id 1.
                        Case 4, 41
                            .NumItems = 1
                            .ItemIds(1) = 1
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .Setting = CInt(SpecialFunctions.NormalizeNumericString(fields(10)))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(11))
                            If fieldCount > 11 Then
                                PanelModule.LoadDataSet(fields(12), itemIndex, data)
                            End If
                        ' Kind 13 registers a third item id, 15. Kind 5 keeps one value slot and
                        ' kinds 13, 31 and 49 get six. Only kind 13 reads defaults 1 to 5 from
                        ' fields 11 to 15, with field 12 rounded to an index. For 31 and 49 those
                        ' slots stay Nothing.
                        Case 5, 13, 31, 49
                            If .ControlKind = 13 Then
                                .NumItems = 3
                                .ItemIds(1) = 5
                                .ItemIds(2) = 14
                                .ItemIds(3) = 15
                            Else
                                .NumItems = 2
                                .ItemIds(1) = 5
                                .ItemIds(2) = 14
                            End If
                            If .ControlKind = 5 Then
                                .ValueCount = 0
                            Else
                                .ValueCount = 5
                            End If
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            caption = Trim(fields(10))
                            ' Unlike kinds 0 and 30, the prefix here does not change how the
                            ' position pair is read: Left and Top both come from field 7.
                            If Left(caption, 1) = StringTable5.GetResourceId(311314) Then
                                .HasPrefix = 1
                                .Caption = Right(caption, Len(caption) - 1)
                            Else
                                .HasPrefix = 0
                                .Caption = caption
                            End If
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            If .ControlKind = 13 Then
                                .DefaultValues(1) = fields(11)
                                .DefaultValues(2) = CStr(RenderHelpers.ToRoundedIndex(fields(12)))
                                .DefaultValues(3) = fields(13)
                                .DefaultValues(4) = fields(14)
                                .DefaultValues(5) = fields(15)
                                If fieldCount > 15 Then
                                    PanelModule.LoadDataSet(fields(16), itemIndex, data)
                                End If
                            Else
                                If fieldCount > 10 Then
                                    PanelModule.LoadDataSet(fields(11), itemIndex, data)
                                End If
                            End If
                        ' Kind 6 reads its layout and caption only when field 10 is not blank.
                        ' Otherwise PanelIndex, range and position stay at the zeros the ReDim of
                        ' data gave them, and it gets no name or Id in either case.
                        Case 6
                            .NumItems = 1
                            .ItemIds(1) = 6
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            If Len(Trim(fields(10))) > 0 Then
                                .PanelIndex = CInt(fields(4))
                                ParseRange(fields(5), .RangeStart, .RangeEnd)
                                PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                                .Caption = fields(10)
                            End If
                        ' Kind 7 takes MinValue, MaxValue and Increment from fields 11 to 13 and
                        ' its data set from field 15.
                        Case 7
                            .NumItems = 1
                            .ItemIds(1) = 7
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .MinValue = CInt(fields(11))
                            .MaxValue = CInt(fields(12))
                            .Increment = CInt(fields(13))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            ' Left from field 14 replaces the X value just taken from the
                            ' position pair.
                            .Left = CInt(fields(14))
                            .Caption = Trim(fields(10))
                            If fieldCount > 14 Then
                                PanelModule.LoadDataSet(fields(15), itemIndex, data)
                            End If
                        ' Kinds 8 to 12 share one layout with item ids 4 and 14.
                        Case 8, 9, 10, 11, 12
                            .NumItems = 2
                            .ItemIds(1) = 4
                            .ItemIds(2) = 14
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(10))
                            If fieldCount > 10 Then
                                PanelModule.LoadDataSet(fields(11), itemIndex, data)
                            End If
                        ' The item ids depend on the kind: 35 gets 10, 23 gets 10 and 11, and 14
                        ' and 21 add 3. All four kinds keep four value slots. Default 1 is rounded
                        ' to an index from field 11, and defaults 2 and 3 are taken raw from
                        ' fields 12 and 13. Width is converted with CInt directly, without
                        ' NormalizeNumericString.
                        Case 14, 21, 23, 35
                            If .ControlKind = 35 Then
                                .NumItems = 1
                                .ItemIds(1) = 10
                            ElseIf .ControlKind = 23 Then
                                .NumItems = 2
                                .ItemIds(1) = 10
                                .ItemIds(2) = 11
                            Else
                                .NumItems = 3
                                .ItemIds(1) = 10
                                .ItemIds(2) = 11
                                .ItemIds(3) = 3
                            End If
                            .ValueCount = 3
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            .Top = CInt(fields(7))
                            ' ParseRoundedPair overwrites the Top set on the line above.
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .DefaultValues(1) = CStr(RenderHelpers.ToRoundedIndex(fields(11)))
                            .DefaultValues(2) = fields(12)
                            .DefaultValues(3) = fields(13)
                            lineNumber = lineNumber + 1
                            If fieldCount > 13 Then
                                PanelModule.LoadDataSet(fields(14), itemIndex, data)
                            End If
                        ' Kind 15 has six slots. Fields 11 to 15 fill defaults 1 to 5, with field
                        ' 12 rounded to an index, and field 16 is the data set.
                        Case 15
                            .NumItems = 2
                            .ItemIds(1) = 4
                            .ItemIds(2) = 15
                            .ValueCount = 5
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(10))
                            .DefaultValues(1) = fields(11)
                            .DefaultValues(2) = CStr(RenderHelpers.ToRoundedIndex(fields(12)))
                            .DefaultValues(3) = fields(13)
                            .DefaultValues(4) = fields(14)
                            .DefaultValues(5) = fields(15)
                            If fieldCount > 15 Then
                                PanelModule.LoadDataSet(fields(16), itemIndex, data)
                            End If
                        ' Kind 16 rounds both field 11 and field 13 to indexes and normalizes the
                        ' Id text before converting it.
                        Case 16
                            .NumItems = 2
                            .ItemIds(1) = 10
                            .ItemIds(2) = 11
                            .ValueCount = 5
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(SpecialFunctions.NormalizeNumericString(fields(1)))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .DefaultValues(1) = CStr(RenderHelpers.ToRoundedIndex(fields(11)))
                            .DefaultValues(2) = fields(12)
                            .DefaultValues(3) = CStr(RenderHelpers.ToRoundedIndex(fields(13)))
                            .DefaultValues(4) = fields(14)
                            .DefaultValues(5) = fields(15)
                            lineNumber = lineNumber + 1
                            If fieldCount > 15 Then
                                PanelModule.LoadDataSet(fields(16), itemIndex, data)
                            End If
                        ' Kind 17 has eight slots filled from fields 9 to 17. Only field 12 is
                        ' rounded, and the data set is field 18.
                        Case 17
                            .NumItems = 2
                            .ItemIds(1) = 9
                            .ItemIds(2) = 15
                            .ValueCount = 7
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(10))
                            .DefaultValues(1) = fields(11)
                            .DefaultValues(2) = CStr(RenderHelpers.ToRoundedIndex(fields(12)))
                            .DefaultValues(3) = fields(13)
                            .DefaultValues(4) = fields(14)
                            .DefaultValues(5) = fields(15)
                            .DefaultValues(6) = fields(16)
                            .DefaultValues(7) = fields(17)
                            If fieldCount > 17 Then
                                PanelModule.LoadDataSet(fields(18), itemIndex, data)
                            End If
                        ' Kind 18 rounds its main default from field 9 to an index and keeps
                        ' fields 11 and 12 raw. The data set is field 13.
                        Case 18
                            .NumItems = 2
                            .ItemIds(1) = 10
                            .ItemIds(2) = 11
                            .ValueCount = 2
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = CStr(RenderHelpers.ToRoundedIndex(fields(9)))
                            .DefaultValues(1) = fields(11)
                            .DefaultValues(2) = fields(12)
                            lineNumber = lineNumber + 1
                            If fieldCount > 12 Then
                                PanelModule.LoadDataSet(fields(13), itemIndex, data)
                            End If
                        ' Kind 19 works like 18 with two more raw defaults, fields 13 and 14, and
                        ' its data set in field 15.
                        Case 19
                            .NumItems = 2
                            .ItemIds(1) = 10
                            .ItemIds(2) = 11
                            .ValueCount = 4
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = CStr(RenderHelpers.ToRoundedIndex(fields(9)))
                            .DefaultValues(1) = fields(11)
                            .DefaultValues(2) = fields(12)
                            .DefaultValues(3) = fields(13)
                            .DefaultValues(4) = fields(14)
                            lineNumber = lineNumber + 1
                            If fieldCount > 14 Then
                                PanelModule.LoadDataSet(fields(15), itemIndex, data)
                            End If
                        ' Kind 20 registers item ids 10 and 11, and kind 34 only 10. Both keep one
                        ' slot whose default is field 9 rounded to an index.
                        Case 20, 34
                            If .ControlKind = 20 Then
                                .NumItems = 2
                                .ItemIds(1) = 10
                                .ItemIds(2) = 11
                            Else
                                .NumItems = 1
                                .ItemIds(1) = 10
                            End If
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = CStr(RenderHelpers.ToRoundedIndex(fields(9)))
                            lineNumber = lineNumber + 1
                            If fieldCount > 10 Then
                                PanelModule.LoadDataSet(fields(11), itemIndex, data)
                            End If
                        ' Kind 22 uses its own short layout: name from field 4, default from field
                        ' 5, and no panel, range, position or control items. It has two value
                        ' slots, of which only slot 0 gets a default.
                        Case 22
                            .NumItems = 0
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .ItemName = fields(4)
                            .Id = CInt(SpecialFunctions.NormalizeNumericString(fields(1)))
                            .DefaultValues(0) = fields(5)
                            lineNumber = lineNumber + 1
                        ' Kind 24 follows the usual layout for name, panel and position, but its
                        ' default is the raw field 5, the same field ParseRange reads for the
                        ' range.
                        Case 24
                            .NumItems = 1
                            .ItemIds(1) = 11
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .ItemName = fields(8)
                            .Id = CInt(SpecialFunctions.NormalizeNumericString(fields(1)))
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .DefaultValues(0) = fields(5)
                            lineNumber = lineNumber + 1
                        ' Kind 48 starts with an empty default. LoadRecords fills its Values(0)
                        ' from the single wrapped string stored for this kind.
                        Case 48
                            .NumItems = 1
                            .ItemIds(1) = 11
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .ItemName = fields(8)
                            .Id = CInt(SpecialFunctions.NormalizeNumericString(fields(1)))
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .DefaultValues(0) = ""
                            lineNumber = lineNumber + 1
                        ' Kind 32 has two slots, and field 11 gives the second default raw.
                        Case 32
                            .NumItems = 2
                            .ItemIds(1) = 4
                            .ItemIds(2) = 14
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(10))
                            .DefaultValues(1) = fields(11)
                            If fieldCount > 11 Then
                                PanelModule.LoadDataSet(fields(12), itemIndex, data)
                            End If
                        ' Kind 36 is read only when field 10 is not blank. Its Setting comes from
                        ' field 9, which other kinds use for the default.
                        Case 36
                            .NumItems = 1
                            .ItemIds(1) = 12
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            If Len(Trim(fields(10))) > 0 Then
                                .PanelIndex = CInt(fields(4))
                                ParseRange(fields(5), .RangeStart, .RangeEnd)
                                .Width = CInt(SpecialFunctions.NormalizeNumericString(fields(6)))
                                PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                                .Setting = CInt(SpecialFunctions.NormalizeNumericString(fields(9)))
                                .Caption = fields(10)
                            End If
                        ' Kind 37 reads fields 8 to 11 as MinValue, Increment, MaxValue and Left,
                        ' an order different from kind 7. Left replaces the X value from the
                        ' position pair. It gets no name, Id or caption.
                        Case 37
                            .NumItems = 1
                            .ItemIds(1) = 13
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            If Len(Trim(fields(10))) > 0 Then
                                .PanelIndex = CInt(fields(4))
                                ParseRange(fields(5), .RangeStart, .RangeEnd)
                                .Width = CInt(fields(6))
                                PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                                .MinValue = CInt(fields(8))
                                .Increment = CInt(fields(9))
                                .MaxValue = CInt(fields(10))
                                .Left = CInt(fields(11))
                            End If
                        ' Kind 38 keeps its main default raw, without UnescapeMarker, and rounds
                        ' field 11 for the second slot. Its data set is field 12.
                        Case 38
                            .NumItems = 3
                            .ItemIds(1) = 10
                            .ItemIds(2) = 11
                            .ItemIds(3) = 3
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .DefaultValues(0) = fields(9)
                            .DefaultValues(1) = CStr(RenderHelpers.ToRoundedIndex(fields(11)))
                            If fieldCount > 11 Then
                                PanelModule.LoadDataSet(fields(12), itemIndex, data)
                            End If
                            lineNumber = lineNumber + 1
                        ' Kind 39 has 22 slots filled from fields 10 to 31, so slot 21 reads field
                        ' 31. Its caption comes from field 9, and the data set is field 32 when
                        ' fieldCount is above 31.
                        Case 39
                            .NumItems = 2
                            .ItemIds(1) = 10
                            .ItemIds(2) = 11
                            .ValueCount = 21
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(9)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            lineNumber = lineNumber + 1
                            For slot = 0 To .ValueCount
                                .DefaultValues(slot) = fields(slot + 10)
                            Next slot
                            If fieldCount > .ValueCount + 10 Then
                                PanelModule.LoadDataSet(fields(.ValueCount + 10 + 1), itemIndex, data)
                            End If
                        ' Kind 42 has the same layout as 1 and 40.
                        Case 42
                            .ValueCount = 0
                            .NumItems = 1
                            .ItemIds(1) = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .Setting = CInt(SpecialFunctions.NormalizeNumericString(fields(10)))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(11))
                            If fieldCount > 11 Then
                                PanelModule.LoadDataSet(fields(12), itemIndex, data)
                            End If
                        ' Kinds 43 and 44 are laid out like 4 and 41 with a second item id, 14.
                        Case 43, 44
                            .NumItems = 2
                            .ItemIds(1) = 1
                            .ItemIds(2) = 14
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .Setting = CInt(SpecialFunctions.NormalizeNumericString(fields(10)))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            .Caption = Trim(fields(11))
                            If fieldCount > 11 Then
                                PanelModule.LoadDataSet(fields(12), itemIndex, data)
                            End If
                        Case 45
                            .NumItems = 1
                            .ItemIds(1) = 1
                            .ValueCount = 0
                            ReDim .Values(0)
                            ReDim .DefaultValues(0)
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .ItemName = fields(8)
                            .Id = CInt(fields(1))
                            .Setting = CInt(SpecialFunctions.NormalizeNumericString(fields(10)))
                            .DefaultValues(0) = UnescapeMarker(fields(9))
                            ' The caption is set only when field 11 equals this resource string.
                            ' Then a zero AppGlobals.TimeStamp picks field 12 and any other value
                            ' picks field 13. Otherwise the caption stays unset. The data set is
                            ' field 14.
                            If fields(11) = StringTable5.GetResourceId(328497) Then
                                If AppGlobals.TimeStamp = 0 Then
                                    .Caption = Trim(fields(12))
                                Else
                                    .Caption = Trim(fields(13))
                                End If
                            End If
                            If fieldCount > 13 Then
                                PanelModule.LoadDataSet(fields(14), itemIndex, data)
                            End If
                        ' Kinds 46, 47 and 50, and kind 60 below, register no control items and
                        ' keep two slots with a raw default from field 9. Their Values(0) is the
                        ' text SendChunks stores in chunks.
                        Case 46, 47, 50
                            .NumItems = 0
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .ItemName = fields(8)
                            .Id = CInt(SpecialFunctions.NormalizeNumericString(fields(1)))
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .DefaultValues(0) = fields(9)
                            lineNumber = lineNumber + 1
                        Case 60
                            .NumItems = 0
                            .ValueCount = 1
                            ReDim .Values(.ValueCount)
                            ReDim .DefaultValues(.ValueCount)
                            .ItemName = fields(8)
                            .Id = CInt(SpecialFunctions.NormalizeNumericString(fields(1)))
                            .PanelIndex = CInt(fields(4))
                            ParseRange(fields(5), .RangeStart, .RangeEnd)
                            .Width = CInt(fields(6))
                            PanelModule.ParseRoundedPair(fields(7), .Left, .Top)
                            .Caption = fields(10)
                            .DefaultValues(0) = fields(9)
                            lineNumber = lineNumber + 1
                        ' Unknown kinds get no item ids and no Values or DefaultValues arrays.
                        ' InitializeRecords leaves Values unset when DefaultValues is Nothing, and
                        ' DisplayFields skips entries whose Values is Nothing.
                        Case Else
                            .NumItems = 0
                    End Select
                End With
            Else
                ' Blank lines become kind -1 placeholders with one empty slot, which the state
                ' pass in LoadRecords skips through its Case -1.
                With data(itemIndex)
                    .ControlKind = -1
                    .ControlGroup = -1
                    .ValueCount = 0
                    ReDim .Values(0)
                    ReDim .DefaultValues(0)
                End With
            End If
        Next itemIndex
        Erase lines
    End Sub

    ''' <summary>
    ''' Reads a range as one number or a pair. SplitOnDelimiter returns the part count, with parts
    ''' read from index 1. One part sets rangeStart from the whole text and rangeEnd to 0. More than
    ''' one part takes the first two and ignores the rest. For example, a single "4" gives 4 and 0.
    ''' </summary>
    Public Sub ParseRange(ByRef text As String, ByRef rangeStart As Integer, ByRef rangeEnd As Integer)
        Dim parts() As String
        Dim count As Integer = TextUtilities.SplitOnDelimiter(text, parts)
        If count = 1 Then
            rangeStart = CInt(SpecialFunctions.NormalizeNumericString(text))
            rangeEnd = 0
        Else
            rangeStart = CInt(SpecialFunctions.NormalizeNumericString(parts(1)))
            rangeEnd = CInt(SpecialFunctions.NormalizeNumericString(parts(2)))
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a stored ratio text so each value v becomes 1 - v, in reverse order, and leaves the
    ''' text unchanged whenever its shape is not recognized. Two shapes are handled: a five-part
    ''' form holding both resource marks, and a plain list of numbers with neither mark. LoadRecords
    ''' calls it on kind 45 values saved under a different TimeStamp.
    ''' </summary>
    Public Sub InvertRatios(ByRef text As String)
        Dim status As Integer, firstStatus As Integer, secondStatus As Integer, thirdStatus As Integer
        Dim second As Double, first As Double
        Dim parts() As String
        Dim hasFirstMark, index, count As Integer
        Dim values() As Double
        ' Matching works on an upper-cased, trimmed copy, so a rewritten result is built from
        ' upper-case parts. An early exit leaves the caller's text as it was.
        Dim upperText As String = Trim(UCase(text))
        If Len(upperText) = 0 Then
            Exit Sub
        End If
        hasFirstMark = InStr(upperText, StringTable5.GetResourceId(317735))
        Dim hasSecondMark As Integer = InStr(upperText, StringTable5.GetResourceId(317740))
        ' CInt(True) is -1 in Visual Basic, so Math.Abs turns each InStr position into a 0 or 1
        ' flag. A sum of 1 means only one mark is present, which is not handled.
        hasFirstMark = Math.Abs(CInt(hasFirstMark > 0))
        hasSecondMark = Math.Abs(CInt(hasSecondMark > 0))
        If hasFirstMark + hasSecondMark = 1 Then
            Exit Sub
        End If
        If hasFirstMark + hasSecondMark = 2 Then
            count = TextUtilities.SplitOnDelimiter(upperText, parts)
            ' The two-mark form must split into exactly five parts, with the second mark at part 2
            ' and the first mark at part 4. Any other arrangement falls through and leaves text
            ' unchanged.
            If count <> 5 Then
                Exit Sub
            End If
            If Trim(parts(2)) = StringTable5.GetResourceId(317740) And Trim(parts(4)) = StringTable5.GetResourceId(317735) Then
                SpecialFunctions.ToDoubleOrZero(parts(1), first, firstStatus)
                SpecialFunctions.ToDoubleOrZero(parts(3), second, secondStatus)
                ' A parse failure of either number leaves the text unchanged.
                If firstStatus + secondStatus + thirdStatus > 0 Then
                    Exit Sub
                End If
                ' Both numbers must lie strictly between 0 and 1, so 0, 1 and negatives are left
                ' as they are.
                If first <= 0 Or first >= 1 Then
                    Exit Sub
                End If
                If second <= 0 Or second >= 1 Then
                    Exit Sub
                End If
                ' The two numbers swap places as they are inverted. First 0.25 and second 0.5
                ' become 0.5 in part 1 and 0.75 in part 3, joined with resource separators and
                ' followed by part 5.
                parts(1) = CStr(1 - second)
                parts(3) = CStr(1 - first)
                text = parts(1) & StringTable5.GetResourceId(328504) & parts(3) & StringTable5.GetResourceId(328513) & parts(5)
                Exit Sub
            End If
        Else
            ' With neither mark, the text is read as a list of numbers; an empty list leaves it
            ' unchanged.
            count = TextUtilities.NormalizeAndSplit(upperText, parts)
            If count < 1 Then
                Exit Sub
            End If
            ' values is sized by count and filled from index 1, matching the 1-based parts.
            ReDim values(count)
            For index = 1 To count
                SpecialFunctions.ToDoubleOrZero(parts(index), values(index), status)
                ' Only a status of 1 stops the rewrite, and it does so before text is touched. The
                ' new text is built from scratch after all values parse.
                If status = 1 Then
                    Exit Sub
                End If
            Next index
            text = ""
            ' Values are written back last to first: 0.25, 0.5 and 0.875 become 0.125, 0.5 and
            ' 0.75, each followed by the resource separator. Trim removes surrounding spaces from
            ' the result.
            For index = count To 1 Step -1
                text = text & CStr(1 - values(index)) & StringTable5.GetResourceId(80413)
            Next index
            text = Trim(text)
        End If
    End Sub

    ''' <summary>
    ''' Replaces every occurrence of the marker resource string in table text with the current
    ''' AppGlobals.DisplayText. When the two are the same, the text comes back as given, which skips
    ''' a replacement that would change nothing. DispatchRecord applies it to the defaults of most
    ''' kinds.
    ''' </summary>
    Public Function UnescapeMarker(ByVal text As String) As String
        If AppGlobals.DisplayText <> StringTable5.GetResourceId(136506) Then
            Return Replace(text, StringTable5.GetResourceId(136506), AppGlobals.DisplayText)
        End If
        Return text
    End Function

    ''' <summary>
    ''' Rewrites loaded values saved under a different DisplayText. The old marker and separator
    ''' come from data(0).Values(2) and (3), so LoadRecords must have read the header first. In each
    ''' value, every old marker followed by a digit becomes the current DisplayText followed by that
    ''' digit. With old marker M and new marker N, M3 becomes N3, while an M followed by no digit
    ''' stays.
    ''' </summary>
    Public Sub ReplaceTokens(ByVal itemCount As Integer, ByRef data() As PassStructures.WorksheetData)
        Dim token As String
        Dim oldSeparator As String = CStr(data(0).Values(3))
        Dim oldMarker As String = CStr(data(0).Values(2))
        Dim replacement As String
        Dim itemIndex, valueIndex, digit, textIndex, textDigit, slot, slotDigit As Integer
        For itemIndex = 1 To itemCount
            ' Wrapped text kinds 46, 47, 48 and 50 here, and 60 below, run the same digit loop on
            ' every slot. CStr turns each slot into a string whatever it held.
            Select Case data(itemIndex).ControlKind
                Case 46, 47, 48, 50
                    For valueIndex = 0 To data(itemIndex).ValueCount
                        If InStr(CStr(data(itemIndex).Values(valueIndex)), oldMarker) > 0 Then
                            ' Digits are tried from 0 to 9, and the loop stops as soon as no old
                            ' marker is left, so a value whose only marker is followed by 0 needs
                            ' one pass.
                            For digit = 0 To 9
                                token = oldMarker & CStr(digit)
                                replacement = AppGlobals.DisplayText & CStr(digit)
                                data(itemIndex).Values(valueIndex) = Replace(CStr(data(itemIndex).Values(valueIndex)), token, replacement)
                                If InStr(CStr(data(itemIndex).Values(valueIndex)), oldMarker) = 0 Then
                                    Exit For
                                End If
                            Next digit
                        End If
                    Next valueIndex
                Case 60
                    For textIndex = 0 To data(itemIndex).ValueCount
                        If InStr(CStr(data(itemIndex).Values(textIndex)), oldMarker) > 0 Then
                            For textDigit = 0 To 9
                                token = oldMarker & CStr(textDigit)
                                replacement = AppGlobals.DisplayText & CStr(textDigit)
                                data(itemIndex).Values(textIndex) = Replace(CStr(data(itemIndex).Values(textIndex)), token, replacement)
                                If InStr(CStr(data(itemIndex).Values(textIndex)), oldMarker) = 0 Then
                                    Exit For
                                End If
                            Next textDigit
                        End If
                    Next textIndex
                Case Else
                    For slot = 0 To data(itemIndex).ValueCount
                        ' Other kinds change only slots that hold a String and contain the old
                        ' marker; numbers and other types stay as loaded.
                        If VarType(data(itemIndex).Values(slot)) = VariantType.String Then
                            If InStr(CStr(data(itemIndex).Values(slot)), oldMarker) > 0 Then
                                ' In those slots every old separator is first swapped for a
                                ' placeholder resource string. The markers are then replaced, and
                                ' the placeholder becomes the current SpreadDefaults.DefaultText.
                                ' A string slot without the old marker keeps its old separator.
                                data(itemIndex).Values(slot) = Replace(CStr(data(itemIndex).Values(slot)), oldSeparator, StringTable5.GetResourceId(328522))
                                For slotDigit = 0 To 9
                                    token = oldMarker & CStr(slotDigit)
                                    replacement = AppGlobals.DisplayText & CStr(slotDigit)
                                    data(itemIndex).Values(slot) = Replace(CStr(data(itemIndex).Values(slot)), token, replacement)
                                    If InStr(CStr(data(itemIndex).Values(slot)), oldMarker) = 0 Then
                                        Exit For
                                    End If
                                Next slotDigit
                                data(itemIndex).Values(slot) = Replace(CStr(data(itemIndex).Values(slot)), StringTable5.GetResourceId(328522), SpreadDefaults.DefaultText)
                            End If
                        End If
                    Next slot
            End Select
        Next itemIndex
    End Sub

    ''' <summary>
    ''' Gives every entry its table defaults: Values becomes a copy of DefaultValues. The data sheet
    ''' of a type 48 entry goes back to its default as well when the sheet window exists.
    ''' </summary>
    Public Sub InitializeRecords(ByRef data() As PassStructures.WorksheetData, ByRef itemCount As Integer, ByRef sheet As PASS_2010.SpreadsheetFrm)
        Dim itemIndex As Integer
        For itemIndex = 1 To itemCount
            With data(itemIndex)
                ' Clone makes a new array, so later writes to Values leave DefaultValues holding
                ' the defaults. Entries without DefaultValues keep their Values.
                If .DefaultValues IsNot Nothing Then
                    .Values = CType(.DefaultValues.Clone(), Object())
                End If
                ' Each kind 48 entry resets the sheet and sets its parsed Values(0) as the sheet
                ' data, and ApplySheetState runs after that data is set. With several kind 48
                ' entries, the last one's data is what stays in _sheetData.
                If .ControlKind = 48 And sheet IsNot Nothing Then
                    sheet.ResetSpread(True)
                    sheet._sheetData = StatTransferBridge.ParseSheetData(CStr(.Values(0)))
                    sheet.ApplySheetState()
                End If
            End With
        Next itemIndex
    End Sub

    ''' <summary>
    ''' Shows each entry's Values(0) in its control: text boxes and text combos take the text, list
    ''' combos (types 1, 40 and 42) the 0-based index, and check boxes 0 or 1. The controls' change
    ''' handlers then store the value back. Each entry's data set is applied from the value shown, as
    ''' its control's handler applies it, also where no change event comes (a value the control
    ''' already showed, or a control on a page not shown, which its handler passes by).
    ''' </summary>
    Public Sub DisplayFields(ByRef data() As PassStructures.WorksheetData, ByRef itemCount As Integer, ByRef panel As PASS_2010.PanelFrm)
        Dim itemIndex, listIndex As Integer
        Dim value As Object
        For itemIndex = 1 To itemCount
            If data(itemIndex).Values Is Nothing Then Continue For
            value = data(itemIndex).Values(0)
            With panel
                ' Controls are looked up by entry index. An entry can have more than one of the
                ' three control types, and each one present is set.
                If .Textbox1(itemIndex) IsNot Nothing Then
                    .Textbox1(itemIndex).Text = CStr(value)
                End If
                If .Combobox1(itemIndex) IsNot Nothing Then
                    Select Case data(itemIndex).ControlKind
                        Case 1, 40, 42
                            ' Val reads the leading number of the text, so "2" selects the third
                            ' item when the list has at least three. An index at or past
                            ' Items.Count leaves the selection as it was.
                            listIndex = CInt(Val(CStr(value)))
                            If listIndex < .Combobox1(itemIndex).Items.Count Then .Combobox1(itemIndex).SelectedIndex = listIndex
                        Case Else
                            .Combobox1(itemIndex).Text = CStr(value)
                    End Select
                End If
                If .Checkbox1(itemIndex) IsNot Nothing Then
                    ' Val of blank text is 0, so an empty value unchecks the box.
                    .Checkbox1(itemIndex).CheckState = If(Val(CStr(value)) <> 0, CheckState.Checked, CheckState.Unchecked)
                End If
            End With
            ' The DispatchPanelState codes follow the same kind groups as the state pass in
            ' LoadRecords: 2 for list kinds, 1 for kinds 4, 41 and 43 to 45, and 5 for text kinds.
            ' The text list here also holds kind 49.
            If data(itemIndex).NumBlocks > 0 Then
                Select Case data(itemIndex).ControlKind
                    Case 1, 2, 14, 21, 38, 40, 42 : PanelModule.DispatchPanelState(2, CShort(itemIndex), data, panel)
                    Case 4, 41, 43, 44, 45 : PanelModule.DispatchPanelState(1, CShort(itemIndex), data, panel)
                    Case 0, 3, 5, 8 To 13, 15, 30 To 33, 49 : PanelModule.DispatchPanelState(5, CShort(itemIndex), data, panel)
                End Select
            End If
        Next itemIndex
    End Sub

    ''' <summary>
    ''' Lets the user pick the file of a file-name entry (types 8 to 12): an open dialog with the
    ''' entry's filter (language) and the default file name. fileName receives the chosen path
    ''' and stays unchanged on cancel.
    ''' </summary>
    Public Sub InitializePanel(ByRef panelNumber As Integer, ByRef fileName As String, ByRef language As String, ByRef panel As PASS_2010.PanelFrm)
        ' Using disposes the dialog after it closes. Passing panel to ShowDialog makes the dialog
        ' modal to the panel form, and the start folder comes from AppGlobals.ComputerName.
        Using dialog As New OpenFileDialog()
            dialog.Filter = language
            dialog.FileName = AppGlobals.DefaultFileName
            dialog.InitialDirectory = AppGlobals.ComputerName
            If dialog.ShowDialog(panel) = DialogResult.OK Then fileName = dialog.FileName
        End Using
    End Sub

End Module
End Namespace
