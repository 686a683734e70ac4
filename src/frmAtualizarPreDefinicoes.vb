''' <summary>
''' Atualizar Pré-definições (Ferramentas): substitui as definições de Transferência para
''' Atividades e o Plano de Contas Referencial pelas publicadas nos web services
''' (modLocal.UpdateTransfAtividades e UpdatePlanoContasReferencial).
''' </summary>
Public Class frmAtualizarPreDefinicoes

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        ' At least one of the two pre-definitions must be checked.
        If Not chkTransfAtividades.Checked And Not chkPlanoContasReferencial.Checked Then
            MsgBox("Selecione pelo menos uma pré-definição para atualizar!", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        ' The selected pre-definitions are replaced, so the user must confirm first.
        If MsgBox("As pré-definições selecionadas serão substituídas pelas publicadas." & vbNewLine & vbNewLine & "Deseja continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim frmAG As New Apoio.UI.frmAguarde("Aguarde! Verificando informações remotas...")
        ' The form is disabled while the wait window is up, so another update can't be started
        ' during the remote calls.
        Me.Enabled = False
        frmAG.Show(Me)

        ' Each checked item is updated in turn, transfers first and then the referential chart.
        If chkTransfAtividades.Checked Then UpdateTransfAtividades()
        If chkPlanoContasReferencial.Checked Then UpdatePlanoContasReferencial()

        frmAG.Close()
        ' The form is re-enabled only after both calls return.
        Me.Enabled = True
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmAtualizarPreDefinicoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            ' Escape goes through btFechar so that closing happens in one place.
            btFechar.PerformClick()
        End If
    End Sub

End Class
