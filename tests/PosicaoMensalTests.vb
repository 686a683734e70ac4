Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Movimentação: Manutenção da Posição Mensal, Encerramento Anual e Transferência para Atividades,
''' e a regra do mês aberto em que os lançamentos se apoiam. Empresa DEMO, mês aberto 12/2016.
''' As contas, definições de transferência e lançamentos próprios usam ids a partir de 9001 e são
''' apagados no fim; o mês aberto volta a 12/2016.
''' </summary>
Public Class PosicaoMensalTests
    Implements IDisposable

    ''' <summary>
    ''' Main form returned by Programa.Entrar; every test reaches its screens through this form's
    ''' menu items, so the menu wiring is exercised as well as the forms.
    ''' </summary>
    Private ReadOnly principal As frmPrincipal
    ''' <summary>
    ''' Watermark: the highest journal id before the test runs. Dispose deletes every journal row
    ''' above it, and the tests compare MAX(id) against it to show nothing was saved. For example,
    ''' if it is 120, entries 121 and up belong to this test.
    ''' </summary>
    Private ReadOnly ultimoDiario As Integer

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so this constructor and Dispose bracket every
    ''' test separately.
    ''' </summary>
    Public Sub New()
        principal = Programa.Entrar()
        ' COALESCE turns the NULL of an empty table into 0.
        ultimoDiario = CInt(Valor("SELECT COALESCE(MAX(id),0) FROM diario"))
    End Sub

    ''' <summary>
    ''' Leaves the program first and then undoes the data changes. All deletes depend on the
    ''' watermark and on the 9001+ id convention.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        ' With a watermark of 0, every statement below is skipped, including the reset of the open
        ' month.
        If ultimoDiario = 0 Then Exit Sub
        ' Detail rows go before their headers, so nothing points at a deleted diario row.
        Executar("DELETE FROM diario_det WHERE id_diario > " & ultimoDiario)
        Executar("DELETE FROM diario WHERE id > " & ultimoDiario)
        ' Only balances of the test accounts (ids from 9001) are removed. Balances recomputed for
        ' existing accounts in other months stay.
        Executar("DELETE FROM saldo WHERE id_conta >= 9001")
        Executar("DELETE FROM saldo_bmp WHERE id_conta >= 9001")
        Executar("DELETE FROM ctb.plano_contas WHERE id >= 9001")
        Executar("DELETE FROM ctb.transferencia_atividade WHERE id_conta >= 9001")
        Executar("DELETE FROM ctb.transferencia_atv_soma WHERE id_conta_adm >= 9001")
        ' Resets only the stored setting. The next test's constructor enters the program again and
        ' starts from 201612.
        Executar("UPDATE configuracoes SET valor='201612' WHERE nome='ano_mes'")
    End Sub

    <Fact>
    Public Sub PosicaoMensal_AbreOutroMesProcessandoOsSaldosEVolta()
        ' Opens the screen by clicking the menu item and returns the form of the requested type.
        Dim frm = AbrirPeloMenu(Of frmManutencaoPosicaoMensal)(principal.ManutençãoDaPosiçãoMensalToolStripMenuItem)
        Assert.Equal("12/2016", frm.txtMesAberto.Text)

        ' Avança: confirma (Sim) e os saldos de 12/2016 são processados nos quatro tipos.
        frm.dtpMesAno.Value = New Date(2017, 1, 1)
        frm.btProcessar.PerformClick()

        Assert.Equal("Atenção: O mês 01/2017 foi aberto com sucesso.", Dialogos.UltimaMensagem)
        Assert.Equal("201701", Valor("SELECT valor FROM configuracoes WHERE nome='ano_mes'"))
        ' The open month is kept in memory as well as in configuracoes, and both must move
        ' together. From 201701 the range becomes 01/01/2017 to 31/01/2017, because January has 31
        ' days.
        Assert.Equal(201701, CTB.NET.modLocal.intAnoMesAberto)
        Assert.Equal(New Date(2017, 1, 1), CTB.NET.modLocal.DataInicialAberto)
        Assert.Equal(New Date(2017, 1, 31), CTB.NET.modLocal.DataFinalAberto)
        ' The main form's label is refreshed too, not only the screen that did the change.
        Assert.Equal("01/2017", principal.labelMesAbertoValor.Text)
        Assert.Equal("01/2017", frm.txtMesAberto.Text)
        ' DISTINCT with ORDER BY FIELD fixes the order as R,S,F,2 whatever the insert order. The
        ' query checks the month being left (201612), not the new one.
        Assert.Equal("R,S,F,2", Valor("SELECT GROUP_CONCAT(DISTINCT tipo ORDER BY FIELD(tipo,'R','S','F','2')) FROM saldo_bmp WHERE anomes=201612"))
        ' Caixa geral em 12/2016: 1.500,00 D - 100,00 C - 1.000,00 C.
        Assert.Equal("400.00", Valor("SELECT saldo_atual FROM saldo WHERE anomes=201612 AND tipo='R' AND id_conta=7"))

        ' Volta a 12/2016.
        frm.dtpMesAno.Value = New Date(2016, 12, 1)
        ' Going back uses the same button as going forward.
        frm.btProcessar.PerformClick()

        Assert.Equal("201612", Valor("SELECT valor FROM configuracoes WHERE nome='ano_mes'"))
        Assert.Equal(New Date(2016, 12, 1), CTB.NET.modLocal.DataInicialAberto)
        Assert.Equal("12/2016", principal.labelMesAbertoValor.Text)

        ' O mesmo mês: nada a fazer.
        frm.btProcessar.PerformClick()
        ' A third click with the date unchanged targets the month that is already open.
        Assert.Equal("Atenção: O mês 12/2016 já é o mês aberto.", Dialogos.UltimaMensagem)
    End Sub

    <Fact>
    Public Sub LanctoSimples_RecusaDataAnteriorAoMesAberto()
        Dim frm = AbrirPeloMenu(Of frmLanctoSimples)(principal.LançamentoPartidaSimplesToolStripMenuItem)
        ' 30/11/2016 is one day before DataInicialAberto (01/12/2016).
        frm.dtpData.Value = New Date(2016, 11, 30)
        frm.btSalvar.PerformClick()

        Assert.Equal("Atenção: A data do lançamento deve ser igual ou superior à 01/12/2016" & vbNewLine & vbNewLine & "Para lançamento em data anterior, é necessário abrir o mês.", Dialogos.UltimaMensagem)
        ' An unchanged MAX(id) shows no journal row was written. CStr is needed because Valor
        ' returns text.
        Assert.Equal(CStr(ultimoDiario), Valor("SELECT COALESCE(MAX(id),0) FROM diario"))
        frm.Close()

        ' Aberto 01/2017, dezembro passa a ser recusado.
        AbrirMes(New Date(2017, 1, 1))
        ' After 01/2017 is opened, 15/12/2016 falls before the new DataInicialAberto.
        frm = AbrirPeloMenu(Of frmLanctoSimples)(principal.LançamentoPartidaSimplesToolStripMenuItem)
        frm.dtpData.Value = New Date(2016, 12, 15)
        frm.btSalvar.PerformClick()

        ' StartsWith ignores the rest of the message, which matches the first case.
        Assert.StartsWith("Atenção: A data do lançamento deve ser igual ou superior à 01/01/2017", Dialogos.UltimaMensagem)
        Assert.Equal(CStr(ultimoDiario), Valor("SELECT COALESCE(MAX(id),0) FROM diario"))
    End Sub

    <Fact>
    Public Sub EncerramentoAnual_AnalisaLancaADiferencaEProcessa()
        ' Conta do patrimônio líquido para a contrapartida do resultado.
        Executar("INSERT INTO ctb.plano_contas (id, id_empresa, conta, conta_impressao, descricao, grau, tipo, regulatoria, societaria, fiscal, fiscal2, ativo) " &
                 "VALUES (9001, 0, '2407.1.00.00.00.0.001', '2407.1.00.00.00.0.001', 'LUCROS OU PREJUÍZOS ACUMULADOS', 7, 'A', 1, 1, 1, 1, 1)")
        Dim frm = AbrirPeloMenu(Of frmEncerramentoAnual)(principal.EncerramentoAnualToolStripMenuItem)

        ' Analisar: grupo 6 = 1.500,00 C (receita) - 350,00 D (despesa); grupo 7 sem saldo.
        frm.btPesquisar.PerformClick()
        ' Receita minus despesa: 350,00 D - 1.500,00 C = -1.150,00. The negative sign means a
        ' credit balance.
        Assert.Equal("-1.150,00", frm.txtRegSaldo6.Text)
        Assert.Equal("0,00", frm.txtRegSaldo7.Text)
        ' The expected values fit a difference of minus the sum of groups 6 and 7: -(-1.150 + 0) =
        ' 1.150 now, and -(-1.150 + 1.150) = 0 after the entry.
        Assert.Equal("1.150,00", frm.txtRegSaldoDif.Text)
        ' Only the entry button is usable while a difference remains; Processar waits for it to
        ' reach zero.
        Assert.True(frm.btLctoReg.Enabled)
        Assert.False(frm.btSalvar.Enabled)

        ' Lançamento: o lançamento de partida dupla vem preenchido com a diferença.
        frm.btLctoReg.PerformClick()
        ' The click opened the double-entry form; Aberto fetches that open instance.
        Dim lancto = Programa.Aberto(Of frmLanctoDuplo)()
        Assert.Equal(1150D, CDec(lancto.txtValor.Text))
        Assert.True(lancto.rbRegulatorio.Checked)
        Assert.Equal("ENCERRAMENTO DO EXERCÍCIO CONTÁBIL DE 12/2016", lancto.txtDescricaoHistoricoDeb.Text)
        Assert.Equal("ENCERRAMENTO DO EXERCÍCIO CONTÁBIL DE 12/2016", lancto.txtDescricaoHistoricoCred.Text)
        ' Dated on the last day of the open December, the date the closing belongs to.
        Assert.Equal(New Date(2016, 12, 31), lancto.dtpData.Value.Date)
        ' Debit goes to a group 7 account and credit to the equity account 9001 inserted above.
        lancto.txtContaDebito.Text = "7101.1.00.00.00.0.001"
        lancto.txtContaCredito.Text = "2407.1.00.00.00.0.001"
        lancto.btSalvar.PerformClick()

        ' Gravado, a análise é refeita: sem diferença, Processar fica disponível.
        Assert.Equal("1.150,00", frm.txtRegSaldo7.Text)
        ' Both the regulatória and the societária differences must be zero before Processar is
        ' enabled.
        Assert.Equal("0,00", frm.txtRegSaldoDif.Text)
        Assert.Equal("0,00", frm.txtSocSaldoDif.Text)
        Assert.True(frm.btSalvar.Enabled)
        ' Closed only after the closing screen has re-analysed, because the assertions above read
        ' values refreshed by the save.
        lancto.Close()

        frm.btSalvar.PerformClick()

        ' id_origem 996 marks the journal entries created by this process.
        Assert.StartsWith("Atenção: Lançamentos de Encerramento Anual foram realizados com sucesso.", Dialogos.UltimaMensagem)
        ' Um só lançamento (regulatório): S, F e 2 já somam o regulatório encerrado.
        Assert.Equal("R 2016-12-31 Encerramento Anual", Valor("SELECT GROUP_CONCAT(CONCAT(tipo,' ',data,' ',descricao_origem)) FROM diario WHERE id_origem=996"))
        ' Worked check: debits 1500.00 equal credits 350.00 + 1150.00. The first line zeroes the
        ' revenue, the second zeroes the expense, and 1150.00 = 1500.00 - 350.00.
        Assert.Equal("20 D 1500.00 ENCERRAMENTO DO EXERCÍCIO CONTÁBIL DE 12/2016|23 C 350.00 ENCERRAMENTO DO EXERCÍCIO CONTÁBIL DE 12/2016|28 C 1150.00 ENCERRAMENTO DO EXERCÍCIO CONTÁBIL DE 12/2016",
                     Valor("SELECT GROUP_CONCAT(CONCAT(id_conta,' ',deb_cred,' ',valor,' ',descricao_historico_padrao) ORDER BY id_conta SEPARATOR '|') " &
                           "FROM diario_det WHERE id_diario IN (SELECT id FROM diario WHERE id_origem=996)"))
        ' After processing, the button turns off again.
        Assert.False(frm.btSalvar.Enabled)
    End Sub

    <Fact>
    Public Sub EncerramentoAnual_ForaDeDezembroAvisa()
        ' Moving back to November places the open month outside December.
        AbrirMes(New Date(2016, 11, 1))
        Dim frm = AbrirPeloMenu(Of frmEncerramentoAnual)(principal.EncerramentoAnualToolStripMenuItem)

        frm.btPesquisar.PerformClick()

        Assert.Equal("Atenção: O encerramento anual deve ser realizado no mês de dezembro." & vbNewLine & vbNewLine & "Abra o mês de dezembro antes de continuar.", Dialogos.UltimaMensagem)
        ' The refusal leaves the difference at zero and the entry button off.
        Assert.Equal("0,00", frm.txtRegSaldoDif.Text)
        Assert.False(frm.btLctoReg.Enabled)
    End Sub

    <Fact>
    Public Sub TransferenciaAtividades_PesquisaProcessaEExclui()
        ' Despesa administrativa (4 na posição 6) transferida para a atividade 3 (empresa.Negocio).
        Executar("INSERT INTO ctb.plano_contas (id, id_empresa, conta, conta_impressao, descricao, grau, tipo, regulatoria, societaria, fiscal, fiscal2, ativo) VALUES " &
                 "(9011, 0, '6105.4.00.00.00.0.001', '6105.4.00.00.00.0.001', 'SERVIÇOS DE TERCEIROS - ADMINISTRAÇÃO', 7, 'A', 1, 1, 1, 1, 1)," &
                 "(9012, 0, '6105.3.00.00.00.0.001', '6105.3.00.00.00.0.001', 'SERVIÇOS DE TERCEIROS - DISTRIBUIÇÃO', 7, 'A', 1, 1, 1, 1, 1)," &
                 "(9013, 0, '6105.9.00.00.00.0.001', '6105.9.00.00.00.0.001', '(-) TRANSFERÊNCIA PARA ATIVIDADES', 7, 'A', 1, 1, 1, 1, 1)")
        ' The definition for 9012 debits 9012 itself and credits the reducer account 9013.
        Executar("INSERT INTO ctb.transferencia_atividade (id_empresa, id_conta, conta, conta_impressao, descricao, grau, id_conta_debito, conta_debito, conta_impressao_debito, id_conta_credito, conta_credito, conta_impressao_credito, descricao_transferencia) VALUES " &
                 "(0, 9012, '6105.3.00.00.00.0.001', '6105.3.00.00.00.0.001', 'SERVIÇOS DE TERCEIROS - DISTRIBUIÇÃO', 7, 9012, '6105.3.00.00.00.0.001', '6105.3.00.00.00.0.001', 9013, '6105.9.00.00.00.0.001', '6105.9.00.00.00.0.001', 'TRANSFERÊNCIA PARA DISTRIBUIÇÃO')")
        ' The X in conta_lancto sits where the 9011 code has 4 and the 9012/9013 codes have 3 and
        ' 9.
        Executar("INSERT INTO ctb.transferencia_atv_soma (id_empresa, id_conta_adm, conta_adm, conta_lancto) VALUES (0, 9011, '6105.4.00.00.00.0.001', '6105.X.00.00.00.0.001')")
        ' The id is taken above the watermark so Dispose removes it. The date falls inside the
        ' open month 12/2016.
        Executar("INSERT INTO diario (id, data, tipo, partida, anomes, id_origem, descricao_origem, id_usuario) VALUES (" & (ultimoDiario + 1) & ", '2016-12-22', 'R', 'D', 201612, 0, 'Lançamento Manual', 1)")
        ' A balanced pair: 400 D on the administrative account and 400 C on account 7.
        Executar("INSERT INTO diario_det (id_diario, id_conta, descricao_conta, conta_formatada, valor, descricao_historico_padrao, deb_cred) VALUES " &
                 "(" & (ultimoDiario + 1) & ", 9011, 'SERVIÇOS DE TERCEIROS - ADMINISTRAÇÃO', '6105.4.00.00.00.0.001', 400, 'SERVIÇO DE LIMPEZA', 'D')," &
                 "(" & (ultimoDiario + 1) & ", 7, 'CAIXA GERAL', '1102.1.01.05.00.0.001', 400, 'SERVIÇO DE LIMPEZA', 'C')")

        ' O balancete regulatório de 12/2016 processado (Relatórios > BMP).
        Dim rel = AbrirPeloMenu(Of frmRelBalancete)(principal.MenuRelatoriosBmp)
        ' Fills the regulatory balances that the transfer search reads. Without them the search
        ' refuses, as the last test shows.
        rel.btProcessar.PerformClick()
        rel.Close()

        Dim frm = AbrirPeloMenu(Of frmTransfenciaAtividades)(principal.TransferênciaParaAtividadesToolStripMenuItem)
        frm.btPesquisar.PerformClick()

        Assert.Equal(1, frm.lvResultado.Items.Count)
        ' One row holds 400,00 for 9011, along with the transfer accounts 9012 and 9013 taken from
        ' the definition.
        Assert.Equal("9011|6105.4.00.00.00.0.001|400,00|0,00|400,00|9012|6105.3.00.00.00.0.001|9013|6105.9.00.00.00.0.001",
                     String.Join("|", frm.lvResultado.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
        Assert.True(frm.btProcessar.Enabled)

        frm.btProcessar.PerformClick()

        Assert.Equal("Salvo: Lançamentos processados com sucesso.", Dialogos.UltimaMensagem)
        ' id_origem 998 marks transfer entries. They are dated on the first day of the open month.
        Assert.Equal("R D 201612 2016-12-01 TRANSFERENCIA PARA ATIVIDADES", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',tipo,partida,anomes,data,descricao_origem)) FROM diario WHERE id_origem=998"))
        ' DESC on deb_cred puts D before C, so the order is fixed.
        Assert.Equal("9012 D 400.00|9013 C 400.00",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_conta,deb_cred,valor) ORDER BY deb_cred DESC SEPARATOR '|') FROM diario_det WHERE id_diario IN (SELECT id FROM diario WHERE id_origem=998)"))

        ' Excluir (Sim) apaga os lançamentos de transferência do mês aberto.
        frm.btExcluir.PerformClick()

        Assert.Equal("Sucesso: Lançamentos excluídos com sucesso.", Dialogos.UltimaMensagem)
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM diario WHERE id_origem=998"))

        ' Sem a transferência da atividade, a linha fica em vermelho e não se processa.
        Executar("DELETE FROM ctb.transferencia_atividade WHERE id_conta=9012")
        frm.btPesquisar.PerformClick()
        ' Without a definition for the destination account, the row is flagged and processing is
        ' blocked.
        Assert.Equal(System.Drawing.Color.DarkRed, frm.lvResultado.Items(0).BackColor)
        Assert.False(frm.btProcessar.Enabled)
    End Sub

    <Fact>
    Public Sub TransferenciaAtividades_SemSaldoPedeOBalancete()
        AbrirMes(New Date(2017, 1, 1))
        ' Removes any regulatory balances of 01/2017, so the search finds none whatever earlier
        ' runs left behind.
        Executar("DELETE FROM saldo_bmp WHERE anomes=201701")
        Dim frm = AbrirPeloMenu(Of frmTransfenciaAtividades)(principal.TransferênciaParaAtividadesToolStripMenuItem)

        frm.btPesquisar.PerformClick()

        Assert.Equal("Atenção: Não existe saldo no período 01/2017, processe o Balancete antes de continuar.", Dialogos.UltimaMensagem)
        Assert.Equal(0, frm.lvResultado.Items.Count)
        Assert.False(frm.btProcessar.Enabled)
    End Sub

    ' ---- apoio ----

    ' Abre o mês pela Manutenção da Posição Mensal, como o usuário.
    Private Sub AbrirMes(ByVal mes As Date)
        Dim frm = AbrirPeloMenu(Of frmManutencaoPosicaoMensal)(principal.ManutençãoDaPosiçãoMensalToolStripMenuItem)
        frm.dtpMesAno.Value = mes
        frm.btProcessar.PerformClick()
        frm.Close()
        ' Format gives for example "201701", the same form stored in configuracoes.
        Assert.Equal(Format(mes, "yyyyMM"), Valor("SELECT valor FROM configuracoes WHERE nome='ano_mes'"))
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text, or "" when there is no row or the value
    ''' is NULL. The invariant culture keeps decimals with a dot, for example "400.00". A failed
    ''' query fails the test.
    ''' </summary>
    Private Shared Function Valor(ByVal sql As String) As String
        Dim rs As New ADODB.Recordset
        Assert.True(classMySQL.Consultar(sql, rs))
        ' OrElse short-circuits, so Fields is never read when the recordset is empty.
        If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then Return ""
        Return Convert.ToString(rs.Fields(0).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Sub Executar(ByVal sql As String)
        ' Any statement the helper reports as failed stops the test here, before any assertion
        ' runs on incomplete data.
        Assert.True(classMySQL.Executar(sql, True, False))
    End Sub

End Class
