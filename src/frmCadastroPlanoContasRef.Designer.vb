<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroPlanoContasRef
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCadastroPlanoContasRef))
        Me.ToolStrip1 = New CTB.NET.ToolStripEx()
        Me.btNovo = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btExcluir = New System.Windows.Forms.ToolStripButton()
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCalculo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbDMPL = New System.Windows.Forms.RadioButton()
        Me.rbDFC = New System.Windows.Forms.RadioButton()
        Me.rbDVA = New System.Windows.Forms.RadioButton()
        Me.rbDRE = New System.Windows.Forms.RadioButton()
        Me.rbBP = New System.Windows.Forms.RadioButton()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.btLocalizar = New System.Windows.Forms.Button()
        Me.chkSomatorio = New System.Windows.Forms.CheckBox()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigoString = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(754, 54)
        Me.ToolStrip1.TabIndex = 6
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCalculo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rbDMPL)
        Me.GroupBox1.Controls.Add(Me.rbDFC)
        Me.GroupBox1.Controls.Add(Me.rbDVA)
        Me.GroupBox1.Controls.Add(Me.rbDRE)
        Me.GroupBox1.Controls.Add(Me.rbBP)
        Me.GroupBox1.Controls.Add(Me.btLimpar)
        Me.GroupBox1.Controls.Add(Me.btLocalizar)
        Me.GroupBox1.Controls.Add(Me.chkSomatorio)
        Me.GroupBox1.Controls.Add(Me.txtDescricao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtCodigoString)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(731, 111)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados Gerais"
        '
        'txtCalculo
        '
        Me.txtCalculo.AccessibleDescription = "Descrição do grupo"
        Me.txtCalculo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalculo.Location = New System.Drawing.Point(78, 76)
        Me.txtCalculo.MaxLength = 255
        Me.txtCalculo.Name = "txtCalculo"
        Me.txtCalculo.Size = New System.Drawing.Size(647, 23)
        Me.txtCalculo.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 15)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Cálculo:"
        '
        'rbDMPL
        '
        Me.rbDMPL.AutoSize = True
        Me.rbDMPL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDMPL.Location = New System.Drawing.Point(661, 51)
        Me.rbDMPL.Name = "rbDMPL"
        Me.rbDMPL.Size = New System.Drawing.Size(57, 19)
        Me.rbDMPL.TabIndex = 19
        Me.rbDMPL.Text = "DMPL"
        Me.rbDMPL.UseVisualStyleBackColor = True
        '
        'rbDFC
        '
        Me.rbDFC.AutoSize = True
        Me.rbDFC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDFC.Location = New System.Drawing.Point(560, 51)
        Me.rbDFC.Name = "rbDFC"
        Me.rbDFC.Size = New System.Drawing.Size(47, 19)
        Me.rbDFC.TabIndex = 18
        Me.rbDFC.Text = "DFC"
        Me.rbDFC.UseVisualStyleBackColor = True
        '
        'rbDVA
        '
        Me.rbDVA.AutoSize = True
        Me.rbDVA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDVA.Location = New System.Drawing.Point(449, 51)
        Me.rbDVA.Name = "rbDVA"
        Me.rbDVA.Size = New System.Drawing.Size(47, 19)
        Me.rbDVA.TabIndex = 17
        Me.rbDVA.Text = "DVA"
        Me.rbDVA.UseVisualStyleBackColor = True
        '
        'rbDRE
        '
        Me.rbDRE.AutoSize = True
        Me.rbDRE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDRE.Location = New System.Drawing.Point(342, 51)
        Me.rbDRE.Name = "rbDRE"
        Me.rbDRE.Size = New System.Drawing.Size(46, 19)
        Me.rbDRE.TabIndex = 16
        Me.rbDRE.Text = "DRE"
        Me.rbDRE.UseVisualStyleBackColor = True
        '
        'rbBP
        '
        Me.rbBP.AutoSize = True
        Me.rbBP.Checked = True
        Me.rbBP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBP.Location = New System.Drawing.Point(252, 51)
        Me.rbBP.Name = "rbBP"
        Me.rbBP.Size = New System.Drawing.Size(39, 19)
        Me.rbBP.TabIndex = 15
        Me.rbBP.TabStop = True
        Me.rbBP.Text = "BP"
        Me.rbBP.UseVisualStyleBackColor = True
        '
        'btLimpar
        '
        Me.btLimpar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimpar.Image = CType(resources.GetObject("btLimpar.Image"), System.Drawing.Image)
        Me.btLimpar.Location = New System.Drawing.Point(207, 22)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(24, 24)
        Me.btLimpar.TabIndex = 10
        Me.btLimpar.TabStop = False
        Me.btLimpar.UseVisualStyleBackColor = True
        '
        'btLocalizar
        '
        Me.btLocalizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLocalizar.Image = CType(resources.GetObject("btLocalizar.Image"), System.Drawing.Image)
        Me.btLocalizar.Location = New System.Drawing.Point(184, 22)
        Me.btLocalizar.Name = "btLocalizar"
        Me.btLocalizar.Size = New System.Drawing.Size(24, 24)
        Me.btLocalizar.TabIndex = 9
        Me.btLocalizar.TabStop = False
        Me.btLocalizar.UseVisualStyleBackColor = True
        '
        'chkSomatorio
        '
        Me.chkSomatorio.AutoSize = True
        Me.chkSomatorio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSomatorio.Location = New System.Drawing.Point(78, 51)
        Me.chkSomatorio.Name = "chkSomatorio"
        Me.chkSomatorio.Size = New System.Drawing.Size(81, 19)
        Me.chkSomatorio.TabIndex = 4
        Me.chkSomatorio.Text = "Somatório"
        Me.chkSomatorio.UseVisualStyleBackColor = True
        '
        'txtDescricao
        '
        Me.txtDescricao.AccessibleDescription = "Descrição do grupo"
        Me.txtDescricao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Location = New System.Drawing.Point(304, 22)
        Me.txtDescricao.MaxLength = 255
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(421, 23)
        Me.txtDescricao.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(237, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descrição:"
        '
        'txtCodigoString
        '
        Me.txtCodigoString.AccessibleDescription = "Código do grupo"
        Me.txtCodigoString.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoString.Location = New System.Drawing.Point(78, 22)
        Me.txtCodigoString.MaxLength = 100
        Me.txtCodigoString.Name = "txtCodigoString"
        Me.txtCodigoString.Size = New System.Drawing.Size(100, 23)
        Me.txtCodigoString.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(693, 12)
        Me.txtCodigoPrincipal.MaxLength = 100
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(50, 20)
        Me.txtCodigoPrincipal.TabIndex = 15
        Me.txtCodigoPrincipal.TabStop = False
        Me.txtCodigoPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmCadastroPlanoContasRef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 178)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroPlanoContasRef"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Grupo"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents btLocalizar As System.Windows.Forms.Button
    Friend WithEvents chkSomatorio As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoString As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents rbDMPL As System.Windows.Forms.RadioButton
    Friend WithEvents rbDFC As System.Windows.Forms.RadioButton
    Friend WithEvents rbDVA As System.Windows.Forms.RadioButton
    Friend WithEvents rbDRE As System.Windows.Forms.RadioButton
    Friend WithEvents rbBP As System.Windows.Forms.RadioButton
    Friend WithEvents txtCalculo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
