<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelecionarRegional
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelecionarRegional))
    Me.imgListRegional = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolStrip1 = New ToolStripEx()
    Me.btSelecionar = New System.Windows.Forms.ToolStripButton()
    Me.btFechar = New System.Windows.Forms.ToolStripButton()
    Me.lvEmpresas = New System.Windows.Forms.ListView()
    Me.imgListEmpresa = New System.Windows.Forms.ImageList(Me.components)
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.ToolStrip1.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'imgListRegional
    '
    Me.imgListRegional.ImageStream = CType(resources.GetObject("imgListRegional.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imgListRegional.TransparentColor = System.Drawing.Color.Transparent
    Me.imgListRegional.Images.SetKeyName(0, "next.png")
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btSelecionar, Me.btFechar})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(411, 54)
    Me.ToolStrip1.TabIndex = 2
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'btSelecionar
    '
    Me.btSelecionar.Enabled = False
    Me.btSelecionar.Image = CType(resources.GetObject("btSelecionar.Image"), System.Drawing.Image)
    Me.btSelecionar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.btSelecionar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btSelecionar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btSelecionar.Name = "btSelecionar"
    Me.btSelecionar.Size = New System.Drawing.Size(65, 51)
    Me.btSelecionar.Text = "S&elecionar"
    Me.btSelecionar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btSelecionar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'btFechar
    '
    Me.btFechar.Image = CType(resources.GetObject("btFechar.Image"), System.Drawing.Image)
    Me.btFechar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btFechar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btFechar.Name = "btFechar"
    Me.btFechar.Size = New System.Drawing.Size(46, 51)
    Me.btFechar.Text = "&Fechar"
    Me.btFechar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'lvEmpresas
    '
    Me.lvEmpresas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lvEmpresas.HideSelection = False
    Me.lvEmpresas.LargeImageList = Me.imgListEmpresa
    Me.lvEmpresas.Location = New System.Drawing.Point(18, 22)
    Me.lvEmpresas.MultiSelect = False
    Me.lvEmpresas.Name = "lvEmpresas"
    Me.lvEmpresas.Size = New System.Drawing.Size(351, 182)
    Me.lvEmpresas.TabIndex = 0
    Me.lvEmpresas.UseCompatibleStateImageBehavior = False
    '
    'imgListEmpresa
    '
    Me.imgListEmpresa.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
    Me.imgListEmpresa.ImageSize = New System.Drawing.Size(48, 48)
    Me.imgListEmpresa.TransparentColor = System.Drawing.Color.Transparent
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.lvEmpresas)
    Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
    Me.GroupBox1.Size = New System.Drawing.Size(387, 214)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Empresas"
    '
    'frmSelecionarRegional
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(411, 283)
    Me.ControlBox = False
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.Name = "frmSelecionarRegional"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Seleção de Empresa"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ToolStrip1 As CTB.NET.ToolStripEx
  Friend WithEvents btSelecionar As System.Windows.Forms.ToolStripButton
  Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
  Friend WithEvents lvEmpresas As System.Windows.Forms.ListView
  Friend WithEvents imgListEmpresa As System.Windows.Forms.ImageList
  Friend WithEvents imgListRegional As System.Windows.Forms.ImageList
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
