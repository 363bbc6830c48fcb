''' <summary>
''' Checks that the configuration folder is a folder named Holders.user directly inside the user's
''' Documents folder, as Environment gives it.
''' </summary>
Public Class ConfigPathResolverTests

    <Fact>
    Public Sub ResolveConfigDirectory_IsTheNamespaceUserFolderUnderDocuments()
        Dim documents As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Assert.Equal(Path.Combine(documents, "Holders.user"), ConfigPathResolver.ResolveConfigDirectory())
    End Sub

End Class
