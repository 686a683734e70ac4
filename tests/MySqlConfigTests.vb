Imports Xunit
Imports CTB.NET

''' <summary>Gerenciador de Conexões (frmMySqlConfig): só o registro, sem o banco.</summary>
Public Class MySqlConfigTests

    ''' <summary>
    ''' Registry key the test reads back after saving and activating a profile, to compare the
    ''' stored port, password and active profile name.
    ''' </summary>
    Private Const CHAVE As String = "HKEY_CURRENT_USER\Software\Fabrikam Labs\CTB.NET"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the dialog capture is started and its recorded
    ''' messages are cleared first, and UltimaMensagem then refers only to this test's dialogs.
    ''' </summary>
    Public Sub New()
        Dialogos.Iniciar()
        Dialogos.Limpar()
    End Sub

    <Fact>
    Public Sub ConfirmarSemPerfilPedeQueSelecioneUm()
        Dim frm As New frmMySqlConfig
        frm.Show()
        Try
            ' Index -1 leaves no profile selected, which is the case the confirm button has to
            ' reject.
            frm.cmbConexoes.SelectedIndex = -1

            frm.btConfirmar.PerformClick()

            Assert.Equal("CTBNET: Selecione um perfil!", Dialogos.UltimaMensagem)
            ' The form is still alive, so a rejected confirmation does not close the window.
            Assert.False(frm.IsDisposed)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PerfilNovoRenomeadoSalvoAtivadoEExcluido()
        Dim frm As New frmMySqlConfig
        frm.Show()
        Try
            ' Nova: o editor de nome insere o perfil com os padrões
            frm.btNova.PerformClick()
            ' The name editor is found among the open forms right after the click, and the
            ' following steps drive it directly.
            Dim edit = Programa.Aberto(Of frmMySqlConfigEdit)()
            edit.txtNome.Text = "Teste Perfil"
            edit.btConfirmar.PerformClick()
            Assert.Equal("Teste Perfil", frm.cmbConexoes.SelectedItem)
            Assert.Equal("127.0.0.1", frm.txtHost.Text)
            Assert.Equal("3306", frm.txtPort.Text)

            ' Renomear
            frm.btRenomear.PerformClick()
            edit = Programa.Aberto(Of frmMySqlConfigEdit)()
            Assert.Equal("Teste Perfil", edit.txtNome.Text)
            edit.txtNome.Text = "Teste Renomeado"
            edit.btConfirmar.PerformClick()
            Assert.Equal("Teste Renomeado", frm.cmbConexoes.SelectedItem)
            Assert.DoesNotContain("Teste Perfil", frm.cmbConexoes.Items.Cast(Of String)())

            ' Salvar e ativar
            frm.txtPort.Text = "3399"
            frm.txtPass.Text = "segredo"
            frm.btSalvar.PerformClick()
            frm.btConfirmar.PerformClick()
            Assert.Equal("3399", My.Computer.Registry.GetValue(CHAVE, "MySqlPort", ""))
            ' Applying Crypt to the stored value must give back the typed password, so the
            ' registry does not hold the password as it was typed.
            Assert.Equal("segredo", Modulos.classPrincipal.Crypt(My.Computer.Registry.GetValue(CHAVE, "MySqlPassWord", "")))
            Assert.Equal("Teste Renomeado", My.Computer.Registry.GetValue(CHAVE, "MySqlPerfil", ""))

            ' Excluir (confirmado)
            frm = New frmMySqlConfig
            frm.Show()
            Assert.Equal("Teste Renomeado", frm.cmbConexoes.SelectedItem)
            frm.btExcluir.PerformClick()
            Assert.Equal("CTBNET: Excluir perfil selecionado?", Dialogos.UltimaMensagem)
            Assert.DoesNotContain("Teste Renomeado", frm.cmbConexoes.Items.Cast(Of String)())
        Finally
            frm.Close()
            ' This is in Finally, so it runs and closes whichever form frm points to last, even
            ' when an assertion above fails.
            Programa.ApontarPerfil()
        End Try
    End Sub

End Class
