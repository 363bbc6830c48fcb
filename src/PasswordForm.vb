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
        _password = txtPassword.Text
        Me.DialogResult = CType(ResourceBlob.ReadInt32(276), DialogResult)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves the password unset, so Password still returns Nothing.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
