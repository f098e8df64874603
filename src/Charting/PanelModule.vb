' Opens the window for a chosen problem code and keeps at most six problems open. It also parses
' value lists or start/end/step ranges, strips disallowed characters from a panel's name, and
' decodes formatting codes at the end of sheet captions. Field enabling works as a chain:
' LoadDataSet turns a data set into blocks and links each sheet it lists back to its own sheet.
' DispatchPanelState or UpdateEntryState then sets each sheet's State, and ApplyPanelEntry uses
' that State as a block number to enable or disable controls on a PanelFrm. Because
' ApplyPanelEntry reads those links, LoadDataSet must have run for every data set involved before
' it. Shared state lives in AppGlobals: the RegionRecords flags and the PanelForms array.
Option Strict Off
Option Explicit On

Imports System.Math
Imports PASS_2010

Namespace Charting
Partial Module PanelModule
    ''' <summary>
    ''' Counts open problems by adding the Entered flags of records 1 to MaxRecords.
    ''' OpenSelectedForm compares this total with 6, and every flag set in this module is 0 or 1.
    ''' </summary>
    Public Function SumFlags() As Integer
        Dim Count As Integer
        Count = 0
        For ProcNum As Integer = 1 To AppGlobals.MaxRecords
            Count += AppGlobals.RegionRecords(ProcNum).Entered
        Next
        SumFlags = Count
    End Function

    ''' <summary>
    ''' ProcNum picks the window. Six codes open a fixed form, Intro and Panel open the procedure
    ''' window or the main form, and any other code gets its own PanelFrm stored in
    ''' PanelForms(ProcNum). ProcNum also indexes RegionRecords, so it must lie within that array.
    ''' </summary>
    Public Sub OpenSelectedForm(ByRef ProcNum As Integer)
        Dim Response As Microsoft.VisualBasic.MsgBoxResult

        '  Process parameters for known screens
        ShowWaitCursor()
        ' The limit only blocks new problems. A form whose Entered flag is already set can be
        ' reopened even when six are open, and so can the procedure window and the spreadsheet, which no flag counts.
        If SumFlags() >= 6 And AppGlobals.RegionRecords(ProcNum).Entered = 0 And ProcNum <> FormCode.Intro And ProcNum <> FormCode.Panel Then
            ' The cursor is reset before the message box so that the warning does not appear under
            ' a wait cursor.
            Cursor.Current = Cursors.Default
            Response = MsgBox("PASS can simultaneously analyze a maximum of 6 problems.", MsgBoxStyle.Exclamation, "PASS")
            Exit Sub
        End If

        Select Case ProcNum
        Case FormCode.ProbCalc
            ' Fixed forms only get their flag set. The instance comes from My.Forms, so reopening
            ' shows the same default instance.
            AppGlobals.RegionRecords(ProcNum).Entered = 1
            AppHelpers.RestoreAndShow(My.Forms.ProbCalcFrm)
        Case FormCode.Sigma
            AppGlobals.RegionRecords(ProcNum).Entered = 1
            AppHelpers.RestoreAndShow(My.Forms.SigmaFrm)
        Case FormCode.ChiSquare
            AppGlobals.RegionRecords(ProcNum).Entered = 1
            AppHelpers.RestoreAndShow(My.Forms.ChiSquareFrm)
        Case FormCode.OddsRatio
            AppGlobals.RegionRecords(ProcNum).Entered = 1
            AppHelpers.RestoreAndShow(My.Forms.OddsRatioFrm)
        Case FormCode.Survive
            AppGlobals.RegionRecords(ProcNum).Entered = 1
            AppHelpers.RestoreAndShow(My.Forms.SurviveFrm)
        Case FormCode.Means2Sm
            AppGlobals.RegionRecords(ProcNum).Entered = 1
            AppHelpers.RestoreAndShow(My.Forms.Means2SmFrm)
        Case FormCode.Intro
            My.Forms.ProcedureWindow.ShowWindow()
        Case FormCode.Panel
            StatTransferBridge.ShowMainForm()

        Case Else
            ' A panel is built only on first entry. After that the PanelFrm stored in
            ' PanelForms(ProcNum) is shown again with its current contents.
            If AppGlobals.RegionRecords(ProcNum).Entered = 0 Then
                'Set the problem entered flag at the very beginning
                AppGlobals.RegionRecords(ProcNum).Entered = 1
                'Now initialize the frouter panel
                AppGlobals.PanelForms(ProcNum) = New PanelFrm
                ' Only panels created here set InUse; the fixed forms above set Entered alone.
                AppGlobals.RegionRecords(ProcNum).InUse = 1
                ' Processing pending messages with DoEvents can reset Cursor.Current, so the wait
                ' cursor is set again after each call.
                Application.DoEvents()
                ShowWaitCursor()
                With AppGlobals.PanelForms(ProcNum)
                    ' ProcIdNum is assigned before Panel_Init is called, so it is already set
                    ' while the panel initialises.
                    .ProcIdNum = ProcNum  'This is the procnum
                    Application.DoEvents()
                    ShowWaitCursor()
                    .Panel_Init()
                    Application.DoEvents()
                    ShowWaitCursor()
                End With
                'End of else initialize the generic frontrouter panel
            End If
            ' Runs both for a panel just built and for one reused from PanelForms.
            AppHelpers.RestoreAndShow(AppGlobals.PanelForms(ProcNum))
        End Select
        Cursor.Current = Cursors.Default
    End Sub
    ' Sets Cursor to a Wait Cursor until everthing catches up...
    Public Sub ShowWaitCursor()
        Cursor.Current = Cursors.WaitCursor  'Sets Cursor to a Wait Cursor until everthing catches up...
    End Sub
    'Bounds "x" in the closed interval [a, b]
    Public Function MinimumOfThree(ByRef X As Double, ByRef A As Double, ByRef B As Double) As Double
        ' Clamps X into [A, B]. For example, X=5, A=0, B=3 gives 3. If A > B, the upper test runs
        ' last and wins: X=1, A=4, B=2 gives 2.
        Dim Result As Double = X
        If (Result < A) Then Result = A
        If (Result > B) Then Result = B
        MinimumOfThree = Result
    End Function
    ''' <summary>
    ''' Returns the number of values placed in VarList(1..count), with index 0 unused, or 0 with
    ''' ErrMsg set on failure. On failure VarList may already be resized or partly filled. Single
    ''' mode is chosen when the magnitude of ListMode equals SingleMode, and a negative ListMode
    ''' skips the final sort.
    ''' </summary>
    Public Function ParseIntervalSpec(ByRef StrToParse As String, ByRef vARMaX As Double, ByRef VarMin As Double, ByRef VarList() As Double, ByRef ListMode As Integer, ByRef SingleMode As Integer, ByRef ErrMsg As String) As Integer
        'Parses either a list of numbers or a start/end/step range into VarList
        'and returns the number of values found
        Dim ErrFlag As Integer
        Dim StepVal, EndVal, StartVal As Double
        Dim StepDelimPos, RangeDelimPos, StrLen As Integer
        Dim StartStr, EndStr, StepStr As String
        Dim StepCount, MaxSteps, NumVals, Co As Integer
        Dim CurVal As Double
        Dim Items() As String
        Dim UpStr As String

        '  A single value is the middle of the allowed interval
        If Abs(ListMode) = SingleMode Then
            ' Example: VarMin=0, VarMax=10 gives the single value 5. A huge VarMax such as 1e300
            ' gives a midpoint above 1e50, so the value becomes VarMin+10, here 10.
            NumVals = 1
            ReDim VarList(NumVals)
            VarList(1) = (VarMin + vARMaX) / 2
            If VarList(1) > 1.0E+50 Then VarList(1) = VarMin + 10
            ParseIntervalSpec = NumVals
            Exit Function
        End If

        UpStr = UCase(StrToParse)
        ' Cleared only after the single-value branch, so that branch leaves ErrMsg as the caller
        ' passed it.
        ParseIntervalSpec = 0
        ErrMsg = ""
        ' InStr gives 1-based positions, with 0 meaning the text was not found.
        StepDelimPos = InStr(UpStr, StringTable5.GetResourceId(317735))
        RangeDelimPos = InStr(UpStr, StringTable5.GetResourceId(317740))
        ' Finding either delimiter selects range mode, and from then on both delimiters are
        ' required.
        If StepDelimPos + RangeDelimPos > 0 Then
            '  Range given by start, end and step
            If StepDelimPos = 0 Or RangeDelimPos = 0 Then
                ErrMsg = UpStr + StringTable5.GetResourceId(317745)
                Exit Function
            End If
            StrLen = Len(UpStr)
            ' The start text runs up to the range delimiter. The end text begins two characters
            ' after that delimiter and stops before the step delimiter. The step text is
            ' everything from one character past the step delimiter. So the step part must come
            ' after the end part, or EndStr is empty and parsing fails.
            If RangeDelimPos > 1 Then
                StartStr = Left(UpStr, RangeDelimPos - 1)
            Else
                StartStr = ""
            End If
            If StepDelimPos > RangeDelimPos + 2 Then
                EndStr = Mid(UpStr, RangeDelimPos + 2, StepDelimPos - RangeDelimPos - 2)
            Else
                EndStr = ""
            End If
            If StrLen > StepDelimPos + 1 Then
                StepStr = Right(UpStr, StrLen - StepDelimPos - 1)
            Else
                StepStr = ""
            End If
            ' A zero step is rejected here, since repeated additions of it could never reach the
            ' end.
            If StartStr = "" Or EndStr = "" Or StepStr = "" Or SpecialFunctions.NormalizeNumericString(StepStr) = 0 Then
                ErrMsg = StringTable5.GetResourceId(317828) + UpStr
                Exit Function
            End If
            SpecialFunctions.ToDoubleOrZero(StartStr, StartVal, ErrFlag)
            SpecialFunctions.ToDoubleOrZero(EndStr, EndVal, ErrFlag)
            If EndVal = StartVal Then
                ErrMsg = StringTable5.GetResourceId(317893) + UpStr
                Exit Function
            End If
            SpecialFunctions.ToDoubleOrZero(StepStr, StepVal, ErrFlag)
            ' Reversed ranges are accepted: after the swap and Abs, the walk always climbs from
            ' the smaller bound by a positive step.
            If StartVal > EndVal Then SpecialFunctions.SwapDoubleValues(StartVal, EndVal)
            StepVal = Abs(StepVal)
            MaxSteps = 1000
            CurVal = StartVal - StepVal
            StepCount = 0
            ' Counts steps until the sum reaches or passes EndVal. Example: start 1, end 2, step
            ' 0.3 visits 1, 1.3, 1.6, 1.9, 2.2 and stops with StepCount 5.
            Do
                CurVal += StepVal
                StepCount += 1
            Loop Until StepCount >= MaxSteps Or CurVal >= EndVal
            ' Hitting 1000 steps counts as an error even when the last step met the end exactly.
            If StepCount = MaxSteps Then
                ErrMsg = StringTable5.GetResourceId(317936) + UpStr
                Exit Function
            End If
            ' The last step is kept only if it lands within an absolute 1e-15 of EndVal, otherwise
            ' it overshot and is dropped. In the 0.3 example, 2.2 is dropped, giving 4 values.
            ' Start 1, end 2, step 0.5 lands on 2 exactly, giving 3 values.
            If Abs(CurVal - EndVal) > 1.0E-15 Then
                NumVals = StepCount - 1
            Else
                NumVals = StepCount
            End If
            ' The values are rebuilt by the same repeated addition, so they match the ones counted
            ' above, rounding included.
            CurVal = StartVal - StepVal
            ReDim VarList(NumVals)
            For Co = 1 To NumVals
                CurVal += StepVal
                VarList(Co) = CurVal
            Next
        Else
            '  List of separate values
            ReDim Items(0)
            ' Items is filled from index 1, and the return value is its count.
            NumVals = TextUtilities.NormalizeAndSplit(UpStr, Items)
            If NumVals < 1 Then
                ErrMsg = StringTable5.GetResourceId(317995)
                Exit Function
            End If
            ReDim VarList(NumVals)
            For Co = 1 To NumVals
                SpecialFunctions.ToDoubleOrZero(Items(Co), VarList(Co), ErrFlag)
                If ErrFlag = 1 Then
                    ErrMsg = StringTable5.GetResourceId(318072) + Items(Co) + StringTable5.GetResourceId(318099) + UpStr
                    Exit Function
                End If
            Next
        End If

        '  Check each value against the bounds
        For Co = 1 To NumVals
            If Abs(ListMode) <> SingleMode Then
                If VarList(Co) < VarMin Or VarList(Co) > vARMaX Then
                    ErrMsg = StringTable5.GetResourceId(318108) + CStr(VarList(Co)) + StringTable5.GetResourceId(318127)
                    Exit Function
                End If
            End If
        Next
        ' Sorting happens only after all values pass the bounds check. Range output already
        ' climbs, so the sort mainly affects lists.
        If NumVals > 1 And ListMode >= 0 Then SortRoutines.SortDoubles(NumVals, VarList)
        ParseIntervalSpec = NumVals
    End Function

    ''' <summary>
    ''' Cuts the panel's txtProcNum text to ResultCount characters and reports each disallowed
    ''' character in a message box. It passes each one to RemoveFirst and then writes the result
    ''' back to the same text box.
    ''' </summary>
    Public Sub ExtractAlphanumericText(ByRef frontrouterPanel As PanelFrm)
        Dim tempstr As String
        Dim BadChar As String
        Dim CharVal, DecVal, TempHold As Integer
        Dim Char_Count, CharPt As Integer
        ' Sized to ResultCount, and the text is cut to that length first, so every flagged
        ' character has a slot. Index 0 is unused.
        Dim CharList(AppGlobals.ResultCount) As Object
        'Set formatting holds to zero
        CharVal = 0
        tempstr = Left(CStr(frontrouterPanel.Controls("txtProcNum").Text), AppGlobals.ResultCount)
        Char_Count = Len(tempstr)

        '  Parse output window name for wierd character and remove them all- "-","\" etc...
        'Check for wierd characters and form list and count
        For CharPt = 1 To Char_Count
            DecVal = Asc(Mid(tempstr, CharPt, 1))
            TempHold = DecVal
            ' Allowed ASCII codes are 48-57 for digits, 65-90 and 97-122 for letters, and 95 for
            ' underscore. Anything else, spaces included, is flagged.
            If Not ((TempHold >= 48 And TempHold <= 57) Or (TempHold >= 65 And TempHold <= 90) Or (TempHold = 95) Or (TempHold >= 97 And TempHold <= 122)) Then
                CharVal += 1
                CharList(CharVal) = DecVal 'Make the wierd character one list
            End If
        Next CharPt
        'Report each character to as being wierd
        For CharPt = 1 To CharVal
            ' A character that occurs several times is listed, reported and passed to RemoveFirst
            ' once per occurrence.
            BadChar = Chr(CharList(CharPt))
            Cursor.Current = Cursors.Default
            Dim Response As MsgBoxResult
            Response = MsgBox("Character " + BadChar + " Not Allowed In File Name Deleted.", MsgBoxStyle.OkOnly)
            FormattingHelpers.RemoveFirst(tempstr, BadChar)
        Next CharPt

        'Now That The Name Is Clean Make assign the name to the window
        frontrouterPanel.Controls("txtProcNum").Text = CStr(tempstr)
    End Sub

    ''' <summary>
    ''' Fills Entry from Sheet.Caption. Name gets the caption without its trailing five-character
    ''' code, and a valid code also sets ColorIndex, FontStyleBoldOrNot and Sheet.ForeColor.
    ''' </summary>
    Public Sub ParseLabelCode(ByRef Sheet As PassStructures.WorksheetData, ByRef Entry As PassStructures.NamedEntry)
        Dim CodeStr As String
        Dim LabelStr As String = Sheet.Caption
        Dim CodeNum As Integer
        Entry.Name = LabelStr
        Entry.FontStyleBoldOrNot = 0
        Entry.ColorIndex = 0
        If Len(LabelStr) > 0 Then
            ' If the marker appears in the caption but not at the start of its last five
            ' characters, Name stays the full caption.
            If InStr(LabelStr, StringTable5.GetResourceId(318243)) <> 0 Then
                ' The code is the last five characters and must begin with the marker. Codes
                ' 100-115 give ColorIndex 0-15 with FontStyleBoldOrNot 0, and codes 200-215 give ColorIndex 0-15 with FontStyleBoldOrNot
                ' -1; for example, 207 gives ColorIndex 7 and FontStyleBoldOrNot -1. Any other code leaves ColorIndex 0,
                ' FontStyleBoldOrNot 0 and ForeColor unchanged, though the name is still shortened.
                CodeStr = Right(LabelStr, 5)
                If Left(CodeStr, 2) = StringTable5.GetResourceId(318243) Then
                    FormattingHelpers.RemoveFirst(CodeStr, StringTable5.GetResourceId(78956))
                    Entry.Name = Left(LabelStr, Len(LabelStr) - 5)
                    ' A code that is not numeric after RemoveFirst keeps the zero defaults set
                    ' above.
                    If IsNumeric(CodeStr) Then
                        CodeNum = CInt(SpecialFunctions.NormalizeNumericString(CodeStr))
                        Select Case CodeNum
                            Case 100 To 115
                                Entry.ColorIndex = CodeNum - 100
                                ' ValueTable must hold entries 0 to 15 for these lookups.
                                Sheet.ForeColor = AppGlobals.ValueTable(Entry.ColorIndex)
                                Entry.FontStyleBoldOrNot = 0
                            Case 200 To 215
                                Entry.ColorIndex = CodeNum - 200
                                Sheet.ForeColor = AppGlobals.ValueTable(Entry.ColorIndex)
                                Entry.FontStyleBoldOrNot = -1
                        End Select
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' CInt rounds to the nearest whole number with halves going to even, so "2.5" gives 2 and
    ''' "3.5" gives 4. When there are more than two items, only the first two are read.
    ''' </summary>
    Public Sub ParseRoundedPair(ByRef StrToParse As String, ByRef ValStart As Integer, ByRef valEnd As Integer)
        ' Parses up to two whole numbers from string if there is one number
        ' returns it in both "start" and "end" variables
        Dim RStr() As String = Nothing
        Dim StCounter As Integer
        StCounter = TextUtilities.SplitOnDelimiter(StrToParse, RStr)
        If StCounter = 1 Then
            ValStart = CInt(SpecialFunctions.NormalizeNumericString(StrToParse))
            valEnd = ValStart
        Else
            ValStart = CInt(SpecialFunctions.NormalizeNumericString(RStr(1)))
            valEnd = CInt(SpecialFunctions.NormalizeNumericString(RStr(2)))
        End If
    End Sub

    ''' <summary>
    ''' Sets State, the block number that ApplyPanelEntry applies. State is 1 or 2, decided from
    ''' Values(0) according to Kind. It is 0 when the sheet has no blocks or Kind is unknown, and
    ''' then ApplyPanelEntry does nothing.
    ''' </summary>
    Public Sub UpdateEntryState(ByRef Sheet As PassStructures.WorksheetData)
        If Sheet.NumBlocks > 0 Then
            Select Case Sheet.Kind
                Case 0
                    If UCase(Trim(CStr(Sheet.Values(0)))) = StringTable5.GetResourceId(318248) Then
                        Sheet.State = 2
                    Else
                        Sheet.State = 1
                    End If
                Case 1
                    If Len(Trim(CStr(Sheet.Values(0)))) > 0 Then
                        Sheet.State = 2
                    Else
                        Sheet.State = 1
                    End If
                Case 2
                    If Len(Trim(CStr(Sheet.Values(0)))) > 0 Then
                        ' Val reads only a leading number, so "0" or text without a leading number
                        ' gives State 1, while "3abc" gives 2.
                        If Val(Sheet.Values(0)) <> 0 Then
                            Sheet.State = 2
                        Else
                            Sheet.State = 1
                        End If
                    Else
                        Sheet.State = 1
                    End If
                Case Else
                    Sheet.State = 0
            End Select
        Else
            Sheet.State = 0
        End If
    End Sub

    ''' <summary>
    ''' Parses a data set for sheet SheetNum into one block per group. Each block lists every
    ''' distinct value in the set, with Group 0 where the group holds it and 1 where it does not.
    ''' The values are sheet numbers, and each listed sheet receives SheetNum in its Links. Example:
    ''' groups holding 1,2 and 2,3 give values 1,2,3, with Group 0,0,1 in block 1 and 1,0,0 in block
    ''' 2, and sheets 1, 2 and 3 each gain a link to SheetNum.
    ''' </summary>
    Public Sub LoadDataSet(ByRef DataStr As String, ByRef SheetNum As Integer, ByRef Sheets() As PassStructures.WorksheetData)
        Dim Groups() As String = Nothing
        Dim Items() As String = Nothing
        Dim UniqueCount As Integer
        Dim UniqueVals() As Double = Nothing
        Dim GrpNum As Integer
        Dim LinkedSheet As Short
        Dim ItemNum, IntVal, ItemCount, TotalCount As Integer
        Dim TrimStr As String
        ' Holds at most 5000 values across all groups, filled from index 1.
        Dim AllVals(5000) As Double

        TrimStr = Trim(DataStr)
        If Len(TrimStr) = 0 Then
            Sheets(SheetNum).NumBlocks = 0
            Exit Sub
        End If
        Sheets(SheetNum).NumBlocks = TextUtilities.SplitByAnyChar(TrimStr, StringTable5.GetResourceId(55867), Groups)
        ' Blocks is sized before a leading kind group is dropped, so in that case one slot stays
        ' spare.
        ReDim Sheets(SheetNum).Blocks(Sheets(SheetNum).NumBlocks)
        If Sheets(SheetNum).NumBlocks > 0 Then
            '  A leading marker gives the kind of the data set in the first group
            If Left(TrimStr, 1) = StringTable5.GetResourceId(310744) Then
                FormattingHelpers.RemoveFirst(Groups(1), StringTable5.GetResourceId(310744))
                FormattingHelpers.RemoveFirst(Groups(1), StringTable5.GetResourceId(318259))
                ' Kind comes from Val of what is left of the first group. The remaining groups
                ' then shift down one place so that Groups again starts at index 1.
                Sheets(SheetNum).Kind = CInt(Val(Groups(1)))
                Sheets(SheetNum).NumBlocks = Sheets(SheetNum).NumBlocks - 1
                ReDim Items(Sheets(SheetNum).NumBlocks)
                For GrpNum = 1 To Sheets(SheetNum).NumBlocks
                    Items(GrpNum) = Groups(GrpNum + 1)
                Next
                ReDim Groups(Sheets(SheetNum).NumBlocks)
                For GrpNum = 1 To Sheets(SheetNum).NumBlocks
                    Groups(GrpNum) = Items(GrpNum)
                Next
            Else
                Sheets(SheetNum).Kind = 0
            End If
        End If

        '  Collect all values of all groups
        TotalCount = 0
        For GrpNum = 1 To Sheets(SheetNum).NumBlocks
            ItemCount = TextUtilities.SplitOnDelimiter(Groups(GrpNum), Items)
            For ItemNum = 1 To ItemCount
                TotalCount += 1
                ' Values are rounded to whole numbers here, and the entry values are later stored as Short.
                IntVal = CInt(Val(Items(ItemNum)))
                AllVals(TotalCount) = IntVal
            Next
        Next
        ' Trimmed to the number of values actually read before the distinct values are extracted.
        ReDim Preserve AllVals(TotalCount)
        AppHelpers.ExtractUniqueSeries(TotalCount, AllVals, UniqueCount, UniqueVals)

        '  Mark for each group the values it does not hold
        For GrpNum = 1 To Sheets(SheetNum).NumBlocks
            With Sheets(SheetNum).Blocks(GrpNum)
                ItemCount = TextUtilities.SplitOnDelimiter(Groups(GrpNum), Items)
                .Count = UniqueCount
                ReDim .Entries(UniqueCount)
                For ItemNum = 1 To UniqueCount
                    .Entries(ItemNum).Value = CShort(UniqueVals(ItemNum))
                    ' Every block lists every unique value in the data set, so all blocks share
                    ' the same Count and Value order.
                    .Entries(ItemNum).Group = 1
                Next
                For ItemNum = 1 To ItemCount
                    ' Each value the group holds is looked up among the distinct values, and its
                    ' entry is set back to 0.
                    IntVal = SearchUtilities.FindIndexAscendingInclusive(UniqueCount, UniqueVals, Val(Items(ItemNum)))
                    .Entries(IntVal).Group = 0
                Next
            End With
        Next

        '  Link this data set to the sheets it refers to
        For GrpNum = 1 To 1
            For ItemNum = 1 To Sheets(SheetNum).Blocks(GrpNum).Count
                LinkedSheet = Sheets(SheetNum).Blocks(GrpNum).Entries(ItemNum).Value
                With Sheets(LinkedSheet)
                    ' Links grows one slot at a time and stays 1-based.
                    If .LinkCount >= .LinkCapacity Then
                        .LinkCapacity += 1
                        ReDim Preserve .Links(.LinkCapacity)
                    End If
                    .LinkCount += 1
                    IntVal = .LinkCount
                    .Links(IntVal).Value = CShort(SheetNum)
                End With
            Next
        Next
    End Sub

    Public Sub CopyCountsToArray(ByRef Direction As Integer, ByRef Block As PassStructures.BlockInfo, ByRef Counts() As Integer)
        Dim Idx As Integer
        ' Direction 0 saves the Group values into Counts and clears them. Any other Direction
        ' restores from Counts, which must then hold at least Block.Count + 1 elements.
        If Direction = 0 Then
            ' Counts is resized with index 0 unused. A save followed by a restore with the same
            ' Counts puts back the original Group values.
            ReDim Counts(Block.Count)
            For Idx = 1 To Block.Count
                Counts(Idx) = Block.Entries(Idx).Group
                Block.Entries(Idx).Group = 0
            Next
        Else
            For Idx = 1 To Block.Count
                Block.Entries(Idx).Group = Counts(Idx)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mode picks how State is set before ApplyPanelEntry runs. Modes 0 and 2 use Values(0)+1 as
    ''' the block number, mode 1 hands off to UpdateEntryState and Kind, and modes 3 to 6 give 2
    ''' when Values(0) has text and 1 otherwise. Any other mode changes nothing.
    ''' </summary>
    Public Sub DispatchPanelState(ByRef Mode As Integer, ByRef SheetNum As Short, ByRef Sheets() As PassStructures.WorksheetData, ByRef FrontPanel As PanelFrm)
        Select Case Mode
            Case 0
                ' Mode 0 stores State even when the sheet has no blocks, and applies it only when
                ' it names an existing block. For example, Values(0)=1 gives State 2, which needs
                ' at least two blocks.
                Sheets(SheetNum).State = Sheets(SheetNum).Values(0) + 1
                If Sheets(SheetNum).NumBlocks > 0 Then
                    If Sheets(SheetNum).State <= Sheets(SheetNum).NumBlocks Then
                        ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                    End If
                End If
            Case 1
                If Sheets(SheetNum).NumBlocks > 0 Then
                    UpdateEntryState(Sheets(SheetNum))
                    If Sheets(SheetNum).State > 0 Then
                        ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                    End If
                End If
            Case 2
                If Sheets(SheetNum).NumBlocks > 0 Then
                    Sheets(SheetNum).State = Sheets(SheetNum).Values(0) + 1
                    ' Mode 2 leaves the range check to ApplyPanelEntry, which returns early when
                    ' State is out of range.
                    ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                End If
            Case 3
                If Sheets(SheetNum).NumBlocks > 0 Then
                    If Len(Trim(CStr(Sheets(SheetNum).Values(0)))) > 0 Then
                        Sheets(SheetNum).State = 2
                    Else
                        Sheets(SheetNum).State = 1
                    End If
                    If Sheets(SheetNum).State > 0 Then
                        ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                    End If
                End If
            Case 4
                If Sheets(SheetNum).NumBlocks > 0 Then
                    If Len(Trim(CStr(Sheets(SheetNum).Values(0)))) > 0 Then
                        Sheets(SheetNum).State = 2
                    Else
                        Sheets(SheetNum).State = 1
                    End If
                    If Sheets(SheetNum).State > 0 Then
                        ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                    End If
                End If
            Case 5
                If Sheets(SheetNum).NumBlocks > 0 Then
                    If Len(Trim(CStr(Sheets(SheetNum).Values(0)))) > 0 Then
                        Sheets(SheetNum).State = 2
                    Else
                        Sheets(SheetNum).State = 1
                    End If
                    If Sheets(SheetNum).State > 0 Then
                        ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                    End If
                End If
            Case 6
                If Sheets(SheetNum).NumBlocks > 0 Then
                    If Len(Trim(CStr(Sheets(SheetNum).Values(0)))) > 0 Then
                        Sheets(SheetNum).State = 2
                    Else
                        Sheets(SheetNum).State = 1
                    End If
                    If Sheets(SheetNum).State > 0 Then
                        ApplyPanelEntry(SheetNum, Sheets, FrontPanel)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enables the fields that the data set of Sheets(SheetNum) holds in the group of its current
    ''' State and disables the others it lists (LoadDataSet marks those with Group 1). A field that
    ''' several data sets list stays enabled only while none of them disables it.
    ''' </summary>
    Public Sub ApplyPanelEntry(ByRef SheetNum As Short, ByRef Sheets() As PassStructures.WorksheetData, ByRef FrontPanel As PanelFrm)
        Dim ItemNum, LinkNum, EntryNum, Target, Source, IsOn As Integer
        ' State must name an existing block. A State of 0 from UpdateEntryState, or an
        ' out-of-range Values(0)+1, ends the call here.
        If Sheets(SheetNum).State < 1 Or Sheets(SheetNum).State > Sheets(SheetNum).NumBlocks Then Exit Sub
        ' Block 1 is walked because every block of the set lists the same values, each of them a
        ' sheet number.
        For ItemNum = 1 To Sheets(SheetNum).Blocks(1).Count
            Target = Sheets(SheetNum).Blocks(1).Entries(ItemNum).Value
            ' Continuing the LoadDataSet example, State 1 disables sheet 3. Sheets 1 and 2 stay on
            ' unless another linked data set disables them.
            IsOn = 1
            ' Target's Links hold every data set that listed it, this one included. A single set
            ' whose current block gives Target Group 1 is enough to switch it off.
            For LinkNum = 1 To Sheets(Target).LinkCount
                Source = Sheets(Target).Links(LinkNum).Value
                With Sheets(Source)
                    If .State >= 1 And .State <= .NumBlocks Then
                        For EntryNum = 1 To .Blocks(.State).Count
                            If .Blocks(.State).Entries(EntryNum).Value = Target And .Blocks(.State).Entries(EntryNum).Group = 1 Then IsOn = 0
                        Next
                    End If
                End With
            Next
            ' The 1 or 0 result is stored on the sheet as well as applied to its controls.
            Sheets(Target).IsEnabled = IsOn
            With FrontPanel
                ' Any of the control arrays may lack an entry for Target, so each one is checked
                ' for Nothing before use.
                If .Textbox1(Target) IsNot Nothing Then .Textbox1(Target).Enabled = (IsOn = 1)
                If .Combobox1(Target) IsNot Nothing Then .Combobox1(Target).Enabled = (IsOn = 1)
                If .Checkbox1(Target) IsNot Nothing Then .Checkbox1(Target).Enabled = (IsOn = 1)
                If .Label1(Target) IsNot Nothing Then .Label1(Target).Enabled = (IsOn = 1)
                If .Button1(Target) IsNot Nothing Then .Button1(Target).Enabled = (IsOn = 1)
            End With
        Next
    End Sub

    ''' <summary>
    ''' ProcNum codes that OpenSelectedForm routes to fixed windows. Intro and Panel are also exempt
    ''' from the six-problem limit. Help has no case of its own there, so it takes the generic panel
    ''' branch.
    ''' </summary>
    Public Enum FormCode
        Intro = 62
        ProbCalc = 72
        Panel = 73
        Means2Sm = 75
        Sigma = 137
        ChiSquare = 138
        OddsRatio = 144
        Help = 199
        Survive = 305
    End Enum
End Module
End Namespace
