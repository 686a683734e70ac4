Imports System.IO
Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Cadastros > Plano de Contas, Empresa, Usuários e Permissão de Menus, e Ferramentas > Configurações:
''' cada um com dois registros e um campo obrigatório vazio. As linhas dos testes têm descrição,
''' nome ou login começando por "Teste cadastro" / "teste.cad"; a empresa volta como estava.
''' </summary>
Public Class CadastrosTests
    Implements IDisposable

    ''' <summary>
    ''' Not ReadOnly because the user and permission tests sign in again as the user they created
    ''' and keep the new main form here.
    ''' </summary>
    Private principal As frmPrincipal
    ''' <summary>
    ''' Holds one value per column of COLUNAS_EMPRESA, in the same order, read from the empresa
    ''' table before any test runs and written back in Dispose.
    ''' </summary>
    Private ReadOnly empresaOriginal As Object()

    ''' <summary>
    ''' One list serves both the snapshot select and the restoring update, so both always cover the
    ''' same columns in the same order.
    ''' </summary>
    Private Const COLUNAS_EMPRESA As String = "razao_social,sigla,cnpj,cidade,uf,cod_cidade,inscricao_estadual,inscricao_municipal,nire,data_arquivo_nire,fone,logotipo"

    ''' <summary>
    ''' Clears the dialog log so UltimaMensagem starts empty, deletes rows left by an earlier
    ''' interrupted run, and then takes the empresa snapshot.
    ''' </summary>
    Public Sub New()
        principal = Programa.Entrar()
        Dialogos.Limpar()
        Apagar()
        ' There is no where clause, so the values come from whatever row the recordset is
        ' positioned on; the empresa test assumes the table holds exactly one row.
        Dim rs = classMySQL.ConsultarParametros("select " & COLUNAS_EMPRESA & " from empresa", False)
        ' Reads the fields by index, so each value lines up with its column in COLUNAS_EMPRESA.
        empresaOriginal = Enumerable.Range(0, rs.Fields.Count).Select(Function(i) rs.Fields(i).Value).ToArray()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        Apagar()
        ' Replace turns "razao_social,sigla,..." into "razao_social=?,sigla=?,...", and the
        ' appended "=?" gives the last column its placeholder; empresaOriginal then binds one
        ' value per placeholder, in order, to every row of empresa.
        classMySQL.ExecutarParametros("update empresa set " & COLUNAS_EMPRESA.Replace(",", "=?,") & "=?", False, empresaOriginal)
    End Sub

    ''' <summary>
    ''' Matches the test rows only by their description, login or name prefixes. Detail rows are
    ''' deleted before their parents because their subqueries find the ids through parent rows that
    ''' must still exist.
    ''' </summary>
    Private Sub Apagar()
        ' The plano de contas schema name comes from the program's setting, quoted with backticks
        ' and followed by a dot to prefix the table.
        Dim pc As String = "`" & CTB.NET.modLocal.strBD_PlanoContas & "`."
        classMySQL.Executar("delete from " & pc & "plano_contas where descricao like 'Teste cadastro%'")
        classMySQL.Executar("delete from `nss`.usuarios_empresas where id_usuario in (select id from `nss`.usuarios where login like 'teste.cad%')")
        classMySQL.Executar("delete from `nss`.usuarios where login like 'teste.cad%'")
        classMySQL.Executar("delete from `selteza`.permissao_menu_det where id_permissao in (select id from `selteza`.permissao_menu where descricao like 'Teste cadastro%')")
        classMySQL.Executar("delete from `selteza`.permissao_menu where descricao like 'Teste cadastro%'")
        ' No schema prefix here, so the table is taken from the connection's current database.
        classMySQL.Executar("delete from configuracoes where nome like 'teste.cad%'")
    End Sub

    ' Os formulários do Apoio.UI não mostram seus controles aos testes: acha pelo nome.
    Private Shared Sub Clicar(ByVal frm As Form, ByVal botao As String)
        ' Takes the first ToolStrip on the form and looks up the item by its Name. An unknown name
        ' makes Items return Nothing and the click fail; a form without a ToolStrip makes First
        ' throw.
        frm.Controls.OfType(Of ToolStrip)().First().Items(botao).PerformClick()
    End Sub

    ''' <summary>Na janela de pesquisa aberta: digita o filtro, confere que sobra uma linha e a escolhe.</summary>
    Private Sub Escolher(ByVal filtro As String)
        ' Fails here, rather than with a null reference later, when no search window is open.
        Dim pesquisa = Programa.Aberto(Of Apoio.UI.frmPesquisaSimples)()
        Assert.NotNull(pesquisa)
        ' The row count is checked right after the text changes, so the result list must be
        ' refiltered synchronously by the change.
        Controle(Of TextBox)(pesquisa, "txtFiltro").Text = filtro
        ' Exactly one remaining row guarantees that Selecionar loads the intended record, so each
        ' filter must match only its own test row.
        Assert.Equal(1, Controle(Of ListView)(pesquisa, "lvResultado").Items.Count)
        Controle(Of Button)(pesquisa, "btSelecionar").PerformClick()
    End Sub

    ''' <summary>
    ''' Used both to read a single row and as an existence check. Zero rows, or more than one, fails
    ''' the test.
    ''' </summary>
    Private Shared Function Linha(ByVal sql As String, ByVal ParamArray valores() As Object) As ADODB.Recordset
        Dim rs = classMySQL.ConsultarParametros(sql, False, valores)
        Assert.Equal(1, rs.RecordCount)
        Return rs
    End Function

    ''' <summary>
    ''' Dialogos records a MsgBox as "title: message", which gives this form.
    ''' </summary>
    Private Const SALVO As String = "Salvo.: Registro salvo com sucesso."

    <Fact>
    Public Sub PlanoDeContasSalvaDoisPesquisaExcluiERecusaExcluirContaComLancamentos()
        Dim frm = AbrirPeloMenu(Of frmCadastroPlanoContas)(principal.PlanoDeContasToolStripMenuItem)
        ' A new, empty record is saved first so the form lists every required field in a single
        ' message.
        frm.btSalvar.PerformClick()
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Conta" & vbCrLf & "- Conta impressão" & vbCrLf &
                     "- Descrição" & vbCrLf & "- Grau" & vbCrLf & "- Tipo", Dialogos.UltimaMensagem)

        For Each letra In {"A", "B"}
            frm.btNovo.PerformClick()
            ' Only the last digit differs: A gets "9999.1.00.00.00.0.001" and B gets "...002".
            frm.txtConta.Text = "9999.1.00.00.00.0.00" & If(letra = "A", "1", "2")
            frm.txtContaImpressao.Text = frm.txtConta.Text
            frm.txtDescricao.Text = "Teste cadastro conta " & letra
            ' Index 6 is shown and stored as grau 7, and tipo index 0 is "Analítica", stored as
            ' "A".
            frm.cmbGrau.SelectedIndex = 6
            frm.cmbTipo.SelectedIndex = 0
            frm.chkRegulatoria.Checked = True
            ' Only B gets a grupo BP, so the saved row checked below proves the field is written.
            frm.txtGrupoBP.Text = If(letra = "B", "1.1.01.0", "")
            frm.btSalvar.PerformClick()
            Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        Next
        Dim rs = Linha("select * from `ctb`.plano_contas where descricao=?", "Teste cadastro conta B")
        ' The fields are joined in order: conta, grau, tipo, regulatoria, societaria, ativo,
        ' grupo_bp, id_empresa. Regulatoria is 1 from the checked box, and societaria and ativo
        ' keep the values the form gave them.
        Assert.Equal("9999.1.00.00.00.0.002 7 A 1 0 1 1.1.01.0 0", String.Join(" ", rs("conta").Value, rs("grau").Value, rs("tipo").Value,
                     rs("regulatoria").Value, rs("societaria").Value, rs("ativo").Value, rs("grupo_bp").Value, rs("id_empresa").Value))
        ' A grupo DRE left empty is saved as NULL, not as an empty string.
        Assert.True(IsDBNull(rs("grupo_dre").Value))

        ' Clearing the form first means the fields checked below can only have come from the
        ' search.
        frm.btNovo.PerformClick()
        frm.btPesquisar.PerformClick()
        Escolher("Teste cadastro conta B")
        ' The code appears padded to five digits; for example, id 123 is shown as "00123".
        Assert.Equal(Format(rs("id").Value, "00000"), frm.txtCodigoPrincipal.Text)
        Assert.Equal("Analítica 7 1.1.01.0", frm.cmbTipo.Text & " " & frm.cmbGrau.Text & " " & frm.txtGrupoBP.Text)

        frm.btExcluir.PerformClick() ' a confirmação recebe Sim
        ' No answer is queued, so Dialogos answers the confirmation with Yes and only the final
        ' notice is recorded.
        Assert.Equal("Concluído: Registro excluído com sucesso.", Dialogos.UltimaMensagem)
        Assert.Equal(0, classMySQL.ConsultarParametros("select id from `ctb`.plano_contas where descricao=?", False, "Teste cadastro conta B").RecordCount)

        ' CAIXA GERAL (id 7) tem lançamentos no diário; aberta como o frmPesquisarContaSPED abre.
        Dim det As New frmCadastroPlanoContasDet(principal)
        ' The form is opened with the main form as owner, and the account is located by its
        ' five-digit code.
        det.Show(principal)
        det.Localizar("00007")
        Assert.Equal("CAIXA GERAL", det.txtDescricao.Text)
        det.btExcluir.PerformClick()
        ' The refusal reports the number of diary entries that block the deletion.
        Assert.Equal("Atenção: A conta tem 3 lançamento(s) no diário e não pode ser excluída.", Dialogos.UltimaMensagem)
        ' Linha fails unless the account is still present.
        Linha("select id from `ctb`.plano_contas where id=?", 7)
    End Sub

    <Fact>
    Public Sub EmpresaConfereObrigatoriosECnpjEGravaDuasVezesComLogotipo()
        Dim frm = AbrirPeloMenu(Of frmCadastroEmpresa)(principal.EmpresaToolStripMenuItem)
        ' Opening the form loads the current company row, logo included.
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", frm.txtRazaoSocial.Text)
        Assert.NotNull(frm.picLogotipo.Image)

        frm.txtRazaoSocial.Text = ""
        frm.btSalvar.PerformClick()
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Razão social", Dialogos.UltimaMensagem)
        frm.txtRazaoSocial.Text = "Teste cadastro empresa"
        frm.txtCNPJ.Text = "11.222.333/0001-82"
        frm.btSalvar.PerformClick()
        ' The form rejects this CNPJ, so nothing is saved yet.
        Assert.Equal("Atenção: CNPJ inválido!", Dialogos.UltimaMensagem)

        frm.txtSigla.Text = "TC1"
        frm.txtCNPJ.Text = "11.444.777/0001-61"
        ' An unchecked date picker saves data_arquivo_nire as NULL, as checked below.
        frm.dtpDataNIRE.Checked = False
        frm.btSalvar.PerformClick()
        Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        ' With no filter, Linha also asserts that empresa has a single row.
        Dim rs = Linha("select * from empresa")
        ' cod_cidade was never edited, so it must keep the value already stored.
        Assert.Equal("Teste cadastro empresa TC1 11.444.777/0001-61 4205407", String.Join(" ", rs("razao_social").Value, rs("sigla").Value, rs("cnpj").Value, rs("cod_cidade").Value))
        Assert.True(IsDBNull(rs("data_arquivo_nire").Value))

        ' O logotipo novo, escolhido no diálogo de arquivo.
        ' (numa pasta pequena: o diálogo do Mono abre na última pasta usada e lista todo o conteúdo dela)
        Dim arquivo = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ctbnet-cadastros")).FullName, "logo.png")
        ' Using an unusual 3x2 size lets the stored logo be told apart from the original one.
        Using bmp As New Bitmap(3, 2)
            bmp.Save(arquivo, Imaging.ImageFormat.Png)
        End Using
        ' The path is queued before the click, so the file dialog opened by btLogotipo takes it
        ' and returns OK.
        Dialogos.Responder(arquivo)
        frm.btLogotipo.PerformClick()
        frm.txtSigla.Text = "TC2"
        frm.dtpDataNIRE.Checked = True
        frm.dtpDataNIRE.Value = #1/15/2011#
        frm.btSalvar.PerformClick()
        Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        Assert.Equal("TC2", CTB.NET.modLocal.BuscarDadosEmpresa("sigla"))
        ' The date is formatted with an explicit pattern, so the check does not depend on the
        ' culture's date format.
        Assert.Equal("15/01/2011", CDate(CTB.NET.modLocal.BuscarDadosEmpresa("data_arquivo_nire")).ToString("dd/MM/yyyy"))
        ' The logotipo bytes are decoded back into an image; a 3x2 size proves the chosen file
        ' replaced the old logo.
        Using img = Image.FromStream(New MemoryStream(CType(Linha("select logotipo from empresa")("logotipo").Value, Byte())))
            Assert.Equal(New Size(3, 2), img.Size)
        End Using
        File.Delete(arquivo)
    End Sub

    <Fact>
    Public Sub UsuariosSalvaDoisComEmpresasRecusaLoginRepetidoEOUsuarioEntra()
        Dim frm = AbrirPeloMenu(Of Apoio.UI.frmCadastroUsuarios)(principal.UsuáriosToolStripMenuItem)
        Dim empresas = Controle(Of CheckedListBox)(frm, "clbEmpresas")
        ' The company list must offer DEMO before the new user can be linked to it.
        Assert.Contains("DEMO", empresas.Items.Cast(Of String)())

        Clicar(frm, "btSalvar")
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Nome" & vbCrLf & "- Login" & vbCrLf & "- Senha", Dialogos.UltimaMensagem)

        ' a chave que ainda não existe devolve o padrão pedido; gravada, o valor do tipo gravado
        Assert.Equal(7, classPrincipal.GetConfig("teste.cad.b", 7))
        For Each letra In {"a", "b"}
            Clicar(frm, "btNovo")
            Controle(Of TextBox)(frm, "txtNome").Text = "Teste cadastro usuário " & letra
            Controle(Of TextBox)(frm, "txtLogin").Text = "teste.cad." & letra
            Controle(Of TextBox)(frm, "txtSenha").Text = "senha" & letra
            ' Only user b gets DEMO checked, so only b should have a usuarios_empresas row with a
            ' permission.
            empresas.SetItemChecked(empresas.Items.IndexOf("DEMO"), letra = "b")
            Clicar(frm, "btSalvar")
            Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        Next
        Dim rs = Linha("select id,nome,senha,perfil_menus from `nss`.usuarios where login=?", "teste.cad.b")
        ' The password is stored as typed, and a user saved by this form has perfil_menus 0.
        Assert.Equal("Teste cadastro usuário b senhab 0", rs("nome").Value & " " & rs("senha").Value & " " & rs("perfil_menus").Value)
        ' The list shows "DEMO" but the link row stores "demo".
        Assert.Equal("demo", Linha("select empresa from `nss`.usuarios_empresas where id_usuario=? and id_permissao<>0", rs("id").Value)("empresa").Value)

        Clicar(frm, "btNovo")
        Controle(Of TextBox)(frm, "txtNome").Text = "Teste cadastro repetido"
        Controle(Of TextBox)(frm, "txtLogin").Text = "teste.cad.a"
        Controle(Of TextBox)(frm, "txtSenha").Text = "x"
        Clicar(frm, "btSalvar")
        ' A login that already exists is refused even when the name differs.
        Assert.Equal("Atenção: Já existe um usuário com o login teste.cad.a.", Dialogos.UltimaMensagem)

        Clicar(frm, "btNovo")
        Clicar(frm, "btPesquisar")
        Escolher("teste.cad.b")
        Assert.Equal("Teste cadastro usuário b", Controle(Of TextBox)(frm, "txtNome").Text)
        ' Reloading b through the search shows DEMO as its only checked company.
        Assert.Equal({"DEMO"}, empresas.CheckedItems.Cast(Of String)().ToArray())

        ' Signing in with the new credentials proves the saved user can enter; principal now
        ' refers to that session.
        principal = Programa.Entrar("teste.cad.b", "senhab")
        Assert.NotNull(principal)
        Assert.Equal("Teste cadastro usuário b", usuario.nome)
    End Sub

    <Fact>
    Public Sub PermissaoDeMenusSalvaDoisPerfisEOUsuarioDoPerfilNaoVeOItemNegado()
        Dim frm = AbrirPeloMenu(Of Apoio.UI.frmCadastroPermissaoMenu)(principal.PermissãoDeMenusToolStripMenuItem)
        Dim arvore = Controle(Of TreeView)(frm, "tvMenus")
        ' Searches the whole tree by node Name; Single fails if the name is absent or repeated.
        Dim no = Function(nome As String) arvore.Nodes.Find(nome, True).Single()
        Assert.Equal("Cadastros", arvore.Nodes(0).Text)
        Assert.Equal("Empresa...", no("EmpresaToolStripMenuItem").Text)

        Clicar(frm, "btSalvar")
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Descrição", Dialogos.UltimaMensagem)

        For Each letra In {"A", "B"}
            Clicar(frm, "btNovo")
            Controle(Of TextBox)(frm, "txtDescricao").Text = "Teste cadastro perfil " & letra
            ' Perfil A allows Empresa and CriarBackup and perfil B denies them; every other node
            ' keeps the state the form gave it.
            no("EmpresaToolStripMenuItem").Checked = (letra = "A")
            no("CriarBackupToolStripMenuItem").Checked = (letra = "A")
            Clicar(frm, "btSalvar")
            Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        Next
        Dim idB = Linha("select id from `selteza`.permissao_menu where descricao=?", "Teste cadastro perfil B")("id").Value
        ' Ordering by id_detalhe makes the first row the first node of the tree.
        Dim rs = classMySQL.ConsultarParametros("select menu, permitido from `selteza`.permissao_menu_det where id_permissao=? order by id_detalhe", False, idB)
        ' GetNodeCount(True) counts nodes at every depth, so one detail row is saved for each
        ' node.
        Assert.Equal(arvore.GetNodeCount(True), rs.RecordCount)
        Assert.Equal("CadastrosToolStripMenuItem 1", rs("menu").Value & " " & rs("permitido").Value)
        ' A denied node is still saved, with permitido 0.
        Assert.Equal(0, Linha("select permitido from `selteza`.permissao_menu_det where id_permissao=? and menu=?", idB, "EmpresaToolStripMenuItem")("permitido").Value)

        Clicar(frm, "btNovo")
        Clicar(frm, "btPesquisar")
        Escolher("Teste cadastro perfil B")
        Assert.False(no("EmpresaToolStripMenuItem").Checked)
        ' Lote was never touched and comes back checked.
        Assert.True(no("LoteToolStripMenuItem").Checked)

        ' Um usuário do perfil B.
        classMySQL.ExecutarParametros("insert into `nss`.usuarios (nome, login, senha, perfil_menus) values (?, ?, ?, ?)", False, "Teste cadastro perfil", "teste.cad.perfil", "x", idB)
        Dim idUsuario = Linha("select id from `nss`.usuarios where login=?", "teste.cad.perfil")("id").Value
        ' The link row gives the user the demo company with a nonzero permission, which the
        ' sign-in below relies on.
        classMySQL.ExecutarParametros("insert into `nss`.usuarios_empresas (id_usuario, empresa, id_permissao) values (?, 'demo', 1)", False, idUsuario)

        principal = Programa.Entrar("teste.cad.perfil", "x")
        ' A denied item is both hidden and disabled.
        Assert.False(principal.EmpresaToolStripMenuItem.Available)
        Assert.False(principal.EmpresaToolStripMenuItem.Enabled)
        Assert.False(principal.CriarBackupToolStripMenuItem.Available)
        Assert.True(principal.LoteToolStripMenuItem.Available)
        ' RestaurarBackup sits in the tree beside the denied backup item yet stays available, so
        ' only the denied node is hidden.
        Assert.True(principal.RestaurarBackupToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub ConfiguracoesSalvaDuasRecusaNomeRepetidoEAlteraPelaPesquisa()
        Dim frm = AbrirPeloMenu(Of Apoio.UI.frmConfiguracoes)(principal.ConfiguraçõesToolStripMenuItem)
        Dim tipo = Controle(Of ComboBox)(frm, "cmbTipo")
        Dim valor = Controle(Of TextBox)(frm, "txtValor")

        Clicar(frm, "btSalvar")
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Nome" & vbCrLf & "- Tipo", Dialogos.UltimaMensagem)

        ' a chave que ainda não existe devolve o padrão pedido; gravada, o valor do tipo gravado
        Assert.Equal(7, classPrincipal.GetConfig("teste.cad.b", 7))
        For Each letra In {"a", "b"}
            Clicar(frm, "btNovo")
            Controle(Of TextBox)(frm, "txtNome").Text = "teste.cad." & letra
            ' The type is chosen by its item text, not by position: "String" for a, "Integer" for
            ' b.
            tipo.SelectedIndex = tipo.Items.IndexOf(If(letra = "a", "String", "Integer"))
            valor.Text = If(letra = "a", "abc", "42")
            Controle(Of TextBox)(frm, "txtDescricao").Text = "Teste cadastro " & letra
            Clicar(frm, "btSalvar")
            Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        Next
        ' Once saved with type Integer, the stored 42 wins over the default and comes back as a
        ' number.
        Assert.Equal(42, classPrincipal.GetConfig("teste.cad.b", 7))
        ' Without a default, the stored String value is returned as text.
        Assert.Equal("abc", classPrincipal.GetConfig("teste.cad.a"))

        Clicar(frm, "btNovo")
        Controle(Of TextBox)(frm, "txtNome").Text = "teste.cad.a"
        ' Index 0 only fills Tipo, so the sole reason left for refusing the save is the repeated
        ' name.
        tipo.SelectedIndex = 0
        Clicar(frm, "btSalvar")
        Assert.Equal("Atenção: Já existe a configuração teste.cad.a.", Dialogos.UltimaMensagem)

        Clicar(frm, "btNovo")
        Clicar(frm, "btPesquisar")
        Escolher("teste.cad.b")
        ' Loading by the search restores both the value and the type's text.
        Assert.Equal("42 Integer", valor.Text & " " & tipo.Text)
        valor.Text = "43"
        Clicar(frm, "btSalvar")
        Assert.Equal(SALVO, Dialogos.UltimaMensagem)
        ' Saving the loaded record changes the existing key in place; the earlier check that
        ' exactly one row matches still holds.
        Assert.Equal(43, classPrincipal.GetConfig("teste.cad.b"))
    End Sub

End Class
