Imports System.IO

''' <summary>
''' Aplica a atualização publicada: baixa os arquivos de update.dat que diferem dos da pasta do
''' programa, troca-os (o atual fica como .old) e reinicia o programa.
''' </summary>
Public Class frmAtualizacaoAutomatica

    Public Sub ExecutarAtualizacao()
        Dim strPasta As String = PastaPrograma()
        Dim strOrigem As String = EnderecoServidor() & strAssemblyName & "/"
        Dim vTrocar As New List(Of String)

        Try
            Label1.Text = "Verificando os arquivos..."
            Application.DoEvents()
            For Each strLinha As String In Split(LerTexto(strOrigem & "update.dat"), vbLf)
                Dim vCampos() As String = Split(Trim(strLinha.TrimEnd(vbCr)), ";")
                If vCampos.Length < 2 Then Continue For

                Dim strLocal As String = strPasta & vCampos(0).Replace("/"c, Path.DirectorySeparatorChar)
                If File.Exists(strLocal) AndAlso HashArquivo(strLocal) = LCase(vCampos(1)) Then Continue For

                Directory.CreateDirectory(Path.GetDirectoryName(strLocal))
                Baixar(strOrigem & vCampos(0), strLocal & ".novo", ProgressBar1, Label1, Label2, False, "", "", "")
                vTrocar.Add(strLocal)
            Next

            ' O arquivo em uso pelo programa não pode ser sobrescrito, mas pode ser renomeado.
            For Each strLocal As String In vTrocar
                If File.Exists(strLocal & ".old") Then File.Delete(strLocal & ".old")
                If File.Exists(strLocal) Then File.Move(strLocal, strLocal & ".old")
                File.Move(strLocal & ".novo", strLocal)
            Next
        Catch ex As Exception
            For Each strLocal As String In vTrocar
                If File.Exists(strLocal & ".novo") Then File.Delete(strLocal & ".novo")
            Next
            MsgBox("Ocorreu um erro ao atualizar o sistema!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Atualização Automática")
            Me.Close()
            Exit Sub
        End Try

        If vTrocar.Count = 0 Then
            MsgBox("O sistema já está atualizado!", MsgBoxStyle.Information, "Atualização Automática")
            Me.Close()
            Exit Sub
        End If

        Label1.Text = "Atualização concluída. Reiniciando o sistema..."
        Application.DoEvents()
        Try
            Application.Restart()
        Catch ex As Exception
            MsgBox("O sistema foi atualizado, mas não pôde ser reiniciado." & vbCrLf & vbCrLf & "Feche o sistema e abra-o novamente." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Atualização Automática")
            Me.Close()
            Exit Sub
        End Try
        ' A nova instância já foi iniciada e as janelas, fechadas: esta termina aqui, sem voltar
        ' a quem a chamou (p.ex. o Load da janela principal, que já foi descartada).
        Environment.Exit(0)
    End Sub

End Class
