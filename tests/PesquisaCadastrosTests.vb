Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Cadastros > Lote, Histórico e Plano Referencial, e a janela de pesquisa (Apoio.UI.frmPesquisaSimples)
''' que os três usam para achar um registro e que chama de volta, pelo nome, o método do cadastro.
''' As linhas dos testes têm a descrição começando por "Teste pesquisa".
''' </summary>
Public Class PesquisaCadastrosTests
    Implements IDisposable

    ''' <summary>
    ''' Main form returned by the login; each test opens its register forms through this form's menu
    ''' items.
    ''' </summary>
    Private ReadOnly principal As frmPrincipal

    ''' <summary>
    ''' Each test logs in, clears the recorded dialogs and deletes leftover test rows first, so the
    ''' exactly-one-row checks still hold after an earlier run that stopped halfway.
    ''' </summary>
    Public Sub New()
        principal = Programa.Entrar()
        Dialogos.Limpar()
        Apagar()
    End Sub

    ''' <summary>
    ''' Deletes the test rows again and leaves the program, mirroring the constructor; xUnit calls
    ''' this after each test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Apagar()
        Programa.Sair()
    End Sub

    ''' <summary>
    ''' Every row the tests create has a description starting with "Teste pesquisa", so these LIKE
    ''' patterns remove only those rows. The plan tables live in the database named by
    ''' strBD_PlanoContas, so that name is backquoted and used as a prefix.
    ''' </summary>
    Private Sub Apagar()
        classMySQL.Executar("delete from lote where descricao like 'Teste pesquisa%'")
        classMySQL.Executar("delete from historico_padrao where descricao like 'Teste pesquisa%'")
        Dim pc As String = "`" & CTB.NET.modLocal.strBD_PlanoContas & "`."
        classMySQL.Executar("delete from " & pc & "plano_contas_referencial where descricao like 'Teste pesquisa%'")
        ' The plan_contas rows inserted below store descriptions that begin with a space, so this
        ' pattern keeps the leading space.
        classMySQL.Executar("delete from " & pc & "plano_contas where descricao like ' Teste pesquisa%'")
        classMySQL.Executar("delete from " & pc & "plano_contas_antigo where descricao like 'Teste pesquisa%'")
    End Sub

    ''' <summary>Na janela de pesquisa aberta: digita o filtro, confere que sobra uma linha e a escolhe.</summary>
    Private Sub Escolher(ByVal filtro As String)
        ' The search window must already be open, because an earlier click on a Pesquisar button
        ' opens it.
        Dim pesquisa = Programa.Aberto(Of Apoio.UI.frmPesquisaSimples)()
        Assert.NotNull(pesquisa)
        Controle(Of TextBox)(pesquisa, "txtFiltro").Text = filtro
        ' Exactly one remaining row shows that the filter narrowed the list, and that the row
        ' selected next is the intended one.
        Assert.Equal(1, Controle(Of ListView)(pesquisa, "lvResultado").Items.Count)
        Controle(Of Button)(pesquisa, "btSelecionar").PerformClick()
        ' The search window is disposed once a row is selected, after it has called back into the
        ' register form.
        Assert.True(pesquisa.IsDisposed)
    End Sub

    ''' <summary>
    ''' Runs a parameterised query whose ? markers take valores in order, checks that exactly one
    ''' row matched and returns the recordset for field checks.
    ''' </summary>
    Private Shared Function Linha(ByVal sql As String, ByVal ParamArray valores() As Object) As ADODB.Recordset
        Dim rs = classMySQL.ConsultarParametros(sql, False, valores)
        Assert.Equal(1, rs.RecordCount)
        Return rs
    End Function

    <Fact>
    Public Sub LoteSalvaDoisEPesquisaOSegundo()
        Dim frm = AbrirPeloMenu(Of frmCadastroLote)(principal.LoteToolStripMenuItem)
        ' Two rows are saved so the search has something to tell apart; the filter "pesquisa lote
        ' B" then matches only the second.
        For Each letra In {"A", "B"}
            frm.btNovo.PerformClick()
            frm.txtCodigoString.Text = "TP" & letra
            frm.txtDescricao.Text = "Teste pesquisa lote " & letra
            frm.cmbStatus.SelectedIndex = 0
            ' Type index 1 is stored as "S" and is shown back as "Secundário" after the search, as
            ' the last assertion checks.
            frm.cmbTipo.SelectedIndex = 1
            frm.btSalvar.PerformClick()
            Assert.Equal("Salvo.: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        Next
        Dim rs = Linha("select id,id_string,tipo,status,ativo from lote where descricao=?", "Teste pesquisa lote B")
        ' The four fields are joined into one string so that a single assertion shows every
        ' mismatch: id_string TPB, tipo S, status A, ativo 1.
        Assert.Equal("TPB S A 1", rs("id_string").Value & " " & rs("tipo").Value & " " & rs("status").Value & " " & rs("ativo").Value)

        ' Clearing with Novo before searching ensures that the fields checked afterwards come from
        ' the search callback and not from the last save.
        frm.btNovo.PerformClick()
        frm.btPesquisar.PerformClick()
        Escolher("pesquisa lote B")

        ' The form shows the numeric id padded to five digits, so id 42 would appear as "00042".
        Assert.Equal(Format(rs("id").Value, "00000"), frm.txtCodigoPrincipal.Text)
        Assert.Equal("TPB", frm.txtCodigoString.Text)
        Assert.Equal("Teste pesquisa lote B", frm.txtDescricao.Text)
        Assert.Equal("Secundário", frm.cmbTipo.Text)
    End Sub

    <Fact>
    Public Sub HistoricoSalvaDoisComPalavraChaveEPesquisaPeloTextoComApostrofo()
        Dim frm = AbrirPeloMenu(Of frmCadastroHistorico)(principal.HistóricoToolStripMenuItem)
        ' The apostrophe in the first text exercises quoting in both the save and the search
        ' filter.
        For Each texto In {"Teste pesquisa pagto. d'água", "Teste pesquisa recebimento"}
            frm.btNovo.PerformClick()
            frm.txtDescricao.Text = texto
            frm.chkAtivo.Checked = True
            ' This menu item appends the [DATA_MESANO] tag to the description, which is why the
            ' stored text ends with " [DATA_MESANO]".
            frm.DATAMESANODataDoLançamentoNoFormatoMMAAAAToolStripMenuItem.PerformClick()
            frm.btSalvar.PerformClick()
            Assert.Equal("Salvo.: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        Next
        Dim rs = Linha("select id,ativo from historico_padrao where descricao=?", "Teste pesquisa pagto. d'água [DATA_MESANO]")
        Assert.Equal(1, CInt(rs("ativo").Value))

        frm.btNovo.PerformClick()
        frm.btPesquisar.PerformClick()
        Escolher("d'água")

        Assert.Equal(Format(rs("id").Value, "00000"), frm.txtCodigoPrincipal.Text)
        Assert.Equal("Teste pesquisa pagto. d'água [DATA_MESANO]", frm.txtDescricao.Text)
    End Sub

    <Fact>
    Public Sub HistoricoExcluiOCarregadoDepoisDeConfirmar()
        Dim frm = AbrirPeloMenu(Of frmCadastroHistorico)(principal.HistóricoToolStripMenuItem)
        ' No Novo click is made here: the form as it opens from the menu already accepts a new
        ' record, and the id appears in txtCodigoPrincipal after saving.
        frm.txtDescricao.Text = "Teste pesquisa excluir"
        frm.btSalvar.PerformClick()
        Dim id = frm.txtCodigoPrincipal.Text

        frm.btExcluir.PerformClick() ' o MsgBox de confirmação recebe Sim

        ' Mensagens keeps every dialog, so the confirmation question is looked for there while
        ' UltimaMensagem holds the completion notice.
        Assert.Contains("Atenção: Deseja excluir o registro atual?", Dialogos.Mensagens)
        Assert.Equal("Concluído: Registro excluído com sucesso.", Dialogos.UltimaMensagem)
        Assert.Equal(0, classMySQL.ConsultarParametros("select id from historico_padrao where id=?", False, CInt(id)).RecordCount)
        ' After the deletion the form clears the code field.
        Assert.Equal("", frm.txtCodigoPrincipal.Text)
    End Sub

    <Fact>
    Public Sub PlanoReferencialSalvaDoisEPesquisaOSegundo()
        Dim frm = AbrirPeloMenu(Of frmCadastroPlanoContasRef)(principal.GrupoToolStripMenuItem)
        ' In this register the typed code is the row's id, so saving the same code twice must
        ' update instead of insert.
        For Each codigo In {"TP.1", "TP.2"}
            frm.btNovo.PerformClick()
            frm.txtCodigoString.Text = codigo
            frm.txtDescricao.Text = "Teste pesquisa grupo " & codigo
            frm.rbDRE.Checked = True
            frm.chkSomatorio.Checked = True
            frm.btSalvar.PerformClick()
            Assert.Equal("Salvo: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        Next
        ' Salvar de novo o grupo novo, alterado: atualiza o mesmo código.
        frm.txtDescricao.Text = "Teste pesquisa grupo TP.2 alterado"
        frm.btSalvar.PerformClick()
        Assert.Equal("Salvo: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        ' An aggregate query without GROUP BY always returns one row, so Linha's check passes
        ' anyway. The real check is that count(*) in column 2 is 1, which shows the second save of
        ' TP.2 did not create a duplicate.
        Dim rs = Linha("select tipo,somatorio,count(*) from `" & CTB.NET.modLocal.strBD_PlanoContas & "`.plano_contas_referencial where id=?", "TP.2")
        Assert.Equal(1L, CLng(rs(2).Value))
        ' rbDRE is stored as tipo "DRE" and the checked chkSomatorio as "S".
        Assert.Equal("DRE S", rs("tipo").Value & " " & rs("somatorio").Value)

        frm.btNovo.PerformClick()
        frm.btPesquisar.PerformClick()
        Escolher("grupo TP.2")

        ' Because the code is the key here, the code field shows "TP.2" and not a padded number.
        Assert.Equal("TP.2", frm.txtCodigoPrincipal.Text)
        Assert.Equal("Teste pesquisa grupo TP.2 alterado", frm.txtDescricao.Text)
        Assert.True(frm.rbDRE.Checked)
    End Sub

    <Fact>
    Public Sub PesquisarPlanoDeContasSoListaSemChamarDeVolta()
        ' A pesquisa da barra filtra as contas e as de 2014 pela empresa: uma conta da DEMO ligada a uma de 2014.
        Dim pc As String = "`" & CTB.NET.modLocal.strBD_PlanoContas & "`."
        classMySQL.ExecutarParametros("insert into " & pc & "plano_contas_antigo (id_empresa,conta_formatada,descricao) values (?,'999.99.9','Teste pesquisa conta 2014')", True, CTB.NET.modLocal.intIdEmpresa)
        ' The id of the 2014 account is read back so the next insert can link to it through
        ' id_pc_antigo.
        Dim idAntigo = classPrincipal.GetLastInsertID(pc & "plano_contas_antigo")
        classMySQL.ExecutarParametros("insert into " & pc & "plano_contas (id_empresa,id_pc_antigo,conta,conta_impressao,descricao) values (?,?,'9999.9.00.00.00.0.000','9999.9',' Teste pesquisa conta ')", True, CTB.NET.modLocal.intIdEmpresa, idAntigo)
        ' e outra sem conta de 2014, que também é listada
        classMySQL.ExecutarParametros("insert into " & pc & "plano_contas (id_empresa,conta,conta_impressao,descricao) values (?,'9999.8.00.00.00.0.000','9999.8',' Teste pesquisa sem 2014')", True, CTB.NET.modLocal.intIdEmpresa)

        ' This search is opened from a button on the main form, not from a register.
        principal.btPesquisarPlanoContas.PerformClick()
        Dim pesquisa = Programa.Aberto(Of Apoio.UI.frmPesquisaSimples)()
        Controle(Of TextBox)(pesquisa, "txtFiltro").Text = "Teste pesquisa"
        Dim lv = Controle(Of ListView)(pesquisa, "lvResultado")

        Assert.Equal("Pesquisar Plano de Contas", pesquisa.Text)
        Assert.Equal("Conta|Descrição da Conta|Conta 2014|Descrição da Conta 2014", String.Join("|", lv.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text)))
        ' The stored descriptions have surrounding spaces but are listed trimmed. The account with
        ' no 2014 link ends in two empty cells, and 9999.8 comes before 9999.9.
        Assert.Equal({"9999.8|Teste pesquisa sem 2014||", "9999.9|Teste pesquisa conta|999.99.9|Teste pesquisa conta 2014"},
                     lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))))
        ' The hidden select button means this window only lists rows and calls nothing back.
        Assert.False(Controle(Of Button)(pesquisa, "btSelecionar").Visible)
    End Sub

    <Fact>
    Public Sub CampoObrigatorioVazioAvisaENaoSalva()
        Dim lote = AbrirPeloMenu(Of frmCadastroLote)(principal.LoteToolStripMenuItem)
        lote.btNovo.PerformClick()
        ' Status and type are set but the description is left empty, so "Descrição" is the only
        ' field reported.
        lote.cmbStatus.SelectedIndex = 0
        lote.cmbTipo.SelectedIndex = 0
        lote.btSalvar.PerformClick()
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Descrição", Dialogos.UltimaMensagem)
        ' An empty code field shows that nothing was saved.
        Assert.Equal("", lote.txtCodigoPrincipal.Text)

        Dim hist = AbrirPeloMenu(Of frmCadastroHistorico)(principal.HistóricoToolStripMenuItem)
        ' The history register is saved straight after opening with an empty description, and its
        ' warning is a single sentence rather than the lote list format.
        hist.btSalvar.PerformClick()
        Assert.Equal("Informação requerida: Deve-se informar a descrição antes de salvar.", Dialogos.UltimaMensagem)
        Assert.Equal("", hist.txtCodigoPrincipal.Text)

        Dim grupo = AbrirPeloMenu(Of frmCadastroPlanoContasRef)(principal.GrupoToolStripMenuItem)
        ' The group has a description but no code, so the check below searches the table by that
        ' description.
        grupo.txtDescricao.Text = "Teste pesquisa sem código"
        grupo.btSalvar.PerformClick()
        Assert.Equal("Informação requerida: Preencha o(s) campo(s):" & vbCrLf & vbCrLf & "- Código do grupo", Dialogos.UltimaMensagem)
        Assert.Equal(0, classMySQL.ConsultarParametros("select id from `" & CTB.NET.modLocal.strBD_PlanoContas & "`.plano_contas_referencial where descricao=?", False, "Teste pesquisa sem código").RecordCount)
    End Sub

End Class
