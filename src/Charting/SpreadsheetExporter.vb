' Exports the spreadsheet's columns to a delimited or text file through StatTransferBridge.
' ExportSpreadsheet gets a file name from SelectExportFile, runs ExportFile and reports the
' outcome in a message box. ExportFile makes two passes over the sheet. The first samples each
' column to choose a type flag and a field width. The second writes every row as a record, once
' the bridge environment, the variable dictionary and the output file are set up. LineErr and
' HardError record how far that setup got, so the cleanup after FinishExport closes only what was
' opened.
Imports System.IO
Namespace Charting
Friend NotInheritable Class SpreadsheetExporter
    Dim _spreadsheet As PASS_2010.SpreadsheetFrm
    Sub New(ByRef spreadsheet As PASS_2010.SpreadsheetFrm)
        _spreadsheet = spreadsheet
    End Sub
    ''' <summary>
    ''' Remembered filter choice, kept between exports made with this instance so the dialog reopens
    ''' on the last filter used.
    ''' </summary>
    Dim _filterIndex As Integer = 1
    Friend Sub ExportSpreadsheet()
        'Exports Data                      
        Dim FileName As String
        Dim CancelledByUser As Boolean
        ' A cancelled dialog ends the export with no message; only the failure flag from
        ' ExportFile chooses between the two messages below.
        Call SelectExportFile(FileName, CancelledByUser)
        If CancelledByUser Then Exit Sub

        Dim FileNotFound As Boolean
        Call ExportFile(FileName, FileNotFound)
        If FileNotFound Then

            MsgBox("The file could not be exported properly.", MsgBoxStyle.OkOnly, " Export Failed ")
        Else
            MsgBox("The file has been successfully exported.", , )


        End If

    End Sub


    ' Asks for the name of the export file.

    Private Sub SelectExportFile(ByRef FileName As String, ByRef Cancelled As Boolean)
        Dim SaveFileDLG As New SaveFileDialog()
        With SaveFileDLG
            .Title = "Export Spreadsheet Data to File"
            .Filter = "Text Or Dat Files (*.txt; *.dat)|*.txt; *.dat"
            .Filter = .Filter & "|All Files (*.*)|*.*"
            .DereferenceLinks = True
            .AddExtension = True
            .OverwritePrompt = True
            .AutoUpgradeEnabled = True
            ' AppGlobals.CultureName holds the folder last chosen, and the suggested name gets
            ' AppGlobals.FlagOne appended, e.g. Spreadsheet3. Both advance only after a confirmed
            ' save further down, so a cancel leaves them unchanged.
            .InitialDirectory = AppGlobals.CultureName
            .FilterIndex = _filterIndex
            .FileName = "Spreadsheet" & AppGlobals.FlagOne
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                FileName = ""
                Cancelled = True : Exit Sub
            Else
                ' Keep the filter the user ended on for the next export.
                _filterIndex = .FilterIndex
            End If

            AppGlobals.CultureName = FileUtilities.GetParentPath(SaveFileDLG.FileName)
            AppGlobals.FlagOne += 1
            ' The returned name is the dialog's path passed through
            ' TextUtilities.ExtractInnerText, not the raw path.
            FileName = TextUtilities.ExtractInnerText(.FileName)
            Cancelled = False
        End With :
    End Sub


    '''Exports data to a file.
    Private Sub ExportFile(ByVal FileName As String, ByRef ExportFailed As Boolean)
        Dim DataString As String
        Dim RowCounter, LineErr,
        SampleCount, xId As Integer
        Dim Ply As Integer
        Dim HardError As Integer

        Dim ExportType() As SpreadDefaults.ConditionFlags = New SpreadDefaults.ConditionFlags(0) {}
        Dim ExportDataType As SpreadDefaults.SpecialCode
        Dim CellInfo As SpreadDefaults.ValueType
        Dim VariableFlag As SpreadDefaults.ConditionFlags

        Dim VariableCounter As Integer
        Dim FileLength() As Integer = New Integer(0) {}
        Dim MinFieldWidth As Integer = 9

        Dim tempObjVar As Object
        Dim SaveStr As String
        Dim FormatString As String
        Dim FieldLength, StringStart, SkipStringStart, StrSize, FormatStrSize,
            CellCount3, EndRow, ParamResult As Integer
        Dim throwaway As Integer
        Dim ColumnIndex As Integer
        Try

            ' EndRow and CellCount3 bound both passes: rows 1 to EndRow and columns 1 to
            ' CellCount3 are exported, all 1-based.
            EndRow = StatTransferBridge.GetNonEmptyRowCount(_spreadsheet)
            CellCount3 = StatTransferBridge.GetNonEmptyColumnCount(_spreadsheet)

            ' Include the later columns that were given a name.
            With _spreadsheet._sheetData
                ' Columns past the last filled one are still exported if they were renamed. For
                ' example, with data in columns 1 to 3 and column 5 renamed, five columns are
                ' exported and column 4 is empty. Columns added at the end are named "R" plus their
                ' number (InsertColumns), which is no rename either.
                For NameIndex As Integer = CellCount3 + 1 To .LastIndex
                    If .ColumnNames(NameIndex) <> "Variable " & NameIndex And .ColumnNames(NameIndex) <> "R" & NameIndex Then
                        CellCount3 = NameIndex
                    End If
                Next
            End With

            ' The arrays are sized only after renamed trailing columns are counted, so index
            ' CellCount3 is valid; element 0 is unused.
            ReDim ExportType(CellCount3)
            ReDim FileLength(CellCount3)

            ' The extension test ignores case, so data.csv and DATA.Csv both use FiftyFour. Every
            ' other name uses Seven, which is also the only path with the 255-column limit.
            If UCase(Right(FileName, 4)) = ".CSV" Then
                ExportDataType = SpreadDefaults.SpecialCode.FiftyFour
            Else
                ExportDataType = SpreadDefaults.SpecialCode.Seven
                If CellCount3 > 255 Then MsgBox("Exports only supports up 255 variables", MsgBoxStyle.OkOnly, Nothing) : ExportFailed = True : Exit Sub
            End If

            ' Find the type and size of each variable.
            '------------------------------------
            CellInfo.InternalType = 2
            ' First pass: a column is flagged Middle as soon as one string value is seen, and
            ' otherwise keeps Start. Its width is the longest value found as text. Scanning a
            ' column stops after 50 non-empty values, so rows beyond those do not affect its
            ' width.
            For VariableCounter = 1 To CellCount3
                CellInfo.VarNo = VariableCounter
                ExportType(VariableCounter) = SpreadDefaults.ConditionFlags.Start
                SampleCount = 0

                For RowCounter = 1 To EndRow
                    CellInfo.Row = RowCounter
                    tempObjVar = StatTransferBridge.ReadVariableValue(CellInfo, _spreadsheet)
                    If Not CellInfo.IsMissing Then
                        Select Case VarType(tempObjVar)
                            Case vbString
                                ExportType(VariableCounter) = SpreadDefaults.ConditionFlags.Middle
                                throwaway = Len(tempObjVar)
                                If throwaway > 0 Then
                                    If throwaway > FileLength(VariableCounter) Then FileLength(VariableCounter) = throwaway
                                    SampleCount += 1
                                    If SampleCount >= 50 Then Exit For
                                End If
                            Case Else : throwaway = Len(CStr(tempObjVar))
                                If throwaway > 0 Then
                                    If throwaway > FileLength(VariableCounter) Then FileLength(VariableCounter) = throwaway
                                    SampleCount += 1
                                    If SampleCount >= 50 Then Exit For
                                End If
                        End Select
                    End If
                Next
            Next

            HardError = 0


            Ply = StatTransferBridge.OpenEnvironment()

            xId = StatTransferBridge.InitUserDictionary(Ply, CellCount3)

            ' From here the environment and dictionary exist, so the cleanup at FinishExport
            ' closes the environment.
            HardError = 1

            For throwaway = 1 To CellCount3
                VariableFlag = ExportType(throwaway)
                ' The width is at least MinFieldWidth: a longest sampled value of 4 characters
                ' gives 9, and one of 12 gives 12. The bridge numbers variables from 0, so sheet
                ' column 1 becomes variable 0.
                FieldLength = SpecialFunctions.MaximumInts(FileLength(throwaway), MinFieldWidth)
                xId = StatTransferBridge.AddUserVariable(Ply, throwaway - 1, _spreadsheet._sheetData.ColumnNames(throwaway), CInt(VariableFlag), FieldLength, 2)
            Next
            LineErr = 0

            ' The same group value 2 is used for all three parameter settings. The format string
            ' comes from the string table, and the other two settings get the empty DataString.
            SkipStringStart = 2 : StringStart = 5 : StrSize = 4 : FormatStrSize = 3 : DataString = ""
            FormatString = StringTable5.GetResourceId(1448766)
            ParamResult = StatTransferBridge.SetDatabaseParameter(Ply, SkipStringStart, StringStart, FormatString)
            ParamResult = StatTransferBridge.SetDatabaseParameter(Ply, SkipStringStart, StrSize, DataString)
            ParamResult = StatTransferBridge.SetDatabaseParameter(Ply, SkipStringStart, FormatStrSize, DataString)

            If StatTransferBridge.OpenOutputFile(Ply, CInt(ExportDataType), FileName) = -1 Then
                ' On failure the bridge's error text is copied into a 255-space buffer and
                ' trimmed; if nothing came back, a fixed message from AppGlobals.NameList is shown
                ' instead. Jumping to FinishExport with LineErr still 0 skips CloseFiles but still
                ' closes the environment.
                DataString = Microsoft.VisualBasic.Space(255) : xId = StatTransferBridge.CopyErrorMessage(Ply, DataString) : DataString = Trim(DataString)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                If Len(DataString) > 0 Then
                    MsgBox(DataString, MsgBoxStyle.OkOnly, Nothing)
                Else
                    MsgBox(AppGlobals.NameList(446), MsgBoxStyle.OkOnly, Nothing)
                End If
                ExportFailed = True : GoTo FinishExport
            Else
                ' LineErr = 1 marks the output file as open so FinishExport closes it.
                LineErr = 1
                CellInfo.InternalType = 2
                For asRow = 1 To EndRow
                    CellInfo.Row = asRow
                    For ColumnIndex = 1 To CellCount3
                        CellInfo.VarNo = ColumnIndex
                        tempObjVar = StatTransferBridge.ReadVariableValue(CellInfo, _spreadsheet)
                        ' Missing cells are still written, as an empty string that is then marked
                        ' missing. Each record therefore keeps one value per variable and column
                        ' positions do not shift.
                        If Not CellInfo.IsMissing Then
                            SaveStr = CStr(tempObjVar)

                            StatTransferBridge.SetVariableAnyFromString(Ply, ColumnIndex - 1, SaveStr)
                        Else
                            StatTransferBridge.SetVariableAnyFromString(Ply, ColumnIndex - 1, "")   ' insert a blank for text
                            ' and mark the value as missing
                            StatTransferBridge.SetVariableMissing(Ply, ColumnIndex - 1)
                        End If
                    Next
                    ' Each row is written only after all of its variables are set.
                    xId = StatTransferBridge.WriteRecord(Ply) 'Increment to the next row
                Next
            End If


        Catch Ex As Exception

            ' Any exception only sets the flag. Execution then falls through to FinishExport, so
            ' the file and environment are still closed.
            ExportFailed = True
        End Try


FinishExport:
        If LineErr = 1 Then
            ' A failed close turns an otherwise good export into a failure and shows a message
            ' from AppGlobals.TitleList.
            If StatTransferBridge.CloseFiles(Ply) = -1 Then ExportFailed = True : MsgBox(AppGlobals.TitleList(485), MsgBoxStyle.OkOnly, Nothing)
        End If

        If HardError = 1 Then StatTransferBridge.CloseEnvironment(Ply) : HardError = 0


    End Sub


End Class 'ExportData
End Namespace
