<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroUsuarios
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btNovo = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btExcluir = New System.Windows.Forms.ToolStripButton()
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.grpDados = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSenha = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbPerfil = New System.Windows.Forms.ComboBox()
        Me.grpEmpresas = New System.Windows.Forms.GroupBox()
        Me.clbEmpresas = New System.Windows.Forms.CheckedListBox()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDados.SuspendLayout()
        Me.grpEmpresas.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(520, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btNovo
        '
        Me.btNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Text = "&Novo"
        '
        'btSalvar
        '
        Me.btSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Text = "&Salvar"
        '
        'btExcluir
        '
        Me.btExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btExcluir.Name = "btExcluir"
        Me.btExcluir.Text = "&Excluir"
        '
        'btPesquisar
        '
        Me.btPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btPesquisar.Name = "btPesquisar"
        Me.btPesquisar.Text = "&Pesquisar"
        '
        'btFechar
        '
        Me.btFechar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Text = "&Fechar"
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.TabStop = False
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(460, 2)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(50, 20)
        Me.txtCodigoPrincipal.TabIndex = 0
        '
        'grpDados
        '
        Me.grpDados.Controls.Add(Me.Label1)
        Me.grpDados.Controls.Add(Me.txtCodigo)
        Me.grpDados.Controls.Add(Me.Label2)
        Me.grpDados.Controls.Add(Me.txtNome)
        Me.grpDados.Controls.Add(Me.Label3)
        Me.grpDados.Controls.Add(Me.txtLogin)
        Me.grpDados.Controls.Add(Me.Label4)
        Me.grpDados.Controls.Add(Me.txtSenha)
        Me.grpDados.Controls.Add(Me.Label5)
        Me.grpDados.Controls.Add(Me.cmbPerfil)
        Me.grpDados.Location = New System.Drawing.Point(12, 32)
        Me.grpDados.Name = "grpDados"
        Me.grpDados.Size = New System.Drawing.Size(496, 135)
        Me.grpDados.TabIndex = 1
        Me.grpDados.TabStop = False
        Me.grpDados.Text = "Dados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(100, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 20)
        Me.txtCodigo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nome:"
        '
        'txtNome
        '
        Me.txtNome.AccessibleDescription = "Nome"
        Me.txtNome.Location = New System.Drawing.Point(100, 48)
        Me.txtNome.MaxLength = 100
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(380, 20)
        Me.txtNome.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Login:"
        '
        'txtLogin
        '
        Me.txtLogin.AccessibleDescription = "Login"
        Me.txtLogin.Location = New System.Drawing.Point(100, 74)
        Me.txtLogin.MaxLength = 50
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(140, 20)
        Me.txtLogin.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(255, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Senha:"
        '
        'txtSenha
        '
        Me.txtSenha.AccessibleDescription = "Senha"
        Me.txtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenha.Location = New System.Drawing.Point(300, 74)
        Me.txtSenha.MaxLength = 100
        Me.txtSenha.Name = "txtSenha"
        Me.txtSenha.Size = New System.Drawing.Size(180, 20)
        Me.txtSenha.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Perfil de menus:"
        '
        'cmbPerfil
        '
        Me.cmbPerfil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPerfil.FormattingEnabled = True
        Me.cmbPerfil.Location = New System.Drawing.Point(100, 100)
        Me.cmbPerfil.Name = "cmbPerfil"
        Me.cmbPerfil.Size = New System.Drawing.Size(380, 21)
        Me.cmbPerfil.TabIndex = 9
        '
        'grpEmpresas
        '
        Me.grpEmpresas.Controls.Add(Me.clbEmpresas)
        Me.grpEmpresas.Location = New System.Drawing.Point(12, 173)
        Me.grpEmpresas.Name = "grpEmpresas"
        Me.grpEmpresas.Size = New System.Drawing.Size(496, 210)
        Me.grpEmpresas.TabIndex = 2
        Me.grpEmpresas.TabStop = False
        Me.grpEmpresas.Text = "Empresas que pode acessar"
        '
        'clbEmpresas
        '
        Me.clbEmpresas.CheckOnClick = True
        Me.clbEmpresas.FormattingEnabled = True
        Me.clbEmpresas.Location = New System.Drawing.Point(9, 19)
        Me.clbEmpresas.Name = "clbEmpresas"
        Me.clbEmpresas.Size = New System.Drawing.Size(478, 184)
        Me.clbEmpresas.TabIndex = 0
        '
        'frmCadastroUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 395)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.grpDados)
        Me.Controls.Add(Me.grpEmpresas)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroUsuarios"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Usuários"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDados.ResumeLayout(False)
        Me.grpDados.PerformLayout()
        Me.grpEmpresas.ResumeLayout(False)
        Me.grpEmpresas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents grpDados As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPerfil As System.Windows.Forms.ComboBox
    Friend WithEvents grpEmpresas As System.Windows.Forms.GroupBox
    Friend WithEvents clbEmpresas As System.Windows.Forms.CheckedListBox
End Class
