Option Strict Off
Imports ADODB
Imports Modulos
Imports System.IO
Imports System.Net

''' <summary>
''' Holds state shared by the routines below. The company id, the plan-of-accounts schema name and
''' the unified-plan flag must be set before any call that scopes rows by company or names that
''' schema, because the SQL builders read these fields directly instead of taking them as
''' parameters.
''' </summary>
Module modLocal

    ''' <summary>
    ''' Company id that is appended as an id_empresa filter or column value whenever blnPlanoUnico
    ''' is False.
    ''' </summary>
    Public intIdEmpresa As Integer
    Public intNegocioEmpresa As Integer
    ''' <summary>
    ''' Schema name placed, in backquotes, before plano_contas, plano_contas_antigo,
    ''' transferencia_atividade, transferencia_atv_soma and plano_contas_referencial. It is also
    ''' part of the main update version key and the replacement for {ctb}.
    ''' </summary>
    Public strBD_PlanoContas As String
    Public intAnoMesAberto As Integer
    Public DataInicialAberto As Date
    Public DataFinalAberto As Date
    ''' <summary>
    ''' When True the plan of accounts is shared, so the generated SQL leaves out the company
    ''' filters and id_empresa columns.
    ''' </summary>
    Public blnPlanoUnico As Boolean
    Public senha_admin As String = "<SENHA_ADMIN>"
    Public senha_nss As String = "nss" & Now.Year.ToString & "*"
    ''' <summary>
    ''' Part of every proxy registry path, so changing it moves all proxy settings to a different
    ''' key.
    ''' </summary>
    Public nomeSistema As String = "CTB.NET"
    ''' <summary>
    ''' Built once, when the module is first initialized, from AutoUpdate.EnderecoServidor. The
    ''' download routines append script file names directly to it.
    ''' </summary>
    Public strWebServicesPath As String = AutoUpdate.EnderecoServidor() & "webservice/"

    '--------------- Funções da classe Config: ------------
    Public Function GetProxyStatus() As Boolean
        ' A missing value returns the default "0" and a missing key returns Nothing, and CBool
        ' turns both into False. A stored DWORD comes back as a number, which CBool treats as True
        ' when it is nonzero.
        Return CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyAtivo", "0"))
    End Function

    Public Function GetProxyHost() As String
        Return CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyHostname", ""))
    End Function

    Public Function GetProxyPort() As String
        Return CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyPort", ""))
    End Function

    Public Function GetProxyUser() As String
        Return CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyUsername", ""))
    End Function

    Public Function GetProxyPass() As String
        ' The stored text passes through classPrincipal.Crypt before it is returned, the same call
        ' SetProxyPass makes before writing.
        Return classPrincipal.Crypt(CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyPassword", "")))
    End Function

    Public Sub SetProxyStatus(ByVal pStatus As Boolean)
        ' Written as a DWORD, so the Boolean is stored as a number that GetProxyStatus converts
        ' back with CBool.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyAtivo", pStatus, Microsoft.Win32.RegistryValueKind.DWord)
    End Sub

    Public Sub SetProxyHost(ByVal pHost As String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyHostname", pHost)
    End Sub

    Public Sub SetProxyPort(ByVal pPort As String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyPort", pPort)
    End Sub

    Public Sub SetProxyUser(ByVal pUser As String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyUsername", pUser)
    End Sub

    Public Sub SetProxyPass(ByVal pPass As String)
        ' The password goes through classPrincipal.Crypt before it is stored, and GetProxyPass
        ' makes the same call when it reads the value.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\New Service System\" & nomeSistema & "\Proxy", "ProxyPassword", classPrincipal.Crypt(pPass))
    End Sub

    '--------------- Funções da classe Utils: ------------
    Public Sub atualizaBancoDeDados(ByVal pFormOwner As Form)
        ' Applies the blocks of update.txt, found in the application folder, whose version is
        ' above the value stored in sistema.versaoBancoDados, while a wait form is on screen. The
        ' form is first shown owned by the caller. If that Show call throws, the main form becomes
        ' the owner instead.
        Dim frm As New Apoio.UI.frmAguarde
        Try
            frm.Show(pFormOwner)
        Catch exs As Exception
            frm.Show(frmPrincipal)
        End Try

        Dim Sql As String = ""
        Dim vNomeArquivoTxt As String = My.Application.Info.DirectoryPath & "\update.txt"
        Dim vLinha As String
        Dim Pegar As Boolean = False
        Dim vNumVersaoSistema As String
        Dim vVersaoAtual As Integer

        ' FreeFile supplies an unused file number, and the FileOpen, LineInput, EOF and FileClose
        ' calls below all address the file through that number.
        Dim vFreeFile As Integer = FreeFile()

        ' An empty stored version means the setting was never written. The setting is then created
        ' with "0", so every block in the file counts as pending.
        vNumVersaoSistema = classPrincipal.GetConfig("sistema.versaoBancoDados", "", Nothing, "")
        If vNumVersaoSistema = "" Then
            vNumVersaoSistema = "0"
            classPrincipal.SetConfig("sistema.versaoBancoDados", "String", "0", "Última atualização do banco de dados")
        End If

        ' Dir returns an empty string when the file is absent. In that case nothing runs and only
        ' the wait form is closed.
        If Dir(vNomeArquivoTxt) <> "" Then
            FileOpen(vFreeFile, vNomeArquivoTxt, OpenMode.Input)

            Do While Not EOF(vFreeFile)
                vLinha = LineInput(vFreeFile)
                vLinha = Trim$(vLinha)
                If Len(vLinha) > 0 Then
                    ' A block opens with a header such as "--- BEG # 0013". The header is nine
                    ' marker characters, one more character, then a four-digit version read from
                    ' position 11, which gives 13 here.
                    If Left$(vLinha, 9) = "--- BEG #" Then
                        vVersaoAtual = CInt(Mid$(vLinha, 11, 4))
                    Else
                        ' Option Strict Off lets the Integer version be compared numerically with
                        ' the stored version string. With a stored version of 12, blocks 12 and
                        ' lower are skipped and block 13 is applied.
                        If vVersaoAtual > vNumVersaoSistema Then
                            If Left$(vLinha, 7) = "--- END" Then
                                If Trim(Sql) <> "" Then
                                    Try
                                        ' Just before execution, {contabil} is replaced by the
                                        ' accounting database name held in
                                        ' integracao.bd.ContabNSS, so the file can target that
                                        ' schema without naming it.
                                        If Sql.Contains("{contabil}") Then
                                            Sql = Replace(Sql, "{contabil}", classPrincipal.GetConfig("integracao.bd.ContabNSS"))
                                        End If
                                        classMySQL.Executar(Sql, True, True)
                                    Catch exs As Exception

                                    End Try
                                    ' The exception is discarded, so the stored version advances
                                    ' past this block even when its last statement failed, and the
                                    ' block is not run on later calls. A block whose last
                                    ' statement was already run by a "/" line reaches "--- END"
                                    ' with an empty buffer, so its number is not stored here.
                                    vNumVersaoSistema = vVersaoAtual
                                    classPrincipal.SetConfig("sistema.versaoBancoDados", "String", vVersaoAtual)
                                End If
                                Pegar = False
                                Sql = ""
                            ElseIf vLinha = "/" And Trim(Sql) <> "" Then
                                Try
                                    If Sql.Contains("{contabil}") Then
                                        Sql = Replace(Sql, "{contabil}", classPrincipal.GetConfig("integracao.bd.ContabNSS"))
                                    End If
                                    classMySQL.Executar(Sql, True, True)
                                Catch exs As Exception

                                End Try
                                Sql = ""
                            Else
                                ' Every other line of a pending block is appended followed by a
                                ' line feed and a carriage return, so multi-line statements keep
                                ' their breaks.
                                Sql &= vLinha & vbLf & vbCr
                            End If
                        End If
                    End If
                End If
            Loop
            FileClose(vFreeFile)
        End If
        frm.Close()
    End Sub

    Public Sub CarregarSetor(ByRef cmb As ComboBox)
        ' The warehouse database name comes from bd.integracao.almox. When it is empty, the combo
        ' is only cleared and stays without items.
        Dim mBD_Almoxarifado As String = classPrincipal.GetConfig("bd.integracao.almox")
        cmb.Items.Clear()
        If mBD_Almoxarifado.Length > 0 Then
            Dim mSQL As String = "select * from " & mBD_Almoxarifado & ".setor"
            Dim mRS As New ADODB.Recordset
            If classMySQL.Consultar(mSQL, mRS, True) Then
                If mRS.RecordCount > 0 Then
                    While Not mRS.EOF
                        ' Each item reads as the id padded to three digits by Format, a dash and
                        ' the description, for example "007 - description".
                        cmb.Items.Add(Format(mRS.Fields("id").Value, "000") & " - " & mRS.Fields("descricao").Value)
                        mRS.MoveNext()
                        Application.DoEvents()
                    End While
                    ' The first setor is selected only when rows came back, so an empty table
                    ' leaves the combo with no selection.
                    cmb.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the id of the nss.sistemas row whose prefixo_tabelas equals the argument and
    ''' returns the first match. A failed query and a missing row both return 0.
    ''' </summary>
    Public Function getIdSistema(ByVal pPrefixoTabelas As String) As Integer
        Dim strSQL As String = ""
        Dim objRsGetId As New ADODB.Recordset

        strSQL = "SELECT `id` "
        strSQL &= "FROM `nss`.`sistemas` "
        strSQL &= "WHERE `prefixo_tabelas` = '" & EscaparSql(pPrefixoTabelas) & "' "

        If classMySQL.Consultar(strSQL, objRsGetId) Then
            If objRsGetId.RecordCount > 0 Then
                Return CInt(objRsGetId.Fields("id").Value)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Checks the two CNPJ check digits. After dots, slashes and dashes are removed, the text must
    ''' be exactly 14 characters long. Any other character stays in the text, and Val reads it as 0.
    ''' </summary>
    Public Function validaCnpj(ByVal cnpj As String) As Boolean
        validaCnpj = False
        cnpj = Replace(Replace(Replace(cnpj, ".", ""), "/", ""), "-", "")
        If Len(cnpj) <> 14 Then Exit Function
        Dim i As Integer, Soma As Long, Dig1 As Integer, Dig2 As Integer
        ' Pass i=5 computes the first check digit over the first 12 characters. Pass i=6 computes
        ' the second over the first 13, because the inner loop runs up to 7+i.
        For i = 5 To 6
            Dim peso As Integer = i
            Soma = 0
            ' Weights start at i, fall by one down to 2, then wrap to 9. The first pass uses
            ' 5,4,3,2,9,8,7,6,5,4,3,2 and the second uses 6,5,4,3,2,9,8,7,6,5,4,3,2.
            For c = 1 To 7 + i
                Soma = Soma + Val(Mid(cnpj, c, 1)) * peso
                peso = IIf(peso > 2, peso - 1, 9)
            Next c
            ' A remainder of 0 or 1 gives the digit 0; any other remainder gives 11 minus the
            ' remainder. For 11222333000181 the first sum is 102, remainder 3, digit 8, and the
            ' second sum is 120, remainder 10, digit 1. Both match the last two characters.
            Soma = Soma Mod 11
            If i = 5 Then Dig1 = IIf(Soma > 1, 11 - Soma, 0)
            If i = 6 Then Dig2 = IIf(Soma > 1, 11 - Soma, 0)
        Next i
        If Dig1 = Val(Mid(cnpj, 13, 1)) And Dig2 = Val(Mid(cnpj, 14, 1)) Then validaCnpj = True
    End Function

    ''' <summary>
    ''' Returns True only when information_schema lists a schema with exactly that name. A failed
    ''' query also returns False.
    ''' </summary>
    Private Function VerificaBancoDeDados(ByVal nome As String) As Boolean
        Dim strSQL As String = "select * from information_schema.schemata where schema_name='" & EscaparSql(nome) & "'"
        Dim objRs As New Recordset
        Dim blnRetorno As Boolean = False

        If classMySQL.Consultar(strSQL, objRs) Then
            If objRs.RecordCount > 0 Then
                blnRetorno = True
            End If
        End If
        Return blnRetorno
    End Function

    ''' <summary>
    ''' Converts decimal hours to text. Minutes are truncated, not rounded, so 1.75 gives "01:45hs"
    ''' and 1.999 gives "01:59hs".
    ''' </summary>
    Public Function formatHoras(ByVal pHoras As Double) As String
        Dim vHoras As Double = Math.Truncate(pHoras)
        Dim vMinutos As Double = pHoras - Math.Truncate(pHoras)

        vMinutos = Math.Truncate(60 * vMinutos)

        ' "###00" pads the hours to at least two digits but lets larger values grow, so 125.5
        ' gives "125:30hs".
        Return Format(vHoras, "###00") & ":" & Format(vMinutos, "00") & "hs"
    End Function

    ''' <summary>
    ''' Reports whether a date falls in an accounting month earlier than the one stored as
    ''' mes_contabil and ano_contabil in the configuracao table of the given database.
    ''' </summary>
    Public Function OrdemBloqueada(ByVal pDataAcoc As Date, ByVal pBdVida As String) As Boolean
        Dim strSQL As String = ""
        Dim objRs As New Recordset
        Dim vMes, vAno As Integer
        Dim vMesAno, vMesAnoData As Integer

        vMes = 0
        vAno = 0

        strSQL = "SELECT "
        ' Two scalar subqueries return both parameters in a single row, so a missing parameter
        ' shows up as a null column rather than as a missing row.
        strSQL &= "  (SELECT `valor` FROM `" & pBdVida & "`.`configuracao` WHERE `parametro` = 'mes_contabil') AS `mes_contabil`, "
        strSQL &= "  (SELECT `valor` FROM `" & pBdVida & "`.`configuracao` WHERE `parametro` = 'ano_contabil') AS `ano_contabil` "

        If classMySQL.Consultar(strSQL, objRs) Then
            If objRs.RecordCount > 0 Then
                vMes = CInt(objRs.Fields("mes_contabil").Value)
                vAno = CInt(objRs.Fields("ano_contabil").Value)
            End If
        End If

        ' Year and month are joined as digits into one yyyymm number, so a single integer
        ' comparison orders the periods. With mes_contabil 3, a date in month 2 of the same year
        ' gives a smaller number and is blocked, while month 3 itself is not. If the query fails,
        ' both values stay 0, the threshold becomes 0 and no date is blocked.
        vMesAno = CInt(Format(vAno, "0000") & Format(vMes, "00"))
        vMesAnoData = CInt(Format(Year(pDataAcoc), "0000") & Format(Month(pDataAcoc), "00"))

        If vMesAnoData < vMesAno Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns, as text, the given column or expression from the first row of the empresa table.
    ''' The argument is written into the select list exactly as passed.
    ''' </summary>
    Public Function BuscarDadosEmpresa(ByVal astrParametro As String) As String
        Dim strSql As String = ""
        Dim objRs As New Recordset
        strSql = "SELECT " & Trim(astrParametro) & " AS valor " _
                 & "FROM empresa "

        If classMySQL.Consultar(strSql, objRs) Then
            With objRs
                If .RecordCount > 0 Then
                    ' A null value becomes "" because DBNull.ToString returns an empty string.
                    BuscarDadosEmpresa = IIf(String.IsNullOrEmpty(.Fields("valor").Value.ToString), "", .Fields("valor").Value.ToString)
                Else
                    BuscarDadosEmpresa = ""
                    MsgBox("Informação da empresa não encontrada. Isto poderá ocasionar problemas no sistema!", MsgBoxStyle.Exclamation, classPrincipal.pstrSistema)
                End If

                ' The recordset is closed after reading. When the row is missing or the query
                ' fails, the user sees a warning and "" is returned.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
        Else
            BuscarDadosEmpresa = ""
            MsgBox("Erro ao buscar parâmetro da empresa!", MsgBoxStyle.Exclamation, classPrincipal.pstrSistema)
        End If
    End Function

    ''' <summary>
    ''' Rewrites a text file, replacing the parameter text inside every line that contains it. With
    ''' a line "host=PARAM", parameter "PARAM" and value "srv", the line becomes "host=srv".
    ''' Matching is by substring, so every occurrence anywhere in the file is replaced.
    ''' </summary>
    Public Sub GravarConfigArquivo(ByVal astrParametro As String, ByVal astrValor As String, ByVal astrNomeArquivo As String)
        Dim ptxt As StreamWriter
        Dim aLista As New ArrayList
        Try

            If File.Exists(astrNomeArquivo) Then
                Using strRead As New StreamReader(astrNomeArquivo)
                    ' The whole file is read into memory before the StreamWriter below reopens the
                    ' same path for writing, which truncates it.
                    aLista.AddRange(File.ReadAllLines(astrNomeArquivo.ToString))
                    strRead.Dispose()
                    strRead.Close()
                End Using
            End If

            ' When the file did not exist, the list is empty, so an empty file is created.
            ptxt = New StreamWriter(astrNomeArquivo)

            For Each a As String In aLista.ToArray
                If InStr(a, astrParametro) > 0 Then
                    ptxt.WriteLine(Replace(a, astrParametro, astrValor))
                Else
                    ptxt.WriteLine(a)
                End If
            Next
            ptxt.Close()

        Catch ex As Exception
            ' Any I/O error shows this message and leaves the file in whatever state the writer
            ' had reached.
            MsgBox("Erro ao gravar arquivo " & astrNomeArquivo & " de configuração local", MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub

    ''' <summary>
    ''' Fills grupo_bp in the accounting database's ctb_plano_contas from ctb_plano_conta_bp in the
    ''' current database.
    ''' </summary>
    Public Sub CompletaBanco()
        Dim mBD_Contab As String = classPrincipal.GetConfig("integracao.bd.ContabNSS")
        Dim stringSql As String

        stringSql = "UPDATE " & mBD_Contab & ".ctb_plano_contas t1, ctb_plano_conta_bp t2"
        stringSql &= " SET t1.grupo_bp = t2.conta_bp"
        ' Rows are matched on the first 13 characters of the account. Only rows whose grupo_bp is
        ' null or empty are filled, so existing values are kept and a rerun leaves them unchanged.
        stringSql &= " WHERE Left(t1.conta, 13) = Left(t2.conta, 13)"
        stringSql &= " AND COALESCE(t1.grupo_bp, '') = ''"
        classMySQL.Executar(stringSql, True, True)
    End Sub

    Public Function CompletaContaComZero(ByVal conta As String, ByVal modelo_plano As String) As String
        Dim Mascara As String
        Dim mConta As String = ""

        ' Modelo "A" selects the mask stored in conta.Mascara.Antigo; any other value selects
        ' conta.Mascara.
        If modelo_plano = "A" Then
            Mascara = classPrincipal.GetConfig("conta.Mascara.Antigo")
        Else
            Mascara = classPrincipal.GetConfig("conta.Mascara")
        End If

        ' The part of the mask beyond the account's length is appended, with its commas turned
        ' into dots. With mask "0.0.0.00.00" and conta "1.2", the result is "1.2.0.00.00". An
        ' account longer than the mask gives Right a negative length, which raises an exception.
        mConta = conta & Replace(Right(Mascara, Len(Mascara) - Len(conta)), ",", ".")
        Return mConta
    End Function

    Public Function FormatarContaImpressao(ByVal pConta As String) As String
        Dim vConta() As String = Split(pConta, ".")
        Dim vNumGrau As Integer = vConta.Length
        Dim A As Integer
        Dim pContaImpressao As String = ""

        For A = vConta.Count - 1 To 0 Step -1
            If Convert.ToInt16(vConta(A)) = 0 Then
                vNumGrau -= 1
            Else
                Exit For
            End If
        Next

        ' vNumGrau now counts the segments up to the last nonzero one, and only those segments are
        ' joined back with dots.
        For A = 0 To vNumGrau - 1
            pContaImpressao &= vConta(A)
            If A < vNumGrau - 1 Then
                pContaImpressao &= "."
            End If
        Next

        Return pContaImpressao
    End Function

    ''' <summary>
    ''' Rebuilds the saldo_diario rows of one month from the diary, one row per account and day.
    ''' ano_mes is a yyyymm number.
    ''' </summary>
    Public Function ProcessarSaldoDiario(ByVal ano_mes As Double, ByRef pgb As ToolStripProgressBar) As Boolean
        Dim sSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim erro As Double = 0
        Dim errof As Double = 0
        Dim vDataIni, vDataFim As Date

        ' The number becomes text; its fifth and sixth characters give the month and its first
        ' four the year. The "01/MM/yyyy" string is then converted to a date using the current
        ' culture, so it is read day first only where the culture orders dates that way.
        vDataIni = "01/" & Mid(ano_mes, 5, 2) & "/" & Mid(ano_mes, 1, 4)
        vDataFim = vDataIni.AddMonths(1).AddDays(-1)

        ' The delete and all the writes below run inside one transaction, so the month's old rows
        ' either give way to the new ones at COMMIT or are restored at ROLLBACK.
        classMySQL.Executar("START TRANSACTION", True, True)

        'deletando o mês para ser reprocessado para não criar o risco de duplicidade dos dados.
        If Not classMySQL.Executar("delete from saldo_diario where anomes=" & ano_mes, True, True) Then
            ' Only a failed delete increments erro, which makes the end of the routine roll back
            ' instead of commit. Failures of the later updates and inserts do not change that
            ' decision.
            erro += 1
        End If

        'processando operações
        Do While vDataIni <= vDataFim
            ' For each day, diary lines are summed per account and side, giving at most one debit
            ' total and one credit total per account.
            sSQL = "SELECT id_conta,conta_formatada,SUM(valor) AS valor,deb_cred, descricao_conta FROM diario_det, diario "
            sSQL &= "WHERE diario.data = '" & Format(vDataIni, "yyyy-MM-dd") & "' AND diario.id=diario_det.id_diario "
            sSQL &= " and id_conta>0 "
            sSQL &= "GROUP BY id_conta, deb_cred"

            If classMySQL.Consultar(sSQL, rs) Then
                If rs.RecordCount > 0 Then
                    While Not rs.EOF
                        sSQL = "update saldo_diario set "
                        sSQL &= IIf(rs.Fields("deb_cred").Value = "D", "debito=debito+", "credito=credito+") & classPrincipal.SetDoubleMySql(rs.Fields("valor").Value) & ","
                        ' A single-table UPDATE in MySQL assigns left to right, so saldo_atual is
                        ' computed from the debito or credito already increased in this same
                        ' statement.
                        sSQL &= "saldo_atual=(saldo_anterior+debito)-credito"
                        sSQL &= " where id_conta=" & rs.Fields("id_conta").Value & " and anomes=" & ano_mes & " and data='" & Format(vDataIni, "yyyy-MM-dd") & "'"

                        ' A zero left in errof after a successful update is taken to mean that no
                        ' row exists yet for that account and day, and one is inserted.
                        If classMySQL.Executar(sSQL, True, True, errof) Then
                            If errof = 0 Then
                                sSQL = "insert into saldo_diario set "
                                sSQL &= "anomes=" & ano_mes & ","
                                sSQL &= "id_conta=" & rs.Fields("id_conta").Value & ","
                                sSQL &= "descricao_conta='" & EscaparSql(rs.Fields("descricao_conta").Value.ToString) & "',"
                                sSQL &= "conta_formatada='" & EscaparSql(rs.Fields("conta_formatada").Value.ToString) & "',"
                                ' A new daily row starts with saldo_anterior 0. If an account has
                                ' a debit of 100 and a credit of 30 on one day, the first total
                                ' inserts the row and the second updates it, ending at saldo_atual
                                ' 70.
                                sSQL &= "saldo_anterior=0,"
                                If rs.Fields("deb_cred").Value = "D" Then
                                    sSQL &= "debito=" & classPrincipal.SetDoubleMySql(rs.Fields("valor").Value) & ","
                                    sSQL &= "credito=0,"
                                Else
                                    sSQL &= "debito=0,"
                                    sSQL &= "credito=" & classPrincipal.SetDoubleMySql(rs.Fields("valor").Value) & ","
                                End If
                                ' In a MySQL INSERT ... SET, an expression may use columns set
                                ' earlier in the list, so saldo_atual uses the debito and credito
                                ' just assigned.
                                sSQL &= "saldo_atual=(saldo_anterior+debito)-credito,"
                                sSQL &= "data='" & Format(vDataIni, "yyyy-MM-dd") & "'"
                                classMySQL.Executar(sSQL, True, True)
                            End If
                        End If
                        rs.MoveNext()
                        Application.DoEvents()
                    End While
                End If
                rs.Close()
            End If
            vDataIni = vDataIni.AddDays(1)
        Loop

        ' The table is optimized after the commit, and only on this path.
        If erro = 0 Then
            ProcessarSaldoDiario = True
            classMySQL.Executar("COMMIT", True, True)
            classMySQL.Executar("optimize table saldo_diario", True, True)
        Else
            ProcessarSaldoDiario = False
            classMySQL.Executar("ROLLBACK", True, True)
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the saldo rows of one period and tipo. It first copies the previous month's closing
    ''' balances as opening balances, then adds the diary totals for a date range. When
    ''' encerramento_anual is set, the rows go to the year's closing period instead of ano_mes.
    ''' </summary>
    Public Sub ProcessarSaldoMensal(ByVal ano_mes As Double, ByRef pgb As ToolStripProgressBar, ByVal tipo As String, ByVal pDt_Inicial As Date, ByVal pDt_Final As Date, ByVal encerramento_anual As Boolean)
        Dim sSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim tmp As String = ""
        Dim vDataIni, vDataFim, vDataIni_Ant As Date

        ' Same derivation as in ProcessarSaldoDiario. vDataIni_Ant is taken before vDataIni can
        ' move, so the balances copied below always come from the month before ano_mes.
        vDataIni = "01/" & Mid(ano_mes, 5, 2) & "/" & Mid(ano_mes, 1, 4)
        vDataIni_Ant = vDataIni.AddMonths(-1)
        vDataFim = vDataIni.AddMonths(1).AddDays(-1)
        ' The closing period is the year of ano_mes followed by "13", that is year times 100 plus
        ' 13, which sorts right after the year's month 12.
        Dim pano_mes_encerramento As Double = CDbl(Left(ano_mes, 4) & "13")

        '=====================================================================================
        'Mudanças no processamento dos saldos conforme check-list da ação 1917
        'Antes do saldo ser reprocessado, é verificado se a data inicial é antes do mês contábil
        'que está para ser reprocessado, pois, as movimentações poderão estar ocorrendo nos
        'meses anteriores também.
        If pDt_Inicial >= vDataIni Then
            ' The start date is the later of the month's first day and pDt_Inicial, so an earlier
            ' pDt_Inicial is ignored. pDt_Final replaces the month's end without any check.
            vDataIni = pDt_Inicial
        End If
        'A data final é a informada na chamada.
        vDataFim = pDt_Final

        '=====================================================================================

        Dim pvalor As Double = 0

        'verifica se é para realizar a soma.
        ' Alterado 16/05/2014 para contemplar corretamente a "soma" do balanço:
        If tipo = "S" Then
            ' The tipo chooses which diary tipos are summed. S takes R and S; F takes R, S and F;
            ' R takes only R; 2 takes R, S and 2. Any other tipo adds no filter, so all diary
            ' tipos are summed.
            tmp &= " and (tipo='R' or tipo='S')"
        ElseIf tipo = "F" Then
            tmp &= " and (tipo='R' or tipo='S' or tipo='F')"
        ElseIf tipo = "R" Then
            tmp &= " and tipo='R'"
        ElseIf tipo = "2" Then
            tmp &= " and (tipo='R' or tipo='S' or tipo='2')"
        End If

        ' Closing runs leave out diary lines whose id_origem is 996.
        If encerramento_anual Then
            tmp &= " and id_origem<>996"
        End If
        ' End of Alterado 16/05/2014 para contemplar corretamente a "soma" do balanço.

        'deletando o mês para ser reprocessado para não criar o risco de duplicidade dos dados.
        classMySQL.Executar("delete from saldo where anomes=" & IIf(encerramento_anual = True, pano_mes_encerramento, ano_mes) & " and tipo='" & tipo & "'", True, True)

        ' The target period is seeded from the previous month's rows of the same tipo, with both
        ' saldo_anterior and saldo_atual set to that month's saldo_atual. Accounts with no row
        ' last month get a row later only if they have movement in the range.
        classMySQL.Executar("insert into saldo (id_conta,conta_formatada,conta_impressao,anomes,saldo_anterior,saldo_atual,tipo) (select id_conta,conta_formatada,conta_impressao," & IIf(encerramento_anual = True, pano_mes_encerramento, ano_mes) & ",saldo_atual,saldo_atual,'" & tipo & "' from saldo where anomes=" & Format(vDataIni_Ant, "yyyyMM") & " and tipo='" & tipo & "')", True, True)

        '=====================================================================================
        'Colocado a instrução a seguir conforme o solicitado no check-list da ação 1917
        'Quando é zerado um saldo de todas as contas, é retirado todos os valores. Ficando o campo null.
        'Estas linhas estão sendo necessárias pois, ao inserir estes valores e retirar a opção de que o campo
        'permite valores null, o campo passa a ter valor nulo zero, também, no campo do derby na tabela saldo.
        'Alguns relatórios utilizam o campo saldocontab com valor nulo zero para desconsiderar as contas nos
        'relatórios. Contas que realmente não zerando o saldo, e outras com valor nulo para exibição de forma correta.
        'As linhas a seguir irá verificar se os campos estão nulo e colocar o valor zerada para realizar o somatório
        'e demais funções do Saldo.
        classMySQL.Executar("update saldo set saldo_anterior = IF(saldo_anterior is null,0,saldo_anterior),debito = IF(debito is null,0,debito),credito = IF(credito is null,0,credito),saldo_atual = IF(saldo_atual is null,0,saldo_atual)", True, True)
        '=====================================================================================

        'processando operações
        sSQL = "SELECT id_conta,conta_formatada,SUM(valor) AS valor,deb_cred FROM diario_det, diario "
        ' BETWEEN makes the date range inclusive at both ends.
        sSQL &= "WHERE diario.data BETWEEN '" & Format(vDataIni, "yyyy-MM-dd") & "' AND '" & Format(vDataFim, "yyyy-MM-dd") & "' AND diario.id=diario_det.id_diario "
        sSQL &= " and id_conta>0 "
        sSQL &= tmp
        sSQL &= " GROUP BY id_conta, deb_cred"

        '=====================================================================================
        If classMySQL.Consultar(sSQL, rs) Then
            If rs.RecordCount > 0 Then
                ' The progress bar advances one step per account-and-side total.
                pgb.Minimum = 0
                pgb.Value = pgb.Minimum
                pgb.Maximum = rs.RecordCount
                While Not rs.EOF
                    pvalor = 0
                    ' Same update-then-insert pattern as the daily routine. The target period is
                    ' the closing period when encerramento_anual is set.
                    sSQL = "update saldo set "
                    sSQL &= IIf(rs.Fields("deb_cred").Value = "D", "debito=debito+", "credito=credito+") & classPrincipal.SetDoubleMySql(rs.Fields("valor").Value) & ","
                    sSQL &= "saldo_atual=(saldo_anterior+debito)-credito"
                    sSQL &= " where id_conta=" & rs.Fields("id_conta").Value & " and anomes=" & IIf(encerramento_anual = True, pano_mes_encerramento, ano_mes) & " and tipo='" & tipo & "'"

                    If classMySQL.Executar(sSQL, True, True, pvalor) Then
                        If pvalor = 0 Then
                            sSQL = "insert into saldo set "
                            sSQL &= "anomes=" & IIf(encerramento_anual = True, pano_mes_encerramento, ano_mes) & ","
                            sSQL &= "id_conta=" & rs.Fields("id_conta").Value & ","
                            sSQL &= "conta_formatada='" & rs.Fields("conta_formatada").Value & "',"
                            sSQL &= "conta_impressao='" & RemoveZeroConta(rs.Fields("conta_formatada").Value) & "',"
                            sSQL &= "saldo_anterior=0,"
                            If rs.Fields("deb_cred").Value = "D" Then
                                sSQL &= "debito=" & classPrincipal.SetDoubleMySql(rs.Fields("valor").Value) & ","
                                sSQL &= "credito=0,"
                            Else
                                sSQL &= "debito=0,"
                                sSQL &= "credito=" & classPrincipal.SetDoubleMySql(rs.Fields("valor").Value) & ","
                            End If
                            sSQL &= "saldo_atual=(saldo_anterior+debito)-credito,"
                            sSQL &= "tipo='" & tipo & "'"

                            classMySQL.Executar(sSQL, True, True)
                        End If
                    End If
                    pgb.Value += 1
                    rs.MoveNext()
                    Application.DoEvents()
                End While
                '=====================================================================================
                'Reinserido a coluna no relatório de Diário para inserir a data do processamento do Saldo para
                'indicar se há movimentações pendentes para processar ou não o saldo.
                sSQL = "update diario_det, diario set "
                ' The stamp is the range's start date and is written on every diary line in the
                ' range, whatever its tipo. It is written only when at least one total was found.
                sSQL &= "data_bmp='" & Format(vDataIni, "yyyy-MM-dd") & "'"
                sSQL &= " WHERE diario.data BETWEEN '" & Format(vDataIni, "yyyy-MM-dd") & "' AND '" & Format(vDataFim, "yyyy-MM-dd") & "' AND diario.id=diario_det.id_diario "

                classMySQL.Executar(sSQL, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds saldo_bmp for one period and tipo. It lists the plan's accounts, copies their saldo
    ''' values, rolls grau 7 amounts up to the higher grau rows, totals the top groups and flags the
    ''' rows to print. Each step reads values the previous step wrote, so their order matters.
    ''' </summary>
    Public Sub ProcessarBMP(ByVal anomes As Double, ByRef pgb As ToolStripProgressBar, ByVal tipo As String)
        Dim sSQL As String = ""
        Dim rs, rs_aux_grau4, rs_aux_grau2, rs_grau1 As New ADODB.Recordset

        Dim va, vd, vc, vs As Decimal

        va = 0
        vd = 0
        vc = 0
        vs = 0

        Dim vPlano As String = ""
        Dim tipoi As String = ""
        ' Prefix lengths of conta_formatada for grau 1 to 6: entry i-1 serves grau i, so grau 1
        ' compares 4 characters, grau 2 compares 6, and so on up to grau 6 with 17.
        Dim vTam() As Integer = {4, 6, 9, 12, 15, 17, 0}
        Dim grau_atual, grau_anterior, valor, i As Integer

        ' Only this period and tipo are cleared, so other periods and tipos in saldo_bmp are kept.
        classMySQL.Executar("delete from saldo_bmp where anomes=" & anomes & " and tipo='" & tipo & "'", True, True)

        'verifica se é para realizar a soma.
        If tipo = "R" Then
            ' The plan flags select the accounts. R takes regulatoria; F also takes fiscal and
            ' societaria; S also takes societaria; any other tipo takes regulatoria, fiscal2 or
            ' societaria.
            vPlano = " and regulatoria=1"
        ElseIf tipo = "F" Then
            vPlano = " and (regulatoria=1 or fiscal=1 or societaria=1)"
        ElseIf tipo = "S" Then
            vPlano = " and (regulatoria=1 or societaria=1)"
        Else
            vPlano = " and (regulatoria=1 or fiscal2=1 or societaria=1)"
        End If

        ' "ativo=ativo" holds for every row whose ativo is not null. Without a unified plan, only
        ' the company's accounts plus tipo S accounts below grau 5 are listed.
        classMySQL.Executar("INSERT INTO saldo_bmp (anomes,id_conta,conta_formatada,conta_impressao,descricao_conta,grau,tipo) (SELECT " & anomes & ",id,conta,conta_impressao,descricao,grau,'" & tipo & "' FROM `" & strBD_PlanoContas & "`.plano_contas WHERE ativo=ativo" & IIf(Not blnPlanoUnico, " and (id_empresa=" & intIdEmpresa & " or (grau<5 and tipo='S'))", "") & vPlano & ")", True, True)

        ' Accounts with no saldo row for this period and tipo keep null values until the next
        ' statement sets them to zero.
        sSQL = "UPDATE saldo_bmp,saldo SET"
        sSQL &= " saldo_bmp.saldo_anterior = saldo.saldo_anterior,"
        sSQL &= " saldo_bmp.debito=saldo.debito,"
        sSQL &= " saldo_bmp.credito=saldo.credito,"
        sSQL &= " saldo_bmp.saldo_atual = saldo.saldo_atual"
        sSQL &= " WHERE saldo_bmp.id_conta = saldo.id_conta And saldo.anomes =" & anomes
        sSQL &= " And saldo.anomes = saldo_bmp.anomes and (saldo.tipo='" & tipo & "' and saldo_bmp.tipo='" & tipo & "')"
        classMySQL.Executar(sSQL, True, True)

        '=====================================================================================
        'Adicionado a linha abaixo conforme o solicitado no check-list da ação 1917
        'Esta linha foi adicionada, pois, poderá conter valores null na tabela saldobmp
        'se o banco de dados tiver sido criado pela opção nextogen conforme modificações no banco de
        'dados para que ao retirar a opção de null permitido do campos, o MySQL atualizava os valores
        'para zero.
        classMySQL.Executar("update saldo_bmp set saldo_anterior = IF(saldo_anterior is null,0,saldo_anterior),debito = IF(debito is null,0,debito),credito = IF(credito is null,0,credito),saldo_atual = IF(saldo_atual is null,0,saldo_atual)", True, True)
        '=====================================================================================

        'Somar grau para ir para o anterior.
        sSQL = "select * from saldo_bmp where anomes=" & anomes & " AND (NOT ISNULL(saldo_anterior) OR NOT ISNULL(debito) OR NOT ISNULL(credito) OR NOT ISNULL(saldo_atual)) and tipo='" & tipo & "' order by conta_formatada,grau"
        grau_atual = 0
        grau_anterior = 0
        tipoi = ""
        valor = 0

        If classMySQL.Consultar(sSQL, rs) Then
            If rs.RecordCount > 0 Then
                pgb.Value = 0
                pgb.Minimum = pgb.Value
                pgb.Maximum = rs.RecordCount
                'move até ao ultimo registro.
                rs.MoveLast()
                'varrer de baixo para cima.
                Do While Not rs.BOF
                    ' Rows are sorted by conta_formatada then grau and read from the end. Grau 7
                    ' rows are therefore met before the higher-level row that precedes them, and
                    ' their amounts build up in va, vd, vc and vs.
                    grau_atual = rs.Fields("grau").Value

                    If grau_atual = 7 Then
                        va += rs.Fields("saldo_anterior").Value
                        vd += rs.Fields("debito").Value
                        vc += rs.Fields("credito").Value
                        vs += rs.Fields("saldo_atual").Value
                    Else
                        If va <> 0 Or vd <> 0 Or vc <> 0 Or vs <> 0 Then
                            ' When a row above grau 7 is reached with pending amounts, they are
                            ' added to the rows of each grau i, from this row's grau down to 1,
                            ' whose conta_formatada starts with the first vTam(i-1) characters of
                            ' this row's conta_impressao. For a grau 3 row the prefixes are 9, 6
                            ' and 4 characters long.
                            For i = grau_atual To 1 Step -1
                                sSQL = "update saldo_bmp set "
                                sSQL &= "saldo_anterior=saldo_anterior+" & classPrincipal.SetDoubleMySql(va) & ","
                                sSQL &= "debito=debito+" & classPrincipal.SetDoubleMySql(vd) & ","
                                sSQL &= "credito=credito+" & classPrincipal.SetDoubleMySql(vc) & ","
                                sSQL &= "saldo_atual=saldo_atual+" & classPrincipal.SetDoubleMySql(vs)
                                sSQL &= " where grau=" & i & " and mid(conta_formatada,1," & vTam(i - 1) & ")='" & Mid(rs.Fields("conta_impressao").Value, 1, vTam(i - 1)) & "'"
                                sSQL &= " and tipo='" & tipo & "'"
                                sSQL &= " and anomes=" & anomes
                                classMySQL.Executar(sSQL, True, True)
                            Next
                            ' Amounts are posted only when at least one of them is nonzero, and
                            ' are then cleared so the next group of grau 7 rows starts from zero.
                            va = 0
                            vd = 0
                            vc = 0
                            vs = 0
                        End If
                    End If

                    grau_anterior = rs.Fields("grau").Value

                    pgb.Value += 1
                    rs.MovePrevious()
                    Application.DoEvents()
                Loop
            End If
            rs.Close()

            'somar todos os grau-2 (saldos das 9 contas principais)
            'pegar todos os grau-2 do arquivo, para depois seguir para os somatórios.
            sSql = "select conta_impressao from saldo_bmp where anomes=" & anomes & " and length(conta_impressao)=" & 2
            ' Each row whose conta_impressao has two characters is then overwritten, not added to,
            ' with the sum of the rows whose conta_formatada starts with that code and whose
            ' conta_impressao has four characters.
            sSql &= " and tipo='" & tipo & "' ORDER BY conta_impressao"
            If classMySQL.Consultar(sSql, rs) Then
                While Not rs.EOF
                    ' SUM returns one row even when nothing matches, holding nulls, so the null
                    ' checks decide whether there is anything to write.
                    sSql = "select sum(saldo_anterior) saldo_anterior, sum(debito) debito, sum(credito) credito, sum(saldo_atual) saldo_atual from saldo_bmp where anomes=" & anomes & " and "
                    sSql &= "left(conta_formatada,2)=" & rs.Fields("conta_impressao").Value & " and length(conta_impressao)=4"
                    sSql &= " and tipo='" & tipo & "'"
                    If classMySQL.Consultar(sSql, rs_aux_grau2) Then
                        ' Only non-null sums go into the SET list. Each is followed by a comma
                        ' except saldo_atual, which is always written last.
                        If Not IsDBNull(rs_aux_grau2.Fields("saldo_anterior").Value) Or Not IsDBNull(rs_aux_grau2.Fields("debito").Value) Or Not IsDBNull(rs_aux_grau2.Fields("credito").Value) Or Not IsDBNull(rs_aux_grau2.Fields("saldo_atual").Value) Then
                            sSql = "update saldo_bmp set "
                            If Not IsDBNull(rs_aux_grau2.Fields("saldo_anterior").Value) Then sSql &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(CDbl(rs_aux_grau2.Fields("saldo_anterior").Value)) & ","
                            If Not IsDBNull(rs_aux_grau2.Fields("debito").Value) Then sSql &= "debito=" & classPrincipal.SetDoubleMySql(CDbl(rs_aux_grau2.Fields("debito").Value)) & ","
                            If Not IsDBNull(rs_aux_grau2.Fields("credito").Value) Then sSql &= "credito=" & classPrincipal.SetDoubleMySql(CDbl(rs_aux_grau2.Fields("credito").Value)) & ","
                            If Not IsDBNull(rs_aux_grau2.Fields("saldo_atual").Value) Then sSql &= "saldo_atual=" & classPrincipal.SetDoubleMySql(CDbl(rs_aux_grau2.Fields("saldo_atual").Value))
                            sSql &= " where conta_impressao='" & rs.Fields("conta_impressao").Value & "' and anomes=" & anomes
                            sSql &= " and tipo='" & tipo & "'"
                        End If
                        classMySQL.Executar(sSql, True, True)
                        rs_aux_grau2.Close()
                    End If

                    rs.MoveNext()
                    Application.DoEvents()
                End While
                rs.Close()
            End If

            'somar os somatórios.
            For i = 1 To 7
                ' For the top digits 1 to 7, the row whose conta_impressao is that digit is
                ' overwritten with the total of the four-character rows whose conta_formatada
                ' starts with it.
                sSql = "select sum(saldo_anterior) saldo_anterior, sum(debito) debito, sum(credito) credito, sum(saldo_atual) saldo_atual from saldo_bmp where anomes=" & anomes & " and "
                sSql &= "left(conta_formatada,1)=" & i & " and length(conta_impressao)=4"
                sSql &= " and tipo='" & tipo & "'"
                If classMySQL.Consultar(sSql, rs) Then
                    If Not (IsDBNull(rs.Fields("saldo_anterior").Value) And IsDBNull(rs.Fields("debito").Value) And IsDBNull(rs.Fields("credito").Value) And IsDBNull(rs.Fields("saldo_atual").Value)) Then
                        sSql = "update saldo_bmp set "
                        If Not IsDBNull(rs.Fields("saldo_anterior").Value) Then sSql &= "saldo_anterior=" & classPrincipal.SetDoubleMySql(rs.Fields("saldo_anterior").Value) & ","
                        If Not IsDBNull(rs.Fields("debito").Value) Then sSql &= "debito=" & classPrincipal.SetDoubleMySql(rs.Fields("debito").Value) & ","
                        If Not IsDBNull(rs.Fields("credito").Value) Then sSql &= "credito=" & classPrincipal.SetDoubleMySql(rs.Fields("credito").Value) & ","
                        If Not IsDBNull(rs.Fields("saldo_atual").Value) Then sSql &= "saldo_atual=" & classPrincipal.SetDoubleMySql(rs.Fields("saldo_atual").Value)
                        sSql &= " where conta_impressao='" & i & "' and anomes=" & anomes
                        sSql &= " and tipo='" & tipo & "'"
                        sSql &= " and anomes=" & anomes
                        classMySQL.Executar(sSql, True, True)
                    End If
                End If
                rs.Close()
            Next

            pgb.Value = 0
            pgb.Minimum = pgb.Value
            'para todas as contas (sem grau) acima do grau 7 imprimir=1.
            sSql = "SELECT LEFT(conta_impressao," & vTam(5) & ") as conta_impressao FROM saldo_bmp WHERE grau=7 and anomes=" & anomes & " AND (saldo_anterior<>0 OR debito<>0 OR credito<>0 OR saldo_atual<>0) and tipo='" & tipo & "' GROUP BY LEFT(conta_impressao," & vTam(5) & ")"
            ' Lists the distinct 17-character prefixes of grau 7 rows that hold any nonzero value.
            ' Each prefix then marks the rows above it for printing.
            If classMySQL.Consultar(sSql, rs) Then
                If rs.RecordCount > 0 Then
                    pgb.Maximum = rs.RecordCount
                    While Not rs.EOF
                        ' For each prefix, rows of grau 6 down to 1 whose conta_formatada starts
                        ' with the matching vTam length of the prefix get imprimir=1.
                        For i = 6 To 1 Step -1
                            sSql = "update saldo_bmp set imprimir=1 where grau=" & i & " and mid(conta_formatada,1," & vTam(i - 1) & ")='" & Mid(rs.Fields("conta_impressao").Value, 1, vTam(i - 1)) & "'"
                            sSql &= " and tipo='" & tipo & "'"
                            sSql &= " and anomes=" & anomes
                            classMySQL.Executar(sSql, True, True)
                        Next

                        ' Grau 1 rows whose conta_impressao equals the first 4, 3, 2 or 1
                        ' characters of the prefix are flagged too, so a prefix starting "1234"
                        ' flags "1234", "123", "12" and "1".
                        For i = 4 To 1 Step -1
                            sSql = "update saldo_bmp set imprimir=1 where grau=1 and conta_impressao='" & Mid(rs.Fields("conta_impressao").Value, 1, i) & "'"
                            sSql &= " and tipo='" & tipo & "'"
                            sSql &= " and anomes=" & anomes
                            classMySQL.Executar(sSql, True, True)
                        Next

                        pgb.Value += 1
                        rs.MoveNext()
                        Application.DoEvents()
                    End While
                End If
            End If
        End If

        ' The completion message appears even when the first select failed and only the initial
        ' delete, insert and updates ran.
        MsgBox("Processamento concluído.", MsgBoxStyle.Information, "Fim")
    End Sub

    Public Sub GravarSaldoDiario(ByVal id_conta As Double, ByVal data As Date)
        ' Finds the latest saldo_diario row of the account dated on or before the given date.
        Dim sql As String = "select id,data,saldo_atual from saldo_diario where id_conta=" & id_conta & " and data<='" & Format(data, "yyyy-MM-dd") & "' order by data desc limit 1"
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset

        If classMySQL.Consultar(sql, rs1, True) Then
            If rs1.RecordCount > 0 Then
                'se a data do último lançamento é igual ao data informado significa que já teve um saldo_diario migrado
                If rs1.Fields("data").Value = data Then
                    sql = "update saldo_diario set "
                    sql &= "debito="
                    sql &= "credito="
                    sql &= "saldo_atual=(saldo_anterior+debito)-credito"
                    sql &= " where id=" & rs1.Fields("id").Value

                    classMySQL.Executar(sql, True, True)
                Else
                    sql = "insert into saldo_diario set "
                End If
            Else
                sql &= "insert into saldo_diario set "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the printed form of an account by dropping the trailing segments whose Val is 0,
    ''' then, for a four-character result, dropping trailing zero characters.
    ''' </summary>
    Public Function RemoveZeroConta(ByVal conta As String) As String
        Dim vConta() As String = Split(conta, ".")
        Dim A As Integer
        Dim pContaImpressao As String = ""

        ' Val reads non-numeric text as 0, so a trailing segment of letters is dropped just like
        ' "00".
        For A = vConta.Length - 1 To 0 Step -1
            If Val(vConta(A)) = 0 Then
                vConta(A) = Nothing
            Else
                Exit For
            End If
        Next

        ' In VB a string compared with Nothing is treated as compared with "", so empty segments
        ' anywhere are skipped too: "1..2" joins as "1.2".
        For A = 0 To vConta.Length - 1
            If vConta(A) <> Nothing Then
                pContaImpressao &= vConta(A) & "."
            End If
        Next

        If pContaImpressao.Length > 0 Then
            pContaImpressao = Left(pContaImpressao, pContaImpressao.Length - 1)
        End If

        ' A four-character result loses its trailing zero characters: "1.20.0" becomes "1.20" and
        ' then "1.2", and "1020" becomes "102".
        If Len(pContaImpressao) = 4 Then
            For A = pContaImpressao.Length To 1 Step -1
                If Val(Mid(pContaImpressao, A, 1)) = 0 Then
                    pContaImpressao = Left(pContaImpressao, pContaImpressao.Length - 1)
                Else
                    Exit For
                End If
            Next
        End If

        Return pContaImpressao
    End Function

    Public Function getGrauConta(ByVal conta_formatada As String)
        Dim pConta As String = RemoveZeroConta(conta_formatada)
        Dim pContaSplit As Object = Split(pConta, ".")
        Return UBound(pContaSplit) + 1
    End Function

    ''' <summary>
    ''' Looks up the id in plano_contas_antigo by conta_formatada. Returns 0 when the query fails,
    ''' nothing matches or the id is null.
    ''' </summary>
    Public Function getIDContaAntigo(ByVal conta_formatada As String, Optional ByVal ConsideraWhereEmpresa As Boolean = True) As Double
        Dim vReturn As Double = 0
        Dim vGrau As Integer = getGrauConta(conta_formatada)
        Dim Sql As String = "select id from `" & strBD_PlanoContas & "`.plano_contas_antigo where conta_formatada='" & EscaparSql(conta_formatada) & "'"

        ' The id_empresa filter is added only for grau 7 accounts, and only when
        ' ConsideraWhereEmpresa is True and the plan is not unified. Accounts of other grau match
        ' across companies.
        If vGrau = 7 Then
            Sql &= IIf(ConsideraWhereEmpresa, IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, ""), "")
        End If
        Dim rs1 As New ADODB.Recordset
        If classMySQL.Consultar(Sql, rs1, True) Then
            If rs1.RecordCount > 0 Then
                If Not IsDBNull(rs1.Fields("id").Value) Then
                    vReturn = CDbl(rs1.Fields("id").Value)
                End If
            End If
        End If

        Return vReturn
    End Function

    ''' <summary>
    ''' Same lookup as getIDContaAntigo, but on plano_contas.conta, with the same grau 7 company
    ''' filter and 0 when there is no result.
    ''' </summary>
    Public Function getIDConta(ByVal conta_formatada As String, Optional ByVal ConsideraWhereEmpresa As Boolean = True) As Double
        Dim vReturn As Double = 0
        Dim vGrau As Integer = getGrauConta(conta_formatada)
        Dim Sql As String = "select id from `" & strBD_PlanoContas & "`.plano_contas where conta='" & EscaparSql(conta_formatada) & "'"

        If vGrau = 7 Then
            Sql &= IIf(ConsideraWhereEmpresa, IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, ""), "")
        End If
        Dim rs1 As New ADODB.Recordset
        If classMySQL.Consultar(Sql, rs1, True) Then
            If rs1.RecordCount > 0 Then
                If Not IsDBNull(rs1.Fields("id").Value) Then
                    vReturn = CDbl(rs1.Fields("id").Value)
                End If
            End If
        End If

        Return vReturn
    End Function

    Public Sub CarregarUsuario(ByRef cmb As ComboBox)
        Dim mSQL As String = "select id, nome from nss.usuarios"

        Dim mRS As New ADODB.Recordset
        cmb.Items.Clear()
        ' This first item is present even when the query fails. User items follow as the id padded
        ' to three digits, a dash and the name.
        cmb.Items.Add("XXX - Todos")
        If classMySQL.Consultar(mSQL, mRS, True) Then
            If mRS.RecordCount > 0 Then

                While Not mRS.EOF
                    cmb.Items.Add(Format(mRS.Fields("id").Value, "000") & " - " & mRS.Fields("nome").Value.ToString)
                    mRS.MoveNext()
                    Application.DoEvents()
                End While
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces placeholders in the text box with data from the diary entry id_lancto, taken from
    ''' the first row of the diary-detail join.
    ''' </summary>
    Public Sub SubstituirCampoChave(ByRef txt As TextBox, ByVal id_lancto As Double)
        Dim sSql As String = "select * from diario,diario_det where diario.id=diario_det.id_diario and diario.id=" & id_lancto
        Dim rs As New ADODB.Recordset

        Dim ptxt As String = txt.Text

        If classMySQL.Consultar(sSql, rs) Then
            If rs.RecordCount > 0 Then
                Dim vData As Date = rs.Fields("data").Value
                ' [DATA_COMPLETA] becomes dd/MM/yyyy, [DATA_MESANO] becomes MM/yyyy, and
                ' [DATA_ANTERIOR] becomes the same day one month earlier. When no row is found,
                ' the text is written back unchanged.
                ptxt = Replace(ptxt, "[DATA_COMPLETA]", Format(vData, "dd/MM/yyyy"))
                ptxt = Replace(ptxt, "[DATA_MESANO]", Format(vData, "MM/yyyy"))
                ptxt = Replace(ptxt, "[DESC_CONTA]", rs.Fields("descricao_conta").Value.ToString)
                ' "Standard" formats the value with thousands separators and two decimals in the
                ' current culture, and "R$ " is put in front.
                ptxt = Replace(ptxt, "[VALOR]", "R$ " & Format(rs.Fields("valor").Value, "Standard"))
                ptxt = Replace(ptxt, "[DATA_ANTERIOR]", Format(vData.AddMonths(-1), "dd/MM/yyyy"))
            End If
        End If

        txt.Text = ptxt
    End Sub

    Public Function GetQtdeLanctosDiario(ByVal pIdConta As Integer) As Integer
        Dim strSQL As String = ""
        Dim objRs As New Recordset

        strSQL = "SELECT COUNT(`id_conta`) AS `qtde` "
        strSQL &= "FROM `diario_det` "
        strSQL &= "WHERE `id_conta` = " & pIdConta & " "

        ' COUNT always returns one row, so the field is read without a row check. A failed query
        ' returns 0.
        If classMySQL.Consultar(strSQL, objRs) Then
            Return CInt(objRs.Fields("qtde").Value)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same block-update procedure as atualizaBancoDeDados, but it reads update_main.txt and
    ''' replaces {ctb} with strBD_PlanoContas. strBD_PlanoContas must be set before the call.
    ''' </summary>
    Public Sub atualizaBancoDeDadosPrincipal(ByVal pFormOwner As Form)
        Dim frm As New Apoio.UI.frmAguarde
        Try
            frm.Show(pFormOwner)
        Catch exs As Exception
            frm.Show(frmPrincipal)
        End Try

        Dim Sql As String = ""
        Dim vNumArquivoTxt As String = My.Application.Info.DirectoryPath & "\update_main.txt"
        Dim vLinha As String
        Dim Pegar As Boolean = False
        Dim vNumVersaoSistema As String
        Dim vVersaoAtual As Integer

        Dim vFreeFile As Integer = FreeFile()


        ' The version key embeds the schema name, so each plan schema keeps its own update level;
        ' a schema "x" uses sistema.CTB.x.versaoBancoDados.
        vNumVersaoSistema = classPrincipal.GetConfigPrincipal("sistema.CTB." & strBD_PlanoContas & ".versaoBancoDados")
        If vNumVersaoSistema = "" Then
            vNumVersaoSistema = "0"
            classPrincipal.SetConfigPrincipal("sistema.CTB." & strBD_PlanoContas & ".versaoBancoDados", "0", "Última atualização do banco de dados")
        End If

        If Dir(vNumArquivoTxt) <> "" Then
            FileOpen(vFreeFile, vNumArquivoTxt, OpenMode.Input)

            Do While Not EOF(vFreeFile)
                vLinha = LineInput(vFreeFile)
                vLinha = Trim$(vLinha)
                If Len(vLinha) > 0 Then
                    If Left$(vLinha, 9) = "--- BEG #" Then
                        vVersaoAtual = CInt(Mid$(vLinha, 11, 4))
                    Else
                        If vVersaoAtual > vNumVersaoSistema Then
                            If Left$(vLinha, 7) = "--- END" Then
                                If Trim(Sql) <> "" Then
                                    Try
                                        If Sql.Contains("{ctb}") Then
                                            Sql = Replace(Sql, "{ctb}", strBD_PlanoContas)
                                        End If
                                        classMySQL.Executar(Sql, True, True)
                                    Catch exs As Exception

                                    End Try
                                    vNumVersaoSistema = vVersaoAtual
                                    classPrincipal.SetConfigPrincipal("sistema.CTB." & strBD_PlanoContas & ".versaoBancoDados", vVersaoAtual)
                                End If
                                Pegar = False
                                Sql = ""
                            ElseIf vLinha = "/" And Trim(Sql) <> "" Then
                                Try
                                    If Sql.Contains("{ctb}") Then
                                        Sql = Replace(Sql, "{ctb}", strBD_PlanoContas)
                                    End If
                                    classMySQL.Executar(Sql, True, True)
                                Catch exs As Exception

                                End Try
                                Sql = ""
                            Else
                                Sql &= vLinha & vbLf & vbCr
                            End If
                        End If
                    End If
                End If
            Loop
            FileClose(vFreeFile)
        End If
        frm.Close()
    End Sub

    ''' <summary>
    ''' Downloads the activity-transfer definitions and their sum links from the web service and
    ''' rebuilds transferencia_atividade and transferencia_atv_soma, adding missing accounts to the
    ''' plan along the way.
    ''' </summary>
    Public Sub UpdateTransfAtividades()
        Dim strSQL As String = ""
        Dim vChaveConta As String = ""
        Dim vIdContaDeb, vIdContaCred As Double
        vIdContaDeb = 0
        vIdContaCred = 0

        Dim vNumRegistro As String = ""
        Dim vNumConta As String = ""
        Dim vDescricao As String = ""
        Dim vGrau As String = ""
        Dim vContaDeb As String = ""
        Dim vCtaImpresDeb As String = ""
        Dim vContaCred As String = ""
        Dim vCtaImpresCred As String = ""
        Dim vDescTransf As String = ""
        Dim vContaAdm As String = ""
        Dim vContaLcto As String = ""
        Dim vCliente As System.Net.WebClient = New System.Net.WebClient()

        Dim vItens() As String
        Dim vSubItens() As String
        Dim vItensSoma() As String
        Dim vSubItensSoma() As String
        Dim objRs As New ADODB.Recordset

        Try
            ' Both responses are lists separated by "|", and each item holds fields separated by
            ' ";".
            vItens = Split(vCliente.DownloadString(strWebServicesPath & "ws_ctb_transf_atividade.php"), "|")
            vItensSoma = Split(vCliente.DownloadString(strWebServicesPath & "ws_ctb_transf_atv_soma.php"), "|")

            If vItens.Length > 0 Then
                ' ReDim Preserve drops the last element, which is the text after the final "|". An
                ' empty response splits into one empty element and therefore ends with length 0.
                ReDim Preserve vItens(vItens.Length - 2)
            End If
            If vItensSoma.Length > 0 Then
                ReDim Preserve vItensSoma(vItensSoma.Length - 2)
            End If

            'Se não tem registros retorna
            If vItens.Length = 0 Then
                ' With no items the method returns before anything is deleted, so the existing
                ' definitions are kept.
                Exit Sub
            End If

            ' Apaga tabelas de "Transferência para Atividades"
            strSQL = "delete from `" & strBD_PlanoContas & "`.transferencia_atividade" & IIf(blnPlanoUnico = False, " where id_empresa=" & intIdEmpresa, "")
            classMySQL.Executar(strSQL, True, True)

            strSQL = "delete from `" & strBD_PlanoContas & "`.transferencia_atv_soma" & IIf(blnPlanoUnico = False, " where id_empresa=" & intIdEmpresa, "")
            classMySQL.Executar(strSQL, True, True)

            ' Each item needs nine fields. Fewer fields raise an exception, which ends the whole
            ' update in the error message below.
            For i As Integer = 0 To vItens.Length - 1
                vSubItens = Split(vItens(i), ";")
                vNumRegistro = vSubItens(0)
                vNumConta = UCase(vSubItens(1)).Trim
                vDescricao = UCase(vSubItens(2)).Trim
                vGrau = UCase(vSubItens(3)).Trim
                vContaDeb = UCase(vSubItens(4)).Trim
                vCtaImpresDeb = UCase(vSubItens(5)).Trim
                vContaCred = UCase(vSubItens(6)).Trim
                vCtaImpresCred = UCase(vSubItens(7)).Trim
                vDescTransf = UCase(vSubItens(8)).Trim

                'Inclui a conta no plano de contas, se ainda não existir
                strSQL = "select id from `" & strBD_PlanoContas & "`.plano_contas where conta_impressao='" & EscaparSql(vNumConta) & "'"
                If classMySQL.Consultar(strSQL, objRs, True) Then
                    If objRs.RecordCount <= 0 Then
                        strSQL = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
                        strSQL &= "conta='" & EscaparSql(vNumRegistro) & "',"
                        strSQL &= "conta_impressao='" & EscaparSql(vNumConta) & "',"
                        strSQL &= "descricao='" & EscaparSql(vDescricao) & "',"
                        ' Option Strict Off compares the grau text with 7 numerically, so "7"
                        ' creates a tipo "A" account and any other grau a tipo "S" account.
                        strSQL &= "tipo='" & IIf(vGrau = 7, "A", "S") & "',"
                        strSQL &= "grau=" & CInt(vGrau) & ","
                        strSQL &= "regulatoria=1,"
                        strSQL &= "ativo=1,"
                        strSQL &= "id_usuario=" & classPrincipal.usuario.id & ","
                        strSQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        If blnPlanoUnico = False Then
                            strSQL &= ",id_empresa=" & intIdEmpresa
                        End If
                        classMySQL.Executar(strSQL, True, True)
                    End If
                    objRs.Close()
                End If

                'Busca a conta no plano de contas e grava a transferência.
                strSQL = "select id, conta,conta_impressao, descricao from `" & strBD_PlanoContas & "`.plano_contas where conta_impressao='" & EscaparSql(vNumConta) & "'"
                ' The account is read back by conta_impressao, whether it already existed or was
                ' just inserted, to fill the transfer row.
                If classMySQL.Consultar(strSQL, objRs, True) Then
                    If objRs.RecordCount > 0 Then
                        strSQL = "insert into `" & strBD_PlanoContas & "`.transferencia_atividade set "
                        strSQL &= "id_conta=" & objRs.Fields("id").Value & ","
                        strSQL &= "conta='" & EscaparSql(objRs.Fields("conta").Value.ToString) & "',"
                        strSQL &= "conta_impressao='" & EscaparSql(objRs.Fields("conta_impressao").Value.ToString) & "',"
                        strSQL &= "descricao='" & EscaparSql(objRs.Fields("descricao").Value.ToString) & "',"
                        strSQL &= "grau=" & getGrauConta(objRs.Fields("conta_impressao").Value) & ","

                        'Verifica Conta para Débito
                        vIdContaDeb = getIDConta(vContaDeb, IIf(blnPlanoUnico = False, True, False))
                        If vIdContaDeb = 0 Then
                            vIdContaDeb = IncluirContaNovo(vContaDeb, "Transferência para Atividades")
                        End If
                        strSQL &= "id_conta_debito=" & vIdContaDeb & ","
                        strSQL &= "conta_debito='" & EscaparSql(vContaDeb) & "',"
                        strSQL &= "conta_impressao_debito='" & EscaparSql(vCtaImpresDeb) & "',"

                        'Verifica Conta para Crédito
                        vIdContaCred = getIDConta(vContaCred, IIf(blnPlanoUnico = False, True, False))
                        If vIdContaCred = 0 Then
                            vIdContaCred = IncluirContaNovo(vContaCred, "Transferência para Atividades")
                        End If
                        strSQL &= "id_conta_credito=" & vIdContaCred & ","
                        strSQL &= "conta_credito='" & EscaparSql(vContaCred) & "',"
                        strSQL &= "conta_impressao_credito='" & EscaparSql(vCtaImpresCred) & "',"
                        strSQL &= "descricao_transferencia='" & EscaparSql(vDescTransf) & "'"

                        If blnPlanoUnico = False Then
                            strSQL &= ", id_empresa=" & intIdEmpresa
                        End If
                        classMySQL.Executar(strSQL, True, True)
                    End If
                    objRs.Close()
                End If
                Application.DoEvents()
            Next

            For i As Integer = 0 To vItensSoma.Length - 1
                vSubItensSoma = Split(vItensSoma(i), ";")
                vContaAdm = UCase(vSubItensSoma(0)).Trim
                vContaLcto = UCase(vSubItensSoma(1)).Trim

                'Carrega tabela Soma de Transferência p/ Atividades.
                strSQL = "insert into `" & strBD_PlanoContas & "`.transferencia_atv_soma set "
                ' The administrative account is padded with the mask that modelo "N" selects
                ' before its id is looked up, and 0 is stored when it is not found. Each sum item
                ' needs two fields.
                strSQL &= "id_conta_adm=" & getIDConta(CompletaContaComZero(vContaAdm, "N"), True) & ","
                strSQL &= "conta_adm='" & EscaparSql(vContaAdm) & "',"
                strSQL &= "conta_lancto='" & EscaparSql(vContaLcto) & "'"
                If blnPlanoUnico = False Then
                    strSQL &= ", id_empresa=" & intIdEmpresa
                End If
                classMySQL.Executar(strSQL, True, True)
            Next
            MsgBox("Atualização de Def. de Transferência p/ Atividades concluída.",
                   MsgBoxStyle.Information, "Atenção")
        Catch e As Exception
            MsgBox("Ocorreu um erro ao atualizar os dados de `Transferência para Atividades`!" &
                   vbNewLine & vbNewLine & e.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the referential chart of accounts and replaces the contents of
    ''' plano_contas_referencial with it.
    ''' </summary>
    Public Sub UpdatePlanoContasReferencial()
        Dim strSQL As String = ""
        Dim vChaveConta As String = ""
        Dim vCliente As System.Net.WebClient = New System.Net.WebClient()

        Dim vIdContaRef As Double = 0
        Dim vDescricao As String = ""
        Dim vSomatorio As String = ""
        Dim vTipo As String = ""
        Dim vCalculo As String = ""

        Try
            ' Same "|" list format as the activity transfers, with the piece after the last "|"
            ' dropped. Unlike that routine, an empty list still runs the delete.
            Dim vItens() As String = Split(vCliente.DownloadString(strWebServicesPath & "ws_ctb_plano_contas_referencial.php"), "|")
            If vItens.Length > 0 Then
                ReDim Preserve vItens(vItens.Length - 2)
            End If

            strSQL = "delete from `" & strBD_PlanoContas & "`.plano_contas_referencial" & IIf(blnPlanoUnico = False, " where id_empresa=" & intIdEmpresa, "")
            classMySQL.Executar(strSQL, True, True)

            For i As Integer = 0 To vItens.Length - 1
                Dim vSubItens() As String = Split(vItens(i), ";")
                ' Each item needs five ";" fields, and the first must convert to a number.
                ' Otherwise an exception skips the remaining items after the delete has already
                ' run.
                vIdContaRef = CDbl(vSubItens(0))
                vDescricao = UCase(vSubItens(1)).Trim
                vSomatorio = UCase(vSubItens(2)).Trim
                vTipo = UCase(vSubItens(3)).Trim
                vCalculo = UCase(vSubItens(4)).Trim

                strSQL = "insert into `" & strBD_PlanoContas & "`.plano_contas_referencial set "
                strSQL &= "id='" & vIdContaRef & "',"
                strSQL &= "descricao='" & EscaparSql(vDescricao) & "',"
                strSQL &= "somatorio='" & EscaparSql(vSomatorio) & "',"
                strSQL &= "tipo='" & EscaparSql(vTipo) & "',"
                strSQL &= "calculo='" & EscaparSql(vCalculo) & "'"
                If blnPlanoUnico = False Then
                    strSQL &= ",id_empresa=" & intIdEmpresa
                End If
                classMySQL.Executar(strSQL, True, True)

                Application.DoEvents()
            Next
            MsgBox("Atualização de Def. de Plano de Contas Referencial concluída.",
                   MsgBoxStyle.Information, "Atenção")
        Catch e As Exception
            MsgBox("Ocorreu um erro ao atualizar os dados de `Plano de Contas Referencial`!" &
                   vbNewLine & vbNewLine & e.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a grau 7, tipo S account flagged regulatoria, societaria, ativo and conta_empresa,
    ''' stamped with the current user and the server time. Returns the new id, or 0 when the insert
    ''' fails.
    ''' </summary>
    Public Function IncluirContaNovo(ByVal conta As String, ByVal descricao As String) As Double
        Dim conta_impressao As String = RemoveZeroConta(conta)
        Dim strSQL As String = ""

        'Se conta não existe ainda, inclui ela.
        strSQL = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
        strSQL &= "id_pc_antigo=0,"
        strSQL &= "conta='" & EscaparSql(conta) & "',"
        strSQL &= "conta_impressao='" & EscaparSql(conta_impressao) & "',"
        strSQL &= "descricao='" & EscaparSql(descricao) & "',"
        strSQL &= "grau=7,"
        strSQL &= "tipo='S',"
        strSQL &= "regulatoria=1,"
        strSQL &= "societaria=1,"
        strSQL &= "ativo=1,"
        strSQL &= "conta_empresa=1,"
        strSQL &= "id_usuario=" & classPrincipal.usuario.id & ","
        strSQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
        If blnPlanoUnico = False Then
            strSQL &= ",id_empresa=" & intIdEmpresa
        End If

        If classMySQL.Executar(strSQL, True, True) Then
            ' The new id is read back through classPrincipal.GetLastInsertID for the same table
            ' name.
            Return classPrincipal.GetLastInsertID("`" & strBD_PlanoContas & "`.plano_contas")
        Else
            Return 0
        End If
    End Function

    'Escapa um valor de texto para uso entre aspas simples no MySQL.
    Private Function EscaparSql(ByVal valor As String) As String
        ' Backslashes and single quotes are both doubled, so "d'agua" becomes "d''agua" and "a\b"
        ' becomes "a\\b" inside a quoted MySQL literal.
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

End Module
