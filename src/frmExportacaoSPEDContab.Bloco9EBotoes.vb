' Writes the closing lines of block 9 of the export file and handles this form's maintenance
' buttons. Registro9990 and Registro9999 share the lstrLayout buffer and the arquivo writer with
' the other block writers of the class. Registro9990 closes block 9 from the pintQtdlinhasBloco9
' counter, while Registro9999 takes the file's total line count from the tmp_registro table. The
' buttons run batches of SQL directly: building indexes and cleaning text in the configured ledger
' database, keeping the temp_conta_fcont account list in step with lvConta, and normalising signs
' and descriptions before export.
Imports System.IO
Imports Apoio.UI
Imports Modulos

Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

#Region "Blocos"

    Private Function Registro9990() As String
        ' The counter is raised before the line is built, so the count includes this 9990 line; if
        ' four block 9 lines were counted earlier, this writes |9990|5|.
        pintQtdlinhasBloco9 += 1
        lstrLayout = "|9990"
        lstrLayout += "|" & pintQtdlinhasBloco9
        lstrLayout += "|"
        ' lstrLayout is shared with the other registro builders and is overwritten on each call;
        ' the return value is the same text that was written.
        arquivo.WriteLine(lstrLayout)
        Return lstrLayout
    End Function

    Private Function Registro9999() As String

        lstrLayout = "|9999"
        ' The total is not counted here but read from the per-register quantities stored in
        ' tmp_registro, so those rows must already be in place when this runs.
        lstrLayout += "|" & RetornaQtdLinhaRegistro()
        lstrLayout += "|"
        arquivo.WriteLine(lstrLayout)
        Return lstrLayout

    End Function

    ''' <summary>
    ''' Sums the qtdade column over every tmp_registro row; the result starts at 0 and stays 0 when
    ''' the query returns no records, and the Integer is turned into text by the String return type.
    ''' </summary>
    Private Function RetornaQtdLinhaRegistro(Optional ByVal registro As String = "") As String

        Dim strSQL As String = ""
        Dim rst As New ADODB.Recordset
        Dim intQtdade As Integer = 0
        strSQL &= "SELECT SUM(qtdade) as quantidade"
        strSQL &= " FROM tmp_registro"
        classMySQL.Consultar(strSQL, rst, True)
        If rst.RecordCount > 0 Then
            ' The SUM is read through ValidarCampo with an empty-string fallback rather than
            ' straight from the field.
            intQtdade = classPrincipal.ValidarCampo(rst.Fields("quantidade"), "")
        End If
        rst.Close()
        Return intQtdade

    End Function

#End Region

    Private Sub cbTipoArquivo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipoArquivo.SelectedIndexChanged

        ' Only the text "SPED" enables the book-number box; any other selection enables the offset
        ' account box instead, so exactly one of the two is active.
        If cbTipoArquivo.Text = "SPED" Then

            txtContrapartidaExpurgo.Enabled = False
            txtNumeroLivro.Enabled = True

        Else

            txtContrapartidaExpurgo.Enabled = True
            txtNumeroLivro.Enabled = False

        End If

    End Sub

    Private Sub btCriarIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCriarIndex.Click

        ' The wait window is shown owned by this form and closed only after the last statement,
        ' before the completion message.
        Dim f As New frmAguarde("Aguarde! Criando chaves...")
        f.Show(Me)

        Dim intQtdade As Integer
        Dim strSQL As String

        ' Each ALTER adds a named index to a table in the database named by the
        ' integracao.bd.ContabNSS setting; MySQL rejects ADD INDEX when that key name already
        ' exists, so a second run depends on how Executar handles that error.
        strSQL = "ALTER TABLE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_details` ADD INDEX `KeyNrContaHeadr` (`nr_conta`, `id_header`);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "ALTER TABLE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_header` ADD INDEX `KeyID_DataLcto` (`id_header`, `data_lcto`);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "ALTER TABLE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_header` ADD INDEX `KeyData_Lcto` (`data_lcto`);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "ALTER TABLE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_saldos_societario` ADD INDEX `KeyData` (`PERIODO`);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "ALTER TABLE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_saldos_societario` ADD INDEX `KeyDataConta` (`CONTA`, `PERIODO`);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "ALTER TABLE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_saldos_societario` ADD INDEX `KeyConta` (`CONTA`);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        ' Line feeds (CHAR(10)) and carriage returns (CHAR(13)) are stripped in separate passes so
        ' both are removed, whatever the line-ending style.
        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET conta_receita_fcont=REPLACE(conta_receita_fcont,CHAR(10),''),conta_receita_ecd=REPLACE(conta_receita_ecd,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET conta_receita_fcont=REPLACE(conta_receita_fcont,CHAR(13),''),conta_receita_ecd=REPLACE(conta_receita_ecd,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_details` SET desc_hp=REPLACE(desc_hp,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_details` SET desc_hp=REPLACE(desc_hp,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        ' desc_hp also loses tabs (CHAR(9)), and the TRIM that follows runs last so spaces left at
        ' the ends after the removals are cut too.
        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_details` SET desc_hp=REPLACE(desc_hp,CHAR(9),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_diario_details` SET desc_hp=TRIM(desc_hp);"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET grupo_bp=REPLACE(grupo_bp,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET grupo_bp=REPLACE(grupo_bp,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET grupo_dre=REPLACE(`grupo_dre`,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET grupo_dre=REPLACE(grupo_dre,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET grupo_dmpl=REPLACE(grupo_dmpl,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        strSQL = "UPDATE `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_plano_contas` SET grupo_dmpl=REPLACE(grupo_dmpl,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intQtdade)

        ' IF NOT EXISTS lets this run again without error; it is the only statement in the batch
        ' that passes True as Executar's third argument.
        strSQL = "CREATE TABLE IF NOT EXISTS `" & classPrincipal.GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & "`.`ctb_apuracao` ("
        strSQL &= "`conta` varchar(25) NOT NULL DEFAULT '',"
        strSQL &= "`tipo` varchar(15) DEFAULT NULL,"
        strSQL &= "PRIMARY KEY (`conta`)"
        strSQL &= ") ENGINE=InnoDB DEFAULT CHARSET=latin1"
        classMySQL.Executar(strSQL, True, True, intQtdade)
        f.Close()


        MsgBox("Processo concluído!", MsgBoxStyle.Information, "Atenção")


    End Sub

    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click

        Dim item As System.Windows.Forms.ListViewItem
        Dim strSQL As String
        Dim intExecutou As Integer
        For Each item In lvConta.SelectedItems
            ' Backslashes and single quotes are doubled so MySQL reads the account text literally;
            ' the banco_antigo filter limits the delete to rows of the current database.
            strSQL = "delete from temp_conta_fcont where conta='" & item.SubItems(0).Text.Replace("\", "\\").Replace("'", "''") & "' and banco_antigo='" & classPrincipal.strBancoDados & "'"
            classMySQL.Executar(strSQL, True, True, intExecutou)
            ' The list item is removed after Executar is called, without checking its result.
            item.Remove()
        Next

    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Dim strSQL As String = ""
        strSQL = "insert into temp_conta_fcont set "
        ' The same escaping as in btDel is applied, so a value typed here can later be matched by
        ' that delete.
        strSQL &= "conta='" & txtContaFCONT.Text.Replace("\", "\\").Replace("'", "''") & "',"
        strSQL &= "banco_antigo='" & classPrincipal.strBancoDados & "',"
        ' The type code depends on the radio button: R for regulatory, S for corporate, and the
        ' list sub-item below gets the same letter.
        If rbRegulatorio.Checked Then strSQL &= "tipo='R'"
        If rbSocietario.Checked Then strSQL &= "tipo='S'"

        Dim intExecutou As Integer

        ' The list and the input are touched only when Executar reports success, so lvConta shows
        ' only rows that were inserted.
        If classMySQL.Executar(strSQL, True, True, intExecutou) Then
            Dim val As New ListViewItem

            val = lvConta.Items.Add(txtContaFCONT.Text)
            If rbRegulatorio.Checked Then val.SubItems.Add("R")
            If rbSocietario.Checked Then val.SubItems.Add("S")

            txtContaFCONT.Text = ""
            ' After a successful add the input is cleared and the type returns to R, ready for the
            ' next account.
            rbRegulatorio.Checked = True
        End If

    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        Dim strSQL As String
        ' Removes every account stored for the current database, not only the ones shown, then
        ' empties the list to match.
        strSQL = "delete from temp_conta_fcont where banco_antigo='" & classPrincipal.strBancoDados & "'"
        Dim intExecutou As Integer
        classMySQL.Executar(strSQL, True, True, intExecutou)
        lvConta.Items.Clear()

    End Sub

    Private Sub btAjuste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuste.Click
        Dim strSQL As String
        Dim intExecutou As Integer
        ' plano_contas is updated in the database given by modLocal.strBD_PlanoContas, while
        ' diario_det, saldo_bmp and saldo below are updated without a database prefix.
        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET conta_receita_fcont=REPLACE(conta_receita_fcont,CHAR(10),''),conta_receita_ecd=REPLACE(conta_receita_ecd,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET conta_receita_fcont=REPLACE(conta_receita_fcont,CHAR(13),''),conta_receita_ecd=REPLACE(conta_receita_ecd,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `diario_det` SET descricao_historico_padrao=REPLACE(descricao_historico_padrao,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `diario_det` SET descricao_historico_padrao=REPLACE(descricao_historico_padrao,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `diario_det` SET descricao_historico_padrao=REPLACE(descricao_historico_padrao,CHAR(9),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `diario_det` SET descricao_historico_padrao=TRIM(descricao_historico_padrao);"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        ' A negative amount has its side swapped and its sign flipped, e.g. C with -100 becomes D
        ' with 100; since the new value is positive, the next statement cannot flip the same row
        ' back.
        strSQL = "UPDATE diario_det SET deb_cred = 'D', valor = valor * -1 WHERE valor<0 AND deb_cred='C';"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE diario_det SET deb_cred = 'C', valor = valor * -1 WHERE valor<0 AND deb_cred='D';"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        ' MySQL assigns single-table SET items left to right, so debito takes the original credit
        ' before credito is zeroed; credit -50 becomes debit 50 and credit 0, and the existing
        ' debit is replaced.
        strSQL = "UPDATE saldo_bmp SET debito = credito *-1,credito = 0 WHERE credito<0;"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        ' Rows changed by the previous statement now have a positive debit and are skipped; this
        ' handles rows whose debit was negative to begin with.
        strSQL = "UPDATE saldo_bmp SET credito = debito *-1,debito = 0 WHERE debito<0;"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE saldo SET debito = credito *-1,credito = 0 WHERE credito<0;"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE saldo SET credito = debito *-1,debito = 0 WHERE debito<0;"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET grupo_bp=REPLACE(grupo_bp,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET grupo_bp=REPLACE(grupo_bp,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET grupo_dre=REPLACE(`grupo_dre`,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET grupo_dre=REPLACE(grupo_dre,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET grupo_dmpl=REPLACE(grupo_dmpl,CHAR(10),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        strSQL = "UPDATE `" & modLocal.strBD_PlanoContas & "`.`plano_contas` SET grupo_dmpl=REPLACE(grupo_dmpl,CHAR(13),'');"
        classMySQL.Executar(strSQL, True, False, intExecutou)

        ' LEFT(...,25) matches the whole 25-character literal, so any history starting with it on
        ' rows where id_origem is 0 is replaced with the fixed adjustment text.
        strSQL = "UPDATE diario_det,diario set descricao_historico_padrao='AJUSTE DO ENC. DO EXERCÍCIO CONTÁBIL' where id_origem=0 and diario.id=diario_det.id_diario AND LEFT(descricao_historico_padrao,25)='ENCERRAMENTO DO EXERCÍCIO'"
        classMySQL.Executar(strSQL, True, False, intExecutou)


        MsgBox("Processamento concluído!", MsgBoxStyle.Information, "Atenção")

    End Sub

    Private Sub btAnalisarContas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnalisarContas.Click
        Dim frm As New frmPesquisarContaSPED
        ' Opened modeless and owned by this form, so this form stays usable while it is open.
        frm.Show(Me)
    End Sub

End Class
