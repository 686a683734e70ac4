<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelRazao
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
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpInicial = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtContaFinal = New System.Windows.Forms.MaskedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtContaInicial = New System.Windows.Forms.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpTipoLancto = New System.Windows.Forms.GroupBox
        Me.rbFiscal2 = New System.Windows.Forms.RadioButton
        Me.rbSocietario = New System.Windows.Forms.RadioButton
        Me.rbFiscal = New System.Windows.Forms.RadioButton
        Me.rbRegulatorio = New System.Windows.Forms.RadioButton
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
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 221)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(336, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpTipoLancto)
        Me.GroupBox1.Controls.Add(Me.txtContaFinal)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtContaInicial)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpFinal)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dtpInicial)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(312, 155)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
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
        'txtContaFinal
        '
        Me.txtContaFinal.AccessibleDescription = "Conta Final"
        Me.txtContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaFinal.Location = New System.Drawing.Point(149, 80)
        Me.txtContaFinal.Name = "txtContaFinal"
        Me.txtContaFinal.Size = New System.Drawing.Size(150, 23)
        Me.txtContaFinal.TabIndex = 7
        Me.txtContaFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(113, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "até:"
        '
        'txtContaInicial
        '
        Me.txtContaInicial.AccessibleDescription = "Conta Inicial"
        Me.txtContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaInicial.Location = New System.Drawing.Point(149, 51)
        Me.txtContaInicial.Name = "txtContaInicial"
        Me.txtContaInicial.Size = New System.Drawing.Size(150, 23)
        Me.txtContaInicial.TabIndex = 5
        Me.txtContaInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(84, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Conta de:"
        '
        'grpTipoLancto
        '
        Me.grpTipoLancto.Controls.Add(Me.rbFiscal2)
        Me.grpTipoLancto.Controls.Add(Me.rbSocietario)
        Me.grpTipoLancto.Controls.Add(Me.rbFiscal)
        Me.grpTipoLancto.Controls.Add(Me.rbRegulatorio)
        Me.grpTipoLancto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTipoLancto.Location = New System.Drawing.Point(10, 109)
        Me.grpTipoLancto.Name = "grpTipoLancto"
        Me.grpTipoLancto.Size = New System.Drawing.Size(289, 40)
        Me.grpTipoLancto.TabIndex = 8
        Me.grpTipoLancto.TabStop = False
        Me.grpTipoLancto.Text = "Tipo de Lançamento"
        '
        'rbFiscal2
        '
        Me.rbFiscal2.AutoSize = True
        Me.rbFiscal2.Location = New System.Drawing.Point(211, 16)
        Me.rbFiscal2.Name = "rbFiscal2"
        Me.rbFiscal2.Size = New System.Drawing.Size(64, 19)
        Me.rbFiscal2.TabIndex = 3
        Me.rbFiscal2.Text = "Fiscal 2"
        Me.rbFiscal2.UseVisualStyleBackColor = True
        '
        'rbSocietario
        '
        Me.rbSocietario.AutoSize = True
        Me.rbSocietario.Location = New System.Drawing.Point(128, 16)
        Me.rbSocietario.Name = "rbSocietario"
        Me.rbSocietario.Size = New System.Drawing.Size(78, 19)
        Me.rbSocietario.TabIndex = 2
        Me.rbSocietario.Text = "Societário"
        Me.rbSocietario.UseVisualStyleBackColor = True
        '
        'rbFiscal
        '
        Me.rbFiscal.AutoSize = True
        Me.rbFiscal.Location = New System.Drawing.Point(68, 16)
        Me.rbFiscal.Name = "rbFiscal"
        Me.rbFiscal.Size = New System.Drawing.Size(55, 19)
        Me.rbFiscal.TabIndex = 1
        Me.rbFiscal.Text = "Fiscal"
        Me.rbFiscal.UseVisualStyleBackColor = True
        '
        'rbRegulatorio
        '
        Me.rbRegulatorio.AutoSize = True
        Me.rbRegulatorio.Checked = True
        Me.rbRegulatorio.Location = New System.Drawing.Point(14, 16)
        Me.rbRegulatorio.Name = "rbRegulatorio"
        Me.rbRegulatorio.Size = New System.Drawing.Size(49, 19)
        Me.rbRegulatorio.TabIndex = 0
        Me.rbRegulatorio.TabStop = True
        Me.rbRegulatorio.Text = "Reg."
        Me.rbRegulatorio.UseVisualStyleBackColor = True
        '
        'frmRelRazao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(336, 243)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmRelRazao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rel. Razão"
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
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContaFinal As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtContaInicial As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpTipoLancto As System.Windows.Forms.GroupBox
    Friend WithEvents rbFiscal2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSocietario As System.Windows.Forms.RadioButton
    Friend WithEvents rbFiscal As System.Windows.Forms.RadioButton
    Friend WithEvents rbRegulatorio As System.Windows.Forms.RadioButton
End Class
