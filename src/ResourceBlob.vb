' Loads one byte array from an embedded assembly resource, once, in the shared constructor, and
' offers typed reads from it at byte offsets the caller gives. The resource name is stored
' Base64-encoded and is decoded as UTF-8 before the lookup. The resource stream and the number 97
' go to ResourceDecryptor.DecryptWithFallback, whose result becomes Data. Every reader shares that
' one array, so the first use of any shared member triggers the load.
Imports System.IO
Imports System.Reflection
Imports System.Text

Friend NotInheritable Class ResourceBlob

    ''' <summary>
    ''' Filled once by the shared constructor and indexed directly by every reader, so offsets must
    ''' fall inside it or BitConverter and the array access throw.
    ''' </summary>
    Friend Shared ReadOnly Data As Byte()
    Friend ReadOnly Revision As Integer

    Shared Sub New()
        If Data Is Nothing Then
            Dim resourceName As String = "Q2FiaW5lVFJBQ0sgV2VkZ2Ul"
            Dim nameBytes As Byte() = Convert.FromBase64String(resourceName)
            resourceName = Encoding.UTF8.GetString(nameBytes, 0, nameBytes.Length)
            Dim resourceStream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
            Data = ResourceDecryptor.DecryptWithFallback(97L, resourceStream)
        End If
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' BitConverter reads in the machine's byte order, so the stored bytes must match it, and
    ''' offset plus four must not run past the end of Data.
    ''' </summary>
    Friend Shared Function ReadInt32(offset As Integer) As Integer
        Return BitConverter.ToInt32(Data, offset)
    End Function

    Friend Shared Function ReadInt64(offset As Integer) As Long
        Return BitConverter.ToInt64(Data, offset)
    End Function

    Friend Shared Function ReadSingle(offset As Integer) As Single
        Return BitConverter.ToSingle(Data, offset)
    End Function

    Friend Shared Function ReadDouble(offset As Integer) As Double
        Return BitConverter.ToDouble(Data, offset)
    End Function

    ''' <summary>
    ''' Reads a big-endian length prefix of one, two or four bytes, then copies that many bytes from
    ''' Data into target, starting at index zero. A clear high bit gives a 7-bit length. Bits 7 and
    ''' 6 set to 1 and 0 give 14 bits: 0x81 0x02 gives (1 &lt;&lt; 8) Or 2 = 258. Both high bits set
    ''' give a 30-bit length.
    ''' </summary>
    Friend Shared Sub CopyBytes(target As Array, offset As Integer)
        Dim length As Integer = 0
        If (CInt(Data(offset)) And 128) = 0 Then
            length = Data(offset)
            offset += 1
        ElseIf (CInt(Data(offset)) And 64) = 0 Then
            length = (CInt(Data(offset)) And -129) << 8
            length = length Or CInt(Data(offset + 1))
            offset += 2
        Else
            length = (CInt(Data(offset)) And -193) << 24
            length = length Or (CInt(Data(offset + 1)) << 16)
            length = length Or (CInt(Data(offset + 2)) << 8)
            length = length Or CInt(Data(offset + 3))
            offset += 4
        End If
        ' A zero length copies nothing and leaves target untouched.
        If length < 1 Then
            Return
        End If
        ' target must be a primitive array with room for length bytes, or BlockCopy throws.
        Buffer.BlockCopy(Data, offset, target, 0, length)
    End Sub

End Class
