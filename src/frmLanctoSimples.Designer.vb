<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanctoSimples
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanctoSimples))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblImgStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblValorDebito = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblValorCredito = New System.Windows.Forms.ToolStripStatusLabel
        Me.grpDadosGerais = New System.Windows.Forms.GroupBox
        Me.rbFiscal2 = New System.Windows.Forms.RadioButton
        Me.rbFiscal = New System.Windows.Forms.RadioButton
        Me.txtCodigoStringLote = New System.Windows.Forms.TextBox
        Me.rbSocietario = New System.Windows.Forms.RadioButton
        Me.rbRegulatorio = New System.Windows.Forms.RadioButton
        Me.dtpData = New System.Windows.Forms.DateTimePicker
        Me.txtDescricaoLote = New System.Windows.Forms.TextBox
        Me.btLimparLote = New System.Windows.Forms.Button
        Me.btPesqLote = New System.Windows.Forms.Button
        Me.txtCodigoLote = New System.Windows.Forms.TextBox
        Me.cmbOrigem = New System.Windows.Forms.ComboBox
        Me.txtCodigo = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpLancamento = New System.Windows.Forms.GroupBox
        Me.txtConta = New System.Windows.Forms.MaskedTextBox
        Me.btDelLancto = New System.Windows.Forms.Button
        Me.btAddLancto = New System.Windows.Forms.Button
        Me.txtCodigoDet = New System.Windows.Forms.TextBox
        Me.txtValorCredito = New System.Windows.Forms.TextBox
        Me.txtValorDebito = New System.Windows.Forms.TextBox
        Me.chkManterHistorico = New System.Windows.Forms.CheckBox
        Me.txtDescricaoHistorico = New System.Windows.Forms.TextBox
        Me.btLimparHistorico = New System.Windows.Forms.Button
        Me.btPesqHistorico = New System.Windows.Forms.Button
        Me.txtCodigoHistorico = New System.Windows.Forms.TextBox
        Me.txtDescricaoConta = New System.Windows.Forms.TextBox
        Me.btLimparConta = New System.Windows.Forms.Button
        Me.btPesqConta = New System.Windows.Forms.Button
        Me.txtCodigoConta = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lvLancto = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New CTB.NET.ToolStripEx
        Me.btNovo = New System.Windows.Forms.ToolStripButton
        Me.btSalvar = New System.Windows.Forms.ToolStripButton
        Me.btExcluir = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btAnterior = New System.Windows.Forms.ToolStripButton
        Me.txtCodigoPesquisa = New System.Windows.Forms.ToolStripTextBox
        Me.btProximo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1.SuspendLayout()
        Me.grpDadosGerais.SuspendLayout()
        Me.grpLancamento.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblImgStatus, Me.lblValorDebito, Me.lblValorCredito})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 463)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(728, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblImgStatus
        '
        Me.lblImgStatus.Name = "lblImgStatus"
        Me.lblImgStatus.Size = New System.Drawing.Size(0, 17)
        '
        'lblValorDebito
        '
        Me.lblValorDebito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorDebito.Name = "lblValorDebito"
        Me.lblValorDebito.Size = New System.Drawing.Size(356, 17)
        Me.lblValorDebito.Spring = True
        Me.lblValorDebito.Text = "Valor de Débito (R$): 0,00"
        '
        'lblValorCredito
        '
        Me.lblValorCredito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorCredito.Name = "lblValorCredito"
        Me.lblValorCredito.Size = New System.Drawing.Size(356, 17)
        Me.lblValorCredito.Spring = True
        Me.lblValorCredito.Text = "Valor de Crédito (R$): 0,00"
        '
        'grpDadosGerais
        '
        Me.grpDadosGerais.Controls.Add(Me.rbFiscal2)
        Me.grpDadosGerais.Controls.Add(Me.rbFiscal)
        Me.grpDadosGerais.Controls.Add(Me.txtCodigoStringLote)
        Me.grpDadosGerais.Controls.Add(Me.rbSocietario)
        Me.grpDadosGerais.Controls.Add(Me.rbRegulatorio)
        Me.grpDadosGerais.Controls.Add(Me.dtpData)
        Me.grpDadosGerais.Controls.Add(Me.txtDescricaoLote)
        Me.grpDadosGerais.Controls.Add(Me.btLimparLote)
        Me.grpDadosGerais.Controls.Add(Me.btPesqLote)
        Me.grpDadosGerais.Controls.Add(Me.txtCodigoLote)
        Me.grpDadosGerais.Controls.Add(Me.cmbOrigem)
        Me.grpDadosGerais.Controls.Add(Me.txtCodigo)
        Me.grpDadosGerais.Controls.Add(Me.Label5)
        Me.grpDadosGerais.Controls.Add(Me.Label4)
        Me.grpDadosGerais.Controls.Add(Me.Label3)
        Me.grpDadosGerais.Controls.Add(Me.Label2)
        Me.grpDadosGerais.Controls.Add(Me.Label1)
        Me.grpDadosGerais.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDadosGerais.Location = New System.Drawing.Point(12, 57)
        Me.grpDadosGerais.Name = "grpDadosGerais"
        Me.grpDadosGerais.Size = New System.Drawing.Size(701, 84)
        Me.grpDadosGerais.TabIndex = 0
        Me.grpDadosGerais.TabStop = False
        Me.grpDadosGerais.Text = "Dados Gerais"
        '
        'rbFiscal2
        '
        Me.rbFiscal2.AutoSize = True
        Me.rbFiscal2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbFiscal2.Location = New System.Drawing.Point(634, 23)
        Me.rbFiscal2.Name = "rbFiscal2"
        Me.rbFiscal2.Size = New System.Drawing.Size(63, 19)
        Me.rbFiscal2.TabIndex = 8
        Me.rbFiscal2.TabStop = True
        Me.rbFiscal2.Text = "Fiscal 2"
        Me.rbFiscal2.UseVisualStyleBackColor = True
        '
        'rbFiscal
        '
        Me.rbFiscal.AutoSize = True
        Me.rbFiscal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbFiscal.Location = New System.Drawing.Point(574, 23)
        Me.rbFiscal.Name = "rbFiscal"
        Me.rbFiscal.Size = New System.Drawing.Size(54, 19)
        Me.rbFiscal.TabIndex = 7
        Me.rbFiscal.TabStop = True
        Me.rbFiscal.Text = "Fiscal"
        Me.rbFiscal.UseVisualStyleBackColor = True
        '
        'txtCodigoStringLote
        '
        Me.txtCodigoStringLote.AccessibleDescription = "Código do Lote"
        Me.txtCodigoStringLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoStringLote.Location = New System.Drawing.Point(253, 51)
        Me.txtCodigoStringLote.Name = "txtCodigoStringLote"
        Me.txtCodigoStringLote.Size = New System.Drawing.Size(100, 23)
        Me.txtCodigoStringLote.TabIndex = 13
        '
        'rbSocietario
        '
        Me.rbSocietario.AutoSize = True
        Me.rbSocietario.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSocietario.Location = New System.Drawing.Point(491, 23)
        Me.rbSocietario.Name = "rbSocietario"
        Me.rbSocietario.Size = New System.Drawing.Size(77, 19)
        Me.rbSocietario.TabIndex = 6
        Me.rbSocietario.TabStop = True
        Me.rbSocietario.Text = "Societário"
        Me.rbSocietario.UseVisualStyleBackColor = True
        '
        'rbRegulatorio
        '
        Me.rbRegulatorio.AutoSize = True
        Me.rbRegulatorio.Checked = True
        Me.rbRegulatorio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbRegulatorio.Location = New System.Drawing.Point(399, 23)
        Me.rbRegulatorio.Name = "rbRegulatorio"
        Me.rbRegulatorio.Size = New System.Drawing.Size(86, 19)
        Me.rbRegulatorio.TabIndex = 5
        Me.rbRegulatorio.TabStop = True
        Me.rbRegulatorio.Text = "Regulatório"
        Me.rbRegulatorio.UseVisualStyleBackColor = True
        '
        'dtpData
        '
        Me.dtpData.CustomFormat = "dd/MM/yyyy"
        Me.dtpData.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpData.Location = New System.Drawing.Point(67, 51)
        Me.dtpData.Name = "dtpData"
        Me.dtpData.Size = New System.Drawing.Size(85, 23)
        Me.dtpData.TabIndex = 10
        '
        'txtDescricaoLote
        '
        Me.txtDescricaoLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoLote.Location = New System.Drawing.Point(411, 51)
        Me.txtDescricaoLote.Name = "txtDescricaoLote"
        Me.txtDescricaoLote.ReadOnly = True
        Me.txtDescricaoLote.Size = New System.Drawing.Size(284, 23)
        Me.txtDescricaoLote.TabIndex = 0
        Me.txtDescricaoLote.TabStop = False
        '
        'btLimparLote
        '
        Me.btLimparLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparLote.Image = My.Resources.Resources.remove1
        Me.btLimparLote.Location = New System.Drawing.Point(382, 51)
        Me.btLimparLote.Name = "btLimparLote"
        Me.btLimparLote.Size = New System.Drawing.Size(23, 23)
        Me.btLimparLote.TabIndex = 15
        Me.btLimparLote.TabStop = False
        Me.btLimparLote.UseVisualStyleBackColor = True
        '
        'btPesqLote
        '
        Me.btPesqLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqLote.Image = My.Resources.Resources.search1
        Me.btPesqLote.Location = New System.Drawing.Point(359, 51)
        Me.btPesqLote.Name = "btPesqLote"
        Me.btPesqLote.Size = New System.Drawing.Size(23, 23)
        Me.btPesqLote.TabIndex = 14
        Me.btPesqLote.TabStop = False
        Me.btPesqLote.UseVisualStyleBackColor = True
        '
        'txtCodigoLote
        '
        Me.txtCodigoLote.AccessibleDescription = "Código do Lote"
        Me.txtCodigoLote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoLote.Location = New System.Drawing.Point(197, 51)
        Me.txtCodigoLote.Name = "txtCodigoLote"
        Me.txtCodigoLote.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoLote.TabIndex = 12
        '
        'cmbOrigem
        '
        Me.cmbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigem.Enabled = False
        Me.cmbOrigem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOrigem.FormattingEnabled = True
        Me.cmbOrigem.Items.AddRange(New Object() {"000 - Lançamento Manual", "001 - Financeiro ", "002 - Fat-T (Faturamento)", "003 - Fat-T (Arrecadação)", "004 - Vida", "005 - Imob", "006 - Almox", "997 - Imp Outros Sistemas", "998 - Transf para Atividades", "999 - Ficha de Lançamento"})
        Me.cmbOrigem.Location = New System.Drawing.Point(179, 22)
        Me.cmbOrigem.Name = "cmbOrigem"
        Me.cmbOrigem.Size = New System.Drawing.Size(174, 23)
        Me.cmbOrigem.TabIndex = 3
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(67, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(359, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Tipo:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Data:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(158, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Lote:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(123, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Origem:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'grpLancamento
        '
        Me.grpLancamento.Controls.Add(Me.txtConta)
        Me.grpLancamento.Controls.Add(Me.btDelLancto)
        Me.grpLancamento.Controls.Add(Me.btAddLancto)
        Me.grpLancamento.Controls.Add(Me.txtCodigoDet)
        Me.grpLancamento.Controls.Add(Me.txtValorCredito)
        Me.grpLancamento.Controls.Add(Me.txtValorDebito)
        Me.grpLancamento.Controls.Add(Me.chkManterHistorico)
        Me.grpLancamento.Controls.Add(Me.txtDescricaoHistorico)
        Me.grpLancamento.Controls.Add(Me.btLimparHistorico)
        Me.grpLancamento.Controls.Add(Me.btPesqHistorico)
        Me.grpLancamento.Controls.Add(Me.txtCodigoHistorico)
        Me.grpLancamento.Controls.Add(Me.txtDescricaoConta)
        Me.grpLancamento.Controls.Add(Me.btLimparConta)
        Me.grpLancamento.Controls.Add(Me.btPesqConta)
        Me.grpLancamento.Controls.Add(Me.txtCodigoConta)
        Me.grpLancamento.Controls.Add(Me.Label9)
        Me.grpLancamento.Controls.Add(Me.Label8)
        Me.grpLancamento.Controls.Add(Me.Label7)
        Me.grpLancamento.Controls.Add(Me.Label6)
        Me.grpLancamento.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLancamento.Location = New System.Drawing.Point(12, 147)
        Me.grpLancamento.Name = "grpLancamento"
        Me.grpLancamento.Size = New System.Drawing.Size(701, 137)
        Me.grpLancamento.TabIndex = 1
        Me.grpLancamento.TabStop = False
        Me.grpLancamento.Text = "Detalhes do Lançamento"
        '
        'txtConta
        '
        Me.txtConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConta.Location = New System.Drawing.Point(68, 21)
        Me.txtConta.Name = "txtConta"
        Me.txtConta.Size = New System.Drawing.Size(176, 23)
        Me.txtConta.TabIndex = 2
        Me.txtConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btDelLancto
        '
        Me.btDelLancto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDelLancto.Image = My.Resources.Resources.remove1
        Me.btDelLancto.Location = New System.Drawing.Point(672, 104)
        Me.btDelLancto.Name = "btDelLancto"
        Me.btDelLancto.Size = New System.Drawing.Size(23, 23)
        Me.btDelLancto.TabIndex = 17
        Me.btDelLancto.UseVisualStyleBackColor = True
        '
        'btAddLancto
        '
        Me.btAddLancto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAddLancto.Image = My.Resources.Resources.add1
        Me.btAddLancto.Location = New System.Drawing.Point(649, 104)
        Me.btAddLancto.Name = "btAddLancto"
        Me.btAddLancto.Size = New System.Drawing.Size(23, 23)
        Me.btAddLancto.TabIndex = 16
        Me.btAddLancto.UseVisualStyleBackColor = True
        '
        'txtCodigoDet
        '
        Me.txtCodigoDet.Enabled = False
        Me.txtCodigoDet.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoDet.Location = New System.Drawing.Point(593, 104)
        Me.txtCodigoDet.Name = "txtCodigoDet"
        Me.txtCodigoDet.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoDet.TabIndex = 15
        Me.txtCodigoDet.Visible = False
        '
        'txtValorCredito
        '
        Me.txtValorCredito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCredito.Location = New System.Drawing.Point(214, 105)
        Me.txtValorCredito.Name = "txtValorCredito"
        Me.txtValorCredito.Size = New System.Drawing.Size(85, 23)
        Me.txtValorCredito.TabIndex = 14
        Me.txtValorCredito.Text = "0,00"
        Me.txtValorCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorDebito
        '
        Me.txtValorDebito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorDebito.Location = New System.Drawing.Point(68, 105)
        Me.txtValorDebito.Name = "txtValorDebito"
        Me.txtValorDebito.Size = New System.Drawing.Size(85, 23)
        Me.txtValorDebito.TabIndex = 12
        Me.txtValorDebito.Text = "0,00"
        Me.txtValorDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkManterHistorico
        '
        Me.chkManterHistorico.AutoSize = True
        Me.chkManterHistorico.Checked = True
        Me.chkManterHistorico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkManterHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkManterHistorico.Location = New System.Drawing.Point(68, 80)
        Me.chkManterHistorico.Name = "chkManterHistorico"
        Me.chkManterHistorico.Size = New System.Drawing.Size(91, 19)
        Me.chkManterHistorico.TabIndex = 8
        Me.chkManterHistorico.Text = "Manter Hist."
        Me.chkManterHistorico.UseVisualStyleBackColor = True
        '
        'txtDescricaoHistorico
        '
        Me.txtDescricaoHistorico.AccessibleDescription = "Histórico"
        Me.txtDescricaoHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoHistorico.Location = New System.Drawing.Point(176, 52)
        Me.txtDescricaoHistorico.Multiline = True
        Me.txtDescricaoHistorico.Name = "txtDescricaoHistorico"
        Me.txtDescricaoHistorico.Size = New System.Drawing.Size(519, 47)
        Me.txtDescricaoHistorico.TabIndex = 10
        '
        'btLimparHistorico
        '
        Me.btLimparHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparHistorico.Image = My.Resources.Resources.remove1
        Me.btLimparHistorico.Location = New System.Drawing.Point(147, 51)
        Me.btLimparHistorico.Name = "btLimparHistorico"
        Me.btLimparHistorico.Size = New System.Drawing.Size(23, 23)
        Me.btLimparHistorico.TabIndex = 9
        Me.btLimparHistorico.TabStop = False
        Me.btLimparHistorico.UseVisualStyleBackColor = True
        '
        'btPesqHistorico
        '
        Me.btPesqHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqHistorico.Image = My.Resources.Resources.search1
        Me.btPesqHistorico.Location = New System.Drawing.Point(124, 51)
        Me.btPesqHistorico.Name = "btPesqHistorico"
        Me.btPesqHistorico.Size = New System.Drawing.Size(23, 23)
        Me.btPesqHistorico.TabIndex = 8
        Me.btPesqHistorico.TabStop = False
        Me.btPesqHistorico.UseVisualStyleBackColor = True
        '
        'txtCodigoHistorico
        '
        Me.txtCodigoHistorico.AccessibleDescription = "Código do Histórico"
        Me.txtCodigoHistorico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoHistorico.Location = New System.Drawing.Point(68, 51)
        Me.txtCodigoHistorico.Name = "txtCodigoHistorico"
        Me.txtCodigoHistorico.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoHistorico.TabIndex = 7
        '
        'txtDescricaoConta
        '
        Me.txtDescricaoConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoConta.Location = New System.Drawing.Point(302, 22)
        Me.txtDescricaoConta.Name = "txtDescricaoConta"
        Me.txtDescricaoConta.ReadOnly = True
        Me.txtDescricaoConta.Size = New System.Drawing.Size(393, 23)
        Me.txtDescricaoConta.TabIndex = 5
        Me.txtDescricaoConta.TabStop = False
        '
        'btLimparConta
        '
        Me.btLimparConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparConta.Image = My.Resources.Resources.remove1
        Me.btLimparConta.Location = New System.Drawing.Point(273, 21)
        Me.btLimparConta.Name = "btLimparConta"
        Me.btLimparConta.Size = New System.Drawing.Size(23, 23)
        Me.btLimparConta.TabIndex = 4
        Me.btLimparConta.TabStop = False
        Me.btLimparConta.UseVisualStyleBackColor = True
        '
        'btPesqConta
        '
        Me.btPesqConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqConta.Image = My.Resources.Resources.search1
        Me.btPesqConta.Location = New System.Drawing.Point(250, 21)
        Me.btPesqConta.Name = "btPesqConta"
        Me.btPesqConta.Size = New System.Drawing.Size(23, 23)
        Me.btPesqConta.TabIndex = 3
        Me.btPesqConta.TabStop = False
        Me.btPesqConta.UseVisualStyleBackColor = True
        '
        'txtCodigoConta
        '
        Me.txtCodigoConta.AccessibleDescription = "Código da Conta"
        Me.txtCodigoConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoConta.Location = New System.Drawing.Point(68, 21)
        Me.txtCodigoConta.Name = "txtCodigoConta"
        Me.txtCodigoConta.ReadOnly = True
        Me.txtCodigoConta.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoConta.TabIndex = 1
        Me.txtCodigoConta.TabStop = False
        Me.txtCodigoConta.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(159, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 15)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Crédito:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 15)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Débito:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Histórico:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(20, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Conta:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lvLancto)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 290)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(701, 170)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Lançamentos"
        '
        'lvLancto
        '
        Me.lvLancto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvLancto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvLancto.FullRowSelect = True
        Me.lvLancto.Location = New System.Drawing.Point(7, 22)
        Me.lvLancto.MultiSelect = False
        Me.lvLancto.Name = "lvLancto"
        Me.lvLancto.Size = New System.Drawing.Size(686, 142)
        Me.lvLancto.TabIndex = 0
        Me.lvLancto.UseCompatibleStateImageBehavior = False
        Me.lvLancto.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Código Det"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Conta"
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Valor"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 85
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "D/C"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 50
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Cód HP"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Descrição Histórico"
        Me.ColumnHeader6.Width = 350
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Código Conta"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Descrição Conta"
        Me.ColumnHeader8.Width = 0
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(663, 12)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoPrincipal.TabIndex = 6
        Me.txtCodigoPrincipal.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "01.png")
        Me.ImageList1.Images.SetKeyName(1, "02.png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.ToolStripButton1, Me.btPesquisar, Me.ToolStripSeparator1, Me.btAnterior, Me.txtCodigoPesquisa, Me.btProximo, Me.ToolStripSeparator2, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(728, 54)
        Me.ToolStrip1.TabIndex = 4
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
        'btSalvar
        '
        Me.btSalvar.Image = My.Resources.Resources.accept
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(42, 51)
        Me.btSalvar.Text = "&Salvar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btExcluir
        '
        Me.btExcluir.Image = My.Resources.Resources.remove
        Me.btExcluir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExcluir.Name = "btExcluir"
        Me.btExcluir.Size = New System.Drawing.Size(45, 51)
        Me.btExcluir.Text = "&Excluir"
        Me.btExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = My.Resources.Resources.windows
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(46, 51)
        Me.ToolStripButton1.Text = "&Copiar"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'btAnterior
        '
        Me.btAnterior.Image = CType(resources.GetObject("btAnterior.Image"), System.Drawing.Image)
        Me.btAnterior.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btAnterior.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btAnterior.Name = "btAnterior"
        Me.btAnterior.Size = New System.Drawing.Size(54, 51)
        Me.btAnterior.Text = "&Anterior"
        Me.btAnterior.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btAnterior.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'txtCodigoPesquisa
        '
        Me.txtCodigoPesquisa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigoPesquisa.MaxLength = 6
        Me.txtCodigoPesquisa.Name = "txtCodigoPesquisa"
        Me.txtCodigoPesquisa.Size = New System.Drawing.Size(70, 54)
        Me.txtCodigoPesquisa.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btProximo
        '
        Me.btProximo.Image = CType(resources.GetObject("btProximo.Image"), System.Drawing.Image)
        Me.btProximo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btProximo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btProximo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btProximo.Name = "btProximo"
        Me.btProximo.Size = New System.Drawing.Size(55, 51)
        Me.btProximo.Text = "P&róximo"
        Me.btProximo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btProximo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'frmLanctoSimples
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 485)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpLancamento)
        Me.Controls.Add(Me.grpDadosGerais)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmLanctoSimples"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lançamento partida Simples"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.grpDadosGerais.ResumeLayout(False)
        Me.grpDadosGerais.PerformLayout()
        Me.grpLancamento.ResumeLayout(False)
        Me.grpLancamento.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpDadosGerais As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodigoLote As System.Windows.Forms.TextBox
    Friend WithEvents cmbOrigem As System.Windows.Forms.ComboBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpLancamento As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents btPesqLote As System.Windows.Forms.Button
    Friend WithEvents btLimparLote As System.Windows.Forms.Button
    Friend WithEvents rbSocietario As System.Windows.Forms.RadioButton
    Friend WithEvents rbRegulatorio As System.Windows.Forms.RadioButton
    Friend WithEvents dtpData As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDescricaoLote As System.Windows.Forms.TextBox
    Friend WithEvents btDelLancto As System.Windows.Forms.Button
    Friend WithEvents btAddLancto As System.Windows.Forms.Button
    Friend WithEvents txtCodigoDet As System.Windows.Forms.TextBox
    Friend WithEvents txtValorCredito As System.Windows.Forms.TextBox
    Friend WithEvents chkManterHistorico As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescricaoHistorico As System.Windows.Forms.TextBox
    Friend WithEvents btLimparHistorico As System.Windows.Forms.Button
    Friend WithEvents btPesqHistorico As System.Windows.Forms.Button
    Friend WithEvents txtCodigoHistorico As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricaoConta As System.Windows.Forms.TextBox
    Friend WithEvents btLimparConta As System.Windows.Forms.Button
    Friend WithEvents btPesqConta As System.Windows.Forms.Button
    Friend WithEvents txtCodigoConta As System.Windows.Forms.TextBox
    Friend WithEvents txtValorDebito As System.Windows.Forms.TextBox
    Friend WithEvents lvLancto As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtCodigoStringLote As System.Windows.Forms.TextBox
    Friend WithEvents lblImgStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblValorDebito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblValorCredito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtConta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents rbFiscal As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtCodigoPesquisa As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents rbFiscal2 As System.Windows.Forms.RadioButton
End Class
