' Imports a delimited file, CSV or otherwise, into the spreadsheet form through
' StatTransferBridge. ImportSpreadsheet gets a name from SelectImportFile and then calls
' ImportFile, showing a message only when the import fails. ImportFile opens the bridge
' environment and input file, reads the dictionary, writes column names as labels, forces every
' variable to text and then copies records row by row into cells. TestStart and ErrorLine tell the
' cleanup at FinishImport which of the environment and the file to close, and sheet layout stays
' suspended for the whole read.
Imports System.IO

Namespace Charting
Friend NotInheritable Class SpreadsheetImporter
    Friend Sub ImportSpreadsheet()

        ' This is a generic importing routine that imports
        ' delimited files.
        Dim FileName As String
        Dim FileNotFound As Boolean
        ' The same Boolean first carries the dialog's cancel result, which ends the import with no
        ' message. It is then reused as ImportFile's failure flag.
        Call SelectImportFile(FileName, FileNotFound)
        If FileNotFound Then Exit Sub
        Call ImportFile(FileName, FileNotFound)
        If FileNotFound Then MsgBox("The file was not imported properly. A type-mismatch error most commonly causes this error.", MsgBoxStyle.OkOnly, "Import Failed")

    End Sub

    Private _spreadsheet As PASS_2010.SpreadsheetFrm
    Sub New(ByRef spreadsheet As PASS_2010.SpreadsheetFrm)
        _spreadsheet = spreadsheet
    End Sub

    ' Asks for the name of the file to import.
    Private Sub SelectImportFile(ByRef FileName As String, ByRef Cancelled As Boolean)
        Dim OpenFileDLG As New OpenFileDialog()
        With OpenFileDLG
            .Title = "Import Fixed Width File"
            .Filter = "Text Or Dat Files (*.txt; *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
            .DereferenceLinks = True
            .AddExtension = True
            .CheckFileExists = True
            .AutoUpgradeEnabled = True
            ' AppGlobals.CultureName is the same folder value the exporter reads and writes, so
            ' both dialogs open where either one was last used.
            .InitialDirectory = AppGlobals.CultureName
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then FileName = "" : Cancelled = True : Exit Sub
            AppGlobals.CultureName = FileUtilities.GetParentPath(OpenFileDLG.FileName)
            FileName = TextUtilities.ExtractInnerText(.FileName)
            Cancelled = False
        End With :

    End Sub


    Private Sub ImportFile(ByVal FileName As String, ByRef ImportFailed As Boolean)
        ' import delimited file
        Dim RowCounter As Integer
        Dim Ply As Integer
        Dim WorkString As String
        Dim TestStart As Integer
        Dim VariableCounter As Integer
        Dim TotalColumns As Integer
        Dim StartingVariableNo As Integer = 1
        Dim HardError As Boolean
        Dim ErrorLine As Integer
        Dim FileType As SpreadDefaults.SpecialCode
        Const MaxStrSize As Integer = 255

        ' Shared 255-space buffer: each name or cell read starts from a copy of it, and the bridge
        ' fills the copy and returns the length used.
        WorkString = Microsoft.VisualBasic.Space(255)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        _spreadsheet.FpSpread1.SuspendLayout()
        Try
            TestStart = 0
            Ply = StatTransferBridge.OpenEnvironment()
            TestStart = 1
            StatTransferBridge.UseGFormat(Ply, 1)
            StatTransferBridge.SetWorksheetReadMode(Ply, 2)
            ErrorLine = 0


            If UCase(Right(FileName, 4)) = ".CSV" Then
                FileType = SpreadDefaults.SpecialCode.FiftyFour
            Else
                FileType = SpreadDefaults.SpecialCode.Seven
            End If
            ' A nonzero result means the file did not open. ErrorLine is still 0, so only the
            ' environment is closed.
            If StatTransferBridge.OpenInputFile(Ply, CInt(FileType), FileName) <> 0 Then System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default : ImportFailed = True : GoTo FinishImport

            ErrorLine = 1
            StatTransferBridge.SetWorksheetPage(Ply, StartingVariableNo - 1)
            StatTransferBridge.SetWorksheetUseNullColumn(Ply, 1)
            StatTransferBridge.SetWorksheetMinStringWidth(Ply, MaxStrSize)
            StatTransferBridge.SetWorksheetReturnNullRows(Ply, 1)
            TotalColumns = StatTransferBridge.ReadDictionary(Ply)

            ' An empty dictionary ends the import before ResetSpread, so the sheet is left
            ' untouched and no failure is reported.
            If TotalColumns <= 0 Then GoTo FinishImport


            _spreadsheet.ResetSpread(False)
            For VariableCounter = 1 To TotalColumns
                Dim CC As Integer = VariableCounter - 1
                Dim HeaderStr As String = WorkString
                Dim returnCode As Integer = StatTransferBridge.SetVariableSelect(Ply, CC, 1)
                returnCode = StatTransferBridge.CopyVariableName(Ply, CC, HeaderStr)
                HeaderStr = TextUtilities.ExtractInnerText(HeaderStr)
                ' Only names with a positive length become labels; e.g. a length of 3 keeps the
                ' first three characters, trimmed. HardError here records that at least one name
                ' was read.
                If returnCode > 0 Then
                    HeaderStr = Trim(Left(HeaderStr, returnCode))
                    StatTransferBridge.SetColumnLabel(VariableCounter, _spreadsheet, HeaderStr, True)
                    HardError = True
                End If
            Next
            ' Every variable is read as a string of up to MaxStrSize characters, so cells get text
            ' whatever the file's own types are.
            For VariableCounter = 1 To TotalColumns
                StatTransferBridge.SetDictionaryVariableToString(Ply, VariableCounter - 1, MaxStrSize)
            Next
            StatTransferBridge.InitReadOnly(Ply)


            Select Case FileType
                ' CInt(True) is -1, so Math.Abs takes one row off when names were read. If the
                ' start row is 1, RowCounter starts at 0 and the first record lands in row 1 after
                ' the increment below. The FiftyFour path never subtracts.
                Case SpreadDefaults.SpecialCode.Seven : RowCounter = StatTransferBridge.GetWorksheetStartRow(Ply) - Math.Abs(CInt(HardError))
                Case SpreadDefaults.SpecialCode.FiftyFour : RowCounter = StatTransferBridge.GetWorksheetStartRow(Ply)
            End Select

ReadNextRecord:

            ' Any nonzero result from ReadRecord ends the loop.
            VariableCounter = StatTransferBridge.ReadRecord(Ply)

            If VariableCounter <> 0 Then GoTo ReadDone
            RowCounter = RowCounter + 1
            Dim TestStr As String


            For ic = 1 To TotalColumns
                Dim ColIndex As Integer = ic - 1
                TestStr = WorkString
                Dim DataLength As Integer = StatTransferBridge.CopyVariableDataString(Ply, ColIndex, TestStr)
                ' An empty or failed read writes an empty string, so every column of the row is
                ' written.
                If DataLength > 0 Then
                    TestStr = Trim(Left(TestStr, DataLength))
                Else
                    TestStr = ""
                End If
                StatTransferBridge.WriteCellValue(TestStr, RowCounter, ic, _spreadsheet)
            Next
            GoTo ReadNextRecord
ReadDone:
            GoTo FinishImport
        Catch Ex As Exception
            ' The sheet is cleared again so a partly read file is not left behind.
            _spreadsheet.ResetSpread(False)
            ImportFailed = True
        End Try


FinishImport:
        If ErrorLine = 1 Then
            If StatTransferBridge.CloseFiles(Ply) = -1 Then ImportFailed = True : System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default : MsgBox(AppGlobals.TitleList(485), MsgBoxStyle.OkOnly, Nothing)
        End If

        If TestStart = 1 Then StatTransferBridge.CloseEnvironment(Ply) : TestStart = 0




        ' Layout resumes and the cursor resets on every path, since this code follows the Try
        ' block.
        _spreadsheet.FpSpread1.ResumeLayout()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default




    End Sub

End Class
End Namespace
