Imports Xunit
Imports CTB.NET
Imports CrystalDecisions.CrystalReports.Engine
Imports Modulos.classMySQL

''' <summary>
''' Relatórios: cada um pelo seu menu, até a janela Apoio.UI.frmRelatorio com o cryRpt (dados,
''' parâmetros e o cabeçalho do sub-relatório cab_retrato.rpt). Empresa DEMO, mês aberto 12/2016.
''' </summary>
Public Class RelatoriosTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so closing every window
    ''' here means the next test's Programa.Entrar starts with no forms left open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
    End Sub

    ''' <summary>Clica o botão e devolve o relatório da janela frmRelatorio que ele abriu (Nothing se nenhuma).</summary>
    Private Function Imprimir(ByVal botao As ToolStripButton) As ReportDocument
        ' Aberto returns the last open frmRelatorio, so report windows left from an earlier click
        ' are closed first; otherwise a click that opens nothing would still hand back an old
        ' report.
        For Each f In Application.OpenForms.OfType(Of Apoio.UI.frmRelatorio)().ToList()
            f.Close()
        Next
        ' The list is emptied so that the check below sees only the messages raised by this click.
        Dialogos.Mensagens.Clear()
        botao.PerformClick()
        ' A message starting with "Erro" fails the test even if a report window did open.
        Assert.DoesNotContain(Dialogos.Mensagens, Function(m) m.StartsWith("Erro"))
        Dim frmRel = Programa.Aberto(Of Apoio.UI.frmRelatorio)()
        ' Nothing means no report window was opened, and the tests pair that with the "Sem
        ' registros para imprimir!" message.
        Return If(frmRel Is Nothing, Nothing, frmRel.cryRpt)
    End Function

    ''' <summary>
    ''' Reads one field from the first data row of the cab_retrato.rpt subreport, which carries the
    ''' title and subtitle; if that subreport has no rows, Rows(0) throws.
    ''' </summary>
    Private Function Cabecalho(ByVal rpt As ReportDocument, ByVal campo As String) As String
        Return rpt.Subreports("cab_retrato.rpt").Dados.Rows(0)(campo).ToString
    End Function

    ''' <summary>
    ''' DataTable.Compute takes the aggregate "SUM(col)" and a row filter, and an empty filter sums
    ''' every row; if no row matches, Compute gives DBNull and CDec throws.
    ''' </summary>
    Private Function Soma(ByVal tabela As DataTable, ByVal coluna As String, Optional ByVal filtro As String = "") As Decimal
        Return CDec(tabela.Compute("SUM(" & coluna & ")", filtro))
    End Function

    ''' <summary>
    ''' Returns the first field of the first row exactly as ADO gives it, and the callers cast it;
    ''' unlike Programa.ValorSql, it does not turn an empty result into "".
    ''' </summary>
    Private Function Valor(ByVal strSQL As String) As Object
        Dim rs As New ADODB.Recordset
        Assert.True(Consultar(strSQL, rs), strSQL)
        Return rs.Fields(0).Value
    End Function

    <Fact>
    Public Sub BmpProcessadoEImpressoNosTresModelosTemDebitosIguaisACreditos()
        Dim frm = Programa.Entrar()
        Try
            ' The form opens from the main menu, as a user would open it, and Aberto then picks up
            ' that instance.
            frm.MenuRelatoriosBmp.PerformClick()
            Dim f = Programa.Aberto(Of frmRelBalancete)()

            f.btProcessar.PerformClick()
            ' Dezembro: o mês e o período 13.
            Assert.Equal(2, Dialogos.Mensagens.Where(Function(m) m.EndsWith("Processamento concluído.")).Count)
            ' The grade-7 rows of type R for 201612 must total 3200 on both the debit and credit
            ' sides, which is the same total that the Diário and Razão tests find in December's
            ' entries.
            Assert.Equal(3200D, CDec(Valor("SELECT SUM(debito) FROM saldo_bmp WHERE anomes=201612 AND tipo='R' AND grau=7")))
            Assert.Equal(3200D, CDec(Valor("SELECT SUM(credito) FROM saldo_bmp WHERE anomes=201612 AND tipo='R' AND grau=7")))

            ' Modelo Normal
            Dim rpt = Imprimir(f.btImprimir)
            ' UltimaMensagem is the failure text, so a missing report shows the last dialog the
            ' program raised.
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("relBMP.rpt", rpt.FileName)
            Assert.Equal("Balancete Regulatório Mensal Padronizado", Cabecalho(rpt, "titulo"))
            ' The report's own rows, filtered to grade 7, must give the same 3200 that the
            ' saldo_bmp query gave.
            Assert.Equal(3200D, Soma(rpt.Dados, "debito", "grau=7"))
            Assert.Equal(Soma(rpt.Dados, "debito", "grau=7"), Soma(rpt.Dados, "credito", "grau=7"))
            ' The totals travel as report parameters and are compared as Double; a pDiferenca of 0
            ' means the debits and credits balance.
            Assert.Equal(3200.0, CDbl(rpt.Parametros("pTTDebito")))
            Assert.Equal(CDbl(rpt.Parametros("pTTDebito")), CDbl(rpt.Parametros("pTTCredito")))
            Assert.Equal(0, CInt(rpt.Parametros("pDiferenca")))
            ' Caixa geral: 1500 - 100 - 1000
            Assert.Equal(400D, CDec(rpt.Dados.Select("conta_formatada='1102.1.01.05.00.0.001'")(0)("saldo_atual")))

            ' Normal + Acumulado (12/2016 a 12/2016)
            f.chkAcumulado.Checked = True
            ' With Acumulado checked and a period from 12/2016 to 12/2016, the totals stay at 3200
            ' and only the title gains the "(Acumulado)" suffix.
            rpt = Imprimir(f.btImprimir)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("(Acumulado)", Cabecalho(rpt, "titulo"))
            Assert.Equal(3200D, Soma(rpt.Dados, "debito", "grau=7"))
            Assert.Equal(CDbl(rpt.Parametros("pTTDebito")), CDbl(rpt.Parametros("pTTCredito")))
            Assert.Equal(0, CInt(rpt.Parametros("pDiferenca")))

            ' Modelo Saldos (R/S/F lado a lado)
            f.chkAcumulado.Checked = False
            ' Index 1 of cmbModelo is the Saldos model, which loads relBMPSaldo.rpt instead of
            ' relBMP.rpt.
            f.cmbModelo.SelectedIndex = 1
            rpt = Imprimir(f.btImprimir)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("relBMPSaldo.rpt", rpt.FileName)
            ' The caixa geral shows the same 400 as its saldo_atual in the Normal model, this time
            ' in saldo_reg.
            Assert.Equal(400D, CDec(rpt.Dados.Select("conta_formatada='1102.1.01.05.00.0.001'")(0)("saldo_reg")))
            ' The regulatory balances of all grade-7 accounts net to zero, because December's
            ' debits equal its credits.
            Assert.Equal(0D, Soma(rpt.Dados, "saldo_reg", "grau=7"))
        Finally
            ' Processing writes months 201612 and 201613 (period 13), so both are removed from all
            ' four tables and a rerun starts from unprocessed data.
            For Each tabela In {"saldo", "saldo_bmp", "tmp_saldo_bmp", "tmp_bmp_saldo"}
                Executar("DELETE FROM " & tabela & " WHERE anomes IN (201612, 201613)")
            Next
            ' Clears data_bmp on every diario_det row, not only December's.
            Executar("UPDATE diario_det SET data_bmp=NULL")
        End Try
    End Sub

    <Fact>
    Public Sub DiarioListaOsLancamentosDoPeriodoEAvisaPeriodoVazio()
        ' This test has no Try/Finally because it only reads and filters; it changes no data.
        Dim frm = Programa.Entrar()
        frm.MenuRelatoriosDiario.PerformClick()
        Dim f = Programa.Aberto(Of frmRelDiario)()

        ' The form opens on December 2016, the open month, so the first print covers 01/12/2016 to
        ' 31/12/2016.
        Dim rpt = Imprimir(f.btImprimir)
        Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
        Assert.EndsWith("relDiarioPaisagem.rpt", rpt.FileName)
        Assert.Equal("Diário Geral", Cabecalho(rpt, "titulo"))
        Assert.Equal("Período de: 01/12/2016 à 31/12/2016", Cabecalho(rpt, "subtitulo"))
        ' Nine detail lines come from four entries, ids 1 to 4; the Razão test counts the same
        ' nine lançamentos.
        Assert.Equal(9, rpt.Dados.Rows.Count)
        Assert.Equal({1, 2, 3, 4}, rpt.Dados.AsEnumerable().Select(Function(r) CInt(r("id_diario"))).Distinct().ToArray())
        Assert.Equal(3200D, Soma(rpt.Dados, "debito"))
        Assert.Equal(3200D, Soma(rpt.Dados, "credito"))
        ' pPaginaFolha is the page label that the layout prints.
        Assert.Equal("Página", rpt.Parametros("pPaginaFolha"))

        ' January 2015 has no entries, so Imprimir returns Nothing and the program shows its
        ' empty-report message.
        f.dtpInicial.Value = #1/1/2015#
        f.dtpFinal.Value = #1/31/2015#
        Assert.Null(Imprimir(f.btImprimir))
        Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)
    End Sub

    <Fact>
    Public Sub TransferenciaParaAtividadesListaOsLancamentosDeOrigem998()
        Dim frm = Programa.Entrar()
        Try
            ' Entry 9801 has id_origem 998, the origin this report filters on, and is dated in the
            ' open month 12/2016.
            Executar("INSERT INTO diario (id, data, tipo, partida, anomes, id_origem) VALUES (9801, '2016-12-31', 'R', 'D', 201612, 998)")
            ' Two lines of 120, one debit and one credit, so the entry itself balances.
            Executar("INSERT INTO diario_det (id_diario, id_conta, conta_formatada, valor, deb_cred) VALUES " &
                     "(9801, 23, '6105.1.05.00.00.0.001', 120, 'D'), (9801, 23, '6105.3.05.00.00.0.001', 120, 'C')")

            frm.MenuRelatoriosTransferenciaParaAtividades.PerformClick()
            Dim f = Programa.Aberto(Of frmRelTransferenciaAtividades)()
            Dim rpt = Imprimir(f.btImprimir)

            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.Equal("Relatório de Conferência - Transferência para Atividades", Cabecalho(rpt, "titulo"))
            ' Both rows belong to entry 9801, so only the inserted origin-998 lines reach the
            ' report.
            Assert.Equal(2, rpt.Dados.Rows.Count)
            Assert.All(rpt.Dados.AsEnumerable(), Sub(r) Assert.Equal(9801, CInt(r("id"))))
            ' A conferência do usuário: Geração e Distribuição, Pessoal.
            Assert.Equal(240D, CDec(Valor("SELECT SUM(valor_total) FROM rel_trans_atividades WHERE id_usuario=1 AND atividade='Pessoal'")))

            ' Um mês sem transferências
            f.DateTimePicker1.Value = #11/1/2016#
            ' November 2016 has no origin-998 entries.
            Assert.Null(Imprimir(f.btImprimir))
            Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)
        Finally
            ' The detail lines go before their diario header.
            Executar("DELETE FROM diario_det WHERE id_diario=9801")
            Executar("DELETE FROM diario WHERE id=9801")
            Executar("DELETE FROM rel_trans_atividades WHERE id_usuario=1")
        End Try
    End Sub

    <Fact>
    Public Sub PlanoDeContasListaAsContasNosDoisModelos()
        Dim frm = Programa.Entrar()
        frm.MenuRelatoriosCadastraisPlanoDeContas.PerformClick()
        Dim f = Programa.Aberto(Of frmRelPlanoContas)()

        ' With the default filters, every active account of ctb.plano_contas is listed.
        Dim rpt = Imprimir(f.btImprimir)
        Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
        Assert.EndsWith("relPlanoContas.rpt", rpt.FileName)
        ' This layout's header subreport is reached by index rather than by the cab_retrato.rpt
        ' name.
        Assert.Equal("Relatório Cadastral", rpt.Subreports(0).Dados.Rows(0)("titulo"))
        Assert.Equal(CInt(Valor("SELECT COUNT(*) FROM ctb.plano_contas WHERE ativo=1")), rpt.Dados.Rows.Count)
        ' The first row is the top-level account, printed as "1".
        Assert.Equal("1", rpt.Dados.Rows(0)("conta_impressao"))

        ' Index 1 of cmbModelo is the portrait layout; with analytic accounts only, DEMO has six.
        f.cmbModelo.SelectedIndex = 1
        f.cmbTipo.SelectedIndex = 1 ' analíticas
        rpt = Imprimir(f.btImprimir)
        Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
        Assert.EndsWith("relPlanoContasRetrato.rpt", rpt.FileName)
        Assert.Equal(6, rpt.Dados.Rows.Count)
        Assert.All(rpt.Dados.AsEnumerable(), Sub(r) Assert.Equal("A", r("tipo")))

        ' Index 2 of cmbAtivo selects inactive accounts, and DEMO has none, so nothing is printed.
        f.cmbAtivo.SelectedIndex = 2 ' inativas: nenhuma
        Assert.Null(Imprimir(f.btImprimir))
        Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)

        ' Só a faixa de contas, sem outro filtro: as contas do ativo.
        f.cmbAtivo.SelectedIndex = 0
        ' Both combos go back to index 0 so that the account range is the only filter left.
        f.cmbTipo.SelectedIndex = 0
        f.txtContaInicial.Text = "1000.0.00.00.00.0.000"
        f.txtContaFinal.Text = "1999.9.99.99.99.9.999"
        rpt = Imprimir(f.btImprimir)
        Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
        ' The range from 1000.0.00.00.00.0.000 to 1999.9.99.99.99.9.999 must take in exactly the
        ' accounts whose number starts with 1.
        Assert.Equal(CInt(Valor("SELECT COUNT(*) FROM ctb.plano_contas WHERE conta LIKE '1%'")), rpt.Dados.Rows.Count)
    End Sub

    <Fact>
    Public Sub CapitalSocialSoParaSelritraLeFatwinEImprimeFaturasECapital()
        ' A empresa ctb_selritra, só para este teste: as tabelas de empresa.sql e o mínimo para entrar.
        Programa.ApontarPerfil()
        ' Disconnecting makes the next commands open a fresh connection through the profile that
        ' ApontarPerfil just wrote.
        Desconectar()
        ' empresa.sql is located by walking four levels up from the test binaries' folder into db.
        Dim strEmpresa = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "db", "empresa.sql"))
        Try
            Assert.True(Executar("CREATE DATABASE ctb_selritra DEFAULT CHARACTER SET latin1"))
            ' USE makes ctb_selritra the connection's default database, so the unqualified tables
            ' in empresa.sql and the inserts below are created there.
            Assert.True(Executar("USE ctb_selritra"))
            Assert.True(Executar(strEmpresa))
            Executar("INSERT INTO ctb_selritra.configuracoes SELECT * FROM ctb_demo.configuracoes")
            ' One empresa row, id 2, reusing DEMO's logo; the company-selection form lists
            ' companies by their text.
            Executar("INSERT INTO ctb_selritra.empresa (id_empresa, razao_social, logotipo) SELECT 2, 'SELRITRA TESTE', logotipo FROM ctb_demo.empresa")
            ' O faturamento: um consumidor com fatura paga dos três itens de capital social (unidade do
            ' grupo A ligada) e um com fatura sem nenhum deles.
            Executar("INSERT INTO fatwin.consum (consreg, matricula, nome, dt_cadastro, cgc) VALUES " &
                     "(9901, '101', 'CONSUMIDOR LIGADO', '2016-12-05', '111'), (9902, '102', 'CONSUMIDOR SEM FATURA', '2016-12-06', '222')")
            ' The first invoice is paid and lists capital items among its services; the second has
            ' no payment date and only item 1010000001.
            Executar("INSERT INTO fatwin.nf (cons_id, unid_id, grupo, zona, livro, conta, mesano, datavenc, datapag, flgst, itensserv) VALUES " &
                     "(9901, 9901, 'A', '1', '2', '3', '12/2016', '2016-12-20', '2016-12-18', 'P', '1010000001=80.00;9080010007=50.00;9080000007=20.00;9080000008=30.50'), " &
                     "(9902, 9902, 'A', '1', '2', '4', '12/2016', '2016-12-20', NULL, 'P', '1010000001=80.00')")
            ' Connection dates in December 2016; the capital report shows the date of the
            ' connected consumer.
            Executar("INSERT INTO fatwin.unida (unid_id, data_ligacao) VALUES (9901, '2016-12-12'), (9902, '2016-12-13')")

            ' Logs in as the support user into SELRITRA; the check below confirms the program
            ' switched to ctb_selritra.
            Dim frm = Programa.Entrar("nss", modLocal.senha_nss, "SELRITRA")
            Assert.Equal("ctb_selritra", Modulos.classPrincipal.strBancoDados)
            Assert.True(frm.CapitalSocialToolStripMenuItem.Available)

            frm.CapitalSocialToolStripMenuItem.PerformClick()
            Dim f = Programa.Aberto(Of frmRelCapitalSocial)()

            ' Antes de processar
            Assert.Null(Imprimir(f.btImprimirCapital))
            ' Before btSalvar processes the billing data, the capital report has no rows.
            Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)

            ' Messages are cleared so that UltimaMensagem shows the processing result rather than
            ' the earlier empty-report notice.
            Dialogos.Mensagens.Clear()
            f.btSalvar.PerformClick()
            Assert.EndsWith("Concluido!", Dialogos.UltimaMensagem)

            Dim rpt = Imprimir(f.btImprimirCapital)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("relCapitalSocial.rpt", rpt.FileName)
            Assert.Equal("Capital", rpt.Parametros("pBotao"))
            ' Only the consumer with a paid invoice that carries the capital items is listed.
            Assert.Equal(1, rpt.Dados.Rows.Count)
            Assert.Equal("CONSUMIDOR LIGADO", rpt.Dados.Rows(0)("nome"))
            Assert.Equal("12/12/2016", rpt.Dados.Rows(0)("data_ligacao"))
            Assert.Equal("Paga", rpt.Dados.Rows(0)("situacao_nf"))
            ' The three capital amounts are read from the items in the invoice's itensserv text.
            Assert.Equal({50D, 20D, 30.5D}, {CDec(rpt.Dados.Rows(0)("cap_social")), CDec(rpt.Dados.Rows(0)("cap_social_distribuicao")), CDec(rpt.Dados.Rows(0)("cap_social_geracao"))})

            ' The invoices report lists the other consumer, whose invoice is unpaid.
            rpt = Imprimir(f.btImprimirFaturas)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("relCapitalSocialFaturas.rpt", rpt.FileName)
            Assert.Equal(1, rpt.Dados.Rows.Count)
            Assert.Equal("CONSUMIDOR SEM FATURA", rpt.Dados.Rows(0)("nome"))
            Assert.Equal("Em aberto", rpt.Dados.Rows(0)("situacao_nf"))
            ' Concatenation with & turns DBNull into "", so this passes only when each of the
            ' three capital fields is empty or null.
            Assert.Equal("", rpt.Dados.Rows(0)("cap_social") & rpt.Dados.Rows(0)("cap_social_distribuicao") & rpt.Dados.Rows(0)("cap_social_geracao"))
        Finally
            ' The SELRITRA windows are closed before its database is dropped, and the fatwin rows
            ' are removed by their test ids.
            Programa.Sair()
            Executar("DROP DATABASE IF EXISTS ctb_selritra")
            Executar("DELETE FROM fatwin.consum WHERE consreg IN (9901, 9902)")
            Executar("DELETE FROM fatwin.nf WHERE cons_id IN (9901, 9902)")
            Executar("DELETE FROM fatwin.unida WHERE unid_id IN (9901, 9902)")
        End Try

        ' Nas outras empresas o menu não aparece.
        Dim frmDemo = Programa.Entrar()
        ' Back in DEMO, the Capital Social menu is hidden.
        Assert.False(frmDemo.CapitalSocialToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub RazaoTemSaldoAnteriorELancamentosComSaldoAcumulado()
        Dim frm = Programa.Entrar()
        Try
            ' Saldo de 11/2016 da caixa geral
            Executar("INSERT INTO saldo (id_conta, conta_formatada, conta_impressao, anomes, tipo, saldo_anterior, debito, credito, saldo_atual) VALUES (7, '1102.1.01.05.00.0.001', '1102.1.01.05.00.0.001', 201611, 'R', 0, 200, 0, 200)")

            frm.MenuRelatoriosRazao.PerformClick()
            Dim f = Programa.Aberto(Of frmRelRazao)()
            ' The form opens on the whole open month, 01/12/2016 to 31/12/2016.
            Assert.Equal(#12/1/2016#, f.dtpInicial.Value.Date)
            Assert.Equal(#12/31/2016#, f.dtpFinal.Value.Date)

            Dim rpt = Imprimir(f.btImprimir)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("relRazao.rpt", rpt.FileName)
            Assert.Equal("Razão", Cabecalho(rpt, "titulo"))
            ' 5 contas com movimento, cada uma com a linha do saldo anterior, e os 9 lançamentos
            Assert.Equal(14, rpt.Dados.Rows.Count)
            Assert.Equal(3200D, Soma(rpt.Dados, "debito"))
            Assert.Equal(3200D, Soma(rpt.Dados, "credito"))
            Dim caixa = rpt.Dados.Select("conta_formatada='1102.1.01.05.00.0.001'")
            Assert.Equal({"Saldo anterior", "RECEBIMENTO DE FORNECIMENTO DE ENERGIA REF. 12/2016", "PAGAMENTO A FORNECEDOR CONFORME NOTA FISCAL 123", "DEPÓSITO BANCÁRIO"}, caixa.Select(Function(r) r("historico").ToString).ToArray())
            ' Running balance of the caixa: 200 opening, then 200+1500=1700, 1700-100=1600 and
            ' 1600-1000=600.
            Assert.Equal({200D, 1700D, 1600D, 600D}, caixa.Select(Function(r) CDec(r("saldo"))).ToArray())

            ' A partir de 11/12: o lançamento de 05/12 entra no saldo anterior; só as contas 1102.
            f.dtpInicial.Value = #12/11/2016#
            ' The range "1102" to "1102" keeps only accounts under 1102, two of which moved in the
            ' period.
            f.txtContaInicial.Text = "1102"
            f.txtContaFinal.Text = "1102"
            rpt = Imprimir(f.btImprimir)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.Equal({"1102.1.01.05.00.0.001", "1102.1.01.05.01.1.001"}, rpt.Dados.AsEnumerable().Select(Function(r) r("conta_formatada").ToString).Distinct().ToArray())
            caixa = rpt.Dados.Select("conta_formatada='1102.1.01.05.00.0.001'")
            ' The 1500 of 05/12 is now inside the opening 1700, so the caixa shows 1700 as its
            ' opening balance, then 1600 and 600.
            Assert.Equal({1700D, 1600D, 600D}, caixa.Select(Function(r) CDec(r("saldo"))).ToArray())

            ' Um período sem lançamentos nem saldo
            f.dtpInicial.Value = #1/1/2015#
            ' January 2015 has neither entries nor a prior balance, so nothing is printed.
            f.dtpFinal.Value = #1/31/2015#
            Assert.Null(Imprimir(f.btImprimir))
            Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)
        Finally
            ' Only the November row inserted above is removed; December is left as seeded.
            Executar("DELETE FROM saldo WHERE anomes=201611")
        End Try
    End Sub

    <Fact>
    Public Sub FornecedoresAPagar2014ListaAsContasDeFornecedorComSaldo()
        ' O menu Contabilidade 2014 só aparece para o suporte (ou a empresa 302).
        Dim frm = Programa.Entrar()
        ' The demo user does not see the Contabilidade 2014 menu.
        Assert.False(frm.Contabilidade2014ToolStripMenuItem.Available)

        frm = Programa.Entrar("nss", modLocal.senha_nss)
        Try
            Assert.True(frm.Contabilidade2014ToolStripMenuItem.Available)
            ' One supplier account under 210 and one cash account under 110; only the supplier
            ' should be listed.
            Executar("INSERT INTO ctb.plano_contas_antigo (id, conta_formatada, descricao, grau, tipo) VALUES " &
                     "(9701, '210.01.1.1.01.00.001', 'FORNECEDOR ALFA LTDA', 7, 'A'), (9702, '110.01.1.1.01.00.001', 'CAIXA', 7, 'A')")
            Executar("INSERT INTO saldo_antigo (id_conta, conta_formatada, anomes, saldo_anterior, debito, credito, saldo_atual) VALUES " &
                     "(9701, '210.01.1.1.01.00.001', 201412, -500, 200, 300, -600), (9702, '110.01.1.1.01.00.001', 201412, 10, 0, 0, 10)")

            frm.FornecedoresÀPagarToolStripMenuItem.PerformClick()
            Dim f = Programa.Aberto(Of frm2014RelPagar)()
            f.dtpMesAno.Value = #12/1/2014#
            Dim rpt = Imprimir(f.btImprimir)
            Assert.True(rpt IsNot Nothing, Dialogos.UltimaMensagem)
            Assert.EndsWith("rel2014Pagar.rpt", rpt.FileName)
            Assert.Equal("Competência: 12/2014", Cabecalho(rpt, "subtitulo"))
            Assert.Equal(1, rpt.Dados.Rows.Count)
            Assert.Equal("FORNECEDOR ALFA LTDA", rpt.Dados.Rows(0)("descricao"))
            ' -600 is the -500 opening, plus the 200 debit, minus the 300 credit, as stored in
            ' saldo_antigo.
            Assert.Equal(-600D, CDec(rpt.Dados.Rows(0)("saldo_atual")))

            ' No saldo_antigo rows exist for 201411, so the report is empty.
            f.dtpMesAno.Value = #11/1/2014#
            Assert.Null(Imprimir(f.btImprimir))
            Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)
        Finally
            Executar("DELETE FROM saldo_antigo WHERE id_conta IN (9701, 9702)")
            Executar("DELETE FROM ctb.plano_contas_antigo WHERE id IN (9701, 9702)")
        End Try
    End Sub

End Class
