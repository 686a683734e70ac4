Imports Modulos
Imports Modulos.classPrincipal

''' <summary>
''' Exclusão de lançamentos em bloco: lista os lançamentos de um período (no mês aberto ou depois),
''' de uma origem e de um lote opcionais, e exclui os listados, com as suas linhas, após uma
''' confirmação.
''' </summary>
Public Class frmLanctoExclusao

    ''' <summary>
    ''' The default period is the whole open month. The end is one month after DataInicialAberto
    ''' minus one day, so a start on day 1 of March gives 31 March.
    ''' </summary>
    Private Sub frmLanctoExclusao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.dtpInicial.Value = DataInicialAberto
        Me.dtpFinal.Value = DataInicialAberto.AddMonths(1).AddDays(-1)
        ' Index 0 means no origin filter, because btPesquisar adds the origin condition only when
        ' the index is above 0.
        Me.cmbOrigem.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' With an owner, the owner is brought forward and the form is disposed. Without an owner this
    ''' handler does nothing.
    ''' </summary>
    Private Sub frmLanctoExclusao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not (Me.Owner Is Nothing) Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The list, counter and delete button are reset before validating, so a rejected or empty
    ''' search leaves nothing that btExcluir could delete.
    ''' </summary>
    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Me.lvLancto.Items.Clear()
        Me.lblNumeroRegistro.Text = "Registros (0)"
        Me.btExcluir.Enabled = False

        ' Como em frmLanctoSimples: antes do mês aberto nada se altera.
        If Me.dtpInicial.Value.Date < DataInicialAberto Then
            ' The search stops here with the list still empty, so nothing before the open month
            ' can be listed or deleted.
            MsgBox("A data inicial deve ser igual ou superior à " & Format(DataInicialAberto, "dd/MM/yyyy") & vbNewLine & vbNewLine & "Para excluir lançamentos em data anterior, é necessário abrir o mês.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If
        ' Only an end before the start is rejected. Equal dates give a one-day search.
        If Me.dtpFinal.Value.Date < Me.dtpInicial.Value.Date Then
            MsgBox("A data final deve ser igual ou superior à data inicial.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        ' The valor column sums only the 'D' lines of each entry. An entry with no debit lines
        ' gets NULL from SUM, which goes through ValidarCampo with 0 as the fallback.
        Dim sql As String = "select d.id,d.partida,d.data,d.tipo,d.id_string_lote,d.descricao_origem," &
            "(select sum(valor) from diario_det where id_diario=d.id and deb_cred='D') as valor " &
            "from diario d where d.data between ? and ?"
        ' Values must follow the order of the ? placeholders. Each optional filter appends its
        ' condition and its value together so they stay aligned.
        Dim valores As New List(Of Object) From {Me.dtpInicial.Value.Date, Me.dtpFinal.Value.Date}
        If Me.cmbOrigem.SelectedIndex > 0 Then
            sql &= " and d.id_origem=?"
            ' The origin id is the first three characters of the combo text, so text starting with
            ' "012" gives 12.
            valores.Add(CInt(Mid(Me.cmbOrigem.Text, 1, 3)))
        End If
        If Me.txtCodigoLote.Text.Length > 0 Then
            sql &= " and d.id_lote=?"
            ' LocalizarLote writes the code as five digits, such as "00042", which CInt reads as
            ' 42.
            valores.Add(CInt(Me.txtCodigoLote.Text))
        End If
        sql &= " order by d.id"

        ' A Nothing result ends the search with the list empty and delete still disabled.
        Dim Rs As ADODB.Recordset = classMySQL.ConsultarParametros(sql, True, valores.ToArray())
        If Rs Is Nothing Then Exit Sub
        Do While Rs.EOF = False
            ' The id is shown as five digits, and btExcluir reads it back with CInt from
            ' item.Text, so this column must stay the entry id.
            Dim item As ListViewItem = Me.lvLancto.Items.Add(Format(Rs.Fields("id").Value, "00000"))
            item.SubItems.Add(Rs.Fields("partida").Value.ToString)
            item.SubItems.Add(Format(Rs.Fields("data").Value, "dd/MM/yyyy"))
            item.SubItems.Add(Rs.Fields("tipo").Value.ToString)
            item.SubItems.Add(Rs.Fields("id_string_lote").Value.ToString)
            item.SubItems.Add(Rs.Fields("descricao_origem").Value.ToString)
            item.SubItems.Add(Format(ValidarCampo(Rs.Fields("valor"), 0), "Standard"))
            Rs.MoveNext()
        Loop
        Me.lblNumeroRegistro.Text = "Registros (" & Me.lvLancto.Items.Count & ")"
        Me.btExcluir.Enabled = Me.lvLancto.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Only the entries listed by the last search are deleted. The period is not queried again, so
    ''' entries added since then are not touched.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        If Me.lvLancto.Items.Count = 0 Then Exit Sub
        ' Any answer other than Yes cancels the delete.
        If MsgBox("Excluir os " & Me.lvLancto.Items.Count & " lançamentos listados e os seus detalhes?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmação de exclusão") <> MsgBoxResult.Yes Then Exit Sub

        ' Os listados, numa transação: ou saem todos ou nenhum.
        Dim blnOk As Boolean = True
        classMySQL.Executar("START TRANSACTION", True, True, 0)
        For Each item As ListViewItem In Me.lvLancto.Items
            Dim id As Integer = CInt(item.Text)
            ' The audit is recorded for the header and for its lines, keyed by id_diario, before
            ' each delete runs.
            SalvarAuditoriaSimples("diario", id, "D", "")
            SalvarAuditoriaSimples("diario_det", id, "D", "id_diario")
            ' Lines are deleted before their header. Because Or is not OrElse, both calls run even
            ' when the first returns a negative value, and either negative result marks the whole
            ' batch as failed.
            If classMySQL.ExecutarParametros("delete from diario_det where id_diario=?", True, id) < 0 Or
               classMySQL.ExecutarParametros("delete from diario where id=?", True, id) < 0 Then
                blnOk = False
                Exit For
            End If
        Next

        ' On success the list is cleared, since its entries no longer exist.
        If blnOk Then
            classMySQL.Executar("COMMIT", True, True, 0)
            MsgBox(Me.lvLancto.Items.Count & " lançamento(s) excluído(s) com sucesso.", MsgBoxStyle.Information, "Confirmação")
            Me.lvLancto.Items.Clear()
            Me.lblNumeroRegistro.Text = "Registros (0)"
            Me.btExcluir.Enabled = False
        Else
            ' On failure the list is kept, so the same selection can be tried again.
            classMySQL.Executar("ROLLBACK", True, True, 0)
            MsgBox("Erro ao excluir os lançamentos. Nenhum foi excluído.", MsgBoxStyle.Exclamation, "Atenção")
        End If
    End Sub

#Region "Lote"

    ''' <summary>
    ''' The method's name is passed as text to PesquisarLote below, so a rename must change those
    ''' strings too.
    ''' </summary>
    Public Sub LocalizarLote(ByVal id As Double)
        Dim Rs As ADODB.Recordset = classMySQL.ConsultarParametros("select id_string,descricao from lote where id=?", True, id)
        ' Both fields are cleared first, so an unknown id leaves them empty and the next search
        ' applies no lote filter.
        Me.txtCodigoLote.Text = ""
        Me.txtDescricaoLote.Text = ""
        If Rs IsNot Nothing AndAlso Not Rs.EOF Then
            ' An id of 42 is shown as "00042".
            Me.txtCodigoLote.Text = Format(id, "00000")
            Me.txtDescricaoLote.Text = Rs.Fields("id_string").Value.ToString & " - " & Rs.Fields("descricao").Value.ToString
        End If
    End Sub

    Private Sub btPesqLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqLote.Click
        PesquisarLote(Me, "LocalizarLote", "")
    End Sub

    Private Sub btLimparLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparLote.Click
        Me.txtCodigoLote.Text = ""
        Me.txtDescricaoLote.Text = ""
    End Sub

    Private Sub txtCodigoLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoLote.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarLote(Me, "LocalizarLote", "")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigoLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LocalizarLote(CDbl(Me.txtCodigoLote.Text))
        End If
    End Sub

    Private Sub txtCodigoLote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoLote.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigoLote, False)
    End Sub

#End Region

End Class
