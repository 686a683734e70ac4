Public Class frmCadastroUsuarios
    Inherits Form

    Private Sub frmCadastroUsuarios_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Throw New NotImplementedException()
    End Sub

End Class
