<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoContabAntigo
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkGrupo = New System.Windows.Forms.CheckBox()
        Me.chkDiario = New System.Windows.Forms.CheckBox()
        Me.dtpInicio = New System.Windows.Forms.DateTimePicker()
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker()
        Me.chkSaldo = New System.Windows.Forms.CheckBox()
        Me.chkPlanoContas = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtConta = New System.Windows.Forms.MaskedTextBox()
        Me.chkDeleteDiario = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkOrigemPlanilha = New System.Windows.Forms.CheckBox()
        Me.dtpMesAnoBMP = New System.Windows.Forms.DateTimePicker()
        Me.chkBMPAntigo = New System.Windows.Forms.CheckBox()
        Me.chkHP = New System.Windows.Forms.CheckBox()
        Me.chkLote = New System.Windows.Forms.CheckBox()
        Me.dtpMesAno = New System.Windows.Forms.DateTimePicker()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1 = New CTB.NET.ToolStripEx()
        Me.btImportar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkGrupo
        '
        Me.chkGrupo.AutoSize = True
        Me.chkGrupo.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGrupo.Location = New System.Drawing.Point(19, 22)
        Me.chkGrupo.Name = "chkGrupo"
        Me.chkGrupo.Size = New System.Drawing.Size(59, 19)
        Me.chkGrupo.TabIndex = 4
        Me.chkGrupo.Text = "Grupo"
        Me.chkGrupo.UseVisualStyleBackColor = True
        '
        'chkDiario
        '
        Me.chkDiario.AutoSize = True
        Me.chkDiario.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDiario.Location = New System.Drawing.Point(19, 46)
        Me.chkDiario.Name = "chkDiario"
        Me.chkDiario.Size = New System.Drawing.Size(57, 19)
        Me.chkDiario.TabIndex = 5
        Me.chkDiario.Text = "Diário"
        Me.chkDiario.UseVisualStyleBackColor = True
        '
        'dtpInicio
        '
        Me.dtpInicio.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicio.Location = New System.Drawing.Point(87, 44)
        Me.dtpInicio.Name = "dtpInicio"
        Me.dtpInicio.Size = New System.Drawing.Size(93, 23)
        Me.dtpInicio.TabIndex = 6
        '
        'dtpFinal
        '
        Me.dtpFinal.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFinal.Location = New System.Drawing.Point(188, 44)
        Me.dtpFinal.Name = "dtpFinal"
        Me.dtpFinal.Size = New System.Drawing.Size(93, 23)
        Me.dtpFinal.TabIndex = 7
        '
        'chkSaldo
        '
        Me.chkSaldo.AutoSize = True
        Me.chkSaldo.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaldo.Location = New System.Drawing.Point(19, 72)
        Me.chkSaldo.Name = "chkSaldo"
        Me.chkSaldo.Size = New System.Drawing.Size(55, 19)
        Me.chkSaldo.TabIndex = 8
        Me.chkSaldo.Text = "Saldo"
        Me.chkSaldo.UseVisualStyleBackColor = True
        '
        'chkPlanoContas
        '
        Me.chkPlanoContas.AutoSize = True
        Me.chkPlanoContas.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPlanoContas.Location = New System.Drawing.Point(19, 97)
        Me.chkPlanoContas.Name = "chkPlanoContas"
        Me.chkPlanoContas.Size = New System.Drawing.Size(158, 19)
        Me.chkPlanoContas.TabIndex = 10
        Me.chkPlanoContas.Text = "Plano de Contas (Antigo)"
        Me.chkPlanoContas.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 268)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(463, 24)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(117, 18)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtConta)
        Me.GroupBox1.Controls.Add(Me.chkDeleteDiario)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.cmbTipo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkOrigemPlanilha)
        Me.GroupBox1.Controls.Add(Me.dtpMesAnoBMP)
        Me.GroupBox1.Controls.Add(Me.chkBMPAntigo)
        Me.GroupBox1.Controls.Add(Me.chkHP)
        Me.GroupBox1.Controls.Add(Me.chkLote)
        Me.GroupBox1.Controls.Add(Me.dtpMesAno)
        Me.GroupBox1.Controls.Add(Me.chkGrupo)
        Me.GroupBox1.Controls.Add(Me.chkDiario)
        Me.GroupBox1.Controls.Add(Me.chkPlanoContas)
        Me.GroupBox1.Controls.Add(Me.dtpInicio)
        Me.GroupBox1.Controls.Add(Me.chkSaldo)
        Me.GroupBox1.Controls.Add(Me.dtpFinal)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 204)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'txtConta
        '
        Me.txtConta.Location = New System.Drawing.Point(277, 167)
        Me.txtConta.Name = "txtConta"
        Me.txtConta.Size = New System.Drawing.Size(100, 23)
        Me.txtConta.TabIndex = 22
        Me.txtConta.Visible = False
        '
        'chkDeleteDiario
        '
        Me.chkDeleteDiario.AutoSize = True
        Me.chkDeleteDiario.Checked = True
        Me.chkDeleteDiario.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeleteDiario.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteDiario.Location = New System.Drawing.Point(379, 45)
        Me.chkDeleteDiario.Name = "chkDeleteDiario"
        Me.chkDeleteDiario.Size = New System.Drawing.Size(59, 19)
        Me.chkDeleteDiario.TabIndex = 21
        Me.chkDeleteDiario.Text = "Delete"
        Me.chkDeleteDiario.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(287, 43)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 23)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "Velho>Novo"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Regulatório", "Societário", "Fiscal", "2 Fiscal"})
        Me.cmbTipo.Location = New System.Drawing.Point(346, 70)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(85, 23)
        Me.cmbTipo.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(307, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 15)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Tipo:"
        '
        'chkOrigemPlanilha
        '
        Me.chkOrigemPlanilha.AutoSize = True
        Me.chkOrigemPlanilha.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrigemPlanilha.Location = New System.Drawing.Point(188, 72)
        Me.chkOrigemPlanilha.Name = "chkOrigemPlanilha"
        Me.chkOrigemPlanilha.Size = New System.Drawing.Size(113, 19)
        Me.chkOrigemPlanilha.TabIndex = 17
        Me.chkOrigemPlanilha.Text = "Origem: Planilha"
        Me.chkOrigemPlanilha.UseVisualStyleBackColor = True
        '
        'dtpMesAnoBMP
        '
        Me.dtpMesAnoBMP.CustomFormat = "MM/yyyy"
        Me.dtpMesAnoBMP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpMesAnoBMP.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMesAnoBMP.Location = New System.Drawing.Point(186, 167)
        Me.dtpMesAnoBMP.Name = "dtpMesAnoBMP"
        Me.dtpMesAnoBMP.Size = New System.Drawing.Size(85, 23)
        Me.dtpMesAnoBMP.TabIndex = 16
        '
        'chkBMPAntigo
        '
        Me.chkBMPAntigo.AutoSize = True
        Me.chkBMPAntigo.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBMPAntigo.Location = New System.Drawing.Point(19, 172)
        Me.chkBMPAntigo.Name = "chkBMPAntigo"
        Me.chkBMPAntigo.Size = New System.Drawing.Size(161, 19)
        Me.chkBMPAntigo.TabIndex = 15
        Me.chkBMPAntigo.Text = "Arq. TXT BMP até 12/2014"
        Me.chkBMPAntigo.UseVisualStyleBackColor = True
        '
        'chkHP
        '
        Me.chkHP.AutoSize = True
        Me.chkHP.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHP.Location = New System.Drawing.Point(19, 122)
        Me.chkHP.Name = "chkHP"
        Me.chkHP.Size = New System.Drawing.Size(114, 19)
        Me.chkHP.TabIndex = 14
        Me.chkHP.Text = "Histórico Padrão"
        Me.chkHP.UseVisualStyleBackColor = True
        '
        'chkLote
        '
        Me.chkLote.AutoSize = True
        Me.chkLote.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLote.Location = New System.Drawing.Point(19, 147)
        Me.chkLote.Name = "chkLote"
        Me.chkLote.Size = New System.Drawing.Size(49, 19)
        Me.chkLote.TabIndex = 12
        Me.chkLote.Text = "Lote"
        Me.chkLote.UseVisualStyleBackColor = True
        '
        'dtpMesAno
        '
        Me.dtpMesAno.CustomFormat = "MM/yyyy"
        Me.dtpMesAno.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpMesAno.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMesAno.Location = New System.Drawing.Point(87, 70)
        Me.dtpMesAno.Name = "dtpMesAno"
        Me.dtpMesAno.Size = New System.Drawing.Size(95, 23)
        Me.dtpMesAno.TabIndex = 11
        '
        'ofd
        '
        Me.ofd.FileName = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btImportar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(463, 54)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btImportar
        '
        Me.btImportar.Image = My.Resources.Resources.folder_process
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
        'frmImportacaoContabAntigo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 292)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI Emoji", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportacaoContabAntigo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importação Contab"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btImportar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkGrupo As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiario As System.Windows.Forms.CheckBox
    Friend WithEvents dtpInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkSaldo As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlanoContas As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpMesAno As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkLote As System.Windows.Forms.CheckBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkHP As System.Windows.Forms.CheckBox
    Friend WithEvents chkBMPAntigo As System.Windows.Forms.CheckBox
    Friend WithEvents dtpMesAnoBMP As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkOrigemPlanilha As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkDeleteDiario As System.Windows.Forms.CheckBox
    Friend WithEvents txtConta As System.Windows.Forms.MaskedTextBox
End Class
