Imports System.IO
Imports System.Reflection
Imports System.Text

Friend NotInheritable Class BlobStrings

    ''' <summary>
    ''' Filled once by the shared constructor and read by ReadString, which checks neither that it
    ''' is set nor that the offset lies inside it.
    ''' </summary>
    Friend Shared ReadOnly Data As Byte()

    Shared Sub New()
        If Data Is Nothing Then
            Dim resourceName As String = "Q2FiaW5lVFJBQ0sgV2VkZ2Uk"
            ' The resource name is kept as Base64 and turned back into UTF-8 text before the
            ' manifest lookup.
            Dim nameBytes As Byte() = Convert.FromBase64String(resourceName)
            resourceName = Encoding.UTF8.GetString(nameBytes, 0, nameBytes.Length)
            Dim resourceStream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
            Data = ResourceDecryptor.DecryptWithFallback(97L, resourceStream)
        End If
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Uses the same length prefix as ResourceBlob.CopyBytes. It counts bytes of UTF-16 text, so a
    ''' prefix of 10 yields 5 characters. Zero returns String.Empty.
    ''' </summary>
    Friend Shared Function ReadString(offset As Integer) As String
        Dim length As Integer = 0
        ' High bit clear means a one-byte length from 0 to 127.
        If (CInt(Data(offset)) And 128) = 0 Then
            length = Data(offset)
            offset += 1
        ElseIf (CInt(Data(offset)) And 64) = 0 Then
            ' Masking with -129 clears bit 7, so bytes 0x81 0x2C give (1 << 8) Or 44 = 300.
            length = (CInt(Data(offset)) And -129) << 8
            length = length Or CInt(Data(offset + 1))
            offset += 2
        Else
            ' Masking with -193 clears the two top flag bits, leaving a 30-bit length over four
            ' bytes.
            length = (CInt(Data(offset)) And -193) << 24
            length = length Or (CInt(Data(offset + 1)) << 16)
            length = length Or (CInt(Data(offset + 2)) << 8)
            length = length Or CInt(Data(offset + 3))
            offset += 4
        End If
        If length < 1 Then
            Return String.Empty
        End If
        ' A range running past the end of Data makes GetString throw ArgumentOutOfRangeException.
        Dim text As String = Encoding.Unicode.GetString(Data, offset, length)
        ' Interning makes equal strings share one instance.
        Return String.Intern(text)
    End Function

End Class
