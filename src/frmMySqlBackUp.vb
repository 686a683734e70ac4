' Backs up one MySQL database to a .sql file by running mysqldump.exe from the application folder.
' On load, and whenever a database radio button is clicked, the form fills a checked list with
' that database's tables and checks all of them. Export needs at least one checked table and asks
' for a target folder. It then builds a timestamped file name and a mysqldump command line from
' the connection settings, the chosen database and the checked tables, quoting each value. It
' waits for the process to finish and reports the outcome from its exit code.
Imports System.Text.RegularExpressions
Imports Modulos

Public Class frmMySqlBackUp


    Private Sub btExecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExecutar.Click
        ' Export builds its table list only from checked items, so this stops a run whose command
        ' would name the database and no tables.
        If listTabelas.CheckedItems.Count > 0 Then
            Call Exportar()
        Else
            MsgBox("Você precisa selecionar pelo menos uma tabela!",
                   MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmMySqlBackUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            Select Case e.KeyCode
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Escape 'Cancelar/Sair
                    ' Suppressing the key stops Escape from also reaching the focused control;
                    ' closing goes through btFechar so the close path stays in one place.
                    e.SuppressKeyPress = True
                    btFechar.PerformClick()
            End Select
        End If
    End Sub

    Private Sub frmMySqlBackUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ListarTabelas("E")
    End Sub

    Private Sub frmMySqlBackUp_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form brings its owner forward and disposes itself only when it was shown with an
        ' owner.
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' "E" lists the company database, "S" the fixed nss database and "B" the strBD_PlanoContas
    ''' database. Names are lowercased, and backticks are doubled so a name stays one quoted
    ''' identifier: a`b becomes `a``b`. Any other code keeps the SHOW TABLE STATUS default.
    ''' </summary>
    Private Sub ListarTabelas(ByVal pTabela As String)
        Dim strSQL As String = "SHOW TABLE STATUS "
        Dim rstTabelas As New ADODB.Recordset

        listTabelas.Items.Clear()
        Select Case pTabela
            Case "E" : strSQL = "SHOW TABLES FROM `" & Replace(LCase(classPrincipal.strBancoDados), "`", "``") & "` "
            Case "S" : strSQL = "SHOW TABLES FROM `nss` "
            Case "B" : strSQL = "SHOW TABLES FROM `" & Replace(LCase(strBD_PlanoContas), "`", "``") & "` "
        End Select

        ' If the query fails, the list stays cleared and the group caption keeps its previous
        ' text.
        If classMySQL.Consultar(strSQL, rstTabelas, True) Then
            Select Case pTabela
                Case "E" : GroupBox2.Text = "Banco de dados (`" & LCase(classPrincipal.strBancoDados) & "`)"
                Case "S" : GroupBox2.Text = "Banco de dados (`nss`)"
                Case "B" : GroupBox2.Text = "Banco de dados (`" & LCase(strBD_PlanoContas) & "`)"
            End Select
            Do While Not rstTabelas.EOF
                listTabelas.Items.Add(rstTabelas(0).Value)
                ' Every listed table starts checked, so a default export covers the whole
                ' database.
                listTabelas.SetItemChecked(listTabelas.Items.Count - 1, True)
                rstTabelas.MoveNext()
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Quotes a value as one command-line argument. Backslashes that come before a quote are
    ''' doubled and the quote is escaped, and trailing backslashes are doubled so they don't escape
    ''' the closing quote. For example, a\"b becomes "a\\\"b" and C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Function ArgumentoSeguro(ByVal valor As Object) As String
        Dim texto As String = CStr(valor)
        texto = Regex.Replace(texto, "(\\*)""", "$1$1\""")
        texto = Regex.Replace(texto, "(\\+)$", "$1$1")
        Return """" & texto & """"
    End Function

    Private Sub Exportar()
        Dim strNomeArquivo As String
        Dim comandoSistema As String
        Dim i As Integer

        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\mysqldump.exe") Then
            MsgBox("O arquivo `mysqldump.exe` não foi encontrado na pasta do sistema." & vbCrLf & vbCrLf & _
                   "Sem esse arquivo é impossível realizar o back-up do banco de dados.", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If

        If openDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim frmAguarde As New Apoio.UI.frmAguarde()

        frmAguarde.Show(Me)

        strNomeArquivo = "" 'Garante que na primeira passada entre no teste Select Case (abaixo).

        ' Select Case True takes the first checked radio button. The name is the folder plus a
        ' prefix plus a yyyyMMdd HHmmss timestamp, so repeated backups don't overwrite each other.
        Select Case True
            Case rbBancoEmpresa.Checked : strNomeArquivo = openDialog.SelectedPath & "\" & UCase(classPrincipal.strNomeEmpresa) & " " & Format(Now, "yyyyMMdd HHmmss") & ".sql"
            Case rbBancoSistema.Checked : strNomeArquivo = openDialog.SelectedPath & "\NSS " & Format(Now, "yyyyMMdd HHmmss") & ".sql"
            Case rbBancoBackup.Checked : strNomeArquivo = openDialog.SelectedPath & "\" & UCase(strBD_PlanoContas) & " " & Format(Now, "yyyyMMdd HHmmss") & ".sql"
        End Select

        ' The password is given as --password=value, so an empty value does not make mysqldump
        ' prompt for a password.
        comandoSistema = IIf(chkSkipExtentedInsert.Checked, "--skip-extended-insert", "") & _
                         " -h " & ArgumentoSeguro(classPrincipal.mySqlHostName) & " -P " & ArgumentoSeguro(classPrincipal.mySqlPort) & " -u " & _
                         ArgumentoSeguro(classPrincipal.mySqlUserName) & " --password=" & ArgumentoSeguro(classPrincipal.mySqlPassWord) & " "

        Select Case True
            Case rbBancoEmpresa.Checked : comandoSistema = comandoSistema & ArgumentoSeguro(LCase(classPrincipal.strBancoDados)) & " "
            ' nss is a fixed name, so it is appended without quoting.
            Case rbBancoSistema.Checked : comandoSistema = comandoSistema & "nss "
            Case rbBancoBackup.Checked : comandoSistema = comandoSistema & ArgumentoSeguro(LCase(strBD_PlanoContas)) & " "
        End Select

        For i = 0 To listTabelas.CheckedItems.Count - 1
            comandoSistema = comandoSistema & ArgumentoSeguro(listTabelas.CheckedItems(i))
            ' No space follows the last table because the next fragment begins with its own space.
            If i < (listTabelas.CheckedItems.Count - 1) Then comandoSistema = comandoSistema & " "
        Next

        ' --result-file makes mysqldump write the file itself, because standard output is not
        ' redirected here. --skip-lock-tables stops the dump from taking table locks.
        comandoSistema = comandoSistema & " --skip-lock-tables" & _
                                          " --result-file=" & ArgumentoSeguro(strNomeArquivo)

        ' This blocks until mysqldump exits, and the wait form stays open until then.
        Dim codigoSaida As Integer
        Dim infoProcesso As New System.Diagnostics.ProcessStartInfo(My.Application.Info.DirectoryPath & "\mysqldump.exe", comandoSistema)
        ' CreateNoWindow only takes effect when UseShellExecute is False, so the console window
        ' stays hidden.
        infoProcesso.UseShellExecute = False
        infoProcesso.CreateNoWindow = True
        Using processo As System.Diagnostics.Process = System.Diagnostics.Process.Start(infoProcesso)
            processo.WaitForExit()
            codigoSaida = processo.ExitCode
        End Using

        frmAguarde.Close()

        ' mysqldump returns a nonzero exit code on failure, and this is the only error signal
        ' checked.
        If codigoSaida <> 0 Then
            MsgBox("Falha ao realizar o back-up do banco de dados.", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If

        MsgBox("Back-up realizado com sucesso!", MsgBoxStyle.Information, Nothing)
    End Sub

    Private Sub labelSelTodas_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labelSelTodas.LinkClicked
        Dim i As Integer

        ' Checks every listed table, whether or not it was checked before.
        For i = 0 To listTabelas.Items.Count - 1
            listTabelas.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub labelSelNenhuma_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labelSelNenhuma.LinkClicked
        Dim i As Integer

        For i = 0 To listTabelas.Items.Count - 1
            listTabelas.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Each radio button reloads the list so the table names match the database that the export
    ''' will dump.
    ''' </summary>
    Private Sub rbBancoBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBancoBackup.Click
        Call ListarTabelas("B")
    End Sub

    Private Sub rbBancoEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBancoEmpresa.Click
        Call ListarTabelas("E")
    End Sub

    Private Sub rbBancoSistema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBancoSistema.Click
        Call ListarTabelas("S")
    End Sub
End Class
