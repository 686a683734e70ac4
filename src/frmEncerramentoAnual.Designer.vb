<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEncerramentoAnual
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtpMesAno = New System.Windows.Forms.DateTimePicker
        Me.txtHistorico = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btLctoFiscal2 = New System.Windows.Forms.Button
        Me.txtFis2SaldoDif = New System.Windows.Forms.TextBox
        Me.txtFis2Saldo7 = New System.Windows.Forms.TextBox
        Me.txtFis2Saldo6 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btLctoFiscal = New System.Windows.Forms.Button
        Me.txtFisSaldoDif = New System.Windows.Forms.TextBox
        Me.txtFisSaldo7 = New System.Windows.Forms.TextBox
        Me.txtFisSaldo6 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btLctoSoc = New System.Windows.Forms.Button
        Me.txtSocSaldoDif = New System.Windows.Forms.TextBox
        Me.txtSocSaldo7 = New System.Windows.Forms.TextBox
        Me.txtSocSaldo6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btLctoReg = New System.Windows.Forms.Button
        Me.txtRegSaldoDif = New System.Windows.Forms.TextBox
        Me.txtRegSaldo7 = New System.Windows.Forms.TextBox
        Me.txtRegSaldo6 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New CTB.NET.ToolStripEx
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton
        Me.btSalvar = New System.Windows.Forms.ToolStripButton
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpMesAno)
        Me.GroupBox1.Controls.Add(Me.txtHistorico)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 54)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'dtpMesAno
        '
        Me.dtpMesAno.CustomFormat = "MM/yyyy"
        Me.dtpMesAno.Enabled = False
        Me.dtpMesAno.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpMesAno.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMesAno.Location = New System.Drawing.Point(81, 22)
        Me.dtpMesAno.Name = "dtpMesAno"
        Me.dtpMesAno.Size = New System.Drawing.Size(95, 23)
        Me.dtpMesAno.TabIndex = 4
        '
        'txtHistorico
        '
        Me.txtHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistorico.Location = New System.Drawing.Point(246, 22)
        Me.txtHistorico.Name = "txtHistorico"
        Me.txtHistorico.Size = New System.Drawing.Size(518, 23)
        Me.txtHistorico.TabIndex = 3
        Me.txtHistorico.Text = "ENCERRAMENTO DO EXERCÍCIO CONTÁBIL DE [MESANO]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(182, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Histórico:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mês/Ano:"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 301)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(794, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 117)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(770, 173)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Saldos"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btLctoFiscal2)
        Me.GroupBox6.Controls.Add(Me.txtFis2SaldoDif)
        Me.GroupBox6.Controls.Add(Me.txtFis2Saldo7)
        Me.GroupBox6.Controls.Add(Me.txtFis2Saldo6)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(579, 22)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(185, 142)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Fiscal 2"
        Me.GroupBox6.Visible = False
        '
        'btLctoFiscal2
        '
        Me.btLctoFiscal2.Enabled = False
        Me.btLctoFiscal2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLctoFiscal2.Location = New System.Drawing.Point(68, 109)
        Me.btLctoFiscal2.Name = "btLctoFiscal2"
        Me.btLctoFiscal2.Size = New System.Drawing.Size(100, 23)
        Me.btLctoFiscal2.TabIndex = 6
        Me.btLctoFiscal2.Text = "Lançamento"
        Me.btLctoFiscal2.UseVisualStyleBackColor = True
        '
        'txtFis2SaldoDif
        '
        Me.txtFis2SaldoDif.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFis2SaldoDif.Location = New System.Drawing.Point(68, 80)
        Me.txtFis2SaldoDif.Name = "txtFis2SaldoDif"
        Me.txtFis2SaldoDif.ReadOnly = True
        Me.txtFis2SaldoDif.Size = New System.Drawing.Size(100, 23)
        Me.txtFis2SaldoDif.TabIndex = 5
        Me.txtFis2SaldoDif.Text = "0,00"
        Me.txtFis2SaldoDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFis2Saldo7
        '
        Me.txtFis2Saldo7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFis2Saldo7.Location = New System.Drawing.Point(68, 51)
        Me.txtFis2Saldo7.Name = "txtFis2Saldo7"
        Me.txtFis2Saldo7.ReadOnly = True
        Me.txtFis2Saldo7.Size = New System.Drawing.Size(100, 23)
        Me.txtFis2Saldo7.TabIndex = 4
        Me.txtFis2Saldo7.Text = "0,00"
        Me.txtFis2Saldo7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFis2Saldo6
        '
        Me.txtFis2Saldo6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFis2Saldo6.Location = New System.Drawing.Point(68, 22)
        Me.txtFis2Saldo6.Name = "txtFis2Saldo6"
        Me.txtFis2Saldo6.ReadOnly = True
        Me.txtFis2Saldo6.Size = New System.Drawing.Size(100, 23)
        Me.txtFis2Saldo6.TabIndex = 3
        Me.txtFis2Saldo6.Text = "0,00"
        Me.txtFis2Saldo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(26, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 15)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Valor:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(11, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 15)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Conta 7:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(11, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(51, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Conta 6:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btLctoFiscal)
        Me.GroupBox5.Controls.Add(Me.txtFisSaldoDif)
        Me.GroupBox5.Controls.Add(Me.txtFisSaldo7)
        Me.GroupBox5.Controls.Add(Me.txtFisSaldo6)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(388, 22)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(185, 142)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Fiscal"
        '
        'btLctoFiscal
        '
        Me.btLctoFiscal.Enabled = False
        Me.btLctoFiscal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLctoFiscal.Location = New System.Drawing.Point(68, 109)
        Me.btLctoFiscal.Name = "btLctoFiscal"
        Me.btLctoFiscal.Size = New System.Drawing.Size(100, 23)
        Me.btLctoFiscal.TabIndex = 6
        Me.btLctoFiscal.Text = "Lançamento"
        Me.btLctoFiscal.UseVisualStyleBackColor = True
        '
        'txtFisSaldoDif
        '
        Me.txtFisSaldoDif.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFisSaldoDif.Location = New System.Drawing.Point(68, 80)
        Me.txtFisSaldoDif.Name = "txtFisSaldoDif"
        Me.txtFisSaldoDif.ReadOnly = True
        Me.txtFisSaldoDif.Size = New System.Drawing.Size(100, 23)
        Me.txtFisSaldoDif.TabIndex = 5
        Me.txtFisSaldoDif.Text = "0,00"
        Me.txtFisSaldoDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFisSaldo7
        '
        Me.txtFisSaldo7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFisSaldo7.Location = New System.Drawing.Point(68, 51)
        Me.txtFisSaldo7.Name = "txtFisSaldo7"
        Me.txtFisSaldo7.ReadOnly = True
        Me.txtFisSaldo7.Size = New System.Drawing.Size(100, 23)
        Me.txtFisSaldo7.TabIndex = 4
        Me.txtFisSaldo7.Text = "0,00"
        Me.txtFisSaldo7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFisSaldo6
        '
        Me.txtFisSaldo6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFisSaldo6.Location = New System.Drawing.Point(68, 22)
        Me.txtFisSaldo6.Name = "txtFisSaldo6"
        Me.txtFisSaldo6.ReadOnly = True
        Me.txtFisSaldo6.Size = New System.Drawing.Size(100, 23)
        Me.txtFisSaldo6.TabIndex = 3
        Me.txtFisSaldo6.Text = "0,00"
        Me.txtFisSaldo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(26, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 15)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Valor:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Conta 7:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(11, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 15)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Conta 6:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btLctoSoc)
        Me.GroupBox4.Controls.Add(Me.txtSocSaldoDif)
        Me.GroupBox4.Controls.Add(Me.txtSocSaldo7)
        Me.GroupBox4.Controls.Add(Me.txtSocSaldo6)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(197, 22)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(185, 142)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Societário"
        '
        'btLctoSoc
        '
        Me.btLctoSoc.Enabled = False
        Me.btLctoSoc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLctoSoc.Location = New System.Drawing.Point(68, 109)
        Me.btLctoSoc.Name = "btLctoSoc"
        Me.btLctoSoc.Size = New System.Drawing.Size(100, 23)
        Me.btLctoSoc.TabIndex = 6
        Me.btLctoSoc.Text = "Lançamento"
        Me.btLctoSoc.UseVisualStyleBackColor = True
        '
        'txtSocSaldoDif
        '
        Me.txtSocSaldoDif.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSocSaldoDif.Location = New System.Drawing.Point(68, 80)
        Me.txtSocSaldoDif.Name = "txtSocSaldoDif"
        Me.txtSocSaldoDif.ReadOnly = True
        Me.txtSocSaldoDif.Size = New System.Drawing.Size(100, 23)
        Me.txtSocSaldoDif.TabIndex = 5
        Me.txtSocSaldoDif.Text = "0,00"
        Me.txtSocSaldoDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSocSaldo7
        '
        Me.txtSocSaldo7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSocSaldo7.Location = New System.Drawing.Point(68, 51)
        Me.txtSocSaldo7.Name = "txtSocSaldo7"
        Me.txtSocSaldo7.ReadOnly = True
        Me.txtSocSaldo7.Size = New System.Drawing.Size(100, 23)
        Me.txtSocSaldo7.TabIndex = 4
        Me.txtSocSaldo7.Text = "0,00"
        Me.txtSocSaldo7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSocSaldo6
        '
        Me.txtSocSaldo6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSocSaldo6.Location = New System.Drawing.Point(68, 22)
        Me.txtSocSaldo6.Name = "txtSocSaldo6"
        Me.txtSocSaldo6.ReadOnly = True
        Me.txtSocSaldo6.Size = New System.Drawing.Size(100, 23)
        Me.txtSocSaldo6.TabIndex = 3
        Me.txtSocSaldo6.Text = "0,00"
        Me.txtSocSaldo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(26, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Valor:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 15)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Conta 7:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Conta 6:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btLctoReg)
        Me.GroupBox3.Controls.Add(Me.txtRegSaldoDif)
        Me.GroupBox3.Controls.Add(Me.txtRegSaldo7)
        Me.GroupBox3.Controls.Add(Me.txtRegSaldo6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(6, 22)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(185, 142)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Regulatório"
        '
        'btLctoReg
        '
        Me.btLctoReg.Enabled = False
        Me.btLctoReg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLctoReg.Location = New System.Drawing.Point(68, 109)
        Me.btLctoReg.Name = "btLctoReg"
        Me.btLctoReg.Size = New System.Drawing.Size(100, 23)
        Me.btLctoReg.TabIndex = 6
        Me.btLctoReg.Text = "Lançamento"
        Me.btLctoReg.UseVisualStyleBackColor = True
        '
        'txtRegSaldoDif
        '
        Me.txtRegSaldoDif.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegSaldoDif.Location = New System.Drawing.Point(68, 80)
        Me.txtRegSaldoDif.Name = "txtRegSaldoDif"
        Me.txtRegSaldoDif.ReadOnly = True
        Me.txtRegSaldoDif.Size = New System.Drawing.Size(100, 23)
        Me.txtRegSaldoDif.TabIndex = 5
        Me.txtRegSaldoDif.Text = "0,00"
        Me.txtRegSaldoDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRegSaldo7
        '
        Me.txtRegSaldo7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegSaldo7.Location = New System.Drawing.Point(68, 51)
        Me.txtRegSaldo7.Name = "txtRegSaldo7"
        Me.txtRegSaldo7.ReadOnly = True
        Me.txtRegSaldo7.Size = New System.Drawing.Size(100, 23)
        Me.txtRegSaldo7.TabIndex = 4
        Me.txtRegSaldo7.Text = "0,00"
        Me.txtRegSaldo7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRegSaldo6
        '
        Me.txtRegSaldo6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegSaldo6.Location = New System.Drawing.Point(68, 22)
        Me.txtRegSaldo6.Name = "txtRegSaldo6"
        Me.txtRegSaldo6.ReadOnly = True
        Me.txtRegSaldo6.Size = New System.Drawing.Size(100, 23)
        Me.txtRegSaldo6.TabIndex = 3
        Me.txtRegSaldo6.Text = "0,00"
        Me.txtRegSaldo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(26, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Valor:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 15)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Conta 7:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Conta 6:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btPesquisar, Me.btSalvar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(794, 54)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'btSalvar
        '
        Me.btSalvar.Enabled = False
        Me.btSalvar.Image = My.Resources.Resources.folder_process
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(61, 51)
        Me.btSalvar.Text = "P&rocessar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'frmEncerramentoAnual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 323)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmEncerramentoAnual"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Encerramento Anual"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHistorico As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btLctoReg As System.Windows.Forms.Button
    Friend WithEvents txtRegSaldoDif As System.Windows.Forms.TextBox
    Friend WithEvents txtRegSaldo7 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegSaldo6 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpMesAno As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btLctoFiscal As System.Windows.Forms.Button
    Friend WithEvents txtFisSaldoDif As System.Windows.Forms.TextBox
    Friend WithEvents txtFisSaldo7 As System.Windows.Forms.TextBox
    Friend WithEvents txtFisSaldo6 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btLctoSoc As System.Windows.Forms.Button
    Friend WithEvents txtSocSaldoDif As System.Windows.Forms.TextBox
    Friend WithEvents txtSocSaldo7 As System.Windows.Forms.TextBox
    Friend WithEvents txtSocSaldo6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btLctoFiscal2 As System.Windows.Forms.Button
    Friend WithEvents txtFis2SaldoDif As System.Windows.Forms.TextBox
    Friend WithEvents txtFis2Saldo7 As System.Windows.Forms.TextBox
    Friend WithEvents txtFis2Saldo6 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
