Namespace Charting
Partial Module FileUtilities
  Public Sub ExecuteStep(ByRef keepName As Integer, ByRef baseName As String, ByRef extension As String, ByRef fileName As String, ByRef targetFile As DataFile, ByVal status As CopyStatus)
    ' Any nonzero keepName keeps fileName as passed. Zero replaces it with a fresh unique name
    ' before opening.
    If keepName = 0 Then
      fileName = GenerateUniqueName(baseName, extension)
    End If
    targetFile.Open(status, fileName)
  End Sub

  Public Sub SendFileToRecycleBin(ByRef filePath As String)
    ' send to recycle bin
    Try
      ' AllDialogs shows the shell's confirmation and progress. Any failure, including the user
      ' cancelling, is swallowed, so the file may still exist afterwards.
      My.Computer.FileSystem.DeleteFile(filePath, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)
    Catch e As Exception
    End Try
  End Sub

  Public Sub BrowseForFolder(ByRef folderPath As String, ByVal descr As String)
    ' get a folder location from user
    ' on return, folderPath contains selected path

    Dim dialog As New System.Windows.Forms.FolderBrowserDialog

    With dialog
      .SelectedPath = folderPath
      .Description = descr

      ' On cancel, folderPath keeps its incoming value.
      If .ShowDialog() = Windows.Forms.DialogResult.OK Then
        folderPath = .SelectedPath
      End If

      .Dispose()
    End With

  End Sub

  Public Function CopyDirectory(ByVal sourceDir As String, _
                                ByVal destDir As String, _
                                Optional ByVal copyingSubfolders As Boolean = False) As Boolean
    ' sourceDir = source directory
    ' destDir = destination directory
    ' if copying directories, the destination is always added as subfolder
    ' don't post dialog if copying subfolders (copyingSubfolders = true)

    Dim entries() As String
    Dim entry As String

    Try
      If Not IO.Directory.Exists(sourceDir) Then
        Throw New IO.DirectoryNotFoundException(StringTable5.GetResourceId(306204) & sourceDir & StringTable5.GetResourceId(306233))
      End If

      If IO.Directory.Exists(destDir) And Not copyingSubfolders Then
        ' If the destination exists and subfolders are not being copied,
        ' ask the user whether to continue.
        If MessageBox.Show(StringTable5.GetResourceId(306204) & destDir & StringTable5.GetResourceId(306266), StringTable5.GetResourceId(306436), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
          ' Cancel also returns True, so callers cannot tell it from a finished copy.
          Return True
        End If
      End If

      ' The trailing separator lets entry names be appended directly below.
      If Not Right(destDir, 1) = IO.Path.DirectorySeparatorChar Then ' Make sure the destination folder ends
        destDir = destDir + IO.Path.DirectorySeparatorChar ' with the directory separator.
      End If

      If Not IO.Directory.Exists(destDir) Then
        Dim createdDir As IO.DirectoryInfo = IO.Directory.CreateDirectory(destDir)
      End If ' For each item, call this function or the core file-copy
      ' procedure as appropriate.
      entries = IO.Directory.GetFileSystemEntries(sourceDir)
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

      For Each entry In entries
        If IO.Directory.Exists(entry) Then
          ' Nested folders pass True, so the overwrite prompt shows only once. A failing subfolder
          ' shows its own message and returns False, which is ignored, and the remaining entries
          ' are still copied.
          Dim copied As Boolean = CopyDirectory(entry, destDir & IO.Path.GetFileName(entry), True)
        Else
          ' A file of the same name in the destination is overwritten. DoEvents lets the window
          ' repaint during long copies.
          IO.File.Copy(entry, destDir & IO.Path.GetFileName(entry), True)
          System.Windows.Forms.Application.DoEvents()
        End If
      Next
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      Return True

    Catch ex As IO.DirectoryNotFoundException
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable5.GetResourceId(306455))
      Return False
    Catch ex As Exception
      ' Any other failure shows a general message without the exception text.
      MsgBox(StringTable5.GetResourceId(306486), MsgBoxStyle.Exclamation, StringTable5.GetResourceId(306595))
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      Return False
    End Try
  End Function

  Public Function SelectFolder(ByRef owner As Form, _
                               ByRef message As String, _
                               ByRef defaultPath As String) As String
    ' get a folder location from user
    ' defaultPath = default / initial value
    ' message = message shown in the dialog, returns selection from user

    Dim startPath As String
    startPath = defaultPath
    Dim dialog As New System.Windows.Forms.FolderBrowserDialog
    ' An empty or one-character default falls back to the current directory.
    If Len(startPath) <= 1 Then
      startPath = CurDir()
    End If

    With dialog
      .ShowNewFolderButton = True
      .SelectedPath = StringUtils.NormalizeCode(0, startPath)
      .Description = message
      If .ShowDialog() = Windows.Forms.DialogResult.OK Then
        Return .SelectedPath
      End If
    End With

    ' On cancel the caller's defaultPath is returned unchanged, not the current directory used as
    ' the start.
    Return defaultPath

  End Function

  Public Sub SplitPath(ByVal fullName As String, ByRef folder As String, ByRef fileName As String)
    ' break a file reference (with path) into a path and a file name
    ' for example, "d:\image-a\image.jpg" gives folder "d:\image-a" and fileName "image.jpg"

    Dim normalized As String
    normalized = StringUtils.NormalizeCode(0, fullName)
    folder = IO.Path.GetDirectoryName(fullName)
    fileName = IO.Path.GetFileName(fullName)

  End Sub

  Public Sub ListFiles(ByVal mode As Integer, ByVal pattern As String, ByVal extension As String, ByRef count As Integer, ByRef names() As String)
    ' lists the files that pattern (a folder and a file mask) matches into names(1 To count), sorted;
    ' mode 0 gives the names without the folder and without extension, any other mode with extension
    Dim folder As String = IO.Path.GetDirectoryName(pattern)
    Dim files() As String = New String() {}

    If FileUtilities.DirectoryExists(folder) Then files = IO.Directory.GetFiles(folder, IO.Path.GetFileName(pattern))
    Array.Sort(files, StringComparer.OrdinalIgnoreCase)
    count = files.Length
    ReDim names(count)
    For k As Integer = 1 To count
      names(k) = IO.Path.GetFileName(files(k - 1))
      If mode = 0 AndAlso UCase(Right(names(k), Len(extension))) = UCase(extension) Then names(k) = Left(names(k), Len(names(k)) - Len(extension))
    Next
  End Sub

  Public Function FileExists(ByRef filePath As String) As Integer
    ' returns True (-1) if the file specified in filePath exists, else 0: callers test it with Not
    Return CInt(IO.File.Exists(filePath))
  End Function

  Public Function DirectoryExists(ByRef folderPath As String) As Boolean
    ' returns True if the folder specified in folderPath exists

    Try
      Dim cleaned As String
      cleaned = TextUtilities.ExtractInnerText(folderPath)
      If Len(cleaned) = 0 Then Return False
      ' Text containing either of these resource strings counts as not a folder, without touching
      ' the disk.
      If InStr(cleaned, StringTable5.GetResourceId(78950)) > 0 Then Return False
      If InStr(cleaned, StringTable5.GetResourceId(78947)) > 0 Then Return False

      cleaned = StringUtils.NormalizeCode(0, cleaned)
      Dim folderInfo As New IO.DirectoryInfo(cleaned)

      If folderInfo.Exists Then Return True Else Return False
    Catch e As Exception
      ' error 55 (file already open) counts as existing, others as nonexistent
      Dim errorNumber As Integer = Err.Number
      If errorNumber = 55 Then
        Return True
      Else
        Return False
      End If
    End Try

  End Function

  Public Sub PrepareDialog(ByRef mode As Integer, ByRef title As String, ByRef count As Integer, ByRef text1 As String, ByRef text2 As String, ByRef text3 As String, ByRef owner As System.Windows.Forms.Form, ByRef value As Integer)

  End Sub

  Public Function ShowSaveDialog(ByRef fileName As String, ByRef filterIndex As Integer, ByVal filter As String, ByVal defaultExt As String, ByVal initialDir As String) As System.Windows.Forms.DialogResult
  End Function

  Public Function GenerateUniqueName(ByRef baseName As String, ByRef extension As String) As String
    ' returns a file name that does not exist, with a serial number
    ' extension should include . (ie, .txt, .jpg)
    ' new name is built from InputPath, baseName, the serial number and extension

    Static counter As Integer
    Dim candidate As String
    Dim result As String

    Do
      ' counter is Static, so it is shared by all base names and keeps rising for the life of the
      ' process. It never restarts at 1.
      counter = counter + 1
      candidate = AppGlobals.InputPath & StringTable5.GetResourceId(21941) & baseName & Format(counter, "") & StringTable5.GetResourceId(136506) & extension

      ' The loop ends only when FileExists returns 0. With counter at 0 and files numbered 1 and 2
      ' present, the first call returns the name with 3 and leaves counter at 3.
      If FileExists(candidate) = 0 Then Exit Do
    Loop

    result = candidate

    candidate = ""
    Return result
  End Function

  Public Function GetParentPath(ByRef text As String) As String

    ' removes the last item and file extension

    Dim ch As String
    Dim i As Integer
    Dim position As Integer = 0

    ' Scanning from the end finds the last of the three separator characters. The result keeps
    ' that character and drops everything after it, and is "" when none occurs.
    For i = Len(text) To 1 Step -1
      ch = Mid(text, i, 1)
      If ch = StringTable5.GetResourceId(21941) Or ch = StringTable5.GetResourceId(78944) Or ch = StringTable5.GetResourceId(78953) Then
        position = i
        Exit For
      End If
    Next

    If position > 0 Then
      Return Trim(Left(text, position))
    Else
      Return ""
    End If
  End Function

  Public Function ParseValue(ByRef text As String) As String
    ' returns a file name as a path

    Dim result As String
    Dim count As Integer
    Dim parts() As String

    ' SplitByAnyChar fills parts from index 1 and returns the count, so parts(count) is the last
    ' piece. The second split keeps the text before the first character of resource 136506.
    count = TextUtilities.SplitByAnyChar(text, StringTable5.GetResourceId(306634), parts)
    count = TextUtilities.SplitByAnyChar(parts(count), StringTable5.GetResourceId(136506), parts)
    result = parts(1)
    ReDim parts(1)
    Return result
  End Function

  Public Sub DeleteFileIfExists(ByRef filePath As String)
    ' delete file if it exists
    Try
      AppHelpers.ShowErrorInReport()
      If FileExists(filePath) Then
        ' Kill deletes permanently, unlike SendFileToRecycleBin. Errors are swallowed, so a locked
        ' file silently stays.
        Kill(filePath)
      End If
    Catch e As Exception
    End Try
  End Sub

  Public Sub ShowFatalError(ByRef filePath As String)
    ' make sure a file exists

    If Not FileExists(filePath) Then
      Dim answer As MsgBoxResult
      ' After the message, End stops the whole program, and the caller never resumes.
      answer = MsgBox(AppGlobals.TitleList(476) & StringTable5.GetResourceId(80413) & filePath & StringTable5.GetResourceId(80413) & AppGlobals.TitleList(477), MsgBoxStyle.OkOnly, AppGlobals.TitleList(486))
      End
    End If
  End Sub

  Public Sub ReadVariant(ByRef fileNumber As Integer, ByRef value As Object)
    ' take a variable off a file, type will be what is written in the file

    Dim doubleValue As Double
    Dim shortValue As Short
    Dim intValue As Integer
    Dim typeCode As Short
    Dim textLength As Short
    Dim singleValue As Single

    FileGet(fileNumber, typeCode)

    Select Case typeCode

      Case VariantType.String
        FileGet(fileNumber, textLength)
        If textLength > 0 Then
          ' FileGet fills a string up to its current length, so the buffer is pre-sized to
          ' textLength spaces to read exactly that many characters.
          Dim textValue As String = New String(" "c, textLength)
          FileGet(fileNumber, textValue)
          value = textValue
        Else
          value = ""
        End If

      Case VariantType.Short
        FileGet(fileNumber, shortValue)
        value = shortValue

      Case VariantType.Integer
        FileGet(fileNumber, intValue)
        value = intValue

      Case VariantType.Single
        FileGet(fileNumber, singleValue)
        value = singleValue

      Case VariantType.Double
        FileGet(fileNumber, doubleValue) ' Double
        value = doubleValue
      ' Date and Currency come back as a Double, not as their own type, because WriteVariant
      ' stores them with CDbl.
      Case VariantType.Currency, VariantType.Date ' date & currency, to be safe bring these off as double
        FileGet(fileNumber, doubleValue) ' Double
        value = doubleValue
      Case VariantType.Empty, VariantType.Null
        value = Nothing
      Case Else
        value = Nothing
    End Select
  End Sub


  Public Sub WriteVariant(ByRef fileNumber As Integer, ByRef value As Object)
    ' write a variable to a file, type first

    Dim typeCode As Short
    Dim shortValue As Short
    Dim intValue As Integer
    Dim doubleValue As Double
    Dim textLength As Short
    Dim textValue As String

    typeCode = CShort(VarType(value))
    FilePut(fileNumber, typeCode)

    Select Case typeCode
      Case VariantType.String
        textValue = value
        ' The length is stored as a Short, so CShort throws for text longer than 32767 characters.
        ' ReadVariant expects this Short right after the type code.
        textLength = CShort(Len(textValue))
        FilePut(fileNumber, textLength)
        If textLength > 0 Then
          FilePut(fileNumber, textValue)
        End If
      Case VariantType.Short
        shortValue = value
        FilePut(fileNumber, shortValue)
      Case VariantType.Integer
        intValue = CInt(value)
        FilePut(fileNumber, intValue)
      Case VariantType.Single
        Dim singleValue As Single = CSng(value)
        FilePut(fileNumber, singleValue)
      Case VariantType.Double
        doubleValue = CDbl(value)
        FilePut(fileNumber, doubleValue)
      Case VariantType.Date, VariantType.Currency ' save these as doubles
        doubleValue = CDbl(value)
        FilePut(fileNumber, doubleValue)
      ' Only the type code is written for these and for types with no case here, such as Long.
      ' ReadVariant returns Nothing for all of them.
      Case VariantType.Null, VariantType.Empty
        ' don't write anything to binary file
      Case VariantType.Error
        ' don't write anything to binary file
    End Select

  End Sub

  Public Sub WritePlotRecord(ByRef fileNumber As Integer, ByRef recordNumber As Integer, ByRef plot As Charting2.PlotArrayType)
    ' save a plot definition to a record of the file
    FilePut(fileNumber, plot, recordNumber)
  End Sub

  Public Sub ReadPlotRecord(ByRef fileNumber As Integer, ByRef recordNumber As Integer, ByRef plot As Charting2.PlotArrayType)
    ' load a plot definition from a record of the file
    Dim emptyRecord As Charting2.PlotArrayType
    ' Boxing into a ValueType variable lets FileGet fill the structure from the given record
    ' number.
    Dim record As System.ValueType = plot
    FileGet(fileNumber, record, recordNumber)

    If record Is Nothing Then
      plot = emptyRecord
    Else
      plot = CType(record, Charting2.PlotArrayType)
    End If

  End Sub

  Public Sub ReadLineFromFile(ByRef fileNumber As Integer, ByRef text As String)
    ' read in an unknown length of text from a binary file
    ' stops at the next linefeed or CR, does not return them

    Dim ch As String
    text = ""

    ' Text that reaches end of file with no line end is returned as read. An empty file gives "".
    Do Until EOF(fileNumber)
      ' read in a byte
      ch = InputString(fileNumber, 1)

      If ch = StringTable5.GetResourceId(137492) Then
        ' linefeed found, check for a following CR
        If EOF(fileNumber) Then Exit Do
        ch = InputString(fileNumber, 1)
        If ch = StringTable5.GetResourceId(102634) Then
        Else
          ' A following character that is not the second line end is pushed back by seeking one
          ' position, so the next call starts with it.
          Seek(fileNumber, Seek(fileNumber) - 1) ' not a CR, back up 1 byte
        End If
        Exit Do
      End If

      If ch = StringTable5.GetResourceId(102634) Then ' CR found
        Exit Do
      End If
      text = text & ch
    Loop
  End Sub

  Public Function BuildLabel(ByVal text As String, ByVal maxLength As Integer) As Object

    Dim label As String
    Dim sSplit() As String
    Dim count As Integer

    label = text
    ' Labels within maxLength, or with no separator, come back unchanged. The shortened forms can
    ' still exceed maxLength.
    If Len(label) > maxLength Then
      count = TextUtilities.SplitByAnyChar(text, StringTable5.GetResourceId(21941), sSplit)

      ' With count 5, the tries are parts 1, 2 and 5 around the 306639 marker, then parts 1 and 5,
      ' then the 306650 prefix with part 5 alone.
      If count > 3 Then
        label = sSplit(1) & StringTable5.GetResourceId(21941) & sSplit(2) & StringTable5.GetResourceId(306639) & sSplit(count)
        If Len(label) > maxLength Then
          label = sSplit(1) & StringTable5.GetResourceId(306639) & sSplit(count)
          If Len(label) > maxLength Then
            label = StringTable5.GetResourceId(306650) & sSplit(count) 'could not shorten enough, keep the last part only
          End If
        End If
      ElseIf count = 3 Then
        label = sSplit(1) & StringTable5.GetResourceId(306639) & sSplit(count)
        If Len(label) > maxLength Then
          label = StringTable5.GetResourceId(306650) & sSplit(count) 'could not shorten enough, keep the last part only
        End If
      ElseIf count = 2 Then
        ' Two parts always drop the first one, without trying a shorter form.
        label = StringTable5.GetResourceId(306650) & sSplit(count)
      End If
    End If

    Return label

  End Function

  Public Sub ReadVariantValue(ByRef source As DataFile, ByRef value As Object)
    ' take a variable off a file, type will be what is written in the file

    If source.IsAtBinaryEnd() Then Exit Sub ' nothing left to read
    ' At the end of the data nothing is read, and value keeps what the caller passed.
    Select Case source.ReadByte()
      Case VariantType.Empty
        value = Nothing
      Case VariantType.Short
        value = source.ReadInt16()
      Case VariantType.Integer
        value = source.ReadInt32()
      Case VariantType.Long
        value = source.ReadInt64()
      Case VariantType.Single
        value = source.ReadSingle()
      Case VariantType.Double
        value = source.ReadDouble()
      Case VariantType.Date
        ' Dates are kept as OLE Automation doubles, matching ToOADate in WriteVariantValue.
        value = Date.FromOADate(source.ReadDouble())
      Case VariantType.String
        value = source.ReadString()
      Case Else
        value = source.ReadString()
    End Select

  End Sub

  Public Sub WriteVariantValue(ByRef target As DataFile, ByRef value As Object)
    ' write a variable to a file, type first

    If value IsNot Nothing Then
      Dim valueType As VariantType
      valueType = VarType(value)
      ' The code is one byte, so VarType values above 255, such as arrays, make CByte throw.
      target.Write(CByte(valueType))
      Select Case valueType

        Case VariantType.Short
          target.Write(CShort(value))

        Case VariantType.Integer
          target.Write(CInt(value))

        Case VariantType.Long
          target.Write(CLng(value))

        Case VariantType.Single
          target.Write(CSng(value))

        Case VariantType.Double
          target.Write(CDbl(value))

        Case VariantType.Date
          target.Write(CDate(value).ToOADate())

        Case VariantType.String
          target.Write(CStr(value))

        ' Decimal, Boolean and other types are stored as text under their own code.
        ' ReadVariantValue reads any unknown code as a string, so they come back as String.
        Case Else
          'other types are written as text
          target.Write(CStr(value))

      End Select
    Else
      ' Nothing is stored as a single 0 byte, the Empty code, which ReadVariantValue turns back
      ' into Nothing.
      target.Write(CByte(0))
    End If

  End Sub

  Public Sub LoadLines(ByVal name As String, ByRef count As Integer, ByRef lines() As String)

    ' open file and write contents to an array

    Dim sTextFileName As String
    Dim reader As IO.StreamReader

    sTextFileName = GetDataFilePath(name)

    ' If the file is missing, count and lines keep their previous values.
    If IO.File.Exists(sTextFileName) Then
      reader = New IO.StreamReader(sTextFileName)

      Try
        ' read the number of records from the first line
        count = CInt(reader.ReadLine())
        ReDim lines(count)
        Dim i As Integer
        For i = 1 To count
          lines(i) = reader.ReadLine()
        Next
        reader.Close()
      Finally
        If reader IsNot Nothing Then
          CType(reader, IDisposable).Dispose()
        End If
      End Try
    End If
  End Sub

  Public Function GetDataFilePath(ByVal s As String) As String
    ' LoadLines and SaveLines both build their path here, so a name maps to the same file for
    ' reading and writing.
    Dim filePath As String = AppGlobals.ProjectName & StringTable5.GetResourceId(21941) & s & StringTable5.GetResourceId(306659)
    Return filePath
  End Function

  Public Sub SaveLines(ByVal name As String, ByRef count As Integer, ByRef lines() As String)

    ' write a list (array) into a file

    Dim sTextFileName As String
    Dim writer As IO.StreamWriter

    sTextFileName = GetDataFilePath(name)

    ' StreamWriter replaces any existing file. The layout must stay what LoadLines reads.
    writer = New IO.StreamWriter(sTextFileName)

    Try
      ' write the number of records as the first line
      writer.WriteLine(count.ToString())
      Dim i As Integer
      For i = 1 To count
        writer.WriteLine(lines(i))
      Next
      writer.Close()
    Finally
      If writer IsNot Nothing Then
        CType(writer, IDisposable).Dispose()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Reads the list of example templates of a procedure from fileName: one template a line, its
  ''' name in the first comma-separated field (quotes and blanks trimmed); the template itself is
  ''' the file of that name followed by suffix. names is filled from index 1 to count. result is 0
  ''' when the list was read and 1 when the file is missing or can't be read, with count 0.
  ''' </summary>
  Public Sub GetFauxCSVExample(ByRef result As Integer, ByVal fileName As String, ByVal suffix As String, ByRef count As Integer, ByRef names() As String)
    Dim name As String
    Dim lines() As String
    count = 0
    ReDim names(0)
    Try
      lines = IO.File.ReadAllLines(fileName)
    Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
      result = 1
      Exit Sub
    End Try
    For Each line As String In lines
      name = line.Trim()
      ' A name in quotes runs to its closing quote, commas and all.
      If Left(name, 1) = """" AndAlso InStr(2, name, """") > 0 Then
        name = Mid(name, 2, InStr(2, name, """") - 2).Trim()
      Else
        name = Split(name, ",")(0).Trim().Trim(""""c).Trim()
      End If
      If Len(name) > 0 Then
        count = count + 1
        ReDim Preserve names(count)
        names(count) = name
      End If
    Next
    result = 0
  End Sub

  Public Enum CopyStatus As Integer
    Idle = 0
    Copying = 1
    Skipped = 2
    Failed = 3
    Cancelled = 4
    Completed = 5
  End Enum

End Module
End Namespace
