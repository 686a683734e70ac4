Imports Modulos

''' <summary>
''' Ferramentas > Configurações: as chaves de `configuracoes` da empresa atual (as de GetConfig,
''' p.ex. ANEEL.codigo). O nome é a chave: de uma configuração carregada, só tipo, valor e
''' descrição mudam.
''' </summary>
Public Class frmConfiguracoes

    Private Sub btNovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btNovo.Click
        classPrincipal.LimparForm(Me)
        ' The name becomes editable again so a new key can be typed; Localizar locks it once a
        ' configuration is loaded.
        txtNome.ReadOnly = False
    End Sub

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPesquisar.Click
        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        Dim frm As New frmPesquisaSimples
        frm.p0TituloJanelaPesquisa = "Pesquisa de Configuração"
        frm.p1FormOrigem = Me
        ' frmPesquisaSimples passes the first listed column, nome, a String, to Localizar by name.
        frm.p2MetodoOrigem = "Localizar"
        ' The table is not qualified with a schema, so it is resolved in the connection's current
        ' database.
        frm.p3Tabela = "configuracoes"
        frm.p5OrdemListagem = "nome"
        frm.p6Colunas = {{"Nome", "E"}, {"Valor", "E"}, {"Descrição", "E"}}
        frm.p7ColunasLista = {"nome", "valor", "descricao"}
        frm.p8ColunasFiltro = {"nome", "valor", "descricao"}
        frm.p9RetornarResultado = True
        frm.Show(Me)
    End Sub

    ''' <summary>Carrega a configuração pelo nome. Chamado pelo nome na pesquisa.</summary>
    Public Sub Localizar(ByVal strNome As String)
        classPrincipal.LimparForm(Me)
        ' Unlocking first means a key that is not found leaves an empty, editable form.
        txtNome.ReadOnly = False

        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select * from configuracoes where nome=?", True, strNome)
        If rs Is Nothing OrElse rs.EOF Then Exit Sub

        ' txtCodigoPrincipal keeps the key as stored. Salvar updates by this value, and btExcluir
        ' deletes by it, not by txtNome.
        txtCodigoPrincipal.Text = rs("nome").Value
        txtNome.Text = txtCodigoPrincipal.Text
        ' Locking the name keeps the key fixed while a configuration is loaded.
        txtNome.ReadOnly = True
        ' IndexOf returns -1 for a type not in the list, which leaves nothing selected.
        cmbTipo.SelectedIndex = cmbTipo.Items.IndexOf(rs("tipo").Value & "")
        txtValor.Text = rs("valor").Value & ""
        txtDescricao.Text = rs("descricao").Value & ""
    End Sub

    Private Sub Salvar()
        ' Name and type are required; value and description may be empty.
        Dim strErro As String = classPrincipal.TestarCampos(txtNome, cmbTipo)
        If strErro.Length > 0 Then
            MsgBox(strErro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' A non-empty txtCodigoPrincipal means a key is loaded, so this is an update; otherwise a
        ' new key is inserted.
        If txtCodigoPrincipal.Text.Length > 0 Then
            If classMySQL.ExecutarParametros("update configuracoes set tipo=?, valor=?, descricao=? where nome=?", True,
                                             cmbTipo.Text, txtValor.Text, txtDescricao.Text, txtCodigoPrincipal.Text) < 0 Then Exit Sub
        Else
            ' Trim is applied to both the duplicate check and the insert, so " ANEEL.codigo " and
            ' "ANEEL.codigo" are the same key.
            Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select nome from configuracoes where nome=?", True, Trim(txtNome.Text))
            ' A Nothing result means the query failed, and the save stops here with no message.
            If rs Is Nothing Then Exit Sub
            If Not rs.EOF Then
                MsgBox("Já existe a configuração " & Trim(txtNome.Text) & ".", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            End If
            If classMySQL.ExecutarParametros("insert into configuracoes (nome, tipo, valor, descricao) values (?, ?, ?, ?)", True,
                                             Trim(txtNome.Text), cmbTipo.Text, txtValor.Text, txtDescricao.Text) < 0 Then Exit Sub
            ' After the insert the key is kept and the name locked, so a second save updates
            ' instead of reporting a duplicate.
            txtCodigoPrincipal.Text = Trim(txtNome.Text)
            txtNome.ReadOnly = True
        End If

        MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")
    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

    Private Sub btExcluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btExcluir.Click
        If txtCodigoPrincipal.Text.Length = 0 Then Exit Sub
        If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") <> MsgBoxResult.Yes Then Exit Sub

        ' Deletes by the stored key, so edits to txtNome have no effect here.
        If classMySQL.ExecutarParametros("delete from configuracoes where nome=?", True, txtCodigoPrincipal.Text) < 0 Then Exit Sub
        classPrincipal.LimparForm(Me)
        txtNome.ReadOnly = False
        MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Concluído")
    End Sub

    Private Sub frmConfiguracoes_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed only when it was shown with an owner, and that owner's window is
        ' brought back to the front.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmConfiguracoes_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Form-level shortcuts: Esc closes, Ctrl+L opens the search and Ctrl+S saves, each with
        ' the key suppressed.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Close()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            e.SuppressKeyPress = True
            Pesquisar()
        ElseIf e.KeyCode = Keys.S And e.Control Then
            e.SuppressKeyPress = True
            Salvar()
        End If
    End Sub

End Class
