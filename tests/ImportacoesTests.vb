Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Importações: Importação > Arquivo de Lançamentos (frmImportacaoTxtLancto), ‹MANUTENÇÃO› >
''' Importação Contab (frmImportacaoContabAntigo, dos bancos do sistema antigo e "Velho>Novo") e o
''' Cadastro de De-Para que a importação do Diário abre. Os dados do sistema antigo (contabnss e
''' db_demo) são postos aqui; cada tabela que o teste ou o trabalho muda é copiada antes e volta
''' como estava no fim.
''' </summary>
Public Class ImportacoesTests
    Implements IDisposable

    ' Pasta fixa: o diálogo de arquivo do Mono abre na última pasta usada.
    Private ReadOnly pasta As String = Path.Combine(Path.GetTempPath(), "ctbnet_importacoes")
    ''' <summary>
    ''' Tests the import screens against copies of the legacy databases: text entry files, the
    ''' Contab import of groups, plans, lots, history, diário and balances, the BMP text file, the
    ''' return export to the old system, and the De-Para form the diário import opens. Each test
    ''' logs in, calls Guardar on the tables it or the import changes, seeds legacy rows with SQL,
    ''' primes Dialogos with file paths or message answers, and clicks the button. guardadas records
    ''' those tables in the order they were saved. Dispose restores each one from its copy_ table,
    ''' drops the copies, and deletes the folder's files and the log files written beside the
    ''' program. Valor reads single SQL results as invariant strings for comparison.
    ''' </summary>
    Private ReadOnly guardadas As New List(Of String)
    ''' <summary>
    ''' Not read-only: tests log in either as the default user or, through AbrirContab, as the
    ''' support user.
    ''' </summary>
    Private principal As frmPrincipal

    Public Sub New()
        ' The folder is only created here; Dispose empties it but keeps it, so the file dialog can
        ' keep opening there.
        Directory.CreateDirectory(pasta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        For Each t In guardadas
            ' Each saved table is emptied and refilled from its copy, undoing rows inserted by the
            ' test or the import, and then the copy is dropped.
            ExecutarSql("DELETE FROM " & t)
            ExecutarSql("INSERT INTO " & t & " SELECT * FROM " & Copia(t))
            ExecutarSql("DROP TABLE " & Copia(t))
        Next
        For Each arquivo In Directory.GetFiles(pasta)
            File.Delete(arquivo)
        Next
        For Each log In {"log_importacao_diario.txt", "log_importacao_saldo_R.txt", "log_importacao_saldo_S.txt", "log_exportacao_diario.txt"}
            ' File.Delete does not throw for a missing file, so logs that a test never produced
            ' are skipped quietly.
            File.Delete(Application.StartupPath & "\" & log)
        Next
    End Sub

#Region "Apoio"

    Private Shared ReadOnly Property PC As String
        Get
            ' Name of the database holding plano_contas and plano_contas_antigo, read from
            ' configuration and put before table names in the SQL below.
            Return CStr(classPrincipal.GetConfig("integracao.bd.plano_contas"))
        End Get
    End Property

    Private Shared ReadOnly Property NSS As String
        Get
            ' Name of the legacy Contab NSS database, used the same way as PC.
            Return CStr(classPrincipal.GetConfig("integracao.bd.ContabNSS"))
        End Get
    End Property

    Private Shared Function Copia(ByVal tabela As String) As String
        ' "db.tabela" becomes "db.copia_tabela" in the same database; an unqualified "diario"
        ' becomes "copia_diario".
        Return If(tabela.Contains("."), tabela.Replace(".", ".copia_"), "copia_" & tabela)
    End Function

    ''' <summary>Copia as tabelas ([banco.]tabela) para [banco.]copia_tabela; Dispose as devolve.</summary>
    Private Sub Guardar(ByVal ParamArray tabelas() As String)
        For Each t In tabelas
            ' A copy left behind by an interrupted run is dropped first, or CREATE TABLE would
            ' fail.
            ExecutarSql("DROP TABLE IF EXISTS " & Copia(t))
            ' CREATE TABLE … LIKE copies only the structure; the INSERT … SELECT that follows
            ' copies the rows.
            ExecutarSql("CREATE TABLE " & Copia(t) & " LIKE " & t)
            ExecutarSql("INSERT INTO " & Copia(t) & " SELECT * FROM " & t)
            guardadas.Add(t)
        Next
    End Sub

    ''' <summary>Entra como o suporte (vê o ‹MANUTENÇÃO›) e abre a Importação Contab.</summary>
    Private Function AbrirContab() As frmImportacaoContabAntigo
        ' The support login makes the ‹MANUTENÇÃO› menu with the Contab import available.
        principal = Programa.Entrar("nss", CTB.NET.modLocal.senha_nss)
        principal.ConversãoContabwToolStripMenuItem.PerformClick()
        Dim frm = Programa.Aberto(Of frmImportacaoContabAntigo)()
        Assert.NotNull(frm)
        Return frm
    End Function

    ''' <summary>Um log que a importação grava ao lado do programa.</summary>
    Private Shared Function LerLog(ByVal nome As String) As String
        ' Read with Encoding.Default, the same encoding GravarTxt uses, so accented text compares
        ' as written.
        Return File.ReadAllText(Application.StartupPath & "\" & nome, Encoding.Default)
    End Function

    Private Function GravarTxt(ByVal nome As String, ByVal ParamArray linhas() As String) As String
        Dim caminho = Path.Combine(pasta, nome)
        ' WriteAllLines ends every line, the last one included, with a line terminator.
        File.WriteAllLines(caminho, linhas, Encoding.Default)
        Return caminho
    End Function

    ''' <summary>Seleciona o item e clica na lista, como o usuário.</summary>
    Private Shared Sub Escolher(ByVal item As ListViewItem)
        item.Selected = True
        ' Setting Selected does not raise Click, so the protected OnClick of the ListView is
        ' called through reflection to run the form's click handler.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(item.ListView, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function Valor(ByVal sql As String, ByVal ParamArray p() As Object) As String
        Dim rs = classMySQL.ConsultarParametros(sql, False, p)
        Assert.NotNull(rs)
        ' Returns Nothing for no rows or a null first column; otherwise the invariant conversion
        ' gives decimals with a dot, such as "250.00".
        If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then Return Nothing
        Return Convert.ToString(rs.Fields(0).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

    ' ---- Importação > Arquivo de Lançamentos (frmImportacaoTxtLancto) ----

    <Fact>
    Public Sub ArquivoDeLancamentos_ImportaDuasVezesSemDuplicar()
        principal = Programa.Entrar()
        ' Old plan accounts are inserted below, so plano_contas_antigo is saved along with the
        ' diário tables the import fills.
        Guardar("diario", "diario_det", "tmp_diario", "tmp_diario_det", PC & ".plano_contas_antigo")
        ' The three old accounts point to new ids 7, 20 and 23; the import uses these links to map
        ' each line.
        ExecutarSql("INSERT INTO " & PC & ".plano_contas_antigo (conta_formatada, descricao, grau, tipo, ativo, id_plano_contas) VALUES " &
                 "('110.01.1.1.01.00.001','CAIXA',7,'N',1,7), ('611.01.1.0.00.00.001','RESIDENCIAL',7,'N',1,20), ('615.01.1.0.00.00.001','EXPEDIENTE',7,'N',1,23)")
        Dim semDePara = GravarTxt("sem_depara.txt",
            "C;5009;07/12/2016;R;D;;1;LOTE DEMO;TXT",
            "L;110.01.1.1.01.00.001;CAIXA;10.00;TXT;D",
            "L;619.99.9.9.99.99.999;CONTA NOVA;10.00;TXT;C")
        Dim lancamentos = GravarTxt("lancamentos.txt",
            "C;5001;05/12/2016;R;D;;1;LOTE DEMO DEZEMBRO/2016;TXT",
            "L;110.01.1.1.01.00.001;CAIXA;250.00;RECEBIMENTO TXT;D",
            "L;611.01.1.0.00.00.001;RESIDENCIAL;250.00;RECEBIMENTO TXT;C",
            "C;5002;06/12/2016;R;D;;1;LOTE DEMO DEZEMBRO/2016;TXT",
            "L;615.01.1.0.00.00.001;EXPEDIENTE;40.50;COMPRA TXT;D",
            "L;110.01.1.1.01.00.001;CAIXA;40.50;COMPRA TXT;C")
        principal.ArquivoDeLançamentosToolStripMenuItem.PerformClick()
        Dim frm = Programa.Aberto(Of frmImportacaoTxtLancto)()

        ' Sem arquivo: TestarCampos.
        frm.btPesquisar.PerformClick()
        ' A search with no file chosen fails the field check, and the message names the Arquivo de
        ' Origem field.
        Assert.StartsWith("Informação requerida.: ", Dialogos.UltimaMensagem)
        Assert.Contains("Arquivo de Origem", Dialogos.UltimaMensagem)

        ' Conta antiga sem De-Para: cadastrada no plano antigo, listada no Resumo; Importar segue desabilitado.
        Dialogos.Responder(semDePara)
        ' btPesqArquivo takes the path given to Dialogos.Responder as the chosen file.
        frm.btPesqArquivo.PerformClick()
        frm.btPesquisar.PerformClick()
        Assert.Equal("Fim: Pesquisa finalizada.", Dialogos.UltimaMensagem)
        Assert.Contains("Não encntrada conta DE-PARA: 619.99.9.9.99.99.999", frm.lbResumo.Items.Cast(Of String)())
        ' The missing account is added to the old plan during the search itself, with grau 7 and
        ' tipo A.
        Assert.Equal("CONTA NOVA 7 A", Valor("SELECT CONCAT_WS(' ',descricao,grau,tipo) FROM " & PC & ".plano_contas_antigo WHERE conta_formatada='619.99.9.9.99.99.999'"))
        Assert.False(frm.btImportar.Enabled)

        ' O mesmo arquivo importado duas vezes: a segunda substitui a primeira.
        Dialogos.Responder(lancamentos)
        frm.btPesqArquivo.PerformClick()
        ' Searching and importing the same file twice must leave one copy of each entry; the two
        ' assertions below see exactly two headers and four lines.
        For vez = 1 To 2
            frm.btPesquisar.PerformClick()
            Assert.Empty(frm.lbResumo.Items)
            Assert.True(frm.btImportar.Enabled)
            frm.btImportar.PerformClick()
        Next
        Assert.Equal("5001 2016-12-05 R D 201612 997|5002 2016-12-06 R D 201612 997",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_antigo,data,tipo,partida,anomes,id_origem) ORDER BY id_antigo SEPARATOR '|') FROM diario WHERE id_antigo IN (5001,5002)"))
        ' Worked example: old account 110.01.1.1.01.00.001 has id_plano_contas 7, so its 250.00 D
        ' line gets id_conta 7 and account 1102.1.01.05.00.0.001.
        Assert.Equal("5001 7 1102.1.01.05.00.0.001 250.00 D|5001 20 6101.1.00.00.00.0.001 250.00 C|5002 23 6105.1.00.00.00.0.001 40.50 D|5002 7 1102.1.01.05.00.0.001 40.50 C",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',d.id_antigo,t.id_conta,t.conta_formatada,t.valor,t.deb_cred) ORDER BY t.id SEPARATOR '|') FROM diario d JOIN diario_det t ON t.id_diario=d.id WHERE d.id_antigo IN (5001,5002)"))

        ' Uma análise com erros depois de uma limpa volta a desabilitar Importar.
        Dialogos.Responder(semDePara)
        frm.btPesqArquivo.PerformClick()
        ' After a clean import, a search that finds errors disables Importar again.
        frm.btPesquisar.PerformClick()
        Assert.False(frm.btImportar.Enabled)
    End Sub

    ' ---- ‹MANUTENÇÃO› > Importação Contab (frmImportacaoContabAntigo) ----

    <Fact>
    Public Sub ImportacaoContab_GrupoPlanoAntigoLoteEHistorico()
        Dim frm = AbrirContab()
        Guardar("grupo", "grupo_det", "lote", "historico_padrao", PC & ".plano_contas_antigo", NSS & ".ctb_plano_contas", NSS & ".ctb_hp", "db_demo.ctb_lote", "db_demo.ctb_cadastro_dc")
        ' Group 10 has calculo '11,12', so the import must create detail rows linking it to groups
        ' 11 and 12. The null calculo on 12 must not break the import.
        ExecutarSql("INSERT INTO db_demo.ctb_cadastro_dc (id, nome, somatorio, tipo, calculo) VALUES ('10','ATIVO TOTAL','S','BP','11,12'), ('11','CIRCULANTE','N','BP',''), ('12','NÃO CIRCULANTE','N','BP',NULL)")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_plano_contas (CONTA, `DESCRIÇÃO`, GRAU, TIPO, STATUS, regulatoria, societaria) VALUES " &
                 "('110.00.0.0.00.00.000','ATIVO',1,'A','ATIVA','S','S'), ('110.01.1.1.01.00.001','CAIXA',7,'N','INATIVA','S','N')")
        ExecutarSql("INSERT INTO db_demo.ctb_lote (COD_LOTE, DESC_LOTE, PERIODO, ABERTO_FECHADO, TIPO) VALUES ('050','LOTE ANTIGO','11/2016','F','PRINCIPAL')")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_hp (`Cod_HPadrão`, `Desc_HPadrão`) VALUES ('010','PAGAMENTO DE FORNECEDOR'), ('011','RECEBIMENTO DE CLIENTE')")
        frm.chkGrupo.Checked = True
        frm.chkPlanoContas.Checked = True
        frm.chkLote.Checked = True
        frm.chkHP.Checked = True
        ' All four options are imported in one click; the three messages below come in that order.
        frm.btImportar.PerformClick()

        Assert.Equal({"CTBNET: Importação de grupo concluida!", "Atenção: Fim da importação.", "Histório Padrão: Processo finalizado."}, Dialogos.Mensagens.ToArray())
        ' somatorio S and N become 1 and 0.
        Assert.Equal("10 ATIVO TOTAL 1 BP|11 CIRCULANTE 0 BP|12 NÃO CIRCULANTE 0 BP", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_string,descricao,somatorio,tipo) ORDER BY id SEPARATOR '|') FROM grupo"))
        Assert.Equal("10 11 CIRCULANTE|10 12 NÃO CIRCULANTE", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',g.id_string,d.id_string,d.descricao) ORDER BY d.id_string SEPARATOR '|') FROM grupo_det d JOIN grupo g ON g.id=d.id_grupo"))
        ' STATUS ATIVA and INATIVA become ativo 1 and 0, and the S and N flags become 1 and 0.
        Assert.Equal("110.00.0.0.00.00.000 ATIVO 1 A 1 1 1|110.01.1.1.01.00.001 CAIXA 7 N 0 1 0", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',conta_formatada,descricao,grau,tipo,ativo,regulatoria,societaria) ORDER BY conta_formatada SEPARATOR '|') FROM " & PC & ".plano_contas_antigo"))
        ' PERIODO 11/2016 becomes anomes 201611, and tipo PRINCIPAL becomes P.
        Assert.Equal("050 LOTE ANTIGO 201611 F P 1", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_string,descricao,anomes,status,tipo,ativo)) FROM lote"))
        Assert.Equal("010 PAGAMENTO DE FORNECEDOR|011 RECEBIMENTO DE CLIENTE", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_string,descricao) ORDER BY id SEPARATOR '|') FROM historico_padrao"))
    End Sub

    ''' <summary>
    ''' O sistema antigo com três lançamentos (um em 10/2016, fora do período) e o plano antigo: as
    ''' contas 110… e 611… têm De-Para; 615…009 e 615…010 só existem no plano do sistema antigo.
    ''' Importa o Diário de 11/2016 com as respostas dadas às mensagens.
    ''' </summary>
    Private Sub ImportarDiario(ByVal ParamArray respostas() As Object)
        Dim frm = AbrirContab()
        ' All of these tables are saved before seeding, because both the seeded rows and the
        ' import's writes must be undone.
        Guardar("diario", "diario_det", "plano_de_para", "lote", "historico_padrao", PC & ".plano_contas", PC & ".plano_contas_antigo",
                NSS & ".ctb_plano_contas", NSS & ".ctb_diario_header", NSS & ".ctb_diario_details")
        ExecutarSql("INSERT INTO " & PC & ".plano_contas_antigo (conta_formatada, descricao, grau, tipo, ativo, id_plano_contas) VALUES " &
                 "('110.01.1.1.01.00.001','CAIXA',7,'N',1,7), ('611.01.1.0.00.00.001','RESIDENCIAL',7,'N',1,20)")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_plano_contas (CONTA, `DESCRIÇÃO`, GRAU, TIPO, STATUS, regulatoria, societaria) VALUES " &
                 "('615.01.1.0.00.00.009','MATERIAL DIVERSO',7,'N','ATIVA','S','N'), ('615.01.1.0.00.00.010','MATERIAL DE LIMPEZA',7,'N','ATIVA','S','S')")
        ' Header 9000 is dated 10/2016, outside the 11/2016 range set below, so only 9001 and 9002
        ' may be imported.
        ExecutarSql("INSERT INTO " & NSS & ".ctb_diario_header (id_header, data_lcto, forma_lcto, lcto_societario, nr_lote, program_ident, cod_ident, cod_lcto_ident) VALUES " &
                 "(9000,'2016-10-31','D','N','001','CONTAB','0','LC'), (9001,'2016-11-10','D','N','001','CONTAB','0','LC'), (9002,'2016-11-20','S','S','001','CONTAB','0','LC')")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_diario_details (id_header, nr_conta, valor, tipo_lcto, cod_hp, desc_hp) VALUES " &
                 "(9000,'110.01.1.1.01.00.001',1.00,'D','',''), " &
                 "(9001,'110.01.1.1.01.00.001',500.00,'D','001','RECEBIMENTO ANTIGO'), (9001,'611.01.1.0.00.00.001',500.00,'C','',''), " &
                 "(9002,'615.01.1.0.00.00.009',80.00,'D','',''), (9002,'615.01.1.0.00.00.010',20.00,'D','',''), (9002,'110.01.1.1.01.00.001',100.00,'C','','')")
        frm.chkDiario.Checked = True
        frm.dtpInicio.Value = #11/1/2016#
        frm.dtpFinal.Value = #11/30/2016#
        ' The answers are consumed in the order the import's messages appear.
        Dialogos.Responder(respostas)
        frm.btImportar.PerformClick()
    End Sub

    <Fact>
    Public Sub ImportacaoContab_DiarioComContasSemDePara()
        Dim planilha = Path.Combine(pasta, "depara.xlsx")
        Dim ef As New GemBox.Spreadsheet.ExcelFile
        ' A workbook holding only the header cell A1; the import appends the pending accounts
        ' starting at row 2.
        ef.Worksheets.Add("Plan1").Cells("A1").Value = "Conta DE"
        ef.SaveXlsx(planilha)
        ' Ok acknowledges the error message, Yes answers the De-Para question, and the path
        ' answers the spreadsheet dialog.
        ImportarDiario(MsgBoxResult.Ok, MsgBoxResult.Yes, planilha)

        Assert.StartsWith("Atenção: Forma encontrados erros na importação.", Dialogos.Mensagens(0))
        Assert.Equal("Não encontrado DE-PARA da conta: 615.01.1.0.00.00.009 : MATERIAL DIVERSO" & vbNewLine &
                     "Não encontrado DE-PARA da conta: 615.01.1.0.00.00.010 : MATERIAL DE LIMPEZA" & vbNewLine, LerLog("log_importacao_diario.txt"))
        Assert.Equal("9001 2016-11-10 R D 201611 1 001 0 CONTAB LC|9002 2016-11-20 S S 201611 1 001 0 CONTAB LC",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_antigo,data,tipo,partida,anomes,id_lote,id_string_lote,id_origem,descricao_origem,string_origem) ORDER BY id_antigo SEPARATOR '|') FROM diario WHERE anomes=201611"))
        ' Lines whose account has no De-Para keep id_conta 0, and their old account stays only in
        ' conta_formatada_antigo, hence the COALESCE.
        Assert.Equal("9001 7 1102.1.01.05.00.0.001 500.00 D 1|9001 20 6101.1.00.00.00.0.001 500.00 C 0|9002 0 615.01.1.0.00.00.009 80.00 D 0|9002 0 615.01.1.0.00.00.010 20.00 D 0|9002 7 1102.1.01.05.00.0.001 100.00 C 0",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',d.id_antigo,t.id_conta,COALESCE(t.conta_formatada,t.conta_formatada_antigo),t.valor,t.deb_cred,t.id_historico_padrao) ORDER BY t.id SEPARATOR '|') FROM diario d JOIN diario_det t ON t.id_diario=d.id WHERE d.anomes=201611"))
        ' As duas contas sem De-Para entram no plano antigo (com os indicadores do sistema antigo) e
        ' ficam pendentes no De-Para, que se abre.
        Assert.Equal("615.01.1.0.00.00.009 1 1 0|615.01.1.0.00.00.010 1 1 1", Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',a.conta_formatada,a.ativo,a.regulatoria,a.societaria) ORDER BY p.id SEPARATOR '|') FROM plano_de_para p JOIN " & PC & ".plano_contas_antigo a ON a.id=p.id_pc_antigo JOIN diario_det t ON t.id=p.id_diario_det AND t.id_conta_antigo=a.id"))
        Dim depara = Programa.Aberto(Of frmCadastroPlanoContaDEPARA)()
        ' The form lists the two pending accounts, read from subitem 1 of each item.
        Assert.Equal({"615.01.1.0.00.00.009", "615.01.1.0.00.00.010"}, depara.lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
        ' O suporte grava as contas pendentes na planilha de De-Para.
        Dim ws = New GemBox.Spreadsheet.ExcelFile
        ws.LoadXlsx(planilha, GemBox.Spreadsheet.XlsxOptions.None)
        For Each l In {2, 3}
            ' Row l of columns A, C, D, E, F and G must hold the account and description for l −
            ' 2, followed by 7 A ATIVA R.
            Assert.Equal({"615.01.1.0.00.00.009 MATERIAL DIVERSO", "615.01.1.0.00.00.010 MATERIAL DE LIMPEZA"}(l - 2) & " 7 A ATIVA R",
                         String.Join(" ", "ACDEFG".Select(Function(c) ws.Worksheets(0).Cells(c & l).Value)))
        Next
    End Sub

    ' ---- Cadastro de De-Para (frmCadastroPlanoContaDEPARA, aberto pela importação do Diário) ----

    <Fact>
    Public Sub DePara_LigaContaExistenteOuNovaECorrigeOLancamento()
        ' With No to the De-Para question, the De-Para form still opens with the two pending
        ' accounts.
        ImportarDiario(MsgBoxResult.Ok, MsgBoxResult.No)
        Dim frm = Programa.Aberto(Of frmCadastroPlanoContaDEPARA)()
        Dim idAntigo = Valor("SELECT id FROM " & PC & ".plano_contas_antigo WHERE conta_formatada='615.01.1.0.00.00.009'")
        Dim linha = Valor("SELECT id FROM diario_det WHERE conta_formatada_antigo='615.01.1.0.00.00.009'")

        ' Escolhe a conta na lista; sem a conta nova: TestarCampos.
        Escolher(frm.lv.Items(0))
        ' Choosing the item fills the form with the old account's id and description.
        Assert.Equal(idAntigo, frm.txtCodigoPCAntigo.Text)
        Assert.Equal("MATERIAL DIVERSO", frm.txtDescricao.Text)
        frm.btSalvar.PerformClick()
        Assert.StartsWith("Atenção: ", Dialogos.UltimaMensagem)
        ' Saving without the new account fails the field check, which names the Conta 2015 field.
        Assert.Contains("Conta 2015", Dialogos.UltimaMensagem)

        ' Conta nova que já existe (6105.1.00.00.00.0.001, id 23): ligada nos dois sentidos.
        frm.txtConta2015.Text = "6105.1.00.00.00.0.001"
        frm.btSalvar.PerformClick()
        Assert.Equal(1, frm.lv.Items.Count)
        ' The diário line now points to account 23, keeping the description typed on the form,
        ' MATERIAL DIVERSO.
        Assert.Equal("23 MATERIAL DIVERSO 6105.1.00.00.00.0.001", Valor("SELECT CONCAT_WS(' ',id_conta,descricao_conta,conta_formatada) FROM diario_det WHERE id=?", linha))
        ' The link runs both ways: the old account stores id_plano_contas 23, and plan account 23
        ' stores id_pc_antigo.
        Assert.Equal("23 " & idAntigo, Valor("SELECT CONCAT_WS(' ',a.id_plano_contas,p.id_pc_antigo) FROM " & PC & ".plano_contas_antigo a JOIN " & PC & ".plano_contas p ON p.id=a.id_plano_contas WHERE a.id=?", idAntigo))

        ' Conta nova que não existe: criada a partir da conta antiga.
        Escolher(frm.lv.Items(0))
        frm.txtConta2015.Text = "6105.1.00.00.00.0.002"
        frm.txtDescricao.Text = "MATERIAL DE LIMPEZA"
        frm.btSalvar.PerformClick()
        Assert.Empty(frm.lv.Items)
        ' An account missing from the plan is created with grau 7, tipo A and the regulatory,
        ' societary and company flags set to 1.
        Assert.Equal("6105.1.00.00.00.0.002 MATERIAL DE LIMPEZA 7 A 1 1 1", Valor("SELECT CONCAT_WS(' ',conta,descricao,grau,tipo,regulatoria,societaria,conta_empresa) FROM " & PC & ".plano_contas WHERE conta_impressao='6105.1.00.00.00.0.002'"))
        Assert.Equal("6105.1.00.00.00.0.002", Valor("SELECT t.conta_formatada FROM diario_det t JOIN " & PC & ".plano_contas_antigo a ON a.id_plano_contas=t.id_conta WHERE t.conta_formatada_antigo='615.01.1.0.00.00.010' AND a.conta_formatada='615.01.1.0.00.00.010'"))
        ' Both pending De-Para rows are gone once their accounts are linked.
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM plano_de_para"))
    End Sub

    <Fact>
    Public Sub ImportacaoContab_SaldoDoBanco()
        Dim frm = AbrirContab()
        Guardar("saldo", "saldo_antigo", "plano_de_para", PC & ".plano_contas_antigo", NSS & ".ctb_saldos", NSS & ".ctb_saldos_societario", NSS & ".ctb_plano_contas")
        ExecutarSql("INSERT INTO " & PC & ".plano_contas_antigo (conta_formatada, descricao, grau, tipo, ativo, id_plano_contas) VALUES " &
                 "('110.01.1.1.01.00.001','CAIXA',7,'N',1,7), ('110.01.1.1.01.00.002','CAIXA 2',7,'N',1,7), ('611.01.1.0.00.00.001','RESIDENCIAL',7,'N',1,20), ('615.01.1.0.00.00.009','MATERIAL DIVERSO',7,'N',1,NULL)")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_plano_contas (CONTA, `DESCRIÇÃO`) VALUES ('615.01.1.0.00.00.009','MATERIAL DIVERSO')")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_saldos (CONTA, PERIODO, SALDOANTERIOR, DEBITO, CREDITO, SALDOATUAL) VALUES " &
                 "('110.01.1.1.01.00.001','2016-11-01',100,500,80,520), ('110.01.1.1.01.00.002','2016-11-01',10,5,0,15), ('611.01.1.0.00.00.001','2016-11-01',0,0,500,-500), " &
                 "('615.01.1.0.00.00.009','2016-11-01',0,80,0,80), ('999.99.9.9.99.99.999','2016-11-01',0,1,0,1), ('110.01.1.1.01.00.001','2016-10-01',0,100,0,100)")
        ExecutarSql("INSERT INTO " & NSS & ".ctb_saldos_societario (CONTA, PERIODO, SALDOANTERIOR, DEBITO, CREDITO, SALDOATUAL) VALUES ('611.01.1.0.00.00.001','2016-11-01',0,0,300,-300)")
        frm.chkSaldo.Checked = True
        frm.dtpMesAno.Value = #11/1/2016#
        ' Ok acknowledges the error message, and No declines writing the missing accounts to the
        ' De-Para table.
        Dialogos.Responder(MsgBoxResult.Ok, MsgBoxResult.No)
        frm.btImportar.PerformClick()

        Assert.Equal({"Atenção: Forma encontrados erros na importação." & vbNewLine & vbNewLine & "Arquivo de log: " & Application.StartupPath & "\log_importacao_saldo_R.txt",
                      "Atenção: Deseja gravar as contas faltantes na tabela de DE-PARA?"}, Dialogos.Mensagens.ToArray())
        ' Each account gets its own log message: one for an old account with no new account, one
        ' for an account absent from plano_contas_antigo.
        Assert.Equal("Não encontrou a conta: 615.01.1.0.00.00.009 : MATERIAL DIVERSO" & vbNewLine & "Não encontrou a conta no plano_contas_antigo: 999.99.9.9.99.99.999" & vbNewLine, LerLog("log_importacao_saldo_R.txt"))
        Assert.Equal("", LerLog("log_importacao_saldo_S.txt"))
        ' Duas contas antigas na mesma conta nova somam.
        Assert.Equal("R 7 1102.1.01.05.00.0.001 201611 110.00 505.00 80.00 535.00|R 20 6101.1.00.00.00.0.001 201611 0.00 0.00 500.00 -500.00|S 20 6101.1.00.00.00.0.001 201611 0.00 0.00 300.00 -300.00",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',tipo,id_conta,conta_formatada,anomes,saldo_anterior,debito,credito,saldo_atual) ORDER BY tipo,id_conta SEPARATOR '|') FROM saldo"))
        ' Five equals the number of ctb_saldos rows dated 2016-11-01.
        Assert.Equal("5", Valor("SELECT COUNT(*) FROM saldo_antigo WHERE anomes=201611"))
    End Sub

    <Fact>
    Public Sub ImportacaoContab_ArquivoTxtBMP()
        Dim frm = AbrirContab()
        Guardar("saldo_bmp_antigo")
        Dim bmp = GravarTxt("bmp.txt",
            "201412   110011101000000000000000123450000000000000000000000000000000000012345",
            "201412   21101    0000000000000000000000000000000000005000-0000000000000005000")
        frm.chkBMPAntigo.Checked = True
        frm.dtpMesAnoBMP.Value = #12/1/2014#

        ' Sem arquivo: nada muda.
        ExecutarSql("INSERT INTO saldo_bmp_antigo (anomes, conta_impressao) VALUES (201411, 'X')")
        ' With no file chosen, the import leaves the table untouched, including the placeholder
        ' row.
        Dialogos.Responder(Nothing)
        frm.btImportar.PerformClick()
        Assert.Equal("1", Valor("SELECT COUNT(*) FROM saldo_bmp_antigo"))

        Dialogos.Responder(bmp)
        frm.btImportar.PerformClick()
        Assert.Equal("Atenção: Processo finalizado", Dialogos.UltimaMensagem)
        ' A conta formatada pela máscara do plano antigo (as posições não preenchidas ficam em branco).
        Assert.Equal("201412 110011101 110.01.1.1.01 123.45 0.00 123.45|201412 21101 211.01 0.00 50.00 -50.00",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',anomes,conta_impressao,TRIM(TRAILING '.' FROM SUBSTRING_INDEX(conta_formatada,' ',1)),debito,credito,saldo_atual) SEPARATOR '|') FROM saldo_bmp_antigo"))
    End Sub

    ' ---- "Velho>Novo": exportação de volta para o sistema antigo ----

    <Fact>
    Public Sub ImportacaoContab_ExportaDiarioParaOSistemaAntigo()
        Dim frm = AbrirContab()
        Guardar("diario", "diario_det", "plano_de_para", PC & ".plano_contas_antigo", NSS & ".ctb_diario_header", NSS & ".ctb_diario_details")
        ' De-Para das contas 7 e 20, como a importação do Diário grava (id_empresa da empresa).
        ExecutarSql("INSERT INTO " & PC & ".plano_contas_antigo (id_empresa, conta_formatada, descricao, grau, tipo, ativo, id_plano_contas) VALUES " &
                 "(?,'110.01.1.1.01.00.001','CAIXA',7,'N',1,7), (?,'611.01.1.0.00.00.001','RESIDENCIAL',7,'N',1,20)", CTB.NET.modLocal.intIdEmpresa, CTB.NET.modLocal.intIdEmpresa)
        ' Header 9005 falls inside the exported 10/2016 range; 9000 in September lies outside it.
        ExecutarSql("INSERT INTO " & NSS & ".ctb_diario_header (id_header, data_lcto) VALUES (9000,'2016-09-30'), (9005,'2016-10-20')")
        ExecutarSql("INSERT INTO diario (data,tipo,partida,anomes,id_lote,id_string_lote,descricao_lote,id_origem,descricao_origem,string_origem) VALUES ('2016-10-15','R','D',201610,1,'001','LOTE',0,'Lançamento Manual','OUTROS')")
        Dim id = Valor("SELECT MAX(id) FROM diario")
        ExecutarSql("INSERT INTO diario_det (id_diario,id_conta,descricao_conta,conta_formatada,valor,descricao_historico_padrao,deb_cred) VALUES " &
                 "(?,7,'CAIXA GERAL','1102.1.01.05.00.0.001',90,'VENDA','D'), (?,20,'FORNECIMENTO - RESIDENCIAL','6101.1.00.00.00.0.001',60,'VENDA','C'), " &
                 "(?,23,'MATERIAL DE EXPEDIENTE','6105.1.00.00.00.0.001',20,'VENDA','C'), (?,15,'FORNECEDORES DE MATERIAIS','2101.1.00.00.00.0.001',10,'VENDA','C')", id, id, id, id)
        frm.dtpInicio.Value = #10/1/2016#
        frm.dtpFinal.Value = #10/31/2016#
        ' O botão vem desabilitado do designer e nada o habilita.
        Assert.False(frm.Button1.Enabled)
        frm.Button1.Enabled = True
        ' Answers to the input prompts: account 23 gets 615.01.1.0.00.00.001, and the empty answer
        ' leaves account 15 unmapped.
        Dialogos.Responder("615.01.1.0.00.00.001", "")
        frm.Button1.PerformClick()

        ' One prompt appears for each unmapped account, and the error message with the log path
        ' comes last.
        Assert.Equal({"DEPARA: A conta 6105.1.00.00.00.0.001 - MATERIAL DE EXPEDIENTE não possui PARA, insira: ",
                      "DEPARA: A conta 2101.1.00.00.00.0.001 - FORNECEDORES DE MATERIAIS não possui PARA, insira: ",
                      "Atenção: Forma encontrados erros na exportação." & vbNewLine & vbNewLine & "Arquivo de log: " & Application.StartupPath & "\log_exportacao_diario.txt"}, Dialogos.Mensagens.ToArray())
        ' Only account 15, answered with an empty string, reaches the log.
        Assert.Equal("Conta não encontrada no antigo: 2101.1.00.00.00.0.001 - FORNECEDORES DE MATERIAIS" & vbNewLine, LerLog("log_exportacao_diario.txt"))
        ' O lançamento de 10/2016 que havia no sistema antigo sai; o novo leva o id seguinte ao maior.
        Assert.Equal("9000 2016-09-30|9001 2016-10-15 D 001 Lançamento Manual 0 OUTROS IMPORTADO CTB R",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',id_header,data_lcto,forma_lcto,nr_lote,program_ident,cod_ident,cod_lcto_ident,obs,lcto_societario) ORDER BY id_header SEPARATOR '|') FROM " & NSS & ".ctb_diario_header"))
        ' The line of unmapped account 15 is not exported, so only three of the four lines remain;
        ' 6105 carries the typed old account.
        Assert.Equal("110.01.1.1.01.00.001 90.00 D VENDA|611.01.1.0.00.00.001 60.00 C VENDA|615.01.1.0.00.00.001 20.00 C VENDA",
                     Valor("SELECT GROUP_CONCAT(CONCAT_WS(' ',nr_conta,valor,tipo_lcto,desc_hp) SEPARATOR '|') FROM " & NSS & ".ctb_diario_details WHERE id_header=9001"))
    End Sub

End Class
