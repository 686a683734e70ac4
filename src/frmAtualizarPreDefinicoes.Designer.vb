<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAtualizarPreDefinicoes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStripEx1 = New CTB.NET.ToolStripEx()
        Me.btAtualizar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkTransfAtividades = New System.Windows.Forms.CheckBox()
        Me.chkPlanoContasReferencial = New System.Windows.Forms.CheckBox()
        Me.ToolStripEx1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripEx1
        '
        Me.ToolStripEx1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btAtualizar, Me.ToolStripSeparator1, Me.btFechar})
        Me.ToolStripEx1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEx1.Name = "ToolStripEx1"
        Me.ToolStripEx1.Size = New System.Drawing.Size(344, 54)
        Me.ToolStripEx1.TabIndex = 1
        Me.ToolStripEx1.Text = "ToolStripEx1"
        '
        'btAtualizar
        '
        Me.btAtualizar.Image = My.Resources.Resources.folder_process
        Me.btAtualizar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btAtualizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btAtualizar.Name = "btAtualizar"
        Me.btAtualizar.Size = New System.Drawing.Size(57, 51)
        Me.btAtualizar.Text = "&Atualizar"
        Me.btAtualizar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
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
        Me.btFechar.ToolTipText = "Fechar (Esc)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkTransfAtividades)
        Me.GroupBox1.Controls.Add(Me.chkPlanoContasReferencial)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 63)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 80)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pré-definições"
        '
        'chkTransfAtividades
        '
        Me.chkTransfAtividades.AutoSize = True
        Me.chkTransfAtividades.Checked = True
        Me.chkTransfAtividades.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTransfAtividades.Location = New System.Drawing.Point(15, 22)
        Me.chkTransfAtividades.Name = "chkTransfAtividades"
        Me.chkTransfAtividades.Size = New System.Drawing.Size(200, 19)
        Me.chkTransfAtividades.TabIndex = 0
        Me.chkTransfAtividades.Text = "Transferência para Atividades"
        Me.chkTransfAtividades.UseVisualStyleBackColor = True
        '
        'chkPlanoContasReferencial
        '
        Me.chkPlanoContasReferencial.AutoSize = True
        Me.chkPlanoContasReferencial.Checked = True
        Me.chkPlanoContasReferencial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPlanoContasReferencial.Location = New System.Drawing.Point(15, 47)
        Me.chkPlanoContasReferencial.Name = "chkPlanoContasReferencial"
        Me.chkPlanoContasReferencial.Size = New System.Drawing.Size(200, 19)
        Me.chkPlanoContasReferencial.TabIndex = 1
        Me.chkPlanoContasReferencial.Text = "Plano de Contas Referencial"
        Me.chkPlanoContasReferencial.UseVisualStyleBackColor = True
        '
        'frmAtualizarPreDefinicoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 155)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStripEx1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAtualizarPreDefinicoes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Atualizar Pré-definições"
        Me.ToolStripEx1.ResumeLayout(False)
        Me.ToolStripEx1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripEx1 As CTB.NET.ToolStripEx
    Friend WithEvents btAtualizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTransfAtividades As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlanoContasReferencial As System.Windows.Forms.CheckBox
End Class
