' Lists level-7 chart-of-accounts entries that have journal postings in a chosen year but no BP,
' DRE or DMPL group mapping, and lets the user open each one for editing. On load the year
' defaults to the one before the open period. Load also checks whether the referential chart has
' any rows, and shows a warning and an update button when it is empty. The search button checks
' the year and calls AtualizarPesquisa, which fills one list view from three queries.
' Double-clicking a row opens the account detail form positioned on that row's id.
Imports Modulos

Public Class frmPesquisarContaSPED

    Private Sub frmPesquisarContaSPED_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first four characters of intAnoMesAberto are read as a year, implicitly converted to
        ' a number, and reduced by one.
        txtAno.Text = Strings.Left(intAnoMesAberto, 4) - 1

        lblPlanoRefNaoEncontrado.Visible = False
        btAttPlanoRef.Visible = False

        Dim Sql As String = ""
        Dim Rst As New ADODB.Recordset

        ' When blnPlanoUnico is false, the count covers only the current company's rows; otherwise
        ' it covers the whole table.
        Sql = "select count(*) as quant from " & strBD_PlanoContas & ".plano_contas_referencial " & IIf(Not blnPlanoUnico, " where id_empresa=" & intIdEmpresa, "")
        If classMySQL.Consultar(Sql, Rst, True) Then
            ' The warning and the button were hidden just above, so they become visible only when
            ' the referential chart is empty.
            If Rst.Fields("quant").Value = 0 Then
                lblPlanoRefNaoEncontrado.Visible = True
                btAttPlanoRef.Visible = True
            End If
            Rst.Close()
        End If


    End Sub

    Private Sub btAttPlanoRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAttPlanoRef.Click
        ' The wait form stays open while UpdatePlanoContasReferencial runs and is closed once it
        ' returns.
        Dim frmAG As New Apoio.UI.frmAguarde("Aguarde! Verificando informações remotas...")
        frmAG.Show(Me)
        UpdatePlanoContasReferencial()
        frmAG.Close()
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Public Sub AtualizarPesquisa()
        Dim frm As New Apoio.UI.frmAguarde
        frm.Show(Me)

        ' The form is disabled during the queries so another search cannot start, and it is
        ' re-enabled at the end.
        Me.Enabled = False

        Dim Sql As String = ""
        Dim Rst As New ADODB.Recordset

        Dim lviData As ListViewItem = New ListViewItem

        ' Clearing first makes each search replace the previous results instead of appending to
        ' them.
        lvConta.Items.Clear()

        'Balanço
        Sql = "SELECT * FROM " & strBD_PlanoContas & ".plano_contas WHERE"
        ' Balance-sheet block: account codes starting with 1 or 2 with an empty grupo_bp, whose id
        ' appears in a journal detail line dated in the typed year.
        Sql &= " grau=7 AND"
        Sql &= " (ISNULL(grupo_bp) OR grupo_bp='') AND"
        Sql &= " (LEFT(conta,1)=1 OR LEFT(conta,1)=2)"
        ' Val converts the year text to a number, so only a numeric value is placed into the SQL.
        Sql &= " AND id IN (SELECT d.`id_conta` FROM diario_det d, diario c WHERE d.id_diario=c.id AND YEAR(DATA)=" & Val(txtAno.Text) & ");"
        If classMySQL.Consultar(Sql, Rst, True) Then
            If Rst.RecordCount > 0 Then
                Do While Not Rst.EOF
                    ' The id is padded to five digits, so 42 becomes "00042". The fourth column
                    ' tags which statement the account is missing.
                    lviData = lvConta.Items.Add(Format(Rst.Fields("id").Value, "00000"))
                    lviData.SubItems.Add(Rst.Fields("conta").Value)
                    lviData.SubItems.Add(Rst.Fields("descricao").Value.ToString.Trim)
                    lviData.SubItems.Add("BP")
                    Rst.MoveNext()
                Loop
            End If
            Rst.Close()
        End If

        'DRE
        Sql = "SELECT * FROM " & strBD_PlanoContas & ".plano_contas WHERE"
        Sql &= " grau=7 AND"
        Sql &= " (ISNULL(grupo_dre) OR grupo_dre='') AND"
        ' Income-statement block: account codes starting with 6 with an empty grupo_dre.
        Sql &= " Left(conta, 1) = 6"
        Sql &= " AND id IN (SELECT d.`id_conta` FROM diario_det d, diario c WHERE d.id_diario=c.id AND YEAR(DATA)=" & Val(txtAno.Text) & ");"
        If classMySQL.Consultar(Sql, Rst, True) Then
            If Rst.RecordCount > 0 Then
                Do While Not Rst.EOF
                    lviData = lvConta.Items.Add(Format(Rst.Fields("id").Value, "00000"))
                    lviData.SubItems.Add(Rst.Fields("conta").Value)
                    lviData.SubItems.Add(Rst.Fields("descricao").Value.ToString.Trim)
                    lviData.SubItems.Add("DRE")
                    Rst.MoveNext()
                Loop
            End If
            Rst.Close()
        End If

        'DMPL
        Sql = "SELECT * FROM " & strBD_PlanoContas & ".plano_contas WHERE"
        Sql &= " grau=7 AND"
        Sql &= "  (ISNULL(grupo_dmpl) OR grupo_dmpl='') AND"
        ' Codes starting with 24 also fall in the balance-sheet range, so such an account can
        ' appear twice, tagged BP and DMPL.
        Sql &= "  Left(conta, 2) = 24"
        Sql &= " AND id IN (SELECT d.`id_conta` FROM diario_det d, diario c WHERE d.id_diario=c.id AND YEAR(DATA)=" & Val(txtAno.Text) & ");"
        If classMySQL.Consultar(Sql, Rst, True) Then
            If Rst.RecordCount > 0 Then
                Do While Not Rst.EOF
                    lviData = lvConta.Items.Add(Format(Rst.Fields("id").Value, "00000"))
                    lviData.SubItems.Add(Rst.Fields("conta").Value)
                    lviData.SubItems.Add(Rst.Fields("descricao").Value.ToString.Trim)
                    lviData.SubItems.Add("DMPL")
                    Rst.MoveNext()
                Loop
            End If
            Rst.Close()
        End If

        frm.Close()
        Me.Enabled = True
    End Sub


    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        ' The search runs only when the year text is exactly four characters long.
        If txtAno.Text.Length <> 4 Then Exit Sub

        AtualizarPesquisa()

    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' Only the list is emptied; the typed year is kept.
        lvConta.Items.Clear()


    End Sub

    Private Sub lvConta_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvConta.DoubleClick
        Dim lvi As ListViewItem
        For Each lvi In lvConta.SelectedItems
            ' One detail form opens for each selected row, located by the row's first column,
            ' which holds the padded id.
            Dim frm As New frmCadastroPlanoContasDet(Me)
            frm.Show(Me)
            frm.Localizar(lvi.SubItems(0).Text)
        Next
    End Sub

End Class
