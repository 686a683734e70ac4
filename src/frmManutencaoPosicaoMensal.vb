Imports Modulos.classMySQL
Imports Modulos.classPrincipal

Public Class frmManutencaoPosicaoMensal

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmManutencaoPosicaoMensal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMesAberto.Text = Format(DataInicialAberto, "MM/yyyy")
        dtpMesAno.Value = DataInicialAberto
    End Sub

    ''' <summary>
    ''' Processa os saldos (R, S, F e 2) do mês que está sendo deixado e abre o mês informado.
    ''' </summary>
    Private Sub btProcessar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcessar.Click
        ' Any day picked is moved to day 1 of its month. Picking any day of May gives day 1 of May
        ' and strAnoMes as that year followed by 05.
        Dim dtNovoMes As New Date(dtpMesAno.Value.Year, dtpMesAno.Value.Month, 1)
        Dim strAnoMes As String = Format(dtNovoMes, "yyyyMM")

        ' Only the month already open is rejected. Both earlier and later months are accepted.
        If CInt(strAnoMes) = intAnoMesAberto Then
            MsgBox("O mês " & Format(dtNovoMes, "MM/yyyy") & " já é o mês aberto.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        If MsgBox("Os saldos de " & Format(DataInicialAberto, "MM/yyyy") & " serão processados e o mês " & Format(dtNovoMes, "MM/yyyy") & " será aberto." & vbNewLine & vbNewLine & "Deseja continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The form stays disabled while the wait window is shown, and is re-enabled only after the
        ' new month is set.
        Dim frm As New Apoio.UI.frmAguarde
        Me.Enabled = False
        frm.Show(Me)

        'Processa os saldos do mês que está sendo deixado
        Executar("SET autocommit=0;")
        ' Each of the four types is processed for the month being left. This must run before
        ' intAnoMesAberto and the dates below are overwritten.
        For Each tipo As String In {"R", "S", "F", "2"}
            ProcessarSaldoMensal(intAnoMesAberto, pgb, tipo, DataInicialAberto, DataFinalAberto, False)
            ProcessarBMP(intAnoMesAberto, pgb, tipo)
        Next
        ' In MySQL, switching autocommit back to 1 commits the work done while it was 0.
        Executar("SET autocommit=1;")

        'Abre o novo mês
        SetConfig("ano_mes", "String", strAnoMes)
        ' The yyyyMM text is converted implicitly into the numeric open month.
        intAnoMesAberto = strAnoMes
        DataInicialAberto = dtNovoMes
        DataFinalAberto = DataInicialAberto.AddMonths(1).AddDays(-1)
        ' The main form's label is updated too, so it shows the new open month.
        frmPrincipal.labelMesAbertoValor.Text = Format(DataInicialAberto, "MM/yyyy")
        txtMesAberto.Text = Format(DataInicialAberto, "MM/yyyy")

        Me.Enabled = True
        frm.Close()

        MsgBox("O mês " & Format(DataInicialAberto, "MM/yyyy") & " foi aberto com sucesso.", MsgBoxStyle.Information, "Atenção")
    End Sub

End Class
