Imports Modulos.classPrincipal

Public Class frmMySqlConfigEdit

    Public keyValue As String
    Public nomeAnterior As String
    ''' <summary>
    ''' Insert mode is the default. The caller sets this to False, together with nomeAnterior, to
    ''' rename instead.
    ''' </summary>
    Public inserindo As Boolean = True

    Private Sub frmMySqlConfigEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If inserindo Then
            Me.Text = "Nova Conexão"
        Else
            Me.Text = "Renomear Conexão"
            txtNome.Text = nomeAnterior
        End If
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        Dim strMensagem As String = TestarCampos(txtNome)
        If strMensagem <> "" Then
            MsgBox(strMensagem, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' The owner must be the frmMySqlConfig that opened this form, since the profile change is
        ' made through its methods.
        Dim frmConfig As frmMySqlConfig = Me.Owner
        If inserindo Then
            frmConfig.InserirPerfil(txtNome.Text)
        ElseIf txtNome.Text <> nomeAnterior Then
            frmConfig.RenomearPerfil(nomeAnterior, txtNome.Text)
        End If
        Me.Close()
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub

End Class
