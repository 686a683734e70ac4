' Lists pending mappings from the old chart of accounts to the new one, and lets the user turn
' each into a new-chart account. On load, the configured account mask is applied to both account
' boxes and Pesquisar fills the list view. Clicking a row copies its five columns into the text
' boxes through Localizar, and Salvar later reads those boxes. The column order in Pesquisar,
' Localizar and Salvar must therefore agree. Salvar works inside one transaction: it links to or
' creates the new account, updates the journal line, deletes the mapping row, then commits or
' rolls back depending on an error count.
Imports ADODB
Imports Modulos.classMySQL
Imports Modulos.classPrincipal
Imports System.Windows.Forms

Public Class frmCadastroPlanoContaDEPARA

#Region "Eventos"

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmCadastroPlanoContaDEPARA_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroPlanoContaDEPARA_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' An empty default leaves both masks untouched; both boxes share one mask so the old and
        ' new codes display in the same format.
        Dim s As String = GetConfig("conta.Mascara", Nothing, Nothing, "")
        If s.Length > 0 Then
            txtConta2014.Mask = s
            txtConta2015.Mask = s
        End If

        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        ' The LEFT JOIN keeps mapping rows whose old account id has no match in the old chart;
        ' such rows show a blank code and description. The chart tables are qualified with the
        ' strBD_PlanoContas database, while plano_de_para is not.
        Dim sSQL As String = "SELECT plano_de_para.id,plano_de_para.id_pc_antigo,conta_formatada,descricao" &
            " FROM plano_de_para" &
                " LEFT JOIN `" & strBD_PlanoContas & "`.plano_contas_antigo ON plano_de_para.id_pc_antigo=`" & strBD_PlanoContas & "`.plano_contas_antigo.id"
        Dim rs As New Recordset
        Dim lvi As New ListViewItem

        lv.Items.Clear()
        If Consultar(sSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                While Not rs.EOF
                    ' Column order is old account id, formatted old code, new code, description,
                    ' mapping id; Localizar and Salvar read columns by these positions.
                    lvi = lv.Items.Add(rs("id_pc_antigo").Value.ToString)
                    lvi.SubItems.Add(rs("conta_formatada").Value.ToString)
                    ' The new-code column starts blank because the user supplies it in
                    ' txtConta2015.
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add(rs("descricao").Value.ToString)
                    lvi.SubItems.Add(rs("id").Value)
                    rs.MoveNext()
                End While
            End If
        End If
    End Sub

    Private Sub Localizar(ByVal l As ListViewItem)
        ' Indexes 0 to 4 follow the column order built in Pesquisar; SubItems(0) is the item's own
        ' text.
        txtCodigoPCAntigo.Text = l.SubItems.Item(0).Text
        txtConta2014.Text = l.SubItems.Item(1).Text
        txtConta2015.Text = l.SubItems.Item(2).Text
        txtDescricao.Text = l.SubItems.Item(3).Text
        txtCodigoPrincipal.Text = l.SubItems.Item(4).Text
    End Sub

    Private Sub lv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lv.Click
        ' The boxes are cleared first so they stay empty when nothing is selected; with several
        ' rows selected, the last one wins.
        txtCodigoPrincipal.Text = ""
        txtCodigoPCAntigo.Text = ""
        txtConta2014.Text = ""
        txtConta2015.Text = ""
        txtDescricao.Text = ""

        For Each lvi As ListViewItem In lv.SelectedItems
            Localizar(lvi)
        Next
    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

#End Region

#Region "Banco de Dados"

    Private Function TextoSQL(ByVal s As String) As String
        If s Is Nothing Then Return s
        ' For example, O'Brien\x becomes O''Brien\\x.
        Return s.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub Salvar()
        ' Prompts and literals are excluded only while the fields are checked, so TestarCampos
        ' sees just the typed characters. Both branches restore the full format before the values
        ' are used.
        txtConta2014.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        txtConta2015.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        Dim msg As String = TestarCampos(New Control() {txtConta2014, txtConta2015, txtDescricao})

        If msg.Length > 0 Then
            MsgBox(msg, MsgBoxStyle.Exclamation, "Atenção")
            txtConta2014.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            txtConta2015.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
        Else
            ' Every later Executar failure adds to erros, and a single check at the end chooses
            ' ROLLBACK or COMMIT.
            Executar("START TRANSACTION", True, True, 0)
            txtConta2014.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            txtConta2015.TextMaskFormat = MaskFormat.IncludePromptAndLiterals

            Dim id_plano_contas As Double = 0
            Dim erros As Double = 0
            Dim sSQL As String

            'Obter o plano de contas
            sSQL = "select id from `" & strBD_PlanoContas & "`.plano_contas where conta_impressao='" & TextoSQL(RemoveZeroConta(txtConta2015.Text)) & "'"
            Dim rs As New Recordset
            Dim blnEncontrou As Boolean = False

            If Consultar(sSQL, rs, True) Then
                If rs.RecordCount > 0 Then
                    If Not IsDBNull(rs("id").Value) Then
                        ' When a match is found, the accounts are linked both ways: the new
                        ' account gets the old id, and the old account gets the new id.
                        If Not Executar("update `" & strBD_PlanoContas & "`.plano_contas set id_pc_antigo=" & txtCodigoPCAntigo.Text & " where id=" & rs("id").Value, True, True, 0) Then erros += 1
                        If Not Executar("update `" & strBD_PlanoContas & "`.plano_contas_antigo set id_plano_contas=" & rs("id").Value & " where id=" & txtCodigoPCAntigo.Text, True, True, 0) Then erros += 1
                        id_plano_contas = rs("id").Value
                        blnEncontrou = True
                    End If
                End If
                rs.Close()
            End If

            'Obter o plano contas antigo para criar o novo plano contas
            If Not blnEncontrou Then
                ' No new account matched, so one is built from the old row, copying grau,
                ' regulatoria, societaria and ativo.
                sSQL = "select * from `" & strBD_PlanoContas & "`.plano_contas_antigo where id=" & txtCodigoPCAntigo.Text
                If Consultar(sSQL, rs, True) Then
                    If rs.RecordCount > 0 Then
                        sSQL = "insert into `" & strBD_PlanoContas & "`.plano_contas set "
                        sSQL &= "id_pc_antigo=" & SetDoubleMySql(txtCodigoPCAntigo.Text) & ","
                        sSQL &= "conta='" & TextoSQL(txtConta2015.Text) & "',"
                        sSQL &= "conta_impressao='" & TextoSQL(RemoveZeroConta(txtConta2015.Text)) & "',"
                        sSQL &= "descricao='" & TextoSQL(txtDescricao.Text) & "',"
                        sSQL &= "grau=" & rs("grau").Value & ","
                        ' Old type N becomes A, and any other value becomes S.
                        sSQL &= "tipo='" & IIf(rs("tipo").Value = "N", "A", "S") & "',"
                        sSQL &= "regulatoria=" & rs("regulatoria").Value & ","
                        sSQL &= "societaria=" & rs("societaria").Value & ","
                        sSQL &= "ativo=" & rs("ativo").Value & ","
                        sSQL &= "conta_empresa=1,"
                        sSQL &= "id_usuario=" & usuario.id & ","
                        sSQL &= "data_hora_usuario='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
                        ' With a single shared chart, id_empresa is omitted.
                        If Not blnPlanoUnico Then sSQL &= ",id_empresa=" & intIdEmpresa

                        If Not Executar(sSQL, True, True, 0) Then erros += 1
                        ' The inserted id links the old account back and is later written to
                        ' diario_det.
                        id_plano_contas = GetLastInsertID("`" & strBD_PlanoContas & "`.plano_contas")
                        If Not Executar("update `" & strBD_PlanoContas & "`.plano_contas_antigo set id_plano_contas=" & SetDoubleMySql(id_plano_contas) & " where id=" & txtCodigoPCAntigo.Text, True, True, 0) Then erros += 1
                    End If
                    rs.Close()
                End If
            End If

            'Atualizar o diário
            If id_plano_contas > 0 Then
                sSQL = "update diario_det set "
                sSQL &= "id_conta=" & SetDoubleMySql(id_plano_contas) & ","
                sSQL &= "descricao_conta='" & TextoSQL(txtDescricao.Text) & "',"
                sSQL &= "conta_formatada='" & TextoSQL(txtConta2015.Text) & "'"

                ' The journal line to change is found through the mapping row's id_diario_det,
                ' with 0 as the default when none is found.
                sSQL &= " where id=" & GetValorCampoTabela("id_diario_det", "plano_de_para", "id=" & txtCodigoPrincipal.Text, 0)

                If Not Executar(sSQL, True, True, 0) Then erros += 1
            Else
                erros += 1
            End If

            ' The mapping row is deleted in the same transaction, so it disappears only if
            ' everything commits.
            If Not Executar("delete from plano_de_para where id=" & txtCodigoPrincipal.Text, True, True, 0) Then erros += 1

            If erros > 0 Then
                Executar("ROLLBACK", True, True, 0)
            Else
                'Retirar da lista
                For Each lvi As ListViewItem In lv.Items
                    ' Items are matched by the mapping id that Pesquisar stored in column 4.
                    If lvi.SubItems(4).Text = txtCodigoPrincipal.Text Then lvi.Remove()
                Next

                txtCodigoPCAntigo.Text = ""
                txtCodigoPrincipal.Text = ""
                txtConta2014.Text = ""
                txtConta2015.Text = ""
                txtDescricao.Text = ""
                ' The list is updated locally instead of being reloaded, and the commit closes the
                ' transaction opened before the first write.
                Executar("COMMIT", True, True, 0)
            End If
        End If
    End Sub

#End Region

End Class
