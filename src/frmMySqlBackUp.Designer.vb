<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMySqlBackUp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMySqlBackUp))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.labelSelNenhuma = New System.Windows.Forms.LinkLabel()
        Me.labelSelTodas = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.listTabelas = New System.Windows.Forms.CheckedListBox()
        Me.openDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbBancoBackup = New System.Windows.Forms.RadioButton()
        Me.rbBancoSistema = New System.Windows.Forms.RadioButton()
        Me.rbBancoEmpresa = New System.Windows.Forms.RadioButton()
        Me.chkSkipExtentedInsert = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ToolStripEx1 = New CTB.NET.ToolStripEx()
        Me.btExecutar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStripEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.labelSelNenhuma)
        Me.GroupBox1.Controls.Add(Me.labelSelTodas)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.listTabelas)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 335)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tabelas"
        '
        'labelSelNenhuma
        '
        Me.labelSelNenhuma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labelSelNenhuma.AutoSize = True
        Me.labelSelNenhuma.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSelNenhuma.Location = New System.Drawing.Point(133, 305)
        Me.labelSelNenhuma.Name = "labelSelNenhuma"
        Me.labelSelNenhuma.Size = New System.Drawing.Size(60, 15)
        Me.labelSelNenhuma.TabIndex = 3
        Me.labelSelNenhuma.TabStop = True
        Me.labelSelNenhuma.Text = "Nenhuma"
        '
        'labelSelTodas
        '
        Me.labelSelTodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labelSelTodas.AutoSize = True
        Me.labelSelTodas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSelTodas.Location = New System.Drawing.Point(88, 305)
        Me.labelSelTodas.Name = "labelSelTodas"
        Me.labelSelTodas.Size = New System.Drawing.Size(38, 15)
        Me.labelSelTodas.TabIndex = 2
        Me.labelSelTodas.TabStop = True
        Me.labelSelTodas.Text = "Todas"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 305)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selecionar:"
        '
        'listTabelas
        '
        Me.listTabelas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.listTabelas.CheckOnClick = True
        Me.listTabelas.ColumnWidth = 148
        Me.listTabelas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listTabelas.FormattingEnabled = True
        Me.listTabelas.Location = New System.Drawing.Point(18, 22)
        Me.listTabelas.MultiColumn = True
        Me.listTabelas.Name = "listTabelas"
        Me.listTabelas.Size = New System.Drawing.Size(424, 274)
        Me.listTabelas.TabIndex = 0
        '
        'openDialog
        '
        Me.openDialog.Description = "Selecione a pasta onde o back-up será gravado:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.rbBancoBackup)
        Me.GroupBox2.Controls.Add(Me.rbBancoSistema)
        Me.GroupBox2.Controls.Add(Me.rbBancoEmpresa)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.GroupBox2.Size = New System.Drawing.Size(460, 55)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Banco de dados"
        '
        'rbBancoBackup
        '
        Me.rbBancoBackup.AutoSize = True
        Me.rbBancoBackup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBancoBackup.Location = New System.Drawing.Point(186, 23)
        Me.rbBancoBackup.Name = "rbBancoBackup"
        Me.rbBancoBackup.Size = New System.Drawing.Size(111, 19)
        Me.rbBancoBackup.TabIndex = 2
        Me.rbBancoBackup.Text = "Plano de Contas"
        Me.rbBancoBackup.UseVisualStyleBackColor = True
        '
        'rbBancoSistema
        '
        Me.rbBancoSistema.AutoSize = True
        Me.rbBancoSistema.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBancoSistema.Location = New System.Drawing.Point(104, 23)
        Me.rbBancoSistema.Name = "rbBancoSistema"
        Me.rbBancoSistema.Size = New System.Drawing.Size(66, 19)
        Me.rbBancoSistema.TabIndex = 1
        Me.rbBancoSistema.Text = "Sistema"
        Me.rbBancoSistema.UseVisualStyleBackColor = True
        '
        'rbBancoEmpresa
        '
        Me.rbBancoEmpresa.AutoSize = True
        Me.rbBancoEmpresa.Checked = True
        Me.rbBancoEmpresa.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBancoEmpresa.Location = New System.Drawing.Point(18, 23)
        Me.rbBancoEmpresa.Name = "rbBancoEmpresa"
        Me.rbBancoEmpresa.Size = New System.Drawing.Size(70, 19)
        Me.rbBancoEmpresa.TabIndex = 0
        Me.rbBancoEmpresa.TabStop = True
        Me.rbBancoEmpresa.Text = "Empresa"
        Me.rbBancoEmpresa.UseVisualStyleBackColor = True
        '
        'chkSkipExtentedInsert
        '
        Me.chkSkipExtentedInsert.AutoSize = True
        Me.chkSkipExtentedInsert.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSkipExtentedInsert.Location = New System.Drawing.Point(18, 24)
        Me.chkSkipExtentedInsert.Name = "chkSkipExtentedInsert"
        Me.chkSkipExtentedInsert.Size = New System.Drawing.Size(144, 19)
        Me.chkSkipExtentedInsert.TabIndex = 0
        Me.chkSkipExtentedInsert.Text = "--skip-extended-insert"
        Me.chkSkipExtentedInsert.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.chkSkipExtentedInsert)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 118)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.GroupBox3.Size = New System.Drawing.Size(460, 55)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Opções"
        '
        'ToolStripEx1
        '
        Me.ToolStripEx1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripEx1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btExecutar, Me.ToolStripSeparator1, Me.btFechar})
        Me.ToolStripEx1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEx1.Name = "ToolStripEx1"
        Me.ToolStripEx1.Size = New System.Drawing.Size(484, 54)
        Me.ToolStripEx1.TabIndex = 3
        Me.ToolStripEx1.Text = "ToolStripEx1"
        '
        'btExecutar
        '
        Me.btExecutar.Image = CType(resources.GetObject("btExecutar.Image"), System.Drawing.Image)
        Me.btExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExecutar.Name = "btExecutar"
        Me.btExecutar.Size = New System.Drawing.Size(55, 51)
        Me.btExecutar.Text = "Executar"
        Me.btExecutar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btExecutar.ToolTipText = "Executar Back-up (Ctrl+E)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'btFechar
        '
        Me.btFechar.Image = CType(resources.GetObject("btFechar.Image"), System.Drawing.Image)
        Me.btFechar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Size = New System.Drawing.Size(46, 51)
        Me.btFechar.Text = "Fechar"
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btFechar.ToolTipText = "Fechar (Esc)"
        '
        'frmMySqlBackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 526)
        Me.Controls.Add(Me.ToolStripEx1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMySqlBackUp"
        Me.ShowInTaskbar = False
        Me.Text = "Back-Up do Bando de Dados"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStripEx1.ResumeLayout(False)
        Me.ToolStripEx1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents listTabelas As System.Windows.Forms.CheckedListBox
    Friend WithEvents openDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbBancoSistema As System.Windows.Forms.RadioButton
    Friend WithEvents rbBancoEmpresa As System.Windows.Forms.RadioButton
    Friend WithEvents chkSkipExtentedInsert As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripEx1 As CTB.NET.ToolStripEx
    Friend WithEvents btExecutar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents labelSelNenhuma As System.Windows.Forms.LinkLabel
    Friend WithEvents labelSelTodas As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbBancoBackup As System.Windows.Forms.RadioButton
End Class
