' Connects a FarPoint Spread grid on SpreadsheetFrm with the program's variable records, and
' passes calls straight through to the conversion library's ST_ routines. Reads go through
' GetCellValue and ReadVariableValue, and writes go through WriteCellValue and SetCellValue. Both
' take 1-based row and column numbers and turn them into the grid's 0-based cells. The form's
' _sheetData is the shared state: FirstIndex acts as the row count, LastIndex as the column count,
' and ColumnNames and UpperColumnNames hold the labels. InsertRows, InsertColumns and
' SetColumnLabel keep these values in step with the grid. BuildSheetText and ParseSheetData turn a
' ColumnTable into one delimited string and back.
Imports PASS_2010

Namespace Charting
Module StatTransferBridge


    Public MinimumRowCount As Integer
    Public MinimumColumnCount As Integer
    ''' <summary>
    ''' These row and column sizes are passed to the ColumnTable constructor each time
    ''' ParseSheetData builds a table, including the empty table it returns on failure. They stay
    ''' zero until something assigns them.
    ''' </summary>
    Public InitialRowCapacity As Integer
    Public InitialColumnCapacity As Integer
    Public CurrentSheetData As ColumnTable
    ''' <summary>
    ''' The functions of the file-conversion library, through its stand-in (stubs/StatTransfer).
    ''' </summary>
    Function OpenEnvironment() As Integer
        ' Each wrapper below passes its arguments unchanged to the ST_ routine of the same name
        ' and returns that routine's result as is. Handles and status codes therefore keep
        ' whatever meaning the library gives them.
        Return ST_OpenEnvironment()
    End Function

    'SUBROUTINE ST_CloseEnvironment
    Sub CloseEnvironment(ByVal p0 As Integer)
        ST_CloseEnvironment(p0)
    End Sub

    'SUBROUTINE ST_DBSetParm
    Function SetDatabaseParameter(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer, ByVal p3 As String) As Integer
        Return ST_DBSetParm(p0, p1, p2, p3)
    End Function

    'SUBROUTINE ST_AddUserVar
    Function AddUserVariable(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As String, ByVal p3 As Integer, ByVal p4 As Integer, ByVal p5 As Integer) As Integer
        Return ST_AddUserVar(p0, p1, p2, p3, p4, p5)
    End Function

    'SUBROUTINE ST_CloseFiles
    Function CloseFiles(ByVal p0 As Integer) As Integer
        Return ST_CloseFiles(p0)
    End Function

    'SUBROUTINE ST_CopyErrorMsg
    Function CopyErrorMessage(ByVal p0 As Integer, ByRef p1 As String) As Integer
        ' p1 is ByRef all the way through, so text that ST_CopyErrorMsg writes into it reaches the
        ' caller. The string outputs of CopyVariableDataString and CopyVariableName work the same
        ' way.
        Return ST_CopyErrorMsg(p0, p1)
    End Function

    'SUBROUTINE ST_CopyVarDataStr
    Function CopyVariableDataString(ByVal p0 As Integer, ByVal p1 As Integer, ByRef p2 As String) As Integer
        Return ST_CopyVarDataStr(p0, p1, p2)
    End Function

    'SUBROUTINE ST_CopyVarName
    Function CopyVariableName(ByVal p0 As Integer, ByVal p1 As Integer, ByRef p2 As String) As Integer
        Return ST_CopyVarName(p0, p1, p2)
    End Function

    'SUBROUTINE ST_GetWksStartRow
    Function GetWorksheetStartRow(ByVal p0 As Integer) As Integer
        Return ST_GetWksStartRow(p0)
    End Function

    'SUBROUTINE ST_InitUserDict
    Function InitUserDictionary(ByVal p0 As Integer, ByVal p1 As Integer) As Integer
        Return ST_InitUserDict(p0, p1)
    End Function

    'SUBROUTINE ST_OpenInputFile
    Function OpenInputFile(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As String) As Integer
        Return ST_OpenInputFile(p0, p1, p2)
    End Function

    'SUBROUTINE ST_OpenOutFile
    Function OpenOutputFile(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As String) As Integer
        Return ST_OpenOutFile(p0, p1, p2)
    End Function

    'SUBROUTINE ST_ReadDict
    Function ReadDictionary(ByVal p0 As Integer) As Integer
        Return ST_ReadDict(p0)
    End Function

    'SUBROUTINE ST_ReadRecord
    Function ReadRecord(ByVal p0 As Integer) As Integer
        Return ST_ReadRecord(p0)
    End Function

    'SUBROUTINE ST_SetVarSelect
    Function SetVariableSelect(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer) As Integer
        Return ST_SetVarSelect(p0, p1, p2)
    End Function

    'SUBROUTINE ST_SetWksPage
    Function SetWorksheetPage(ByVal p0 As Integer, ByVal p1 As Integer) As Integer
        Return ST_SetWksPage(p0, p1)
    End Function

    'SUBROUTINE ST_WriteRecord
    Function WriteRecord(ByVal p0 As Integer) As Integer
        Return ST_WriteRecord(p0)
    End Function

    'SUBROUTINE ST_InitReadOnly
    Sub InitReadOnly(ByVal p0 As Integer)
        ST_InitReadOnly(p0)
    End Sub

    'SUBROUTINE ST_SetVarAnyFromStr
    Sub SetVariableAnyFromString(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As String)
        ST_SetVarAnyFromStr(p0, p1, p2)
    End Sub

    'SUBROUTINE ST_SetVarMissing
    Sub SetVariableMissing(ByVal p0 As Integer, ByVal p1 As Integer)
        ST_SetVarMissing(p0, p1)
    End Sub

    'SUBROUTINE ST_SetWksMinStrWidth
    Sub SetWorksheetMinStringWidth(ByVal p0 As Integer, ByVal p1 As Integer)
        ST_SetWksMinStrWidth(p0, p1)
    End Sub

    'SUBROUTINE ST_SetWksRetNullRows
    Sub SetWorksheetReturnNullRows(ByVal p0 As Integer, ByVal p1 As Integer)
        ST_SetWksRetNullRows(p0, p1)
    End Sub

    'SUBROUTINE ST_SetWksUseNullCol
    Sub SetWorksheetUseNullColumn(ByVal p0 As Integer, ByVal p1 As Integer)
        ST_SetWksUseNullCol(p0, p1)
    End Sub

    'SUBROUTINE ST_UseGFormat
    Sub UseGFormat(ByVal p0 As Integer, ByVal p1 As Integer)
        ST_UseGFormat(p0, p1)
    End Sub

    'SUBROUTINE ST_SetWksReadMode
    Sub SetWorksheetReadMode(ByVal p0 As Integer, ByVal p1 As Integer)
        ST_SetWksReadMode(p0, p1)
    End Sub

    'SUBROUTINE ST_SetDictVarToString
    Sub SetDictionaryVariableToString(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer)
        ST_SetDictVarToString(p0, p1, p2)
    End Sub


    ''' <summary>
    ''' Sets the grid's scrolling, editing, clipboard and split-box options. It then copies the Skin
    ''' from FpSpread1 on the form returned by GetSpreadsheetForm, so that form has to be obtainable
    ''' before any grid is formatted. Key bindings are installed last, through ConfigureKeyMap.
    ''' </summary>
    Friend Sub FormatSpread(ByRef spread As FarPoint.Win.Spread.FpSpread, ByVal editable As Boolean)
        With spread
            .AllowCellOverflow = False
            .HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
            .VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
            .AllowDragDrop = True
            .AllowDragFill = True
            .AllowEditOverflow = True
            .AllowUserFormulas = False
            .AllowUserZoom = False
            .ClipboardPasteToFill = True
            .ClipboardOptions = FarPoint.Win.Spread.ClipboardOptions.NoHeaders
            .EditModeReplace = True
            .ScrollBarShowMax = False
            .ScrollBarMaxAlign = True
            .ScrollTipPolicy = FarPoint.Win.Spread.ScrollTipPolicy.Both
            .ScrollBarTrackPolicy = FarPoint.Win.Spread.ScrollBarTrackPolicy.Both
            .BorderStyle = BorderStyle.None
            .ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
            .RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
            .SuspendAnimations = True
            .Skin = MyServices.Forms.GetSpreadsheetForm().FpSpread1.Skin
        End With

        ConfigureKeyMap(spread)
    End Sub
    ''' <summary>
    ''' Row height goes through ScaleY, so the 22 units follow the screen's scaling. Automatic
    ''' calculation and note updates are turned off. Every cell shows its value through
    ''' FormattedGeneralCellType and is edited through FormattedTextCellType unless a cell sets its
    ''' own style.
    ''' </summary>
    Friend Sub ApplySheetViewStyle(ByRef sheet As FarPoint.Win.Spread.SheetView)

        With sheet
            .Rows.Default.Height = ScreenLayoutHelper.ScaleY(22)
            .DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
            .DefaultStyle.ForeColor = Color.Black
            .AutoCalculation = False
            .AutoUpdateNotes = False
            .DefaultStyle.CellType = New SpreadDefaults.FormattedGeneralCellType(StringTable5.GetResourceId(43123))
            .DefaultStyle.Editor = New SpreadDefaults.FormattedTextCellType
        End With

    End Sub
    ''' <summary>
    ''' Applies the shared key mappings from SpreadHelpers first, then adds a custom Delete binding
    ''' on top of them.
    ''' </summary>
    Friend Sub ConfigureKeyMap(ByVal spread As FarPoint.Win.Spread.FpSpread)
        Dim inputMap As FarPoint.Win.Spread.InputMap = New FarPoint.Win.Spread.InputMap
        Dim actionMap As FarPoint.Win.Spread.ActionMap = spread.GetActionMap()
        SpreadHelpers.ConfigureKeyMappings(spread, inputMap, actionMap)

        ' The action map is fetched again after the shared helper runs, and the Delete binding is
        ' written after it. That makes this the last mapping stored for Delete with no modifier
        ' while the grid has focus, so Delete runs ClearRangeUndoAction under the named action.
        actionMap = spread.GetActionMap()
        actionMap.Put(StringTable5.GetResourceId(1447748), New ClearRangeUndoAction)
        inputMap = spread.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)

        inputMap.Put(New FarPoint.Win.Spread.Keystroke(Keys.Delete, Keys.None), StringTable5.GetResourceId(1447748))

    End Sub
    ''' <summary>
    ''' Callers pass 1-based numbers and the grid is 0-based, so row 1, column 1 reads cell (0, 0).
    ''' </summary>
    Public Function GetCellValue(ByVal sheet As FarPoint.Win.Spread.SheetView, ByVal row As Integer, ByVal column As Integer) As Object

        Return sheet.GetValue(row - 1, column - 1)
    End Function
    ''' <summary>
    ''' Reads the cell at variable.Row and column VarNo and turns it into a value of the variable's
    ''' kind, setting IsMissing along the way. The steps run in this order: bounds check, classify
    ''' the raw cell, apply the kind's rules and range limits, add addconstant, then blank any value
    ''' equal to one of the variable's missing codes.
    ''' </summary>
    Public Function ReadVariableValue(ByRef variable As SpreadDefaults.ValueType, ByRef sheetForm As SpreadsheetFrm) As Object
        Dim cellText As String
        Dim number As Double
        Dim cellValue As Object
        Dim parseStatus As Integer
        Dim valueClass As Integer
        Dim numberText As String
        Dim textLength As Integer
        Dim answer As Object
        Dim missingIndex As Integer

        With sheetForm._sheetData
            ' A Row outside 1 to FirstIndex, or a VarNo outside 1 to LastIndex, marks the variable
            ' missing and returns Nothing before the grid is read.
            If variable.Row > 0 And variable.Row <= .FirstIndex And variable.VarNo > 0 And variable.VarNo <= .LastIndex Then
            Else
                variable.IsMissing = True
                Return Nothing
            End If

            Try
                ' The raw cell goes into one of three valueClass groups. 0 covers Nothing, a
                ' string that is empty after ExtractInnerText, and any other variant type. 1
                ' covers a numeric variant, whose text is converted into number. 2 covers
                ' non-empty text.
                cellValue = GetCellValue(sheetForm.FpSpread1_Sheet1, variable.Row, variable.VarNo)
                If cellValue Is Nothing Then
                    valueClass = 0
                Else
                    Select Case VarType(cellValue)
                        Case VariantType.Short, VariantType.Integer, VariantType.Single, VariantType.Double, VariantType.Long
                            valueClass = 1
                            numberText = CStr(cellValue)
                            SpecialFunctions.ToDoubleOrZero(numberText, number, parseStatus)
                        Case VariantType.String
                            cellText = TextUtilities.ExtractInnerText(CType(cellValue, String))
                            Select Case Len(cellText)
                                Case Is = 0
                                    valueClass = 0
                                Case Else
                                    valueClass = 2
                            End Select
                        Case Else
                            valueClass = 0
                    End Select
                End If

                ' IsMissing is reset to False here and each branch below may set it again. Which
                ' branch runs depends on InternalType, not on what the cell holds.
                variable.IsMissing = False

                Select Case variable.InternalType
                    ' For Number variables, AppGlobals.MinDoubleLimit serves as the missing
                    ' marker. Example: with maxactive set and maximum 10, a cell holding 12
                    ' becomes the marker and IsMissing turns True, while 8 passes through as 8.
                    Case SpreadDefaults.ValueKind.Number
                        Select Case valueClass
                            Case 1
                                answer = number
                                If variable.ValueSelect.maxactive Then
                                    If number > variable.ValueSelect.maximum Then
                                        answer = AppGlobals.MinDoubleLimit
                                    End If
                                End If

                                If variable.ValueSelect.minactive Then
                                    If number < variable.ValueSelect.minimum Then
                                        answer = AppGlobals.MinDoubleLimit
                                    End If
                                End If

                                If answer = AppGlobals.MinDoubleLimit Then
                                    variable.IsMissing = True
                                End If
                            Case 2
                                ' Text that looks numeric is kept as a string and compared with
                                ' the limits by late binding, which needs Option Strict Off. Text
                                ' that is not numeric becomes the marker.
                                If IsNumeric(cellText) Then
                                    answer = cellText
                                    If variable.ValueSelect.maxactive Then
                                        If answer > variable.ValueSelect.maximum Then
                                            answer = AppGlobals.MinDoubleLimit
                                        End If
                                    End If

                                    If variable.ValueSelect.minactive Then
                                        If answer < variable.ValueSelect.minimum Then
                                            answer = AppGlobals.MinDoubleLimit
                                        End If
                                    End If
                                Else
                                    answer = AppGlobals.MinDoubleLimit
                                End If

                                If answer = AppGlobals.MinDoubleLimit Then
                                    variable.IsMissing = True
                                End If

                            Case 0
                                answer = AppGlobals.MinDoubleLimit
                                variable.IsMissing = True
                        End Select

                        If variable.IsMissing Then
                        Else
                            ' addconstant is added only to values that passed the range checks. It
                            ' is skipped when it is zero or equals the marker. For numeric text
                            ' the addition is late-bound on the string answer.
                            If variable.addconstant <> 0.0 And variable.addconstant <> AppGlobals.MinDoubleLimit Then
                                answer = answer + variable.addconstant
                            Else
                            End If
                        End If

                    ' Mixed variables apply the same range checks to numeric cells, but non-empty
                    ' text is returned unchanged, with no range check.
                    Case SpreadDefaults.ValueKind.Mixed
                        Select Case valueClass
                            Case 1
                                answer = number
                                If variable.ValueSelect.maxactive Then
                                    If number > variable.ValueSelect.maximum Then
                                        answer = AppGlobals.MinDoubleLimit
                                    End If
                                End If

                                If variable.ValueSelect.minactive Then
                                    If number < variable.ValueSelect.minimum Then
                                        answer = AppGlobals.MinDoubleLimit
                                    End If
                                End If

                                If answer = AppGlobals.MinDoubleLimit Then
                                    variable.IsMissing = True
                                End If

                            Case 2
                                textLength = Len(cellText)
                                Select Case textLength
                                    Case Is > 0
                                        If Len(cellText) = 0 Then
                                            answer = AppGlobals.MinDoubleLimit
                                            variable.IsMissing = True
                                        Else
                                            answer = cellText
                                        End If
                                    Case Else
                                        variable.IsMissing = True
                                        answer = AppGlobals.MinDoubleLimit
                                End Select
                            Case Else
                                answer = AppGlobals.MinDoubleLimit
                                variable.IsMissing = True
                        End Select

                        If variable.IsMissing Then
                        Else
                            If variable.addconstant <> 0.0 And variable.addconstant <> AppGlobals.MinDoubleLimit Then
                                answer = answer + variable.addconstant
                            Else
                            End If
                        End If

                    ' Every other InternalType returns text. Numbers are formatted with Format_Str
                    ' when formatflag is non-zero and with an empty format otherwise. A number
                    ' equal to the marker gives a blank, missing value.
                    Case Else
                        Select Case valueClass
                            Case 1
                                Select Case number
                                    Case AppGlobals.MinDoubleLimit
                                        answer = ""
                                        variable.IsMissing = True
                                    Case Else
                                        Select Case variable.formatflag
                                            Case 0
                                                answer = Format(number, "")
                                            Case Else
                                                answer = Format(number, variable.Format_Str)
                                        End Select
                                End Select
                            Case 2
                                textLength = Len(cellText)
                                Select Case textLength
                                    Case Is > 0
                                        If Len(cellText) = 0 Then
                                            answer = ""
                                            variable.IsMissing = True
                                        Else
                                            answer = cellText
                                        End If
                                    Case Else
                                        variable.IsMissing = True
                                        answer = ""
                                End Select
                            Case Else
                                answer = ""
                                variable.IsMissing = True
                        End Select
                End Select

                '' check if the answer is a missing value code; and blank it if it is
                For missingIndex = 1 To variable.NumMissing
                    ' Missing codes are checked from 1 to NumMissing, and the first match blanks
                    ' the answer. The comparison depends on DataType, not InternalType. Text
                    ' variables compare trimmed strings. Other variables compare as Double when
                    ' both sides are numeric, so a code "9" matches a value 9.0; otherwise plain
                    ' equality is used.
                    Dim isMatch As Integer = 0
                    Select Case variable.DataType
                        Case SpreadDefaults.ValueKind.Text
                            If Trim(variable.Missing(missingIndex)) = Trim(CType(answer, String)) Then
                                isMatch = -1
                            End If
                        Case Else
                            If IsNumeric(answer) Then
                                If IsNumeric(variable.Missing(missingIndex)) Then
                                    If CType(variable.Missing(missingIndex), Double) = CType(answer, Double) Then
                                        isMatch = -1
                                    End If
                                ElseIf variable.Missing(missingIndex) = answer Then
                                    isMatch = -1
                                End If
                            Else
                                If variable.Missing(missingIndex) = answer Then
                                    isMatch = -1
                                End If
                            End If
                    End Select
                    If isMatch = -1 Then
                        answer = ""
                        variable.IsMissing = True
                        Exit For
                    End If
                Next
                ' The function's result is assigned only here. When an exception occurs above, the
                ' Catch marks the variable missing and the function returns Nothing.
                ReadVariableValue = answer
            Catch ex As Exception
                answer = ""
                variable.IsMissing = True
            End Try
        End With

    End Function
    ''' <summary>
    ''' Reads one spreadsheet row for variables 1 to variableCount, setting each variable's Row
    ''' first so that ReadVariableValue reads that row. Each result is stored at the variable's
    ''' VarNo, not at the loop index, so values must be large enough for the largest VarNo. A
    ''' variable with no column (VarNo 0 or less) writes a blank into values(0) and counts as
    ''' missing. missingCount ends as the number of missing variables, for example 2 of 5.
    ''' </summary>
    Public Sub FillRecordValues(ByVal rowIndex As Integer, ByVal variableCount As Integer, ByRef variables() As SpreadDefaults.ValueType, ByRef values() As Object, ByRef missingCount As Integer, ByRef sheetForm As SpreadsheetFrm)
        missingCount = 0

        Dim index As Integer
        For index = 1 To variableCount
            variables(index).Row = rowIndex

            If variables(index).VarNo > 0 Then
                values(variables(index).VarNo) = ReadVariableValue(variables(index), sheetForm)
            Else
                values(0) = ""
                variables(index).IsMissing = True

            End If

            If variables(index).IsMissing Then
                missingCount = missingCount + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns a column range into a 1-based list of factors. CellRangeParser fills factorCount and
    ''' columnIndexes, and each factor gets one column as its VarNo plus that column's current name.
    ''' When no columns are found, the method returns before touching factors.
    ''' </summary>
    Public Sub BuildFactorList(ByRef columnRange As Object, ByRef factorCount As Integer, ByRef factors() As PassStructures.FactorType, ByVal sheetForm As SpreadsheetFrm)
        Dim columnIndexes(0) As Integer
        Dim index As Integer

        CellRangeParser.CollectColumnIndexes(0, columnRange, factorCount, columnIndexes, sheetForm)

        If factorCount > 0 Then
        Else
            Exit Sub
        End If

        ' factors is rebuilt with element 0 unused, matching the 1-based columnIndexes filled
        ' above.
        ReDim factors(factorCount)

        For index = 1 To factorCount
            factors(index).Var.VarNo = columnIndexes(index)
            factors(index).VarName = GetVariableName(factors(index).Var.VarNo, sheetForm)
        Next
    End Sub
    ''' <summary>
    ''' A number above LastIndex gives an empty name instead of reading past the end of ColumnNames.
    ''' </summary>
    Public Function GetVariableName(ByVal variableNumber As Integer, ByRef sheetForm As SpreadsheetFrm) As String
        With sheetForm._sheetData
            If variableNumber <= .LastIndex Then
                GetVariableName = .ColumnNames(variableNumber)
            Else
                GetVariableName = ""
            End If
        End With
    End Function


    ''' <summary>
    ''' Returns an empty string whatever index is passed.
    ''' </summary>
    Public Function GetBlankString(ByRef index As Integer) As String
        GetBlankString = ""

    End Function

    ''' <summary>
    ''' Writes one cell using 1-based numbers. Passing Nothing clears the cell and its contents
    ''' instead of storing a value.
    ''' </summary>
    Public Sub SetCellValue(ByVal sheet As FarPoint.Win.Spread.SheetView, ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
        Try
            If value Is Nothing Then
                sheet.ClearRange(row - 1, column - 1, 1, 1, True)
            Else
                sheet.SetValue(row - 1, column - 1, value)
            End If
        Catch ex As Exception
            ' If the write fails and the value's text is longer than 32767 characters, it is cut
            ' to its first 32767 characters and written once more. A failure with a shorter value
            ' is swallowed and the cell keeps what it had.
            Dim valueLength As Integer

            valueLength = Len(value)
            If valueLength > 32767 Then
                value = Left(CType(value, String), 32767)

                sheet.SetValue(row - 1, column - 1, value)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' This overload writes to the form returned by GetSpreadsheetForm.
    ''' </summary>
    Friend Sub WriteCellValue(ByRef value As Object, ByVal row As Integer, ByVal column As Integer)
        WriteCellValue(value, row, column, MyServices.Forms.GetSpreadsheetForm())
    End Sub
    Friend Sub WriteCellValue(ByRef value As Object, ByVal row As Integer, ByVal column As Integer, ByVal sheetForm As SpreadsheetFrm)
        ' Row or column 0 cannot name a cell in the 1-based scheme, so the call does nothing.
        If row = 0 Or column = 0 Then Exit Sub

        ''check that enough rows & columns are available in the spreadsheet
        Do While row > sheetForm._sheetData.FirstIndex
            ' The sheet grows by blocks of 100 rows or 10 columns, rather than one row or column
            ' at a time, until the cell lies inside it.
            InsertRows(sheetForm._sheetData.FirstIndex + 1, 100, sheetForm)
        Loop

        ' Columns grow in blocks of 10: with LastIndex 12 and column 30, two inserts raise
        ' LastIndex to 22, then 32. Rows grow the same way above: FirstIndex 150 and row 320 take
        ' two blocks of 100, reaching 350.
        Do While column > sheetForm._sheetData.LastIndex
            InsertColumns(sheetForm._sheetData.LastIndex + 1, 10, sheetForm)
        Loop

        ' The value is converted to the Number kind before it is stored through the 1-based
        ' SetCellValue.
        SetCellValue(sheetForm.FpSpread1_Sheet1, row, column, SpreadHelpers.ConvertToValueKind(value, SpreadDefaults.ValueKind.Number))
    End Sub
    ''' <summary>
    ''' Sets the grid header for a 1-based column and stores the label in both name arrays, trimmed
    ''' and, by default, made unique.
    ''' </summary>
    Public Sub SetColumnLabel(ByRef column As Integer, ByRef sheetForm As SpreadsheetFrm, ByRef label As String, Optional ByRef makeUnique As Boolean = True)
        ' At most one block of 10 columns is added here, so column has to be no greater than
        ' LastIndex plus 10 for the array writes below.
        If column > sheetForm._sheetData.LastIndex Then
            InsertColumns(sheetForm._sheetData.LastIndex + 1, 10, sheetForm)
        End If

        Dim labelText As String
        labelText = Trim$(label)

        If makeUnique = True Then
            ' Uniqueness is checked against the upper-cased names, so names that differ only in
            ' case count as the same name.
            labelText = MakeUniqueLabel(labelText, column, sheetForm._sheetData.UpperColumnNames, sheetForm._sheetData.LastIndex)
        End If

        ' The grid header, ColumnNames and UpperColumnNames are written together so the three stay
        ' in step.
        sheetForm.FpSpread1_Sheet1.Columns(column - 1).Label = labelText
        sheetForm._sheetData.ColumnNames(column) = labelText
        sheetForm._sheetData.UpperColumnNames(column) = UCase(labelText)

    End Sub
    ''' <summary>
    ''' Repeats until the label passes every check, restarting from the top after each change. An
    ''' empty label becomes "R" plus the column number. A disallowed first character gets a "z"
    ''' prefix. Disallowed later characters are replaced with a resource character. A clash with
    ''' another column's name gets "_updated" appended.
    ''' </summary>
    Public Function MakeUniqueLabel(ByVal label As String, ByVal column As Integer, ByRef upperNames() As String, ByRef nameCount As Integer) As String

        'replaces characters that are not allowed, prefixes labels that do not start
        'with an allowed character, and adds a suffix until the label is unique.
        Dim labelLength As Integer
        Dim upperLabel As String
        Dim position As Integer
        Dim index As Integer
        Do
            labelLength = Len(label)
            If labelLength > 0 Then
                If SpreadHelpers.IsIdentifierChar(Left(label, 1), 1) Then
                    For position = 2 To labelLength
                        If SpreadHelpers.IsIdentifierChar(Mid(label, position, 1), 0) Then
                        Else
                            Mid(label, position, 1) = StringTable5.GetResourceId(314102)
                        End If
                    Next position
                Else
                    ' After the prefix the loop restarts, so the new first character and the rest
                    ' of the label are checked again.
                    label = "z" & label
                    Continue Do
                End If
            Else
                ' Str puts a leading space before positive numbers, and Trim removes it, so column
                ' 7 gives "R7".
                label = "R" & Trim(Str(column))
            End If

            upperLabel = UCase(label)
            For index = 1 To nameCount
                ' The label's own column is skipped, so relabelling a column with its current name
                ' keeps that name. Example: "Age" in column 3, when column 1 holds "AGE", becomes
                ' "Age_updated", or "Age_updated_updated" if that name is also taken.
                If upperLabel = upperNames(index) And index <> column Then
                    label = label & "_updated"
                    Continue Do
                End If
            Next
            Return label
        Loop

    End Function

    ''' <summary>
    ''' Asks the user about a header variable only when the given column holds data below row 1.
    ''' </summary>
    Public Function ConfirmOverwrite(ByRef column As Integer, ByRef rowIndex As Integer, ByRef variableName As String) As MsgBoxResult
        Dim result As MsgBoxResult
        Dim lastRow As Integer
        If column > 0 Then
            With MyServices.Forms
                Dim spreadsheet As PASS_2010.SpreadsheetFrm = .GetSpreadsheetForm()
                ' The form is fetched, searched, then handed back through SetSpreadsheetForm.
                lastRow = FindLastNonEmptyRow(spreadsheet, column)
                .SetSpreadsheetForm(spreadsheet)
            End With

            ' The Yes/No prompt appears only when the column's last non-empty row is above 1.
            ' Otherwise, and for a column of 0 or less, the function returns the MsgBoxResult
            ' default of zero.
            If lastRow > 1 Then
                result = MsgBox("Detected a variable " & variableName & " in the headers but there is no data in the row you are overwriting." & vbNewLine & " You need to indicate that there is a variable in that column and double-click on the variable name header and retype it.", MsgBoxStyle.YesNo, "No data in SAV file")
            End If
        End If

        Return result

    End Function
    ''' <summary>
    ''' Scans the column upward from NonEmptyRowCount to row 1 and returns the first row whose value
    ''' has any variant type other than Empty. A column with no values returns 0. Rows beyond
    ''' NonEmptyRowCount are never visited.
    ''' </summary>
    Public Function FindLastNonEmptyRow(ByRef sheetForm As SpreadsheetFrm, ByRef column As Integer) As Integer
        'find last row with data

        Dim cellType As VariantType = VariantType.Empty   'vartype of vbEmpty is intentionally 0
        Dim lastRow As Integer = 0
        Dim row As Integer
        For row = sheetForm.FpSpread1_Sheet1.NonEmptyRowCount To 1 Step -1
            If GetCellValue(sheetForm.FpSpread1_Sheet1, row, column) IsNot Nothing Then
                cellType = VarType(GetCellValue(sheetForm.FpSpread1_Sheet1, row, column))
            Else
                cellType = VariantType.Empty
            End If
            Select Case cellType
                Case VariantType.Empty
                Case Else
                    lastRow = row
                    Exit For
            End Select
        Next row
        Return lastRow
    End Function

    ''' <summary>
    ''' Returns the grid's own count of non-empty rows; GetNonEmptyColumnCount below does the same
    ''' for columns.
    ''' </summary>
    Public Function GetNonEmptyRowCount(ByRef sheetForm As SpreadsheetFrm) As Integer
        GetNonEmptyRowCount = sheetForm.FpSpread1_Sheet1.NonEmptyRowCount

    End Function
    Public Function GetNonEmptyColumnCount(ByRef sheetForm As SpreadsheetFrm) As Integer
        GetNonEmptyColumnCount = sheetForm.FpSpread1_Sheet1.NonEmptyColumnCount

    End Function

    ''' <summary>
    ''' Inserts count columns before 1-based startColumn and gives each new column a label.
    ''' </summary>
    Public Sub InsertColumns(ByVal startColumn As Integer, ByVal count As Integer, ByRef sheetForm As SpreadsheetFrm)
        Dim label As String
        Dim column As Integer

        'required column (variable) label
        Dim lastNewColumn As Integer = startColumn - 1 + count
        Dim insertAt As Integer = startColumn - 1
        With sheetForm
            ' The grid is widened first. LastIndex and both name arrays then grow by count, with
            ' ReDim Preserve keeping the existing names, before each new column is labelled.
            .FpSpread1_Sheet1.AddColumns(insertAt, count)
            ._sheetData.LastIndex = ._sheetData.LastIndex + count
            ReDim Preserve ._sheetData.ColumnNames(._sheetData.LastIndex)
            ReDim Preserve ._sheetData.UpperColumnNames(._sheetData.LastIndex)
            For column = startColumn To lastNewColumn
                ' LastIndex has already been raised, so LastIndex - count is the old column count.
                ' Columns inserted inside the old range get the resource prefix plus their number.
                ' Columns appended at the end get "R" plus their number, for example "R11" when 10
                ' columns become 20. SetColumnLabel then makes each label unique.
                If startColumn <= ._sheetData.LastIndex - count Then
                    label = StringTable5.GetResourceId(310753) & CStr(column)
                Else
                    label = "R" & CStr(column)
                End If
                SetColumnLabel(column, sheetForm, label, True)
            Next column


        End With
    End Sub


    ''' <summary>
    ''' Adds count rows to the grid at the 0-based position and raises FirstIndex, which this module
    ''' treats as the row count. The row header is then resized to fit the new count's digits.
    ''' </summary>
    Public Sub InsertRows(ByVal startRow As Integer, ByVal count As Integer, ByRef sheetForm As SpreadsheetFrm)

        'required row (Case) label 
        Dim insertAt As Integer = startRow - 1
        With sheetForm
            .FpSpread1_Sheet1.AddRows(insertAt, count)
            ._sheetData.FirstIndex = ._sheetData.FirstIndex + count
            .FpSpread1_Sheet1.RowHeader.Columns(0).Width = MeasureColumnWidth(sheetForm)

        End With
    End Sub
    ''' <summary>
    ''' Measures the text of FirstIndex in the grid's font and adds 4 pixels to get the row-header
    ''' width. If measuring throws, the width is estimated as ScaleX(25 + 7 per digit), so
    ''' FirstIndex 1000 gives ScaleX(53).
    ''' </summary>
    Friend Function MeasureColumnWidth(ByRef sheetForm As SpreadsheetFrm) As Single
        Dim rowText As String = CType(sheetForm._sheetData.FirstIndex, String)
        Try
            Dim canvas As Graphics = sheetForm.CreateGraphics()

            Dim measuredWidth As Integer = CInt(canvas.MeasureString(rowText, sheetForm.FpSpread1.Font).Width + 4.0F)
            Return CType(measuredWidth, Single)
        Catch ex As Exception
            Dim fallbackWidth As Integer = ScreenLayoutHelper.ScaleX(25 + 7 * Len(rowText))
            Return CType(fallbackWidth, Single)
        End Try

    End Function
    ''' <summary>
    ''' Restores and shows the spreadsheet form and stores it back through SetSpreadsheetForm.
    ''' DoEvents then processes pending window messages so the form can paint before the caller
    ''' continues.
    ''' </summary>
    Public Sub ShowMainForm()
        With MyServices.Forms
            Dim mainForm As Form = .GetSpreadsheetForm()
            AppHelpers.RestoreAndShow(mainForm)
            .SetSpreadsheetForm(mainForm)
        End With
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Brings the panel's spreadsheet form to the screen.
    ''' </summary>
    Public Sub ShowPanel(ByRef panel As PanelFrm, Optional ByVal title As String = "")
        With panel
            ' The first showing places the form at 704 by 462, marks it shown, selects the
            ' top-left cell, scrolls to it and focuses the grid. Later calls skip this block and
            ' only restore and show the form.
            If Not .Spreadsheet._isShown Then
                ScreenLayoutHelper.PlaceFormOnScreen(.Spreadsheet, 704, 462, 0, 0, "")

                .Spreadsheet._isShown = True
                .Spreadsheet.Visible = True
                .Spreadsheet.FpSpread1_Sheet1.SetActiveCell(0, 0, True)
                .Spreadsheet.FpSpread1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                Dim focused As Boolean = .Spreadsheet.FpSpread1.Focus()
            End If

            AppHelpers.RestoreAndShow(.Spreadsheet)
        End With
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Builds seven records joined by the record separator: RowCount; SheetIndex; the column names;
    ''' every cell value; DataRowCount; the type/width pairs; and a header flag. Fields inside a
    ''' record use the field separator. ParseSheetData reads the records back in the same order.
    ''' </summary>
    Friend Function BuildSheetText(ByRef table As ColumnTable) As String
        Dim recordSeparator As String = StringTable5.GetResourceId(312965)
        Dim fieldSeparator As String = StringTable5.GetResourceId(312834)

        Dim result As String

        Dim column As Integer
        Dim row As Integer
        Dim cell As Integer
        With table
            result = .RowCount & recordSeparator
            result = result & .SheetIndex & recordSeparator
            For column = 1 To .SheetIndex
                result = result & .ColumnNames(column) & If(column < .SheetIndex, fieldSeparator, "")
            Next
            result = result & recordSeparator

            For row = 1 To .RowCount
                For cell = 1 To .SheetIndex
                    ' Cells are written row by row, with a field separator between every pair and
                    ' none after the last, so a 2 by 3 table gives six values in one record.
                    result = result & .CellValues(row, cell) & If(row < .RowCount Or cell < .SheetIndex, fieldSeparator, "")
                Next
            Next
            result = result & recordSeparator
            result = result & .DataRowCount & recordSeparator
            ' Each loop pass writes a type and a width as two consecutive fields.
            For column = 1 To .DataRowCount
                result = result & .ColumnTypes(column) & fieldSeparator
                result = result & .ColumnWidths(column) & If(column < .DataRowCount, fieldSeparator, "")
            Next
            result = result & recordSeparator
            ' The header flag is one of two resource strings, and ParseSheetData compares against
            ' the first of them.
            If .HasHeader Then
                result = result & StringTable5.GetResourceId(1293843)
            Else
                result = result & StringTable5.GetResourceId(320582)
            End If

        End With


        Return result

    End Function

    ''' <summary>
    ''' Rebuilds a ColumnTable from text in the format BuildSheetText writes. Empty text returns a
    ''' fresh table sized by InitialRowCapacity and InitialColumnCapacity.
    ''' </summary>
    Friend Function ParseSheetData(ByVal sheetText As String) As ColumnTable

        Dim parts(0) As String
        Dim fields(0) As String

        Dim columnIndex As Integer
        Dim table As ColumnTable

        Dim recordSeparator As String
        recordSeparator = StringTable5.GetResourceId(312965)
        Dim fieldSeparator As String
        fieldSeparator = StringTable5.GetResourceId(312834)
        table = New ColumnTable(InitialRowCapacity, InitialColumnCapacity)

        Dim partCount As Integer
        Dim fieldCount As Integer
        Dim rowIndex As Integer
        Dim nameIndex As Integer
        Dim valueIndex As Integer
        Dim widthIndex As Integer
        Try
            If Len(sheetText) > 0 Then
                ' parts is read with indexes 1 to 7, one for each record BuildSheetText writes.
                partCount = TextUtilities.SplitByAnyChar(sheetText, recordSeparator, parts)
                With table
                    .RowCount = CType(parts(1), Integer)
                    .SheetIndex = CType(parts(2), Integer)
                    ReDim .CellValues(.RowCount, .SheetIndex)

                    If .SheetIndex > 0 Then
                        fieldCount = TextUtilities.SplitByAnyChar(parts(3), fieldSeparator, fields)
                        For nameIndex = 1 To fieldCount
                            ' Names are written into the name arrays the constructor created; an
                            ' index beyond them throws, and the Catch returns an empty table.
                            .ColumnNames(nameIndex) = fields(nameIndex)
                            .UpperColumnNames(nameIndex) = UCase(.ColumnNames(nameIndex))
                        Next

                        If .RowCount > 0 Then
                            rowIndex = 1
                            columnIndex = 0
                            fieldCount = TextUtilities.SplitByAnyChar(parts(4), fieldSeparator, fields)
                            For valueIndex = 1 To fieldCount

                                columnIndex = columnIndex + 1
                                ' Values are placed back row by row: after SheetIndex values the
                                ' column wraps to 1 and the row advances. With SheetIndex 3, the
                                ' fourth value goes to row 2, column 1.
                                If columnIndex > .SheetIndex Then rowIndex = rowIndex + 1 : columnIndex = 1
                                ' Numeric text becomes a Double, so a cell written as "5" comes
                                ' back as 5.0, while other text stays a String.
                                If IsNumeric(fields(valueIndex)) Then

                                    .CellValues(rowIndex, columnIndex) = CType(fields(valueIndex), Double)

                                Else
                                    .CellValues(rowIndex, columnIndex) = fields(valueIndex)


                                End If

                            Next
                        End If
                    End If

                    .DataRowCount = CType(parts(5), Integer)
                    If .DataRowCount > 0 Then
                        ReDim .ColumnTypes(.DataRowCount)
                        ReDim .ColumnWidths(.DataRowCount)

                        fieldCount = TextUtilities.SplitByAnyChar(parts(6), fieldSeparator, fields)
                        columnIndex = 0

                        ' Fields come in type/width pairs, so the loop steps by 2 and each pair
                        ' fills one column entry.
                        For widthIndex = 1 To fieldCount Step 2
                            columnIndex = columnIndex + 1
                            .ColumnTypes(columnIndex) = CType(fields(widthIndex), Integer)
                            .ColumnWidths(columnIndex) = CType(fields(widthIndex + 1), Single)
                        Next
                    End If

                    ' Any text other than the first flag string, including a different case, gives
                    ' HasHeader False.
                    If parts(7) = StringTable5.GetResourceId(1293843) Then
                        .HasHeader = True
                    Else
                        .HasHeader = False
                    End If

                End With

            End If
        Catch
            ' Any failure while parsing, such as a missing record or a count that is not numeric,
            ' discards the partial table and returns an empty one sized by InitialRowCapacity and
            ' InitialColumnCapacity.
            table = New ColumnTable(InitialRowCapacity, InitialColumnCapacity)

        End Try

        Return table

    End Function

End Module
End Namespace
