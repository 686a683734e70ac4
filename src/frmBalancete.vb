' Builds, stores and prints a monthly balance report for one of four report types chosen by radio
' buttons. When the chosen month equals intAnoMesAberto, Processar rebuilds that month in the
' type's table (bmp_r, bmp_s, bmp_f or bmp_2) and then prints it; any other month is printed from
' the rows already stored. Processar clears the month, inserts one grade-7 row per account from
' previous balances and journal movement, then adds summary rows for selected code-prefix lengths,
' using getDebitoCredito and getDadosConta for the figures and plan-of-accounts data. ImprimirBMP
' filters the table by month, grade and an optional account range or list, checks that debits
' match credits and passes the rows to a Crystal Reports document. The Localizar methods and the
' list view feed the account range boxes and the list filter.
Imports ADODB
Imports Modulos

Public Class frmBalancete

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a single-quoted MySQL
    ''' literal, e.g. O'Neil becomes O''Neil; Convert.ToString turns Nothing or DBNull into an empty
    ''' string.
    ''' </summary>
    Private Function EscaparSQL(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("\", "\\").Replace("'", "''")
    End Function

    Private Function SomenteDigitos(ByVal valor As String) As String
        ' Keeps only the ASCII digits 0 to 9, e.g. "1.2-3" gives "123"; input with no digits gives
        ' an empty string.
        Return New String(valor.Where(Function(ch) ch >= "0"c AndAlso ch <= "9"c).ToArray())
    End Function

    ''' <summary>
    ''' Rebuilds the month's rows in the table for pTipo and then prints them. Leaf rows are written
    ''' first, because the prefix sums in the second phase read them back from the same table.
    ''' </summary>
    Private Sub Processar(ByVal pTipo As String)
        Dim AnoMes As Double = Format(dtpMesAno.Value, "yyyyMM")
        ' dx is the first day of the chosen month, built from a day-first string, so parsing
        ' depends on the current culture; stepping back one day gives the previous month, so
        ' January rolls back to December of the year before.
        Dim dx As Date = "01/" & Format(dtpMesAno.Value, "MM/yyyy")
        Dim AnoMesAnterior As Double = Format(dx.AddDays(-1), "yyyyMM")
        ' One table per type: "R" gives bmp_r, "2" gives bmp_2.
        Dim strTabela As String = "bmp_" & LCase(pTipo)
        Dim strTipoRelatorio As String = ""

        ' Each type also takes in the narrower journal types: S adds R, F adds R and S, and 2 adds
        ' R and S but not F. Any other pTipo, including the empty one left when no option is
        ' checked, keeps an empty condition.
        Select Case pTipo
            Case "R"
                strTipoRelatorio = "c.tipo='R'"
            Case "S"
                strTipoRelatorio = "(c.tipo='R' or c.tipo='S')"
            Case "F"
                strTipoRelatorio = "(c.tipo='R' or c.tipo='S' or c.tipo='F')"
            Case "2"
                strTipoRelatorio = "(c.tipo='R' or c.tipo='S' or c.tipo='2')"
        End Select


        ' Candidate accounts are those with a nonzero closing balance in the previous month for
        ' this type, plus those with journal lines this month that pass the type filter; UNION
        ' drops rows repeated in both halves.
        Dim strSQL As String = "SELECT id_conta,conta_formatada FROM saldo WHERE anomes=" & AnoMesAnterior & " AND tipo='" & pTipo & "' AND saldo_atual<>0"
        strSQL = strSQL & " union "
        strSQL = strSQL & "SELECT id_conta,conta_formatada FROM diario_det d,diario c WHERE c.anomes=" & AnoMes & " AND c.id=d.`id_diario` AND " & strTipoRelatorio
        Dim rec As New Recordset
        Dim debito As Double = 0.0
        Dim credito As Double = 0.0
        'Deletar registros tabela temporária
        classMySQL.Executar("delete from " & strTabela & " where anomes=" & AnoMes, True, True, 0)
        If classMySQL.Consultar(strSQL, rec, True) Then
            If rec.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = 0
                pgb.Maximum = rec.RecordCount
                lblStatus.Text = "Processando Saldos..."
                Do While Not rec.EOF
                    ' debito and credito are reset and refilled for each account, so no value
                    ' carries over from the previous account.
                    getDebitoCredito(rec.Fields("id_conta").Value, debito, credito, strTipoRelatorio)
                    strSQL = "insert into " & strTabela & " set "
                    strSQL &= "anomes=" & AnoMes & ","
                    strSQL &= "id_conta=" & rec.Fields("id_conta").Value & ","
                    strSQL &= "conta_formatada='" & EscaparSQL(rec.Fields("conta_formatada").Value) & "',"
                    strSQL &= "conta_impressao='" & EscaparSQL(rec.Fields("conta_formatada").Value) & "',"
                    ' Description and type come from plano_contas through subqueries; grau 7 marks
                    ' these rows as the leaf level that ImprimirBMP totals.
                    strSQL &= "descricao_conta=(select descricao from " & strBD_PlanoContas & ".plano_contas where id=" & rec.Fields("id_conta").Value & "),"
                    strSQL &= "grau=7,"
                    strSQL &= "tipo_conta=(select tipo from " & strBD_PlanoContas & ".plano_contas where id=" & rec.Fields("id_conta").Value & "),"
                    ' The opening balance is the previous month's closing balance for the same
                    ' type and account, or 0 when there is no such row.
                    strSQL &= "saldo_anterior=COALESCE((select saldo_atual from saldo where anomes=" & AnoMesAnterior & " and tipo='" & pTipo & "' and id_conta=" & rec.Fields("id_conta").Value & "),0),"
                    strSQL &= "debito=" & classPrincipal.SetDoubleMySql(debito) & ","
                    strSQL &= "credito=" & classPrincipal.SetDoubleMySql(credito) & ","
                    ' MySQL evaluates SET assignments left to right, so this uses the values just
                    ' set, e.g. 100 + 30 - 50 stores 80.
                    strSQL &= "saldo_atual=((saldo_anterior+debito)-credito)"
                    classMySQL.Executar(strSQL, True, True, 0)
                    pgb.Value += 1
                    rec.MoveNext()
                Loop
            End If
            rec.Close()
        End If

        Dim total As Double = 0.0
        Dim conta_formatada As String = ""
        Dim grau As Integer = 0
        Dim descricao As String = ""
        Dim tipo_conta As String = ""

        lblStatus.Text = "Processando: Somatório..."
        ' For each prefix length from 1 to 17, sums the month's rows grouped by the first i
        ' characters of conta_formatada, giving one candidate summary row per distinct prefix.
        For i = 1 To 17
            strSQL = "SELECT "
            strSQL &= "LEFT(conta_formatada, " & i & ") conta,"
            strSQL &= "SUM(saldo_anterior) saldo_anterior,"
            strSQL &= "SUM(debito) debito,"
            strSQL &= "SUM(credito) credito,"
            strSQL &= "SUM(saldo_atual) saldo_atual "
            strSQL &= "FROM "
            strSQL &= strTabela & " "
            strSQL &= "WHERE "
            strSQL &= "anomes=" & AnoMes & " "
            strSQL &= "GROUP BY LEFT(conta_formatada, " & i & ");"

            If classMySQL.Consultar(strSQL, rec, True) Then
                If rec.RecordCount > 0 Then
                    pgb.Value = 0
                    pgb.Minimum = 0
                    pgb.Maximum = rec.RecordCount
                    Do While Not rec.EOF
                        ' Only prefix lengths 1, 2, 4, 6, 9, 12, 15 and 17 produce rows; the other
                        ' lengths are still queried and still advance the progress bar.
                        If i <> 3 And i <> 5 And i <> 7 And i <> 8 And i <> 10 And i <> 11 And i <> 14 And i <> 13 And i <> 16 Then

                            ' A prefix is skipped when it is empty or ends in "0", e.g. a
                            ' two-character prefix "10".
                            If Strings.Right(rec.Fields("conta").Value, 1) <> "0" And rec.Fields("conta").Value <> "" Then


                                ' total comes back as the plan account id, or 0 when the prefix is
                                ' not registered.
                                Call getDadosConta(rec.Fields("conta").Value, total, descricao, grau, conta_formatada, tipo_conta)

                                strSQL = "insert into " & strTabela & " set "
                                strSQL &= "anomes=" & AnoMes & ","
                                strSQL &= "id_conta=" & classPrincipal.SetDoubleMySql(total) & ","
                                strSQL &= "conta_formatada='" & EscaparSQL(conta_formatada) & "',"
                                ' conta_impressao keeps the raw prefix, the value that
                                ' getDadosConta and the list filter match on, while
                                ' conta_formatada holds the plan's full code or a zero-filled one,
                                ' which sets where the row falls in ORDER BY conta_formatada.
                                strSQL &= "conta_impressao='" & EscaparSQL(rec.Fields("conta").Value) & "',"
                                strSQL &= "descricao_conta='" & EscaparSQL(descricao) & "',"
                                strSQL &= "grau=" & classPrincipal.SetDoubleMySql(grau) & ","
                                strSQL &= "tipo_conta='" & EscaparSQL(tipo_conta) & "',"
                                strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(rec.Fields("saldo_anterior").Value) & ","
                                strSQL &= "debito=" & classPrincipal.SetDoubleMySql(rec.Fields("debito").Value) & ","
                                strSQL &= "credito=" & classPrincipal.SetDoubleMySql(rec.Fields("credito").Value) & ","
                                strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(rec.Fields("saldo_atual").Value)
                                classMySQL.Executar(strSQL, True, True, 0)
                            End If
                        End If
                        pgb.Value += 1
                        rec.MoveNext()
                    Loop
                End If
                rec.Close()
            End If
        Next

        ' Printing runs only after both phases finish, so the report reads the rebuilt rows.
        lblStatus.Text = "Processado: Imprimindo..." : Call ImprimirBMP(pTipo, AnoMes) : lblStatus.Text = "Concluído."
    End Sub

    ''' <summary>
    ''' Looks up the plan account whose conta_impressao equals the prefix and returns its fields
    ''' ByRef, with fallbacks when they are missing. grau is a String parameter while Processar
    ''' passes an Integer, so VB converts the value on the way in and on the way out.
    ''' </summary>
    Private Sub getDadosConta(ByVal conta As String, ByRef id As Double, ByRef descricao As String, ByRef grau As String, ByRef conta_formatada As String, ByRef tipo_conta As String)
        Dim strSQL As String = "select id,descricao,grau,conta,tipo from " & strBD_PlanoContas & ".plano_contas where conta_impressao='" & EscaparSQL(conta) & "'"
        Dim rec As New Recordset

        ' Defaults first, so an unregistered prefix still yields a row: id 0 and a placeholder
        ' description.
        id = 0 : descricao = "<CONTA NÃO CADASTRADA>" : grau = 0 : conta_formatada = "" : tipo_conta = ""
        If classMySQL.Consultar(strSQL, rec, True) Then
            If rec.RecordCount > 0 Then
                id = rec.Fields("id").Value
                descricao = rec.Fields("descricao").Value.ToString
                grau = rec.Fields("grau").Value
                conta_formatada = rec.Fields("conta").Value.ToString
                tipo_conta = rec.Fields("tipo").Value.ToString
            End If
            rec.Close()
        End If
        ' A missing or zero grade is worked out from the code itself by getGrauConta.
        If grau = 0 Then grau = getGrauConta(conta)

        ' With no plan code, the prefix is zero-filled by CompletaContaComZero.
        If conta_formatada = "" Then conta_formatada = CompletaContaComZero(conta, "N")

        If tipo_conta = "" Then
            ' With no stored type, grade 7 gives "A" and every other grade gives "S".
            If CDbl(grau) = 7 Then tipo_conta = "A" Else tipo_conta = "S"
        End If
    End Sub

    ''' <summary>
    ''' Sums the account's journal values for the selected month, grouped by deb_cred, under the
    ''' same type filter as Processar. Both outputs are zeroed first, so an account with no lines
    ''' returns 0 and 0.
    ''' </summary>
    Private Sub getDebitoCredito(ByVal id_conta As Double, ByRef debito As Double, ByRef credito As Double, ByVal tipo As String)
        Dim strSQL As String = "SELECT deb_cred,SUM(valor) AS valor FROM diario_det d, diario c WHERE d.`id_conta`=" & id_conta & " AND d.`id_diario`=c.id AND c.`anomes`=" & Format(dtpMesAno.Value, "yyyyMM") & " AND " & tipo & " GROUP BY deb_cred"
        Dim rec As New Recordset
        debito = 0.0 : credito = 0.0

        If classMySQL.Consultar(strSQL, rec, True) Then
            If rec.RecordCount > 0 Then
                Do While Not rec.EOF
                    ' Only "D" counts as a debit; any other deb_cred value is taken as a credit.
                    If rec.Fields("deb_cred").Value = "D" Then
                        debito = rec.Fields("valor").Value
                    Else
                        credito = rec.Fields("valor").Value
                    End If
                    rec.MoveNext() : Loop
            End If
            rec.Close()
        End If

    End Sub

    ''' <summary>
    ''' Maps the checked option to R, S, F or 2; if none is checked, pTipo stays empty.
    ''' </summary>
    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Dim pTipo As String = ""

        If rbRegulatorio.Checked Then
            pTipo = "R"
        ElseIf rbSocietario.Checked Then
            pTipo = "S"
        ElseIf rbFiscal.Checked Then
            pTipo = "F"
        ElseIf rbFiscal2.Checked Then
            pTipo = "2"
        End If

        ' Only the open month is recalculated. Autocommit is turned off around the rebuild, and
        ' setting it back to 1 makes MySQL commit what is pending; for any other month the stored
        ' table is printed unchanged.
        If Format(dtpMesAno.Value, "yyyyMM") = intAnoMesAberto Then
            classMySQL.Executar("SET autocommit=0;", True, True, 0)
            Call Processar(pTipo)
            classMySQL.Executar("SET autocommit=1;", True, True, 0) : Exit Sub
        End If
        Call ImprimirBMP(pTipo, Format(dtpMesAno.Value, "yyyyMM"))
    End Sub

    Private Sub frmBalancete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form starts on DataInicialAberto, the date btImprimir_Click compares (as yyyyMM)
        ' with the open month.
        dtpMesAno.Value = DataInicialAberto
        Dim pMask As String = classPrincipal.GetConfig("conta.Mascara", Nothing, Nothing, "")

        ' The configured mask is applied only when it is not empty, so the boxes keep their
        ' designer mask otherwise.
        If pMask.Length > 0 Then
            txtContaInicial.Mask = pMask : txtContaFinal.Mask = pMask
            txtConta.Mask = pMask
        End If
    End Sub

    ''' <summary>
    ''' Builds the filtered query, computes grade-7 debit and credit totals with an imbalance flag,
    ''' and shows the report with its parameters. The wait window opened here is closed on every
    ''' path that follows.
    ''' </summary>
    Private Sub ImprimirBMP(ByVal pTipo As String, ByVal AnoMes As Double)
        Dim strTabela As String = "bmp_" & LCase(pTipo)
        Dim SQL As String = ""
        Dim cmbRS As New ADODB.Recordset
        Dim TotalDebito As Double = 0.0
        Dim TotalCredito As Double = 0.0
        Dim strSubCond As String = ""
        Dim strGrau As String = ""
        Dim temDiferenca As Integer = 0
        Dim grauMax As Integer = 7
        Dim mtmp As String = ""
        'Janela de Aguarde
        Dim formAguarde As New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        formAguarde.Show(Me)

        SQL = "select * from " & strTabela

        ' With chkSemEncerramento checked, the year's first four digits are followed by 13 in
        ' place of the month.
        If Not chkSemEncerramento.Checked Then
            strSubCond = " where anomes=" & AnoMes
        Else
            strSubCond = " where anomes=" & Strings.Left(AnoMes, 4) & "13"
        End If

        ' Builds a list such as " and  grau IN (1,2,7)" from the checked grades, then drops the
        ' trailing comma. If nothing is checked the text still ends in "(", so the user is warned
        ' and printing stops.
        strGrau &= " and  grau IN ("
        If chkGrau1.Checked Then strGrau &= "1," : grauMax = 1
        If chkGrau2.Checked Then strGrau &= "2," : grauMax = 2
        If chkGrau3.Checked Then strGrau &= "3," : grauMax = 3
        If chkGrau4.Checked Then strGrau &= "4," : grauMax = 4
        If chkGrau5.Checked Then strGrau &= "5," : grauMax = 5
        If chkGrau6.Checked Then strGrau &= "6," : grauMax = 6
        If chkGrau7.Checked Then strGrau &= "7" : grauMax = 7
        If Strings.Right(strGrau, 1) = "," Then strGrau = Strings.Left(strGrau, strGrau.Length - 1)
        If Strings.Right(strGrau, 1) = "(" Then
            MsgBox("Selecione ao menos um grau de conta!", MsgBoxStyle.Exclamation)
            formAguarde.Close()
            Exit Sub
        End If
        strGrau &= ")"

        ' Range mode compares the digits of conta_formatada as an unsigned integer. List mode adds
        ' every dotted prefix of each listed code, e.g. 1.2.3 gives '1', '1.2' and '1.2.3', so
        ' parent summary rows are printed with their accounts.
        If chkConta.Checked Then
            If rbFaixa.Checked Then
                ' Excluding prompts and literals makes Text return only the typed characters;
                ' literals are included again afterwards so the boxes show the formatted code.
                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

                If txtContaInicial.Text.Length > 0 Then strSubCond &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & SomenteDigitos(Replace(txtContaInicial.Text, ".", ""))
                If txtContaFinal.Text.Length > 0 Then strSubCond &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & SomenteDigitos(Replace(txtContaFinal.Text, ".", ""))
                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals
            Else
                If lvConta.Items.Count > 0 Then
                    strSubCond &= " AND `conta_impressao` IN ("
                    For Each it As ListViewItem In lvConta.Items
                        mtmp = ""
                        For Each x In Split(it.SubItems(1).Text, ".")

                            mtmp &= x & "."
                            strSubCond &= "'" & EscaparSQL(Strings.Left(mtmp, mtmp.Length - 1)) & "', "
                        Next
                    Next
                    ' Removes the trailing ", " left by the last value before the list is closed.
                    strSubCond = Strings.Left(strSubCond, strSubCond.Length - 2)
                    strSubCond &= ")"
                End If
            End If
            ' -1 marks an account-filtered run: the balance check below then leaves the flag
            ' alone, and it is reset to 0, so no difference is reported for a partial selection.
            temDiferenca = -1
        End If
        SQL &= strSubCond & strGrau

        SQL &= " ORDER BY conta_formatada"

        ' Totals use the same month and account filter but only grade-7 rows, whatever grades were
        ' chosen, so summary rows are not counted twice.
        If classMySQL.Consultar("select sum(debito) deb, sum(credito) cred from `" & strTabela & "`" & strSubCond & " and grau=7", cmbRS, True) Then
            If cmbRS.RecordCount > 0 Then
                If Not IsDBNull(cmbRS.Fields("deb").Value) And Not IsDBNull(cmbRS.Fields("cred").Value) Then
                    ' Compared after rounding to 2 decimals, e.g. 100.004 and 100.001 both become
                    ' 100.00 and count as equal.
                    If Math.Round(cmbRS.Fields("deb").Value, 2) <> Math.Round(cmbRS.Fields("cred").Value, 2) Then
                        If temDiferenca <> -1 Then temDiferenca = 1
                    Else
                        If temDiferenca <> -1 Then temDiferenca = 0
                    End If
                    TotalCredito = cmbRS.Fields("cred").Value
                    TotalDebito = cmbRS.Fields("deb").Value
                End If
            End If
            cmbRS.Close()
        End If

        If temDiferenca = -1 Then temDiferenca = 0

        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim pLivro As String = ""
        Dim pTitulo As String = "Balancete Regulatório Mensal Padronizado"

        If txtLivro.Text.Length > 0 Then
            Try
                ' A numeric book number is padded to five digits, e.g. 12 becomes 00012; text that
                ' does not convert is used as typed.
                pLivro = "Livro N.º " & Format(Convert.ToDouble(txtLivro.Text), "00000")
            Catch ex As Exception
                pLivro = "Livro N.º " & txtLivro.Text
            End Try
        End If

        If rbSocietario.Checked Then
            pTitulo = "Balancete Societário Mensal Padronizado"
        ElseIf rbFiscal.Checked Then
            pTitulo = "Balancete Fiscal Mensal Padronizado"
        ElseIf rbFiscal2.Checked Then
            pTitulo = "Balancete Fiscal 2 Mensal Padronizado"
        End If


        If classMySQL.Consultar(SQL, cmbRS, True) Then
            If cmbRS.RecordCount > 0 Then
                ' The report file is looked for in the Rel folder under the application directory;
                ' without it the user is warned and nothing is shown.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Rel\relBMP.rpt") Then
                    report.Load(My.Application.Info.DirectoryPath & "\Rel\relBMP.rpt")
                    report.SetDataSource(cmbRS)
                    report.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(pTitulo, "Competência: " & Format(dtpMesAno.Value, "MM/yyyy"), "BMP"))
                    report.SetParameterValue("pLivro", pLivro, "cab_retrato.rpt")
                    ' The page number defaults to 0 when the box is empty.
                    report.SetParameterValue("pPagina", IIf(txtPagina.Text.Length <> 0, txtPagina.Text, 0))
                    report.SetParameterValue("pDiferenca", temDiferenca)
                    report.SetParameterValue("pTTCredito", TotalCredito)
                    report.SetParameterValue("pTTDebito", TotalDebito)
                    Dim formularioRelatorio As New Apoio.UI.frmRelatorio
                    formularioRelatorio.cryRpt = report
                    formularioRelatorio.Show(Me)
                Else
                    MsgBox("O arquivo `relBMP.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
        End If
        formAguarde.Close()

    End Sub

    ''' <summary>
    ''' Enables the account filter group and puts focus in the box for the current mode (range or
    ''' list).
    ''' </summary>
    Private Sub chkConta_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConta.CheckStateChanged
        If chkConta.Checked Then
            grpConta.Enabled = True
            If rbFaixa.Checked Then
                txtContaInicial.Select()
                txtContaInicial.SelectAll()
            Else
                txtConta.Select()
                txtConta.SelectAll()
            End If
        Else
            grpConta.Enabled = False
        End If
    End Sub

    Private Sub btLimparContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaInicial.Click
        txtContaInicial.Text = ""
    End Sub

    Private Sub btLimparContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaFinal.Click
        txtContaFinal.Text = ""
    End Sub

    Private Sub btLimparConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparConta.Click
        txtConta.Text = ""
        txtCodigoConta.Text = ""
        txtDescricao.Text = ""
    End Sub

    Private Sub txtContaInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContaInicial.GotFocus, txtContaFinal.GotFocus
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Enter keeps only the digits and pads them to 15 characters, with zeros for the start and
    ''' nines for the end, e.g. 12 gives 120000000000000 and 129999999999999, covering every code
    ''' that begins with 12.
    ''' </summary>
    Private Sub txtContaInicial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaInicial.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                Dim val As String = classPrincipal.GetNumericFromString(txtContaInicial.Text)
                txtContaInicial.Text = val.PadRight(15, "0"c)
                txtContaFinal.Text = val.PadRight(15, "9"c)
                txtContaFinal.Select()
            Case Keys.F3
                btPesqContaInicial.PerformClick()
        End Select
    End Sub

    Private Sub txtContaFinal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaFinal.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                ' Enter prints directly only when both boxes hold 21 characters.
                If Len(txtContaInicial.Text) = 21 And Len(txtContaFinal.Text) = 21 Then btImprimir.PerformClick()

            Case Keys.F3
                e.SuppressKeyPress = True
                btPesqContaFinal.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Fills the list-entry boxes from a plan id, clearing them first so a failed lookup leaves
    ''' them empty. Its name is passed as a string to PesquisarConta by btPesqConta_Click, so the
    ''' name and public access must stay matched with that string.
    ''' </summary>
    Public Sub LocalizarConta(ByVal id As Double)
        Dim strSQL As String = "select conta,descricao from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rec As New Recordset
        txtConta.Text = "" : txtCodigoConta.Text = "" : txtDescricao.Text = ""
        If classMySQL.Consultar(strSQL, rec, True) Then
            If rec.RecordCount > 0 Then
                txtConta.Text = rec.Fields("conta").Value.ToString()
                txtCodigoConta.Text = Format(id, "00000")
                txtDescricao.Text = Trim(rec.Fields("descricao").Value.ToString)

                ' A list entry with the same five-digit code is removed, so adding the account
                ' again does not create a duplicate.
                For Each it As ListViewItem In lvConta.Items
                    If it.SubItems(0).Text = txtCodigoConta.Text Then it.Remove()
                Next
                btADDConta.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the range start from a plan id; the box is cleared first, so an unknown id leaves it
    ''' empty.
    ''' </summary>
    Public Sub LocalizarContaInicial(ByVal id As Double)
        Dim strSQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rec As New Recordset
        txtContaInicial.Text = ""
        If classMySQL.Consultar(strSQL, rec, True) Then
            If rec.RecordCount > 0 Then
                txtContaInicial.Text = rec.Fields("conta").Value.ToString()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as LocalizarContaInicial but for the range end; its name is also passed as a string to
    ''' PesquisarConta.
    ''' </summary>
    Public Sub LocalizarContaFinal(ByVal id As Double)
        Dim strSQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rec As New Recordset
        txtContaFinal.Text = ""
        If classMySQL.Consultar(strSQL, rec, True) Then
            If rec.RecordCount > 0 Then
                txtContaFinal.Text = rec.Fields("conta").Value.ToString()
            End If
        End If
    End Sub

    Private Sub btPesqContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaInicial.Click
        PesquisarConta(Me, "LocalizarContaInicial", "")
    End Sub

    Private Sub btPesqContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaFinal.Click
        PesquisarConta(Me, "LocalizarContaFinal", "")
    End Sub

    Private Sub btPesqConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqConta.Click
        PesquisarConta(Me, "LocalizarConta", "")
    End Sub

    Private Sub txtConta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConta.KeyDown
        ' While Enter or F3 is handled, literals are included again, so getIDConta and the search
        ' receive the formatted code.
        txtConta.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            txtConta.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            btPesqConta.PerformClick()

        ElseIf e.KeyCode = Keys.Enter And txtConta.Text.Length > 0 Then
            e.SuppressKeyPress = True
            txtConta.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            Me.LocalizarConta(getIDConta(txtConta.Text, True))
        End If
    End Sub

    Private Sub btADDConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btADDConta.Click
        Call Me.AddConta()
    End Sub

    ''' <summary>
    ''' Validates the three fields through TestarCampos, then appends the code padded to five
    ''' digits, the dotted account code (subitem 1, which ImprimirBMP splits for the list filter)
    ''' and the description.
    ''' </summary>
    Private Sub AddConta()
        Dim cp() As Control = {txtCodigoConta, txtConta, txtDescricao}
        Dim msg As String = classPrincipal.TestarCampos(cp)

        If msg.Length > 0 Then MsgBox(msg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub

        Dim it As New ListViewItem

        it = lvConta.Items.Add(Format(CDbl(txtCodigoConta.Text), "00000"))
        it.SubItems.Add(txtConta.Text)
        it.SubItems.Add(txtDescricao.Text)
        txtCodigoConta.Text = "" : txtDescricao.Text = ""
        txtConta.Select() : txtConta.SelectAll()
    End Sub

    ''' <summary>
    ''' Switches between range mode and list mode by enabling one set of controls, disabling the
    ''' other and moving focus to the mode's first box.
    ''' </summary>
    Private Sub rbFaixa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFaixa.CheckedChanged
        If rbLista.Checked Then
            txtContaInicial.Enabled = False
            btPesqContaInicial.Enabled = False
            btLimparContaInicial.Enabled = False

            txtContaFinal.Enabled = False
            btPesqContaFinal.Enabled = False
            btLimparContaFinal.Enabled = False

            txtConta.Enabled = True
            txtDescricao.Enabled = True
            txtCodigoConta.Enabled = True
            btPesqConta.Enabled = True
            btLimparConta.Enabled = True
            btADDConta.Enabled = True
            btLimparConta.Enabled = True
            lvConta.Enabled = True
            txtConta.Select() : txtConta.SelectAll()
        Else
            txtContaInicial.Enabled = True
            btPesqContaInicial.Enabled = True
            btLimparContaInicial.Enabled = True

            txtContaFinal.Enabled = True
            btPesqContaFinal.Enabled = True
            btLimparContaFinal.Enabled = True

            txtConta.Enabled = False
            txtDescricao.Enabled = False
            txtCodigoConta.Enabled = False
            btPesqConta.Enabled = False
            btLimparConta.Enabled = False
            btADDConta.Enabled = False
            btLimparConta.Enabled = False

            lvConta.Enabled = False
            txtContaInicial.Select() : txtContaInicial.SelectAll()

        End If
    End Sub

    ''' <summary>
    ''' Removes every selected entry, so those accounts leave the list filter.
    ''' </summary>
    Private Sub btExcluirConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluirConta.Click
        For Each it As ListViewItem In lvConta.SelectedItems
            it.Remove()
        Next
    End Sub
End Class
