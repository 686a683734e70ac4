Public Class frmPesquisaSimples
    Inherits Form

    Public p0TituloJanelaPesquisa As String
    Public p1FormOrigem As Form
    Public p2MetodoOrigem As String
    Public p3Tabela As String
    Public p4CriterioOpcional As String
    Public p5OrdemListagem As String
    Public p6Colunas As String(,)
    Public p7ColunasLista As String()
    Public p8ColunasFiltro As String()
    Public p9RetornarResultado As Boolean
    Public p10GroupBy As String
    Public p11QtdeColunasRetorno As Integer
    Public p12ParamOpcional As String
    Public p13ParamConsultaPreenchida As Boolean

    Private Sub frmPesquisaSimples_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Throw New NotImplementedException()
    End Sub

End Class
