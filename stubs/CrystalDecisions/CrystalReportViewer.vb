' Stand-in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms.CrystalReportViewer).
' It does not render the report layout: it shows, plainly, what the program handed the ReportDocument
' stand-in: the report's title and file, its parameter values, each sub-report's rows and parameters
' (the header cab_retrato.rpt), and the main data rows in a read-only grid with their count.

Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine

Namespace Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private mReportSource As Object
        Private ReadOnly lblTitulo As New Label()
        Private ReadOnly txtCabecalho As New TextBox()
        Private ReadOnly lblRegistros As New Label()
        Private WithEvents dgvDados As New DataGridView()

        Public Sub New()
            lblTitulo.Name = "lblTitulo"
            lblTitulo.Dock = DockStyle.Top
            lblTitulo.Height = 28
            lblTitulo.TextAlign = ContentAlignment.MiddleLeft
            lblTitulo.Font = New Font(Me.Font.FontFamily, 12, FontStyle.Bold)

            txtCabecalho.Name = "txtCabecalho"
            txtCabecalho.Dock = DockStyle.Top
            txtCabecalho.Multiline = True
            txtCabecalho.ReadOnly = True
            txtCabecalho.ScrollBars = ScrollBars.Vertical
            txtCabecalho.WordWrap = True

            lblRegistros.Name = "lblRegistros"
            lblRegistros.Dock = DockStyle.Top
            lblRegistros.Height = 22
            lblRegistros.TextAlign = ContentAlignment.MiddleLeft

            dgvDados.Name = "dgvDados"
            dgvDados.Dock = DockStyle.Fill
            dgvDados.ReadOnly = True
            dgvDados.AllowUserToAddRows = False
            dgvDados.AllowUserToDeleteRows = False
            dgvDados.RowHeadersVisible = False
            dgvDados.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            ' Docking goes from the last control added to the first: the grid fills what the others leave.
            Me.Controls.Add(dgvDados)
            Me.Controls.Add(lblRegistros)
            Me.Controls.Add(txtCabecalho)
            Me.Controls.Add(lblTitulo)
            Me.Size = New Size(640, 480)
            Mostrar()
        End Sub

        ' Mono sizes the columns before the cells are formatted; they are sized again once bound.
        Private Sub dgvDados_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles dgvDados.DataBindingComplete
            dgvDados.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        ''' <summary>The ReportDocument to show.</summary>
        Public Property ReportSource As Object
            Get
                Return mReportSource
            End Get
            Set(ByVal value As Object)
                mReportSource = value
                Mostrar()
            End Set
        End Property

        Private Sub Mostrar()
            ' Anything that is not a ReportDocument, including a report file path string, which
            ' the real viewer accepts and loads, is shown here as no report.
            Dim rpt As ReportDocument = TryCast(mReportSource, ReportDocument)
            If rpt Is Nothing Then
                lblTitulo.Text = "(nenhum relatório)"
                txtCabecalho.Text = ""
                lblRegistros.Text = ""
                dgvDados.DataSource = Nothing
                Exit Sub
            End If

            lblTitulo.Text = rpt.Titulo

            Dim texto As New StringBuilder()
            texto.AppendLine("Arquivo: " & rpt.FileName)
            If rpt.Parametros.Count > 0 Then texto.AppendLine("Parâmetros: " & TextoParametros(rpt))
            For Each subRpt As ReportDocument In rpt.Subreports
                texto.AppendLine("Sub-relatório " & subRpt.Name & ":")
                If subRpt.Dados IsNot Nothing Then
                    For Each linha As DataRow In subRpt.Dados.Rows
                        Dim campos As New List(Of String)
                        For Each coluna As DataColumn In subRpt.Dados.Columns
                            campos.Add(coluna.ColumnName & ": " & TextoValor(linha(coluna)))
                        Next
                        texto.AppendLine("    " & String.Join("; ", campos))
                    Next
                End If
                If subRpt.Parametros.Count > 0 Then texto.AppendLine("    Parâmetros: " & TextoParametros(subRpt))
            Next
            txtCabecalho.Text = texto.ToString.TrimEnd()
            Dim intLinhas As Integer = Math.Min(Math.Max(txtCabecalho.Lines.Length, 1), 10)
            txtCabecalho.Height = (intLinhas + 1) * txtCabecalho.Font.Height

            If rpt.Dados Is Nothing Then
                lblRegistros.Text = "Sem fonte de dados"
                dgvDados.DataSource = Nothing
            Else
                lblRegistros.Text = rpt.Dados.Rows.Count & " registro(s)"
                dgvDados.DataSource = rpt.Dados
            End If
        End Sub

        Private Shared Function TextoParametros(ByVal rpt As ReportDocument) As String
            Return String.Join("; ", rpt.Parametros.Select(Function(p) p.Key & " = " & TextoValor(p.Value)))
        End Function

        Private Shared Function TextoValor(ByVal valor As Object) As String
            If valor Is Nothing OrElse valor Is DBNull.Value Then Return ""
            Return valor.ToString
        End Function

    End Class

End Namespace
