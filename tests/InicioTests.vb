Imports System.IO
Imports Xunit
Imports CTB.NET

''' <summary>O início do programa: login, escolha da empresa, janela principal, scripts de atualização e troca de usuário.</summary>
Public Class InicioTests
    Implements IDisposable

    ''' <summary>
    ''' Runs before every test: the dialog hooks are started and then cleared, so
    ''' Dialogos.UltimaMensagem and Dialogos.Mensagens hold only messages raised by this test, and
    ''' the connection profile is set through Programa.ApontarPerfil.
    ''' </summary>
    Public Sub New()
        Dialogos.Iniciar()
        Dialogos.Limpar()
        Programa.ApontarPerfil()
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after every test, even one whose assertion failed, so Programa.Sair runs
    ''' and the next test does not inherit an open session.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
    End Sub

    <Fact>
    Public Sub EntrarComSenhaCertaAbreAJanelaPrincipalComOMesAberto()
        ' The highest rastreamento id is taken before logging in, so the final count sees only
        ' rows written by this login; on an empty table COALESCE gives 0 and the filter id > 0
        ' covers every row.
        Dim ultimo = ValorSql("SELECT COALESCE(MAX(id), 0) FROM rastreamento")
        Dim principal = Programa.Entrar()

        Assert.NotNull(principal)
        Assert.False(Padrao(Of frmLogin)().Visible)
        Assert.Equal("Usuário Demo", principal.labelUsername.Text)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", principal.labelNomeEmpresa.Text)
        Assert.Equal("12/2016", principal.labelMesAbertoValor.Text)
        ' The open month shown as "12/2016" maps to its last day, 31 Dec 2016, as the final open
        ' date.
        Assert.Equal(New Date(2016, 12, 31), CTB.NET.modLocal.DataFinalAberto)
        Assert.False(principal.MenuManutencao.Visible)
        ' Exactly one login row must appear after the recorded id, so a login that writes the
        ' trace twice fails here.
        Assert.Equal("1", ValorSql("SELECT COUNT(*) FROM rastreamento WHERE mensagem = 'Entrou no sistema.' AND id > " & ultimo))
    End Sub

    <Fact>
    Public Sub SenhaErradaAvisaEFicaNoLogin()
        Programa.ApontarPerfil()
        Dim frmL = Padrao(Of frmLogin)()
        frmL.Show()
        frmL.txtLogin.Text = "demo"
        frmL.txtSenha.Text = "errada"

        ' With a wrong password the message is shown, the login form stays visible and
        ' Programa.Principal stays Nothing.
        frmL.btEntrar.PerformClick()

        Assert.Equal("CTB.NET: Usuário ou senha inválidos!", Dialogos.UltimaMensagem)
        Assert.True(frmL.Visible)
        Assert.Null(Programa.Principal())
    End Sub

    <Fact>
    Public Sub UsuarioDeSuporteEntraComOMenuDeManutencao()
        ' Here Entrar takes an explicit login and password, and that login gets user id 0 and the
        ' maintenance menu, which the demo user does not see.
        Dim principal = Programa.Entrar("nss", CTB.NET.modLocal.senha_nss)

        Assert.Equal(0, Modulos.classPrincipal.usuario.id)
        Assert.True(principal.MenuManutencao.Visible)
        Assert.Equal("127.0.0.1", principal.labelHostname.Text)
    End Sub

    <Fact>
    Public Sub EmpresaSemPermissaoAvisaEDesabilitaASelecao()
        Dim botaoHabilitado As Boolean = True
        Programa.ApontarPerfil()
        ' The callback runs only when the company selection dialog opens. It records the button's
        ' Enabled state and cancels the dialog so the login flow is not left waiting.
        ' botaoHabilitado starts as True, so the final assertion can pass only if the callback ran
        ' and saw a disabled button.
        Dialogos.AoAbrir(Of frmSelecionarRegional)(
            Sub(f)
                botaoHabilitado = f.btSelecionar.Enabled
                f.DialogResult = DialogResult.Cancel
            End Sub)
        Dim frmL = Padrao(Of frmLogin)()
        frmL.Show()
        frmL.txtLogin.Text = "semacesso"
        frmL.txtSenha.Text = "semacesso"

        frmL.btEntrar.PerformClick()
        ' Dialogos.Esperar(300) waits before the checks. Mensagens is searched rather than
        ' UltimaMensagem because other messages may come after the permission warning.
        Dialogos.Esperar(300)

        Assert.Contains("CTBNET: Você não tem permissão para acessar a empresa selecionada!", Dialogos.Mensagens)
        Assert.False(botaoHabilitado)
    End Sub

    <Fact>
    Public Sub BlocoDoUpdateTxtRodaUmaVezSo()
        ' update.txt fica ao lado do programa (a pasta do executável de entrada)
        Dim arquivo = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location), "update.txt")
        ' A single block, framed by "--- BEG #0001" and "--- END" lines with LF endings, is
        ' written. After two logins it must have run once: one inserted row, and
        ' sistema.versaoBancoDados set to 1.
        File.WriteAllText(arquivo, "--- BEG #0001" & vbLf & "INSERT INTO rastreamento (mensagem) VALUES ('bloco 0001')" & vbLf & "--- END" & vbLf)
        Try
            Programa.Entrar()
            Programa.Entrar()

            Assert.Equal("1", ValorSql("SELECT COUNT(*) FROM rastreamento WHERE mensagem = 'bloco 0001'"))
            Assert.Equal("1", ValorSql("SELECT valor FROM configuracoes WHERE nome = 'sistema.versaoBancoDados'"))
        Finally
            ' The cleanup removes the file and the inserted row, and sets the version back to '0',
            ' so a later run would apply block 0001 again.
            File.Delete(arquivo)
            ExecutarSql("DELETE FROM rastreamento WHERE mensagem = 'bloco 0001'")
            ExecutarSql("UPDATE configuracoes SET valor = '0' WHERE nome = 'sistema.versaoBancoDados'")
        End Try
    End Sub

    <Fact>
    Public Sub TrocarDeUsuarioVoltaAoLogin()
        Dim principal = Programa.Entrar()

        principal.TrocarDeUsuárioToolStripMenuItem1.PerformClick()
        ' The wait comes before the checks, so the login form is back and no main window is
        ' registered when they run.
        Dialogos.Esperar(100)

        Assert.True(Padrao(Of frmLogin)().Visible)
        Assert.Null(Programa.Principal())
    End Sub

    <Fact>
    Public Sub SairFechaAJanelaPrincipal()
        Dim principal = Programa.Entrar()

        principal.SairToolStripMenuItem.PerformClick()
        Dialogos.Esperar(100)

        Assert.Null(Programa.Principal())
    End Sub

    <Fact>
    Public Sub PerfilAtivadoPeloLoginValeNoEntrarSeguinte()
        Dim frmL = Padrao(Of frmLogin)()
        frmL.Show()
        Try
            ' Porta errada: Entrar não conecta.
            AtivarPeloLogin(frmL, "Teste Errado", "1")
            frmL.txtLogin.Text = "demo"
            frmL.txtSenha.Text = "demo"
            ' The login with the wrong port must end in the database error and open no main
            ' window.
            frmL.btEntrar.PerformClick()
            Assert.Contains("Ocorreu um erro ao acessar o banco de dados.", Dialogos.UltimaMensagem)
            Assert.Null(Programa.Principal())

            ' O perfil certo, sem reiniciar nada: Entrar abre a janela principal.
            AtivarPeloLogin(frmL, "Teste Certo", If(Environment.GetEnvironmentVariable("CTB_DB_PORT"), "3307"))
            ' The login fields still hold demo/demo from the first attempt. With the profile now
            ' using CTB_DB_PORT, or 3307 when that variable is unset, the same click connects.
            frmL.btEntrar.PerformClick()
            Dialogos.Esperar(300)
            Assert.NotNull(Programa.Principal())
            ' The active profile name is read from the MySqlPerfil registry value, so the profile
            ' confirmed in the dialog is the one kept.
            Assert.Equal("Teste Certo", My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Fabrikam Labs\CTB.NET", "MySqlPerfil", ""))
        Finally
            ' Each profile has a value under conexoes and four values named "profile;Host",
            ' "profile;User", "profile;Pass" and "profile;Port" under detalhes. DeleteValue with
            ' False ignores values that are missing, and ApontarPerfil then resets the profile for
            ' later tests.
            For Each perfil In {"Teste Errado", "Teste Certo"}
                My.Computer.Registry.CurrentUser.OpenSubKey("Software\Fabrikam Labs\CTB.NET\conexoes", True).DeleteValue(perfil, False)
                For Each detalhe In {"Host", "User", "Pass", "Port"}
                    My.Computer.Registry.CurrentUser.OpenSubKey("Software\Fabrikam Labs\CTB.NET\conexoes\detalhes", True).DeleteValue(perfil & ";" & detalhe, False)
                Next
            Next
            Programa.ApontarPerfil()
        End Try
    End Sub

    ' "Configurar Conexão..." do login: um perfil novo com a porta dada, confirmado (e salvo).
    Private Shared Sub AtivarPeloLogin(ByVal frmL As frmLogin, ByVal perfil As String, ByVal porta As String)
        ' The connection button hides the login form and opens the configuration form, and
        ' confirming shows the login form again. Both sides are asserted so the swap is checked.
        frmL.btConexao.PerformClick()
        Dim cfg = Programa.Aberto(Of frmMySqlConfig)()
        Assert.False(frmL.Visible)
        cfg.InserirPerfil(perfil)
        cfg.txtPort.Text = porta
        cfg.btConfirmar.PerformClick()
        Assert.True(frmL.Visible)
    End Sub

End Class
