Imports ADODB
Imports Modulos.classPrincipal
Imports Modulos.classMySQL

Public Class frmLogin

    Private Sub btEntrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEntrar.Click
        Dim strMensagem As String = TestarCampos(txtLogin, txtSenha)
        If strMensagem <> "" Then
            MsgBox(strMensagem, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' Usuário de suporte: login "nss" com a senha de suporte entra como id 0 (conectado, como os
        ' outros, com o perfil ativo).
        If LCase(txtLogin.Text) = "nss" And txtSenha.Text = modLocal.senha_nss Then
            ' The support login skips the users table. SELECT 1 only checks that the database
            ' answers, and a Nothing result stops the login.
            If ConsultarParametros("SELECT 1", True) Is Nothing Then Exit Sub
            usuario.id = 0
            usuario.nome = "Suporte"
            usuario.login = "nss"
            usuario.perfil_menus = 0
            Entrar()
            Exit Sub
        End If

        ' The login and password are compared for equality against nss.usuarios as query
        ' parameters.
        Dim rs As Recordset = ConsultarParametros("SELECT `id`, `nome`, `login`, `perfil_menus` FROM `nss`.`usuarios` WHERE `login` = ? AND `senha` = ?", True, txtLogin.Text, txtSenha.Text)
        If rs Is Nothing Then Exit Sub

        ' No matching row means a wrong login or password, so only the password is cleared and
        ' focused for a retry.
        If rs.RecordCount = 0 Then
            MsgBox("Usuário ou senha inválidos!", MsgBoxStyle.Exclamation, modLocal.nomeSistema)
            txtSenha.Text = ""
            txtSenha.Focus()
            Exit Sub
        End If

        usuario.id = rs("id").Value
        usuario.nome = rs("nome").Value & ""
        usuario.login = rs("login").Value & ""
        ' The menu profile goes through ValidarCampo with 0 as the fallback.
        usuario.perfil_menus = ValidarCampo(rs("perfil_menus"), 0)
        rs.Close()
        Entrar()
    End Sub

    Private Sub Entrar()
        ' frmPrincipal_Load fecha este formulário.
        txtSenha.Text = ""
        ' The password is cleared first, so the box is empty if this form is shown again.
        frmPrincipal.Show()
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub

    Private Sub btConexao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConexao.Click
        ' O próximo Entrar conecta com o perfil que ficar ativo.
        Desconectar()
        ' This records "frmLogin" as the caller for frmMySqlConfig. This form is then hidden, not
        ' closed, so it stays alive.
        frmMySqlConfig.formQueChamou = "frmLogin"
        frmMySqlConfig.Show()
        Me.Hide()
    End Sub

End Class
