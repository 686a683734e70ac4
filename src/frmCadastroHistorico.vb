' A Windows Forms screen that loads, saves and deletes rows of the historico_padrao table.
' txtCodigoPrincipal holds the id of the record on screen: it is filled after a lookup or an
' insert, Salvar inserts when it is empty and updates when it is not, and delete acts only when it
' has a value. Lookups come from typing a code, or from PesquisarHistorico, which receives this
' form and the name "LocalizarHistorico" as text, so that string must keep matching the method
' name.
Imports Modulos.classPrincipal
Imports Modulos.classMySQL

Public Class frmCadastroHistorico

  Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
    Me.Close()
  End Sub

  Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
    LimparForm(Me)
  End Sub

  ''' <summary>
  ''' Localiza o cadastro dentro da tabela
  ''' </summary>
  Public Sub LocalizarHistorico(ByVal id As Double)
    ' The numeric id is joined straight into the query text.
    Dim sql As String = "select * from `historico_padrao` where id=" & id
    Dim rs As New ADODB.Recordset
    Dim bSucesso As Boolean

    ' The form is cleared first, so an id that matches no row leaves the fields empty.
    LimparForm(Me)
    bSucesso = Consultar(sql, rs, True)

    If bSucesso Then
      If rs.RecordCount > 0 Then
        ' The id is padded to five digits, so 42 shows as 00042. Copying it to txtCodigoPrincipal
        ' marks the form as holding a saved record.
        txtCodigo.Text = Format(rs.Fields("id").Value, "00000")
        txtDescricao.Text = rs.Fields("descricao").Value.ToString
        txtCodigoPrincipal.Text = txtCodigo.Text

        ' The box is ticked only when ativo is 1; any other value leaves it as it was after
        ' clearing.
        If rs.Fields("ativo").Value = 1 Then
          chkAtivo.Checked = True
        End If

      End If
    End If

    ' The recordset is closed only if it is still open, since a failed query may not have opened
    ' it.
    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then
      rs.Close()
    End If
  End Sub

  Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
    PesquisarHistorico(Me, "LocalizarHistorico", "")
  End Sub

  Private Sub frmCadastroHistorico_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' The form is disposed only when it has an owner, and that owner is brought back to the front.
    If Me.Owner IsNot Nothing Then
      Me.Owner.BringToFront()
      Me.Dispose()
    End If
  End Sub

  Private Sub frmCadastroHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Esc closes the form, Ctrl+L opens the search and Ctrl+S saves; each suppresses the key so it
    ' does not reach the focused control.
    If e.KeyCode = Keys.Escape Then
      e.SuppressKeyPress = True
      Me.Close()
    ElseIf e.KeyCode = Keys.L And e.Control Then
      e.SuppressKeyPress = True
      PesquisarHistorico(Me, "LocalizarHistorico", "")
    ElseIf e.KeyCode = Keys.S And e.Control Then
      e.SuppressKeyPress = True
      Salvar()
    End If
  End Sub

  ''' <summary>
  ''' Salvar cadastro
  ''' </summary>
  Private Sub Salvar()
    Dim sql As String
    Dim bSucesso As Boolean

    ' An empty description stops the save and returns focus to the field.
    If txtDescricao.Text.Length <= 0 Then
      MsgBox("Deve-se informar a descrição antes de salvar.", MsgBoxStyle.Exclamation, "Informação requerida")
      txtDescricao.Focus()
      Exit Sub
    End If

    ' Both statements use the MySQL SET form, so one column list serves insert and update.
    sql = "insert into historico_padrao set "
    If txtCodigoPrincipal.Text.Length > 0 Then
      sql = "update historico_padrao set "
    End If

    sql = sql & "descricao='" & SetStringMySql(txtDescricao.Text, False) & "',"
    ' The checkbox is stored as 1 or 0.
    sql &= "ativo=" & IIf(chkAtivo.Checked, 1, 0)

    If txtCodigoPrincipal.Text.Length > 0 Then
      ' The padded code, such as 00042, is compared by MySQL with the numeric id 42.
      sql = sql & " where id=" & txtCodigoPrincipal.Text
    End If

    bSucesso = Executar(sql, True, True, 0)

    If bSucesso Then
      If txtCodigoPrincipal.Text.Length <= 0 Then
        ' After an insert, the new id is fetched and padded, so the next save becomes an update.
        txtCodigo.Text = Format(GetLastInsertID("historico_padrao"), "00000")
        txtCodigoPrincipal.Text = txtCodigo.Text
      End If

      MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")

    End If
  End Sub

  Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
    ' Enter loads the typed code; CDbl turns 00042 into 42.
    If e.KeyCode = Keys.Enter And txtCodigo.Text.Length > 0 Then
      e.SuppressKeyPress = True
      LocalizarHistorico(CDbl(txtCodigo.Text))
    ElseIf e.KeyCode = Keys.F3 Then
      e.SuppressKeyPress = True
      PesquisarHistorico(Me, "LocalizarHistorico", "")
    End If
  End Sub

  Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
    Call SomenteInteger(e.KeyChar, Me.txtCodigo, False)
  End Sub

  Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
    Salvar()
  End Sub

  Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
    ' Deletion needs a loaded record and a Yes answer.
    If txtCodigoPrincipal.Text.Length > 0 AndAlso MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
      ' The id is passed as a parameter; any result of zero or more counts as success and clears
      ' the form.
      If ExecutarParametros("delete from historico_padrao where id=?", True, CDbl(txtCodigoPrincipal.Text)) >= 0 Then
        LimparForm(Me)
        MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Concluído")
      End If
    End If
  End Sub

  Private Sub DATADataDoLançamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DATADataDoLançamentoToolStripMenuItem.Click
    ' Each menu item appends a bracketed token after a space and moves the caret to the end of the
    ' text.
    txtDescricao.Text &= " [DATA_COMPLETA]"
    txtDescricao.Focus()
    txtDescricao.Select(txtDescricao.Text.Length, 0)
  End Sub

  Private Sub DATAMESANODataDoLançamentoNoFormatoMMAAAAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DATAMESANODataDoLançamentoNoFormatoMMAAAAToolStripMenuItem.Click
    txtDescricao.Text &= " [DATA_MESANO]"
    txtDescricao.Focus()
    txtDescricao.Select(txtDescricao.Text.Length, 0)
  End Sub

  Private Sub DESCCONTADescriçãoDaContaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DESCCONTADescriçãoDaContaToolStripMenuItem.Click
    txtDescricao.Text &= " [DESC_CONTA]"
    txtDescricao.Focus()
    txtDescricao.Select(txtDescricao.Text.Length, 0)
  End Sub

  Private Sub VALORValorDoLançamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VALORValorDoLançamentoToolStripMenuItem.Click
    txtDescricao.Text &= " [VALOR]"
    txtDescricao.Focus()
    txtDescricao.Select(txtDescricao.Text.Length, 0)
  End Sub

  Private Sub DATAANTERIORCompetênciaAnteriorNoFormatoMMAAAAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DATAANTERIORCompetênciaAnteriorNoFormatoMMAAAAToolStripMenuItem.Click
    txtDescricao.Text &= " [DATA_ANTERIOR]"
    txtDescricao.Focus()
    txtDescricao.Select(txtDescricao.Text.Length, 0)
  End Sub

End Class
