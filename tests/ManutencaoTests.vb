Imports System.IO
Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' ‹MANUTENÇÃO› (só para os usuários 0 e 999; aqui o login de suporte "nss", id 0): Verificação
''' plano de contas, Testes e Balancete v2, cada um aberto pelo seu menu. Empresa DEMO, mês aberto 12/2016.
''' </summary>
Public Class ManutencaoTests
    Implements IDisposable

    Private ReadOnly principal As frmPrincipal

    Public Sub New()
        principal = Programa.Entrar("nss", CTB.NET.modLocal.senha_nss)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
    End Sub

#Region "Apoio"

    Private Shared Function Valor(ByVal sql As String, ByVal ParamArray p() As Object) As Object
        Dim rs = classMySQL.ConsultarParametros(sql, False, p)
        Assert.NotNull(rs)
        If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then Return Nothing
        Return rs.Fields(0).Value
    End Function

    Private Function Abrir(Of T As Form)(ByVal item As ToolStripItem) As T
        item.PerformClick()
        Dialogos.Esperar(100)
        Dim frm = Programa.Aberto(Of T)()
        Assert.NotNull(frm)
        Return frm
    End Function

    Private Shared ReadOnly Property PC As String
        Get
            Return "`" & CTB.NET.modLocal.strBD_PlanoContas & "`."
        End Get
    End Property

    Private Shared ReadOnly Property NSS As String
        Get
            Return "`" & CStr(classPrincipal.GetConfig("integracao.bd.ContabNSS")) & "`."
        End Get
    End Property

    ''' <summary>Guarda uma cópia das tabelas (temporária, nesta conexão) para Restaurar no fim.</summary>
    Private Shared Sub Guardar(ByVal ParamArray tabelas() As String)
        For Each t In tabelas
            ExecutarSql("CREATE TEMPORARY TABLE " & Copia(t) & " SELECT * FROM " & t)
        Next
    End Sub

    Private Shared Sub Restaurar(ByVal ParamArray tabelas() As String)
        For Each t In tabelas
            ExecutarSql("TRUNCATE TABLE " & t) ' e o AUTO_INCREMENT volta ao de antes
            ExecutarSql("INSERT INTO " & t & " SELECT * FROM " & Copia(t))
            ExecutarSql("DROP TEMPORARY TABLE " & Copia(t))
        Next
    End Sub

    Private Shared Function Copia(ByVal tabela As String) As String
        Return "`salvo_" & tabela.Replace("`", "").Replace(".", "_") & "`"
    End Function

    ''' <summary>Na janela de pesquisa aberta: digita o filtro, confere que sobra uma linha e a escolhe.</summary>
    Private Shared Sub Escolher(ByVal filtro As String)
        Dim pesquisa = Programa.Aberto(Of Apoio.UI.frmPesquisaSimples)()
        Assert.NotNull(pesquisa)
        CType(pesquisa.Controls.Find("txtFiltro", True).Single(), TextBox).Text = filtro
        Assert.Equal(1, CType(pesquisa.Controls.Find("lvResultado", True).Single(), ListView).Items.Count)
        CType(pesquisa.Controls.Find("btSelecionar", True).Single(), Button).PerformClick()
        Assert.True(pesquisa.IsDisposed)
    End Sub

#End Region

    ' ---- Verificação plano de contas (frmVerificacaoPlanoContas) ----

    <Fact>
    Public Sub VerificacaoPlanoContas_AnalisaEGravaFaltantesECorrigeFlagBmp()
        Dim pasta = My.Application.Info.DirectoryPath
        Dim antes = Directory.GetFiles(pasta, "Contas Faltantes *.txt")
        Guardar(PC & "plano_contas")
        Try
            ' grau errado; conta diferente da conta_impressao; duas filhas de um pai que não existe
            ExecutarSql("insert into " & PC & "plano_contas (id, conta, conta_impressao, descricao, grau, tipo) values " &
                     "(9501, '6105.1.00.00.00.0.091', '6105.1.00.00.00.0.091', 'TESTE GRAU', 6, 'A'), " &
                     "(9502, '6105.1.00.00.00.0.092', '6105.1.00.00.00.0.093', 'TESTE CONTA', 7, 'A'), " &
                     "(9503, '3101.1.00.00.00.0.001', '3101.1.00.00.00.0.001', 'TESTE SEM PAI 1', 7, 'A'), " &
                     "(9504, '3101.1.00.00.00.0.002', '3101.1.00.00.00.0.002', 'TESTE SEM PAI 2', 7, 'A')")
            Dim frm = Abrir(Of frmVerificacaoPlanoContas)(principal.VerificaçãoPlanoDeContasToolStripMenuItem)

            frm.btAnalisar.PerformClick()

            Dim achados = frm.ListView2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
            Assert.Equal({"A conta ""6105.1.00.00.00.0.091"" está com o grau errado!",
                          "9502 A conta ""6105.1.00.00.00.0.093"" é diferente da conta ""6105.1.00.00.00.0.092""!",
                          "Conta não cadastrada: ""3101.1"""}, achados)
            Dim novos = Directory.GetFiles(pasta, "Contas Faltantes *.txt").Except(antes).ToArray()
            Assert.Single(novos)
            Assert.Matches("^Contas Faltantes DEMO - \d{8} \d{6}\.txt$", Path.GetFileName(novos(0)))
            Assert.Equal({"A conta ""6105.1.00.00.00.0.091"" está com o grau errado!",
                          "A conta ""6105.1.00.00.00.0.093"" é diferente da conta ""6105.1.00.00.00.0.092""!",
                          "Conta não cadastrada: ""3101.1"""}, File.ReadAllLines(novos(0)))

            ' Corrigir Flag BMP: bmp = 1 nas contas de grau 1 a 4 sem filhas de grau 1 a 4; bmp_fixo guarda o valor.
            ExecutarSql("update " & PC & "plano_contas set bmp = 1 - bmp")
            ExecutarSql("update " & PC & "plano_contas set bmp = 1, bmp_fixo = 1 where id = 7")
            frm.btCorrigir.PerformClick()
            Assert.Equal("6,7,14,19,22,27", CStr(Valor("select group_concat(id order by id) from " & PC & "plano_contas where bmp = 1")))
            Assert.Empty(Dialogos.Mensagens)
        Finally
            Restaurar(PC & "plano_contas")
            For Each arquivo In Directory.GetFiles(pasta, "Contas Faltantes *.txt").Except(antes)
                File.Delete(arquivo)
            Next
        End Try
    End Sub

    ' ---- Testes (frmTeste) ----
    ' Os botões 1 a 6 vêm desabilitados do designer (Button4 reescreveria conta_impressao, Button5 abriria
    ' Localizar Lançamento): não são alcançáveis. Saldo, P. Contas e BMP leem planilhas (PlanilhasTests).

    <Fact>
    Public Sub Testes_DeParaLigaAsContasEGravaGruposEPlanoReferencialDoContabNss()
        Guardar(PC & "plano_contas", PC & "plano_contas_antigo", PC & "plano_contas_referencial")
        Try
            ExecutarSql("INSERT INTO " & PC & "plano_contas_antigo (id, conta_formatada, descricao, grau, tipo) VALUES " &
                     "(9601, '615.05.1.1.01.00.001', 'TESTE DE-PARA ANTIGA', 7, 'A'), (9602, '615.05.1.1.01', 'TESTE DE-PARA GRAU 5', 5, 'S')")
            ExecutarSql("INSERT INTO " & NSS & "ctb_plano_contas (CONTA, grupo_bp, grupo_dre, grupo_dva, grupo_dmpl, grupo_dfc, conta_receita_ecd, conta_receita_fcont) " &
                     "VALUES ('615.05.1.1.01.00.001', 'BP9', 'DRE9', 'DVA9', 'DMPL9', 'DFC9', '3.09', '3.19')")
            ExecutarSql("INSERT INTO " & NSS & "ctb_cadastro_dc (id, nome, somatorio, tipo, calculo) VALUES " &
                     "('9.1', 'TESTE DC SOMA', 'S', 'BP', '9.2'), ('9.2', 'TESTE DC CONTA', 'N', 'BP', NULL)")
            Dim frm = Abrir(Of frmTeste)(principal.TestesToolStripMenuItem)
            Assert.False(frm.Button4.Enabled)
            Assert.False(frm.Button5.Enabled)
            Assert.Equal("Destino: contabnss", frm.lblDestino.Text)

            ' De: plano 2014 (só grau 7), Para: plano atual (só grau 7); o X limpa.
            frm.btPesqContaDeb.PerformClick()
            Escolher("TESTE DE-PARA")
            Assert.Equal("9601|615.05.1.1.01.00.001|TESTE DE-PARA ANTIGA", frm.txtCodigoDE.Text & "|" & frm.txtContaDE.Text & "|" & frm.txtDescricaoContaDE.Text)
            frm.btLimparContaDeb.PerformClick()
            Assert.Equal("||", frm.txtCodigoDE.Text & "|" & frm.txtContaDE.Text & "|" & frm.txtDescricaoContaDE.Text)
            frm.btPesqContaDeb.PerformClick()
            Escolher("TESTE DE-PARA")
            frm.btPesqContaCred.PerformClick()
            Escolher("MATERIAL DE EXPEDIENTE")
            Assert.Equal("23|6105.1.00.00.00.0.001|MATERIAL DE EXPEDIENTE", frm.txtCodigoPARA.Text & "|" & frm.txtContaPara.Text & "|" & frm.txtDescricaoContaPara.Text)
            frm.btLimparContaCred.PerformClick()
            Assert.Equal("||", frm.txtCodigoPARA.Text & "|" & frm.txtContaPara.Text & "|" & frm.txtDescricaoContaPara.Text)
            frm.btPesqContaCred.PerformClick()
            Escolher("MATERIAL DE EXPEDIENTE")

            frm.Button7.PerformClick()
            Assert.Equal("CTBNET: OK", Dialogos.UltimaMensagem)
            Assert.Equal("", frm.txtCodigoDE.Text & frm.txtCodigoPARA.Text)
            Assert.Equal(9601, CInt(Valor("SELECT id_pc_antigo FROM " & PC & "plano_contas WHERE id=23")))
            Assert.Equal(23, CInt(Valor("SELECT id_plano_contas FROM " & PC & "plano_contas_antigo WHERE id=9601")))

            ' Grupos e contas de receita da conta antiga no Contab NSS, pela ligação De/Para.
            frm.Button18.PerformClick()
            Assert.Equal("BP9|DRE9|DVA9|DMPL9|DFC9|3.09|3.19", CStr(Valor("SELECT CONCAT_WS('|', grupo_bp, grupo_dre, grupo_dva, grupo_dmpl, grupo_dfc, conta_receita_ecd, conta_receita_fcont) FROM " & PC & "plano_contas WHERE id=23")))
            Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM " & PC & "plano_contas WHERE grupo_dva IS NOT NULL")))

            ' O plano referencial inteiro é trocado pelo cadastro DC do Contab NSS (empresa 177).
            frm.Button19.PerformClick()
            Assert.Equal("9.1 TESTE DC SOMA S BP 9.2 177|9.2 TESTE DC CONTA N BP 177", CStr(Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ', id, descricao, somatorio, tipo, calculo, id_empresa) ORDER BY id SEPARATOR '|') FROM " & PC & "plano_contas_referencial")))
        Finally
            Restaurar(PC & "plano_contas", PC & "plano_contas_antigo", PC & "plano_contas_referencial")
            ExecutarSql("DELETE FROM " & NSS & "ctb_plano_contas WHERE CONTA='615.05.1.1.01.00.001'")
            ExecutarSql("DELETE FROM " & NSS & "ctb_cadastro_dc WHERE id IN ('9.1', '9.2')")
        End Try
    End Sub

    <Fact>
    Public Sub Testes_ArrumaPartidaMascaraRegSocESaldoConta2()
        Guardar("diario", "diario_det", PC & "plano_contas", "saldo_bmp")
        Try
            Dim frm = Abrir(Of frmTeste)(principal.TestesToolStripMenuItem)

            ' Arruma partida: D com duas linhas, S com mais.
            ExecutarSql("UPDATE diario SET partida='X'")
            frm.Button8.PerformClick()
            Assert.Equal("1 D|2 D|3 S|4 D", CStr(Valor("SELECT GROUP_CONCAT(CONCAT(id, ' ', partida) ORDER BY id SEPARATOR '|') FROM diario")))

            ' Máscara Conta: a conta só com dígitos volta formatada pela máscara da empresa.
            ExecutarSql("UPDATE diario_det SET conta_formatada='110210105000001' WHERE id=1")
            frm.Button9.PerformClick()
            Assert.Equal("CTBNET: FIM", Dialogos.UltimaMensagem)
            Assert.Equal("1102.1.01.05.00.0.001|6101.1.00.00.00.0.001", CStr(Valor("SELECT GROUP_CONCAT(conta_formatada ORDER BY id SEPARATOR '|') FROM diario_det WHERE id IN (1, 2)")))

            ' Reg/Soc: conta com lançamento R deixa de ser societária; com lançamento S, de ser regulatória.
            ExecutarSql("INSERT INTO diario (id, data, tipo, partida, anomes) VALUES (9701, '2016-12-28', 'S', 'S', 201612)")
            ExecutarSql("INSERT INTO diario_det (id_diario, id_conta, conta_formatada, valor, deb_cred) VALUES (9701, 28, '7101.1.00.00.00.0.001', 10, 'D')")
            frm.Button10.PerformClick()
            Assert.Equal("7,10,15,20,23", CStr(Valor("SELECT GROUP_CONCAT(id ORDER BY id) FROM " & PC & "plano_contas WHERE societaria=0")))
            Assert.Equal("28", CStr(Valor("SELECT GROUP_CONCAT(id ORDER BY id) FROM " & PC & "plano_contas WHERE regulatoria=0")))

            ' Saldo Conta 2: a conta 806 (societário, 2016) recebe a soma das contas de dois dígitos que começam com 2.
            ExecutarSql("INSERT INTO saldo_bmp (anomes, tipo, id_conta, conta_impressao, saldo_anterior, debito, credito, saldo_atual) VALUES " &
                     "(201611, 'S', 9801, '21', 100, 10, 20, 90), (201611, 'S', 9802, '22', 50, 5, 0, 55), " &
                     "(201611, 'S', 9803, '2101', 1000, 1000, 1000, 1000), (201611, 'R', 9801, '21', 7, 7, 7, 7), " &
                     "(201611, 'S', 806, '2', 0, 0, 0, 0), (201610, 'S', 806, '2', 0, 0, 0, 0)")
            frm.Button21.PerformClick()
            Assert.Equal("201610 0.00 0.00 0.00 0.00 0|201611 150.00 15.00 20.00 145.00 1", CStr(Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ', anomes, saldo_anterior, debito, credito, saldo_atual, imprimir) ORDER BY anomes SEPARATOR '|') FROM saldo_bmp WHERE id_conta=806")))

            ' "Cagada das Contas" só lê os lançamentos (sem erro de SQL); "Zip" não faz nada.
            Dialogos.Mensagens.Clear()
            frm.Button16.PerformClick()
            frm.Button17.PerformClick()
            Assert.Empty(Dialogos.Mensagens)
        Finally
            Restaurar("diario", "diario_det", PC & "plano_contas", "saldo_bmp")
        End Try
    End Sub

    <Fact>
    Public Sub Testes_CopiaLancamentosDasCopiasAntigasDasEmpresas()
        ' Bancos de schema-optional-frmteste.sql: só existem durante o teste (todo ctb_* seria listado como empresa).
        Guardar("diario", "diario_det")
        Try
            For Each banco In {"ctb_solralix_velho", "ctb_syrivikbkp"}
                ExecutarSql("CREATE DATABASE " & banco & " DEFAULT CHARACTER SET latin1")
                ExecutarSql("CREATE TABLE " & banco & ".diario LIKE diario")
                ExecutarSql("CREATE TABLE " & banco & ".diario_det LIKE diario_det")
            Next
            ExecutarSql("INSERT INTO ctb_solralix_velho.diario (id, data, tipo, partida, anomes, descricao_lote, id_origem) VALUES " &
                     "(1, '2016-01-20', 'R', 'D', 201601, 'LOTE VELHO', 0), (2, '2016-02-20', 'R', 'D', 201602, 'LOTE VELHO', 0)")
            ExecutarSql("INSERT INTO ctb_solralix_velho.diario_det (id_diario, id_conta, conta_formatada, valor, deb_cred) VALUES " &
                     "(1, 7, '1102.1.01.05.00.0.001', 80, 'D'), (1, 20, '6101.1.00.00.00.0.001', 80, 'C'), (2, 7, '1102.1.01.05.00.0.001', 5, 'D')")
            ExecutarSql("INSERT INTO ctb_syrivikbkp.diario (id, id_antigo, data, tipo, partida, anomes, id_origem) VALUES " &
                     "(1, 555, '2015-03-10', 'R', 'D', 201503, 1), (2, 556, '2015-03-11', 'R', 'D', 201503, 0), (3, 557, '2014-12-31', 'R', 'D', 201412, 1)")
            ExecutarSql("INSERT INTO ctb_syrivikbkp.diario_det (id_diario, id_conta, conta_formatada, id_conta_antigo, conta_formatada_antigo, valor, deb_cred) VALUES " &
                     "(1, 10, '1102.1.01.05.01.1.001', 77, '110.01.1.1.02.00.001', 60, 'D'), (1, 7, '1102.1.01.05.00.0.001', 78, '110.01.1.1.01.00.001', 60, 'C'), " &
                     "(2, 7, '1102.1.01.05.00.0.001', NULL, NULL, 1, 'D'), (3, 7, '1102.1.01.05.00.0.001', NULL, NULL, 2, 'D')")
            ' Um lançamento de 01/2016 da empresa, que SolraLix apaga antes de copiar.
            ExecutarSql("INSERT INTO diario (id, data, tipo, partida, anomes) VALUES (9901, '2016-01-05', 'R', 'D', 201601)")
            Dim frm = Abrir(Of frmTeste)(principal.TestesToolStripMenuItem)

            frm.Button15.PerformClick()
            Assert.Equal("CTBNET: Acabou", Dialogos.UltimaMensagem)
            Dim id = CLng(Valor("SELECT GROUP_CONCAT(id) FROM diario WHERE anomes=201601"))
            Assert.NotEqual(9901L, id)
            Assert.Equal("2016-01-20 LOTE VELHO", CStr(Valor("SELECT CONCAT_WS(' ', data, descricao_lote) FROM diario WHERE id=?", id)))
            Assert.Equal("7 D 80.00|20 C 80.00", CStr(Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ', id_conta, deb_cred, valor) ORDER BY id SEPARATOR '|') FROM diario_det WHERE id_diario=?", id)))
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM diario WHERE anomes=201602")))

            ' Financeiro: os lançamentos de 2015 com origem 1, com as contas antigas.
            frm.Button20.PerformClick()
            id = CLng(Valor("SELECT GROUP_CONCAT(id) FROM diario WHERE id_antigo IS NOT NULL"))
            Assert.Equal("555 2015-03-10 1", CStr(Valor("SELECT CONCAT_WS(' ', id_antigo, data, id_origem) FROM diario WHERE id=?", id)))
            Assert.Equal("10 77 110.01.1.1.02.00.001 D 60.00|7 78 110.01.1.1.01.00.001 C 60.00", CStr(Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ', id_conta, id_conta_antigo, conta_formatada_antigo, deb_cred, valor) ORDER BY id SEPARATOR '|') FROM diario_det WHERE id_diario=?", id)))
        Finally
            ExecutarSql("DROP DATABASE IF EXISTS ctb_solralix_velho")
            ExecutarSql("DROP DATABASE IF EXISTS ctb_syrivikbkp")
            Restaurar("diario", "diario_det")
        End Try
    End Sub

    ' ---- Balancete v2 (frmBalancete) ----

    ''' <summary>Clica Imprimir e devolve o relatório da janela frmRelatorio que ele abriu (Nothing se nenhuma).</summary>
    Private Function Imprimir(ByVal frm As frmBalancete) As CrystalDecisions.CrystalReports.Engine.ReportDocument
        For Each f In Application.OpenForms.OfType(Of Apoio.UI.frmRelatorio)().ToList()
            f.Close()
        Next
        Dialogos.Mensagens.Clear()
        frm.btImprimir.PerformClick()
        Dim frmRel = Programa.Aberto(Of Apoio.UI.frmRelatorio)()
        Return If(frmRel Is Nothing, Nothing, frmRel.cryRpt)
    End Function

    <Fact>
    Public Sub BalanceteV2_MontaAsTabelasBmpDoMesAbertoEImprime()
        ' As tabelas do v2 (schema-optional-balancete-v2.sql) fazem a checagem de versão da entrada
        ' recusar a empresa: são criadas depois da entrada e apagadas no fim.
        ExecutarSql("CREATE TABLE bmp_r (anomes INT, id_conta INT, conta_formatada VARCHAR(30), conta_impressao VARCHAR(30), " &
                 "descricao_conta VARCHAR(255), grau TINYINT, tipo_conta CHAR(1), saldo_anterior DECIMAL(15,2), " &
                 "debito DECIMAL(15,2), credito DECIMAL(15,2), saldo_atual DECIMAL(15,2))")
        Try
            For Each t In {"bmp_s", "bmp_f", "bmp_2"}
                ExecutarSql("CREATE TABLE " & t & " LIKE bmp_r")
            Next
            Assert.Equal(2, principal.GetDatabaseVersion()) ' a checagem continua valendo
            ' Saldos regulatórios de 11/2016: o da caixa vira saldo anterior; o da conta de lucro, sem
            ' lançamento em 12/2016, entra só pelo saldo.
            ExecutarSql("INSERT INTO saldo (id_conta, conta_formatada, conta_impressao, anomes, tipo, saldo_atual) VALUES " &
                     "(7, '1102.1.01.05.00.0.001', '1102.1.01.05.00.0.001', 201611, 'R', 100), " &
                     "(28, '7101.1.00.00.00.0.001', '7101.1.00.00.00.0.001', 201611, 'R', -100)")
            Dim frm = Abrir(Of frmBalancete)(principal.BalanceteV2ToolStripMenuItem)
            Assert.Equal("12/2016", frm.dtpMesAno.Value.ToString("MM/yyyy"))

            Dim rpt = Imprimir(frm)
            Assert.NotNull(rpt)
            Assert.EndsWith("relBMP.rpt", rpt.FileName)
            Assert.Equal("Balancete Regulatório Mensal Padronizado", rpt.Subreports("cab_retrato.rpt").Dados.Rows(0)("titulo"))
            Assert.Equal("Competência: 12/2016", rpt.Subreports("cab_retrato.rpt").Dados.Rows(0)("subtitulo"))
            ' As contas dos lançamentos (grau 7) e as linhas de soma de cada prefixo, na ordem da conta.
            Assert.Equal("1 1 1250.00|11 1 1250.00|1102 1 1250.00|1102.1 2 1250.00|1102.1.01 3 1250.00|1102.1.01.05 4 1250.00|" &
                         "1102.1.01.05.00.0.001 7 500.00|1102.1.01.05.01 5 750.00|1102.1.01.05.01.1 6 750.00|1102.1.01.05.01.1.001 7 750.00|" &
                         "2 1 0.00|21 1 0.00|2101 1 0.00|2101.1 2 0.00|2101.1.00.00.00.0.001 7 0.00|" &
                         "6 1 -1150.00|61 1 -1150.00|6101 1 -1500.00|6101.1 2 -1500.00|6101.1.00.00.00.0.001 7 -1500.00|" &
                         "6105 1 350.00|6105.1 2 350.00|6105.1.00.00.00.0.001 7 350.00|" &
                         "7 1 -100.00|71 1 -100.00|7101 1 -100.00|7101.1 2 -100.00|7101.1.00.00.00.0.001 7 -100.00",
                         String.Join("|", rpt.Dados.AsEnumerable().Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1} {2}", r("conta_impressao"), r("grau"), r("saldo_atual")))))
            Assert.Equal(3200.0, CDbl(rpt.Parametros("pTTDebito")))
            Assert.Equal(3200.0, CDbl(rpt.Parametros("pTTCredito")))
            Assert.Equal(0, CInt(rpt.Parametros("pDiferenca")))
            Assert.Equal("100.00 -100.00", String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1}", rpt.Dados.Select("conta_impressao='1102.1.01.05.00.0.001'")(0)("saldo_anterior"), rpt.Dados.Select("conta_impressao='7'")(0)("saldo_anterior")))

            ' Cada livro na sua tabela (S, F e 2 somam R com o seu tipo; a DEMO só tem lançamentos R e os saldos acima são só R).
            For Each caso In {Tuple.Create(frm.rbSocietario, "bmp_s", "Balancete Societário Mensal Padronizado"),
                              Tuple.Create(frm.rbFiscal, "bmp_f", "Balancete Fiscal Mensal Padronizado"),
                              Tuple.Create(frm.rbFiscal2, "bmp_2", "Balancete Fiscal 2 Mensal Padronizado")}
                caso.Item1.Checked = True
                rpt = Imprimir(frm)
                Assert.NotNull(rpt)
                Assert.Equal(caso.Item3, rpt.Subreports("cab_retrato.rpt").Dados.Rows(0)("titulo"))
                Assert.Equal(23, rpt.Dados.Rows.Count)
                Assert.Equal(3200.0, CDbl(Valor("SELECT SUM(debito) FROM " & caso.Item2 & " WHERE anomes=201612 AND grau=7")))
            Next

            ' Outro mês só imprime o que já está gravado: nada.
            frm.dtpMesAno.Value = #11/1/2016#
            Assert.Null(Imprimir(frm))
            Assert.EndsWith("Sem registros para imprimir!", Dialogos.UltimaMensagem)

            ' Uma conta já na lista, achada de novo, sai dela até ser acrescentada outra vez.
            frm.chkConta.CheckState = CheckState.Checked
            frm.rbLista.Checked = True
            frm.LocalizarConta(7)
            frm.btADDConta.PerformClick()
            Assert.Equal(1, frm.lvConta.Items.Count)
            frm.LocalizarConta(7)
            Assert.Equal(0, frm.lvConta.Items.Count)
        Finally
            ExecutarSql("DROP TABLE IF EXISTS bmp_r, bmp_s, bmp_f, bmp_2")
            ExecutarSql("DELETE FROM saldo WHERE anomes=201611")
        End Try
    End Sub

End Class
