' Restores a MySQL database from a chosen dump by piping the file into the mysql.exe client found
' in the application folder. The user picks a restore type with the radio buttons, browses for a
' file whose suggested name pattern follows that type, then restores. For the two diary types the
' .dds file is first decompressed to a sibling .sql file, and that path replaces the selected one
' before Restaurar runs. Changing the database type clears the selected path so a file for the
' previous type is not reused.
Imports System.IO
Imports Modulos
Imports Apoio.UI

Public Class frmMySqlRestore
    Private Sub btRestaurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btRestaurar.Click

        If Not IO.File.Exists(Me.txtArquivoSql.Text) Then
            MsgBox("O arquivo selecionado não pode ser lido." _
                   & vbNewLine & vbNewLine & "Verifique se o arquivo foi excluído ou se está em uso por outro aplicativo.", _
                   MsgBoxStyle.Exclamation)
        Else
            If Me.rbDiarioEmpresa.Checked = True Or Me.rbDiarioPC.Checked = True Then
                ' Swaps only the three-character extension, so "C:\bk\CTB_ABC.dds" becomes
                ' "C:\bk\CTB_ABC.sql", the target the decompressed dump is written to.
                Dim strSql As String = Strings.Left(Me.txtArquivoSql.Text, (Me.txtArquivoSql.Text.Length() - 3)) & "sql"
                classPrincipal.DescompactarArquivos(Me.txtArquivoSql.Text, strSql, False)
                ' Restaurar reads the file from this text box, so it must now point at the
                ' decompressed .sql rather than the .dds.
                Me.txtArquivoSql.Text = strSql
            End If
            Restaurar()
            If File.Exists(My.Application.Info.DirectoryPath & "\mysql.exe") Then MsgBox("Back-Up restaurado com sucesso!", _
                   MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btProcurarArquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btProcurarArquivo.Click

        ' The first checked radio button wins; its pattern seeds the dialog's file name, e.g. a
        ' company name "abc" gives "ABC*.sql".
        Select Case True
            Case Me.rbBancoEmpresa.Checked
                openDialogSql.FileName = UCase(classPrincipal.strNomeEmpresa) & "*.sql"
            Case Me.rbBancoSistema.Checked
                openDialogSql.FileName = "SELTEZA*.sql"
            Case Me.rbBancoBackup.Checked
                openDialogSql.FileName = UCase(strBD_PlanoContas) & "*.sql" ' P. Contas
            Case Me.rbDiarioEmpresa.Checked
                openDialogSql.FileName = "CTB_" & UCase(classPrincipal.strNomeEmpresa) & "*.dds"
            Case Me.rbDiarioPC.Checked
                openDialogSql.FileName = UCase(strBD_PlanoContas) & "*.dds"
        End Select


        If openDialogSql.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtArquivoSql.Text = openDialogSql.FileName
        End If

        ' Restore stays disabled until a non-blank path exists, including when the dialog is
        ' cancelled with nothing chosen.
        If txtArquivoSql.Text.Trim.Length = 0 Then
            btRestaurar.Enabled = False
        Else
            btRestaurar.Enabled = True
        End If

    End Sub

    Private Sub frmMySqlRestore_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Dispose is called only for forms shown with an owner.
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub Restaurar()
        If Not File.Exists(My.Application.Info.DirectoryPath & "\mysql.exe") Then
            MsgBox("O arquivo `mysql.exe` não foi encontrado na pasta do sistema." _
                   & vbNewLine & vbNewLine & "Sem esse arquivo é impossível restaurar o back-up do banco de dados.", _
                   MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The form is disabled while the modal-looking wait window is shown, and both are undone
        ' on the error path and on normal completion.
        Me.Enabled = False
        Dim frmAguarde As New frmAguarde
        frmAguarde.Show(Me)

        Dim sArgs As String = ""
        ' Builds e.g. -h "localhost" -P 3306 -u "root" dbname; the trailing positional argument
        ' selects the database the dump is run against.
        sArgs = "-h """ & classPrincipal.mySqlHostName & """" _
               & " -P " & classPrincipal.mySqlPort _
               & " -u """ & classPrincipal.mySqlUserName & """ "
        Select Case True
            Case Me.rbBancoEmpresa.Checked
                sArgs &= LCase(classPrincipal.strBancoDados)
            Case Me.rbBancoSistema.Checked
                sArgs &= "selteza"
            Case Me.rbBancoBackup.Checked
                sArgs &= LCase(strBD_PlanoContas)
        End Select

        Dim psi As New ProcessStartInfo(My.Application.Info.DirectoryPath & "\mysql.exe", sArgs)
        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        ' mysql reads the SQL statements from standard input, so the dump is fed through this
        ' redirected stream instead of a command-line file argument.
        psi.RedirectStandardInput = True
        'a senha vai pelo ambiente do processo, fora da linha de comando
        psi.EnvironmentVariables("MYSQL_PWD") = classPrincipal.mySqlPassWord

        Try
            Using proc As Process = Process.Start(psi)
                Using arquivo As FileStream = File.OpenRead(Me.txtArquivoSql.Text)
                    ' Copies raw bytes to the underlying stream, so the file's encoding reaches
                    ' mysql unchanged.
                    arquivo.CopyTo(proc.StandardInput.BaseStream)
                End Using
                ' Closing stdin signals end of input; without it mysql keeps waiting and
                ' WaitForExit would never return.
                proc.StandardInput.Close()
                ' Blocks the UI thread until mysql finishes.
                proc.WaitForExit()
            End Using
        Catch ex As Exception
            frmAguarde.Close()
            Me.Enabled = True
            MsgBox("Erro ao executar o arquivo `mysql.exe`!" & vbNewLine & vbNewLine & ex.Message, _
                   MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        frmAguarde.Close()
        Me.Enabled = True
    End Sub

    Private Sub frmMySqlRestore_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+R triggers restore and Esc closes; suppressing the key press keeps the key from
        ' also reaching the focused control.
        If e.Control = True Then
            Select Case e.KeyCode
                Case Keys.R
                    e.SuppressKeyPress = True
                    btRestaurar.PerformClick()
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Escape
                    e.SuppressKeyPress = True
                    btFechar.PerformClick()
            End Select
        End If
    End Sub

    Private Sub rbBancoEmpresa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBancoEmpresa.CheckedChanged
        ' Clearing the path forces a new file selection for the newly chosen database type.
        txtArquivoSql.Clear()
    End Sub

    Private Sub rbBancoSistema_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBancoSistema.CheckedChanged
        txtArquivoSql.Clear()
    End Sub

    Private Sub rbBancoBackup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBancoBackup.CheckedChanged
        txtArquivoSql.Clear()
    End Sub
End Class
