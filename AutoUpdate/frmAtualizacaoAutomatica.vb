Public Class frmAtualizacaoAutomatica
    Inherits Form

    Public Sub ExecutarAtualizacao()
        Throw New NotImplementedException()
    End Sub

End Class
