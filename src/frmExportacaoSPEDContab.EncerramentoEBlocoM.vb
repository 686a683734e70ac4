' Writes the closing records of the accounting export file: the block J closing term and signers,
' block M (only when pTipoArquivo is "FCONT") and the block 9 record counts. Each record is built
' as a pipe-delimited line in the shared lstrLayout field, passed to AdicionaLinhaRegistro with
' its record id and written through the shared arquivo writer. The per-block counters
' pintQtdlinhasBlocoJ, pintQtdlinhasBlocoM and pintQtdlinhasBloco9 grow as lines are written, and
' J990 and M990 report them, so they must run after every other record of their block. Balances
' and totals come from MySQL queries run through Consultar into ADO recordsets.
Imports Modulos.classPrincipal
Imports Modulos.classMySQL
Imports System.IO
Imports CTB.NET.modLocal

Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles backslashes, then single quotes, so a value can sit inside a single-quoted MySQL
    ''' literal: O'Brien becomes O''Brien and a\b becomes a\\b.
    ''' </summary>
    Private Function EscaparTextoSQL(ByVal valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Sums saldo_atual of the prior year's December balances for one group value, or for a comma
    ''' list of values when somatorio is "S". Returns 0 when the query fails or finds no rows.
    ''' </summary>
    Public Function BuscaSaldoAnterior(ByVal grupo As String, ByVal calculo As String, ByVal id As String, ByVal tabela As String, somatorio As String) As Double
        BuscaSaldoAnterior = 0
        Dim strSQL As String = ""
        Dim RS As New ADODB.Recordset
        Dim n As Double = 0

        strSQL = "SELECT " & grupo & ", SUM(saldo_atual) AS saldo_grupo"
        strSQL = strSQL & " FROM saldo_bmp S, `" & strBD_PlanoContas & "`.plano_contas C"
        strSQL = strSQL & " WHERE S.CONTA_formatada = C.CONTA"
        ' Takes the year of the final date minus one and appends "12", so a final date in year N
        ' filters anomes = "(N-1)12".
        strSQL = strSQL & " AND anomes = '" & Format(dtpDataFinal.Value.AddYears(-1), "yyyy") & "12'"

        ' calculo is escaped before its commas become "','", so "A,B" yields IN ('A','B') while
        ' quotes inside an item stay doubled. An empty calculo falls back to matching id alone.
        If somatorio = "S" And calculo <> "" Then
            strSQL = strSQL & " AND " & grupo & " IN ('" & Replace(EscaparTextoSQL(calculo), ",", "','") & "')"
        Else
            strSQL = strSQL & " AND " & grupo & " = '" & EscaparTextoSQL(id) & "'"
        End If
        strSQL = strSQL & " and s.grau=7 "
        ' The company filter applies only when the chart of accounts is not shared (blnPlanoUnico
        ' False).
        If blnPlanoUnico = False Then
            strSQL = strSQL & " AND id_empresa=" & intIdEmpresa
        End If
        strSQL = strSQL & " and s.tipo='S'"

        ' Each returned group row is added into n, so several groups still give one combined
        ' total.
        strSQL = strSQL & " GROUP BY grupo_dmpl"
        If Consultar(strSQL, RS) = True Then
            If RS.RecordCount > 0 Then
                Do Until RS.EOF
                    Dim campo As Object
                    campo = RS.Fields("saldo_grupo")
                    n = n + ValidarCampo(campo, "")
                    RS.MoveNext()
                Loop
            End If
        End If

        BuscaSaldoAnterior = n

    End Function
    ''' <summary>
    ''' Writes the J900 closing term only for "SPED" files. Otherwise nothing is written or counted,
    ''' and the function returns whatever lstrLayout last held.
    ''' </summary>
    Private Function RegistroJ900() As String

        If pTipoArquivo = "SPED" Then

            pintQtdlinhasBlocoJ += 1

            With lstrLayout
                lstrLayout = "|J900"
                lstrLayout += "|TERMO DE ENCERRAMENTO"
                lstrLayout += "|" & txtNumeroLivro.Text
                lstrLayout += "|Escrituração Contábil Digital do Livro Diário Geral"
                lstrLayout += "|" & BuscarDadosEmpresa("razao_social")
                ' The total line count goes out as the literal token [QTDE_TOTAL_LINHA] rather
                ' than as a number.
                lstrLayout += "|[QTDE_TOTAL_LINHA]"
                ' Both dates are parsed from the picker text and written as ddMMyyyy.
                lstrLayout += "|" & Format(CDate(dtpDataInicial.Text), "ddMMyyyy")
                lstrLayout += "|" & Format(CDate(dtpDataFinal.Text), "ddMMyyyy")
                lstrLayout += "|"
            End With

            AdicionaLinhaRegistro("J900")
            arquivo.WriteLine(lstrLayout)

        End If

        Return lstrLayout
    End Function

    ''' <summary>
    ''' Writes one J930 signer line for the director and one for the accountant, plus a third when
    ''' pVersaoArquivo is "5.00". The block J counter is raised after each line.
    ''' </summary>
    Private Function RegistroJ930() As String

        With lstrLayout
            lstrLayout = "|J930"
            lstrLayout += "|" & txtNomeDiretor.Text
            lstrLayout += "|" & txtCpfDiretor.Text
            lstrLayout += "|DIRETOR"
            lstrLayout += "|203"
            lstrLayout += "|"
            lstrLayout += "|"
            ' SPED files add the company phone with "()-. " removed, so "(11) 1234-5678" becomes
            ' "1112345678". Other file types close the line after the two empty fields.
            If pTipoArquivo = "SPED" Then
                lstrLayout += "|" & RetirarCaracter(BuscarDadosEmpresa("fone"), "()-. ")

                ' Versions "2.00" and "3.00" add the same tail. "5.00" adds the company uf and
                ' ends with "|N|". Any other version adds nothing after the phone.
                If pVersaoArquivo = "2.00" Then
                    lstrLayout += "|SC"
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|"
                ElseIf pVersaoArquivo = "3.00" Then
                    lstrLayout += "|SC"
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|"
                ElseIf pVersaoArquivo = "5.00" Then
                    lstrLayout += "|" & BuscarDadosEmpresa("uf")
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|N|"
                End If

            Else
                lstrLayout += "|"
            End If

        End With

        AdicionaLinhaRegistro("J930")
        arquivo.WriteLine(lstrLayout)

        pintQtdlinhasBlocoJ += 1

        With lstrLayout
            lstrLayout = "|J930"
            lstrLayout += "|" & txtNomeContador.Text
            lstrLayout += "|" & txtCpfContador.Text
            lstrLayout += "|CONTADOR"
            lstrLayout += "|900"
            lstrLayout += "|" & txtCrcContador.Text

            If pTipoArquivo = "SPED" Then
                ' The accountant line carries txtCrcContador, and for SPED also txtEmail, before
                ' the version-specific tail.
                lstrLayout += "|" & txtEmail.Text
                If pVersaoArquivo = "2.00" Then
                    lstrLayout += "|2199999999"
                    lstrLayout += "|SC"
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|"
                ElseIf pVersaoArquivo = "3.00" Then
                    lstrLayout += "|2199999999"
                    lstrLayout += "|SC"
                    lstrLayout += "|"
                    lstrLayout += "|"
                    lstrLayout += "|"
                ElseIf pVersaoArquivo = "5.00" Then
                    lstrLayout += "|" & RetirarCaracter(BuscarDadosEmpresa("fone"), "()-. ")
                    lstrLayout += "|" & BuscarDadosEmpresa("uf")
                    ' Built as uf/year of final date/control number, e.g. "SC/" & year & "/" &
                    ' txtNrControle.Text.
                    lstrLayout += "|" & BuscarDadosEmpresa("uf") & "/" & Format(dtpDataFinal.Value, "yyyy") & "/" & txtNrControle.Text
                    ' The CRC validity date is written as ddMMyyyy.
                    lstrLayout += "|" & Format(dtpValidadeCRC.Value, "ddMMyyyy")
                    lstrLayout += "|N|"

                End If

            Else
                lstrLayout += "|"


            End If

        End With

        AdicionaLinhaRegistro("J930")
        arquivo.WriteLine(lstrLayout)

        pintQtdlinhasBlocoJ += 1

        ' The third signer line uses the accountant's name with the company CNPJ (stripped of
        ' ".-/") and ends with "|S|" instead of "|N|".
        If pVersaoArquivo = "5.00" Then
            With lstrLayout
                lstrLayout = "|J930"
                lstrLayout += "|" & txtNomeContador.Text
                lstrLayout += "|" & RetirarCaracter(BuscarDadosEmpresa("cnpj"), ".-/")
                lstrLayout += "|CONTADOR"
                lstrLayout += "|001"
                lstrLayout += "|"
                lstrLayout += "|" & txtEmail.Text
                lstrLayout += "|" & RetirarCaracter(BuscarDadosEmpresa("fone"), "()-. ")
                lstrLayout += "|"
                lstrLayout += "|"
                lstrLayout += "|"
                lstrLayout += "|S|"

            End With

            AdicionaLinhaRegistro("J930")
            arquivo.WriteLine(lstrLayout)


            pintQtdlinhasBlocoJ += 1
        End If

        Return lstrLayout

    End Function

    ''' <summary>
    ''' Counts itself before writing. For example, one J900, two J930 and this J990 add 4 to
    ''' whatever the counter already held.
    ''' </summary>
    Private Function RegistroJ990() As String

        pintQtdlinhasBlocoJ += 1

        With lstrLayout
            lstrLayout = "|J990"
            lstrLayout += "|" & CStr(pintQtdlinhasBlocoJ)
            lstrLayout += "|"

        End With
        AdicionaLinhaRegistro("J990")
        arquivo.WriteLine(lstrLayout)

        Return lstrLayout
    End Function

    ''' <summary>
    ''' Runs only for FCONT. M001 opens the block and M990 must come last, because it reports the
    ''' counter the other records raise.
    ''' </summary>
    Private Sub BlocoM()
        If pTipoArquivo = "FCONT" Then
            RegistroM001()
            RegistroM020()
            RegistroM025()
            RegistroM030()
            RegistroM990()
        End If

    End Sub
    ''' <summary>
    ''' Opens block M with indicator 0.
    ''' </summary>
    Private Function RegistroM001() As String
        pintQtdlinhasBlocoM += 1
        With lstrLayout
            lstrLayout = "|M001"
            lstrLayout += "|0"
            lstrLayout += "|"

        End With
        AdicionaLinhaRegistro("M001")
        arquivo.WriteLine(lstrLayout)

        Return lstrLayout
    End Function
    ''' <summary>
    ''' Writes a fixed-content M020 line. The block M counter is raised after the write.
    ''' </summary>
    Private Function RegistroM020() As String
        With lstrLayout
            lstrLayout = "|M020"
            lstrLayout += "|10"
            lstrLayout += "|0"
            lstrLayout += "|"
            lstrLayout += "|"
            lstrLayout += "|"
            lstrLayout += "|"
            lstrLayout += "|A"
            lstrLayout += "|1"
            lstrLayout += "|"
            lstrLayout += "|"
            lstrLayout += "|"


        End With
        AdicionaLinhaRegistro("M020")
        arquivo.WriteLine(lstrLayout)
        pintQtdlinhasBlocoM += 1


        Return lstrLayout
    End Function

    ''' <summary>
    ''' Walks accounts below 400 in ctb_plano_contas and writes one M025 per grau-7 account with any
    ''' movement or balance in the selected period, wrapping the queries in an explicit transaction.
    ''' </summary>
    Private Function RegistroM025() As String

        Dim strSQL As String = ""
        Dim RS As New ADODB.Recordset
        Dim RSCheck As New ADODB.Recordset

        Dim SaldoInicial As Double = 0
        Dim Credito As Double = 0
        Dim Debito As Double = 0
        Dim SaldoFinal As Double = 0
        Dim strTipo As String = ""

        Executar("START TRANSACTION;", True, True)
        strSQL = "SELECT * FROM `" & integracaoContabil & "`.ctb_plano_contas where conta < 400 GROUP BY CONTA ORDER BY conta  "


        If Consultar(strSQL, RS) = True Then
            If RS.RecordCount > 0 Then
                pstrMsgImportacao = "(M025: Saldos Iniciais das Contas Patrimoniais)"
                AtualizarBarraProg(0, RS.RecordCount)
                Do Until RS.EOF
                    SaldoInicial = 0
                    Credito = 0
                    Debito = 0
                    Dim campo As Object
                    Dim conta As String
                    campo = RS.Fields("conta")
                    conta = ValidarCampo(campo, "")
                    Dim ContaReceitaFCONT As String
                    ContaReceitaFCONT = ""
                    ' The revenue account column is chosen by file type: conta_receita_fcont for
                    ' FCONT, conta_receita_ecd otherwise.
                    If pTipoArquivo = "FCONT" Then
                        ContaReceitaFCONT = RS.Fields("conta_receita_fcont").value.ToString

                    Else
                        ContaReceitaFCONT = RS.Fields("conta_receita_ecd").value.ToString
                    End If

                    strSQL = "SELECT * FROM `" & integracaoContabil & "`.ctb_saldos_societario"
                    strSQL = strSQL & " WHERE periodo BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"
                    strSQL = strSQL & " AND conta = '" & EscaparTextoSQL(conta) & "'"
                    strSQL = strSQL & " ORDER BY periodo"
                    Consultar(strSQL, RSCheck)
                    ' Rows are ordered by period, so saldoanterior is read from the earliest
                    ' period before the loop sums debits and credits across all periods.
                    If RSCheck.RecordCount > 0 Then

                        campo = RSCheck.Fields("saldoanterior")
                        SaldoInicial = ValidarCampo(campo, "")
                        Do Until RSCheck.EOF
                            campo = RSCheck.Fields("debito")
                            Debito = Debito + ValidarCampo(campo, "")
                            campo = RSCheck.Fields("credito")
                            Credito = Credito + ValidarCampo(campo, "")
                            RSCheck.MoveNext()

                        Loop

                    End If
                    ' Closed each time because RSCheck is reused for the next query and the next
                    ' account.
                    RSCheck.Close()
                    campo = RS.Fields("grau")
                    ' Only grau "7" accounts get a final balance and can produce a line. Other
                    ' accounts are still counted in the progress bar.
                    If ValidarCampo(campo, "") = "7" Then
                        SaldoFinal = 0
                        strSQL = "SELECT * FROM `" & integracaoContabil & "`.ctb_saldos_societario"
                        strSQL = strSQL & " WHERE periodo BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"
                        strSQL = strSQL & " AND conta = '" & EscaparTextoSQL(conta) & "'"
                        ' The latest period in range supplies saldoatual, used only to decide
                        ' whether the line is written.
                        strSQL = strSQL & " ORDER BY periodo DESC LIMIT 1"
                        Consultar(strSQL, RSCheck)
                        If RSCheck.RecordCount > 0 Then
                            campo = RSCheck.Fields("saldoatual")
                            SaldoFinal = ValidarCampo(campo, "")

                        End If
                        RSCheck.Close()

                        ' An account with zero debits, credits, opening and final balance writes
                        ' no line.
                        If (Debito <> 0) Or (Credito <> 0) Or (SaldoInicial <> 0) Or (SaldoFinal <> 0) Then

                            With lstrLayout
                                lstrLayout = "|M025"
                                lstrLayout += "|" & conta
                                lstrLayout += "|"
                                lstrLayout += "|" & ContaReceitaFCONT
                                ' Both value and indicator pairs come from SaldoInicial: the
                                ' absolute value plus "D" when it is zero or positive, "C" when
                                ' negative. For -150.5, the value is FormatValorSped(150.5) and
                                ' the indicator is "C".
                                lstrLayout += "|" & FormatValorSped((IIf(SaldoInicial < 0, SaldoInicial * -1, SaldoInicial)))
                                lstrLayout += "|" & IIf(SaldoInicial >= 0, "D", "C")
                                lstrLayout += "|" & FormatValorSped((IIf(SaldoInicial < 0, SaldoInicial * -1, SaldoInicial)))
                                lstrLayout += "|" & IIf(SaldoInicial >= 0, "D", "C")
                                lstrLayout += "|"

                            End With
                            AdicionaLinhaRegistro("M025")
                            arquivo.WriteLine(lstrLayout)
                            pintQtdlinhasBlocoM += 1
                        End If
                    End If

                    ' DoEvents keeps the form responsive during the per-account queries. The
                    ' progress update runs once per account, matching the record count given
                    ' before the loop.
                    System.Windows.Forms.Application.DoEvents()
                    AtualizarBarraProg(1, 0)

                    RS.MoveNext()
                Loop

            End If
        End If

        ' Close raises an error if RS was never opened, for example when Consultar failed, so the
        ' error is swallowed to reach the COMMIT.
        Try
            RS.Close()
        Catch ex As Exception

        End Try


        Executar("COMMIT;", True, True)
        Return lstrLayout

    End Function

    ''' <summary>
    ''' Writes the period result from entries on accounts starting with 6, excluding closing
    ''' entries. It writes one line for annual apuração, or four (T01 to T04) when cmbApuracao index
    ''' is 1.
    ''' </summary>
    Private Function RegistroM030() As String

        Dim strSQL As String
        Dim RS As New ADODB.Recordset
        Dim SaldoAtual As Double = 0
        Dim Debito, Credito As Double

        Dim qtdPeriodos As Integer = 0

        ' qtdPeriodos stays 0 for annual, so the loop runs once. With 3 it runs four times, i = 0
        ' to 3.
        If cmbApuracao.SelectedIndex = 1 Then
            qtdPeriodos = 3
        End If

        Dim dataInicialTrimestral As Date = dtpDataInicial.Value
        Dim dataFinalTrimetral As Date = dtpDataFinal.Value

        For i As Integer = 0 To qtdPeriodos

            ' Each pass covers three months (the annual pass twelve) starting 3*i months after the
            ' initial date. Starting on the 1st of month 1, pass 0 ends on the last day of month 3
            ' and pass 1 runs from the 1st of month 4 to the last day of month 6.
            dataInicialTrimestral = CDate(dtpDataInicial.Text).AddMonths(3 * i)
            ' The annual pass adds 11 months and the next line adds one more month minus a day, so
            ' a period starting on the 1st of January ends on the 31st of December.
            dataFinalTrimetral = dataInicialTrimestral.AddMonths(IIf(qtdPeriodos = 0, 11, 2))
            dataFinalTrimetral = dataFinalTrimetral.AddMonths(1).AddDays(-1)

            ' VALOR_TOTAL is debits minus credits. The separate D and C sums decide the indicator.
            strSQL = "SELECT SUM(IF(D.tipo_lcto = 'D', 1, -1) * D.valor) AS VALOR_TOTAL, "
            strSQL = strSQL & " SUM(IF(D.tipo_lcto = 'D', D.valor, 0)) AS VALOR_D,"
            strSQL = strSQL & " SUM(IF(D.tipo_lcto = 'C', D.valor, 0)) AS VALOR_C"
            strSQL = strSQL & " FROM `" & integracaoContabil & "`.CTB_DIARIO_HEADER H, `" & integracaoContabil & "`.CTB_DIARIO_DETAILS D"
            strSQL = strSQL & " WHERE H.ID_HEADER = D.ID_HEADER "
            strSQL = strSQL & " AND LEFT(D.nr_conta, 1) = 6"
            strSQL = strSQL & " AND H.DATA_LCTO BETWEEN '" & Format(dataInicialTrimestral, "yyyy-MM-dd") & "' AND '" & Format(dataFinalTrimetral, "yyyy-MM-dd") & "'"
            ' Entries whose history contains the closing-of-year text are left out, so the closing
            ' postings do not zero the result.
            strSQL = strSQL & " AND INSTR(D.desc_hp, 'ENCERRAMENTO DO EXERCÍCIO') = 0"
            Consultar(strSQL, RS)
            If RS.RecordCount > 0 Then
                Dim campo As Object
                campo = RS.Fields("VALOR_TOTAL")
                SaldoAtual = ValidarCampo(campo, 0)
                campo = RS.Fields("VALOR_D")
                Debito = ValidarCampo(campo, 0)
                campo = RS.Fields("VALOR_C")
                Credito = ValidarCampo(campo, 0)
                ' The sign is dropped here and carried instead by the D/C indicator, which is "D"
                ' only when debits exceed credits. Ties give "C".
                If SaldoAtual < 0 Then
                    SaldoAtual = SaldoAtual * -1
                End If

            End If
            RS.Close()
            pintQtdlinhasBlocoM += 1

            With lstrLayout

                lstrLayout = "|M030"

                ' Index 0 writes "A00". Otherwise i + 1 yields T01, T02, T03, T04.
                If cmbApuracao.SelectedIndex = 0 Then
                    lstrLayout += "|A00"
                Else
                    lstrLayout += "|T0" & i + 1
                End If

                lstrLayout += "|" & FormatValorSped(SaldoAtual)
                lstrLayout += "|" & IIf(Debito > Credito, "D", "C")
                lstrLayout += "|"
            End With

            AdicionaLinhaRegistro("M030")
            arquivo.WriteLine(lstrLayout)


        Next
        Return lstrLayout
    End Function

    ''' <summary>
    ''' Counts itself, then reports the block M total. For example, M001, M020, n M025 lines, one
    ''' annual M030 and M990 add n + 4.
    ''' </summary>
    Private Function RegistroM990() As String

        pintQtdlinhasBlocoM += 1

        With lstrLayout
            lstrLayout = "|M990"
            lstrLayout += "|" & CStr(pintQtdlinhasBlocoM)
            lstrLayout += "|"

        End With
        AdicionaLinhaRegistro("M990")


        arquivo.WriteLine(lstrLayout)

        Return lstrLayout
    End Function
#Region "blocos 9"
    ''' <summary>
    ''' Runs 9001, 9900, 9990 and 9999 in that order.
    ''' </summary>
    Private Sub Bloco9()

        Registro9001()
        Registro9900()
        Registro9990()
        Registro9999()

    End Sub

    ''' <summary>
    ''' Opens block 9 with indicator 0.
    ''' </summary>
    Private Function Registro9001() As String


        pintQtdlinhasBloco9 += 1

        With lstrLayout
            lstrLayout = "|9001"
            lstrLayout += "|" & CStr(0)

            lstrLayout += "|"
        End With

        AdicionaLinhaRegistro("9001")
        arquivo.WriteLine(lstrLayout)

        Return lstrLayout
    End Function
    ''' <summary>
    ''' Writes one 9900 line per id/qtdade row of tmp_registro, then a final 9900 line counting the
    ''' 9900 lines themselves.
    ''' </summary>
    Private Sub Registro9900()
        Dim strSQL As String = ""
        Dim strSQL1 As String = ""

        Dim RS As New ADODB.Recordset
        Dim qtde As Integer = 0

        pintQtdlinhasBloco9 += 1

        ' 9990 and 9999 are registered here, before tmp_registro is read, ahead of their own
        ' writing in Registro9990 and Registro9999.
        AdicionaLinhaRegistro("9990")
        AdicionaLinhaRegistro("9999")
        strSQL1 = "SELECT id, qtdade"
        strSQL1 = strSQL1 & " FROM tmp_registro"
        strSQL1 = strSQL1 & " ORDER BY id"

        If Consultar(strSQL1, RS) = True Then
            If RS.RecordCount > 0 Then
                Do Until RS.EOF
                    ' Each 9900 line is registered just before it is written, and qtde counts
                    ' them.
                    AdicionaLinhaRegistro("9900")
                    qtde += 1
                    lstrLayout = "|9900"
                    lstrLayout += "|" & ValidarCampo(RS.Fields("id"), "")
                    lstrLayout += "|" & ValidarCampo(RS.Fields("qtdade"), "")
                    lstrLayout += "|"
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBloco9 += 1
                    RS.MoveNext()
                Loop


                ' qtde includes this closing line, so 12 table rows give a count of 13. The line
                ' is written only when tmp_registro returned rows.
                AdicionaLinhaRegistro("9900")
                qtde += 1
                lstrLayout = "|9900"
                lstrLayout += "|9900"
                lstrLayout += "|" & qtde
                lstrLayout += "|"
                arquivo.WriteLine(lstrLayout)

                pintQtdlinhasBloco9 += 1


            End If

        End If

    End Sub

#End Region
End Class
