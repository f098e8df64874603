' Converts text to a compact printable string and back. Packing encodes the text to bytes, gzips
' them, optionally encrypts them with a password-derived key, Base64-encodes the result, and adds
' a prefix and suffix when the result is read. PackedText holds the plain and packed forms
' together, and setting either one recomputes the other. _isPacked records which side was set
' last, so a password change can rebuild the other side. Any failure during packing or unpacking
' yields an empty string instead of an exception. Wrap and Unwrap use the defaults: UTF-8, no
' password and no affixes.
Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Text

Namespace Charting
Friend Module TextCodec

    ''' <summary>
    ''' Nothing becomes an empty string, and an empty input also packs to an empty string.
    ''' </summary>
    Public Function Wrap(ByVal value As String) As String
        If value Is Nothing Then Return ""

        Dim packer As New PackedText
        packer.SetPlainText(value)
        Return packer.GetWrappedText()

    End Function

    Public Function Unwrap(ByVal value As String) As String
        If value Is Nothing Then Return ""

        Dim packer As New PackedText
        packer.SetWrappedText(value)
        Return packer.GetPlainText()

    End Function

    Public NotInheritable Class PackedText

#Region "Member Variables"

        ''' <summary>
        ''' Parse treats the constructor's text as wrapped output to decode, and Build treats it as
        ''' plain text to encode.
        ''' </summary>
        Enum PackMode
            Parse = 1
            Build = 2
        End Enum

        Private _plainText As String = String.Empty
        Private _packedText As String = String.Empty
        Private _textEncoding As Encoding = Encoding.UTF8
        Private _prefix As String = String.Empty
        Private _suffix As String = String.Empty
        Private _password As String = String.Empty
        ''' <summary>
        ''' True when the packed text was the last input, so SetPassword knows which side to derive
        ''' again.
        ''' </summary>
        Private _isPacked As Boolean = False

        Public Sub New()
        End Sub

        Public Sub New(ByVal textEncoding As Encoding)
            _textEncoding = textEncoding
        End Sub

        Public Sub New(ByVal textEncoding As Encoding, ByVal text As String, ByVal mode As PackMode, _
                       Optional ByVal password As String = "", Optional ByVal prefix As String = "", Optional ByVal suffix As String = "")
            ' The affixes and password are stored before packing or unpacking because Pack and
            ' Unpack read them.
            _textEncoding = textEncoding
            _prefix = prefix
            _suffix = suffix
            _password = password

            Select Case mode
                Case PackMode.Build
                    _plainText = text
                    Pack()
                Case PackMode.Parse
                    Dim lg1 As String = text
                    ' Affixes are removed only when the text is longer than their combined length;
                    ' otherwise the text is passed through whole. Removal cuts that many
                    ' characters without checking that they match. Example: prefix "[" and suffix
                    ' "]" turn "[abc]" into "abc".
                    If (lg1.Length > 0) And (lg1.Length > _prefix.Length + _suffix.Length) Then
                        If (_prefix.Length > 0) Then
                            lg1 = text.Substring(_prefix.Length, lg1.Length - _prefix.Length)
                        End If
                        If (_suffix.Length > 0) Then
                            lg1 = lg1.Substring(0, lg1.Length - _suffix.Length)
                        End If
                    End If
                    _packedText = lg1
                    _isPacked = True
                    Unpack()
            End Select

        End Sub

#End Region

#Region "Passthrough Property Methods"



#Region "Raw Property Region"

        Public Function GetPlainText() As String
            Return _plainText
        End Function

        Public Sub SetPlainText(ByVal value As String)
            _plainText = value
            _isPacked = False
            Pack()
        End Sub

        Public Function GetWrappedText() As String
            Dim lg As String = _packedText
            ' Affixes are added only to non-empty packed text, so an empty result stays empty.
            If lg.Length > 0 Then
                If _prefix.Length > 0 Then
                    lg = _prefix + lg
                End If
                If _suffix.Length > 0 Then
                    lg = lg + _suffix
                End If
            End If
            Return lg
        End Function

        Public Sub SetWrappedText(ByVal value As String)
            Dim lg As String = value
            If (lg.Length > 0) And (lg.Length > _prefix.Length + _suffix.Length) Then
                If _prefix.Length > 0 Then
                    lg = value.Substring(_prefix.Length, lg.Length - _prefix.Length)
                End If
                If _suffix.Length > 0 Then
                    lg = lg.Substring(0, lg.Length - _suffix.Length)
                End If
            End If

            _packedText = lg
            _isPacked = True
            Unpack()
        End Sub

        Public Function GetEncoding() As Encoding
            Return _textEncoding
        End Function

        Public Sub SetEncoding(ByVal value As Encoding)
            _textEncoding = value
        End Sub

#End Region

#Region "Formatted Property Region"

        ''' <summary>
        ''' Both lengths are counts of characters, not bytes.
        ''' </summary>
        Public Function GetPlainLength() As Long
            Return _plainText.Length
        End Function

        Public Function GetPackedLength() As Long
            Return _packedText.Length
        End Function

        ''' <summary>
        ''' Gives the packed length divided by the plain length, rounded to two places, or 0 when
        ''' either text is empty. Example: 200 plain characters and 64 packed characters give 0.32.
        ''' </summary>
        Public Function GetCompressionRatio() As Double
            Dim lg As Double = 0.0
            If (_packedText.Length > 0) And (_plainText.Length > 0) Then
                lg = _packedText.Length / _plainText.Length
                lg = Math.Round(lg, 2, MidpointRounding.AwayFromZero)
            End If

            Return lg
        End Function

        Public Function GetPrefix() As String
            Return _prefix
        End Function

        ''' <summary>
        ''' Changing an affix does not repack; affixes are applied only in GetWrappedText and
        ''' SetWrappedText.
        ''' </summary>
        Public Sub SetPrefix(ByVal value As String)
            _prefix = value
        End Sub

        Public Function GetSuffix() As String
            Return _suffix
        End Function

        Public Sub SetSuffix(ByVal value As String)
            _suffix = value
        End Sub

        Public Function GetPassword() As String
            Return _password
        End Function

        Public Sub SetPassword(ByVal value As String)
            _password = value
            ' The side that was set last is treated as the source, and the other side is rebuilt
            ' under the new password.
            If _isPacked Then
                If _packedText.Length > 0 Then
                    Unpack()
                Else
                    _plainText = String.Empty
                End If
            Else
                If _plainText.Length > 0 Then
                    Pack()
                Else
                    _packedText = String.Empty
                End If
            End If
        End Sub

#End Region

#End Region

#Region "Packing"

        ''' <summary>
        ''' Packing goes gzip first, then optional encryption, then Base64. Unpack must reverse
        ''' these steps in the opposite order.
        ''' </summary>
        Private Sub Pack()
            If _plainText.Length = 0 Then
                _packedText = String.Empty
                Exit Sub
            End If

            Dim result As String = String.Empty
            Try
                Dim zipStream As GZipStream
                Dim buffer As MemoryStream
                Dim plainBytes() As Byte = _textEncoding.GetBytes(_plainText)
                buffer = New MemoryStream()
                zipStream = New GZipStream(buffer, CompressionMode.Compress)
                zipStream.Write(plainBytes, 0, plainBytes.Length)
                ' Closing the gzip stream writes the final compressed block and the gzip trailer;
                ' reading the buffer before this would give incomplete data. MemoryStream.ToArray
                ' still works after the stream is closed.
                zipStream.Close()
                Dim packedBytes() As Byte
                If _password.Length > 0 Then
                    ' If encryption fails, EncryptBytes returns Nothing, Base64 conversion then
                    ' throws, and the handler leaves the packed text empty.
                    packedBytes = EncryptBytes(buffer.ToArray())
                Else
                    packedBytes = buffer.ToArray()
                End If
                result = Convert.ToBase64String(packedBytes)
                buffer.Close()
                zipStream.Dispose()
                buffer.Dispose()
            Catch ex As Exception
            Finally
                _packedText = result
            End Try
        End Sub

        Private Sub Unpack()
            If _packedText.Length = 0 Then
                _plainText = String.Empty
                Exit Sub
            End If

            Dim result As String = String.Empty
            Try
                Dim plainLength As Integer
                Dim zipStream As GZipStream
                Dim buffer As MemoryStream
                Dim lengthBytes() As Byte
                Dim plainBytes() As Byte
                Dim packedBytes() As Byte
                If _password.Length > 0 Then
                    packedBytes = DecryptBytes(Convert.FromBase64String(_packedText))
                Else
                    packedBytes = Convert.FromBase64String(_packedText)
                End If
                buffer = New MemoryStream(packedBytes)
                zipStream = New GZipStream(buffer, CompressionMode.Decompress)
                lengthBytes = New Byte(3) {}
                ' The last four bytes of a gzip stream hold the uncompressed size, which is used
                ' to size the output buffer; for example, 1000 plain bytes give plainLength 1000.
                ' The position is then reset so decompression starts at the header.
                buffer.Position = buffer.Length - 4
                buffer.Read(lengthBytes, 0, 4)
                plainLength = BitConverter.ToInt32(lengthBytes, 0)
                buffer.Position = 0
                plainBytes = New Byte(plainLength - 1) {}
                Dim totalRead As Integer = 0
                Dim chunk As Integer
                ' Read may return fewer bytes than requested, so reading repeats until the
                ' expected length is reached or the stream returns 0.
                Do While totalRead < plainLength
                    chunk = zipStream.Read(plainBytes, totalRead, plainLength - totalRead)
                    If chunk = 0 Then Exit Do
                    totalRead += chunk
                Loop
                zipStream.Dispose()
                buffer.Dispose()
                result = _textEncoding.GetString(plainBytes)
            Catch ex As Exception
            Finally
                _plainText = result
            End Try
        End Sub

        ''' <summary>
        ''' FlushFinalBlock writes the padded last block, which must happen before the buffer is
        ''' copied out. Returns Nothing on any failure.
        ''' </summary>
        Private Function EncryptBytes(ByVal data() As Byte) As Byte()
            Dim result() As Byte
            Try
                Dim cryptor As CryptoStream
                Dim cipher As New RijndaelManaged()
                cipher.KeySize = 256
                cipher.Key = GetKey()
                cipher.IV = GetIV()
                Dim buffer As New MemoryStream()
                cryptor = New CryptoStream(buffer, cipher.CreateEncryptor(), CryptoStreamMode.Write)
                cryptor.Write(data, 0, data.Length)
                cryptor.FlushFinalBlock()
                result = buffer.ToArray()
                cryptor.Close()
                buffer.Close()
                cryptor.Dispose()
                buffer.Dispose()
            Catch ex As Exception
                result = Nothing
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Decrypted output is never longer than the ciphertext, so a buffer of data.Length + 1
        ''' bytes is enough. The result is then trimmed to the number of bytes actually read.
        ''' Returns Nothing on failure, which makes Unpack's handler yield an empty string.
        ''' </summary>
        Private Function DecryptBytes(ByVal data() As Byte) As Byte()
            Dim result() As Byte
            Try
                Dim cryptor As CryptoStream
                Dim readCount As Integer
                Dim cipher As New RijndaelManaged()
                cipher.KeySize = 256
                cipher.Key = GetKey()
                cipher.IV = GetIV()
                Dim buffer As New MemoryStream(data)
                cryptor = New CryptoStream(buffer, cipher.CreateDecryptor(), CryptoStreamMode.Read)
                Dim decrypted(data.Length) As Byte
                readCount = 0
                Dim chunk As Integer
                Do
                    chunk = cryptor.Read(decrypted, readCount, data.Length - readCount)
                    readCount += chunk
                Loop While chunk > 0 AndAlso readCount < data.Length
                cryptor.Close()
                buffer.Close()
                cryptor.Dispose()
                buffer.Dispose()
                result = New Byte(readCount - 1) {}
                Array.Copy(decrypted, result, readCount)
            Catch ex As Exception
                result = Nothing
            End Try
            Return result
        End Function

        ''' <summary>
        ''' The key is the SHA-256 hash of the password followed by the Base64 text of the
        ''' password's own SHA-256 hash. This gives 32 bytes, which matches KeySize 256. The same
        ''' password and encoding always give the same key, so Unpack can reverse Pack, but changing
        ''' the encoding changes the key.
        ''' </summary>
        Private Function GetKey() As Byte()
            Dim passwordHash, keySource As String
            Dim key() As Byte
            Dim hasher As New SHA256Managed()
            passwordHash = Convert.ToBase64String(hasher.ComputeHash(_textEncoding.GetBytes(_password)))
            keySource = GetPassword() + passwordHash
            key = hasher.ComputeHash(_textEncoding.GetBytes(keySource))
            Return key
        End Function

        ''' <summary>
        ''' Built the same way as the key, but with MD5, which gives the 16 bytes the cipher's block
        ''' size requires.
        ''' </summary>
        Private Function GetIV() As Byte()
            Dim passwordHash, ivSource As String
            Dim hasher As New MD5CryptoServiceProvider()
            passwordHash = Convert.ToBase64String(hasher.ComputeHash(_textEncoding.GetBytes(_password)))
            ivSource = GetPassword() + passwordHash
            Dim iv() As Byte = hasher.ComputeHash(_textEncoding.GetBytes(ivSource))
            Return iv
        End Function

#End Region

    End Class

End Module
End Namespace
