<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroEmpresa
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

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New CTB.NET.ToolStripEx()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.grpDados = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSigla = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCNPJ = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUF = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodCidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtInscricaoEstadual = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInscricaoMunicipal = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNIRE = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtpDataNIRE = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFone = New System.Windows.Forms.TextBox()
        Me.picLogotipo = New System.Windows.Forms.PictureBox()
        Me.btLogotipo = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDados.SuspendLayout()
        CType(Me.picLogotipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btSalvar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(673, 54)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btSalvar
        '
        Me.btSalvar.Image = My.Resources.Resources.accept
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(42, 51)
        Me.btSalvar.Text = "&Salvar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btFechar
        '
        Me.btFechar.Image = My.Resources.Resources.home
        Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btFechar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Size = New System.Drawing.Size(46, 51)
        Me.btFechar.Text = "&Fechar"
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'grpDados
        '
        Me.grpDados.Controls.Add(Me.Label1)
        Me.grpDados.Controls.Add(Me.txtCodigo)
        Me.grpDados.Controls.Add(Me.Label2)
        Me.grpDados.Controls.Add(Me.txtSigla)
        Me.grpDados.Controls.Add(Me.Label3)
        Me.grpDados.Controls.Add(Me.txtCNPJ)
        Me.grpDados.Controls.Add(Me.Label4)
        Me.grpDados.Controls.Add(Me.txtRazaoSocial)
        Me.grpDados.Controls.Add(Me.Label5)
        Me.grpDados.Controls.Add(Me.txtCidade)
        Me.grpDados.Controls.Add(Me.Label6)
        Me.grpDados.Controls.Add(Me.txtUF)
        Me.grpDados.Controls.Add(Me.Label7)
        Me.grpDados.Controls.Add(Me.txtCodCidade)
        Me.grpDados.Controls.Add(Me.Label8)
        Me.grpDados.Controls.Add(Me.txtInscricaoEstadual)
        Me.grpDados.Controls.Add(Me.Label9)
        Me.grpDados.Controls.Add(Me.txtInscricaoMunicipal)
        Me.grpDados.Controls.Add(Me.Label10)
        Me.grpDados.Controls.Add(Me.txtNIRE)
        Me.grpDados.Controls.Add(Me.Label11)
        Me.grpDados.Controls.Add(Me.dtpDataNIRE)
        Me.grpDados.Controls.Add(Me.Label12)
        Me.grpDados.Controls.Add(Me.txtFone)
        Me.grpDados.Controls.Add(Me.picLogotipo)
        Me.grpDados.Controls.Add(Me.btLogotipo)
        Me.grpDados.Location = New System.Drawing.Point(12, 57)
        Me.grpDados.Name = "grpDados"
        Me.grpDados.Size = New System.Drawing.Size(649, 201)
        Me.grpDados.TabIndex = 0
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
        Me.txtCodigo.ReadOnly = True
        Me.txtCodigo.TabStop = False
        Me.txtCodigo.Location = New System.Drawing.Point(100, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(165, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Sigla:"
        '
        'txtSigla
        '
        Me.txtSigla.AccessibleDescription = "Sigla"
        Me.txtSigla.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSigla.Location = New System.Drawing.Point(210, 22)
        Me.txtSigla.MaxLength = 20
        Me.txtSigla.Name = "txtSigla"
        Me.txtSigla.Size = New System.Drawing.Size(100, 23)
        Me.txtSigla.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(325, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "CNPJ:"
        '
        'txtCNPJ
        '
        Me.txtCNPJ.AccessibleDescription = "CNPJ"
        Me.txtCNPJ.Location = New System.Drawing.Point(370, 22)
        Me.txtCNPJ.MaxLength = 20
        Me.txtCNPJ.Name = "txtCNPJ"
        Me.txtCNPJ.Size = New System.Drawing.Size(150, 23)
        Me.txtCNPJ.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Razão social:"
        '
        'txtRazaoSocial
        '
        Me.txtRazaoSocial.AccessibleDescription = "Razão social"
        Me.txtRazaoSocial.Location = New System.Drawing.Point(100, 51)
        Me.txtRazaoSocial.MaxLength = 150
        Me.txtRazaoSocial.Name = "txtRazaoSocial"
        Me.txtRazaoSocial.Size = New System.Drawing.Size(420, 23)
        Me.txtRazaoSocial.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Cidade:"
        '
        'txtCidade
        '
        Me.txtCidade.Location = New System.Drawing.Point(100, 80)
        Me.txtCidade.MaxLength = 100
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(210, 23)
        Me.txtCidade.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(320, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "UF:"
        '
        'txtUF
        '
        Me.txtUF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUF.Location = New System.Drawing.Point(350, 80)
        Me.txtUF.MaxLength = 2
        Me.txtUF.Name = "txtUF"
        Me.txtUF.Size = New System.Drawing.Size(35, 23)
        Me.txtUF.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(395, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "IBGE:"
        '
        'txtCodCidade
        '
        Me.txtCodCidade.Location = New System.Drawing.Point(440, 80)
        Me.txtCodCidade.MaxLength = 10
        Me.txtCodCidade.Name = "txtCodCidade"
        Me.txtCodCidade.Size = New System.Drawing.Size(80, 23)
        Me.txtCodCidade.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Insc. estadual:"
        '
        'txtInscricaoEstadual
        '
        Me.txtInscricaoEstadual.Location = New System.Drawing.Point(100, 109)
        Me.txtInscricaoEstadual.MaxLength = 20
        Me.txtInscricaoEstadual.Name = "txtInscricaoEstadual"
        Me.txtInscricaoEstadual.Size = New System.Drawing.Size(150, 23)
        Me.txtInscricaoEstadual.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(260, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Insc. municipal:"
        '
        'txtInscricaoMunicipal
        '
        Me.txtInscricaoMunicipal.Location = New System.Drawing.Point(370, 109)
        Me.txtInscricaoMunicipal.MaxLength = 20
        Me.txtInscricaoMunicipal.Name = "txtInscricaoMunicipal"
        Me.txtInscricaoMunicipal.Size = New System.Drawing.Size(150, 23)
        Me.txtInscricaoMunicipal.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 141)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "NIRE:"
        '
        'txtNIRE
        '
        Me.txtNIRE.Location = New System.Drawing.Point(100, 138)
        Me.txtNIRE.MaxLength = 20
        Me.txtNIRE.Name = "txtNIRE"
        Me.txtNIRE.Size = New System.Drawing.Size(150, 23)
        Me.txtNIRE.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(260, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Arquivamento:"
        '
        'dtpDataNIRE
        '
        Me.dtpDataNIRE.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDataNIRE.Location = New System.Drawing.Point(370, 138)
        Me.dtpDataNIRE.Name = "dtpDataNIRE"
        Me.dtpDataNIRE.ShowCheckBox = True
        Me.dtpDataNIRE.Size = New System.Drawing.Size(150, 23)
        Me.dtpDataNIRE.TabIndex = 21
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Telefone:"
        '
        'txtFone
        '
        Me.txtFone.Location = New System.Drawing.Point(100, 167)
        Me.txtFone.MaxLength = 20
        Me.txtFone.Name = "txtFone"
        Me.txtFone.Size = New System.Drawing.Size(150, 23)
        Me.txtFone.TabIndex = 23
        '
        'picLogotipo
        '
        Me.picLogotipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLogotipo.Location = New System.Drawing.Point(535, 22)
        Me.picLogotipo.Name = "picLogotipo"
        Me.picLogotipo.Size = New System.Drawing.Size(105, 105)
        Me.picLogotipo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogotipo.TabIndex = 24
        Me.picLogotipo.TabStop = False
        '
        'btLogotipo
        '
        Me.btLogotipo.Location = New System.Drawing.Point(535, 133)
        Me.btLogotipo.Name = "btLogotipo"
        Me.btLogotipo.Size = New System.Drawing.Size(105, 25)
        Me.btLogotipo.TabIndex = 25
        Me.btLogotipo.Text = "&Logotipo..."
        Me.btLogotipo.UseVisualStyleBackColor = True
        '
        'frmCadastroEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 270)
        Me.Controls.Add(Me.grpDados)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroEmpresa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro da Empresa"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDados.ResumeLayout(False)
        Me.grpDados.PerformLayout()
        CType(Me.picLogotipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStripEx
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpDados As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSigla As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRazaoSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCidade As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUF As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodCidade As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtInscricaoEstadual As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtInscricaoMunicipal As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNIRE As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpDataNIRE As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFone As System.Windows.Forms.TextBox
    Friend WithEvents picLogotipo As System.Windows.Forms.PictureBox
    Friend WithEvents btLogotipo As System.Windows.Forms.Button
End Class
