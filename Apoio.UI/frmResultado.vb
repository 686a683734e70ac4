Imports Modulos

''' <summary>
''' Mostra o resultado de consultas: uma aba por SQL (título em strAbas), com uma coluna por campo,
''' de título o nome (ou o apelido) do campo.
''' </summary>
Public Class frmResultado
    Inherits Form

    Private tabResultado As New TabControl

    ''' <summary>
    ''' strAbas and strSQLs pair by index, so strAbas needs at least as many entries as strSQLs.
    ''' Every query runs while the form is built, so the window opens with all tabs already filled.
    ''' </summary>
    Public Sub New(ByVal strTitulo As String, ByVal strAbas() As String, ByVal strSQLs() As String, ByVal intLargura As Integer, ByVal intAltura As Integer, ByVal estado As FormWindowState)
        Me.Text = strTitulo
        Me.ClientSize = New Size(intLargura, intAltura)
        Me.WindowState = estado
        Me.StartPosition = FormStartPosition.CenterParent
        tabResultado.Dock = DockStyle.Fill
        Me.Controls.Add(tabResultado)

        For i As Integer = 0 To strSQLs.Length - 1
            Dim aba As New TabPage(strAbas(i))
            Dim lv As New ListView
            ' Named lvResultado0, lvResultado1 and so on, by tab index.
            lv.Name = "lvResultado" & i
            lv.Dock = DockStyle.Fill
            lv.View = View.Details
            lv.FullRowSelect = True
            lv.GridLines = True
            aba.Controls.Add(lv)
            tabResultado.TabPages.Add(aba)

            Dim rs As New ADODB.Recordset
            ' A query that fails leaves its tab empty, with no columns.
            If classMySQL.Consultar(strSQLs(i), rs, True) Then
                For Each campo As ADODB.Field In rs.Fields
                    lv.Columns.Add(campo.Name)
                Next
                Do While Not rs.EOF
                    Dim item As New ListViewItem(Texto(rs.Fields(0).Value))
                    For c As Integer = 1 To rs.Fields.Count - 1
                        item.SubItems.Add(Texto(rs.Fields(c).Value))
                        ' Alignment is set per value: a column turns right-aligned as soon as any
                        ' row holds a Decimal or Double in it. The first column is never
                        ' realigned, since c starts at 1.
                        If Decimais(rs.Fields(c).Value) Then lv.Columns(c).TextAlign = HorizontalAlignment.Right
                    Next
                    lv.Items.Add(item)
                    rs.MoveNext()
                Loop
                For Each coluna As ColumnHeader In lv.Columns
                    ' A width of -2 sizes each column to the larger of its header and its content.
                    coluna.Width = -2
                Next
            End If
        Next
    End Sub

    Private Function Decimais(ByVal valor As Object) As Boolean
        Return TypeOf valor Is Decimal OrElse TypeOf valor Is Double
    End Function

    ' Valores com casas decimais no formato "Standard" (1.234,50), à direita; os outros como vêm.
    Private Function Texto(ByVal valor As Object) As String
        If Decimais(valor) Then Return Format(valor, "Standard")
        ' A database null arrives as DBNull, whose ToString is empty, so nulls show as blank
        ' cells.
        Return valor.ToString
    End Function

End Class
