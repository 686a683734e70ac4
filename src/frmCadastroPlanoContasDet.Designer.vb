<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroPlanoContasDet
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
        Me.btNovo = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btExcluir = New System.Windows.Forms.ToolStripButton()
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.grpDados = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.chkAtivo = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtContaImpressao = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbGrau = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.grpPlanos = New System.Windows.Forms.GroupBox()
        Me.chkRegulatoria = New System.Windows.Forms.CheckBox()
        Me.chkSocietaria = New System.Windows.Forms.CheckBox()
        Me.chkFiscal = New System.Windows.Forms.CheckBox()
        Me.chkFiscal2 = New System.Windows.Forms.CheckBox()
        Me.chkBMP = New System.Windows.Forms.CheckBox()
        Me.grpSPED = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtGrupoBP = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtGrupoDRE = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtGrupoDVA = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtGrupoDMPL = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtGrupoDFC = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtContaReceitaECD = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtContaReceitaFCONT = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDados.SuspendLayout()
        Me.grpPlanos.SuspendLayout()
        Me.grpSPED.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(673, 54)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btNovo
        '
        Me.btNovo.Image = My.Resources.Resources.add
        Me.btNovo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Size = New System.Drawing.Size(40, 51)
        Me.btNovo.Text = "&Novo"
        Me.btNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'btExcluir
        '
        Me.btExcluir.Image = My.Resources.Resources.remove
        Me.btExcluir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExcluir.Name = "btExcluir"
        Me.btExcluir.Size = New System.Drawing.Size(45, 51)
        Me.btExcluir.Text = "&Excluir"
        Me.btExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btPesquisar
        '
        Me.btPesquisar.Image = My.Resources.Resources.search
        Me.btPesquisar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btPesquisar.Name = "btPesquisar"
        Me.btPesquisar.Size = New System.Drawing.Size(61, 51)
        Me.btPesquisar.Text = "&Pesquisar"
        Me.btPesquisar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(605, 12)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoPrincipal.TabIndex = 5
        Me.txtCodigoPrincipal.TabStop = False
        '
        'grpDados
        '
        Me.grpDados.Controls.Add(Me.Label1)
        Me.grpDados.Controls.Add(Me.txtCodigo)
        Me.grpDados.Controls.Add(Me.chkAtivo)
        Me.grpDados.Controls.Add(Me.Label2)
        Me.grpDados.Controls.Add(Me.txtConta)
        Me.grpDados.Controls.Add(Me.Label3)
        Me.grpDados.Controls.Add(Me.txtContaImpressao)
        Me.grpDados.Controls.Add(Me.Label4)
        Me.grpDados.Controls.Add(Me.txtDescricao)
        Me.grpDados.Controls.Add(Me.Label5)
        Me.grpDados.Controls.Add(Me.cmbGrau)
        Me.grpDados.Controls.Add(Me.Label6)
        Me.grpDados.Controls.Add(Me.cmbTipo)
        Me.grpDados.Location = New System.Drawing.Point(12, 57)
        Me.grpDados.Name = "grpDados"
        Me.grpDados.Size = New System.Drawing.Size(649, 143)
        Me.grpDados.TabIndex = 0
        Me.grpDados.TabStop = False
        Me.grpDados.Text = "Dados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(73, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'chkAtivo
        '
        Me.chkAtivo.AutoSize = True
        Me.chkAtivo.Checked = True
        Me.chkAtivo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAtivo.Location = New System.Drawing.Point(135, 24)
        Me.chkAtivo.Name = "chkAtivo"
        Me.chkAtivo.TabIndex = 2
        Me.chkAtivo.Text = "Ativo"
        Me.chkAtivo.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Conta:"
        '
        'txtConta
        '
        Me.txtConta.AccessibleDescription = "Conta"
        Me.txtConta.Location = New System.Drawing.Point(73, 51)
        Me.txtConta.MaxLength = 30
        Me.txtConta.Name = "txtConta"
        Me.txtConta.Size = New System.Drawing.Size(180, 23)
        Me.txtConta.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(265, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Conta impressão:"
        '
        'txtContaImpressao
        '
        Me.txtContaImpressao.AccessibleDescription = "Conta impressão"
        Me.txtContaImpressao.Location = New System.Drawing.Point(370, 51)
        Me.txtContaImpressao.MaxLength = 30
        Me.txtContaImpressao.Name = "txtContaImpressao"
        Me.txtContaImpressao.Size = New System.Drawing.Size(180, 23)
        Me.txtContaImpressao.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Descrição:"
        '
        'txtDescricao
        '
        Me.txtDescricao.AccessibleDescription = "Descrição"
        Me.txtDescricao.Location = New System.Drawing.Point(73, 80)
        Me.txtDescricao.MaxLength = 255
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(570, 23)
        Me.txtDescricao.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Grau:"
        '
        'cmbGrau
        '
        Me.cmbGrau.AccessibleDescription = "Grau"
        Me.cmbGrau.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrau.FormattingEnabled = True
        Me.cmbGrau.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cmbGrau.Location = New System.Drawing.Point(73, 109)
        Me.cmbGrau.Name = "cmbGrau"
        Me.cmbGrau.Size = New System.Drawing.Size(60, 23)
        Me.cmbGrau.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(150, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Tipo:"
        '
        'cmbTipo
        '
        Me.cmbTipo.AccessibleDescription = "Tipo"
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Analítica", "Sintética"})
        Me.cmbTipo.Location = New System.Drawing.Point(190, 109)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(120, 23)
        Me.cmbTipo.TabIndex = 12
        '
        'grpPlanos
        '
        Me.grpPlanos.Controls.Add(Me.chkRegulatoria)
        Me.grpPlanos.Controls.Add(Me.chkSocietaria)
        Me.grpPlanos.Controls.Add(Me.chkFiscal)
        Me.grpPlanos.Controls.Add(Me.chkFiscal2)
        Me.grpPlanos.Controls.Add(Me.chkBMP)
        Me.grpPlanos.Location = New System.Drawing.Point(12, 206)
        Me.grpPlanos.Name = "grpPlanos"
        Me.grpPlanos.Size = New System.Drawing.Size(649, 50)
        Me.grpPlanos.TabIndex = 1
        Me.grpPlanos.TabStop = False
        Me.grpPlanos.Text = "Planos"
        '
        'chkRegulatoria
        '
        Me.chkRegulatoria.AutoSize = True
        Me.chkRegulatoria.Location = New System.Drawing.Point(15, 21)
        Me.chkRegulatoria.Name = "chkRegulatoria"
        Me.chkRegulatoria.TabIndex = 0
        Me.chkRegulatoria.Text = "Regulatória"
        Me.chkRegulatoria.UseVisualStyleBackColor = True
        '
        'chkSocietaria
        '
        Me.chkSocietaria.AutoSize = True
        Me.chkSocietaria.Location = New System.Drawing.Point(130, 21)
        Me.chkSocietaria.Name = "chkSocietaria"
        Me.chkSocietaria.TabIndex = 1
        Me.chkSocietaria.Text = "Societária"
        Me.chkSocietaria.UseVisualStyleBackColor = True
        '
        'chkFiscal
        '
        Me.chkFiscal.AutoSize = True
        Me.chkFiscal.Location = New System.Drawing.Point(240, 21)
        Me.chkFiscal.Name = "chkFiscal"
        Me.chkFiscal.TabIndex = 2
        Me.chkFiscal.Text = "Fiscal"
        Me.chkFiscal.UseVisualStyleBackColor = True
        '
        'chkFiscal2
        '
        Me.chkFiscal2.AutoSize = True
        Me.chkFiscal2.Location = New System.Drawing.Point(330, 21)
        Me.chkFiscal2.Name = "chkFiscal2"
        Me.chkFiscal2.TabIndex = 3
        Me.chkFiscal2.Text = "Fiscal 2"
        Me.chkFiscal2.UseVisualStyleBackColor = True
        '
        'chkBMP
        '
        Me.chkBMP.AutoSize = True
        Me.chkBMP.Location = New System.Drawing.Point(430, 21)
        Me.chkBMP.Name = "chkBMP"
        Me.chkBMP.TabIndex = 4
        Me.chkBMP.Text = "BMP"
        Me.chkBMP.UseVisualStyleBackColor = True
        '
        'grpSPED
        '
        Me.grpSPED.Controls.Add(Me.Label7)
        Me.grpSPED.Controls.Add(Me.txtGrupoBP)
        Me.grpSPED.Controls.Add(Me.Label8)
        Me.grpSPED.Controls.Add(Me.txtGrupoDRE)
        Me.grpSPED.Controls.Add(Me.Label9)
        Me.grpSPED.Controls.Add(Me.txtGrupoDVA)
        Me.grpSPED.Controls.Add(Me.Label10)
        Me.grpSPED.Controls.Add(Me.txtGrupoDMPL)
        Me.grpSPED.Controls.Add(Me.Label11)
        Me.grpSPED.Controls.Add(Me.txtGrupoDFC)
        Me.grpSPED.Controls.Add(Me.Label12)
        Me.grpSPED.Controls.Add(Me.txtContaReceitaECD)
        Me.grpSPED.Controls.Add(Me.Label13)
        Me.grpSPED.Controls.Add(Me.txtContaReceitaFCONT)
        Me.grpSPED.Location = New System.Drawing.Point(12, 262)
        Me.grpSPED.Name = "grpSPED"
        Me.grpSPED.Size = New System.Drawing.Size(649, 111)
        Me.grpSPED.TabIndex = 2
        Me.grpSPED.TabStop = False
        Me.grpSPED.Text = "SPED (plano referencial)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Grupo BP:"
        '
        'txtGrupoBP
        '
        Me.txtGrupoBP.Location = New System.Drawing.Point(105, 22)
        Me.txtGrupoBP.MaxLength = 100
        Me.txtGrupoBP.Name = "txtGrupoBP"
        Me.txtGrupoBP.Size = New System.Drawing.Size(110, 23)
        Me.txtGrupoBP.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(225, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Grupo DRE:"
        '
        'txtGrupoDRE
        '
        Me.txtGrupoDRE.Location = New System.Drawing.Point(310, 22)
        Me.txtGrupoDRE.MaxLength = 100
        Me.txtGrupoDRE.Name = "txtGrupoDRE"
        Me.txtGrupoDRE.Size = New System.Drawing.Size(110, 23)
        Me.txtGrupoDRE.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(435, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Grupo DVA:"
        '
        'txtGrupoDVA
        '
        Me.txtGrupoDVA.Location = New System.Drawing.Point(520, 22)
        Me.txtGrupoDVA.MaxLength = 100
        Me.txtGrupoDVA.Name = "txtGrupoDVA"
        Me.txtGrupoDVA.Size = New System.Drawing.Size(110, 23)
        Me.txtGrupoDVA.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Grupo DMPL:"
        '
        'txtGrupoDMPL
        '
        Me.txtGrupoDMPL.Location = New System.Drawing.Point(105, 51)
        Me.txtGrupoDMPL.MaxLength = 100
        Me.txtGrupoDMPL.Name = "txtGrupoDMPL"
        Me.txtGrupoDMPL.Size = New System.Drawing.Size(110, 23)
        Me.txtGrupoDMPL.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(225, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Grupo DFC:"
        '
        'txtGrupoDFC
        '
        Me.txtGrupoDFC.Location = New System.Drawing.Point(310, 51)
        Me.txtGrupoDFC.MaxLength = 100
        Me.txtGrupoDFC.Name = "txtGrupoDFC"
        Me.txtGrupoDFC.Size = New System.Drawing.Size(110, 23)
        Me.txtGrupoDFC.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Conta ref. ECD:"
        '
        'txtContaReceitaECD
        '
        Me.txtContaReceitaECD.Location = New System.Drawing.Point(105, 80)
        Me.txtContaReceitaECD.MaxLength = 30
        Me.txtContaReceitaECD.Name = "txtContaReceitaECD"
        Me.txtContaReceitaECD.Size = New System.Drawing.Size(110, 23)
        Me.txtContaReceitaECD.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(225, 83)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Conta ref. FCONT:"
        '
        'txtContaReceitaFCONT
        '
        Me.txtContaReceitaFCONT.Location = New System.Drawing.Point(330, 80)
        Me.txtContaReceitaFCONT.MaxLength = 30
        Me.txtContaReceitaFCONT.Name = "txtContaReceitaFCONT"
        Me.txtContaReceitaFCONT.Size = New System.Drawing.Size(110, 23)
        Me.txtContaReceitaFCONT.TabIndex = 13
        '
        'frmCadastroPlanoContasDet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 385)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.grpDados)
        Me.Controls.Add(Me.grpPlanos)
        Me.Controls.Add(Me.grpSPED)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroPlanoContasDet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Plano de Contas"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDados.ResumeLayout(False)
        Me.grpDados.PerformLayout()
        Me.grpPlanos.ResumeLayout(False)
        Me.grpPlanos.PerformLayout()
        Me.grpSPED.ResumeLayout(False)
        Me.grpSPED.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStripEx
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents grpDados As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents chkAtivo As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtContaImpressao As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbGrau As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents grpPlanos As System.Windows.Forms.GroupBox
    Friend WithEvents chkRegulatoria As System.Windows.Forms.CheckBox
    Friend WithEvents chkSocietaria As System.Windows.Forms.CheckBox
    Friend WithEvents chkFiscal As System.Windows.Forms.CheckBox
    Friend WithEvents chkFiscal2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBMP As System.Windows.Forms.CheckBox
    Friend WithEvents grpSPED As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtGrupoBP As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGrupoDRE As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtGrupoDVA As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtGrupoDMPL As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtGrupoDFC As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtContaReceitaECD As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtContaReceitaFCONT As System.Windows.Forms.TextBox
End Class
