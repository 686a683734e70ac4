<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSenha = New System.Windows.Forms.TextBox()
        Me.btEntrar = New System.Windows.Forms.Button()
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.btConexao = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Usuário:"
        '
        'txtLogin
        '
        Me.txtLogin.AccessibleDescription = "Usuário"
        Me.txtLogin.Location = New System.Drawing.Point(90, 20)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(200, 20)
        Me.txtLogin.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Senha:"
        '
        'txtSenha
        '
        Me.txtSenha.AccessibleDescription = "Senha"
        Me.txtSenha.Location = New System.Drawing.Point(90, 50)
        Me.txtSenha.Name = "txtSenha"
        Me.txtSenha.Size = New System.Drawing.Size(200, 20)
        Me.txtSenha.TabIndex = 1
        Me.txtSenha.UseSystemPasswordChar = True
        '
        'btEntrar
        '
        Me.btEntrar.Location = New System.Drawing.Point(90, 85)
        Me.btEntrar.Name = "btEntrar"
        Me.btEntrar.Size = New System.Drawing.Size(95, 25)
        Me.btEntrar.TabIndex = 2
        Me.btEntrar.Text = "&Entrar"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.Location = New System.Drawing.Point(195, 85)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(95, 25)
        Me.btCancelar.TabIndex = 3
        Me.btCancelar.Text = "&Cancelar"
        '
        'btConexao
        '
        Me.btConexao.Location = New System.Drawing.Point(90, 118)
        Me.btConexao.Name = "btConexao"
        Me.btConexao.Size = New System.Drawing.Size(200, 25)
        Me.btConexao.TabIndex = 4
        Me.btConexao.Text = "Configurar C&onexão..."
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btEntrar
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(315, 160)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSenha)
        Me.Controls.Add(Me.btEntrar)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btConexao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CTB.NET - Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSenha As System.Windows.Forms.TextBox
    Friend WithEvents btEntrar As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btConexao As System.Windows.Forms.Button
End Class
