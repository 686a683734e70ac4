' Form code for an export screen: it filters CPF keystrokes, closes on Escape, drives a progress
' bar with count and percent labels, and derives an account code's degree and level from its
' dot-separated segments. It also warns when the pErrosI050 or pErrosI051 flags are set and writes
' a new degree into plano_contas. Callers must call AtualizarBarraProg with type 0 before stepping
' it, so that Maximum is set first.
#Region "Bibliotecas"
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.IO.File
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports CTB.NET.Fabrica
Imports Modulos.classPrincipal
Imports ADODB
Imports Modulos.classMySQL
#End Region

Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"
    Private Sub txtCodigoContador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCpfContador.KeyPress
        SomenteInteger(e.KeyChar, txtCpfContador, False)
    End Sub

    Private Sub txtCodigoDiretor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCpfDiretor.KeyPress
        SomenteInteger(e.KeyChar, txtCpfDiretor, False)
    End Sub

    ''' <summary>
    ''' Type 0 resets the bar to run from 0 to alngReg. Any other type advances it by one and shows
    ''' the count and a truncated percentage, e.g. 3 of 8 gives Fix(37.5) = 37, shown as "37%".
    ''' </summary>
    Public Sub AtualizarBarraProg(ByVal aintTipo As Integer, Optional ByVal alngReg As Long = 0)
        With ProgressBar
            If aintTipo = 0 Then
                .Minimum = 0
                .Maximum = alngReg
                .Value = 0

                .Refresh()
            Else
                .Value += 1
                lblInfo.Text = " Processando: " & ProgressBar.Value & " de " & ProgressBar.Maximum & " " & pstrMsgImportacao

                lblInfo.Refresh()
                lblPerc.Text = Format(Fix((ProgressBar.Value * 100) / ProgressBar.Maximum), "###0") & "%"
                lblPerc.Refresh()
            End If
        End With
    End Sub

    ''' <summary>
    ''' The form disposes itself only when it has an owner, and brings that owner back to the front
    ''' first.
    ''' </summary>
    Private Sub frmExportacaoSPEDContab_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If

    End Sub

    Private Sub frmExportacaoSPEDContab_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key code 27 is Escape. Suppressing the key press keeps it from reaching the focused
        ' control before the form closes.
        If e.KeyCode = 27 Then
            e.SuppressKeyPress = True
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub ExecutarGotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtContrapartidaExpurgo.GotFocus
        sender.SelectAll()
    End Sub

    Private Function RetornaGrauConta(ByVal pConta As String) As Integer

        Dim I As String
        Dim vGrauConta As Integer = 0
        Dim X As Integer = 0

        Dim Buf() As String = Split(pConta, ".")

        For Each I In Buf
            X = X + 1
            ' The string segment is converted implicitly to a number for this comparison.
            If I > 0 Then
                vGrauConta = X
            End If
        Next

        Return vGrauConta

    End Function

    ''' <summary>
    ''' The first non-zero segment adds one per non-zero digit, and each later non-zero segment adds
    ''' one. For example, "12.3" gives 2 + 1 = 3, and "1.01.00" gives 1 + 1 = 2.
    ''' </summary>
    Private Function RetornaNivelConta(ByVal pConta As String, ByVal pGrau As String) As Integer
        Dim I As String
        Dim vNivelConta As Integer = 0
        Dim y As Integer

        Dim Buf() As String = Split(pConta, ".")

        For Each I In Buf
            If I > 0 Then
                If vNivelConta = 0 Then
                    For y = 1 To Len(I)
                        If Mid(I, y, 1) > 0 Then
                            vNivelConta += 1
                        End If
                    Next
                Else
                    vNivelConta += 1
                End If
            End If
        Next

        Return vNivelConta
    End Function

    ''' <summary>
    ''' Each flag shows its own warning, so both messages can appear one after the other.
    ''' </summary>
    Private Sub ValidaBlocos(ByVal pBloco As String)

        If pErrosI050 Then
            MsgBox("Existem contas superiores não cadastrada no bloco (" & pBloco & ")." & vbNewLine & vbNewLine & "As contas foram cadastradas automáticamente no plano de contas, processe o arquivo novamente.", MsgBoxStyle.Exclamation, strTituloMensagem)
        End If

        If pErrosI051 Then
            MsgBox("Existem contas sem receitas para o bloco (" & pBloco & ")." & vbNewLine & vbNewLine & "Informe as contas no banco de dados CTB.", MsgBoxStyle.Exclamation, strTituloMensagem)
        End If

    End Sub

    Private Sub AtualizaGrauConta(ByVal pConta As String, ByVal pNovoGrauConta As Integer)
        Dim strSql As String = ""
        Dim Rst As New Recordset

        strSql = "UPDATE `" & strBD_PlanoContas & "`.plano_contas "
        strSql = strSql & "SET grau = '" & pNovoGrauConta & "' "
        ' Backslashes are doubled and quotes are repeated so the account code stays inside the
        ' MySQL string literal.
        strSql = strSql & "WHERE conta = '" & Strings.Replace(Strings.Replace(pConta, "\", "\\"), "'", "''") & "'"
        ' Only degree 5 and above is limited to the current company, and only when the account
        ' plan is not shared.
        If pNovoGrauConta >= 5 Then
            If blnPlanoUnico = False Then
                strSql = strSql & " and id_empresa=" & intIdEmpresa
            End If
        End If


        Executar(strSql, True, True, 0)

    End Sub

#End Region

End Class
