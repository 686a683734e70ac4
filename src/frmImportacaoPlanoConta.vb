' Imports spreadsheet rows through GemBox into MySQL tables of the chart-of-accounts database
' named by strBD_PlanoContas. The Import button picks one of four routines by the checked radio
' button: reference chart, chart of accounts, old-to-new account mapping, or transfers to
' activities. Each routine reads worksheet rows, builds INSERT or UPDATE text with cell values
' passed through EscaparSql, runs it with Modulos.classMySQL.Executar, counts failures and reports
' them in a message box; two of them also write a log file under the startup path. The shared
' globals blnPlanoUnico and intIdEmpresa decide whether rows carry and are filtered by id_empresa,
' cmbTipo index 0 makes most routines delete earlier rows first, and pgb shows progress.
Imports GemBox.Spreadsheet

Public Class frmImportacaoPlanoConta
    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only an owned form is disposed here; without an Owner the form is closed but this handler
    ''' does not call Dispose.
    ''' </summary>
    Private Sub frmImportacaoPlanoConta_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not (Me.Owner Is Nothing) Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Index 0 of cmbTipo is the choice that makes ImportarDePara, ImportarPlanoContas and
    ''' ImportarPCReferencial delete existing rows before importing, so the form opens with that
    ''' choice selected.
    ''' </summary>
    Private Sub frmImportacaoPlanoConta_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.cmbTipo.SelectedIndex = 0

        'Verificar se o De-Para foi carregado
        Dim strSQL As String = "select count(*) as quantidade " & _
                                "from `" & strBD_PlanoContas & "`.plano_contas_antigo" & IIf(Not blnPlanoUnico, " where id_empresa=" & intIdEmpresa, "")
        Dim rst As New ADODB.Recordset
        ' rbDePara keeps its designer state unless this query on plano_contas_antigo succeeds and
        ' returns a row.
        If Modulos.classMySQL.Consultar(strSQL, rst, True) Then
            If rst.RecordCount > 0 Then
                Me.rbDePara.Enabled = True
            End If
        End If

        ' These masks are used only when chkMascara is checked in ImportarDePara, where codes are
        ' passed through txtConta and txtContaAntigo to be reformatted; an empty config value
        ' leaves the boxes without a mask.
        Me.txtConta.Mask = Modulos.classPrincipal.GetConfig("conta.Mascara", Nothing, Nothing, "")
        Me.txtContaAntigo.Mask = Modulos.classPrincipal.GetConfig("conta.Mascara.Antigo", Nothing, Nothing, "")
    End Sub

    Private Sub btPesqArquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqArquivo.Click
        ' The dialog result is not tested, so on cancel txtNomeArquivo receives whatever
        ' ofd.FileName already held.
        Me.ofd.ShowDialog(Me)
        Me.txtNomeArquivo.Text = Me.ofd.FileName
    End Sub

    Private Sub btImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImportar.Click
        ' Only an empty name is rejected here; the loaders later open the path exactly as typed.
        If Me.txtNomeArquivo.Text.Length = 0 Then
            MsgBox("É necessário selecionar a planilha de origem dos dados.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        ' When none of the first three radio buttons is checked, the transfer import runs.
        If rbPlanoContasReferencial.Checked Then
            ImportarPCReferencial()
        ElseIf rbPlanoContas.Checked Then
            ImportarPlanoContas()
        ElseIf rbDePara.Checked Then
            ImportarDePara()
        Else
            ImportarTransfAtividades()
        End If
    End Sub
    ''' <summary>
    ''' Reads sheet 0 from row 2: column A is an account code, B a description, C and D the two
    ''' accounts of a transfer. Each row first makes sure plano_contas has code A, then, when D is
    ''' filled, writes a transferencia_atividade row linking A to its debit and credit accounts,
    ''' creating those through IncluirContaNovo when getIDConta finds none. Sheet 1, also from row
    ''' 2, fills transferencia_atv_soma from columns D and E. Errors are summed in intErros, and
    ''' most are also written to log_importacao_transf.txt.
    ''' </summary>
    Private Sub ImportarTransfAtividades()
        Dim strSql As String = ""
        Dim rst As New ADODB.Recordset
        Dim strSql2 As String = ""
        Dim rst2 As New ADODB.Recordset

        'criando planilha
        Dim pelan As New ExcelFile()
        ' intErros is only compared with zero at the end, so its Double type has no other effect.
        Dim intErros As Double = 0

        ' Only a final "x" or "X" picks the xlsx loader; any other name is read as xls.
        If LCase(Microsoft.VisualBasic.Right(Me.txtNomeArquivo.Text, 1)) = "x" Then
            pelan.LoadXlsx(Me.txtNomeArquivo.Text, XlsxOptions.PreserveMakeCopy)
        Else
            pelan.LoadXls(Me.txtNomeArquivo.Text)
        End If

        ' Both transfer tables are cleared after the spreadsheet is opened, whatever cmbTipo says,
        ' so a file that fails to load leaves them as they were. Without blnPlanoUnico only the
        ' current company's rows are removed.
        strSql = "delete from `" & strBD_PlanoContas & "`.transferencia_atividade" & IIf(Not blnPlanoUnico, " where id_empresa=" & intIdEmpresa, "")
        Modulos.classMySQL.Executar(strSql, True, True, 0)

        strSql = "delete from `" & strBD_PlanoContas & "`.transferencia_atv_soma" & IIf(Not blnPlanoUnico, " where id_empresa=" & intIdEmpresa, "")
        Modulos.classMySQL.Executar(strSql, True, True, 0)

        'Criando arquivo de log
        Dim strArquivoLog As String = Application.StartupPath & "\log_importacao_transf.txt"
        Dim strLinhaLog As String = ""
        If System.IO.File.Exists(strArquivoLog) Then
            System.IO.File.Delete(strArquivoLog)
        End If

        Dim sw As New System.IO.StreamWriter(strArquivoLog, True, System.Text.Encoding.Default)
        Try

            Dim strCodConta As String = ""
            Dim strCodFinalConta As String = ""
            Dim dblGrauConta As Double = 0
            Dim dblIDConta As Double = 0

            Dim dblIDContaDebito As Double = 0
            Dim dblIDContaCredito As Double = 0
            Dim dblValor As Double = 0

            Me.pgb.Value = 0
            Me.pgb.Maximum = pelan.Worksheets(0).Rows.Count
            Me.pgb.Minimum = 0

            Dim pWorksheet As ExcelWorksheet

            ' Row 1 is taken as a header; x is the 1-based row number used to build A1-style cell
            ' addresses such as "A2".
            For x As Integer = 2 To pelan.Worksheets(0).Rows.Count
                dblValor = 0
                strLinhaLog = ""

                'cria a conta
                pWorksheet = pelan.Worksheets(0)

                'verificando se já não existe o lançamento inicial (02)
                strSql = "select id from `" & strBD_PlanoContas & "`.plano_contas where conta_impressao='" & EscaparSql(pWorksheet.Cells("A" & x.ToString).Value.ToString()) & "'"
                If Modulos.classMySQL.Consultar(strSql, rst, True) Then
                    If rst.RecordCount <= 0 Then

                        'Se não existir, criar o lançamento inicial
                        strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
                        ' conta holds the zero-padded form from CompletaContaComZero while
                        ' conta_impressao keeps the sheet text; grau and tipo both come from the
                        ' padded form, with tipo 'A' only when getGrauConta returns 7 and 'S' for
                        ' any other grau.
                        strSql += "conta='" & EscaparSql(CompletaContaComZero(pWorksheet.Cells("A" & x.ToString).Value.ToString(), "N")) & "',"
                        strSql += "conta_impressao='" & EscaparSql(pWorksheet.Cells("A" & x.ToString).Value.ToString()) & "',"
                        strSql += "descricao='" & EscaparSql(pWorksheet.Cells("B" & x.ToString).Value.ToString) & "',"
                        strSql += "tipo='" & IIf(getGrauConta(CompletaContaComZero(pWorksheet.Cells("A" & x.ToString).Value.ToString(), "N")) = 7, "A", "S") & "',"
                        strSql += "grau=" & getGrauConta(CompletaContaComZero(pWorksheet.Cells("A" & x.ToString).Value.ToString(), "N")) & ","
                        strSql += "regulatoria=1,"
                        strSql += "ativo=1,"
                        strSql += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
                        strSql += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        If Not (blnPlanoUnico) Then
                            strSql += ",id_empresa=" & intIdEmpresa
                        End If
                        ' A failed insert is counted in intErros but adds no log line.
                        If Not Modulos.classMySQL.Executar(strSql, True, True, 0) Then
                            intErros += 1
                        End If
                    End If
                    ' rst is closed only after a successful query, and the same recordset object
                    ' is reused by the next Consultar call.
                    rst.Close()
                End If

                ' Querying again picks up the row just inserted above, so the transfer row can use
                ' its id and stored fields.
                strSql = "select id, conta,conta_impressao, descricao from `" & strBD_PlanoContas & "`.plano_contas where conta_impressao='" & EscaparSql(pWorksheet.Cells("A" & x.ToString).Value.ToString()) & "'"
                If Modulos.classMySQL.Consultar(strSql, rst, True) Then

                    If rst.RecordCount > 0 Then

                        ' A row with an empty D cell writes no transfer row and counts no error.
                        If pWorksheet.Cells("D" & x.ToString).Value <> Nothing Then
                            'Verificar se a DEBITAR/CREDITAR já existe, se não existir, incluir conta nova
                            strSql = "insert into `" & strBD_PlanoContas & "`.transferencia_atividade set "

                            strSql += "id_conta=" & rst.Fields("id").Value & ","
                            strSql += "conta='" & EscaparSql(rst.Fields("conta").Value.ToString()) & "',"
                            strSql += "conta_impressao='" & EscaparSql(rst.Fields("conta_impressao").Value.ToString()) & "',"
                            strSql += "descricao='" & EscaparSql(rst.Fields("descricao").Value.ToString()) & "',"
                            ' grau here comes from the stored conta_impressao, while the
                            ' plano_contas insert above took it from the zero-padded code.
                            strSql += "grau=" & getGrauConta(rst.Fields("conta_impressao").Value) & ","

                            ' For codes whose first four characters are "6301" the roles swap: D
                            ' becomes the debit account and C the credit account; for every other
                            ' code C is debit and D is credit.
                            If Microsoft.VisualBasic.Left(pWorksheet.Cells("A" & x.ToString).Value.ToString(), 4) <> "6301" Then
                                ' getIDConta gets True as its second argument only when
                                ' blnPlanoUnico is off. A result of 0 is treated as not found;
                                ' IncluirContaNovo then creates the account and also returns 0 if
                                ' its insert fails, in which case 0 is stored as the id.
                                dblIDContaDebito = getIDConta(pWorksheet.Cells("C" & x.ToString).Value.ToString(), IIf(Not blnPlanoUnico, True, False))
                                If dblIDContaDebito = 0 Then
                                    dblIDContaDebito = IncluirContaNovo(pWorksheet.Cells("C" & x.ToString).Value.ToString(), "Transferência para Atividades")
                                End If

                                strSql += "id_conta_debito=" & dblIDContaDebito & ","
                                strSql += "conta_debito='" & EscaparSql(pWorksheet.Cells("C" & x.ToString).Value.ToString()) & "',"
                                ' conta_debito keeps the sheet text, while conta_impressao_debito
                                ' stores it after RemoveZeroConta.
                                strSql += "conta_impressao_debito='" & EscaparSql(RemoveZeroConta(pWorksheet.Cells("C" & x.ToString).Value.ToString())) & "',"

                                dblIDContaCredito = getIDConta(pWorksheet.Cells("D" & x.ToString).Value.ToString(), IIf(Not blnPlanoUnico, True, False))
                                If dblIDContaCredito = 0 Then
                                    dblIDContaCredito = IncluirContaNovo(pWorksheet.Cells("D" & x.ToString).Value.ToString(), "Transferência para Atividades")
                                End If

                                strSql += "id_conta_credito=" & dblIDContaCredito & ","
                                strSql += "conta_credito='" & EscaparSql(pWorksheet.Cells("D" & x.ToString).Value.ToString()) & "',"
                                strSql += "conta_impressao_credito='" & EscaparSql(RemoveZeroConta(pWorksheet.Cells("D" & x.ToString).Value.ToString())) & "',"
                            Else
                                dblIDContaDebito = getIDConta(pWorksheet.Cells("D" & x.ToString).Value.ToString(), IIf(Not blnPlanoUnico, True, False))
                                If dblIDContaDebito = 0 Then
                                    dblIDContaDebito = IncluirContaNovo(pWorksheet.Cells("D" & x.ToString).Value.ToString(), "Transferência para Atividades")
                                End If

                                strSql += "id_conta_debito=" & dblIDContaDebito & ","
                                strSql += "conta_debito='" & EscaparSql(pWorksheet.Cells("D" & x.ToString).Value.ToString()) & "',"
                                strSql += "conta_impressao_debito='" & EscaparSql(RemoveZeroConta(pWorksheet.Cells("D" & x.ToString).Value.ToString())) & "',"

                                dblIDContaCredito = getIDConta(pWorksheet.Cells("C" & x.ToString).Value.ToString(), IIf(Not blnPlanoUnico, True, False))
                                If dblIDContaCredito = 0 Then
                                    dblIDContaCredito = IncluirContaNovo(pWorksheet.Cells("C" & x.ToString).Value.ToString(), "Transferência para Atividades")
                                End If

                                strSql += "id_conta_credito=" & dblIDContaCredito & ","
                                strSql += "conta_credito='" & EscaparSql(pWorksheet.Cells("C" & x.ToString).Value.ToString()) & "',"
                                strSql += "conta_impressao_credito='" & EscaparSql(RemoveZeroConta(pWorksheet.Cells("C" & x.ToString).Value.ToString())) & "',"
                            End If


                            strSql += "descricao_transferencia='" & EscaparSql(pWorksheet.Cells("B" & x.ToString).Value.ToString) & "'"
                            If Not (blnPlanoUnico) Then
                                strSql += ", id_empresa=" & intIdEmpresa
                            End If

                            If Not Modulos.classMySQL.Executar(strSql, True, True, 0) Then
                                intErros += 1
                                ' strLinhaLog is assigned, not appended, so each row logs at most
                                ' one message.
                                strLinhaLog = "Erro no SQL: " & strSql & vbCrLf
                            End If
                        End If
                    Else
                        ' Reaching here means code A is still absent after the insert attempt
                        ' above, so the row is counted and logged instead of being imported.
                        intErros += 1
                        strLinhaLog = "Conta não encontrada no `" & strBD_PlanoContas & "`.plano_contas: " & pWorksheet.Cells("A" & x.ToString).Value.ToString() & vbCrLf
                    End If
                    rst.Close()
                End If

                pWorksheet = Nothing
                ' Each row's message is written as soon as the row ends, so the log keeps what was
                ' done before any exception stops the loop.
                If strLinhaLog.Length > 0 Then
                    sw.Write(strLinhaLog)
                End If
            Next


            ' The workbook needs a second worksheet; the rows from the first sheet are already
            ' committed when it is read.
            For x As Integer = 2 To pelan.Worksheets(1).Rows.Count
                'cria a soma da conta admin debito
                pWorksheet = pelan.Worksheets(1)

                strSql = "insert into `" & strBD_PlanoContas & "`.transferencia_atv_soma set "
                ' Unlike the first sheet, this lookup passes True whatever blnPlanoUnico is, and
                ' it pads column D before searching; a code not found is stored as id 0.
                strSql += "id_conta_adm=" & getIDConta(CompletaContaComZero(pWorksheet.Cells("D" & x.ToString).Value.ToString(), "N"), True) & ","
                strSql += "conta_adm='" & EscaparSql(pWorksheet.Cells("D" & x.ToString).Value.ToString()) & "',"
                strSql += "conta_lancto='" & EscaparSql(pWorksheet.Cells("E" & x.ToString).Value.ToString()) & "'"
                If Not (blnPlanoUnico) Then
                    strSql += ", id_empresa=" & intIdEmpresa
                End If

                ' Failures here are added to intErros and logged, like those of the first sheet.
                If Not Modulos.classMySQL.Executar(strSql, True, True, 0) Then
                    intErros += 1
                    sw.Write("Erro no SQL: " & strSql & vbCrLf)
                End If

                pWorksheet = Nothing
            Next

        Finally
            ' The writer is closed even when an exception escapes the loops; that exception then
            ' leaves the click handler and the summary message is skipped.
            sw.Close()
        End Try

        If intErros = 0 Then
            MsgBox("De-Para das Transf. p/ Atividades importado com sucesso.", MsgBoxStyle.Information, "Atenção")
        Else
            MsgBox("Houve erros na importação." & vbCrLf & vbCrLf & "Arquivo de log criado: " & strArquivoLog, MsgBoxStyle.Exclamation, "Atenção")
        End If
    End Sub
    ''' <summary>
    ''' Creates a last-level account: grau 7, tipo 'A', and the regulatoria, societaria, ativo and
    ''' conta_empresa flags all set to 1. conta keeps the text given and conta_impressao the
    ''' RemoveZeroConta form. It returns the new id from GetLastInsertID, or 0 when the insert
    ''' fails, which callers cannot tell apart from "not found".
    ''' </summary>
    Private Function IncluirContaNovo(ByVal conta As String, ByVal descricao As String) As Double
        Dim strSql As String = ""
        Dim strContaImpressao As String = RemoveZeroConta(conta)

        strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
        strSql += "id_pc_antigo=0,"
        strSql += "conta='" & EscaparSql(conta) & "',"
        strSql += "conta_impressao='" & EscaparSql(strContaImpressao) & "',"
        strSql += "descricao='" & EscaparSql(descricao) & "',"
        strSql += "grau=7,"
        strSql += "tipo='A',"
        strSql += "regulatoria=1,"
        strSql += "societaria=1,"
        strSql += "ativo=1,"
        strSql += "conta_empresa=1,"
        strSql += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
        strSql += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
        If Not (blnPlanoUnico) Then
            strSql += ",id_empresa=" & intIdEmpresa
        End If

        If Modulos.classMySQL.Executar(strSql, True, True, 0) Then
            Return Modulos.classPrincipal.GetLastInsertID("`" & strBD_PlanoContas & "`.plano_contas")
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Imports the old-to-new mapping from sheet 0, from row 2: A the old formatted code or the
    ''' text "sem anterior", B the new code, C the name, D the grau, E the tipo, F the status and G
    ''' the kind flag. Each row is checked and logged, then either written to plano_contas without
    ''' an old link, or linked to a plano_contas_antigo row that is created when missing, with the
    ''' link set both ways. A joined UPDATE after the loop syncs id_plano_contas again, and frmLog
    ''' opens when any error was counted.
    ''' </summary>
    Private Sub ImportarDePara()
        'Verificar qual foi o tamanho dela anterior
        Dim strSql As String = ""
        Dim pelan As New ExcelFile()
        Dim intErros As Double = 0

        ' The expected length of a new code is the character count of the conta.Mascara value read
        ' from configuracoes; column B codes of any other length are logged.
        Dim intTamanhoConta As Integer = Len(Modulos.classPrincipal.GetValorCampoTabela("valor", "configuracoes", "nome='conta.Mascara'", 21))
        Dim intGrauConta As Integer = 0
        Dim dblIDPC As Double = 0
        ' This suffix is appended to WHERE clauses; with blnPlanoUnico it is empty, so lookups
        ' span all companies.
        Dim strWhereChecar As String = IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, "")

        Dim strArquivoLog As String = Application.StartupPath & "\log_importacao_pc.txt"
        Dim strLinhaLog As String = ""
        If System.IO.File.Exists(strArquivoLog) Then
            System.IO.File.Delete(strArquivoLog)
        End If

        Dim sw As New System.IO.StreamWriter(strArquivoLog, True, System.Text.Encoding.Default)
        Try

            Dim strContaImpressao As String = ""
            Dim strContaFormatada As String = ""
            Dim dblIDContaAntiga As Double = 0
            Dim dblIDPlanoContas As Double = 0
            Dim strTipoConta As String = ""
            Dim strNomeConta As String = ""
            Dim dblVinculado As Double = 0
            Dim strContaTemp As String = ""

            ' Unlike ImportarTransfAtividades, the deletion here runs before the spreadsheet is
            ' loaded, so a file that fails to open leaves the conta_empresa=1 accounts already
            ' removed.
            If Me.cmbTipo.SelectedIndex = 0 Then
                strSql = "delete from `" & strBD_PlanoContas & "`.plano_contas where conta_empresa=1" & strWhereChecar
                Modulos.classMySQL.Executar(strSql, True, True, 0)
                Modulos.classMySQL.Executar("optimize table `" & strBD_PlanoContas & "`.plano_contas", True, True, 0)
                Modulos.classMySQL.Executar("ANALYZE table `" & strBD_PlanoContas & "`.plano_contas", True, True, 0)
            End If

            If LCase(Microsoft.VisualBasic.Right(Me.txtNomeArquivo.Text, 1)) = "x" Then
                pelan.LoadXlsx(Me.txtNomeArquivo.Text, XlsxOptions.PreserveMakeCopy)
            Else
                pelan.LoadXls(Me.txtNomeArquivo.Text)
            End If

            ' Value starts at 1, and each data row adds 1. With 10 rows, rows 2 to 10 take the bar
            ' from 1 to 10, which equals Maximum. Minimum stays 0, so the next import can set Value 0.
            Me.pgb.Value = 1
            Me.pgb.Maximum = pelan.Worksheets(0).Rows.Count
            Me.pgb.Minimum = 0

            'Gravando o Plano de contas pelos dados das colunas
            For intLinha As Integer = 2 To pelan.Worksheets(0).Rows.Count
                ' Cell values are converted implicitly, so a D value that cannot convert to
                ' Integer raises an exception that stops the whole import.
                intGrauConta = pelan.Worksheets(0).Cells("D" & intLinha.ToString).Value
                strTipoConta = pelan.Worksheets(0).Cells("E" & intLinha.ToString).Value

                strNomeConta = pelan.Worksheets(0).Cells("C" & intLinha.ToString).Value
                ' The name is indented by one space per grau level: grau 3 and "CAIXA" give "
                ' CAIXA". This uses the sheet grau, even when chkMascara later recomputes it.
                strNomeConta = strNomeConta.PadLeft(strNomeConta.Length + intGrauConta, " ")
                strContaFormatada = Trim(pelan.Worksheets(0).Cells("A" & intLinha.ToString).Value)

                strContaImpressao = Trim(pelan.Worksheets(0).Cells("B" & intLinha.ToString).Value)
                ' strContaTemp strips zeros from the untrimmed B cell, while strContaImpressao
                ' holds the trimmed text.
                strContaTemp = RemoveZeroConta(pelan.Worksheets(0).Cells("B" & intLinha.ToString).Value)


                ' Setting a MaskedTextBox's Text and reading it back reformats the code through
                ' the mask loaded in Load. grau is then taken from the stripped code, and any grau
                ' below 7 forces tipo to "S".
                If Me.chkMascara.Checked Then
                    'alterando máscara
                    Me.txtConta.Text = strContaImpressao
                    strContaImpressao = Me.txtConta.Text
                    Me.txtContaAntigo.Text = strContaFormatada
                    strContaFormatada = Me.txtContaAntigo.Text

                    strContaTemp = RemoveZeroConta(strContaImpressao)
                    intGrauConta = getGrauConta(strContaTemp)

                    If intGrauConta < 7 Then
                        strTipoConta = "S"
                    End If
                End If

                dblVinculado = 0
                strLinhaLog = ""

                'Aqui vou verificar se a conta Impressao está preenchida, pois se não estiver, vai gerar erro.
                If strContaImpressao.Length = 0 Then
                    strLinhaLog += Format(intLinha, "00000") & " Conta PARA não informada" & vbCrLf
                    intErros += 1
                End If

                'Vamos verificar o tamanho da conta, ela tem de ter o mesmo tamanho anterior. Ex. 9
                If Len(strContaImpressao) <> intTamanhoConta Then
                    strLinhaLog += Format(intLinha, "00000") & " Conta PARA com tamanho incorreto: " & Len(strContaImpressao) & " [ERRO]" & vbCrLf
                    intErros += 1
                End If

                ' A code that RemoveZeroConta leaves at full mask length has no trailing zero
                ' groups to strip, and such a code is expected to be grau 7.
                If Len(RemoveZeroConta(strContaImpressao)) = intTamanhoConta And (intGrauConta <> 7) Then
                    strLinhaLog += Format(intLinha, "00000") & " Conta PARA com tamanho correto porém grau errado. [ERRO]" & vbCrLf
                    intErros += 1
                End If

                ' The tipo is fixed to "A" but the row still counts as an error, so the log and
                ' frmLog are shown for it.
                If intGrauConta = 7 And strTipoConta = "S" Then
                    strLinhaLog += Format(intLinha, "00000") & " Conta PARA com grau 7 e tipo S. [CORRIGIDO] " & vbCrLf
                    strTipoConta = "A"
                    intErros += 1
                End If

                ' The comparison is exact and case-sensitive on the untrimmed column A text.
                If pelan.Worksheets(0).Cells("A" & intLinha.ToString).Value.ToString() = "sem anterior" Then

                    ' getIDConta gets False here, and a non-zero id turns the insert into an
                    ' update of that row.
                    dblIDPC = getIDConta(strContaImpressao, False)
                    If dblIDPC = 0 Then

                        strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
                        strSql += "id_pc_antigo=0,"
                        strSql += "conta='" & EscaparSql(strContaImpressao) & "',"
                        strSql += "conta_impressao='" & EscaparSql(strContaTemp) & "',"
                        strSql += "descricao='" & EscaparSql(strNomeConta) & "',"
                        strSql += "grau=" & intGrauConta & ","
                        strSql += "tipo='" & EscaparSql(strTipoConta) & "',"
                        strSql += "regulatoria=1,"
                        ' In this branch regulatoria is fixed at 1; in the linked branch below it
                        ' comes from column G equal to "R". societaria is 1 only when G is "S",
                        ' and ativo only when F is "ATIVA".
                        strSql += "societaria=" & IIf(pelan.Worksheets(0).Cells("G" & intLinha.ToString).Value = "S", 1, 0) & ","
                        strSql += "ativo=" & IIf(pelan.Worksheets(0).Cells("F" & intLinha.ToString).Value = "ATIVA", 1, 0) & ","
                        strSql += "conta_empresa=1,"
                        strSql += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
                        strSql += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        If Not (blnPlanoUnico) Then
                            strSql += ",id_empresa=" & intIdEmpresa
                        End If

                        ' The result is not checked, so a failed insert or update here adds
                        ' neither an error nor a log line.
                        Modulos.classMySQL.Executar(strSql, True, True, 0)
                    Else
                        strSql = "update `" & strBD_PlanoContas & "`.plano_contas set "
                        strSql += "id_pc_antigo=0,"
                        strSql += "conta='" & EscaparSql(strContaImpressao) & "',"
                        strSql += "conta_impressao='" & EscaparSql(strContaTemp) & "',"
                        strSql += "descricao='" & EscaparSql(strNomeConta) & "',"
                        strSql += "grau=" & intGrauConta & ","
                        strSql += "tipo='" & EscaparSql(strTipoConta) & "',"
                        strSql += "regulatoria=1,"
                        strSql += "societaria=" & IIf(pelan.Worksheets(0).Cells("G" & intLinha.ToString).Value = "S", 1, 0) & ","
                        strSql += "ativo=" & IIf(pelan.Worksheets(0).Cells("F" & intLinha.ToString).Value = "ATIVA", 1, 0) & ","
                        strSql += "conta_empresa=1,"
                        strSql += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
                        strSql += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        If Not (blnPlanoUnico) Then
                            strSql += ",id_empresa=" & intIdEmpresa
                        End If
                        strSql += " where id=" & dblIDPC

                        Modulos.classMySQL.Executar(strSql, True, True, 0)
                    End If

                Else
                    ' Both lookups pass 0 as their last argument, and the code below treats 0 as
                    ' "no row found".
                    dblIDContaAntiga = Modulos.classPrincipal.GetValorCampoTabela("id", "`" & strBD_PlanoContas & "`.plano_contas_antigo", "conta_formatada='" & EscaparSql(strContaFormatada) & "'" & strWhereChecar, 0)
                    dblIDPlanoContas = Modulos.classPrincipal.GetValorCampoTabela("id", "`" & strBD_PlanoContas & "`.plano_contas", "conta='" & EscaparSql(strContaImpressao) & "'" & strWhereChecar, 0)
                    ' Any new code ending in "999" gets the fixed name "AJUSTES NSS", indented by
                    ' grau like the others.
                    If Microsoft.VisualBasic.Right(strContaImpressao, 3) = "999" Then
                        strNomeConta = "AJUSTES NSS"
                        strNomeConta = strNomeConta.PadLeft(strNomeConta.Length + intGrauConta, " ")
                    End If

                    'Se não achou o bendito e tá em vazio, tenta cadastrar um.
                    If dblIDContaAntiga = 0 Then

                        ' A missing old account is created first, so the new account has an
                        ' id_pc_antigo to point to.
                        strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas_antigo set "
                        strSql += "conta_formatada='" & EscaparSql(strContaFormatada) & "',"
                        strSql += "descricao='" & EscaparSql(strNomeConta) & "',"
                        strSql += "grau=" & intGrauConta & ","
                        strSql += "tipo='" & EscaparSql(strTipoConta) & "',"
                        strSql += "ativo=" & IIf(pelan.Worksheets(0).Cells("F" & intLinha.ToString).Value = "ATIVA", 1, 0)
                        If Not (blnPlanoUnico) Then
                            strSql += ",id_empresa=" & intIdEmpresa
                        End If
                        If Modulos.classMySQL.Executar(strSql, True, True, 0) Then
                            'Atribuindo o ID da chave primária da tabela antiga recém criada à variável correspondente.
                            dblIDContaAntiga = Modulos.classPrincipal.GetLastInsertID("`" & strBD_PlanoContas & "`.plano_contas_antigo")
                        Else
                            strLinhaLog += Format(intLinha, "00000") & " Conta DE não incluída: " & strContaFormatada & " [ERRO]" & vbCrLf
                            intErros += 1
                        End If
                    End If

                    ' Every plano_contas row whose conta equals the new code is pointed at the old
                    ' id. When the old insert above failed, that id is 0. The code treats
                    ' dblVinculado still being 0 after this call as no account having been linked,
                    ' and then inserts one.
                    If Not (Modulos.classMySQL.Executar("update `" & strBD_PlanoContas & "`.plano_contas set id_pc_antigo=" & dblIDContaAntiga & " where conta='" & EscaparSql(strContaImpressao) & "'" & strWhereChecar, True, True, dblVinculado)) Then
                        intErros += 1
                    End If

                    If dblVinculado = 0 Then
                        'inserir no pc novo e soh atualizaremos o id_plano_contas mais abaixo
                        strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
                        strSql += "id_pc_antigo=" & dblIDContaAntiga & ","
                        strSql += "conta='" & EscaparSql(strContaImpressao) & "',"
                        strSql += "conta_impressao='" & EscaparSql(strContaTemp) & "',"
                        strSql += "descricao='" & EscaparSql(strNomeConta) & "',"
                        strSql += "grau=" & intGrauConta & ","
                        strSql += "tipo='" & EscaparSql(strTipoConta) & "',"
                        strSql += "regulatoria=" & IIf(pelan.Worksheets(0).Cells("G" & intLinha.ToString).Value = "R", 1, 0) & ","
                        strSql += "societaria=" & IIf(pelan.Worksheets(0).Cells("G" & intLinha.ToString).Value = "S", 1, 0) & ","
                        strSql += "ativo=" & IIf(pelan.Worksheets(0).Cells("F" & intLinha.ToString).Value = "ATIVA", 1, 0) & ","
                        strSql += "conta_empresa=1,"
                        strSql += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
                        strSql += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        If Not (blnPlanoUnico) Then
                            strSql += ",id_empresa=" & intIdEmpresa
                        End If
                        Modulos.classMySQL.Executar(strSql, True, True, 0)

                        'Atribuindo o ID da chave primária da tabela nova criada à variável correspondente.
                        dblIDPlanoContas = Modulos.classPrincipal.GetLastInsertID("`" & strBD_PlanoContas & "`.plano_contas")

                    End If

                    'Agora que o plano de contas está ok, vamos atualizar o plano de contas antigo
                    strSql = "update `" & strBD_PlanoContas & "`.plano_contas_antigo set "
                    strSql += "id_plano_contas=" & Modulos.classPrincipal.SetDoubleMySql(dblIDPlanoContas)
                    strSql += " where id=" & dblIDContaAntiga
                    If Not blnPlanoUnico Then
                        strSql += " and id_empresa=" & intIdEmpresa
                    End If
                    Modulos.classMySQL.Executar(strSql, True, True, 0)

                End If
                Me.pgb.Value += 1
                If strLinhaLog.Length > 0 Then
                    sw.Write(strLinhaLog)
                End If

                ' DoEvents lets the form repaint the progress bar during the loop, and it also
                ' lets other clicks on the form run meanwhile.
                My.Application.DoEvents()
            Next

        Finally
            sw.Close()
        End Try

        'Aqui tem de atualizar a tabela de vinculo novo
        Dim strSQLAtualiza As String = "UPDATE `" & strBD_PlanoContas & "`.plano_contas_antigo pca, `" & strBD_PlanoContas & "`.plano_contas pc " & _
        "SET pca.id_plano_contas = pc.id " & _
        "WHERE pca.id=pc.id_pc_antigo"
        Modulos.classMySQL.Executar(strSQLAtualiza, True, True, 0)

        If intErros = 0 Then
            MsgBox("De-Para do Plano de Contas importado com sucesso.", MsgBoxStyle.Information, "Atenção")
        Else
            MsgBox("Houve erros na importação." & vbCrLf & vbCrLf & "Arquivo de log criado: " & strArquivoLog, MsgBoxStyle.Exclamation, "Atenção")
            ' frmLog opens modeless and owned by this form, so the user can read the log while the
            ' form stays open.
            Dim logDe As New frmLog(strArquivoLog)
            logDe.Show(Me)
        End If
    End Sub
    ''' <summary>
    ''' Imports sheet 0 from row 1, so the first row is read as data. Columns A, B, C and D give
    ''' code, grau, description and tipo, and each row is written with conta_empresa=0. Failures are
    ''' only counted; no log file is written.
    ''' </summary>
    Private Sub ImportarPlanoContas()

        If Me.cmbTipo.SelectedIndex = 0 Then
            ' Completo removes only conta_empresa=0 rows, which are the kind this routine inserts.
            ' Rows with conta_empresa=1 come from ImportarDePara and stay.
            Modulos.classMySQL.Executar("delete from `" & strBD_PlanoContas & "`.plano_contas where conta_empresa=0", True, True, 0)
            Modulos.classMySQL.Executar("optimize table `" & strBD_PlanoContas & "`.plano_contas", True, True, 0)
            Modulos.classMySQL.Executar("ANALYZE table `" & strBD_PlanoContas & "`.plano_contas", True, True, 0)
        End If

        Dim strSql As String = ""
        Dim pelan As New ExcelFile()
        Dim intErros As Double = 0
        If LCase(Microsoft.VisualBasic.Right(Me.txtNomeArquivo.Text, 1)) = "x" Then
            pelan.LoadXlsx(Me.txtNomeArquivo.Text, XlsxOptions.None)
        Else
            pelan.LoadXls(Me.txtNomeArquivo.Text)
        End If

        Me.pgb.Value = 0
        Me.pgb.Maximum = pelan.Worksheets(0).Rows.Count
        Me.pgb.Minimum = 0

        For x As Integer = 1 To pelan.Worksheets(0).Rows.Count
            strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
            ' conta stores the zero-padded form of column A, and conta_impressao the cell as
            ' written.
            strSql += "conta='" & EscaparSql(CompletaContaComZero(pelan.Worksheets(0).Cells("A" & x.ToString).Value, "N")) & "',"
            strSql += "conta_impressao='" & EscaparSql(pelan.Worksheets(0).Cells("A" & x.ToString).Value) & "',"
            strSql += "descricao='" & EscaparSql(pelan.Worksheets(0).Cells("C" & x.ToString).Value) & "',"
            ' When B is empty, grau is left out of the statement, so the column's table default
            ' applies.
            If Not (pelan.Worksheets(0).Cells("B" & x.ToString).Value = Nothing) Then
                strSql += "grau='" & EscaparSql(pelan.Worksheets(0).Cells("B" & x.ToString).Value) & "',"
            End If
            strSql += "tipo='" & EscaparSql(pelan.Worksheets(0).Cells("D" & x.ToString).Value) & "',"
            strSql += "regulatoria=1,"
            strSql += "conta_empresa=0"
            If Not (blnPlanoUnico) Then
                strSql += ",id_empresa=" & intIdEmpresa
            End If

            If Not Modulos.classMySQL.Executar(strSql, True, True, 0) Then
                intErros += 1
            End If

            ' Value starts at 0 and rises once per row, so it ends exactly at Maximum, which is
            ' Rows.Count.
            Me.pgb.Value += 1
        Next

        If intErros = 0 Then
            MsgBox("Plano de Contas importado com sucesso.", MsgBoxStyle.Information, "Atenção")
        Else
            MsgBox("Houve erros na importação.", MsgBoxStyle.Exclamation, "Atenção")
        End If
    End Sub
    ''' <summary>
    ''' Imports the reference chart from sheet 0 starting at row 1. Columns A, B, C and F are used.
    ''' Failures are counted and a message is shown at the end when any occurred.
    ''' </summary>
    Private Sub ImportarPCReferencial()

        ' Completo truncates the whole table when the plan is shared; otherwise it removes only the
        ' current company's rows.
        If Me.cmbTipo.SelectedIndex = 0 Then
            If blnPlanoUnico Then
                Modulos.classMySQL.Executar("truncate `" & strBD_PlanoContas & "`.plano_contas_referencial", True, True, 0)
            Else
                Modulos.classMySQL.Executar("delete from `" & strBD_PlanoContas & "`.plano_contas_referencial where id_empresa=" & intIdEmpresa, True, True, 0)
            End If
        End If

        Dim strSql As String = ""
        Dim intErros As Double = 0
        Dim pelan As New ExcelFile()
        If LCase(Microsoft.VisualBasic.Right(Me.txtNomeArquivo.Text, 1)) = "x" Then
            pelan.LoadXlsx(Me.txtNomeArquivo.Text, XlsxOptions.None)
        Else
            pelan.LoadXls(Me.txtNomeArquivo.Text)
        End If

        Me.pgb.Value = 0
        Me.pgb.Maximum = pelan.Worksheets(0).Rows.Count
        Me.pgb.Minimum = 0

        For x As Integer = 1 To pelan.Worksheets(0).Rows.Count
            strSql = "insert into `" & strBD_PlanoContas & "`.plano_contas_referencial set "
            ' id is written as quoted text from column A, so the server converts it to the
            ' column's type.
            strSql += "id='" & EscaparSql(pelan.Worksheets(0).Cells("A" & x.ToString).Value) & "',"
            strSql += "descricao='" & EscaparSql(pelan.Worksheets(0).Cells("B" & x.ToString).Value) & "',"
            strSql += "observacao='" & EscaparSql(pelan.Worksheets(0).Cells("C" & x.ToString).Value) & "',"
            strSql += "tipo='" & EscaparSql(pelan.Worksheets(0).Cells("F" & x.ToString).Value) & "',"
            strSql += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
            strSql += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
            If Not (blnPlanoUnico) Then
                strSql += ",id_empresa=" & intIdEmpresa
            End If

            If Not Modulos.classMySQL.Executar(strSql, True, True, 0) Then
                intErros += 1
            End If
            Me.pgb.Value += 1
        Next

        ' Success shows no message here, unlike the other import routines.
        If intErros > 0 Then
            MsgBox("Houve erros na importação.", MsgBoxStyle.Exclamation, "Atenção")
        End If
    End Sub
    ''' <summary>
    ''' Nothing and DBNull become an empty string; anything else goes through CStr, so numbers
    ''' follow the current culture's format. Backslashes are doubled because MySQL reads a backslash
    ''' inside a quoted literal as an escape, and quotes are doubled so they stay inside the
    ''' literal: D'ÁGUA\A becomes D''ÁGUA\\A.
    ''' </summary>
    Private Shared Function EscaparSql(ByVal valor As Object) As String
        If valor Is Nothing OrElse TypeOf valor Is DBNull Then
            Return ""
        End If
        Return CStr(valor).Replace("\", "\\").Replace("'", "''")
    End Function
End Class
