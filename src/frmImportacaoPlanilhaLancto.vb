Imports GemBox.Spreadsheet
Imports Modulos

''' <summary>
''' Importação de lançamentos de uma planilha (xls ou xlsx), a contraparte de
''' frmImportacaoTxtLancto. Layout, na 1ª aba, um lançamento por linha a partir da linha 2 (a
''' linha 1 tem os títulos): A Data, B Nº do lançamento, C Conta (plano_contas.conta, grau 7 e
''' ativa), D D/C, E Valor, F Histórico. Linhas com o mesmo Nº formam um lançamento.
''' Pesquisar grava as linhas em tmp_diario / tmp_diario_det e lista os problemas; Importar grava
''' diario / diario_det a partir delas e só fica habilitado quando não houve nenhum problema.
''' </summary>
Public Class frmImportacaoPlanilhaLancto

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btPesqArquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqArquivo.Click
        If ofd.ShowDialog(Me) = DialogResult.OK Then
            txtNomeArquivo.Text = ofd.FileName
            ' Outro arquivo: o que foi pesquisado antes não é mais o que será importado.
            btImportar.Enabled = False
        End If
    End Sub

    Private Sub frmImportacaoPlanilhaLancto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmImportacaoPlanilhaLancto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' "Regulatório"; o tipo gravado é a 1ª letra do item (R, S, F ou 2).
        Me.cmbTipo.SelectedIndex = 0
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Analisar()
    End Sub

    Private Sub btImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImportar.Click
        Importar()
    End Sub

    ''' <summary>
    ''' Lê a planilha e grava as linhas em tmp_diario (um registro por Nº de lançamento) e
    ''' tmp_diario_det. São problemas: linha com data, Nº, D/C ou valor inválido (não é gravada),
    ''' conta não cadastrada ou inativa e lançamento com débito diferente do crédito.
    ''' </summary>
    Private Sub Analisar()
        Dim strMsg As String, lngTotalErro As Long = 0, lngTotalLinhas As Long = 0
        Dim dblTotalDebito As Double = 0, dblTotalCredito As Double = 0
        Dim strTipo As String = Microsoft.VisualBasic.Left(Me.cmbTipo.Text, 1)
        Dim ctlsAnalise() As Control = {Me.txtNomeArquivo, Me.cmbTipo}
        strMsg = classPrincipal.TestarCampos(ctlsAnalise)
        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Information, "Informação requerida.")
            Exit Sub
        End If

        Me.btImportar.Enabled = False
        Me.lvLancto.Items.Clear()
        Me.lbResumo.Items.Clear()

        Dim planilha As New ExcelFile
        Try
            If LCase(Microsoft.VisualBasic.Right(Me.txtNomeArquivo.Text, 1)) = "x" Then
                planilha.LoadXlsx(Me.txtNomeArquivo.Text, XlsxOptions.None)
            Else
                planilha.LoadXls(Me.txtNomeArquivo.Text)
            End If
        Catch ex As Exception
            MsgBox("Não foi possível ler a planilha " & Me.txtNomeArquivo.Text & "." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End Try

        ' Cada pesquisa substitui a anterior, e Importar lê só o que esta gravou.
        If Not classMySQL.Executar("truncate tmp_diario", True, True) Then Exit Sub
        If Not classMySQL.Executar("truncate tmp_diario_det", True, True) Then Exit Sub

        Dim ws As ExcelWorksheet = planilha.Worksheets(0)
        Dim dicLancto As New Dictionary(Of Long, Double)

        Me.pgb.Minimum = 0
        Me.pgb.Value = 0
        Me.pgb.Maximum = Math.Max(ws.Rows.Count, 1)

        For intLinha As Integer = 2 To ws.Rows.Count
            Me.pgb.Value = intLinha
            Dim objData As Object = ws.Cells("A" & intLinha).Value
            Dim strNumero As String = Trim(CStr(ws.Cells("B" & intLinha).Value))
            Dim strConta As String = Trim(CStr(ws.Cells("C" & intLinha).Value))
            Dim strDC As String = UCase(Trim(CStr(ws.Cells("D" & intLinha).Value)))
            Dim objValor As Object = ws.Cells("E" & intLinha).Value
            Dim strHistorico As String = Trim(CStr(ws.Cells("F" & intLinha).Value))
            Dim strLinha As String = Format(intLinha, "000000") & " - "

            ' Linhas em branco são puladas.
            If objData Is Nothing AndAlso strNumero = "" AndAlso strConta = "" AndAlso strDC = "" AndAlso objValor Is Nothing AndAlso strHistorico = "" Then Continue For

            If Not (TypeOf objData Is Date OrElse (TypeOf objData Is String AndAlso IsDate(objData))) Then
                Me.lbResumo.Items.Add(strLinha & "Data inválida: " & CStr(objData))
                lngTotalErro += 1
                Continue For
            End If
            If Not IsNumeric(strNumero) OrElse CDbl(strNumero) <= 0 OrElse CDbl(strNumero) <> Int(CDbl(strNumero)) Then
                Me.lbResumo.Items.Add(strLinha & "Nº do lançamento inválido: " & strNumero)
                lngTotalErro += 1
                Continue For
            End If
            If strDC <> "D" And strDC <> "C" Then
                Me.lbResumo.Items.Add(strLinha & "D/C inválido (use D ou C): " & strDC)
                lngTotalErro += 1
                Continue For
            End If
            If Not IsNumeric(objValor) OrElse CDbl(objValor) <= 0 Then
                Me.lbResumo.Items.Add(strLinha & "Valor inválido: " & CStr(objValor))
                lngTotalErro += 1
                Continue For
            End If

            Dim dtData As Date = CDate(objData).Date
            Dim lngNumero As Long = CLng(strNumero)
            Dim dblValor As Double = Math.Round(CDbl(objValor), 2)

            ' Um registro em tmp_diario por Nº; a data é a da primeira linha do lançamento.
            Dim dblIDDiario As Double = 0
            If Not dicLancto.TryGetValue(lngNumero, dblIDDiario) Then
                If classMySQL.ExecutarParametros("insert into tmp_diario (id_antigo, data, tipo, partida, anomes) values (?, ?, ?, 'S', ?)", True, _
                                                 lngNumero, dtData, strTipo, CInt(Format(dtData, "yyyyMM"))) < 0 Then
                    lngTotalErro += 1
                    Continue For
                End If
                dblIDDiario = classPrincipal.GetLastInsertID("tmp_diario")
                dicLancto.Add(lngNumero, dblIDDiario)
            End If

            ' A conta é a do plano atual, como em Lançamento partida Simples (sem plano único, só
            ' as da empresa).
            Dim dblIDConta As Double = 0, strDescricaoConta As String = ""
            Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select id, descricao from `" & strBD_PlanoContas & "`.plano_contas where conta=? and ativo=1 and grau=7 and (?=1 or id_empresa=?)", True, _
                                                                       strConta, IIf(blnPlanoUnico, 1, 0), intIdEmpresa)
            If rs IsNot Nothing AndAlso Not rs.EOF Then
                dblIDConta = CDbl(rs.Fields("id").Value)
                strDescricaoConta = Trim(CStr(classPrincipal.ValidarCampo(rs.Fields("descricao"), "")))
            Else
                Me.lbResumo.Items.Add(strLinha & "Lançamento " & lngNumero & " - Conta não cadastrada ou inativa: " & strConta)
                lngTotalErro += 1
            End If

            If classMySQL.ExecutarParametros("insert into tmp_diario_det (id_diario, id_conta, descricao_conta, descricao_historico_padrao, valor, deb_cred) values (?, ?, ?, ?, ?, ?)", True, _
                                             dblIDDiario, dblIDConta, strDescricaoConta, strHistorico, dblValor, strDC) < 0 Then
                lngTotalErro += 1
            End If
            lngTotalLinhas += 1
            If strDC = "D" Then dblTotalDebito += dblValor Else dblTotalCredito += dblValor

            Dim item As ListViewItem = Me.lvLancto.Items.Add(Format(intLinha, "000000"))
            item.SubItems.Add(lngNumero)
            item.SubItems.Add(Format(dtData, "dd/MM/yyyy"))
            item.SubItems.Add(strConta)
            item.SubItems.Add(IIf(dblIDConta = 0, "CONTA NÃO CADASTRADA", strDescricaoConta))
            item.SubItems.Add(strDC)
            item.SubItems.Add(Format(dblValor, "#,##0.00"))
            item.SubItems.Add(strHistorico)
            If dblIDConta = 0 Then item.ForeColor = Color.Red
        Next

        ' Partida como em Testes > "Arruma partida": 'D' com duas linhas, 'S' com mais.
        classMySQL.ExecutarParametros("update tmp_diario d set partida=if((select count(*) from tmp_diario_det t where t.id_diario=d.id)=2, 'D', 'S')", True)

        ' Lançamentos com débito diferente do crédito.
        Dim rsSoma As ADODB.Recordset = classMySQL.ConsultarParametros("select d.id_antigo, sum(if(t.deb_cred='D', t.valor, 0)) as debito, sum(if(t.deb_cred='C', t.valor, 0)) as credito " & _
                                                                      "from tmp_diario d, tmp_diario_det t where t.id_diario=d.id group by d.id, d.id_antigo having debito<>credito order by d.id_antigo", True)
        If rsSoma IsNot Nothing Then
            Do While Not rsSoma.EOF
                Me.lbResumo.Items.Add("Lançamento " & rsSoma.Fields("id_antigo").Value & " - Débito (" & Format(CDbl(rsSoma.Fields("debito").Value), "#,##0.00") & _
                                      ") diferente do Crédito (" & Format(CDbl(rsSoma.Fields("credito").Value), "#,##0.00") & ")")
                lngTotalErro += 1
                rsSoma.MoveNext()
            Loop
        End If

        If lngTotalLinhas = 0 And lngTotalErro = 0 Then
            Me.lbResumo.Items.Add("Nenhum lançamento encontrado na planilha.")
        End If

        Me.lblTotalDebito.Text = Format(dblTotalDebito, "#,##0.00")
        Me.lblTotalCredito.Text = Format(dblTotalCredito, "#,##0.00")
        Me.lblOcorrencias.Text = lngTotalErro
        If lngTotalErro > 0 Then Me.TabControl1.SelectedTab = Me.TabPage2

        MsgBox("Pesquisa finalizada." & IIf(lngTotalErro > 0, vbCrLf & vbCrLf & "Ocorrências: " & lngTotalErro & " (veja o Resumo).", ""), MsgBoxStyle.Information, "Fim")
        ' Importar só com lançamentos pesquisados e nenhum problema.
        Me.btImportar.Enabled = (lngTotalErro = 0 And lngTotalLinhas > 0)
    End Sub

    ''' <summary>
    ''' Grava em diario / diario_det, numa transação, cada lançamento de tmp_diario e suas linhas
    ''' (conta_formatada vem do plano de contas, pelo id_conta).
    ''' </summary>
    Private Sub Importar()
        Dim rsDiario As ADODB.Recordset = classMySQL.ConsultarParametros("select * from tmp_diario order by id", True)
        If rsDiario Is Nothing Then Exit Sub
        Dim lngImportados As Long = 0, blnErro As Boolean = False
        Dim dtAgora As Date = classPrincipal.GetDataHoraMySQL()

        Me.pgb.Minimum = 0
        Me.pgb.Value = 0
        Me.pgb.Maximum = Math.Max(rsDiario.RecordCount, 1)

        classMySQL.Executar("START TRANSACTION", True, True)
        Do While Not rsDiario.EOF
            If classMySQL.ExecutarParametros("insert into diario (data, tipo, partida, anomes, id_origem, descricao_origem, string_origem, id_usuario, nome_usuario, data_hora_usuario) " & _
                                             "values (?, ?, ?, ?, 0, 'Lançamento Manual', 'OUTROS', ?, ?, ?)", True, _
                                             CDate(rsDiario.Fields("data").Value), CStr(rsDiario.Fields("tipo").Value), CStr(rsDiario.Fields("partida").Value), _
                                             CInt(rsDiario.Fields("anomes").Value), CInt(classPrincipal.usuario.id), CStr(classPrincipal.usuario.nome), dtAgora) < 0 Then
                blnErro = True
                Exit Do
            End If
            Dim dblIDDiario As Double = classPrincipal.GetLastInsertID("diario")
            If classMySQL.ExecutarParametros("insert into diario_det (id_diario, id_conta, descricao_conta, conta_formatada, valor, id_historico_padrao, descricao_historico_padrao, deb_cred) " & _
                                             "select ?, t.id_conta, t.descricao_conta, pc.conta, t.valor, 0, t.descricao_historico_padrao, t.deb_cred " & _
                                             "from tmp_diario_det t, `" & strBD_PlanoContas & "`.plano_contas pc where pc.id=t.id_conta and t.id_diario=? order by t.id", True, _
                                             dblIDDiario, CDbl(rsDiario.Fields("id").Value)) <= 0 Then
                blnErro = True
                Exit Do
            End If
            lngImportados += 1
            Me.pgb.Value = Math.Min(Me.pgb.Value + 1, Me.pgb.Maximum)
            rsDiario.MoveNext()
        Loop

        If blnErro Then
            classMySQL.Executar("ROLLBACK", True, True)
            Me.lbResumo.Items.Add("Importação cancelada: nenhum lançamento foi gravado.")
            MsgBox("Ocorreram problemas na importação; nenhum lançamento foi gravado.", MsgBoxStyle.Exclamation, "Atenção")
        Else
            classMySQL.Executar("COMMIT", True, True)
            Me.lbResumo.Items.Add("Lançamentos importados: " & lngImportados)
            ' Os mesmos lançamentos não são gravados duas vezes.
            Me.btImportar.Enabled = False
            MsgBox("Importação finalizada." & vbCrLf & vbCrLf & "Lançamentos importados: " & lngImportados, MsgBoxStyle.Information, "Fim")
        End If
    End Sub

End Class
