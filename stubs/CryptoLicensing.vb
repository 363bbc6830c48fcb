' Stand-in for the licensing library (namespace LogicNP.CryptoLicensing), which can't be had here.
' It verifies nothing and so refuses every licence: Status is never Valid, whatever key is given.
Imports System.Text

Namespace LogicNP.CryptoLicensing

    Public Enum LicenseStatus
        Valid = 0
        NotValidated = 1
    End Enum

    Public Class CryptoLicense

        Public Property ValidationKey As String

        Public Property LicenseCode As String

        Public ReadOnly Property Status As LicenseStatus
            Get
                Return LicenseStatus.NotValidated
            End Get
        End Property

        ''' <summary>
        ''' The code a licence is bound to; a derived class binds it to something else.
        ''' </summary>
        Public Overridable Function GetLocalMachineCode() As Byte()
            Return Encoding.UTF8.GetBytes(Environment.MachineName)
        End Function

        ''' <summary>
        ''' The machine code as Base64 text, as a user sends it to ask for a key; empty when there
        ''' is no code.
        ''' </summary>
        Public Function GetLocalMachineCodeAsString() As String
            Dim code As Byte() = GetLocalMachineCode()
            If code Is Nothing Then
                Return String.Empty
            End If
            Return Convert.ToBase64String(code)
        End Function

    End Class

End Namespace
