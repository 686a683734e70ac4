Imports Modulos

''' <summary>
''' Cadastro de uma conta do plano de contas (`strBD_PlanoContas`.plano_contas). Aberto pelo
''' frmPesquisarContaSPED já com a conta localizada e, como frmCadastroPlanoContas, por
''' Cadastros > Plano de Contas.
''' </summary>
Public Class frmCadastroPlanoContasDet

    ''' <summary>
    ''' Owner is set here rather than at Show, so FormClosed can bring the caller back to the front
    ''' and dispose this form. frmCadastroPlanoContas passes Nothing.
    ''' </summary>
    Public Sub New(ByVal owner As Form)
        InitializeComponent()
        Me.Owner = owner
    End Sub

    Private Function Tabela() As String
        ' The table is qualified with its database name in backticks, so every query here reaches
        ' plano_contas in strBD_PlanoContas whatever the connection's current database is.
        Return "`" & modLocal.strBD_PlanoContas & "`.plano_contas"
    End Function

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        classPrincipal.LimparForm(Me)
        ' A new account starts out active.
        chkAtivo.Checked = True
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        ' PesquisarConta receives this form and the method name "Localizar", which is called back
        ' by name with the chosen id.
        PesquisarConta(Me, "Localizar", "")
    End Sub

    ''' <summary>
    ''' Carrega a conta pelo id. Chamado pelo nome na pesquisa de contas e pelo frmPesquisarContaSPED
    ''' (com o id formatado "00042").
    ''' </summary>
    Public Sub Localizar(ByVal id As Double)
        ' The id is always a parameter. The company filter is added only when each company has its
        ' own plan, so an id belonging to another company's plan finds nothing.
        Dim strSQL As String = "select * from " & Tabela() & " where id=?"
        Dim valores As New List(Of Object) From {id}
        ' Como PesquisarConta: só as contas da empresa, se cada uma tem o seu plano.
        If Not blnPlanoUnico Then
            strSQL &= " and id_empresa=?"
            valores.Add(intIdEmpresa)
        End If

        ' The form is cleared before the query, so an id that isn't found leaves it empty rather
        ' than showing the previous account.
        classPrincipal.LimparForm(Me)

        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros(strSQL, True, valores.ToArray())
        If rs Is Nothing OrElse rs.EOF Then Exit Sub

        ' The id is shown with five digits, so 42 becomes "00042". txtCodigoPrincipal keeps the
        ' loaded id, and Salvar and Excluir use it to choose update or delete.
        txtCodigo.Text = Format(id, "00000")
        txtCodigoPrincipal.Text = txtCodigo.Text
        txtConta.Text = rs("conta").Value & ""
        txtContaImpressao.Text = rs("conta_impressao").Value & ""
        txtDescricao.Text = rs("descricao").Value & ""
        ' The grade is matched as text against the combo items. A grade not in the list gives -1,
        ' which leaves the combo with no selection.
        cmbGrau.SelectedIndex = cmbGrau.Items.IndexOf(CStr(rs("grau").Value))
        ' A analítica; qualquer outro valor é sintética.
        cmbTipo.SelectedIndex = IIf(rs("tipo").Value & "" = "A", 0, 1)
        ' Flags are stored as 1 or 0, and any other value leaves the box unchecked.
        chkRegulatoria.Checked = rs("regulatoria").Value = 1
        chkSocietaria.Checked = rs("societaria").Value = 1
        chkFiscal.Checked = rs("fiscal").Value = 1
        chkFiscal2.Checked = rs("fiscal2").Value = 1
        chkBMP.Checked = rs("bmp").Value = 1
        chkAtivo.Checked = rs("ativo").Value = 1
        txtGrupoBP.Text = rs("grupo_bp").Value & ""
        txtGrupoDRE.Text = rs("grupo_dre").Value & ""
        txtGrupoDVA.Text = rs("grupo_dva").Value & ""
        txtGrupoDMPL.Text = rs("grupo_dmpl").Value & ""
        txtGrupoDFC.Text = rs("grupo_dfc").Value & ""
        txtContaReceitaECD.Text = rs("conta_receita_ecd").Value & ""
        txtContaReceitaFCONT.Text = rs("conta_receita_fcont").Value & ""
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        ' Enter loads the typed code only when the box isn't empty, and F3 opens the search
        ' instead.
        If e.KeyCode = Keys.Enter And txtCodigo.Text.Length > 0 Then
            e.SuppressKeyPress = True
            Localizar(CDbl(txtCodigo.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarConta(Me, "Localizar", "")
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' SomenteInteger filters the keys typed into the code box.
        classPrincipal.SomenteInteger(e.KeyChar, txtCodigo, False)
    End Sub

    ' Vazio grava NULL, como as contas sem grupo do plano importado.
    Private Function TextoOuNulo(ByVal txt As TextBox) As Object
        If Trim(txt.Text) = "" Then Return Nothing
        Return Trim(txt.Text)
    End Function

    Private Sub Salvar()
        ' The account, print account, description, grade and type are required. An empty message
        ' from TestarCampos means all of them are filled.
        Dim strErro As String = classPrincipal.TestarCampos(txtConta, txtContaImpressao, txtDescricao, cmbGrau, cmbTipo)
        If strErro.Length > 0 Then
            MsgBox(strErro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' One SET clause serves both UPDATE and INSERT, through MySQL's INSERT ... SET form. The
        ' values list below must keep the same order as its placeholders. Every save records the
        ' user and the current time.
        Dim strSQL As String = " set conta=?,conta_impressao=?,descricao=?,grau=?,tipo=?," &
            "regulatoria=?,societaria=?,fiscal=?,fiscal2=?,bmp=?,ativo=?," &
            "grupo_bp=?,grupo_dre=?,grupo_dva=?,grupo_dmpl=?,grupo_dfc=?,conta_receita_ecd=?,conta_receita_fcont=?," &
            "id_usuario=?,data_hora_usuario=now()"
        ' Tipo: a primeira letra (Analítica A, Sintética S).
        Dim valores As New List(Of Object) From {
            Trim(txtConta.Text), Trim(txtContaImpressao.Text), txtDescricao.Text, CInt(cmbGrau.Text), Mid(cmbTipo.Text, 1, 1),
            IIf(chkRegulatoria.Checked, 1, 0), IIf(chkSocietaria.Checked, 1, 0), IIf(chkFiscal.Checked, 1, 0),
            IIf(chkFiscal2.Checked, 1, 0), IIf(chkBMP.Checked, 1, 0), IIf(chkAtivo.Checked, 1, 0),
            TextoOuNulo(txtGrupoBP), TextoOuNulo(txtGrupoDRE), TextoOuNulo(txtGrupoDVA), TextoOuNulo(txtGrupoDMPL),
            TextoOuNulo(txtGrupoDFC), TextoOuNulo(txtContaReceitaECD), TextoOuNulo(txtContaReceitaFCONT),
            classPrincipal.usuario.id}

        ' A loaded id means an update of that row, with the id added as the last parameter.
        If txtCodigoPrincipal.Text.Length > 0 Then
            strSQL = "update " & Tabela() & strSQL & " where id=?"
            valores.Add(CInt(txtCodigoPrincipal.Text))
        Else
            ' Uma conta nova é da empresa atual quando cada empresa tem o seu plano.
            strSQL = "insert into " & Tabela() & strSQL & ",id_empresa=?"
            ' An insert sets id_empresa to 0 under a single plan, or otherwise to the current
            ' company. For example, company 3 gives 3.
            valores.Add(IIf(blnPlanoUnico, 0, intIdEmpresa))
        End If

        ' A negative result means the statement failed, so no message is shown and the form is
        ' left as it was.
        If classMySQL.ExecutarParametros(strSQL, True, valores.ToArray()) < 0 Then Exit Sub

        If txtCodigoPrincipal.Text.Length = 0 Then
            ' O id gerado, para o próximo Salvar alterar a mesma conta.
            txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID(Tabela()), "00000")
            txtCodigo.Text = txtCodigoPrincipal.Text
        End If
        MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        ' Deletion needs a loaded account.
        If txtCodigoPrincipal.Text.Length = 0 Then Exit Sub

        ' Uma conta com lançamentos no diário não pode sumir do plano.
        Dim intLanctos As Integer = GetQtdeLanctosDiario(CInt(txtCodigoPrincipal.Text))
        If intLanctos > 0 Then
            MsgBox("A conta tem " & intLanctos & " lançamento(s) no diário e não pode ser excluída.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        ' The account is deleted only after the user confirms, and the form is cleared only if the
        ' delete succeeded.
        If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
            If classMySQL.ExecutarParametros("delete from " & Tabela() & " where id=?", True, CInt(txtCodigoPrincipal.Text)) >= 0 Then
                classPrincipal.LimparForm(Me)
                MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Concluído")
            End If
        End If
    End Sub

    Private Sub frmCadastroPlanoContasDet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Same owner handling as the other forms: bring the owner back to the front and dispose
        ' only when one was set.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroPlanoContasDet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form, Ctrl+L opens the account search and Ctrl+S saves.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Close()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            e.SuppressKeyPress = True
            PesquisarConta(Me, "Localizar", "")
        ElseIf e.KeyCode = Keys.S And e.Control Then
            e.SuppressKeyPress = True
            Salvar()
        End If
    End Sub

End Class
