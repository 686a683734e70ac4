' Runs and prints a balancete (trial balance) report from MySQL tables through Crystal Reports. On
' load the form seeds its date pickers and account masks. ProcessarRelatorio recomputes monthly
' balances and BMP rows for the configured period with autocommit off, and it adds a year-end
' period when that month is 12. btImprimir_Click sends the request to one of three print routines.
' The accumulated routine rebuilds tmp_saldo_bmp for the chosen start month and type from
' saldo_bmp, filters it by level and account, checks debits against credits and passes the rows to
' the report viewer.
Imports System.IO
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Modulos

Partial Public Class frmRelBalancete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a form with an owner brings that owner forward and disposes itself here; a form without
    ''' an owner skips both steps.
    ''' </summary>
    Private Sub frmRelBalancete_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmRelBalancete_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' SuppressKeyPress stops the Escape key from also reaching the focused control.
            e.SuppressKeyPress = True
            Me.Close()
        End If
    End Sub

    Private Sub frmRelBalancete_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Every picker is seeded from the open period. Both accumulated pickers start on the
        ' initial date, so the default accumulated range covers a single month.
        dtpMesAno.Value = DataInicialAberto


        Dim Mascara As String
        Mascara = classPrincipal.GetConfig("conta.Mascara")
        ' A blank configured mask leaves the three account boxes with whatever mask they already
        ' had.
        If Mascara.Length > 0 Then
            txtContaInicial.Mask = Mascara
            txtContaFinal.Mask = Mascara
            txtConta.Mask = Mascara
        End If

        dtpInicial.Value = DataInicialAberto
        dtpFinal.Value = DataFinalAberto

        dtpAcumuladoInicial.Value = DataInicialAberto
        dtpAcumuladoFinal.Value = DataInicialAberto

        ' Index 0 is the model that btImprimir_Click routes to the BMP print routines.
        cmbModelo.SelectedIndex = 0
    End Sub

    Private Sub btFechar_Click(sender As System.Object, e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub


    Private Sub ProcessarRelatorio(Optional ByVal processamento_anterior As Boolean = False)
        Dim frm As New Apoio.UI.frmAguarde

        Me.Enabled = False
        frm.Show(Me)

        Dim tipo_informacao As String
        ' The type code falls back to R when no option is checked. Each radio maps to one code: R,
        ' F, S or 2.
        tipo_informacao = "R"
        If rbRegulatorio.Checked Then
            tipo_informacao = "R"
        ElseIf rbFiscal.Checked Then
            tipo_informacao = "F"
        ElseIf rbSocietario.Checked Then
            tipo_informacao = "S"
        ElseIf rbFiscal2.Checked Then
            tipo_informacao = "2"
        End If

        Dim dt_inicio, dt_final As Date
        ' The period is the whole month of dtpMesAno. A March value gives the 1st through the
        ' 31st, because the 1st of the next month minus one day is the last day of March.
        dt_inicio = CDate("01/" & Format(dtpMesAno.Value, "MM/yyyy"))
        dt_final = dt_inicio.AddMonths(1).AddDays(-1)

        ' The explicit date range replaces the month range only when chkLanctosEntre is checked.
        If chkLanctosEntre.Checked Then
            dt_inicio = dtpInicial.Value
            dt_final = dtpFinal.Value
        End If

        ' Autocommit is off so the following statements run as one open transaction. Setting it
        ' back to 1 afterwards makes MySQL commit that transaction.
        classMySQL.Executar("SET autocommit=0;")

        ProcessarSaldoMensal(classPrincipal.GetConfig("ano_mes"), pgb, tipo_informacao, dt_inicio, dt_final, False)
        ProcessarBMP(classPrincipal.GetConfig("ano_mes"), pgb, tipo_informacao)
        ' ano_mes is read as yyyyMM. When it ends in 12, a second pass runs with the final flag
        ' True, and BMP is rebuilt under period yyyy13 (year 2023 gives 202313).
        If Strings.Right(classPrincipal.GetConfig("ano_mes"), 2) = 12 Then
            ProcessarSaldoMensal(classPrincipal.GetConfig("ano_mes"), pgb, tipo_informacao, dt_inicio, dt_final, True)
            ProcessarBMP(Strings.Left(classPrincipal.GetConfig("ano_mes"), 4) & "13", pgb, tipo_informacao)
        End If

        classMySQL.Executar("SET autocommit=1;")

        Me.Enabled = True
        frm.Close()
    End Sub

    Private Sub btImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimir.Click
        ' Model 0 prints BMP, either for one month or accumulated depending on chkAcumulado. Any
        ' other model prints the balances layout.
        If cmbModelo.SelectedIndex = 0 Then
            If Not chkAcumulado.Checked Then
                ImprimirBMP()
            Else
                ImprimirBMPAcumulado()
            End If
        Else
            ImprimirBmpSaldos()
        End If
    End Sub

    Private Sub ImprimirBMPAcumulado()
        Dim frm As New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        frm.Show(Me)

        Dim rst As New ADODB.Recordset
        Dim SQL As String = ""
        Dim VPT As String = ""
        Dim segue As Double = 0

        ' The type code is chosen here in a different order from ProcessarRelatorio, and it falls
        ' back to 2 rather than R when none of R, S or F is checked.
        If rbRegulatorio.Checked Then
            VPT = "R"
        ElseIf rbSocietario.Checked Then
            VPT = "S"
        ElseIf rbFiscal.Checked Then
            VPT = "F"
        Else
            VPT = "2"
        End If

        ' Start-month rows of this type are deleted first, so repeated prints do not pile up
        ' duplicate rows in the temporary table.
        SQL = "delete from tmp_saldo_bmp where anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " and tipo='" & VPT & "'"
        classMySQL.Executar(SQL)

        ' The start month is copied without debito, credito or saldo_atual, so its opening balance
        ' and account data become the base row for each account.
        SQL = "insert into tmp_saldo_bmp (anomes,id_conta,conta_formatada,conta_impressao, descricao_conta,grau,saldo_anterior,imprimir,tipo) ("
        SQL = SQL & "select anomes,id_conta,conta_formatada,conta_impressao, descricao_conta,grau,saldo_anterior,imprimir,tipo from saldo_bmp where anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " and tipo='" & VPT & "'"
        SQL = SQL & ")"
        classMySQL.Executar(SQL)

        ' One row per account over the month range. Debits and credits are summed. The opening
        ' balance is the first value of a group_concat ordered by ascending month, and the closing
        ' balance is the first value when ordered descending; +0 turns that text back into a
        ' number. Opening balances of 100, 150 and 170 across three months give 100.
        SQL = "select id_conta,sum(debito) debito,sum(credito) credito,max(imprimir) imprimir,max(tipo) tipo,max(conta_formatada) conta_formatada,max(conta_impressao) conta_impressao,max(descricao_conta) descricao_conta,max(grau) grau,substring_index(group_concat(saldo_anterior order by anomes),',',1)+0 saldo_anterior,substring_index(group_concat(saldo_atual order by anomes desc),',',1)+0 saldo_atual,max(imprimir) imprimir from saldo_bmp where anomes>=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " and anomes<=" & Format(dtpAcumuladoFinal.Value, "yyyyMM") & " and tipo='" & VPT & "'"
        SQL = SQL & " group by id_conta"
        If classMySQL.Consultar(SQL, rst) Then
            If rst.RecordCount > 0 Then
                pgb.Minimum = 0
                pgb.Value = pgb.Minimum
                pgb.Maximum = rst.RecordCount

                Do While Not rst.EOF
                    SQL = "update tmp_saldo_bmp set "
                    ' The seeded rows have NULL debit and credit, so coalesce turns them into 0
                    ' before the range totals are added.
                    SQL = SQL & "debito=coalesce(debito,0)+" & classPrincipal.SetDoubleMySql(rst.Fields("debito").Value) & ","
                    SQL = SQL & "credito=coalesce(credito,0)+" & classPrincipal.SetDoubleMySql(rst.Fields("credito").Value)
                    SQL = SQL & " where id_conta=" & rst.Fields("id_conta").Value & " and anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " and tipo='" & VPT & "'"
                    classMySQL.Executar(SQL, True, True, segue)
                    pgb.Value += 1
                    ' A segue of 0 means no start-month row matched. The account then appears only
                    ' in later months and is inserted in full from the aggregate.
                    If segue = 0 Then
                        SQL = "insert into tmp_saldo_bmp set "
                        SQL = SQL & "anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & ","
                        SQL = SQL & "id_conta=" & rst.Fields("id_conta").Value & ","
                        ' Backslashes and single quotes are doubled so that text values fit inside
                        ' MySQL string literals.
                        SQL = SQL & "conta_formatada='" & Replace(Replace(rst.Fields("conta_formatada").Value.ToString(), "\", "\\"), "'", "''") & "',"
                        SQL = SQL & "conta_impressao='" & Replace(Replace(rst.Fields("conta_impressao").Value.ToString(), "\", "\\"), "'", "''") & "',"
                        SQL = SQL & "descricao_conta='" & Replace(Replace(rst.Fields("descricao_conta").Value.ToString(), "\", "\\"), "'", "''") & "',"
                        SQL = SQL & "grau=" & rst.Fields("grau").Value & ","
                        SQL = SQL & "saldo_anterior=" & classPrincipal.SetDoubleMySql(rst.Fields("saldo_anterior").Value) & ","
                        SQL = SQL & "debito=" & classPrincipal.SetDoubleMySql(rst.Fields("debito").Value) & ","
                        SQL = SQL & "credito=" & classPrincipal.SetDoubleMySql(rst.Fields("credito").Value) & ","
                        SQL = SQL & "saldo_atual=" & classPrincipal.SetDoubleMySql(rst.Fields("saldo_atual").Value) & ","
                        SQL = SQL & "imprimir=" & rst.Fields("imprimir").Value & ","
                        SQL = SQL & "tipo='" & VPT & "'"
                        classMySQL.Executar(SQL)
                    End If
                    rst.MoveNext()
                Loop

            End If
            rst.Close()
        End If

        ' The closing balance is overwritten from a single month: the end month, or period year-13
        ' of the end year when chkSemEncerramento is checked. Accounts missing from that month
        ' keep the aggregated closing balance.
        SQL = "select id_conta,saldo_atual,tipo from saldo_bmp"
        If Not chkSemEncerramento.Checked Then
            SQL = SQL & " where anomes=" & Format(dtpAcumuladoFinal.Value, "yyyyMM")
        Else
            SQL = SQL & " where anomes=" & Year(dtpAcumuladoFinal.Value) & "13"
        End If
        SQL = SQL & " and tipo='" & VPT & "'"
        If classMySQL.Consultar(SQL, rst) Then
            If rst.RecordCount > 0 Then
                pgb.Minimum = 0
                pgb.Value = pgb.Minimum
                pgb.Maximum = rst.RecordCount

                Do While Not rst.EOF
                    SQL = "update tmp_saldo_bmp set "
                    SQL = SQL & "saldo_atual=" & classPrincipal.SetDoubleMySql(rst.Fields("saldo_atual").Value)
                    SQL = SQL & " where id_conta=" & rst.Fields("id_conta").Value & " and anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " and tipo='" & VPT & "'"
                    classMySQL.Executar(SQL)
                    pgb.Value += 1

                    rst.MoveNext()
                Loop

            End If
            rst.Close()
        End If

        Dim totalC, totalD As Double
        Dim subtitulo As String
        Dim filtro_conta As String
        Dim diferenca As Integer
        Dim grau As Integer

        totalC = 0
        totalD = 0
        subtitulo = ""
        filtro_conta = ""
        diferenca = 0
        grau = 7

        SQL = "select *, (select tipo from `" & strBD_PlanoContas & "`.plano_contas pc where pc.id=id_conta) as tipo_conta from tmp_saldo_bmp"
        subtitulo = " where anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM")
        ' Unless chkSaldoZero is checked, rows that are all zero are hidden, except rows flagged
        ' imprimir=1.
        If Not chkSaldoZero.Checked Then
            subtitulo = subtitulo & " and (saldo_anterior<>0 or debito<>0 or credito<>0 or saldo_atual<>0 or imprimir=1)"
        End If

        If rbRegulatorio.Checked Then
            subtitulo = subtitulo & " and tipo='R'"
        ElseIf rbFiscal.Checked Then
            subtitulo = subtitulo & " and tipo='F'"
        ElseIf rbSocietario.Checked Then
            subtitulo = subtitulo & " and tipo='S'"
        Else
            subtitulo = subtitulo & " and tipo='2'"
        End If

        ' The level filter collects each checked level. Checking 1 and 3 gives " and  grau IN
        ' (1,3)" after the trailing comma is trimmed.
        filtro_conta = filtro_conta & " and  grau IN ("
        If chkGrau1.Checked Then
            filtro_conta = filtro_conta & "1,"
            grau = 1
        End If
        If chkGrau2.Checked Then
            filtro_conta = filtro_conta & "2,"
            grau = 2
        End If
        If chkGrau3.Checked Then
            filtro_conta = filtro_conta & "3,"
            grau = 3
        End If
        If chkGrau4.Checked Then
            filtro_conta = filtro_conta & "4,"
            grau = 4
        End If
        If chkGrau5.Checked Then
            filtro_conta = filtro_conta & "5,"
            grau = 5
        End If
        If chkGrau6.Checked Then
            filtro_conta = filtro_conta & "6,"
            grau = 6
        End If
        If chkGrau7.Checked Then
            filtro_conta = filtro_conta & "7"
            grau = 7
        End If
        If Strings.Right(filtro_conta, 1) = "," Then
            filtro_conta = Strings.Left(filtro_conta, filtro_conta.Length - 1)
        End If
        ' A bare "(" means no level was checked. The print stops there, and tmp_saldo_bmp keeps
        ' the rows already built.
        If Strings.Right(filtro_conta, 1) = "(" Then
            MsgBox("Selecione ao menos um grau de conta!", MsgBoxStyle.Exclamation)
            frm.Close()
            Exit Sub
        End If
        filtro_conta = filtro_conta & ")"

        If chkConta.Checked Then
            If rbFaixa.Checked Then
                ' Switching the mask format makes Text return only the typed characters. With dots
                ' removed, both sides are compared as unsigned integers, so 1.2.01 becomes 1201.
                ' The masks are then set back to include literals.
                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                If txtContaInicial.Text.Length > 0 Then
                    subtitulo = subtitulo & " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=CAST('" & Replace(Replace(Replace(txtContaInicial.Text, ".", ""), "\", "\\"), "'", "''") & "' AS UNSIGNED)"
                End If
                If txtContaFinal.Text.Length > 0 Then
                    subtitulo = subtitulo & " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=CAST('" & Replace(Replace(Replace(txtContaFinal.Text, ".", ""), "\", "\\"), "'", "''") & "' AS UNSIGNED)"
                End If
                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals
            Else
                If lvConta.Items.Count > 0 Then
                    subtitulo = subtitulo & " AND `conta_impressao` IN ("
                    Dim agrupamento As String
                    For Each it As ListViewItem In lvConta.Items
                        agrupamento = ""
                        ' Every dotted prefix of each listed account is added. For example, 1.2.3
                        ' contributes 1, 1.2 and 1.2.3, so the parent totals print with it.
                        For Each item As String In Split(it.SubItems.Item(1).Text, ".")
                            agrupamento = agrupamento & item & "."
                            subtitulo = subtitulo & "'" & Replace(Replace(Strings.Left(agrupamento, agrupamento.Length - 1), "\", "\\"), "'", "''") & "', "
                        Next
                    Next
                    ' Removes the trailing ", " left after the last quoted account.
                    subtitulo = Strings.Left(subtitulo, subtitulo.Length - 2)
                    subtitulo = subtitulo & ")"
                End If

            End If
            ' -1 marks that an account filter is active. The balance check then cannot set
            ' diferenca, and the value is reset to 0, so imbalance is flagged only on unfiltered
            ' reports.
            diferenca = -1
        End If

        SQL = SQL & subtitulo & filtro_conta
        SQL = SQL & " ORDER BY conta_formatada"

        'Verificar se o BMP está balanceado.
        If classMySQL.Consultar("select sum(debito) deb, sum(credito) cred from tmp_saldo_bmp " & subtitulo & " and grau=7", rst) Then
            If rst.RecordCount > 0 Then
                If Not IsDBNull(rst.Fields("deb").Value) And Not IsDBNull(rst.Fields("cred").Value) Then
                    If Math.Round(rst.Fields("deb").Value, 2) <> Math.Round(rst.Fields("cred").Value, 2) Then
                        If diferenca <> -1 Then diferenca = 1
                    Else
                        If diferenca <> -1 Then diferenca = 0
                    End If
                    totalC = rst.Fields("cred").Value
                    totalD = rst.Fields("deb").Value
                End If
            End If
            rst.Close()
        End If
        If diferenca = -1 Then diferenca = 0

        Dim cryRpt As New ReportDocument
        Dim arquivoRetrato As String = ""
        Dim TituloRelatorio As String = "Balancete Regulatório Mensal Padronizado (Acumulado)"

        If txtLivro.Text.Length > 0 Then
            Try
                ' A numeric book number is padded to five digits, so 42 becomes "Livro N.º 00042".
                ' Text that cannot be converted is used as typed.
                arquivoRetrato = "Livro N.º " & Format(Convert.ToDouble(txtLivro.Text), "00000")
            Catch ex As Exception
                arquivoRetrato = "Livro N.º " & txtLivro.Text
            End Try
        End If

        If rbSocietario.Checked Then
            TituloRelatorio = "Balancete Societário Mensal Padronizado (Acumulado)"
        ElseIf rbFiscal.Checked Then
            TituloRelatorio = "Balancete Fiscal Mensal Padronizado (Acumulado)"
        ElseIf rbFiscal2.Checked Then
            TituloRelatorio = "Balancete Fiscal 2 Mensal Padronizado (Acumulado)"
        End If

        If classMySQL.Consultar(SQL, rst) Then
            If rst.RecordCount > 0 Then
                ' The layout is loaded from the Rel folder beside the executable. The header
                ' subreport gets its data and the book parameter, and the main report gets page,
                ' imbalance flag and totals.
                If File.Exists(My.Application.Info.DirectoryPath & "\Rel\relBMP.rpt") Then
                    cryRpt.Load(My.Application.Info.DirectoryPath & "\Rel\relBMP.rpt")
                    cryRpt.SetDataSource(rst)
                    cryRpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(TituloRelatorio, "Competências de: " & Format(dtpAcumuladoInicial.Value, "MM/yyyy") & " até " & Format(dtpAcumuladoFinal.Value, "MM/yyyy"), "BMP"))
                    cryRpt.SetParameterValue("pLivro", arquivoRetrato, "cab_retrato.rpt")
                    ' A blank page box sends 0 as the starting page.
                    cryRpt.SetParameterValue("pPagina", IIf(txtPagina.Text.Length <> 0, txtPagina.Text, 0))
                    cryRpt.SetParameterValue("pDiferenca", diferenca)
                    cryRpt.SetParameterValue("pTTCredito", totalC)
                    cryRpt.SetParameterValue("pTTDebito", totalD)
                    ' The viewer form takes the report document, so it is disposed only on the
                    ' paths where nothing is shown.
                    Dim frmRPT As New Apoio.UI.frmRelatorio
                    frmRPT.cryRpt = cryRpt
                    frmRPT.Show(Me)
                Else
                    MsgBox("O arquivo `relBMP.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                    cryRpt.Dispose()
                End If
            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
                cryRpt.Dispose()
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
            cryRpt.Dispose()
        End If

        ' The wait form closes on every path that reaches the end. The level check closes it
        ' separately before its early exit.
        frm.Close()
    End Sub

End Class
