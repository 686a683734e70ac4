' Builds and shows Crystal Reports trial balances for the month chosen in dtpMesAno, and routes
' the export button to one of three export routines. ImprimirBmpSaldos first has
' ProcessarRelSaldos rebuild tmp_bmp_saldo for that month by merging regulatory, societal and
' fiscal balances from saldo_bmp by id_conta. It then reads that table back through a filter built
' from the grade and account controls and feeds relBMPSaldo.rpt. ImprimirBMP instead reads
' saldo_bmp for one balance type, checks debit against credit totals, and feeds relBMP.rpt. Both
' methods build the same kind of filter, quote text with SqlTexto, and hand the loaded
' ReportDocument to an Apoio.UI.frmRelatorio window.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports Modulos

Partial Public Class frmRelBalancete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a value for use between single quotes in the SQL text. Backslashes are doubled
    ''' before quotes so the backslashes added for quotes are not doubled again: a\b'c becomes
    ''' a\\b''c. A Nothing value converts to an empty string.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("\", "\\").Replace("'", "''")
    End Function

#Region "Imprimir Balancete Padronizado de Tipos diferentes em um único relatorio"
    ''' <summary>
    ''' Prints the combined balance report for the selected month. The waiting form is shown before
    ''' any work and closed on every exit path, including the early exit when no grade is checked.
    ''' </summary>
    Private Sub ImprimirBmpSaldos()
        Dim Sql As String

        Dim rs As New ADODB.Recordset
        Dim vlr_credito As Double = 0
        Dim vlr_debito As Double = 0
        Dim strWhere As String = ""
        Dim strGrau As String = ""
        Dim diferenca As Integer = 0
        Dim nivel As Integer = 7

        Dim f As New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        f.Show(Me)

        ' Rebuilds tmp_bmp_saldo for the month before it is read, so the report reflects the
        ' current contents of saldo_bmp.
        ProcessarRelSaldos()

        Sql = "select * from tmp_bmp_saldo where "
        ' The month key is the date formatted as a six-digit yyyyMM number and is compared
        ' unquoted. Only rows whose tipo is F, R or S are read.
        Sql &= "`anomes`=" & Format(dtpMesAno.Value, "yyyyMM") & " AND (`tipo`='F' or `tipo`='R' or `tipo`='S') "

        If Not chkSaldoZero.Checked Then
            ' When zero balances are excluded, a row still prints if any one of its three balances
            ' is non-zero or if its imprimir flag is 1.
            strWhere &= " and (`saldo_reg`<>0 or `saldo_fisc`<>0 or `saldo_soc`<>0 or imprimir=1)"
        End If

        Dim vet() As String

        ' The grade list is assembled as text. Example: with grades 2 and 5 checked it reads " and
        ' grau IN (2,5," and becomes "(2,5)" once the trailing comma is cut and the parenthesis is
        ' closed. nivel ends holding the highest checked grade.
        strGrau &= " and  grau IN ("

        If chkGrau1.Checked Then
            strGrau &= "1,"
            nivel = 1
        End If
        If chkGrau2.Checked Then
            strGrau &= "2,"
            nivel = 2
        End If
        If chkGrau3.Checked Then
            strGrau &= "3,"
            nivel = 3
        End If
        If chkGrau4.Checked Then
            strGrau &= "4,"
            nivel = 4
        End If
        If chkGrau5.Checked Then
            strGrau &= "5,"
            nivel = 5
        End If
        If chkGrau6.Checked Then
            strGrau &= "6,"
            nivel = 6
        End If
        If chkGrau7.Checked Then
            ' Grade 7 is added without a comma because nothing can follow it.
            strGrau &= "7"
            nivel = 7
        End If
        If Strings.Right(strGrau, 1) = "," Then strGrau = Strings.Left(strGrau, strGrau.Length - 1)
        ' A string that still ends in "(" means no grade box was checked, so the report is
        ' abandoned.
        If Strings.Right(strGrau, 1) = "(" Then
            MsgBox("Selecione ao menos um grau de conta!", MsgBoxStyle.Exclamation)
            f.Close()
            Exit Sub
        End If
        strGrau &= ")"

        'valida se foi digitada alguma conta
        If chkConta.Checked Then

            If rbFaixa.Checked Then

                ' Switching the masks to exclude prompts and literals makes Text return only the
                ' typed digits. The masks are restored to IncludeLiterals right after, so the
                ' boxes keep their normal display.
                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

                'se digitou a conta
                If txtContaInicial.Text.Length > 0 Then

                    ' Dots are removed on both sides so accounts compare as whole numbers. For
                    ' example, conta_formatada 1.2.03 becomes 1203 and is tested against the typed
                    ' start digits.
                    strWhere &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & Replace(txtContaInicial.Text, ".", "")

                End If

                If txtContaFinal.Text.Length > 0 Then
                    strWhere &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & Replace(txtContaFinal.Text, ".", "")
                End If

                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals

            Else
                If lvConta.Items.Count > 0 Then
                    strWhere &= " AND `conta_impressao` IN ("
                    For Each item As ListViewItem In lvConta.Items

                        Dim Conta As String = ""
                        ' Each listed account is expanded into itself and all its ancestors.
                        ' Example: 1.2.3 adds '1', '1.2' and '1.2.3', so the parent lines print
                        ' above the chosen account.
                        vet = Split(CType(item, ListViewItem).SubItems(1).Text, ".")
                        For Each parte As String In vet
                            Conta &= parte & "."
                            strWhere &= "'" & SqlTexto(Strings.Left(Conta, Conta.Length - 1)) & "', "
                        Next

                    Next

                    'tira a última virgula
                    strWhere = Strings.Left(strWhere, strWhere.Length - 2)
                    strWhere &= ")"

                End If
            End If

            ' Marks that an account filter is active. This method never passes the value on to the
            ' report.
            diferenca = -1
        End If

        Sql &= strWhere
        Sql &= strGrau


        Sql &= " ORDER BY conta_formatada"

        Dim cryRpt As New ReportDocument
        Dim prmLivro As String = ""
        Dim relatorio As String = "Balancete  de Saldos Regulatório/Societário/Fiscal Mensal Padronizado"
        If Me.txtLivro.Text.Length > 0 Then
            Try
                ' A numeric book number is padded to five digits, so 42 gives "Livro N.º 00042".
                ' If the text cannot convert to a number, it is used as typed.
                prmLivro = String.Concat("Livro N.º ", Format(Convert.ToDouble(Me.txtLivro.Text), "00000"))
            Catch ex As Exception
                prmLivro = String.Concat("Livro N.º ", Me.txtLivro.Text)
            End Try
        End If
        ' Three outcomes are possible: a failed query shows an error, an empty result shows a
        ' notice, and otherwise the report opens only if relBMPSaldo.rpt exists in the Rel folder
        ' beside the executable.
        If classMySQL.Consultar(Sql, rs, True) Then
            If rs.RecordCount > 0 Then

                If IO.File.Exists(My.Application.Info.DirectoryPath & "\Rel\" & "relBMPSaldo.rpt") Then
                    cryRpt.Load(My.Application.Info.DirectoryPath & "\Rel\" & "relBMPSaldo.rpt")
                    cryRpt.SetDataSource(rs)
                    ' The cab_retrato.rpt subreport receives its own header data built from the
                    ' title and the competence month in MM/yyyy. pLivro is set on that subreport,
                    ' while pPagina is set on the main report and falls back to 0 when the page
                    ' box is empty.
                    cryRpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(relatorio, "Competência: " & Format(dtpMesAno.Value, "MM/yyyy"), "BMP"))
                    cryRpt.SetParameterValue("pLivro", prmLivro, "cab_retrato.rpt")
                    cryRpt.SetParameterValue("pPagina", IIf(txtPagina.Text.Length <> 0, txtPagina.Text, 0))

                    Dim f2 As New Apoio.UI.frmRelatorio
                    f2.cryRpt = cryRpt
                    f2.Show(Me)
                Else
                    MsgBox("O arquivo `relBMPSaldo.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                End If

            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
        End If

        f.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds tmp_bmp_saldo for the selected month in three passes. The first pass copies the
    ''' regulatory rows, filling saldo_reg. The second and third passes merge the societal and
    ''' fiscal rows into those rows by id_conta.
    ''' </summary>
    Private Sub ProcessarRelSaldos()

        Dim Sql As String = "delete from tmp_bmp_saldo where anomes=" & Format(Me.dtpMesAno.Value, "yyyyMM")
        Dim QtdeLinhasAfetadas As Double = 0
        Dim rs As New ADODB.Recordset
        'limpar os saldos senão o valor vai ficar acumulando
        classMySQL.Executar(Sql, True, True, 0)

        'Trazer os registros regulatórios
        Sql = "insert into tmp_bmp_saldo (anomes,id_conta,conta_formatada,descricao_conta,saldo_reg,conta_impressao,tipo,grau,imprimir) "
        ' The month key is written as a literal, and saldo_atual from saldo_bmp is stored as
        ' saldo_reg.
        Sql &= "select " & Format(Me.dtpMesAno.Value, "yyyyMM") & ",id_conta,conta_formatada,descricao_conta,saldo_atual,conta_impressao,tipo,grau,imprimir"
        Sql &= " from saldo_bmp where anomes=" & Format(dtpMesAno.Value, "yyyyMM") & " and tipo='R'"
        classMySQL.Executar(Sql, True, (QtdeLinhasAfetadas <> 0), 0)

        'Trazer os registros societários
        Sql = "select * from saldo_bmp where anomes=" & Format(dtpMesAno.Value, "yyyyMM") & " and tipo='S'"

        ' Each societal row first tries to update the matching id_conta and month row.
        ' QtdeLinhasAfetadas is read back after the call, and a count of zero means no regulatory
        ' row existed, so a new row is inserted carrying only saldo_soc and the row's own
        ' descriptive fields.
        If classMySQL.Consultar(Sql, rs, True) Then
            If rs.RecordCount > 0 Then

                pgb.Minimum = 0
                ' The progress bar is reset for every pass, so it runs from 0 to the record count
                ' of the current pass only.
                pgb.Maximum = rs.RecordCount
                pgb.Value = 0
                Do While rs.EOF = False
                    Sql = "update tmp_bmp_saldo set "
                    ' SetDoubleMySql formats the balance for the SQL text, and id_conta and the
                    ' month are compared unquoted as numbers.
                    Sql &= "saldo_soc=" & classPrincipal.SetDoubleMySql(rs.Fields("saldo_atual").Value)
                    Sql &= " where id_conta=" & rs.Fields("id_conta").Value
                    Sql &= " and anomes=" & Format(Me.dtpMesAno.Value, "yyyyMM")


                    classMySQL.Executar(Sql, True, True, QtdeLinhasAfetadas)
                    If QtdeLinhasAfetadas = 0 Then


                        Sql = "insert into tmp_bmp_saldo set "
                        Sql &= "anomes=" & Format(dtpMesAno.Value, "yyyyMM") & ","
                        Sql &= "id_conta=" & rs.Fields("id_conta").Value & ","
                        ' Text columns go through SqlTexto so quotes in descriptions keep the
                        ' insert valid. The numeric columns grau and imprimir are inserted as
                        ' read.
                        Sql &= "conta_formatada='" & SqlTexto(rs.Fields("conta_formatada").Value) & "',"
                        Sql &= "descricao_conta='" & SqlTexto(rs.Fields("descricao_conta").Value) & "',"


                        Sql &= "saldo_soc=" & classPrincipal.SetDoubleMySql(rs.Fields("saldo_atual").Value) & ","
                        Sql &= "conta_impressao='" & SqlTexto(rs.Fields("conta_impressao").Value) & "',"

                        ' The inserted row keeps the societal tipo S, so it still passes the F/R/S
                        ' filter used when printing.
                        Sql &= "tipo='" & rs.Fields("tipo").Value.ToString.Trim & "',"

                        Sql &= "grau=" & rs.Fields("grau").Value & ","
                        Sql &= "imprimir=" & rs.Fields("imprimir").Value
                        classMySQL.Executar(Sql, True, True, 0)


                    End If
                    pgb.Value += 1
                    ' Advancing the recordset is what ends the loop at EOF.
                    rs.MoveNext()
                Loop
            End If

            rs.Close()
        End If


        'Trazer os registros Fiscais
        Sql = "select * from saldo_bmp where anomes=" & Format(dtpMesAno.Value, "yyyyMM") & " and tipo='F'"
        ' The fiscal pass mirrors the societal one, but writes saldo_fisc. When an account already
        ' exists from either earlier pass, that row is updated instead of a new one being
        ' inserted.
        If classMySQL.Consultar(Sql, rs, True) Then
            If rs.RecordCount > 0 Then

                pgb.Minimum = 0
                pgb.Maximum = rs.RecordCount
                pgb.Value = 0
                Do While rs.EOF = False
                    Sql = "update tmp_bmp_saldo set "
                    Sql &= "saldo_fisc=" & classPrincipal.SetDoubleMySql(rs.Fields("saldo_atual").Value)
                    Sql &= " where id_conta=" & rs.Fields("id_conta").Value
                    Sql &= " and anomes=" & Format(Me.dtpMesAno.Value, "yyyyMM")

                    classMySQL.Executar(Sql, True, True, QtdeLinhasAfetadas)
                    If QtdeLinhasAfetadas = 0 Then


                        Sql = "insert into tmp_bmp_saldo set "
                        Sql &= "anomes=" & Format(Me.dtpMesAno.Value, "yyyyMM") & ","
                        Sql &= "id_conta=" & rs.Fields("id_conta").Value & ","
                        Sql &= "conta_formatada='" & SqlTexto(rs.Fields("conta_formatada").Value) & "',"
                        Sql &= "descricao_conta='" & SqlTexto(rs.Fields("descricao_conta").Value) & "',"


                        Sql &= "saldo_fisc=" & classPrincipal.SetDoubleMySql(rs.Fields("saldo_atual").Value) & ","

                        Sql &= "conta_impressao='" & SqlTexto(rs.Fields("conta_impressao").Value) & "',"

                        Sql &= "tipo='" & rs.Fields("tipo").Value.ToString.Trim & "',"

                        Sql &= "grau=" & rs.Fields("grau").Value & ","
                        Sql &= "imprimir=" & rs.Fields("imprimir").Value

                        classMySQL.Executar(Sql, True, True, 0)
                    End If
                    pgb.Value += 1
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Prints one balance type straight from saldo_bmp. The radio buttons choose tipo R, S or F;
    ''' otherwise tipo 2 is used.
    ''' </summary>
    Private Sub ImprimirBMP()
        Dim Sql As String

        Sql = "SELECT COUNT(`id`) AS `qtde` FROM `saldo_bmp` WHERE `anomes` = " & Format(Me.dtpMesAno.Value, "yyyyMM") & " "
        If Me.rbRegulatorio.Checked Then
            Sql &= "AND `tipo` = 'R' "
        ElseIf Me.rbSocietario.Checked Then
            Sql &= "AND `tipo` = 'S' "
        ElseIf Me.rbFiscal.Checked Then
            Sql &= "AND `tipo` = 'F' "
        Else
            Sql &= "AND `tipo` = '2' "
        End If
        Dim rs As New ADODB.Recordset
        Dim vlr_credito As Double = 0
        Dim vlr_debito As Double = 0
        Dim strWhere As String = ""
        Dim strGrau As String = ""
        Dim diferenca As Integer = 0
        Dim nivel As Integer = 7
        If classMySQL.Consultar(Sql, rs, True) Then
            ' When saldo_bmp has no rows for that month and type, ProcessarRelatorio(True) is
            ' called before the query is built.
            If rs.Fields("qtde").Value = 0 Then
                ProcessarRelatorio(True)
            End If
            rs.Close()
        End If

        Dim f As New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        f.Show(Me)
        ' The subquery adds tipo_conta by looking up each row's id_conta in plano_contas, which
        ' lives in the database named by modLocal.strBD_PlanoContas.
        Sql = "select *, (select tipo from `" & modLocal.strBD_PlanoContas & "`.plano_contas pc where pc.id=id_conta) as tipo_conta from saldo_bmp"
        'inserir criterios aqui

        If Me.chkSemEncerramento.Checked = False Then
            strWhere = " where anomes=" & Format(Me.dtpMesAno.Value, "yyyyMM")
        Else
            ' When chkSemEncerramento is checked, the month key becomes the four-digit year
            ' followed by 13 instead of the selected month.
            strWhere = " where anomes=" & Year(Me.dtpMesAno.Value) & "13"
        End If

        If chkSaldoZero.Checked = False Then
            ' Zero rows are hidden unless they have an opening balance, a debit, a credit or a
            ' closing balance, or unless imprimir is 1.
            strWhere &= " and (saldo_anterior<>0 or debito<>0 or credito<>0 or saldo_atual<>0 or imprimir=1)"
        End If

        If rbRegulatorio.Checked Then
            strWhere &= " and tipo='R'"
        ElseIf rbFiscal.Checked Then
            strWhere &= " and tipo='F'"
        ElseIf rbSocietario.Checked Then
            strWhere &= " and tipo='S'"
        Else
            strWhere &= " and tipo='2'"
        End If

        Dim vet() As String

        strGrau &= " and  grau IN ("

        If chkGrau1.Checked Then
            strGrau &= "1,"
            nivel = 1
        End If
        If chkGrau2.Checked Then
            strGrau &= "2,"
            nivel = 2
        End If
        If chkGrau3.Checked Then
            strGrau &= "3,"
            nivel = 3
        End If
        If chkGrau4.Checked Then
            strGrau &= "4,"
            nivel = 4
        End If
        If chkGrau5.Checked Then
            strGrau &= "5,"
            nivel = 5
        End If
        If chkGrau6.Checked Then
            strGrau &= "6,"
            nivel = 6
        End If
        If chkGrau7.Checked Then
            strGrau &= "7"
            nivel = 7
        End If
        If Strings.Right(strGrau, 1) = "," Then strGrau = Strings.Left(strGrau, strGrau.Length - 1)
        If Strings.Right(strGrau, 1) = "(" Then
            MsgBox("Selecione ao menos um grau de conta!", MsgBoxStyle.Exclamation)
            f.Close()
            Exit Sub
        End If
        strGrau &= ")"


        'valida se foi digitada alguma conta
        If chkConta.Checked Then

            If rbFaixa.Checked Then

                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

                'se digitou a conta
                If txtContaInicial.Text.Length > 0 Then

                    strWhere &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & Replace(txtContaInicial.Text, ".", "")

                End If

                If txtContaFinal.Text.Length > 0 Then
                    strWhere &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & Replace(txtContaFinal.Text, ".", "")
                End If

                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals

            Else
                ' This is the same ancestor expansion used in the combined report, so the chosen
                ' accounts print together with all their parent accounts.
                If lvConta.Items.Count > 0 Then
                    strWhere &= " AND `conta_impressao` IN ("
                    For Each item As ListViewItem In lvConta.Items

                        Dim Conta As String = ""
                        vet = Split(CType(item, ListViewItem).SubItems(1).Text, ".")
                        For Each parte As String In vet
                            Conta &= parte & "."
                            strWhere &= "'" & SqlTexto(Strings.Left(Conta, Conta.Length - 1)) & "', "
                        Next

                    Next

                    'tira a última virgula
                    strWhere = Strings.Left(strWhere, strWhere.Length - 2)
                    strWhere &= ")"

                End If
            End If

            ' -1 means an account filter is active. The debit/credit check below then leaves it
            ' untouched, and it is reset to 0 before it reaches the report.
            diferenca = -1
        End If

        Sql = Sql & strWhere
        Sql = Sql & strGrau

        ' Totals are taken only over grade-7 rows under the same month, type and account filter,
        ' without the grade list. Any chosen account is therefore counted once, not again through
        ' its parents.
        If classMySQL.Consultar("select sum(debito) deb, sum(credito) cred from saldo_bmp " & strWhere & " and grau=7", rs, True) Then
            If rs.RecordCount > 0 Then
                If Not IsDBNull(rs.Fields("deb").Value) And Not IsDBNull(rs.Fields("cred").Value) Then
                    ' Totals are compared after rounding to two decimals, so 100.004 against
                    ' 100.001 counts as balanced (0) while 100.01 against 100.00 sets 1. Both sums
                    ' must be non-null for the check and the totals to be set.
                    If Math.Round(rs.Fields("deb").Value, 2) <> Math.Round(rs.Fields("cred").Value, 2) Then
                        If diferenca <> -1 Then
                            diferenca = 1
                        End If
                    Else
                        If diferenca <> -1 Then
                            diferenca = 0
                        End If
                    End If
                    vlr_credito = rs.Fields("cred").Value
                    vlr_debito = rs.Fields("deb").Value
                End If
            End If
            rs.Close()
        End If
        ' The report only ever receives 0 or 1 here.
        If diferenca = -1 Then diferenca = 0


        Sql = Sql & " ORDER BY conta_formatada"

        Dim cryRpt As New ReportDocument
        Dim prmLivro As String = ""
        Dim relatorio As String = "Balancete Regulatório Mensal Padronizado"
        If Me.txtLivro.Text.Length > 0 Then
            Try
                prmLivro = String.Concat("Livro N.º ", Format(Convert.ToDouble(Me.txtLivro.Text), "00000"))
            Catch ex As Exception
                prmLivro = String.Concat("Livro N.º ", Me.txtLivro.Text)
            End Try
        End If

        ' The title defaults to the regulatory wording and changes according to the checked radio
        ' button.
        If Me.rbSocietario.Checked Then
            relatorio = "Balancete Societário Mensal Padronizado"
        ElseIf Me.rbFiscal.Checked Then
            relatorio = "Balancete Fiscal Mensal Padronizado"
        ElseIf Me.rbFiscal2.Checked Then
            relatorio = "Balancete Fiscal 2 Mensal Padronizado"
        End If

        If classMySQL.Consultar(Sql, rs, True) Then
            If rs.RecordCount > 0 Then

                If IO.File.Exists(My.Application.Info.DirectoryPath & "\Rel\" & "relBMP.rpt") Then
                    cryRpt.Load(My.Application.Info.DirectoryPath & "\Rel\" & "relBMP.rpt")
                    cryRpt.SetDataSource(rs)
                    cryRpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(relatorio, "Competência: " & Format(dtpMesAno.Value, "MM/yyyy"), "BMP"))
                    cryRpt.SetParameterValue("pLivro", prmLivro, "cab_retrato.rpt")
                    cryRpt.SetParameterValue("pPagina", IIf(txtPagina.Text.Length <> 0, txtPagina.Text, 0))
                    ' Besides the header parameters, relBMP.rpt receives the difference flag and
                    ' the grade-7 credit and debit totals. The totals stay 0 when the sums were
                    ' null.
                    cryRpt.SetParameterValue("pDiferenca", diferenca)
                    cryRpt.SetParameterValue("pTTCredito", vlr_credito)
                    cryRpt.SetParameterValue("pTTDebito", vlr_debito)

                    Dim f2 As New Apoio.UI.frmRelatorio
                    f2.cryRpt = cryRpt
                    f2.Show(Me)
                Else
                    MsgBox("O arquivo `relBMP.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                End If

            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
        End If
        f.Close()
    End Sub

    Private Sub chkTipoLancto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub



    Private Sub txtPagina_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPagina.KeyPress
        ' Each key press is passed, together with the page box, to classPrincipal.SomenteInteger.
        classPrincipal.SomenteInteger(e.KeyChar, txtPagina, False)
    End Sub


    Private Sub btExportar_Click(sender As Object, e As EventArgs) Handles btExportar.Click
        ' Model index 0 exports either the monthly or the accumulated layout, depending on
        ' chkAcumulado. Any other model exports the balances layout.
        If cmbModelo.SelectedIndex = 0 Then
            If Not Me.chkAcumulado.Checked Then
                Exportar()
            Else
                ExportarAcumulado()
            End If
        Else
            ExportarSaldos()
        End If
    End Sub
End Class
