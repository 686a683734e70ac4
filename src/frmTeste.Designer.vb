<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeste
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtDescricaoContaDE = New System.Windows.Forms.TextBox()
        Me.btLimparContaDeb = New System.Windows.Forms.Button()
        Me.btPesqContaDeb = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescricaoContaPara = New System.Windows.Forms.TextBox()
        Me.btLimparContaCred = New System.Windows.Forms.Button()
        Me.btPesqContaCred = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtContaDE = New System.Windows.Forms.TextBox()
        Me.txtContaPara = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.txtCodigoDE = New System.Windows.Forms.TextBox()
        Me.txtCodigoPARA = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.txtConta = New System.Windows.Forms.MaskedTextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.pgb = New System.Windows.Forms.ProgressBar()
        Me.lblDestino = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.txtOrigem = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(12, 41)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(170, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "CompletaContaComZero"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(93, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(174, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(188, 41)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(142, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(12, 12)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Localizar Lancto"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(255, 12)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "BMP"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtDescricaoContaDE
        '
        Me.txtDescricaoContaDE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoContaDE.Location = New System.Drawing.Point(307, 105)
        Me.txtDescricaoContaDE.Name = "txtDescricaoContaDE"
        Me.txtDescricaoContaDE.ReadOnly = True
        Me.txtDescricaoContaDE.Size = New System.Drawing.Size(330, 23)
        Me.txtDescricaoContaDE.TabIndex = 11
        Me.txtDescricaoContaDE.TabStop = False
        '
        'btLimparContaDeb
        '
        Me.btLimparContaDeb.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparContaDeb.Image = My.Resources.Resources.remove1
        Me.btLimparContaDeb.Location = New System.Drawing.Point(278, 104)
        Me.btLimparContaDeb.Name = "btLimparContaDeb"
        Me.btLimparContaDeb.Size = New System.Drawing.Size(23, 23)
        Me.btLimparContaDeb.TabIndex = 10
        Me.btLimparContaDeb.TabStop = False
        Me.btLimparContaDeb.UseVisualStyleBackColor = True
        '
        'btPesqContaDeb
        '
        Me.btPesqContaDeb.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqContaDeb.Image = My.Resources.Resources.search1
        Me.btPesqContaDeb.Location = New System.Drawing.Point(255, 104)
        Me.btPesqContaDeb.Name = "btPesqContaDeb"
        Me.btPesqContaDeb.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaDeb.TabIndex = 9
        Me.btPesqContaDeb.TabStop = False
        Me.btPesqContaDeb.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(43, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "De:"
        '
        'txtDescricaoContaPara
        '
        Me.txtDescricaoContaPara.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoContaPara.Location = New System.Drawing.Point(307, 134)
        Me.txtDescricaoContaPara.Name = "txtDescricaoContaPara"
        Me.txtDescricaoContaPara.ReadOnly = True
        Me.txtDescricaoContaPara.Size = New System.Drawing.Size(330, 23)
        Me.txtDescricaoContaPara.TabIndex = 16
        Me.txtDescricaoContaPara.TabStop = False
        '
        'btLimparContaCred
        '
        Me.btLimparContaCred.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparContaCred.Image = My.Resources.Resources.remove1
        Me.btLimparContaCred.Location = New System.Drawing.Point(278, 133)
        Me.btLimparContaCred.Name = "btLimparContaCred"
        Me.btLimparContaCred.Size = New System.Drawing.Size(23, 23)
        Me.btLimparContaCred.TabIndex = 15
        Me.btLimparContaCred.TabStop = False
        Me.btLimparContaCred.UseVisualStyleBackColor = True
        '
        'btPesqContaCred
        '
        Me.btPesqContaCred.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqContaCred.Image = My.Resources.Resources.search1
        Me.btPesqContaCred.Location = New System.Drawing.Point(255, 133)
        Me.btPesqContaCred.Name = "btPesqContaCred"
        Me.btPesqContaCred.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaCred.TabIndex = 14
        Me.btPesqContaCred.TabStop = False
        Me.btPesqContaCred.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(34, 137)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 15)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Para:"
        '
        'txtContaDE
        '
        Me.txtContaDE.Location = New System.Drawing.Point(73, 106)
        Me.txtContaDE.Name = "txtContaDE"
        Me.txtContaDE.ReadOnly = True
        Me.txtContaDE.Size = New System.Drawing.Size(176, 20)
        Me.txtContaDE.TabIndex = 17
        '
        'txtContaPara
        '
        Me.txtContaPara.Location = New System.Drawing.Point(73, 135)
        Me.txtContaPara.Name = "txtContaPara"
        Me.txtContaPara.ReadOnly = True
        Me.txtContaPara.Size = New System.Drawing.Size(176, 20)
        Me.txtContaPara.TabIndex = 18
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(562, 163)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 19
        Me.Button7.Text = "Salvar"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'txtCodigoDE
        '
        Me.txtCodigoDE.Location = New System.Drawing.Point(73, 80)
        Me.txtCodigoDE.Name = "txtCodigoDE"
        Me.txtCodigoDE.ReadOnly = True
        Me.txtCodigoDE.Size = New System.Drawing.Size(50, 20)
        Me.txtCodigoDE.TabIndex = 20
        '
        'txtCodigoPARA
        '
        Me.txtCodigoPARA.Location = New System.Drawing.Point(73, 161)
        Me.txtCodigoPARA.Name = "txtCodigoPARA"
        Me.txtCodigoPARA.ReadOnly = True
        Me.txtCodigoPARA.Size = New System.Drawing.Size(50, 20)
        Me.txtCodigoPARA.TabIndex = 21
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(336, 12)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(133, 52)
        Me.Button8.TabIndex = 22
        Me.Button8.Text = "Arruma partida"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'txtConta
        '
        Me.txtConta.Location = New System.Drawing.Point(475, 44)
        Me.txtConta.Name = "txtConta"
        Me.txtConta.Size = New System.Drawing.Size(100, 20)
        Me.txtConta.TabIndex = 23
        Me.txtConta.Visible = False
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(475, 12)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(100, 23)
        Me.Button9.TabIndex = 24
        Me.Button9.Text = "Máscara Conta"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(577, 12)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(80, 23)
        Me.Button10.TabIndex = 25
        Me.Button10.Text = "Reg/Soc"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button14)
        Me.GroupBox1.Controls.Add(Me.pgb)
        Me.GroupBox1.Controls.Add(Me.lblDestino)
        Me.GroupBox1.Controls.Add(Me.Button13)
        Me.GroupBox1.Controls.Add(Me.txtOrigem)
        Me.GroupBox1.Controls.Add(Me.Button12)
        Me.GroupBox1.Controls.Add(Me.Button11)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 192)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(645, 82)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ACCESS > Contab MySQL"
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(469, 47)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 23)
        Me.Button14.TabIndex = 6
        Me.Button14.Text = "P. Contas"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'pgb
        '
        Me.pgb.BackColor = System.Drawing.Color.Maroon
        Me.pgb.ForeColor = System.Drawing.Color.Red
        Me.pgb.Location = New System.Drawing.Point(295, 48)
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(168, 23)
        Me.pgb.TabIndex = 5
        '
        'lblDestino
        '
        Me.lblDestino.AutoSize = True
        Me.lblDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestino.Location = New System.Drawing.Point(87, 52)
        Me.lblDestino.Name = "lblDestino"
        Me.lblDestino.Size = New System.Drawing.Size(46, 13)
        Me.lblDestino.TabIndex = 4
        Me.lblDestino.Text = "Destino:"
        Me.lblDestino.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Image = My.Resources.Resources.search1
        Me.Button13.Location = New System.Drawing.Point(6, 47)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 23)
        Me.Button13.TabIndex = 3
        Me.Button13.Text = "Origem"
        Me.Button13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button13.UseVisualStyleBackColor = True
        '
        'txtOrigem
        '
        Me.txtOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrigem.Location = New System.Drawing.Point(6, 21)
        Me.txtOrigem.Name = "txtOrigem"
        Me.txtOrigem.Size = New System.Drawing.Size(538, 20)
        Me.txtOrigem.TabIndex = 2
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(550, 48)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 1
        Me.Button12.Text = "Diário"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(550, 19)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(75, 23)
        Me.Button11.TabIndex = 0
        Me.Button11.Text = "Saldo"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'ofd
        '
        Me.ofd.Filter = "Excel|*.xlsx"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(582, 42)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 27
        Me.Button15.Text = "SolraLix"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(475, 70)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(182, 23)
        Me.Button16.TabIndex = 28
        Me.Button16.Text = "Cagada das Contas"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(12, 280)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(75, 23)
        Me.Button17.TabIndex = 29
        Me.Button17.Text = "Zip"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(505, 280)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(152, 80)
        Me.Button18.TabIndex = 30
        Me.Button18.Text = "Grava grupo_bp, grupo_dre, etc."
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(347, 280)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(152, 80)
        Me.Button19.TabIndex = 31
        Me.Button19.Text = "Grava plano_contas_referencial"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(12, 337)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(75, 23)
        Me.Button20.TabIndex = 32
        Me.Button20.Text = "Financeiro FDP"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(92, 310)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(111, 23)
        Me.Button21.TabIndex = 33
        Me.Button21.Text = "Saldo Conta 2"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'frmTeste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 375)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.txtConta)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.txtCodigoPARA)
        Me.Controls.Add(Me.txtCodigoDE)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.txtContaPara)
        Me.Controls.Add(Me.txtContaDE)
        Me.Controls.Add(Me.txtDescricaoContaPara)
        Me.Controls.Add(Me.btLimparContaCred)
        Me.Controls.Add(Me.btPesqContaCred)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDescricaoContaDE)
        Me.Controls.Add(Me.btLimparContaDeb)
        Me.Controls.Add(Me.btPesqContaDeb)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmTeste"
        Me.Text = "frmTeste"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtDescricaoContaDE As System.Windows.Forms.TextBox
    Friend WithEvents btLimparContaDeb As System.Windows.Forms.Button
    Friend WithEvents btPesqContaDeb As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescricaoContaPara As System.Windows.Forms.TextBox
    Friend WithEvents btLimparContaCred As System.Windows.Forms.Button
    Friend WithEvents btPesqContaCred As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtContaDE As System.Windows.Forms.TextBox
    Friend WithEvents txtContaPara As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtCodigoDE As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoPARA As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents txtConta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents txtOrigem As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblDestino As System.Windows.Forms.Label
    Friend WithEvents pgb As System.Windows.Forms.ProgressBar
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
End Class
