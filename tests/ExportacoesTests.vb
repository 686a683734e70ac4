Imports System.IO
Imports System.Xml.Linq
Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Exportação > SPED (ECD e FCONT, com Plano Referencial, Manutenção e as contas de exclusão do
''' FCONT) e Exportação > BMP, na empresa DEMO, ano de 2016 (o mês aberto é 12/2016).
''' </summary>
Public Class ExportacoesTests
    Implements IDisposable

    ''' <summary>
    ''' Tests the SPED (ECD and FCONT) and BMP export screens against the DEMO database. Each test
    ''' opens a form from the main menu, gives Dialogos the folder or answers the click will need,
    ''' presses the button, then checks the file written and the database rows. The constructor logs
    ''' in and recreates an empty temp folder, so LerArquivo can require exactly one output file.
    ''' Dispose logs out and undoes the balances, rows, flags and configuration the tests write, and
    ''' re-adds the ANEEL code in CodigoAneel with insert ignore. The helpers split pipe-delimited
    ''' lines by register name to check blocks, counts and entry totals against the diario tables.
    ''' </summary>
    Private Const CodigoAneel As String = "insert ignore into configuracoes (nome,tipo,valor,descricao) values ('ANEEL.codigo','String','1234','Código ANEEL da empresa (9999 = não configurado)')"
    Private ReadOnly pasta As String = Path.Combine(Path.GetTempPath(), "ctbnet-exportacoes")
    ''' <summary>
    ''' Main window returned by Programa.Entrar; AbrirSped and AbrirBmp click its menu items to open
    ''' the export forms.
    ''' </summary>
    Private ReadOnly principal As frmPrincipal

    Public Sub New()
        principal = Programa.Entrar()
        ' Deletes recursively and recreates the folder, so each test starts with it empty.
        ' LerArquivo's single-file assertion and the Assert.Empty checks in the cancel paths
        ' depend on this.
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(pasta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Logs out first, then runs the cleanup statements below against the database.
        Programa.Sair()
        ' O que os testes gravam: saldos processados, linhas próprias e configurações mudadas.
        For Each comando In {"delete from saldo where anomes in (201611,201612,201613)",
                         "delete from saldo_bmp where anomes in (201611,201612,201613)",
                         "update diario_det set data_bmp=null",
                         "update ctb.plano_contas set bmp_fixo=0",
                         "delete from diario_det where id_diario=9101",
                         "delete from diario where id=9101",
                         "delete from ctb.plano_contas where conta like '1102.1.01.05.02.%'",
                         "delete from temp_conta_fcont",
                         "delete from contabnss.ctb_diario_details where id_header=9101",
                         "delete from contabnss.ctb_diario_header where id_header=9101",
                         "delete from contabnss.ctb_apuracao where conta='611.01.1.1.01.00.001'",
                         "update configuracoes set valor='DIRETOR DEMO' where nome='empresa.Diretor.nome'",
                         "update configuracoes set tipo='Date', valor='2017-12-31' where nome='empresa.Contador.validadeCRC'",
                         CodigoAneel}
            ' insert ignore in CodigoAneel re-adds the ANEEL row only when a test deleted it, so
            ' running it on an intact table leaves the existing row alone.
            classMySQL.ExecutarParametros(comando, False)
        Next
        ' Clears the last-folder value that SpedComAPastaCanceladaNaoGravaNada writes to the
        ' registry, so later tests do not start with a stored path.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\WELDAVIK", "CaminhoArquivo", "")
    End Sub

#Region "SPED"

    <Fact>
    Public Sub SpedEcd2016GravaOsBlocosComAsContagensEOsLancamentos()
        ' Balances for 12/2016 and period 13 are processed before the export; the later I155, I355
        ' and J assertions check those figures.
        ProcessarSaldosSocietarios()
        Dim frm = AbrirSped("SPED")
        frm.txtNomeDiretor.Text = "DIRETORA TESTE"
        ' The folder answer is given before the click so the folder dialog opened by btProcessar
        ' receives it.
        Dialogos.Responder(pasta)

        frm.btProcessar.PerformClick()

        Assert.StartsWith("CTB.NET: Fim do processamento.", Dialogos.UltimaMensagem)
        Dim linhas = LerArquivo("SPED_*.txt")
        Assert.StartsWith("|0000|LECD|01012016|31122016|EMPRESA DEMONSTRAÇÃO LTDA|11222333000181|", linhas(0))
        Assert.Contains("|I010|G|5.00|", linhas)
        ' The blocks must appear in exactly this order, and no M block is present in an ECD file.
        Assert.Equal({"0", "I", "J", "9"}, Blocos(linhas))
        ConferirContagens(linhas, "0", "I", "J")
        ConferirLancamentos(linhas, Registros(linhas, "I250"))
        ' saldos de 12/2016 (I155), das contas de resultado (I355) e das demonstrações (J100/J150)
        Assert.Equal(5, Registros(linhas, "I155").Count)
        ' Worked example: opening balance 0,00 D, plus debits 1500,00, minus credits 1100,00,
        ' gives a closing balance of 400,00 D.
        Assert.Contains("|I155|1102.1.01.05.00.0.001||0,00|D|1500,00|1100,00|400,00|D|", linhas)
        Assert.Contains("|I355|6101.1.00.00.00.0.001||1500,00|C|", linhas)
        Assert.Contains("|I355|6105.1.00.00.00.0.001||350,00|D|", linhas)
        ' The 1150,00 D here matches the closing balance asserted for account 110210105 in the BMP
        ' test (2500,00 − 1350,00).
        Assert.Contains("|J100|1.1.01.0|3|1|DISPONIBILIDADES|1150,00|D|0,00|D|", linhas)
        Assert.Contains("|J150|3.01.0|3|RECEITA OPERACIONAL|1500,00|R|||", linhas)
        Assert.Contains(linhas, Function(l) l.StartsWith("|J930|DIRETORA TESTE|11144477735|DIRETOR|"))
        ' os signatários ficam gravados para a próxima vez
        frm.Close()
        ' The form is reopened to prove the director name typed earlier was saved. Dispose resets
        ' empresa.Diretor.nome and the CRC validity afterwards.
        frm = AbrirSped("SPED")
        Assert.Equal("DIRETORA TESTE", frm.txtNomeDiretor.Text)
        Assert.Equal(#12/31/2017#, frm.dtpValidadeCRC.Value.Date)

        ' Apuração trimestral: o I350 de cada trimestre lê os saldos do seu último mês (só 12/2016 tem).
        For Each arquivo In Directory.GetFiles(pasta)
            ' Files from the first run are removed so that LerArquivo again finds a single
            ' SPED_*.txt.
            File.Delete(arquivo)
        Next
        frm.cmbApuracao.SelectedIndex = 1
        Dialogos.Responder(pasta)
        frm.btProcessar.PerformClick()
        linhas = LerArquivo("SPED_*.txt")
        ' With quarterly apuração, only the quarter whose last month has balances produces an
        ' I350, so exactly one I350 with 31122016 is expected.
        Assert.Equal({"|I350|31122016|"}, Registros(linhas, "I350"))
        Assert.Contains("|I355|6101.1.00.00.00.0.001||1500,00|C|", linhas)
    End Sub

    <Fact>
    Public Sub Fcont2016GravaOBlocoMComOsLancamentosDoContabNss()
        ProcessarSaldosSocietarios()
        ' um lançamento do Contab NSS: a despesa está em ctb_apuracao (tipo E), o fornecedor não
        For Each comando In {"insert into contabnss.ctb_apuracao (conta,tipo) values ('611.01.1.1.01.00.001','E')",
                         "insert into contabnss.ctb_diario_header (id_header,data_lcto,forma_lcto,lcto_societario,nr_lote) values (9101,'2016-12-28','D','R','001')",
                         "insert into contabnss.ctb_diario_details (id_header,nr_conta,valor,tipo_lcto,cod_hp,desc_hp) values (9101,'611.01.1.1.01.00.001',500,'D','1','DESPESA TESTE FCONT'),(9101,'211.01.1.1.01.00.001',500,'C','1','DESPESA TESTE FCONT')"}
            ' Each insert must report at least one affected row, so the FCONT assertions never run
            ' on partial data. Dispose removes these rows by id_header 9101 and by the account.
            Assert.True(classMySQL.ExecutarParametros(comando, True) > 0)
        Next
        ' A caixa Tipo do Arquivo vem desabilitada no designer (Enabled = False): FCONT é escolhido direto.
        Dim frm = AbrirSped("FCONT")
        Dialogos.Responder(pasta)

        frm.btProcessar.PerformClick()

        Assert.StartsWith("CTB.NET: Fim do processamento.", Dialogos.UltimaMensagem)
        Dim linhas = LerArquivo("FCONT_*.txt")
        ' The whole 0000 line is compared, not only its start as in the ECD test.
        Assert.Equal("|0000|LALU|01012016|31122016|EMPRESA DEMONSTRAÇÃO LTDA|11222333000181|SC|250000001|4205407|12345||0|", linhas(0))
        Assert.Equal({"0", "I", "J", "M", "9"}, Blocos(linhas))
        ' Block 0 is not passed here, unlike the ECD test, so only I, J and M closings are checked
        ' along with block 9.
        ConferirContagens(linhas, "I", "J", "M")
        Assert.Contains("|I155|1102.1.01.05.00.0.001||0,00|D|1500,00|1100,00|400,00|D|", linhas)
        ' One I200 comes from header 9101: its id, its date 2016-12-28 written as 28122016, and
        ' the 500,00 total.
        Assert.Equal({"|I200|9101|28122016|500,00|X|"}, Registros(linhas, "I200"))
        Assert.Equal({"|I250|611.01.1.1.01.00.001||500,00|D|||DESPESA TESTE FCONT||",
                      "|I250|211.01.1.1.01.00.001||500,00|C|||DESPESA TESTE FCONT||"}, Registros(linhas, "I250"))
        ' The M030 line carries the 500,00 debit of the account inserted into ctb_apuracao with
        ' tipo E.
        Assert.Contains("|M030|A00|500,00|D|", linhas)
    End Sub

    <Fact>
    Public Sub SpedCadastraAContaSuperiorQueFaltaEAvisa()
        ' uma conta analítica nova, com lançamento, sem a conta superior e sem conta referencial
        classMySQL.ExecutarParametros("insert into ctb.plano_contas (conta,conta_impressao,descricao,grau,tipo,regulatoria,societaria) values ('1102.1.01.05.02.0.001','1102.1.01.05.02.0.001','APLICAÇÃO TESTE',7,'A',1,1)", True)
        ' Entry 9101 uses the new analytic account, so the export meets an account with activity
        ' but no parent. Dispose deletes diario 9101 and every account under 1102.1.01.05.02.
        classMySQL.ExecutarParametros("insert into diario (id,data,tipo,partida,anomes,id_origem) values (9101,'2016-12-28','R','S',201612,0)", True)
        classMySQL.ExecutarParametros("insert into diario_det (id_diario,conta_formatada,valor,descricao_historico_padrao,deb_cred) values (9101,'1102.1.01.05.02.0.001',10,'APLICAÇÃO TESTE','D')", True)
        Dim frm = AbrirSped("SPED")
        Dialogos.Responder(pasta)

        frm.btProcessar.PerformClick()

        ' The exact text is checked, including the empty Conta Receita part and the line breaks.
        Assert.Contains("Atenção: Registro não encontrado no ctb_cadastro_cd:" & vbNewLine & vbNewLine & "Conta: 1102.1.01.05.02.0.001" & vbNewLine & "Conta Receita: " & vbNewLine & "Tipo: A", Dialogos.Mensagens)
        Assert.Contains(Dialogos.Mensagens, Function(m) m.StartsWith("CTB.NET: Existem contas superiores não cadastrada no bloco (I050)."))
        Assert.StartsWith("CTB.NET: Fim do processamento.", Dialogos.UltimaMensagem)
        ' The parent account 1102.1.01.05.02.0.000 did not exist before the click, so this reads
        ' the row the export created. Dispose removes it through the like pattern.
        Dim superior = classMySQL.ConsultarParametros("select descricao, grau, tipo from ctb.plano_contas where conta='1102.1.01.05.02.0.000'", True)
        Assert.Equal("OUTRAS 5 S", superior("descricao").Value & " " & superior("grau").Value & " " & superior("tipo").Value)
        ' The I050 of the new account points to the created parent as its superior account.
        Assert.Contains("|I050|01012016|01|A|8|1102.1.01.05.02.0.001|1102.1.01.05.02.0.000|APLICAÇÃO TESTE|", LerArquivo("SPED_*.txt"))
    End Sub

    <Fact>
    Public Sub SpedComAPastaCanceladaNaoGravaNada()
        ' a última pasta usada fica no registro e o diálogo abre nela
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\WELDAVIK", "CaminhoArquivo", pasta)
        ' The stored folder is set before opening, so the folder dialog starts in pasta.
        Dim frm = AbrirSped("SPED")
        ' A null answer to the folder dialog stands for Cancel.
        Dialogos.Responder(CStr(Nothing))

        frm.btProcessar.PerformClick()

        ' The only message is the folder dialog caption; no end-of-processing message follows.
        Assert.Equal({"Browse For Folder: Informe o caminho de exportação"}, Dialogos.Mensagens)
        Assert.Empty(Directory.GetFiles(pasta))
    End Sub

    <Fact>
    Public Sub ContasDeExclusaoDoFcontIncluiRetiraELimpa()
        Dim frm = AbrirSped("FCONT")
        ' O grupo "Contas FCONT (Exclusões)" vem escondido no designer (Visible = False).
        frm.GroupBox9.Visible = True
        For Each conta In {"611.01.1.1.01.00.001", "615.02.1.1.53.00.001"}
            frm.txtContaFCONT.Text = conta
            ' The societário option is what stores tipo S, as the expected "conta S" pairs show.
            frm.rbSocietario.Checked = True
            frm.btAdd.PerformClick()
        Next
        ' ContasFcont reads temp_conta_fcont for banco_antigo ctb_demo, ordered by account.
        ' Dispose empties that table.
        Assert.Equal({"611.01.1.1.01.00.001 S", "615.02.1.1.53.00.001 S"}, ContasFcont())

        frm.lvConta.Items(0).Selected = True
        ' btDel removes only the selected account, both from the table and from lvConta.
        frm.btDel.PerformClick()
        Assert.Equal({"615.02.1.1.53.00.001 S"}, ContasFcont())
        Assert.Equal(1, frm.lvConta.Items.Count)

        ' btExcluir clears the remaining accounts without needing a selection.
        frm.btExcluir.PerformClick()
        Assert.Empty(ContasFcont())
        Assert.Equal(0, frm.lvConta.Items.Count)
    End Sub

    <Fact>
    Public Sub ManutencaoTornaPositivosOsValoresNegativos()
        classMySQL.ExecutarParametros("insert into diario (id,data,tipo,partida,anomes,id_origem) values (9101,'2016-12-28','R','D',201612,0)", True)
        ' A credit of −80 whose history ends with CR LF. Manutenção must flip the sign and side
        ' and drop the line break.
        classMySQL.ExecutarParametros("insert into diario_det (id_diario,id_conta,conta_formatada,valor,descricao_historico_padrao,deb_cred) values (9101,7,'1102.1.01.05.00.0.001',-80,CONCAT('AJUSTE TESTE',CHAR(13),CHAR(10)),'C')", True)
        ' A negative credit of −50 in saldo_bmp for 11/2016, also to be made positive.
        classMySQL.ExecutarParametros("insert into saldo_bmp (anomes,tipo,id_conta,conta_formatada,grau,debito,credito) values (201611,'R',7,'1102.1.01.05.00.0.001',7,0,-50)", True)
        Dim frm = AbrirSped("SPED")

        frm.btAjuste.PerformClick()

        Assert.Equal("Atenção: Processamento concluído!", Dialogos.UltimaMensagem)
        Dim det = classMySQL.ConsultarParametros("select valor,deb_cred,descricao_historico_padrao from diario_det where id_diario=9101", True)
        ' Worked example: −80 C becomes 80,00 D, and the history loses its CHAR(13) CHAR(10). The
        ' expected strings assume a culture whose decimal separator is the comma.
        Assert.Equal("80,00 D AJUSTE TESTE", Format(det("valor").Value, "0.00") & " " & det("deb_cred").Value & " " & det("descricao_historico_padrao").Value)
        Dim bmp = classMySQL.ConsultarParametros("select debito,credito from saldo_bmp where anomes=201611", True)
        ' The −50 credit becomes a debit of 50,00, and the credit becomes 0,00.
        Assert.Equal("50,00 0,00", Format(bmp("debito").Value, "0.00") & " " & Format(bmp("credito").Value, "0.00"))
    End Sub

    <Fact>
    Public Sub PlanoReferencialListaAsContasSemGrupoSped()
        Dim frm = AbrirSped("SPED")
        frm.btAnalisarContas.PerformClick()
        Dim pesquisa = Programa.Aberto(Of frmPesquisarContaSPED)()
        ' The search form opens with year 2015 and with the plano-referencial update button
        ' hidden.
        Assert.Equal("2015", pesquisa.txtAno.Text)
        Assert.False(pesquisa.btAttPlanoRef.Visible)

        pesquisa.txtAno.Text = "2016"
        pesquisa.btPesquisar.PerformClick()
        ' Each item joins all subitem texts with spaces, so the code, account, description and DRE
        ' group are compared as one string.
        Assert.Equal({"00023 6105.1.00.00.00.0.001 MATERIAL DE EXPEDIENTE DRE"}, Itens(pesquisa.lvConta))

        ' um ano que não tem quatro caracteres é ignorado: a lista fica como estava
        pesquisa.txtAno.Text = "16"
        ' Year "16" has only two characters, so the search is ignored and the single item from
        ' 2016 stays.
        pesquisa.btPesquisar.PerformClick()
        Assert.Equal(1, pesquisa.lvConta.Items.Count)
        ' btNovo clears the list regardless of the year typed.
        pesquisa.btNovo.PerformClick()
        Assert.Equal(0, pesquisa.lvConta.Items.Count)
    End Sub

#End Region

#Region "BMP"

    <Fact>
    Public Sub Bmp12_2016GravaOXmlComOsSaldosEMarcaAsContas()
        Dim frm = AbrirBmp()
        ' Yes answers the confirmation question, then pasta answers the folder dialog, in that
        ' order.
        Dialogos.Responder(MsgBoxResult.Yes, pasta)

        frm.btExportar.PerformClick()

        ' The file name carries the ANEEL code 1234 from CodigoAneel, the company, the 201612
        ' period and an A suffix.
        Dim arquivo = Path.Combine(pasta, "APLBMP1234_DEMO_201612_A.xml")
        Assert.Equal("Concluído.: Arquivo BMP " & pasta & "\APLBMP1234_DEMO_201612_A.xml gerado com sucesso.", Dialogos.UltimaMensagem)
        Dim bmp = XElement.Load(arquivo)
        Assert.Equal("1234", bmp.Element("agente").Element("codigo_empresa").Value)
        Assert.Equal("2016|12", bmp.Element("agente").Element("ano").Value & "|" & bmp.Element("agente").Element("mes").Value)
        ' Each conta element becomes its child values joined with |, in document order.
        Dim contas = bmp.Element("contas").Elements("conta").Select(Function(c) String.Join("|", c.Elements().Select(Function(e) e.Value))).ToArray()
        ' as contas marcadas bmp com movimento em 2016 (até 12/2016 = período 13)
        Assert.Equal({"110210105|2500,00|1350,00|1150,00",
                      "21011|350,00|350,00|0,00",
                      "61011|0,00|1500,00|-1500,00",
                      "61051|350,00|0,00|350,00"}, contas)
        ' débitos = créditos = os lançamentos do ano
        Dim total = classMySQL.ConsultarParametros("select sum(valor) v from diario_det d, diario c where c.id=d.id_diario and year(c.data)=2016 and d.deb_cred='D'", True)
        ' bmp...<debito> is the descendant axis, so it sums every debito element in the file. That
        ' sum must equal all 2016 debit lines of the diário.
        Assert.Equal(CDec(total("v").Value), bmp...<debito>.Sum(Function(e) CDec(e.Value)))
        Assert.Equal(CDec(total("v").Value), bmp...<credito>.Sum(Function(e) CDec(e.Value)))
        ' cada conta exportada fica com bmp_fixo
        Dim fixas = classMySQL.ConsultarParametros("select group_concat(id order by id) ids from ctb.plano_contas where bmp_fixo=1", True)
        ' Only these four ids end up with bmp_fixo = 1. Dispose resets bmp_fixo and data_bmp for
        ' the whole plan.
        Assert.Equal("6,14,19,22", fixas("ids").Value.ToString())
    End Sub

    <Fact>
    Public Sub BmpRecusaSemCodigoAneelComDiferencaSemBalanceteESemPasta()
        Dim frm = AbrirBmp()

        ' código ANEEL não configurado
        classMySQL.ExecutarParametros("delete from configuracoes where nome='ANEEL.codigo'", True)
        ' The ANEEL code row was just deleted, so the click must stop with the
        ' required-information message.
        frm.btExportar.PerformClick()
        Assert.StartsWith("Informação requerida.: É necessário configurar o código ANEEL antes de continuar.", Dialogos.UltimaMensagem)
        ' The code is put back before the next check; otherwise every later click would stop at
        ' the ANEEL check.
        classMySQL.ExecutarParametros(CodigoAneel, True)

        ' 11/2016 sem processar: não há balancete
        frm.dtpMesAno.Value = #11/1/2016#
        ' No is the answer to the question asked on this click; the run then stops because 11/2016
        ' has no processed balances.
        Dialogos.Responder(MsgBoxResult.No)
        frm.btExportar.PerformClick()
        Assert.Equal("Atenção: O Balancete não foi processado na competência 11/2016, execute o processamento antes de continuar.", Dialogos.UltimaMensagem)

        ' débito diferente do crédito
        classMySQL.ExecutarParametros("insert into saldo_bmp (anomes,tipo,id_conta,conta_formatada,conta_impressao,grau,saldo_anterior,debito,credito,saldo_atual) values (201611,'R',7,'1102.1.01.05.00.0.001','1102.1.01.05.00.0.001',7,0,100,40,60)", True)
        Dialogos.Responder(MsgBoxResult.No)
        frm.btExportar.PerformClick()
        Assert.StartsWith("Atenção!: Existem diferenças entre débito/crédito:", Dialogos.UltimaMensagem)
        Assert.Contains("Débito : 100,00", Dialogos.UltimaMensagem)
        Assert.Contains("Crédito: 40,00", Dialogos.UltimaMensagem)

        ' pasta não escolhida
        frm.dtpMesAno.Value = #12/1/2016#
        Dialogos.Responder(MsgBoxResult.Yes, CStr(Nothing))
        frm.btExportar.PerformClick()
        Assert.Equal("Atenção!: Selecione o local onde será salvo o arquivo antes de continuar.", Dialogos.UltimaMensagem)
        ' The constructor emptied pasta, so any file here would come from this test.
        Assert.Empty(Directory.GetFiles(pasta))
    End Sub

#End Region

#Region "Apoio"

    ''' <summary>Exportação > SPED, período 01/01/2016 a 31/12/2016, tipo de arquivo escolhido.</summary>
    Private Function AbrirSped(tipo As String) As frmExportacaoSPEDContab
        principal.SPEDToolStripMenuItem.PerformClick()
        Dim frm = Programa.Aberto(Of frmExportacaoSPEDContab)()
        ' The type is chosen by SelectedItem, which works while the combo box is disabled, so
        ' FCONT can be selected.
        frm.cbTipoArquivo.SelectedItem = tipo
        ' Every SPED test covers the whole of 2016.
        frm.dtpDataInicial.Value = #1/1/2016#
        frm.dtpDataFinal.Value = #12/31/2016#
        Return frm
    End Function

    Private Function AbrirBmp() As frmExportacaoBMP
        principal.BMPToolStripMenuItem1.PerformClick()
        ' Programa.Aberto finds the instance the menu click opened, so the test drives the same
        ' form the user would see.
        Return Programa.Aberto(Of frmExportacaoBMP)()
    End Function

    ''' <summary>
    ''' Os saldos do livro societário (saldo_bmp tipo S) de 12/2016 e do período 13, como
    ''' Relatórios > BMP os processa no mês aberto de dezembro.
    ''' </summary>
    Private Sub ProcessarSaldosSocietarios()
        Dim pgb As New ToolStripProgressBar
        ' The order is fixed: monthly 12/2016 balances, BMP 201612, monthly again with the last
        ' flag True, then BMP 201613. Dispose deletes saldo and saldo_bmp for 201611 to 201613.
        CTB.NET.modLocal.ProcessarSaldoMensal(201612, pgb, "S", #12/1/2016#, #12/31/2016#, False)
        CTB.NET.modLocal.ProcessarBMP(201612, pgb, "S")
        CTB.NET.modLocal.ProcessarSaldoMensal(201612, pgb, "S", #12/1/2016#, #12/31/2016#, True)
        CTB.NET.modLocal.ProcessarBMP(201613, pgb, "S")
        ' Messages raised by processing are cleared so that the export's own messages are the only
        ' ones asserted afterwards.
        Dialogos.Limpar()
    End Sub

    ''' <summary>As linhas do único arquivo gravado na pasta.</summary>
    Private Function LerArquivo(padrao As String) As String()
        Dim arquivos = Directory.GetFiles(pasta, padrao)
        ' Fails when there is no output file or more than one.
        Assert.Single(arquivos)
        Return File.ReadAllLines(arquivos(0))
    End Function

    Private Shared Function Registros(linhas As String(), registro As String) As String()
        Return linhas.Where(Function(l) l.StartsWith("|" & registro)).ToArray()
    End Function

    ''' <summary>Os blocos do arquivo, na ordem.</summary>
    Private Shared Function Blocos(linhas As String()) As String()
        ' Takes the character after the leading pipe, so "|I250|…" yields "I". Distinct then gives
        ' each block once.
        Return linhas.Select(Function(l) l.Substring(1, 1)).Distinct().ToArray()
    End Function

    ''' <summary>
    ''' O encerramento (x990) de cada bloco dado e o 9990 contam as linhas do bloco, o 9900 conta
    ''' cada registro, o 9999 e [QTDE_TOTAL_LINHA] (I030, J900) o arquivo todo.
    ''' </summary>
    Private Shared Sub ConferirContagens(linhas As String(), ParamArray blocosComEncerramento As String())
        For Each bloco In blocosComEncerramento
            ' Worked example: if block J has six lines, including J990 itself, the only J990 must
            ' be "|J990|6|".
            Assert.Equal({"|" & bloco & "990|" & Registros(linhas, bloco).Length & "|"}, Registros(linhas, bloco & "990"))
        Next
        Assert.Equal({"|9990|" & Registros(linhas, "9").Length & "|"}, Registros(linhas, "9990"))
        ' Groups lines by register name (the field after the first pipe). Each distinct register
        ' needs a 9900 line with its exact count, including the 9900 register counting itself.
        For Each grupo In linhas.GroupBy(Function(l) l.Split("|"c)(1))
            Assert.Contains("|9900|" & grupo.Key & "|" & grupo.Count() & "|", linhas)
        Next
        ' The number of 9900 lines must equal the number of distinct registers, so no extra or
        ' duplicate 9900 line is allowed.
        Assert.Equal(linhas.GroupBy(Function(l) l.Split("|"c)(1)).Count(), Registros(linhas, "9900|").Length)
        Assert.Equal("|9999|" & linhas.Length & "|", linhas.Last())
        Assert.DoesNotContain(linhas, Function(l) l.Contains("[QTDE_TOTAL_LINHA]"))
        ' Every I030 and J900 must contain the file's total line count between pipes, since no
        ' placeholder may remain.
        Assert.All(Registros(linhas, "I030").Concat(Registros(linhas, "J900")), Sub(l) Assert.Contains("|" & linhas.Length & "|", l))
    End Sub

    ''' <summary>Um I200 por lançamento de 2016 e um I250 por linha, com os mesmos débitos e créditos.</summary>
    Private Shared Sub ConferirLancamentos(linhas As String(), i250 As String())
        ' Counts distinct entries, detail lines, and debit and credit totals over all 2016 diário
        ' rows, for comparison with I200 and I250.
        Dim rs = classMySQL.ConsultarParametros("select count(distinct c.id) lanctos, count(*) linhas, sum(if(deb_cred='D',valor,0)) deb, sum(if(deb_cred='C',valor,0)) cred from diario c, diario_det d where c.id=d.id_diario and year(c.data)=2016", True)
        Assert.Equal(CInt(rs("lanctos").Value), Registros(linhas, "I200").Length)
        Assert.Equal(CInt(rs("linhas").Value), i250.Length)
        ' Splitting "|I250|conta||500,00|D|…" by pipe puts the value at index 4 and the D or C
        ' side at index 5. CDec reads "500,00" in the current culture.
        Dim soma = Function(lado As String) i250.Select(Function(l) l.Split("|"c)).Where(Function(c) c(5) = lado).Sum(Function(c) CDec(c(4)))
        Assert.Equal(CDec(rs("deb").Value), soma("D"))
        Assert.Equal(CDec(rs("cred").Value), soma("C"))
    End Sub

    Private Shared Function ContasFcont() As String()
        ' Only rows with banco_antigo ctb_demo count, ordered by account so the comparisons are
        ' stable.
        Dim rs = classMySQL.ConsultarParametros("select conta, tipo from temp_conta_fcont where banco_antigo='ctb_demo' order by conta", True)
        Dim lista As New List(Of String)
        Do While Not rs.EOF
            lista.Add(rs("conta").Value & " " & rs("tipo").Value)
            rs.MoveNext()
        Loop
        Return lista.ToArray()
    End Function

    Private Shared Function Itens(lv As ListView) As String()
        ' Flattens each list item into its subitem texts joined by spaces, first column included.
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

#End Region

End Class
