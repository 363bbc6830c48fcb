''' <summary>
''' An EPC is the tag's code as hexadecimal text. It fails when it is empty, since there is then no
''' code to type or to count in the tag cache, or when it holds any character that is not a
''' hexadecimal digit, since it is then not a code the reader read.
''' </summary>
Public NotInheritable Class EpcValidator

    Public Shared Function IsValid(ByVal epc As String) As Boolean
        If String.IsNullOrEmpty(epc) Then
            Return False
        End If
        For Each c As Char In epc
            If Not Uri.IsHexDigit(c) Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
