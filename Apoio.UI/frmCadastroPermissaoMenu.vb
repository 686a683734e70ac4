Imports Modulos

''' <summary>
''' Cadastros > Permissão de Menus: um perfil de menus (`selteza`.permissao_menu, o perfil_menus
''' do usuário) e, na árvore dos itens do menu recebido, os que os usuários do perfil podem usar.
''' Grava em `selteza`.permissao_menu_det uma linha por item (na ordem da árvore, id_detalhe 1, 2...)
''' com o nome do item e se é permitido; na entrada, o menu principal esconde os não permitidos.
''' </summary>
Public Class frmCadastroPermissaoMenu

    Public Sub New(ByVal menu As MenuStrip)
        InitializeComponent()
        ' The tree mirrors the menu passed in. Node keys are item names, which Localizar matches
        ' against permissao_menu_det.menu and Salvar writes back.
        AdicionarItens(tvMenus.Nodes, menu.Items)
        tvMenus.ExpandAll()
    End Sub

    ' Um nó por item de menu (sem os separadores), com o nome do item como chave.
    Private Sub AdicionarItens(ByVal nos As TreeNodeCollection, ByVal itens As ToolStripItemCollection)
        For Each item As ToolStripItem In itens
            ' Only named ToolStripMenuItems become nodes. An unnamed item is dropped together with
            ' its whole submenu, because the recursion happens only inside this branch.
            If TypeOf item Is ToolStripMenuItem AndAlso item.Name <> "" Then
                ' The caption loses the access-key marker, so "&Cadastros" shows as "Cadastros".
                Dim no As TreeNode = nos.Add(item.Name, item.Text.Replace("&", ""))
                ' New nodes start checked, so an item is allowed unless a saved row says
                ' otherwise.
                no.Checked = True
                AdicionarItens(no.Nodes, DirectCast(item, ToolStripMenuItem).DropDownItems)
            End If
        Next
    End Sub

    ' Os nós da árvore em ordem (cada pai antes dos filhos).
    Private Function TodosOsNos(ByVal nos As TreeNodeCollection) As List(Of TreeNode)
        ' Builds a depth-first pre-order list. For the tree A(B, C(D)), E the list is A, B, C, D,
        ' E. Salvar numbers id_detalhe in this order, so changing it renumbers the saved rows.
        Dim lista As New List(Of TreeNode)
        For Each no As TreeNode In nos
            lista.Add(no)
            lista.AddRange(TodosOsNos(no.Nodes))
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Called before every load and after a delete, so no checks from a previous profile carry
    ''' over.
    ''' </summary>
    Private Sub Limpar()
        classPrincipal.LimparForm(Me)
        ' Num perfil novo tudo é permitido.
        For Each no As TreeNode In TodosOsNos(tvMenus.Nodes)
            no.Checked = True
        Next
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
        frm.p0TituloJanelaPesquisa = "Pesquisa de Perfil de Menus"
        frm.p1FormOrigem = Me
        ' frmPesquisaSimples calls this method by name with the chosen row's first column, the id.
        ' Localizar must therefore stay Public and keep its name.
        frm.p2MetodoOrigem = "Localizar"
        frm.p3Tabela = "`selteza`.permissao_menu"
        frm.p5OrdemListagem = "descricao"
        ' Each pair is a column title and its alignment ("D" right, "E" left), matched to
        ' p7ColunasLista by position.
        frm.p6Colunas = {{"Código", "D"}, {"Descrição", "E"}}
        frm.p7ColunasLista = {"id", "descricao"}
        frm.p8ColunasFiltro = {"id", "descricao"}
        frm.p9RetornarResultado = True
        frm.Show(Me)
    End Sub

    ''' <summary>Carrega o perfil pelo id. Chamado pelo nome na pesquisa.</summary>
    Public Sub Localizar(ByVal id As Double)
        ' Clearing first means an id that does not exist leaves an empty form with every node
        ' checked, not the previous profile.
        Limpar()

        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select descricao from `selteza`.permissao_menu where id=?", True, id)
        If rs Is Nothing OrElse rs.EOF Then Exit Sub

        ' Pads the id to five digits, so 42 becomes "00042". txtCodigoPrincipal holds the loaded
        ' id that Salvar and btExcluir act on.
        txtCodigo.Text = Format(id, "00000")
        txtCodigoPrincipal.Text = txtCodigo.Text
        txtDescricao.Text = rs("descricao").Value & ""

        ' Um item sem linha (novo no menu) continua permitido, como no menu principal.
        rs = classMySQL.ConsultarParametros("select menu, permitido from `selteza`.permissao_menu_det where id_permissao=? order by id_detalhe", True, id)
        Do While rs IsNot Nothing AndAlso Not rs.EOF
            ' Find with searchAllChildren True matches keys at any depth, so a name shared by
            ' several menu items updates all of those nodes. A saved row whose item is gone from
            ' the menu matches nothing and is ignored.
            For Each no As TreeNode In tvMenus.Nodes.Find(rs("menu").Value & "", True)
                ' Only a stored 1 counts as allowed; any other value unchecks the node.
                no.Checked = rs("permitido").Value = 1
            Next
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
        ' Only the description is required. A non-empty return from TestarCampos is the message to
        ' show.
        Dim strErro As String = classPrincipal.TestarCampos(txtDescricao)
        If strErro.Length > 0 Then
            MsgBox(strErro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' Val of an empty code gives 0, which selects the insert branch; a loaded profile has a
        ' positive id and is updated.
        Dim intId As Integer = Val(txtCodigoPrincipal.Text)
        If intId > 0 Then
            If classMySQL.ExecutarParametros("update `selteza`.permissao_menu set descricao=? where id=?", True, txtDescricao.Text, intId) < 0 Then Exit Sub
        Else
            If classMySQL.ExecutarParametros("insert into `selteza`.permissao_menu (descricao) values (?)", True, txtDescricao.Text) < 0 Then Exit Sub
            ' The new id is read back and shown, so a second save updates this profile instead of
            ' inserting another.
            intId = classPrincipal.GetLastInsertID("`selteza`.permissao_menu")
            txtCodigoPrincipal.Text = Format(intId, "00000")
            txtCodigo.Text = txtCodigoPrincipal.Text
        End If

        ' The details are rewritten whole: every row of the profile is deleted, then one row per
        ' node is inserted. Items removed from the menu drop out and new ones are added. A failed
        ' insert stops the loop, leaving only the rows written before it.
        If classMySQL.ExecutarParametros("delete from `selteza`.permissao_menu_det where id_permissao=?", True, intId) < 0 Then Exit Sub
        Dim intDetalhe As Integer = 0
        For Each no As TreeNode In TodosOsNos(tvMenus.Nodes)
            intDetalhe += 1
            ' A checked node is stored as 1 and an unchecked one as 0, the same values Localizar
            ' reads.
            If classMySQL.ExecutarParametros("insert into `selteza`.permissao_menu_det (id_permissao, id_detalhe, menu, permitido) values (?, ?, ?, ?)", True,
                                             intId, intDetalhe, no.Name, IIf(no.Checked, 1, 0)) < 0 Then Exit Sub
        Next

        MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")
    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

    Private Sub btExcluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btExcluir.Click
        ' There is nothing to delete unless a profile has been loaded or saved.
        If txtCodigoPrincipal.Text.Length = 0 Then Exit Sub
        If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") <> MsgBoxResult.Yes Then Exit Sub

        Dim intId As Integer = CInt(txtCodigoPrincipal.Text)
        ' Detail rows are deleted before the header. A failure at either step stops before the
        ' form is cleared.
        If classMySQL.ExecutarParametros("delete from `selteza`.permissao_menu_det where id_permissao=?", True, intId) < 0 Then Exit Sub
        If classMySQL.ExecutarParametros("delete from `selteza`.permissao_menu where id=?", True, intId) < 0 Then Exit Sub
        Limpar()
        MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Concluído")
    End Sub

    Private Sub frmCadastroPermissaoMenu_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed only when it was shown with an owner, and that owner's window is
        ' brought back to the front.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroPermissaoMenu_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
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
