' Stand-in for the settings library (namespace Westwind.Utilities.Configuration): the version the
' program is written against is not served. A settings class inherits AppConfiguration; the file
' provider, with Provider "Ini", reads and writes each public read/write property of the settings
' class as a key=value line under [IniConfigurationSection], converted with the type's invariant
' converter. Only the members the program calls, and the two its provider needs.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Namespace Westwind.Utilities.Configuration

    Public Interface IConfigurationProvider
        Function Read(ByVal config As AppConfiguration) As Boolean
        Function Write(ByVal config As AppConfiguration) As Boolean
    End Interface

    Public MustInherit Class AppConfiguration

        Private _provider As IConfigurationProvider

        ''' <summary>
        ''' With no provider, the one OnCreateDefaultProvider returns is used. The settings are then
        ''' read from it; what it does not hold keeps its current value.
        ''' </summary>
        Public Sub Initialize(ByVal provider As IConfigurationProvider, ByVal sectionName As String, ByVal configData As Object)
            If provider Is Nothing Then
                provider = OnCreateDefaultProvider(sectionName, configData)
            End If
            _provider = provider
            _provider.Read(Me)
        End Sub

        Protected MustOverride Function OnCreateDefaultProvider(ByVal sectionName As String, ByVal configData As Object) As IConfigurationProvider

        ''' <summary>
        ''' Writes the settings through the provider and says whether they could be written.
        ''' </summary>
        Public Function Save() As Boolean
            Return _provider IsNot Nothing AndAlso _provider.Write(Me)
        End Function

    End Class

    Public Class ConfigurationFileConfigurationProvider(Of T As AppConfiguration)
        Implements IConfigurationProvider

        Private Const IniProvider As String = "Ini"

        Public Property ConfigurationFile As String

        Public Property Provider As String

        Public Property IniConfigurationSection As String

        Public Sub Initialize(ByVal sectionName As String)
            IniConfigurationSection = sectionName
        End Sub

        ''' <summary>
        ''' A missing file leaves every setting as it is.
        ''' </summary>
        Public Function Read(ByVal config As AppConfiguration) As Boolean Implements IConfigurationProvider.Read
            If Provider <> IniProvider Then
                Return False
            End If
            If Not File.Exists(ConfigurationFile) Then
                Return True
            End If
            Dim inSection As Boolean = False
            For Each line As String In File.ReadAllLines(ConfigurationFile)
                Dim text As String = line.Trim()
                Dim equals As Integer = line.IndexOf("="c)
                If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                    inSection = String.Equals(text.Substring(1, text.Length - 2), IniConfigurationSection, StringComparison.OrdinalIgnoreCase)
                ElseIf inSection AndAlso equals > 0 Then
                    Dim setting As PropertyInfo = GetType(T).GetProperty(line.Substring(0, equals).Trim())
                    If setting IsNot Nothing AndAlso IsSetting(setting) Then
                        setting.SetValue(config, TypeDescriptor.GetConverter(setting.PropertyType).ConvertFromInvariantString(line.Substring(equals + 1)))
                    End If
                End If
            Next
            Return True
        End Function

        Public Function Write(ByVal config As AppConfiguration) As Boolean Implements IConfigurationProvider.Write
            If Provider <> IniProvider Then
                Return False
            End If
            Dim lines As New List(Of String) From {"[" & IniConfigurationSection & "]"}
            For Each setting As PropertyInfo In GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If IsSetting(setting) Then
                    lines.Add(setting.Name & "=" & TypeDescriptor.GetConverter(setting.PropertyType).ConvertToInvariantString(setting.GetValue(config)))
                End If
            Next
            Try
                File.WriteAllLines(ConfigurationFile, lines)
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return False
            End Try
        End Function

        Private Shared Function IsSetting(ByVal setting As PropertyInfo) As Boolean
            Return setting.CanRead AndAlso setting.GetSetMethod() IsNot Nothing AndAlso setting.GetIndexParameters().Length = 0
        End Function

    End Class

End Namespace
