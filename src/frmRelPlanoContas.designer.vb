<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelPlanoContas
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
        Me.ToolStrip1 = New CTB.NET.ToolStripEx
        Me.btImprimir = New System.Windows.Forms.ToolStripButton
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btLimparContaFinal = New System.Windows.Forms.Button
        Me.btPesqContaFinal = New System.Windows.Forms.Button
        Me.btLimparContaInicial = New System.Windows.Forms.Button
        Me.btPesqContaInicial = New System.Windows.Forms.Button
        Me.txtContaFinal = New System.Windows.Forms.MaskedTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtContaInicial = New System.Windows.Forms.MaskedTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkZebrado = New System.Windows.Forms.CheckBox
        Me.cmbModelo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbAtivo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbGrupo = New System.Windows.Forms.ComboBox
        Me.cmbGrau = New System.Windows.Forms.ComboBox
        Me.cmbTipo = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbOrdem = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btImprimir, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(521, 54)
        Me.ToolStrip1.TabIndex = 6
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbOrdem)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.btLimparContaFinal)
        Me.GroupBox1.Controls.Add(Me.btPesqContaFinal)
        Me.GroupBox1.Controls.Add(Me.btLimparContaInicial)
        Me.GroupBox1.Controls.Add(Me.btPesqContaInicial)
        Me.GroupBox1.Controls.Add(Me.txtContaFinal)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtContaInicial)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.chkZebrado)
        Me.GroupBox1.Controls.Add(Me.cmbModelo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmbAtivo)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbGrupo)
        Me.GroupBox1.Controls.Add(Me.cmbGrau)
        Me.GroupBox1.Controls.Add(Me.cmbTipo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 141)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'btLimparContaFinal
        '
        Me.btLimparContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparContaFinal.Image = My.Resources.Resources.remove1
        Me.btLimparContaFinal.Location = New System.Drawing.Point(463, 80)
        Me.btLimparContaFinal.Name = "btLimparContaFinal"
        Me.btLimparContaFinal.Size = New System.Drawing.Size(23, 23)
        Me.btLimparContaFinal.TabIndex = 30
        Me.btLimparContaFinal.TabStop = False
        Me.btLimparContaFinal.UseVisualStyleBackColor = True
        '
        'btPesqContaFinal
        '
        Me.btPesqContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqContaFinal.Image = My.Resources.Resources.search1
        Me.btPesqContaFinal.Location = New System.Drawing.Point(440, 80)
        Me.btPesqContaFinal.Name = "btPesqContaFinal"
        Me.btPesqContaFinal.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaFinal.TabIndex = 29
        Me.btPesqContaFinal.TabStop = False
        Me.btPesqContaFinal.UseVisualStyleBackColor = True
        '
        'btLimparContaInicial
        '
        Me.btLimparContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparContaInicial.Image = My.Resources.Resources.remove1
        Me.btLimparContaInicial.Location = New System.Drawing.Point(236, 80)
        Me.btLimparContaInicial.Name = "btLimparContaInicial"
        Me.btLimparContaInicial.Size = New System.Drawing.Size(23, 23)
        Me.btLimparContaInicial.TabIndex = 26
        Me.btLimparContaInicial.TabStop = False
        Me.btLimparContaInicial.UseVisualStyleBackColor = True
        '
        'btPesqContaInicial
        '
        Me.btPesqContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqContaInicial.Image = My.Resources.Resources.search1
        Me.btPesqContaInicial.Location = New System.Drawing.Point(213, 80)
        Me.btPesqContaInicial.Name = "btPesqContaInicial"
        Me.btPesqContaInicial.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaInicial.TabIndex = 25
        Me.btPesqContaInicial.TabStop = False
        Me.btPesqContaInicial.UseVisualStyleBackColor = True
        '
        'txtContaFinal
        '
        Me.txtContaFinal.AccessibleDescription = "Conta"
        Me.txtContaFinal.AccessibleName = "Conta"
        Me.txtContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaFinal.Location = New System.Drawing.Point(284, 80)
        Me.txtContaFinal.Name = "txtContaFinal"
        Me.txtContaFinal.Size = New System.Drawing.Size(150, 23)
        Me.txtContaFinal.TabIndex = 28
        Me.txtContaFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(265, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 15)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "à"
        '
        'txtContaInicial
        '
        Me.txtContaInicial.AccessibleDescription = "Conta"
        Me.txtContaInicial.AccessibleName = "Conta"
        Me.txtContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaInicial.Location = New System.Drawing.Point(57, 80)
        Me.txtContaInicial.Name = "txtContaInicial"
        Me.txtContaInicial.Size = New System.Drawing.Size(150, 23)
        Me.txtContaInicial.TabIndex = 24
        Me.txtContaInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 15)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Contas:"
        '
        'chkZebrado
        '
        Me.chkZebrado.AutoSize = True
        Me.chkZebrado.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZebrado.Location = New System.Drawing.Point(160, 55)
        Me.chkZebrado.Name = "chkZebrado"
        Me.chkZebrado.Size = New System.Drawing.Size(101, 19)
        Me.chkZebrado.TabIndex = 8
        Me.chkZebrado.Text = "Efeito zebrado"
        Me.chkZebrado.UseVisualStyleBackColor = True
        '
        'cmbModelo
        '
        Me.cmbModelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModelo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModelo.FormattingEnabled = True
        Me.cmbModelo.Items.AddRange(New Object() {"Paisagem", "Retrato"})
        Me.cmbModelo.Location = New System.Drawing.Point(324, 51)
        Me.cmbModelo.Name = "cmbModelo"
        Me.cmbModelo.Size = New System.Drawing.Size(162, 23)
        Me.cmbModelo.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(267, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Modelo:"
        '
        'cmbAtivo
        '
        Me.cmbAtivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAtivo.FormattingEnabled = True
        Me.cmbAtivo.Items.AddRange(New Object() {"Todos", "Ativo", "Inativo"})
        Me.cmbAtivo.Location = New System.Drawing.Point(57, 51)
        Me.cmbAtivo.Name = "cmbAtivo"
        Me.cmbAtivo.Size = New System.Drawing.Size(80, 23)
        Me.cmbAtivo.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Ativo:"
        '
        'cmbGrupo
        '
        Me.cmbGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrupo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrupo.FormattingEnabled = True
        Me.cmbGrupo.Location = New System.Drawing.Point(324, 22)
        Me.cmbGrupo.Name = "cmbGrupo"
        Me.cmbGrupo.Size = New System.Drawing.Size(162, 23)
        Me.cmbGrupo.TabIndex = 5
        '
        'cmbGrau
        '
        Me.cmbGrau.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrau.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrau.FormattingEnabled = True
        Me.cmbGrau.Items.AddRange(New Object() {"Todos", "7", "6", "5", "4", "3", "2", "1"})
        Me.cmbGrau.Location = New System.Drawing.Point(184, 22)
        Me.cmbGrau.Name = "cmbGrau"
        Me.cmbGrau.Size = New System.Drawing.Size(85, 23)
        Me.cmbGrau.TabIndex = 4
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Todos", "Analítico", "Sintético"})
        Me.cmbTipo.Location = New System.Drawing.Point(57, 22)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(80, 23)
        Me.cmbTipo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(275, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Grupo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(143, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Grau:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tipo:"
        '
        'cmbOrdem
        '
        Me.cmbOrdem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOrdem.FormattingEnabled = True
        Me.cmbOrdem.Items.AddRange(New Object() {"Conta", "Alfabética"})
        Me.cmbOrdem.Location = New System.Drawing.Point(57, 109)
        Me.cmbOrdem.Name = "cmbOrdem"
        Me.cmbOrdem.Size = New System.Drawing.Size(202, 23)
        Me.cmbOrdem.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Ordem:"
        '
        'frmRelPlanoContas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(521, 209)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmRelPlanoContas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rel. Plano Contas"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStripEx
    Friend WithEvents btImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbGrupo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGrau As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbAtivo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbModelo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkZebrado As System.Windows.Forms.CheckBox
    Friend WithEvents btLimparContaFinal As System.Windows.Forms.Button
    Friend WithEvents btPesqContaFinal As System.Windows.Forms.Button
    Friend WithEvents btLimparContaInicial As System.Windows.Forms.Button
    Friend WithEvents btPesqContaInicial As System.Windows.Forms.Button
    Friend WithEvents txtContaFinal As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtContaInicial As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbOrdem As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
