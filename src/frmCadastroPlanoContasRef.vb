' Edits one row of plano_contas_referencial in the database named by modLocal.strBD_PlanoContas: a
' row is loaded into the form by its id, then saved back by update or insert, or deleted.
' txtCodigoPrincipal holds the id of the loaded row and chooses the path: when it has text, Salvar
' and btExcluir act on that row; when it is empty, Salvar inserts a new row with txtCodigoString
' as the id. Each statement adds an id_empresa filter or column unless blnPlanoUnico is set.
' verificaAlteracao keeps the id last loaded or saved, so leaving the code box can tell whether
' the user typed a different one.
Imports ADODB
Imports Modulos

Public Class frmCadastroPlanoContasRef

    ''' <summary>
    ''' Baseline id, last loaded or saved; txtCodigoString_Leave compares it with the typed code.
    ''' </summary>
    Dim verificaAlteracao As String

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNovo.Click
        classPrincipal.LimparForm(Me)
    End Sub

    Private Sub btLimparLocaliza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        classPrincipal.LimparForm(Me)
    End Sub

    ''' <summary>
    ''' Doubles each backslash and single quote so the value can sit inside a single-quoted SQL
    ''' literal without ending it; for example O'B\x becomes O''B\\x. Nothing becomes an empty
    ''' string.
    ''' </summary>
    Private Function EscaparSQL(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub btExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        ' Only a loaded row can be deleted; with no principal id the click does nothing.
        If txtCodigoPrincipal.Text.Length > 0 Then

            Select Case MsgBox("Deseja excluir o grupo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmação de exclusão")

                Case MsgBoxResult.Yes
                    ' Deletes by the stored id, not the typed code, and when blnPlanoUnico is off,
                    ' only within the current company.
                    Dim strSQL_Grupo As String = "delete from " & modLocal.strBD_PlanoContas & ".plano_contas_referencial where id='" & EscaparSQL(txtCodigoPrincipal.Text) & "'" & IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, "")

                    If classMySQL.Executar(strSQL_Grupo, True, True, 0) Then

                        MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information, "Confirmação")

                        ' The form is cleared only when Executar reports success, so the data
                        ' stays on screen after a failed delete.
                        classPrincipal.LimparForm(Me)
                    End If

            End Select
        End If
    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        Salvar()
        ' Makes the saved id the baseline, so leaving the code box right after saving asks
        ' nothing; the Ctrl+S path calls Salvar without this step.
        verificaAlteracao = txtCodigoString.Text
    End Sub

    Private Sub Salvar()

        ' BP is kept when none of the other four radio buttons is checked.
        Dim tipo As String = "BP"

        ' A non-empty result lists the missing code or description and stops the save.
        Dim strError As String = classPrincipal.TestarCampos(txtCodigoString, txtDescricao) 'Retorna string de erro, caso houver.

        If strError.Length > 0 Then 'Se houver erro informa qual/quais campo/campos

            MsgBox(strError, MsgBoxStyle.Exclamation, "Informação requerida") 'Informa o(s) campo(s) não preenchido(s).

        Else

            If rbDFC.Checked Then
                tipo = "DFC"
            ElseIf rbDMPL.Checked Then
                tipo = "DMPL"
            ElseIf rbDRE.Checked Then
                tipo = "DRE"
            ElseIf rbDVA.Checked Then
                tipo = "DVA"
            End If

            Dim strSQL As String

            ' Both statements use the MySQL INSERT ... SET form, so the column list built below
            ' serves update and insert alike.
            If txtCodigoPrincipal.Text.Length > 0 Then
                strSQL = "update " & modLocal.strBD_PlanoContas & ".plano_contas_referencial set "
            Else
                strSQL = "insert into " & modLocal.strBD_PlanoContas & ".plano_contas_referencial set "
            End If

            strSQL += "descricao='" & EscaparSQL(txtDescricao.Text) & "',"
            strSQL &= "somatorio='" & IIf(chkSomatorio.Checked, "S", "N") & "',"
            strSQL += "tipo='" & tipo & "',"
            strSQL += "calculo='" & EscaparSQL(txtCalculo.Text) & "'"
            If Not blnPlanoUnico Then
                strSQL += ",id_empresa=" & intIdEmpresa
            End If

            ' An update targets the loaded id, so editing txtCodigoString on a loaded row does not
            ' change its id; only an insert takes the id from txtCodigoString.
            If txtCodigoPrincipal.Text.Length > 0 Then
                strSQL += " where id='" & EscaparSQL(txtCodigoPrincipal.Text) & "'" & IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, "")
            Else
                strSQL += ", id='" & EscaparSQL(txtCodigoString.Text) & "'"
            End If

            If classMySQL.Executar(strSQL, True, True, 0) Then
                ' After an insert succeeds, the typed code becomes the principal id, so the next
                ' save updates that row instead of inserting it again.
                If txtCodigoPrincipal.Text.Length = 0 Then txtCodigoPrincipal.Text = txtCodigoString.Text
                MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo")
            End If

        End If

    End Sub

    Private Sub frmCadastroGrupo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only a form that has an owner brings the owner to front and disposes itself here.
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Esc closes, Ctrl+L opens the search, Ctrl+S saves and Ctrl+N clears; SuppressKeyPress
        ' stops the key from reaching the focused control.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            e.SuppressKeyPress = True
            PesquisarGrupo(Me, "LocalizarGrupo", "")
        ElseIf e.KeyCode = Keys.S And e.Control Then
            e.SuppressKeyPress = True
            Salvar()
        ElseIf e.KeyCode = Keys.N And e.Control Then
            e.SuppressKeyPress = True
            classPrincipal.LimparForm(Me)
        End If

    End Sub

    Private Sub txtCodigoString_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoString.KeyDown

        ' Enter loads the typed id, but only when the box has text; F3 opens the same search as
        ' the buttons, passing this form and the name LocalizarGrupo.
        If e.KeyCode = Keys.Enter And txtCodigoString.Text.Length > 0 Then
            e.SuppressKeyPress = True
            LocalizarGrupo(txtCodigoString.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            PesquisarGrupo(Me, "LocalizarGrupo", "")
        End If

    End Sub

    Private Sub btPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        PesquisarGrupo(Me, "LocalizarGrupo", "")
    End Sub

    Private Sub btLocalizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLocalizar.Click
        PesquisarGrupo(Me, "LocalizarGrupo", "")
    End Sub

    Public Sub LocalizarGrupo(ByVal id_string As String)

        Dim strSQL As String = "select * from `" & modLocal.strBD_PlanoContas & "`.`plano_contas_referencial` where id='" & EscaparSQL(id_string) & "'" & IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, "")

        Dim Rst As New Recordset
        Dim RstTemp As New Recordset

        ' Clearing before the query means an unknown id leaves every field empty, including the
        ' typed code.
        classPrincipal.LimparForm(Me)

        If classMySQL.Consultar(strSQL, Rst, True) Then

            If Rst.RecordCount > 0 Then
                txtCodigoString.Text = Rst("id").Value.ToString
                txtCodigoPrincipal.Text = Rst("id").Value.ToString
                txtDescricao.Text = Rst("descricao").Value.ToString
                txtCalculo.Text = Rst("calculo").Value.ToString

                ' Only S ticks the box; any other value leaves it as the clear left it.
                If Rst("somatorio").Value = "S" Then chkSomatorio.Checked = True

                ' A tipo outside these five leaves the radio buttons as LimparForm set them.
                If Rst("tipo").Value = "BP" Then
                    rbBP.Checked = True
                ElseIf Rst("tipo").Value = "DFC" Then
                    rbDFC.Checked = True
                ElseIf Rst("tipo").Value = "DMPL" Then
                    rbDMPL.Checked = True
                ElseIf Rst("tipo").Value = "DRE" Then
                    rbDRE.Checked = True
                ElseIf Rst("tipo").Value = "DVA" Then
                    rbDVA.Checked = True
                End If

            End If
        End If

        ' Closes the recordset only if the query left it open.
        If Rst.State = ObjectStateEnum.adStateOpen Then Rst.Close()

        ' After a load, or after a lookup that found nothing, this becomes the new baseline id.
        verificaAlteracao = txtCodigoString.Text

    End Sub

    Private Sub txtCodigoString_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoString.Leave

        ' Asks only when a row is loaded and the code differs from the baseline; for example, row
        ' A01 is loaded and A02 is then typed.
        If verificaAlteracao <> txtCodigoString.Text And txtCodigoPrincipal.Text <> "" Then
            Select Case MsgBox("Deseja cadastrar um novo grupo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmação de alteração")
                Case MsgBoxResult.Yes
                    ' Keeps the typed code through the clear: it is stored as the baseline, the
                    ' form is emptied, txtCodigoPrincipal included, and the code is put back, so
                    ' the next save inserts it.
                    verificaAlteracao = txtCodigoString.Text
                    classPrincipal.LimparForm(Me)
                    txtCodigoString.Text = verificaAlteracao
                ' After No, the loaded row and the new code both stay, and a save still updates
                ' the loaded id.
                Case Else
                    Exit Sub
            End Select
        End If

    End Sub

End Class
