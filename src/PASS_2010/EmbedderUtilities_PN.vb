Imports System.IO

Namespace PASS_2010
''' <summary>
''' Stores an EMF by appending its bytes after a PNG's end marker. PNG readers stop at that marker,
''' so the image still shows.
''' </summary>
Public NotInheritable Class EmbedderUtilities_PN
    ''' <summary>
    ''' Both source files must exist, otherwise a message is shown and nothing is written. An
    ''' existing output file is replaced.
    ''' </summary>
    Public Sub EmbedEmf(ByVal baseimage As String, ByVal emfimage As String, ByVal embededimage As String)
        If File.Exists(baseimage) = False Then
            MsgBox(My.Resources.ImageFilePath & baseimage, MsgBoxStyle.Critical)
            Exit Sub
        End If
        If File.Exists(emfimage) = False Then
            MsgBox(My.Resources.ImageFilePath & emfimage, MsgBoxStyle.Critical)
            Exit Sub

        End If
        Dim embedInPngOrBoth As IO.FileStream = Nothing
        Dim basepngfile As IO.FileStream = Nothing
        Dim EMFsFile As IO.FileStream = Nothing
        Try
            embedInPngOrBoth = New IO.FileStream(embededimage, FileMode.Create, FileAccess.ReadWrite)
            basepngfile = New IO.FileStream(baseimage, FileMode.Open, FileAccess.Read)
            EMFsFile = New IO.FileStream(emfimage, FileMode.Open, FileAccess.Read)
            'BINARY WRITE
            'conversion of emf-wmf file information into bytes stored in memory. the same applies for the base png file.
            Dim basepngbytes(CType(basepngfile.Length - 1, Integer)) As Byte
            Dim emfbytes(CType(EMFsFile.Length - 1, Integer)) As Byte
            Dim lrecpng As Integer = basepngfile.Read(basepngbytes, 0, basepngfile.Length)
            Dim lrecemf As Integer = EMFsFile.Read(emfbytes, 0, EMFsFile.Length)
            'writing the png file bytes to the embedded file
            embedInPngOrBoth.Write(basepngbytes, embedInPngOrBoth.Position, basepngfile.Length)
            'saving
            embedInPngOrBoth.Flush()
            'closing
            embedInPngOrBoth.Close()
            'NOW APPENDING ON THE END OF THE FILE !!!!
            embedInPngOrBoth = New System.IO.FileStream(embededimage, IO.FileMode.Append, IO.FileAccess.Write)
            'moving cursor at the end of the file
            embedInPngOrBoth.Seek(0, System.IO.SeekOrigin.End)
            'Write the bytes to un-exported emf-wmf file
            embedInPngOrBoth.Write(emfbytes, 0, EMFsFile.Length)
            'saving and closing the embedded file
            embedInPngOrBoth.Flush()
            embedInPngOrBoth.Close()
            EMFsFile.Close()
            basepngfile.Close()
        Catch ex As Exception
            MsgBox(My.Resources.EmbedEmf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If embedInPngOrBoth IsNot Nothing Then embedInPngOrBoth.Close()
            If EMFsFile IsNot Nothing Then EMFsFile.Close()
            If basepngfile IsNot Nothing Then basepngfile.Close()
        End Try

    End Sub
    ''' <summary>
    ''' EMFInsideFlag is True only when at least one byte follows the marker. The output file is
    ''' created even when nothing is found.
    ''' </summary>
    Public Sub ExtractEmf(ByVal embededimage As String, ByVal emfimage As String, ByRef EMFInsideFlag As Boolean)
        If File.Exists(embededimage) = False Then
            MsgBox(My.Resources.ImageFilePath & embededimage, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim embeddedfile As New IO.FileStream(embededimage, FileMode.Open, FileAccess.Read)
        Dim extractedEMFfile As IO.FileStream = Nothing
        'IEND DELIMITER OF THE PNG FILE !!!!!!!!!!!!!!
        Dim delimiterEnd As Byte() = {73, 69, 78, 68, 174, 66, 96, 130}
        ' Extract1stMatch checks exactly eight delimiter bytes, so this array must stay eight
        ' long.
        Dim embeddedfilebyte(CType(embeddedfile.Length - 1, Integer)) As Byte

        Try
            extractedEMFfile = New IO.FileStream(emfimage, FileMode.Create, FileAccess.Write)
            'read from the file and get the length of array
            Dim reccount As Integer = embeddedfile.Read(embeddedfilebyte, 0, embeddedfile.Length)
            'Search for the delimiter
            Dim extractedemfdata As Byte() = Extract1stMatch(delimiterEnd, embeddedfilebyte)
            ' Comparing Length with Nothing compares it with 0, so a marker at the very end of the
            ' file gives False.
            If extractedemfdata.Length <> Nothing Then
                EMFInsideFlag = True
            Else
                EMFInsideFlag = False
            End If
            'WRITE BINARY
            extractedEMFfile.Write(extractedemfdata, extractedEMFfile.Position, extractedemfdata.Length)
            extractedEMFfile.Flush()
        Catch ex As Exception
            MsgBox(My.Resources.ExtractEmf & ex.Message, MsgBoxStyle.Critical)
        Finally

            'close the files
            If extractedEMFfile IsNot Nothing Then extractedEMFfile.Close()
            extractedEMFfile = Nothing
            embeddedfile.Close()
            embeddedfile = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Extracts an embedded array from haystack based on the delimiter
    ''' </summary>
    ''' <param name="delimiter">The data to use as a delimiter</param>
    ''' <param name="haystack">The array to look in</param>
    ''' <returns>The extracted array</returns>
    Private Shared Function Extract1stMatch(ByVal delimiter() As Byte, ByVal haystack() As Byte) As Byte()
        Dim loop1 As Integer = 0

        ' Returns Nothing when the input is too short or no marker is found.
        If (haystack.Length <= delimiter.Length) Then
            'haystack is too short for extraction
            Return Nothing
        End If

        'search for first match
        Do While loop1 < haystack.Length - 7
            ' Only the first match is used, and everything after it becomes the result.
            If haystack(loop1) = delimiter(0) And _
               haystack(loop1 + 1) = delimiter(1) And _
               haystack(loop1 + 2) = delimiter(2) And _
               haystack(loop1 + 3) = delimiter(3) And _
               haystack(loop1 + 4) = delimiter(4) And _
               haystack(loop1 + 5) = delimiter(5) And _
               haystack(loop1 + 6) = delimiter(6) And _
               haystack(loop1 + 7) = delimiter(7) Then

                'extract the stuff after the delimiter
                Dim len1 As Integer = _
                   haystack.Length - (loop1 + 8)
                ' len1 is 0 when the marker ends the array, which gives an empty array rather than
                ' Nothing.
                Dim outData(len1 - 1) As Byte
                Dim loop2 As Integer = 0
                For loop2 = 0 To len1 - 1
                    outData(loop2) = haystack(loop1 + 8 + loop2)
                Next
                Return outData
            End If
            loop1 += 1
        Loop

        'no delimiter match found, abort
        Return Nothing

    End Function
End Class
End Namespace
