Imports System.Reflection
Imports Xunit
Imports CTB.NET

''' <summary>Ferramentas > Erros: o que classMySQL grava na tabela erro quando um comando falha.</summary>
Public Class ErrosTests
    Implements IDisposable

    Private ReadOnly principal As frmPrincipal

    Public Sub New()
        principal = Programa.Entrar()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.Sair()
        ExecutarSql("DELETE FROM erro WHERE `sql` LIKE '%tabela_inexistente%'")
    End Sub

    <Fact>
    Public Sub ComandoQueFalhaApareceNaListaENoDetalhe()
        Assert.False(Modulos.classMySQL.Executar("UPDATE tabela_inexistente SET x = 1", True, False))

        Dim frm = AbrirPeloMenu(Of frmRelErro)(principal.ErrosToolStripMenuItem)
        ' Até hoje: o erro de agora (data com hora) entra no último dia.
        frm.txtDataFinal.Value = Date.Today
        frm.btPesquisar.PerformClick()

        Dim item = frm.lvErro.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text.Contains("tabela_inexistente"))
        Assert.Contains("tabela_inexistente", item.SubItems(1).Text)
        Assert.Equal("demo", item.SubItems(5).Text)
        Assert.Equal(0, item.ImageIndex)

        ' duplo clique: o detalhe mostra a descrição e, escolhido o campo, o SQL
        item.Selected = True
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.lvErro, New Object() {EventArgs.Empty})
        Dim detalhe = Programa.Aberto(Of frmRelErroDetalhe)()
        Assert.Contains("tabela_inexistente", detalhe.txtInfo.Text)
        detalhe.cmbCampo.SelectedIndex = 1
        Assert.Equal("UPDATE tabela_inexistente SET x = 1", detalhe.txtInfo.Text)
    End Sub

    <Fact>
    Public Sub ProcessarOMesDuasVezesAtualizaOsSaldosSemDuplicar()
        ' ProcessarSaldoMensal atualiza a linha existente (linhas afetadas > 0) ou a inclui (0);
        ' ProcessarBMP soma os graus percorrendo o balancete de baixo para cima (MoveLast/MovePrevious).
        Dim frm = AbrirPeloMenu(Of frmRelBalancete)(principal.MenuRelatoriosBmp)
        frm.btProcessar.PerformClick()
        Dim linhas = ValorSql("SELECT COUNT(*) FROM saldo WHERE anomes = 201612 AND tipo = 'R'")
        frm.btProcessar.PerformClick()

        Assert.Equal(linhas, ValorSql("SELECT COUNT(*) FROM saldo WHERE anomes = 201612 AND tipo = 'R'"))
        Assert.Equal("400.00", ValorSql("SELECT saldo_atual FROM saldo WHERE anomes = 201612 AND tipo = 'R' AND id_conta = 7"))
        ' o saldo do grau 1 (conta 1) é a soma dos saldos das suas contas de grau 7
        Assert.Equal(ValorSql("SELECT SUM(saldo_atual) FROM saldo_bmp WHERE anomes = 201612 AND tipo = 'R' AND grau = 7 AND conta_formatada LIKE '1%'"),
                     ValorSql("SELECT saldo_atual FROM saldo_bmp WHERE anomes = 201612 AND tipo = 'R' AND grau = 1 AND conta_formatada LIKE '1%'"))
        ExecutarSql("DELETE FROM saldo WHERE anomes >= 201612")
        ExecutarSql("DELETE FROM saldo_bmp WHERE anomes >= 201612")
    End Sub

End Class
