<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMySqlRestore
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

    'OBSERVAÇÃO: A procedure a seguir é exigida pelo Windows Form Designer
    'Pode ser modificada usando o Windows Form Designer.  
    'Não a modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMySqlRestore))
        Me.gbMySqlRestore = New System.Windows.Forms.GroupBox
        Me.btProcurarArquivo = New System.Windows.Forms.Button
        Me.txtArquivoSql = New System.Windows.Forms.TextBox
        Me.openDialogSql = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbBancoBackup = New System.Windows.Forms.RadioButton
        Me.rbBancoSistema = New System.Windows.Forms.RadioButton
        Me.rbBancoEmpresa = New System.Windows.Forms.RadioButton
        Me.ToolStripEx1 = New CTB.NET.ToolStripEx
        Me.btRestaurar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.rbDiarioEmpresa = New System.Windows.Forms.RadioButton
        Me.rbDiarioPC = New System.Windows.Forms.RadioButton
        Me.gbMySqlRestore.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ToolStripEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMySqlRestore
        '
        Me.gbMySqlRestore.Controls.Add(Me.btProcurarArquivo)
        Me.gbMySqlRestore.Controls.Add(Me.txtArquivoSql)
        Me.gbMySqlRestore.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbMySqlRestore.Location = New System.Drawing.Point(12, 118)
        Me.gbMySqlRestore.Name = "gbMySqlRestore"
        Me.gbMySqlRestore.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.gbMySqlRestore.Size = New System.Drawing.Size(558, 55)
        Me.gbMySqlRestore.TabIndex = 1
        Me.gbMySqlRestore.TabStop = False
        Me.gbMySqlRestore.Text = "Arquivo do Banco de Dados"
        '
        'btProcurarArquivo
        '
        Me.btProcurarArquivo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcurarArquivo.Image = CType(resources.GetObject("btProcurarArquivo.Image"), System.Drawing.Image)
        Me.btProcurarArquivo.Location = New System.Drawing.Point(519, 20)
        Me.btProcurarArquivo.Name = "btProcurarArquivo"
        Me.btProcurarArquivo.Size = New System.Drawing.Size(25, 25)
        Me.btProcurarArquivo.TabIndex = 1
        Me.btProcurarArquivo.UseVisualStyleBackColor = True
        '
        'txtArquivoSql
        '
        Me.txtArquivoSql.BackColor = System.Drawing.SystemColors.Window
        Me.txtArquivoSql.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArquivoSql.Location = New System.Drawing.Point(18, 22)
        Me.txtArquivoSql.Name = "txtArquivoSql"
        Me.txtArquivoSql.ReadOnly = True
        Me.txtArquivoSql.Size = New System.Drawing.Size(495, 23)
        Me.txtArquivoSql.TabIndex = 0
        '
        'openDialogSql
        '
        Me.openDialogSql.Filter = "Structured Query Language Data|*.sql"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbDiarioPC)
        Me.GroupBox2.Controls.Add(Me.rbDiarioEmpresa)
        Me.GroupBox2.Controls.Add(Me.rbBancoBackup)
        Me.GroupBox2.Controls.Add(Me.rbBancoSistema)
        Me.GroupBox2.Controls.Add(Me.rbBancoEmpresa)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.GroupBox2.Size = New System.Drawing.Size(558, 55)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Banco de dados"
        '
        'rbBancoBackup
        '
        Me.rbBancoBackup.AutoSize = True
        Me.rbBancoBackup.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBancoBackup.Location = New System.Drawing.Point(178, 23)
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
        Me.rbBancoSistema.Location = New System.Drawing.Point(100, 23)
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
        'ToolStripEx1
        '
        Me.ToolStripEx1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripEx1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btRestaurar, Me.ToolStripSeparator1, Me.btFechar})
        Me.ToolStripEx1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEx1.Name = "ToolStripEx1"
        Me.ToolStripEx1.Size = New System.Drawing.Size(587, 54)
        Me.ToolStripEx1.TabIndex = 2
        Me.ToolStripEx1.Text = "ToolStripEx1"
        '
        'btRestaurar
        '
        Me.btRestaurar.Image = CType(resources.GetObject("btRestaurar.Image"), System.Drawing.Image)
        Me.btRestaurar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btRestaurar.Name = "btRestaurar"
        Me.btRestaurar.Size = New System.Drawing.Size(60, 51)
        Me.btRestaurar.Text = "Restaurar"
        Me.btRestaurar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btRestaurar.ToolTipText = "Restaurar Back-up (Ctrl+R)"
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
        'rbDiarioEmpresa
        '
        Me.rbDiarioEmpresa.AutoSize = True
        Me.rbDiarioEmpresa.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDiarioEmpresa.Location = New System.Drawing.Point(293, 23)
        Me.rbDiarioEmpresa.Name = "rbDiarioEmpresa"
        Me.rbDiarioEmpresa.Size = New System.Drawing.Size(112, 19)
        Me.rbDiarioEmpresa.TabIndex = 3
        Me.rbDiarioEmpresa.Text = "Diário (Empresa)"
        Me.rbDiarioEmpresa.UseVisualStyleBackColor = True
        '
        'rbDiarioPC
        '
        Me.rbDiarioPC.AutoSize = True
        Me.rbDiarioPC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDiarioPC.Location = New System.Drawing.Point(411, 23)
        Me.rbDiarioPC.Name = "rbDiarioPC"
        Me.rbDiarioPC.Size = New System.Drawing.Size(133, 19)
        Me.rbDiarioPC.TabIndex = 4
        Me.rbDiarioPC.Text = "Diário (P. de Contas)"
        Me.rbDiarioPC.UseVisualStyleBackColor = True
        '
        'frmMySqlRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(587, 185)
        Me.Controls.Add(Me.ToolStripEx1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gbMySqlRestore)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMySqlRestore"
        Me.ShowInTaskbar = False
        Me.Text = "Restaurar Back-Up do Bando de Dados"
        Me.gbMySqlRestore.ResumeLayout(False)
        Me.gbMySqlRestore.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ToolStripEx1.ResumeLayout(False)
        Me.ToolStripEx1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbMySqlRestore As System.Windows.Forms.GroupBox
    Friend WithEvents txtArquivoSql As System.Windows.Forms.TextBox
    Friend WithEvents btProcurarArquivo As System.Windows.Forms.Button
    Friend WithEvents openDialogSql As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbBancoSistema As System.Windows.Forms.RadioButton
    Friend WithEvents rbBancoEmpresa As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripEx1 As CTB.NET.ToolStripEx
    Friend WithEvents btRestaurar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents rbBancoBackup As System.Windows.Forms.RadioButton
    Friend WithEvents rbDiarioEmpresa As System.Windows.Forms.RadioButton
    Friend WithEvents rbDiarioPC As System.Windows.Forms.RadioButton
End Class
