'Pesquisas padrão do sistema sobre Apoio.UI.frmPesquisaSimples: cada uma abre a janela sobre a
'sua tabela e, na escolha, chama frmOrigem.<strMetodo>(id) pelo nome. strCriterio é um WHERE
'opcional (ex.: "ativo=1").
Module modPesquisa

    ''' <summary>
    ''' Turns anomes into month/year with MySQL's 1-based substr: for anomes 202403,
    ''' substr(anomes,5,2) gives 03 and substr(anomes,1,4) gives 2024, so the column shows 03/2024.
    ''' </summary>
    Private Const PERIODO_LOTE As String = "concat(substr(anomes,5,2),'/',substr(anomes,1,4))"

    ''' <summary>
    ''' Each header pairs with the expression at the same index of p7_lote_colunasLista (Código with
    ''' id, Lote with id_string), so a change to one array needs the same change in the other.
    ''' </summary>
    Public p6_lote_colunas As String(,) = {{"Código", "D"}, {"Lote", "E"}, {"Descrição", "E"}, {"Período", "E"}}
    Public p7_lote_colunasLista As String() = {"id", "id_string", "descricao", PERIODO_LOTE}
    Public p8_lote_colunasFiltro As String() = {"id", "id_string", "descricao", PERIODO_LOTE}

    Public Sub PesquisarConta(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        ' Como nos LocalizarConta: o plano da empresa, se cada uma tem o seu.
        If Not blnPlanoUnico Then strCriterio = Juntar(strCriterio, "id_empresa=" & intIdEmpresa)
        ' The table name is prefixed with the plan database name in backquotes, so the query
        ' reaches it in that other schema.
        Abrir(frmOrigem, strMetodo, "Pesquisa de Conta", "`" & strBD_PlanoContas & "`.plano_contas", strCriterio, "conta", _
              {{"Código", "D"}, {"Conta", "E"}, {"Descrição", "E"}}, _
              {"id", "conta", "trim(descricao)"}, _
              {"id", "conta", "descricao"})
    End Sub

    Public Sub PesquisarLote(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        ' LocalizarLoteString recebe o código do lote (id_string), não o id: ele vem na primeira coluna.
        If LCase(strMetodo) = "localizarlotestring" Then
            Abrir(frmOrigem, strMetodo, "Pesquisa de Lote", "lote", strCriterio, "id_string", _
                  {{"Lote", "E"}, {"Código", "D"}, {"Descrição", "E"}, {"Período", "E"}}, _
                  {"id_string", "id", "descricao", PERIODO_LOTE}, p8_lote_colunasFiltro)
        Else
            Abrir(frmOrigem, strMetodo, "Pesquisa de Lote", "lote", strCriterio, "id_string", _
                  p6_lote_colunas, p7_lote_colunasLista, p8_lote_colunasFiltro)
        End If
    End Sub

    Public Sub PesquisarHistorico(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        Abrir(frmOrigem, strMetodo, "Pesquisa de Histórico", "historico_padrao", strCriterio, "descricao", _
              {{"Código", "D"}, {"Descrição", "E"}}, _
              {"id", "descricao"}, _
              {"id", "descricao"})
    End Sub

    Public Sub PesquisarGrupo(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        ' Como em LocalizarGrupo: os grupos da empresa, se cada uma tem o seu plano.
        If Not blnPlanoUnico Then strCriterio = Juntar(strCriterio, "id_empresa=" & intIdEmpresa)
        Abrir(frmOrigem, strMetodo, "Pesquisa de Grupo", "`" & strBD_PlanoContas & "`.plano_contas_referencial", strCriterio, "id", _
              {{"Código", "E"}, {"Descrição", "E"}, {"Tipo", "E"}}, _
              {"id", "descricao", "tipo"}, _
              {"id", "descricao", "tipo"})
    End Sub

    Public Sub PesquisarDiarioCompleto(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strCriterio As String)
        ' Newest entries come first, and id breaks ties within one date; tipo is shown but left
        ' out of the filter columns.
        Abrir(frmOrigem, strMetodo, "Pesquisa de Lançamento", "diario", strCriterio, "data desc,id desc", _
              {{"Código", "D"}, {"Data", "E"}, {"Tipo", "E"}, {"Lote", "E"}, {"Origem", "E"}, {"Usuário", "E"}}, _
              {"id", "date_format(data,'%d/%m/%Y')", "tipo", "id_string_lote", "descricao_origem", "nome_usuario"}, _
              {"id", "date_format(data,'%d/%m/%Y')", "id_string_lote", "descricao_origem", "nome_usuario"})
    End Sub

    ''' <summary>
    ''' Wraps the caller's criterion in parentheses so an or inside it stays bound: "a=1 or b=2"
    ''' with "id_empresa=3" gives "(a=1 or b=2) and id_empresa=3". A blank criterion, or Nothing,
    ''' which Trim turns into "", yields strMais alone.
    ''' </summary>
    Private Function Juntar(ByVal strCriterio As String, ByVal strMais As String) As String
        If Trim(strCriterio) = "" Then Return strMais
        Return "(" & strCriterio & ") and " & strMais
    End Function

    ''' <summary>
    ''' Each call builds a new search window and sets its properties before Show; Show with an owner
    ''' opens it modeless, so this returns at once and the choice reaches frmOrigem later through
    ''' strMetodo.
    ''' </summary>
    Private Sub Abrir(ByVal frmOrigem As Form, ByVal strMetodo As String, ByVal strTitulo As String, ByVal strTabela As String, ByVal strCriterio As String, ByVal strOrdem As String, ByVal colunas As String(,), ByVal colunasLista As String(), ByVal colunasFiltro As String())
        Dim frm As New Apoio.UI.frmPesquisaSimples
        frm.p0TituloJanelaPesquisa = strTitulo
        frm.p1FormOrigem = frmOrigem
        frm.p2MetodoOrigem = strMetodo
        frm.p3Tabela = strTabela
        frm.p4CriterioOpcional = strCriterio
        frm.p5OrdemListagem = strOrdem
        frm.p6Colunas = colunas
        frm.p7ColunasLista = colunasLista
        frm.p8ColunasFiltro = colunasFiltro
        frm.p9RetornarResultado = True
        frm.Show(frmOrigem)
    End Sub

End Module
