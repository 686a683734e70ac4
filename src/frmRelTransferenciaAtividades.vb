' Builds and shows a report of one month's transfers to activities for the current user.
' btImprimir passes the picker's month as a yyyyMM number to
' ImprimirConferenciaTransferenciaAtividades. That method first clears and refills the user's rows
' in rel_trans_atividades from grouped journal totals, then recomputes totals and percentages
' there. Finally it loads the report file and binds it to a second journal query filtered by
' anomes.
Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports Modulos.classMySQL
Imports Modulos.classPrincipal

Public Class frmRelTransferenciaAtividades

#Region "Botões"

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        ' Format with "yyyyMM" gives the four-digit year followed by the two-digit month, so month
        ' 7 of year Y becomes Y*100 + 7.
        ImprimirConferenciaTransferenciaAtividades(CInt(Format(DateTimePicker1.Value, "yyyyMM")))
    End Sub

#End Region

#Region "Forms"

    ''' <summary>
    ''' Besides raising the owning form, this explicitly disposes the form once it has closed.
    ''' </summary>
    Private Sub frmRelTransferenciaAtividades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Owner IsNot Nothing Then Owner.BringToFront()

        MyBase.Dispose()
    End Sub

    Private Sub frmRelTransferenciaAtividades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The picker starts at the module value DataInicialAberto, so a report run straight away
        ' uses that month.
        DateTimePicker1.Value = DataInicialAberto
    End Sub

#End Region

    Public Sub ImprimirConferenciaTransferenciaAtividades(ByVal pAnoMes As Integer)
        Dim mvarSQL As String = ""
        Dim mvarRecordsetTransf As New Recordset
        Dim mvarRecordsetRelat As New Recordset
        Dim mvarReport As New ReportDocument

        'Deleta registros do relatório
        mvarSQL = "DELETE FROM `rel_trans_atividades` WHERE `id_usuario` = " & usuario.id & " "
        Executar(mvarSQL, True, True, 0)

        'Otimiza a tabela
        mvarSQL = "OPTIMIZE TABLE `rel_trans_atividades` "
        Executar(mvarSQL, True, True, 0)

        'Consulta as transferências para atividades
        mvarSQL = "SELECT "
        ' The sixth character of the account picks the business column; any digit not listed
        ' yields an empty name, though the WHERE clause already limits which rows reach here.
        mvarSQL = mvarSQL & "  IF( "
        mvarSQL = mvarSQL & "    MID(`conta_formatada`, 6, 1) = 1, 'Geração', IF( "
        mvarSQL = mvarSQL & "      MID(`conta_formatada`, 6, 1) = 2, 'Transmissão', IF( "
        mvarSQL = mvarSQL & "        MID(`conta_formatada`, 6, 1) = 3, 'Distribuição', IF( "
        mvarSQL = mvarSQL & "          MID(`conta_formatada`, 6, 1) = 5, 'Comercialização', '' "
        mvarSQL = mvarSQL & "        ) "
        mvarSQL = mvarSQL & "      ) "
        mvarSQL = mvarSQL & "    ) "
        mvarSQL = mvarSQL & "  ) AS `negocio`, IF( "
        mvarSQL = mvarSQL & "    MID(`conta_formatada`, 8, 2) = '05', 'Pessoal', IF( "
        mvarSQL = mvarSQL & "      MID(`conta_formatada`, 8, 2) = '08', 'Serv. Terceiros', '' "
        mvarSQL = mvarSQL & "    ) "
        ' For example, an account whose sixth character is 2 and whose eighth and ninth are 08
        ' groups as 'Transmissão' / 'Serv. Terceiros', and its rounded sum later goes into
        ' valor_transmissao.
        mvarSQL = mvarSQL & "  ) AS `atividade`, LEFT(`conta_formatada`, 9) AS `conta`, ROUND(SUM(`valor`), 2) AS `total` "
        mvarSQL = mvarSQL & "FROM "
        mvarSQL = mvarSQL & "  `diario` `d`, `diario_det` `dd` "
        mvarSQL = mvarSQL & "WHERE `d`.`id` = `dd`.`id_diario` "
        ' Month and year come from the picker itself, not from pAnoMes, so both must describe the
        ' same period for the two queries to agree.
        mvarSQL = mvarSQL & "  AND MONTH(`d`.`data`) = " & DateTimePicker1.Value.Month & " "
        mvarSQL = mvarSQL & "  AND YEAR(`d`.`data`) = " & DateTimePicker1.Value.Year & " "
        mvarSQL = mvarSQL & "  AND LEFT(`conta_formatada`, 4) = '6105' "
        mvarSQL = mvarSQL & "  AND MID(`conta_formatada`, 6, 1) <> '4' "
        mvarSQL = mvarSQL & "  AND MID(`conta_formatada`, 8, 2) IN ('05', '08') "
        ' One result row exists per prefix, business digit and activity code, so each inserted row
        ' carries one business amount.
        mvarSQL = mvarSQL & "GROUP BY LEFT(`conta_formatada`, 4), MID(`conta_formatada`, 6, 1), MID(`conta_formatada`, 8, 2) "
        If Consultar(mvarSQL, mvarRecordsetTransf, True) Then
            'Percorre o resultado do SELECT
            While Not mvarRecordsetTransf.EOF
                mvarSQL = "INSERT INTO `rel_trans_atividades` SET "
                mvarSQL = mvarSQL & "`atividade` = '" & mvarRecordsetTransf("atividade").Value.ToString & "', "

                'Para cada tipo de transferência diferente
                Select Case mvarRecordsetTransf("negocio").Value.ToString
                    Case "Geração"
                        mvarSQL = mvarSQL & "`valor_geracao` = " & SetDoubleMySql(CDbl(mvarRecordsetTransf("total").Value)) & ", "
                    Case "Transmissão"
                        mvarSQL = mvarSQL & "`valor_transmissao` = " & SetDoubleMySql(CDbl(mvarRecordsetTransf("total").Value)) & ", "
                    Case "Distribuição"
                        mvarSQL = mvarSQL & "`valor_distribuicao` = " & SetDoubleMySql(CDbl(mvarRecordsetTransf("total").Value)) & ", "
                    Case "Comercialização"
                        mvarSQL = mvarSQL & "`valor_comercializacao` = " & SetDoubleMySql(CDbl(mvarRecordsetTransf("total").Value)) & ", "
                End Select

                ' valor_total here is a provisional figure; the UPDATE below overwrites it with
                ' the sum of the four business columns.
                mvarSQL = mvarSQL & "`valor_total` = " & SetDoubleMySql(CDbl(mvarRecordsetTransf("total").Value)) & ", "
                mvarSQL = mvarSQL & "`id_usuario` = " & usuario.id & " "

                'Insere o registro no relatório
                Executar(mvarSQL, True, True, 0)

                mvarRecordsetTransf.MoveNext()
            End While
            ' The recordset is closed only when the query succeeded; otherwise it was never opened
            ' here.
            mvarRecordsetTransf.Close()
        End If

        mvarSQL = "UPDATE `rel_trans_atividades` SET "
        ' MySQL applies single-table UPDATE assignments left to right, so the percentages below
        ' already divide by the recomputed valor_total, and percentual_total adds the new
        ' percentages.
        mvarSQL = mvarSQL & "`valor_total` = `valor_geracao` + `valor_transmissao` + `valor_distribuicao` + `valor_comercializacao`, "
        mvarSQL = mvarSQL & "`percentual_geracao` = `valor_geracao` * 100 / `valor_total`, "
        mvarSQL = mvarSQL & "`percentual_transmissao` = `valor_transmissao` * 100 / `valor_total`, "
        mvarSQL = mvarSQL & "`percentual_distribuicao` = `valor_distribuicao` * 100 / `valor_total`, "
        mvarSQL = mvarSQL & "`percentual_comercializacao` = `valor_comercializacao` * 100 / `valor_total`, "
        mvarSQL = mvarSQL & "`percentual_total` = `percentual_geracao` + `percentual_transmissao` + `percentual_distribuicao` + `percentual_comercializacao` "
        mvarSQL = mvarSQL & "WHERE `id_usuario` = " & usuario.id & " "
        Executar(mvarSQL, True, True, 0)

        'Consulta registros da conferência das transferências
        mvarSQL = "SELECT `d`.`id`, `dd`.`conta_formatada` AS `conta`, "
        ' The description is the first chart-of-accounts entry sharing the first 12 characters of
        ' the account, taken in conta_impressao order.
        mvarSQL = mvarSQL & "TRIM((SELECT `descricao` FROM `" & strBD_PlanoContas & "`.`plano_contas` `pc` " & "WHERE LEFT(`dd`.`conta_formatada`, 12) = LEFT(`pc`.`conta`, 12) ORDER BY `pc`.`conta_impressao` LIMIT 1)) AS `descricao`, "
        mvarSQL = mvarSQL & "`dd`.`deb_cred`, `dd`.`valor` "
        mvarSQL = mvarSQL & "FROM `diario` `d` LEFT JOIN `diario_det` `dd` ON (`d`.`id` = `dd`.`id_diario`) "
        ' The printed data comes from this query of journal lines with origin 998 for pAnoMes, not
        ' from rel_trans_atividades.
        mvarSQL = mvarSQL & "WHERE `d`.`id_origem` = 998 "
        mvarSQL = mvarSQL & "AND `d`.`anomes` = " & pAnoMes & " "
        mvarSQL = mvarSQL & "ORDER BY `d`.`id` "
        If Consultar(mvarSQL, mvarRecordsetRelat, True) Then
            If mvarRecordsetRelat.RecordCount > 0 Then
                Try
                    ' The .rpt file is expected in a Rel folder beside the executable; if it fails
                    ' to load, the report object is disposed and nothing more runs.
                    mvarReport.Load(My.Application.Info.DirectoryPath & "\Rel\relTransferenciaAtividades.rpt")
                Catch rptFile As Exception
                    MsgBox("O arquivo """"relTransferenciaAtividades.rpt"""" não foi localizado na pasta de relatórios! ", MsgBoxStyle.Critical)
                    mvarReport.Dispose()
                    Exit Sub
                End Try

                mvarReport.SetDataSource(mvarRecordsetRelat)

                ' The header subreport gets its own data source with title, period (MM/yyyy) and
                ' subtitle.
                mvarReport.Subreports.Item("cab_retrato.rpt").SetDataSource(GetCabecalhoRelatorio("Relatório de Conferência - Transferência para Atividades", "Período de: " & Format(DateTimePicker1.Value, "MM/yyyy"), "Transferência para Atividades"))

                ' The viewer is given the report object and shown as owned by this form, so the
                ' report is not disposed here.
                With New Apoio.UI.frmRelatorio
                    .cryRpt = mvarReport
                    .Show(Me)
                End With
            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
                mvarReport.Dispose()
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir o documento!", MsgBoxStyle.Critical)
            mvarReport.Dispose()
        End If
    End Sub
End Class
