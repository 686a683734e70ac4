' Searches accounting journal entries by period, code, value, account range, batch, origin,
' debit/credit side, entry type, partida and history text, and lists each matching detail line.
' Pesquisar builds one SQL filter from the form fields and fills lvResultado. While reading, it
' totals debits and credits and checks two things: that each entry's debits and credits balance,
' and that each line's account exists, is active and allows the entry's type. Warnings go to
' lbAviso. The workbook export, the sum window and the double-click all read the listed rows by
' subitem position, so they depend on the column order set in Pesquisar; the detail id in subitem
' 12 drives the grouped queries. Load and the new button set the period to the open month and
' apply the configured account mask, while the account and batch pickers call back into the public
' Localizar methods named as text.
Imports ADODB
Imports GemBox.Spreadsheet
Imports Modulos.classPrincipal
Imports Modulos.classMySQL

Public Class frmLocalizarLancto

    ''' <summary>
    ''' After LimparForm, re-applies the same defaults as Load and ticks the entry-type and
    ''' single/double boxes so a fresh search admits those rows.
    ''' </summary>
    Private Sub btNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNovo.Click
        LimparForm(Me)
        chkDupla.Checked = True
        chkFiscal.Checked = True
        chkRegulatorio.Checked = True
        chkSimples.Checked = True
        chkSocietario.Checked = True
        ' intAnoMesAberto is read as yyyyMM: its last two characters give the month and its first
        ' four the year, so the text names the first day of that month; the conversion to Date
        ' follows the current culture's date order.
        Dim varData As Date = "01/" & Strings.Right(intAnoMesAberto, 2) & "/" & Strings.Left(intAnoMesAberto, 4)
        Dim varDataFinal As Date
        ' One month ahead minus one day lands on the month's last day, e.g. day 30 for a 30-day
        ' month and day 28 or 29 for February.
        varDataFinal = varData.AddMonths(1).AddDays(-1)
        Dim varMascaraConta As String = GetConfig("conta.Mascara", Nothing, Nothing, "")
        dtpInicial.Value = varData
        dtpFinal.Value = varDataFinal
        ' An empty mask setting leaves the controls' own mask in place.
        If varMascaraConta.Length > 0 Then
            txtContaInicial.Mask = varMascaraConta
            txtContaFinal.Mask = varMascaraConta
        End If
        ' Index 0 of both combos means no origin filter and both sides, because Pesquisar skips
        ' those filters at index 0.
        cmbOrigem.SelectedIndex = 0
        cmbBuscarDebCredito.SelectedIndex = 0

    End Sub

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Pesquisar()
    End Sub

    ''' <summary>
    ''' Appends one AND clause per filled field, runs the query, then fills the list while tallying
    ''' totals and warnings; only the type and partida clauses form parenthesised groups.
    ''' </summary>
    Private Sub Pesquisar()
        ' The id and history code are left-padded to 10 and 5 digits, so the id text in column 0
        ' equals Format(id, "0000000000"), which is used later to find an entry's rows.
        Dim SQL As String = "select convert(lpad(diario.id,10,'0') using utf8) as id, partida, id_string_lote,data,conta_formatada,valor,deb_cred,convert(lpad(id_historico_padrao,5,'0') using utf8) as id_historico_padrao,descricao_historico_padrao,descricao_origem,tipo,diario_det.id as id_det, descricao_conta, id_conta from " & _
                            " diario, diario_det where diario.id=diario_det.id_diario "
        ' The date range always applies and is inclusive at both ends, written in the yyyy-MM-dd
        ' form that MySQL compares as dates.
        SQL = SQL & " and data between '" & Format(dtpInicial.Value, "yyyy-MM-dd") & "' and '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "'"
        If txtCodigo.Text.Length > 0 Then
            SQL = SQL & " and diario.id=" & Val(txtCodigo.Text)
        End If
        ' The range applies only when both bounds are filled; one bound alone adds nothing.
        If txtValorInicial.Text.Length > 0 And txtValorFinal.Text.Length > 0 Then
            SQL = SQL & " and ( valor>= " & SetDoubleMySql(CDbl(txtValorInicial.Text)) & " and valor<=" & SetDoubleMySql(CDbl(txtValorFinal.Text)) & ")"
        End If

        If txtValor.Text.Length > 0 Then
            ' Approximate mode compares the value's text with LIKE 'typed%', so it matches any
            ' value whose text starts with the typed number.
            If chkAproximadamente.Checked = True Then
                SQL = SQL & " and valor like('" & SetDoubleMySql(CDbl(txtValor.Text)) & "%')"
            Else
                SQL = SQL & " and valor =" & SetDoubleMySql(CDbl(txtValor.Text))
            End If
        End If

        If cmbBuscarDebCredito.SelectedIndex > 0 Then
            ' Only the first letter of the chosen text is used, to match the D or C stored in
            ' deb_cred.
            SQL = SQL & " and deb_cred='" & Strings.Left(cmbBuscarDebCredito.Text, 1) & "'"
        End If

        ' With prompts and literals excluded, Text returns only the typed characters, so an
        ' untouched mask reads as empty and the bounds compare as plain numbers.
        txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

        If txtContaInicial.Text.Length > 0 Then
            ' The stored account has its dots removed and is cast to a number, the same form
            ' ContaNumerica produces; e.g. 1.01.001 becomes 101001 on both sides.
            SQL = SQL & " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & ContaNumerica(txtContaInicial.Text)
        End If

        If txtContaFinal.Text.Length > 0 Then
            SQL = SQL & " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & ContaNumerica(txtContaFinal.Text)
        End If

        ' Restores the literal-including format so later reads and the display keep the mask
        ' separators.
        txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
        txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals

        ' The batch code is reduced to its leading number by Val before being added to the query.
        If txtCodigoLote.Text.Length > 0 Then
            SQL = SQL & " and id_lote=" & Val(txtCodigoLote.Text)
        End If

        If cmbOrigem.SelectedIndex > 0 Then
            ' The origin id is taken from the first three characters of the combo text.
            SQL = SQL & " and id_origem=" & Mid(cmbOrigem.Text, 1, 3)
        End If


        ' The four type boxes build one parenthesised group. A checked box adds an OR alternative;
        ' an unchecked box adds AND NOT to the preceding term. Because AND binds tighter than OR,
        ' the group admits just the checked types; e.g. R and F checked gives (tipo='R' and not
        ' tipo='S' and not tipo='2' or tipo='F'). With R unchecked, 1=0 opens the group as an
        ' always-false term, and with all four unchecked no row passes.
        If chkRegulatorio.Checked = True Then
            SQL = SQL & " and ( diario.tipo='R'"
        Else
            SQL = SQL & " and ( 1=0"
        End If

        If chkSocietario.Checked = True Then
            SQL = SQL & " or diario.tipo='S'"
        Else
            SQL = SQL & " and not diario.tipo='S'"
        End If

        If chkFiscal2.Checked = True Then
            SQL = SQL & " or diario.tipo='2'"
        Else
            SQL = SQL & " and not diario.tipo='2'"
        End If

        If chkFiscal.Checked = True Then
            SQL = SQL & " or diario.tipo='F' )"
        Else
            SQL = SQL & " and not diario.tipo='F' )"
        End If

        ' The two partida boxes form a second parenthesised group; with both checked it admits
        ' partida S or D.
        If chkSimples.Checked = True Then
            SQL = SQL & " and ( diario.partida='S'"
        Else
            SQL = SQL & " and ( not diario.partida='S'"
        End If

        If chkDupla.Checked = True Then
            SQL = SQL & " or diario.partida='D' )"
        Else
            SQL = SQL & " and not diario.partida='D' )"
        End If

        If txtHistorico.Text.Length > 0 Then
            ' Backslashes and then single quotes are doubled so the typed text stays inside the
            ' quoted LIKE pattern, which matches it anywhere in the history description.
            SQL = SQL & " and descricao_historico_padrao like('%" & Replace(Replace(txtHistorico.Text, "\", "\\"), "'", "''") & "%')"
        End If

        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim item As New ListViewItem

        ' Running sums over all listed lines, shown in the total labels at the end.
        Dim dblDebito As Double = 0
        Dim dblCredito As Double = 0
        ' Counts every warning line added to lbAviso, both imbalances and account problems.
        Dim dblAviso As Double = 0
        ' Id of the entry being read; 0 until the first row seeds it.
        Dim dblIDAtual As Double = 0
        ' Debits minus credits of the current entry; it should end near zero for a balanced entry.
        Dim dblSomaValores As Double = 0

        ' Counters and lists are reset before querying, so a failed or empty query leaves them at
        ' zero.
        lblNumeroRegistro.Text = "Registros (0)"
        lblAviso.Text = "Avisos (0)"
        lvResultado.Items.Clear()
        lbAviso.Items.Clear()

        If Consultar(SQL, rs, True) Then
            If rs.RecordCount > 0 Then
                ' Export is enabled only once a search returns rows.
                btExportar.Enabled = True
                pgb.Value = 0
                pgb.Minimum = 0
                ' The progress bar runs from 0 to the row count and advances once per row.
                pgb.Maximum = rs.RecordCount
                Do While rs.EOF = False
                    ' The first row seeds the current id so no change of entry is detected on it.
                    If dblIDAtual = 0 Then
                        dblIDAtual = rs.Fields("id").Value
                    End If

                    ' A new id closes the previous entry, so rows of one entry must arrive
                    ' consecutively for this balance to hold. A leftover beyond one cent either
                    ' way (e.g. debits 100.00 against credits 99.50 leave 0.50) logs a warning and
                    ' paints all of that entry's listed rows red.
                    If dblIDAtual <> rs.Fields("id").Value Then
                        If dblSomaValores > 0.01 Or dblSomaValores < -0.01 Then
                            lbAviso.Items.Add("Lancto: " & dblIDAtual & " com diferença (R$ " & Format(dblSomaValores, "Standard") & ") entre débito e crédito.")
                            dblAviso += 1

                            For Each list As ListViewItem In lvResultado.Items
                                If list.SubItems(0).Text = Format(dblIDAtual, "0000000000") Then
                                    list.BackColor = Color.Red
                                End If
                            Next
                        End If

                        ' The balance restarts for the entry that begins on this row.
                        dblSomaValores = 0
                        dblIDAtual = rs.Fields("id").Value
                    End If

                    ' The column order here is what ExportarExcel, Somar and the double-click read
                    ' by index: 0 id, 1 partida, 6 value, 7 D/C, 12 detail id.
                    item = lvResultado.Items.Add(rs.Fields("id").Value.ToString)
                    item.SubItems.Add(rs.Fields("partida").Value.ToString)
                    item.SubItems.Add(rs.Fields("id_string_lote").Value.ToString)
                    item.SubItems.Add(Format(rs.Fields("data").Value, "dd/MM/yyyy"))
                    item.SubItems.Add(rs.Fields("conta_formatada").Value.ToString)
                    item.SubItems.Add(rs.Fields("descricao_conta").Value.ToString.Trim)
                    item.SubItems.Add(Format(rs.Fields("valor").Value, "Standard"))
                    item.SubItems.Add(rs.Fields("deb_cred").Value.ToString)
                    item.SubItems.Add(rs.Fields("id_historico_padrao").Value.ToString)
                    item.SubItems.Add(rs.Fields("descricao_historico_padrao").Value.ToString)
                    item.SubItems.Add(rs.Fields("descricao_origem").Value.ToString)
                    item.SubItems.Add(rs.Fields("tipo").Value.ToString)
                    item.SubItems.Add(rs.Fields("id_det").Value.ToString)

                    ' Any side other than D counts as credit; debits add to the entry balance and
                    ' credits subtract from it.
                    If rs.Fields("deb_cred").Value = "D" Then
                        dblDebito = dblDebito + rs.Fields("valor").Value
                        dblSomaValores = dblSomaValores + rs.Fields("valor").Value
                    Else
                        dblCredito = dblCredito + rs.Fields("valor").Value
                        dblSomaValores = dblSomaValores - rs.Fields("valor").Value
                    End If

                    ' Each line looks up its account in the chart of accounts, one query per row;
                    ' when the chart is not shared, the lookup is also limited to the current
                    ' company.
                    SQL = "select regulatoria,societaria,fiscal,fiscal2,grau,ativo from " & strBD_PlanoContas & ".plano_contas where id=" & rs.Fields("id_conta").Value
                    If blnPlanoUnico = False Then
                        SQL = SQL & " and id_empresa=" & intIdEmpresa
                    End If


                    If Consultar(SQL, rs2, True) Then
                        If rs2.RecordCount > 0 Then

                            ' The entry type must match the account's flag for that type (value
                            ' 1); a mismatch, or a type outside R, S, F and 2, paints the row
                            ' yellow and logs a warning.
                            Select Case rs.Fields("tipo").Value
                                Case "R"
                                    If Not rs2.Fields("regulatoria").Value = 1 Then
                                        item.BackColor = Color.Yellow
                                        lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " não está configurada como Regulatória. Cód. do Lancto: " & rs.Fields("id").Value)
                                        dblAviso += 1
                                    End If
                                Case "S"
                                    If Not rs2.Fields("societaria").Value = 1 Then
                                        item.BackColor = Color.Yellow
                                        lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " não está configurada como Societária. Cód. do Lancto: " & rs.Fields("id").Value)
                                        dblAviso += 1
                                    End If
                                Case "F"
                                    If Not rs2.Fields("fiscal").Value = 1 Then
                                        item.BackColor = Color.Yellow
                                        lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " não está configurada como Fiscal. Cód. do Lancto: " & rs.Fields("id").Value)
                                        dblAviso += 1
                                    End If
                                Case "2"
                                    If Not rs2.Fields("fiscal2").Value = 1 Then
                                        item.BackColor = Color.Yellow
                                        lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " não está configurada como Fiscal 2. Cód. do Lancto: " & rs.Fields("id").Value)
                                        dblAviso += 1
                                    End If
                                Case Else
                                    item.BackColor = Color.Yellow
                                    lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " não está configurada corretamente (tipo " & rs.Fields("tipo").Value.ToString & "). Cód. do Lancto: " & rs.Fields("id").Value)
                                    dblAviso += 1
                            End Select

                            ' An inactive account paints the row red, overriding any yellow set
                            ' just above.
                            If rs2.Fields("ativo").Value = 0 Then
                                item.BackColor = Color.Red
                                lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " está inativada na empresa. Cód. do Lancto: " & rs.Fields("id").Value)
                                dblAviso += 1
                            End If


                        Else
                            ' An account id with no match in the chart also paints the row red.
                            item.BackColor = Color.Red
                            lbAviso.Items.Add("Conta: " & rs.Fields("conta_formatada").Value & " não existe no plano de contas da empresa. Cód. do Lancto: " & rs.Fields("id").Value)
                            dblAviso += 1
                        End If
                        ' rs2 is closed after each lookup so the same recordset can be opened
                        ' again on the next row.
                        rs2.Close()
                    End If

                    'Incremetar a progress bar em 1
                    pgb.Value += 1

                    rs.MoveNext()
                Loop

                ' No change of id follows the last entry, so it is checked here.
                If dblSomaValores > 0.01 Or dblSomaValores < -0.01 Then
                    ' Uses the same one-cent tolerance and red marking as the check inside the
                    ' loop.
                    lbAviso.Items.Add("Lancto: " & dblIDAtual & " com diferença (R$ " & Format(dblSomaValores, "Standard") & ") entre débito e crédito.")
                    dblAviso += 1
                    For Each list As ListViewItem In lvResultado.Items
                        If list.SubItems(0).Text = Format(dblIDAtual, "0000000000") Then list.BackColor = Color.Red
                    Next
                End If

                ' RecordCount counts detail lines, not entries.
                lblNumeroRegistro.Text = "Registros (" & rs.RecordCount & ")"
                lblAviso.Text = "Avisos (" & dblAviso & ")"
            End If
        End If

        ' Totals are written even when the query fails, and then show zero.
        lblTotalDebito.Text = Format(dblDebito, "Standard")
        lblTotalCredito.Text = Format(dblCredito, "Standard")

    End Sub

    ''' <summary>
    ''' Turns an unmasked account text into a numeric SQL literal. Dots are dropped and the rest is
    ''' parsed with invariant culture, allowing surrounding spaces; e.g. 1.01.001 gives 101001. Text
    ''' that fails to parse returns NULL, and a comparison with NULL matches no row, so the search
    ''' then comes back empty.
    ''' </summary>
    Private Function ContaNumerica(ByVal texto As String) As String
        Dim valor As Decimal
        If Decimal.TryParse(Replace(texto, ".", ""), Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite, Globalization.CultureInfo.InvariantCulture, valor) Then
            Return valor.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Only an owned form is disposed here, after its owner is brought forward.
    ''' </summary>
    Private Sub frmLocalizarLancto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the form and Ctrl+N clears the fields; SuppressKeyPress keeps the key from
    ''' also reaching the focused control.
    ''' </summary>
    Private Sub frmLocalizarLancto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        ElseIf e.KeyCode = Keys.N And e.Control Then
            e.SuppressKeyPress = True
            LimparForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Sets the same defaults as the new button: the open month as the period, the configured
    ''' account mask, and the first combo entries.
    ''' </summary>
    Private Sub frmLocalizarLancto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim varData As Date = "01/" & Strings.Right(intAnoMesAberto, 2) & "/" & Strings.Left(intAnoMesAberto, 4)
        Dim varDataFinal As Date
        varDataFinal = varData.AddMonths(1).AddDays(-1)
        Dim varMascaraConta As String = GetConfig("conta.Mascara", Nothing, Nothing, "")
        dtpInicial.Value = varData
        dtpFinal.Value = varDataFinal
        If varMascaraConta.Length > 0 Then
            txtContaInicial.Mask = varMascaraConta
            txtContaFinal.Mask = varMascaraConta
        End If
        cmbOrigem.SelectedIndex = 0
        cmbBuscarDebCredito.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Keys typed into the lower value bound go through SomenteDouble.
    ''' </summary>
    Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorInicial.KeyPress
        SomenteDouble(e.KeyChar, txtValorInicial, True)
    End Sub

    ''' <summary>
    ''' Keys typed into the entry code go through SomenteInteger.
    ''' </summary>
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        SomenteInteger(e.KeyChar, txtCodigo, False)
    End Sub

    Private Sub btLimparContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaInicial.Click
        txtContaInicial.Text = ""
    End Sub

    Private Sub btLimparContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaFinal.Click
        txtContaFinal.Text = ""
    End Sub

    ''' <summary>
    ''' Callback for the account picker; its name is passed as text in btPesqContaInicial_Click, so
    ''' it must keep this name and stay public. The field is cleared first, so an id with no account
    ''' leaves it empty.
    ''' </summary>
    Public Sub LocalizarContaInicial(ByVal id As Double)
        Dim SQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rs As New ADODB.Recordset

        txtContaInicial.Text = ""

        If Consultar(SQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtContaInicial.Text = rs.Fields("conta").Value.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Callback named in btPesqContaFinal_Click, with the same clear-then-fill behaviour as
    ''' LocalizarContaInicial, applied to the upper bound.
    ''' </summary>
    Public Sub LocalizarContaFinal(ByVal id As Double)
        Dim SQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim rs As New ADODB.Recordset

        txtContaFinal.Text = ""

        If Consultar(SQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtContaFinal.Text = rs.Fields("conta").Value.ToString
            End If
        End If
    End Sub

    Private Sub btPesqContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaInicial.Click
        ' Opens the account search with this form and the name of the method to call back.
        modPesquisa.PesquisarConta(Me, "LocalizarContaInicial", "")
    End Sub

    Private Sub txtContaInicial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaInicial.KeyDown
        ' F3 opens the account search as if its button were clicked.
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            btPesqContaInicial.PerformClick()
        End If
    End Sub

    Private Sub btPesqContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaFinal.Click
        modPesquisa.PesquisarConta(Me, "LocalizarContaFinal", "")
    End Sub

    Private Sub txtContaFinal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaFinal.KeyDown
        ' F3 opens the search for the upper account bound.
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            btPesqContaFinal.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Clears both the batch code and its description, so no batch filter applies.
    ''' </summary>
    Private Sub btLimparLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparLote.Click
        txtCodigoLote.Text = ""
        txtDescricaoLote.Text = ""
    End Sub

    ''' <summary>
    ''' Callback named in btPesqLote_Click. On a hit, the code is shown padded to five digits (e.g.
    ''' 42 as 00042) with the batch text beside it; a miss leaves both fields empty.
    ''' </summary>
    Public Sub LocalizarLote(ByVal id As Double)
        Dim SQL As String = "select id_string from lote where id=" & id
        Dim rs As New ADODB.Recordset

        txtCodigoLote.Text = ""
        txtDescricaoLote.Text = ""

        If Consultar(SQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtCodigoLote.Text = Format(id, "00000")
                txtDescricaoLote.Text = rs.Fields("id_string").Value.ToString
            End If
        End If
    End Sub

    Private Sub btPesqLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqLote.Click
        ' The search form receives this form, the callback name, the lote table, its ordering and
        ' the column sets, and is shown owned by this form.
        Dim freq As New Apoio.UI.frmPesquisaSimples
        freq.p1FormOrigem = Me
        freq.p2MetodoOrigem = "LocalizarLote"
        freq.p3Tabela = "lote"
        freq.p4CriterioOpcional = ""
        freq.p5OrdemListagem = "id_string"
        freq.p6Colunas = p6_lote_colunas
        freq.p7ColunasLista = p7_lote_colunasLista
        freq.p8ColunasFiltro = p8_lote_colunasFiltro
        freq.p9RetornarResultado = True
        freq.Show(Me)
    End Sub

    Private Sub txtCodigoLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoLote.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            btPesqLote.PerformClick()
        ElseIf e.KeyCode = Keys.Enter And txtCodigoLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LocalizarLote(txtCodigoLote.Text)
        End If
    End Sub

    Private Sub txtCodigoLote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoLote.KeyPress
        SomenteInteger(e.KeyChar, txtCodigoLote, False)
    End Sub

    Private Sub lvResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvResultado.DoubleClick
        ' Each selected row opens its own entry window: partida D goes to the double-entry form
        ' and anything else to the single-entry form. The form is found by the padded id in column
        ' 0, and it is shown before Localizar is called.
        For Each list As ListViewItem In Me.lvResultado.SelectedItems
            If list.SubItems(1).Text = "D" Then
                Dim fLctoDupla As New frmLanctoDuplo
                fLctoDupla.Show(Me)
                fLctoDupla.Localizar(list.SubItems(0).Text)
                fLctoDupla.BringToFront()
            Else
                Dim fLctoSimples As New frmLanctoSimples
                fLctoSimples.Show(Me)
                fLctoSimples.Localizar(list.SubItems(0).Text)
                fLctoSimples.BringToFront()
            End If
        Next
    End Sub

    Private Sub lvResultado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvResultado.SelectedIndexChanged
        ' Summing needs at least one selected row, because Somar builds its id list from the
        ' selection.
        If Me.lvResultado.SelectedItems.Count > 0 Then
            btSoma.Enabled = True
        Else
            btSoma.Enabled = False
        End If
    End Sub

    Private Sub btExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExportar.Click
        ' With a selection, Yes exports only the selected rows and No exports all of them; with no
        ' selection, all rows are exported.
        If Me.lvResultado.SelectedItems.Count > 0 Then
            If MsgBox("O sistema exportará todos os registros da consulta." & vbCrLf & vbCrLf & "Ou clique SIM para exportar somente registros selecionados.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then
                ExportarExcel("S")
            Else
                ExportarExcel("T")
            End If
        Else
            ExportarExcel("T")
        End If
    End Sub

    ''' <summary>
    ''' Writes the listed rows to an Analítico sheet and per-account debit and credit sums to a
    ''' Sintético sheet, then saves a timestamped .xlsx in a chosen folder. Mode S means selected
    ''' rows; any other value means all rows.
    ''' </summary>
    Private Sub ExportarExcel(ByVal modo As String)
        Dim SQL As String = ""
        Dim rs As New ADODB.Recordset

        Dim linha As Double = 5
        Dim arquivo As String = ""

        ' A cancelled folder dialog leaves the path empty, which stops the export below.
        If fbd.ShowDialog(Me) = DialogResult.OK Then arquivo = fbd.SelectedPath

        If arquivo.Length <= 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
            Exit Sub
        End If

        ' A separator is added only when the folder path lacks one. The name joins the upper-cased
        ' company name and the current time to the second, so two exports in the same second would
        ' share a name.
        arquivo = arquivo & IIf(Strings.Right(arquivo, 1) = "\", "", "\") & "Pesquisa_" & UCase(strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & ".xlsx"
        Dim ef As New ExcelFile

        ef.Worksheets.Add("Analítico")
        ef.Worksheets.Add("Sintético")

        ' Rows 1 and 2 span columns A to K for the company name and the title; row 4 holds the
        ' headers and data starts at row 5.
        ef.Worksheets(0).Cells.GetSubrange("A1", "K1").Merged = True
        ef.Worksheets(0).Cells.GetSubrange("A2", "K2").Merged = True
        ef.Worksheets(0).Cells("A1").Style.Font.Size = 250
        ef.Worksheets(0).Cells("A1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("A1").Value = BuscarDadosEmpresa("razao_social")

        ef.Worksheets(0).Cells("A2").Style.Font.Size = 300
        ef.Worksheets(0).Cells("A2").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("A2").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("A2").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("A2").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("A2").Value = "CONSULTA DE LANÇAMENTOS"

        ef.Worksheets(0).Cells("A4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("A4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("A4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("A4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("B4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("B4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("B4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("B4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("C4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("C4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("C4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("C4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("D4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("D4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("D4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("D4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("E4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("E4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("E4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("E4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("F4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("F4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("F4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("F4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("G4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("G4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("G4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("G4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("H4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("H4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("H4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("H4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("I4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("I4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("I4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("I4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("J4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("J4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("J4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("J4").Style.Font.Color = Color.White
        ef.Worksheets(0).Cells("K4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(0).Cells("K4").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(0).Cells("K4").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(0).Cells("K4").Style.Font.Color = Color.White


        ' The headers name the eleven exported columns A to K, in the order the loop below writes
        ' them.
        ef.Worksheets(0).Cells("A4").Value = "CÓD LANCTO"
        ef.Worksheets(0).Cells("B4").Value = "P"
        ef.Worksheets(0).Cells("C4").Value = "LOTE"
        ef.Worksheets(0).Cells("D4").Value = "DATA"
        ef.Worksheets(0).Cells("E4").Value = "CONTA"
        ef.Worksheets(0).Cells("F4").Value = "VALOR"
        ef.Worksheets(0).Cells("G4").Value = "D/C"
        ef.Worksheets(0).Cells("H4").Value = "CÓD HP"
        ef.Worksheets(0).Cells("I4").Value = "HISTÓRICO"
        ef.Worksheets(0).Cells("J4").Value = "ORIGEM"
        ef.Worksheets(0).Cells("K4").Value = "TIPO"

        ef.Worksheets(0).Columns(0).Width = 3500
        ef.Worksheets(0).Columns(1).Width = 500
        ef.Worksheets(0).Columns(2).Width = 2000
        ef.Worksheets(0).Columns(3).Width = 3200
        ef.Worksheets(0).Columns(4).Width = 5000
        ef.Worksheets(0).Columns(5).Width = 3900
        ef.Worksheets(0).Columns(6).Width = 800
        ef.Worksheets(0).Columns(7).Width = 2500
        ef.Worksheets(0).Columns(8).Width = 18000
        ef.Worksheets(0).Columns(9).Width = 6200
        ef.Worksheets(0).Columns(10).Width = 1200

        ' The summary sheet has its headers in row 1 and its data from row 2.
        ef.Worksheets(1).Cells("A1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(1).Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(1).Cells("A1").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(1).Cells("A1").Style.Font.Color = Color.White
        ef.Worksheets(1).Cells("B1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(1).Cells("B1").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(1).Cells("B1").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(1).Cells("B1").Style.Font.Color = Color.White
        ef.Worksheets(1).Cells("C1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ef.Worksheets(1).Cells("C1").Style.Font.Weight = ExcelFont.BoldWeight
        ef.Worksheets(1).Cells("C1").Style.FillPattern.SetSolid(Color.Black)
        ef.Worksheets(1).Cells("C1").Style.Font.Color = Color.White

        ef.Worksheets(1).Cells("A1").Value = "CONTA"
        ef.Worksheets(1).Cells("B1").Value = "D/C"
        ef.Worksheets(1).Cells("C1").Value = "VALOR"

        ef.Worksheets(1).Columns(0).Width = 5000
        ef.Worksheets(1).Columns(1).Width = 800
        ef.Worksheets(1).Columns(2).Width = 3900

        ' Selected rows are used only when mode is S and something is still selected; otherwise
        ' every listed row is exported.
        For Each list As ListViewItem In IIf(modo = "S" And Me.lvResultado.SelectedItems.Count > 0, Me.lvResultado.SelectedItems, Me.lvResultado.Items)
            ' linha is joined into the cell address, e.g. A5 for the first data row. Subitem 5
            ' (the account description) and subitem 12 are not exported.
            ef.Worksheets(0).Cells("A" & linha).Value = list.SubItems(0).Text
            ef.Worksheets(0).Cells("B" & linha).Value = list.SubItems(1).Text
            ef.Worksheets(0).Cells("C" & linha).Value = list.SubItems(2).Text
            ef.Worksheets(0).Cells("D" & linha).Value = list.SubItems(3).Text
            ef.Worksheets(0).Cells("E" & linha).Value = list.SubItems(4).Text
            ' The value is parsed back from its Standard-formatted text using the current culture,
            ' then stored as a number shown with two decimals.
            ef.Worksheets(0).Cells("F" & linha).Value = Convert.ToDouble(list.SubItems(6).Text)
            ef.Worksheets(0).Cells("F" & linha).Style.NumberFormat = "#,##0.00"
            ef.Worksheets(0).Cells("G" & linha).Value = list.SubItems(7).Text
            ef.Worksheets(0).Cells("H" & linha).Value = list.SubItems(8).Text
            ef.Worksheets(0).Cells("I" & linha).Value = list.SubItems(9).Text
            ef.Worksheets(0).Cells("J" & linha).Value = list.SubItems(10).Text
            ef.Worksheets(0).Cells("K" & linha).Value = list.SubItems(11).Text
            linha += 1
        Next

        ' The summary is recomputed in the database from the detail ids of the exported rows,
        ' grouped by account and side.
        SQL = "select conta_formatada,deb_cred,SUM(valor) AS valor from diario d, diario_det dt where "
        SQL = SQL & "d.id=dt.id_diario and dt.id IN ("
        For Each list As ListViewItem In IIf(modo = "S" And Me.lvResultado.SelectedItems.Count > 0, Me.lvResultado.SelectedItems, Me.lvResultado.Items)
            SQL = SQL & list.SubItems(12).Text & ","
        Next
        ' Drops the trailing comma left by the loop.
        SQL = Strings.Left(SQL, SQL.Length - 1)
        SQL = SQL & ") GROUP BY id_conta,deb_cred ORDER BY id_conta"

        ' Summary rows start under the header, in row 2.
        linha = 2

        If Consultar(SQL, rs, True) Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ef.Worksheets(1).Cells("A" & linha).Value = rs.Fields("conta_formatada").Value.ToString
                    ef.Worksheets(1).Cells("B" & linha).Value = rs.Fields("deb_cred").Value.ToString
                    ef.Worksheets(1).Cells("C" & linha).Value = rs.Fields("valor").Value
                    ef.Worksheets(1).Cells("C" & linha).Style.NumberFormat = "#,##0.00"
                    linha += 1
                    rs.MoveNext()
                Loop
            End If
        End If

        ' A failed save shows a warning message instead of propagating the exception.
        Try
            ef.SaveXlsx(arquivo)
            MsgBox("Arquivo " & arquivo & " exportado com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Exportado")
        Catch ex As Exception
            MsgBox("Erro ao exportar o arquivo " & arquivo & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atenção")
        End Try


    End Sub

    Private Sub btSoma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSoma.Click
        Somar()
    End Sub

    ''' <summary>
    ''' Builds a query of debit and credit sums per account over the detail ids of the selected rows
    ''' and opens it in a result window. btSoma is enabled only while rows are selected.
    ''' </summary>
    Private Sub Somar()
        Dim SQL As String = ""
        Dim SQL2 As String = ""

        SQL = "select conta_formatada as `Conta`,deb_cred as `Deb/Cred`,SUM(valor) AS `Valor` from diario d, diario_det dt where "
        SQL = SQL & "d.id=dt.id_diario and dt.id IN ("

        SQL2 = "select deb_cred as `Deb/Cred`,SUM(valor) AS `Valor` from diario d, diario_det dt where "
        SQL2 = SQL2 & "d.id=dt.id_diario and dt.id IN ("

        For Each list As ListViewItem In Me.lvResultado.SelectedItems
            SQL = SQL & list.SubItems(12).Text & ","
            SQL2 = SQL2 & list.SubItems(12).Text & ","
        Next

        ' Drops the trailing comma the loop leaves before the list is closed.
        SQL = Strings.Left(SQL, SQL.Length - 1)
        SQL2 = Strings.Left(SQL, SQL.Length - 1)
        SQL = SQL & ") GROUP BY id_conta,deb_cred ORDER BY id_conta"
        SQL2 = SQL2 & ") group by deb_cred"

        ' The query text is handed to the result window, which is shown owned by this form.
        Dim fres As New Apoio.UI.frmResultado("Soma", New String() {"Info."}, New String() {SQL}, 800, 600, FormWindowState.Normal)
        fres.Show(Me)

    End Sub

    ''' <summary>
    ''' Keys typed into the exact-value field go through SomenteDouble.
    ''' </summary>
    Private Sub txtValor_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
        SomenteDouble(e.KeyChar, txtValor, True)
    End Sub

    ''' <summary>
    ''' Keys typed into the upper value bound go through SomenteDouble.
    ''' </summary>
    Private Sub txtValorFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorFinal.KeyPress
        SomenteDouble(e.KeyChar, txtValorFinal, True)
    End Sub

End Class
