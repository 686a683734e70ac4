'Pesquisas padrão do sistema sobre Apoio.UI.frmPesquisaSimples.
Module modPesquisa

    Public p6_lote_colunas As String(,)
    Public p7_lote_colunasLista As String()
    Public p8_lote_colunasFiltro As String()

    Public Sub PesquisarConta(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub PesquisarLote(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub PesquisarHistorico(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub PesquisarGrupo(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub PesquisarDiarioCompleto(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        Throw New NotImplementedException()
    End Sub

End Module
