''' <summary>Janela "Aguarde!" mostrada durante os processamentos.</summary>
Public Class frmAguarde
    Inherits Form

    ''' <summary>
    ''' Fills the whole client area, so the message is all the window shows.
    ''' </summary>
    Private lblMensagem As New Label

    Public Sub New()
        Me.New("Aguarde!")
    End Sub

    ''' <summary>
    ''' The title is read from modLocal.strNomeSistema at construction, so it must be set before
    ''' this runs. With no control box the user cannot close the window; the caller must close it.
    ''' </summary>
    Public Sub New(ByVal strMensagem As String)
        Me.Text = modLocal.strNomeSistema
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(320, 70)
        lblMensagem.Dock = DockStyle.Fill
        lblMensagem.TextAlign = ContentAlignment.MiddleCenter
        lblMensagem.Text = strMensagem
        Me.Controls.Add(lblMensagem)
    End Sub

    Private Sub frmAguarde_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Paints the label at once, so the message appears even if the UI thread stays busy right
        ' after showing the window.
        Me.Refresh()
    End Sub

End Class
