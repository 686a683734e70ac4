' Shows one column of a stored error record, chosen by the combo box, in a text box. The caller
' sets id_erro before the form loads; Load picks the first column and queries, and every selection
' change queries the erro table again and rewrites the text.
Imports ADODB
Imports Modulos

Public Class frmRelErroDetalhe

    Public id_erro As Double

    Private Sub frmRelErroDetalhe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Owner.BringToFront()
    End Sub

    Private Sub frmRelErroDetalhe_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        End If
    End Sub

    Private Sub frmRelErroDetalhe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        cmbCampo.SelectedIndex = 0
        txtInfo.Text = ""
        Pesquisar()
    End Sub


    Private Sub Pesquisar()
        Dim rs As New Recordset
        Dim query As String

        ' id_erro is concatenated as text, so 42 yields "where id=42".
        query = "select `descricao`,`sql`,`form` from erro where id=" & id_erro

        If classMySQL.Consultar(query, rs, True) Then
            ' When no row matches, txtInfo keeps its current text, which is empty right after
            ' Load.
            If rs.RecordCount > 0 Then
                ' Index 0, 1 and 2 map to descricao, sql and form.
                If cmbCampo.SelectedIndex = 0 Then
                    txtInfo.Text = Convert.ToString(rs.Fields("descricao").Value)
                ElseIf cmbCampo.SelectedIndex = 1 Then
                    txtInfo.Text = Convert.ToString(rs.Fields("sql").Value)
                ElseIf cmbCampo.SelectedIndex = 2 Then
                    txtInfo.Text = Convert.ToString(rs.Fields("form").Value)
                End If
            End If
            rs.Close()
        End If
    End Sub


    Private Sub cmbCampo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCampo.SelectedIndexChanged
        Pesquisar()
    End Sub
End Class
