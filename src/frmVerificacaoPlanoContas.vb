' Checks a chart of accounts stored in MySQL and rewrites its bmp flags, driven by three buttons.
' Analisar reads plano_contas in conta_impressao order and reports three kinds of problem: rows
' whose grau disagrees with the number of dot-separated segments, rows whose conta and
' conta_impressao disagree, and parent codes that no row provides. Each finding goes to the
' ListView and is appended to a timestamped text file beside the executable. CorrigirFlagBmp
' clears bmp where bmp_fixo is 0, sets it on grau 1 to 4 rows that extend another such row's code,
' and clears it again on each row that others extend. Both routines disable the buttons while
' running because Application.DoEvents lets clicks through mid-loop.
Imports System.IO
Imports Modulos

Public Class frmVerificacaoPlanoContas

    Private Sub Analisar()

        ' The buttons stay disabled until the end because Application.DoEvents inside the loops
        ' would otherwise let a second click re-enter this method or close the form mid-run.
        Me.btAnalisar.Enabled = False
        Me.btCorrigir.Enabled = False
        Me.btFechar.Enabled = False

        Dim strSql As String = ""
        Dim objRs As New ADODB.Recordset
        Dim objRs1 As New ADODB.Recordset
        Dim intGrau As Integer
        Dim strSeparador() As String
        ' There is one log file per run, kept apart by the company name and a seconds-resolution
        ' timestamp. AppendAllText creates the file on the first finding, so a run with no
        ' findings leaves no file.
        Dim strNomeArquivoLog As String = My.Application.Info.DirectoryPath & "\" & "Contas Faltantes " & UCase(classPrincipal.strNomeEmpresa) & " - " & Format(Now, "yyyyMMdd HHmmss") & ".txt"
        Dim intI As Integer
        Dim strCodigoContaPadrao As String = ""
        Dim blnRegistrado As Boolean
        Dim arrConta() As String

        ListView2.Items.Clear()



        ' The first two passes check only the current company's rows and shared rows (id_empresa
        ' 0).
        strSql = "SELECT `id`,`conta`, `conta_impressao`, `grau` " &
            "FROM `" & strBD_PlanoContas & "`.`plano_contas` " &
            "WHERE `id_empresa` IN(0, " & intIdEmpresa & ") " &
            "ORDER BY `conta_impressao` "

        If classMySQL.Consultar(strSql, objRs, True) Then

            Do While objRs.EOF = False

                ' The grau must equal the segment count. For example, "1.2.3" splits into 3 parts,
                ' so only grau 3 passes.
                arrConta = Split(objRs.Fields("conta_impressao").Value.ToString, ".")
                If Convert.ToInt16(objRs.Fields("grau").Value) <> arrConta.Length Then
                    ListView2.Items.Add("A conta """ & objRs.Fields("conta_impressao").Value.ToString & """ está com o grau errado!")
                    IO.File.AppendAllText(strNomeArquivoLog, "A conta """ & objRs.Fields("conta_impressao").Value.ToString & """ está com o grau errado!" & vbCrLf)
                End If

                objRs.MoveNext()

            Loop

            ' Rewinds the recordset so the second pass reuses the same rows instead of querying
            ' again.
            objRs.MoveFirst()

        End If

        Do While objRs.EOF = False

            ' Both codes go through GetNumericFromString, and the printed one is right-padded with
            ' zeros to 15 characters before comparing. A stored conta is therefore expected to be
            ' in that padded form.
            If classPrincipal.GetNumericFromString(objRs.Fields("conta").Value.ToString) <> classPrincipal.GetNumericFromString(objRs.Fields("conta_impressao").Value.ToString).PadRight(15, "0"c) Then
                ListView2.Items.Add(objRs.Fields("id").Value.ToString & " A conta """ & objRs.Fields("conta_impressao").Value.ToString & """ é diferente da conta """ & objRs.Fields("conta").Value.ToString & """!")
                IO.File.AppendAllText(strNomeArquivoLog, "A conta """ & objRs.Fields("conta_impressao").Value.ToString & """ é diferente da conta """ & objRs.Fields("conta").Value.ToString & """!" & vbCrLf)
            End If

            objRs.MoveNext()

        Loop

        objRs.Close()

        ' Unlike the first query, the parent check spans every company's rows, so a parent held by
        ' any company counts as registered.
        strSql = "SELECT `conta_impressao`, `grau` " &
            "FROM `" & strBD_PlanoContas & "`.`plano_contas` " &
            "ORDER BY `conta_impressao` "

        If classMySQL.Consultar(strSql, objRs, True) Then

            ' The range comes from the recordset positions. Value must stay within
            ' Minimum..Maximum, or the ProgressBarEx setter throws.
            ProgressBarEx1.Minimum = objRs.AbsolutePosition
            ProgressBarEx1.Value = objRs.AbsolutePosition
            ProgressBarEx1.Maximum = objRs.RecordCount

            Do While objRs.EOF = False

                ProgressBarEx1.Value = objRs.AbsolutePosition

                ' Works out the parent code, starting one level above the row and dropping
                ' trailing zero segments. For example, "1.0.3" with grau 3 gives intGrau 2;
                ' segment "0" lowers it to 1, segment "1" stops the loop, and the result is "1".
                ' For "1.2.3" the result is "1.2".
                intGrau = objRs.Fields("grau").Value - 1
                strSeparador = Split(objRs.Fields("conta_impressao").Value.ToString, ".")
                ' Caps the level when grau claims more segments than the code has, which keeps the
                ' index inside strSeparador.
                If intGrau > strSeparador.Length - 1 Then intGrau = strSeparador.Length - 1
                strCodigoContaPadrao = ""
                For intI = intGrau - 1 To 0 Step -1
                    If Convert.ToInt16(strSeparador(intI)) > 0 Then
                        Exit For
                    End If
                    intGrau = intGrau - 1
                Next
                For intI = 0 To intGrau - 1
                    strCodigoContaPadrao &= strSeparador(intI)
                    If intI < intGrau - 1 Then
                        strCodigoContaPadrao &= "."
                    End If
                Next
                blnRegistrado = False
                ' An empty code, as produced for grau 1 rows, has no parent and is not looked up.
                If strCodigoContaPadrao <> "" Then
                    strSql = "SELECT COUNT(*) AS `qtde` " &
                        "FROM `" & strBD_PlanoContas & "`.`plano_contas` " &
                        "WHERE `conta_impressao` = '" & Replace(strCodigoContaPadrao, "'", "''") & "' "
                    If classMySQL.Consultar(strSql, objRs1, True) Then
                        If objRs1.Fields("qtde").Value = 0 Then
                            ' Several children can share one missing parent, so the ListView is
                            ' scanned and each missing code is reported and logged only once.
                            For Each itemListView As ListViewItem In ListView2.Items
                                If itemListView.SubItems(0).Text = "Conta não cadastrada: """ & strCodigoContaPadrao & """" Then
                                    blnRegistrado = True
                                End If
                            Next
                            If Not blnRegistrado Then
                                ListView2.Items.Add("Conta não cadastrada: """ & strCodigoContaPadrao & """")
                                IO.File.AppendAllText(strNomeArquivoLog, "Conta não cadastrada: """ & strCodigoContaPadrao & """" & vbCrLf)
                            End If
                        End If
                        objRs1.Close()
                    End If
                End If

                ' Set before MoveNext, while AbsolutePosition still names a real record inside the
                ' bar's range.
                ProgressBarEx1.Value = objRs.AbsolutePosition
                objRs.MoveNext()

                Application.DoEvents()

            Loop

            objRs.Close()

        End If

        Me.btAnalisar.Enabled = True
        Me.btCorrigir.Enabled = True
        Me.btFechar.Enabled = True


    End Sub

    Private Sub CorrigirFlagBmp()


        Me.btAnalisar.Enabled = False
        Me.btCorrigir.Enabled = False
        Me.btFechar.Enabled = False

        Dim strSql As String = ""
        Dim objRs As New ADODB.Recordset

        ' Resets every non-fixed flag first, so the passes below start from a known state.
        classMySQL.Executar("UPDATE `" & strBD_PlanoContas & "`.`plano_contas` SET `bmp` = 0 where `bmp_fixo` = 0 ", True, True, 0)

        ' Ordering by code means each row's own pass runs after the passes of every shorter prefix
        ' of it. Its final bmp is therefore decided by whether any row extends its code.
        strSql = "SELECT `id`, `conta_impressao` " &
            "FROM `" & strBD_PlanoContas & "`.`plano_contas` " &
            "WHERE `grau` IN (1, 2, 3, 4) " &
            "ORDER BY `conta_impressao` "

        If classMySQL.Consultar(strSql, objRs, True) Then

            ProgressBarEx1.Minimum = objRs.AbsolutePosition
            ProgressBarEx1.Value = objRs.AbsolutePosition
            ProgressBarEx1.Maximum = objRs.RecordCount

            Dim qtdeRegistroProcessado As Integer = 0

            Do While objRs.EOF = False

                ProgressBarEx1.Value = objRs.AbsolutePosition

                strSql = "UPDATE `" & strBD_PlanoContas & "`.`plano_contas` SET "
                strSql &= "`bmp` = 1 "
                ' Marks every other grau 1 to 4 row whose code starts with this one. For example,
                ' the pass for "1" sets "1.1" and "1.1.1".
                strSql &= "WHERE `conta_impressao` LIKE('" & Replace(objRs.Fields("conta_impressao").Value.ToString, "'", "''") & "%') "
                strSql &= "AND `conta_impressao` <> '" & Replace(objRs.Fields("conta_impressao").Value.ToString, "'", "''") & "' "
                strSql &= "AND `grau` IN (1, 2, 3, 4) "

                classMySQL.Executar(strSql, True, True, qtdeRegistroProcessado)

                ' When the update reports matched rows, this row has descendants, so its own flag
                ' is cleared. In the example, "1" and "1.1" end at 0 and "1.1.1" keeps 1.
                If qtdeRegistroProcessado > 0 Then
                    strSql = "UPDATE `" & strBD_PlanoContas & "`.`plano_contas` SET "
                    strSql &= "`bmp` = 0 "
                    strSql &= "WHERE `id` = " & objRs.Fields("id").Value & " "

                    classMySQL.Executar(strSql, True, True, 0)
                End If

                ProgressBarEx1.Value = objRs.AbsolutePosition
                objRs.MoveNext()

                Application.DoEvents()

            Loop

            objRs.Close()

        End If

        Me.btAnalisar.Enabled = True
        Me.btCorrigir.Enabled = True
        Me.btFechar.Enabled = True


    End Sub

    Private Sub btAnalisar_Click(sender As Object, e As EventArgs) Handles btAnalisar.Click
        Analisar()
    End Sub

    Private Sub btCorrigir_Click(sender As Object, e As EventArgs) Handles btCorrigir.Click
        CorrigirFlagBmp()
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub frmVerificacaoPlanoContas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Returns focus to the opening form before this one is disposed.
        If Me.Owner IsNot Nothing Then Me.Owner.BringToFront()
        Me.Dispose()

    End Sub

    Private Sub frmVerificacaoPlanoContas_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
