' Shared helpers for a charting program: restoring and placing WinForms windows, toggling
' split-panel and text-box state, deep-copying objects by serialization, and preparing data for
' analysis. The data routines use 1-based arrays, skip entries equal to AppGlobals.MinDoubleLimit,
' and get an index order from SortRoutines. They then walk that order so equal neighbours collapse
' into unique values, summed weights or numbered levels, and the level numbers can be written back
' into the records in memory or in the open record file. Date routines turn text in several
' positional formats into a day number through GetJulianDay, and JulianDayToDate reverses this by
' calling GetJulianDay repeatedly. The rest scales values by the DPI fields of
' AppGlobals.AnalysisData, fills list and combo boxes, and looks up resource strings.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Namespace Charting
Module AppHelpers

    ''' <summary>
    ''' Shows the form, restores it only if it is minimized, then brings it to the front, so the
    ''' raised window is the restored one.
    ''' </summary>
    Public Sub RestoreAndShow(ByRef frm As Form)
        frm.Show()
        If frm.WindowState = FormWindowState.Minimized Then
            RestoreWindow(frm)
        End If
        frm.BringToFront()
    End Sub

    Public Sub RestoreWindow(ByVal frm As Form)
        ' Passes the handle, narrowed to 32 bits, and a fixed command number to ShowWindow. The
        ' return value is stored in a local and not read.
        Dim result As Integer = ShowWindow(frm.Handle.ToInt32(), 9)
    End Sub

    ''' <summary>
    ''' Makes an independent copy by serializing the whole object graph into memory and reading it
    ''' back. Every object reachable from source must be serializable, or Serialize throws.
    ''' </summary>
    Public Function DeepClone(ByRef source As Object) As Object
        Dim result As Object
        Dim formatter As BinaryFormatter
        Dim stream As New MemoryStream(5000)
        ' The Clone state is handed to any serialization callbacks or ISerializable constructors
        ' of the copied types, so they can tell a copy from a save.
        Dim context As New StreamingContext(StreamingContextStates.Clone)
        formatter = New BinaryFormatter(Nothing, context)
        formatter.Serialize(stream, source)
        ' Rewinds the stream; without this Deserialize would start at the end of the written data
        ' and fail.
        stream.Seek(0, SeekOrigin.Begin)
        result = formatter.Deserialize(stream)
        stream.Close()
        Return result
    End Function

    ''' <summary>
    ''' Places targetForm relative to referenceForm or the primary screen according to placement.
    ''' Only a window in Normal state is moved. A minimized one is restored but keeps its old
    ''' position, and a maximized one is left alone.
    ''' </summary>
    Public Sub PositionForm(ByRef placement As FormPlacement, ByRef referenceForm As Form, ByRef targetForm As Form)
        With targetForm
            If .WindowState = FormWindowState.Normal Then
                Select Case placement
                    Case FormPlacement.Manual
                        .Left = referenceForm.Left
                        .Top = referenceForm.Top
                    Case FormPlacement.CenterParent
                        ' Integer properties receive a Double here, so the value is rounded.
                        ' Example: reference at top 100 with height 800 and target height 300
                        ' gives (800 - 300) / 2 + 100 = 350.
                        .Top = (referenceForm.Height - .Height) / 2 + referenceForm.Top
                        .Left = (referenceForm.Width - .Width) / 2 + referenceForm.Left
                        ' When the target is larger than the reference, the centred position would
                        ' be above or left of it, so it is clamped to the reference's top-left
                        ' corner.
                        If .Top < referenceForm.Top Then .Top = referenceForm.Top
                        If .Left < referenceForm.Left Then .Left = referenceForm.Left
                    Case FormPlacement.CenterScreen
                        ' Uses the full primary screen bounds, not the working area, and ignores
                        ' the reference form, so the target lands centred on that screen.
                        .Top = (Screen.PrimaryScreen.Bounds.Height - .Height) / 2
                        .Left = (Screen.PrimaryScreen.Bounds.Width - .Width) / 2
                    Case FormPlacement.Offset
                        ' Both offsets use ScaleX(40), so the shift is diagonal by the same scaled
                        ' amount on each axis.
                        .Top = referenceForm.Top + ScreenLayoutHelper.ScaleX(40)
                        .Left = referenceForm.Left + ScreenLayoutHelper.ScaleX(40)
                End Select
            ElseIf .WindowState = FormWindowState.Minimized Then
                RestoreWindow(targetForm)
            End If
        End With
    End Sub

    Public Sub SetCenterScreenStart(ByRef frm As Form)
        frm.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Public Sub ReservedFormHook(ByRef frm As Form, ByRef value As Double)
    End Sub

    ''' <summary>
    ''' Hides Panel2 when currentSize is below minimumSize. With FixedPanel set to None, Panel1 then
    ''' takes the whole container. Otherwise Panel2 is shown and Panel1 is fixed, so later resizing
    ''' changes only Panel2.
    ''' </summary>
    Friend Sub SetSplitPanelCollapsed(ByVal currentSize As Integer, ByVal minimumSize As Integer, ByRef splitter As SplitContainer)
        If currentSize < minimumSize Then
            splitter.FixedPanel = FixedPanel.None
            splitter.Panel2Collapsed = True
        Else
            splitter.FixedPanel = FixedPanel.Panel1
            splitter.Panel2Collapsed = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the overload above, but measured against the splitter's own current width
    ''' instead of a passed size.
    ''' </summary>
    Friend Sub SetSplitPanelCollapsed(ByVal minimumWidth As Integer, ByRef splitter As SplitContainer)

        If splitter.Width < minimumWidth Then
            splitter.FixedPanel = FixedPanel.None
            splitter.Panel2Collapsed = True
        Else
            splitter.FixedPanel = FixedPanel.Panel1
            splitter.Panel2Collapsed = False
        End If
    End Sub

    ''' <summary>
    ''' Choice passed to SetTextBoxMode: an editable box or a read-only, untabbable one.
    ''' </summary>
    Friend Enum TextBoxMode
        Editable
        Locked
    End Enum

    ''' <summary>
    ''' Placement rule used by PositionForm. Manual copies the reference's top-left, Offset shifts
    ''' from it, and the two Center values centre on the reference or the screen.
    ''' </summary>
    Friend Enum FormPlacement
        Manual
        CenterParent
        CenterScreen
        Offset
    End Enum

    ''' <summary>
    ''' Switches a text box between editable and locked appearance and behaviour together, so
    ''' colour, read-only flag, cursor and tab stop stay consistent.
    ''' </summary>
    Friend Sub SetTextBoxMode(ByRef ctl As Control,
                              ByVal mode As TextBoxMode)

        ' Controls that are not TextBox are left unchanged.
        If TypeOf ctl Is TextBox Then
            Dim box As TextBox = ctl
            Select Case mode
                Case TextBoxMode.Editable
                    box.BackColor = SystemColors.Window
                    box.ReadOnly = False
                    box.Cursor = Cursors.IBeam
                    box.TabStop = True
                Case TextBoxMode.Locked
                    ' A locked box gets a light tinted background, refuses edits, shows the arrow
                    ' cursor and is skipped by Tab.
                    box.BackColor = Color.FromArgb(238, 242, 248)
                    box.ReadOnly = True
                    box.Cursor = Cursors.Default
                    box.TabStop = False
                ' Any other mode value leaves the box as it was.
                Case Else
            End Select
            box = Nothing
        End If
    End Sub

    '************************************
    Sub ShowErrorInReport()
        ' Lets pending window messages run before the check, so the loop that calls this every 40
        ' records keeps the interface responsive.
        Application.DoEvents()

        ' Only when ErrorCount is exactly 2 does this write a red message, taken from the resource
        ' table, into the active output control's selection.
        If AppGlobals.ErrorCount = 2 Then
            AppGlobals.ActiveOutputForm.textControl1.Selection.ForeColor = Color.Red
            AppGlobals.ActiveOutputForm.textControl1.Selection.Text = StringTable5.GetResourceId(314105)
            ' Raises runtime error 32000. Unless the caller handles it, this ends the running
            ' record loop.
            Error 32000
        End If
    End Sub


    '******************************************************************
    Sub ExtractUniqueSeries(ByRef count As Integer, ByRef values() As Double, ByRef uniqueCount As Integer, ByRef uniqueValues() As Double)
        ' Returns the distinct values of values(1..count) in ascending order in
        ' uniqueValues(1..uniqueCount). Example: values {3, MinDoubleLimit, 1, 3} leave {3, 1, 3},
        ' which sort to 1, 3, 3 and give uniqueValues {1, 3} with uniqueCount 2.
        Dim order() As Integer

        ' With no input, only uniqueCount is set. uniqueValues keeps whatever it held before.
        If count < 1 Then uniqueCount = 0 : Exit Sub

        Dim index As Integer, sortIndex As Integer, lastValue As Double
        Dim validCount As Integer
        ' Sized 0..count so the 1-based copy fits; element 0 is never used.
        Dim validValues(count) As Double
        validCount = 0
        For index = 1 To count
            ' Entries equal to AppGlobals.MinDoubleLimit are treated as missing and dropped before
            ' sorting.
            If values(index) <> AppGlobals.MinDoubleLimit Then
                validCount = validCount + 1
                validValues(validCount) = values(index)
            End If
        Next index

        ' If every entry was missing, uniqueCount is 0 and uniqueValues is left untouched.
        If validCount = 0 Then uniqueCount = 0 : Exit Sub

        ' ArgSortDoubles fills order with indices into validValues in ascending value order; the
        ' values themselves are not moved.
        SortRoutines.ArgSortDoubles(validCount, validValues, order)

        ReDim uniqueValues(validCount)

        Dim currentValue As Double

        ' Seeds the result with the smallest value, so the loop only has to compare each value
        ' with the previous distinct one.
        sortIndex = order(1)
        lastValue = validValues(sortIndex)
        uniqueCount = 1
        uniqueValues(uniqueCount) = validValues(sortIndex)

        For index = 2 To validCount
            sortIndex = order(index)
            currentValue = validValues(sortIndex)
            ' A single comparison with the last kept value is enough, because equal values are
            ' adjacent after sorting. Equality is exact Double equality.
            If currentValue <> lastValue Then
                uniqueCount = uniqueCount + 1
                lastValue = currentValue
                uniqueValues(uniqueCount) = currentValue
            End If
        Next index

        If uniqueCount > 0 Then
            ' Shrinks the output to 0..uniqueCount, so its upper bound matches the count returned.
            ReDim Preserve uniqueValues(uniqueCount)
        End If

        Erase validValues
    End Sub


    '****************************************************************
    ' neu sammeln und dann Sortierfeld aufbauen
    Sub WritePlotRecords(ByRef axis As Integer, ByRef writeMode As Integer, ByRef sortMode As Integer, ByRef recordCount As Integer, ByRef fileNumber As Integer, ByRef levelCount As Integer, ByRef levels() As Object)
        ' Gives each distinct X, Y or Z value of the records in the open file a level number, in
        ' sorted order. axis 1 selects X, 2 selects Y and anything else Z. Distinct values go to
        ' levels(1..levelCount). Example: X values "b", "a", "b" sort to a, b, b, so levels = {a,
        ' b}; with writeMode -1 the records are rewritten as 2, 1, 2.
        Dim record As Charting2.PlotArrayType

        ' With no records, levelCount is 0 and levels is not touched.
        If recordCount < 1 Then levelCount = 0 : Exit Sub

        Dim fieldValue As Object, index As Integer

        ' order receives record numbers from the sort routines, so order(i) is the record number
        ' of the i-th smallest value.
        Dim order(recordCount) As Integer

        Dim capacity As Integer, sortValues() As Object
        Dim sortNumbers() As Double
        ' sortMode 0 or 4 sorts the raw field values with flag 0, and 1 sorts trimmed text with
        ' flag 1. 2 sorts the fields as Doubles, and 3 sorts by SearchUtilities.ParseMonth of the
        ' field.
        Select Case sortMode
            Case 0, 4
                ReDim sortValues(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortValues(index) = record.X
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortValues(index) = record.Y
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortValues(index) = record.Z
                        Next index
                End Select

                SortRoutines.ArgSortVariants(0, recordCount, sortValues, order)
            Case 1
                ReDim sortValues(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortValues(index) = Trim(record.X)
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortValues(index) = Trim(record.Y)
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortValues(index) = Trim(record.Z)
                        Next index
                End Select

                ' Trimming affects only the sort keys. The level loop below compares the untrimmed
                ' field values, so values differing only in padding still form separate levels.
                SortRoutines.ArgSortVariants(1, recordCount, sortValues, order)
            Case 2
                ReDim sortNumbers(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortNumbers(index) = record.X
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortNumbers(index) = record.Y
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortNumbers(index) = record.Z
                        Next index
                End Select
                SortRoutines.ArgSortDoubles(recordCount, sortNumbers, order)
            Case 3
                ReDim sortNumbers(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            ' Sorts by the number ParseMonth gives for the field, so levels come
                            ' out in that order rather than alphabetically.
                            sortNumbers(index) = SearchUtilities.ParseMonth(record.X)
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortNumbers(index) = SearchUtilities.ParseMonth(record.Y)
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            FileUtilities.ReadPlotRecord(fileNumber, index, record)
                            sortNumbers(index) = SearchUtilities.ParseMonth(record.Z)
                        Next index
                End Select
                SortRoutines.ArgSortDoubles(recordCount, sortNumbers, order)
            Case Else
                ' An unknown sortMode returns at once, leaving levelCount and levels as they were.
                Exit Sub
        End Select

        Dim lastValue As String
        lastValue = ""
        levelCount = 0
        capacity = 0
        ' Rereads every record in sorted order. Levels are numbered by first appearance in that
        ' order, so they are ascending under the chosen sort.
        For index = 1 To recordCount

            ' Every 40th record yields to the interface and checks the error state.
            ' ShowErrorInReport can raise an error there, which stops the loop part way.
            If (index Mod 40) = 0 Then
                ShowErrorInReport()
            End If

            FileUtilities.ReadPlotRecord(fileNumber, order(index), record)
            Select Case axis
                Case 1
                    fieldValue = record.X
                Case 2
                    fieldValue = record.Y
                Case Else
                    fieldValue = record.Z
            End Select
            ' lastValue starts as an empty string, so the first record opens level 1 unless its
            ' field equals that empty text.
            If fieldValue <> lastValue Then
                levelCount = levelCount + 1
                ' levels grows in steps of 10 with ReDim Preserve, so it is reallocated at most
                ' once per 10 levels.
                If levelCount > capacity Then
                    capacity = capacity + 10
                    ReDim Preserve levels(capacity)
                End If
                lastValue = CStr(fieldValue)
                levels(levelCount) = lastValue
            End If
            ' writeMode -1 replaces the chosen field with the record's level number. Any other
            ' value only collects the levels.
            If writeMode = -1 Then
                Select Case axis
                    Case 1
                        record.X = levelCount
                    Case 2
                        record.Y = levelCount
                    Case Else
                        record.Z = levelCount
                End Select
                ' Writes the record back at its original record number, order(index), not at its
                ' sorted position, so the file's order is unchanged.
                FilePut(fileNumber, record, order(index))
            End If
        Next index
        If levelCount > 0 Then
            ' Trims levels to 0..levelCount so its upper bound matches the count.
            ReDim Preserve levels(levelCount)
        End If

    End Sub
    ''' <summary>
    ''' In-memory form of the routine above. It takes the records from records(1..recordCount) and
    ''' writes level numbers back into that array instead of the file. There is no periodic
    ''' interface check, and equality uses AreValuesEqualByKind in text mode.
    ''' </summary>
    Sub WritePlotRecords(ByRef axis As Integer, ByRef writeMode As Integer, ByRef sortMode As Integer, ByRef recordCount As Integer, ByRef records() As Charting2.PlotArrayType, ByRef levelCount As Integer, ByRef levels() As Object)

        If recordCount < 1 Then levelCount = 0 : Exit Sub

        Dim fieldValue As Object, index As Integer
        Dim order(recordCount) As Integer

        Dim capacity As Integer, sortValues() As Object
        Dim sortNumbers() As Double
        Select Case sortMode
            Case 0, 4
                ReDim sortValues(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            sortValues(index) = records(index).X
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            sortValues(index) = records(index).Y
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            sortValues(index) = records(index).Z
                        Next index
                End Select

                SortRoutines.ArgSortVariants(0, recordCount, sortValues, order)
            Case 1
                ReDim sortValues(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            sortValues(index) = records(index).X
                            ' As in the file version, trimmed text is used only as the sort key.
                            sortValues(index) = Trim(sortValues(index))
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            sortValues(index) = records(index).Y
                            sortValues(index) = Trim(sortValues(index))
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            sortValues(index) = records(index).Z
                            sortValues(index) = Trim(sortValues(index))
                        Next index
                End Select

                SortRoutines.ArgSortVariants(1, recordCount, sortValues, order)
            Case 2
                ReDim sortNumbers(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            sortNumbers(index) = records(index).X
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            sortNumbers(index) = records(index).Y
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            sortNumbers(index) = records(index).Z
                        Next index
                End Select

                SortRoutines.ArgSortDoubles(recordCount, sortNumbers, order)
            Case 3
                ReDim sortNumbers(recordCount)
                Select Case axis
                    Case 1
                        For index = 1 To recordCount
                            sortNumbers(index) = SearchUtilities.ParseMonth(records(index).X)
                        Next index
                    Case 2
                        For index = 1 To recordCount
                            sortNumbers(index) = SearchUtilities.ParseMonth(records(index).Y)
                        Next index
                    Case Else
                        For index = 1 To recordCount
                            sortNumbers(index) = SearchUtilities.ParseMonth(records(index).Z)
                        Next index
                End Select
                SortRoutines.ArgSortDoubles(recordCount, sortNumbers, order)
            Case Else
                Exit Sub
        End Select

        Dim lastValue As Object
        lastValue = ""
        levelCount = 0
        capacity = 0
        For index = 1 To recordCount

            Select Case axis
                Case 1
                    fieldValue = records(order(index)).X
                Case 2
                    fieldValue = records(order(index)).Y
                Case Else
                    fieldValue = records(order(index)).Z
            End Select
            ' Consecutive sorted values are compared as text through AreValuesEqualByKind. The
            ' starting empty lastValue means a leading empty field does not open a level.
            If Not SearchUtilities.AreValuesEqualByKind(SpreadDefaults.ValueKind.Text, fieldValue, lastValue) Then
                levelCount = levelCount + 1
                If levelCount > capacity Then
                    capacity = capacity + 10
                    ReDim Preserve levels(capacity)
                End If
                lastValue = fieldValue
                levels(levelCount) = lastValue
            End If
            If writeMode = -1 Then
                Select Case axis
                    Case 1
                        ' The level number goes to the record's original slot, order(index), so
                        ' records keep their positions.
                        records(order(index)).X = levelCount
                    Case 2
                        records(order(index)).Y = levelCount
                    Case Else
                        records(order(index)).Z = levelCount
                End Select
            End If
        Next index

        If levelCount > 0 Then
            ReDim Preserve levels(levelCount)
        End If
    End Sub

    '**************************************************************
    'Regressionsdaten sammeln
    Sub AccumulateSeries(
                ByRef count As Integer,
                ByRef xValues() As Double,
                ByRef weights() As Double,
                ByRef uniqueCount As Integer,
                ByRef uniqueX() As Double,
                ByRef sums() As Double,
                ByRef total As Double)
        ' Groups x values with their weights. uniqueX holds the distinct x values in ascending
        ' order, and sums holds, for each, the total weight of all entries with that x. total is
        ' the weight of every non-missing entry. Example: x {2, 1, 2} with weights {0.5, 1, 1.5}
        ' give uniqueX {1, 2}, sums {1, 2} and total 3.
        Dim order() As Integer

        ' On empty input this returns before total is reset, so total keeps its previous value.
        If count < 1 Then uniqueCount = 0 : Exit Sub

        Dim index As Integer, sortIndex As Integer, lastValue As Double
        Dim validCount As Integer

        Dim validX(count) As Double
        Dim validWeights() As Double
        ReDim validWeights(count)

        validCount = 0
        ' total counts only entries whose x is not the missing marker, so weights of dropped
        ' points are excluded.
        total = 0
        For index = 1 To count
            If xValues(index) <> AppGlobals.MinDoubleLimit Then
                validCount = validCount + 1
                validX(validCount) = xValues(index)
                ' Weights are copied in step with x, so validWeights(i) stays paired with
                ' validX(i) and one order array serves both.
                validWeights(validCount) = weights(index)
                total = total + weights(index)
            End If
        Next index

        ' If every x was missing, uniqueCount is 0, total is 0, and uniqueX and sums are not
        ' touched.
        If validCount = 0 Then uniqueCount = 0 : Exit Sub

        SortRoutines.ArgSortDoubles(validCount, validX, order)

        ReDim uniqueX(validCount)
        ReDim sums(validCount)

        Dim currentValue As Double

        sortIndex = order(1)
        lastValue = validX(sortIndex)
        uniqueCount = 1
        uniqueX(uniqueCount) = validX(sortIndex)
        ' The first distinct value starts with its own weight. Later duplicates add to it in the
        ' Else branch.
        sums(uniqueCount) = validWeights(sortIndex)

        For index = 2 To validCount
            sortIndex = order(index)
            currentValue = validX(sortIndex)
            If currentValue <> lastValue Then
                uniqueCount = uniqueCount + 1
                lastValue = currentValue
                uniqueX(uniqueCount) = currentValue
                sums(uniqueCount) = validWeights(sortIndex)
            Else
                ' Equal x values are adjacent after sorting, so their weights accumulate into the
                ' current last slot.
                sums(uniqueCount) = sums(uniqueCount) + validWeights(sortIndex)
            End If
        Next index

        If uniqueCount > 0 Then
            ' Both outputs are trimmed to the same bound, so uniqueX(i) and sums(i) stay paired.
            ReDim Preserve uniqueX(uniqueCount)
            ReDim Preserve sums(uniqueCount)
        End If

        Erase validX
        Erase validWeights

    End Sub

    '************************************************************
    ' Sortierfeld an Zufallszahlen anpassen
    Sub FillRandomIndices(ByRef count As Integer, ByRef order() As Integer)
        ' Fills order(1..count) with random whole numbers between 1 and count; duplicates are
        ' possible. When count is 0 or 1, order is left unchanged.
        Dim sortedOrder() As Integer
        If count <= 1 Then Exit Sub
        ReDim order(count)
        Dim index As Integer, randomValue As Double, sortMode As Integer
        For index = 1 To count
            randomValue = MersenneRandom.NextSingleUnit
            ' Maps a unit random number to 1..count. Example: count 5 with random 0.999 gives
            ' Int(5.995) = 5, and 0 gives 1.
            order(index) = Int(count * randomValue + 1)
            ' Guards the upper end: a random value of exactly 1 would give count + 1.
            If order(index) > count Then order(index) = count
        Next index
        sortMode = 0
        SortRoutines.ArgSortInts(sortMode, count, order, sortedOrder)
    End Sub

    '**********************************************************
    Function MoveListItem(ByVal list As ListBox, ByVal selectedIndex As Integer, ByVal moveUp As Boolean)
        ' Moves the item at selectedIndex one place up or down and keeps it selected. The function
        ' never assigns a result, so it always returns Nothing.
        If selectedIndex = -1 Then Exit Function
        Dim targetIndex As Integer
        If moveUp = True Then
            targetIndex = selectedIndex - 1
        Else
            targetIndex = selectedIndex + 1
        End If
        ' Does nothing when the move would go past either end. Example: the last item moving down
        ' gives targetIndex = Items.Count.
        If list.Items.Count = targetIndex Or targetIndex < 0 Then Exit Function
        Dim itemText As String
        itemText = list.Items.Item(selectedIndex)
        ' The item is removed by its text, then reinserted at targetIndex and reselected.
        list.Items.Remove(itemText)
        list.Items.Insert(targetIndex, itemText)
        list.SelectedIndex = targetIndex

    End Function

    '*******************************************************
    Function ToPrimaryUnits(ByVal value As Double) As Integer
        ' Multiplies by the horizontal DPI and rounds to Integer. The From functions below divide
        ' by the same field, so a round trip can lose the fraction.
        ToPrimaryUnits = value * AppGlobals.AnalysisData.DpiX
    End Function
    Function ToSecondaryUnits(ByVal value As Double) As Integer
        ToSecondaryUnits = value * AppGlobals.AnalysisData.DpiY
    End Function

    Function FromPrimaryUnits(ByVal value As Integer) As Double
        FromPrimaryUnits = value / AppGlobals.AnalysisData.DpiX
    End Function
    Function FromSecondaryUnits(ByVal value As Integer) As Double
        FromSecondaryUnits = value / AppGlobals.AnalysisData.DpiY
    End Function
    Function MinutesToSecondaryUnits(ByVal value As Integer) As Integer
        ' Scales by DPI per 1440 units. Example: value 720 with DpiY 96 gives 720 * 96 / 1440 =
        ' 48.
        MinutesToSecondaryUnits = value * AppGlobals.AnalysisData.DpiY / 1440
    End Function
    Function MinutesToPrimaryUnits(ByVal value As Integer) As Integer
        MinutesToPrimaryUnits = value * AppGlobals.AnalysisData.DpiX / 1440
    End Function

    Function SecondaryUnitsToMinutes(ByVal value As Integer) As Integer
        ' Inverse of the conversion above, also rounded to Integer. Example: 48 with DpiY 96 gives
        ' 720.
        SecondaryUnitsToMinutes = value * 1440 / AppGlobals.AnalysisData.DpiY
    End Function
    Function PrimaryUnitsToMinutes(ByVal value As Integer) As Integer
        PrimaryUnitsToMinutes = value * 1440 / AppGlobals.AnalysisData.DpiX
    End Function

    '**********************************************************
    Function ParseDateToJulian(ByRef dateText As String, ByRef formatCode As Integer) As Double
        ' Converts dateText to a day number according to formatCode. It returns 0 when the text
        ' cannot be read, because GetJulianDay rejects out-of-range parts. Two-digit years use
        ' AppGlobals.LineSpacing as the pivot: years at or above it go to the 1900s, others to the
        ' 2000s.
        Dim dateValue As Date, oaDays As Integer
        Dim numericValue As Object, parsedNumber As Double, parseStatus As Integer
        Dim yearValue As Double, monthValue As Double, dayValue As Double
        Select Case formatCode
            Case 0
                If IsDate(dateText) = True Then
                    ' Code 0 accepts any text that IsDate recognises. The OLE Automation day count
                    ' is narrowed to whole days and shifted by 2415019 into this module's day
                    ' numbering.
                    dateValue = dateText
                    oaDays = dateValue.ToOADate
                    ParseDateToJulian = oaDays + 2415019
                ElseIf IsNumeric(dateText) = True Then
                    numericValue = dateText
                    SpecialFunctions.ToDoubleOrZero(numericValue, parsedNumber, parseStatus)
                    dateText = numericValue
                    ' Only counts strictly between 0 and 1234325 are converted; anything else
                    ' gives 0.
                    If parsedNumber < 1234325 And parsedNumber > 0 Then
                        dateValue = Date.FromOADate(parsedNumber)
                        oaDays = dateValue.ToOADate
                        ParseDateToJulian = oaDays + 2415019
                    Else
                        ParseDateToJulian = 0
                    End If
                Else
                    ParseDateToJulian = 0
                End If
                Exit Function
            Case 1
                yearValue = SpecialFunctions.NormalizeNumericString(dateText)
                ' Code 1: the text is a two-digit year, and the result is January 1 of that year
                ' after applying the pivot.
                If yearValue >= AppGlobals.LineSpacing Then
                    ParseDateToJulian = GetJulianDay(1, 1, 1900 + yearValue)
                Else
                    ParseDateToJulian = GetJulianDay(1, 1, 2000 + yearValue)
                End If
            Case 2
                yearValue = SpecialFunctions.NormalizeNumericString(dateText)
                ParseDateToJulian = GetJulianDay(1, 1, yearValue)
            Case 3
                ' Code 3 reads month, day and a two-digit year by position: 5 characters as MDDYY,
                ' 6 as MMDDYY. Other lengths give zero parts, so GetJulianDay returns 0.
                Select Case Len(dateText)
                    Case 5
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 4, 2))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 1))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 2, 2))
                    Case 6
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 5, 2))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 2))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 3, 2))
                    Case Else
                        yearValue = 0
                        dayValue = 0
                        monthValue = 0
                End Select
                If yearValue >= AppGlobals.LineSpacing Then
                    ParseDateToJulian = GetJulianDay(monthValue, dayValue, 1900 + yearValue)
                Else
                    ParseDateToJulian = GetJulianDay(monthValue, dayValue, 2000 + yearValue)
                End If
            Case 4
                ' Code 4 is the four-digit-year form: 7 characters as MDDYYYY, 8 as MMDDYYYY.
                ' Other lengths zero the year, which makes the result 0.
                Select Case Len(dateText)
                    Case 7
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 4, 4))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 1))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 2, 2))
                    Case 8
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 5, 4))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 2))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 3, 2))
                    Case Else
                        yearValue = 0
                End Select
                ParseDateToJulian = GetJulianDay(monthValue, dayValue, yearValue)
            Case 5
                ' Code 5 puts the day first: 5 characters as DMMYY, 6 as DDMMYY, with the
                ' two-digit year pivot.
                Select Case Len(dateText)
                    Case 5
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 4, 2))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 2, 2))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 1))
                    Case 6
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 5, 2))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 3, 2))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 2))
                    Case Else
                        yearValue = 0
                        dayValue = 0
                        monthValue = 0
                End Select
                If yearValue >= AppGlobals.LineSpacing Then
                    ParseDateToJulian = GetJulianDay(monthValue, dayValue, 1900 + yearValue)
                Else
                    ParseDateToJulian = GetJulianDay(monthValue, dayValue, 2000 + yearValue)
                End If
            Case 6
                ' Code 6 is day first with a four-digit year: 7 characters as DMMYYYY, 8 as
                ' DDMMYYYY.
                Select Case Len(dateText)
                    Case 7
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 4, 4))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 2, 2))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 1))
                    Case 8
                        yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 5, 4))
                        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 3, 2))
                        dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 2))
                    Case Else
                        yearValue = 0
                        dayValue = 0
                        monthValue = 0
                End Select
                ParseDateToJulian = GetJulianDay(monthValue, dayValue, yearValue)
            Case 7
                ' Code 7: the first two characters are the year and the last two the month, with
                ' day 1.
                yearValue = SpecialFunctions.NormalizeNumericString(Left(dateText, 2))
                monthValue = SpecialFunctions.NormalizeNumericString(Right(dateText, 2))
                If yearValue >= AppGlobals.LineSpacing Then
                    ParseDateToJulian = GetJulianDay(monthValue, 1, 1900 + yearValue)
                Else
                    ParseDateToJulian = GetJulianDay(monthValue, 1, 2000 + yearValue)
                End If
            Case 8
                ' Code 8 is fixed YYMMDD: characters 1-2 are the year, 3-4 the month, 5-6 the day.
                yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 2))
                monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 3, 2))
                dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 5, 2))
                If yearValue >= AppGlobals.LineSpacing Then
                    ParseDateToJulian = GetJulianDay(monthValue, dayValue, 1900 + yearValue)
                Else
                    ParseDateToJulian = GetJulianDay(monthValue, dayValue, 2000 + yearValue)
                End If
            Case 9
                ' Code 9 is fixed YYYYMMDD: characters 1-4 are the year, 5-6 the month, 7-8 the
                ' day.
                yearValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 4))
                monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 5, 2))
                dayValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 7, 2))
                ParseDateToJulian = GetJulianDay(monthValue, dayValue, yearValue)
            Case 10
                ' Codes 10 and 11 take the text as a ready day number without any date arithmetic.
                ParseDateToJulian = SpecialFunctions.NormalizeNumericString(dateText)
            Case 11
                ParseDateToJulian = SpecialFunctions.NormalizeNumericString(dateText)
            Case 12
                ' Code 12 and any unlisted code read the first four characters as the year and the
                ' last two as the month, with day 1.
                yearValue = SpecialFunctions.NormalizeNumericString(Left(dateText, 4))
                monthValue = SpecialFunctions.NormalizeNumericString(Right(dateText, 2))
                ParseDateToJulian = GetJulianDay(monthValue, 1, yearValue)
            Case Else
                yearValue = SpecialFunctions.NormalizeNumericString(Left(dateText, 4))
                monthValue = SpecialFunctions.NormalizeNumericString(Right(dateText, 2))
                ParseDateToJulian = GetJulianDay(monthValue, 1, yearValue)
        End Select
    End Function

    '*****************************************************
    Function GetJulianDay(ByRef monthValue As Double, ByRef dayValue As Double, ByRef yearValue As Double) As Double
        ' Monat, Tag, Jahr
        If yearValue >= 1 And monthValue >= 1 And monthValue <= 12 And dayValue <= 31 And dayValue >= 1 Then
            ' Builds a day number from month, day and year in two steps. It first makes a rough
            ' count, then finds the weekday with an integer congruence and moves the rough count
            ' to the nearby day whose place in the 7-day cycle matches. Invalid parts (year < 1,
            ' month outside 1..12, day outside 1..31) give 0. Days beyond a month's end, such as
            ' day 31 of a 30-day month, are not rejected.
            Dim dayNumber As Double, shiftedMonth As Double, yearPart As Double, century As Double, weekday As Double
            ' Rough day count using a mean year of 365.2422 days and a mean month of 30.44 days.
            ' It is only an estimate, corrected below.
            dayNumber = Int(365.2422 * yearValue + 30.44 * (monthValue - 1) + dayValue + 1)
            ' A VB True converts to -1, so January and February become months 11 and 12 and are
            ' counted at the end of the previous year. Example: month 2 gives 2 - 2 - 12 * (-1) =
            ' 12.
            shiftedMonth = monthValue - 2 - 12 * CType(monthValue < 3, Integer)
            ' Adding the Boolean (-1 when true) takes one year off for January and February,
            ' matching the shifted month.
            yearPart = yearValue + (monthValue < 3)
            century = Int(yearPart / 100)
            ' Splits the shifted year into century and year within the century, the two inputs to
            ' the weekday sum.
            yearPart = yearPart - 100 * century
            weekday = Int(2.61 * shiftedMonth - 0.2) + dayValue + yearPart + Int(yearPart / 4)
            ' Adding 77, a multiple of 7, keeps the sum positive before Mod, so weekday ends in
            ' 1..7.
            weekday = (weekday + Int(century / 4) - century - century + 77) Mod 7 + 1
            ' yearPart is reused here as the rough count's remainder modulo 7.
            yearPart = dayNumber - 7 * Int(dayNumber / 7)
            ' Moves the rough count to the start of its 7-day block, adds the weekday, and
            ' subtracts 7 (True is -1) when that would overshoot. 1721060 then shifts the result
            ' onto the module's day scale.
            GetJulianDay = dayNumber - yearPart + weekday + 7 * (yearPart < weekday - 1) + 1721060
        Else
            GetJulianDay = 0
        End If
    End Function

    ''' <summary>
    ''' Finds month, day and year for a day number by searching with GetJulianDay. julianDay is
    ''' ByRef and used as scratch, so on return the caller's variable holds the day number of the
    ''' first of the found month, not the value passed in.
    ''' </summary>
    Sub JulianDayToDate(ByRef julianDay As Double, ByRef monthValue As Double, ByRef dayValue As Double, ByRef yearValue As Double)
        Dim targetDay As Double
        targetDay = julianDay
        ' Estimates the year from 365.25 days per year. The +1 makes the first guess high enough
        ' that the loop below only ever has to step back.
        yearValue = Int((julianDay - 1721060.5) / 365.25 + 1)
        monthValue = 1
        dayValue = 1
        julianDay = GetJulianDay(monthValue, dayValue, yearValue)
        ' Steps back until January 1 of yearValue is not after the target, giving the year that
        ' contains it.
        While julianDay > targetDay
            yearValue = yearValue - 1
            julianDay = GetJulianDay(monthValue, dayValue, yearValue)
        End While
        ' Estimates the month from 29 days per month, which tends to overshoot. It is capped at
        ' 12, and the loop below steps back to the right month.
        monthValue = Int((targetDay - julianDay) / 29 + 1)
        If monthValue > 12 Then monthValue = 12
        julianDay = GetJulianDay(monthValue, dayValue, yearValue)
        While julianDay > targetDay
            monthValue = monthValue - 1
            julianDay = GetJulianDay(monthValue, dayValue, yearValue)
        End While
        ' The day of the month is the distance from the first of the found month, counted from 1.
        dayValue = targetDay - julianDay + 1
    End Sub

    '************************************************************
    Function ConvertVariantToShort(ByRef value As Object, ByRef minValue As Integer, ByRef maxValue As Integer, ByRef defaultValue As Integer) As Integer
        ' Converts a late-bound value to a Short-range Integer within minValue..maxValue, falling
        ' back to defaultValue. Numeric text is floored before the range check, while numeric
        ' values are rounded by CShort. Example: the text "12.7" gives 12, while the Double 12.7
        ' gives 13.
        Dim numericValue As Object
        Select Case VarType(value)
            ' Empty, Null and object references take the default without any conversion.
            Case VariantType.Empty, VariantType.Null, VariantType.Object
                Return defaultValue
            Case VariantType.String
                If IsNumeric(value) Then
                    Dim truncated As Double
                    truncated = Int(SpecialFunctions.ToDoubleSafe(value))
                    If truncated < minValue Then
                        Return defaultValue
                    ElseIf truncated > maxValue Then
                        Return defaultValue
                    Else
                        Return CShort(truncated)
                    End If
                End If
                ' Text that is not numeric leaves the function here with the Integer default of 0,
                ' not defaultValue.
                Exit Function
            Case VariantType.Short, VariantType.Integer, VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Date
        End Select
        ' Numeric variant types fall through to here. Other types, such as Boolean, also reach the
        ' late-bound comparison.
        numericValue = value
        If minValue <= numericValue And numericValue <= maxValue Then
            Return CShort(numericValue)
        Else
            Return defaultValue
        End If
    End Function

    '************************************************************
    Function ParseYyMmDd(ByRef dateText As String) As Double
        ' Reads characters 1-2 as the month, 3-4 as the day and 5-6 as a two-digit year, then
        ' returns GetJulianDay of them. Day and year text are converted implicitly, so non-numeric
        ' characters there raise a conversion error.
        Dim yearValue As Double, dayValue As Double, result As Double, monthValue As Double
        monthValue = SpecialFunctions.NormalizeNumericString(Mid(dateText, 1, 2))
        dayValue = Mid(dateText, 3, 2)
        yearValue = Mid(dateText, 5, 2)
        ' Fixed pivot at 30: 30 becomes 1930 and 29 becomes 2029.
        If yearValue >= 30 Then
            yearValue = yearValue + 1900
        Else
            yearValue = yearValue + 2000
        End If
        result = GetJulianDay(monthValue, dayValue, yearValue)
        Return result
    End Function

    '*****************************************************************
    Sub InitializeFactorArrays(ByRef values As PassStructures.ValueArrays)
        ' Sizes both factor arrays to 0..5, so a record can hold factor indices 1 to 5.
        ReDim values.fValue(5), values.fAlphaValue(5)
    End Sub

    '*****************************************************
    ' Zu sortierenden Datensatz aufbauen
    Function BuildFactorLevels(ByRef levelCount As Integer, ByRef factorCount As Integer, ByRef factorFlags As Integer(), ByRef requiredMatches As Integer, ByRef levels As PassStructures.ValueArrays(), ByRef current As PassStructures.ValueArrays) As Integer
        ' Finds or adds the level whose flagged factor values match those of current, and returns
        ' its 1-based index. It returns 0 when a flagged factor holds text at or below the
        ' resource string compared against, or a numeric value equal to MinDoubleLimit. levels(1)
        ' and its arrays must already exist when levelCount is 0, and factorCount must not exceed
        ' 5.
        Dim candidate As PassStructures.ValueArrays
        Dim levelIndex As Integer, factorIndex As Integer
        Dim matchCount As Integer
        Dim foundLevel As Integer = 0

        InitializeFactorArrays(candidate)

        For factorIndex = 1 To factorCount
            If factorFlags(factorIndex) > 0 Then
                ' Builds a candidate from the flagged factors only. Empty, Null and object values
                ' become empty text rather than rejecting the record.
                Select Case VarType(current.fAlphaValue(factorIndex))
                    Case VariantType.Empty, VariantType.Null, VariantType.Object
                        candidate.fAlphaValue(factorIndex) = ""
                        Continue For
                    Case VariantType.String
                        ' Text passes only if it compares greater than the resource string;
                        ' otherwise the record gets no level.
                        If current.fAlphaValue(factorIndex) > StringTable5.GetResourceId(80413) Then
                            candidate.fAlphaValue(factorIndex) = current.fAlphaValue(factorIndex)
                            Continue For
                        Else
                            Return foundLevel
                        End If
                    Case VariantType.Short, VariantType.Integer, VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Date
                End Select
                candidate.fAlphaValue(factorIndex) = current.fAlphaValue(factorIndex)
                ' Numeric values are copied first, then checked against the missing marker.
                If current.fAlphaValue(factorIndex) = AppGlobals.MinDoubleLimit Then
                    Return foundLevel
                End If
            End If
        Next factorIndex

        ' The first accepted record creates level 1 directly and sets fValue to 1 for its flagged
        ' factors.
        If levelCount = 0 Then
            levelCount = 1
            For factorIndex = 1 To factorCount
                If factorFlags(factorIndex) > 0 Then
                    levels(levelCount).fAlphaValue(factorIndex) = candidate.fAlphaValue(factorIndex)
                    levels(levelCount).fValue(factorIndex) = 1
                End If
            Next factorIndex
            foundLevel = 1
            Return foundLevel
        End If

        foundLevel = 0
        ' Scans existing levels in order and takes the first whose consecutive flagged factors
        ' match. The count stops at the first mismatch, so requiredMatches is met only when every
        ' flagged factor up to that number agrees.
        For levelIndex = 1 To levelCount
            matchCount = 0
            For factorIndex = 1 To factorCount
                If factorFlags(factorIndex) > 0 Then
                    If VarType(current.fAlphaValue(factorIndex)) = VariantType.String Then
                        ' Text factors are compared trimmed, so padding does not create separate
                        ' levels. Other kinds go through the text-mode equality helper.
                        If Trim(candidate.fAlphaValue(factorIndex)) = Trim(levels(levelIndex).fAlphaValue(factorIndex)) Then
                            matchCount = matchCount + 1
                        Else
                            Exit For
                        End If
                    Else
                        If SearchUtilities.AreValuesEqualByKind(SpreadDefaults.ValueKind.Text, candidate.fAlphaValue(factorIndex), levels(levelIndex).fAlphaValue(factorIndex)) Then
                            matchCount = matchCount + 1
                        Else
                            Exit For
                        End If
                    End If
                End If
            Next factorIndex
            If matchCount = requiredMatches Then
                foundLevel = levelIndex
                Exit For
            End If
        Next levelIndex
        ' No level matched, so a new one is appended. The Preserve resizes keep earlier levels,
        ' and the new level's arrays are sized 0..5 before filling.
        If foundLevel = 0 Then
            levelCount = levelCount + 1
            foundLevel = levelCount
            ReDim Preserve levels(levelCount)
            ReDim Preserve levels(levelCount).fValue(5)
            ReDim Preserve levels(levelCount).fAlphaValue(5)
            For factorIndex = 1 To factorCount
                If factorFlags(factorIndex) > 0 Then
                    levels(foundLevel).fAlphaValue(factorIndex) = candidate.fAlphaValue(factorIndex)
                End If
            Next factorIndex
        End If
        Return foundLevel
    End Function

    '******************************************
    Sub TabulateFactorCounts(ByRef recordCount As Integer, ByRef factorCount As Integer, ByRef factorFlags As Integer(), ByRef levelCount As Integer, ByRef records As PassStructures.ValueArrays())

        ' For each flagged factor, numbers the records by the sorted distinct values of that
        ' factor's fAlphaValue and stores the group number in fValue. Example: values "c", "a",
        ' "c" sort to a, c, c and give groups 2, 1, 2.
        Dim factorIndex As Integer, recordIndex As Integer, groupNumber As Integer
        Dim lastValue As String
        Dim order() As Integer, sortValues() As Object

        For factorIndex = 1 To factorCount
            If factorFlags(factorIndex) > 0 Then
                ReDim sortValues(recordCount)
                ReDim order(recordCount)
                For recordIndex = 1 To recordCount
                    sortValues(recordIndex) = records(recordIndex).fAlphaValue(factorIndex)
                Next recordIndex
                ' Sorts indices only; sortValues keeps record order, which is why
                ' order(recordIndex) is used for both lookup and write-back.
                Call SortRoutines.ArgSortVariants(0, recordCount, sortValues, order)
                lastValue = ""
                groupNumber = 0
                For recordIndex = 1 To recordCount
                    ' Groups are numbered from 1 when the value changes. A leading run equal to
                    ' the empty starting lastValue keeps group 0.
                    If sortValues(order(recordIndex)) <> lastValue Then
                        lastValue = sortValues(order(recordIndex))
                        groupNumber = groupNumber + 1
                    End If
                    ' The group number goes into each record's original slot, so records stay in
                    ' their positions.
                    records(order(recordIndex)).fValue(factorIndex) = groupNumber
                Next recordIndex
                Array.Clear(sortValues, 0, sortValues.Length)
                Array.Clear(order, 0, order.Length)
            End If
        Next factorIndex
    End Sub

    '******************************************
    Public Sub AddItemsToComboBox(ByRef combo As ComboBox, ByRef items() As String, ByRef startIndex As Integer, ByRef count As Integer)
        ' Appends items(startIndex) through items(startIndex + count - 1). A count of 0 or less
        ' adds nothing, and existing items are kept.
        Dim index As Integer
        With combo
            For index = startIndex To startIndex + count - 1
                .Items.Add(items(index))
            Next index
        End With
    End Sub

    Public Sub AddItemsToListBox(ByRef list As ListBox, ByRef items() As String, ByRef startIndex As Integer, ByRef count As Integer)
        Dim index As Integer
        With list
            For index = startIndex To startIndex + count - 1
                .Items.Add(items(index))
            Next index
        End With
    End Sub

    ''' <summary>
    ''' Clears the combo box and refills it with the pieces of itemText, split at any of the
    ''' separator characters from resource string 268574. The pieces are taken from parts(1) up to
    ''' the count SplitByAnyChar returns.
    ''' </summary>
    Public Sub LoadComboFromKey(ByRef combo As ComboBox, ByVal itemText As String)
        Dim index As Integer, count As Integer
        Dim parts(1) As String
        count = TextUtilities.SplitByAnyChar(itemText, StringTable5.GetResourceId(268574), parts)
        combo.Items.Clear()
        With combo
            For index = 1 To count
                .Items.Add(parts(index))
            Next index
        End With
    End Sub

    Public Sub LoadComboFromIndex(ByRef combo As ComboBox, ByVal listIndex As Integer)
        Dim index As Integer, count As Integer
        Dim parts(1) As String
        ' Same as LoadComboFromKey, but the text comes from AppGlobals.LabelList at listIndex.
        count = TextUtilities.SplitByAnyChar(AppGlobals.LabelList(listIndex), StringTable5.GetResourceId(268574), parts)
        combo.Items.Clear()
        With combo
            For index = 1 To count
                .Items.Add(parts(index))
            Next index
        End With
    End Sub

    Public Sub LoadListFromIndex(ByRef list As ListBox, ByVal listIndex As Integer)
        Dim index As Integer, count As Integer
        Dim parts(1) As String
        ' List-box form of LoadComboFromIndex: clears the box, then adds each split piece from
        ' parts(1) onwards.
        count = TextUtilities.SplitByAnyChar(AppGlobals.LabelList(listIndex), StringTable5.GetResourceId(268574), parts)
        list.Items.Clear()
        For index = 1 To count
            list.Items.Add(parts(index))
        Next index
    End Sub

    ''' <summary>
    ''' Chooses the text to show for a factor. Mode 0 uses the name only. Mode 1 uses the label, or
    ''' the name when the label is empty. Any other mode shows the label and also returns the name
    ''' separately when a label exists, otherwise just the name.
    ''' </summary>
    Public Sub GetFactorLabelAndName(ByRef mode As Integer, ByRef factor As PassStructures.FactorType, ByRef displayText As Object, ByRef nameText As Object)
        Select Case mode
            Case 0
                nameText = ""
                displayText = factor.VarName
            Case 1
                nameText = ""
                displayText = factor.VarLabel
                If displayText = "" Then
                    displayText = factor.VarName
                End If
            Case Else
                ' A string comparison with "" is true for any non-empty label.
                If factor.VarLabel > "" Then
                    nameText = factor.VarName
                    displayText = factor.VarLabel
                Else
                    nameText = ""
                    displayText = factor.VarName
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Maps 1..12 to their resource strings, and any other number to one shared fallback resource
    ''' string.
    ''' </summary>
    Public Function GetMonthName(ByRef monthNumber As Integer) As String
        Select Case monthNumber
            Case 1
                Return StringTable5.GetResourceId(314160)
            Case 2
                Return StringTable5.GetResourceId(314175)
            Case 3
                Return StringTable5.GetResourceId(314192)
            Case 4
                Return StringTable5.GetResourceId(314203)
            Case 5
                Return StringTable5.GetResourceId(314214)
            Case 6
                Return StringTable5.GetResourceId(314221)
            Case 7
                Return StringTable5.GetResourceId(314230)
            Case 8
                Return StringTable5.GetResourceId(314239)
            Case 9
                Return StringTable5.GetResourceId(314252)
            Case 10
                Return StringTable5.GetResourceId(314271)
            Case 11
                Return StringTable5.GetResourceId(314286)
            Case 12
                Return StringTable5.GetResourceId(314303)
            Case Else
                Return StringTable5.GetResourceId(314320)
        End Select
    End Function
End Module
End Namespace
