Imports System.IO
Imports System.Text

''' <summary>
''' Mostra o arquivo de log de uma importação (frmImportacaoPlanoConta abre esta janela quando a
''' importação teve erros). O arquivo é lido com a mesma codificação com que foi gravado.
''' </summary>
Public Class frmLog

    Private strArquivoLog As String

    Public Sub New(ByVal strCaminhoLog As String)
        InitializeComponent()
        strArquivoLog = strCaminhoLog
    End Sub

    Private Sub frmLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Log da Importação - " & strArquivoLog
        If File.Exists(strArquivoLog) Then
            Me.txtLog.Text = File.ReadAllText(strArquivoLog, Encoding.Default)
        Else
            Me.txtLog.Text = "Arquivo de log não encontrado: " & strArquivoLog
        End If
        Me.txtLog.SelectionStart = 0
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmLog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        End If
    End Sub

    Private Sub frmLog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

End Class
