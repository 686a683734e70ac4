<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoPlanoConta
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
        Me.ToolStrip1 = New ToolStripEx()
        Me.btImportar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbTransfAtividade = New System.Windows.Forms.RadioButton()
        Me.rbDePara = New System.Windows.Forms.RadioButton()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btPesqArquivo = New System.Windows.Forms.Button()
        Me.txtNomeArquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbPlanoContasReferencial = New System.Windows.Forms.RadioButton()
        Me.rbPlanoContas = New System.Windows.Forms.RadioButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.chkMascara = New System.Windows.Forms.CheckBox()
        Me.txtConta = New System.Windows.Forms.MaskedTextBox()
        Me.txtContaAntigo = New System.Windows.Forms.MaskedTextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btImportar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(459, 54)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btImportar
        '
        Me.btImportar.Image = My.Resources.Resources.Excel_icon
        Me.btImportar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btImportar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btImportar.Name = "btImportar"
        Me.btImportar.Size = New System.Drawing.Size(57, 51)
        Me.btImportar.Text = "&Importar"
        Me.btImportar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        Me.GroupBox1.Controls.Add(Me.txtContaAntigo)
        Me.GroupBox1.Controls.Add(Me.txtConta)
        Me.GroupBox1.Controls.Add(Me.chkMascara)
        Me.GroupBox1.Controls.Add(Me.tbTransfAtividade)
        Me.GroupBox1.Controls.Add(Me.rbDePara)
        Me.GroupBox1.Controls.Add(Me.cmbTipo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btPesqArquivo)
        Me.GroupBox1.Controls.Add(Me.txtNomeArquivo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rbPlanoContasReferencial)
        Me.GroupBox1.Controls.Add(Me.rbPlanoContas)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(433, 133)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'tbTransfAtividade
        '
        Me.tbTransfAtividade.AutoSize = True
        Me.tbTransfAtividade.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTransfAtividade.Location = New System.Drawing.Point(263, 47)
        Me.tbTransfAtividade.Name = "tbTransfAtividade"
        Me.tbTransfAtividade.Size = New System.Drawing.Size(134, 19)
        Me.tbTransfAtividade.TabIndex = 8
        Me.tbTransfAtividade.Text = "Transf. p/ Atividades"
        Me.tbTransfAtividade.UseVisualStyleBackColor = True
        '
        'rbDePara
        '
        Me.rbDePara.AutoSize = True
        Me.rbDePara.Checked = True
        Me.rbDePara.Enabled = False
        Me.rbDePara.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDePara.Location = New System.Drawing.Point(80, 47)
        Me.rbDePara.Name = "rbDePara"
        Me.rbDePara.Size = New System.Drawing.Size(167, 19)
        Me.rbDePara.TabIndex = 7
        Me.rbDePara.TabStop = True
        Me.rbDePara.Text = "De-Para de Plano de Conta"
        Me.rbDePara.UseVisualStyleBackColor = True
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Completo", "Incremental"})
        Me.cmbTipo.Location = New System.Drawing.Point(80, 101)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(121, 23)
        Me.cmbTipo.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Tipo:"
        '
        'btPesqArquivo
        '
        Me.btPesqArquivo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqArquivo.Image = My.Resources.Resources.search1
        Me.btPesqArquivo.Location = New System.Drawing.Point(403, 72)
        Me.btPesqArquivo.Name = "btPesqArquivo"
        Me.btPesqArquivo.Size = New System.Drawing.Size(23, 23)
        Me.btPesqArquivo.TabIndex = 4
        Me.btPesqArquivo.UseVisualStyleBackColor = True
        '
        'txtNomeArquivo
        '
        Me.txtNomeArquivo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeArquivo.Location = New System.Drawing.Point(80, 72)
        Me.txtNomeArquivo.Name = "txtNomeArquivo"
        Me.txtNomeArquivo.ReadOnly = True
        Me.txtNomeArquivo.Size = New System.Drawing.Size(317, 23)
        Me.txtNomeArquivo.TabIndex = 3
        Me.txtNomeArquivo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Arquivo:"
        '
        'rbPlanoContasReferencial
        '
        Me.rbPlanoContasReferencial.AutoSize = True
        Me.rbPlanoContasReferencial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPlanoContasReferencial.Location = New System.Drawing.Point(197, 22)
        Me.rbPlanoContasReferencial.Name = "rbPlanoContasReferencial"
        Me.rbPlanoContasReferencial.Size = New System.Drawing.Size(172, 19)
        Me.rbPlanoContasReferencial.TabIndex = 1
        Me.rbPlanoContasReferencial.Text = "Plano de Contas Referencial"
        Me.rbPlanoContasReferencial.UseVisualStyleBackColor = True
        '
        'rbPlanoContas
        '
        Me.rbPlanoContas.AutoSize = True
        Me.rbPlanoContas.Enabled = False
        Me.rbPlanoContas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPlanoContas.Location = New System.Drawing.Point(80, 22)
        Me.rbPlanoContas.Name = "rbPlanoContas"
        Me.rbPlanoContas.Size = New System.Drawing.Size(111, 19)
        Me.rbPlanoContas.TabIndex = 0
        Me.rbPlanoContas.Text = "Plano de Contas"
        Me.rbPlanoContas.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 200)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(459, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'ofd
        '
        Me.ofd.Filter = "Arquivos do Excel|*.xlsx|Arquivos do Excel|*.xls"
        Me.ofd.Title = "Selecione a planilha de importação"
        '
        'chkMascara
        '
        Me.chkMascara.AutoSize = True
        Me.chkMascara.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMascara.Location = New System.Drawing.Point(207, 103)
        Me.chkMascara.Name = "chkMascara"
        Me.chkMascara.Size = New System.Drawing.Size(110, 19)
        Me.chkMascara.TabIndex = 9
        Me.chkMascara.Text = "Aplicar Máscara"
        Me.chkMascara.UseVisualStyleBackColor = True
        '
        'txtConta
        '
        Me.txtConta.AccessibleDescription = "Conta Débito"
        Me.txtConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConta.Location = New System.Drawing.Point(403, 101)
        Me.txtConta.Name = "txtConta"
        Me.txtConta.Size = New System.Drawing.Size(23, 23)
        Me.txtConta.TabIndex = 10
        Me.txtConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtConta.Visible = False
        '
        'txtContaAntigo
        '
        Me.txtContaAntigo.AccessibleDescription = "Conta Débito"
        Me.txtContaAntigo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaAntigo.Location = New System.Drawing.Point(374, 101)
        Me.txtContaAntigo.Name = "txtContaAntigo"
        Me.txtContaAntigo.Size = New System.Drawing.Size(23, 23)
        Me.txtContaAntigo.TabIndex = 11
        Me.txtContaAntigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtContaAntigo.Visible = False
        '
        'frmImportacaoPlanoConta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 222)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmImportacaoPlanoConta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importação PC e PC Referencial"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btImportar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btPesqArquivo As System.Windows.Forms.Button
    Friend WithEvents txtNomeArquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbPlanoContasReferencial As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlanoContas As System.Windows.Forms.RadioButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rbDePara As System.Windows.Forms.RadioButton
    Friend WithEvents tbTransfAtividade As System.Windows.Forms.RadioButton
    Friend WithEvents chkMascara As System.Windows.Forms.CheckBox
    Friend WithEvents txtContaAntigo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtConta As System.Windows.Forms.MaskedTextBox
End Class
