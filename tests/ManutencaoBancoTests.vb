Imports System.IO
Imports System.Security.Cryptography
Imports Xunit
Imports CTB.NET
Imports Modulos

''' <summary>
''' Back-up e restauração do banco (mysqldump.exe e mysql.exe substitutos), assistência remota,
''' atualização automática, Gerar update.dat, pré-definições dos web services e proxy, com o
''' servidor substituto de stubs/servidor (ou um montado pelo teste) apontado por CTBNET_SERVIDOR.
''' </summary>
Public Class ManutencaoBancoTests
    Implements IDisposable

    ''' <summary>
    ''' File name of the remote-assistance program; the assistance test deletes it from the program
    ''' folder, expects it to be downloaded from the TeamViewerQS folder of servidorStubs, and
    ''' Dispose deletes it again.
    ''' </summary>
    Private Const Assistencia As String = "TeamViewerQS_pt-YOUR_APP_ID.exe"
    ''' <summary>
    ''' Program folder without a trailing separator; the executables, update.dat, version.dat and
    ''' the Rel reports are read or written here by the program under test.
    ''' </summary>
    Private ReadOnly pastaPrograma As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
    ''' <summary>
    ''' Four levels up from the output folder, then stubs/servidor: the default update and
    ''' web-service server that every test starts with.
    ''' </summary>
    Private ReadOnly servidorStubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "servidor"))
    ''' <summary>
    ''' Scratch folder for dumps, moved executables and ad hoc servers; the constructor empties it
    ''' and Dispose removes it.
    ''' </summary>
    Private ReadOnly pasta As String = Path.Combine(Path.GetTempPath(), "ctbnet-manutencao")
    Private ReadOnly principal As frmPrincipal

    ''' <summary>
    ''' xUnit builds one instance per test, so each test gets an empty scratch folder, the default
    ''' server and a fresh login; the server is set before Entrar because CTBNET_SERVIDOR is read
    ''' when the program starts.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(pasta)
        Servidor(servidorStubs)
        principal = Programa.Entrar()
    End Sub

    ''' <summary>
    ''' File.Delete ignores a file that does not exist, so this list can name files that only some
    ''' tests create.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        Environment.SetEnvironmentVariable("CTBNET_SERVIDOR", Nothing)
        For Each arquivo In {Assistencia, "TeamViewerQS.log", "update.dat", "version.dat", "LEIAME-teste.txt", "LEIAME-teste.txt.old", "Rel/novo-teste.rpt"}
            File.Delete(Path.Combine(pastaPrograma, arquivo))
        Next
        Directory.Delete(pasta, True)
    End Sub

    ' O servidor de atualizações e dos web services, como CTBNET_SERVIDOR o aponta ao iniciar o programa.
    Private Sub Servidor(ByVal strPasta As String)
        Environment.SetEnvironmentVariable("CTBNET_SERVIDOR", New Uri(strPasta & "/").AbsoluteUri)
        ' The web-service address is derived from the same server address, so switching servers in
        ' the middle of a test also moves the web services.
        CTB.NET.modLocal.strWebServicesPath = AutoUpdate.EnderecoServidor() & "webservice/"
    End Sub

    ''' <summary>
    ''' Runs a parameterized query and returns the first column of the first row, or Nothing when
    ''' there are no rows; callers convert the value with CLng or compare it directly.
    ''' </summary>
    Private Shared Function Valor(ByVal sql As String, ParamArray valores As Object()) As Object
        Dim rs = classMySQL.ConsultarParametros(sql, True, valores)
        Return If(rs.EOF, Nothing, rs.Fields(0).Value)
    End Function

    ''' <summary>
    ''' MD5 of the file contents as lowercase hex without dashes (bytes AB 01 become "ab01"), the
    ''' form used after the ";" in update.dat lines.
    ''' </summary>
    Private Shared Function Hash(ByVal arquivo As String) As String
        Using algoritmo = MD5.Create(), fs = File.OpenRead(arquivo)
            Return BitConverter.ToString(algoritmo.ComputeHash(fs)).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

#Region "Back-up e restauração"

    ' Quantas linhas tem cada tabela da empresa.
    Private Shared Function Contagens() As Dictionary(Of String, Long)
        ' Table names are collected first and counted afterwards; ToList snapshots the keys so
        ' that the loop can write counts into the dictionary it iterates.
        Dim tabelas As New Dictionary(Of String, Long)
        ' Only the ctb_demo schema is listed, so an empty database yields an empty dictionary,
        ' which is what the restore test checks after dropping it.
        Dim rs = classMySQL.ConsultarParametros("select table_name from information_schema.tables where table_schema = 'ctb_demo' order by 1", True)
        Do While Not rs.EOF
            tabelas(rs.Fields(0).Value.ToString()) = 0
            rs.MoveNext()
        Loop
        For Each tabela In tabelas.Keys.ToList()
            ' The table name comes from information_schema and is quoted with backticks.
            tabelas(tabela) = CLng(Valor("select count(*) from `ctb_demo`.`" & tabela & "`"))
        Next
        Return tabelas
    End Function

    <Fact>
    Public Sub BackupDaEmpresaRestauradoNumBancoVazio()
        ' The counts per table serve as the reference; the final Assert.Equal compares every table
        ' name and count after the restore.
        Dim antes = Contagens()
        Assert.True(antes("diario_det") > 0)

        ' By default the backup form selects the company database with every table checked, one
        ' checked item per table counted above.
        principal.CriarBackupToolStripMenuItem.PerformClick()
        Dim frmBackup = Programa.Aberto(Of frmMySqlBackUp)()
        Assert.True(frmBackup.rbBancoEmpresa.Checked)
        Assert.Equal(antes.Count, frmBackup.listTabelas.CheckedItems.Count)
        ' The answer is queued before the click, so the folder dialog opened by Executar receives
        ' the scratch folder.
        Dialogos.Responder(pasta)
        frmBackup.btExecutar.PerformClick()
        Assert.EndsWith("Back-up realizado com sucesso!", Dialogos.UltimaMensagem)
        ' Single fails if the backup wrote no file or more than one file whose name starts with
        ' "DEMO ".
        Dim arquivo = Directory.GetFiles(pasta, "DEMO *.sql").Single()
        Assert.Contains("CREATE TABLE `diario_det`", File.ReadAllText(arquivo))
        frmBackup.Close()

        ' a empresa perde tudo: o banco fica vazio
        classMySQL.Executar("DROP DATABASE `ctb_demo`")
        ' The database is recreated empty and selected again, because dropping it leaves the
        ' connection without a current schema.
        classMySQL.Executar("CREATE DATABASE `ctb_demo` DEFAULT CHARACTER SET latin1")
        classMySQL.Executar("USE `ctb_demo`")
        Assert.Empty(Contagens())

        principal.RestaurarBackupToolStripMenuItem.PerformClick()
        Dim frmRestore = Programa.Aberto(Of frmMySqlRestore)()
        Assert.True(frmRestore.rbBancoEmpresa.Checked)
        ' Queued for the file picker opened by btProcurarArquivo; the next assert checks that the
        ' chosen path reached the text box.
        Dialogos.Responder(arquivo)
        frmRestore.btProcurarArquivo.PerformClick()
        Assert.Equal(arquivo, frmRestore.txtArquivoSql.Text)
        frmRestore.btRestaurar.PerformClick()
        Assert.EndsWith("Back-Up restaurado com sucesso!", Dialogos.UltimaMensagem)
        Assert.Equal(antes, Contagens())
    End Sub

    <Fact>
    Public Sub SemOsProgramasDoMySqlBackupERestauracaoAvisamENaoDizemQueFizeram()
        ' A file name in the same "DEMO date time.sql" form the backup produces, so the restore
        ' form accepts it; its content is never executed.
        Dim arquivo = Path.Combine(pasta, "DEMO 20161231 120000.sql")
        File.WriteAllText(arquivo, "select 1;")
        ' The dump and client executables are moved out of the program folder; the Finally block
        ' moves them back even when an assert fails, otherwise later tests would lose them.
        For Each exe In {"mysqldump.exe", "mysql.exe"}
            File.Move(Path.Combine(pastaPrograma, exe), Path.Combine(pasta, exe))
        Next
        Try
            principal.CriarBackupToolStripMenuItem.PerformClick()
            Programa.Aberto(Of frmMySqlBackUp)().btExecutar.PerformClick()
            Assert.Contains("O arquivo `mysqldump.exe` não foi encontrado na pasta do sistema.", Dialogos.UltimaMensagem)

            principal.RestaurarBackupToolStripMenuItem.PerformClick()
            Dim frmRestore = Programa.Aberto(Of frmMySqlRestore)()
            Dialogos.Responder(arquivo)
            frmRestore.btProcurarArquivo.PerformClick()
            ' Clearing first lets the count of one prove that the restore shows only the
            ' missing-program message and no success message.
            Dialogos.Limpar()
            frmRestore.btRestaurar.PerformClick()
            Assert.Equal(1, Dialogos.Mensagens.Count)
            Assert.Contains("O arquivo `mysql.exe` não foi encontrado na pasta do sistema.", Dialogos.UltimaMensagem)
        Finally
            For Each exe In {"mysqldump.exe", "mysql.exe"}
                File.Move(Path.Combine(pasta, exe), Path.Combine(pastaPrograma, exe))
            Next
        End Try
    End Sub

#End Region

#Region "Assistência remota"

    <Fact>
    Public Sub AssistenciaRemotaBaixadaDoServidorEIniciada()
        ' Both the program and its log are removed, so the first click follows the download path
        ' and the log can only appear through a new launch.
        Dim exe = Path.Combine(pastaPrograma, Assistencia)
        Dim log = Path.Combine(pastaPrograma, "TeamViewerQS.log")
        File.Delete(exe)
        File.Delete(log)

        ' sem o programa: o usuário aceita baixar, e o programa baixado é iniciado
        Dialogos.Responder(MsgBoxResult.Yes)
        ' With Yes queued, the missing-program prompt is answered, the program is downloaded and
        ' started; the download form must be closed afterwards.
        principal.MenuAjudaSolicitarAssistenciaRemota.PerformClick()
        Assert.Contains("não existe na pasta do sistema", Dialogos.Mensagens(0))
        ' The downloaded file must be byte-identical to the copy on the server, compared by MD5.
        Assert.Equal(Hash(Path.Combine(servidorStubs, "TeamViewerQS", Assistencia)), Hash(exe))
        ' The program starts in its own process, so the test polls until it writes its log.
        Assert.True(Dialogos.EsperarAte(Function() File.Exists(log)))
        Assert.Null(Programa.Aberto(Of frmDownload)())

        ' com o programa: só o inicia
        File.Delete(log)
        ' When the program is already present, no prompt is shown, so the message list must stay
        ' empty.
        Dialogos.Limpar()
        principal.MenuAjudaSolicitarAssistenciaRemota.PerformClick()
        Assert.True(Dialogos.EsperarAte(Function() File.Exists(log)))
        Assert.Contains("Assistência remota (substituto do TeamViewer QuickSupport) iniciada", File.ReadAllText(log))
        Assert.Empty(Dialogos.Mensagens)

        ' sem o programa e sem baixar
        File.Delete(exe)
        ' Refusing the download ends in the error message, and nothing is written to the program
        ' folder.
        Dialogos.Responder(MsgBoxResult.No)
        principal.MenuAjudaSolicitarAssistenciaRemota.PerformClick()
        Assert.Contains("Ocorreu um erro ao iniciar a assistência remota!", Dialogos.UltimaMensagem)
        Assert.False(File.Exists(exe))
    End Sub

#End Region

#Region "Atualização automática"

    ' Como Ajuda > Verificar Atualizações... (o menu lê o nome do assembly de entrada, que no
    ' executor de testes não há): o programa é o CTBNET.
    Private Sub VerificarAtualizacoes()
        ' The current result is reset to "" so that the "S", "N" or "E" asserted afterwards comes
        ' from this run; the check is considered finished when the main form's timer is switched
        ' off, which the final wait polls for.
        AutoUpdate.modPrincipal.strAssemblyName = "CTBNET"
        AutoUpdate.modPrincipal.strNomeSistema = CTB.NET.modLocal.nomeSistema
        AutoUpdate.modPrincipal.strAtualizacaoDisponivel = ""
        principal.TimerCheckUpdate.Enabled = True
        AutoUpdate.modPrincipal.bolVerificacaoInicial = False
        AutoUpdate.modPrincipal.IniciaVerificacao("S")
        Assert.True(Dialogos.EsperarAte(Function() Not principal.TimerCheckUpdate.Enabled))
    End Sub

    <Fact>
    Public Sub GerarUpdateDatListaOsArquivosEAVersao()
        ' The menu writes update.dat and version.dat into the program folder, and Dispose deletes
        ' both.
        principal.GerarUpdatedatToolStripMenuItem.PerformClick()

        Assert.Contains("Arquivos update.dat e version.dat gerados em", Dialogos.UltimaMensagem)
        ' a versão do programa em execução (o executável de entrada)
        Assert.Equal(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString(), File.ReadAllText(Path.Combine(pastaPrograma, "version.dat")))
        Dim linhas = File.ReadAllLines(Path.Combine(pastaPrograma, "update.dat"))
        ' Each update.dat line is "relative path;md5", with "/" separating subfolders, as the Rel
        ' report shows.
        Assert.Contains("CTBNET.exe;" & Hash(Path.Combine(pastaPrograma, "CTBNET.exe")), linhas)
        Assert.Contains("Rel/relBMP.rpt;" & Hash(Path.Combine(pastaPrograma, "Rel", "relBMP.rpt")), linhas)
        ' The two generated files do not list themselves.
        Assert.DoesNotContain(linhas, Function(l) l.StartsWith("update.dat;") OrElse l.StartsWith("version.dat;"))
    End Sub

    <Fact>
    Public Sub AtualizacaoOferecidaAplicadaEOProgramaReiniciado()
        ' a versão 99 publicada: um arquivo mudou, um é novo e o CTBNET.exe é o mesmo (não é baixado)
        Dim pastaServidor = Path.Combine(pasta, "servidor")
        ' Published files sit in a folder named after the assembly name that VerificarAtualizacoes
        ' sets, "CTBNET".
        Dim publicados = Path.Combine(pastaServidor, "CTBNET")
        Directory.CreateDirectory(Path.Combine(publicados, "Rel"))
        File.WriteAllText(Path.Combine(pastaPrograma, "LEIAME-teste.txt"), "versão antiga")
        File.WriteAllText(Path.Combine(publicados, "LEIAME-teste.txt"), "versão 99")
        File.WriteAllText(Path.Combine(publicados, "Rel", "novo-teste.rpt"), "Relatório novo")
        ' Version 99 is higher than the running one, so an update is offered.
        File.WriteAllText(Path.Combine(publicados, "version.dat"), "99.0.0.0")
        ' CTBNET.exe is listed with the local hash, so it matches and is skipped, which is why no
        ' CTBNET.exe.old appears; the other two entries differ from or are missing in the program
        ' folder.
        File.WriteAllLines(Path.Combine(publicados, "update.dat"), {
            "CTBNET.exe;" & Hash(Path.Combine(pastaPrograma, "CTBNET.exe")),
            "LEIAME-teste.txt;" & Hash(Path.Combine(publicados, "LEIAME-teste.txt")),
            "Rel/novo-teste.rpt;" & Hash(Path.Combine(publicados, "Rel", "novo-teste.rpt"))})
        Servidor(pastaServidor)
        ' O reinício (Application.Restart) inicia de novo o executável de entrada, aqui o executor de
        ' testes: sem a pasta de trabalho, que é apagada, o Mono não consegue iniciá-lo e o pedido falha.
        Dim dirAnterior = Environment.CurrentDirectory
        ' The working folder is created and then deleted, so it no longer exists when the restart
        ' is attempted.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(pasta, "cwd")).FullName
        Directory.Delete(Environment.CurrentDirectory)
        Try
            VerificarAtualizacoes()
        Finally
            ' Restored in Finally so that later tests run with a valid working folder.
            Environment.CurrentDirectory = dirAnterior
        End Try

        Assert.Equal("S", AutoUpdate.modPrincipal.strAtualizacaoDisponivel)
        Assert.Contains("Existem atualizações disponíveis!", Dialogos.Mensagens(0))
        Assert.Equal("versão 99", File.ReadAllText(Path.Combine(pastaPrograma, "LEIAME-teste.txt")))
        ' The replaced file is kept beside the new one with a ".old" suffix.
        Assert.Equal("versão antiga", File.ReadAllText(Path.Combine(pastaPrograma, "LEIAME-teste.txt.old")))
        Assert.Equal("Relatório novo", File.ReadAllText(Path.Combine(pastaPrograma, "Rel", "novo-teste.rpt")))
        Assert.False(File.Exists(Path.Combine(pastaPrograma, "CTBNET.exe.old")))
        ' The restart fails, so the run ends with this message rather than with the program
        ' closing.
        Assert.Contains("O sistema foi atualizado, mas não pôde ser reiniciado.", Dialogos.UltimaMensagem)
    End Sub

    <Fact>
    Public Sub VerificarAtualizacoesSemAtualizacaoOuSemServidor()
        ' o servidor substituto publica a versão do programa
        VerificarAtualizacoes()
        ' The default server publishes the running version, so the result is "N".
        Assert.Equal("N", AutoUpdate.modPrincipal.strAtualizacaoDisponivel)
        Assert.EndsWith("O sistema já está atualizado!", Dialogos.UltimaMensagem)

        ' A folder that is never created, so the server cannot be reached and the result is "E".
        Servidor(Path.Combine(pasta, "nenhum"))
        VerificarAtualizacoes()
        Assert.Equal("E", AutoUpdate.modPrincipal.strAtualizacaoDisponivel)
        Assert.Contains("Ocorreu um erro ao verificar se existem atualizações disponíveis!", Dialogos.UltimaMensagem)
    End Sub

#End Region

#Region "Pré-definições"

    ' Volta o plano referencial da empresa DEMO e tira as transferências e as contas incluídas.
    Private Shared Sub RestaurarPlanoReferencial(ByVal ultimaConta As Long)
        ' Puts back the baseline of three referential accounts that the web-service test expects
        ' before loading, and removes every plan account with an id above the one recorded before
        ' the test, which assumes that new accounts get higher ids.
        classMySQL.Executar("delete from ctb.transferencia_atividade")
        classMySQL.Executar("delete from ctb.transferencia_atv_soma")
        classMySQL.ExecutarParametros("delete from ctb.plano_contas where id > ?", True, ultimaConta)
        classMySQL.Executar("delete from ctb.plano_contas_referencial")
        classMySQL.Executar("insert into ctb.plano_contas_referencial (id, id_empresa, descricao, somatorio, tipo) values " &
                            "('1.1.01.0', 0, 'DISPONIBILIDADES', 'N', 'BP'), ('2.1.01.0', 0, 'FORNECEDORES', 'N', 'BP'), ('3.01.0', 0, 'RECEITA OPERACIONAL', 'N', 'DRE')")
    End Sub

    <Fact>
    Public Sub PreDefinicoesCarregadasDosWebServices()
        ' The highest account id is taken before the update adds accounts, so the cleanup can
        ' remove exactly the ones added.
        Dim ultimaConta = CLng(Valor("select max(id) from ctb.plano_contas"))
        Try
            principal.AtualizarPrédefiniçõesToolStripMenuItem.PerformClick()
            Dim frm = Programa.Aberto(Of frmAtualizarPreDefinicoes)()

            ' nenhuma marcada
            frm.chkTransfAtividades.Checked = False
            ' With both boxes cleared, Atualizar only warns and changes nothing.
            frm.chkPlanoContasReferencial.Checked = False
            frm.btAtualizar.PerformClick()
            Assert.Contains("Selecione pelo menos uma pré-definição para atualizar!", Dialogos.UltimaMensagem)

            ' sem os web services nada muda
            frm.chkTransfAtividades.Checked = True
            frm.chkPlanoContasReferencial.Checked = True
            ' An unreachable server: the confirmation is message 0, then one error per checked
            ' pre-definition, and the table keeps its three rows.
            Servidor(Path.Combine(pasta, "nenhum"))
            Dialogos.Limpar()
            frm.btAtualizar.PerformClick()
            Assert.Contains("Ocorreu um erro ao atualizar os dados de `Transferência para Atividades`!", Dialogos.Mensagens(1))
            Assert.Contains("Ocorreu um erro ao atualizar os dados de `Plano de Contas Referencial`!", Dialogos.Mensagens(2))
            Assert.Equal(3L, CLng(Valor("select count(*) from ctb.plano_contas_referencial")))

            Servidor(servidorStubs)
            Dialogos.Limpar()
            frm.btAtualizar.PerformClick()
            ' The first message is the confirmation, which is answered by default, then one
            ' completion message for each pre-definition, in this order.
            Assert.Equal({"Atenção: As pré-definições selecionadas serão substituídas pelas publicadas." & vbNewLine & vbNewLine & "Deseja continuar?",
                          "Atenção: Atualização de Def. de Transferência p/ Atividades concluída.",
                          "Atenção: Atualização de Def. de Plano de Contas Referencial concluída."}, Dialogos.Mensagens)
            Assert.Equal(11L, CLng(Valor("select count(*) from ctb.plano_contas_referencial")))
            Assert.Equal("RESULTADO DO EXERCÍCIO|S|DRE|9,10", Valor("select concat_ws('|', descricao, somatorio, tipo, calculo) from ctb.plano_contas_referencial where id = '11'"))
            ' as contas das atividades e das transferências que faltavam foram incluídas no plano de contas
            Assert.Equal("MATERIAL - ATIVIDADE DE DISTRIBUIÇÃO|2|S", Valor("select concat_ws('|', descricao, grau, tipo) from ctb.plano_contas where conta = '6105.3.00.00.00.0.000'"))
            Assert.Equal(2L, CLng(Valor("select count(*) from ctb.transferencia_atividade")))
            Assert.Equal("6105.3.00.00.00.0.001|6105.4.00.00.00.0.001|TRANSFERÊNCIA DE MATERIAL PARA A DISTRIBUIÇÃO",
                         Valor("select concat_ws('|', d.conta, c.conta, t.descricao_transferencia) from ctb.transferencia_atividade t " &
                               "join ctb.plano_contas d on d.id = t.id_conta_debito join ctb.plano_contas c on c.id = t.id_conta_credito where t.conta_impressao = '6105.3'"))
            ' The credit account of the 6105.4 transfer is the existing account with id 23.
            Assert.Equal(23L, CLng(Valor("select id_conta_credito from ctb.transferencia_atividade where conta_impressao = '6105.4'")))
            Assert.Equal("6105.4.00.00.00.0.000|6105.4|6105.X", Valor("select concat_ws('|', p.conta, s.conta_adm, s.conta_lancto) from ctb.transferencia_atv_soma s join ctb.plano_contas p on p.id = s.id_conta_adm"))
        Finally
            RestaurarPlanoReferencial(ultimaConta)
        End Try
    End Sub

    <Fact>
    Public Sub PesquisaContasSpedAtualizaOPlanoReferencialVazio()
        Dim ultimaConta = CLng(Valor("select max(id) from ctb.plano_contas"))
        Try
            ' With the referential plan empty, the search window shows the button that loads it.
            classMySQL.Executar("delete from ctb.plano_contas_referencial")
            principal.SPEDToolStripMenuItem.PerformClick()
            Programa.Aberto(Of frmExportacaoSPEDContab)().btAnalisarContas.PerformClick()
            Dim frm = Programa.Aberto(Of frmPesquisarContaSPED)()
            Assert.True(frm.btAttPlanoRef.Visible)

            frm.btAttPlanoRef.PerformClick()

            Assert.EndsWith("Atualização de Def. de Plano de Contas Referencial concluída.", Dialogos.UltimaMensagem)
            Assert.Equal("DISPONIBILIDADES", Valor("select descricao from ctb.plano_contas_referencial where id = '3'"))
        Finally
            RestaurarPlanoReferencial(ultimaConta)
        End Try
    End Sub

#End Region

#Region "Proxy"

    <Fact>
    Public Sub ProxyGravadoELidoDeVolta()
        Const chave As String = "Software\New Service System\CTB.NET\Proxy"
        Try
            principal.ConfiguraçõesDeProxyToolStripMenuItem.PerformClick()
            Dim frm = Programa.Aberto(Of frmConfiguracoesProxy)()
            ' With no stored key, the proxy starts inactive and the host box disabled.
            Assert.False(frm.chkProxyAtivo.Checked)
            Assert.False(frm.txtHost.Enabled)

            frm.chkProxyAtivo.Checked = True
            ' Saving an active proxy with an empty host and port gives a message that names both
            ' fields.
            frm.btSalvar.PerformClick()
            Assert.Contains("Servidor", Dialogos.UltimaMensagem)
            Assert.Contains("Porta", Dialogos.UltimaMensagem)

            frm.txtHost.Text = "127.0.0.1"
            frm.txtPorta.Text = "3128"
            frm.txtUsuario.Text = "proxyuser"
            frm.txtSenha.Text = "s3nh@"
            frm.btSalvar.PerformClick()
            Assert.EndsWith("Configurações de proxy gravadas com sucesso!", Dialogos.UltimaMensagem)
            ' After a successful save the form closes itself.
            Assert.Null(Programa.Aberto(Of frmConfiguracoesProxy)())

            Assert.True(CTB.NET.modLocal.GetProxyStatus())
            Assert.Equal("127.0.0.1", CTB.NET.modLocal.GetProxyHost())
            Assert.Equal("3128", CTB.NET.modLocal.GetProxyPort())
            Assert.Equal("proxyuser", CTB.NET.modLocal.GetProxyUser())
            Assert.Equal("s3nh@", CTB.NET.modLocal.GetProxyPass())
            ' The getters return the plain password, but the registry value differs from it, so
            ' the password is not stored as typed.
            Assert.NotEqual("s3nh@", My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & chave, "ProxyPassword", ""))

            principal.ConfiguraçõesDeProxyToolStripMenuItem.PerformClick()
            frm = Programa.Aberto(Of frmConfiguracoesProxy)()
            Assert.True(frm.chkProxyAtivo.Checked)
            Assert.Equal({"127.0.0.1", "3128", "proxyuser", "s3nh@"}, {frm.txtHost.Text, frm.txtPorta.Text, frm.txtUsuario.Text, frm.txtSenha.Text})
        Finally
            ' False makes the delete a no-op if the key was never created.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(chave, False)
        End Try
    End Sub

#End Region

    <Fact>
    Public Sub BackupDiarioFeitoAoEntrarQuandoConfigurado()
        ' The automatic backup writes into a backup folder inside the program folder; it is
        ' removed beforehand so the files found afterwards come from this login.
        Dim pastaBackup = Path.Combine(pastaPrograma, "backup")
        If Directory.Exists(pastaBackup) Then Directory.Delete(pastaBackup, True)
        classPrincipal.SetConfig("sistema.backup.backupAutomatico", "Boolean", True)
        Try
            ' A second login with the setting enabled runs the backup at startup.
            Programa.Entrar()

            Dim arquivos = Directory.GetFiles(pastaBackup, "*.dds").Select(Function(a) Path.GetFileName(a)).ToList()
            ' One file for the company database and one for the main database, each starting with
            ' its prefix.
            Assert.Contains(arquivos, Function(a) a.StartsWith("CTB_DEMO "))
            Assert.Contains(arquivos, Function(a) a.StartsWith("CTB "))
            ' o .dds é o dump compactado: descompactado, é o SQL do banco da empresa
            Dim dds = Directory.GetFiles(pastaBackup, "CTB_DEMO *.dds").First()
            ' The .dds file is decompressed into the scratch folder, which Dispose removes.
            classPrincipal.DescompactarArquivos(dds, Path.Combine(pasta, "empresa.sql"), False)
            Assert.Contains("CREATE TABLE `diario`", File.ReadAllText(Path.Combine(pasta, "empresa.sql")))
        Finally
            ' The setting is switched off again so that logins in other tests do not run a backup.
            classPrincipal.SetConfig("sistema.backup.backupAutomatico", "Boolean", False)
            If Directory.Exists(pastaBackup) Then Directory.Delete(pastaBackup, True)
        End Try
    End Sub

End Class
