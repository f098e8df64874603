' Stand-in for the data-file conversion library STATRN32.dll, whose functions the program declared
' from that DLL to import and export the data spreadsheet. It reads and writes the two kinds of file
' the program asks for: kind 54, comma-separated values, and kind 7, tab-delimited text (a field in
' quotes is read without them and may hold tabs and line breaks; a file whose names line has commas outside quotes and no tabs is read
' as CSV; one whose names line has neither is split at blanks, and a field in quotes may hold blanks).
' The first line holds the variable names; each further line is one record (a quoted line break goes on).
' Other file kinds are refused.
Imports System.IO
Imports System.Text

Public Module StatTransfer

    Public Const CsvFile As Integer = 54
    Public Const DelimitedTextFile As Integer = 7

    Private Class Environment
        Public Kind As Integer
        ' Set when a text file's names line holds tabs: then each of its records is split at tabs.
        Public Tabbed As Boolean
        ' Set when a text file's names line holds commas outside quotes and no tabs: then its records are read as CSV.
        Public Comma As Boolean
        ' Lines a text file's quote left open to the end of the file took; they are read again as records.
        Public Taken As New Queue(Of String)
        Public Names As New List(Of String)
        Public Values() As String = New String() {}
        Public Reader As StreamReader
        Public Writer As StreamWriter
        Public ErrorMessage As String = ""
    End Class

    Private ReadOnly _environments As New Dictionary(Of Integer, Environment)
    Private _lastHandle As Integer

    ''' <summary>Returns the handle of a new environment.</summary>
    Public Function ST_OpenEnvironment() As Integer
        _lastHandle += 1
        _environments(_lastHandle) = New Environment
        Return _lastHandle
    End Function

    Public Sub ST_CloseEnvironment(ByVal handle As Integer)
        ST_CloseFiles(handle)
        _environments.Remove(handle)
    End Sub

    ''' <summary>Closes the open input or output file: 0, or -1 when the file could not be closed.</summary>
    Public Function ST_CloseFiles(ByVal handle As Integer) As Integer
        Dim env As Environment = Nothing
        If Not _environments.TryGetValue(handle, env) Then Return -1
        Try
            If env.Reader IsNot Nothing Then env.Reader.Dispose()
            If env.Writer IsNot Nothing Then env.Writer.Dispose()
        Catch ex As IOException
            env.ErrorMessage = ex.Message
            Return -1
        Finally
            env.Reader = Nothing
            env.Writer = Nothing
        End Try
        Return 0
    End Function

    ''' <summary>Copies the last error into buffer; returns its length.</summary>
    Public Function ST_CopyErrorMsg(ByVal handle As Integer, ByRef buffer As String) As Integer
        buffer = _environments(handle).ErrorMessage
        Return buffer.Length
    End Function

    ''' <summary>Opens a file to read: 0, or -1 when the kind is not served or the file can't be read.</summary>
    Public Function ST_OpenInputFile(ByVal handle As Integer, ByVal kind As Integer, ByVal fileName As String) As Integer
        Dim env As Environment = _environments(handle)
        If kind <> CsvFile And kind <> DelimitedTextFile Then Return -1
        Try
            ' UTF-8 unless a byte-order mark says otherwise, as the export writes it: Mono's default encoding follows the
            ' locale, which is ASCII under LANG=C and turns other letters into "?". A file that isn't UTF-8 is read in the
            ' culture's ANSI code page, in which Windows programs save text (a spreadsheet program's CSV).
            Dim bytes() As Byte = File.ReadAllBytes(fileName)
            Dim textEncoding As Encoding = Encoding.UTF8
            Try
                Call New UTF8Encoding(False, True).GetCharCount(bytes)
            Catch ex As DecoderFallbackException
                textEncoding = Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
            End Try
            env.Reader = New StreamReader(New MemoryStream(bytes), textEncoding, True)
        Catch ex As Exception
            env.ErrorMessage = ex.Message
            Return -1
        End Try
        env.Kind = kind
        Return 0
    End Function

    ''' <summary>Reads the names line of the open input file; returns the number of variables.</summary>
    Public Function ST_ReadDict(ByVal handle As Integer) As Integer
        Dim env As Environment = _environments(handle)
        Dim fields As List(Of String) = ReadFields(env)
        If fields Is Nothing Then Return 0
        env.Names = fields
        ReDim env.Values(fields.Count - 1)
        Return fields.Count
    End Function

    ''' <summary>Copies the name of variable index (from 0) into buffer; returns its length.</summary>
    Public Function ST_CopyVarName(ByVal handle As Integer, ByVal index As Integer, ByRef buffer As String) As Integer
        buffer = _environments(handle).Names(index)
        Return buffer.Length
    End Function

    ''' <summary>The file line of the first record counted from 0 for text files (the names line comes first);
    ''' the records of a CSV file are counted from their own start, so 0.</summary>
    Public Function ST_GetWksStartRow(ByVal handle As Integer) As Integer
        If _environments(handle).Kind = DelimitedTextFile Then Return 1
        Return 0
    End Function

    ''' <summary>Reads the next record: 0, or -1 at the end of the file.</summary>
    Public Function ST_ReadRecord(ByVal handle As Integer) As Integer
        Dim env As Environment = _environments(handle)
        Dim fields As List(Of String) = ReadFields(env)
        If fields Is Nothing Then Return -1
        For i As Integer = 0 To env.Values.Length - 1
            env.Values(i) = If(i < fields.Count, fields(i), "")
        Next
        Return 0
    End Function

    ''' <summary>Copies the value of variable index (from 0) in the current record into buffer; returns its length.</summary>
    Public Function ST_CopyVarDataStr(ByVal handle As Integer, ByVal index As Integer, ByRef buffer As String) As Integer
        buffer = _environments(handle).Values(index)
        Return buffer.Length
    End Function

    ''' <summary>Starts a dictionary of count variables for writing.</summary>
    Public Function ST_InitUserDict(ByVal handle As Integer, ByVal count As Integer) As Integer
        Dim env As Environment = _environments(handle)
        env.Names = New List(Of String)(New String(count - 1) {})
        ReDim env.Values(count - 1)
        Return 0
    End Function

    ''' <summary>Names variable index (from 0) of the dictionary being written.</summary>
    Public Function ST_AddUserVar(ByVal handle As Integer, ByVal index As Integer, ByVal name As String, ByVal kind As Integer, ByVal width As Integer, ByVal decimals As Integer) As Integer
        _environments(handle).Names(index) = name
        Return 0
    End Function

    ''' <summary>Creates the output file and writes the names line: 0, or -1 with the error kept for ST_CopyErrorMsg.</summary>
    Public Function ST_OpenOutFile(ByVal handle As Integer, ByVal kind As Integer, ByVal fileName As String) As Integer
        Dim env As Environment = _environments(handle)
        If kind <> CsvFile And kind <> DelimitedTextFile Then env.ErrorMessage = "" : Return -1
        Try
            env.Writer = New StreamWriter(fileName, False, Encoding.UTF8)
        Catch ex As Exception
            env.ErrorMessage = ex.Message
            Return -1
        End Try
        env.Kind = kind
        WriteFields(env, env.Names)
        Return 0
    End Function

    Public Sub ST_SetVarAnyFromStr(ByVal handle As Integer, ByVal index As Integer, ByVal value As String)
        _environments(handle).Values(index) = value
    End Sub

    Public Sub ST_SetVarMissing(ByVal handle As Integer, ByVal index As Integer)
        _environments(handle).Values(index) = ""
    End Sub

    ''' <summary>Writes the current record as one line and empties it.</summary>
    Public Function ST_WriteRecord(ByVal handle As Integer) As Integer
        Dim env As Environment = _environments(handle)
        WriteFields(env, env.Values)
        ReDim env.Values(env.Values.Length - 1)
        Return 0
    End Function

    ' Settings of the original library that these two file kinds don't need: every variable is
    ' selected and read as text, empty rows and columns are kept, and numbers are written as given.
    Public Function ST_DBSetParm(ByVal handle As Integer, ByVal group As Integer, ByVal item As Integer, ByVal value As String) As Integer
        Return 0
    End Function
    Public Function ST_SetVarSelect(ByVal handle As Integer, ByVal index As Integer, ByVal selected As Integer) As Integer
        Return 0
    End Function
    Public Function ST_SetWksPage(ByVal handle As Integer, ByVal page As Integer) As Integer
        Return 0
    End Function
    Public Sub ST_InitReadOnly(ByVal handle As Integer)
    End Sub
    Public Sub ST_SetWksMinStrWidth(ByVal handle As Integer, ByVal width As Integer)
    End Sub
    Public Sub ST_SetWksRetNullRows(ByVal handle As Integer, ByVal value As Integer)
    End Sub
    Public Sub ST_SetWksUseNullCol(ByVal handle As Integer, ByVal value As Integer)
    End Sub
    Public Sub ST_UseGFormat(ByVal handle As Integer, ByVal value As Integer)
    End Sub
    Public Sub ST_SetWksReadMode(ByVal handle As Integer, ByVal mode As Integer)
    End Sub
    Public Sub ST_SetDictVarToString(ByVal handle As Integer, ByVal index As Integer, ByVal width As Integer)
    End Sub

    ' The file's next line: first those a quote left open to the end of the file took; Nothing at its end.
    Private Function FollowingLine(ByVal env As Environment) As String
        Return If(env.Taken.Count > 0, env.Taken.Dequeue(), env.Reader.ReadLine())
    End Function

    ' Reads one line of fields, or Nothing at the end of the file. A quoted CSV field may hold
    ' commas, doubled quotes and line breaks; a quote after other characters of a field is one of them.
    Private Function ReadFields(ByVal env As Environment) As List(Of String)
        Dim line As String = FollowingLine(env)
        If line Is Nothing Then Return Nothing
        Dim fields As New List(Of String)
        If env.Kind = DelimitedTextFile And env.Names.Count = 0 Then env.Tabbed = line.Contains(vbTab) : env.Comma = Not env.Tabbed And RegularExpressions.Regex.Replace(line, "(?<=^|[ ,])""(?:[^""]|"""")*""", "").Contains(",")
        If env.Kind = DelimitedTextFile And Not env.Comma Then
            ' A field in quotes may hold line breaks: a line where a field opens a quote and leaves it open goes on up to
            ' the quote that closes it (one not doubled), and on again where a later field opens another.
            Dim openField As String = If(env.Tabbed, "(?<=^|\t)", "(?<=^| )") & """(?:[^""]|"""")*$"
            Dim leftOpen As Boolean = RegularExpressions.Regex.IsMatch(line, openField)
            Dim joined As New StringBuilder(line)
            Dim taken As New Queue(Of String)
            Dim kept As Integer = line.Length
            Do While leftOpen
                Dim nextLine As String = FollowingLine(env)
                If nextLine Is Nothing Then Exit Do
                taken.Enqueue(nextLine)
                joined.Append(vbCrLf).Append(nextLine)
                Dim closing As RegularExpressions.Match = RegularExpressions.Regex.Match(nextLine, "^(?:[^""]|"""")*""(?!"")")
                leftOpen = Not closing.Success OrElse RegularExpressions.Regex.IsMatch(nextLine.Substring(closing.Length), openField)
                If closing.Success Then taken.Clear() : kept = joined.Length
            Loop
            ' A quote that no later line closes is a character, as the writer closes each it opens: the lines after it
            ' are read again as records.
            If leftOpen Then env.Taken = taken
            line = joined.ToString(0, kept)
            If env.Tabbed Then
                ' A field in quotes may hold tabs; a doubled quote inside stands for one.
                For Each match As RegularExpressions.Match In RegularExpressions.Regex.Matches(line, "(?<=^|\t)(?:""((?:[^""]|"""")*)""(?=\t|$)|[^\t]*)")
                    fields.Add(If(match.Groups(1).Success, match.Groups(1).Value.Replace("""""", """"), match.Value))
                Next
            Else
                ' A field in quotes may hold blanks; a doubled quote inside stands for one.
                For Each match As RegularExpressions.Match In RegularExpressions.Regex.Matches(line, """((?:[^""]|"""")*)""|[^ ]+")
                    fields.Add(If(match.Groups(1).Success, match.Groups(1).Value.Replace("""""", """"), match.Value))
                Next
            End If
            Return fields
        End If
        Dim field As New StringBuilder
        Dim quoted As Boolean
        Dim i As Integer = 0
        Do
            If i >= line.Length Then
                If Not quoted Then Exit Do
                Dim nextLine As String = env.Reader.ReadLine()
                If nextLine Is Nothing Then Exit Do
                field.Append(vbCrLf)
                line = nextLine : i = 0
                Continue Do
            End If
            Dim c As Char = line(i)
            If quoted Then
                If c = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                    field.Append(c) : i += 1
                ElseIf c = """"c Then
                    quoted = False
                Else
                    field.Append(c)
                End If
            ElseIf c = """"c AndAlso field.ToString().Trim() = "" Then
                quoted = True
            ElseIf c = ","c Then
                fields.Add(field.ToString()) : field.Clear()
            Else
                field.Append(c)
            End If
            i += 1
        Loop
        fields.Add(field.ToString())
        Return fields
    End Function

    Private Sub WriteFields(ByVal env As Environment, ByVal fields As IList(Of String))
        Dim parts As New List(Of String)
        ' A text line of one field is read back split at blanks, so a blank or a quote in it is quoted, and a tab,
        ' at which other programs split it; in a line of tabs, a tab or a quote is; a line break in either.
        Dim quotedChars() As Char = If(env.Kind = CsvFile, New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}, If(fields.Count = 1, New Char() {" "c, """"c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, New Char() {ControlChars.Tab, """"c, ControlChars.Cr, ControlChars.Lf}))
        For Each value As String In fields
            value = If(value, "")
            If value.IndexOfAny(quotedChars) >= 0 Then
                value = """" & value.Replace("""", """""") & """"
            End If
            parts.Add(value)
        Next
        env.Writer.WriteLine(String.Join(If(env.Kind = CsvFile, ",", vbTab), parts))
    End Sub

End Module
