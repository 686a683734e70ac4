' Handles the account selection part of the balancete report form, where accounts are chosen
' either as an initial/final range or as a hand-built list. Search buttons call PesquisarConta
' with the name of one of the three Localizar methods, and those methods fill the matching text
' boxes from plano_contas by id. In list mode, LocalizarConta fills the entry fields and AddConta
' moves them into lvConta. The remaining handlers keep mutually exclusive options and their
' controls enabled or disabled together.
Imports System.Windows.Forms
Imports Modulos
Partial Public Class frmRelBalancete
    Inherits System.Windows.Forms.Form

    Private Sub txtContaFinal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaFinal.KeyDown

        ' Enter prints only when both range boxes hold 21 characters; a shorter entry is ignored,
        ' so a partial range never starts the report. F3 opens the search for the final account.
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                If Len(txtContaInicial.Text) = 21 And Len(txtContaFinal.Text) = 21 Then Me.btImprimir.PerformClick()

            Case Keys.F3
                e.SuppressKeyPress = True
                btPesqContaFinal.PerformClick()
        End Select

    End Sub

#Region "Pesquisa"
    ''' <summary>
    ''' Clears all three entry fields first, so an id with no row leaves them empty and the add step
    ''' then fails its field check.
    ''' </summary>
    Public Sub LocalizarConta(ByVal id As Double)
        Dim sSQL As String = "select conta,descricao from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rs As New ADODB.Recordset
        txtConta.Text = ""
        txtCodigoConta.Text = ""
        txtDescricao.Text = ""
        If classMySQL.Consultar(sSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtConta.Text = rs.Fields("conta").Value.ToString
                ' An id of 42 becomes "00042", the same five-digit form AddConta writes into
                ' lvConta's first column.
                txtCodigoConta.Text = Format(id, "00000")
                txtDescricao.Text = Trim(rs.Fields("descricao").Value.ToString)
                ' Removes any lvConta row with the same code, so adding the account again replaces
                ' that row instead of duplicating it.
                For Each item As ListViewItem In lvConta.Items
                    If item.SubItems(0).Text = txtCodigoConta.Text Then item.Remove()
                Next
                ' Focus moves to the add button, so the user can confirm the account with one more
                ' key press.
                btADDConta.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills only the account text of the range start. The box is blanked beforehand, so an unknown
    ''' id leaves it empty.
    ''' </summary>
    Public Sub LocalizarContaInicial(ByVal id As Double)
        Dim sSQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rs As New ADODB.Recordset
        txtContaInicial.Text = ""
        If classMySQL.Consultar(sSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtContaInicial.Text = rs.Fields("conta").Value.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors LocalizarContaInicial for the range end. An empty result here keeps Enter in
    ''' txtContaFinal from printing.
    ''' </summary>
    Public Sub LocalizarContaFinal(ByVal id As Double)
        Dim sSQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rs As New ADODB.Recordset
        txtContaFinal.Text = ""
        If classMySQL.Consultar(sSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtContaFinal.Text = rs.Fields("conta").Value.ToString
            End If
        End If
    End Sub


    Private Sub btPesqContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaInicial.Click
        ' Passes the form and the name of the method that fills the initial account.
        PesquisarConta(Me, "LocalizarContaInicial", "")
    End Sub

    Private Sub btPesqContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaFinal.Click
        PesquisarConta(Me, "LocalizarContaFinal", "")
    End Sub

    Private Sub btPesqConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqConta.Click
        PesquisarConta(Me, "LocalizarConta", "")
    End Sub
    Private Sub txtConta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConta.KeyDown
        ' Excluding prompt and literal characters makes the Enter length test count only typed
        ' characters, so a mask with nothing typed counts as empty.
        txtConta.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            txtConta.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals
            btPesqConta.PerformClick()
        ElseIf e.KeyCode = Keys.Enter And txtConta.Text.Length > 0 Then
            e.SuppressKeyPress = True
            ' The full masked text is restored before getIDConta reads it. It is also restored
            ' after every key, so other code always sees the formatted value.
            txtConta.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals
            LocalizarConta(getIDConta(txtConta.Text, True))
        End If
        txtConta.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals
    End Sub
#End Region

    Private Sub btADDConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btADDConta.Click
        AddConta()
    End Sub

    Private Sub AddConta()
        ' TestarCampos returns a message listing the problems, or an empty string when the three
        ' fields pass.
        Dim aControl() As Control = {txtCodigoConta, txtConta, txtDescricao}
        Dim sErros As String = classPrincipal.TestarCampos(aControl)
        If sErros.Length > 0 Then
            MsgBox(sErros, MsgBoxStyle.Exclamation, "Informação requerida")
        Else
            Dim it As New ListViewItem
            ' The code is reformatted through CDbl, so "42" and "00042" both end up as "00042".
            it = lvConta.Items.Add(Format(CDbl(txtCodigoConta.Text), "00000"))
            it.SubItems.Add(txtConta.Text)
            it.SubItems.Add(txtDescricao.Text)
            ' The account text is kept and selected, so the user can overwrite it for the next
            ' entry.
            txtCodigoConta.Text = ""
            txtDescricao.Text = ""
            txtConta.Select()
            txtConta.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever rbFaixa is checked or unchecked. It reads rbLista to choose which mode's
    ''' controls to enable and which box gets the focus.
    ''' </summary>
    Private Sub rbFaixa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFaixa.CheckedChanged
        If rbLista.Checked Then
            txtContaInicial.Enabled = False
            btPesqContaInicial.Enabled = False
            btLimparContaInicial.Enabled = False
            txtContaFinal.Enabled = False
            btPesqContaFinal.Enabled = False
            btLimparContaFinal.Enabled = False
            txtConta.Enabled = True
            txtDescricao.Enabled = True
            txtCodigoConta.Enabled = True
            btPesqConta.Enabled = True
            btLimparConta.Enabled = True
            btADDConta.Enabled = True
            btLimparConta.Enabled = True
            lvConta.Enabled = True
            txtConta.Select()
            txtConta.SelectAll()
        Else
            txtContaInicial.Enabled = True
            btPesqContaInicial.Enabled = True
            btLimparContaInicial.Enabled = True
            txtContaFinal.Enabled = True
            btPesqContaFinal.Enabled = True
            btLimparContaFinal.Enabled = True
            txtConta.Enabled = False
            txtDescricao.Enabled = False
            txtCodigoConta.Enabled = False
            btPesqConta.Enabled = False
            btLimparConta.Enabled = False
            btADDConta.Enabled = False
            btLimparConta.Enabled = False
            lvConta.Enabled = False
            txtContaInicial.Select()
            txtContaInicial.SelectAll()
        End If
    End Sub

    Private Sub btExcluirConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluirConta.Click
        ' Deletes every highlighted row in the account list.
        For Each it As ListViewItem In lvConta.SelectedItems
            it.Remove()
        Next
    End Sub

    Private Sub chkLanctosEntre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLanctosEntre.CheckedChanged
        ' Checking this box unchecks chkAcumulado, whose own handler then disables its date
        ' pickers and re-enables btProcessar.
        If chkLanctosEntre.Checked = True Then
            dtpInicial.Enabled = True
            dtpFinal.Enabled = True
            Me.chkAcumulado.Checked = False
        Else
            Me.dtpFinal.Enabled = False
            Me.dtpInicial.Enabled = False
        End If
    End Sub

    Private Sub dtpMesAno_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpMesAno.ValueChanged
        ' chkSemEncerramento is offered only for December. Its checked state is left unchanged
        ' when it is disabled.
        If Month(dtpMesAno.Value) = 12 Then
            chkSemEncerramento.Enabled = True
        Else
            chkSemEncerramento.Enabled = False
        End If
    End Sub

    Private Sub chkAcumulado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAcumulado.CheckedChanged
        ' While the accumulated option is on, btProcessar is disabled and chkLanctosEntre is
        ' cleared, so only one date mode is active at a time.
        If chkAcumulado.Checked = True Then
            dtpAcumuladoInicial.Enabled = True
            dtpAcumuladoFinal.Enabled = True
            chkLanctosEntre.Checked = False
            btProcessar.Enabled = False
        Else
            dtpAcumuladoFinal.Enabled = False
            dtpAcumuladoInicial.Enabled = False
            btProcessar.Enabled = True
        End If
    End Sub

    Private Sub cmbModelo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbModelo.SelectedIndexChanged
        ' Only the first model enables the entry-type group and both date options. Other models
        ' disable them without clearing their checked states.
        If cmbModelo.SelectedIndex = 0 Then
            grpTipoLancto.Enabled = True
            chkAcumulado.Enabled = True
            chkLanctosEntre.Enabled = True
        Else
            grpTipoLancto.Enabled = False
            chkAcumulado.Enabled = False
            chkLanctosEntre.Enabled = False
        End If

    End Sub

End Class
