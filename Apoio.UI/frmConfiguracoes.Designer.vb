<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracoes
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
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDados.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(520, 25)
        Me.ToolStrip1.TabIndex = 2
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
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(360, 2)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(150, 20)
        Me.txtCodigoPrincipal.TabIndex = 0
        Me.txtCodigoPrincipal.Visible = False
        '
        'grpDados
        '
        Me.grpDados.Controls.Add(Me.Label1)
        Me.grpDados.Controls.Add(Me.txtNome)
        Me.grpDados.Controls.Add(Me.Label2)
        Me.grpDados.Controls.Add(Me.cmbTipo)
        Me.grpDados.Controls.Add(Me.Label3)
        Me.grpDados.Controls.Add(Me.txtValor)
        Me.grpDados.Controls.Add(Me.Label4)
        Me.grpDados.Controls.Add(Me.txtDescricao)
        Me.grpDados.Location = New System.Drawing.Point(12, 32)
        Me.grpDados.Name = "grpDados"
        Me.grpDados.Size = New System.Drawing.Size(496, 132)
        Me.grpDados.TabIndex = 1
        Me.grpDados.TabStop = False
        Me.grpDados.Text = "Configuração"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome:"
        '
        'txtNome
        '
        Me.txtNome.AccessibleDescription = "Nome"
        Me.txtNome.Location = New System.Drawing.Point(80, 22)
        Me.txtNome.MaxLength = 100
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(280, 20)
        Me.txtNome.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tipo:"
        '
        'cmbTipo
        '
        Me.cmbTipo.AccessibleDescription = "Tipo"
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"String", "Integer", "Double", "Date", "Boolean"})
        Me.cmbTipo.Location = New System.Drawing.Point(80, 48)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(120, 21)
        Me.cmbTipo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Valor:"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(80, 74)
        Me.txtValor.MaxLength = 255
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(400, 20)
        Me.txtValor.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Descrição:"
        '
        'txtDescricao
        '
        Me.txtDescricao.Location = New System.Drawing.Point(80, 100)
        Me.txtDescricao.MaxLength = 255
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(400, 20)
        Me.txtDescricao.TabIndex = 7
        '
        'frmConfiguracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 175)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.grpDados)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmConfiguracoes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDados.ResumeLayout(False)
        Me.grpDados.PerformLayout()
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
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
End Class
