' Builds and posts monthly transfer entries into the journal from the period's closing balances.
' Pesquisar first checks that saldo_bmp has balances for the open period and lets Localizar offer
' to delete earlier transfer entries. It then fills lvResultado with one row per balance account
' and the accounts that account maps to. Processar reads those rows back by sub-item index and
' writes one diario header with a debit and a credit diario_det line per row, all inside one
' transaction. Excluir removes the period's transfer entries on request.
Imports Modulos
Imports Modulos.classPrincipal
Imports Modulos.classMySQL
Public Class frmTransfenciaAtividades

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btProcessar_Click(sender As Object, e As EventArgs) Handles btProcessar.Click
        Processar()
    End Sub

    Private Sub btPesquisar_Click(sender As Object, e As EventArgs) Handles btPesquisar.Click
        Pesquisar()
    End Sub


    ''' <summary>
    ''' Every insert runs between START TRANSACTION and a single COMMIT or ROLLBACK, so one failed
    ''' statement on any row discards the whole batch. Sub-items read here follow the layout built
    ''' in Pesquisar: 4 is the absolute amount, 5 and 6 are the account posted as debit, and 7 and 8
    ''' are the account posted as credit.
    ''' </summary>
    Private Sub Processar()
        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim lng_Count_Erro As Double = 0
        Dim intIdDiario As Double = 0
        classMySQL.Executar("START TRANSACTION")

        For Each item As ListViewItem In lvResultado.Items
            ' Reset per row so the detail lines below can only use the id of the header inserted
            ' for this same item.
            intIdDiario = 0
            strSQL = "insert into diario set "
            strSQL &= "data='" & Format(DataInicialAberto, "yyyy-MM-dd") & "',"
            strSQL &= "tipo='R',"
            strSQL &= "partida='D',"
            strSQL &= "anomes=" & intAnoMesAberto & ","
            strSQL &= "id_origem=998,"
            strSQL &= "descricao_origem='TRANSFERENCIA PARA ATIVIDADES',"
            strSQL &= "id_usuario=" & classPrincipal.usuario.id & ","
            strSQL &= "nome_usuario='" & Replace(classPrincipal.usuario.nome, "'", "''") & "',"
            strSQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"
            If classMySQL.Executar(strSQL) Then
                ' The new header's id links both detail lines to it.
                intIdDiario = classPrincipal.GetLastInsertID("diario")
                strSQL = "insert into diario_det set "
                strSQL &= "id_diario=" & intIdDiario & ","
                strSQL &= "id_conta=" & item.SubItems(5).Text & ","
                ' The account description is copied from the chart of accounts by subquery. When
                ' the chart is not shared, the lookup is also filtered by company.
                strSQL &= "descricao_conta=(select pc.descricao from `" & strBD_PlanoContas & "`.plano_contas pc where pc.id=" & item.SubItems(5).Text & IIf(Not blnPlanoUnico, " AND id_empresa=" & intIdEmpresa, "") & "),"
                strSQL &= "conta_formatada='" & TextoSQL(item.SubItems(6).Text) & "',"
                ' Both lines carry the same amount, so each header's debits equal its credits. For
                ' example, 1300.00 is posted as D on account 5 and as C on account 7.
                strSQL &= "valor=" & SetDoubleMySql(CDbl(item.SubItems(4).Text)) & ","
                strSQL &= "descricao_historico_padrao='TRANSFERENCIA PARA ATIVIDADES',"
                strSQL &= "deb_cred='D'"
                If Not classMySQL.Executar(strSQL) Then
                    lng_Count_Erro += 1
                End If
                strSQL = "insert into diario_det set "
                strSQL &= "id_diario=" & intIdDiario & ","
                strSQL &= "id_conta=" & item.SubItems(7).Text & ","
                strSQL &= "descricao_conta=(select pc.descricao from `" & strBD_PlanoContas & "`.plano_contas pc where pc.id=" & item.SubItems(7).Text & IIf(Not blnPlanoUnico, " AND id_empresa=" & intIdEmpresa, "") & "),"
                strSQL &= "conta_formatada='" & TextoSQL(item.SubItems(8).Text) & "',"
                strSQL &= "valor=" & SetDoubleMySql(CDbl(item.SubItems(4).Text)) & ","
                strSQL &= "descricao_historico_padrao='TRANSFERENCIA PARA ATIVIDADES',"
                strSQL &= "deb_cred='C'"
                If Not classMySQL.Executar(strSQL) Then
                    lng_Count_Erro += 1
                End If
            Else
                lng_Count_Erro += 1
            End If
        Next

        If lng_Count_Erro = 0 Then
            classMySQL.Executar("COMMIT")
            MsgBox("Lançamentos processados com sucesso.", MsgBoxStyle.Information, "Salvo")
        Else
            classMySQL.Executar("ROLLBACK")
            MsgBox("Ocorreram problemas no lançamento, processo cancelado.", MsgBoxStyle.Exclamation, "Atenção")
        End If

        ' The list is cleared and Processar disabled whatever the outcome, so a new Pesquisar is
        ' needed before processing again.
        lvResultado.Items.Clear()
        btProcessar.Enabled = False
    End Sub

    ''' <summary>
    ''' Detects earlier transfer entries (id_origem=998) for the open anomes and deletes them only
    ''' if the user answers Yes. If the user declines, they stay, and a later Processar adds new
    ''' entries alongside them.
    ''' </summary>
    Private Sub Localizar()
        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset

        strSQL = "select * from diario where id_origem=998 and anomes=" & intAnoMesAberto
        If classMySQL.Consultar(strSQL, rs) Then
            If rs.RecordCount > 0 Then
                If MsgBox("Já existe(m) lançamento(s) de Transferência para Atividades no período." & vbNewLine & vbNewLine & "Deseja excluir antes de continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then
                    classMySQL.Executar("delete from diario where id_origem=998 and anomes=" & intAnoMesAberto)
                End If
            End If
            rs.Close()
        End If
    End Sub


    ''' <summary>
    ''' Without any saldo_bmp row for the open period the search stops. A failed query here does not
    ''' stop it.
    ''' </summary>
    Private Sub Pesquisar()
        Dim strSQL As String
        Dim rs As New ADODB.Recordset
        Dim rs_aux As New ADODB.Recordset
        Dim lvi As New ListViewItem

        strSQL = "select * from saldo_bmp where anomes=" & intAnoMesAberto
        If classMySQL.Consultar(strSQL, rs_aux) Then
            If rs_aux.RecordCount <= 0 Then
                MsgBox("Não existe saldo no período " & Format(dtpMesAno.Value, "MM/yyyy") & ", processe o Balancete antes de continuar.", MsgBoxStyle.Exclamation, "Atenção")
                rs_aux.Close()
                Exit Sub
            End If
            rs_aux.Close()
        End If

        Localizar()

        ' Selects balance accounts of type R with a nonzero debit or credit, limited by the
        ' character tests on conta_formatada and by having an entry in transferencia_atv_soma.
        strSQL = "SELECT debito,credito, id_conta, pc.conta_impressao, pc.grau FROM saldo_bmp,`" & strBD_PlanoContas & "`.plano_contas pc,"
        strSQL &= "`" & strBD_PlanoContas & "`.transferencia_atv_soma soma " &
                     " where anomes=" & intAnoMesAberto & " and " &
                     " MID(conta_formatada,6,1)=4 AND LEFT(conta_formatada,1)=6 and " &
                     " (debito>0 OR credito>0) AND pc.id=id_conta " &
                     " AND soma.id_conta_adm=pc.id AND saldo_bmp.tipo='R'"
        If Not blnPlanoUnico Then
            strSQL &= " and soma.id_empresa=" & intIdEmpresa
        End If

        lvResultado.Items.Clear()
        btProcessar.Enabled = False
        Dim dbl_Total As Double = 0
        Dim blnSemMapeamento As Boolean = False

        If classMySQL.Consultar(strSQL, rs_aux) Then
            If rs_aux.RecordCount > 0 Then
                While Not rs_aux.EOF
                    ' The sign picks which mapped account takes the debit. For debit 1500 and
                    ' credit 200, the total is 1300 and sub-item 5 gets id_conta_debito. For debit
                    ' 200 and credit 1500, the total is -1300 and the sides swap. Sub-item 4 holds
                    ' 1300 in both cases.
                    dbl_Total = rs_aux.Fields("debito").Value - rs_aux.Fields("credito").Value
                    lvi = lvResultado.Items.Add(rs_aux.Fields("id_conta").Value)
                    lvi.SubItems.Add(rs_aux.Fields("conta_impressao").Value.ToString)
                    lvi.SubItems.Add(Format(rs_aux.Fields("debito").Value, "Standard"))
                    lvi.SubItems.Add(Format(rs_aux.Fields("credito").Value, "Standard"))
                    lvi.SubItems.Add(Format(Math.Abs(dbl_Total), "Standard"))
                    ' Maps the admin account to its activity accounts. An X in conta_lancto is
                    ' replaced by intNegocioEmpresa before the comparison. Only the first returned
                    ' row is used.
                    strSQL = "SELECT * FROM `" & strBD_PlanoContas & "`.transferencia_atv_soma soma, `" & strBD_PlanoContas & "`.transferencia_atividade atv " &
                             "WHERE conta_adm='" & Replace(rs_aux.Fields("conta_impressao").Value.ToString, "'", "''") & "' AND REPLACE(conta_lancto,'X','" & intNegocioEmpresa & "')=atv.conta_impressao"
                    If Not blnPlanoUnico Then
                        strSQL &= " and soma.id_empresa=" & intIdEmpresa
                        strSQL &= " and soma.id_empresa=atv.id_empresa"
                    End If

                    If classMySQL.Consultar(strSQL, rs) Then
                        If rs.RecordCount > 0 Then
                            If dbl_Total > 0 Then
                                lvi.SubItems.Add(rs.Fields("id_conta_debito").Value.ToString)
                                lvi.SubItems.Add(rs.Fields("conta_debito").Value)
                                lvi.SubItems.Add(rs.Fields("id_conta_credito").Value.ToString)
                                lvi.SubItems.Add(rs.Fields("conta_credito").Value)
                                ' This red marking alone does not set blnSemMapeamento. Only a row
                                ' with fewer than nine sub-items does.
                                If rs.Fields("id_conta_debito").Value.ToString = "" Then
                                    lvi.BackColor = Color.DarkRed
                                End If
                            Else
                                lvi.SubItems.Add(rs.Fields("id_conta_credito").Value.ToString)
                                lvi.SubItems.Add(rs.Fields("conta_credito").Value)
                                lvi.SubItems.Add(rs.Fields("id_conta_debito").Value.ToString)
                                lvi.SubItems.Add(rs.Fields("conta_debito").Value)
                                If rs.Fields("id_conta_credito").Value.ToString = "" Then
                                    lvi.BackColor = Color.DarkRed
                                End If
                            End If
                        End If
                        rs.Close()
                    End If
                    ' Nine sub-items means the five balance columns plus the four mapped-account
                    ' columns. With fewer, no mapping row was found, so the row is flagged and
                    ' processing stays disabled.
                    If lvi.SubItems.Count < 9 Then
                        lvi.BackColor = Color.DarkRed
                        blnSemMapeamento = True
                    End If

                    rs_aux.MoveNext()
                End While
                ' Enabled only when the search returned at least one row and every row has its
                ' mapped accounts.
                btProcessar.Enabled = Not blnSemMapeamento
            End If
            rs_aux.Close()
        End If
    End Sub

    Private Sub frmTransfenciaAtividades_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form disposes itself only when it has an owner, after bringing that owner back to
        ' the front.
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub


    Private Sub frmTransfenciaAtividades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The month picker starts at the month of the open period.
        dtpMesAno.Value = Format(DataInicialAberto, "MM/yyyy")
    End Sub
    Private Sub btExcluir_Click(sender As Object, e As EventArgs) Handles btExcluir.Click
        If MsgBox("Deseja excluir os lançamentos de Transferência para Atividades do período atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then
            Excluir()
        End If
    End Sub
    ''' <summary>
    ''' Escapes backslashes before quotes, so a\'b becomes a\\''b and stays a single MySQL string
    ''' literal.
    ''' </summary>
    Private Shared Function TextoSQL(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
    Private Sub Excluir()
        Dim strSQL As String
        ' Selects the entries to delete by origin 998 and by the open period's date range, not by
        ' anomes as Localizar does. A failed delete leaves the list untouched and shows a message.
        strSQL = "delete from diario where id_origem=998 and data between '" & Format(DataInicialAberto, "yyyy-MM-dd") & "' and '" & Format(DataFinalAberto, "yyyy-MM-dd") & "'"
        If Not classMySQL.Executar(strSQL) Then
            MsgBox("Não foi possível excluir os lançamentos.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If
        lvResultado.Items.Clear()
        MsgBox("Lançamentos excluídos com sucesso.", MsgBoxStyle.Information, "Sucesso")
    End Sub
End Class
