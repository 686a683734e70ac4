' Imports a semicolon-separated text file of accounting entries in two user-triggered stages.
' Analisar reads the file into the staging tables tmp_diario (header lines starting with C) and
' tmp_diario_det (the detail lines after each header). It then resolves each detail's old account
' code to an old-plan id and a mapped chart-of-accounts id, counting every failure. Only when that
' count is zero does it enable the import button, whose Importar copies the staged rows into
' diario and diario_det after deleting rows a previous run tagged with origin 997. The two stages
' share state only through the staging tables, so Analisar must run before Importar.
Imports Modulos
Imports System.IO
Imports System.Text
Imports System.Globalization
Public Class frmImportacaoTxtLancto

    Private Sub btFechar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog result is not checked, so the text box receives whatever FileName holds after the
    ''' dialog closes.
    ''' </summary>
    Private Sub btPesqArquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqArquivo.Click
        ofd.ShowDialog(Me)
        txtNomeArquivo.Text = ofd.FileName
    End Sub

    ''' <summary>
    ''' Dispose runs only when the form has an owner; without one it is left to the normal close
    ''' handling.
    ''' </summary>
    Private Sub frmImportacaoTxtLancto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Preselects the first model so the required-field check passes; the chosen model is not
    ''' otherwise read in this form.
    ''' </summary>
    Private Sub frmImportacaoTxtLancto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmbModelo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns text for use inside a single-quoted MySQL literal: Nothing or DBNull become an empty
    ''' string, backslashes are doubled and single quotes doubled, so d'agua becomes d''agua.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return valor.ToString().Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Parses with the invariant culture and Float style, so a dot is the decimal separator and
    ''' signs and exponents are accepted but group separators are not: "1234.50" returns "1234.50",
    ''' "1e3" returns "1000", and "1.234,50" or Nothing returns Nothing, which callers treat as an
    ''' error.
    ''' </summary>
    Private Function SqlNumero(ByVal valor As String) As String
        Dim decValor As Decimal
        If valor IsNot Nothing AndAlso Decimal.TryParse(valor, NumberStyles.Float, CultureInfo.InvariantCulture, decValor) Then
            Return decValor.ToString(CultureInfo.InvariantCulture)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Stage one: validates the form, reloads the staging tables from the file, maps accounts and
    ''' enables import only if no error was counted.
    ''' </summary>
    Private Sub Analisar()
        Dim strMsg As String, lngSequencia As Long, lngLinhaErro As Long, strSQL As String, strLinha As String, objRecordTMPDiario As New ADODB.Recordset
        Dim dblTotalDebito As Double, dblTotalCredito As Double, arrDiario() As String, lngIDDiario As Double, lngLinha As Double, lngTotalErro As Long
        Dim ctlsAnalise() As Control = {Me.txtNomeArquivo, Me.cmbModelo}
        strMsg = Modulos.classPrincipal.TestarCampos(ctlsAnalise)
        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Information, "Informação requerida.")
        Else
            lngLinhaErro = 0
            Me.btImportar.Enabled = False
            lvConta.Items.Clear()
            lvLancto.Items.Clear()
            lbResumo.Items.Clear()
            lngSequencia = 0
            ' The second truncate runs only if the first succeeds; if either fails, nothing else
            ' happens and the import button stays disabled.
            If Modulos.classMySQL.Executar("truncate tmp_diario", True, True, lngSequencia) Then
                If Modulos.classMySQL.Executar("truncate tmp_diario_det", True, True, lngSequencia) Then
                    strLinha = ""
                    strSQL = ""
                    dblTotalDebito = 0
                    dblTotalCredito = 0
                    lngLinha = 0
                    lngTotalErro = 0
                    ' Encoding.Default reads the file with the system ANSI code page rather than
                    ' UTF-8.
                    Using objreadFile As New StreamReader(Me.txtNomeArquivo.Text, Encoding.Default)
                        Do
                            strLinha = objreadFile.ReadLine()
                            ' Comparing with Nothing via = treats Nothing as an empty string, so
                            ' blank lines are skipped as well as the end-of-file read; both still
                            ' advance lngLinha.
                            If Not strLinha = Nothing Then
                                ' A header needs at least nine fields: 1 old id, 2 date, 3 type, 4
                                ' partida, 6 lot id, 7 lot description, 8 notes; field 5 is not
                                ' used.
                                If Mid(strLinha, 1, 1) = "C" Then 'Lançamento
                                    lngIDDiario = 0
                                    arrDiario = New String() {}
                                    arrDiario = strLinha.Split(";")
                                    strSQL = "insert into tmp_diario set "
                                    strSQL += "id_antigo=" & Modulos.classPrincipal.SetDoubleMySql(arrDiario(1)) & ","
                                    ' CDate parses the date with the current culture; anomes below
                                    ' reuses it as yyyyMM, so a date in month 3 yields the year
                                    ' followed by 03.
                                    strSQL += "data='" & Format(CDate(arrDiario(2)), "yyyy-MM-dd") & "',"
                                    strSQL += "tipo='" & SqlTexto(arrDiario(3)) & "',"
                                    strSQL += "partida='" & SqlTexto(arrDiario(4)) & "',"
                                    strSQL += "anomes=" & Format(CDate(arrDiario(2)), "yyyyMM") & ","
                                    Dim strIdLote As String = SqlNumero(arrDiario(6))
                                    strSQL += "id_lote=" & strIdLote & ","
                                    strSQL += "descricao_lote='" & SqlTexto(arrDiario(7)) & "',"
                                    strSQL += "obs='" & SqlTexto(arrDiario(8)) & "'"
                                    ' AndAlso stops an unparsable lot id from ever reaching the
                                    ' database; in that case or on a failed insert lngIDDiario
                                    ' stays 0, and the detail lines that follow are inserted with
                                    ' id_diario 0.
                                    If strIdLote IsNot Nothing AndAlso Modulos.classMySQL.Executar(strSQL, True, True, lngSequencia) Then
                                        lngIDDiario = Modulos.classPrincipal.GetLastInsertID("tmp_diario")
                                        ' Remembers the header's old id so later detail messages
                                        ' can name the entry they belong to.
                                        lngLinhaErro = Modulos.classPrincipal.SetDoubleMySql(arrDiario(1))
                                    Else
                                        lngTotalErro += 1
                                    End If
                                Else
                                    ' Any line not starting with C is a detail of the last header
                                    ' read: 1 account code, 2 account description, 3 value, 4
                                    ' history text, 5 debit/credit flag.
                                    Dim arrDiario_det As String() = New String() {}
                                    arrDiario_det = strLinha.Split(";")
                                    If arrDiario_det(3) = "" Then
                                        lbResumo.Items.Add(Format(lngLinha, "000000") & " - ID: " & Format(lngLinhaErro, "000000") & " - Valor não informado: " & strLinha)
                                    Else
                                        strSQL = "insert into tmp_diario_det set "
                                        strSQL += " id_diario=" & lngIDDiario & ","
                                        strSQL += "conta_formatada_antigo='" & SqlTexto(arrDiario_det(1)) & "',"
                                        strSQL += "descricao_conta='" & SqlTexto(arrDiario_det(2)) & "',"
                                        strSQL += "descricao_historico_padrao='" & SqlTexto(arrDiario_det(4)) & "',"
                                        Dim strValor As String = SqlNumero(arrDiario_det(3))
                                        strSQL += "valor=" & strValor & ","
                                        strSQL += "deb_cred='" & SqlTexto(arrDiario_det(5)) & "'"

                                        ' OrElse skips the insert when the value did not parse,
                                        ' counting that line as one error.
                                        If strValor Is Nothing OrElse Not Modulos.classMySQL.Executar(strSQL, True, True, lngSequencia) Then
                                            lngTotalErro += 1
                                        End If
                                    End If
                                End If
                            End If
                            lngLinha = lngLinha + 1
                        Loop While Not (strLinha) Is Nothing

                    End Using
                    Dim lngIDContaAntigo As Double, lngIDConta As Double, strConta As String
                    lngIDContaAntigo = 0
                    lngIDConta = 0
                    strConta = ""
                    ' Second pass: each staged detail gets id_conta_antigo and id_conta, and the
                    ' progress bar advances once per detail row.
                    strSQL = "select * from tmp_diario_det"
                    If Modulos.classMySQL.Consultar(strSQL, objRecordTMPDiario, True) Then
                        If objRecordTMPDiario.RecordCount > 0 Then
                            Me.pgb.Minimum = 0
                            Me.pgb.Value = Me.pgb.Minimum
                            Me.pgb.Maximum = objRecordTMPDiario.RecordCount
                            While Not objRecordTMPDiario.EOF
                                lngIDContaAntigo = getIDContaAntigo(objRecordTMPDiario.Fields("conta_formatada_antigo").Value, True)
                                ' A zero id means the old account code is unknown, so it is added
                                ' to the old plan as an active level-7 account of type A and its
                                ' new id is used.
                                If lngIDContaAntigo = 0 Then
                                    strSQL = "insert into `" & strBD_PlanoContas & "`.plano_contas_antigo set "
                                    strSQL += "conta_formatada='" & SqlTexto(objRecordTMPDiario.Fields("conta_formatada_antigo").Value) & "',"
                                    strSQL += "descricao='" & SqlTexto(objRecordTMPDiario.Fields("descricao_conta").Value) & "',"
                                    strSQL += "grau=7,"
                                    strSQL += "tipo='A',"
                                    strSQL += "ativo=1"
                                    If Not Modulos.classMySQL.Executar(strSQL, True, True, lngSequencia) Then
                                        ' On a failed insert lngIDContaAntigo remains 0 and the
                                        ' mapping lookup below still runs with id 0.
                                        Me.lbResumo.Items.Add("Não encontrado conta: " & objRecordTMPDiario.Fields("conta_formatada_antigo").Value.ToString & " - Problema ao cadastrar.")
                                        lngTotalErro += 1
                                    Else
                                        lngIDContaAntigo = Modulos.classPrincipal.GetLastInsertID("`" & strBD_PlanoContas & "`.plano_contas_antigo")
                                        Modulos.classMySQL.Executar("update tmp_diario_det set id_conta_antigo=" & Modulos.classPrincipal.SetDoubleMySql(lngIDContaAntigo) & " where id=" & objRecordTMPDiario.Fields("id").Value, True, True, lngSequencia)
                                    End If
                                Else
                                    Modulos.classMySQL.Executar("update tmp_diario_det set id_conta_antigo=" & Modulos.classPrincipal.SetDoubleMySql(lngIDContaAntigo) & " where id=" & objRecordTMPDiario.Fields("id").Value, True, True, lngSequencia)
                                End If
                                ' Reads the mapped id_plano_contas for the old account, defaulting
                                ' to 0; the id_empresa filter applies only when blnPlanoUnico is
                                ' False.
                                lngIDConta = Modulos.classPrincipal.GetValorCampoTabela("id_plano_contas", "`" & strBD_PlanoContas & "`.plano_contas_antigo", "id=" & lngIDContaAntigo & IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, ""), 0)
                                If lngIDConta = 0 Then
                                    Me.lbResumo.Items.Add("Não encntrada conta DE-PARA: " & objRecordTMPDiario.Fields("conta_formatada_antigo").Value.ToString)
                                    lngTotalErro += 1
                                Else
                                    Modulos.classMySQL.Executar("update tmp_diario_det set id_conta=" & Modulos.classPrincipal.SetDoubleMySql(lngIDConta) & " where id=" & objRecordTMPDiario.Fields("id").Value, True, True, lngSequencia)
                                End If
                                Me.pgb.Value += 1
                                objRecordTMPDiario.MoveNext()
                            End While
                        End If
                        objRecordTMPDiario.Close()
                    End If
                    ' The message appears even when the staging detail table is empty; import is
                    ' enabled only if lngTotalErro is still 0.
                    MsgBox("Pesquisa finalizada.", MsgBoxStyle.Information, "Fim")
                    If lngTotalErro = 0 Then Me.btImportar.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Analisar()
    End Sub

    Private Sub btImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImportar.Click
        Importar()
    End Sub

    ''' <summary>
    ''' Stage two: relies on the staging tables left by Analisar and does not repeat its checks; it
    ''' is reachable only through the button that Analisar enables.
    ''' </summary>
    Private Sub Importar()
        Dim lngSequencia As Long, strSQL As String, objRecordTMPDiario As New ADODB.Recordset, objRecordTMPDiarioItem As New ADODB.Recordset, dblIDDiario As Double
        ' Removing earlier rows with origin 997 first lets a rerun replace the previous batch
        ' instead of duplicating it; if the delete fails, nothing is imported.
        If Modulos.classMySQL.Executar("delete from diario where id_origem=997", True, True, lngSequencia) Then
            lngSequencia = 0
            strSQL = ""
            dblIDDiario = 0
            strSQL = "select * from tmp_diario"
            If Modulos.classMySQL.Consultar(strSQL, objRecordTMPDiario, True) Then
                If objRecordTMPDiario.RecordCount > 0 Then
                    pgb.Maximum = objRecordTMPDiario.RecordCount
                    pgb.Minimum = 0
                    pgb.Value = 0
                    While Not objRecordTMPDiario.EOF
                        ' id_lote and obs from the staging header are not copied into diario.
                        strSQL = "insert into diario set "
                        strSQL += "id_antigo=" & objRecordTMPDiario.Fields("id_antigo").Value & ","
                        strSQL += "data='" & Format(objRecordTMPDiario.Fields("data").Value, "yyyy-MM-dd") & "',"
                        strSQL += "tipo='" & SqlTexto(objRecordTMPDiario.Fields("tipo").Value) & "',"
                        strSQL += "partida='" & SqlTexto(objRecordTMPDiario.Fields("partida").Value) & "',"
                        strSQL += "anomes=" & objRecordTMPDiario.Fields("anomes").Value & ","
                        strSQL += "descricao_lote='" & SqlTexto(objRecordTMPDiario.Fields("descricao_lote").Value) & "',"
                        strSQL += "id_origem=997,"
                        strSQL += "descricao_origem='Lançamento Manual',"
                        strSQL += "string_origem='OUTROS',"
                        strSQL += "id_usuario=" & Modulos.classPrincipal.usuario.id & ","
                        strSQL += "nome_usuario='" & SqlTexto(Modulos.classPrincipal.usuario.nome) & "',"
                        strSQL += "data_hora_usuario='" & Format(Modulos.classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        ' If a header insert fails, its details are skipped and the loop moves to
                        ' the next header.
                        If Modulos.classMySQL.Executar(strSQL, True, True, lngSequencia) Then
                            dblIDDiario = Modulos.classPrincipal.GetLastInsertID("diario")
                            ' Details are matched by the staging header id, not the new diario id,
                            ' which is written into each copied detail instead.
                            If Modulos.classMySQL.Consultar("select * from tmp_diario_det where id_diario=" & objRecordTMPDiario.Fields("id").Value, objRecordTMPDiarioItem, True) Then
                                If objRecordTMPDiarioItem.RecordCount > 0 Then
                                    Do While Not objRecordTMPDiarioItem.EOF
                                        strSQL = "insert into diario_det set "
                                        strSQL += "id_diario=" & dblIDDiario & ","
                                        strSQL += "id_conta=" & objRecordTMPDiarioItem.Fields("id_conta").Value & ","
                                        strSQL += "descricao_conta='" & SqlTexto(objRecordTMPDiarioItem.Fields("descricao_conta").Value) & "',"
                                        ' The formatted account code comes from a subquery on
                                        ' plano_contas by the mapped id_conta set during analysis.
                                        strSQL += "conta_formatada=(select conta from `" & strBD_PlanoContas & "`.plano_contas where `" & strBD_PlanoContas & "`.plano_contas.id=" & objRecordTMPDiarioItem.Fields("id_conta").Value & "),"
                                        strSQL += "id_conta_antigo=" & objRecordTMPDiarioItem.Fields("id_conta_antigo").Value & ","
                                        strSQL += "conta_formatada_antigo='" & SqlTexto(objRecordTMPDiarioItem.Fields("conta_formatada_antigo").Value) & "',"
                                        strSQL += "valor=" & Modulos.classPrincipal.SetDoubleMySql(objRecordTMPDiarioItem.Fields("valor").Value) & ","
                                        strSQL += "id_historico_padrao=0,"
                                        strSQL += "descricao_historico_padrao='" & SqlTexto(objRecordTMPDiarioItem.Fields("descricao_historico_padrao").Value) & "',"
                                        strSQL += "deb_cred='" & SqlTexto(objRecordTMPDiarioItem.Fields("deb_cred").Value) & "'"
                                        ' The result of each detail insert is ignored, so a failed
                                        ' detail does not stop the import or get reported.
                                        Modulos.classMySQL.Executar(strSQL, True, True, lngSequencia)
                                        objRecordTMPDiarioItem.MoveNext()
                                    Loop
                                End If
                                objRecordTMPDiarioItem.Close()
                            End If
                        End If
                        ' Progress here advances once per header, not per detail.
                        Me.pgb.Value += 1
                        objRecordTMPDiario.MoveNext()
                    End While

                End If
            End If
        End If
    End Sub

End Class
