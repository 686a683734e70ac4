Imports System.Reflection
Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Lançamentos (empresa DEMO, mês aberto 12/2016): partida simples e dupla, Localizar Lançamento,
''' Exclusão de Lançamentos e Pesquisa Dif Deb/Cred. Os lançamentos feitos aqui (ids acima do
''' maior da demonstração) e o lote próprio (id 9001) são apagados no fim.
''' </summary>
Public Class LancamentosTests
    Implements IDisposable

    ''' <summary>
    ''' The session is opened once per test, because xUnit creates a new instance for each Fact.
    ''' </summary>
    Private ReadOnly principal As frmPrincipal
    ''' <summary>
    ''' This is the highest diario id before the test. Every header and detail above it is treated
    ''' as made by the test and is deleted in Dispose.
    ''' </summary>
    Private ReadOnly ultimoDiario As Integer

    Public Sub New()
        principal = Programa.Entrar()
        ultimoDiario = CInt(Valor("SELECT COALESCE(MAX(id),0) FROM diario"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        ' Detail rows are deleted before their headers, both selected by id_diario/id above
        ' ultimoDiario. Lot 9001 is the one created by the exclusion test.
        ExecutarSql("DELETE FROM diario_det WHERE id_diario > ?", ultimoDiario)
        ExecutarSql("DELETE FROM diario WHERE id > ?", ultimoDiario)
        ExecutarSql("DELETE FROM lote WHERE id = 9001")
    End Sub

    <Fact>
    Public Sub LanctoSimples_SalvaBalanceadoEAchaDeNovo()
        Dim frm = Abrir(Of frmLanctoSimples)(principal.LançamentoPartidaSimplesToolStripMenuItem)
        ' 28 Dec 2016 falls inside the open month, so the entry can be saved.
        frm.dtpData.Value = New Date(2016, 12, 28)
        ' valores digitados como o usuário brasileiro: milhar com ponto, decimais com vírgula
        AddLinha(frm, "1102.1.01.05.00.0.001", "1.234,56", "0,00")
        ' The lines balance: debit 1.234,56 against credit 1.111,11 + 123,45 = 1.234,56.
        AddLinha(frm, "6101.1.00.00.00.0.001", "0,00", "1.111,11")
        AddLinha(frm, "1102.1.01.05.01.1.001", "0,00", "123,45")
        frm.btSalvar.PerformClick()

        Assert.Equal("Confirmação salvar: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        Dim id = CInt(frm.txtCodigoPrincipal.Text)
        ' The header is expected to be partida S, tipo R, month 201612 and origin 0.
        Assert.Equal("S|R|201612|0", Valor("SELECT CONCAT_WS('|',partida,tipo,anomes,id_origem) FROM diario WHERE id=?", id))
        ' The sums read back as 1234.56 on both sides over 3 rows, confirming the comma-decimal
        ' input was stored as numbers.
        Assert.Equal("1234.56|1234.56|3", Valor("SELECT CONCAT_WS('|',SUM(IF(deb_cred='D',valor,0)),SUM(IF(deb_cred='C',valor,0)),COUNT(*)) FROM diario_det WHERE id_diario=?", id))
        frm.Close()

        ' Achado de novo pela barra: Localizar (o Enter no código) reabre o lançamento com as três linhas.
        frm = Abrir(Of frmLanctoSimples)(principal.btLanctoPartidaSimples)
        ' The saved entry is reopened by id, with no lot and with saving enabled again.
        frm.Localizar(id)
        Assert.Equal(3, frm.lvLancto.Items.Count)
        Assert.Equal("Valor de Débito (R$): 1.234,56", frm.lblValorDebito.Text)
        Assert.Equal("", frm.txtCodigoLote.Text)
        Assert.True(frm.btSalvar.Enabled)

        ' Manter Hist.: a linha levada ao editor e incluída depois de Novo é uma linha nova do
        ' lançamento novo; o achado fica com as três.
        frm.lvLancto.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(3).Text = "D").Selected = True
        ' OnClick is protected, so it is called through reflection. Clicking the selected debit
        ' line loads it into the editor.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.lvLancto, New Object() {EventArgs.Empty})
        frm.chkManterHistorico.Checked = True
        ' With the history kept, Novo starts a new entry. Re-adding the debit line plus a matching
        ' credit of 1.234,56 makes a balanced second entry, while the first keeps its 3 detail
        ' rows.
        frm.btNovo.PerformClick()
        frm.txtValorDebito.Text = "1.234,56"
        frm.btAddLancto.PerformClick()
        AddLinha(frm, "6101.1.00.00.00.0.001", "0,00", "1.234,56")
        frm.btSalvar.PerformClick()
        Assert.Equal("Confirmação salvar: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        Assert.Equal("3", Valor("SELECT COUNT(*) FROM diario_det WHERE id_diario=?", id))
        ' The first entry is reopened so that Excluir acts on it and not on the second one.
        frm.Localizar(id)

        ' Excluído, as linhas vão com o cabeçalho.
        frm.btExcluir.PerformClick()
        Assert.Equal("Confirmação: Registro excluído com sucesso.", Dialogos.UltimaMensagem)
        Assert.Equal("0|0", Valor("SELECT CONCAT_WS('|',(SELECT COUNT(*) FROM diario WHERE id=?),(SELECT COUNT(*) FROM diario_det WHERE id_diario=?))", id, id))
    End Sub

    <Fact>
    Public Sub LanctoSimples_RecusaDesbalanceado()
        Dim frm = Abrir(Of frmLanctoSimples)(principal.LançamentoPartidaSimplesToolStripMenuItem)
        frm.dtpData.Value = New Date(2016, 12, 28)
        ' The lines are unbalanced, 100,00 debit against 90,00 credit. The save must be refused,
        ' with no code and no new diario row.
        AddLinha(frm, "1102.1.01.05.00.0.001", "100,00", "0,00")
        AddLinha(frm, "6101.1.00.00.00.0.001", "0,00", "90,00")
        frm.btSalvar.PerformClick()

        Assert.Equal("Atenção.: A soma dos valores de Débito e Crédito devem ser iguais.", Dialogos.UltimaMensagem)
        Assert.Equal("", frm.txtCodigoPrincipal.Text)
        Assert.Equal(CStr(ultimoDiario), Valor("SELECT COALESCE(MAX(id),0) FROM diario"))
    End Sub

    <Fact>
    Public Sub LanctoDuplo_SalvaDuasLinhasEAchaPeloLocalizar()
        Dim frm = Abrir(Of frmLanctoDuplo)(principal.brLanctoPartidaDupla)
        frm.dtpData.Value = New Date(2016, 12, 28)
        frm.rbSocietario.Checked = True
        ' Lot 1 and debit history 1 are chosen through the form's lookup methods, as a user would.
        frm.LocalizarLote(1)
        frm.txtValor.Text = "250,00"
        frm.txtContaDebito.Text = "6105.1.00.00.00.0.001"
        frm.txtContaCredito.Text = "1102.1.01.05.01.1.001"
        frm.LocalizarHistoricoDebito(1)
        frm.txtDescricaoHistoricoCred.Text = "PAGAMENTO DE MATERIAL"

        ' Sem o histórico de crédito: TestarCampos.
        frm.txtDescricaoHistoricoCred.Text = ""
        ' The empty credit history is caught before saving, and its message names the field.
        frm.btSalvar.PerformClick()
        Assert.Contains("Histórico de Crédito", Dialogos.UltimaMensagem)
        frm.txtDescricaoHistoricoCred.Text = "PAGAMENTO DE MATERIAL"
        frm.btSalvar.PerformClick()

        Assert.Equal("Confirmação salvar: Registro salvo com sucesso.", Dialogos.UltimaMensagem)
        Dim id = CInt(frm.txtCodigoPrincipal.Text)
        ' The header is expected to be partida D, tipo S, lot 1 and 28 Dec 2016.
        Assert.Equal("D|S|201612|1|2016-12-28", Valor("SELECT CONCAT_WS('|',partida,tipo,anomes,id_lote,data) FROM diario WHERE id=?", id))
        ' Duas linhas, D e C, mesmo valor; [DATA_MESANO] trocado pelo mês do lançamento.
        Assert.Equal("D 23 250.00 RECEBIMENTO DE FORNECIMENTO DE ENERGIA REF. 12/2016;C 10 250.00 PAGAMENTO DE MATERIAL",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',deb_cred,id_conta,valor,descricao_historico_padrao) ORDER BY id SEPARATOR ';') FROM diario_det WHERE id_diario=?", id))
        frm.Close()

        ' Localizar Lançamento (barra): acha as duas linhas e o duplo clique abre a partida dupla.
        Dim loc = Abrir(Of frmLocalizarLancto)(principal.btPesquisar)
        loc.txtCodigo.Text = CStr(id)
        loc.btPesquisar.PerformClick()
        ' Both lines of the entry are found, and there are no warnings because it is balanced.
        Assert.Equal(2, loc.lvResultado.Items.Count)
        Assert.Equal("Avisos (0)", loc.lblAviso.Text)
        loc.lvResultado.Items(0).Selected = True
        ClicarDuasVezes(loc.lvResultado)

        Dim achado = Programa.Aberto(Of frmLanctoDuplo)()
        ' The reopened form shows the code padded to five digits, the value in comma format and
        ' the accounts saved.
        Assert.Equal(Format(id, "00000"), achado.txtCodigoPrincipal.Text)
        Assert.Equal("250,00", achado.txtValor.Text)
        Assert.Equal("6105.1.00.00.00.0.001", achado.txtContaDebito.Text)
        Assert.Equal("1102.1.01.05.01.1.001", achado.txtContaCredito.Text)
        Assert.True(achado.rbSocietario.Checked)
    End Sub

    <Fact>
    Public Sub LanctoExclusao_ExcluiOsDoLoteComAsLinhas()
        ' Lot 9001 is inserted directly. Entries a and b, dated 2 and 30 Dec, belong to it, and
        ' fora has lot 0 and must survive the exclusion.
        ExecutarSql("INSERT INTO lote (id,id_string,descricao,anomes,status,tipo,ativo) VALUES (9001,'EXC','LOTE A EXCLUIR',201612,'A','P',1)")
        Dim a = NovoLancamento(New Date(2016, 12, 2), 9001, 50D, 50D)
        Dim b = NovoLancamento(New Date(2016, 12, 30), 9001, 70D, 70D)
        Dim fora = NovoLancamento(New Date(2016, 12, 30), 0, 10D, 10D)

        Dim frm = Abrir(Of frmLanctoExclusao)(principal.ExclusãoDeLançamentosToolStripMenuItem)
        ' Antes do mês aberto: recusado.
        frm.dtpInicial.Value = New Date(2016, 11, 1)
        ' A start date in November, before the open month, is refused and leaves Excluir disabled.
        frm.btPesquisar.PerformClick()
        Assert.StartsWith("Atenção: A data inicial deve ser igual ou superior à 01/12/2016", Dialogos.UltimaMensagem)
        Assert.False(frm.btExcluir.Enabled)

        frm.dtpInicial.Value = New Date(2016, 12, 1)
        frm.LocalizarLote(9001)
        frm.btPesquisar.PerformClick()
        ' Only the two entries of lot 9001 are listed, in the order a, b.
        Assert.Equal({Format(a, "00000"), Format(b, "00000")}, frm.lvLancto.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

        frm.btExcluir.PerformClick()
        Assert.Equal("Confirmação: 2 lançamento(s) excluído(s) com sucesso.", Dialogos.UltimaMensagem)
        ' The confirmation question is one of the earlier messages, and UltimaMensagem holds the
        ' final success notice.
        Assert.Contains("Confirmação de exclusão: Excluir os 2 lançamentos listados e os seus detalhes?", Dialogos.Mensagens)
        Assert.Equal("0|0", Valor("SELECT CONCAT_WS('|',(SELECT COUNT(*) FROM diario WHERE id IN (?,?)),(SELECT COUNT(*) FROM diario_det WHERE id_diario IN (?,?)))", a, b, a, b))
        Assert.Equal("1", CStr(Valor("SELECT COUNT(*) FROM diario WHERE id=?", fora)))
        Assert.Equal(0, frm.lvLancto.Items.Count)
    End Sub

    <Fact>
    Public Sub PesquisarDebCred_AchaODesbalanceadoEAbre()
        ' Debit 100 against credit 90 leaves a difference of 10, which is shown as "10,00" in
        ' column 7.
        Dim id = NovoLancamento(New Date(2016, 12, 29), 0, 100D, 90D)

        Dim frm = Abrir(Of frmPesquisarDebCred)(principal.PesquisaDifDebCredToolStripMenuItem)
        frm.btPesquisar.PerformClick()

        ' Só ele: os da demonstração são todos balanceados.
        Assert.Equal(1, frm.lvResultado.Items.Count)
        Dim item = frm.lvResultado.Items(0)
        Assert.Equal(Format(id, "00000"), item.Text)
        Assert.Equal("10,00", item.SubItems(7).Text)

        item.Selected = True
        ' Double-clicking the unbalanced partida S entry opens the single-entry form with its two
        ' lines.
        ClicarDuasVezes(frm.lvResultado)
        Dim simples = Programa.Aberto(Of frmLanctoSimples)()
        Assert.Equal(Format(id, "00000"), simples.txtCodigoPrincipal.Text)
        Assert.Equal(2, simples.lvLancto.Items.Count)

        ' O mesmo teste nos avisos de Localizar Lançamento, também sendo o último da lista.
        Dim loc = Abrir(Of frmLocalizarLancto)(principal.btPesquisar)
        ' With no code filter the search covers all entries, and the same difference shows up as a
        ' warning.
        loc.btPesquisar.PerformClick()
        Assert.Contains("Lancto: " & id & " com diferença (R$ 10,00) entre débito e crédito.", loc.lbAviso.Items.Cast(Of Object).Select(Function(o) o.ToString))
        Assert.Equal("Avisos (1)", loc.lblAviso.Text)
    End Sub

    ' ---- ajudas ----

    ''' <summary>Uma linha como o usuário: a conta (Enter no campo), o histórico, o valor e o botão +.</summary>
    Private Shared Sub AddLinha(ByVal frm As frmLanctoSimples, ByVal conta As String, ByVal debito As String, ByVal credito As String)
        ' LocalizarConta stands in for pressing Enter in the account field, so the account is
        ' looked up before the line is added with the + button.
        frm.LocalizarConta(conta)
        frm.txtDescricaoHistorico.Text = "TESTE LANÇAMENTOS"
        frm.txtValorDebito.Text = debito
        frm.txtValorCredito.Text = credito
        frm.btAddLancto.PerformClick()
    End Sub

    ''' <summary>Um lançamento simples manual gravado direto no banco (D na conta 7, C na 20).</summary>
    Private Shared Function NovoLancamento(ByVal data As Date, ByVal lote As Integer, ByVal debito As Decimal, ByVal credito As Decimal) As Integer
        ExecutarSql("INSERT INTO diario (data,tipo,partida,anomes,id_lote,id_string_lote,descricao_lote,id_origem,descricao_origem) VALUES (?,'R','S',201612,?,'','',0,'Lançamento Manual')", data, lote)
        ' The new id is taken as the highest diario id, which holds only while nothing else
        ' inserts rows at the same time.
        Dim id = CInt(Valor("SELECT MAX(id) FROM diario"))
        ' The two detail rows debit account 7 and credit account 20, each with its own amount, so
        ' unequal values give an unbalanced entry.
        ExecutarSql("INSERT INTO diario_det (id_diario,id_conta,descricao_conta,conta_formatada,valor,descricao_historico_padrao,deb_cred) VALUES (?,7,'CAIXA GERAL','1102.1.01.05.00.0.001',?,'TESTE','D')", id, debito)
        ExecutarSql("INSERT INTO diario_det (id_diario,id_conta,descricao_conta,conta_formatada,valor,descricao_historico_padrao,deb_cred) VALUES (?,20,'FORNECIMENTO - RESIDENCIAL','6101.1.00.00.00.0.001',?,'TESTE','C')", id, credito)
        Return id
    End Function

    Private Shared Sub ClicarDuasVezes(ByVal lv As ListView)
        ' OnDoubleClick is protected on Control, so reflection is the only way to raise the list's
        ' double-click handler.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lv, New Object() {EventArgs.Empty})
    End Sub

    Private Function Abrir(Of T As Form)(ByVal item As ToolStripItem) As T
        ' Clicking the menu or toolbar item must leave an open form of type T, otherwise the test
        ' fails here.
        item.PerformClick()
        Dim frm = Programa.Aberto(Of T)()
        Assert.NotNull(frm)
        Return frm
    End Function

    Private Shared Function Valor(ByVal sql As String, ByVal ParamArray p() As Object) As Object
        ' Parameters fill the ? placeholders in order.
        Dim rs = classMySQL.ConsultarParametros(sql, False, p)
        Assert.NotNull(rs)
        ' Nothing is returned for no row or a NULL first field, so empty results can be told apart
        ' from "0".
        If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then Return Nothing
        ' Invariant culture gives dot decimals such as "1234.56" whatever the machine's culture,
        ' matching the expected strings.
        Return Convert.ToString(rs.Fields(0).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
