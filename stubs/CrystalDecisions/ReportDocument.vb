' Stand-in for the Crystal Reports runtime for .NET (CrystalDecisions.CrystalReports.Engine.ReportDocument
' and its Subreports collection). The real engine is a renderer and is not rebuilt here: this class only
' keeps what the program hands it (the report file, the data source copied to a DataTable and the
' parameter values, for the report and for each sub-report) so that CrystalReportViewer can show it and
' the tests can read it.
'
' A report file (.rpt) is a small placeholder text file (UTF-8):
'   line 1                   the report's title
'   Subreport: <name>        zero or more lines, each naming a sub-report, in order (Subreports(0) is the first)
'   any other line           ignored
' Example:
'   Balancete Regulatório Mensal Padronizado
'   Subreport: cab_retrato.rpt

Imports System.IO

Namespace CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Private ReadOnly mSubreports As New Subreports()
        Private ReadOnly mParametros As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private mDados As DataTable
        Private mFileName As String = ""
        Private mTitulo As String = ""
        Private mName As String = ""

        Public Sub New()
        End Sub

        Friend Sub New(ByVal strNome As String)
            mName = strNome
            mTitulo = strNome
        End Sub

        ''' <summary>The path given to Load (as the program wrote it).</summary>
        Public ReadOnly Property FileName As String
            Get
                Return mFileName
            End Get
        End Property

        ''' <summary>The sub-report's name (e.g. "cab_retrato.rpt"); for a main report, its file name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return mName
            End Get
        End Property

        ''' <summary>The title read from the report file's first line.</summary>
        Public ReadOnly Property Titulo As String
            Get
                Return mTitulo
            End Get
        End Property

        ''' <summary>A copy of the rows last given to SetDataSource; Nothing if none was given.</summary>
        Public ReadOnly Property Dados As DataTable
            Get
                Return mDados
            End Get
        End Property

        ''' <summary>The parameter values set on this (sub-)report, by name (case-insensitive).</summary>
        Public ReadOnly Property Parametros As Dictionary(Of String, Object)
            Get
                Return mParametros
            End Get
        End Property

        Public ReadOnly Property Subreports As Subreports
            Get
                Return mSubreports
            End Get
        End Property

        Public Sub Load(ByVal filename As String)
            Dim strCaminho As String = LocalizarArquivo(filename)
            If strCaminho Is Nothing Then
                Throw New FileNotFoundException("Load report failed. O arquivo do relatório não foi encontrado: " & filename, filename)
            End If

            mFileName = filename
            mName = Path.GetFileName(strCaminho)
            mTitulo = Path.GetFileNameWithoutExtension(strCaminho)
            mDados = Nothing
            mParametros.Clear()
            mSubreports.Limpar()

            Dim linhas As String() = File.ReadAllLines(strCaminho)
            If linhas.Length > 0 AndAlso linhas(0).Trim.Length > 0 Then mTitulo = linhas(0).Trim
            For i As Integer = 1 To linhas.Length - 1
                Dim strLinha As String = linhas(i).Trim
                If strLinha.StartsWith("Subreport:", StringComparison.OrdinalIgnoreCase) Then
                    Dim strNome As String = strLinha.Substring("Subreport:".Length).Trim
                    If strNome.Length > 0 Then mSubreports.Obter(strNome)
                End If
            Next
        End Sub

        ' The program writes paths with backslashes ("<exe>\Rel\relBMP.rpt"); off Windows they are tried
        ' with the system's separator as well.
        Private Shared Function LocalizarArquivo(ByVal filename As String) As String
            If String.IsNullOrEmpty(filename) Then Return Nothing
            If File.Exists(filename) Then Return filename
            Dim strOutro As String = filename.Replace("\"c, Path.DirectorySeparatorChar)
            If File.Exists(strOutro) Then Return strOutro
            Return Nothing
        End Function

        ''' <summary>Takes an ADODB.Recordset, a DataTable or a DataSet (its first table) and keeps a copy of its rows.
        ''' A recordset is read from its first row and left at EOF.</summary>
        Public Sub SetDataSource(ByVal dataSource As Object)
            If dataSource Is Nothing Then Throw New ArgumentNullException("dataSource")

            If TypeOf dataSource Is DataTable Then
                mDados = DirectCast(dataSource, DataTable).Copy()
            ElseIf TypeOf dataSource Is DataSet Then
                Dim ds As DataSet = DirectCast(dataSource, DataSet)
                mDados = If(ds.Tables.Count > 0, ds.Tables(0).Copy(), New DataTable())
            ElseIf TypeOf dataSource Is ADODB.Recordset Then
                mDados = CopiarRecordset(DirectCast(dataSource, ADODB.Recordset))
            Else
                Throw New ArgumentException("Fonte de dados não suportada pelo relatório: " & dataSource.GetType.FullName, "dataSource")
            End If
        End Sub

        ' Reads the recordset from its first row to EOF. A column takes the type of its values when they
        ' all share one, else Object.
        Private Shared Function CopiarRecordset(ByVal rs As ADODB.Recordset) As DataTable
            Dim tabela As New DataTable("Dados")
            Dim nomes As New List(Of String)
            For Each campo As ADODB.Field In rs.Fields
                Dim strNome As String = campo.Name
                Dim strUnico As String = strNome
                Dim n As Integer = 1
                While nomes.Contains(strUnico, StringComparer.OrdinalIgnoreCase)
                    n += 1
                    strUnico = strNome & "_" & n
                End While
                nomes.Add(strUnico)
            Next

            Dim linhas As New List(Of Object())
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do While Not rs.EOF
                    Dim valores(nomes.Count - 1) As Object
                    Dim i As Integer = 0
                    For Each campo As ADODB.Field In rs.Fields
                        Dim valor As Object = campo.Value
                        valores(i) = If(valor Is Nothing, DBNull.Value, valor)
                        i += 1
                    Next
                    linhas.Add(valores)
                    rs.MoveNext()
                Loop
            End If

            For i As Integer = 0 To nomes.Count - 1
                Dim tipo As Type = Nothing
                For Each valores As Object() In linhas
                    If valores(i) Is DBNull.Value Then Continue For
                    If tipo Is Nothing Then
                        tipo = valores(i).GetType
                    ElseIf tipo IsNot valores(i).GetType Then
                        tipo = GetType(Object)
                        Exit For
                    End If
                Next
                tabela.Columns.Add(nomes(i), If(tipo, GetType(Object)))
            Next
            For Each valores As Object() In linhas
                tabela.Rows.Add(valores)
            Next
            Return tabela
        End Function

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            mParametros(name) = val
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object, ByVal subreport As String)
            mSubreports(subreport).SetParameterValue(name, val)
        End Sub

        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>The sub-reports of a report: those its file names, plus any asked for by name.</summary>
    Public Class Subreports
        Implements IEnumerable(Of ReportDocument)

        Private ReadOnly mLista As New List(Of ReportDocument)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        ''' <summary>The sub-report with this name, created on first use.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As ReportDocument
            Get
                Return Obter(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ReportDocument
            Get
                If index < 0 OrElse index >= mLista.Count Then
                    Throw New IndexOutOfRangeException("Índice de sub-relatório inválido: " & index & " (o relatório tem " & mLista.Count & ").")
                End If
                Return mLista(index)
            End Get
        End Property

        Friend Function Obter(ByVal strNome As String) As ReportDocument
            For Each rpt As ReportDocument In mLista
                If String.Equals(rpt.Name, strNome, StringComparison.OrdinalIgnoreCase) Then Return rpt
            Next
            Dim novo As New ReportDocument(strNome)
            mLista.Add(novo)
            Return novo
        End Function

        Friend Sub Limpar()
            mLista.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ReportDocument) Implements IEnumerable(Of ReportDocument).GetEnumerator
            Return mLista.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.GetEnumerator()
        End Function

    End Class

End Namespace
