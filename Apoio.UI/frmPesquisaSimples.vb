Imports Modulos

''' <summary>
''' Janela de pesquisa: lista p7ColunasLista de p3Tabela (com p4CriterioOpcional, p10GroupBy e
''' p5OrdemListagem), filtrada pelo texto digitado em qualquer uma das p8ColunasFiltro. Ao escolher
''' uma linha (Enter, duplo clique ou Selecionar) fecha e chama, pelo nome, o método Public
''' p2MetodoOrigem de p1FormOrigem com a primeira coluna da linha (o id). Com p2MetodoOrigem vazio
''' só lista.
''' </summary>
Public Class frmPesquisaSimples

    Public p0TituloJanelaPesquisa As String
    Public p1FormOrigem As Form
    Public p2MetodoOrigem As String
    Public p3Tabela As String
    Public p4CriterioOpcional As String
    Public p5OrdemListagem As String
    ''' <summary>Título e alinhamento ("E" esquerda, "D" direita) de cada coluna de p7ColunasLista.</summary>
    Public p6Colunas As String(,)
    Public p7ColunasLista As String()
    Public p8ColunasFiltro As String()
    Public p9RetornarResultado As Boolean
    Public p10GroupBy As String
    Public p11QtdeColunasRetorno As Integer
    Public p12ParamOpcional As String
    Public p13ParamConsultaPreenchida As Boolean

    Private Sub frmPesquisaSimples_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Trim(p0TituloJanelaPesquisa) <> "" Then Me.Text = p0TituloJanelaPesquisa
        btSelecionar.Visible = Trim(p2MetodoOrigem) <> ""

        ' Uma coluna sem título em p6Colunas leva o nome do campo.
        For i As Integer = 0 To p7ColunasLista.Length - 1
            Dim coluna As ColumnHeader = lvResultado.Columns.Add(p7ColunasLista(i))
            If p6Colunas IsNot Nothing AndAlso i <= p6Colunas.GetUpperBound(0) Then
                coluna.Text = p6Colunas(i, 0)
                If p6Colunas(i, 1) = "D" Then coluna.TextAlign = HorizontalAlignment.Right
            End If
        Next

        Pesquisar()

        For Each coluna As ColumnHeader In lvResultado.Columns
            coluna.Width = -2 ' o maior entre o título e o conteúdo
        Next
    End Sub

    Private Sub Pesquisar()
        Dim strSQL As String = "select " & String.Join(",", p7ColunasLista) & " from " & p3Tabela
        Dim criterios As New List(Of String)
        Dim valores As New List(Of Object)

        If Trim(p4CriterioOpcional) <> "" Then criterios.Add("(" & p4CriterioOpcional & ")")
        If txtFiltro.Text <> "" AndAlso p8ColunasFiltro IsNot Nothing Then
            Dim filtros As New List(Of String)
            For Each strColuna As String In p8ColunasFiltro
                filtros.Add(strColuna & " like ?")
                valores.Add("%" & txtFiltro.Text & "%")
            Next
            criterios.Add("(" & String.Join(" or ", filtros) & ")")
        End If
        If criterios.Count > 0 Then strSQL &= " where " & String.Join(" and ", criterios)
        If Trim(p10GroupBy) <> "" Then strSQL &= " group by " & p10GroupBy
        If Trim(p5OrdemListagem) <> "" Then strSQL &= " order by " & p5OrdemListagem

        lvResultado.BeginUpdate()
        lvResultado.Items.Clear()
        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros(strSQL, True, valores.ToArray())
        If rs IsNot Nothing Then
            Do While Not rs.EOF
                Dim item As New ListViewItem(rs.Fields(0).Value.ToString)
                item.Tag = rs.Fields(0).Value
                For i As Integer = 1 To rs.Fields.Count - 1
                    item.SubItems.Add(rs.Fields(i).Value.ToString)
                Next
                lvResultado.Items.Add(item)
                rs.MoveNext()
            Loop
        End If
        If lvResultado.Items.Count > 0 Then
            lvResultado.Items(0).Selected = True
            lvResultado.Items(0).Focused = True
        End If
        lvResultado.EndUpdate()
    End Sub

    Private Sub Selecionar()
        If Trim(p2MetodoOrigem) = "" OrElse lvResultado.SelectedItems.Count = 0 Then Exit Sub

        Dim id As Object = lvResultado.SelectedItems(0).Tag
        ' Fecha antes, para o formulário de origem voltar ativo e poder mover o foco.
        Me.Close()
        ' Pelo nome, como CallByName: sem diferença de maiúsculas, e entre sobrecargas
        ' (LocalizarConta(Double) e (String)) a do tipo do id.
        CallByName(p1FormOrigem, p2MetodoOrigem, CallType.Method, id)
    End Sub

    Private Sub txtFiltro_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFiltro.TextChanged
        Pesquisar()
    End Sub

    Private Sub txtFiltro_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFiltro.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Selecionar()
        ElseIf e.KeyCode = Keys.Down Then
            e.SuppressKeyPress = True
            lvResultado.Focus()
        End If
    End Sub

    Private Sub lvResultado_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvResultado.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Selecionar()
        End If
    End Sub

    Private Sub lvResultado_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvResultado.DoubleClick
        Selecionar()
    End Sub

    Private Sub btSelecionar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSelecionar.Click
        Selecionar()
    End Sub

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
