''' <summary>
''' Cadastros > Plano de Contas: o mesmo cadastro de conta de frmCadastroPlanoContasDet, aberto pelo
''' menu, sem conta carregada.
''' </summary>
Public Class frmCadastroPlanoContas
    Inherits frmCadastroPlanoContasDet

    Public Sub New()
        MyBase.New(Nothing)
    End Sub

End Class
