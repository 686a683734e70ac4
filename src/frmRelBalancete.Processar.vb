' Runs ProcessarRelatorio with False each time the Processar button is clicked on this form.
Imports Modulos.Relatorio_XLS
Imports Modulos.funcoes
Imports Modulos.Arquivos
Imports Modulos.Relatorio_CSV

Partial Public Class frmRelBalancete
    Inherits System.Windows.Forms.Form

    Private Sub btProcessar_Click(sender As Object, e As EventArgs) Handles btProcessar.Click
        Call ProcessarRelatorio(False)
    End Sub

End Class
