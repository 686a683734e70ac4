' Builds a capital-share report in two steps: first load a temporary table, then print from it. On
' load, the date pickers are set to the open month taken from modLocal.intAnoMesAberto. Processar
' queries consumers registered in the picked range, together with their invoices that carry
' capital-share items, then empties tmp_rel_capital_social and inserts one row per result row.
' Imprimir reads that table back, split on whether data_ligacao is empty, and opens one of two
' Crystal Reports. Printing uses whatever the table last held, so Processar must run first for the
' reports to match the chosen range.
Imports CrystalDecisions.CrystalReports.Engine
Imports Modulos

Public Class frmRelCapitalSocial

    Private Sub btFechar_Click(sender As System.Object, e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmRelCapitalSocial_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' intAnoMesAberto is read as YYYYMM digits: 202403 becomes "03/2024", and then
        ' "01/03/2024" below. CDate parses that text using the current culture's day/month order.
        Dim vAnoMes As String = Strings.Right(CStr(modLocal.intAnoMesAberto), 2) & "/" & Strings.Left(CStr(modLocal.intAnoMesAberto), 4)
        Dim vDataMes As Date = CDate("01/" & vAnoMes)
        dtpInicial.Value = vDataMes
        ' Moving forward one month and back one day gives the month's last day: 01/03 becomes
        ' 01/04, then 31/03.
        dtpFinal.Value = vDataMes.AddMonths(1).AddDays(-1)
    End Sub

    Private Sub btSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btSalvar.Click
        Processar()
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted MySQL literal:
    ''' O'Brien becomes O''Brien, and a\b becomes a\\b.
    ''' </summary>
    Private Function SqlTexto(ByVal pValor As String) As String
        Return pValor.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub Processar()
        Dim rs As New ADODB.Recordset, stComando As String

        ' Because the invoice join is a LEFT JOIN, every consumer in range yields at least one
        ' row. A consumer with no matching invoice gets one row whose invoice columns are null.
        stComando = " SELECT c.consreg cod_consumidor, c.matricula, c.nome, c.dt_cadastro data_cadastro,c.cgc cpf_cnpj, "
        stComando = stComando & "nf.zona as zona,"
        stComando = stComando & "nf.livro as livro, "
        stComando = stComando & "nf.conta as conta, "
        stComando = stComando & "COALESCE(unida.data_ligacao, unidb.data_ligacao) as data_ligacao, "
        stComando = stComando & "nf.mesano mesano, "
        stComando = stComando & "nf.datavenc data_vencimento, "
        stComando = stComando & "nf.datapag data_pagamento, "
        stComando = stComando & "nf.flgst AS situacao_nf, "
        stComando = stComando & "fatwin.buscavaloritem(nf.itensserv,'9080010007') cap_social, "
        stComando = stComando & "fatwin.buscavaloritem(nf.itensserv,'9080000007') cap_social_distribuicao, "
        stComando = stComando & "fatwin.buscavaloritem(nf.itensserv,'9080000008') cap_social_geracao "
        stComando = stComando & "From fatwin.consum c  "
        ' An invoice joins only if its status is not 'C' and the three capital-share item values
        ' add up to more than zero.
        stComando = stComando & "LEFT JOIN fatwin.nf ON(nf.cons_id = c.consreg AND nf.flgst <> 'C' AND "
        stComando = stComando & "(fatwin.buscavaloritem(nf.itensserv,'9080010007')+ "
        stComando = stComando & "fatwin.buscavaloritem(nf.itensserv,'9080000007')+ "
        stComando = stComando & "fatwin.buscavaloritem(nf.itensserv,'9080000008'))>0) "
        ' The invoice's grupo decides which unit table can match. COALESCE then takes data_ligacao
        ' from whichever one matched.
        stComando = stComando & "Left JOIN fatwin.unida On(unida.unid_id = nf.unid_id And nf.grupo = 'A') "
        stComando = stComando & "Left JOIN fatwin.unidb ON(unidb.unid_id = nf.unid_id And nf.grupo = 'B') "
        stComando = stComando & "Left JOIN fatwin.consum On(consum.consreg = nf.cons_id) "
        ' Adding 0 makes MySQL compare matricula as a number, so zero or non-numeric registrations
        ' are dropped. BETWEEN includes both ends of the range.
        stComando = stComando & "WHERE c.matricula+0>0  "
        stComando = stComando & "And c.dt_cadastro between '" & Format(dtpInicial.Value, "yyyy-MM-dd") & "' and '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "' "

        ' If the query fails, nothing else happens and no message is shown.
        If classMySQL.Consultar(stComando, rs, True) Then

            ' The table is cleared only after the query succeeds, so a failed query leaves the
            ' previous contents in place.
            classMySQL.Executar("DELETE FROM `tmp_rel_capital_social`", True, True, 0)

            While rs.EOF = False
                Dim vSituacaoNF As String = ""
                ' Each status code maps to Portuguese text. A null status, as on consumers with no
                ' invoice, gives an empty string and falls through to "Em aberto".
                If rs.Fields("situacao_nf").Value.ToString = "P" Then
                    vSituacaoNF = "Paga"
                ElseIf rs.Fields("situacao_nf").Value.ToString = "C" Then
                    vSituacaoNF = "Cancelada"
                ElseIf rs.Fields("situacao_nf").Value.ToString = "R" Then
                    vSituacaoNF = "Reserva"
                ElseIf rs.Fields("situacao_nf").Value.ToString = "J" Then
                    vSituacaoNF = "Judice"
                Else
                    vSituacaoNF = "Em aberto"
                End If
                stComando = "INSERT INTO tmp_rel_capital_social SET "
                stComando = stComando & "cod_consumidor='" & SqlTexto(rs.Fields("cod_consumidor").Value.ToString) & "',"
                stComando = stComando & "matricula='" & SqlTexto(rs.Fields("matricula").Value.ToString) & "',"
                stComando = stComando & "nome='" & SqlTexto(rs.Fields("nome").Value.ToString) & "',"
                If rs.Fields("data_cadastro").Value.ToString <> "" Then
                    ' Dropping the last 9 characters cuts the " hh:mm:ss" part from the date's
                    ' culture-formatted text, for example "15/03/2024 00:00:00" becomes
                    ' "15/03/2024". Null dates are stored as an empty string instead.
                    stComando = stComando & "data_cadastro='" & rs.Fields("data_cadastro").Value.ToString.Remove(rs.Fields("data_cadastro").Value.ToString.Length - 9) & "',"
                Else
                    stComando = stComando & "data_cadastro='', "
                End If
                stComando = stComando & "cpf_cnpj='" & SqlTexto(rs.Fields("cpf_cnpj").Value.ToString) & "',"

                stComando = stComando & "zona='" & SqlTexto(rs.Fields("zona").Value.ToString) & "',"
                stComando = stComando & "livro='" & SqlTexto(rs.Fields("livro").Value.ToString) & "',"
                stComando = stComando & "conta='" & SqlTexto(rs.Fields("conta").Value.ToString) & "',"
                ' An empty data_ligacao here is what later sends the row to the "Faturas" report
                ' rather than the capital report.
                If rs.Fields("data_ligacao").Value.ToString <> "" Then
                    stComando = stComando & "data_ligacao='" & rs.Fields("data_ligacao").Value.ToString.Remove(rs.Fields("data_ligacao").Value.ToString.Length - 9) & "',"
                Else
                    stComando = stComando & "data_ligacao='', "
                End If

                stComando = stComando & "mesano='" & SqlTexto(rs.Fields("mesano").Value.ToString) & "',"
                If rs.Fields("data_vencimento").Value.ToString <> "" Then
                    stComando = stComando & "data_vencimento='" & rs.Fields("data_vencimento").Value.ToString.Remove(rs.Fields("data_vencimento").Value.ToString.Length - 9) & "',"
                Else
                    stComando = stComando & "data_vencimento='', "
                End If
                If rs.Fields("data_pagamento").Value.ToString <> "" Then
                    stComando = stComando & "data_pagamento='" & rs.Fields("data_pagamento").Value.ToString.Remove(rs.Fields("data_pagamento").Value.ToString.Length - 9) & "',"
                Else
                    stComando = stComando & "data_pagamento='', "
                End If
                ' vSituacaoNF is always one of the fixed labels above, which is why it skips
                ' SqlTexto.
                stComando = stComando & "situacao_nf='" & vSituacaoNF & "',"
                stComando = stComando & "cap_social='" & SqlTexto(rs.Fields("cap_social").Value.ToString) & "',"
                stComando = stComando & "cap_social_distribuicao='" & SqlTexto(rs.Fields("cap_social_distribuicao").Value.ToString) & "',"
                stComando = stComando & "cap_social_geracao='" & SqlTexto(rs.Fields("cap_social_geracao").Value.ToString) & "'"
                ' Each row is sent as its own INSERT, with no surrounding transaction.
                classMySQL.Executar(stComando, True, True, 0)
                rs.MoveNext()
            End While
            rs.Close()
            ' The completion message appears only after every row has been written.
            MsgBox("Concluido!", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub btImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimirFaturas.Click
        Imprimir("Faturas")
    End Sub

    Private Sub btImprimirCapital_Click(sender As System.Object, e As System.EventArgs) Handles btImprimirCapital.Click
        Imprimir("Capital")
    End Sub

    ''' <summary>
    ''' pBotao picks both the row filter and the .rpt file. "Faturas" prints rows with an empty
    ''' data_ligacao, and any other value prints rows that have one.
    ''' </summary>
    Private Sub Imprimir(ByVal pBotao As String)
        ' The wait form is closed at the end on each branch of the If chain below.
        Dim frm As Apoio.UI.frmAguarde = New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        frm.Show(Me)

        Dim rs As New ADODB.Recordset
        Dim stComando As String = "select *  from tmp_rel_capital_social "
        Dim stArquivoRpt As String

        If pBotao = "Faturas" Then
            stComando = stComando & " where data_ligacao = '' "
            stArquivoRpt = "\Rel\relCapitalSocialFaturas.rpt"
        Else
            stComando = stComando & " where data_ligacao <> '' "
            stArquivoRpt = "\Rel\relCapitalSocial.rpt"
        End If
        Dim myRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim stCodConsumidor As String = ""

        If classMySQL.Consultar(stComando, rs, True) Then
            If rs.RecordCount > 0 Then
                ' The report file is looked up next to the application executable.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & stArquivoRpt) Then
                    myRpt.Load(My.Application.Info.DirectoryPath & stArquivoRpt)

                    myRpt.SetDataSource(rs)
                    ' The header subreport gets a title plus the period text from the pickers.
                    ' stCodConsumidor is still empty here, so it adds nothing to that text.
                    myRpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio("Capital Social", "Período de: " & Format(dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(dtpFinal.Value, "dd/MM/yyyy") & stCodConsumidor, "Capital Social"))
                    ' pBotao is passed on so the report itself can tell which button started it.
                    myRpt.SetParameterValue("pZebrado", "0")
                    myRpt.SetParameterValue("pBotao", pBotao)
                    Dim frmRel As New Apoio.UI.frmRelatorio
                    ' The viewer form receives the loaded report and is shown without blocking,
                    ' owned by this form.
                    frmRel.cryRpt = myRpt
                    frmRel.Show(Me)
                Else
                    MsgBox("O arquivo `relCapitalSocial.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
        End If
        frm.Close()
    End Sub

End Class
