Imports Modulos.classPrincipal

''' <summary>
''' Configurações de Proxy (Ferramentas): mostra e grava as configurações do proxy de
''' modLocal (GetProxy*/SetProxy*, no registro do usuário).
''' </summary>
Public Class frmConfiguracoesProxy

    Private Sub frmConfiguracoesProxy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each field is filled from its modLocal getter, and then the fields are enabled or
        ' disabled to match the saved status.
        chkProxyAtivo.Checked = GetProxyStatus()
        txtHost.Text = GetProxyHost()
        txtPorta.Text = GetProxyPort()
        txtUsuario.Text = GetProxyUser()
        txtSenha.Text = GetProxyPass()
        HabilitarCampos()
    End Sub

    Private Sub chkProxyAtivo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProxyAtivo.CheckedChanged
        HabilitarCampos()
    End Sub

    Private Sub HabilitarCampos()
        ' The fields are editable only while the proxy is active. Their values are kept while
        ' disabled and are still saved.
        txtHost.Enabled = chkProxyAtivo.Checked
        txtPorta.Enabled = chkProxyAtivo.Checked
        txtUsuario.Enabled = chkProxyAtivo.Checked
        txtSenha.Enabled = chkProxyAtivo.Checked
    End Sub

    Private Sub txtPorta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorta.KeyPress
        ' SomenteInteger filters the keys typed into the port box.
        SomenteInteger(e.KeyChar, txtPorta, False)
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        ' Host and port are required only when the proxy is active. When it is inactive, the
        ' fields are saved as they are, even if empty.
        If chkProxyAtivo.Checked Then
            Dim strMensagem As String = TestarCampos(txtHost, txtPorta)
            If strMensagem <> "" Then
                MsgBox(strMensagem, MsgBoxStyle.Exclamation, "Informação requerida")
                Exit Sub
            End If
        End If

        ' All five values are written every time. Host, port and user are trimmed, but the
        ' password is saved exactly as typed, so spaces in it are kept.
        SetProxyStatus(chkProxyAtivo.Checked)
        SetProxyHost(Trim(txtHost.Text))
        SetProxyPort(Trim(txtPorta.Text))
        SetProxyUser(Trim(txtUsuario.Text))
        SetProxyPass(txtSenha.Text)

        MsgBox("Configurações de proxy gravadas com sucesso!", MsgBoxStyle.Information, modLocal.nomeSistema)
        ' The form closes only after a successful save. A failed required-field check returns
        ' earlier and keeps it open.
        Me.Close()
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmConfiguracoesProxy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through btFechar so that closing happens in one place.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            btFechar.PerformClick()
        End If
    End Sub

End Class
