Imports Modulos
Imports Modulos.classPrincipal

''' <summary>
''' Lançamento de partida dupla: uma conta de débito, uma de crédito e um valor, gravados como um
''' `diario` com partida 'D' e duas linhas de `diario_det` (D e C, mesmo valor). Regras como as de
''' frmLanctoSimples: mês aberto, lote ativo e aberto, origem, tipo R/S/F/2 e auditoria.
''' </summary>
Public Class frmLanctoDuplo
    ''' <summary>
    ''' Holds the account mask read from the "conta.Mascara" setting. When the setting is empty,
    ''' neither account field gets a mask.
    ''' </summary>
    Dim mascara As String
    ' Ids das duas linhas do lançamento carregado (0 enquanto não gravadas).
    Dim idDetDebito As Double
    Dim idDetCredito As Double

    ''' <summary>
    ''' Origins are loaded before btNovo is clicked because btNovo sets cmbOrigem.SelectedIndex to
    ''' 0, and a WinForms ComboBox with no items throws on that assignment.
    ''' </summary>
    Private Sub frmLanctoDuplo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CarregarCmbOrigem()
        mascara = CStr(GetConfig("conta.Mascara", "", Nothing, ""))
        If mascara.Length > 0 Then
            Me.txtContaDebito.Mask = mascara
            Me.txtContaCredito.Mask = mascara
        End If
        Me.btNovo.PerformClick()
    End Sub

    Private Sub frmLanctoDuplo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not (Me.Owner Is Nothing) Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Salvar inserts or updates according to txtCodigoPrincipal and the two line ids. Zeroing the
    ''' ids here means the next save inserts new diario_det rows instead of overwriting the lines of
    ''' the entry shown before.
    ''' </summary>
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        LimparForm(Me)
        idDetDebito = 0
        idDetCredito = 0
        Me.txtCodigo.Enabled = True
        Me.cmbOrigem.SelectedIndex = 0
        ' "0,00" is the same comma-decimal text that txtValor_LostFocus writes for a value that is
        ' not numeric.
        Me.txtValor.Text = "0,00"
        Me.grpDadosGerais.Enabled = True
        Me.grpDebito.Enabled = True
        Me.grpCredito.Enabled = True
        Me.btSalvar.Enabled = True
        Me.btExcluir.Enabled = True
        Me.txtCodigo.Select()
    End Sub

    ''' <summary>
    ''' Each item is written as "NNN - nome". For id 7 the item begins "007 - ". Localizar finds it
    ''' by that prefix, and Salvar reads Val("007") = 7 from characters 1 to 3 and the name from
    ''' character 6 on. Changing this layout breaks both.
    ''' </summary>
    Private Sub CarregarCmbOrigem()
        Dim sql As String = "select id,nome from selteza.sistemas"
        Dim Rs As New ADODB.Recordset
        If classMySQL.Consultar(sql, Rs, True) Then
            Do While Rs.EOF = False
                Me.cmbOrigem.Items.Add(Format(Rs.Fields("id").Value, "000") & " - " & CStr(Rs.Fields("nome").Value).ToString)
                Rs.MoveNext()
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Gives the one-letter type stored in diario. "2" is returned for rbFiscal2 and also when none
    ''' of the first three buttons is checked.
    ''' </summary>
    Private Function Tipo() As String
        If rbRegulatorio.Checked Then Return "R"
        If rbSocietario.Checked Then Return "S"
        If rbFiscal.Checked Then Return "F"
        Return "2"
    End Function

#Region "Localizar"

    ''' <summary>
    ''' This method is public and is called by its name "Localizar" through PesquisarDiarioCompleto,
    ''' so renaming it or making it private breaks the search.
    ''' </summary>
    Public Sub Localizar(ByVal id As Double)
        ' Como em frmLanctoSimples, o form é limpo antes: um id sem lançamento deixa um novo.
        Me.btNovo.PerformClick()

        ' Only partida 'D' entries are opened here. Any other id, or an id with no entry, leaves
        ' the blank form that btNovo just prepared.
        Dim Rs As ADODB.Recordset = classMySQL.ConsultarParametros("select * from diario where id=? and partida='D'", True, id)
        If Rs Is Nothing OrElse Rs.EOF Then Exit Sub

        Me.txtCodigo.Enabled = False
        ' txtCodigoPrincipal holds the saved id. Salvar reads it with Val to choose an update over
        ' an insert.
        Me.txtCodigo.Text = Format(id, "00000")
        Me.txtCodigoPrincipal.Text = Me.txtCodigo.Text
        ' The origin is matched by its zero-padded three-digit prefix, the same format
        ' CarregarCmbOrigem writes.
        Me.cmbOrigem.SelectedIndex = Me.cmbOrigem.FindString(Format(CDbl(ValidarCampo(Rs.Fields("id_origem"), 0)), "000") & " - ")
        Me.dtpData.Value = CDate(Rs.Fields("data").Value)
        Select Case CStr(ValidarCampo(Rs.Fields("tipo"), ""))
            Case "R" : Me.rbRegulatorio.Checked = True
            Case "S" : Me.rbSocietario.Checked = True
            Case "F" : Me.rbFiscal.Checked = True
            Case "2" : Me.rbFiscal2.Checked = True
        End Select
        ' Lote fields are filled only when id_lote is greater than 0. Otherwise they stay as
        ' btNovo left them.
        If CDbl(ValidarCampo(Rs.Fields("id_lote"), 0)) > 0 Then
            Me.txtCodigoLote.Text = Format(Rs.Fields("id_lote").Value, "00000")
            Me.txtCodigoStringLote.Text = CStr(ValidarCampo(Rs.Fields("id_string_lote"), ""))
            Me.txtDescricaoLote.Text = CStr(ValidarCampo(Rs.Fields("descricao_lote"), ""))
        End If

        ' Each 'D' row sets idDetDebito and any other row sets idDetCredito. If there are several
        ' rows of one kind, the last one read wins. The value is taken from every row, so the last
        ' row's value is the one shown; Salvar writes the same value on both lines.
        Dim RsDet As ADODB.Recordset = classMySQL.ConsultarParametros("select * from diario_det where id_diario=? order by id", True, id)
        If RsDet IsNot Nothing Then
            Do While RsDet.EOF = False
                If CStr(RsDet.Fields("deb_cred").Value) = "D" Then
                    idDetDebito = CDbl(RsDet.Fields("id").Value)
                    MostrarLinha(RsDet, Me.txtContaDebito, Me.txtDescricaoContaDebito, Me.txtCodigoHistoricoDeb, Me.txtDescricaoHistoricoDeb)
                Else
                    idDetCredito = CDbl(RsDet.Fields("id").Value)
                    MostrarLinha(RsDet, Me.txtContaCredito, Me.txtDescricaoContaCredito, Me.txtCodigoHistoricoCred, Me.txtDescricaoHistoricoCred)
                End If
                Me.txtValor.Text = Format(RsDet.Fields("valor").Value, "Standard")
                RsDet.MoveNext()
            Loop
        End If

        ' Somente leitura, como em frmLanctoSimples: origem que não é manual ou data antes do mês aberto.
        Dim blnEditavel As Boolean = Not (Me.cmbOrigem.SelectedIndex > 0 Or CDbl(Format(Me.dtpData.Value, "yyyyMM")) < intAnoMesAberto)
        Me.btSalvar.Enabled = blnEditavel
        Me.btExcluir.Enabled = blnEditavel
        Me.grpDadosGerais.Enabled = blnEditavel
        Me.grpDebito.Enabled = blnEditavel
        Me.grpCredito.Enabled = blnEditavel
    End Sub

    ''' <summary>
    ''' A null id_historico_padrao leaves the code box empty. SalvarLinha maps an empty code back to
    ''' Nothing.
    ''' </summary>
    Private Sub MostrarLinha(ByVal RsDet As ADODB.Recordset, ByVal txtConta As MaskedTextBox, ByVal txtDescricaoConta As TextBox, ByVal txtCodigoHistorico As TextBox, ByVal txtDescricaoHistorico As TextBox)
        txtConta.Text = CStr(ValidarCampo(RsDet.Fields("conta_formatada"), ""))
        txtDescricaoConta.Text = CStr(ValidarCampo(RsDet.Fields("descricao_conta"), ""))
        If Not IsDBNull(RsDet.Fields("id_historico_padrao").Value) Then
            txtCodigoHistorico.Text = Format(RsDet.Fields("id_historico_padrao").Value, "00000")
        End If
        txtDescricaoHistorico.Text = CStr(ValidarCampo(RsDet.Fields("descricao_historico_padrao"), ""))
    End Sub

    ''' <summary>
    ''' F3 opens the search, which calls Localizar back by name. Enter loads the typed code
    ''' directly, and SuppressKeyPress stops the key from reaching the box.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarDiarioCompleto(Me, "Localizar", "partida='D'")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigo.Text.Length > 0 Then
            e.SuppressKeyPress = True
            Me.Localizar(CDbl(Me.txtCodigo.Text))
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigo, False)
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        PesquisarDiarioCompleto(Me, "Localizar", "partida='D'")
    End Sub

#End Region

#Region "Lote, histórico e conta"

    ''' <summary>
    ''' The lote fields are cleared first, so an id that is inactive, not in status 'A' or unknown
    ''' leaves all three empty. Like Localizar, this is public because the search calls it by name.
    ''' </summary>
    Public Sub LocalizarLote(ByVal id As Double)
        Dim Rs As ADODB.Recordset = classMySQL.ConsultarParametros("select id_string,descricao from lote where id=? and ativo=1 and status='A'", True, id)
        Me.txtCodigoLote.Text = ""
        Me.txtCodigoStringLote.Text = ""
        Me.txtDescricaoLote.Text = ""
        If Rs IsNot Nothing AndAlso Not Rs.EOF Then
            Me.txtCodigoLote.Text = Format(id, "00000")
            Me.txtCodigoStringLote.Text = CStr(ValidarCampo(Rs.Fields("id_string"), ""))
            Me.txtDescricaoLote.Text = CStr(ValidarCampo(Rs.Fields("descricao"), ""))
        End If
    End Sub

    Private Sub btPesqLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqLote.Click
        PesquisarLote(Me, "LocalizarLote", "ativo=1 and status='A'")
    End Sub

    Private Sub btLimparLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparLote.Click
        Me.txtCodigoLote.Text = ""
        Me.txtCodigoStringLote.Text = ""
        Me.txtDescricaoLote.Text = ""
    End Sub

    Private Sub txtCodigoLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoLote.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarLote(Me, "LocalizarLote", "ativo=1 and status='A'")
        ElseIf e.KeyCode = Keys.Enter And Me.txtCodigoLote.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LocalizarLote(CDbl(Me.txtCodigoLote.Text))
        End If
    End Sub

    Private Sub txtCodigoLote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoLote.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodigoLote, False)
    End Sub

    ''' <summary>
    ''' Only the code is cleared when no active history is found. The description is kept, so free
    ''' text typed by the user survives a failed lookup.
    ''' </summary>
    Private Sub LerHistorico(ByVal id As Double, ByVal txtCodigo As TextBox, ByVal txtDescricao As TextBox)
        Dim Rs As ADODB.Recordset = classMySQL.ConsultarParametros("select descricao from historico_padrao where id=? and ativo=1", True, id)
        txtCodigo.Text = ""
        If Rs IsNot Nothing AndAlso Not Rs.EOF Then
            txtCodigo.Text = Format(id, "00000")
            txtDescricao.Text = CStr(ValidarCampo(Rs.Fields("descricao"), ""))
        End If
    End Sub

    ''' <summary>
    ''' LocalizarHistoricoDebito and LocalizarHistoricoCredito are public because PesquisarHistorico
    ''' and CallByName reach them by name.
    ''' </summary>
    Public Sub LocalizarHistoricoDebito(ByVal id As Double)
        LerHistorico(id, Me.txtCodigoHistoricoDeb, Me.txtDescricaoHistoricoDeb)
    End Sub

    Public Sub LocalizarHistoricoCredito(ByVal id As Double)
        LerHistorico(id, Me.txtCodigoHistoricoCred, Me.txtDescricaoHistoricoCred)
    End Sub

    Private Sub btPesqHistoricoDeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqHistoricoDeb.Click
        PesquisarHistorico(Me, "LocalizarHistoricoDebito", "ativo=1")
    End Sub

    Private Sub btPesqHistoricoCred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqHistoricoCred.Click
        PesquisarHistorico(Me, "LocalizarHistoricoCredito", "ativo=1")
    End Sub

    Private Sub txtCodigoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoHistoricoDeb.KeyDown, txtCodigoHistoricoCred.KeyDown
        ' One handler serves both history boxes. The target method name is chosen from the sender
        ' and then used both by the search and by CallByName, so it must match the public method
        ' names exactly.
        Dim strMetodo As String = IIf(sender Is Me.txtCodigoHistoricoDeb, "LocalizarHistoricoDebito", "LocalizarHistoricoCredito")
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarHistorico(Me, strMetodo, "ativo=1")
        ElseIf e.KeyCode = Keys.Enter And sender.Text.Length > 0 Then
            e.SuppressKeyPress = True
            CallByName(Me, strMetodo, CallType.Method, CDbl(sender.Text))
        End If
    End Sub

    Private Sub txtCodigoHistorico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoHistoricoDeb.KeyPress, txtCodigoHistoricoCred.KeyPress
        SomenteInteger(e.KeyChar, sender, False)
    End Sub

    ''' <summary>
    ''' Both CR and LF are removed, so "a" + vbCrLf + "b" becomes "ab".
    ''' </summary>
    Private Sub txtDescricaoHistorico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescricaoHistoricoDeb.LostFocus, txtDescricaoHistoricoCred.LostFocus
        ' Como em frmLanctoSimples, o histórico gravado fica numa linha só.
        sender.Text = sender.Text.Replace(vbCr, "").Replace(vbLf, "")
    End Sub

    ''' <summary>
    ''' Lê a conta (ativa, grau 7, da empresa quando o plano não é único) pelo campo "id" ou
    ''' "conta" e a mostra. Retorna o id, ou 0 se não há conta.
    ''' </summary>
    Private Function LerConta(ByVal strCampo As String, ByVal valor As Object, ByVal txtConta As MaskedTextBox, ByVal txtDescricao As TextBox) As Double
        ' strCampo is joined into the SQL text as a column name. The callers pass only "id" or
        ' "conta", and the value itself goes in as a parameter. Without a single shared plan, only
        ' accounts of intIdEmpresa match.
        Dim sql As String = "select id,conta,descricao from `" & strBD_PlanoContas & "`.plano_contas where " & strCampo & "=? and ativo=1 and grau=7"
        Dim Rs As ADODB.Recordset
        If blnPlanoUnico Then
            Rs = classMySQL.ConsultarParametros(sql, True, valor)
        Else
            Rs = classMySQL.ConsultarParametros(sql & " and id_empresa=?", True, valor, intIdEmpresa)
        End If
        txtDescricao.Text = ""
        ' Returns 0 when no account matches. The "not registered" text is shown only when
        ' sistema.MSG.ValorNaoEncontrado is "S"; otherwise the description stays empty.
        If Rs Is Nothing OrElse Rs.EOF Then
            If GetConfig("sistema.MSG.ValorNaoEncontrado", "", Nothing, "") = "S" Then txtDescricao.Text = "Conta informada não cadastrada ou inativa"
            Return 0
        End If
        ' On success the box is overwritten with the stored formatted account, so a lookup by id
        ' fills in the account number as well.
        txtConta.Text = CStr(Rs.Fields("conta").Value)
        txtDescricao.Text = Trim(CStr(ValidarCampo(Rs.Fields("descricao"), "")))
        Return CDbl(Rs.Fields("id").Value)
    End Function

    ''' <summary>
    ''' LocalizarContaDebito and LocalizarContaCredito are public for PesquisarConta, which calls
    ''' them by name with the chosen id.
    ''' </summary>
    Public Sub LocalizarContaDebito(ByVal id As Double)
        LerConta("id", id, Me.txtContaDebito, Me.txtDescricaoContaDebito)
    End Sub

    Public Sub LocalizarContaCredito(ByVal id As Double)
        LerConta("id", id, Me.txtContaCredito, Me.txtDescricaoContaCredito)
    End Sub

    Private Sub btPesqContaDebito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaDebito.Click
        PesquisarConta(Me, "LocalizarContaDebito", "ativo=1 and tipo='A' and grau=7")
    End Sub

    Private Sub btPesqContaCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaCredito.Click
        PesquisarConta(Me, "LocalizarContaCredito", "ativo=1 and tipo='A' and grau=7")
    End Sub

    ''' <summary>
    ''' blnDebito picks which description box and which callback name to use. Enter looks the
    ''' account up by its typed text, and the sender itself is passed as the MaskedTextBox to fill.
    ''' </summary>
    Private Sub txtConta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaDebito.KeyDown, txtContaCredito.KeyDown
        Dim blnDebito As Boolean = sender Is Me.txtContaDebito
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarConta(Me, IIf(blnDebito, "LocalizarContaDebito", "LocalizarContaCredito"), "ativo=1 and grau=7")
        ElseIf e.KeyCode = Keys.Enter And sender.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LerConta("conta", sender.Text, sender, IIf(blnDebito, Me.txtDescricaoContaDebito, Me.txtDescricaoContaCredito))
        End If
    End Sub

#End Region

    Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
        SomenteDouble(e.KeyChar, Me.txtValor, False)
    End Sub

    ''' <summary>
    ''' A numeric entry is reformatted with two decimals. For example, "1234,5" becomes "1.234,50"
    ''' under a comma-decimal culture. Anything that is not numeric is reset to "0,00".
    ''' </summary>
    Private Sub txtValor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValor.LostFocus
        If IsNumeric(Me.txtValor.Text) Then
            Me.txtValor.Text = Format(CDbl(Me.txtValor.Text), "Standard")
        Else
            Me.txtValor.Text = "0,00"
        End If
    End Sub

#Region "Incluir / Alterar / Excluir"

    ''' <summary>
    ''' After a successful save, an owning frmEncerramentoAnual re-runs its analysis for this
    ''' entry's type.
    ''' </summary>
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Salvar() Then
            MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Confirmação salvar")
            ' Aberto pelos botões "Lançamento" do Encerramento Anual: ele refaz a análise do tipo.
            If TypeOf Me.Owner Is frmEncerramentoAnual Then
                CType(Me.Owner, frmEncerramentoAnual).AnalisarAposLanctoDiferenca(Tipo())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: required fields, value above zero, a date not before
    ''' DataInicialAberto, then both accounts re-read from their typed text. Only then does the
    ''' transaction start.
    ''' </summary>
    Private Function Salvar() As Boolean
        Dim vCampos() As Control = {Me.txtValor, Me.txtContaDebito, Me.txtDescricaoHistoricoDeb, Me.txtContaCredito, Me.txtDescricaoHistoricoCred}
        Dim Mensagem As String = TestarCampos(vCampos)
        If Mensagem.Length > 0 Then
            MsgBox(Mensagem, MsgBoxStyle.Exclamation, "Informação requerida")
            Return False
        End If

        If Not IsNumeric(Me.txtValor.Text) OrElse CDec(Me.txtValor.Text) <= 0 Then
            MsgBox("O valor do lançamento deve ser maior que zero.", MsgBoxStyle.Exclamation, "Atenção")
            Me.txtValor.Select()
            Return False
        End If

        If Me.dtpData.Value < DataInicialAberto Then
            MsgBox("A data do lançamento deve ser igual ou superior à " & Format(DataInicialAberto, "dd/MM/yyyy") & vbNewLine & vbNewLine & "Para lançamento em data anterior, é necessário abrir o mês.", MsgBoxStyle.Exclamation, "Atenção")
            Return False
        End If

        ' Re-reading the accounts here refreshes their descriptions and gives the current ids that
        ' are written into diario_det.
        Dim idContaDebito As Double = LerConta("conta", Me.txtContaDebito.Text, Me.txtContaDebito, Me.txtDescricaoContaDebito)
        Dim idContaCredito As Double = LerConta("conta", Me.txtContaCredito.Text, Me.txtContaCredito, Me.txtDescricaoContaCredito)
        ' When both accounts are missing, the message names only the debit account.
        If idContaDebito = 0 Or idContaCredito = 0 Then
            MsgBox("Conta de " & IIf(idContaDebito = 0, "débito", "crédito") & " não cadastrada ou inativa.", MsgBoxStyle.Exclamation, "Atenção")
            Return False
        End If

        Dim id As Double = Val(Me.txtCodigoPrincipal.Text)
        Dim campos As String = "data=?,tipo=?,anomes=?,id_lote=?,id_string_lote=?,descricao_lote=?,id_origem=?,descricao_origem=?,id_usuario=?,nome_usuario=?,data_hora_usuario=?"
        ' The order of this list must follow the placeholders in campos. For an update, the id is
        ' appended last to fill the where clause.
        Dim valores As New List(Of Object) From {Me.dtpData.Value.Date, Tipo(), CInt(Format(Me.dtpData.Value, "yyyyMM")),
            CInt(Val(Me.txtCodigoLote.Text)), Me.txtCodigoStringLote.Text, Me.txtDescricaoLote.Text,
            CInt(Val(Mid(Me.cmbOrigem.Text, 1, 3))), Trim(Mid(Me.cmbOrigem.Text, 6)), usuario.id, usuario.nome, GetDataHoraMySQL()}
        Dim blnOk As Boolean

        ' Cabeçalho e as duas linhas numa transação: ou grava tudo ou nada.
        classMySQL.Executar("START TRANSACTION", True, True, 0)
        If id = 0 Then
            ' The insert counts as successful only when exactly one row is affected. The new id is
            ' then read with GetLastInsertID.
            blnOk = classMySQL.ExecutarParametros("insert into diario set partida='D'," & campos, True, valores.ToArray()) = 1
            If blnOk Then id = GetLastInsertID("diario")
        Else
            ' For an existing entry, this audit call with "O" is made before the row is changed,
            ' and the "U" call is made after the commit.
            SalvarAuditoriaSimples("diario", CInt(id), "O", "")
            valores.Add(id)
            blnOk = classMySQL.ExecutarParametros("update diario set " & campos & " where id=?", True, valores.ToArray()) = 1
        End If

        Dim idDeb As Double = 0
        Dim idCred As Double = 0
        If blnOk Then
            ' Each line is inserted when its stored id is 0 and updated otherwise. Both must
            ' return an id above 0 for the save to go on.
            idDeb = SalvarLinha(id, idDetDebito, "D", idContaDebito, Me.txtContaDebito.Text, Me.txtDescricaoContaDebito.Text, Me.txtCodigoHistoricoDeb.Text, Me.txtDescricaoHistoricoDeb.Text)
            idCred = SalvarLinha(id, idDetCredito, "C", idContaCredito, Me.txtContaCredito.Text, Me.txtDescricaoContaCredito.Text, Me.txtCodigoHistoricoCred.Text, Me.txtDescricaoHistoricoCred.Text)
            blnOk = idDeb > 0 And idCred > 0
        End If

        ' Palavras-chave do histórico ([DATA_COMPLETA], [VALOR]...) trocadas pelos dados gravados.
        If blnOk And InStr(Me.txtDescricaoHistoricoDeb.Text & Me.txtDescricaoHistoricoCred.Text, "[") > 0 Then
            SubstituirCampoChave(Me.txtDescricaoHistoricoDeb, id)
            SubstituirCampoChave(Me.txtDescricaoHistoricoCred, id)
            blnOk = classMySQL.ExecutarParametros("update diario_det set descricao_historico_padrao=? where id=?", True, Me.txtDescricaoHistoricoDeb.Text, idDeb) = 1 And
                    classMySQL.ExecutarParametros("update diario_det set descricao_historico_padrao=? where id=?", True, Me.txtDescricaoHistoricoCred.Text, idCred) = 1
        End If

        ' A rollback undoes the header and both lines together, so no half-saved entry remains.
        If Not blnOk Then
            classMySQL.Executar("ROLLBACK", True, True, 0)
            MsgBox("Erro ao salvar o lançamento.", MsgBoxStyle.Exclamation, "Atenção")
            Return False
        End If
        classMySQL.Executar("COMMIT", True, True, 0)

        ' txtCodigoPrincipal is set only below, after the commit, so an empty value here still
        ' means this save was an insert.
        If Me.txtCodigoPrincipal.Text.Length = 0 Then
            SalvarAuditoriaSimples("diario", CInt(id), "I", "")
        Else
            SalvarAuditoriaSimples("diario", CInt(id), "U", "")
        End If
        ' Keeping the new line ids makes a second click on Salvar update these rows instead of
        ' adding two more.
        idDetDebito = idDeb
        idDetCredito = idCred
        Me.txtCodigoPrincipal.Text = Format(id, "00000")
        Me.txtCodigo.Text = Me.txtCodigoPrincipal.Text
        Me.txtCodigo.Enabled = False
        Return True
    End Function

    ''' <summary>Insere (idDet = 0) ou altera uma linha do lançamento. Retorna o id dela, ou 0 se falhou.</summary>
    Private Function SalvarLinha(ByVal idDiario As Double, ByVal idDet As Double, ByVal strDebCred As String, ByVal idConta As Double, ByVal strConta As String, ByVal strDescricaoConta As String, ByVal strCodigoHistorico As String, ByVal strHistorico As String) As Double
        ' Both lines take their value from txtValor, so the debit and credit of one entry always
        ' carry the same amount.
        Dim campos As String = "id_diario=?,id_conta=?,descricao_conta=?,conta_formatada=?,valor=?,id_historico_padrao=?,descricao_historico_padrao=?,deb_cred=?"
        ' An empty history code is stored as Nothing rather than 0.
        Dim valores As New List(Of Object) From {idDiario, idConta, strDescricaoConta, strConta, CDec(Me.txtValor.Text),
            IIf(strCodigoHistorico.Length > 0, Val(strCodigoHistorico), Nothing), strHistorico, strDebCred}
        If idDet = 0 Then
            If classMySQL.ExecutarParametros("insert into diario_det set " & campos, True, valores.ToArray()) <> 1 Then Return 0
            idDet = GetLastInsertID("diario_det")
            SalvarAuditoriaSimples("diario_det", CInt(idDet), "I", "")
        Else
            ' An update is audited with "O" before the change and "U" after it. An insert is
            ' audited only with "I".
            SalvarAuditoriaSimples("diario_det", CInt(idDet), "O", "id_diario")
            valores.Add(idDet)
            If classMySQL.ExecutarParametros("update diario_det set " & campos & " where id=?", True, valores.ToArray()) <> 1 Then Return 0
            SalvarAuditoriaSimples("diario_det", CInt(idDet), "U", "")
        End If
        Return idDet
    End Function


    ''' <summary>
    ''' The audit records are written before the deletes. The diario_det delete accepts zero rows,
    ''' but the diario delete must remove a row before the form is reset.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        If Me.txtCodigoPrincipal.Text.Length = 0 Then Exit Sub
        If MsgBox("Excluir o lançamento código " & Me.txtCodigoPrincipal.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmação de exclusão") = MsgBoxResult.Yes Then
            Dim id As Integer = CInt(Me.txtCodigoPrincipal.Text)
            SalvarAuditoriaSimples("diario", id, "D", "")
            SalvarAuditoriaSimples("diario_det", id, "D", "id_diario")
            If classMySQL.ExecutarParametros("delete from diario_det where id_diario=?", True, id) >= 0 AndAlso
               classMySQL.ExecutarParametros("delete from diario where id=?", True, id) > 0 Then
                MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Confirmação")
                Me.btNovo.PerformClick()
            End If
        End If
    End Sub

#End Region

End Class
