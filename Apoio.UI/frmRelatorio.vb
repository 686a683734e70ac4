Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms

''' <summary>Janela de visualização dos relatórios (cryRpt).</summary>
Public Class frmRelatorio
    Inherits Form

    ''' <summary>
    ''' Set by the caller before the form loads; Load hands it to the viewer.
    ''' </summary>
    Public cryRpt As ReportDocument
    Public WithEvents crvRelatorio As New CrystalReportViewer

    Public Sub New()
        Me.Text = "Relatório"
        Me.ClientSize = New Size(900, 600)
        ' Opens maximized; ClientSize is the size used when the user restores the window.
        Me.WindowState = FormWindowState.Maximized
        crvRelatorio.Dock = DockStyle.Fill
        Me.Controls.Add(crvRelatorio)
    End Sub

    Private Sub frmRelatorio_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        crvRelatorio.ReportSource = cryRpt
    End Sub

End Class
