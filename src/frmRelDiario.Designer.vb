<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelDiario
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
        Me.ToolStrip1 = New ToolStripEx
        Me.btImprimir = New System.Windows.Forms.ToolStripButton
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkFolha = New System.Windows.Forms.CheckBox
        Me.chkZebrado = New System.Windows.Forms.CheckBox
        Me.txtCodigoStringLote = New System.Windows.Forms.TextBox
        Me.txtDescricaoLote = New System.Windows.Forms.TextBox
        Me.btLimparLote = New System.Windows.Forms.Button
        Me.btPesqLote = New System.Windows.Forms.Button
        Me.txtCodigoLote = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbModelo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpInicial = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLivro = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPagina = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkTipoLancto = New System.Windows.Forms.CheckBox
        Me.grpTipoLancto = New System.Windows.Forms.GroupBox
        Me.rbFiscal2 = New System.Windows.Forms.CheckBox
        Me.rbSocietario = New System.Windows.Forms.CheckBox
        Me.rbFiscal = New System.Windows.Forms.CheckBox
        Me.rbRegulatorio = New System.Windows.Forms.CheckBox
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpTipoLancto.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btImprimir, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(336, 54)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btImprimir
        '
        Me.btImprimir.Image = My.Resources.Resources.printer
        Me.btImprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(57, 51)
        Me.btImprimir.Text = "&Imprimir"
        Me.btImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 341)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(336, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFolha)
        Me.GroupBox1.Controls.Add(Me.chkZebrado)
        Me.GroupBox1.Controls.Add(Me.txtCodigoStringLote)
        Me.GroupBox1.Controls.Add(Me.txtDescricaoLote)
        Me.GroupBox1.Controls.Add(Me.btLimparLote)
        Me.GroupBox1.Controls.Add(Me.btPesqLote)
        Me.GroupBox1.Controls.Add(Me.txtCodigoLote)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbModelo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtpFinal)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dtpInicial)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtLivro)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtPagina)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkTipoLancto)
        Me.GroupBox1.Controls.Add(Me.grpTipoLancto)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(312, 272)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'chkFolha
        '
        Me.chkFolha.AutoSize = True
        Me.chkFolha.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFolha.Location = New System.Drawing.Point(62, 153)
        Me.chkFolha.Name = "chkFolha"
        Me.chkFolha.Size = New System.Drawing.Size(170, 19)
        Me.chkFolha.TabIndex = 11
        Me.chkFolha.Text = "Trocar ""Página"" por ""Folha"""
        Me.chkFolha.UseVisualStyleBackColor = True
        '
        'chkZebrado
        '
        Me.chkZebrado.AutoSize = True
        Me.chkZebrado.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZebrado.Location = New System.Drawing.Point(198, 51)
        Me.chkZebrado.Name = "chkZebrado"
        Me.chkZebrado.Size = New System.Drawing.Size(101, 19)
        Me.chkZebrado.TabIndex = 4
        Me.chkZebrado.Text = "Efeito zebrado"
        Me.chkZebrado.UseVisualStyleBackColor = True
        '
        'txtCodigoStringLote
        '
        Me.txtCodigoStringLote.AccessibleDescription = "Código do Lote"
        Me.txtCodigoStringLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoStringLote.Location = New System.Drawing.Point(118, 207)
        Me.txtCodigoStringLote.Name = "txtCodigoStringLote"
        Me.txtCodigoStringLote.Size = New System.Drawing.Size(100, 23)
        Me.txtCodigoStringLote.TabIndex = 17
        '
        'txtDescricaoLote
        '
        Me.txtDescricaoLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoLote.Location = New System.Drawing.Point(62, 236)
        Me.txtDescricaoLote.Name = "txtDescricaoLote"
        Me.txtDescricaoLote.ReadOnly = True
        Me.txtDescricaoLote.Size = New System.Drawing.Size(237, 23)
        Me.txtDescricaoLote.TabIndex = 20
        Me.txtDescricaoLote.TabStop = False
        '
        'btLimparLote
        '
        Me.btLimparLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparLote.Image = My.Resources.Resources.remove1
        Me.btLimparLote.Location = New System.Drawing.Point(247, 207)
        Me.btLimparLote.Name = "btLimparLote"
        Me.btLimparLote.Size = New System.Drawing.Size(23, 23)
        Me.btLimparLote.TabIndex = 19
        Me.btLimparLote.TabStop = False
        Me.btLimparLote.UseVisualStyleBackColor = True
        '
        'btPesqLote
        '
        Me.btPesqLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqLote.Image = My.Resources.Resources.search1
        Me.btPesqLote.Location = New System.Drawing.Point(224, 207)
        Me.btPesqLote.Name = "btPesqLote"
        Me.btPesqLote.Size = New System.Drawing.Size(23, 23)
        Me.btPesqLote.TabIndex = 18
        Me.btPesqLote.TabStop = False
        Me.btPesqLote.UseVisualStyleBackColor = True
        '
        'txtCodigoLote
        '
        Me.txtCodigoLote.AccessibleDescription = "Código do Lote"
        Me.txtCodigoLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoLote.Location = New System.Drawing.Point(62, 207)
        Me.txtCodigoLote.Name = "txtCodigoLote"
        Me.txtCodigoLote.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoLote.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(23, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Lote:"
        '
        'cmbModelo
        '
        Me.cmbModelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModelo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModelo.FormattingEnabled = True
        Me.cmbModelo.Items.AddRange(New Object() {"Paisagem", "Retrato (fonte reduzida)"})
        Me.cmbModelo.Location = New System.Drawing.Point(62, 178)
        Me.cmbModelo.Name = "cmbModelo"
        Me.cmbModelo.Size = New System.Drawing.Size(237, 23)
        Me.cmbModelo.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Modelo:"
        '
        'dtpFinal
        '
        Me.dtpFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFinal.Location = New System.Drawing.Point(204, 22)
        Me.dtpFinal.Name = "dtpFinal"
        Me.dtpFinal.Size = New System.Drawing.Size(95, 23)
        Me.dtpFinal.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(185, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "à"
        '
        'dtpInicial
        '
        Me.dtpInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicial.Location = New System.Drawing.Point(82, 22)
        Me.dtpInicial.Name = "dtpInicial"
        Me.dtpInicial.Size = New System.Drawing.Size(95, 23)
        Me.dtpInicial.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Período de:"
        '
        'txtLivro
        '
        Me.txtLivro.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLivro.Location = New System.Drawing.Point(199, 124)
        Me.txtLivro.Name = "txtLivro"
        Me.txtLivro.Size = New System.Drawing.Size(100, 23)
        Me.txtLivro.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(157, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Livro:"
        '
        'txtPagina
        '
        Me.txtPagina.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPagina.Location = New System.Drawing.Point(62, 124)
        Me.txtPagina.Name = "txtPagina"
        Me.txtPagina.Size = New System.Drawing.Size(89, 23)
        Me.txtPagina.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Página:"
        '
        'chkTipoLancto
        '
        Me.chkTipoLancto.AutoSize = True
        Me.chkTipoLancto.Location = New System.Drawing.Point(24, 67)
        Me.chkTipoLancto.Name = "chkTipoLancto"
        Me.chkTipoLancto.Size = New System.Drawing.Size(138, 19)
        Me.chkTipoLancto.TabIndex = 6
        Me.chkTipoLancto.Text = "Tipo de Lançamento"
        Me.chkTipoLancto.UseVisualStyleBackColor = True
        '
        'grpTipoLancto
        '
        Me.grpTipoLancto.Controls.Add(Me.rbFiscal2)
        Me.grpTipoLancto.Controls.Add(Me.rbSocietario)
        Me.grpTipoLancto.Controls.Add(Me.rbFiscal)
        Me.grpTipoLancto.Controls.Add(Me.rbRegulatorio)
        Me.grpTipoLancto.Enabled = False
        Me.grpTipoLancto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTipoLancto.Location = New System.Drawing.Point(10, 67)
        Me.grpTipoLancto.Name = "grpTipoLancto"
        Me.grpTipoLancto.Size = New System.Drawing.Size(289, 51)
        Me.grpTipoLancto.TabIndex = 5
        Me.grpTipoLancto.TabStop = False
        '
        'rbFiscal2
        '
        Me.rbFiscal2.AutoSize = True
        Me.rbFiscal2.Location = New System.Drawing.Point(211, 23)
        Me.rbFiscal2.Name = "rbFiscal2"
        Me.rbFiscal2.Size = New System.Drawing.Size(64, 19)
        Me.rbFiscal2.TabIndex = 3
        Me.rbFiscal2.Text = "Fiscal 2"
        Me.rbFiscal2.UseVisualStyleBackColor = True
        '
        'rbSocietario
        '
        Me.rbSocietario.AutoSize = True
        Me.rbSocietario.Location = New System.Drawing.Point(128, 23)
        Me.rbSocietario.Name = "rbSocietario"
        Me.rbSocietario.Size = New System.Drawing.Size(78, 19)
        Me.rbSocietario.TabIndex = 2
        Me.rbSocietario.Text = "Societário"
        Me.rbSocietario.UseVisualStyleBackColor = True
        '
        'rbFiscal
        '
        Me.rbFiscal.AutoSize = True
        Me.rbFiscal.Location = New System.Drawing.Point(68, 23)
        Me.rbFiscal.Name = "rbFiscal"
        Me.rbFiscal.Size = New System.Drawing.Size(55, 19)
        Me.rbFiscal.TabIndex = 1
        Me.rbFiscal.Text = "Fiscal"
        Me.rbFiscal.UseVisualStyleBackColor = True
        '
        'rbRegulatorio
        '
        Me.rbRegulatorio.AutoSize = True
        Me.rbRegulatorio.Location = New System.Drawing.Point(14, 23)
        Me.rbRegulatorio.Name = "rbRegulatorio"
        Me.rbRegulatorio.Size = New System.Drawing.Size(49, 19)
        Me.rbRegulatorio.TabIndex = 0
        Me.rbRegulatorio.Text = "Reg."
        Me.rbRegulatorio.UseVisualStyleBackColor = True
        '
        'frmRelDiario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(336, 363)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRelDiario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rel. Diário"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpTipoLancto.ResumeLayout(False)
        Me.grpTipoLancto.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStripEx
    Friend WithEvents btImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLivro As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPagina As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkTipoLancto As System.Windows.Forms.CheckBox
    Friend WithEvents grpTipoLancto As System.Windows.Forms.GroupBox
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbModelo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoStringLote As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricaoLote As System.Windows.Forms.TextBox
    Friend WithEvents btLimparLote As System.Windows.Forms.Button
    Friend WithEvents btPesqLote As System.Windows.Forms.Button
    Friend WithEvents txtCodigoLote As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkZebrado As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolha As System.Windows.Forms.CheckBox
    Friend WithEvents rbFiscal2 As System.Windows.Forms.CheckBox
    Friend WithEvents rbSocietario As System.Windows.Forms.CheckBox
    Friend WithEvents rbFiscal As System.Windows.Forms.CheckBox
    Friend WithEvents rbRegulatorio As System.Windows.Forms.CheckBox
End Class
