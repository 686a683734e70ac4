' Builds a cumulative trial-balance spreadsheet for a chosen month range and account type.
' ExportarAcumulado first rebuilds the tmp_saldo_bmp rows keyed to the initial month: it copies
' that month's opening rows from saldo_bmp, adds the debits and credits summed over the range, and
' then overwrites each closing balance with the final period's value. It then reads those rows
' back, filtered by the form's zero-balance, degree and account options, and writes them to an
' .xlsx file in a folder the user picks. EscaparTextoSQL escapes every free-text value placed
' inside quotes in the SQL.
Imports GemBox.Spreadsheet
Imports Modulos

Partial Public Class frmRelBalancete
    Inherits System.Windows.Forms.Form

#Region "Balancete Acumulado"
    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal, e.g.
    ''' a'b\c becomes a''b\\c.
    ''' </summary>
    Private Function EscaparTextoSQL(ByVal valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Every database step is tied to the initial month's anomes plus strTipo, so the temporary
    ''' rows from an earlier run with the same start month and type are replaced, not added to.
    ''' </summary>
    Private Sub ExportarAcumulado()
        Dim strPastaSelecionada As String = ""
        Dim strSufixoArquivo As String = ""
        Dim strSQL As String = ""
        Dim rsTMP As New ADODB.Recordset
        Dim strTipo As String = ""
        Dim dblPosicao As Double
        Dim strWHERE As String = ""
        Dim strHAVING As String = ""
        Dim intRegistro As Integer = 0
        Dim intGrau As Integer = 7
        Dim dblTotalDebito As Double = 0
        Dim dblTotalCredito As Double = 0
        Dim strCaminhoArquivo As String
        Dim strTitulo As String
        Dim arquivo As ExcelFile
        Dim intLinha As Integer

        ' A cancelled dialog leaves the path empty, which takes the same exit as an empty
        ' selection.
        If fbd.ShowDialog(Me) = DialogResult.OK Then strPastaSelecionada = fbd.SelectedPath
        If strPastaSelecionada.Length <= 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", vbExclamation, "Atenção!")
            Exit Sub
        End If

        ' The one-letter code picks which saldo_bmp rows every query below reads and writes; "2"
        ' is used when none of the three options is checked.
        If rbRegulatorio.Checked Then
            strTipo = "R"
        ElseIf rbSocietario.Checked Then
            strTipo = "S"
        ElseIf rbFiscal.Checked Then
            strTipo = "F"
        Else
            strTipo = "2"
        End If

        'AQUI É REALIZADA A EXCLUSAO DO TMP_SALDO_BMP DO MES/ANO INICIAL
        strSQL = "DELETE FROM tmp_saldo_bmp WHERE anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " AND tipo='" & strTipo & "'"
        ' Clearing first keeps the insert and the += updates below from stacking on rows left by a
        ' previous export of the same month and type.
        classMySQL.Executar(strSQL, True, True, 0)

        ' Seeds the temporary table with the initial month's rows only, carrying their opening
        ' balance but no movement; debito, credito and saldo_atual are set by the passes below.
        strSQL = "INSERT INTO tmp_saldo_bmp (anomes,id_conta,conta_formatada,conta_impressao, descricao_conta,grau,saldo_anterior,imprimir,tipo) ("
        strSQL &= "SELECT anomes,id_conta,conta_formatada,conta_impressao, descricao_conta,grau,saldo_anterior,imprimir,tipo FROM saldo_bmp WHERE anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " AND tipo='" & strTipo & "'"
        strSQL &= ")"
        classMySQL.Executar(strSQL, True, True, 0)

        ' One row per account over the whole range: debits and credits are summed, saldo_anterior
        ' is taken from the earliest month and saldo_atual from the latest. For example,
        ' saldo_anterior values 100 in 202401 and 150 in 202402 concatenate to "100|150", the
        ' first piece is "100", and +0 turns it into the number 100.
        strSQL = "SELECT id_conta,sum(debito) debito,sum(credito) credito,MAX(imprimir) imprimir,MAX(tipo) tipo,MAX(conta_formatada) conta_formatada,MAX(conta_impressao) conta_impressao,MAX(descricao_conta) descricao_conta,MAX(grau) grau,SUBSTRING_INDEX(GROUP_CONCAT(saldo_anterior ORDER BY anomes SEPARATOR '|'),'|',1)+0 saldo_anterior,SUBSTRING_INDEX(GROUP_CONCAT(saldo_atual ORDER BY anomes DESC SEPARATOR '|'),'|',1)+0 saldo_atual,MAX(imprimir) imprimir FROM saldo_bmp WHERE anomes>=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " AND anomes<=" & Format(dtpAcumuladoFinal.Value, "yyyyMM") & " AND tipo='" & strTipo & "'"
        strSQL &= " GROUP BY id_conta"
        If classMySQL.Consultar(strSQL, rsTMP, True) Then
            If rsTMP.RecordCount > 0 Then
                pgb.Minimum = 0
                pgb.Value = pgb.Minimum
                pgb.Maximum = rsTMP.RecordCount
                Do While Not rsTMP.EOF
                    ' COALESCE makes a NULL debit or credit in the seeded row count as 0 before
                    ' the range total is added.
                    strSQL = "UPDATE tmp_saldo_bmp SET "
                    strSQL &= "debito=COALESCE(debito,0)+" & classPrincipal.SetDoubleMySql(rsTMP.Fields("debito").Value) & ","
                    strSQL &= "credito=COALESCE(credito,0)+" & classPrincipal.SetDoubleMySql(rsTMP.Fields("credito").Value)
                    strSQL &= " WHERE id_conta=" & rsTMP.Fields("id_conta").Value & " AND anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " AND tipo='" & strTipo & "'"
                    classMySQL.Executar(strSQL, True, True, dblPosicao)
                    pgb.Value += 1
                    ' The insert runs only when dblPosicao is 0 after the update call. It then
                    ' creates the row from the aggregated values, including saldo_atual, for an
                    ' account that has movement in the range but no seeded row.
                    If dblPosicao = 0 Then
                        strSQL = "INSERT INTO tmp_saldo_bmp SET "
                        strSQL &= "anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & ","
                        strSQL &= "id_conta=" & rsTMP.Fields("id_conta").Value & ","
                        strSQL &= "conta_formatada='" & EscaparTextoSQL(rsTMP.Fields("conta_formatada").Value.ToString) & "',"
                        strSQL &= "conta_impressao='" & EscaparTextoSQL(rsTMP.Fields("conta_impressao").Value.ToString) & "',"
                        strSQL &= "descricao_conta='" & EscaparTextoSQL(rsTMP.Fields("descricao_conta").Value.ToString) & "',"
                        strSQL &= "grau=" & rsTMP.Fields("grau").Value & ","
                        strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(rsTMP.Fields("saldo_anterior").Value) & ","
                        strSQL &= "debito=" & classPrincipal.SetDoubleMySql(rsTMP.Fields("debito").Value) & ","
                        strSQL &= "credito=" & classPrincipal.SetDoubleMySql(rsTMP.Fields("credito").Value) & ","
                        strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(rsTMP.Fields("saldo_atual").Value) & ","
                        strSQL &= "imprimir=" & rsTMP.Fields("imprimir").Value & ","
                        strSQL &= "tipo='" & strTipo & "'"
                        classMySQL.Executar(strSQL, True, True, 0)
                    End If
                    rsTMP.MoveNext()
                Loop
            End If
            rsTMP.Close()
        End If

        'AQUI É ATUALIZADO O SALDO_ATUAL COM BASE NO SALDO ATUAL DO MES/ANO FINAL
        strSQL = "SELECT id_conta,saldo_atual,tipo FROM saldo_bmp WHERE "
        ' Without the checkbox the closing balance comes from the final month itself. With it, the
        ' code reads the row whose anomes is the final year followed by 13, e.g. 202413 for a
        ' final date in 2024.
        If Not chkSemEncerramento.Checked Then
            strSQL &= "anomes=" & Format(dtpAcumuladoFinal.Value, "yyyyMM")
        Else
            strSQL &= "anomes=" & Year(dtpAcumuladoFinal.Value) & "13"
        End If
        strSQL &= " AND tipo='" & strTipo & "'"
        If classMySQL.Consultar(strSQL, rsTMP, True) Then
            If rsTMP.RecordCount > 0 Then
                pgb.Minimum = 0
                pgb.Value = pgb.Minimum
                pgb.Maximum = rsTMP.RecordCount
                Do While Not rsTMP.EOF
                    ' Overwrites the latest-month saldo_atual set by the earlier pass; accounts
                    ' with no row in the chosen period keep that earlier value.
                    strSQL = "UPDATE tmp_saldo_bmp SET "
                    strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(rsTMP.Fields("saldo_atual").Value)
                    strSQL &= " WHERE id_conta=" & rsTMP.Fields("id_conta").Value & " AND anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM") & " AND tipo='" & strTipo & "'"
                    classMySQL.Executar(strSQL, True, True, 0)
                    pgb.Value += 1
                    rsTMP.MoveNext()
                Loop
            End If
            rsTMP.Close()
        End If

        dblTotalDebito = 0
        dblTotalCredito = 0

        strWHERE = ""
        strHAVING = ""

        intRegistro = 0
        intGrau = 7

        ' tipo_conta is looked up per row in the plano_contas table of the database named by
        ' strBD_PlanoContas.
        strSQL = "SELECT *, (select tipo from `" & strBD_PlanoContas & "`.plano_contas pc where pc.id=id_conta) as tipo_conta from tmp_saldo_bmp"
        strWHERE = " WHERE anomes=" & Format(dtpAcumuladoInicial.Value, "yyyyMM")
        If Not chkSaldoZero.Checked Then
            ' Unless zero balances are requested, a row is dropped only when all four amounts are
            ' 0 and imprimir is not 1.
            strWHERE &= " AND (saldo_anterior<>0 OR debito<>0 OR credito<>0 OR saldo_atual<>0 OR imprimir=1)"
        End If
        If rbRegulatorio.Checked Then
            strWHERE &= " AND tipo='R'"
        ElseIf rbFiscal.Checked Then
            strWHERE &= " AND tipo='F'"
        ElseIf rbSocietario.Checked Then
            strWHERE &= " AND tipo='S'"
        Else
            strWHERE &= " AND tipo='2'"
        End If
        ' Despite its name, strHAVING is appended straight after the WHERE conditions, so it
        ' starts with AND. Checking degrees 2 and 5 gives " AND  grau IN (2,5)" once the trailing
        ' comma is cut. intGrau ends up as the highest degree checked.
        strHAVING &= " AND  grau IN ("
        If chkGrau1.Checked Then
            strHAVING &= "1,"
            intGrau = 1
        End If
        If chkGrau2.Checked Then
            strHAVING &= "2,"
            intGrau = 2
        End If
        If chkGrau3.Checked Then
            strHAVING &= "3,"
            intGrau = 3
        End If
        If chkGrau4.Checked Then
            strHAVING &= "4,"
            intGrau = 4
        End If
        If chkGrau5.Checked Then
            strHAVING &= "5,"
            intGrau = 5
        End If
        If chkGrau6.Checked Then
            strHAVING &= "6,"
            intGrau = 6
        End If
        If chkGrau7.Checked Then
            strHAVING &= "7"
            intGrau = 7
        End If
        If Strings.Right(strHAVING, 1) = "," Then strHAVING = Strings.Left(strHAVING, strHAVING.Length - 1)
        ' No degree checked leaves the string ending in "(". The export stops here, after the
        ' temporary table has already been rebuilt.
        If Strings.Right(strHAVING, 1) = "(" Then
            MsgBox("Selecione ao menos um grau de conta!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        strHAVING &= ")"
        If chkConta.Checked Then
            If rbFaixa.Checked Then
                ' The masks are switched so Text returns only the typed digits, which are compared
                ' with conta_formatada cast to an unsigned number after its dots are removed.
                ' IncludeLiterals is then restored for the form's own display.
                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                If txtContaInicial.Text.Length > 0 Then strWHERE &= " AND CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & Replace(txtContaInicial.Text, ".", "")
                If txtContaFinal.Text.Length > 0 Then strWHERE &= " AND CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & Replace(txtContaFinal.Text, ".", "")
                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals
            Else
                If lvConta.Items.Count > 0 Then
                    strWHERE &= " AND `conta_impressao` IN ("
                    For Each li As ListViewItem In lvConta.Items
                        Dim strAux As String = ""
                        ' Each listed account also brings in every ancestor prefix: 1.2.3 adds
                        ' '1', '1.2' and '1.2.3' to the IN list.
                        Dim nome_colunas() As String = Split(li.SubItems(1).Text, ".")
                        For Each frase As String In nome_colunas
                            strAux &= frase & "."
                            strWHERE &= "'" & EscaparTextoSQL(Strings.Left(strAux, strAux.Length - 1)) & "', "
                        Next
                    Next
                    ' Drops the trailing ", " left after the last value.
                    strWHERE = Strings.Left(strWHERE, strWHERE.Length - 2)
                    strWHERE &= ")"
                End If
            End If
            intRegistro = -1
        End If

        strSQL &= strWHERE & strHAVING

        strSQL &= " ORDER BY conta_formatada"

        intLinha = 4

        strTitulo = "BALANCETE ACUMULADO "
        If rbFiscal.Checked Then strTitulo &= "FISCAL "
        If rbRegulatorio.Checked Then strTitulo &= "REGULATÓRIO "
        If rbSocietario.Checked Then strTitulo &= "SOCIETÁRIO "
        strTitulo &= " - " & Format(dtpAcumuladoInicial.Value, "MM/yyyy") & " À " & Format(dtpAcumuladoFinal.Value, "MM/yyyy")

        ' A backslash is added only if the folder lacks one. The name holds the initial month, the
        ' company name in upper case and a timestamp down to the second; strSufixoArquivo stays
        ' empty in this method.
        strCaminhoArquivo = strPastaSelecionada & IIf(Strings.Right(strPastaSelecionada, 1) = "\", "", "\") & "Balancete_Acumulado_" & Format(dtpAcumuladoInicial.Value, "MMyyyy") & "_" & UCase(classPrincipal.strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & strSufixoArquivo & ".xlsx"

        arquivo = New ExcelFile
        ' The sheet name is taken from dtpMesAno, not from the range pickers.
        arquivo.Worksheets.Add("MESANO_" & Format(dtpMesAno.Value, "MMyyyy"))

        ' Rows 1 and 2 span the six report columns A to F, holding the company name and the title.
        arquivo.Worksheets(0).Cells.GetSubrange("A1", "F1").Merged = True
        arquivo.Worksheets(0).Cells.GetSubrange("A2", "F2").Merged = True

        ' GemBox font sizes are in twentieths of a point, so 250 is 12.5 pt and 300 below is 15
        ' pt.
        arquivo.Worksheets(0).Cells("A1").Style.Font.Size = 250
        arquivo.Worksheets(0).Cells("A1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("A1").Value = BuscarDadosEmpresa("razao_social")

        arquivo.Worksheets(0).Cells("A2").Style.Font.Size = 300
        arquivo.Worksheets(0).Cells("A2").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("A2").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("A2").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("A2").Style.Font.Color = Color.White
        arquivo.Worksheets(0).Cells("A2").Value = strTitulo

        arquivo.Worksheets(0).Cells("A4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("A4").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("A4").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("A4").Style.Font.Color = Color.White
        arquivo.Worksheets(0).Cells("B4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("B4").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("B4").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("B4").Style.Font.Color = Color.White
        arquivo.Worksheets(0).Cells("C4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("C4").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("C4").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("C4").Style.Font.Color = Color.White
        arquivo.Worksheets(0).Cells("D4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("D4").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("D4").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("D4").Style.Font.Color = Color.White
        arquivo.Worksheets(0).Cells("E4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("E4").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("E4").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("E4").Style.Font.Color = Color.White
        arquivo.Worksheets(0).Cells("F4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        arquivo.Worksheets(0).Cells("F4").Style.Font.Weight = ExcelFont.BoldWeight
        arquivo.Worksheets(0).Cells("F4").Style.FillPattern.SetSolid(Color.Black)
        arquivo.Worksheets(0).Cells("F4").Style.Font.Color = Color.White

        ' Columns A and B share the same heading text; A receives conta_impressao and B
        ' descricao_conta.
        arquivo.Worksheets(0).Cells("A4").Value = "CONTA CONTÁBIL"
        arquivo.Worksheets(0).Cells("B4").Value = "CONTA CONTÁBIL"
        arquivo.Worksheets(0).Cells("C4").Value = "SALDO ANTERIOR"
        arquivo.Worksheets(0).Cells("D4").Value = "DÉBITO"
        arquivo.Worksheets(0).Cells("E4").Value = "CRÉDITO"
        arquivo.Worksheets(0).Cells("F4").Value = "SALDO ATUAL"
        ' Widths are in 1/256 of a character, so 6000 is about 23 characters and 3900 about 15.
        arquivo.Worksheets(0).Columns(0).Width = 6000
        arquivo.Worksheets(0).Columns(1).Width = 15000
        arquivo.Worksheets(0).Columns(2).Width = 3900
        arquivo.Worksheets(0).Columns(3).Width = 3900
        arquivo.Worksheets(0).Columns(4).Width = 3900
        arquivo.Worksheets(0).Columns(5).Width = 3900

        ' If this query fails, the file is still saved with only the title and header rows.
        If classMySQL.Consultar(strSQL, rsTMP, True) Then
            Do Until rsTMP.EOF
                ' Rows() is zero-based, so applying it before the increment styles the row about
                ' to be filled: with intLinha 4 it bolds Excel row 5, which then receives A5 to
                ' F5. Degrees below 6 are bold.
                If rsTMP.Fields("grau").Value < 6 Then
                    arquivo.Worksheets(0).Rows(Convert.ToInt16(intLinha)).Style.Font.Weight = ExcelFont.BoldWeight
                End If

                intLinha += 1
                arquivo.Worksheets(0).Cells("A" & intLinha).Value = rsTMP.Fields("conta_impressao").Value
                arquivo.Worksheets(0).Cells("B" & intLinha).Value = rsTMP.Fields("descricao_conta").Value
                arquivo.Worksheets(0).Cells("C" & intLinha).Value = rsTMP.Fields("saldo_anterior").Value
                arquivo.Worksheets(0).Cells("C" & intLinha).Style.NumberFormat = "#,##0.00"
                arquivo.Worksheets(0).Cells("D" & intLinha).Value = rsTMP.Fields("debito").Value
                arquivo.Worksheets(0).Cells("D" & intLinha).Style.NumberFormat = "#,##0.00"
                arquivo.Worksheets(0).Cells("E" & intLinha).Value = rsTMP.Fields("credito").Value
                arquivo.Worksheets(0).Cells("E" & intLinha).Style.NumberFormat = "#,##0.00"
                arquivo.Worksheets(0).Cells("F" & intLinha).Value = rsTMP.Fields("saldo_atual").Value
                arquivo.Worksheets(0).Cells("F" & intLinha).Style.NumberFormat = "#,##0.00"

                ' Only degree-7 rows feed the totals, so rows of other degrees never add to them.
                ' If degree 7 is not checked, both totals print as 0.
                If rsTMP.Fields("grau").Value = 7 Then
                    dblTotalDebito += rsTMP.Fields("debito").Value
                    dblTotalCredito += rsTMP.Fields("credito").Value
                End If

                rsTMP.MoveNext()
            Loop
            ' The totals go in the row right after the last account, under the debit and credit
            ' columns.
            intLinha += 1
            arquivo.Worksheets(0).Cells("D" & intLinha).Style.Font.Weight = ExcelFont.BoldWeight
            arquivo.Worksheets(0).Cells("D" & intLinha).Value = dblTotalDebito
            arquivo.Worksheets(0).Cells("D" & intLinha).Style.NumberFormat = "#,##0.00"
            arquivo.Worksheets(0).Cells("E" & intLinha).Style.Font.Weight = ExcelFont.BoldWeight
            arquivo.Worksheets(0).Cells("E" & intLinha).Value = dblTotalCredito
            arquivo.Worksheets(0).Cells("E" & intLinha).Style.NumberFormat = "#,##0.00"
            rsTMP.Close()
        End If

        ' A save failure shows only the path in the message; the exception itself is not shown.
        Try
            arquivo.SaveXlsx(strCaminhoArquivo)
            MsgBox("Arquivo " & strCaminhoArquivo & " exportado com sucesso.", MsgBoxStyle.Information, "Exportado")
        Catch ex As Exception
            MsgBox("Erro ao exportar o arquivo " & strCaminhoArquivo & ".", MsgBoxStyle.Exclamation, "Atenção")
        End Try

    End Sub

#End Region

End Class
