' Wraps one file whose kind is chosen by the CopyStatus given to Open: a binary reader or writer
' over a FileStream, a text reader or writer, or a BinaryFormatter over a FileStream for whole
' object graphs. Open stores the mode, and Close reads it back to decide which objects to close,
' so one instance must be opened, used and closed in that order. Each reader or writer field is
' created only by its own branch in Open, so a method reaches a usable object only when the file
' was opened in the matching mode. Positioned read overloads move the stream first and then read
' from there.
Option Strict Off
Option Explicit On

Imports Charting.FileUtilities

Namespace Charting
Friend NotInheritable Class DataFile

	Friend IsOpen As Boolean
	''' <summary>
	''' Set by Open and read by Close; opening again replaces it, so an earlier file should be
	''' closed first.
	''' </summary>
	Private mode As CopyStatus
	Private fileStream As System.IO.FileStream
	Private binaryReader As System.IO.BinaryReader
	Private binaryWriter As System.IO.BinaryWriter
	Private textReader As System.IO.StreamReader
	Private textWriter As System.IO.StreamWriter
	Private formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

	Friend Sub OpenPath(ByVal openMode As CopyStatus, ByVal path As String)

		Dim code As Integer = 0

		' Open receives the string returned by StringUtils.NormalizeCode, called here with a code
		' of 0, rather than the raw path.
		path = StringUtils.NormalizeCode(code, path)

		Open(openMode, path)

	End Sub

	Friend Sub Open(ByVal openMode As CopyStatus, ByVal path As String)

		mode = openMode

		Select Case mode

			Case CopyStatus.Idle
				' FileMode.Open requires the file to exist and throws otherwise.
				fileStream = New System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read)
				binaryReader = New System.IO.BinaryReader(fileStream)

			Case CopyStatus.Copying
				' FileMode.Create truncates an existing file or creates a new one.
				fileStream = New System.IO.FileStream(path, System.IO.FileMode.Create, System.IO.FileAccess.Write)
				binaryWriter = New System.IO.BinaryWriter(fileStream)

			Case CopyStatus.Skipped
				textReader = New System.IO.StreamReader(path)

			Case CopyStatus.Failed
				textWriter = New System.IO.StreamWriter(path)

			Case CopyStatus.Cancelled
				fileStream = New System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read)
				formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

			Case CopyStatus.Completed
				fileStream = New System.IO.FileStream(path, System.IO.FileMode.Create, System.IO.FileAccess.Write)
				formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

		End Select

		' Set only after the chosen branch has returned, so a constructor that throws leaves
		' IsOpen unchanged.
		IsOpen = True

	End Sub

	Friend Sub Close()
		' The early return makes a second Close, or a Close before any Open, do nothing.
		If Not IsOpen Then Exit Sub

	Select Case mode

			Case CopyStatus.Idle
				' Closing the reader also closes its stream, so the stream's own Close that
				' follows has no further effect.
				binaryReader.Close()
				fileStream.Close()

			Case CopyStatus.Copying
				' Closing the writer flushes any buffered bytes to the file.
				binaryWriter.Close()
				fileStream.Close()

			Case CopyStatus.Skipped
				textReader.Close()

			Case CopyStatus.Failed
				textWriter.Close()

			Case CopyStatus.Cancelled
				fileStream.Close()
				' The formatter holds no handle, so it is only dropped; the stream is what must be
				' closed.
				formatter = Nothing

			Case CopyStatus.Completed
				fileStream.Close()
				formatter = Nothing

		End Select

		IsOpen = False

	End Sub

	Friend Function IsEndOfText() As Boolean

		' Valid only for a file opened in Skipped mode, since only that branch creates textReader.
		Return textReader.EndOfStream

	End Function

	Friend Sub ReadLineInto(ByRef value As String)

		' Sets value to Nothing once the end of the text has been reached.
		value = textReader.ReadLine()

	End Sub

	Friend Function ReadLine() As String

		Return textReader.ReadLine()

	End Function

	Friend Sub WriteLine(ByVal value As String)

		textWriter.WriteLine(value)

	End Sub

	Friend Function IsAtBinaryEnd() As Boolean
		Dim position As Long
		Dim length As Long

		position = fileStream.Position
		length = fileStream.Length
		' Works in any mode that uses fileStream; for example a 100-byte file at position 100
		' gives True.
		If position >= length Then
			Return True
		End If
		Return False

	End Function

	Friend Function GetPosition() As Long

		Return fileStream.Position

	End Function

	Friend Function GetCurrentPosition() As Long

		Return fileStream.Position

	End Function

	Friend Sub SetPosition(ByVal position As Long)

		fileStream.Position = position

	End Sub

	Friend Sub Seek(ByVal offset As Long, ByVal origin As System.IO.SeekOrigin)
		Dim newPosition As Long

		' The new position returned by Seek is not used afterwards.
		newPosition = fileStream.Seek(offset, origin)

	End Sub

	Friend Sub SkipHeader()

		   ' Skips 6 bytes without reading them; a position beyond the end is allowed, but the
		   ' next read then fails.
		   fileStream.Position += 6L

	End Sub

	Friend Sub ReadInto(ByRef value As Double)

		' Reads 8 bytes, little-endian, from the current position and advances by 8.
		value = binaryReader.ReadDouble()

	End Sub

	Friend Sub ReadInto(ByRef value As Double, ByVal position As Long)

		' Moves to an absolute offset first; for example, position 16 reads bytes 16 through 23.
		fileStream.Position = position
		value = binaryReader.ReadDouble()

	End Sub

	Friend Function ReadDouble() As Double

		Return binaryReader.ReadDouble()

	End Function

	Friend Function ReadDouble(ByVal position As Long) As Double

		fileStream.Position = position
		Return binaryReader.ReadDouble()

	End Function

	Friend Sub ReadInto(ByRef value As Single)

		' Reads 4 bytes.
		value = binaryReader.ReadSingle()

	End Sub

	Friend Sub ReadInto(ByRef value As Single, ByVal position As Long)

		fileStream.Position = position
		value = binaryReader.ReadSingle()

	End Sub

	Friend Function ReadSingle() As Single

		Return binaryReader.ReadSingle()

	End Function

	Friend Function ReadSingle(ByVal position As Long) As Single

		fileStream.Position = position
		Return binaryReader.ReadSingle()

	End Function

	Friend Sub ReadInto(ByRef value As Integer)

		' Reads 4 bytes.
		value = binaryReader.ReadInt32()

	End Sub

	Friend Sub ReadInto(ByRef value As Integer, ByVal position As Long)

		fileStream.Position = position
		value = binaryReader.ReadInt32()

	End Sub

	Friend Function ReadInt32() As Integer

		Return binaryReader.ReadInt32()

	End Function

	Friend Function ReadInt32(ByVal position As Long) As Integer

		fileStream.Position = position
		Return binaryReader.ReadInt32()

	End Function

	Friend Sub ReadInto(ByRef value As Short)

		' Reads 2 bytes.
		value = binaryReader.ReadInt16()

	End Sub

	Friend Sub ReadInto(ByRef value As Short, ByVal position As Long)

		fileStream.Position = position
		value = binaryReader.ReadInt16()

	End Sub

	Friend Function ReadInt16() As Short

		Return binaryReader.ReadInt16()

	End Function

	Friend Function ReadInt16(ByVal position As Long) As Short
		fileStream.Position = position
		Return binaryReader.ReadInt16()
	End Function

	Friend Sub ReadInto(ByRef value As Long)
		' Reads 8 bytes.
		value = binaryReader.ReadInt64()
	End Sub

	Friend Sub ReadInto(ByRef value As Long, ByVal position As Long)
		fileStream.Position = position
		value = binaryReader.ReadInt64()
	End Sub

	Friend Function ReadInt64() As Long

		Return binaryReader.ReadInt64()

	End Function

	Friend Function ReadInt64(ByVal position As Long) As Long

		fileStream.Position = position
		Return binaryReader.ReadInt64()

	End Function

	Friend Sub ReadInto(ByRef value As Boolean)

		' Reads one byte; any nonzero byte gives True.
		value = binaryReader.ReadBoolean()

	End Sub

	Friend Sub ReadInto(ByRef value As Boolean, ByVal position As Long)

		fileStream.Position = position
		value = binaryReader.ReadBoolean()

	End Sub

	Friend Function ReadBoolean() As Boolean

		Return binaryReader.ReadBoolean()

	End Function

	Friend Function ReadBoolean(ByVal position As Long) As Boolean

		fileStream.Position = position
		Return binaryReader.ReadBoolean()

	End Function

	Friend Sub ReadInto(ByRef value As String)
		Dim length As Integer

		' The character count comes from the string passed in, so a caller passing Space(10) reads
		' 10 characters, while Nothing or an empty string reads none and yields an empty string.
		length = Len(value)
		value = New String(binaryReader.ReadChars(length))
	End Sub

	Friend Sub ReadInto(ByRef value As String, ByVal length As Integer)

		' The count is in characters decoded with the reader's encoding, not bytes, and fewer come
		' back if the stream ends first.
		value = New String(binaryReader.ReadChars(length))

	End Sub

	Friend Sub ReadInto(ByRef value As String, ByVal length As Integer, ByVal position As Long)
		fileStream.Position = position
		value = New String(binaryReader.ReadChars(length))
	End Sub

	Friend Function ReadString() As String

		' Expects the length prefix that Write(String) puts in front, unlike the fixed-length
		' overloads, which read raw characters.
		Return binaryReader.ReadString()

	End Function

	Friend Function ReadString(ByVal length As Integer) As String

		Return New String(binaryReader.ReadChars(length))

	End Function

	Friend Function ReadString(ByVal length As Integer, ByVal position As Long) As String

		fileStream.Position = position
		Return New String(binaryReader.ReadChars(length))

	End Function

	Friend Sub ReadInto(ByRef value As Byte)

		value = binaryReader.ReadByte()

	End Sub

	Friend Sub ReadInto(ByRef value As Byte, ByVal position As Long)

		fileStream.Position = position
		value = binaryReader.ReadByte()

	End Sub

	Friend Function ReadByte() As Byte

		Return binaryReader.ReadByte()

	End Function

	Friend Function ReadByte(ByVal position As Long) As Byte

		fileStream.Position = position
		Return binaryReader.ReadByte()

	End Function

	Friend Sub Write(ByVal value As Double)

		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As Single)

		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As Integer)

		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As Short)

		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As Boolean)

		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As String)

		' BinaryWriter writes a 7-bit encoded length before the string's bytes, matching
		' ReadString without arguments.
		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As Byte)

		binaryWriter.Write(value)

	End Sub

	Friend Sub Write(ByVal value As Long)

		binaryWriter.Write(value)

	End Sub

	Friend Sub ReadObject(ByRef value As Object)
		Try

			' Reads the next object graph from the current position; graphs come back in the order
			' WriteObject wrote them.
			value = formatter.Deserialize(fileStream)

		Catch ex As Exception

			' Whatever fails, the file is closed before the error is raised again with the number
			' taken from Err.
			Close()

			Err.Raise(Err.Number)

		End Try

	End Sub

	Friend Sub WriteObject(ByRef value As Object)
		Try

			' Serializes at the current position, so repeated calls store graphs one after another
			' in the same file.
			formatter.Serialize(fileStream, value)

		Catch ex As Exception
			Dim result As MsgBoxResult

			' The user sees a message text from StringTable5 before the file is closed and the
			' error is raised again.
			result = MsgBox(StringTable5.GetResourceId(306688))

			Close()

			Err.Raise(Err.Number)

		End Try

	End Sub

End Class
End Namespace
