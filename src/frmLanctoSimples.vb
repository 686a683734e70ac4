' Edits one journal entry from table diario (only rows with partida='S') together with its lines
' in diario_det. Header fields (date, type, batch, origin) sit in group boxes, and lines are
' staged in the list view lvLancto. AddList validates the line editor and appends a row,
' LocalizarDet pulls a row back into the editor, and Totalizador sums debits against credits.
' btSalvar runs Salvar for the header and then SalvarDet for the lines, with
' SalvarAuditoriaSimples calls around each write. The Localizar* methods are public because their
' names are passed as strings to the Pesquisar* search routines, which fill the matching code and
' description fields.
Imports Modulos
Imports Modulos.classPrincipal

Public Class frmLanctoSimples
    ''' <summary>
    ''' Account input mask read from configuration in the Load handler; AddList reapplies it to
    ''' txtConta after each line is added.
    ''' </summary>
    Dim mascara As String
    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' With "Manter Hist." checked, only the entry codes, the editor's detail id and the list
        ' are cleared. Date, type, batch and the line editor carry over into the new entry.
        ' Otherwise LimparForm clears the whole form.
        If Me.chkManterHistorico.Checked Then
            Me.txtCodigo.Text = ""
            Me.txtCodigoDet.Text = ""
            Me.txtCodigoPesquisa.Text = ""
            Me.txtCodigoPrincipal.Text = ""
            Me.lvLancto.Items.Clear()
        Else
            LimparForm(Me)
        End If
        ' Localizar may have disabled the code box, the groups and the buttons for a locked
        ' record, so a new entry turns them all back on.
        Me.txtCodigo.Enabled = True
        Me.cmbOrigem.SelectedIndex = 0
        Me.txtValorDebito.Text = "0,00"
        Me.txtValorCredito.Text = "0,00"
        Me.grpDadosGerais.Enabled = True
        Me.grpLancamento.Enabled = True
        Me.btSalvar.Enabled = True
        Me.btExcluir.Enabled = True
        Me.cmbOrigem.SelectedIndex = 0
        Me.lblValorCredito.Text = "Valor de Crédito (R$): 0,00"
        Me.lblValorDebito.Text = "Valor de Débito (R$): 0,00"

        'regulatório
        If intIdEmpresa = 204 Then
            ' When intIdEmpresa equals 204, a Societário selection carried over by "Manter Hist."
            ' is switched to Regulatório.
            If Me.rbSocietario.Checked Then Me.rbRegulatorio.Checked = True
        End If

        Me.txtCodigo.Select()
    End Sub

    ''' <summary>
    ''' Prepares text for a single-quoted MySQL literal by doubling backslashes and apostrophes,
    ''' e.g. d'água becomes d''água. Nothing becomes an empty string. Every free-text value this
    ''' form concatenates into SQL passes through here.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

#Region "LOTE"

    ''' <summary>
    ''' Clears the three lot fields first, so a failed query or a miss leaves them blank. Only
    ''' active lots with status 'A' match. On a hit the id is zero-padded to five digits (42 becomes
    ''' "00042") and focus moves on. On a miss the emptied description is selected.
    ''' </summary>
    Public Sub LocalizarLote(ByVal id As Double)
        Dim sql As String = "select id_string,descricao from lote where id=" & id & " and ativo=1 and status='A'"
        Dim Rs As New ADODB.Recordset
        Me.txtCodigoLote.Text = ""
        Me.txtDescricaoLote.Text = ""
        Me.txtCodigoStringLote.Text = ""

        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                Me.txtCodigoLote.Text = Format(id, "00000")
                Me.txtDescricaoLote.Text = CStr(Rs.Fields("descricao").Value).ToString
                Me.txtCodigoStringLote.Text = CStr(Rs.Fields("id_string").Value).ToString
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            Else
                Me.txtDescricaoLote.SelectAll()
            End If
        End If
    End Sub

    Private Sub txtCodigoLote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoLote.GotFocus
        Me.txtCodigoLote.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 opens the lot search and passes "LocalizarLote" by name with the same active/open filter.
    ''' Enter with text looks the code up, and Enter on an empty box just advances. SuppressKeyPress
    ''' keeps Enter and F3 from reaching the textbox.
    ''' </summary>
    Private Sub txtCodigoLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoLote.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarLote(Me, "LocalizarLote", "ativo=1 and status='A'")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigoLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            ' The KeyPress handler passes each key through SomenteInteger before this CDbl
            ' conversion runs.
            LocalizarLote(CDbl(Me.txtCodigoLote.Text))
        ElseIf e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    Private Sub txtCodigoLote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoLote.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigoLote, False)
    End Sub

    Private Sub btPesqLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqLote.Click
        PesquisarLote(Me, "LocalizarLote", "ativo=1 and status='A'")
    End Sub

    Private Sub btLimparLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparLote.Click
        Me.txtCodigoLote.Text = ""
        Me.txtCodigoStringLote.Text = ""
        Me.txtDescricaoLote.Text = ""
    End Sub

#End Region

#Region "DIARIO"

    Private Sub txtCodigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.GotFocus
        Me.txtCodigo.SelectAll()
    End Sub

    ''' <summary>
    ''' Same key scheme as the lot code: F3 searches single-entry records, and Enter either loads
    ''' the typed id or moves on when the box is empty.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarDiarioCompleto(Me, "Localizar", "partida='S'")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigo.Text.Length > 0 Then
            e.SuppressKeyPress = True
            Me.Localizar(CDbl(Me.txtCodigo.Text))
        ElseIf e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Loads a single-entry header and its lines. The PerformClick on btNovo runs first, so the
    ''' form is reset, honouring "Manter Hist.", and an id that is not found leaves a blank new
    ''' entry. The three code boxes receive the same padded id. txtCodigoPrincipal is the one that
    ''' Salvar, SalvarDet, exclusion and copying read to choose update over insert.
    ''' </summary>
    Public Sub Localizar(ByVal id As Double)
        Dim sql As String = "select * from diario where id=" & id & " and partida='S'"
        Dim Rs As New ADODB.Recordset
        Dim RsDet As New ADODB.Recordset
        Dim lstItems As New ListViewItem


        Me.btNovo.PerformClick()

        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                Me.txtCodigo.Enabled = False
                Me.txtCodigo.Text = Format(id, "00000")
                Me.txtCodigoPesquisa.Text = Me.txtCodigo.Text
                Me.txtCodigoPrincipal.Text = Me.txtCodigo.Text

                '-----------------------------------------------------------------------------------
                '--------- cmbOrigem (Sistema de Origem)
                '-----------------------------------------------------------------------------------
                Me.cmbOrigem.SelectedIndex = Me.cmbOrigem.FindString(Format(CDbl(Rs.Fields("id_origem").Value), "000") & " - ")
                ' Lock rule: any origin other than combo index 0, or a record month before
                ' intAnoMesAberto, makes the record read-only. The date is formatted as yyyyMM and
                ' compared as a number, so any earlier month gives a smaller six-digit value.
                ' FindString returns -1 when no entry starts with the padded id_origem plus " - ",
                ' and -1 does not lock the record.
                If Me.cmbOrigem.SelectedIndex > 0 Or CDbl(Format(Rs.Fields("data").Value, "yyyyMM")) < intAnoMesAberto Then
                    Me.btSalvar.Enabled = False
                    Me.btExcluir.Enabled = False
                    Me.grpDadosGerais.Enabled = False
                    Me.grpLancamento.Enabled = False
                Else
                    Me.btSalvar.Enabled = True
                    Me.btExcluir.Enabled = True
                    Me.grpDadosGerais.Enabled = True
                    Me.grpLancamento.Enabled = True
                End If


                Me.dtpData.Value = CDate(Rs.Fields("data").Value)

                ' Maps the stored tipo code to the radio buttons: R Regulatório, F Fiscal, S
                ' Societário, 2 Fiscal2. Any other value leaves the selection that btNovo
                ' produced.
                If CStr(Rs.Fields("tipo").Value) = "R" Then
                    Me.rbRegulatorio.Checked = True
                ElseIf CStr(Rs.Fields("tipo").Value) = "F" Then
                    Me.rbFiscal.Checked = True
                ElseIf CStr(Rs.Fields("tipo").Value) = "S" Then
                    Me.rbSocietario.Checked = True
                ElseIf CStr(Rs.Fields("tipo").Value) = "2" Then
                    Me.rbFiscal2.Checked = True
                End If

                ' Lot data comes from columns copied onto the diario row, not from the lot table,
                ' so lots that are no longer open still display here.
                Me.txtCodigoLote.Text = Format(ValidarCampo(Rs.Fields("id_lote")), "00000")
                Me.txtCodigoStringLote.Text = Rs.Fields("id_string_lote").Value.ToString
                Me.txtDescricaoLote.Text = Rs.Fields("descricao_lote").Value.ToString

                '-----------------------------------------------------------------------------------
                '--------- Detalhes
                '-----------------------------------------------------------------------------------
                sql = "select * from diario_det where id_diario=" & id
                ' The same number of columns is filled for each line; every row in lvLancto uses
                ' this layout. 0 detail id, 1 formatted account, 2 value, 3 D/C flag, 4 history
                ' code, 5 history text, 6 account id, 7 account description. AddList,
                ' LocalizarDet, Totalizador, Salvar and SalvarDet all index these positions.
                If classMySQL.Consultar(sql, RsDet, True) Then
                    If RsDet.RecordCount > 0 Then
                        Do While RsDet.EOF = False
                            lstItems = Me.lvLancto.Items.Add(RsDet.Fields("id").Value)
                            lstItems.SubItems.Add(CStr(RsDet.Fields("conta_formatada").Value).ToString)
                            lstItems.SubItems.Add(Format(RsDet.Fields("valor").Value, "Standard"))
                            lstItems.SubItems.Add(RsDet.Fields("deb_cred").Value)
                            lstItems.SubItems.Add(Format(ValidarCampo(RsDet.Fields("id_historico_padrao")), "00000"))
                            lstItems.SubItems.Add(CStr(RsDet.Fields("descricao_historico_padrao").Value).ToString)
                            lstItems.SubItems.Add(CStr(RsDet.Fields("id_conta").Value).ToString)
                            lstItems.SubItems.Add(CStr(RsDet.Fields("descricao_conta").Value).ToString)
                            RsDet.MoveNext()
                        Loop
                        ' Totals are recomputed only when lines were found. With no lines, the
                        ' labels keep the zero text that btNovo set.
                        Totalizador()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        SomenteInteger(e.KeyChar, txtCodigo, False)
    End Sub

#End Region

#Region "cmbOrigem (Sistema de Origem)"

    ''' <summary>
    ''' Fills the origin combo with entries of the form "NNN - nome", where the id is padded to
    ''' three digits. Salvar parses the id back from the first three characters and the name from
    ''' character 6. Localizar finds entries by the "NNN - " prefix. Index 0 is selected whenever
    ''' the list is not empty.
    ''' </summary>
    Private Sub CarregarCmbOrigem()
        Dim sql As String = "select id,nome from selteza.sistemas"
        Dim Rs As New ADODB.Recordset
        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                Do While Rs.EOF = False
                    Me.cmbOrigem.Items.Add(Format(Rs.Fields("id").Value, "000") & " - " & CStr(Rs.Fields("nome").Value).ToString)
                    Rs.MoveNext()
                Loop
            End If
        End If
        If Me.cmbOrigem.Items.Count > 0 Then
            Me.cmbOrigem.SelectedIndex = 0
        End If
    End Sub


#End Region

    ''' <summary>
    ''' When the form has an owner, the owner is brought forward and this form is disposed
    ''' explicitly.
    ''' </summary>
    Private Sub frmLanctoSimples_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not (Me.Owner Is Nothing) Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The origin combo must be filled before any Localizar call, because Localizar picks the
    ''' origin with FindString. The account mask is applied only when configured. With
    ''' sistema.FORM.Load.UltimoRegistro = "S", the highest single-entry id is opened; the default
    ''' of 0 means none was found.
    ''' </summary>
    Private Sub frmLanctoSimples_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim codigo As Double
        Call CarregarCmbOrigem()

        mascara = GetConfig("conta.Mascara", Nothing, Nothing, "")
        If mascara.Length > 0 Then
            Me.txtConta.Mask = mascara
        End If

        If GetConfig("sistema.FORM.Load.UltimoRegistro", Nothing, Nothing, "") = "S" Then
            codigo = GetValorCampoTabela("id", "diario", "partida='S' order by id desc limit 1", 0)
            If codigo > 0 Then Call Localizar(codigo)
        End If

    End Sub

#Region "historico"

    ''' <summary>
    ''' Same pattern as LocalizarLote, for active standard histories. The fields are cleared first,
    ''' and a hit pads the code to five digits and advances focus.
    ''' </summary>
    Public Sub LocalizarHistorico(ByVal id As Double)
        Dim sql As String = "select descricao from historico_padrao where id=" & id & " and ativo=1"
        Dim RS As New ADODB.Recordset
        Me.txtCodigoHistorico.Text = ""
        Me.txtDescricaoHistorico.Text = ""

        If classMySQL.Consultar(sql, RS, True) Then
            If RS.RecordCount > 0 Then
                Me.txtCodigoHistorico.Text = Format(id, "00000")
                Me.txtDescricaoHistorico.Text = CStr(RS.Fields("descricao").Value).ToString
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            Else
                Me.txtDescricaoHistorico.SelectAll()
            End If
        End If
    End Sub

    Private Sub txtCodigoHistorico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoHistorico.GotFocus
        Me.txtCodigoHistorico.SelectAll()
    End Sub

    ''' <summary>
    ''' Enter on an empty history code jumps straight to the description box, so a line can carry
    ''' typed history text without a code. SalvarDet then omits id_historico_padrao for that line.
    ''' </summary>
    Private Sub txtCodigoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoHistorico.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
        ElseIf e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            If Me.txtCodigoHistorico.Text.Length = 0 Then
                Me.txtDescricaoHistorico.Select()
            Else
                Me.LocalizarHistorico(CDbl(Me.txtCodigoHistorico.Text))
            End If
        End If
    End Sub

    Private Sub txtCodigoHistorico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoHistorico.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigoHistorico, False)
    End Sub

    Private Sub btPesqHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqHistorico.Click
        PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
    End Sub

    Private Sub btLimparHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparHistorico.Click
        Me.txtCodigoHistorico.Text = ""
        Me.txtDescricaoHistorico.Text = ""
    End Sub

#End Region

#Region "conta"

    ''' <summary>
    ''' Numeric overload: looks up an analytic account (grau=7) by id in the chart database named by
    ''' strBD_PlanoContas. The query is filtered by intIdEmpresa unless blnPlanoUnico is set. Unlike
    ''' the string overload, it does not move focus on a hit, and it stores the id unpadded.
    ''' </summary>
    Public Sub LocalizarConta(ByVal id As Double)
        Dim sql As String = "select conta,descricao from `" & strBD_PlanoContas & "`.plano_contas where id=" & id & " and ativo=1 and grau=7"
        If Not blnPlanoUnico Then
            sql = sql & " and id_empresa=" & intIdEmpresa
        End If
        Dim Rs As New ADODB.Recordset
        Me.txtCodigoConta.Text = ""
        Me.txtDescricaoConta.Text = ""
        Me.txtConta.Clear()

        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                Me.txtCodigoConta.Text = id
                Me.txtDescricaoConta.Text = Trim(CStr(Rs.Fields("descricao").Value).ToString)
                Me.txtConta.Text = CStr(Rs.Fields("conta").Value).ToString
            End If
        End If

        ' Runs after both a miss and a failed query, since either leaves the code empty. The
        ' message appears only when sistema.MSG.ValorNaoEncontrado is "S".
        If txtCodigoConta.Text.Length = 0 And GetConfig("sistema.MSG.ValorNaoEncontrado", Nothing, Nothing, "") = "S" Then
            Me.txtDescricaoConta.Text = "Conta informada não cadastrada"
            Me.txtConta.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' String overload: looks the account up by its formatted number, which is what txtConta holds.
    ''' It uses the same grau=7 and company filters as the numeric overload.
    ''' </summary>
    Public Sub LocalizarConta(ByVal conta As String)
        Dim sql As String = "select id,descricao from `" & strBD_PlanoContas & "`.plano_contas where conta='" & TextoSql(conta) & "' and ativo=1 and grau=7"
        If Not blnPlanoUnico Then
            sql = sql & " and id_empresa=" & intIdEmpresa
        End If
        Dim Rs As New ADODB.Recordset
        Me.txtCodigoConta.Text = ""
        Me.txtDescricaoConta.Text = ""
        Me.txtConta.Clear()

        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                Me.txtCodigoConta.Text = Format(CDbl(Rs.Fields("id").Value), "00000")
                Me.txtDescricaoConta.Text = Trim(CStr(Rs.Fields("descricao").Value).ToString)
                ' txtConta was cleared above, so the typed account is written back only when it
                ' matched.
                Me.txtConta.Text = conta
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            Else
                If GetConfig("sistema.MSG.ValorNaoEncontrado", Nothing, Nothing, "") = "S" Then
                    Me.txtDescricaoConta.Text = "Conta informada não cadastrada ou inativa"
                    Me.txtConta.SelectAll()
                End If
            End If
            ' A found account sends focus to the history code. The Select call there overrides the
            ' SelectNextControl done on a hit.
            If Me.txtCodigoConta.Text.Length > 0 Then Me.txtCodigoHistorico.Select()
        End If
    End Sub

    Private Sub txtCodigoConta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoConta.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigoConta, False)
    End Sub

    Private Sub btPesqConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqConta.Click
        PesquisarConta(Me, "LocalizarConta", "ativo=1 and tipo='A' and grau=7")
    End Sub

    Private Sub btLimparConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparConta.Click
        Me.txtCodigoConta.Text = ""
        Me.txtDescricaoConta.Text = ""
        Me.txtConta.Clear()
    End Sub

#End Region

#Region "detalhes lançamento"

    Private Sub txtValorCredito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorCredito.GotFocus
        Me.txtValorCredito.SelectAll()
    End Sub

    Private Sub txtValorCredito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValorCredito.KeyDown
        ' Enter on the credit value goes to the add-line button. Debit's Enter leads here, so
        ' keyboard entry runs account, history, debit, credit, add.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.btAddLancto.Select()
        End If
    End Sub

    Private Sub txtValorCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorCredito.KeyPress
        SomenteDouble(e.KeyChar, Me.txtValorCredito, False)
    End Sub

    Private Sub txtValorDebito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorDebito.GotFocus
        Me.txtValorDebito.SelectAll()
    End Sub

    Private Sub txtValorDebito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValorDebito.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.txtValorCredito.Select()
        End If
    End Sub

    Private Sub txtValorDebito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorDebito.KeyPress
        SomenteDouble(e.KeyChar, Me.txtValorDebito, False)
    End Sub

    ''' <summary>
    ''' Passes False, so the typed account number stays in txtConta for the next line.
    ''' </summary>
    Private Sub btAddLancto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddLancto.Click
        AddList(False)
    End Sub

#End Region

    ''' <summary>
    ''' Sums column 2 into debit when column 3 is "D" and into credit for any other flag. The totals
    ''' are compared after formatting to two decimals, so floating residue cannot break equality.
    ''' For example, debits 100,00 + 50,00 against a credit of 150,00 both give "150,00", and the
    ''' status icon uses image index 1. Unequal totals use image index 0.
    ''' </summary>
    Private Sub Totalizador()
        Dim pValorCredito As Double = 0
        Dim pValorDebito As Double = 0


        For Each item As ListViewItem In Me.lvLancto.Items
            If item.SubItems(3).Text = "D" Then
                pValorDebito += Convert.ToDouble(item.SubItems(2).Text)
            Else
                pValorCredito += Convert.ToDouble(item.SubItems(2).Text)
            End If
        Next

        Me.lblValorCredito.Text = "Valor de Crédito (R$): " & Format(CDbl(pValorCredito), "Standard")
        Me.lblValorDebito.Text = "Valor de Débito (R$): " & Format(CDbl(pValorDebito), "Standard")


        If Format(CDbl(pValorCredito), "Standard") = Format(CDbl(pValorDebito), "Standard") Then
            Me.lblImgStatus.Image = Me.ImageList1.Images.Item(1)
        Else
            Me.lblImgStatus.Image = Me.ImageList1.Images.Item(0)
        End If
    End Sub


    ''' <summary>
    ''' Appends the editor's contents as one lvLancto row after three checks. TestarCampos must
    ''' return an empty message for the account code and the history description. Credit and debit
    ''' cannot both be positive, and at least one must be positive. Example: credit 0,00 and debit
    ''' 25,50 store "25,50" with flag "D".
    ''' </summary>
    Private Sub AddList(ByVal pLimparCampoConta As Boolean)
        Dim lstItem As New ListViewItem
        Dim vCampos() As Control = {Me.txtCodigoConta, Me.txtDescricaoHistorico}
        Dim Mensagem As String = TestarCampos(vCampos)

        If Mensagem.Length > 0 Then
            MsgBox(Mensagem, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        If Convert.ToDouble(Me.txtValorCredito.Text) > 0 And Convert.ToDouble(Me.txtValorDebito.Text) > 0 Then
            MsgBox("Apenas um dos campos Débito/Crédito deve ser preenchido.", MsgBoxStyle.Exclamation, "Atenção")
            Me.txtValorDebito.Select()
            Exit Sub
        End If

        If Not Convert.ToDouble(Me.txtValorCredito.Text) > 0 And Not Convert.ToDouble(Me.txtValorDebito.Text) > 0 Then
            MsgBox("Pelo menos um dos campos Débito/Crédito deve ser maior que zero.", MsgBoxStyle.Exclamation, "Atenção")
            Me.txtValorDebito.Select()
            Exit Sub
        End If

        ' txtCodigoDet is empty for a new line and holds the saved detail id when LocalizarDet
        ' pulled the line back, so SalvarDet later updates that row instead of inserting.
        lstItem = Me.lvLancto.Items.Add(Me.txtCodigoDet.Text)
        lstItem.SubItems.Add(Me.txtConta.Text)
        lstItem.SubItems.Add(IIf(Convert.ToDouble(Me.txtValorCredito.Text) > 0, Format(Me.txtValorCredito.Text, "Standard"), Format(Me.txtValorDebito.Text, "Standard")))
        lstItem.SubItems.Add(IIf(Convert.ToDouble(Me.txtValorCredito.Text) > 0, "C", "D"))
        lstItem.SubItems.Add(Me.txtCodigoHistorico.Text)
        lstItem.SubItems.Add(Me.txtDescricaoHistorico.Text)
        lstItem.SubItems.Add(Me.txtCodigoConta.Text)
        lstItem.SubItems.Add(Me.txtDescricaoConta.Text)

        ' The account code and description are cleared even when pLimparCampoConta is False. Only
        ' the masked account number is kept.
        Me.txtCodigoConta.Text = ""
        If pLimparCampoConta Then
            Me.txtConta.Clear()
        End If
        Me.txtDescricaoConta.Text = ""


        ' With "Manter Hist." checked, the history code and text carry over to the next line.
        If Me.chkManterHistorico.Checked = False Then
            Me.txtCodigoHistorico.Text = ""
            Me.txtDescricaoHistorico.Text = ""
        End If
        Me.txtValorCredito.Text = "0,00"
        Me.txtValorDebito.Text = "0,00"
        Me.txtCodigoDet.Text = ""

        Call Me.Totalizador()

        ' Once a line has been added, a different entry code can no longer be typed over the
        ' staged lines.
        Me.txtCodigo.Enabled = False
        Me.txtConta.Mask = Me.mascara
        Me.txtConta.Focus()
        Me.txtConta.SelectAll()


    End Sub

    ''' <summary>
    ''' Writes every lvLancto row for the header in txtCodigoPrincipal, so it must run after Salvar
    ''' has set that id for a new entry. The account id is resolved again from the formatted account
    ''' in column 1. Rows with an id get an "O" audit snapshot and an UPDATE. Rows without one are
    ''' inserted, their new id is written back into column 0 so a later save updates them, and they
    ''' are audited as "I". A failed statement is skipped without an audit, and the loop continues.
    ''' </summary>
    Private Sub SalvarDet()
        Dim sql As String = ""
        Dim idConta As Double = 0

        For Each item As ListViewItem In Me.lvLancto.Items
            idConta = getIDConta(item.SubItems(1).Text, True)

            sql = "insert into diario_det set "
            If Not (item.SubItems(0).Text = "") Then
                Call SalvarAuditoriaSimples("diario_det", CInt(item.SubItems(0).Text), "O", "id_diario")
                sql = "update diario_det set "
            End If
            sql = sql & "id_diario=" & Me.txtCodigoPrincipal.Text & ","
            sql = sql & "id_conta=" & idConta & ","
            sql = sql & "descricao_conta='" & TextoSql(item.SubItems(7).Text) & "',"
            sql = sql & "conta_formatada='" & TextoSql(item.SubItems(1).Text) & "',"
            sql = sql & "valor=" & SetDoubleMySql(Convert.ToDouble(item.SubItems(2).Text)) & ","
            ' Without a history code the column is left out of the SET list. An update then keeps
            ' the stored value, and an insert gets the table default.
            If item.SubItems(4).Text.Length > 0 Then
                sql = sql & "id_historico_padrao=" & CLng(item.SubItems(4).Text) & ","
            End If
            sql = sql & "descricao_historico_padrao='" & TextoSql(item.SubItems(5).Text) & "',"
            sql = sql & "deb_cred='" & TextoSql(item.SubItems(3).Text) & "'"

            If Not (item.SubItems(0).Text = "") Then
                sql = sql & " where id=" & CLng(item.SubItems(0).Text)
            End If

            If classMySQL.Executar(sql, True, True, 0) Then
                If item.SubItems(0).Text = "" Then
                    item.SubItems(0).Text = GetLastInsertID("diario_det")
                    Call SalvarAuditoriaSimples("diario_det", CInt(item.SubItems(0).Text), "I", "")
                Else
                    Call SalvarAuditoriaSimples("diario_det", CInt(item.SubItems(0).Text), "U", "")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Clears the line editor, then loads a selected row's values into it and removes that row from
    ''' the list. The line returns to the list only through AddList, which keeps its detail id in
    ''' txtCodigoDet. Totalizador is not called here, so the labels still count the removed line
    ''' until the next add or delete.
    ''' </summary>
    Private Sub LocalizarDet()
        Dim sql As String = ""
        Dim Rs As New ADODB.Recordset

        Me.txtCodigoConta.Text = ""
        Me.txtConta.Clear()
        Me.txtDescricaoConta.Text = ""
        Me.txtCodigoHistorico.Text = ""
        Me.txtDescricaoHistorico.Text = ""
        Me.txtValorCredito.Text = "0,00"
        Me.txtValorDebito.Text = "0,00"
        Me.txtCodigoDet.Text = ""

        For Each item As ListViewItem In Me.lvLancto.SelectedItems
            Me.txtCodigoConta.Text = item.SubItems(6).Text
            Me.txtConta.Text = item.SubItems(1).Text
            Me.txtDescricaoConta.Text = item.SubItems(7).Text
            Me.txtCodigoHistorico.Text = item.SubItems(4).Text
            Me.txtDescricaoHistorico.Text = item.SubItems(5).Text
            ' Any flag other than "D" is shown as credit, matching how Totalizador classifies
            ' rows.
            If item.SubItems(3).Text <> "D" Then
                Me.txtValorCredito.Text = item.SubItems(2).Text
            Else
                Me.txtValorDebito.Text = item.SubItems(2).Text
            End If
            Me.txtCodigoDet.Text = item.SubItems(0).Text
            item.Remove()
        Next
    End Sub

#Region "Incluir / Alterar / Excluir"

    ''' <summary>
    ''' Saves the header and returns True only when the INSERT or UPDATE succeeded. First it
    ''' requires equal debit and credit totals at two decimals, and a date not earlier than
    ''' DataInicialAberto. A non-empty txtCodigoPrincipal selects UPDATE, preceded by an "O" audit
    ''' snapshot. Otherwise the new id is read back and padded into all three code boxes, and the
    ''' entry is audited "I".
    ''' </summary>
    Private Function Salvar() As Boolean
        Dim pValorCredito As Double = 0
        Dim pValorDebito As Double = 0

        For Each item As ListViewItem In Me.lvLancto.Items
            If item.SubItems(3).Text = "D" Then
                pValorDebito += Convert.ToDouble(item.SubItems(2).Text)
            Else
                pValorCredito += Convert.ToDouble(item.SubItems(2).Text)
            End If
        Next

        If Format(CDbl(pValorDebito), "Standard") <> Format(CDbl(pValorCredito), "Standard") Then
            MsgBox("A soma dos valores de Débito e Crédito devem ser iguais.", MsgBoxStyle.Exclamation, "Atenção.")
            Return False
        End If

        '====================================================================
        'se data menor que o mês aberto, obriga a usar a data do mês aberto
        '====================================================================
        If Me.dtpData.Value < DataInicialAberto Then
            MsgBox("A data do lançamento deve ser igual ou superior à " & Format(DataInicialAberto, "dd/MM/yyyy") & vbNewLine & vbNewLine & "Para lançamento em data anterior, é necessário abrir o mês.", MsgBoxStyle.Exclamation, "Atenção")
            Return False
        End If

        Dim sql As String = "insert into diario set "
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            Call SalvarAuditoriaSimples("diario", CInt(Me.txtCodigoPrincipal.Text), "O", "")
            sql = "update diario set "
        End If
        sql = sql & "data='" & Format(Me.dtpData.Value, "yyyy-MM-dd") & "',"
        ' If none of the first three radio buttons is checked, the type is stored as '2', matching
        ' rbFiscal2 in Localizar.
        If rbRegulatorio.Checked Then
            sql = sql & "tipo='R',"
        ElseIf rbSocietario.Checked Then
            sql = sql & "tipo='S',"
        ElseIf rbFiscal.Checked Then
            sql = sql & "tipo='F',"
        Else
            sql = sql & "tipo='2',"
        End If
        ' anomes repeats the date as a yyyyMM number. This is the same figure Localizar compares
        ' against intAnoMesAberto.
        sql = sql & "anomes=" & Format(Me.dtpData.Value, "yyyyMM") & ","
        ' Lot columns are written only when a lot is selected, so clearing the lot and saving an
        ' existing entry leaves the stored lot columns unchanged.
        If Me.txtCodigoLote.Text.Length > 0 Then
            sql = sql & "id_lote=" & CLng(Me.txtCodigoLote.Text) & ","
            sql = sql & "id_string_lote='" & TextoSql(Me.txtCodigoStringLote.Text) & "',"
            sql = sql & "descricao_lote='" & TextoSql(Me.txtDescricaoLote.Text) & "',"
        End If
        ' Splits the combo text built by CarregarCmbOrigem. For "007 - Nome", Mid(…,1,3) gives 007
        ' for the numeric column, and Mid from position 6 gives "Nome".
        sql = sql & "id_origem=" & Mid(Me.cmbOrigem.Text, 1, 3) & ","
        sql = sql & "descricao_origem='" & TextoSql(Trim(Mid(Me.cmbOrigem.Text, 6))) & "',"

        sql = sql & "id_usuario=" & usuario.id & ","
        sql = sql & "nome_usuario='" & TextoSql(usuario.nome) & "',"
        sql = sql & "data_hora_usuario='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            sql = sql & " where id=" & Me.txtCodigoPrincipal.Text
        End If

        If classMySQL.Executar(sql, True, True, 0) Then
            If Not Me.txtCodigoPrincipal.Text.Length > 0 Then
                Me.txtCodigoPrincipal.Text = Format(GetLastInsertID("diario"), "00000")
                Me.txtCodigo.Text = Me.txtCodigoPrincipal.Text
                Me.txtCodigoPesquisa.Text = Me.txtCodigoPrincipal.Text
                Call SalvarAuditoriaSimples("diario", CInt(Me.txtCodigoPrincipal.Text), "I", "")
            Else
                Call SalvarAuditoriaSimples("diario", CInt(Me.txtCodigoPrincipal.Text), "U", "")
            End If
            MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Confirmação salvar")
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Applies the same lock rule as Localizar, but reads the current combo and date. Locked
    ''' entries cannot have lines pulled into the editor.
    ''' </summary>
    Private Sub lvLancto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLancto.Click
        If Me.cmbOrigem.SelectedIndex > 0 Or CDbl(Format(Me.dtpData.Value, "yyyyMM")) < intAnoMesAberto Then Exit Sub
        Call Me.LocalizarDet()
    End Sub

    ''' <summary>
    ''' Deletes the loaded header after confirmation. Both audit calls run before the DELETE: the
    ''' header one is keyed by id, and the diario_det one passes id_diario as the key column so it
    ''' targets the header's lines. A successful delete resets the form through btNovo.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            If MsgBox("Excluir o lançamento código " & Format(Convert.ToDouble(Me.txtCodigoPrincipal.Text), "00000") & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmação de exclusão") = MsgBoxResult.Yes Then
                Call SalvarAuditoriaSimples("diario", CInt(Me.txtCodigoPrincipal.Text), "D", "")
                Call SalvarAuditoriaSimples("diario_det", CInt(Me.txtCodigoPrincipal.Text), "D", "id_diario")

                Dim sql As String = "delete from diario where id=" & Me.txtCodigoPrincipal.Text
                If classMySQL.Executar(sql, True, True, 0) Then
                    MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Confirmação")
                    Me.btNovo.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters: SalvarDet needs the header id that Salvar assigns, and lines are not written
    ''' when Salvar refuses or fails.
    ''' </summary>
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Salvar() Then
            SalvarDet()
        End If
    End Sub

#End Region

 
    Private Sub txtConta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConta.GotFocus
        Me.txtConta.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 opens the account search with an active analytic filter. Enter with text calls the string
    ''' overload of LocalizarConta. The Enter key is not suppressed here, unlike the other code
    ''' boxes.
    ''' </summary>
    Private Sub txtConta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConta.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarConta(Me, "LocalizarConta", "ativo=1 and grau=7")
 
        ElseIf Me.txtConta.Text.Length > 0 And e.KeyCode = Keys.Enter Then
            LocalizarConta(Me.txtConta.Text)

        End If
    End Sub


    ''' <summary>
    ''' Blank becomes "0,00", and any other text is reformatted to two decimals so AddList and
    ''' Totalizador parse a consistent value.
    ''' </summary>
    Private Sub txtValorCredito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorCredito.LostFocus
        If Not Me.txtValorCredito.Text.Length > 0 Then
            Me.txtValorCredito.Text = "0,00"
        Else
            Me.txtValorCredito.Text = Format(Convert.ToDouble(Me.txtValorCredito.Text), "Standard")
        End If
    End Sub

    Private Sub txtValorDebito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorDebito.LostFocus
        If Not Me.txtValorDebito.Text.Length > 0 Then
            Me.txtValorDebito.Text = "0,00"
        Else
            Me.txtValorDebito.Text = Format(Convert.ToDouble(Me.txtValorDebito.Text), "Standard")
        End If
    End Sub

    ''' <summary>
    ''' Discards the line in the editor. When it carries a saved detail id, the id is audited "D"
    ''' and the diario_det row is deleted immediately, not at the next save, and any list row with
    ''' that id is removed. Without an id, nothing touches the database; the line just disappears,
    ''' since LocalizarDet already removed it from the list. The editor is then cleared, keeping the
    ''' history under "Manter Hist.", and the totals are recomputed.
    ''' </summary>
    Private Sub btDelLancto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelLancto.Click
        If Me.txtCodigoDet.Text.Length > 0 Then
            SalvarAuditoriaSimples("diario_det", CInt(Me.txtCodigoDet.Text), "D", "")
            Dim sql As String = "delete from diario_det where id=" & Me.txtCodigoDet.Text

            classMySQL.Executar(sql, True, True, 0)

            For Each item As ListViewItem In Me.lvLancto.Items
                If item.SubItems(0).Text = Me.txtCodigoDet.Text Then
                    item.Remove()
                End If
            Next
        End If

        Me.txtCodigoConta.Text = ""
        Me.txtConta.Text = ""
        Me.txtDescricaoConta.Text = ""
        If Me.chkManterHistorico.Checked = False Then
            Me.txtCodigoHistorico.Text = ""
            Me.txtDescricaoHistorico.Text = ""
        End If
        Me.txtValorCredito.Text = "0,00"
        Me.txtValorDebito.Text = "0,00"
        Me.txtCodigoDet.Text = ""
        Me.txtCodigoConta.Focus()

        Call Me.Totalizador()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        PesquisarDiarioCompleto(Me, "Localizar", "partida='S'")
    End Sub

    ''' <summary>
    ''' Copying requires a saved entry (non-empty txtCodigoPrincipal) and origin index 0. Any other
    ''' origin only shows a message.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Not Me.txtCodigoPrincipal.Text.Length > 0 Then Exit Sub
        If Me.cmbOrigem.SelectedIndex = 0 Then
            If MsgBox("Deseja copiar o lançamento atual para um novo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
                CopiarLancto()
            End If
        Else
            MsgBox("Não é possível manipular lançamento de origem diferente de Lançamento Manual.", MsgBoxStyle.Exclamation, "Atenção")
        End If

    End Sub

    ''' <summary>
    ''' Duplicates the saved entry in the database, not the unsaved list contents, inside one
    ''' transaction. The header is copied with INSERT … SELECT using a new date, anomes, user and
    ''' timestamp. The date is moved up to DataInicialAberto when it falls before it. Each detail
    ''' row is copied by its id under the new id_diario. Any failed INSERT increments pQtdeErros,
    ''' which triggers ROLLBACK. On success, COMMIT runs and the copy is opened in the form.
    ''' </summary>
    Private Sub CopiarLancto()
        Dim sql As String
        Dim idDiario As Double
        ' Defaults to "F", the value that makes the copy drop its lot.
        Dim status As String = "F"
        Dim idLote As Double = 0
        Dim dataLancto As Date

        '====================================================================
        'se data menor que o mês aberto, obriga a usar a data do mês aberto
        '====================================================================
        If Me.dtpData.Value < DataInicialAberto Then
            dataLancto = DataInicialAberto
        Else
            dataLancto = Me.dtpData.Value
        End If

        sql = "insert into diario (data,tipo,partida,anomes,id_ficha,id_lote,id_string_lote,descricao_lote,conciliado,obs,id_origem,descricao_origem,string_origem,id_usuario,nome_usuario,data_hora_usuario) "
        sql = sql & "(select " & _
            "'" & Format(dataLancto, "yyyy-MM-dd") & "'," & _
            "tipo,partida," & Format(dataLancto, "yyyyMM") & ",id_ficha,id_lote,id_string_lote,descricao_lote,conciliado,obs," & _
            "id_origem,descricao_origem,string_origem," & _
            "" & usuario.id & ",'" & TextoSql(usuario.nome) & "','" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'" & _
            " from diario where id=" & Me.txtCodigoPrincipal.Text & ")"

        Dim Rs As New ADODB.Recordset
        Dim pQtdeErros As Integer = 0

        classMySQL.Executar("START TRANSACTION", True, True, 0)
        If classMySQL.Executar(sql, True, True, 0) Then
            idDiario = GetLastInsertID("diario")

            ' If the copied entry's lot has status "F", the copy's lot id, code and description
            ' are blanked.
            idLote = GetValorCampoTabela("id_lote", "diario", "id=" & idDiario, "")
            status = GetValorCampoTabela("status", "lote", "id=" & idLote, "")
            If status = "F" Then
                sql = "update diario set id_lote=0,id_string_lote='',descricao_lote='' where id=" & idDiario
                classMySQL.Executar(sql, True, True, 0)
            End If

            '----- diario_det
            sql = "select id from diario_det where id_diario=" & Me.txtCodigoPrincipal.Text
            If classMySQL.Consultar(sql, Rs, True) Then
                Do While Rs.EOF = False
                    sql = "insert into diario_det (id_diario,id_conta,descricao_conta,conta_formatada,valor,id_historico_padrao,descricao_historico_padrao,deb_cred) "
                    sql = sql & "(select " & idDiario & ",id_conta,descricao_conta,conta_formatada,valor,id_historico_padrao,descricao_historico_padrao,deb_cred from diario_det where id=" & Rs.Fields("id").Value & ")"
                    If classMySQL.Executar(sql, True, True, 0) Then
                    Else
                        pQtdeErros += 1
                    End If
                    Rs.MoveNext()
                Loop
            End If
        Else
            pQtdeErros += 1
        End If

        If pQtdeErros = 0 Then
            classMySQL.Executar("COMMIT", True, True, 0)
            LimparForm(Me)
            Localizar(idDiario)
            MsgBox("Cópia realizada com sucesso.", MsgBoxStyle.Information, "Cópia concluída")
        Else
            classMySQL.Executar("ROLLBACK", True, True, 0)
            MsgBox("Erro ao executar a cópia.", MsgBoxStyle.Exclamation, "Atenção")

        End If

    End Sub

    ''' <summary>
    ''' Late-bound call on the sender, selecting the description text on focus like the other boxes.
    ''' </summary>
    Private Sub txtDescricaoHistorico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescricaoHistorico.GotFocus
        sender.selectall
    End Sub

    ''' <summary>
    ''' Lot lookup by its string code instead of the numeric id, with the same active/open filter.
    ''' Fields are cleared first. On a miss they stay empty and focus does not move.
    ''' </summary>
    Public Sub LocalizarLoteString(ByVal id As String)
        Dim sql As String = "select id,id_string,descricao from lote where id_string='" & TextoSql(id) & "' and ativo=1 and status='A'"
        Dim Rs As New ADODB.Recordset
        Me.txtCodigoLote.Text = ""
        Me.txtDescricaoLote.Text = ""
        Me.txtCodigoStringLote.Text = ""

        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                Me.txtCodigoLote.Text = Format(Rs.Fields("id").Value, "0000")
                Me.txtDescricaoLote.Text = CStr(Rs.Fields("descricao").Value).ToString
                Me.txtCodigoStringLote.Text = CStr(Rs.Fields("id_string").Value).ToString
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        End If
    End Sub

    Private Sub txtCodigoStringLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoStringLote.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            Call PesquisarLote(Me, "LocalizarLoteString", "ativo=1 and status='A'")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigoStringLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            Call LocalizarLoteString(Me.txtCodigoStringLote.Text)
        ElseIf e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter loads the typed id only when it is numeric. Other text is ignored, and the key is
    ''' still suppressed.
    ''' </summary>
    Private Sub txtCodigoPesquisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoPesquisa.KeyDown
        If Me.txtCodigoPesquisa.Text.Length > 0 And e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            If IsNumeric(Me.txtCodigoPesquisa.Text) Then Localizar(CDbl(Me.txtCodigoPesquisa.Text))
        End If
    End Sub

    ''' <summary>
    ''' With an entry loaded, finds the largest single-entry id below it; for example, with ids 5, 8
    ''' and 10 and entry 10 loaded, it goes to 8. With nothing loaded, codigo stays 0 and the query
    ''' returns the smallest id, which opens the first entry. No row shows the "first record"
    ''' message.
    ''' </summary>
    Private Sub btAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnterior.Click
        Dim sql As String
        Dim codigo As Double = 0

        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            codigo = CDbl(Me.txtCodigoPrincipal.Text)
            sql = "select id from diario where partida='S' and id<" & codigo & " order by id desc limit 1"
        Else
            sql = "select id from diario where partida='S' and id>" & codigo & " order by id limit 1"
        End If

        Dim Rs As New ADODB.Recordset
        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                If Rs.Fields("id").Value = codigo Then
                    MsgBox("Nenhum registro anterior.", MsgBoxStyle.Information, "Primeiro registro")
                Else
                    Call Localizar(Rs.Fields("id").Value)
                End If
            Else
                MsgBox("Nenhum registro anterior.", MsgBoxStyle.Information, "Primeiro registro")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btAnterior: the next larger single-entry id, or the highest id when nothing is
    ''' loaded. No row shows the "last record" message.
    ''' </summary>
    Private Sub btProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProximo.Click
        Dim sql As String
        Dim codigo As Double = 0

        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            codigo = CDbl(Me.txtCodigoPrincipal.Text)
            sql = "select id from diario where partida='S' and id>" & codigo & " order by id limit 1"
        Else
            sql = "select id from diario where partida='S' order by id desc limit 1"
        End If

        Dim Rs As New ADODB.Recordset
        If classMySQL.Consultar(sql, Rs, True) Then
            If Rs.RecordCount > 0 Then
                If Rs.Fields("id").Value = codigo Then
                    MsgBox("Nenhum registro posterior.", MsgBoxStyle.Information, "Último registro")
                Else
                    Call Localizar(Rs.Fields("id").Value)
                End If
            Else
                MsgBox("Nenhum registro posterior.", MsgBoxStyle.Information, "Último registro")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on the history text goes to the debit value, continuing the keyboard path toward
    ''' btAddLancto.
    ''' </summary>
    Private Sub txtDescricaoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescricaoHistorico.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.txtValorDebito.Select()
        End If
    End Sub

    ''' <summary>
    ''' Strips carriage returns and line feeds so the history stays a single line in the list and in
    ''' the SQL text SalvarDet builds.
    ''' </summary>
    Private Sub txtDescricaoHistorico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescricaoHistorico.LostFocus
        Dim pTexto As String
        pTexto = Me.txtDescricaoHistorico.Text.Replace(vbCr, "").Replace(vbLf, "")
        Me.txtDescricaoHistorico.Text = pTexto
    End Sub

    ''' <summary>
    ''' Enter on a type radio button moves to the date picker. Regulatório, Societário and Fiscal
    ''' each have the same handler.
    ''' </summary>
    Private Sub rbRegulatorio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbRegulatorio.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.dtpData.Select()
        End If
    End Sub

    Private Sub rbSocietario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbSocietario.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.dtpData.Select()
        End If
    End Sub

    Private Sub rbFiscal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbFiscal.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.dtpData.Select()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the date picker advances to the next control in tab order.
    ''' </summary>
    Private Sub dtpData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpData.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub
End Class
