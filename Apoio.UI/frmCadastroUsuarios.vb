Imports Modulos

''' <summary>
''' Cadastros > Usuários: os usuários que o login confere (`nss`.usuarios: nome, login, senha e
''' perfil de menus) e as empresas em que cada um pode entrar (`nss`.usuarios_empresas).
''' </summary>
Public Class frmCadastroUsuarios

    ' O id de cada item de cmbPerfil (0 = sem perfil).
    Private ReadOnly idsPerfis As New List(Of Integer)

    ''' <summary>
    ''' Fills the profile and company lists before first use; Localizar and Salvar depend on them.
    ''' </summary>
    Private Sub frmCadastroUsuarios_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Limpar()
    End Sub

    ''' <summary>Limpa o formulário e recarrega os perfis e as empresas (LimparForm esvazia as listas).</summary>
    Private Sub Limpar()
        classPrincipal.LimparForm(Me)

        ' idsPerfis and cmbPerfil.Items are rebuilt in step, so combo index i maps to
        ' idsPerfis(i). Index 0 is the no-profile entry, with id 0.
        idsPerfis.Clear()
        cmbPerfil.Items.Clear()
        idsPerfis.Add(0)
        cmbPerfil.Items.Add("(sem perfil)")
        ' Profiles are listed by description, and their ids are added in that same order.
        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select id, descricao from `selteza`.permissao_menu order by descricao", True)
        Do While rs IsNot Nothing AndAlso Not rs.EOF
            idsPerfis.Add(rs("id").Value)
            cmbPerfil.Items.Add(rs("descricao").Value & "")
            rs.MoveNext()
        Loop
        ' A new user starts with no profile.
        cmbPerfil.SelectedIndex = 0

        ' Os bancos <prefixo>_<empresa>, como na escolha da empresa; a empresa é gravada em minúsculas.
        Dim strPrefixo As String = classPrincipal.strPrefixoTabelas & "_"
        ' Lists the schemas whose name starts with the prefix plus an underscore. With prefix
        ' "abc" the test is left(schema_name, 4) = "abc_".
        rs = classMySQL.ConsultarParametros("select schema_name from information_schema.schemata where left(schema_name, ?) = ? order by schema_name", True, Len(strPrefixo), strPrefixo)
        Do While rs IsNot Nothing AndAlso Not rs.EOF
            ' Mid from Len + 1 drops the prefix, and UCase shows the rest in upper case;
            ' "abc_loja1" becomes "LOJA1". Localizar matches this form, and Salvar lowers it
            ' again.
            clbEmpresas.Items.Add(UCase(Mid(rs("schema_name").Value, Len(strPrefixo) + 1)))
            rs.MoveNext()
        Loop
    End Sub

    Private Sub btNovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btNovo.Click
        Limpar()
    End Sub

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPesquisar.Click
        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        Dim frm As New frmPesquisaSimples
        frm.p0TituloJanelaPesquisa = "Pesquisa de Usuário"
        frm.p1FormOrigem = Me
        ' frmPesquisaSimples calls Localizar by name with the id column, so its name and Public
        ' access must stay.
        frm.p2MetodoOrigem = "Localizar"
        frm.p3Tabela = "`nss`.usuarios"
        frm.p5OrdemListagem = "nome"
        frm.p6Colunas = {{"Código", "D"}, {"Nome", "E"}, {"Login", "E"}}
        frm.p7ColunasLista = {"id", "nome", "login"}
        frm.p8ColunasFiltro = {"id", "nome", "login"}
        frm.p9RetornarResultado = True
        frm.Show(Me)
    End Sub

    ''' <summary>Carrega o usuário pelo id. Chamado pelo nome na pesquisa.</summary>
    Public Sub Localizar(ByVal id As Double)
        ' Limpar reloads profiles and companies first, so the lists are current and every company
        ' is re-added unchecked before the user's own are marked.
        Limpar()

        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select * from `nss`.usuarios where id=?", True, id)
        If rs Is Nothing OrElse rs.EOF Then Exit Sub

        ' Five-digit code, so 7 becomes "00007". txtCodigoPrincipal keeps the id that Salvar
        ' updates and btExcluir deletes.
        txtCodigo.Text = Format(id, "00000")
        txtCodigoPrincipal.Text = txtCodigo.Text
        txtNome.Text = rs("nome").Value & ""
        txtLogin.Text = rs("login").Value & ""
        txtSenha.Text = rs("senha").Value & ""
        ' Um perfil que não existe mais fica como sem perfil.
        cmbPerfil.SelectedIndex = Math.Max(0, idsPerfis.IndexOf(classPrincipal.ValidarCampo(rs("perfil_menus"), 0)))

        ' Only links with a non-zero id_permissao count as access; Salvar always writes 1.
        rs = classMySQL.ConsultarParametros("select empresa from `nss`.usuarios_empresas where id_usuario=? and id_permissao<>0", True, id)
        Do While rs IsNot Nothing AndAlso Not rs.EOF
            ' Stored names are lower case, and UCase matches them to the list items. A company
            ' whose schema no longer exists has no item (i = -1) and is skipped.
            Dim i As Integer = clbEmpresas.Items.IndexOf(UCase(rs("empresa").Value & ""))
            If i >= 0 Then clbEmpresas.SetItemChecked(i, True)
            rs.MoveNext()
        Loop
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodigo.KeyDown
        ' Enter with an empty code does nothing. SuppressKeyPress keeps Enter and F3 from
        ' producing a character or reaching later handlers.
        If e.KeyCode = Keys.Enter And txtCodigo.Text.Length > 0 Then
            e.SuppressKeyPress = True
            Localizar(CDbl(txtCodigo.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            Pesquisar()
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        classPrincipal.SomenteInteger(e.KeyChar, txtCodigo, False)
    End Sub

    Private Sub Salvar()
        ' Name, login and password are all required.
        Dim strErro As String = classPrincipal.TestarCampos(txtNome, txtLogin, txtSenha)
        If strErro.Length > 0 Then
            MsgBox(strErro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' Val gives 0 for an empty code, which marks a new user.
        Dim intId As Integer = Val(txtCodigoPrincipal.Text)

        ' O login identifica o usuário na entrada.
        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select id from `nss`.usuarios where login=? and id<>?", True, txtLogin.Text, intId)
        ' A failed query stops the save silently. Any row found means another user (id <> intId)
        ' already has this login. For a new user intId is 0, so every existing user is checked.
        If rs Is Nothing Then Exit Sub
        If Not rs.EOF Then
            MsgBox("Já existe um usuário com o login " & txtLogin.Text & ".", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        ' Math.Max turns a SelectedIndex of -1 into 0. The index is mapped through idsPerfis, so
        ' "(sem perfil)" saves 0.
        Dim intPerfil As Integer = idsPerfis(Math.Max(0, cmbPerfil.SelectedIndex))
        ' A positive id updates the loaded user; otherwise a new row is inserted.
        If intId > 0 Then
            If classMySQL.ExecutarParametros("update `nss`.usuarios set nome=?, login=?, senha=?, perfil_menus=? where id=?", True,
                                             txtNome.Text, txtLogin.Text, txtSenha.Text, intPerfil, intId) < 0 Then Exit Sub
        Else
            If classMySQL.ExecutarParametros("insert into `nss`.usuarios (nome, login, senha, perfil_menus) values (?, ?, ?, ?)", True,
                                             txtNome.Text, txtLogin.Text, txtSenha.Text, intPerfil) < 0 Then Exit Sub
            ' The new id is shown so the next save updates this user, and the company links below
            ' need it.
            intId = classPrincipal.GetLastInsertID("`nss`.usuarios")
            txtCodigoPrincipal.Text = Format(intId, "00000")
            txtCodigo.Text = txtCodigoPrincipal.Text
        End If

        ' As empresas marcadas substituem as gravadas.
        If classMySQL.ExecutarParametros("delete from `nss`.usuarios_empresas where id_usuario=?", True, intId) < 0 Then Exit Sub
        ' CheckedItems holds the shown upper-case names, and LCase turns "LOJA1" back into
        ' "loja1". A failed insert stops the loop, leaving only the links written before it.
        For Each strEmpresa As String In clbEmpresas.CheckedItems
            If classMySQL.ExecutarParametros("insert into `nss`.usuarios_empresas (id_usuario, empresa, id_permissao) values (?, ?, 1)", True,
                                             intId, LCase(strEmpresa)) < 0 Then Exit Sub
        Next

        MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")
    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

    Private Sub btExcluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btExcluir.Click
        ' There is nothing to delete unless a user has been loaded or saved.
        If txtCodigoPrincipal.Text.Length = 0 Then Exit Sub
        If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") <> MsgBoxResult.Yes Then Exit Sub

        Dim intId As Integer = CInt(txtCodigoPrincipal.Text)
        ' The company links go before the user row. A failure at either step leaves the form as it
        ' is.
        If classMySQL.ExecutarParametros("delete from `nss`.usuarios_empresas where id_usuario=?", True, intId) < 0 Then Exit Sub
        If classMySQL.ExecutarParametros("delete from `nss`.usuarios where id=?", True, intId) < 0 Then Exit Sub
        Limpar()
        MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Concluído")
    End Sub

    Private Sub frmCadastroUsuarios_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed only when it was shown with an owner, and that owner's window is
        ' brought back to the front.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroUsuarios_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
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
