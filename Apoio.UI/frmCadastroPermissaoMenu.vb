Public Class frmCadastroPermissaoMenu
    Inherits Form

    Public Sub New(ByVal menu As MenuStrip)
        Throw New NotImplementedException()
    End Sub

End Class
