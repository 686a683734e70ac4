Imports System.Reflection
Imports CTB.NET

''' <summary>
''' Inicia o programa como o usuário: perfil de conexão apontado para o MariaDB dos testes, login,
''' escolha da empresa e a janela principal aberta.
''' </summary>
Public Module Programa

    Private Const CHAVE As String = "HKEY_CURRENT_USER\Software\Fabrikam Labs\CTB.NET"

    ''' <summary>A instância padrão de um formulário do programa (My.Forms.X), a mesma que o programa usa.</summary>
    Public Function Padrao(Of T As Form)() As T
        Dim tMy = GetType(frmPrincipal).Assembly.GetType("CTB.NET.My.MyProject")
        Dim forms = tMy.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty(GetType(T).Name).GetValue(forms), T)
    End Function

    ''' <summary>Grava no registro o perfil ativo que frmMySqlConfig grava, apontado para o banco dos testes.</summary>
    Public Sub ApontarPerfil()
        My.Computer.Registry.SetValue(CHAVE, "MySqlHostName", "127.0.0.1")
        My.Computer.Registry.SetValue(CHAVE, "MySqlUserName", "root")
        My.Computer.Registry.SetValue(CHAVE, "MySqlPassWord", Modulos.classPrincipal.Crypt(""))
        My.Computer.Registry.SetValue(CHAVE, "MySqlPort", If(Environment.GetEnvironmentVariable("CTB_DB_PORT"), "3307"))
    End Sub

    ''' <summary>Entra no sistema pelo frmLogin e escolhe a empresa; devolve a janela principal.</summary>
    Public Function Entrar(Optional ByVal login As String = "demo", Optional ByVal senha As String = "demo", Optional ByVal empresa As String = "DEMO") As frmPrincipal
        Dialogos.Iniciar()
        Dialogos.Limpar()
        Sair()
        Modulos.classMySQL.Desconectar()
        ApontarPerfil()
        Dialogos.AoAbrir(Of frmSelecionarRegional)(
            Sub(f)
                For Each item As ListViewItem In f.lvEmpresas.Items
                    item.Selected = (item.Text = empresa)
                Next
                f.btSelecionar.Enabled = True
                f.btSelecionar.PerformClick()
            End Sub)
        Dim frmL = Padrao(Of frmLogin)()
        frmL.Show()
        frmL.txtLogin.Text = login
        frmL.txtSenha.Text = senha
        frmL.btEntrar.PerformClick()
        Dialogos.Esperar(300)
        ' Com uma só empresa a escolha é automática e a ação acima fica sem uso.
        Dialogos.Limpar()
        Return Principal()
    End Function

    ''' <summary>A janela principal aberta (Nothing se não há).</summary>
    Public Function Principal() As frmPrincipal
        Return Application.OpenForms.OfType(Of frmPrincipal)().FirstOrDefault()
    End Function

    ''' <summary>O formulário de tipo T aberto (Nothing se não há).</summary>
    Public Function Aberto(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Fecha todas as janelas abertas do programa.</summary>
    Public Sub Sair()
        For Each f In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            f.Close()
        Next
        ' A escolha da empresa é aberta com ShowDialog, que só esconde o form ao fechar: descartado
        ' aqui, ele não fica para o finalizador, que no fim do processo mexeria no dono já descartado.
        Padrao(Of frmSelecionarRegional)().Dispose()
        Dialogos.Esperar(50)
    End Sub

    ''' <summary>Clica um item de menu ou botão da barra e devolve o formulário de tipo T que ele abriu.</summary>
    Public Function AbrirPeloMenu(Of T As Form)(ByVal item As ToolStripItem) As T
        item.PerformClick()
        Dim frm = Aberto(Of T)()
        Xunit.Assert.NotNull(frm)
        Return frm
    End Function

    ''' <summary>O controle de nome dado no formulário (para os de Apoio.UI, que os testes não enxergam pelo nome).</summary>
    Public Function Controle(Of T As Control)(ByVal frm As Form, ByVal nome As String) As T
        Return CType(frm.Controls.Find(nome, True).Single(), T)
    End Function

    ''' <summary>O primeiro campo da primeira linha da consulta, como texto invariante ("" se não há).</summary>
    Public Function ValorSql(ByVal sql As String) As String
        Dim rs As New ADODB.Recordset
        Xunit.Assert.True(Modulos.classMySQL.Consultar(sql, rs), sql)
        If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then Return ""
        Return Convert.ToString(rs.Fields(0).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Executa um comando de preparação ou limpeza do teste (valores nos ? do comando).</summary>
    Public Sub ExecutarSql(ByVal sql As String, ByVal ParamArray valores() As Object)
        Xunit.Assert.True(Modulos.classMySQL.ExecutarParametros(sql, False, valores) >= 0, sql)
    End Sub

End Module
