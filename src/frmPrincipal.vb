Imports System.IO
Imports ADODB
Imports AutoUpdate
Imports GemBox.Spreadsheet
Imports Apoio.UI

Imports Modulos.classPrincipal
Imports Modulos.classMySQL
''' <summary>
''' Main window. Load gates startup on the database version, sets up the open period, can back up
''' both databases and starts the update check. The remaining handlers each open a form non-modally,
''' owned by this window.
''' </summary>
Public Class frmPrincipal
    ''' <summary>
    ''' Optional company logo drawn at the bottom-left by the Paint handler. When it is Nothing only
    ''' the fixed images are drawn. It is public, so other code can set it, and a new value shows on
    ''' the next repaint.
    ''' </summary>
    Public logoEmpresa As Image

    ''' <summary>
    ''' Returns 2 when the current database holds any of the four bmp_* tables, otherwise 1. A
    ''' failed query, or a clock before the fixed cutoff, also gives 1. Load and TrocarEmpresa treat
    ''' anything but 1 as incompatible and end the process.
    ''' </summary>
    Public Function GetDatabaseVersion() As Integer
        Dim strSQL As String = ""
        Dim rst As New Recordset

        ' Before the cutoff the schema query is skipped and the method falls through to return 1.
        If Now() > DateSerial(2019, 1, 1) Then
            strSQL = "SELECT `TABLE_NAME` "
            strSQL = strSQL & "FROM `information_schema`.`TABLES` "
            ' strBancoDados is spliced into the literal, so the check targets whatever database is
            ' current at call time.
            strSQL = strSQL & "WHERE `TABLE_SCHEMA` = '" & strBancoDados & "' "
            strSQL = strSQL & "AND `TABLE_NAME` IN ('bmp_2', 'bmp_f', 'bmp_r', 'bmp_s') "
            If Consultar(strSQL, rst) Then
                ' Example: if only bmp_2 exists the query returns one row, RecordCount is 1 and
                ' the result is 2.
                If rst.RecordCount = 0 Then
                    Return 1
                Else
                    Return 2
                End If
            End If
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Order matters here: the regional dialog runs before the version check, and the open period
    ''' is read before the schema updates, backup and menu changes. An incompatible database ends
    ''' the process before anything is traced or backed up.
    ''' </summary>
    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strDataBase As String

        ' Stopped first so no tick can act on a stale update flag before the flag is reset further
        ' down.
        If TimerCheckUpdate.Enabled Then
            TimerCheckUpdate.Enabled = False
        End If

        Try
            ' A failure here is ignored so startup continues.
            SpreadsheetInfo.SetLicense(Crypt("ÅÔÆÖ­ÆÔ¸×­¶Ò·È­´ÅÂÂ"))
        Catch ex As Exception

        End Try

        ' The login form is closed once this window loads.
        frmLogin.Close()
        labelNumeroVersao.Text = Application.ProductVersion

        labelHostname.Text = mySqlHostName

        labelUsername.Text = usuario.nome

        ' Zero means no menu profile, so menu items keep their designer state; a positive profile
        ' id is applied by confMenus.
        If usuario.perfil_menus > 0 Then
            confMenus()
        End If

        ' Modal, so Load waits here until the selection window closes and the version check sees
        ' the resulting state.
        frmSelecionarRegional.ShowDialog(Me)

        ' The window stays disabled while the version check, trace and period setup run, and is
        ' re-enabled once they finish.
        Me.Enabled = False


        ' Only version 1 is accepted. End stops the process at once, without running the form's
        ' closing events.
        If Not (GetDatabaseVersion() = 1) Then
            MsgBox("A versão do banco de dados não é compatível com o Ctb v1!" & vbCrLf & vbCrLf & "Entre em contato com o Helpdesk da Softnorte através do e-mail helpdesk@softnorte.example e mencione esta mensagem.", MsgBoxStyle.Exclamation, Modulos.classPrincipal.strNomeSistema)
            End
        End If

        ' Logged only after the database has passed the version check.
        GravaRastreamento("Entrou no sistema.")

        ' Obtem ano/mes atual.
        strDataBase = GetConfig("ano_mes")
        ' Kept in its raw year-then-month form; the display string below reorders it.
        intAnoMesAberto = strDataBase

        ' Formata para exibicao
        strDataBase = Microsoft.VisualBasic.Right(strDataBase, 2) & "/" & Microsoft.VisualBasic.Left(strDataBase, 4)

        ' Example: a value whose first four characters are the year YYYY and last two the month MM
        ' is shown as MM/YYYY.
        labelMesAbertoValor.Text = strDataBase

        ' Define data inicio e final do periodo aberto.
        DataInicialAberto = CDate("01/" & strDataBase)
        ' The start is day 1 of the open month, with CDate parsing the day-first string under the
        ' current culture. The end is one day before the first of the next month, e.g. day 29 for
        ' month 02 of a leap year and day 31 for month 12.
        DataFinalAberto = DataInicialAberto.AddMonths(1).AddDays(-1)

        ' Verifica se o uso do Plano de Contas é múltiplo ou unico.
        blnPlanoUnico = IIf(GetConfig("plano_contas.unico") = "S", True, False)

        Me.Enabled = True

        ' The system name is copied into the UI library's module so code there can read it.
        Apoio.UI.modLocal.strNomeSistema = nomeSistema

        ' Verifica se o banco de dados do sistema e atualizado.
        atualizaBancoDeDados(Me)
        ' Both schema update routines run on every start, after the version check and before any
        ' backup, with this form passed as owner.
        atualizaBancoDeDadosPrincipal(Me)

        ' The update check is skipped while a debugger is attached, so the timer stays off in that
        ' case.
        If Not System.Diagnostics.Debugger.IsAttached Then
            ' The AutoUpdate module needs the assembly name, system name, company and user set
            ' before IniciaVerificacao runs. The manual check handler repeats this same block.
            AutoUpdate.modPrincipal.strAssemblyName = System.Reflection.Assembly.GetEntryAssembly.GetName.Name
            AutoUpdate.modPrincipal.strNomeSistema = nomeSistema
            AutoUpdate.modPrincipal.intIdEmpresa = intIdEmpresa
            AutoUpdate.modPrincipal.intIdUsuario = usuario.id

            ' Cleared so the timer only reacts to a result from this new check; an empty value
            ' matches no case in the Tick handler.
            strAtualizacaoDisponivel = ""

            TimerCheckUpdate.Enabled = True
            ' True marks an automatic check, so the Tick handler stays silent on N and E results.
            bolVerificacaoInicial = True
            IniciaVerificacao("S")
        End If

        ' User ids 0 and 999 get the maintenance menu. Every other user loses it, and also loses
        ' the 2014 accounting item unless the company id is 302.
        If usuario.id = 0 Or usuario.id = 999 Then
            MenuManutencao.Enabled = True
            MenuManutencao.Visible = True
        Else
            MenuManutencao.Enabled = False
            MenuManutencao.Visible = False
            If intIdEmpresa <> 302 Then
                Contabilidade2014ToolStripMenuItem.Enabled = False
                Contabilidade2014ToolStripMenuItem.Visible = False
            End If
        End If

        ' Verifica se eh necessario criar um backup de seguranca diario
        strDataBase = ""
        ' Runs only when the automatic backup setting is true and the user id is positive, so user
        ' 0 never triggers it.
        If GetConfig("sistema.backup.backupAutomatico", False) And usuario.id > 0 Then
            Dim strSQLCreate As String = ""
            Dim strSQLInsert As String = ""

            Dim strLocalPath As String
            Dim strFilename As String
            Dim strFilenameZipped As String
            Dim intResult As Integer

            Dim strComando As String

            Dim objRecordSet As New Recordset
            ' This wait form covers the table check; a second one replaces it before dumping.
            Dim frmAguarde As New Apoio.UI.frmAguarde("Aguarde! Verificando back-up diário...")
            frmAguarde.Show(Me)

            ' Verifica se a tabela backup existe
            strDataBase = "SHOW TABLES FROM " & strBD_PlanoContas & "" & _
            " WHERE tables_in_" & strBD_PlanoContas & "='backup';"
            ' SHOW TABLES names its output column tables_in_<database>, so the filter is built
            ' from strBD_PlanoContas. An empty result means the backup log table must be created.
            If Consultar(strDataBase, objRecordSet) Then
                ' Verifica se a tabela de backup ja existe ou nao
                If Not objRecordSet.RecordCount > 0 Then
                    ' Created on first use. If Consultar fails, creation is skipped and the later
                    ' INSERT runs anyway.
                    strSQLCreate = "CREATE TABLE `" & strBD_PlanoContas & "`.`backup` ("
                    strSQLCreate = strSQLCreate & "  `id` int(11) NOT NULL AUTO_INCREMENT,"
                    strSQLCreate = strSQLCreate & "  `database` varchar(255) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `data` date DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `hora` time DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `caminho` varchar(255) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `arquivo` varchar(255) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `arquivo_compactado` varchar(255) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `id_usuario` int(11) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `login_usuario` varchar(255) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  `nome_usuario` varchar(255) DEFAULT NULL,"
                    strSQLCreate = strSQLCreate & "  PRIMARY KEY (`id`)"
                    strSQLCreate = strSQLCreate & ") ENGINE=InnoDB AUTO_INCREMENT=4 DEFAULT CHARSET=latin1"

                    Executar(strSQLCreate)
                End If
            End If

            ' Clausula INSERT
            strSQLInsert = "INSERT INTO `" & strBD_PlanoContas & "`.`backup` SET "

            ' Obtem parametros para o backup
            strLocalPath = GetConfig("sistema.backup.caminho")
            strFilename = ""
            strFilenameZipped = ""
            intResult = 0

            ' A blank or whitespace-only path falls back to a backup subfolder of the application
            ' folder. Errors creating it are ignored, and the Exists test below decides whether a
            ' backup happens.
            If Trim(strLocalPath) = "" Then
                strLocalPath = My.Application.Info.DirectoryPath & "\backup"
                Try
                    Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\backup")
                Catch ex As Exception

                End Try
            End If

            ' Executa o backup se diretorio existir
            If Directory.Exists(strLocalPath) Then
                ' Both branches close the first wait form; the second one appears only when the
                ' directory exists.
                frmAguarde.Close()

                Dim frmAguarde2 As New Apoio.UI.frmAguarde("Aguarde! Fazendo back-up diário...")
                frmAguarde2.Show(Me)

                ' Cria um back-up do Banco de Dados de Configurações
                If Not BackupExiste(strBD_PlanoContas, Now()) Then

                    ' A name is the database name uppercased with '|' removed, plus a yyyyMMdd
                    ' HHmmss stamp. For example, db_x gives "DB_X <stamp>.sql" for the dump and
                    ' "DB_X <stamp>.dds" for the archive.
                    strFilename = UCase(Replace(strBD_PlanoContas, "|", "")) & " " & Format(Now(), "yyyyMMdd HHmmss") & ".sql"
                    strFilenameZipped = UCase(Replace(strBD_PlanoContas, "|", "")) & " " & Format(Now(), "yyyyMMdd HHmmss") & ".dds"
                    ' mysqldump is expected beside the executable. -R includes stored routines,
                    ' and --skip-lock-tables dumps without locking tables. --databases writes
                    ' CREATE DATABASE and USE statements, so the file restores into a database of
                    ' the same name.
                    strComando = """" & My.Application.Info.DirectoryPath & "\mysqldump.exe"" -h " & mySqlHostName & " -P " & mySqlPort & " -u """ & mySqlUserName & """ --password=""" & mySqlPassWord & """ -R " & strBD_PlanoContas & " --skip-lock-tables --databases " & strBD_PlanoContas & " --result-file=""" & strLocalPath & "\" & strFilename & """"

                    ' Wait=True with timeout -1 blocks the UI thread until the dump process exits,
                    ' so compression always works on a finished file.
                    Shell(strComando, AppWinStyle.Hide, True, -1)
                    CompactarArquivos(strLocalPath & "\" & strFilename, strLocalPath & "\" & strFilenameZipped)
                    ' The log row is written only when GetFileSize reports more than 15000 for the
                    ' archive. Smaller or missing output leaves no record.
                    If GetFileSize(strLocalPath & "\" & strFilenameZipped) > 15000 Then
                        ' Cria SQL de insert
                        strDataBase = strSQLInsert

                        strDataBase = strDataBase & "`database` = '" & LCase(strBD_PlanoContas) & "', "
                        strDataBase = strDataBase & "`data` = '" & Format(Now(), "yyyy-MM-dd") & "', "
                        strDataBase = strDataBase & "`hora` = '" & Format(Now(), "HH:mm:ss") & "', "
                        ' Backslashes are doubled because MySQL treats them as escapes inside
                        ' string literals, e.g. C:\bk written as C:\\bk is stored as C:\bk.
                        strDataBase = strDataBase & "`caminho` = '" & Replace(strLocalPath, "\", "\\") & "', "
                        strDataBase = strDataBase & "`arquivo` = '" & strFilename & "', "
                        strDataBase = strDataBase & "`arquivo_compactado`='" & strFilenameZipped & "',"
                        strDataBase = strDataBase & "`id_usuario` = " & usuario.id & ", "
                        ' Single quotes are doubled so an apostrophe in the login or name does not
                        ' end the literal early.
                        strDataBase = strDataBase & "`login_usuario` = '" & Replace(usuario.login, "'", "''") & "', "
                        strDataBase = strDataBase & "`nome_usuario` = '" & Replace(usuario.nome, "'", "''") & "' "

                        ' Se chegou aqui é porque o backup foi efetuado com sucesso. Grava info na tabela
                        Executar(strDataBase)
                    End If
                End If

                ' The same dump, compress and log steps for the main database, with a larger
                ' threshold of 100000.
                If Not BackupExiste(strBancoDados, Now()) Then
                    strFilename = UCase(Replace(strBancoDados, "|", "")) & " " & Format(Now(), "yyyyMMdd HHmmss") & ".sql"
                    strFilenameZipped = UCase(Replace(strBancoDados, "|", "")) & " " & Format(Now(), "yyyyMMdd HHmmss") & ".dds"
                    strComando = """" & My.Application.Info.DirectoryPath & "\mysqldump.exe"" -h " & mySqlHostName & " -P " & mySqlPort & " -u """ & mySqlUserName & """ --password=""" & mySqlPassWord & """ -R " & strBancoDados & " --skip-lock-tables --databases " & strBancoDados & " --result-file=""" & strLocalPath & "\" & strFilename & """"

                    Shell(strComando, AppWinStyle.Hide, True, -1)
                    CompactarArquivos(strLocalPath & "\" & strFilename, strLocalPath & "\" & strFilenameZipped)
                    If GetFileSize(strLocalPath & "\" & strFilenameZipped) > 100000 Then
                        ' Cria SQL de insert
                        strDataBase = strSQLInsert

                        strDataBase = strDataBase & "`database` = '" & LCase(strBancoDados) & "', "
                        strDataBase = strDataBase & "`data` = '" & Format(Now(), "yyyy-MM-dd") & "', "
                        strDataBase = strDataBase & "`hora` = '" & Format(Now(), "HH:mm:ss") & "', "
                        strDataBase = strDataBase & "`caminho` = '" & Replace(strLocalPath, "\", "\\") & "', "
                        strDataBase = strDataBase & "`arquivo` = '" & strFilename & "', "
                        strDataBase = strDataBase & "`arquivo_compactado`='" & strFilenameZipped & "',"
                        ' Here the user id is quoted, unlike the first insert; MySQL converts the
                        ' quoted number for the int column.
                        strDataBase = strDataBase & "`id_usuario` = '" & usuario.id & "', "
                        strDataBase = strDataBase & "`login_usuario` = '" & Replace(usuario.login, "'", "''") & "', "
                        strDataBase = strDataBase & "`nome_usuario` = '" & Replace(usuario.nome, "'", "''") & "' "

                        ' Se chegou aqui é porque o backup foi efetuado com sucesso. Grava info na tabela
                        Executar(strDataBase)
                    End If
                End If

                frmAguarde2.Close()
            Else
                frmAguarde.Close()
            End If

        End If

        ' The capital stock report and its separator are shown only for these two database names.
        If strBancoDados = "ctb_selritra" Or strBancoDados = "ctb_selritra_teste" Then
            MenuRelatoriosSeparador2.Visible = True
            CapitalSocialToolStripMenuItem.Visible = True
        End If

        ' Shown at the end of every load that reaches this point.
        MsgBox("Essa versão em breve será descontinuada!" & vbCrLf _
               & vbCrLf _
               & "Entre em contato com o Helpdesk da Softnorte através do e-mail helpdesk@softnorte.example e mencione esta mensagem.", _
               MsgBoxStyle.Exclamation, Modulos.classPrincipal.strNomeSistema)
    End Sub

    ''' <summary>
    ''' Applies the user's menu profile, where each detail row names a menu item and whether it is
    ''' allowed. Rows are applied in id_detalhe order, so when a name repeats, the last row wins.
    ''' </summary>
    Private Sub confMenus()
        Dim strSQL As String = ""
        Dim rst As New Recordset

        strSQL = "SELECT * "
        strSQL = strSQL & "FROM `selteza`.`permissao_menu_det` "
        strSQL = strSQL & "WHERE `id_permissao` = " & usuario.perfil_menus & " "
        strSQL = strSQL & "ORDER BY `id_detalhe` "
        If Consultar(strSQL, rst, True) Then
            Do While Not rst.EOF
                ' Appending "" turns a Null name into an empty string. permitido = 1 enables and
                ' shows the item; any other value disables and hides it.
                setMenuEnabled(menuPrincipal, rst("menu").Value & "", rst("permitido").Value = 1)
                rst.MoveNext()
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Walks every top-level item and its whole dropdown tree. Every item whose Name matches is
    ''' changed, not only the first.
    ''' </summary>
    Public Sub setMenuEnabled(ByRef pMenu As MenuStripEx, _
                                  ByVal pMenuOptionName As String, _
                                  ByVal pEnabled As Boolean)
        Dim menuOption As ToolStripMenuItem

        ' The loop variable is typed ToolStripMenuItem, so each top-level entry is cast to it.
        For Each menuOption In pMenu.Items
            If menuOption.Name = pMenuOptionName Then
                menuOption.Enabled = pEnabled
                menuOption.Visible = pEnabled
            End If

            setChildNodes(menuOption, pMenuOptionName, pEnabled)
        Next
    End Sub

    ''' <summary>
    ''' Recursive. Separators are matched by name but not descended into, since they have no
    ''' dropdown. Every other child is visited in turn as a dropdown item.
    ''' </summary>
    Private Sub setChildNodes(ByVal pDropDownItem As ToolStripDropDownItem, _
                                ByVal pMenuOptionName As String, _
                                ByVal pEnabled As Boolean)
        ' Declared as Object so Name, Enabled and Visible are accessed late-bound and the item can
        ' be passed to the recursive call.
        Dim subItem As Object

        For Each subItem In pDropDownItem.DropDownItems
            If TypeOf (subItem) Is ToolStripSeparator Then
                If subItem.Name = pMenuOptionName Then
                    subItem.Enabled = pEnabled
                    subItem.Visible = pEnabled
                End If
            Else
                If subItem.Name = pMenuOptionName Then
                    subItem.Enabled = pEnabled
                    subItem.Visible = pEnabled
                End If

                setChildNodes(subItem, pMenuOptionName, pEnabled)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Polls the shared flag on each tick: S means an update is available, N means none, E means an
    ''' error. Any other value, including the empty one set before a check, keeps the timer running.
    ''' </summary>
    Private Sub TimerCheckUpdate_Tick(sender As Object, e As EventArgs) Handles TimerCheckUpdate.Tick
        Dim frmAtualizacao As frmAtualizacaoAutomatica

        Select Case strAtualizacaoDisponivel
            Case "S"
                TimerCheckUpdate.Enabled = False

                ' Logins admin or selteza (any letter case) may decline the update. Other users
                ' are only informed, and the update starts regardless.
                If LCase(usuario.login) = "admin" Or LCase(usuario.login) = "selteza" Then
                    If MsgBox("Existem atualizações disponíveis!" & vbCrLf & vbCrLf & "Deseja atualizar agora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        frmAtualizacao = New frmAtualizacaoAutomatica
                        frmAtualizacao.Show(Me)
                        frmAtualizacao.ExecutarAtualizacao()
                    End If
                Else
                    MsgBox("Existem atualizações disponíveis!" & vbCrLf & vbCrLf & "Clique no botão OK para iniciar o processo de atualização. Assim que o processo for concluído, o sistema reiniciará automaticamente.", MsgBoxStyle.Information, "Atualização Automática")
                    frmAtualizacao = New frmAtualizacaoAutomatica
                    frmAtualizacao.Show(Me)
                    frmAtualizacao.ExecutarAtualizacao()
                End If

                Try
                    ' The check thread is stopped once the update has started; any exception from
                    ' Abort is ignored.
                    threadAutoUpdate.Abort()
                Catch ex As Exception

                End Try
            Case "N"
                TimerCheckUpdate.Enabled = False

                ' Silent during the startup check; only a manual check reports that the system is
                ' already current.
                If bolVerificacaoInicial = False Then
                    MsgBox("O sistema já está atualizado!", MsgBoxStyle.Information)
                End If
            Case "E"
                TimerCheckUpdate.Enabled = False

                If bolVerificacaoInicial = False Then
                    ' The stored error text is appended only when it is not empty.
                    If strMensagemErro = "" Then
                        MsgBox("Ocorreu um erro ao verificar se existem atualizações disponíveis!", MsgBoxStyle.Exclamation, "Atualização Automática")
                    Else
                        MsgBox("Ocorreu um erro ao verificar se existem atualizações disponíveis!" & vbCrLf & vbCrLf & strMensagemErro, MsgBoxStyle.Exclamation, "Atualização Automática")
                    End If

                End If
            Case Else

        End Select
    End Sub

    Private Sub GerarUpdatedatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarUpdatedatToolStripMenuItem.Click
        ' Passes two file names joined by ';' and an empty second argument.
        MontaUpdateDat("update.dat;version.dat", "")
    End Sub

    Private Sub VerificarAtualizaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificarAtualizaçõesToolStripMenuItem.Click
        AutoUpdate.modPrincipal.strAssemblyName = System.Reflection.Assembly.GetEntryAssembly.GetName.Name
        AutoUpdate.modPrincipal.strNomeSistema = nomeSistema
        AutoUpdate.modPrincipal.intIdEmpresa = intIdEmpresa
        AutoUpdate.modPrincipal.intIdUsuario = usuario.id

        strAtualizacaoDisponivel = ""

        TimerCheckUpdate.Enabled = True
        ' False makes the Tick handler report N and E results, unlike the startup check.
        bolVerificacaoInicial = False
        IniciaVerificacao("S")
    End Sub

    ''' <summary>
    ''' Disconnects first, then shows the login form and closes this window.
    ''' </summary>
    Private Sub TrocarDeUsuárioToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TrocarDeUsuárioToolStripMenuItem1.Click
        Desconectar()
        frmLogin.Show()
        Me.Close()
    End Sub

    Private Sub UsuáriosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsuáriosToolStripMenuItem.Click
        Dim frmCadastro As New Apoio.UI.frmCadastroUsuarios
        frmCadastro.Show(Me)
    End Sub

    Private Sub PermissãoDeMenusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PermissãoDeMenusToolStripMenuItem.Click
        ' Receives the live menu strip so the permission editor can work with its items.
        Dim frmModal As New Apoio.UI.frmCadastroPermissaoMenu(menuPrincipal)
        frmModal.Show(Me)
    End Sub

    Private Sub SairToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SairToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ContábilToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim frm As New frmExportacaoSPEDContab

        frm.Show(Me)
    End Sub

    Private Sub ConfiguraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesToolStripMenuItem.Click
        Dim frm As New Apoio.UI.frmConfiguracoes

        frm.Show(Me)
    End Sub

    ''' <summary>
    ''' Reselects the regional and repeats the version check; an incompatible choice ends the
    ''' process.
    ''' </summary>
    Private Sub TrocarEmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrocarEmpresaToolStripMenuItem.Click
        Dim frm As New frmSelecionarRegional
        frm.ShowDialog(Me)

        ' Verifica se o banco de dados do sistema e compativel - inicio
        If Not (GetDatabaseVersion() = 1) Then
            MsgBox("A versão do banco de dados não é compatível com o Ctb v1!" & vbCrLf & vbCrLf & "Entre em contato com o Helpdesk da Softnorte através do e-mail helpdesk@softnorte.example e mencione esta mensagem.", MsgBoxStyle.Exclamation, Modulos.classPrincipal.strNomeSistema)
            End
        End If
        ' Verifica se o banco de dados do sistema e compativel - fim
    End Sub


    Private Sub SPEDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SPEDToolStripMenuItem.Click
        Dim frm As New frmExportacaoSPEDContab

        frm.Show(Me)
    End Sub

    Private Sub LoteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoteToolStripMenuItem.Click
        Dim frmCadastro As New frmCadastroLote
        frmCadastro.Show(Me)
    End Sub

    Private Sub HistóricoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HistóricoToolStripMenuItem.Click
        Dim frmCadastro As New frmCadastroHistorico
        frmCadastro.Show(Me)
    End Sub

    Private Sub LançamentoPartidaSimplesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LançamentoPartidaSimplesToolStripMenuItem.Click
        Dim frmMovto As New frmLanctoSimples
        frmMovto.Show(Me)
    End Sub

    Private Sub btLanctoPartidaSimples_Click(sender As Object, e As EventArgs) Handles btLanctoPartidaSimples.Click
        Dim frmMovto As New frmLanctoSimples
        frmMovto.Show(Me)
    End Sub

    Private Sub PlanoDeContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanoDeContasToolStripMenuItem.Click
        Dim frmCadastro As New frmCadastroPlanoContas
        frmCadastro.Show(Me)
    End Sub

    Private Sub GrupoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrupoToolStripMenuItem.Click
        Dim frmCadastro As New frmCadastroPlanoContasRef

        frmCadastro.Show(Me)
    End Sub

    Private Sub PlanoDeContasEPCReferencialToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim frm As New frmImportacaoPlanoConta

        frm.Show(Me)
    End Sub

    Private Sub PlanoDeContasEPCReferencialToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles PlanoDeContasEPCReferencialToolStripMenuItem.Click
        Dim frm As New frmImportacaoPlanoConta

        frm.Show(Me)
    End Sub

    Private Sub LançamentoPartidaDuplaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LançamentoPartidaDuplaToolStripMenuItem.Click
        Dim frmMovto As New frmLanctoDuplo
        frmMovto.Show(Me)
    End Sub

    Private Sub brLanctoPartidaDupla_Click(sender As Object, e As EventArgs) Handles brLanctoPartidaDupla.Click
        Dim frmMovto As New frmLanctoDuplo
        frmMovto.Show(Me)
    End Sub

    Private Sub ConversãoContabwToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConversãoContabwToolStripMenuItem.Click
        Dim frm As New frmImportacaoContabAntigo

        frm.Show(Me)
    End Sub

    Private Sub FornecedoresÀPagarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FornecedoresÀPagarToolStripMenuItem.Click
        Dim frm As New frm2014RelPagar

        frm.Show(Me)
    End Sub

    Private Sub PlanilhaDeLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanilhaDeLançamentosToolStripMenuItem.Click
        Dim frm As New frmImportacaoPlanilhaLancto

        frm.Show(Me)
    End Sub

    ''' <summary>
    ''' Draws three images: the product logo at bottom-right, the optional company logo at
    ''' bottom-left above the status strip, and a centred logo. On Error Resume Next skips any
    ''' failing draw and moves on to the next one.
    ''' </summary>
    Private Sub frmPrincipal_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        On Error Resume Next

        ' Example: a 100-wide image in an 800-wide client starts at x = 800 - 100 - 10 = 690. The
        ' extra 22 raises it above the bottom strip area.
        e.Graphics.DrawImage(My.Resources.drarorix_logo, _
                         ClientSize.Width - My.Resources.drarorix_logo.Width - 10, _
                         ClientSize.Height - My.Resources.drarorix_logo.Height - 10 - 22, _
                         My.Resources.drarorix_logo.Width, _
                         My.Resources.drarorix_logo.Height)

        If Not logoEmpresa Is Nothing Then
            e.Graphics.DrawImage(logoEmpresa, _
                         CSng(10), _
                         ClientSize.Height - logoEmpresa.Height - 10 - StatusStrip1.Height, _
                         CSng(logoEmpresa.Width), _
                         CSng(logoEmpresa.Height))
        End If

        ' Integer division centres the image: an 800x600 client with a 200x100 logo gives the
        ' origin (300, 250).
        e.Graphics.DrawImage(My.Resources.logo_ctb, _
                             (ClientSize.Width \ 2) - (My.Resources.logo_ctb.Width \ 2), _
                             (ClientSize.Height \ 2) - (My.Resources.logo_ctb.Height \ 2), _
                             My.Resources.logo_ctb.Width, _
                             My.Resources.logo_ctb.Height)
    End Sub

    Private Sub frmPrincipal_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Refresh repaints the whole client area. All positions derive from ClientSize, so without
        ' it copies drawn at the old size would remain.
        Me.Refresh()
    End Sub

    Private Sub BMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenuRelatoriosBmp.Click
        Dim fRel As New frmRelBalancete

        fRel.Show(Me)
    End Sub

    Private Sub btRelBalancete_Click(sender As Object, e As EventArgs) Handles btRelBalancete.Click
        Dim fRel As New frmRelBalancete

        fRel.Show(Me)
    End Sub

    Private Sub TestesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestesToolStripMenuItem.Click
        Dim fRel As New frmTeste

        fRel.Show(Me)
    End Sub

    Private Sub btRelRazao_Click(sender As Object, e As EventArgs) Handles btRelRazao.Click
        Dim fRel As New frmRelRazao

        fRel.Show(Me)
    End Sub

    Private Sub RazãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenuRelatoriosRazao.Click
        Dim fRel As New frmRelRazao

        fRel.Show(Me)
    End Sub

    Private Sub DiárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenuRelatoriosDiario.Click
        Dim fRel As New frmRelDiario

        fRel.Show(Me)
    End Sub

    Private Sub btRelDiario_Click(sender As Object, e As EventArgs) Handles btRelDiario.Click
        Dim fRel As New frmRelDiario

        fRel.Show(Me)
    End Sub

    Private Sub ManutençãoDaPosiçãoMensalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManutençãoDaPosiçãoMensalToolStripMenuItem.Click
        Dim form As New frmManutencaoPosicaoMensal

        form.Show(Me)
    End Sub

    Private Sub btPesquisar_Click(sender As Object, e As EventArgs) Handles btPesquisar.Click
        Dim frmMovto As New frmLocalizarLancto
        frmMovto.Show(Me)
    End Sub

    Private Sub BMPToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BMPToolStripMenuItem1.Click
        Dim form As New frmExportacaoBMP

        form.Show(Me)
    End Sub

    Private Sub ExclusãoDeLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeLançamentosToolStripMenuItem.Click
        Dim form As New frmLanctoExclusao

        form.Show(Me)
    End Sub

    Private Sub ContábilSELTEZA2014ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim form As New frmImportacaoContabAntigo

        form.Show(Me)
    End Sub

    Private Sub ConfigurarConexãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurarConexãoToolStripMenuItem.Click
        Dim form As New frmMySqlConfig

        form.Show(Me)
    End Sub

    Private Sub CriarBackupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CriarBackupToolStripMenuItem.Click
        Dim form As New frmMySqlBackUp

        form.Show(Me)
    End Sub

    Private Sub RestaurarBackupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestaurarBackupToolStripMenuItem.Click
        Dim form As New frmMySqlRestore

        form.Show(Me)
    End Sub

    Private Sub PlanoDeContasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MenuRelatoriosCadastraisPlanoDeContas.Click
        Dim form As New frmRelPlanoContas

        form.Show(Me)
    End Sub

    Private Sub TransferênciaParaAtividadesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferênciaParaAtividadesToolStripMenuItem.Click
        Dim form As New frmTransfenciaAtividades

        form.Show(Me)
    End Sub

    Private Sub ArquivoDeLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArquivoDeLançamentosToolStripMenuItem.Click
        Dim form As New frmImportacaoTxtLancto

        form.Show(Me)
    End Sub

    Private Sub ErrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ErrosToolStripMenuItem.Click
        Dim form As New frmRelErro

        form.Show(Me)
    End Sub

    Private Sub btPesquisarPlanoContas_Click(sender As Object, e As EventArgs) Handles btPesquisarPlanoContas.Click
        Dim frmPesquisa As New Apoio.UI.frmPesquisaSimples

        frmPesquisa.p0TituloJanelaPesquisa = "Pesquisar Plano de Contas"
        frmPesquisa.p1FormOrigem = Me
        frmPesquisa.p2MetodoOrigem = ""
        ' The LEFT JOIN keeps accounts with no link to the old plan, whose 2014 columns then come
        ' back null. The company test in the ON clause limits only the joined rows, while the
        ' criterion below limits the main table.
        frmPesquisa.p3Tabela = "`" & strBD_PlanoContas & "`.`plano_contas` `pc1` LEFT JOIN `ctb`.`plano_contas_antigo` `pc2` ON (`pc1`.`id_pc_antigo` = `pc2`.`id` AND `pc2`.`id_empresa` = " & intIdEmpresa & ")"
        frmPesquisa.p4CriterioOpcional = "`pc1`.`id_empresa` = " & intIdEmpresa
        frmPesquisa.p5OrdemListagem = "`pc1`.`conta_impressao`"
        ' Headers, select list and filter columns are parallel arrays of four entries. A new
        ' column must be added to all three at the same position.
        frmPesquisa.p6Colunas = {{"Conta", "E"}, _
                              {"Descrição da Conta", "E"}, _
                              {"Conta 2014", "E"}, _
                              {"Descrição da Conta 2014", "E"}}
        frmPesquisa.p7ColunasLista = {"`pc1`.`conta_impressao` AS `conta`", _
                                   "TRIM(`pc1`.`descricao`) AS `descricao`", _
                                   "`pc2`.`conta_formatada` AS `conta_2014`", _
                                   "TRIM(`pc2`.`descricao`) AS `descricao_2014`"}
        frmPesquisa.p8ColunasFiltro = {"`pc1`.`conta_impressao`", _
                                  "TRIM(`pc1`.`descricao`)", _
                                  "`pc2`.`conta_formatada`", _
                                  "TRIM(`pc2`.`descricao`)"}
        frmPesquisa.p9RetornarResultado = False
        frmPesquisa.p10GroupBy = ""
        frmPesquisa.p11QtdeColunasRetorno = 0
        frmPesquisa.p12ParamOpcional = ""
        frmPesquisa.p13ParamConsultaPreenchida = False


        frmPesquisa.Show(Me)
    End Sub

    Private Sub menuImportacaoPlanilhaLancamentos_Click(sender As Object, e As EventArgs)
        Dim frm As New frmVerificacaoPlanoContas
        frm.Show(Me)
    End Sub

    Private Sub ConfiguraçõesDeProxyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesDeProxyToolStripMenuItem.Click
        Dim frm As New frmConfiguracoesProxy
        frm.Show(Me)
    End Sub

    Private Sub PesquisaDifDebCredToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PesquisaDifDebCredToolStripMenuItem.Click
        Dim frm As New frmPesquisarDebCred

        frm.Show(Me)
    End Sub

    Private Sub VerificaçãoPlanoDeContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificaçãoPlanoDeContasToolStripMenuItem.Click
        Dim frm As New frmVerificacaoPlanoContas

        frm.Show(Me)
    End Sub

    Private Sub MenuRelatoriosTransferenciaParaAtividades_Click(sender As Object, e As EventArgs) Handles MenuRelatoriosTransferenciaParaAtividades.Click
        Dim frm As New frmRelTransferenciaAtividades

        frm.Show(Me)
    End Sub

    Private Sub AtualizarPrédefiniçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizarPrédefiniçõesToolStripMenuItem.Click
        Dim form As New frmAtualizarPreDefinicoes
        form.Show(Me)
    End Sub

    Private Sub EncerramentoAnualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncerramentoAnualToolStripMenuItem.Click
        Dim frm As New frmEncerramentoAnual
        frm.Show(Me)
    End Sub

    Private Sub EmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpresaToolStripMenuItem.Click
        Dim frmCadastro As New frmCadastroEmpresa
        frmCadastro.Show(Me)
    End Sub

    Private Sub BalanceteV2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceteV2ToolStripMenuItem.Click
        Dim frm As New frmBalancete
        frm.Show(Me)
    End Sub

    Private Sub CapitalSocialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapitalSocialToolStripMenuItem.Click
        Dim form As New frmRelCapitalSocial
        form.Show(Me)
    End Sub

    Private Sub MenuAjudaSolicitarAssistenciaRemota_Click(sender As Object, e As EventArgs) Handles MenuAjudaSolicitarAssistenciaRemota.Click
        Dim strExe As String

        ' The executable is expected in the application folder.
        strExe = My.Application.Info.DirectoryPath & "\TeamViewerQS_pt-YOUR_APP_ID.exe"

        ' When the file is missing the user may download it. Declining, or a download that leaves
        ' no file, leads to the error message below.
        If Not File.Exists(strExe) Then
            If MsgBox("O arquivo necessário para realização da assistência remota não existe na pasta do sistema!" & vbCrLf & vbCrLf & _
                   "Deseja fazer o download do arquivo agora?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim frmDownload As New frmDownload
                frmDownload.Show(Me)
                DownloadFile(EnderecoServidor("https://downloads.softnorte.example/update/") & "TeamViewerQS/TeamViewerQS_pt-YOUR_APP_ID.exe", strExe, _
                             frmDownload.ProgressBar1, frmDownload.Label1, frmDownload.Label2, False, "", "", "")
                frmDownload.Close()
            End If
        End If

        If File.Exists(strExe) Then
            Dim frmAguarde As Apoio.UI.frmAguarde = New Apoio.UI.frmAguarde("Aguarde! Carregando o TeamViewer...")
            frmAguarde.Show(Me)
            ' Started without waiting, so the wait form closes right after launch.
            Shell(strExe, AppWinStyle.NormalFocus, False, -1)
            frmAguarde.Close()
        Else
            MsgBox("Ocorreu um erro ao iniciar a assistência remota!" & vbCrLf & vbCrLf &
                   "Entre em contato com o administrador do sistema.", MsgBoxStyle.Critical)
        End If
    End Sub
End Class
