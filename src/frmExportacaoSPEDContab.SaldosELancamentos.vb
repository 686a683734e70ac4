Imports System.Data.OleDb.OleDbConnection
Imports System.IO
Imports System.Data.OleDb
Imports System.IO.File
Imports Microsoft.Win32
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Modulos.classMySQL
Imports Modulos.classPrincipal

Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form


#Region "BLOCO I"
    ''' <summary>
    ''' Writes I155 lines for the whole date range in one pass. In FCONT quarterly mode it covers
    ''' only the quarter given in trimestre, which is compared with MySQL QUARTER() (1 to 4), so the
    ''' default 0 matches no rows there.
    ''' </summary>
    Private Sub GerarArquivoI055(Optional ByVal trimestre As Integer = 0)
        Dim strSQL As String = ""
        Dim rst As New ADODB.Recordset
        Dim rstSaldos As New ADODB.Recordset

        Dim conta As String
        Dim saldoAnterior As Double = 0
        Dim debito As Double = 0
        Dim credito As Double = 0
        Dim saldoAtual As Double = 0

        '(BUSCANDO AS CONTAS)
        strSQL = "SELECT * FROM  `" & strBD_PlanoContas & "`.plano_contas where conta < 4000 " & IIf(blnPlanoUnico = False, " and id_empresa=" & intIdEmpresa, "")
        ' Reads accounts below 4000, limited to intIdEmpresa unless blnPlanoUnico is True. GROUP
        ' BY conta keeps one row per account code, so an account shared by several companies is
        ' processed once.
        strSQL = strSQL & " GROUP BY conta ORDER BY conta "

        Consultar(strSQL, rst, True)

        ' With no accounts nothing is written, but rst is still closed after the loop.
        If rst.RecordCount > 0 Then
            pstrMsgImportacao = "(I155: Detalhe dos Saldos Periódicos)"
            AtualizarBarraProg(0, rst.RecordCount)
            Do While Not rst.EOF
                ' Totals are reset per account so amounts never carry over from the previous
                ' account.
                saldoAnterior = 0
                debito = 0
                credito = 0
                conta = ValidarCampo(rst("conta"), "")
                strSQL = "SELECT * FROM saldo_bmp"
                strSQL = strSQL & " WHERE anomes>=" & Format(dtpDataInicial.Value, "yyyyMM") & " AND anomes<=" & Format(dtpDataFinal.Value, "yyyyMM")
                ' Backslashes and single quotes in the account code are doubled so the code stays
                ' inside the MySQL string literal.
                strSQL = strSQL & " AND conta_formatada = '" & Strings.Replace(Strings.Replace(conta, "\", "\\"), "'", "''") & "'"
                strSQL = strSQL & " and tipo='S'"
                strSQL = strSQL & " ORDER BY anomes"

                ' FCONT quarterly mode replaces the monthly query with one row of quarter sums
                ' whose aliases match the column names read below.
                If pTipoArquivo = "FCONT" And cmbApuracao.SelectedIndex = 1 Then
                    strSQL = "SELECT QUARTER(periodo) trimestre,SUM(`SALDOANTERIOR`) saldo_anterior,SUM(`DEBITO`) debito, SUM(`CREDITO`) credito, SUM(`SALDOATUAL`) saldoatual FROM "
                    strSQL = strSQL & "`" & integracaoContabil & "`.ctb_saldos_societario"
                    strSQL = strSQL & " WHERE periodo BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"
                    strSQL = strSQL & " AND conta = '" & Strings.Replace(Strings.Replace(conta, "\", "\\"), "'", "''") & "'"
                    strSQL = strSQL & " AND QUARTER(periodo)=" & trimestre
                    strSQL = strSQL & " GROUP BY QUARTER(periodo);"
                End If


                Consultar(strSQL, rstSaldos, True)
                ' saldoAnterior is taken from the first row, the earliest month, while debits and
                ' credits are summed over all rows. Example: 202401 with saldo_anterior 1000,
                ' debit 200, credit 50, plus 202402 with debit 300, gives 1000, 500 and 50.
                If rstSaldos.RecordCount > 0 Then

                    ''Buscando o primeiro saldo anterior do mês
                    saldoAnterior = ValidarCampo(rstSaldos("saldo_anterior"), "")

                    Do While Not rstSaldos.EOF
                        debito = debito + ValidarCampo(rstSaldos("debito"), "")
                        credito = credito + ValidarCampo(rstSaldos("credito"), "")

                        rstSaldos.MoveNext()
                    Loop
                End If
                ' rstSaldos is closed here because the same recordset is reopened for the
                ' closing-balance query.
                rstSaldos.Close()

                '''''Gerar apenas na ultima conta (De grau 7)
                If ValidarCampo(rst("grau"), "") = "7" Then
                    ' Only grau 7 accounts are written. saldoAtual is reset only here, and it is
                    ' read only inside this branch.
                    saldoAtual = 0
                    strSQL = "SELECT * FROM saldo_bmp"
                    strSQL = strSQL & " WHERE anomes>=" & Format(dtpDataInicial.Value, "yyyyMM") & " AND anomes<=" & Format(dtpDataFinal.Value, "yyyyMM")
                    strSQL = strSQL & " AND conta_formatada = '" & Strings.Replace(Strings.Replace(conta, "\", "\\"), "'", "''") & "'"
                    strSQL = strSQL & " and tipo='S'"
                    ' The closing balance comes from saldo_bmp over the date range, limited to the
                    ' quarter in quarterly mode.
                    If pTipoArquivo = "FCONT" And cmbApuracao.SelectedIndex = 1 Then
                        ' Appending '01' turns anomes into a yyyyMMdd value MySQL reads as a date.
                        ' For example, 202405 becomes '20240501', which is quarter 2.
                        strSQL = strSQL & " AND QUARTER(CONCAT(anomes,'01'))=" & trimestre
                    End If
                    ' Descending order with LIMIT 1 keeps only the latest month. Over 202401 to
                    ' 202403 the closing balance is the saldo_atual of 202403.
                    strSQL = strSQL & " ORDER BY anomes DESC LIMIT 1"

                    Consultar(strSQL, rstSaldos, True)
                    If rstSaldos.RecordCount > 0 Then
                        ''Buscando o ultimo saldo atual
                        saldoAtual = ValidarCampo(rstSaldos("saldo_atual"), "")
                    End If
                    rstSaldos.Close()

                    ''Gerando o I155
                    If Not (debito = 0 And credito = 0 And saldoAnterior = 0 And saldoAtual = 0) Then ''Só vai gerar o I155 se tiver alguma movimentação
                        ' The line is skipped only when all four amounts are zero.
                        lstrLayout = "|I155"
                        lstrLayout += "|" & conta '02 COD_CTA 
                        lstrLayout += "|" '03 COD_CCUS
                        ' Balances are written as absolute values with a D/C indicator. For
                        ' example, -150.50 is written as 150.50 with C, and 0 gets D because the
                        ' test is >= 0.
                        lstrLayout += "|" & FormatValorSped(IIf(saldoAnterior < 0, saldoAnterior * -1, saldoAnterior))
                        '05 IND_DC_INI
                        lstrLayout += "|" & IIf(saldoAnterior >= 0, "D", "C")
                        lstrLayout += "|" & FormatValorSped(debito)
                        lstrLayout += "|" & FormatValorSped(credito)
                        lstrLayout += "|" & FormatValorSped(IIf(saldoAtual < 0, saldoAtual * -1, saldoAtual))
                        '10 IND_DC_INI
                        lstrLayout += "|" & IIf(saldoAtual >= 0, "D", "C")
                        ' The trailing pipe closes the last field, as SPED lines require.
                        lstrLayout += "|"
                        AdicionaLinhaRegistro("I155")
                        arquivo.WriteLine(lstrLayout)
                        pintQtdlinhasBlocoI += 1
                    End If
                End If
                ' DoEvents keeps the form responsive during the long loop, and each account
                ' advances the progress bar by one.
                Application.DoEvents()
                AtualizarBarraProg(1, 0)
                rst.MoveNext()
            Loop
        End If
        ' Any error raised while closing rst is ignored.
        Try
            rst.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes one I150 period per calendar month of the picked range, each followed by the I155
    ''' balances of every grau 7 account for that month.
    ''' </summary>
    Private Sub GerarArquivoI055_SPED()
        Dim strSQL As String = ""
        Dim rst As New ADODB.Recordset
        Dim rstSaldos As New ADODB.Recordset

        Dim conta As String
        Dim saldoAnterior As Double = 0
        Dim debito As Double = 0
        Dim credito As Double = 0
        Dim saldoAtual As Double = 0



        Dim dataPrimeiroDiaDoMes As Date
        Dim dataUltimoDiaDoMes As Date

        Dim dataInicio As Date = dtpDataInicial.Value
        Dim mes As Double

        mes = Format(dtpDataInicial.Value, "yyyyMM")

        ' Everything up to the COMMIT at the end runs inside one database transaction.
        Executar("START TRANSACTION;", True, True, 0)

        ' The loop runs once per month between the two pickers, across year boundaries.
        Dim x As Double = 0
        ' DateDiff counts month boundaries and the loop includes both ends. For example, 15/01 to
        ' 10/03 gives 2, so three periods run: January, February and March.
        Dim y As Double = DateDiff(DateInterval.Month, dtpDataInicial.Value, dtpDataFinal.Value)

        For I As Double = x To y

            ' DateSerial rolls over, so month + 1 and day - 1 give the next month's first day and
            ' this month's last day. For example, 15/03/2024 gives 01/04/2024 and 31/03/2024. In
            ' December, month 13 becomes January of the next year.
            dataPrimeiroDiaDoMes = DateSerial(Year(dataInicio), Month(dataInicio) + 1, 1)
            dataUltimoDiaDoMes = DateSerial(Year(dataPrimeiroDiaDoMes), Month(dataPrimeiroDiaDoMes), DateAndTime.Day(dataPrimeiroDiaDoMes) - 1)


            lstrLayout = "|I150"
            ' The first I150 starts on the picked day, which may fall mid-month. Later ones start
            ' on the first day of their month.
            lstrLayout += "|" & Format(dataInicio, "ddMMyyyy") '02 Data Inicial
            ' The last period also ends on its month's last day, not on the day held by
            ' dtpDataFinal.
            lstrLayout += "|" & Format(dataUltimoDiaDoMes, "ddMMyyyy") '03 Data Final
            lstrLayout += "|"
            AdicionaLinhaRegistro("I150")
            arquivo.WriteLine(lstrLayout)
            pintQtdlinhasBlocoI += 1


            '(BUSCANDO AS CONTAS)
            strSQL = "SELECT * FROM `" & strBD_PlanoContas & "`.plano_contas where grau=7 GROUP BY CONTA ORDER BY conta "

            ' The account list is queried again for every month.
            Consultar(strSQL, rst, True)

            If rst.RecordCount > 0 Then
                pstrMsgImportacao = "(I155: Saldos Periódicos (" & Format(dataInicio, "MM/yyyy") & "))"
                AtualizarBarraProg(0, rst.RecordCount)
                Do While Not rst.EOF
                    saldoAnterior = 0
                    debito = 0
                    credito = 0
                    conta = ValidarCampo(rst("conta"), "")
                    strSQL = "SELECT * FROM saldo_bmp"
                    ' The period key is the year and month of the current period. For example,
                    ' March 2024 gives 202403.
                    strSQL = strSQL & " WHERE anomes=" & Format(dataInicio, "yyyyMM")
                    strSQL = strSQL & " and tipo='S'"
                    strSQL = strSQL & " AND conta_formatada = '" & Strings.Replace(Strings.Replace(conta, "\", "\\"), "'", "''") & "'"
                    strSQL = strSQL & " ORDER BY anomes"

                    ' rstSaldos is closed only when Consultar reports success.
                    If Consultar(strSQL, rstSaldos, True) Then
                        If rstSaldos.RecordCount > 0 Then

                            ''Buscando o primeiro saldo anterior do mês
                            saldoAnterior = ValidarCampo(rstSaldos("saldo_anterior"), "")

                            Do While Not rstSaldos.EOF
                                debito = debito + ValidarCampo(rstSaldos("debito"), "")
                                credito = credito + ValidarCampo(rstSaldos("credito"), "")
                                rstSaldos.MoveNext()
                            Loop
                        End If
                        rstSaldos.Close()

                    End If

                    ''''Gerar apenas na ultima conta (De grau 7)
                    If ValidarCampo(rst("grau"), "") = "7" Then
                        ' All rows are already filtered to grau 7, so this check always passes.
                        ' The closing balance comes from one saldo_bmp row of the same month.
                        saldoAtual = 0
                        strSQL = "SELECT * FROM saldo_bmp"
                        strSQL = strSQL & " WHERE anomes=" & Format(dataInicio, "yyyyMM")
                        strSQL = strSQL & " and tipo='S'"
                        strSQL = strSQL & " AND conta_formatada = '" & Strings.Replace(Strings.Replace(conta, "\", "\\"), "'", "''") & "'"
                        strSQL = strSQL & " ORDER BY anomes DESC LIMIT 1"

                        Consultar(strSQL, rstSaldos, True)
                        If rstSaldos.RecordCount > 0 Then
                            ''Buscando o ultimo saldo atual
                            saldoAtual = ValidarCampo(rstSaldos("saldo_atual"), "")
                        End If
                        rstSaldos.Close()

                        ''Gerando o I155
                        If Not (debito = 0 And credito = 0 And saldoAnterior = 0 And saldoAtual = 0) Then ''Só vai gerar o I155 se tiver alguma movimentação
                            lstrLayout = "|I155"
                            lstrLayout += "|" & conta '02 COD_CTA 
                            lstrLayout += "|" '03 COD_CCUS
                            lstrLayout += "|" & FormatValorSped(IIf(saldoAnterior < 0, saldoAnterior * -1, saldoAnterior))
                            '05 IND_DC_INI
                            lstrLayout += "|" & IIf(saldoAnterior >= 0, "D", "C")
                            lstrLayout += "|" & FormatValorSped(debito)
                            lstrLayout += "|" & FormatValorSped(credito)
                            lstrLayout += "|" & FormatValorSped(IIf(saldoAtual < 0, saldoAtual * -1, saldoAtual))
                            '10 IND_DC_INI
                            lstrLayout += "|" & IIf(saldoAtual >= 0, "D", "C")
                            lstrLayout += "|"
                            AdicionaLinhaRegistro("I155")
                            arquivo.WriteLine(lstrLayout)
                            pintQtdlinhasBlocoI += 1
                        End If
                    End If
                    Application.DoEvents()
                    AtualizarBarraProg(1, 0)
                    rst.MoveNext()
                    mes = mes + 1
                Loop
            End If
            Try
                rst.Close()
            Catch ex As Exception
            End Try
            ' The next period starts on the first day of the following month, which drops any
            ' mid-month start day after the first period.
            dataInicio = dataPrimeiroDiaDoMes
        Next
        Executar("COMMIT;", True, True, 0)
    End Sub
    ''' <summary>
    ''' Writes one I200 per diary header and apuracao type, found by a single query, and then its
    ''' I250 detail lines through GerarArquivoI250.
    ''' </summary>
    Private Sub GerarArquivoI200_I250()
        Dim strSQL As String = ""
        Dim rstDiario As New ADODB.Recordset
        Dim valorHeader As Double = 0
        Dim valorHeaderBruto As Double = 0
        Dim valorApuracao As Double = 0
        Dim valorContraPartida As Double = 0


        Executar("START TRANSACTION;", True, True, 0)

        ' Per header and A.tipo, the query returns the number of detail rows and the signed total,
        ' with debits negative and credits positive. It also returns the unsigned total, the
        ' signed total of all the header's apuracao-account lines, and the sum of the header's
        ' lines on accounts not in ctb_apuracao. The last column is the lowest-numbered of those
        ' accounts, used as the counterpart.
        strSQL = "SELECT COUNT(D.nr_conta) as QtdConta, H.ID_HEADER, H.DATA_LCTO, SUM(IF(D.tipo_lcto = 'D', -1, 1) * D.valor) AS VALOR_TOTAL, SUM(D.VALOR) AS VALOR_TOTAL_BRUTO, A.tipo, H.lcto_societario,"
        strSQL = strSQL & "    (SELECT SUM(IF(D1.tipo_lcto = 'D', -1, 1) * D1.valor)"
        strSQL = strSQL & "     FROM `" & integracaoContabil & "`.CTB_DIARIO_DETAILS D1"
        strSQL = strSQL & "     WHERE D1.id_header = d.id_header"
        strSQL = strSQL & "     AND EXISTS (SELECT * FROM `" & integracaoContabil & "`.ctb_apuracao A1 WHERE A1.conta = d1.nr_conta )) as totalHeader,"
        strSQL = strSQL & "    (SELECT SUM(D2.valor)"
        strSQL = strSQL & "     FROM `" & integracaoContabil & "`.CTB_DIARIO_DETAILS D2"
        strSQL = strSQL & "     WHERE D2.id_header = d.id_header"
        strSQL = strSQL & "     AND D2.nr_conta <> D.nr_conta"
        strSQL = strSQL & "     AND NOT EXISTS (SELECT * FROM `" & integracaoContabil & "`.ctb_apuracao A2 WHERE A2.conta = d2.nr_conta )) as totalcontrapartida,"
        strSQL = strSQL & "    (SELECT D3.nr_conta"
        strSQL = strSQL & "     FROM `" & integracaoContabil & "`.CTB_DIARIO_DETAILS D3 "

        strSQL = strSQL & "     WHERE D3.id_header = d.id_header"
        strSQL = strSQL & "     AND NOT EXISTS (SELECT * FROM `" & integracaoContabil & "`.ctb_apuracao A3 WHERE A3.conta = d3.nr_conta ) order by D3.nr_conta LIMIT 1) as contaContrapartida"
        ' The join with ctb_apuracao keeps only detail lines whose account appears in that table.
        strSQL = strSQL & " FROM `" & integracaoContabil & "`.CTB_DIARIO_HEADER H, `" & integracaoContabil & "`.CTB_DIARIO_DETAILS D, `" & integracaoContabil & "`.ctb_apuracao A "
        strSQL = strSQL & " WHERE H.ID_HEADER = D.ID_HEADER"
        strSQL = strSQL & " AND A.conta = D.nr_conta"
        strSQL = strSQL & " AND H.DATA_LCTO BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"
        ' Detail lines whose history text contains the fiscal-year closing phrase are left out of
        ' every group.
        strSQL = strSQL & " AND INSTR(D.desc_hp, 'ENCERRAMENTO DO EXERCÍCIO') = 0"
        ' One row per header and type, ordered by type, so all groups of one type are written
        ' together.
        strSQL = strSQL & " GROUP BY H.ID_HEADER, A.tipo "
        strSQL = strSQL & " ORDER BY A.tipo"

        Consultar(strSQL, rstDiario, True)

        If rstDiario.RecordCount > 0 Then
            pstrMsgImportacao = "(I200: Lançamento Contábil)"
            AtualizarBarraProg(0, rstDiario.RecordCount)
            Do While Not rstDiario.EOF
                Dim valorTotal, valorTotalBruto, valorTotalHeader, valorTotalContraPartida, qtdConta As Double
                Dim contaContrapartida, idHeader, TipoLcto, TipoLctoSemInverter, tipo As String

                valorTotal = ValidarCampo(rstDiario("VALOR_TOTAL"), "")
                valorTotalBruto = ValidarCampo(rstDiario("VALOR_TOTAL_BRUTO"), "")
                qtdConta = ValidarCampo(rstDiario("QtdConta"), "")
                valorTotalHeader = ValidarCampo(rstDiario("totalHeader"), "")
                valorTotalContraPartida = ValidarCampo(rstDiario("totalcontrapartida"), "")
                contaContrapartida = ValidarCampo(rstDiario("contaContrapartida"), "")
                idHeader = ValidarCampo(rstDiario("ID_HEADER"), "")
                TipoLcto = ValidarCampo(rstDiario("lcto_societario"), "")
                TipoLctoSemInverter = ""
                tipo = ValidarCampo(rstDiario("tipo"), "")
                ' Type E becomes X; any other type, including empty, becomes F.
                tipo = IIf(tipo = "E", "X", "F")

                If valorTotal < 0 Then
                    valorTotal = valorTotal * -1
                End If
                ' When debits and credits cancel, the gross sum is used. For example, D 100 and C
                ' 100 give a signed 0, so 200 is written.
                If valorTotal = 0 Then
                    valorTotal = valorTotalBruto
                End If

                If valorTotalHeader < 0 Then
                    valorTotalHeader = valorTotalHeader * -1
                End If

                '59 - "I200"
                lstrLayout = "|I200"
                lstrLayout += "|" & idHeader '3 NUM_LCTD
                lstrLayout += "|" & Format(ValidarCampo(rstDiario("DATA_LCTO"), ""), "ddMMyyyy") '4 DT_LCTO
                lstrLayout += "|" & FormatValorSped(valorTotal)
                lstrLayout += "|" & tipo  '6 IND_IESPECIFICO
                lstrLayout += "|"
                AdicionaLinhaRegistro("I200")
                arquivo.WriteLine(lstrLayout)
                pintQtdlinhasBlocoI += 1
                ' An X group gets one I200 and its I250 lines. Any other group gets a second I200
                ' with EF, and GerarArquivoI250 is called with EF and the original F type, so its
                ' I250 lines follow the EF line.
                If tipo = "X" Then
                    GerarArquivoI250(idHeader, tipo, valorTotal, valorTotalHeader, valorTotalContraPartida, contaContrapartida, TipoLcto, qtdConta, "")
                Else
                    lstrLayout = "|I200"
                    lstrLayout += "|" & idHeader '3 NUM_LCTD
                    lstrLayout += "|" & Format(ValidarCampo(rstDiario("DATA_LCTO"), ""), "ddMMyyyy") '4 DT_LCTO
                    lstrLayout += "|" & FormatValorSped(valorTotal)
                    lstrLayout += "|" & "EF" '6 IND_IESPECIFICO
                    lstrLayout += "|"
                    AdicionaLinhaRegistro("I200")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoI += 1
                    GerarArquivoI250(idHeader, "EF", valorTotal, valorTotalHeader, valorTotalContraPartida, contaContrapartida, TipoLcto, qtdConta, tipo)
                End If


                System.Windows.Forms.Application.DoEvents()
                AtualizarBarraProg(1, 0)
                rstDiario.MoveNext()
            Loop
        End If

        ' rstDiario is closed without the error guard used in the balance routines, and then the
        ' transaction is committed.
        rstDiario.Close()
        Executar("COMMIT;", True, True, 0)
    End Sub


#End Region


End Class
