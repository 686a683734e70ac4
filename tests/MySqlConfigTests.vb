Imports Xunit
Imports CTB.NET

''' <summary>Gerenciador de Conexões (frmMySqlConfig): só o registro, sem o banco.</summary>
Public Class MySqlConfigTests

    Public Sub New()
        Dialogos.Iniciar()
        Dialogos.Limpar()
    End Sub

    <Fact>
    Public Sub ConfirmarSemPerfilPedeQueSelecioneUm()
        Dim frm As New frmMySqlConfig
        frm.Show()
        Try
            frm.cmbConexoes.SelectedIndex = -1

            frm.btConfirmar.PerformClick()

            Assert.Equal("CTBNET: Selecione um perfil!", Dialogos.UltimaMensagem)
            Assert.False(frm.IsDisposed)
        Finally
            frm.Close()
        End Try
    End Sub

End Class
