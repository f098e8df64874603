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
            lines = ReadLines(fileName)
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
        Try
            lines = ReadLines(fileName)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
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
            File.WriteAllLines(fileName, lines.ToArray(), New UTF8Encoding(False))
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return 0
        End Try
        Return 1
    End Function

    Private Function ReadLines(ByVal fileName As String) As List(Of String)
        If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(fileName))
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
