' Computes the per-user settings folder on the first call and caches it in a Static local, so
' later calls return the same string without recomputing.
Imports System.Reflection
Imports System.IO

Friend Module ConfigPathResolver
    Public Function ResolveConfigDirectory() As String
        Static _path As String = Nothing
        If _path Is Nothing Then
            _path = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ' ChangeExtension replaces the namespace's last dot-suffix, so namespace A.B becomes
            ' A.user, and a namespace without a dot just gains .user, all under the Personal
            ' folder.
            _path = IO.Path.Combine(_path, Path.ChangeExtension(Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType.Namespace,
                                                               "user"))
        End If
        Return _path
    End Function

End Module
