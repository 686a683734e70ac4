' Shows error-log records from the erro table for a chosen date range in lvErro, and for the
' selected row the fields recording how it was resolved. On load the range is set to the current
' month. Pesquisar fills the list. Selecting a row looks up its resolution fields, and
' double-clicking opens frmRelErroDetalhe. Both handlers find the record by the id kept at
' SubItems(6), so they depend on the column order Pesquisar builds.
Imports Modulos

Public Class frmRelErro

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub
    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Pesquisar()
    End Sub
    Private Sub Pesquisar()
        Dim sSQL As String
        Dim rs As New ADODB.Recordset
        Dim li As New ListViewItem

        lvErro.Items.Clear()
        ' The upper bound adds one day and uses "<", so every time on the final date is included;
        ' a final date of 31/05 yields data < the first of June.
        sSQL = "select * from erro where data >= '" & Format(txtDataInicial.Value, "yyyy-MM-dd") & "' and data < '" & Format(DateAdd("d", 1, txtDataFinal.Value), "yyyy-MM-dd") & "'"
        sSQL = sSQL & " order by id desc, data desc"
        ' When Consultar returns False the search stops, leaving the list empty and the status
        ' label as it was.
        If Not classMySQL.Consultar(sSQL, rs, True) Then Exit Sub

        If rs.RecordCount > 0 Then
            Do While Not rs.EOF
                ' An exception here abandons the remaining columns of this row, and the row
                ' already added is removed from the list.
                li = Nothing
                Try
                    ' The second argument is the image index: 0 marks unresolved errors and 1 any
                    ' other resolvido value.
                    If rs.Fields("resolvido").Value = 0 Then
                        li = lvErro.Items.Add(Format(rs.Fields("data").Value, "dd/MM/yyyy HH:mm:ss"), 0)
                    Else
                        li = lvErro.Items.Add(Format(rs.Fields("data").Value, "dd/MM/yyyy HH:mm:ss"), 1)
                    End If
                    li.SubItems.Add(rs.Fields("descricao").Value)
                    li.SubItems.Add(rs.Fields("sql").Value)
                    li.SubItems.Add(rs.Fields("form").Value)
                    li.SubItems.Add(rs.Fields("cod_usuario").Value)
                    li.SubItems.Add(rs.Fields("login_usuario").Value)
                    ' The id lands at SubItems(6), counting the date text as 0. The selection and
                    ' double-click handlers read it there, so adding or reordering columns above
                    ' must keep it in place.
                    li.SubItems.Add(rs.Fields("id").Value)
                    ' Concatenating "" turns a null column into an empty string before it is
                    ' added.
                    li.SubItems.Add(rs.Fields("nome_computador").Value & "")
                    li.SubItems.Add(rs.Fields("mac_address").Value & "")
                    li.SubItems.Add(rs.Fields("versao").Value & "")
                Catch ex As Exception
                    If li IsNot Nothing Then li.Remove()
                End Try

                rs.MoveNext()
            Loop
        End If
        ' This counts every record returned, including rows dropped by the catch above.
        lblStatus.Text = rs.RecordCount & " Objeto(s)"
        rs.Close()
    End Sub


    Private Sub frmRelErro_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                Handles MyBase.FormClosed

        ' The form is disposed only when it was shown with an owner, after bringing that owner
        ' forward.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmRelErro_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        ElseIf e.KeyCode = Keys.P And e.Control And btAnalise.Enabled Then
            e.SuppressKeyPress = True
            btAnalise.PerformClick()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            e.SuppressKeyPress = True
            btPesquisar.PerformClick()
        End If
    End Sub

    Private Sub frmRelErro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dataI As Date
        Dim dataF As Date

        ' Replaces the day part of today's dd/MM/yyyy text with "01": day 17 of May gives "01/05/"
        ' plus the year.
        dataI = Convert.ToDateTime("01/" & Mid(Format(Now, "dd/MM/yyyy"), 4))
        ' One month on, minus a day, is the month's last day, e.g. 01/02 gives 28 or 29 February.
        dataF = dataI.AddMonths(1).AddDays(-1)

        txtDataInicial.Value = Format(dataI, "dd/MM/yyyy")
        txtDataFinal.Value = Format(dataF, "dd/MM/yyyy")

        If lvErro.SelectedItems.Count > 0 Then
            btAnalise.Enabled = True
        Else
            btAnalise.Enabled = False
        End If
    End Sub

    Private Sub lvErro_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvErro.DoubleClick
        frmRelErroDetalhe.id_erro = lvErro.SelectedItems.Item(0).SubItems(6).Text
        frmRelErroDetalhe.Show(Me)
    End Sub

    Private Sub lvErro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles lvErro.SelectedIndexChanged

        If lvErro.SelectedItems.Count > 0 Then
            btAnalise.Enabled = True

            Dim Sql As String
            Dim rs As New ADODB.Recordset

            Sql = "select resolvido,resolvido_por,resolvido_data,resolvido_versao,resolvido_obs" & _
                        " from erro where id=" & lvErro.SelectedItems.Item(0).SubItems(6).Text
            ' These boxes are cleared before querying, so they stay blank on a failed query or an
            ' unresolved error.
            txtNome.Text = ""
            txtData.Text = ""
            txtVersao.Text = ""
            txtOBS.Text = ""

            If Not classMySQL.Consultar(Sql, rs, True) Then Exit Sub
            If rs.RecordCount > 0 Then
                If rs.Fields("resolvido").Value = 1 Then
                    txtNome.Text = rs.Fields("resolvido_por").Value & ""
                    txtData.Text = rs.Fields("resolvido_data").Value & ""
                    txtVersao.Text = rs.Fields("resolvido_versao").Value & ""
                    txtOBS.Text = rs.Fields("resolvido_obs").Value & ""
                End If
            End If
            rs.Close()
        Else
            btAnalise.Enabled = False
        End If
    End Sub
End Class
