Public Class frmConfiguracoes
    Inherits Form

    Private Sub frmConfiguracoes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Throw New NotImplementedException()
    End Sub

End Class
