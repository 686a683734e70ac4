Imports GemBox.Spreadsheet
Imports Modulos
Imports System.IO

''' <summary>
''' Every importer runs inside a click handler on the form's own thread and sends one statement per
''' row through classMySQL.Executar. Each source row is turned into its own INSERT, so the time
''' taken grows with the number of rows and details read.
''' </summary>
Public Class frmImportacaoContabAntigo

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click

        ' Closing raises FormClosed, whose handler at the end of the class brings the owner to the
        ' front and disposes the form when it has an owner.
        Me.Close()
    End Sub

    Private Sub btImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImportar.Click
        ' The importers run in a fixed order: groups, journal, balances, chart of accounts,
        ' batches, histories, then the fixed-width file. ImportarDiario therefore reads
        ' plano_contas_antigo, lote and historico_padrao as they were before the later importers
        ' in the same click rewrite them. It creates any batch, history or old account it is
        ' missing.
        If chkGrupo.Checked = True Then
            importaGrupo()
        End If
        If chkDiario.Checked = True Then
            ImportarDiario()
        End If
        If chkSaldo.Checked = True Then
            ' The first character of the combo text is the balance type. For example, a text
            ' beginning with "2" sends a ticked spreadsheet import to
            ' ImportarSaldoPlanilhaFiscal2, and any other first character sends it to
            ' ImportarSaldoPlanilha. The same character is stored in saldo.tipo by both
            ' spreadsheet paths.
            If Me.chkOrigemPlanilha.Checked = True And Not Mid(cmbTipo.Text, 1, 1) = "2" Then
                ImportarSaldoPlanilha()
            ElseIf Me.chkOrigemPlanilha.Checked = True And Mid(cmbTipo.Text, 1, 1) = "2" Then
                ImportarSaldoPlanilhaFiscal2("2")
            Else
                ' The database path empties saldo and saldo_antigo for every month and type before
                ' the two runs. ImportarSaldo adds amounts onto an existing saldo row with the
                ' same account and type without filtering by month, so it depends on starting from
                ' an empty table.
                classMySQL.Executar("truncate saldo")
                classMySQL.Executar("truncate saldo_antigo")
                ' The run with "R" reads ctb_saldos and the run with "S" reads
                ' ctb_saldos_societario. Each run truncates plano_de_para, so after both runs that
                ' table holds only the misses of the "S" run.
                ImportarSaldo("R")
                ImportarSaldo("S")
            End If
        End If
        If chkPlanoContas.Checked = True Then
            ImportarPC()
        End If
        If Me.chkLote.Checked Then
            ImportarLote()
        End If
        If Me.chkHP.Checked = True Then
            ImportarHP()
        End If
        If Me.chkBMPAntigo.Checked = True Then
            ImportarBMPAntigo()
        End If

    End Sub

    ''' <summary>
    ''' Reads the first worksheet from row 2. Column A is the account code, B the description and C
    ''' to F the previous balance, debit, credit and current balance. Each code is resolved to a new
    ''' chart id and saved in saldo for the chosen month and type. Codes that cannot be resolved are
    ''' logged and collected for an optional spreadsheet append.
    ''' </summary>
    Private Sub ImportarSaldoPlanilha()
        Dim strArq As String = ""
        ' arrPA holds account codes and arrDE holds their descriptions, at the same index. Both
        ' stay Nothing until the first miss, and intRow counts the entries.
        Dim arrPA() As String = Nothing
        Dim arrDE() As String = Nothing

        'Selecionando o arquivo a ser exportado'
        ofd.ShowDialog(Me)
        strArq = ofd.FileName
        ' An empty file name ends the method before any balance is deleted.
        If strArq.Length = 0 Then
            Exit Sub
        End If


        ' Only the rows for the chosen month and type are deleted, so importing the same sheet
        ' again replaces those rows instead of adding a second copy. For example, March 2015 with
        ' type "R" deletes anomes=201503 and tipo='R'.
        classMySQL.Executar("delete from saldo where anomes=" & Format(dtpMesAno.Value, "yyyyMM") & " and tipo='" & Microsoft.VisualBasic.Left(cmbTipo.Text, 1) & "'")

        Dim strSQL As String = "", rs As New ADODB.Recordset
        Dim intRow As Integer = 0
        Dim strConta As String = ""
        Dim dblSaldoAnterior As Double = 0
        Dim dblDebito As Double = 0
        Dim dblCredito As Double = 0
        Dim dblSaldoAtual As Double = 0
        Dim efmOrigem As New GemBox.Spreadsheet.ExcelFile
        Dim dblIdConta As Double = Nothing
        Dim blnSalvou As Boolean = False
        Dim blnLocalizouPelaNovaConta As Boolean = False
        ' The length of each account mask decides which chart a code belongs to. For example, if
        ' the old mask were 9 characters long, a 9-character code in column A would be looked up
        ' in plano_contas_antigo. If both masks have the same length, the old chart is checked
        ' first because of the ElseIf.
        Dim intTipoMascaraAntiga As Integer = Len(classPrincipal.GetConfig("conta.Mascara.Antigo"))
        Dim intTipoMascaraNova As Integer = Len(classPrincipal.GetConfig("conta.Mascara"))
        ' There is one log file per balance type. It is deleted first so that the append-mode
        ' writer starts empty, and it is written in the system's default ANSI encoding.
        Dim strArqLog As String = Application.StartupPath & "\log_importacao_saldo_planilha_" & Mid(cmbTipo.Text, 1, 1) & ".txt"
        Dim strLog As String = ""

        If File.Exists(strArqLog) = True Then File.Delete(strArqLog)
        Dim sw As New System.IO.StreamWriter(strArqLog, True, System.Text.Encoding.Default)


        ' The format is chosen from the last character of the path only: ".xlsx" ends in "x" and
        ' is opened with LoadXlsx, and every other extension goes to LoadXls. The PreserveMakeCopy
        ' load is paired with ClosePreservedXlsx after the loop.
        If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
            efmOrigem.LoadXlsx(strArq, XlsxOptions.PreserveMakeCopy)
        Else
            efmOrigem.LoadXls(strArq)
        End If

        pgb.Minimum = 0
        ' The bar's maximum is the row count, but the loop starts at row 2. With 100 rows the bar
        ' therefore advances 99 times and stays within its range.
        pgb.Maximum = efmOrigem.Worksheets(0).Rows.Count
        pgb.Value = pgb.Minimum

        ' Cell names such as "A" & i use Excel's 1-based row numbers, so i = 2 is the second row
        ' of the sheet and row 1 is treated as a header.
        For i As Integer = 2 To efmOrigem.Worksheets(0).Rows.Count
            blnSalvou = False
            strLog = ""
            strConta = CStr(efmOrigem.Worksheets(0).Cells("A" & i).Value)
            If Not Convert.ToDouble(efmOrigem.Worksheets(0).Cells("F" & i).Value) = 0 Then
                If intTipoMascaraAntiga = Len(strConta) Then
                    ' In the old chart, id_plano_contas holds the new account's id. A NULL or 0
                    ' there counts as not found, even when the old code itself exists.
                    strSQL = "select id_plano_contas from `" & strBD_PlanoContas & "`.plano_contas_antigo where conta_formatada='" & classPrincipal.SetStringMySql(strConta) & "'"
                    If classMySQL.Consultar(strSQL, rs, True) Then
                        If rs.RecordCount > 0 Then
                            If Not IsDBNull(rs.Fields("id_plano_contas").Value) Then
                                dblIdConta = rs.Fields("id_plano_contas").Value
                                If dblIdConta > 0 Then
                                    blnSalvou = True
                                End If
                            End If
                        End If
                        rs.Close()
                    End If
                ElseIf intTipoMascaraNova = Len(strConta) Then
                    ' A code with the length of the new mask is matched directly against
                    ' plano_contas.conta, and the id found there is used as it is.
                    strSQL = "select id from `" & strBD_PlanoContas & "`.plano_contas where conta='" & classPrincipal.SetStringMySql(strConta) & "'"
                    If classMySQL.Consultar(strSQL, rs, True) Then
                        If rs.RecordCount > 0 Then
                            If Not IsDBNull(rs.Fields("id").Value) Then
                                dblIdConta = rs.Fields("id").Value
                                If dblIdConta > 0 Then
                                    blnSalvou = True
                                    blnLocalizouPelaNovaConta = True
                                End If
                            End If
                        End If
                        rs.Close()
                    End If
                End If
                ' Every row whose account is not found writes its own log line. The code is added
                ' to arrPA only once, however, because the scan compares it with the codes already
                ' collected. The scan is skipped while intRow is 0, since arrPA is still Nothing
                ' then.
                If Not blnSalvou = True Then
                    strLog = "Conta não encontrada: " & strConta & vbNewLine
                    Dim blnAchou As Boolean = False
                    If intRow > 0 Then
                        For j As Integer = 0 To UBound(arrPA)
                            If arrPA(j) = strConta Then
                                blnAchou = True
                            End If
                        Next
                    End If
                    If blnAchou = False Then
                        ' ReDim Preserve with the upper bound intRow grows each array by one slot.
                        ' For example, intRow = 0 gives one element and intRow = 3 gives four, and
                        ' existing entries are kept.
                        ReDim Preserve arrDE(intRow)
                        arrDE(intRow) = efmOrigem.Worksheets(0).Cells("B" & i).Value
                        ReDim Preserve arrPA(intRow)
                        arrPA(intRow) = strConta
                        intRow += 1
                    End If
                Else
                    ' The cell values are converted implicitly to Double. Columns C to E are read
                    ' only for rows that passed the column F check.
                    dblSaldoAnterior = efmOrigem.Worksheets(0).Cells("C" & i).Value
                    dblDebito = efmOrigem.Worksheets(0).Cells("D" & i).Value
                    dblCredito = efmOrigem.Worksheets(0).Cells("E" & i).Value
                    dblSaldoAtual = efmOrigem.Worksheets(0).Cells("F" & i).Value

                    strSQL = "insert into saldo set "
                    strSQL &= "id_conta=" & dblIdConta & ","
                    ' conta_formatada and conta_impressao are filled by subqueries on plano_contas
                    ' using the resolved id. The saldo row therefore carries the new chart's codes
                    ' even when the sheet listed an old code.
                    strSQL &= "conta_formatada=(select `" & strBD_PlanoContas & "`.plano_contas.conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & dblIdConta & "),"
                    strSQL &= "conta_impressao=(select `" & strBD_PlanoContas & "`.plano_contas.conta_impressao from `" & strBD_PlanoContas & "`.plano_contas where id=" & dblIdConta & "),"
                    strSQL &= "anomes=" & Format(dtpMesAno.Value, "yyyyMM") & ","
                    strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(dblSaldoAnterior) & ","
                    strSQL &= "debito=" & classPrincipal.SetDoubleMySql(dblDebito) & ","
                    strSQL &= "credito=" & classPrincipal.SetDoubleMySql(dblCredito) & ","
                    strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(dblSaldoAtual) & ","
                    strSQL &= "tipo='" & Microsoft.VisualBasic.Left(cmbTipo.Text, 1) & "'"
                    If classMySQL.Executar(strSQL) Then
                    End If
                End If
                If strLog.Length > 0 Then
                    sw.Write(strLog)
                End If
            End If
            pgb.Value += 1
        Next
        sw.Close()
        efmOrigem.ClosePreservedXlsx()
        ' intRow is the number of distinct account codes that were not found. When it is 0, no
        ' spreadsheet prompt follows.
        If intRow = 0 Then
            MsgBox("Processo finalizado", MsgBoxStyle.Information, "Atenção")
        Else
            MsgBox("Erros encontrados: " & strArqLog, MsgBoxStyle.Information, "Atenção")

            ' The offer to write the missing accounts into a DE-PARA spreadsheet is made only when
            ' the current user id is 0.
            If classPrincipal.usuario.id = 0 Then

                If MsgBox("Deseja gravar as contas faltantes na tabela de DE-PARA?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then

                    'Selecionando o arquivo a ser exportado'
                    ofd.ShowDialog(Me)
                    strArq = ofd.FileName
                    If strArq.Length = 0 Then
                        Exit Sub
                    End If

                    If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
                        efmOrigem.LoadXlsx(strArq, XlsxOptions.PreserveMakeCopy)
                    Else
                        efmOrigem.LoadXls(strArq)
                    End If

                    ' Rows.Count is the number of rows already in the chosen sheet, so the first
                    ' appended row is the one after it. For example, a 40-row sheet receives its
                    ' first new account in row 41, since "A" & 41 gives "A41".
                    Dim introw2 As Double = efmOrigem.Worksheets(0).Rows.Count

                    Dim intCont As Integer = 0
                    ' The loop walks arrPA but reads both arrays through intCont. This keeps each
                    ' code paired with the description collected from column B of the same source
                    ' row.
                    For Each strPA As String In arrPA
                        introw2 += 1
                        efmOrigem.Worksheets(0).Cells("A" & introw2).Value = arrPA(intCont) 'strConta
                        efmOrigem.Worksheets(0).Cells("C" & introw2).Value = arrDE(intCont) 'Descrição('conta_antiga')
                        ' Each appended account gets fixed values: grade "7", type "A", status
                        ' "ATIVA" and origin "R". Column B is left empty and the description goes
                        ' into column C.
                        efmOrigem.Worksheets(0).Cells("D" & introw2).Value = "7" 'Grau
                        efmOrigem.Worksheets(0).Cells("E" & introw2).Value = "A" 'Tipo
                        efmOrigem.Worksheets(0).Cells("F" & introw2).Value = "ATIVA" 'Status
                        efmOrigem.Worksheets(0).Cells("G" & introw2).Value = "R" 'Origem

                        intCont += 1
                    Next

                    ' The spreadsheet is saved over the file it was read from. If saving throws,
                    ' the user is asked to close the program holding the file and the save is
                    ' tried once more. For xlsx, the Finally block closes the preserved copy on
                    ' either outcome.
                    If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
                        Try
                            efmOrigem.SaveXlsx(strArq)
                        Catch ex As Exception
                            MsgBox("A planilha está aberta em outro programa!" & vbNewLine & vbNewLine & _
                              "Feche o programa que está com a planilha aberta e clique no botão OK para atualizar os dados na planilha.", MsgBoxStyle.Exclamation)
                            efmOrigem.SaveXlsx(strArq)
                        Finally
                            efmOrigem.ClosePreservedXlsx()
                        End Try
                    Else
                        Try
                            efmOrigem.SaveXls(strArq)
                        Catch ex As Exception
                            MsgBox("A planilha está aberta em outro programa!" & vbNewLine & vbNewLine & _
                               "Feche o programa que está com a planilha aberta e clique no botão OK para atualizar os dados na planilha.", MsgBoxStyle.Exclamation)
                            efmOrigem.SaveXls(strArq)
                        End Try
                        efmOrigem.SaveXls(strArq)
                    End If
                    MsgBox("Concluído!")
                End If
            End If
        End If
    End Sub

    
#Region "Importar saldo do BMP até Dez/2014"
    ''' <summary>
    ''' Loads balances from a fixed-width text file into saldo_bmp_antigo for the month in
    ''' dtpMesAnoBMP. On each line, 1-based positions 10 to 18 hold the account code, 19 to 38 the
    ''' debit, 39 to 58 the credit and 59 to 78 the current balance. The amounts are integers in
    ''' cents and are divided by 100, so "00000000000000012345" becomes 123.45.
    ''' </summary>
    Private Sub ImportarBMPAntigo()
        Dim strArq As String = ""
        Dim strSQL As String
        Dim dblDebito As Double
        Dim dblCredito As Double
        Dim dblSaldoAtual As Double
        Dim namaskconta As String
        Dim strContaFormatada As String
        Dim contaimpressao As String

        'Selecionando o arquivo a ser exportado'
        ofd.ShowDialog(Me)
        strArq = ofd.FileName
        If strArq.Length = 0 Then
            Exit Sub
        End If

        ' txtConta is used only as a formatter. Its Mask is set to the old account mask, the raw
        ' code is assigned to Text, and Text is read back with the mask's literal characters
        ' inserted. That result becomes conta_formatada, while the unmasked code is stored as
        ' conta_impressao.
        namaskconta = classPrincipal.GetConfig("conta.Mascara.Antigo")
        txtConta.Mask = namaskconta

        ' The whole table is emptied on each run, so saldo_bmp_antigo holds only the most recently
        ' imported file, whatever month it was tagged with.
        classMySQL.Executar("truncate saldo_bmp_antigo")
        Try
            Dim strFila As String = ""
            Using Lexer As StreamReader = New StreamReader(strArq)
                Do
                    strFila = Lexer.ReadLine
                    ' Mid returns a String, which Visual Basic converts implicitly to Double using
                    ' the current culture before the division by 100.
                    dblDebito = Mid(strFila, 19, 20)
                    dblDebito = dblDebito / 100
                    dblCredito = Mid(strFila, 39, 20)
                    dblCredito = dblCredito / 100
                    dblSaldoAtual = Mid(strFila, 59, 20)
                    dblSaldoAtual = dblSaldoAtual / 100
                    contaimpressao = Trim(Mid(strFila, 10, 9))

                    txtConta.Text = contaimpressao
                    strContaFormatada = txtConta.Text

                    strSQL = "insert into saldo_bmp_antigo set "
                    ' This import takes its month from dtpMesAnoBMP, not from the dtpMesAno picker
                    ' used by the other balance imports.
                    strSQL &= "anomes=" & Format(dtpMesAnoBMP.Value, "yyyyMM") & ","
                    strSQL &= "conta_impressao='" & classPrincipal.SetStringMySql(contaimpressao) & "',"
                    strSQL &= "conta_formatada='" & classPrincipal.SetStringMySql(strContaFormatada) & "',"
                    strSQL &= "debito=" & classPrincipal.SetDoubleMySql(dblDebito) & ","
                    strSQL &= "credito=" & classPrincipal.SetDoubleMySql(dblCredito) & ","
                    strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(dblSaldoAtual)
                    classMySQL.Executar(strSQL)

                Loop While strFila IsNot Nothing
            End Using

        Catch erro As Exception
        End Try
        MsgBox("Processo finalizado", MsgBoxStyle.Information, "Atenção")

    End Sub
#End Region


    Private Sub ImportarTransf()


        'Selecionando o arquivo a ser exportado'
        ofd.ShowDialog(Me)
        Dim strArq As String = ofd.FileName
        If strArq.Length < 1 Then
            Exit Sub
        End If

        'Deleta os saldos da parametrizacao
        classMySQL.Executar("delete from `" & modLocal.strBD_PlanoContas & "`.transferencia_atividade" & If(Not modLocal.blnPlanoUnico, " where id_empresa=" & modLocal.intIdEmpresa, ""))

        Dim efmOrigem As New GemBox.Spreadsheet.ExcelFile
        Dim strSQL As String = ""
        Dim dblIdConta As Double = 0

        If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
            efmOrigem.LoadXlsx(strArq, XlsxOptions.PreserveMakeCopy)
        Else
            efmOrigem.LoadXls(strArq)
        End If

        For i As Integer = 2 To efmOrigem.Worksheets(1).Rows.Count
            dblIdConta = modLocal.getIDConta(modLocal.CompletaContaComZero(efmOrigem.Worksheets("Plan1").Cells("A" & i).Value, "N"))
            If dblIdConta = 0 Then
                strSQL = strSQL & "insert into `" & modLocal.strBD_PlanoContas & "`.plano_contas set "

                strSQL = strSQL & "" & ""
            End If

            strSQL = "insert into `" & modLocal.strBD_PlanoContas & "`.transferencia_atividade set "
            strSQL = strSQL & "id_conta="
            strSQL = strSQL & "conta='"
            strSQL = strSQL & "conta_impressao='"
            strSQL = strSQL & "descricao='"
            strSQL = strSQL & "grau="
            strSQL = strSQL & "id_conta_debito="
            strSQL = strSQL & "conta_debito='"
            strSQL = strSQL & "descricao_conta_debito='"
            strSQL = strSQL & "id_conta_credito="
            strSQL = strSQL & "conta_credito="
            strSQL = strSQL & "descricao_conta_credito='"
            strSQL = strSQL & "descricao_transferencia='"
            If Not modLocal.blnPlanoUnico Then
                strSQL = strSQL & ",id_empresa="
            End If

        Next


    End Sub

    ''' <summary>
    ''' Copies every batch from ctb_lote in the schema named "db_" plus the company name, after
    ''' truncating lote. Each row is inserted as active, with its code, description, status and the
    ''' first character of its type.
    ''' </summary>
    Private Sub ImportarLote()
        Dim strSQL As String = "select * from db_" & classPrincipal.strNomeEmpresa & ".ctb_lote"
        Dim rs As New ADODB.Recordset

        classMySQL.Executar("truncate lote")

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = pgb.Value
                pgb.Maximum = rs.RecordCount
                Do While rs.EOF = False

                    strSQL = "insert into lote set "

                    strSQL &= "id_string='" & rs.Fields("COD_LOTE").Value.ToString & "',"
                    strSQL &= "descricao='" & rs.Fields("DESC_LOTE").Value.ToString & "',"
                    ' PERIODO is expected as month, separator and year. The last four characters
                    ' come first and the first two follow, so "03/2015" becomes anomes 201503.
                    ' VerficaLote builds the same value with Mid, taking 4 characters from
                    ' position 4 and 2 from position 1.
                    strSQL &= "anomes=" & Microsoft.VisualBasic.Right(rs.Fields("PERIODO").Value, 4) & Microsoft.VisualBasic.Left(rs.Fields("PERIODO").Value, 2) & ","
                    strSQL &= "status='" & rs.Fields("ABERTO_FECHADO").Value & "',"
                    strSQL &= "tipo='" & Microsoft.VisualBasic.Left(rs.Fields("TIPO").Value, 1) & "',"
                    strSQL &= "ativo=1"

                    classMySQL.Executar(strSQL)
                    pgb.Value += 1
                    rs.MoveNext()
                Loop

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds plano_contas_antigo from the source ctb_plano_contas. When blnPlanoUnico is False,
    ''' only the current company's rows are deleted and new rows are tagged with its id; otherwise
    ''' the whole table is replaced. The inserts do not set id_plano_contas, so every old-to-new
    ''' link that existed in the deleted rows is gone after this import.
    ''' </summary>
    Private Sub ImportarPC()
        Dim strSQL As String = "select * from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_plano_contas"
        Dim rs As New ADODB.Recordset

        classMySQL.Executar("delete from `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo" & IIf(Not modLocal.blnPlanoUnico, " where id_empresa=" & modLocal.intIdEmpresa, ""))

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = pgb.Value
                pgb.Maximum = rs.RecordCount
                Do While rs.EOF = False

                    strSQL = "insert into `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo set "

                    strSQL &= "conta_formatada='" & rs.Fields("CONTA").Value & "',"
                    strSQL &= "descricao='" & rs.Fields("DESCRIÇÃO").Value & "',"
                    strSQL &= "grau=" & rs.Fields("GRAU").Value & ","
                    strSQL &= "tipo='" & rs.Fields("TIPO").Value & "',"
                    ' STATUS "ATIVA" becomes 1 and any other value 0. For regulatoria and
                    ' societaria, "S" becomes 1 and anything else 0.
                    strSQL &= "ativo=" & IIf(rs.Fields("STATUS").Value = "ATIVA", 1, 0) & ","
                    strSQL &= "regulatoria=" & IIf(rs.Fields("regulatoria").Value = "S", 1, 0) & ","
                    strSQL &= "societaria=" & IIf(rs.Fields("societaria").Value = "S", 1, 0)
                    If Not modLocal.blnPlanoUnico Then
                        strSQL &= ",id_empresa=" & modLocal.intIdEmpresa
                    End If

                    classMySQL.Executar(strSQL)
                    pgb.Value += 1
                    rs.MoveNext()
                Loop
            End If
        End If

        MsgBox("Fim da importação.", MsgBoxStyle.Information, "Atenção")
    End Sub

    ''' <summary>
    ''' Replaces historico_padrao with the source ctb_hp rows. Each code and description becomes an
    ''' active standard history, and the ids then come from the local table.
    ''' </summary>
    Private Sub ImportarHP()

        Dim strSQL As String = "select * from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_hp"
        Dim rs As New ADODB.Recordset

        classMySQL.Executar("truncate historico_padrao")
        pgb.Value = 0
        pgb.Minimum = pgb.Value

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                pgb.Maximum = rs.RecordCount

                Do While rs.EOF = False

                    strSQL = "insert into historico_padrao set "

                    strSQL &= "id_string='" & rs.Fields("Cod_HPadrão").Value.ToString & "',"
                    strSQL &= "descricao='" & rs.Fields("Desc_HPadrão").Value.ToString & "',"
                    strSQL &= "ativo=1"

                    classMySQL.Executar(strSQL)
                    pgb.Value += 1
                    rs.MoveNext()
                Loop
            End If
        End If

        MsgBox("Processo finalizado.", MsgBoxStyle.Information, "Histório Padrão")

    End Sub

    ''' <summary>
    ''' Imports journal headers whose data_lcto falls between dtpInicio and dtpFinal, both ends
    ''' included, together with their detail lines. Each header goes into diario and its lines into
    ''' diario_det. Every line is linked to the new chart through plano_contas_antigo, and lines
    ''' without a link are logged and recorded in plano_de_para.
    ''' </summary>
    Private Sub ImportarDiario()
        Dim strSQL As String = "select * from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_header where " & _
          "data_lcto between '" & Format(dtpInicio.Value, "yyyy-MM-dd") & "' and '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "'"

        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim dblIdDiario As Double = 0
        Dim dblIdConta As Double = 0
        Dim strNumeroConta As String = ""
        Dim dblIdContaAntigo As Double = Nothing
        Dim dblIdDiarioDet As Double = 0
        Dim intIdLote As Double = 0
        Dim strDescricaoLote As String = ""
        Dim dblIdHistoricoPadrao As Double = 0
        Dim qtdeContasErradas As Double = 0
        Dim strArqLog As String = Application.StartupPath & "\log_importacao_diario.txt"
        Dim strMSGLOG As String = ""

        If File.Exists(strArqLog) = True Then File.Delete(strArqLog)
        Dim sw As New System.IO.StreamWriter(strArqLog, True, System.Text.Encoding.Default)

        ' plano_de_para is emptied so that it reflects only the misses of this run. The
        ' spreadsheet export at the end of this method reads it before any later balance import
        ' truncates it again.
        classMySQL.Executar("truncate plano_de_para")

        ''deletando dados de saldo antes da carga de importação
        If chkDeleteDiario.Checked = True Then
            Dim strSQLdel As String = "delete from diario where data between '" & Format(Me.dtpInicio.Value, "yyyy-MM-dd") & "' and '" & Format(Me.dtpFinal.Value, "yyyy-MM-dd") & "'"
            classMySQL.Executar(strSQLdel)
        End If

        'optimize table diario
        classMySQL.Executar("optimize table diario")
        classMySQL.Executar("ANALYZE table diario")

        'optimize table diario_det
        classMySQL.Executar("optimize table diario_det")
        classMySQL.Executar("ANALYZE table diario_det")

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = pgb.Value
                pgb.Maximum = rs.RecordCount
                Do While rs.EOF = False
                    strMSGLOG = ""
                    dblIdDiario = 0
                    intIdLote = 0
                    strDescricaoLote = ""
                    dblIdDiarioDet = 0

                    ' VerficaLote returns the local batch id and creates the batch from the source
                    ' when it is missing. It returns 0 when neither side has the code, and in that
                    ' case the batch description stays empty.
                    intIdLote = VerficaLote(rs.Fields("nr_lote").Value.ToString)
                    If intIdLote > 0 Then strDescricaoLote = classPrincipal.GetValorCampoTabela("descricao", "lote", "id=" & intIdLote)

                    'gravando cabeçalho
                    strSQL = "insert into diario set "

                    strSQL &= "id_antigo=" & classPrincipal.SetDoubleMySql(rs.Fields("id_header").Value) & ","
                    strSQL &= "data='" & Format(rs.Fields("data_lcto").Value, "yyyy-MM-dd") & "',"
                    ' A header flagged societário ("S") gets tipo 'S' and every other header gets
                    ' 'R'. These are the two types ImportarSaldo uses.
                    strSQL &= "tipo='" & IIf(rs.Fields("lcto_societario").Value.ToString = "S", "S", "R") & "',"
                    strSQL &= "partida='" & rs.Fields("forma_lcto").Value.ToString & "',"
                    strSQL &= "anomes=" & Format(rs.Fields("data_lcto").Value, "yyyyMM") & ","
                    strSQL &= "id_lote=" & classPrincipal.SetDoubleMySql(intIdLote) & ","
                    strSQL &= "id_string_lote='" & rs.Fields("nr_lote").Value.ToString & "',"
                    strSQL &= "descricao_lote='" & classPrincipal.SetStringMySql(strDescricaoLote) & "',"
                    strSQL &= "conciliado=0,"
                    strSQL &= "id_origem=" & rs.Fields("cod_ident").Value & ","
                    strSQL &= "descricao_origem='" & rs.Fields("program_ident").Value.ToString & "',"
                    strSQL &= "string_origem='" & rs.Fields("cod_lcto_ident").Value.ToString & "',"
                    strSQL &= "id_usuario=" & classPrincipal.usuario.id & ","
                    strSQL &= "nome_usuario='" & classPrincipal.usuario.nome & "',"
                    strSQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"

                    classMySQL.Executar(strSQL)
                    ' The new header id must be read right after the header insert, since every
                    ' detail line below uses it as id_diario.
                    dblIdDiario = classPrincipal.GetLastInsertID("diario")

                    'itens
                    strSQL = "select * from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_details where id_header=" & rs.Fields("id_header").Value

                    If classMySQL.Consultar(strSQL, rs2, True) Then
                        If rs2.RecordCount > 0 Then
                            Do While rs2.EOF = False
                                'verficando historico padrao

                                If Not rs2.Fields("cod_hp").Value <> "" Then
                                    dblIdHistoricoPadrao = 0
                                Else
                                    dblIdHistoricoPadrao = VerificaHistorico(rs2.Fields("cod_hp").Value.ToString, rs2.Fields("desc_hp").Value.ToString)
                                End If

                                'localizando novo plano de contas
                                dblIdConta = classPrincipal.GetValorCampoTabela("id_plano_contas", "`" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo", "conta_formatada='" & rs2.Fields("nr_conta").Value & "'" & IIf(Not modLocal.blnPlanoUnico, " and id_empresa=" & modLocal.intIdEmpresa, ""), 0)
                                dblIdContaAntigo = classPrincipal.GetValorCampoTabela("id", "`" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo", "conta_formatada='" & rs2.Fields("nr_conta").Value & "'" & IIf(Not modLocal.blnPlanoUnico, " and id_empresa=" & modLocal.intIdEmpresa, ""), 0)

                                ' An old account missing locally is copied from the source chart,
                                ' always with id_empresa set, even in single-chart mode.
                                ' id_plano_contas is not set, so dblIdConta stays 0 and the line
                                ' is reported as unmapped.
                                If dblIdContaAntigo = 0 Then
                                    strSQL = "select * from " & classPrincipal.GetConfig("integracao.bd.ContabNSS") & ".ctb_plano_contas where CONTA='" & rs2.Fields("nr_conta").Value & "'"
                                    If classMySQL.Consultar(strSQL, rs3, True) Then
                                        If rs3.RecordCount > 0 Then

                                            strSQL = "insert into `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo set "
                                            strSQL &= "conta_formatada='" & rs2.Fields("nr_conta").Value & "',"
                                            strSQL &= "descricao='" & rs3.Fields("DESCRIÇÃO").Value.ToString & "',"
                                            strSQL &= "grau=" & rs3.Fields("GRAU").Value.ToString & ","
                                            strSQL &= "tipo='" & rs3.Fields("TIPO").Value.ToString & "',"
                                            strSQL &= "ativo=" & IIf(rs3.Fields("STATUS").Value = "ATIVA", 1, 0) & ","
                                            strSQL &= "regulatoria=" & IIf(rs3.Fields("regulatoria").Value = "S", 1, 0) & ","
                                            strSQL &= "societaria=" & IIf(rs3.Fields("societaria").Value = "S", 1, 0) & ","
                                            strSQL &= "id_empresa=" & modLocal.intIdEmpresa

                                            classMySQL.Executar(strSQL)
                                            dblIdContaAntigo = classPrincipal.GetLastInsertID("`" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo")
                                        End If
                                        rs3.Close()
                                    End If
                                End If

                                'gravando itens
                                strSQL = "insert into diario_det set "
                                strSQL &= "id_diario=" & dblIdDiario & ","
                                strSQL &= "id_conta=" & dblIdConta & ","
                                ' The description and formatted code of the new account are filled
                                ' by subqueries on plano_contas using dblIdConta. The old code is
                                ' kept in conta_formatada_antigo, so an unmapped line can still be
                                ' traced back.
                                strSQL &= "descricao_conta=(select descricao from `" & modLocal.strBD_PlanoContas & "`.plano_contas where `" & modLocal.strBD_PlanoContas & "`.plano_contas.id=" & dblIdConta & "),"
                                strSQL &= "conta_formatada=(select conta from `" & modLocal.strBD_PlanoContas & "`.plano_contas where `" & modLocal.strBD_PlanoContas & "`.plano_contas.id=" & dblIdConta & "),"
                                strSQL &= "id_conta_antigo=" & classPrincipal.SetDoubleMySql(dblIdContaAntigo) & ","
                                strSQL &= "conta_formatada_antigo='" & rs2.Fields("nr_conta").Value.ToString & "',"
                                strSQL &= "valor=" & classPrincipal.SetDoubleMySql(rs2.Fields("valor").Value) & ","
                                strSQL &= "id_historico_padrao=" & classPrincipal.SetDoubleMySql(dblIdHistoricoPadrao) & ","
                                strSQL &= "descricao_historico_padrao='" & rs2.Fields("desc_hp").Value & "',"
                                strSQL &= "deb_cred='" & rs2.Fields("tipo_lcto").Value & "'"
                                classMySQL.Executar(strSQL)

                                'Verifcando Erro
                                If dblIdConta = 0 Then
                                    qtdeContasErradas += 1
                                    strNumeroConta = classPrincipal.GetValorCampoTabela("DESCRIÇÃO", _
                                    classPrincipal.GetConfig("integracao.bd.ContabNSS") & ".ctb_plano_contas", _
                                    "CONTA='" & rs2.Fields("nr_conta").Value.ToString & "'")

                                    strMSGLOG &= "Não encontrado DE-PARA da conta: " & rs2.Fields("nr_conta").Value.ToString & " : " & strNumeroConta & vbNewLine

                                    dblIdDiarioDet = classPrincipal.GetLastInsertID("diario_det")

                                    strSQL = "insert into `plano_de_para` set "
                                    strSQL &= "id_pc_antigo=" & classPrincipal.SetDoubleMySql(dblIdContaAntigo) & ","
                                    strSQL &= "id_conta=" & classPrincipal.SetDoubleMySql(dblIdConta) & ","
                                    strSQL &= "id_diario_det=" & classPrincipal.SetDoubleMySql(dblIdDiarioDet)
                                    classMySQL.Executar(strSQL)
                                End If
                                rs2.MoveNext()
                            Loop

                        End If
                        rs2.Close()
                    End If

                    ' Log text is collected per header and written once all of that header's lines
                    ' have been processed.
                    If strMSGLOG.Length > 0 Then
                        sw.Write(strMSGLOG)
                    End If

                    pgb.Value += 1
                    rs.MoveNext()
                Loop


            End If
        End If
        sw.Close()

        ' When errors occurred, the mapping form is opened without blocking and owned by this
        ' form. After that comes the same spreadsheet offer used by the balance imports, again
        ' only for user id 0.
        If qtdeContasErradas > 0 Then
            MsgBox("Forma encontrados erros na importação." & vbNewLine & vbNewLine & _
   "Arquivo de log: " & strArqLog, MsgBoxStyle.Exclamation, "Atenção")

            'Enviando plano de contas na tela de importação
            Dim objFrm As New frmCadastroPlanoContaDEPARA
            objFrm.Show(Me)


            If classPrincipal.usuario.id = 0 Then
                If MsgBox("Deseja gravar as contas faltantes na tabela de DE-PARA?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
                    Dim strArq As String = ""
                    ofd.ShowDialog(Me)
                    strArq = ofd.FileName
                    If strArq.Length = 0 Then
                        Exit Sub
                    End If
                    Dim efmOrigem As New GemBox.Spreadsheet.ExcelFile
                    If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
                        efmOrigem.LoadXlsx(strArq, XlsxOptions.PreserveMakeCopy)
                    Else
                        efmOrigem.LoadXls(strArq)
                    End If

                    Dim intrownovo As Double = efmOrigem.Worksheets(0).Rows.Count

                    Dim rsNOVO As New ADODB.Recordset
                    ' Joining plano_de_para with plano_contas_antigo and grouping by the old id
                    ' gives one row per distinct old account, even when many journal lines used
                    ' it.
                    strSQL = "SELECT * FROM plano_de_para depara, `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo pca WHERE pca.id=depara.id_pc_antigo group by pca.id"
                    If classMySQL.Consultar(strSQL, rsNOVO, True) Then
                        Do While rsNOVO.EOF = False
                            intrownovo += 1
                            efmOrigem.Worksheets(0).Cells("A" & intrownovo).Value = rsNOVO.Fields("conta_formatada").Value.ToString 'strConta
                            efmOrigem.Worksheets(0).Cells("C" & intrownovo).Value = rsNOVO.Fields("descricao").Value.ToString 'Descrição('conta_antiga')
                            efmOrigem.Worksheets(0).Cells("D" & intrownovo).Value = rsNOVO.Fields("grau").Value.ToString 'Grau
                            ' A source type of "A" or "ND" is written to column E as "S", and any
                            ' other type as "A".
                            If rsNOVO.Fields("tipo").Value.ToString = "A" Then
                                efmOrigem.Worksheets(0).Cells("E" & intrownovo).Value = "S" 'Tipo
                            ElseIf rsNOVO.Fields("tipo").Value.ToString = "ND" Then
                                efmOrigem.Worksheets(0).Cells("E" & intrownovo).Value = "S" 'Tipo
                            Else
                                efmOrigem.Worksheets(0).Cells("E" & intrownovo).Value = "A" 'Tipo
                            End If
                            efmOrigem.Worksheets(0).Cells("F" & intrownovo).Value = "ATIVA" 'Status
                            efmOrigem.Worksheets(0).Cells("G" & intrownovo).Value = "R" 'Origem
                            rsNOVO.MoveNext()
                        Loop

                        ' Only the xlsx path calls ClosePreservedXlsx, matching the
                        ' PreserveMakeCopy load. The xls file is simply saved over.
                        If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
                            efmOrigem.SaveXlsx(strArq)
                            efmOrigem.ClosePreservedXlsx()
                        Else
                            efmOrigem.SaveXls(strArq)
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Finds a standard history by its code and returns its id. When the code is absent, a history
    ''' is created with the given code and description as active, and the new id is returned. The
    ''' result is 0 only if that insert fails.
    ''' </summary>
    Private Function VerificaHistorico(ByVal id_string As String, ByVal descricao As String) As Double
        Dim strSQL As String = "select id from historico_padrao where id_string='" & id_string & "'"
        Dim rs As New ADODB.Recordset
        Dim achou As Boolean = False
        VerificaHistorico = 0
        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                If Not IsDBNull(rs.Fields("id").Value) Then
                    achou = True
                    VerificaHistorico = (rs.Fields("id").Value)
                    Exit Function
                End If
            End If
            rs.Close()
        End If

        If achou = False Then
            strSQL = "insert into historico_padrao set "
            strSQL &= "id_string='" & id_string & "',"
            strSQL &= "descricao='" & descricao & "',"
            strSQL &= "ativo=1"
            If classMySQL.Executar(strSQL) Then
                VerificaHistorico = classPrincipal.GetLastInsertID("historico_padrao")
            End If
        End If

    End Function

    ''' <summary>
    ''' Finds a local batch by code and returns its id. When the code is absent, the batch is copied
    ''' from the source ctb_lote with its period, status, type, user and server time, and the new id
    ''' is returned. The result is 0 if the source has no batch with that code.
    ''' </summary>
    Private Function VerficaLote(ByVal id_string As String) As Double
        Dim strSQL As String = "select * from lote where id_string='" & id_string & "'"
        Dim rs As New ADODB.Recordset
        Dim achou As Boolean = False
        VerficaLote = 0
        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                If Not IsDBNull(rs.Fields("id").Value) Then
                    achou = True
                    VerficaLote = (rs.Fields("id").Value)
                    Exit Function
                End If
            End If
            rs.Close()
        End If

        If achou = False Then
            strSQL = "select * from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_lote where COD_LOTE='" & id_string & "'"
            If classMySQL.Consultar(strSQL, rs, True) Then
                If rs.RecordCount > 0 Then
                    strSQL = "insert into lote set "

                    strSQL &= "id_string='" & id_string & "',"
                    strSQL &= "descricao='" & rs.Fields("DESC_LOTE").Value.ToString & "',"
                    ' Mid(PERIODO, 4, 4) followed by Mid(PERIODO, 1, 2) turns "03/2015" into
                    ' 201503, the same result ImportarLote gets with Right and Left.
                    strSQL &= "anomes=" & Mid(rs.Fields("PERIODO").Value.ToString, 4, 4) & Mid(rs.Fields("PERIODO").Value.ToString, 1, 2) & ","
                    strSQL &= "status='" & rs.Fields("ABERTO_FECHADO").Value.ToString & "',"
                    strSQL &= "tipo='" & Mid(rs.Fields("TIPO").Value.ToString, 1, 1) & "',"
                    strSQL &= "ativo=1,"
                    strSQL &= "id_usuario=" & classPrincipal.usuario.id & ","
                    strSQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"
                    classMySQL.Executar(strSQL)
                    VerficaLote = classPrincipal.GetLastInsertID("lote")
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Imports one month of balances from the source database. Type "S" reads the societário table
    ''' and any other value reads ctb_saldos. Each source row is saved in saldo_antigo under its old
    ''' account and then added to saldo under its new account. Rows whose old account is missing or
    ''' unlinked are counted and logged, and the unlinked ones are also put into plano_de_para.
    ''' </summary>
    Private Sub ImportarSaldo(ByVal tipo As String)
        Dim strFrom As String = ""
        If tipo = "S" Then
            strFrom = "ctb_saldos_societario"
        Else
            strFrom = "ctb_saldos"
        End If
        ' The month is rebuilt as the first day of the picker's month. "01/" & "03/2015" is parsed
        ' by CDate with the current culture and then formatted as '2015-03-01', which assumes a
        ' culture that reads day/month/year.
        Dim strSQL As String = "select * from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`." & strFrom & _
        " where PERIODO='" & Format(CDate("01/" & Format(dtpMesAno.Value, "MM/yyyy")), "yyyy-MM-dd") & "'"

        Dim rs As New ADODB.Recordset
        Dim dblIdConta As Double = 0
        Dim strNumeroConta As String = ""
        Dim strContaBMP As String = ""
        Dim dblIdContaAntigo As Double = 0
        Dim strContaFormataBMPDB As String = ""
        Dim dblSaldoAnterior As Double = 0
        Dim strSQLUpdate As String = ""
        Dim qtdeContasErradas As Double = 0
        Dim strArqLog As String = Application.StartupPath & "\log_importacao_saldo_" & tipo & ".txt"
        Dim strLog As String = ""

        If File.Exists(strArqLog) = True Then File.Delete(strArqLog)
        Dim sw As New System.IO.StreamWriter(strArqLog, True, System.Text.Encoding.Default)

        'optimize table saldo_antigo
        classMySQL.Executar("optimize table saldo_antigo")

        'optimize table saldo
        classMySQL.Executar("optimize table saldo")

        ' The tables are optimized before the bulk load. plano_de_para is emptied on each call, so
        ' the spreadsheet offer below lists only this type's misses.
        classMySQL.Executar("truncate plano_de_para")

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = pgb.Value
                pgb.Maximum = rs.RecordCount
                Do While rs.EOF = False
                    strLog = ""

                    'localizando novo plano de contas
                    dblIdContaAntigo = classPrincipal.GetValorCampoTabela("id", "`" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo", "conta_formatada='" & rs.Fields("CONTA").Value.ToString & "'" & IIf(Not modLocal.blnPlanoUnico, " and id_empresa=" & modLocal.intIdEmpresa, ""), 0)

                    ' An old code missing from plano_contas_antigo stops processing for that row:
                    ' nothing is written to either balance table, and only the counter and the log
                    ' change.
                    If dblIdContaAntigo = 0 Then
                        qtdeContasErradas += 1
                        strLog &= "Não encontrou a conta no plano_contas_antigo: " & rs.Fields("CONTA").Value.ToString & vbNewLine
                    Else

                        'sempre insere os dados na tabela ANTIGA independente se não possui conta no novo
                        strSQL = "insert into saldo_antigo set "
                        ' id_conta is filled by a subquery on the old code, with the same company
                        ' filter as the lookup above, so it matches dblIdContaAntigo.
                        strSQL &= "id_conta= (select id from `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo where `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo.conta_formatada='" & rs.Fields("CONTA").Value & "' " & IIf(Not modLocal.blnPlanoUnico, " and id_empresa=" & modLocal.intIdEmpresa, "") & "),"
                        strSQL &= "conta_formatada='" & rs.Fields("CONTA").Value & "',"
                        strSQL &= "anomes=" & Format(rs.Fields("PERIODO").Value, "yyyyMM") & ","
                        strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(rs.Fields("SALDOANTERIOR").Value) & ","
                        strSQL &= "debito=" & classPrincipal.SetDoubleMySql(rs.Fields("DEBITO").Value) & ","
                        strSQL &= "credito=" & classPrincipal.SetDoubleMySql(rs.Fields("CREDITO").Value) & ","
                        strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(rs.Fields("SALDOATUAL").Value)
                        classMySQL.Executar(strSQL)

                        ' LocalizarContaNova returns the new id, description and code through its
                        ' ByRef arguments. strContaBMP receives the new account's conta.
                        LocalizarContaNova(dblIdContaAntigo, dblIdConta, strNumeroConta, strContaBMP)
                        If dblIdConta > 0 Then

                            ' conta_impressao takes the code with zeros removed by
                            ' RemoveZeroConta. If that comes back empty, the full code is used
                            ' instead.
                            strContaFormataBMPDB = modLocal.RemoveZeroConta(strContaBMP)
                            'tenta fazer update de linha existente
                            dblSaldoAnterior = 0

                            ' Several old accounts can link to one new account, so amounts are
                            ' added onto the existing saldo row for that account and type. For
                            ' example, old accounts with debits 100 and 50 linked to the same new
                            ' id first insert 100 and then update the row to 150. The WHERE clause
                            ' has no month, which is why the caller empties saldo first.
                            strSQLUpdate = "update saldo set "
                            strSQLUpdate &= "id_conta=" & classPrincipal.SetDoubleMySql(dblIdConta) & ","
                            strSQLUpdate &= "conta_formatada='" & strContaBMP & "',"
                            strSQLUpdate &= "conta_impressao='" & IIf(strContaFormataBMPDB <> "", strContaFormataBMPDB, strContaBMP) & "',"
                            strSQLUpdate &= "anomes=" & Format(rs.Fields("PERIODO").Value, "yyyyMM") & ","
                            strSQLUpdate &= "saldo_anterior=saldo_anterior+" & classPrincipal.SetDoubleMySql(rs.Fields("SALDOANTERIOR").Value) & ","
                            strSQLUpdate &= "debito=debito+" & classPrincipal.SetDoubleMySql(rs.Fields("DEBITO").Value) & ","
                            strSQLUpdate &= "credito=credito+" & classPrincipal.SetDoubleMySql(rs.Fields("CREDITO").Value) & ","
                            strSQLUpdate &= "saldo_atual=saldo_atual+" & classPrincipal.SetDoubleMySql(rs.Fields("SALDOATUAL").Value)
                            strSQLUpdate &= " where id_conta=" & dblIdConta
                            strSQLUpdate &= " and tipo='" & tipo & "'"

                            ' dblSaldoAnterior is reset to 0 before the update and passed as the
                            ' fourth argument. The code reads a value still at 0 afterwards as "no
                            ' row updated" and then inserts a new row.
                            classMySQL.Executar(strSQLUpdate, , , dblSaldoAnterior)
                            If dblSaldoAnterior = 0 Then

                                strSQL = "insert into saldo set "
                                strSQL &= "id_conta=" & classPrincipal.SetDoubleMySql(dblIdConta) & ","
                                strSQL &= "conta_formatada='" & strContaBMP & "',"
                                strSQL &= "conta_impressao='" & IIf(strContaFormataBMPDB <> "", strContaFormataBMPDB, strContaBMP) & "',"
                                strSQL &= "anomes=" & Format(rs.Fields("PERIODO").Value, "yyyyMM") & ","
                                strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(rs.Fields("SALDOANTERIOR").Value) & ","
                                strSQL &= "debito=" & classPrincipal.SetDoubleMySql(rs.Fields("DEBITO").Value) & ","
                                strSQL &= "credito=" & classPrincipal.SetDoubleMySql(rs.Fields("CREDITO").Value) & ","
                                strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(rs.Fields("SALDOATUAL").Value) & ","
                                strSQL &= "tipo='" & tipo & "'"
                                classMySQL.Executar(strSQL)

                            End If

                        Else

                            ' The old account exists but has no new link. Its source description
                            ' goes into the log, and a plano_de_para row is written with id_conta
                            ' 0 and no journal line.
                            strNumeroConta = classPrincipal.GetValorCampoTabela("DESCRIÇÃO", "`" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_plano_contas", "CONTA='" & rs.Fields("CONTA").Value & "'")
                            strLog &= "Não encontrou a conta: " & rs.Fields("CONTA").Value & " : " & strNumeroConta & vbNewLine

                            qtdeContasErradas += 1

                            strSQL = "insert into `plano_de_para` set "
                            strSQL &= "id_pc_antigo=" & classPrincipal.SetDoubleMySql(dblIdContaAntigo) & ","
                            strSQL &= "id_conta=" & classPrincipal.SetDoubleMySql(dblIdConta)
                            classMySQL.Executar(strSQL)
                        End If
                    End If
                    pgb.Value += 1
                    If strLog.Length > 0 Then
                        sw.Write(strLog)
                    End If
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
        End If
        sw.Close()
        If qtdeContasErradas > 0 Then
            MsgBox("Forma encontrados erros na importação." & vbNewLine & vbNewLine & _
                   "Arquivo de log: " & strArqLog, MsgBoxStyle.Exclamation, "Atenção")
            ' Same spreadsheet append as in ImportarDiario, reusing rs, which was closed after the
            ' balance loop.
            If classPrincipal.usuario.id = 0 Then
                If MsgBox("Deseja gravar as contas faltantes na tabela de DE-PARA?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
                    Dim strArq As String = ""
                    ofd.ShowDialog(Me)
                    strArq = ofd.FileName
                    If strArq.Length = 0 Then
                        Exit Sub
                    End If
                    Dim efmOrigem As New GemBox.Spreadsheet.ExcelFile
                    If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
                        efmOrigem.LoadXlsx(strArq, XlsxOptions.PreserveMakeCopy)
                    Else
                        efmOrigem.LoadXls(strArq)
                    End If

                    Dim intrownovo As Double = efmOrigem.Worksheets(0).Rows.Count

                    strSQL = "SELECT * FROM plano_de_para depara, `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo pca WHERE pca.id=depara.id_pc_antigo group by pca.id"
                    If classMySQL.Consultar(strSQL, rs, True) Then
                        Do While rs.EOF = False
                            intrownovo += 1
                            efmOrigem.Worksheets(0).Cells("A" & intrownovo).Value = rs.Fields("conta_formatada").Value.ToString 'strConta
                            efmOrigem.Worksheets(0).Cells("C" & intrownovo).Value = rs.Fields("descricao").Value.ToString 'Descrição('conta_antiga')
                            efmOrigem.Worksheets(0).Cells("D" & intrownovo).Value = rs.Fields("grau").Value.ToString 'Grau
                            If rs.Fields("tipo").Value.ToString = "A" Then
                                efmOrigem.Worksheets(0).Cells("E" & intrownovo).Value = "S" 'Tipo
                            ElseIf rs.Fields("tipo").Value.ToString = "ND" Then
                                efmOrigem.Worksheets(0).Cells("E" & intrownovo).Value = "S" 'Tipo
                            Else
                                efmOrigem.Worksheets(0).Cells("E" & intrownovo).Value = "A" 'Tipo
                            End If
                            efmOrigem.Worksheets(0).Cells("F" & intrownovo).Value = "ATIVA" 'Status
                            efmOrigem.Worksheets(0).Cells("G" & intrownovo).Value = "R" 'Origem
                            rs.MoveNext()
                        Loop

                        If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
                            efmOrigem.SaveXlsx(strArq)
                        Else
                            efmOrigem.SaveXls(strArq)
                        End If
                        ' Here ClosePreservedXlsx runs after both the xlsx and the xls save.
                        efmOrigem.ClosePreservedXlsx()

                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The new id is found in two steps. First id_plano_contas is read from the old row, with 0
    ''' passed as the last argument. Then the plano_contas row with that id supplies the id,
    ''' description and code. If no such row exists, id_conta keeps the linked value while both
    ''' strings stay empty.
    ''' </summary>
    Private Sub LocalizarContaNova(ByVal id_conta_antiga As Double, ByRef id_conta As Double, ByRef descricao_conta As String, ByRef conta_formatada As String)
        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset

        id_conta = classPrincipal.GetValorCampoTabela("id_plano_contas", "`" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo", "id=" & id_conta_antiga, 0)

        strSQL = "select id, conta,descricao from `" & modLocal.strBD_PlanoContas & "`.plano_contas where id=" & id_conta
        descricao_conta = ""
        conta_formatada = ""
        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                id_conta = rs.Fields("id").Value
                descricao_conta = rs.Fields("descricao").Value.ToString
                conta_formatada = rs.Fields("conta").Value.ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' Imports account groups in two passes over ctb_cadastro_dc. The first pass inserts every row
    ''' into grupo. The second pass reads each row's comma-separated calculo list and inserts a
    ''' grupo_det row for every group code in it. The second pass needs the grupo rows from the
    ''' first. Neither table is emptied beforehand, so each run inserts a further set of rows.
    ''' </summary>
    Private Sub importaGrupo()
        ' The wait form is shown without blocking and is closed once both passes are done.
        Dim frmEspera As New Apoio.UI.frmAguarde
        frmEspera.Show(Me)

        Dim strSQL As String = ""
        Dim osql As String = ""
        Dim rsgdc As New ADODB.Recordset
        Dim rsg As New ADODB.Recordset

        'GRUPO
        strSQL = "SELECT * FROM db_" & classPrincipal.strNomeEmpresa & ".ctb_cadastro_dc"
        If classMySQL.Consultar(strSQL, rsgdc, True) Then
            If rsgdc.RecordCount > 0 Then
                Dim id_string As String
                Dim descricao As String
                Dim somatorio As String
                Dim tipo As String

                Do While rsgdc.EOF = False
                    id_string = rsgdc.Fields("id").Value
                    descricao = rsgdc.Fields("nome").Value
                    somatorio = rsgdc.Fields("somatorio").Value
                    tipo = rsgdc.Fields("tipo").Value

                    strSQL = "insert into grupo set "
                    strSQL &= "id_string='" & id_string & "',"
                    strSQL &= "descricao='" & descricao & "',"
                    ' somatorio "S" is stored as '1' and any other value as '0'.
                    strSQL &= "somatorio='" & IIf(somatorio = "S", "1", "0") & "',"
                    strSQL &= "tipo='" & tipo & "',"
                    strSQL &= "ativo='" & 1 & "',"
                    strSQL &= "id_usuario='" & classPrincipal.usuario.id & "',"
                    strSQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"
                    classMySQL.Executar(strSQL)
                    rsgdc.MoveNext()
                Loop

            End If
        End If
        rsgdc.Close()

        'GRUPO DET
        strSQL = "SELECT * FROM db_" & classPrincipal.strNomeEmpresa & ".ctb_cadastro_dc"
        If classMySQL.Consultar(strSQL, rsgdc, True) Then
            If rsgdc.RecordCount > 0 Then
                Do While rsgdc.EOF = False

                    If Not IsDBNull(rsgdc.Fields("calculo").Value) Then
                        ' Rows are skipped when calculo is NULL, a single space or an empty
                        ' string.
                        If Not rsgdc.Fields("calculo").Value = " " Then
                            If Not rsgdc.Fields("calculo").Value = "" Then
                                If classMySQL.Consultar("select * from grupo where id_string='" & rsgdc.Fields("id").Value & "'", rsg, True) Then
                                    ' The parent's local id is read before the list is processed,
                                    ' and each grupo_det row points at it through id_grupo.
                                    Dim id_grupo As String = rsg.Fields("id").Value
                                    rsg.Close()
                                    Dim cont As Integer = 0
                                    ' Split on "," keeps any spaces around the codes. "10,20"
                                    ' gives "10" and "20", but "10, 20" gives "10" and " 20", and
                                    ' the second lookup then compares against " 20".
                                    Dim strv1 As String() = Split(rsgdc.Fields("calculo").Value, ",")
                                    For Each v1 As String In strv1
                                        If classMySQL.Consultar("select * from grupo where id_string='" & v1 & "'", rsg, True) Then
                                            Dim descd As String = ""
                                            descd = rsg.Fields("descricao").Value.ToString

                                            osql = "insert into grupo_det set "
                                            osql &= "`id_grupo` = " & id_grupo & ", "
                                            osql &= "`id_string` = '" & v1 & "', "
                                            osql &= "`descricao` = '" & descd & "', "
                                            osql &= "id_usuario=" & classPrincipal.usuario.id & ","
                                            osql &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"
                                            classMySQL.Executar(osql)
                                            cont += 1
                                            rsg.Close()
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                    rsgdc.MoveNext()
                Loop
            End If
        End If
        frmEspera.Close()
        MsgBox("Importação de grupo concluida!")


    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Writes the journal back to the source: each diario header in the date range becomes a
    ''' ctb_diario_header row, and its lines become ctb_diario_details rows. Source headers dated in
    ''' the range are deleted first. Each line's new account is turned back into an old code through
    ''' plano_contas_antigo, a fixed pair list or a value typed by the user.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim strSQL = "select * from diario where data between " & "'" & Format(dtpInicio.Value, "yyyy-MM-dd") & "' and '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "'"
        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim dblIdDiario As Double = Nothing
        Dim strNrConta As String = ""
        Dim qtdeContasErradas As Double = 0
        Dim strArqLog As String = Application.StartupPath & "\log_exportacao_diario.txt"
        Dim strMSGLOG As String = ""

        If File.Exists(strArqLog) = True Then File.Delete(strArqLog)
        Dim sw As New System.IO.StreamWriter(strArqLog, True, System.Text.Encoding.Default)

        classMySQL.Executar("truncate plano_de_para")
        classMySQL.Executar("delete from `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_header where data_lcto between '" & Format(dtpInicio.Value, "yyyy-MM-dd") & "' and '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "'")

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = pgb.Value
                pgb.Maximum = rs.RecordCount
                Do While rs.EOF = False
                    strMSGLOG = ""
                    dblIdDiario = 0

                    'gravando cabeçalho
                    strSQL = "SELECT MAX(id_header)+1 AS id FROM `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_header"
                    If classMySQL.Consultar(strSQL, rs3, True) Then
                        If rs3.RecordCount > 0 Then
                            dblIdDiario = rs3.Fields("id").Value
                        End If
                        rs3.Close()
                    End If

                    strSQL = "insert into `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_header set "
                    strSQL &= "id_header       =" & classPrincipal.SetDoubleMySql(dblIdDiario) & ","
                    strSQL &= "forma_lcto      ='" & rs.Fields("partida").Value & "',"
                    ' The text values are cut with Mid to at most 10 characters (50 for
                    ' program_ident). Every exported header gets the fixed obs 'IMPORTADO CTB', an
                    ' empty centro_custo and type 'R'.
                    strSQL &= "nr_lote         ='" & Mid(rs.Fields("id_string_lote").Value, 1, 10) & "',"
                    strSQL &= "data_lcto       ='" & Format(rs.Fields("data").Value, "yyyy-MM-dd") & "',"
                    strSQL &= "centro_custo    ='" & "" & "',"
                    strSQL &= "program_ident   ='" & Mid(rs.Fields("descricao_origem").Value, 1, 50) & "',"
                    strSQL &= "cod_ident       ='" & Mid(rs.Fields("id_origem").Value, 1, 10) & "',"
                    strSQL &= "cod_lcto_ident  ='" & Mid(rs.Fields("string_origem").Value.ToString, 1, 10) & "',"
                    strSQL &= "obs             ='" & "IMPORTADO CTB" & "',"
                    strSQL &= "lcto_societario ='" & "R" & "'"

                    If classMySQL.Executar(strSQL) Then

                        strSQL = "select * from diario_det where id_diario=" & rs.Fields("id").Value
                        If classMySQL.Consultar(strSQL, rs2, True) Then
                            If rs2.RecordCount > 0 Then
                                Do While rs2.EOF = False
                                    ' The reverse lookup finds the old code whose id_plano_contas
                                    ' equals the line's new account. It always filters by company,
                                    ' whatever the single-chart flag says. If several old accounts
                                    ' link to the same new one, the first row returned is used.
                                    strSQL = "select conta_formatada from `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo where id_plano_contas=" & rs2.Fields("id_conta").Value & " and id_empresa=" & modLocal.intIdEmpresa
                                    If classMySQL.Consultar(strSQL, rs3, True) Then
                                        If rs3.RecordCount > 0 Then

                                            strNrConta = rs3.Fields("conta_formatada").Value
                                            'gravando itens
                                            strSQL = "insert into `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_details set "
                                            strSQL &= "id_header=" & dblIdDiario & ","
                                            strSQL &= "nr_conta='" & strNrConta & "',"
                                            strSQL &= "valor=" & classPrincipal.SetDoubleMySql(rs2.Fields("valor").Value) & ","
                                            strSQL &= "desc_hp='" & rs2.Fields("descricao_historico_padrao").Value & "',"
                                            strSQL &= "tipo_lcto='" & rs2.Fields("deb_cred").Value & "'"
                                            ' A detail insert that fails is only counted; it is
                                            ' not written to the log.
                                            If Not classMySQL.Executar(strSQL) Then
                                                qtdeContasErradas += 1
                                            End If
                                        Else

                                            strNrConta = ""
                                            ' A line with no reverse link is matched against fixed
                                            ' pairs of new code and company id to get an old code.
                                            ' When none applies, an InputBox asks the user for
                                            ' one, and an empty answer, including Cancel, counts
                                            ' as an error and is logged.
                                            Select Case True
                                                Case rs2.Fields("conta_formatada").Value.ToString = "2102.1.01.01.00.0.005" And modLocal.intIdEmpresa = 155
                                                    strNrConta = "211.81.2.0.00.00.001"
                                                Case rs2.Fields("conta_formatada").Value.ToString = "2103.1.03.00.00.0.003" And modLocal.intIdEmpresa = 158
                                                    strNrConta = "211.81.2.0.00.00.001"
                                                Case rs2.Fields("conta_formatada").Value.ToString = "2101.3.00.00.00.0.653" And modLocal.intIdEmpresa = 158
                                                    strNrConta = "211.01.3.0.00.00.652"
                                                Case rs2.Fields("conta_formatada").Value.ToString = "1232.2.03.07.21.0.138" And modLocal.intIdEmpresa = 158
                                                    strNrConta = "132.02.1.9.19.21.208"
                                                Case rs2.Fields("conta_formatada").Value.ToString = "2101.3.00.00.00.0.652" And modLocal.intIdEmpresa = 158
                                                    strNrConta = "211.01.3.0.00.00.653"
                                                Case rs2.Fields("conta_formatada").Value.ToString = "1232.2.03.04.01.0.042" And modLocal.intIdEmpresa = 158
                                                    strNrConta = "211.01.3.0.00.00.654"
                                            End Select

                                            If strNrConta.Length < 1 Then
                                                strNrConta = InputBox("A conta " & rs2.Fields("conta_formatada").Value & " - " & rs2.Fields("descricao_conta").Value.ToString & " não possui PARA, insira: ", "DEPARA")
                                            End If

                                            If strNrConta.Length > 0 Then
                                                'gravando itens
                                                strSQL = "insert into `" & classPrincipal.GetConfig("integracao.bd.ContabNSS") & "`.ctb_diario_details set "
                                                strSQL &= "id_header=" & dblIdDiario & ","
                                                strSQL &= "nr_conta='" & strNrConta & "',"
                                                strSQL &= "valor=" & classPrincipal.SetDoubleMySql(rs2.Fields("valor").Value) & ","
                                                strSQL &= "desc_hp='" & rs2.Fields("descricao_historico_padrao").Value & "',"
                                                strSQL &= "tipo_lcto='" & rs2.Fields("deb_cred").Value & "'"
                                                If Not classMySQL.Executar(strSQL) Then
                                                    qtdeContasErradas += 1
                                                End If

                                            Else
                                                qtdeContasErradas += 1
                                                strMSGLOG &= "Conta não encontrada no antigo: " & rs2.Fields("conta_formatada").Value & " - " & rs2.Fields("descricao_conta").Value.ToString & vbNewLine
                                            End If
                                        End If
                                        rs3.Close()
                                    End If
                                    rs2.MoveNext()
                                Loop

                            End If
                            rs2.Close()
                        End If

                        If strMSGLOG.Length > 0 Then
                            sw.Write(strMSGLOG)
                        End If
                    End If

                    pgb.Value += 1
                    rs.MoveNext()
                Loop


            End If
        End If
        sw.Close()
        If qtdeContasErradas > 0 Then
            MsgBox("Forma encontrados erros na exportação." & vbNewLine & vbNewLine & _
         "Arquivo de log: " & strArqLog, MsgBoxStyle.Exclamation, "Atenção")
        End If

    End Sub

    Private Sub frmImportacaoContabAntigo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Only a form that was shown with an owner is disposed here, after its owner is brought to
        ' the front.
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub
#Region "Importacao de saldo do Fiscal 2"
    ''' <summary>
    ''' Imports balances from a spreadsheet whose data starts at row 5, with the print code in A,
    ''' the description in B and the amounts in C to F. Existing saldo and saldo_bmp rows for the
    ''' chosen month and type are deleted first. Codes missing from plano_contas are created as
    ''' fiscal2 accounts. Grade-7 accounts go into saldo, and every row with a code goes into
    ''' saldo_bmp marked for printing.
    ''' </summary>
    Private Sub ImportarSaldoPlanilhaFiscal2(ByVal tipo As String)
        Dim strArq As String = ""

        'Selecionando o arquivo a ser exportado'
        ofd.ShowDialog(Me)
        strArq = ofd.FileName
        If strArq.Length = 0 Then
            Exit Sub
        End If

        'Deleta os saldos da parametrizacao
        classMySQL.Executar("delete from saldo where anomes=" & Format(dtpMesAno.Value, "yyyyMM") & " and tipo='" & Microsoft.VisualBasic.Left(cmbTipo.Text, 1) & "'")

        classMySQL.Executar("delete from saldo_bmp where anomes=" & Format(dtpMesAno.Value, "yyyyMM") & " and tipo='" & Microsoft.VisualBasic.Left(cmbTipo.Text, 1) & "'")

        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim intRow As Integer = 0
        Dim strConta As String = ""
        Dim dblSaldoAnterior As Double = 0
        Dim dblDebito As Double = 0
        Dim dblCredito As Double = 0
        Dim dblSaldoAtual As Double = 0
        Dim efmOrigem As New GemBox.Spreadsheet.ExcelFile
        Dim strSQLConta As String = ""
        Dim blnSalvou As Boolean = False
        Dim intTipoMascara As Integer = Len(classPrincipal.GetConfig("conta.Mascara.Antigo"))
        Dim strArqLog As String = Application.StartupPath & "\log_importacao_saldo_planilha_fiscal2_" & Mid(cmbTipo.Text, 1, 1) & ".txt"
        Dim strLog As String = ""

        If File.Exists(strArqLog) = True Then File.Delete(strArqLog)
        Dim sw As New System.IO.StreamWriter(strArqLog, True, System.Text.Encoding.Default)


        If LCase(Microsoft.VisualBasic.Right(strArq, 1)) = "x" Then
            efmOrigem.LoadXlsx(strArq, XlsxOptions.PreserveMakeCopy)
        Else
            efmOrigem.LoadXls(strArq)
        End If

        pgb.Minimum = 0
        pgb.Maximum = efmOrigem.Worksheets(0).Rows.Count
        pgb.Value = pgb.Minimum

        ' Rows 1 to 4 are not read. The bar's maximum is the full row count, so it advances four
        ' fewer times than its maximum.
        For i As Integer = 5 To efmOrigem.Worksheets(0).Rows.Count
            blnSalvou = False
            strLog = ""
            ' A blank cell compares equal to "" here, so rows without a code are skipped but still
            ' advance the progress bar.
            If efmOrigem.Worksheets(0).Cells("A" & i).Value <> "" Then
                Dim grau As Double = getGrauConta(efmOrigem.Worksheets(0).Cells("A" & i).Value)
                ' Grades above 5 are matched by print code within the current company. Grades up
                ' to 5 are matched by print code in any company.
                If grau > 5 Then
                    strSQLConta = "select * from " & strBD_PlanoContas & ".plano_contas where conta_impressao='" & classPrincipal.SetStringMySql(Convert.ToString(efmOrigem.Worksheets(0).Cells("A" & i).Value)) & "' and id_empresa=" & intIdEmpresa
                Else
                    strSQLConta = "select * from " & strBD_PlanoContas & ".plano_contas where conta_impressao='" & classPrincipal.SetStringMySql(Convert.ToString(efmOrigem.Worksheets(0).Cells("A" & i).Value)) & "'"
                End If

                If classMySQL.Consultar(strSQLConta, rs, True) Then
                    If Not rs.RecordCount > 0 Then
                        ' A missing account is created with conta completed with zeros and the
                        ' grade taken from the code without zeros. Its type is "A" for grade 7 and
                        ' "S" otherwise, it is flagged fiscal2 and conta_empresa, and it belongs
                        ' to the current company. It is then read back into rs so that the inserts
                        ' below can use its id.
                        strSQLConta = "insert into " & strBD_PlanoContas & ".plano_contas SET "
                        strSQLConta &= "conta='" & classPrincipal.SetStringMySql(Convert.ToString(CompletaContaComZero(efmOrigem.Worksheets(0).Cells("A" & i).Value, "N"))) & "',"
                        strSQLConta &= "conta_impressao='" & classPrincipal.SetStringMySql(Convert.ToString(efmOrigem.Worksheets(0).Cells("A" & i).Value)) & "',"
                        strSQLConta &= "descricao='" & classPrincipal.SetStringMySql(Convert.ToString(efmOrigem.Worksheets(0).Cells("B" & i).Value)) & "',"
                        strSQLConta &= "grau=" & getGrauConta(RemoveZeroConta(efmOrigem.Worksheets(0).Cells("A" & i).Value)) & ","
                        strSQLConta &= "tipo='" & IIf(getGrauConta(RemoveZeroConta(efmOrigem.Worksheets(0).Cells("A" & i).Value)) = 7, "A", "S") & "',"
                        strSQLConta &= "regulatoria=0,"
                        strSQLConta &= "societaria=0,"
                        strSQLConta &= "fiscal=0,"
                        strSQLConta &= "fiscal2=1,"
                        strSQLConta &= "bmp=0,"
                        strSQLConta &= "bmp_fixo=0,"
                        strSQLConta &= "conta_empresa=1,"
                        strSQLConta &= "ativo=1,"
                        strSQLConta &= "id_empresa=" & intIdEmpresa
                        If classMySQL.Executar(strSQLConta) Then
                            rs.Close()
                            classMySQL.Consultar("select * from " & strBD_PlanoContas & ".plano_contas where conta_impressao='" & classPrincipal.SetStringMySql(Convert.ToString(efmOrigem.Worksheets(0).Cells("A" & i).Value)) & "' and id_empresa=" & intIdEmpresa, rs, True)
                        End If
                    End If
                End If
                dblSaldoAnterior = efmOrigem.Worksheets(0).Cells("C" & i).Value
                dblDebito = efmOrigem.Worksheets(0).Cells("D" & i).Value
                dblCredito = efmOrigem.Worksheets(0).Cells("E" & i).Value
                dblSaldoAtual = efmOrigem.Worksheets(0).Cells("F" & i).Value
                ' rs is positioned on the first matching account. Only a grade-7 account gets a
                ' saldo row, while saldo_bmp below receives every grade along with the account's
                ' description.
                If rs.Fields("grau").Value = 7 Then

                    strSQL = "insert into saldo set "
                    strSQL &= "id_conta=" & rs.Fields("id").Value & ","
                    strSQL &= "conta_formatada='" & classPrincipal.SetStringMySql(rs.Fields("conta").Value.ToString) & "',"
                    strSQL &= "conta_impressao='" & classPrincipal.SetStringMySql(rs.Fields("conta_impressao").Value.ToString) & "',"
                    strSQL &= "anomes=" & Format(dtpMesAno.Value, "yyyyMM") & ","
                    strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(dblSaldoAnterior) & ","
                    strSQL &= "debito=" & classPrincipal.SetDoubleMySql(dblDebito) & ","
                    strSQL &= "credito=" & classPrincipal.SetDoubleMySql(dblCredito) & ","
                    strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(dblSaldoAtual) & ","
                    strSQL &= "tipo='" & Microsoft.VisualBasic.Left(cmbTipo.Text, 1) & "'"
                    If classMySQL.Executar(strSQL) Then

                    End If
                End If
                '##########interface de depara do bmp#####################################################################################################################################
                strSQL = "insert into saldo_bmp set "
                strSQL &= "id_conta=" & rs.Fields("id").Value & ","
                strSQL &= "anomes=" & Format(dtpMesAno.Value, "yyyyMM") & ","
                strSQL &= "conta_formatada='" & classPrincipal.SetStringMySql(rs.Fields("conta").Value.ToString) & "',"
                strSQL &= "conta_impressao='" & classPrincipal.SetStringMySql(rs.Fields("conta_impressao").Value.ToString) & "',"
                strSQL &= "descricao_conta='" & classPrincipal.SetStringMySql(rs.Fields("descricao").Value.ToString) & "',"
                strSQL &= "grau=" & rs.Fields("grau").Value & ","
                strSQL &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(dblSaldoAnterior) & ","
                strSQL &= "debito=" & classPrincipal.SetDoubleMySql(dblDebito) & ","
                strSQL &= "credito=" & classPrincipal.SetDoubleMySql(dblCredito) & ","
                strSQL &= "saldo_atual=" & classPrincipal.SetDoubleMySql(dblSaldoAtual) & ","
                strSQL &= "imprimir=1,"
                strSQL &= "tipo='" & Microsoft.VisualBasic.Left(cmbTipo.Text, 1) & "'"
                If classMySQL.Executar(strSQL) Then

                End If

                If strLog.Length > 0 Then
                    sw.Write(strLog)
                End If
                ' rs is closed for each processed row, so the next row's Consultar can reuse the
                ' same recordset.
                rs.Close()
            End If
            pgb.Value += 1
        Next
        sw.Close()
        efmOrigem.ClosePreservedXlsx()
        If intRow = 0 Then
            MsgBox("Processo finalizado", MsgBoxStyle.Information, "Atenção")
        End If
    End Sub
#End Region

End Class
