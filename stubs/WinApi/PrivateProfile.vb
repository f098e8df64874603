' Stand-in for the Windows kernel32 functions GetPrivateProfileString and WritePrivateProfileString,
' which the program declared from that DLL. It reads and writes the same INI files: "[section]"
' lines and "key=value" lines, names matched without regard to case.
Imports System.IO
Imports System.Text

Public Module PrivateProfile

    ''' <summary>
    ''' Copies the value of key in section of the file into returnedString, or defaultValue when the
    ''' file, section or key is missing or the file can't be read, cut to nSize - 1 characters.
    ''' Returns the number of characters copied.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByRef returnedString As String, ByVal nSize As Integer, ByVal fileName As String) As Integer
        Dim value As String = If(defaultValue, "").TrimEnd(" "c)
        Dim lines As List(Of String)
        Try
            Using file As FileStream = OpenWhole(fileName, FileMode.Open)
                lines = ReadLines(file)
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            lines = New List(Of String)
        End Try
        Dim index As Integer = FindKey(lines, section, key)
        If index >= 0 Then
            value = lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
            If value.Length > 1 AndAlso (value.StartsWith("""") AndAlso value.EndsWith("""") OrElse value.StartsWith("'") AndAlso value.EndsWith("'")) Then
                value = value.Substring(1, value.Length - 2)
            End If
        End If
        If nSize < 1 Then Return 0
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        returnedString = value
        Return value.Length
    End Function

    ''' <summary>
    ''' Sets key in section of the file to value, adding the section and the key when missing. A
    ''' key of Nothing removes the section, a value of Nothing removes the key. Returns 0 when the
    ''' file cannot be written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal fileName As String) As Integer
        If String.IsNullOrEmpty(fileName) OrElse section Is Nothing Then Return 0
        Dim lines As List(Of String)
        Dim file As FileStream = Nothing
        Try
            file = OpenWhole(fileName, FileMode.OpenOrCreate)
            lines = ReadLines(file)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            If file IsNot Nothing Then file.Dispose()
            Return 0
        End Try
        Dim start As Integer = FindSection(lines, section)
        If key Is Nothing Then
            If start >= 0 Then lines.RemoveRange(start, SectionEnd(lines, start) - start)
        Else
            Dim index As Integer = FindKey(lines, section, key)
            If value Is Nothing Then
                If index >= 0 Then lines.RemoveAt(index)
            ElseIf index >= 0 Then
                lines(index) = key & "=" & value
            ElseIf start >= 0 Then
                Dim last As Integer = SectionEnd(lines, start)
                Do While last > start + 1 AndAlso lines(last - 1).Trim() = ""
                    last -= 1
                Loop
                lines.Insert(last, key & "=" & value)
            Else
                lines.Add("[" & section & "]")
                lines.Add(key & "=" & value)
            End If
        End If
        Try
            file.SetLength(0)
            ' The writer closes the file here, so a close whose last bytes a full disk refuses returns 0 too.
            Using writer As New StreamWriter(file, New UTF8Encoding(False), 1024, False)
                For Each line As String In lines
                    writer.WriteLine(line)
                Next
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return 0
        Finally
            file.Dispose()
        End Try
        Return 1
    End Function

    ' Opens the file to be read or written whole, waiting (up to about two seconds) while another process, such as a
    ' second copy of the program, holds it for the same, so that neither reads the file while the other writes it
    ' and one write doesn't undo the other's. A missing file (or no name) gives no lines to read; a file that may
    ' only be read is read without waiting.
    Private Function OpenWhole(ByVal fileName As String, ByVal mode As FileMode) As FileStream
        If String.IsNullOrEmpty(fileName) Then Throw New FileNotFoundException()
        Dim stream As FileStream
        Try
            stream = New FileStream(fileName, mode, FileAccess.ReadWrite, FileShare.ReadWrite)
        Catch ex As UnauthorizedAccessException When mode = FileMode.Open
            Return New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        End Try
        For tries As Integer = 1 To 2000
            Try
                stream.Lock(0, 1)
                Return stream
            Catch ex As IOException
                Threading.Thread.Sleep(1)
            End Try
        Next
        stream.Dispose()
        Throw New IOException("The file is in use: " & fileName)
    End Function

    Private Function ReadLines(ByVal file As FileStream) As List(Of String)
        Dim lines As New List(Of String)
        Using reader As New StreamReader(file, Encoding.UTF8, True, 1024, True)
            Dim line As String = reader.ReadLine()
            Do While line IsNot Nothing
                lines.Add(line)
                line = reader.ReadLine()
            Loop
        End Using
        Return lines
    End Function

    ' Index of the "[section]" line, or -1.
    Private Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        If section Is Nothing Then Return -1
        For i As Integer = 0 To lines.Count - 1
            If String.Equals(SectionName(lines(i)), section.Trim(), StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' Name of the section a "[name]" line opens, up to its last "]" (a comment after it is left
    ' out), or Nothing for any other line.
    Private Function SectionName(ByVal line As String) As String
        line = line.Trim()
        If Not line.StartsWith("[") OrElse line.LastIndexOf("]"c) < 1 Then Return Nothing
        Return line.Substring(1, line.LastIndexOf("]"c) - 1).Trim()
    End Function

    ' Index of the line after the section's last line.
    Private Function SectionEnd(ByVal lines As List(Of String), ByVal start As Integer) As Integer
        Dim i As Integer = start + 1
        Do While i < lines.Count AndAlso SectionName(lines(i)) Is Nothing
            i += 1
        Loop
        Return i
    End Function

    ' Index of the "key=value" line in the section, or -1.
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim start As Integer = FindSection(lines, section)
        If start < 0 OrElse key Is Nothing Then Return -1
        For i As Integer = start + 1 To SectionEnd(lines, start) - 1
            Dim equals As Integer = lines(i).IndexOf("="c)
            If equals > 0 AndAlso String.Equals(lines(i).Substring(0, equals).Trim(), key.Trim(), StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Module
