' Windows Forms screen that filters the chart-of-accounts table and prints it through a Crystal
' Reports template. On load it fills the group list from the distinct first characters of
' conta_impressao, sets default filter choices and applies an account mask read from
' configuration. Imprimir builds one SQL query by appending each active filter followed by " AND
' ", trims the dangling connector, runs it through Consultar and hands the loaded report to a
' viewer form. The account range boxes are filled by typing or through PesquisarConta, which
' receives the name of the public Localizar method for each box.
Imports Modulos.classMySQL
Imports Modulos.classPrincipal
Imports Modulos.modLocal
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Apoio.UI

Public Class frmRelPlanoContas

#Region "Declarations"

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The wait form opened here is closed at the end on every path, whether the report opens or a
    ''' message is shown.
    ''' </summary>
    Private Sub Imprimir()
        Dim frmAguarde As New frmAguarde("Aguarde! Imprimindo...")
        frmAguarde.Show(Me)

        ' The base text ends in " WHERE " so each filter can append "condition AND "; the trimming
        ' further down removes whatever is left dangling. The regulatoria column is always 'S'.
        Dim strSQL As String = "select conta_impressao,descricao, tipo,grau,if(ativo=1,'S','N') ativo, 'S' regulatoria,if(societaria=1,'S','N') societaria,if(fiscal=1,'S','N') fiscal,if(bmp=1,'S','N') bmp from `" & strBD_PlanoContas & "`.plano_contas WHERE "
        Dim tabela As New Recordset
        Dim report As New ReportDocument
        Dim strModelo As String = ""

        ' Text is read without prompts and literals so only the typed characters enter the query;
        ' the IncludeLiterals format is restored right after both range filters are built.
        txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

        ' Both sides are compared as integers after removing dots, and non-digits are dropped from
        ' the input, so typing 1.1.02 gives 1102 and matches a stored conta of "1.1.02".
        If txtContaInicial.Text.Length > 0 Then strSQL &= " CAST(REPLACE(conta,'.','') AS UNSIGNED)>=" & New String(Replace(txtContaInicial.Text, ".", "").Where(Function(c) Char.IsDigit(c)).ToArray()) & " AND "
        If txtContaFinal.Text.Length > 0 Then strSQL &= " CAST(REPLACE(conta,'.','') AS UNSIGNED)<=" & New String(Replace(txtContaFinal.Text, ".", "").Where(Function(c) Char.IsDigit(c)).ToArray()) & " AND "

        txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
        txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals


        ' With several plans, only rows of the current company are kept, plus any row whose grau
        ' is below 6.
        If Not blnPlanoUnico Then
            strSQL &= "(id_empresa=" & intIdEmpresa & " or grau<6) AND "
        End If

        ' Index 0 adds no filter, index 1 keeps tipo 'A' and index 2 keeps tipo 'S'.
        If cmbTipo.SelectedIndex = 1 Then
            strSQL &= "tipo='A' AND "
        ElseIf cmbTipo.SelectedIndex = 2 Then
            strSQL &= "tipo='S' AND "
        End If

        If cmbGrupo.SelectedIndex > 0 Then
            strSQL &= "LEFT(conta_impressao,1)='" & Replace(cmbGrupo.Text, "'", "''") & "' AND "
        End If

        ' The grau text goes into the query unquoted, as a number.
        If cmbGrau.SelectedIndex > 0 Then
            strSQL &= "grau=" & cmbGrau.Text & " AND "
        End If

        ' The form opens with index 1 selected, so by default only rows with ativo=1 are printed.
        If cmbAtivo.SelectedIndex = 1 Then
            strSQL &= "ativo=1 AND "
        ElseIf cmbAtivo.SelectedIndex = 2 Then
            strSQL &= "ativo=0 AND "
        End If

        ' With only the active filter the text ends "WHERE ativo=1 AND " and becomes "WHERE
        ' ativo=1"; with no filter at all this check fails and the next one strips the bare "
        ' WHERE ".
        If Microsoft.VisualBasic.Right(strSQL, 5) = " AND " Then
            strSQL = Microsoft.VisualBasic.Left(strSQL, strSQL.Length - 5)
        End If

        If Microsoft.VisualBasic.Right(strSQL, 7) = " WHERE " Then
            strSQL = Microsoft.VisualBasic.Left(strSQL, strSQL.Length - 7)
        End If

        If cmbOrdem.SelectedIndex = 0 Then
            strSQL &= " ORDER BY conta_impressao"
        Else
            strSQL &= " order by descricao"
        End If


        ' Template paths are relative to the application directory; index 0 uses
        ' relPlanoContas.rpt, any other choice the Retrato template.
        If cmbModelo.SelectedIndex = 0 Then
            strModelo = "\Rel\relPlanoContas.rpt"
        Else
            strModelo = "\Rel\relPlanoContasRetrato.rpt"
        End If

        If Consultar(strSQL, tabela, True) Then
            If tabela.RecordCount > 0 Then
                If IO.File.Exists(My.Application.Info.DirectoryPath & strModelo) Then
                    report.Load(My.Application.Info.DirectoryPath & strModelo)

                    report.SetDataSource(tabela)
                    ' The template needs at least one subreport, which receives the header data,
                    ' and a pZebrado parameter, set to 1 or 0 from the checkbox.
                    report.Subreports(0).SetDataSource(GetCabecalhoRelatorio("Relatório Cadastral", "Plano de Contas", "Rel. Plano de Contas"))
                    report.SetParameterValue("pZebrado", IIf(chkZebrado.Checked, 1, 0))

                    Dim frmRelatorio As New frmRelatorio
                    ' The viewer is shown non-modally with this form as its owner and receives the
                    ' loaded report.
                    frmRelatorio.cryRpt = report
                    frmRelatorio.Show(Me)
                Else
                    MsgBox("O arquivo `" & IO.Path.GetFileName(strModelo) & "` não foi encontrado!", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
        End If

        frmAguarde.Close()
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Call Imprimir()
    End Sub

    ''' <summary>
    ''' The form disposes itself only when it was opened with an owner, after bringing that owner
    ''' forward.
    ''' </summary>
    Private Sub frmRelPlanoContas_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmRelPlanoContas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes and Ctrl+P prints, and the key press is suppressed so it does not also
        ' reach the focused control.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        ElseIf e.KeyCode = Keys.P And e.Control Then
            e.SuppressKeyPress = True
            Call Imprimir()
        End If
    End Sub

    Private Sub frmRelPlanoContas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call CarregarGrupo()
        cmbTipo.SelectedIndex = 0
        cmbGrau.SelectedIndex = 0
        cmbAtivo.SelectedIndex = 1
        cmbModelo.SelectedIndex = 0
        cmbOrdem.SelectedIndex = 0

        ' The mask is applied to both range boxes only when the configured value is non-empty;
        ' otherwise they keep their designer mask.
        Dim strMascara As String = CStr(GetConfig("conta.Mascara", Nothing, Nothing, ""))
        If strMascara.Length > 0 Then
            txtContaInicial.Mask = strMascara
            txtContaFinal.Mask = strMascara
        End If
    End Sub

    Private Sub CarregarGrupo()
        Dim strSQL As String = "SELECT LEFT(conta_impressao,1) AS grau FROM `" & strBD_PlanoContas & "`.plano_contas GROUP BY LEFT(conta_impressao,1)"
        Dim tabela As New Recordset

        cmbGrupo.Items.Clear()
        cmbGrupo.Items.Add("Todos")

        If Consultar(strSQL, tabela, True) Then
            If tabela.RecordCount > 0 Then
                Do While Not tabela.EOF
                    cmbGrupo.Items.Add(tabela.Fields("grau").Value)
                    tabela.MoveNext()
                Loop
            End If
        End If

        cmbGrupo.SelectedIndex = 0
    End Sub

    Private Sub btLimparContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaInicial.Click
        txtContaInicial.Text = ""
    End Sub

    Private Sub btLimparContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaFinal.Click
        txtContaFinal.Text = ""
    End Sub


    ''' <summary>
    ''' Public because its name is passed to PesquisarConta; the box is cleared first, so an id with
    ''' no matching row leaves it empty.
    ''' </summary>
    Public Sub LocalizarContaInicial(ByVal id As Double)
        Dim strSQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim tabela As New Recordset

        txtContaInicial.Text = ""

        If Consultar(strSQL, tabela, True) Then
            If tabela.RecordCount > 0 Then
                txtContaInicial.Text = tabela.Fields("conta").Value.ToString
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same as LocalizarContaInicial, but fills the final box of the range.
    ''' </summary>
    Public Sub LocalizarContaFinal(ByVal id As Double)
        Dim strSQL As String = "select conta from `" & strBD_PlanoContas & "`.plano_contas where id=" & id
        Dim tabela As New Recordset

        txtContaFinal.Text = ""

        If Consultar(strSQL, tabela, True) Then
            If tabela.RecordCount > 0 Then
                txtContaFinal.Text = tabela.Fields("conta").Value.ToString
            End If
        End If
    End Sub

    Private Sub btPesqContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaInicial.Click
        PesquisarConta(Me, "LocalizarContaInicial", "")
    End Sub

    Private Sub txtContaInicial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaInicial.KeyDown
        ' F3 in the box opens the account search exactly as clicking its search button does.
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            btPesqContaInicial.PerformClick()
        End If
    End Sub

    Private Sub btPesqContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaFinal.Click
        PesquisarConta(Me, "LocalizarContaFinal", "")
    End Sub

    Private Sub txtContaFinal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaFinal.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            btPesqContaFinal.PerformClick()
        End If
    End Sub

#End Region

End Class
