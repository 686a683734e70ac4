Imports System.IO
Imports Xunit
Imports CTB.NET
Imports GemBox.Spreadsheet
Imports Modulos

''' <summary>
''' Os trabalhos que leem ou gravam planilhas, cada um aberto pelo seu menu: as planilhas de
''' entrada são feitas aqui, numa pasta temporária, e as gravadas pelo programa são lidas de volta.
''' </summary>
Public Class PlanilhasTests
    Implements IDisposable

    ' Pasta fixa, esvaziada a cada teste: o diálogo de arquivo do Mono abre na última pasta usada
    ' e não aceita um nome quando ela não existe mais.
    Private ReadOnly pasta As String = Path.Combine(Path.GetTempPath(), "ctbnet_planilhas")

    ''' <summary>
    ''' CreateDirectory does nothing when the folder already exists. Emptying the folder removes
    ''' earlier leftovers, so every Single() lookup below sees only the files this test writes.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(pasta)
        Esvaziar()
    End Sub

    ''' <summary>
    ''' Leaves the program first and then empties the folder, which stays in place for the file
    ''' dialog.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        Esvaziar()
    End Sub

    Private Sub Esvaziar()
        ' Only files directly inside the folder are deleted; the folder itself is kept.
        For Each arquivo In Directory.GetFiles(pasta)
            File.Delete(arquivo)
        Next
    End Sub

#Region "Apoio"

    ''' <summary>Grava na pasta temporária uma planilha (.xls ou .xlsx pelo nome) com uma aba por
    ''' matriz: linha i, coluna j da matriz = célula (i, j); Nothing deixa a célula vazia.</summary>
    Private Function Planilha(ByVal nome As String, ByVal ParamArray abas()(,) As Object) As String
        Dim ef As New ExcelFile
        For Each aba In abas
            ' The sheet count is read before adding, so two matrices give sheets "Plan1" and
            ' "Plan2" in argument order.
            Dim ws = ef.Worksheets.Add("Plan" & (ef.Worksheets.Count + 1))
            ' GetUpperBound gives the last index, so a 3x6 matrix fills rows 0–2 and columns 0–5,
            ' that is A1:F3.
            For i = 0 To aba.GetUpperBound(0)
                For j = 0 To aba.GetUpperBound(1)
                    If aba(i, j) IsNot Nothing Then ws.Cells(i, j).Value = aba(i, j)
                Next
            Next
        Next
        Dim caminho = Path.Combine(pasta, nome)
        ' A name ending in "x" (".xlsx") is saved as xlsx; any other ending, such as ".xls", is
        ' saved in the older binary format.
        If caminho.EndsWith("x") Then ef.SaveXlsx(caminho) Else ef.SaveXls(caminho)
        Return caminho
    End Function

    Private Function Ler(ByVal caminho As String) As ExcelFile
        Dim ef As New ExcelFile
        ' Only loads xlsx; the .xls list the program writes is read later with LoadXls.
        ef.LoadXlsx(caminho, XlsxOptions.None)
        Return ef
    End Function

    Private Shared Function Valor(ByVal sql As String, ByVal ParamArray p() As Object) As Object
        Dim rs = classMySQL.ConsultarParametros(sql, False, p)
        ' Returns the first column of the first row, or Nothing when no row comes back or the
        ' value is DBNull, so that CStr or CLng can be applied directly in the asserts.
        If rs Is Nothing OrElse rs.EOF Then Return Nothing
        Return If(IsDBNull(rs.Fields(0).Value), Nothing, rs.Fields(0).Value)
    End Function

    ''' <summary>Abre o formulário pelo item de menu (ou botão) e o devolve.</summary>
    Private Function Abrir(Of T As Form)(ByVal item As ToolStripItem) As T
        item.PerformClick()
        ' A 100 ms wait lets the form open before it is looked up; a missing form fails the test
        ' at the NotNull check.
        Dialogos.Esperar(100)
        Dim frm = Programa.Aberto(Of T)()
        Assert.NotNull(frm)
        Return frm
    End Function

    Private Shared ReadOnly Property PC As String
        Get
            ' Name of the plan-of-accounts database, read from configuration and used backquoted
            ' as a table prefix.
            Return CStr(classPrincipal.GetConfig("integracao.bd.plano_contas"))
        End Get
    End Property

#End Region

    ' ---- Localizar Lançamento > Exportar (frmLocalizarLancto) ----

    <Fact>
    Public Sub LocalizarLancamento_ExportaAnaliticoESintetico()
        Dim principal = Programa.Entrar()
        Dim frm = Abrir(Of frmLocalizarLancto)(principal.btPesquisar)
        frm.txtCodigo.Text = "3"
        frm.btPesquisar.PerformClick()
        ' The export below writes these three results.
        Assert.Equal(3, frm.lvResultado.Items.Count)

        ' Sem pasta escolhida.
        Dialogos.Responder(Nothing)
        ' Responder(Nothing) makes the next folder dialog return no choice, so the export stops
        ' with a warning and no file is created.
        frm.btExportar.PerformClick()
        Assert.Equal("Atenção!: Selecione o local onde será salvo o arquivo antes de continuar.", Dialogos.UltimaMensagem)
        Assert.Empty(Directory.GetFiles(pasta))

        Dialogos.Responder(pasta)
        frm.btExportar.PerformClick()

        ' The file name has a variable part after the company tag, so a wildcard is used and
        ' Single() checks that exactly one file was written.
        Dim arquivo = Directory.GetFiles(pasta, "Pesquisa_DEMO_*.xlsx").Single()
        Assert.EndsWith(Path.GetFileName(arquivo) & " exportado com sucesso.", Dialogos.UltimaMensagem)
        Dim ef = Ler(arquivo)
        Assert.Equal({"Analítico", "Sintético"}, ef.Worksheets.Select(Function(w) w.Name).ToArray())
        Dim analitico = ef.Worksheets(0)
        Assert.Equal("CONSULTA DE LANÇAMENTOS", analitico.Cells("A2").Value)
        Assert.Equal(7, analitico.Rows.Count)
        ' Row 5 holds the first result; with three results the sheet ends at row 7, which matches
        ' Rows.Count.
        Assert.Equal("2101.1.00.00.00.0.001", analitico.Cells("E5").Value)
        Assert.Equal(350.0, analitico.Cells("F5").Value)
        Assert.Equal("D", analitico.Cells("G5").Value)
        Dim sintetico = ef.Worksheets(1)
        Assert.Equal(4, sintetico.Rows.Count)
        ' Range(2, 3) yields rows 2, 3 and 4. Each row is joined as account, D/C and total, and a
        ' Double 350.0 becomes "350" in the string. Contains is used, so the row order is not
        ' checked.
        Dim somas = Enumerable.Range(2, 3).Select(Function(l) sintetico.Cells("A" & l).Value & " " & sintetico.Cells("B" & l).Value & " " & sintetico.Cells("C" & l).Value).ToList()
        Assert.Contains("2101.1.00.00.00.0.001 D 350", somas)
        Assert.Contains("1102.1.01.05.01.1.001 C 250", somas)
    End Sub

    ' ---- Relatórios > BMP > Exportar (frmRelBalancete) ----

    <Fact>
    Public Sub RelatorioBmp_ExportaNosTresModos()
        Dim principal = Programa.Entrar()
        ' Saldos próprios de 01 e 02/2015 (meses sem outros dados).
        Dim sqlSaldo = "insert into saldo_bmp (anomes, tipo, id_conta, conta_formatada, conta_impressao, descricao_conta, grau, saldo_anterior, debito, credito, saldo_atual, imprimir) values (?, ?, ?, ?, ?, ?, 7, ?, ?, ?, ?, 0)"
        Try
            ' January gets the same balances under R, S and F, so the saldos model shows three
            ' equal columns, as checked later (-130 -130 -130).
            For Each tipo In {"R", "S", "F"}
                ' The amounts are consistent: 100 + 50 − 20 = 130 and −100 + 20 − 50 = −130.
                ExecutarSql(sqlSaldo, 201501, tipo, 7, "1102.1.01.05.00.0.001", "1102.1.01.05.00.0.001", "CAIXA GERAL", 100, 50, 20, 130)
                ExecutarSql(sqlSaldo, 201501, tipo, 15, "2101.1.00.00.00.0.001", "2101.1.00.00.00.0.001", "FORNECEDORES DE MATERIAIS", -100, 20, 50, -130)
            Next
            ' February has only regulatory rows: 130 + 10 − 5 = 135 and −130 + 5 − 10 = −135.
            ExecutarSql(sqlSaldo, 201502, "R", 7, "1102.1.01.05.00.0.001", "1102.1.01.05.00.0.001", "CAIXA GERAL", 130, 10, 5, 135)
            ExecutarSql(sqlSaldo, 201502, "R", 15, "2101.1.00.00.00.0.001", "2101.1.00.00.00.0.001", "FORNECEDORES DE MATERIAIS", -130, 5, 10, -135)

            Dim frm = Abrir(Of frmRelBalancete)(principal.MenuRelatoriosBmp)
            frm.dtpMesAno.Value = #1/1/2015#

            ' Sem pasta escolhida.
            Dialogos.Responder(Nothing)
            frm.btExportar.PerformClick()
            Assert.Equal("Atenção!: Selecione o local onde será salvo o arquivo antes de continuar.", Dialogos.UltimaMensagem)
            Assert.Empty(Directory.GetFiles(pasta))

            ' Normal
            Dialogos.Responder(pasta)
            frm.btExportar.PerformClick()
            Dim normal = Ler(Directory.GetFiles(pasta, "Balancete_012015_DEMO_*_REGULATORIO_.xlsx").Single()).Worksheets(0)
            Assert.Equal("MESANO_012015", normal.Name)
            Assert.Equal("1102.1.01.05.00.0.001", normal.Cells("A5").Value)
            Assert.Equal("2101.1.00.00.00.0.001", normal.Cells("A6").Value)
            Assert.Equal(-130.0, normal.Cells("F6").Value)
            ' Row 7 holds the totals after the two accounts: debits 50 + 20 = 70 and credits 20 +
            ' 50 = 70.
            Assert.Equal(70.0, normal.Cells("D7").Value)
            Assert.Equal(70.0, normal.Cells("E7").Value)

            ' Acumulado de 01 a 02/2015
            frm.chkAcumulado.Checked = True
            frm.dtpAcumuladoInicial.Value = #1/1/2015#
            frm.dtpAcumuladoFinal.Value = #2/1/2015#
            Dialogos.Responder(pasta)
            frm.btExportar.PerformClick()
            Dim acumulado = Ler(Directory.GetFiles(pasta, "Balancete_Acumulado_012015_DEMO_*.xlsx").Single()).Worksheets(0)
            ' The accumulated export over January to February takes the opening balance 100 from
            ' January, debits 50 + 10 = 60, credits 20 + 5 = 25 and the closing balance 135 from
            ' February.
            Assert.Equal("1102.1.01.05.00.0.001 100 60 25 135", String.Join(" ", {"A5", "C5", "D5", "E5", "F5"}.Select(Function(c) acumulado.Cells(c).Value)))

            ' Saldos (regulatório, societário e fiscal lado a lado)
            frm.chkAcumulado.Checked = False
            ' Index 1 selects the model whose file name ends in _SALDOSRFS_.
            frm.cmbModelo.SelectedIndex = 1
            Dialogos.Responder(pasta)
            frm.btExportar.PerformClick()
            Dim saldos = Ler(Directory.GetFiles(pasta, "Balancete_012015_DEMO_*_SALDOSRFS_.xlsx").Single()).Worksheets(0)
            Assert.Equal("2101.1.00.00.00.0.001 -130 -130 -130", String.Join(" ", {"A6", "C6", "D6", "E6"}.Select(Function(c) saldos.Cells(c).Value)))
            Assert.EndsWith("_SALDOSRFS_.xlsx exportado com sucesso.", Dialogos.UltimaMensagem)
        Finally
            ' Removes the balance rows of both months, plus the January rows of the two temporary
            ' tables.
            ExecutarSql("delete from saldo_bmp where anomes in (201501, 201502)")
            ExecutarSql("delete from tmp_saldo_bmp where anomes=201501")
            ExecutarSql("delete from tmp_bmp_saldo where anomes=201501")
        End Try
    End Sub

    ' ---- ‹MANUTENÇÃO› > Plano de Contas e PC Referencial (frmImportacaoPlanoConta) ----

    <Fact>
    Public Sub ImportacaoPlanoConta_ReferencialDeParaETransferencias()
        Dim principal = Programa.Entrar("nss", CTB.NET.modLocal.senha_nss)
        ' Logging in with this user makes the maintenance menu visible, and that menu holds the
        ' import forms.
        Assert.True(principal.MenuManutencao.Visible)
        Dim pc = PlanilhasTests.PC
        ' Uma conta do plano antigo, para o De-Para ficar disponível.
        ExecutarSql("insert into `" & pc & "`.plano_contas_antigo (conta_formatada, descricao, grau, tipo, ativo) values ('110.01.1.1.01.00.001', 'CAIXA ANTIGO', 7, 'A', 1)")
        ' Saved as .xls with no title row: code, description and note in A–C, D and E empty, and
        ' the type in F.
        Dim referencial = Planilha("referencial.xls", New Object(,) {
            {"PLN.1", "ATIVO PLANILHA", "OBS 1", Nothing, Nothing, "BP"},
            {"PLN.2", "RESULTADO PLANILHA", "OBS 2", Nothing, Nothing, "DRE"}})
        ' The title row is sheet row 1, so the grau 7 / type S line is sheet row 3 and appears as
        ' 00003 in the log. "sem anterior" has no old account, so its new account gets
        ' id_pc_antigo 0.
        Dim depara = Planilha("depara.xlsx", New Object(,) {
            {"Conta DE", "Conta PARA", "Descrição", "Grau", "Tipo", "Status", "Origem"},
            {"110.01.1.1.01.00.001", "1102.1.01.05.00.0.001", "CAIXA GERAL", 7, "A", "ATIVA", "R"},
            {"110.01.1.1.01.00.002", "1102.1.01.05.00.0.009", "CAIXA PLANILHA", 7, "S", "ATIVA", "R"},
            {"sem anterior", "2101.1.00.00.00.0.009", "FORNECEDOR PLANILHA", 7, "A", "ATIVA", "S"}})
        ' Plan1 holds the transfers under a title row; Plan2 holds the sums, starting in column D.
        Dim transf = Planilha("transf.xlsx",
            New Object(,) {
                {"Conta", "Descrição", "Debitar", "Creditar"},
                {"6105.1.00.00.00.0.001", "MATERIAL PLANILHA", "6105.1.00.00.00.0.001", "7101.1.00.00.00.0.001"},
                {"6101.1.00.00.00.0.001", "RECEITA PLANILHA", "6101.1.00.00.00.0.001", "6101.1.00.00.00.0.009"}},
            New Object(,) {
                {Nothing, Nothing, Nothing, "Conta Adm", "Conta Lancto"},
                {Nothing, Nothing, Nothing, "6105.1", "6X05.1"}})
        Try
            Dim frm = Abrir(Of frmImportacaoPlanoConta)(principal.PlanoDeContasEPCReferencialToolStripMenuItem)
            Assert.True(frm.rbDePara.Enabled)

            ' Sem planilha escolhida.
            Dialogos.Responder(Nothing)
            frm.btPesqArquivo.PerformClick()
            ' The file dialog returned nothing, so the import refuses to start.
            frm.btImportar.PerformClick()
            Assert.Equal("Atenção: É necessário selecionar a planilha de origem dos dados.", Dialogos.UltimaMensagem)

            ' Plano Referencial, Incremental (.xls, sem linha de títulos)
            frm.rbPlanoContasReferencial.Checked = True
            frm.cmbTipo.SelectedIndex = 1
            Dialogos.Responder(referencial)
            frm.btPesqArquivo.PerformClick()
            frm.btImportar.PerformClick()
            ' group_concat ordered by id with a '|' separator turns both imported rows into one
            ' comparable string.
            Assert.Equal("PLN.1 ATIVO PLANILHA OBS 1 BP|PLN.2 RESULTADO PLANILHA OBS 2 DRE",
                         CStr(Valor("select group_concat(concat_ws(' ', id, descricao, observacao, tipo) order by id separator '|') from `" & pc & "`.plano_contas_referencial where id like 'PLN.%'")))
            ' Cadastros > Plano Referencial acha o grupo importado pelo código.
            Dim grupo = AbrirPeloMenu(Of frmCadastroPlanoContasRef)(principal.GrupoToolStripMenuItem)
            ' LocalizarGrupo is called directly instead of going through the search window.
            grupo.LocalizarGrupo("PLN.2")
            Assert.Equal("RESULTADO PLANILHA", grupo.txtDescricao.Text)
            Assert.True(grupo.rbDRE.Checked)
            grupo.Close()

            ' De-Para, Completo (apaga só as contas da empresa, conta_empresa=1): a linha de grau 7
            ' e tipo S é corrigida e aparece no log.
            frm.rbDePara.Checked = True
            frm.cmbTipo.SelectedIndex = 0
            Dialogos.Responder(depara)
            frm.btPesqArquivo.PerformClick()
            frm.btImportar.PerformClick()
            ' Errors are reported, yet the rows are imported, as the queries below show.
            Assert.StartsWith("Atenção: Houve erros na importação.", Dialogos.UltimaMensagem)
            Dim log = Programa.Aberto(Of frmLog)()
            Assert.NotNull(log)
            Assert.Contains("00003 Conta PARA com grau 7 e tipo S. [CORRIGIDO]", log.txtLog.Text)
            ' The old account 110.01.1.1.01.00.001 now points to plan id 7, the same id the BMP
            ' test pairs with its Conta PARA 1102.1.01.05.00.0.001.
            Assert.Equal(7.0, CDbl(Valor("select pca.id_plano_contas from `" & pc & "`.plano_contas_antigo pca where conta_formatada='110.01.1.1.01.00.001'")))
            ' The grau 7 line given as type S was stored as type A, and with conta_empresa 1.
            Assert.Equal("A 1", CStr(Valor("select concat(pc.tipo, ' ', pc.conta_empresa) from `" & pc & "`.plano_contas pc, `" & pc & "`.plano_contas_antigo pca where pca.id_plano_contas=pc.id and pca.conta_formatada='110.01.1.1.01.00.002'")))
            Assert.Equal("2101.1.00.00.00.0.009", CStr(Valor("select conta from `" & pc & "`.plano_contas where trim(descricao)='FORNECEDOR PLANILHA' and id_pc_antigo=0")))
            log.Close()

            ' Transf. p/ Atividades: aba 1 as transferências, aba 2 as somas.
            frm.tbTransfAtividade.Checked = True
            Dialogos.Responder(transf)
            frm.btPesqArquivo.PerformClick()
            frm.btImportar.PerformClick()
            Assert.Equal("Atenção: De-Para das Transf. p/ Atividades importado com sucesso.", Dialogos.UltimaMensagem)
            ' The id of 6101.1.00.00.00.0.009 is not fixed, so it is queried and placed into the
            ' expected string.
            Assert.Equal("6105.1.00.00.00.0.001 23 28|6101.1.00.00.00.0.001 20 " & CStr(Valor("select id from `" & pc & "`.plano_contas where conta='6101.1.00.00.00.0.009'")),
                         CStr(Valor("select group_concat(concat_ws(' ', conta_impressao, id_conta_debito, id_conta_credito) order by descricao_transferencia separator '|') from `" & pc & "`.transferencia_atividade")))
            Assert.Equal("22 6105.1 6X05.1", CStr(Valor("select concat_ws(' ', id_conta_adm, conta_adm, conta_lancto) from `" & pc & "`.transferencia_atv_soma")))

            ' Um arquivo que não abre como planilha deixa as transferências como estavam.
            Dim quebrada = Path.Combine(Path.GetDirectoryName(transf), "quebrada.xlsx")
            File.WriteAllText(quebrada, "não é planilha")
            Dialogos.Responder(quebrada)
            frm.btPesqArquivo.PerformClick()
            Assert.ThrowsAny(Of Exception)(Sub() frm.btImportar.PerformClick())
            Assert.Equal("2 1", CStr(Valor("select concat((select count(*) from `" & pc & "`.transferencia_atividade), ' ', (select count(*) from `" & pc & "`.transferencia_atv_soma))")))
        Finally
            ExecutarSql("delete from `" & pc & "`.plano_contas_referencial where id like 'PLN.%'")
            ' Undoes the link the De-Para import set on account 7 and removes the accounts ending
            ' in .009.
            ExecutarSql("update `" & pc & "`.plano_contas set id_pc_antigo=null where id=7")
            ExecutarSql("delete from `" & pc & "`.plano_contas where conta in ('1102.1.01.05.00.0.009', '2101.1.00.00.00.0.009', '6101.1.00.00.00.0.009')")
            ' '_' matches one character, so this pattern covers both …001 and …002.
            ExecutarSql("delete from `" & pc & "`.plano_contas_antigo where conta_formatada like '110.01.1.1.01.00.00_'")
            ExecutarSql("delete from `" & pc & "`.transferencia_atividade")
            ExecutarSql("delete from `" & pc & "`.transferencia_atv_soma")
        End Try
    End Sub

    ' ---- ‹MANUTENÇÃO› > Importação Contab: Saldo de planilha e "2 Fiscal" (frmImportacaoContabAntigo) ----

    <Fact>
    Public Sub ImportacaoContab_SaldoDePlanilhaEFiscal2()
        Dim principal = Programa.Entrar("nss", CTB.NET.modLocal.senha_nss)
        Dim pc = PlanilhasTests.PC
        ' The old account is mapped to plan id 15, so its spreadsheet balance is stored under
        ' id_conta 15.
        ExecutarSql("insert into `" & pc & "`.plano_contas_antigo (conta_formatada, descricao, grau, tipo, ativo, id_plano_contas) values ('110.01.1.1.01.00.015', 'FORNECEDORES ANTIGO', 7, 'A', 1, 15)")
        ' 100 + 50 − 20.5 = 129.5. The second line leaves the debit blank, the third has no
        ' De-Para, and the fourth is all zero.
        Dim saldo = Planilha("saldo.xlsx", New Object(,) {
            {"Conta", "Descrição", "Saldo Anterior", "Débito", "Crédito", "Saldo Atual"},
            {"1102.1.01.05.00.0.001", "CAIXA GERAL", 100, 50, 20.5, 129.5},
            {"110.01.1.1.01.00.015", "FORNECEDORES ANTIGO", -100, Nothing, 50, -150},
            {"999.99.9.9.99.99.999", "CONTA SEM DE-PARA", 0, 10, 0, 10},
            {"1102.1.01.05.01.1.001", "BANCO SEM SALDO", 0, 0, 0, 0}})
        ' A list that holds only the title row; the import appends the unmapped account to it, and
        ' row 2 is read back below.
        Dim listaDePara = Planilha("lista_depara.xls", New Object(,) {
            {"Conta DE", "Conta PARA", "Descrição", "Grau", "Tipo", "Status", "Origem"}})
        ' A title, two blank rows and the header in row 4, so the data starts at row 5.
        Dim fiscal2 = Planilha("fiscal2.xlsx", New Object(,) {
            {"BALANCETE FISCAL 2", Nothing, Nothing, Nothing, Nothing, Nothing},
            {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing},
            {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing},
            {"Conta", "Descrição", "Saldo Anterior", "Débito", "Crédito", "Saldo Atual"},
            {"6105.1.00.00.00.0.002", "MATERIAL FISCAL 2", 40, Nothing, 0, 40},
            {"6105.1", "MATERIAL", 0, 40, 0, 40}})
        Try
            Dim frm = Abrir(Of frmImportacaoContabAntigo)(principal.ConversãoContabwToolStripMenuItem)
            frm.chkSaldo.Checked = True
            frm.chkOrigemPlanilha.Checked = True
            frm.dtpMesAno.Value = #1/1/2015#
            frm.cmbTipo.SelectedIndex = 0

            ' Sem planilha escolhida: nada muda.
            ExecutarSql("insert into saldo (id_conta, anomes, tipo, saldo_atual) values (10, 201501, 'R', 1)")
            Dialogos.Responder(Nothing)
            frm.btImportar.PerformClick()
            Assert.Equal(1L, CLng(Valor("select count(*) from saldo where anomes=201501 and tipo='R'")))

            ' Saldo (Regulatório): contas do plano novo e do antigo (débito em branco vale 0); a sem De-Para vai para a lista.
            Dialogos.Responder(saldo, listaDePara)
            frm.btImportar.PerformClick()
            Assert.Equal("CTBNET: Concluído!", Dialogos.UltimaMensagem)
            Assert.Contains(Dialogos.Mensagens, Function(m) m.StartsWith("Atenção: Erros encontrados: "))
            ' Only ids 7 and 15 are left. Row 10 is gone, the blank debit became 0.00, and neither
            ' the unmapped account nor the zero-balance line was stored.
            Assert.Equal("7 100.00 50.00 20.50 129.50|15 -100.00 0.00 50.00 -150.00",
                         CStr(Valor("select group_concat(concat_ws(' ', id_conta, saldo_anterior, debito, credito, saldo_atual) order by id_conta separator '|') from saldo where anomes=201501 and tipo='R'")))
            Dim lista = New ExcelFile
            lista.LoadXls(listaDePara)
            ' B2 (Conta PARA) is not read; the appended row carries grau 7, type A, ATIVA and R.
            Assert.Equal("999.99.9.9.99.99.999 CONTA SEM DE-PARA 7 A ATIVA R", String.Join(" ", {"A2", "C2", "D2", "E2", "F2", "G2"}.Select(Function(c) lista.Worksheets(0).Cells(c).Value)))

            ' 2 Fiscal: dados a partir da linha 5; a conta nova é criada como Fiscal 2.
            frm.cmbTipo.SelectedIndex = 3
            Dialogos.Limpar()
            Dialogos.Responder(fiscal2)
            frm.btImportar.PerformClick()
            Assert.Equal("Atenção: Processo finalizado", Dialogos.UltimaMensagem)
            Assert.Equal("1 0", CStr(Valor("select concat(fiscal2, ' ', regulatoria) from `" & pc & "`.plano_contas where conta_impressao='6105.1.00.00.00.0.002'")))
            Assert.Equal("6105.1.00.00.00.0.002 40.00", CStr(Valor("select concat(conta_impressao, ' ', saldo_atual) from saldo where anomes=201501 and tipo='2'")))
            ' saldo_bmp gets both the summary 6105.1 at grau 2 and the detail account at grau 7.
            Assert.Equal("6105.1 2|6105.1.00.00.00.0.002 7", CStr(Valor("select group_concat(concat(conta_impressao, ' ', grau) order by conta_impressao separator '|') from saldo_bmp where anomes=201501 and tipo='2'")))
        Finally
            ExecutarSql("delete from saldo where anomes=201501")
            ExecutarSql("delete from saldo_bmp where anomes=201501")
            ExecutarSql("delete from `" & pc & "`.plano_contas where conta_impressao='6105.1.00.00.00.0.002'")
            ExecutarSql("delete from `" & pc & "`.plano_contas_antigo where conta_formatada='110.01.1.1.01.00.015'")
        End Try
    End Sub

    ' ---- ‹MANUTENÇÃO› > Testes: Saldo e P. Contas (frmTeste) ----

    <Fact>
    Public Sub Testes_SaldoPlanoDeContasEDiario()
        Dim principal = Programa.Entrar("nss", CTB.NET.modLocal.senha_nss)
        ' Name of the NSS database, read from configuration and used as a table prefix.
        Dim nss = CStr(classPrincipal.GetConfig("integracao.bd.ContabNSS"))
        Dim saldos = Planilha("saldos.xlsx", New Object(,) {
            {"Conta", "Período", "Saldo Anterior", "Débito", "Crédito", "Saldo Atual"},
            {"110.01.1.1.01.00.001", 1, 100, 50, 20, 130},
            {"110.01.1.1.01.00.001", 13, 0, 100, 0, 100}})
        Dim plano = Planilha("plano.xlsx", New Object(,) {
            {"Conta", "Descrição", "Grau", "Tipo"},
            {"110.00.0.0.00.00.000", "ATIVO ANTIGO", 1, "S"},
            {"110.01.1.1.01.00.001", "CAIXA ANTIGO", 7, "A"}})
        ' Diário: A conta, C data, D valor, F DB/CR, G histórico, O cód. histórico, P forma (0 = partida simples)
        Dim diario = Planilha("diario.xlsx", New Object(,) {
            {"Conta", Nothing, "Data", "Valor", Nothing, "Tipo", "Histórico", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "HP", "Forma"},
            {"110.01.1.1.01.00.001", Nothing, New Date(2014, 3, 10), 75, Nothing, "DB", "VENDA", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "1", 0},
            {"310.01.1.1.01.00.001", Nothing, New Date(2014, 3, 10), 75, Nothing, "CR", "VENDA", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "1", 0}})
        Try
            Dim frm = Abrir(Of frmTeste)(principal.TestesToolStripMenuItem)

            ' "BMP" (Button6) vem desabilitado do designer, como os botões 1 a 5: não é alcançável.
            Assert.False(frm.Button6.Enabled)

            ' Saldo (ctb_saldos_societario), da planilha escolhida em Origem.
            Dialogos.Responder(saldos)
            ' Button13 chooses the origin file, which shows up in txtOrigem; each import button
            ' below reads the file chosen last.
            frm.Button13.PerformClick()
            Assert.Equal(saldos, frm.txtOrigem.Text)
            frm.Button11.PerformClick()
            Assert.Equal("CTBNET: SALDO IMPORTADO", Dialogos.UltimaMensagem)
            Assert.Equal("2013-12-01 100.00|2014-01-01 130.00", CStr(Valor("select group_concat(concat(periodo, ' ', saldoatual) order by periodo separator '|') from `" & nss & "`.ctb_saldos_societario")))

            ' P. Contas (ctb_plano_contas)
            Dialogos.Responder(plano)
            frm.Button13.PerformClick()
            frm.Button14.PerformClick()
            Assert.Equal("CTBNET: PLANO DE CONTAS IMPORTADO", Dialogos.UltimaMensagem)
            Assert.Equal("110.00.0.0.00.00.000 ATIVO ANTIGO 1 S|110.01.1.1.01.00.001 CAIXA ANTIGO 7 A", CStr(Valor("select group_concat(concat_ws(' ', conta, `DESCRIÇÃO`, grau, tipo) order by conta separator '|') from `" & nss & "`.ctb_plano_contas")))

            ' Diário (ctb_diario_header/details): um lançamento, fechado quando débitos = créditos
            Dialogos.Responder(diario)
            frm.Button13.PerformClick()
            frm.Button12.PerformClick()
            ' Debit and credit are both 75, so the entry is closed: one header with forma_lcto S.
            Assert.Equal("1 2014-03-10 S", CStr(Valor("select concat_ws(' ', count(*), min(data_lcto), min(forma_lcto)) from `" & nss & "`.ctb_diario_header")))
            Assert.Equal("110.01.1.1.01.00.001 75.00 D|310.01.1.1.01.00.001 75.00 C", CStr(Valor("select group_concat(concat_ws(' ', nr_conta, valor, tipo_lcto) order by nr_conta separator '|') from `" & nss & "`.ctb_diario_details")))
        Finally
            ' Details are deleted before headers.
            ExecutarSql("delete from `" & nss & "`.ctb_diario_details")
            ExecutarSql("delete from `" & nss & "`.ctb_diario_header")
            ExecutarSql("delete from `" & nss & "`.ctb_saldos_societario")
            ExecutarSql("delete from `" & nss & "`.ctb_plano_contas")
        End Try
    End Sub

    ' ---- Importação > Planilha de Lançamentos (frmImportacaoPlanilhaLancto) ----

    <Fact>
    Public Sub PlanilhaDeLancamentos_PesquisaEImporta()
        Dim principal = Programa.Entrar()
        ' Dates are given both as Date values and as text, and one amount is the text "20,00".
        ' Entry 2 balances: debits 70 against credits 50 + 20 = 70.
        Dim xlsx = Planilha("lanctos.xlsx", New Object(,) {
            {"Data", "Nº", "Conta", "D/C", "Valor", "Histórico"},
            {#12/7/2016#, 1, "1102.1.01.05.00.0.001", "D", 321.45, "PLANILHA TESTE 1"},
            {#12/7/2016#, 1, "6101.1.00.00.00.0.001", "C", 321.45, "PLANILHA TESTE 1"},
            {"08/12/2016", 2, "6105.1.00.00.00.0.001", "D", 70, "PLANILHA TESTE 2"},
            {"08/12/2016", 2, "1102.1.01.05.00.0.001", "C", 50, "PLANILHA TESTE 2"},
            {"08/12/2016", 2, "1102.1.01.05.01.1.001", "C", "20,00", "PLANILHA TESTE 2"}})
        Try
            Dim frm = Abrir(Of frmImportacaoPlanilhaLancto)(principal.PlanilhaDeLançamentosToolStripMenuItem)
            Assert.Contains("C Conta", frm.lblLayout.Text)

            Dialogos.Responder(xlsx)
            frm.btPesqArquivo.PerformClick()
            Assert.Equal(xlsx, frm.txtNomeArquivo.Text)
            frm.btPesquisar.PerformClick()

            Assert.Equal("Fim: Pesquisa finalizada.", Dialogos.UltimaMensagem)
            Assert.Equal(5, frm.lvLancto.Items.Count)
            ' The total debit is 321.45 + 70 = 391.45, shown with a decimal comma.
            Assert.Equal("391,45", frm.lblTotalDebito.Text)
            Assert.Equal("0", frm.lblOcorrencias.Text)
            ' Zero occurrences leave the import button enabled.
            Assert.True(frm.btImportar.Enabled)

            frm.btImportar.PerformClick()

            Assert.StartsWith("Fim: Importação finalizada.", Dialogos.UltimaMensagem)
            Assert.False(frm.btImportar.Enabled)
            Assert.Equal(2L, CLng(Valor("select count(*) from diario where id in (select id_diario from diario_det where descricao_historico_padrao like 'PLANILHA TESTE %')")))
            Dim id1 = CLng(Valor("select id_diario from diario_det where descricao_historico_padrao='PLANILHA TESTE 1' limit 1"))
            ' #12/7/2016# is a month/day literal, so the entry date is 2016-12-07 and anomes is
            ' 201612; this two-line entry has partida D.
            Assert.Equal("2016-12-07 R D 201612 0", CStr(Valor("select concat(data,' ',tipo,' ',partida,' ',anomes,' ',id_origem) from diario where id=?", id1)))
            Assert.Equal("1102.1.01.05.00.0.001 D 321.45", CStr(Valor("select concat(conta_formatada,' ',deb_cred,' ',valor) from diario_det where id_diario=? and id_conta=7", id1)))
            Dim id2 = CLng(Valor("select id_diario from diario_det where descricao_historico_padrao='PLANILHA TESTE 2' limit 1"))
            ' The three-line entry 2 is stored with partida S.
            Assert.Equal("S", CStr(Valor("select partida from diario where id=?", id2)))
            Assert.Equal(3L, CLng(Valor("select count(*) from diario_det where id_diario=?", id2)))
        Finally
            ExecutarSql("truncate tmp_diario")
            ExecutarSql("truncate tmp_diario_det")
            ' The ids are gathered from diario_det before its rows are deleted on the next line;
            ' in the reverse order there would be nothing left to find.
            ExecutarSql("delete from diario where find_in_set(id, ?)", ValorSql("select group_concat(id_diario) from diario_det where descricao_historico_padrao like 'PLANILHA TESTE %'"))
            ExecutarSql("delete from diario_det where descricao_historico_padrao like 'PLANILHA TESTE %'")
        End Try
    End Sub

    <Fact>
    Public Sub PlanilhaDeLancamentos_ProblemasImpedemImportar()
        Dim principal = Programa.Entrar()
        ' Entry 7 uses an unregistered account and entry 8 debits 10 against a credit of 9.5,
        ' which gives two occurrences.
        Dim xls = Planilha("erros.xls", New Object(,) {
            {"Data", "Nº", "Conta", "D/C", "Valor", "Histórico"},
            {#12/7/2016#, 7, "9999.9.99.99.99.9.999", "D", 10, "ERRO"},
            {#12/7/2016#, 7, "6101.1.00.00.00.0.001", "C", 10, "ERRO"},
            {#12/8/2016#, 8, "1102.1.01.05.00.0.001", "D", 10, "ERRO"},
            {#12/8/2016#, 8, "6101.1.00.00.00.0.001", "C", 9.5, "ERRO"}})
        Try
            Dim frm = Abrir(Of frmImportacaoPlanilhaLancto)(principal.PlanilhaDeLançamentosToolStripMenuItem)

            ' Sem arquivo escolhido: a mensagem de campo obrigatório.
            Dialogos.Responder(Nothing)
            frm.btPesqArquivo.PerformClick()
            frm.btPesquisar.PerformClick()
            ' With no file chosen, the warning names the "Arquivo de Origem" field and the import
            ' stays disabled.
            Assert.Contains("Arquivo de Origem", Dialogos.UltimaMensagem)
            Assert.False(frm.btImportar.Enabled)

            Dialogos.Responder(xls)
            frm.btPesqArquivo.PerformClick()
            frm.btPesquisar.PerformClick()

            Assert.Contains("Ocorrências: 2", Dialogos.UltimaMensagem)
            Dim resumo = String.Join(vbLf, frm.lbResumo.Items.Cast(Of String)())
            Assert.Contains("Conta não cadastrada ou inativa: 9999.9.99.99.99.9.999", resumo)
            Assert.Contains("Lançamento 8 - Débito (10,00) diferente do Crédito (9,50)", resumo)
            Assert.False(frm.btImportar.Enabled)
            ' All four lines reach tmp_diario_det even when problems block the import, which is
            ' why Finally truncates both staging tables.
            Assert.Equal(4L, CLng(Valor("select count(*) from tmp_diario_det")))
        Finally
            ExecutarSql("truncate tmp_diario")
            ExecutarSql("truncate tmp_diario_det")
        End Try
    End Sub

End Class
