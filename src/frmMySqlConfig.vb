' Manages named MySQL connection profiles stored under the current user's registry key built from
' keyValue. The "conexoes" subkey holds one empty value per profile, used only as the list of
' names, and "conexoes\detalhes" holds four values per profile, named like "Perfil;Host", ";User",
' ";Pass" and ";Port". Loading fills the combo box and reselects the last confirmed profile, and
' choosing a profile copies its details into the text boxes and snapshots them into the *_old
' fields. Confirming copies the selected profile to fixed values directly under keyValue, offers
' to save edits that differ from the snapshot, and closes.
Imports Modulos.classPrincipal

Public Class frmMySqlConfig

    ''' <summary>
    ''' Compared with "frmLogin" on confirm and with "" on close; left empty, closing brings the
    ''' owner form to the front instead.
    ''' </summary>
    Public formQueChamou As String = ""
    ''' <summary>
    ''' Ends with a backslash so subkey names append directly; it is relative to HKEY_CURRENT_USER,
    ''' so SetValue/GetValue calls prefix the hive name while OpenSubKey uses it as is.
    ''' </summary>
    Private keyValue As String = "Software\Fabrikam Labs\" & modLocal.nomeSistema & "\"
    ''' <summary>
    ''' These four hold the text box contents as last loaded or saved, with the password as plain
    ''' text rather than the Crypt result; btConfirmar compares against them to detect unsaved
    ''' edits.
    ''' </summary>
    Private host_old As String = ""
    Private user_old As String = ""
    Private pass_old As String = ""
    Private port_old As String = ""

    Private Sub btNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNova.Click
        ' Uses the default instance of the edit form, shown with this form as owner and given the
        ' same registry base path.
        With frmMySqlConfigEdit
            .keyValue = Me.keyValue
            .Show(Me)
        End With
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        ' With no profile selected nothing is written; SetValue creates the detalhes key if it
        ' does not exist yet.
        If cmbConexoes.SelectedIndex > -1 Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";Host", txtHost.Text, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";User", txtUser.Text, Microsoft.Win32.RegistryValueKind.String)
            ' Only the password passes through Crypt; cmbConexoes_SelectedIndexChanged applies
            ' Crypt again to the stored value when loading it back.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";Pass", Crypt(txtPass.Text), Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";Port", txtPort.Text, Microsoft.Win32.RegistryValueKind.String)

            ' Refreshing the snapshot keeps btConfirmar from treating the just-saved values as
            ' changed.
            host_old = txtHost.Text
            user_old = txtUser.Text
            pass_old = txtPass.Text
            port_old = txtPort.Text
        End If
    End Sub

    Private Sub btRenomear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRenomear.Click
        If cmbConexoes.SelectedIndex > -1 Then
            With frmMySqlConfigEdit
                .inserindo = False
                .keyValue = keyValue
                .nomeAnterior = cmbConexoes.SelectedItem
                .Show(Me)
            End With
        End If
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        'Exclui perfil selecionado

        If cmbConexoes.SelectedIndex > -1 Then
            If MsgBox("Excluir perfil selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'Exclusão do registro
                Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(keyValue & "conexoes", True)
                ' DeleteValue with one argument throws when the value is missing, so a profile
                ' lacking any of its four detail values stops the deletion partway.
                RegKey.DeleteValue(cmbConexoes.SelectedItem)
                RegKey.Close()
                RegKey = My.Computer.Registry.CurrentUser.OpenSubKey(keyValue & "conexoes\detalhes", True)
                RegKey.DeleteValue(cmbConexoes.SelectedItem & ";Host")
                RegKey.DeleteValue(cmbConexoes.SelectedItem & ";User")
                RegKey.DeleteValue(cmbConexoes.SelectedItem & ";Pass")
                RegKey.DeleteValue(cmbConexoes.SelectedItem & ";Port")
                RegKey.Close()

                ' Reloading clears the items, which drops the selection to -1; the selection
                ' handler then skips loading, so the text boxes are cleared by hand below.
                CarregaConexoes()

                txtHost.Clear()
                txtUser.Clear()
                txtPass.Clear()
                txtPort.Clear()

            End If
        End If
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        If cmbConexoes.SelectedIndex > -1 Then

            ' These values directly under keyValue hold the active connection, and MySqlPerfil is
            ' what the Load handler reselects.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue, "MySqlPerfil", cmbConexoes.SelectedItem, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue, "MySqlHostName", txtHost.Text, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue, "MySqlUserName", txtUser.Text, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue, "MySqlPassWord", Crypt(txtPass.Text), Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue, "MySqlPort", txtPort.Text, Microsoft.Win32.RegistryValueKind.String)

            If host_old <> txtHost.Text Or user_old <> txtUser.Text Or pass_old <> txtPass.Text Or port_old <> txtPort.Text Then
                If MsgBox("Você alterou os detalhes da conexão." & vbCrLf & vbCrLf & "Deseja salvar as alterações?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Me.btSalvar.PerformClick()
                End If
            End If

            ' The login form is shown again only when this form was opened with formQueChamou set
            ' to "frmLogin".
            If formQueChamou = "frmLogin" Then frmLogin.Show()
            Me.Close()

        Else

            MsgBox("Selecione um perfil!", MsgBoxStyle.Exclamation)

        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub

    Private Sub CarregaConexoes()
        Dim regkey As Microsoft.Win32.RegistryKey
        ' Opened read-only; OpenSubKey returns Nothing while no profile has ever been created,
        ' leaving the combo box empty.
        regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyValue + "conexoes", False)

        cmbConexoes.Items.Clear()

        If Not regkey Is Nothing Then

            ' Each value name is a profile name; the value data is never read.
            For Each nada As String In regkey.GetValueNames
                cmbConexoes.Items.Add(nada)
            Next
            regkey.Close()

        End If

    End Sub

    Private Sub frmMySqlConfig_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If formQueChamou = "" And Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
        End If
        ' Disposing on close means the next use of the default instance creates a fresh form, with
        ' fields back to their initial values.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Ctrl+N, Ctrl+S and Ctrl+E map to new, save and delete; F2, Enter and Esc map to rename,
    ''' confirm and cancel. SuppressKeyPress stops the key from also reaching the focused control.
    ''' </summary>
    Private Sub frmMySqlConfig_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.N
                    e.SuppressKeyPress = True
                    Me.btNova.PerformClick()
                Case Keys.S
                    e.SuppressKeyPress = True
                    Me.btSalvar.PerformClick()
                Case Keys.E
                    e.SuppressKeyPress = True
                    Me.btExcluir.PerformClick()
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.F2
                    e.SuppressKeyPress = True
                    Me.btRenomear.PerformClick()
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    Me.btConfirmar.PerformClick()
                Case Keys.Escape
                    e.SuppressKeyPress = True
                    Me.btCancelar.PerformClick()
            End Select
        End If
    End Sub

    Private Sub frmMySqlConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregaConexoes()
        ' GetValue falls back to "" when MySqlPerfil is missing and FindStringExact returns -1
        ' when the name is not listed, leaving nothing selected; a match fires
        ' SelectedIndexChanged, which fills the fields.
        cmbConexoes.SelectedIndex = cmbConexoes.FindStringExact(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyValue, "MySqlPerfil", ""))
    End Sub

    Public Sub InserirPerfil(ByVal pNome As String)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes", pNome, "", Microsoft.Win32.RegistryValueKind.String)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNome & ";Host", "127.0.0.1", Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNome & ";User", "root", Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNome & ";Pass", "", Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNome & ";Port", "3306", Microsoft.Win32.RegistryValueKind.String)

        CarregaConexoes()
        ' Selecting the new name fires SelectedIndexChanged, which loads the defaults into the
        ' fields and the snapshot.
        cmbConexoes.SelectedIndex = cmbConexoes.FindStringExact(pNome)

    End Sub

    ''' <summary>
    ''' Deletes the old name's five values, then writes the new name from the current text boxes
    ''' rather than the stored details, so unsaved edits become the renamed profile's details. The
    ''' one-argument DeleteValue calls throw if any old value is missing.
    ''' </summary>
    Public Sub RenomearPerfil(ByVal pNomeAnterior As String, ByVal pNomeNovo As String)
        'Exclusão do registro
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(keyValue & "conexoes", True)
        RegKey.DeleteValue(pNomeAnterior)
        RegKey.Close()
        RegKey = My.Computer.Registry.CurrentUser.OpenSubKey(keyValue & "conexoes\detalhes", True)
        RegKey.DeleteValue(pNomeAnterior & ";Host")
        RegKey.DeleteValue(pNomeAnterior & ";User")
        RegKey.DeleteValue(pNomeAnterior & ";Pass")
        RegKey.DeleteValue(pNomeAnterior & ";Port")
        RegKey.Close()

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes", pNomeNovo, "", Microsoft.Win32.RegistryValueKind.String)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNomeNovo & ";Host", txtHost.Text, Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNomeNovo & ";User", txtUser.Text, Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNomeNovo & ";Pass", Crypt(txtPass.Text), Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", pNomeNovo & ";Port", txtPort.Text, Microsoft.Win32.RegistryValueKind.String)

        CarregaConexoes()
        ' Reselecting by the new name reloads the fields and snapshot from what was just written.
        cmbConexoes.SelectedIndex = cmbConexoes.FindStringExact(pNomeNovo)
    End Sub

    Private Sub cmbConexoes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConexoes.SelectedIndexChanged
        If cmbConexoes.SelectedIndex > -1 Then
            ' GetValue returns Object and the assignment converts it; a missing value yields the
            ' "" default.
            txtHost.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";Host", "")
            txtUser.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";User", "")
            txtPass.Text = Crypt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";Pass", ""))
            txtPort.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyValue & "conexoes\detalhes", cmbConexoes.SelectedItem & ";Port", "")

            ' The snapshot is taken after loading so that only later typing counts as a change.
            host_old = txtHost.Text
            user_old = txtUser.Text
            pass_old = txtPass.Text
            port_old = txtPort.Text
        End If
    End Sub

    ''' <summary>
    ''' Selecting all text on focus lets typing replace the whole value; the other three text boxes
    ''' do the same.
    ''' </summary>
    Private Sub txtHost_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHost.GotFocus
        CType(sender, Windows.Forms.TextBox).SelectAll()
    End Sub

    Private Sub txtUser_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUser.GotFocus
        CType(sender, Windows.Forms.TextBox).SelectAll()
    End Sub

    Private Sub txtPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass.GotFocus
        CType(sender, Windows.Forms.TextBox).SelectAll()
    End Sub

    Private Sub txtPort_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPort.GotFocus
        CType(sender, Windows.Forms.TextBox).SelectAll()
    End Sub

End Class
