Public Class frmCadastroPlanoContasDet
    Inherits Form
    Public Sub New(ByVal owner As Form)
    End Sub

    Public Sub Localizar(ByVal id As Double)
        Throw New NotImplementedException()
    End Sub
End Class
