' Windows Forms screen that creates, loads, edits and deletes rows of the `lote` table through
' classMySQL. LocalizarLote fills the controls from one row and puts its id in txtCodigoPrincipal.
' Salvar and Excluir then read that hidden code: when it is empty, saving inserts a new row and
' deletion is not offered. When it is filled, saving updates that row and deletion removes it.
' Search, Enter on the code box and the keyboard shortcuts all lead into these same methods.
Imports Modulos

Public Class frmCadastroLote

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Starts a blank record. The active flag is preset, so new lots default to active.
    ''' </summary>
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        classPrincipal.LimparForm(Me)
        grpDados.Enabled = True
        btSalvar.Enabled = True
        btExcluir.Enabled = True
        chkAtivo.Checked = True
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        ' Passes the method name as a string, so renaming LocalizarLote requires updating every
        ' call that passes this name.
        PesquisarLote(Me, "LocalizarLote", "")
    End Sub

    ''' <summary>
    ''' Clears and re-enables the form before querying, so an id with no row leaves an empty
    ''' editable form rather than stale data.
    ''' </summary>
    Sub LocalizarLote(ByVal id As Double)
        Dim SQL As String = "select * from `lote` where id=" & id
        Dim rst As ADODB.Recordset = New ADODB.Recordset

        classPrincipal.LimparForm(Me)
        grpDados.Enabled = True
        btSalvar.Enabled = True
        btExcluir.Enabled = True

        If classMySQL.Consultar(SQL, rst, True) Then
            If rst.RecordCount > 0 Then
                ' The id is zero-padded to five digits, e.g. 42 becomes "00042";
                ' txtCodigoPrincipal is what later marks the form as holding an existing row.
                txtCodigo.Text = Format(id, "00000")
                txtCodigoPrincipal.Text = Format(id, "00000")
                txtCodigoString.Text = rst.Fields("id_string").Value.ToString
                txtDescricao.Text = rst.Fields("descricao").Value.ToString
                If rst.Fields("ativo").Value = 1 Then
                    chkAtivo.Checked = True
                End If
                ' anomes is stored as yyyyMM. For 202403, Mid(...,5) gives "03" and Mid(...,1,4)
                ' gives "2024", producing "01/03/2024", parsed as day/month/year on the first of
                ' that month.
                dtpPeriodo.Value = Convert.ToDateTime("01/" & Mid(rst.Fields("anomes").Value, 5) & "/" & Mid(rst.Fields("anomes").Value, 1, 4))
                ' Index 0 maps to the stored letter "A" and any other letter to index 1; Salvar
                ' writes back the first character of the combo text, so item order and first
                ' letters must stay in step.
                If rst.Fields("status").Value = "A" Then
                    cmbStatus.SelectedIndex = 0
                Else
                    cmbStatus.SelectedIndex = 1
                End If
                If rst.Fields("tipo").Value = "P" Then
                    cmbTipo.SelectedIndex = 0
                Else
                    cmbTipo.SelectedIndex = 1
                End If
            End If
        End If
        ' Runs whether or not the query succeeded or found rows, closing the recordset only if it
        ' was opened.
        If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        ' Enter with an empty box is ignored so CDbl never receives an empty string.
        If e.KeyCode = Keys.Enter And txtCodigo.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LocalizarLote(CDbl(txtCodigo.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarLote(Me, "LocalizarLote", "")
        End If

    End Sub

    Sub Salvar()

        Dim TestaCampos As String
        Dim ctrl(2) As Control
        ctrl(0) = txtDescricao
        ctrl(1) = cmbStatus
        ctrl(2) = cmbTipo

        TestaCampos = classPrincipal.TestarCampos(ctrl)

        If TestaCampos.Length > 0 Then
            MsgBox(TestaCampos, MsgBoxStyle.Exclamation, "Informação requerida")
        Else

            Dim SQL As String = "INSERT lote SET "
            ' A filled main code means the row already exists, so the same SET list becomes an
            ' UPDATE limited by the where clause below.
            If txtCodigoPrincipal.Text.Length > 0 Then
                SQL = "UPDATE lote set "
            End If
            ' Backslashes and single quotes are doubled so the text stays inside its quoted
            ' literal, e.g. O'Neil becomes O''Neil.
            SQL &= "id_string='" & txtCodigoString.Text.Replace("\", "\\").Replace("'", "''") & "',"
            SQL &= "descricao='" & txtDescricao.Text.Replace("\", "\\").Replace("'", "''") & "',"
            SQL &= "tipo='" & Mid(cmbTipo.Text, 1, 1) & "',"
            SQL &= "status='" & Mid(cmbStatus.Text, 1, 1) & "',"
            SQL &= "ativo=" & IIf(chkAtivo.Checked, 1, 0) & ","
            ' Stored unquoted as a number, e.g. March 2024 becomes 202403.
            SQL &= "anomes=" & Format(dtpPeriodo.Value, "yyyyMM") & ","
            SQL &= "id_usuario=" & classPrincipal.usuario.id & ","
            SQL &= "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"

            If txtCodigoPrincipal.Text.Length > 0 Then
                SQL &= " where id=" & txtCodigoPrincipal.Text
            End If
            If classMySQL.Executar(SQL, True, True, 0) Then
                If Not txtCodigoPrincipal.Text.Length > 0 Then
                    ' After an insert the new id is fetched and shown, so a second save on the
                    ' same form updates instead of inserting again.
                    txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID("lote"), "00000")
                    txtCodigo.Text = txtCodigoPrincipal.Text
                End If
                MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")
            End If
        End If
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

    Private Sub frmCadastroLote_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposal and refocusing of the owner only happen for forms opened with an owner.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes, Ctrl+L opens the search, Ctrl+S saves.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Close()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            e.SuppressKeyPress = True
            PesquisarLote(Me, "LocalizarLote", "")
        ElseIf e.KeyCode = Keys.S And e.Control Then
            e.SuppressKeyPress = True
            Salvar()
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        classPrincipal.SomenteInteger(e.KeyChar, txtCodigo, False)
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        ' Deletion needs a loaded or saved row and an explicit Yes.
        If txtCodigoPrincipal.Text.Length > 0 Then
            If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
                Excluir()
            End If
        End If
    End Sub

    Private Sub Excluir()
        Dim SQL As String = "delete from lote where id=" & txtCodigoPrincipal.Text
        If classMySQL.Executar(SQL, True, True, 0) Then
            ' The form is cleared only when the delete statement reports success.
            classPrincipal.LimparForm(Me)
            MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Concluído")
        End If
    End Sub

End Class
