' Stand-in for GemBox.Spreadsheet (the legacy 3.x object model: ExcelFile.LoadXls/LoadXlsx,
' SaveXls/SaveXlsx, Worksheets, Cells, Rows, Columns, Style). Only the members CTB.NET calls.
' The workbook is kept in memory; reading and writing the .xls (HSSF) and .xlsx (XSSF) files is
' handed on to NPOI.

Imports System.IO
Imports SS = NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Public Enum XlsxOptions
    None
    PreserveMakeCopy
End Enum

Public Enum HorizontalAlignmentStyle
    General
    Left
    Center
    Right
End Enum

''' <summary>Only keeps the key it is given; nothing is checked or decoded.</summary>
Public NotInheritable Class SpreadsheetInfo
    Private Shared strChave As String

    Private Sub New()
    End Sub

    Public Shared Sub SetLicense(ByVal serialKey As String)
        strChave = serialKey
    End Sub
End Class

Public Class ExcelFile
    Private ReadOnly pPlanilhas As New ExcelWorksheetCollection()

    Public ReadOnly Property Worksheets As ExcelWorksheetCollection
        Get
            Return pPlanilhas
        End Get
    End Property

    Public Sub LoadXls(ByVal fileName As String)
        Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Carregar(New HSSFWorkbook(fs))
        End Using
    End Sub

    Public Sub LoadXlsx(ByVal fileName As String, ByVal options As XlsxOptions)
        ' PreserveMakeCopy kept the parts GemBox did not understand; here nothing is kept
        ' besides the cell values, so both options read the same way.
        Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Carregar(New XSSFWorkbook(fs))
        End Using
    End Sub

    Public Sub SaveXls(ByVal fileName As String)
        ' Each save builds a fresh NPOI workbook from the in-memory model. Only cell values, the
        ' font, fill, alignment and number format of cells and rows, set column widths and merged
        ' ranges reach the file. Anything else in a loaded file, such as formulas or borders, is
        ' dropped, whereas GemBox.Spreadsheet writes what it loaded.
        Gravar(New HSSFWorkbook(), fileName)
    End Sub

    Public Sub SaveXlsx(ByVal fileName As String)
        Gravar(New XSSFWorkbook(), fileName)
    End Sub

    ''' <summary>Releases what LoadXlsx(..., PreserveMakeCopy) kept; nothing is kept here.</summary>
    Public Sub ClosePreservedXlsx()
    End Sub

    Private Sub Carregar(ByVal wb As SS.IWorkbook)
        pPlanilhas.Limpar()
        For i As Integer = 0 To wb.NumberOfSheets - 1
            Dim sh As SS.ISheet = wb.GetSheetAt(i)
            Dim ws As ExcelWorksheet = pPlanilhas.Add(sh.SheetName)
            Dim e As IEnumerator = sh.GetRowEnumerator()
            While e.MoveNext()
                Dim row As SS.IRow = CType(e.Current, SS.IRow)
                For Each c As SS.ICell In row.Cells
                    Dim v As Object = LerValor(c)
                    If v IsNot Nothing Then ws.Cells(c.RowIndex, c.ColumnIndex).Value = v
                Next
            End While
        Next
    End Sub

    Private Shared Function LerValor(ByVal c As SS.ICell) As Object
        Dim tipo As SS.CellType = c.CellType
        ' A formula cell keeps only its cached result here, so the formula itself is lost and a
        ' later save writes that result as a plain value. GemBox.Spreadsheet keeps the formula as
        ' well as its value.
        If tipo = SS.CellType.Formula Then tipo = c.CachedFormulaResultType
        Select Case tipo
            Case SS.CellType.Numeric
                If SS.DateUtil.IsCellDateFormatted(c) Then
                    Return SS.DateUtil.GetJavaDate(c.NumericCellValue)
                End If
                Return c.NumericCellValue
            Case SS.CellType.String
                Return c.StringCellValue
            Case SS.CellType.Boolean
                Return c.BooleanCellValue
            Case SS.CellType.Error
                Return SS.FormulaError.ForInt(c.ErrorCellValue).String
            Case Else
                Return Nothing
        End Select
    End Function

    Private Sub Gravar(ByVal wb As SS.IWorkbook, ByVal fileName As String)
        Dim estilos As New Dictionary(Of String, SS.ICellStyle)
        Dim fontes As New Dictionary(Of String, SS.IFont)
        For Each ws As ExcelWorksheet In pPlanilhas
            ws.Gravar(wb, estilos, fontes)
        Next
        If pPlanilhas.Count = 0 Then wb.CreateSheet("Sheet1")
        Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
            wb.Write(fs)
        End Using
    End Sub
End Class

Public Class ExcelWorksheetCollection
    Implements IEnumerable(Of ExcelWorksheet)

    Private ReadOnly lista As New List(Of ExcelWorksheet)

    Default Public ReadOnly Property Item(ByVal index As Integer) As ExcelWorksheet
        Get
            Return lista(index)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal name As String) As ExcelWorksheet
        Get
            For Each ws As ExcelWorksheet In lista
                If String.Equals(ws.Name, name, StringComparison.OrdinalIgnoreCase) Then Return ws
            Next
            Throw New ArgumentException("A planilha '" & name & "' não existe.", "name")
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return lista.Count
        End Get
    End Property

    Public Function Add(ByVal name As String) As ExcelWorksheet
        Dim ws As New ExcelWorksheet(name)
        lista.Add(ws)
        Return ws
    End Function

    Friend Sub Limpar()
        lista.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of ExcelWorksheet) Implements IEnumerable(Of ExcelWorksheet).GetEnumerator
        Return lista.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return lista.GetEnumerator()
    End Function
End Class

Public Class ExcelWorksheet
    ' Cells by (row, column), both zero-based.
    Friend ReadOnly Celulas As New Dictionary(Of Long, ExcelCell)
    Friend ReadOnly Mesclas As New List(Of CellRange)
    Private ReadOnly pCells As CellRange
    Private ReadOnly pRows As ExcelRowCollection
    Private ReadOnly pColumns As ExcelColumnCollection

    Public Property Name As String

    Friend Sub New(ByVal name As String)
        Me.Name = name
        pCells = New CellRange(Me, 0, 0, 1048575, 16383)
        pRows = New ExcelRowCollection(Me)
        pColumns = New ExcelColumnCollection()
    End Sub

    Public ReadOnly Property Cells As CellRange
        Get
            Return pCells
        End Get
    End Property

    Public ReadOnly Property Rows As ExcelRowCollection
        Get
            Return pRows
        End Get
    End Property

    Public ReadOnly Property Columns As ExcelColumnCollection
        Get
            Return pColumns
        End Get
    End Property

    Private Shared Function Chave(ByVal row As Integer, ByVal col As Integer) As Long
        Return CLng(row) * 16384L + col
    End Function

    Friend Function Celula(ByVal row As Integer, ByVal col As Integer) As ExcelCell
        If row < 0 OrElse col < 0 Then Throw New ArgumentOutOfRangeException("row", "Linha ou coluna fora da planilha.")
        Dim c As ExcelCell = Nothing
        If Not Celulas.TryGetValue(Chave(row, col), c) Then
            c = New ExcelCell(row, col)
            Celulas.Add(Chave(row, col), c)
        End If
        Return c
    End Function

    ''' <summary>Index of the last row holding a value, plus one.</summary>
    Friend Function LinhasUsadas() As Integer
        Dim n As Integer = 0
        For Each c As ExcelCell In Celulas.Values
            If c.Value IsNot Nothing AndAlso c.Linha + 1 > n Then n = c.Linha + 1
        Next
        Return n
    End Function

    Friend Sub Gravar(ByVal wb As SS.IWorkbook, ByVal estilos As Dictionary(Of String, SS.ICellStyle), ByVal fontes As Dictionary(Of String, SS.IFont))
        Dim sh As SS.ISheet = wb.CreateSheet(Name)

        For Each c As ExcelCell In Celulas.Values
            Dim estiloLinha As CellStyle = pRows.EstiloSeHouver(c.Linha)
            If c.Value Is Nothing AndAlso c.EstiloSeHouver Is Nothing AndAlso estiloLinha Is Nothing Then Continue For
            Dim row As SS.IRow = If(sh.GetRow(c.Linha), sh.CreateRow(c.Linha))
            Dim cel As SS.ICell = row.CreateCell(c.Coluna)
            Dim ehData As Boolean = TypeOf c.Value Is Date
            Select Case Type.GetTypeCode(If(c.Value Is Nothing, GetType(Object), c.Value.GetType()))
                Case TypeCode.Object
                    If c.Value IsNot Nothing Then cel.SetCellValue(c.Value.ToString())
                Case TypeCode.String, TypeCode.Char
                    cel.SetCellValue(c.Value.ToString())
                Case TypeCode.Boolean
                    cel.SetCellValue(CBool(c.Value))
                Case TypeCode.DateTime
                    cel.SetCellValue(CDate(c.Value))
                Case TypeCode.DBNull, TypeCode.Empty
                Case Else
                    cel.SetCellValue(Convert.ToDouble(c.Value))
            End Select
            Dim st As SS.ICellStyle = CriarEstilo(wb, CellStyle.Combinar(c.EstiloSeHouver, estiloLinha), ehData, estilos, fontes)
            If st IsNot Nothing Then cel.CellStyle = st
        Next

        ' Rows styled with no cell written in them.
        For Each par As KeyValuePair(Of Integer, ExcelRow) In pRows.Linhas
            If sh.GetRow(par.Key) IsNot Nothing Then Continue For
            Dim st As SS.ICellStyle = CriarEstilo(wb, par.Value.Style, False, estilos, fontes)
            If st IsNot Nothing Then sh.CreateRow(par.Key).RowStyle = st
        Next

        For Each par As KeyValuePair(Of Integer, ExcelColumn) In pColumns.Colunas
            If par.Value.Definida Then sh.SetColumnWidth(par.Key, Math.Min(Math.Max(par.Value.Width, 0), 255 * 256))
        Next

        For Each r As CellRange In Mesclas
            If r.UltimaLinha > r.PrimeiraLinha OrElse r.UltimaColuna > r.PrimeiraColuna Then
                sh.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(r.PrimeiraLinha, r.UltimaLinha, r.PrimeiraColuna, r.UltimaColuna))
            End If
        Next
    End Sub

    Private Shared Function CriarEstilo(ByVal wb As SS.IWorkbook, ByVal s As CellStyle, ByVal ehData As Boolean, ByVal estilos As Dictionary(Of String, SS.ICellStyle), ByVal fontes As Dictionary(Of String, SS.IFont)) As SS.ICellStyle
        If (s Is Nothing OrElse s.Vazio) AndAlso Not ehData Then Return Nothing
        If s Is Nothing Then s = New CellStyle()

        Dim formato As String = s.NumeroFormato
        If formato Is Nothing AndAlso ehData Then formato = "dd/mm/yyyy"
        Dim chaveFonte As String = s.Font.Chave()
        Dim chave As String = chaveFonte & "|" & If(s.FillPattern.Cor.HasValue, s.FillPattern.Cor.Value.ToArgb().ToString(), "") & "|" &
            If(s.Alinhamento.HasValue, CInt(s.Alinhamento.Value).ToString(), "") & "|" & formato
        Dim st As SS.ICellStyle = Nothing
        If estilos.TryGetValue(chave, st) Then Return st

        st = wb.CreateCellStyle()
        If chaveFonte <> "||" Then
            Dim f As SS.IFont = Nothing
            If Not fontes.TryGetValue(chaveFonte, f) Then
                f = wb.CreateFont()
                If s.Font.Peso.HasValue Then f.IsBold = s.Font.Peso.Value >= 600
                If s.Font.Tamanho.HasValue Then f.FontHeight = s.Font.Tamanho.Value
                If s.Font.Cor.HasValue Then
                    Dim cor As Color = s.Font.Cor.Value
                    If TypeOf f Is XSSFFont Then
                        CType(f, XSSFFont).SetColor(New XSSFColor(New Byte() {255, cor.R, cor.G, cor.B}))
                    Else
                        f.Color = IndiceCor(CType(wb, HSSFWorkbook), cor)
                    End If
                End If
                fontes.Add(chaveFonte, f)
            End If
            st.SetFont(f)
        End If
        If s.FillPattern.Cor.HasValue Then
            Dim cor As Color = s.FillPattern.Cor.Value
            st.FillPattern = SS.FillPattern.SolidForeground
            If TypeOf st Is XSSFCellStyle Then
                CType(st, XSSFCellStyle).SetFillForegroundColor(New XSSFColor(New Byte() {255, cor.R, cor.G, cor.B}))
            Else
                st.FillForegroundColor = IndiceCor(CType(wb, HSSFWorkbook), cor)
            End If
        End If
        If s.Alinhamento.HasValue Then
            Select Case s.Alinhamento.Value
                Case HorizontalAlignmentStyle.Left : st.Alignment = SS.HorizontalAlignment.Left
                Case HorizontalAlignmentStyle.Center : st.Alignment = SS.HorizontalAlignment.Center
                Case HorizontalAlignmentStyle.Right : st.Alignment = SS.HorizontalAlignment.Right
                Case Else : st.Alignment = SS.HorizontalAlignment.General
            End Select
        End If
        If formato IsNot Nothing Then st.DataFormat = wb.CreateDataFormat().GetFormat(formato)
        estilos.Add(chave, st)
        Return st
    End Function

    ' .xls keeps colours in a palette: the nearest one is taken.
    Private Shared Function IndiceCor(ByVal wb As HSSFWorkbook, ByVal cor As Color) As Short
        Return wb.GetCustomPalette().FindSimilarColor(cor.R, cor.G, cor.B).Indexed
    End Function
End Class

''' <summary>A rectangle of cells of a worksheet; Cells is the whole sheet.</summary>
Public Class CellRange
    Private ReadOnly pPlanilha As ExcelWorksheet
    Friend ReadOnly PrimeiraLinha, PrimeiraColuna, UltimaLinha, UltimaColuna As Integer

    Friend Sub New(ByVal ws As ExcelWorksheet, ByVal linha1 As Integer, ByVal coluna1 As Integer, ByVal linha2 As Integer, ByVal coluna2 As Integer)
        pPlanilha = ws
        PrimeiraLinha = Math.Min(linha1, linha2)
        UltimaLinha = Math.Max(linha1, linha2)
        PrimeiraColuna = Math.Min(coluna1, coluna2)
        UltimaColuna = Math.Max(coluna1, coluna2)
    End Sub

    ''' <summary>A cell by its name, as in "A1" (column letters and 1-based row).</summary>
    Default Public ReadOnly Property Item(ByVal name As String) As ExcelCell
        Get
            Dim linha, coluna As Integer
            LerEndereco(name, linha, coluna)
            Return pPlanilha.Celula(linha, coluna)
        End Get
    End Property

    ''' <summary>A cell by its zero-based row and column within this range.</summary>
    Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As ExcelCell
        Get
            Return pPlanilha.Celula(PrimeiraLinha + row, PrimeiraColuna + col)
        End Get
    End Property

    Public Function GetSubrange(ByVal firstCell As String, ByVal lastCell As String) As CellRange
        Dim l1, c1, l2, c2 As Integer
        LerEndereco(firstCell, l1, c1)
        LerEndereco(lastCell, l2, c2)
        Return New CellRange(pPlanilha, l1, c1, l2, c2)
    End Function

    Public Property Merged As Boolean
        Get
            Return pPlanilha.Mesclas.Exists(Function(r) r.Igual(Me))
        End Get
        Set(ByVal value As Boolean)
            pPlanilha.Mesclas.RemoveAll(Function(r) r.Igual(Me))
            If value Then pPlanilha.Mesclas.Add(Me)
        End Set
    End Property

    Private Function Igual(ByVal r As CellRange) As Boolean
        Return r.PrimeiraLinha = PrimeiraLinha AndAlso r.UltimaLinha = UltimaLinha AndAlso
            r.PrimeiraColuna = PrimeiraColuna AndAlso r.UltimaColuna = UltimaColuna
    End Function

    Private Shared Sub LerEndereco(ByVal endereco As String, ByRef linha As Integer, ByRef coluna As Integer)
        Dim s As String = If(endereco, "").Trim().ToUpperInvariant().Replace("$", "")
        Dim i As Integer = 0
        coluna = 0
        While i < s.Length AndAlso s(i) >= "A"c AndAlso s(i) <= "Z"c
            coluna = coluna * 26 + (AscW(s(i)) - AscW("A"c) + 1)
            i += 1
        End While
        Dim numero As Integer
        If i = 0 OrElse i = s.Length OrElse Not Integer.TryParse(s.Substring(i), numero) OrElse numero < 1 Then
            Throw New ArgumentException("Endereço de célula inválido: '" & endereco & "'.", "name")
        End If
        linha = numero - 1
        coluna -= 1
    End Sub
End Class

Public Class ExcelCell
    Friend ReadOnly Linha, Coluna As Integer
    Private pValor As Object
    Private pEstilo As CellStyle

    Friend Sub New(ByVal linha As Integer, ByVal coluna As Integer)
        Me.Linha = linha
        Me.Coluna = coluna
    End Sub

    Public Property Value As Object
        Get
            Return pValor
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is DBNull Then value = Nothing
            pValor = value
        End Set
    End Property

    Public ReadOnly Property Style As CellStyle
        Get
            If pEstilo Is Nothing Then pEstilo = New CellStyle()
            Return pEstilo
        End Get
    End Property

    Friend ReadOnly Property EstiloSeHouver As CellStyle
        Get
            Return pEstilo
        End Get
    End Property
End Class

''' <summary>Formatting of a cell or a row. Only what was set is written.</summary>
Public Class CellStyle
    Private ReadOnly pFonte As New ExcelFont()
    Private ReadOnly pPreenchimento As New ExcelFillPattern()
    Friend Alinhamento As HorizontalAlignmentStyle?
    Friend NumeroFormato As String

    Public ReadOnly Property Font As ExcelFont
        Get
            Return pFonte
        End Get
    End Property

    Public ReadOnly Property FillPattern As ExcelFillPattern
        Get
            Return pPreenchimento
        End Get
    End Property

    Public Property HorizontalAlignment As HorizontalAlignmentStyle
        Get
            Return If(Alinhamento, HorizontalAlignmentStyle.General)
        End Get
        Set(ByVal value As HorizontalAlignmentStyle)
            Alinhamento = value
        End Set
    End Property

    Public Property NumberFormat As String
        Get
            Return If(NumeroFormato, "General")
        End Get
        Set(ByVal value As String)
            NumeroFormato = If(String.IsNullOrEmpty(value), Nothing, value)
        End Set
    End Property

    Friend ReadOnly Property Vazio As Boolean
        Get
            Return Not Alinhamento.HasValue AndAlso NumeroFormato Is Nothing AndAlso
                Not pPreenchimento.Cor.HasValue AndAlso pFonte.Chave() = "||"
        End Get
    End Property

    ''' <summary>The cell's own settings over those of its row.</summary>
    Friend Shared Function Combinar(ByVal celula As CellStyle, ByVal linha As CellStyle) As CellStyle
        If linha Is Nothing Then Return celula
        If celula Is Nothing Then Return linha
        Dim s As New CellStyle()
        s.Alinhamento = If(celula.Alinhamento, linha.Alinhamento)
        s.NumeroFormato = If(celula.NumeroFormato, linha.NumeroFormato)
        s.pPreenchimento.Cor = If(celula.pPreenchimento.Cor, linha.pPreenchimento.Cor)
        s.pFonte.Peso = If(celula.pFonte.Peso, linha.pFonte.Peso)
        s.pFonte.Cor = If(celula.pFonte.Cor, linha.pFonte.Cor)
        s.pFonte.Tamanho = If(celula.pFonte.Tamanho, linha.pFonte.Tamanho)
        Return s
    End Function
End Class

Public Class ExcelFont
    Public Const BoldWeight As Integer = 700
    Public Const NormalWeight As Integer = 400

    Friend Peso As Integer?
    Friend Cor As Color?
    Friend Tamanho As Integer?

    ''' <summary>400 is normal, 700 (BoldWeight) is bold.</summary>
    Public Property Weight As Integer
        Get
            Return If(Peso, NormalWeight)
        End Get
        Set(ByVal value As Integer)
            Peso = value
        End Set
    End Property

    Public Property Color As Color
        Get
            Return If(Cor, Color.Black)
        End Get
        Set(ByVal value As Color)
            Cor = value
        End Set
    End Property

    ''' <summary>In twips (1/20 of a point): 200 is 10 pt.</summary>
    Public Property Size As Integer
        Get
            Return If(Tamanho, 200)
        End Get
        Set(ByVal value As Integer)
            Tamanho = value
        End Set
    End Property

    Friend Function Chave() As String
        Return If(Peso.HasValue, (Peso.Value >= 600).ToString(), "") & "|" &
            If(Cor.HasValue, Cor.Value.ToArgb().ToString(), "") & "|" &
            If(Tamanho.HasValue, Tamanho.Value.ToString(), "")
    End Function
End Class

Public Class ExcelFillPattern
    Friend Cor As Color?

    Public Sub SetSolid(ByVal color As Color)
        Cor = color
    End Sub
End Class

Public Class ExcelRowCollection
    Private ReadOnly pPlanilha As ExcelWorksheet
    Friend ReadOnly Linhas As New Dictionary(Of Integer, ExcelRow)

    Friend Sub New(ByVal ws As ExcelWorksheet)
        pPlanilha = ws
    End Sub

    ''' <summary>The index of the last row holding a value, plus one.</summary>
    Public ReadOnly Property Count As Integer
        Get
            Return pPlanilha.LinhasUsadas()
        End Get
    End Property

    ''' <summary>A row by its zero-based index.</summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ExcelRow
        Get
            If index < 0 Then Throw New ArgumentOutOfRangeException("index")
            Dim r As ExcelRow = Nothing
            If Not Linhas.TryGetValue(index, r) Then
                r = New ExcelRow()
                Linhas.Add(index, r)
            End If
            Return r
        End Get
    End Property

    Friend Function EstiloSeHouver(ByVal index As Integer) As CellStyle
        Dim r As ExcelRow = Nothing
        If Linhas.TryGetValue(index, r) Then Return r.Style
        Return Nothing
    End Function
End Class

Public Class ExcelRow
    Private ReadOnly pEstilo As New CellStyle()

    Public ReadOnly Property Style As CellStyle
        Get
            Return pEstilo
        End Get
    End Property
End Class

Public Class ExcelColumnCollection
    Friend ReadOnly Colunas As New Dictionary(Of Integer, ExcelColumn)

    ''' <summary>A column by its zero-based index.</summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ExcelColumn
        Get
            If index < 0 Then Throw New ArgumentOutOfRangeException("index")
            Dim c As ExcelColumn = Nothing
            If Not Colunas.TryGetValue(index, c) Then
                c = New ExcelColumn()
                Colunas.Add(index, c)
            End If
            Return c
        End Get
    End Property
End Class

Public Class ExcelColumn
    Private pLargura As Integer = 2340
    Friend Definida As Boolean

    ''' <summary>In 1/256 of the width of a character.</summary>
    Public Property Width As Integer
        Get
            Return pLargura
        End Get
        Set(ByVal value As Integer)
            pLargura = value
            Definida = True
        End Set
    End Property
End Class

