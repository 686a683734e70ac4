Imports Modulos
Imports Modulos.classPrincipal

''' <summary>
''' Lista os lançamentos do período cujos débitos e créditos diferem, com o mesmo teste dos avisos
''' de frmLocalizarLancto (o que não é "D" conta como crédito; tolerância de 0,01). Um duplo clique
''' abre o lançamento.
''' </summary>
Public Class frmPesquisarDebCred

    ''' <summary>
    ''' The default period is the open month, from DataInicialAberto to the day before the same day
    ''' of the next month.
    ''' </summary>
    Private Sub frmPesquisarDebCred_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.dtpInicial.Value = DataInicialAberto
        Me.dtpFinal.Value = DataInicialAberto.AddMonths(1).AddDays(-1)
    End Sub

    Private Sub frmPesquisarDebCred_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not (Me.Owner Is Nothing) Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        ' The inner join leaves out entries with no lines. The HAVING clause adds 'D' lines and
        ' subtracts all others, so debits of 100.00 against credits of 99.995 differ by 0.005 and
        ' are not listed, while 100.00 against 99.98 differ by 0.02 and are listed.
        Dim sql As String = "select d.id,d.partida,d.data,d.tipo,d.descricao_origem," &
            "sum(if(dt.deb_cred='D',dt.valor,0)) as debito,sum(if(dt.deb_cred='D',0,dt.valor)) as credito " &
            "from diario d, diario_det dt where d.id=dt.id_diario and d.data between ? and ? " &
            "group by d.id,d.partida,d.data,d.tipo,d.descricao_origem " &
            "having abs(sum(if(dt.deb_cred='D',dt.valor,-dt.valor)))>0.01 order by d.id"

        Me.lvResultado.Items.Clear()
        ' The start and end dates fill the two placeholders in that order.
        Dim Rs As ADODB.Recordset = classMySQL.ConsultarParametros(sql, True, Me.dtpInicial.Value.Date, Me.dtpFinal.Value.Date)
        If Rs IsNot Nothing Then
            Do While Rs.EOF = False
                Dim item As ListViewItem = Me.lvResultado.Items.Add(Format(Rs.Fields("id").Value, "00000"))
                item.SubItems.Add(Rs.Fields("partida").Value.ToString)
                item.SubItems.Add(Format(Rs.Fields("data").Value, "dd/MM/yyyy"))
                item.SubItems.Add(Rs.Fields("tipo").Value.ToString)
                item.SubItems.Add(Rs.Fields("descricao_origem").Value.ToString)
                item.SubItems.Add(Format(Rs.Fields("debito").Value, "Standard"))
                item.SubItems.Add(Format(Rs.Fields("credito").Value, "Standard"))
                ' The difference is debit minus credit, so a positive value means more debits.
                item.SubItems.Add(Format(Rs.Fields("debito").Value - Rs.Fields("credito").Value, "Standard"))
                Rs.MoveNext()
            Loop
        End If
        Me.lblNumeroRegistro.Text = "Registros (" & Me.lvResultado.Items.Count & ")"
    End Sub

    ''' <summary>Como em frmLocalizarLancto: partida "D" abre frmLanctoDuplo; as outras, frmLanctoSimples.</summary>
    Private Sub lvResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvResultado.DoubleClick
        ' Each selected row opens its own window, owned by this form.
        For Each list As ListViewItem In Me.lvResultado.SelectedItems
            ' SubItems(1) is the partida column.
            If list.SubItems(1).Text = "D" Then
                Dim fLctoDupla As New frmLanctoDuplo
                fLctoDupla.Show(Me)
                ' The five-digit id text, such as "00042", is read as 42 and passed to Localizar
                ' after the window is shown.
                fLctoDupla.Localizar(CDbl(list.SubItems(0).Text))
                fLctoDupla.BringToFront()
            Else
                Dim fLctoSimples As New frmLanctoSimples
                fLctoSimples.Show(Me)
                fLctoSimples.Localizar(CDbl(list.SubItems(0).Text))
                fLctoSimples.BringToFront()
            End If
        Next
    End Sub

End Class
