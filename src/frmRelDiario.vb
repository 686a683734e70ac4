' Prints the general journal for a chosen period as a Crystal Reports document, optionally
' filtered by entry type and by one lot. On load, the date pickers are set to the open month and
' the first layout is selected. Imprimir builds a MySQL query from the form's controls, runs it
' through classMySQL.Consultar into an ADODB recordset, and binds that recordset, a header
' subreport and three parameters to the report before showing it in a viewer. The lot is picked by
' numeric id or by string code through LocalizarLote and LocalizarLoteString. These fill the three
' lot boxes, and Imprimir then reads the id back from txtCodigoLote.
Imports Modulos
Imports Modulos.classPrincipal
Imports Modulos.classMySQL
Imports ADODB
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports Apoio.UI
Imports CTB.NET.modPesquisa
Imports CTB.NET.modLocal

Public Class frmRelDiario

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form disposes itself only when it has an owner. The owner is brought to the front so
    ''' focus returns to it.
    ''' </summary>
    Private Sub frmRelDiario_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmRelDiario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' intAnoMesAberto is read as year digits followed by a two-digit month. The last two
        ' characters become the month and the first four the year, giving "MM/yyyy".
        Dim strDataInicial As String = Microsoft.VisualBasic.Right(CStr(intAnoMesAberto), 2) & "/" & Microsoft.VisualBasic.Left(CStr(intAnoMesAberto), 4)
        ' Prefixing "01/" yields the first day of that month. CDate parses it with the current
        ' culture, so day-first ordering is assumed.
        Dim dtInicial As Date = CDate("01/" & strDataInicial)

        dtpInicial.Value = dtInicial
        ' The end date is one month ahead minus one day, which is the last day of the same month.
        dtpFinal.Value = dtInicial.AddMonths(1).AddDays(-1)

        cmbModelo.SelectedIndex = 0

    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Imprimir()
    End Sub

    Private Sub Imprimir()

        Dim frmAguarde As New frmAguarde("Aguarde! Imprimindo...")
        frmAguarde.Show(Me)
        Application.DoEvents()

        Try
            Dim strSQL As String = ""
            ' Each journal header is joined to its detail rows. The single valor column is split
            ' into separate debito and credito columns by deb_cred. tipo is aliased to
            ' reg_soc_fiscal, presumably the field name the report layout uses.
            strSQL &= "select *,IF(deb_cred='D',valor,0) AS debito,IF(deb_cred='C',valor,0) AS credito, tipo as reg_soc_fiscal  from diario,diario_det where data between '" & Format(dtpInicial.Value, "yyyy-MM-dd") & "' and '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "' AND diario.id=diario_det.id_diario "

            If chkTipoLancto.Checked = True Then
                ' The IN clause is added only when at least one type button is checked, so it is
                ' never empty.
                If rbRegulatorio.Checked = True Or rbSocietario.Checked = True Or rbFiscal.Checked = True Or rbFiscal2.Checked = True Then
                    strSQL &= "AND `diario`.`tipo` IN ("

                    If rbFiscal.Checked = True Then strSQL &= "'F', "
                    If rbSocietario.Checked = True Then strSQL &= "'S', "
                    If rbRegulatorio.Checked = True Then strSQL &= "'R', "
                    If rbFiscal2.Checked = True Then strSQL &= "'2', "
                    ' This drops the trailing ", " left by the last item. For example, only Fiscal
                    ' gives "IN ('F', ", which becomes "IN ('F'" and then "IN ('F') ".
                    strSQL = Microsoft.VisualBasic.Left(strSQL, strSQL.Length - 2)

                    strSQL &= ") "
                End If
            End If

            If txtCodigoLote.Text.Length > 0 Then
                ' Val reads the zero-padded code back as a number, so "00012" filters id_lote=12.
                strSQL &= " and id_lote=" & Val(txtCodigoLote.Text)
            End If

            strSQL &= " order by data"

            Dim rsT As New Recordset
            Dim rptPrinc As New ReportDocument

            Dim strRelatorio As String
            Dim strLivro As String = ""
            Dim dblPagina As Double = 0

            ' Index 0 selects the landscape layout and any other index selects portrait. The path
            ' is relative to the application folder.
            If cmbModelo.SelectedIndex = 0 Then
                strRelatorio = "\Rel\relDiarioPaisagem.rpt"
            Else
                strRelatorio = "\Rel\relDiarioRetrato.rpt"
            End If

            Dim strPaginaFolha As String = "Página"
            If chkFolha.Checked Then strPaginaFolha = "Folha"

            If txtLivro.Text.Length > 0 Then
                ' The book number is padded to five digits, so "7" becomes " - Livro: 00007". CDbl
                ' throws on non-numeric text. The Finally block still closes the wait window.
                strLivro = " - Livro: " & Format(CDbl(txtLivro.Text), "00000")
            End If

            If txtPagina.Text.Length > 0 Then
                ' The starting page number is passed as pNrPagina and stays 0 when the box is
                ' blank.
                dblPagina = CDbl(txtPagina.Text)
            End If

            'Imprime Diário
            If classMySQL.Consultar(strSQL, rsT, True) Then
                If rsT.RecordCount > 0 Then
                    If File.Exists(My.Application.Info.DirectoryPath & strRelatorio) Then

                        rptPrinc.Load(My.Application.Info.DirectoryPath & strRelatorio)
                        rptPrinc.SetDataSource(rsT)
                        ' The header subreport gets its own data source. The period line carries
                        ' the optional book suffix.
                        rptPrinc.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio("Diário Geral", _
                            "Período de: " & Format(Me.dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(Me.dtpFinal.Value, "dd/MM/yyyy") & strLivro, _
                            "Razão"))
                        ' The zebra option is passed as 1 or 0 rather than a Boolean.
                        rptPrinc.SetParameterValue("pZebrado", IIf(chkZebrado.Checked = True, 1, 0))
                        rptPrinc.SetParameterValue("pNrPagina", dblPagina)
                        rptPrinc.SetParameterValue("pPaginaFolha", strPaginaFolha)

                        Dim Visualizar As New Apoio.UI.frmRelatorio()
                        Visualizar.cryRpt = rptPrinc
                        Visualizar.Show(Me)

                    Else
                        MsgBox("O arquivo `relDiario.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                    End If
                Else
                    MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
            End If

        Finally
            ' The wait window is closed even when an exception leaves Imprimir, because there is
            ' no Catch here.
            frmAguarde.Close()
        End Try

    End Sub

    Private Sub chkTipoLancto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTipoLancto.CheckedChanged
        If chkTipoLancto.Checked = True Then
            grpTipoLancto.Enabled = True
        Else
            ' The radio buttons are reset when the filter is turned off. Imprimir ignores them
            ' unless chkTipoLancto is checked.
            grpTipoLancto.Enabled = False
            rbRegulatorio.Checked = True
            rbFiscal.Checked = False
            rbSocietario.Checked = False
            rbFiscal2.Checked = False
        End If
    End Sub

    Private Sub btLimparLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparLote.Click
        txtCodigoLote.Text = ""
        txtCodigoStringLote.Text = ""
        txtDescricaoLote.Text = ""
    End Sub

    Private Sub btPesqLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqLote.Click
        ' The method name is passed as a string, matching the public LocalizarLote below. "ativo=1
        ' " limits the search to active lots.
        PesquisarLote(Me, "LocalizarLote", "ativo=1 ")
    End Sub

    Public Sub LocalizarLote(ByVal id As Double)
        Dim strSQL As String
        Dim rsT As New Recordset

        strSQL = "select id_string,descricao" & _
                 " from lote" & _
                 " where id=" & id & " and ativo=1 "

        ' All three boxes are cleared first, so an unknown or inactive id leaves them empty and
        ' printing is unfiltered by lot.
        txtCodigoLote.Text = ""
        txtDescricaoLote.Text = ""
        txtCodigoStringLote.Text = ""

        If classMySQL.Consultar(strSQL, rsT, True) Then
            If rsT.RecordCount > 0 Then
                ' The id is shown zero-padded to five digits. The same text is what Imprimir later
                ' passes through Val.
                txtCodigoLote.Text = Format(id, "00000")
                txtDescricaoLote.Text = rsT.Fields("descricao").Value
                txtCodigoStringLote.Text = rsT.Fields("id_string").Value.ToString
            End If
        End If
    End Sub

    Public Sub LocalizarLoteString(ByVal id As String)
        Dim strSQL As String
        Dim rsT As New Recordset

        strSQL = "select id,id_string,descricao" & _
                 " from lote" & _
                 " where id_string='" & Replace(Replace(id, "\", "\\"), "'", "''") & "' and ativo=1 "

        txtCodigoLote.Text = ""
        txtDescricaoLote.Text = ""
        txtCodigoStringLote.Text = ""

        If classMySQL.Consultar(strSQL, rsT, True) Then
            If rsT.RecordCount > 0 Then
                ' The numeric id comes from the row found by string code, so both boxes stay
                ' consistent for Imprimir.
                txtCodigoLote.Text = Format(rsT.Fields("id").Value, "00000")
                txtDescricaoLote.Text = rsT.Fields("descricao").Value
                txtCodigoStringLote.Text = rsT.Fields("id_string").Value.ToString
            End If
        End If
    End Sub

    Private Sub txtCodigoLote_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigoLote.GotFocus
        Me.txtCodigoLote.SelectAll()
    End Sub

    Private Sub txtCodigoLote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoLote.KeyDown

        If e.KeyCode = Keys.F3 Then
            ' SuppressKeyPress stops F3 and Enter from also reaching the text box as input.
            e.SuppressKeyPress = True
            PesquisarLote(Me, "LocalizarLote", "ativo=1 ")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigoLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            ' CDbl turns the typed code into the id. Leading zeros are accepted, so "00012" looks
            ' up id 12.
            LocalizarLote(CDbl(Me.txtCodigoLote.Text))
        End If
    End Sub

    Private Sub txtCodigoLote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoLote.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigoLote, False)
    End Sub

    Private Sub txtCodigoStringLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoStringLote.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            ' F3 here passes the string-code lookup as the callback, so the search result is
            ' resolved by id_string.
            PesquisarLote(Me, "LocalizarLoteString", "ativo=1 ")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigoStringLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LocalizarLoteString(Me.txtCodigoStringLote.Text)
        End If
    End Sub

End Class
