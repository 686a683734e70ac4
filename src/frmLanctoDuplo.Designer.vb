<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanctoDuplo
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
        Me.btNovo = New System.Windows.Forms.ToolStripButton
        Me.btSalvar = New System.Windows.Forms.ToolStripButton
        Me.btExcluir = New System.Windows.Forms.ToolStripButton
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btFechar = New System.Windows.Forms.ToolStripButton
        Me.grpDadosGerais = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCodigo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbOrigem = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.rbRegulatorio = New System.Windows.Forms.RadioButton
        Me.rbSocietario = New System.Windows.Forms.RadioButton
        Me.rbFiscal = New System.Windows.Forms.RadioButton
        Me.rbFiscal2 = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpData = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCodigoLote = New System.Windows.Forms.TextBox
        Me.txtCodigoStringLote = New System.Windows.Forms.TextBox
        Me.btPesqLote = New System.Windows.Forms.Button
        Me.btLimparLote = New System.Windows.Forms.Button
        Me.txtDescricaoLote = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtValor = New System.Windows.Forms.TextBox
        Me.grpDebito = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtContaDebito = New System.Windows.Forms.MaskedTextBox
        Me.btPesqContaDebito = New System.Windows.Forms.Button
        Me.txtDescricaoContaDebito = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtCodigoHistoricoDeb = New System.Windows.Forms.TextBox
        Me.btPesqHistoricoDeb = New System.Windows.Forms.Button
        Me.txtDescricaoHistoricoDeb = New System.Windows.Forms.TextBox
        Me.grpCredito = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtContaCredito = New System.Windows.Forms.MaskedTextBox
        Me.btPesqContaCredito = New System.Windows.Forms.Button
        Me.txtDescricaoContaCredito = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtCodigoHistoricoCred = New System.Windows.Forms.TextBox
        Me.btPesqHistoricoCred = New System.Windows.Forms.Button
        Me.txtDescricaoHistoricoCred = New System.Windows.Forms.TextBox
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox
        Me.ToolStrip1.SuspendLayout()
        Me.grpDadosGerais.SuspendLayout()
        Me.grpDebito.SuspendLayout()
        Me.grpCredito.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.ToolStripSeparator1, Me.btFechar})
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
        'grpDadosGerais
        '
        Me.grpDadosGerais.Controls.Add(Me.Label1)
        Me.grpDadosGerais.Controls.Add(Me.txtCodigo)
        Me.grpDadosGerais.Controls.Add(Me.Label2)
        Me.grpDadosGerais.Controls.Add(Me.cmbOrigem)
        Me.grpDadosGerais.Controls.Add(Me.Label5)
        Me.grpDadosGerais.Controls.Add(Me.rbRegulatorio)
        Me.grpDadosGerais.Controls.Add(Me.rbSocietario)
        Me.grpDadosGerais.Controls.Add(Me.rbFiscal)
        Me.grpDadosGerais.Controls.Add(Me.rbFiscal2)
        Me.grpDadosGerais.Controls.Add(Me.Label4)
        Me.grpDadosGerais.Controls.Add(Me.dtpData)
        Me.grpDadosGerais.Controls.Add(Me.Label3)
        Me.grpDadosGerais.Controls.Add(Me.txtCodigoLote)
        Me.grpDadosGerais.Controls.Add(Me.txtCodigoStringLote)
        Me.grpDadosGerais.Controls.Add(Me.btPesqLote)
        Me.grpDadosGerais.Controls.Add(Me.btLimparLote)
        Me.grpDadosGerais.Controls.Add(Me.txtDescricaoLote)
        Me.grpDadosGerais.Controls.Add(Me.Label6)
        Me.grpDadosGerais.Controls.Add(Me.txtValor)
        Me.grpDadosGerais.Location = New System.Drawing.Point(12, 57)
        Me.grpDadosGerais.Name = "grpDadosGerais"
        Me.grpDadosGerais.Size = New System.Drawing.Size(701, 113)
        Me.grpDadosGerais.TabIndex = 0
        Me.grpDadosGerais.TabStop = False
        Me.grpDadosGerais.Text = "Dados Gerais"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(67, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(123, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Origem:"
        '
        'cmbOrigem
        '
        Me.cmbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigem.Enabled = False
        Me.cmbOrigem.FormattingEnabled = True
        Me.cmbOrigem.Items.AddRange(New Object() {"000 - Lançamento Manual", "001 - Financeiro ", "002 - Fat-T (Faturamento)", "003 - Fat-T (Arrecadação)", "004 - Vida", "005 - Imob", "006 - Almox", "997 - Imp Outros Sistemas", "998 - Transf para Atividades", "999 - Ficha de Lançamento"})
        Me.cmbOrigem.Location = New System.Drawing.Point(179, 22)
        Me.cmbOrigem.Name = "cmbOrigem"
        Me.cmbOrigem.Size = New System.Drawing.Size(174, 23)
        Me.cmbOrigem.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(359, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Tipo:"
        '
        'rbRegulatorio
        '
        Me.rbRegulatorio.AutoSize = True
        Me.rbRegulatorio.Checked = True
        Me.rbRegulatorio.Location = New System.Drawing.Point(399, 23)
        Me.rbRegulatorio.Name = "rbRegulatorio"
        Me.rbRegulatorio.Size = New System.Drawing.Size(86, 19)
        Me.rbRegulatorio.TabIndex = 5
        Me.rbRegulatorio.TabStop = True
        Me.rbRegulatorio.Text = "Regulatório"
        Me.rbRegulatorio.UseVisualStyleBackColor = True
        '
        'rbSocietario
        '
        Me.rbSocietario.AutoSize = True
        Me.rbSocietario.Location = New System.Drawing.Point(491, 23)
        Me.rbSocietario.Name = "rbSocietario"
        Me.rbSocietario.Size = New System.Drawing.Size(77, 19)
        Me.rbSocietario.TabIndex = 6
        Me.rbSocietario.Text = "Societário"
        Me.rbSocietario.UseVisualStyleBackColor = True
        '
        'rbFiscal
        '
        Me.rbFiscal.AutoSize = True
        Me.rbFiscal.Location = New System.Drawing.Point(574, 23)
        Me.rbFiscal.Name = "rbFiscal"
        Me.rbFiscal.Size = New System.Drawing.Size(54, 19)
        Me.rbFiscal.TabIndex = 7
        Me.rbFiscal.Text = "Fiscal"
        Me.rbFiscal.UseVisualStyleBackColor = True
        '
        'rbFiscal2
        '
        Me.rbFiscal2.AutoSize = True
        Me.rbFiscal2.Location = New System.Drawing.Point(634, 23)
        Me.rbFiscal2.Name = "rbFiscal2"
        Me.rbFiscal2.Size = New System.Drawing.Size(63, 19)
        Me.rbFiscal2.TabIndex = 8
        Me.rbFiscal2.Text = "Fiscal 2"
        Me.rbFiscal2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Data:"
        '
        'dtpData
        '
        Me.dtpData.CustomFormat = "dd/MM/yyyy"
        Me.dtpData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpData.Location = New System.Drawing.Point(67, 51)
        Me.dtpData.Name = "dtpData"
        Me.dtpData.Size = New System.Drawing.Size(85, 23)
        Me.dtpData.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(158, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Lote:"
        '
        'txtCodigoLote
        '
        Me.txtCodigoLote.Location = New System.Drawing.Point(197, 51)
        Me.txtCodigoLote.Name = "txtCodigoLote"
        Me.txtCodigoLote.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoLote.TabIndex = 12
        '
        'txtCodigoStringLote
        '
        Me.txtCodigoStringLote.Location = New System.Drawing.Point(253, 51)
        Me.txtCodigoStringLote.Name = "txtCodigoStringLote"
        Me.txtCodigoStringLote.ReadOnly = True
        Me.txtCodigoStringLote.Size = New System.Drawing.Size(100, 23)
        Me.txtCodigoStringLote.TabIndex = 13
        Me.txtCodigoStringLote.TabStop = False
        '
        'btPesqLote
        '
        Me.btPesqLote.Image = My.Resources.Resources.search1
        Me.btPesqLote.Location = New System.Drawing.Point(359, 51)
        Me.btPesqLote.Name = "btPesqLote"
        Me.btPesqLote.Size = New System.Drawing.Size(23, 23)
        Me.btPesqLote.TabIndex = 14
        Me.btPesqLote.TabStop = False
        Me.btPesqLote.UseVisualStyleBackColor = True
        '
        'btLimparLote
        '
        Me.btLimparLote.Image = My.Resources.Resources.remove1
        Me.btLimparLote.Location = New System.Drawing.Point(382, 51)
        Me.btLimparLote.Name = "btLimparLote"
        Me.btLimparLote.Size = New System.Drawing.Size(23, 23)
        Me.btLimparLote.TabIndex = 15
        Me.btLimparLote.TabStop = False
        Me.btLimparLote.UseVisualStyleBackColor = True
        '
        'txtDescricaoLote
        '
        Me.txtDescricaoLote.Location = New System.Drawing.Point(411, 51)
        Me.txtDescricaoLote.Name = "txtDescricaoLote"
        Me.txtDescricaoLote.ReadOnly = True
        Me.txtDescricaoLote.Size = New System.Drawing.Size(284, 23)
        Me.txtDescricaoLote.TabIndex = 0
        Me.txtDescricaoLote.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(26, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 15)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Valor:"
        '
        'txtValor
        '
        Me.txtValor.AccessibleDescription = "Valor"
        Me.txtValor.Location = New System.Drawing.Point(67, 80)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(110, 23)
        Me.txtValor.TabIndex = 17
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpDebito
        '
        Me.grpDebito.Controls.Add(Me.Label7)
        Me.grpDebito.Controls.Add(Me.txtContaDebito)
        Me.grpDebito.Controls.Add(Me.btPesqContaDebito)
        Me.grpDebito.Controls.Add(Me.txtDescricaoContaDebito)
        Me.grpDebito.Controls.Add(Me.Label8)
        Me.grpDebito.Controls.Add(Me.txtCodigoHistoricoDeb)
        Me.grpDebito.Controls.Add(Me.btPesqHistoricoDeb)
        Me.grpDebito.Controls.Add(Me.txtDescricaoHistoricoDeb)
        Me.grpDebito.Location = New System.Drawing.Point(12, 176)
        Me.grpDebito.Name = "grpDebito"
        Me.grpDebito.Size = New System.Drawing.Size(701, 110)
        Me.grpDebito.TabIndex = 1
        Me.grpDebito.TabStop = False
        Me.grpDebito.Text = "Débito"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Conta:"
        '
        'txtContaDebito
        '
        Me.txtContaDebito.AccessibleDescription = "Conta de Débito"
        Me.txtContaDebito.Location = New System.Drawing.Point(67, 21)
        Me.txtContaDebito.Name = "txtContaDebito"
        Me.txtContaDebito.Size = New System.Drawing.Size(176, 23)
        Me.txtContaDebito.TabIndex = 1
        Me.txtContaDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btPesqContaDebito
        '
        Me.btPesqContaDebito.Image = My.Resources.Resources.search1
        Me.btPesqContaDebito.Location = New System.Drawing.Point(249, 21)
        Me.btPesqContaDebito.Name = "btPesqContaDebito"
        Me.btPesqContaDebito.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaDebito.TabIndex = 2
        Me.btPesqContaDebito.TabStop = False
        Me.btPesqContaDebito.UseVisualStyleBackColor = True
        '
        'txtDescricaoContaDebito
        '
        Me.txtDescricaoContaDebito.Location = New System.Drawing.Point(278, 21)
        Me.txtDescricaoContaDebito.Name = "txtDescricaoContaDebito"
        Me.txtDescricaoContaDebito.ReadOnly = True
        Me.txtDescricaoContaDebito.Size = New System.Drawing.Size(417, 23)
        Me.txtDescricaoContaDebito.TabIndex = 0
        Me.txtDescricaoContaDebito.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 15)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Histórico:"
        '
        'txtCodigoHistoricoDeb
        '
        Me.txtCodigoHistoricoDeb.Location = New System.Drawing.Point(67, 50)
        Me.txtCodigoHistoricoDeb.Name = "txtCodigoHistoricoDeb"
        Me.txtCodigoHistoricoDeb.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoHistoricoDeb.TabIndex = 4
        '
        'btPesqHistoricoDeb
        '
        Me.btPesqHistoricoDeb.Image = My.Resources.Resources.search1
        Me.btPesqHistoricoDeb.Location = New System.Drawing.Point(123, 50)
        Me.btPesqHistoricoDeb.Name = "btPesqHistoricoDeb"
        Me.btPesqHistoricoDeb.Size = New System.Drawing.Size(23, 23)
        Me.btPesqHistoricoDeb.TabIndex = 5
        Me.btPesqHistoricoDeb.TabStop = False
        Me.btPesqHistoricoDeb.UseVisualStyleBackColor = True
        '
        'txtDescricaoHistoricoDeb
        '
        Me.txtDescricaoHistoricoDeb.AccessibleDescription = "Histórico de Débito"
        Me.txtDescricaoHistoricoDeb.Location = New System.Drawing.Point(152, 50)
        Me.txtDescricaoHistoricoDeb.Multiline = True
        Me.txtDescricaoHistoricoDeb.Name = "txtDescricaoHistoricoDeb"
        Me.txtDescricaoHistoricoDeb.Size = New System.Drawing.Size(543, 50)
        Me.txtDescricaoHistoricoDeb.TabIndex = 6
        '
        'grpCredito
        '
        Me.grpCredito.Controls.Add(Me.Label9)
        Me.grpCredito.Controls.Add(Me.txtContaCredito)
        Me.grpCredito.Controls.Add(Me.btPesqContaCredito)
        Me.grpCredito.Controls.Add(Me.txtDescricaoContaCredito)
        Me.grpCredito.Controls.Add(Me.Label10)
        Me.grpCredito.Controls.Add(Me.txtCodigoHistoricoCred)
        Me.grpCredito.Controls.Add(Me.btPesqHistoricoCred)
        Me.grpCredito.Controls.Add(Me.txtDescricaoHistoricoCred)
        Me.grpCredito.Location = New System.Drawing.Point(12, 292)
        Me.grpCredito.Name = "grpCredito"
        Me.grpCredito.Size = New System.Drawing.Size(701, 110)
        Me.grpCredito.TabIndex = 2
        Me.grpCredito.TabStop = False
        Me.grpCredito.Text = "Crédito"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Conta:"
        '
        'txtContaCredito
        '
        Me.txtContaCredito.AccessibleDescription = "Conta de Crédito"
        Me.txtContaCredito.Location = New System.Drawing.Point(67, 21)
        Me.txtContaCredito.Name = "txtContaCredito"
        Me.txtContaCredito.Size = New System.Drawing.Size(176, 23)
        Me.txtContaCredito.TabIndex = 1
        Me.txtContaCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btPesqContaCredito
        '
        Me.btPesqContaCredito.Image = My.Resources.Resources.search1
        Me.btPesqContaCredito.Location = New System.Drawing.Point(249, 21)
        Me.btPesqContaCredito.Name = "btPesqContaCredito"
        Me.btPesqContaCredito.Size = New System.Drawing.Size(23, 23)
        Me.btPesqContaCredito.TabIndex = 2
        Me.btPesqContaCredito.TabStop = False
        Me.btPesqContaCredito.UseVisualStyleBackColor = True
        '
        'txtDescricaoContaCredito
        '
        Me.txtDescricaoContaCredito.Location = New System.Drawing.Point(278, 21)
        Me.txtDescricaoContaCredito.Name = "txtDescricaoContaCredito"
        Me.txtDescricaoContaCredito.ReadOnly = True
        Me.txtDescricaoContaCredito.Size = New System.Drawing.Size(417, 23)
        Me.txtDescricaoContaCredito.TabIndex = 0
        Me.txtDescricaoContaCredito.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(2, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 15)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Histórico:"
        '
        'txtCodigoHistoricoCred
        '
        Me.txtCodigoHistoricoCred.Location = New System.Drawing.Point(67, 50)
        Me.txtCodigoHistoricoCred.Name = "txtCodigoHistoricoCred"
        Me.txtCodigoHistoricoCred.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoHistoricoCred.TabIndex = 4
        '
        'btPesqHistoricoCred
        '
        Me.btPesqHistoricoCred.Image = My.Resources.Resources.search1
        Me.btPesqHistoricoCred.Location = New System.Drawing.Point(123, 50)
        Me.btPesqHistoricoCred.Name = "btPesqHistoricoCred"
        Me.btPesqHistoricoCred.Size = New System.Drawing.Size(23, 23)
        Me.btPesqHistoricoCred.TabIndex = 5
        Me.btPesqHistoricoCred.TabStop = False
        Me.btPesqHistoricoCred.UseVisualStyleBackColor = True
        '
        'txtDescricaoHistoricoCred
        '
        Me.txtDescricaoHistoricoCred.AccessibleDescription = "Histórico de Crédito"
        Me.txtDescricaoHistoricoCred.Location = New System.Drawing.Point(152, 50)
        Me.txtDescricaoHistoricoCred.Multiline = True
        Me.txtDescricaoHistoricoCred.Name = "txtDescricaoHistoricoCred"
        Me.txtDescricaoHistoricoCred.Size = New System.Drawing.Size(543, 50)
        Me.txtDescricaoHistoricoCred.TabIndex = 6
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
        'frmLanctoDuplo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 414)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.grpCredito)
        Me.Controls.Add(Me.grpDebito)
        Me.Controls.Add(Me.grpDadosGerais)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLanctoDuplo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lançamento partida Dupla"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDadosGerais.ResumeLayout(False)
        Me.grpDadosGerais.PerformLayout()
        Me.grpDebito.ResumeLayout(False)
        Me.grpDebito.PerformLayout()
        Me.grpCredito.ResumeLayout(False)
        Me.grpCredito.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpDadosGerais As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbOrigem As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbRegulatorio As System.Windows.Forms.RadioButton
    Friend WithEvents rbSocietario As System.Windows.Forms.RadioButton
    Friend WithEvents rbFiscal As System.Windows.Forms.RadioButton
    Friend WithEvents rbFiscal2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoLote As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoStringLote As System.Windows.Forms.TextBox
    Friend WithEvents btPesqLote As System.Windows.Forms.Button
    Friend WithEvents btLimparLote As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoLote As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents grpDebito As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtContaDebito As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btPesqContaDebito As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoContaDebito As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoHistoricoDeb As System.Windows.Forms.TextBox
    Friend WithEvents btPesqHistoricoDeb As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoHistoricoDeb As System.Windows.Forms.TextBox
    Friend WithEvents grpCredito As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtContaCredito As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btPesqContaCredito As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoContaCredito As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoHistoricoCred As System.Windows.Forms.TextBox
    Friend WithEvents btPesqHistoricoCred As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoHistoricoCred As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
End Class
