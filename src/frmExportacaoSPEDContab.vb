' Declares the controls and private state of a form that exports accounting data to a SPED text
' file. The user picks a date range, file type, bookkeeping option, accountant and director
' details and a list of accounts, and a status area shows progress. Private fields hold the output
' writer, the target file name and folder, line counts per block and error flags, so the form's
' methods share them during one export. The constructor builds the controls, and Dispose releases
' the designer components before the base form.
Imports System.IO
Imports ADODB
Imports CTB.NET.Module1

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStrip1 As ToolStripEx
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btProcessar As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cbTipoArquivo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Despite its name, this is a FolderBrowserDialog, so the user chooses a folder rather than a
    ''' file name.
    ''' </summary>
    Friend WithEvents sfd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents dtpDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents gbxInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblProgresso As System.Windows.Forms.Label
    Friend WithEvents lblPerc As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCrcContador As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCpfContador As System.Windows.Forms.TextBox
    Friend WithEvents txtNomeContador As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCpfDiretor As System.Windows.Forms.TextBox
    Friend WithEvents txtNomeDiretor As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtContrapartidaExpurgo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtNumeroLivro As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btCriarIndex As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbApuracao As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSocietario As System.Windows.Forms.RadioButton
    Friend WithEvents rbRegulatorio As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtContaFCONT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lvConta As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btExcluir As System.Windows.Forms.Button
    Friend WithEvents btAjuste As System.Windows.Forms.ToolStripButton
    Friend WithEvents btAnalisarContas As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtpValidadeCRC As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNrControle As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' Variável de controle de layout do arquivo texto gerado para o sped
    ''' </summary>
    Private lstrLayout As String = ""
    ''' <summary>
    ''' Kept at form level so the writer stays open while one export writes its blocks across
    ''' several methods.
    ''' </summary>
    Private arquivo As IO.StreamWriter
    Private nomeArquivo As String = ""
    Private caminhoArquivo As String = ""
    ''' <summary>
    ''' Field initializers run each time a form instance is created, before the constructor body
    ''' calls InitializeComponent, so this configuration value is read once per form. CStr turns
    ''' whatever GetConfig returns into a String.
    ''' </summary>
    Private integracaoContabil As String = CStr(Modulos.classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, ""))
    Private pstrMsgImportacao As String = ""
    ''' <summary>
    ''' These counters start at zero only when the form is created; a later export from the same
    ''' instance starts from whatever the earlier run left.
    ''' </summary>
    Private pintQtdlinhasBloco0 As Integer = 0
    Private pintQtdlinhasBlocoI As Integer = 0
    Private pintQtdlinhasBlocoJ As Integer = 0
    Private pintQtdlinhasBlocoM As Integer = 0
    Private pintQtdlinhasBloco9 As Integer = 0

    Private pContasSemReceita As String = ""
    ''' <summary>
    ''' Both flags start False, so a run with no errors leaves them False.
    ''' </summary>
    Private pErrosI050 As Boolean = False
    Private pErrosI051 As Boolean = False
    Private pTipoArquivo As String = ""
    Private pVersaoArquivo As String = ""
    Private strBD_Contabil As String = ""

    ''' <summary>
    ''' InitializeComponent creates and places the controls declared above; until it runs, every
    ''' WithEvents field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' disposing is False when the finalizer calls this, and then managed objects must not
            ' be touched. components is Nothing when no designer component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
