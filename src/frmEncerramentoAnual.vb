' Runs the year-end closing of accounts whose printed code starts with 6 or 7, for the month
' chosen in dtpMesAno and for each book type (R, S, F, 2). Analisar recomputes monthly balances,
' removes earlier closing entries tagged with origin 996, sums groups 6 and 7 into the type's text
' boxes and enables an adjustment button when they differ. The adjustment buttons open
' frmLanctoDuplo prefilled, and AnalisarAposLanctoDiferenca re-runs the analysis from a given type
' onward. Once the R and S differences are zero, btSalvar calls Processar per type, and each type
' writes one diario header plus detail lines in its own transaction. The text boxes filled by
' Analisar are the shared state that decides which buttons are enabled and which types are saved.
Imports Modulos.classMySQL
Imports Modulos.classPrincipal

Public Class frmEncerramentoAnual

    ''' <summary>
    ''' Set by Processar when a type's transaction is rolled back; btSalvar clears it before
    ''' processing and reads it afterwards to choose the error or success message.
    ''' </summary>
    Private blnErroProcessar As Boolean = False

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the closing entry for one type: inside a transaction it recomputes balances, deletes
    ''' any earlier origin-996 entry for the same anomes and type, then inserts a header and one
    ''' detail line per non-zero group 6 or 7 balance. It commits only when no insert failed.
    ''' </summary>
    Private Sub Processar(ByVal tipo As String)
        Dim sql As String = ""
        Dim rst As New ADODB.Recordset
        Dim anomes As Double
        Dim dtIni As Date
        Dim dtFim As Date
        Dim nErros As Double = 0
        Dim id_diario As Double = 0

        ' Builds the period key as year followed by month: text "12/YYYY" gives "YYYY" & "12",
        ' which converts to YYYY12.
        anomes = Strings.Right(Format(dtpMesAno.Value, "MM/yyyy"), 4) & Strings.Left(Format(dtpMesAno.Value, "MM/yyyy"), 2)
        dtIni = CDate("01/" & Format(dtpMesAno.Value, "MM/yyyy"))
        ' The month's last day from GetUltimoDiaMes is joined to "MM/yyyy" as a day/month/year
        ' string, so the parse relies on a day-first current culture, as dtIni does.
        dtFim = CDate(GetUltimoDiaMes(Month(dtpMesAno.Value), Year(dtpMesAno.Value)) & "/" & Format(dtpMesAno.Value, "MM/yyyy"))

        'Inicia Transação
        Call Executar("START TRANSACTION", True, True, 0)
        'Mostra mensagem aguarde
        Dim frm As New Apoio.UI.frmAguarde
        frm.Show(Me)

        'Processa os saldos
        Call ProcessarSaldoMensal(anomes, pgb, tipo, dtIni, dtFim, False)

        'Busca saldos
        sql = "select * from saldo where anomes=" & anomes & " and tipo='" & tipo & "' and (left(conta_formatada,1)='7' or left(conta_formatada,1)='6') and saldo_atual<>0"
        If Consultar(sql, rst, True) Then
            If rst.RecordCount > 0 Then
                'Apaga Lançamentos
                pgb.Minimum = 0
                pgb.Value = pgb.Minimum
                pgb.Maximum = rst.RecordCount
                ' Removing the earlier closing entry for this anomes and type first means
                ' re-saving does not leave two closing entries for the period.
                Call Executar("delete from diario where id_origem=996 and anomes=" & anomes & " and tipo='" & tipo & "'", True, True, 0)
                'Insere Lançamento
                sql = "insert into diario set "
                sql = sql & "data='" & Format(dtFim, "yyyy-MM-dd") & "',"
                sql = sql & "tipo='" & tipo & "',"
                sql = sql & "partida='S',"
                sql = sql & "anomes=" & anomes & ","
                sql = sql & "id_origem=996,"
                sql = sql & "descricao_origem='Encerramento Anual',"
                sql = sql & "id_usuario=" & usuario.id & ","
                sql = sql & "data_hora_usuario='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                If Executar(sql, True, True, 0) Then
                    ' The id of the header just inserted links every detail line below to it.
                    id_diario = GetLastInsertID("diario")
                    Do While rst.EOF <> True
                        'Insere detalhes
                        sql = "insert into diario_det set "
                        sql = sql & "id_diario=" & id_diario & ","
                        sql = sql & "id_conta=" & rst.Fields("id_conta").Value & ","
                        sql = sql & "conta_formatada='" & rst.Fields("conta_impressao").Value & "',"
                        ' The account description is looked up in the chart-of-accounts database;
                        ' the company filter is added only when blnPlanoUnico is False.
                        sql = sql & "descricao_conta=(select pc.descricao from " & strBD_PlanoContas & ".plano_contas pc where pc.conta='" & rst.Fields("conta_impressao").Value & "'" & IIf(blnPlanoUnico = False, " and id_empresa=" & intIdEmpresa, "") & "),"
                        sql = sql & "valor=" & SetDoubleMySql(Math.Abs(rst.Fields("saldo_atual").Value)) & ","
                        sql = sql & "id_historico_padrao=0,"
                        ' [MESANO] in the history template becomes the MM/yyyy period; backslashes
                        ' and single quotes are then doubled so the text survives inside a MySQL
                        ' string literal.
                        sql = sql & "descricao_historico_padrao='" & Replace(Replace(Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy")), "\", "\\"), "'", "''") & "',"
                        ' The value is stored as an absolute amount and the sign picks the side: a
                        ' balance of -1200 becomes valor 1200 with 'D', while +1200 becomes 'C'.
                        If rst.Fields("saldo_atual").Value < 0 Then
                            sql = sql & "deb_cred='D'"
                        Else
                            sql = sql & "deb_cred='C'"
                        End If
                        ' Only a failed header or detail insert increments nErros, and any such
                        ' failure rolls back the whole type at the end.
                        If Executar(sql, True, True, 0) = False Then nErros = nErros + 1
                        pgb.Value = pgb.Value + 1
                        rst.MoveNext()
                    Loop
                Else
                    nErros = nErros + 1
                End If
            End If
            rst.Close()
        End If

        'Confirma exclusão
        If nErros = 0 Then
            Call Executar("COMMIT", True, True, 0)
        Else
            Call Executar("ROLLBACK", True, True, 0)
            ' Each type has its own transaction, so this rollback leaves types already committed
            ' in the same btSalvar run in place.
            blnErroProcessar = True
        End If
        'Fecha mensagem aguarde
        frm.Close()
    End Sub

    ''' <summary>
    ''' Re-analyses the given type and every type after it in the order R, S, F, 2. The given type
    ''' is analysed without the existing-entry check, while the later ones use the default check.
    ''' The order matters because the S, F and 2 adjustment buttons depend on difference boxes
    ''' filled earlier.
    ''' </summary>
    Public Sub AnalisarAposLanctoDiferenca(ByVal tipo As String)
        Select Case tipo
            Case "R"
                Call Analisar("R", False)
                Call Analisar("S")
                Call Analisar("F")
                Call Analisar("2")
            Case "S"
                Call Analisar("S", False)
                Call Analisar("F")
                Call Analisar("2")
            Case "F"
                Call Analisar("F", False)
            Case "2"
                Call Analisar("2", False)
        End Select

    End Sub

    Private Function VerificaSomatorioGeral() As Boolean
        Dim valido = False
        Dim anoMes As Double
        Dim saldoFiscal2017 As Double
        Dim saldoRegulatorio As Double = 0
        Dim soma As Double = 0
        Dim L7 As Double = 0
        Dim L6 As Double = 0

        Dim sql As String = ""
        Dim rst As New ADODB.Recordset

        anoMes = CDbl(Strings.Right(Format(dtpMesAno.Value, "MM/yyyy"), 4) & Strings.Left(Format(dtpMesAno.Value, "MM/yyyy"), 2))
        'Covalidação BMP
        sql = "SELECT LEFT(conta_impressao,1) as conta,tipo,COALESCE(SUM(saldo_atual),0) as saldo_atual FROM saldo WHERE anomes=" & anoMes
        If GetConfig("rotina.encerramentoAnual.covalidarBMP", Nothing, Nothing, "") = "S" Then
            sql &= " AND id_conta IN (SELECT id_conta FROM saldo_bmp WHERE anomes=" & anoMes & " AND LEFT(conta_impressao,1)='6' AND saldo_bmp.tipo=saldo.tipo) "
        End If
        sql &= " GROUP BY LEFT(conta_impressao,1),tipo ORDER BY tipo,conta;"

        'Busca saldos
        If Consultar(sql, rst, True) Then
            If rst.RecordCount > 0 Then
                While Not rst.EOF
                    Select Case rst.Fields("conta").Value
                        Case 1 : saldoRegulatorio = rst.Fields("saldo_atual").Value
                        Case 2 : saldoFiscal2017 = rst.Fields("saldo_atual").Value
                        Case 6 : L6 = rst.Fields("saldo_atual").Value
                        Case 7 : L7 = rst.Fields("saldo_atual").Value
                    End Select
                    rst.MoveNext()
                End While
            End If
        End If
        soma = saldoRegulatorio + saldoFiscal2017 + L6 + L7

        If soma > 0 Then
            MsgBox("Caro usuário: " & vbNewLine & vbNewLine & "A Legislação do Setor Elétrico determina que o encerramento orgânico somente seja realizado após o lançamento no Grupo do Patrimônio Liquido ser realizado em contra-partida ao Grupo 7, referente Lucro ou Prejuízo acumulado do Exercício, ou seja, o encerramento só pode ser realizado com a Conta 6 com o mesmo saldo da Conta 7. Esse é o ponto, inclusive do BMP. Nossa equipe está à disposição para maiores informações.", MsgBoxStyle.Exclamation, "Somatório")
        Else
            valido = True
        End If

        Return valido
    End Function

    ''' <summary>
    ''' Computes and displays the group 6 sum, the group 7 sum and their difference for one type,
    ''' and enables that type's adjustment button when the difference is non-zero. It exits early,
    ''' with the boxes left empty, when the saldo table has no rows for the period and type.
    ''' </summary>
    Private Sub Analisar(ByVal tipo As String, Optional ByVal verifica_se_existe_lancto As Boolean = True)
        Dim sql As String = ""
        Dim rst As New ADODB.Recordset
        Dim anomes As Double
        Dim saldoInicial As Double = 0
        Dim saldoAtual As Double = 0
        Dim saldoDiff As Double = 0
        Dim dtIni As Date
        Dim dtFim As Date
        Dim frm As Apoio.UI.frmAguarde

        'Analisar
        anomes = CDbl(Strings.Right(Format(dtpMesAno.Value, "MM/yyyy"), 4) & Strings.Left(Format(dtpMesAno.Value, "MM/yyyy"), 2))
        saldoInicial = 0
        saldoAtual = 0
        saldoDiff = 0
        dtIni = CDate("01/" & Format(dtpMesAno.Value, "MM/yyyy"))
        dtFim = CDate(GetUltimoDiaMes(Month(dtIni), CInt(Strings.Right(CStr(dtpMesAno.Value), 4))) & "/" & Format(dtpMesAno.Value, "MM/yyyy"))

        'Inicializar
        frm = New Apoio.UI.frmAguarde

        ' Clearing the boxes first means a type that exits early shows empty text. Later checks
        ' test for "" before converting these boxes to numbers.
        Select Case tipo
            Case "R"
                txtRegSaldo6.Text = ""
                txtRegSaldo7.Text = ""
                txtRegSaldoDif.Text = ""
            Case "S"
                txtSocSaldo6.Text = ""
                txtSocSaldo7.Text = ""
                txtSocSaldoDif.Text = ""
            Case "F"
                txtFisSaldo6.Text = ""
                txtFisSaldo7.Text = ""
                txtFisSaldoDif.Text = ""
            Case "2"
                txtFis2Saldo6.Text = ""
                txtFis2Saldo7.Text = ""
                txtFis2SaldoDif.Text = ""
        End Select
        ' The form is disabled while balances are recomputed so no button can start another
        ' operation midway.
        Me.Enabled = False
        'Atualiza saldos
        frm.Show(Me)
        ProcessarSaldoMensal(anomes, pgb, tipo, dtIni, dtFim, False)
        Me.Enabled = True
        frm.Close()
        'Verifica se já existe o lançtamento
        If verifica_se_existe_lancto = True Then
            sql = "select id from diario where id_origem=996 and tipo='" & tipo & "' and anomes=" & anomes
            If Consultar(sql, rst, True) = True Then
                If rst.RecordCount > 0 Then
                    MsgBox("Já existem lançamentos de encerramento no período informado." & vbNewLine & vbNewLine & "Estes serão apagados e devem ser relançados.", vbOKOnly + vbInformation, "Atenção")
                    Me.Enabled = False
                    frm = New Apoio.UI.frmAguarde
                    frm.Show(Me)
                    Call Executar("delete from diario where id_origem=996 and tipo='" & tipo & "' and anomes=" & anomes, True, True, 0)
                    ProcessarSaldoMensal(anomes, pgb, tipo, dtIni, dtFim, False)
                    Me.Enabled = True
                    frm.Close()
                End If
                rst.Close()
            End If
        End If

        '1º Verifica se existe saldo 1 ou 2
        sql = "select * from saldo where anomes=" & anomes & " and tipo='" & tipo & "'"
        If Consultar(sql, rst, True) = True Then
            If rst.RecordCount > 0 Then
                rst.Close()
            Else
                Exit Sub
            End If
        End If

        '2º Verifica saldo 6
        sql = "SELECT COALESCE(SUM(saldo_atual),0) FROM saldo WHERE anomes=" & anomes & " AND LEFT(conta_impressao,1)='6' AND tipo='" & tipo & "'"
        'Faz covalidação com o BMP
        If GetConfig("rotina.encerramentoAnual.covalidarBMP", Nothing, Nothing, "") = "S" Then
            ' The BMP co-validation filter applies only when the config flag is "S" and the
            ' period's year, taken from the first four digits of anomes, is 2017; it restricts the
            ' sum to accounts also present in saldo_bmp for the same group and type.
            If CDbl(Strings.Left(anomes, 4)) = 2017 Then
                sql &= "AND id_conta IN (SELECT id_conta FROM saldo_bmp WHERE anomes=" & anomes & " AND LEFT(conta_impressao,1)='6' AND tipo='" & tipo & "') "
            End If
        End If

        If Consultar(sql, rst, True) = True Then
            If rst.RecordCount > 0 Then
                saldoInicial = CDbl(rst.Fields(0).Value)
                Select Case tipo
                    Case "R"
                        txtRegSaldo6.Text = Format(saldoInicial, "Standard")
                    Case "S"
                        txtSocSaldo6.Text = Format(saldoInicial, "Standard")
                    Case "F"
                        txtFisSaldo6.Text = Format(saldoInicial, "Standard")
                    Case "2"
                        txtFis2Saldo6.Text = Format(saldoInicial, "Standard")
                End Select
            End If
            rst.Close()
        End If

        '3º Verifica saldo 7
        sql = "SELECT COALESCE(SUM(saldo_atual),0) FROM saldo WHERE anomes=" & anomes & " AND LEFT(conta_impressao,1)='7' AND tipo='" & tipo & "'"
        'Faz covalidação com o BMP
        If GetConfig("rotina.encerramentoAnual.covalidarBMP", Nothing, Nothing, "") = "S" Then
            If CDbl(Strings.Left(anomes, 4)) = 2017 Then
                sql &= "AND id_conta IN (SELECT id_conta FROM saldo_bmp WHERE anomes=" & anomes & " AND LEFT(conta_impressao,1)='7' AND tipo='" & tipo & "' ) "
            End If
        End If
        If Consultar(sql, rst, True) = True Then
            If rst.RecordCount > 0 Then
                saldoAtual = CDbl(rst.Fields(0).Value)

                Select Case tipo
                    Case "R"
                        txtRegSaldo7.Text = Format(saldoAtual, "Standard")
                    Case "S"
                        txtSocSaldo7.Text = Format(saldoAtual, "Standard")
                    Case "F"
                        txtFisSaldo7.Text = Format(saldoAtual, "Standard")
                    Case "2"
                        txtFis2Saldo7.Text = Format(saldoAtual, "Standard")
                End Select

            End If
            rst.Close()
        End If

        '4º Verifica Diferença
        If saldoInicial > 0 And saldoAtual > 0 Then
            saldoDiff = Math.Abs(saldoInicial) + Math.Abs(saldoAtual)
        Else
            saldoDiff = Math.Abs(saldoInicial) - Math.Abs(saldoAtual)
        End If

        Select Case tipo
            Case "R"
                txtRegSaldoDif.Text = Format(saldoDiff, "Standard")
                If saldoDiff <> 0 Then btLctoReg.Enabled = True
            Case "S"
                txtSocSaldoDif.Text = Format(saldoDiff, "Standard")
                ' The S button needs the R difference to be filled in and equal to zero; AndAlso
                ' keeps the numeric comparison from running on an empty box.
                If saldoDiff <> 0 And txtRegSaldoDif.Text <> "" AndAlso txtRegSaldoDif.Text = 0 Then btLctoSoc.Enabled = True
            Case "F"
                txtFisSaldoDif.Text = Format(saldoDiff, "Standard")
                ' F and 2 need both the R and S differences filled in and zero; the empty-text
                ' tests come before AndAlso for the same reason as above.
                If saldoDiff <> 0 And txtRegSaldoDif.Text <> "" And txtSocSaldoDif.Text <> "" AndAlso (txtRegSaldoDif.Text = 0 And txtSocSaldoDif.Text = 0) Then btLctoFiscal.Enabled = True
            Case "2"
                txtFis2SaldoDif.Text = Format(saldoDiff, "Standard")
                If saldoDiff <> 0 And txtRegSaldoDif.Text <> "" And txtSocSaldoDif.Text <> "" AndAlso (txtRegSaldoDif.Text = 0 And txtSocSaldoDif.Text = 0) Then btLctoFiscal2.Enabled = True
        End Select
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        'Validações - consistências
        If usuario.id <> 0 Then
            If Month(dtpMesAno.Value) <> 12 Then
                MsgBox("O encerramento anual deve ser realizado no mês de dezembro." & vbNewLine & vbNewLine & "Abra o mês de dezembro antes de continuar.", vbOKOnly + vbExclamation, "Atenção")
                Exit Sub
            End If
        End If

        ' Only R, S and F are analysed here; type 2 is analysed only through
        ' AnalisarAposLanctoDiferenca.
        Call Analisar("R")
        Call Analisar("S")
        Call Analisar("F")
    End Sub

    Private Sub frmEncerramentoAnual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' intAnoMesAberto is read as year then month, so YYYY12 becomes "01/12/YYYY", the first
        ' day of the open month.
        dtpMesAno.Value = CDate("01/" & Strings.Right(intAnoMesAberto, 2) & "/" & Strings.Left(intAnoMesAberto, 4))
    End Sub


    ''' <summary>
    ''' Opens the double-entry form and prefills it for a regulatory adjustment: the absolute R
    ''' difference, the history with [MESANO] replaced on both sides, and the last day of the chosen
    ''' month as the date. The form is shown before its fields are set.
    ''' </summary>
    Private Sub btLctoReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLctoReg.Click
        Dim frm As New frmLanctoDuplo
        frm.Show(Me)
        frm.txtValor.Text = Math.Abs(CDbl(txtRegSaldoDif.Text))
        frm.rbRegulatorio.Checked = True
        frm.txtDescricaoHistoricoCred.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtDescricaoHistoricoDeb.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.dtpData.Value = CDate(GetUltimoDiaMes(Month(dtpMesAno.Value), Year(dtpMesAno.Value)) & "/" & Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtContaDebito.Focus()
    End Sub

    ''' <summary>
    ''' Same prefill as the regulatory handler, using the societário type and the S difference.
    ''' </summary>
    Private Sub btLctoSoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLctoSoc.Click
        Dim frm As New frmLanctoDuplo
        frm.Show(Me)
        frm.txtValor.Text = Math.Abs(CDbl(txtSocSaldoDif.Text))
        frm.rbSocietario.Checked = True
        frm.txtDescricaoHistoricoCred.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtDescricaoHistoricoDeb.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.dtpData.Value = CDate(GetUltimoDiaMes(Month(dtpMesAno.Value), Year(dtpMesAno.Value)) & "/" & Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtContaDebito.Focus()
    End Sub


    ''' <summary>
    ''' Runs Processar for each type that has a non-zero group 6 or 7 sum and a zero difference.
    ''' Types F and 2 are processed only if their boxes are non-empty, because Analisar may have
    ''' left them blank.
    ''' </summary>
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        blnErroProcessar = False
        '1 - Regulatório
        If (CDbl(txtRegSaldo6.Text) <> 0 Or CDbl(txtRegSaldo7.Text) <> 0) And CDbl(txtRegSaldoDif.Text) = 0 Then
            Call Processar("R")
        End If
        '2 - Societario
        If (CDbl(txtSocSaldo6.Text) <> 0 Or CDbl(txtSocSaldo7.Text) <> 0) And CDbl(txtSocSaldoDif.Text) = 0 Then
            Call Processar("S")
        End If
        '3 - Fiscal
        If txtFisSaldo6.Text <> "" And txtFisSaldo7.Text <> "" And txtFisSaldoDif.Text <> "" AndAlso ((CDbl(txtFisSaldo6.Text) <> 0 Or CDbl(txtFisSaldo7.Text) <> 0) And CDbl(txtFisSaldoDif.Text) = 0) Then
            Call Processar("F")
        End If
        '4 - Fiscal 2
        If txtFis2Saldo6.Text <> "" And txtFis2Saldo7.Text <> "" And txtFis2SaldoDif.Text <> "" AndAlso ((CDbl(txtFis2Saldo6.Text) <> 0 Or CDbl(txtFis2Saldo7.Text) <> 0) And CDbl(txtFis2SaldoDif.Text) = 0) Then
            Call Processar("2")
        End If

        ' Types that succeeded before a failing type remain committed; the message reports only
        ' that the failed types were undone.
        If blnErroProcessar Then
            MsgBox("Ocorreram erros ao gravar os lançamentos de encerramento anual." & vbNewLine & vbNewLine & "Os lançamentos do tipo com erro foram desfeitos.", MsgBoxStyle.Critical, "Atenção")
            Exit Sub
        End If
        MsgBox("Lançamentos de Encerramento Anual foram realizados com sucesso." & vbNewLine & vbNewLine & "Processe o balancete de cada tipo para verificar o zeramento.", MsgBoxStyle.Information, "Atenção")
        ' After success the button stays disabled until a difference box changes and the R and S
        ' differences are again both zero.
        btSalvar.Enabled = False
    End Sub

    ''' <summary>
    ''' Same prefill as the regulatory handler, using the fiscal type and the F difference.
    ''' </summary>
    Private Sub btLctoFiscal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLctoFiscal.Click
        Dim frm As New frmLanctoDuplo
        frm.Show(Me)
        frm.txtValor.Text = Math.Abs(CDbl(txtFisSaldoDif.Text))
        frm.rbFiscal.Checked = True
        frm.txtDescricaoHistoricoCred.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtDescricaoHistoricoDeb.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.dtpData.Value = CDate(GetUltimoDiaMes(Month(dtpMesAno.Value), Year(dtpMesAno.Value)) & "/" & Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtContaDebito.Focus()
    End Sub

    ''' <summary>
    ''' Same prefill as the regulatory handler, using the fiscal 2 type and the type 2 difference.
    ''' </summary>
    Private Sub btLctoFiscal2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLctoFiscal2.Click
        Dim frm As New frmLanctoDuplo
        frm.Show(Me)
        frm.txtValor.Text = Math.Abs(CDbl(txtFis2SaldoDif.Text))
        frm.rbFiscal2.Checked = True
        frm.txtDescricaoHistoricoCred.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtDescricaoHistoricoDeb.Text = Replace(txtHistorico.Text, "[MESANO]", Format(dtpMesAno.Value, "MM/yyyy"))
        frm.dtpData.Value = CDate(GetUltimoDiaMes(Month(dtpMesAno.Value), Year(dtpMesAno.Value)) & "/" & Format(dtpMesAno.Value, "MM/yyyy"))
        frm.txtContaDebito.Focus()
    End Sub

    ''' <summary>
    ''' Shared by all four difference boxes, but only the R and S differences decide btSalvar. While
    ''' either box is empty the button keeps its current state, and F or 2 differences never block
    ''' saving.
    ''' </summary>
    Private Sub txtRegSaldoDif_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegSaldoDif.TextChanged, txtSocSaldoDif.TextChanged, txtFisSaldoDif.TextChanged, txtFis2SaldoDif.TextChanged
        If txtRegSaldoDif.Text <> "" And txtSocSaldoDif.Text <> "" Then
            If CDbl(txtRegSaldoDif.Text) = 0 And CDbl(txtSocSaldoDif.Text) = 0 Then
                btSalvar.Enabled = True
            Else
                btSalvar.Enabled = False
            End If
        End If
    End Sub
End Class
