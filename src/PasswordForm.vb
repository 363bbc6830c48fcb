Public NotInheritable Class PasswordForm

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Stays Nothing unless OK is clicked, so callers get Nothing after Cancel or after the form is
    ''' closed another way.
    ''' </summary>
    Private _password As String = Nothing

    Public ReadOnly Property Password As String
        Get
            Return _password
        End Get
    End Property
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        _password = PasswordTextReader.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        StaticHolder145.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, CType(ResourceBlob.ReadInt32(276), DialogResult))
        StaticHolder044.cbd67f22f2849bcb91c2b70f9dc84d19b(Me)
    End Sub

    ''' <summary>
    ''' Leaves the password unset, so Password still returns Nothing.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        StaticHolder044.cbd67f22f2849bcb91c2b70f9dc84d19b(Me)
    End Sub

End Class
