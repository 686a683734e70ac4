<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocalizarLancto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocalizarLancto))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTotalDebito = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTotalCredito = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblNumeroRegistro = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblAviso = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkFiscal2 = New System.Windows.Forms.CheckBox
        Me.cmbBuscarDebCredito = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkAproximadamente = New System.Windows.Forms.CheckBox
        Me.txtValor = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtValorFinal = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbOrigem = New System.Windows.Forms.ComboBox
        Me.txtHistorico = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkFiscal = New System.Windows.Forms.CheckBox
        Me.chkSocietario = New System.Windows.Forms.CheckBox
        Me.chkRegulatorio = New System.Windows.Forms.CheckBox
        Me.chkDupla = New System.Windows.Forms.CheckBox
        Me.chkSimples = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDescricaoLote = New System.Windows.Forms.TextBox
        Me.btLimparLote = New System.Windows.Forms.Button
        Me.btPesqLote = New System.Windows.Forms.Button
        Me.txtCodigoLote = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btLimparContaFinal = New System.Windows.Forms.Button
        Me.btPesqContaFinal = New System.Windows.Forms.Button
        Me.btLimparContaInicial = New System.Windows.Forms.Button
        Me.btPesqContaInicial = New System.Windows.Forms.Button
        Me.txtValorInicial = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtContaFinal = New System.Windows.Forms.MaskedTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtContaInicial = New System.Windows.Forms.MaskedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpInicial = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCodigo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvResultado = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lbAviso = New System.Windows.Forms.ListBox
        Me.ToolStrip1 = New CTB.NET.ToolStripEx
        Me.btNovo = New System.Windows.Forms.ToolStripButton
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btExportar = New System.Windows.Forms.ToolStripButton
        Me.btSoma = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb, Me.ToolStripStatusLabel1, Me.lblTotalDebito, Me.ToolStripStatusLabel2, Me.lblTotalCredito, Me.lblNumeroRegistro, Me.lblAviso})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 539)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(74, 17)
        Me.ToolStripStatusLabel1.Text = "Total Débito:"
        '
        'lblTotalDebito
        '
        Me.lblTotalDebito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDebito.Name = "lblTotalDebito"
        Me.lblTotalDebito.Size = New System.Drawing.Size(31, 17)
        Me.lblTotalDebito.Text = "0,00"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(78, 17)
        Me.ToolStripStatusLabel2.Text = "Total Crédito:"
        '
        'lblTotalCredito
        '
        Me.lblTotalCredito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalCredito.Name = "lblTotalCredito"
        Me.lblTotalCredito.Size = New System.Drawing.Size(31, 17)
        Me.lblTotalCredito.Text = "0,00"
        '
        'lblNumeroRegistro
        '
        Me.lblNumeroRegistro.Name = "lblNumeroRegistro"
        Me.lblNumeroRegistro.Size = New System.Drawing.Size(72, 17)
        Me.lblNumeroRegistro.Text = "Registros (0)"
        '
        'lblAviso
        '
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(58, 17)
        Me.lblAviso.Text = "Avisos (0)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkFiscal2)
        Me.GroupBox1.Controls.Add(Me.cmbBuscarDebCredito)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.chkAproximadamente)
        Me.GroupBox1.Controls.Add(Me.txtValor)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtValorFinal)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cmbOrigem)
        Me.GroupBox1.Controls.Add(Me.txtHistorico)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.chkFiscal)
        Me.GroupBox1.Controls.Add(Me.chkSocietario)
        Me.GroupBox1.Controls.Add(Me.chkRegulatorio)
        Me.GroupBox1.Controls.Add(Me.chkDupla)
        Me.GroupBox1.Controls.Add(Me.chkSimples)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtDescricaoLote)
        Me.GroupBox1.Controls.Add(Me.btLimparLote)
        Me.GroupBox1.Controls.Add(Me.btPesqLote)
        Me.GroupBox1.Controls.Add(Me.txtCodigoLote)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.btLimparContaFinal)
        Me.GroupBox1.Controls.Add(Me.btPesqContaFinal)
        Me.GroupBox1.Controls.Add(Me.btLimparContaInicial)
        Me.GroupBox1.Controls.Add(Me.btPesqContaInicial)
        Me.GroupBox1.Controls.Add(Me.txtValorInicial)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtContaFinal)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtContaInicial)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dtpFinal)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpInicial)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCodigo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(760, 172)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'chkFiscal2
        '
        Me.chkFiscal2.AutoSize = True
        Me.chkFiscal2.Checked = True
        Me.chkFiscal2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFiscal2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFiscal2.Location = New System.Drawing.Point(462, 111)
        Me.chkFiscal2.Name = "chkFiscal2"
        Me.chkFiscal2.Size = New System.Drawing.Size(64, 19)
        Me.chkFiscal2.TabIndex = 38
        Me.chkFiscal2.Text = "Fiscal 2"
        Me.chkFiscal2.UseVisualStyleBackColor = True
        '
        'cmbBuscarDebCredito
        '
        Me.cmbBuscarDebCredito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuscarDebCredito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBuscarDebCredito.FormattingEnabled = True
        Me.cmbBuscarDebCredito.Items.AddRange(New Object() {"Débito/Crédito", "Débito", "Crédito"})
        Me.cmbBuscarDebCredito.Location = New System.Drawing.Point(299, 51)
        Me.cmbBuscarDebCredito.Name = "cmbBuscarDebCredito"
        Me.cmbBuscarDebCredito.Size = New System.Drawing.Size(150, 23)
        Me.cmbBuscarDebCredito.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(228, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 15)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Buscar em:"
        '
        'chkAproximadamente
        '
        Me.chkAproximadamente.AutoSize = True
        Me.chkAproximadamente.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAproximadamente.Location = New System.Drawing.Point(151, 53)
        Me.chkAproximadamente.Name = "chkAproximadamente"
        Me.chkAproximadamente.Size = New System.Drawing.Size(62, 19)
        Me.chkAproximadamente.TabIndex = 12
        Me.chkAproximadamente.Text = "Similar"
        Me.chkAproximadamente.UseVisualStyleBackColor = True
        '
        'txtValor
        '
        Me.txtValor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(72, 51)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(73, 23)
        Me.txtValor.TabIndex = 11
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(29, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 15)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Valor:"
        '
        'txtValorFinal
        '
        Me.txtValorFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorFinal.Location = New System.Drawing.Point(598, 22)
        Me.txtValorFinal.Name = "txtValorFinal"
        Me.txtValorFinal.Size = New System.Drawing.Size(73, 23)
        Me.txtValorFinal.TabIndex = 9
        Me.txtValorFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(576, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 15)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "e:"
        '
        'cmbOrigem
        '
        Me.cmbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOrigem.FormattingEnabled = True
        Me.cmbOrigem.Items.AddRange(New Object() {"XXX - Todos", "000 - Lancto Manual", "001 - Financeiro ", "002 - Fat-T (Faturamento)", "003 - Fat-T (Arrecadação)", "004 - Vida", "005 - Imob", "006 - Almox", "996 - Encerramento Anual", "998 - Transferência p/ Atividades", "999 - Ficha de Lancto"})
        Me.cmbOrigem.Location = New System.Drawing.Point(72, 109)
        Me.cmbOrigem.Name = "cmbOrigem"
        Me.cmbOrigem.Size = New System.Drawing.Size(202, 23)
        Me.cmbOrigem.TabIndex = 29
        '
        'txtHistorico
        '
        Me.txtHistorico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistorico.Location = New System.Drawing.Point(72, 138)
        Me.txtHistorico.Name = "txtHistorico"
        Me.txtHistorico.Size = New System.Drawing.Size(682, 23)
        Me.txtHistorico.TabIndex = 37
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 141)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 15)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Histórico:"
        '
        'chkFiscal
        '
        Me.chkFiscal.AutoSize = True
        Me.chkFiscal.Checked = True
        Me.chkFiscal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFiscal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFiscal.Location = New System.Drawing.Point(401, 111)
        Me.chkFiscal.Name = "chkFiscal"
        Me.chkFiscal.Size = New System.Drawing.Size(55, 19)
        Me.chkFiscal.TabIndex = 32
        Me.chkFiscal.Text = "Fiscal"
        Me.chkFiscal.UseVisualStyleBackColor = True
        '
        'chkSocietario
        '
        Me.chkSocietario.AutoSize = True
        Me.chkSocietario.Checked = True
        Me.chkSocietario.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSocietario.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSocietario.Location = New System.Drawing.Point(347, 111)
        Me.chkSocietario.Name = "chkSocietario"
        Me.chkSocietario.Size = New System.Drawing.Size(48, 19)
        Me.chkSocietario.TabIndex = 31
        Me.chkSocietario.Text = "Soc."
        Me.chkSocietario.UseVisualStyleBackColor = True
        '
        'chkRegulatorio
        '
        Me.chkRegulatorio.AutoSize = True
        Me.chkRegulatorio.Checked = True
        Me.chkRegulatorio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRegulatorio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegulatorio.Location = New System.Drawing.Point(292, 111)
        Me.chkRegulatorio.Name = "chkRegulatorio"
        Me.chkRegulatorio.Size = New System.Drawing.Size(49, 19)
        Me.chkRegulatorio.TabIndex = 30
        Me.chkRegulatorio.Text = "Reg."
        Me.chkRegulatorio.UseVisualStyleBackColor = True
        '
        'chkDupla
        '
        Me.chkDupla.AutoSize = True
        Me.chkDupla.Checked = True
        Me.chkDupla.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDupla.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDupla.Location = New System.Drawing.Point(670, 111)
        Me.chkDupla.Name = "chkDupla"
        Me.chkDupla.Size = New System.Drawing.Size(84, 19)
        Me.chkDupla.TabIndex = 35
        Me.chkDupla.Text = "Part. Dupla"
        Me.chkDupla.UseVisualStyleBackColor = True
        '
        'chkSimples
        '
        Me.chkSimples.AutoSize = True
        Me.chkSimples.Checked = True
        Me.chkSimples.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimples.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimples.Location = New System.Drawing.Point(570, 111)
        Me.chkSimples.Name = "chkSimples"
        Me.chkSimples.Size = New System.Drawing.Size(94, 19)
        Me.chkSimples.TabIndex = 34
        Me.chkSimples.Text = "Part. Simples"
        Me.chkSimples.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(530, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 15)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Tipo:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 15)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Origem:"
        '
        'txtDescricaoLote
        '
        Me.txtDescricaoLote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricaoLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoLote.Location = New System.Drawing.Point(654, 79)
        Me.txtDescricaoLote.Name = "txtDescricaoLote"
        Me.txtDescricaoLote.ReadOnly = True
        Me.txtDescricaoLote.Size = New System.Drawing.Size(100, 23)
        Me.txtDescricaoLote.TabIndex = 27
        '
        'btLimparLote
        '
        Me.btLimparLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparLote.Image = My.Resources.Resources.remove1
        Me.btLimparLote.Location = New System.Drawing.Point(625, 79)
        Me.btLimparLote.Name = "btLimparLote"
        Me.btLimparLote.Size = New System.Drawing.Size(23, 23)
        Me.btLimparLote.TabIndex = 26
        Me.btLimparLote.TabStop = False
        Me.btLimparLote.UseVisualStyleBackColor = True
        '
        'btPesqLote
        '
        Me.btPesqLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqLote.Image = My.Resources.Resources.search1
        Me.btPesqLote.Location = New System.Drawing.Point(602, 79)
        Me.btPesqLote.Name = "btPesqLote"
        Me.btPesqLote.Size = New System.Drawing.Size(23, 23)
        Me.btPesqLote.TabIndex = 25
        Me.btPesqLote.TabStop = False
        Me.btPesqLote.UseVisualStyleBackColor = True
        '
        'txtCodigoLote
        '
        Me.txtCodigoLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoLote.Location = New System.Drawing.Point(546, 79)
        Me.txtCodigoLote.Name = "txtCodigoLote"
        Me.txtCodigoLote.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoLote.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(507, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 15)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Lote:"
        '
        'btLimparContaFinal
        '
        Me.btLimparContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparContaFinal.Image = My.Resources.Resources.remove1
        Me.btLimparContaFinal.Location = New System.Drawing.Point(478, 80)
        Me.btLimparContaFinal.Name = "btLimparContaFinal"
        Me.btLimparContaFinal.Size = New System.Drawing.Size(23, 23)
        Me.btLimparContaFinal.TabIndex = 22
        Me.btLimparContaFinal.TabStop = False
        Me.btLimparContaFinal.UseVisualStyleBackColor = True
        '
        'btPesqContaFinal
        '
        Me.btPesqContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqContaFinal.Image = My.Resources.Resources.search1
        Me.btPesqContaFinal.Location = New System.Drawing.Point(455, 80)
        Me.btPesqContaFinal.Name = "btPesqContaFinal"
        Me.btPesqContaFinal.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaFinal.TabIndex = 21
        Me.btPesqContaFinal.TabStop = False
        Me.btPesqContaFinal.UseVisualStyleBackColor = True
        '
        'btLimparContaInicial
        '
        Me.btLimparContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparContaInicial.Image = My.Resources.Resources.remove1
        Me.btLimparContaInicial.Location = New System.Drawing.Point(251, 80)
        Me.btLimparContaInicial.Name = "btLimparContaInicial"
        Me.btLimparContaInicial.Size = New System.Drawing.Size(23, 23)
        Me.btLimparContaInicial.TabIndex = 18
        Me.btLimparContaInicial.TabStop = False
        Me.btLimparContaInicial.UseVisualStyleBackColor = True
        '
        'btPesqContaInicial
        '
        Me.btPesqContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqContaInicial.Image = My.Resources.Resources.search1
        Me.btPesqContaInicial.Location = New System.Drawing.Point(228, 80)
        Me.btPesqContaInicial.Name = "btPesqContaInicial"
        Me.btPesqContaInicial.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaInicial.TabIndex = 17
        Me.btPesqContaInicial.TabStop = False
        Me.btPesqContaInicial.UseVisualStyleBackColor = True
        '
        'txtValorInicial
        '
        Me.txtValorInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorInicial.Location = New System.Drawing.Point(497, 22)
        Me.txtValorInicial.Name = "txtValorInicial"
        Me.txtValorInicial.Size = New System.Drawing.Size(73, 23)
        Me.txtValorInicial.TabIndex = 7
        Me.txtValorInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(424, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Valor entre:"
        '
        'txtContaFinal
        '
        Me.txtContaFinal.AccessibleDescription = "Conta"
        Me.txtContaFinal.AccessibleName = "Conta"
        Me.txtContaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaFinal.Location = New System.Drawing.Point(299, 80)
        Me.txtContaFinal.Name = "txtContaFinal"
        Me.txtContaFinal.Size = New System.Drawing.Size(150, 23)
        Me.txtContaFinal.TabIndex = 20
        Me.txtContaFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(280, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 15)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "à"
        '
        'txtContaInicial
        '
        Me.txtContaInicial.AccessibleDescription = "Conta"
        Me.txtContaInicial.AccessibleName = "Conta"
        Me.txtContaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaInicial.Location = New System.Drawing.Point(72, 80)
        Me.txtContaInicial.Name = "txtContaInicial"
        Me.txtContaInicial.Size = New System.Drawing.Size(150, 23)
        Me.txtContaInicial.TabIndex = 16
        Me.txtContaInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 15)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Contas:"
        '
        'dtpFinal
        '
        Me.dtpFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFinal.Location = New System.Drawing.Point(323, 22)
        Me.dtpFinal.Name = "dtpFinal"
        Me.dtpFinal.Size = New System.Drawing.Size(95, 23)
        Me.dtpFinal.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(304, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "à"
        '
        'dtpInicial
        '
        Me.dtpInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicial.Location = New System.Drawing.Point(201, 22)
        Me.dtpInicial.Name = "dtpInicial"
        Me.dtpInicial.Size = New System.Drawing.Size(95, 23)
        Me.dtpInicial.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(128, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Período de:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(72, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'lvResultado
        '
        Me.lvResultado.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvResultado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader13, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lvResultado.FullRowSelect = True
        Me.lvResultado.Location = New System.Drawing.Point(7, 6)
        Me.lvResultado.Name = "lvResultado"
        Me.lvResultado.Size = New System.Drawing.Size(739, 259)
        Me.lvResultado.TabIndex = 7
        Me.lvResultado.UseCompatibleStateImageBehavior = False
        Me.lvResultado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Código"
        Me.ColumnHeader1.Width = 85
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Part."
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Lote"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Data"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 85
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Conta"
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Descrição Conta"
        Me.ColumnHeader13.Width = 160
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Valor"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 85
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "D/C"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 40
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Cód HP"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Descrição HP"
        Me.ColumnHeader9.Width = 150
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Origem"
        Me.ColumnHeader10.Width = 150
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Tipo"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "id_diario_det"
        Me.ColumnHeader12.Width = 0
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 235)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(760, 301)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvResultado)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(752, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Lançamentos"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lbAviso)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(752, 273)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Avisos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lbAviso
        '
        Me.lbAviso.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAviso.FormattingEnabled = True
        Me.lbAviso.ItemHeight = 15
        Me.lbAviso.Location = New System.Drawing.Point(7, 6)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(739, 259)
        Me.lbAviso.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btPesquisar, Me.ToolStripSeparator1, Me.btExportar, Me.btSoma, Me.ToolStripSeparator2, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 54)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btNovo
        '
        Me.btNovo.Image = My.Resources.Resources.add
        Me.btNovo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Size = New System.Drawing.Size(40, 51)
        Me.btNovo.Text = "&Novo"
        Me.btNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'btExportar
        '
        Me.btExportar.Enabled = False
        Me.btExportar.Image = My.Resources.Resources.Excel_icon
        Me.btExportar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btExportar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExportar.Name = "btExportar"
        Me.btExportar.Size = New System.Drawing.Size(54, 51)
        Me.btExportar.Text = "&Exportar"
        Me.btExportar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btSoma
        '
        Me.btSoma.Enabled = False
        Me.btSoma.Image = CType(resources.GetObject("btSoma.Image"), System.Drawing.Image)
        Me.btSoma.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSoma.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSoma.Name = "btSoma"
        Me.btSoma.Size = New System.Drawing.Size(45, 51)
        Me.btSoma.Text = "&Somar"
        Me.btSoma.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 54)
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
        'frmLocalizarLancto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmLocalizarLancto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Localizar Lançamento"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtValorInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtContaFinal As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtContaInicial As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btLimparContaFinal As System.Windows.Forms.Button
    Friend WithEvents btPesqContaFinal As System.Windows.Forms.Button
    Friend WithEvents btLimparContaInicial As System.Windows.Forms.Button
    Friend WithEvents btPesqContaInicial As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoLote As System.Windows.Forms.TextBox
    Friend WithEvents btLimparLote As System.Windows.Forms.Button
    Friend WithEvents btPesqLote As System.Windows.Forms.Button
    Friend WithEvents txtCodigoLote As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btExportar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTotalDebito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTotalCredito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtHistorico As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkFiscal As System.Windows.Forms.CheckBox
    Friend WithEvents chkSocietario As System.Windows.Forms.CheckBox
    Friend WithEvents chkRegulatorio As System.Windows.Forms.CheckBox
    Friend WithEvents chkDupla As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimples As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lvResultado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblNumeroRegistro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btSoma As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbOrigem As System.Windows.Forms.ComboBox
    Friend WithEvents txtValorFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbBuscarDebCredito As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkAproximadamente As System.Windows.Forms.CheckBox
    Friend WithEvents chkFiscal2 As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lbAviso As System.Windows.Forms.ListBox
    Friend WithEvents lblAviso As System.Windows.Forms.ToolStripStatusLabel
End Class
