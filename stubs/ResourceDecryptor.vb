' Stand-in for the decoder of the program's encrypted resources. It decodes nothing: the resources
' are not part of this source, and by the project's rule nothing here decodes them. It hands back
' the bytes it is given as they are, and an empty array when there is no resource.
Imports System.IO

Public NotInheritable Class ResourceDecryptor

    Public Shared Function DecryptWithFallback(ByVal key As Long, ByVal resource As Stream) As Byte()
        If resource Is Nothing Then
            Return New Byte() {}
        End If
        Using copy As New MemoryStream()
            resource.CopyTo(copy)
            Return copy.ToArray()
        End Using
    End Function

End Class
