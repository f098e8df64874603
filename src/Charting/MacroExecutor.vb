' Interprets one macro step per call. ExecuteCommand reads the entry of
' AppGlobals.ColorSettings.Macros at CurrentIndex and dispatches on its Command code. The commands
' run procedure panels, compare or compute values, write text to the report, save or load output
' files, move windows, and read or fill spreadsheet cells. Macro variables live in
' ColorSettings.ActionList, and each one keeps both a numeric Value and a Text form, so most
' writes set both. Steps with bad arguments set Err.Description to a resource text plus the step's
' Value and raise error 33000. ResolveSheetIndex and FindSheetIndex turn argument 2 into a 1-based
' spreadsheet column for commands 33, 34 and 49.
Option Strict Off
Option Explicit On

Namespace Charting

    ''' <summary>
    ''' Holds the command interpreter and the two column lookup helpers. All state comes from
    ''' AppGlobals, so results depend on which step CurrentIndex points at when a method is called.
    ''' </summary>
    Module MacroExecutor

        ''' <summary>
        ''' Executes only the step at ColorSettings.CurrentIndex. CurrentIndex changes here only
        ''' through the jump commands 4 and 5, and only when the named step is found. layout and
        ''' ruler are passed by reference into ReportWriter, so text output, tab stops and page
        ''' breaks act on the caller's own copies.
        ''' </summary>
        Public Sub ExecuteCommand(ByRef layout As PassStructures.PlotLayout, ByRef ruler As PassStructures.RulerType)

            ' Every local starts fresh on each call, so numbers begin at 0 and strings at Nothing.
            ' Branches that match no token type or operator keep those starting values.
            Dim numValue As Double
            Dim leftNum As Double
            Dim rightNum As Double
            Dim index As Integer
            Dim procId As Integer
            Dim compareResult As Integer
            Dim argFlag As Integer
            Dim textValue As String
            Dim leftText As String
            Dim rightText As String
            Dim leftKind As Integer
            Dim rightKind As Integer
            ' Built field by field for command 49: VarNo picks the column, Row picks the row, and
            ' InternalType is set to 1 before the cell is read.
            Dim varValue As SpreadDefaults.ValueType
            Dim inputText As String
            Dim gap As Integer
            Dim k As Integer
            Dim argCount As Integer
            Dim operatorText As String
            Dim row As Integer
            Dim firstRow As Integer
            Dim lastRow As Integer
            Dim part As String
            Dim cellText As String
            Dim prompt As String
            Dim varNo As Integer
            ' The footer stream settings serve command 11, which saves the active output. The
            ' template settings serve command 27, which saves the main output form. Both save as
            ' rich text with default SaveSettings.
            Dim footerType As TXTextControl.StreamType
            Dim footerSettings As TXTextControl.SaveSettings
            Dim frameIndex As Integer
            Dim templateType As TXTextControl.StreamType
            Dim templateSettings As TXTextControl.SaveSettings
            Dim stepName As String

            ' Codes are plain integers from the parsed macro. A code with no Case here does
            ' nothing, just like the codes whose Case branch is empty.
            Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Command

                ' Empty branches such as 1, 6, 18 to 23, 29, 30, 32, 37 to 44, 46 and 50 accept
                ' the command and do nothing.
                Case 1

                ' Code 2 evaluates argument 1 to a procedure id, selects that procedure and runs
                ' one macro step on it. Code 48 below does the same.
                Case 2
                    ' procId and argFlag are used afterwards as set by this call, and later
                    ' branches test argFlag to decide how to treat procId.
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    MacroRunner.RunMacroStep(procId)

                ' Code 3 runs a procedure panel and sends its output to the report. It switches to
                ' the procedure only when argFlag is 0.
                Case 3
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    If argFlag = 0 Then
                        MacroRunner.SelectProcess(procId)
                    End If
                    ' When procId is below 1, the step does nothing beyond the optional
                    ' SelectProcess call.
                    If procId >= 1 Then
                        AppGlobals.ColorSettings.SelectedProcId = procId
                        AppGlobals.ColorSettings.ErrorCode = AppGlobals.ColorSettings.ErrorCode + 1
                        ' ErrorCode counts procedure runs made by this command. Only on the second
                        ' and later runs are the page-break flags set and, if the report already holds
                        ' text, a page break is flushed. The first result therefore starts on the
                        ' current page.
                        If AppGlobals.ColorSettings.ErrorCode > 1 Then
                            AppGlobals.ProcessData.TabColumn = -1
                            AppGlobals.ProcessData.TabRow = -1
                            If AppGlobals.ProcessData.CursorPosition > 0 Then
                                ReportWriter.FlushPageBreak(layout)
                                AppGlobals.ColorSettings.RefreshNeeded = 1
                            End If
                        End If
                        ' Pending window messages are handled before and after RunProcedure, so
                        ' the panel is shown and its output is drawn before the next step starts.
                        Application.DoEvents()
                        AppGlobals.PanelForms(procId).RunProcedure()
                        ' The report is marked for refresh if the run left the cursor past the
                        ' start or a nonzero Increment. This flag is also set when a page break
                        ' was flushed.
                        If AppGlobals.ProcessData.CursorPosition > 0 Or AppGlobals.ProcessData.Increment > 0 Then
                            AppGlobals.ColorSettings.RefreshNeeded = 1
                        End If
                        Application.DoEvents()
                    End If

                ' Code 15 closes a procedure panel only when argFlag is nonzero and procId is
                ' nonzero. SelectedProcId is then reset to 0, so later steps see no selected
                ' procedure.
                Case 15
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    If (Not argFlag = 0) And (Not procId = 0) Then
                        AppGlobals.PanelForms(procId).Close()
                        AppGlobals.ColorSettings.SelectedProcId = 0
                    End If

                Case 48
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    MacroRunner.RunMacroStep(procId)

                ' Code 36 saves a template for the selected procedure. It needs argFlag = 1 and at
                ' least two arguments, and any other case raises error 33000.
                Case 36
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    If argFlag = 1 Then
                        If AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount < 2 Then
                            Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                            Err.Raise(33000)
                        End If
                        ' Argument 2 becomes ProjectName. Argument 3, when present, replaces
                        ' LogStatus.
                        AppGlobals.ColorSettings.ProjectName = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
                        ' With only two arguments, LogStatus keeps whatever an earlier step left
                        ' in it, so the default below is built only if that value is empty.
                        If AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount >= 3 Then
                            AppGlobals.ColorSettings.LogStatus = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3))
                        End If
                        ' The default log text joins ProjectName, a resource separator, the
                        ' current DateString, another resource separator and TimeString.
                        If Len(AppGlobals.ColorSettings.LogStatus) = 0 Then
                            AppGlobals.ColorSettings.LogStatus = AppGlobals.ColorSettings.ProjectName & StringTable5.GetResourceId(324162) & DateString & StringTable5.GetResourceId(80413) & TimeString
                        End If
                        ' The save is made only while a procedure is selected; with SelectedProcId
                        ' at 0 the step ends after setting the names.
                        If AppGlobals.ColorSettings.SelectedProcId > 0 Then
                            AppGlobals.PanelForms(procId).MacroSaveTemplate()
                        End If
                        Application.DoEvents()
                    Else
                        Err.Description = StringTable5.GetResourceId(324177) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If

                ' Code 14 fills option texts for a procedure panel. It needs at least three
                ' arguments: procedure, field number, and one or more options.
                Case 14
                    If AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount >= 3 Then
                        MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                        If argFlag = 1 Then
                            ' SelectedProcId is set before the range test, so an id outside 1 to
                            ' MaxRecords is still recorded even though no options are sent.
                            AppGlobals.ColorSettings.SelectedProcId = procId
                            If procId >= 1 And procId <= AppGlobals.MaxRecords Then
                                ' CInt rounds half to even, so a field argument of 2.5 gives
                                ' CurrentField 2 and 3.5 gives 4.
                                gap = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2)))
                                AppGlobals.ColorSettings.CurrentField = gap
                                ' OptionButton is sized 0 to ArgCount, and arguments 3 onward fill it
                                ' from index 1. For example, with 5 arguments, OptionButton(1) to
                                ' OptionButton(3) are filled and NumOptions ends at 3, the option count.
                                ReDim AppGlobals.ColorSettings.OptionButton(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount)
                                AppGlobals.ColorSettings.NumOptions = 0
                                For k = 3 To AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                                    AppGlobals.ColorSettings.NumOptions = AppGlobals.ColorSettings.NumOptions + 1
                                    textValue = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(k))
                                    AppGlobals.ColorSettings.OptionButton(AppGlobals.ColorSettings.NumOptions) = textValue
                                Next
                                Application.DoEvents()
                                ' The panel is notified only after every option is stored and
                                ' NumOptions holds the final count.
                                AppGlobals.PanelForms(procId).MacroOptionUpdate()
                            End If
                        End If
                    Else
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If

                ' Code 4 is an unconditional jump to the step named by argument 1. An index of 0
                ' or less leaves CurrentIndex as it is, and the step has no other effect.
                Case 4
                    stepName = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))
                    index = MacroRunner.FindStepIndex(stepName)
                    If index > 0 Then
                        AppGlobals.ColorSettings.CurrentIndex = index
                    End If

                ' Code 5 is a conditional jump. Argument 1 and argument 3 are the operands,
                ' argument 2 is the operator whose Name is matched against resource strings, and
                ' argument 4 names the target step.
                Case 5
                    operatorText = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).Name

                    ' Token types 1 and 3 are read as numbers and types 2 and 4 as text. Each
                    ' operand gets both forms so either comparison below can use it.
                    Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).TokenType
                        Case 1, 3
                            leftNum = MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))
                            ' A numeric operand's text form is its CStr without spaces, for
                            ' example 7 gives "7" and 2.5 gives "2.5".
                            leftText = Trim(CStr(leftNum))
                            leftKind = 1
                        Case 2, 4
                            leftText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))
                            ' Text that is not numeric counts as 0 in numeric form, but a text
                            ' operand always makes the comparison use text.
                            If IsNumeric(leftText) Then
                                leftNum = CDbl(leftText)
                            Else
                                leftNum = 0
                            End If
                            leftKind = 2
                    End Select

                    Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3).TokenType
                        Case 1, 3
                            rightNum = MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3))
                            rightText = Trim(CStr(rightNum))
                            rightKind = 1
                        Case 2, 4
                            rightText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3))
                            If IsNumeric(rightText) Then
                                rightNum = CDbl(rightText)
                            Else
                                rightNum = 0
                            End If
                            rightKind = 2
                    End Select

                    ' Numbers are compared only when both kinds are 1. If either side is text, or
                    ' has an unknown token type and so kind 0, the text forms are compared. CInt
                    ' turns True into -1 and False into 0.
                    Select Case operatorText
                        Case StringTable5.GetResourceId(76574)
                            ' Worked example: a number 10 against a text token "9" compares "10"
                            ' with "9" as strings, and "10" sorts first, so "<" is true even
                            ' though 10 > 9 numerically.
                            If leftKind = 1 And rightKind = 1 Then
                                compareResult = CInt(leftNum = rightNum)
                            Else
                                compareResult = CInt(leftText = rightText)
                            End If
                        Case StringTable5.GetResourceId(78956)
                            If leftKind = 1 And rightKind = 1 Then
                                compareResult = CInt(leftNum < rightNum)
                            Else
                                compareResult = CInt(leftText < rightText)
                            End If
                        Case StringTable5.GetResourceId(78959)
                            If leftKind = 1 And rightKind = 1 Then
                                compareResult = CInt(leftNum > rightNum)
                            Else
                                compareResult = CInt(leftText > rightText)
                            End If
                        Case StringTable5.GetResourceId(310777)
                            If leftKind = 1 And rightKind = 1 Then
                                compareResult = CInt(leftNum <= rightNum)
                            Else
                                compareResult = CInt(leftText <= rightText)
                            End If
                        Case StringTable5.GetResourceId(310782)
                            If leftKind = 1 And rightKind = 1 Then
                                compareResult = CInt(leftNum >= rightNum)
                            Else
                                compareResult = CInt(leftText >= rightText)
                            End If
                        ' Two different operator spellings both mean "not equal".
                        Case StringTable5.GetResourceId(310772), StringTable5.GetResourceId(324212)
                            If leftKind = 1 And rightKind = 1 Then
                                compareResult = CInt(leftNum <> rightNum)
                            Else
                                compareResult = CInt(leftText <> rightText)
                            End If
                    End Select

                    ' A nonzero compareResult means true. An operator that matches no Case leaves
                    ' compareResult at 0, so no jump is made.
                    If compareResult Then
                        stepName = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4))
                        index = MacroRunner.FindStepIndex(stepName)
                        If index > 0 Then
                            AppGlobals.ColorSettings.CurrentIndex = index
                        End If
                    End If

                Case 6

                ' Code 7 writes one line of text to the report. All arguments are joined with a
                ' resource separator placed between them and not after the last.
                Case 7
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    textValue = ""
                    ' Example: arguments "a", "b" and "c" give "a" + separator + "b" + separator +
                    ' "c". A single argument gives just its text.
                    For index = 1 To argCount
                        part = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(index))
                        If index = 1 Then
                            textValue = part
                        Else
                            textValue &= part
                        End If
                        If index < argCount Then
                            textValue &= StringTable5.GetResourceId(317395)
                        End If
                    Next

                    ' In Mode 1 the report frames are prepared through ReportWriter. In any other
                    ' mode the caret of the active output is moved to the end, so the text is
                    ' appended there.
                    If AppGlobals.ColorSettings.Mode = 1 Then
                        ReportWriter.PrepareFramesForUpdate(layout)
                    Else
                        AppGlobals.ActiveOutputForm.textControl1.Selection.Start = AppGlobals.ActiveOutputForm.textControl1.Text.Length
                    End If

                    ' The ruler is filled with positions 0.5 through 6 on every run of this
                    ' command.
                    ReportWriter.SetRulerTabs(ruler, 7, 0.5, 1, 2, 3, 4, 5, 6, 0, 0, 0, 0, 0, 0, 0)

                    ' The ruler's tabs are applied only when argument 1 has token type 1 or 2. For
                    ' types 3 and 4 the text is appended with the tab stops the layout already
                    ' has.
                    Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).TokenType
                        Case 1, 2
                            ReportWriter.ApplyTabStops(ruler, layout)
                            ReportWriter.AppendText(textValue, 0, layout)
                            AppGlobals.ColorSettings.RefreshNeeded = 1
                        Case 3, 4
                            ReportWriter.AppendText(textValue, 0, layout)
                            AppGlobals.ColorSettings.RefreshNeeded = 1
                    End Select

                ' Code 8 assigns argument 2 to the variable named by argument 1. Nothing happens
                ' unless FindActionIndex returns a positive index.
                Case 8
                    index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).Name)
                    If index > 0 Then
                        Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).TokenType
                            ' A type 3 target gets argument 2 as a number. Its Text is set from
                            ' textValue, which this branch does not compute.
                            Case 3
                                numValue = MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                            ' A type 4 target gets argument 2 as text. Its Value is set from
                            ' numValue, which this branch does not compute.
                            Case 4
                                textValue = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                        End Select
                    End If

                ' Code 9 computes argument 2, the operator in argument 3, and argument 4, then
                ' stores the result in the variable named by argument 1.
                Case 9
                    index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).Name)
                    If index > 0 Then
                        operatorText = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3).Name

                        Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).TokenType
                            Case 1, 3
                                leftNum = MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
                                leftText = Trim(CStr(leftNum))
                            Case 2, 4
                                leftText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
                                If IsNumeric(leftText) Then
                                    leftNum = CDbl(leftText)
                                Else
                                    leftNum = 0
                                End If
                        End Select

                        Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4).TokenType
                            Case 1, 3
                                rightNum = MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4))
                                rightText = Trim(CStr(rightNum))
                            Case 2, 4
                                rightText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4))
                                If IsNumeric(rightText) Then
                                    rightNum = CDbl(rightText)
                                Else
                                    rightNum = 0
                                End If
                        End Select

                        ' With no matching operator, numValue and textValue stay at their starting
                        ' values before they are stored.
                        Select Case operatorText
                            Case StringTable5.GetResourceId(101998)
                                ' Concatenation works on text forms: 12 and 5 give "125", which is
                                ' numeric, so Value becomes 125. "ab" and 5 give "ab5" and Value
                                ' 0.
                                textValue = leftText & rightText
                                If IsNumeric(textValue) Then
                                    numValue = CDbl(textValue)
                                Else
                                    numValue = 0
                                End If
                            Case StringTable5.GetResourceId(312105)
                                ' Example for the arithmetic operators: 7 and 2 give 9, 5 and 14,
                                ' each stored as a number with its trimmed CStr as Text.
                                numValue = leftNum + rightNum
                                textValue = Trim(CStr(numValue))
                            Case StringTable5.GetResourceId(265974)
                                numValue = leftNum - rightNum
                                textValue = Trim(CStr(numValue))
                            Case StringTable5.GetResourceId(78950)
                                numValue = leftNum * rightNum
                                textValue = Trim(CStr(numValue))
                            Case StringTable5.GetResourceId(78944)
                                ' Division by zero is avoided by storing 0. For instance 7 / 2
                                ' gives 3.5 and Text "3.5", but 7 / 0 gives Value 0 and Text "0".
                                If rightNum <> 0 Then
                                    numValue = leftNum / rightNum
                                Else
                                    numValue = 0
                                End If
                                textValue = Trim(CStr(numValue))
                        End Select

                        ' Type 3 and type 4 targets get the same Value and Text. Other token types
                        ' leave the variable unchanged.
                        Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).TokenType
                            Case 3
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                            Case 4
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                        End Select
                    End If

                ' Code 10 stores the text of argument 1 in LastMessage. It has no other effect.
                Case 10
                    AppGlobals.ColorSettings.LastMessage = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))

                ' Code 11 saves the active output form's text as rich text to the path in argument
                ' 1. Spacing is 1 only while this save runs.
                Case 11
                    AppGlobals.ColorSettings.Spacing = 1
                    AppGlobals.ColorSettings.FooterText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))
                    footerType = TXTextControl.StreamType.RichTextFormat
                    footerSettings = New TXTextControl.SaveSettings()
                    ' An empty or Nothing path skips the save, but Spacing is still set and then
                    ' reset.
                    If AppGlobals.ColorSettings.FooterText IsNot Nothing AndAlso AppGlobals.ColorSettings.FooterText <> "" Then
                        AppGlobals.ActiveOutputForm.textControl1.Save(AppGlobals.ColorSettings.FooterText, footerType, footerSettings)
                    End If
                    AppGlobals.ColorSettings.Spacing = 0

                ' Code 12 empties the active output window by focusing it, selecting all of its
                ' text and clearing the selection.
                Case 12
                    AppGlobals.ActiveOutputForm.textControl1.Focus()
                    AppGlobals.ActiveOutputForm.textControl1.SelectAll()
                    AppGlobals.ActiveOutputForm.textControl1.Clear()
                    Application.DoEvents()

                Case 13
                    LicenseChecker.CloseAllWindows()

                ' Code 16 moves windows horizontally. CInt converts the text of argument 1, so
                ' non-numeric text raises a conversion error before any window moves.
                Case 16
                    index = CInt(MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1)))
                    My.Forms.PassFrm.Left = index
                    AppGlobals.ActiveOutputForm.Left = index
                    AppGlobals.OutputForm.Left = index
                    ' Only region records with Entered = 1 have their window moved. The main form
                    ' and both output forms are always moved.
                    For formNo As Integer = 1 To AppGlobals.MaxRecords
                        If AppGlobals.RegionRecords(formNo).Entered = 1 Then
                            ' These six record numbers are served by dedicated forms and not by
                            ' PanelForms, so they are positioned through My.Forms.
                            Select Case formNo
                                Case 72
                                    My.Forms.ProbCalcFrm.Left = index
                                Case 137
                                    My.Forms.SigmaFrm.Left = index
                                Case 138
                                    My.Forms.ChiSquareFrm.Left = index
                                Case 144
                                    My.Forms.OddsRatioFrm.Left = index
                                Case 305
                                    My.Forms.SurviveFrm.Left = index
                                Case 75
                                    My.Forms.Means2SmFrm.Left = index
                                Case Else
                                    AppGlobals.PanelForms(formNo).Left = index
                            End Select
                        End If
                    Next

                ' Code 17 sets the Top of the same windows that code 16 positions horizontally,
                ' using the same rules for which windows move.
                Case 17
                    index = CInt(MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1)))
                    My.Forms.PassFrm.Top = index
                    AppGlobals.ActiveOutputForm.Top = index
                    AppGlobals.OutputForm.Top = index
                    For formIndex As Integer = 1 To AppGlobals.MaxRecords
                        If AppGlobals.RegionRecords(formIndex).Entered = 1 Then
                            Select Case formIndex
                                Case 72
                                    My.Forms.ProbCalcFrm.Top = index
                                Case 137
                                    My.Forms.SigmaFrm.Top = index
                                Case 138
                                    My.Forms.ChiSquareFrm.Top = index
                                Case 144
                                    My.Forms.OddsRatioFrm.Top = index
                                Case 305
                                    My.Forms.SurviveFrm.Top = index
                                Case 75
                                    My.Forms.Means2SmFrm.Top = index
                                Case Else
                                    AppGlobals.PanelForms(formIndex).Top = index
                            End Select
                        End If
                    Next

                Case 18

                Case 19

                Case 20

                Case 21

                Case 22

                Case 23

                ' Code 24 switches the active output's view to the system-aware DPI mode and lets
                ' the window repaint.
                Case 24
                    AppGlobals.ActiveOutputForm.SetViewMode(ScreenLayoutHelper.DpiMode.SystemAware)
                    Application.DoEvents()

                ' Code 25 opens a new output window and loads the file named by argument 1 into
                ' it. It needs at least one argument.
                Case 25
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 1 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    AppGlobals.ColorSettings.TemplateFooter = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))
                    ' A frameIndex of 0 or less skips the rest of the step.
                    frameIndex = ReportWriter.OpenOutputFrame(False)
                    If frameIndex > 0 Then
                        If AppGlobals.ColorSettings.TemplateFooter IsNot Nothing AndAlso AppGlobals.ColorSettings.TemplateFooter <> "" Then
                            ' A file not opened leaves the new window unnamed, so its Save doesn't write over that file.
                            AppGlobals.OutputForms(frameIndex)._fileHandler.DocumentFileName = AppGlobals.ColorSettings.TemplateFooter
                            If Not AppGlobals.OutputForms(frameIndex)._fileHandler.FileOpen() Then AppGlobals.OutputForms(frameIndex)._fileHandler.DocumentFileName = ""
                            AppGlobals.OutputForms(frameIndex).UpdateWindowTitle()
                            ' Panels are reset only after a non-empty path was tried, even if the
                            ' file failed to open.
                            PanelLayout.ResetPanels()
                        End If
                    End If

                ' Code 26 empties the main output form in the same way code 12 empties the active
                ' one.
                Case 26
                    AppGlobals.OutputForm.textControl1.Focus()
                    AppGlobals.OutputForm.textControl1.SelectAll()
                    AppGlobals.OutputForm.textControl1.Clear()
                    Application.DoEvents()

                ' Code 27 saves the main output form, not the active one, as rich text to the path
                ' in argument 1. An empty path saves nothing.
                Case 27
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 1 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    AppGlobals.ColorSettings.TemplateFooter = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1))
                    templateType = TXTextControl.StreamType.RichTextFormat
                    templateSettings = New TXTextControl.SaveSettings()
                    If AppGlobals.ColorSettings.TemplateFooter IsNot Nothing AndAlso AppGlobals.ColorSettings.TemplateFooter <> "" Then
                        AppGlobals.OutputForm.textControl1.Save(AppGlobals.ColorSettings.TemplateFooter, templateType, templateSettings)
                    End If

                ' Code 28 asks the user for a value and stores it in the variable named by
                ' argument 1, using argument 2 as the prompt. No box is shown when the variable is
                ' not found.
                Case 28
                    index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).Name)
                    prompt = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
                    If index > 0 Then
                        PASS_2010.InputBoxFrm.ShowInputBox(prompt, inputText)
                        textValue = inputText
                        Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1).TokenType
                            Case 3
                                ' IsNumeric returns a Boolean, and Option Strict Off lets it be
                                ' compared with 0; True becomes -1, so the test is true for
                                ' numeric text.
                                If IsNumeric(textValue) <> 0 Then
                                    numValue = CDbl(textValue)
                                Else
                                    numValue = 0
                                End If
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                            ' Type 3 and type 4 targets end with the same Text and Value; only the
                            ' order of the two assignments differs.
                            Case 4
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                If IsNumeric(textValue) <> 0 Then
                                    numValue = CDbl(textValue)
                                Else
                                    numValue = 0
                                End If
                                AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                        End Select
                    End If

                Case 29

                Case 30

                ' Code 31 prints the active output's text, passing a resource string to Print.
                Case 31
                    AppGlobals.ActiveOutputForm.textControl1.Print(StringTable5.GetResourceId(101509))

                Case 32

                ' Code 33 writes the text of argument 5 into a range of cells. Argument 2 gives
                ' the column, and arguments 3 and 4 give the first and last rows. It needs at
                ' least five arguments.
                Case 33
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 5 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    ' Procedure 73 uses the standalone spreadsheet form. Any other procedure uses
                    ' its panel's own sheet, and only when SpreadsheetEnabled is true; otherwise
                    ' the step silently does nothing.
                    If procId = 73 Then
                        ' The column is resolved before the rows are checked, so a bad column name
                        ' is reported ahead of a bad row range.
                        varNo = ResolveSheetIndex(My.Forms.SpreadsheetFrm)
                        firstRow = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3)))
                        lastRow = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4)))
                        ' A first row of 0, or one past the last row, raises error 33000. For
                        ' example, rows 4 to 2 fail, and rows 2 to 4 pass.
                        If firstRow = 0 Or firstRow > lastRow Then
                            Err.Description = StringTable5.GetResourceId(324217) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                            Err.Raise(33000)
                        End If
                        cellText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(5))
                        ' Both ends of the range are included, so rows 2 to 4 write the same text
                        ' into three cells.
                        For row = firstRow To lastRow
                            StatTransferBridge.WriteCellValue(cellText, row, varNo, My.Forms.SpreadsheetFrm)
                        Next
                    Else
                        If AppGlobals.PanelForms(procId).SpreadsheetEnabled Then
                            varNo = ResolveSheetIndex(AppGlobals.PanelForms(procId).Spreadsheet)
                            firstRow = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3)))
                            lastRow = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4)))
                            If firstRow = 0 Or firstRow > lastRow Then
                                Err.Description = StringTable5.GetResourceId(324217) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                                Err.Raise(33000)
                            End If
                            cellText = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(5))
                            For row = firstRow To lastRow
                                StatTransferBridge.WriteCellValue(cellText, row, varNo, AppGlobals.PanelForms(procId).Spreadsheet)
                            Next
                        End If
                    End If

                ' Code 34 stores the last non-empty row of a column in the variable named by
                ' argument 3. Argument 2 gives the column, and the step needs at least three
                ' arguments.
                Case 34
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 3 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    If procId = 73 Then
                        varNo = ResolveSheetIndex(My.Forms.SpreadsheetFrm)
                        lastRow = StatTransferBridge.FindLastNonEmptyRow(My.Forms.SpreadsheetFrm, varNo)
                        index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3).Name)
                        ' Only variable tokens of type 3 or 4 are written, and both get the row as
                        ' a number and as trimmed text. A row of 12 gives Value 12 and Text "12".
                        If index > 0 Then
                            Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3).TokenType
                                Case 3, 4
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Value = lastRow
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Text = Trim(CStr(lastRow))
                            End Select
                        End If
                    Else
                        If AppGlobals.PanelForms(procId).SpreadsheetEnabled Then
                            varNo = ResolveSheetIndex(AppGlobals.PanelForms(procId).Spreadsheet)
                            lastRow = StatTransferBridge.FindLastNonEmptyRow(AppGlobals.PanelForms(procId).Spreadsheet, varNo)
                            index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3).Name)
                            If index > 0 Then
                                Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3).TokenType
                                    Case 3, 4
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Value = lastRow
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Text = Trim(CStr(lastRow))
                                End Select
                            End If
                        End If
                    End If

                ' Code 35 stores the count of non-empty rows in the variable named by argument 2.
                ' firstRow here holds that count, not a row number.
                Case 35
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 2 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    If procId = 73 Then
                        firstRow = StatTransferBridge.GetNonEmptyRowCount(My.Forms.SpreadsheetFrm)
                        index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).Name)
                        If index > 0 Then
                            Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).TokenType
                                Case 3, 4
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Value = firstRow
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Text = Trim(CStr(firstRow))
                            End Select
                        End If
                    Else
                        If AppGlobals.PanelForms(procId).SpreadsheetEnabled Then
                            firstRow = StatTransferBridge.GetNonEmptyRowCount(AppGlobals.PanelForms(procId).Spreadsheet)
                            index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).Name)
                            If index > 0 Then
                                Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).TokenType
                                    Case 3, 4
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Value = firstRow
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Text = Trim(CStr(firstRow))
                                End Select
                            End If
                        End If
                    End If

                Case 37

                Case 38

                Case 39

                Case 40

                Case 41

                Case 42

                Case 43

                Case 44

                ' Code 45 stores the count of non-empty columns in the variable named by argument
                ' 2. It works like code 35, with firstRow again holding the count.
                Case 45
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 2 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    If procId = 73 Then
                        firstRow = StatTransferBridge.GetNonEmptyColumnCount(My.Forms.SpreadsheetFrm)
                        index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).Name)
                        If index > 0 Then
                            Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).TokenType
                                Case 3, 4
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Value = firstRow
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Text = Trim(CStr(firstRow))
                            End Select
                        End If
                    Else
                        If AppGlobals.PanelForms(procId).SpreadsheetEnabled Then
                            firstRow = StatTransferBridge.GetNonEmptyColumnCount(AppGlobals.PanelForms(procId).Spreadsheet)
                            index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).Name)
                            If index > 0 Then
                                Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2).TokenType
                                    Case 3, 4
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Value = firstRow
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Text = Trim(CStr(firstRow))
                                End Select
                            End If
                        End If
                    End If

                Case 46

                ' Code 47 selects a procedure in the main form by the trimmed text of argument 1,
                ' then lets the form process the change.
                Case 47
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 1 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    part = Trim(MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(1)))
                    My.Forms.PassFrm.SelectProcedure(part)
                    Application.DoEvents()

                ' Code 49 reads one cell into the variable named by argument 4. Argument 2 gives
                ' the column and argument 3 the row, and the step needs at least four arguments.
                Case 49
                    argCount = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).ArgCount
                    If argCount < 4 Then
                        Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                        Err.Raise(33000)
                    End If
                    MacroRunner.EvaluateArgument(1, 2, procId, argFlag)
                    MacroRunner.SelectProcess(procId)
                    If procId = 73 Then
                        varValue.VarNo = ResolveSheetIndex(My.Forms.SpreadsheetFrm)
                        varValue.Row = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3)))
                        ' A row of 0 raises error 33000. The column has already been checked by
                        ' ResolveSheetIndex, which raises its own error for column 0.
                        If varValue.Row = 0 Then
                            Err.Description = StringTable5.GetResourceId(324276) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                            Err.Raise(33000)
                        End If
                        varValue.InternalType = 1
                        ' The cell value is turned into text with CStr, so a numeric target also
                        ' gets the text form. For example "3.5" is stored as Value 3.5, and "n/a"
                        ' as Value 0.
                        textValue = CStr(StatTransferBridge.ReadVariableValue(varValue, My.Forms.SpreadsheetFrm))
                        index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4).Name)
                        If index > 0 Then
                            Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4).TokenType
                                Case 3
                                    If IsNumeric(textValue) <> 0 Then
                                        numValue = CDbl(textValue)
                                    Else
                                        numValue = 0
                                    End If
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                ' Type 3 and type 4 targets end with the same Value and Text, even
                                ' though the type 4 branch writes Text twice.
                                Case 4
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                    If IsNumeric(textValue) <> 0 Then
                                        numValue = CDbl(textValue)
                                    Else
                                        numValue = 0
                                    End If
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                    AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                            End Select
                        End If
                    Else
                        If AppGlobals.PanelForms(procId).SpreadsheetEnabled Then
                            varValue.VarNo = ResolveSheetIndex(AppGlobals.PanelForms(procId).Spreadsheet)
                            varValue.Row = CInt(MacroRunner.GetTokenNumber(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(3)))
                            If varValue.Row = 0 Then
                                Err.Description = StringTable5.GetResourceId(324276) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
                                Err.Raise(33000)
                            End If
                            varValue.InternalType = 1
                            textValue = CStr(StatTransferBridge.ReadVariableValue(varValue, AppGlobals.PanelForms(procId).Spreadsheet))
                            index = MacroRunner.FindActionIndex(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4).Name)
                            If index > 0 Then
                                Select Case AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(4).TokenType
                                    Case 3
                                        If IsNumeric(textValue) <> 0 Then
                                            numValue = CDbl(textValue)
                                        Else
                                            numValue = 0
                                        End If
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                    Case 4
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                        If IsNumeric(textValue) <> 0 Then
                                            numValue = CDbl(textValue)
                                        Else
                                            numValue = 0
                                        End If
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Value = numValue
                                        AppGlobals.ColorSettings.ActionList(index).Args(1).Text = textValue
                                End Select
                            End If
                        End If
                    End If

                Case 50

            End Select

        End Sub

        ''' <summary>
        ''' Resolves the column for the current macro step from argument 2 of Macros(CurrentIndex).
        ''' The sheet argument is used only for name lookups. The caller must not change
        ''' CurrentIndex between reading other arguments and calling this function.
        ''' </summary>
        Public Function ResolveSheetIndex(ByRef sheet As PASS_2010.SpreadsheetFrm) As Integer
            Dim varName As String = MacroRunner.GetTokenText(AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(2))
            Dim varNo As Integer

            ' Numeric text is taken as the column number directly, with no lookup; "3" gives
            ' column 3 and "2.5" gives 2 through CInt rounding half to even.
            If IsNumeric(varName) Then
                varNo = CInt(varName)
            Else
                ' FindSheetIndex returns a boxed Integer, so CInt unboxes it.
                varNo = CInt(FindSheetIndex(varName, sheet))
            End If

            ' Column 0, from the numeric text "0" or from a name that matches no variable, raises
            ' error 33000 with the name appended to the resource text.
            If varNo = 0 Then
                Err.Description = StringTable5.GetResourceId(324333) & varName
                Err.Raise(33000)
            End If

            Return varNo
        End Function

        ''' <summary>
        ''' Returns the 1-based position of the first variable whose name equals varName, so with
        ''' duplicate names the first one wins. It returns 0 when none match. Names match without
        ''' case, through the sheet's upper-case names, as the sheet keeps them unique.
        ''' </summary>
        Public Function FindSheetIndex(ByVal varName As String, ByRef sheet As PASS_2010.SpreadsheetFrm) As Object
            ' The result is a boxed 0 so callers can convert it with CInt even when no name
            ' matches.
            Dim result As Object = 0

            ' If LastIndex is 0 the loop does not run and the result stays 0.
            For k As Integer = 1 To sheet._sheetData.LastIndex
                If UCase(varName) = sheet._sheetData.UpperColumnNames(k) Then
                    result = k
                    Exit For
                End If
            Next

            Return result
        End Function

    End Module

End Namespace
