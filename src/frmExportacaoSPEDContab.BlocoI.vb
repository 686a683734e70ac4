Option Strict Off
Option Explicit On
Imports ADODB
Imports Modulos
Partial Public Class frmExportacaoSPEDContab
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the accounts once in code order and writes each account's lines right away. The later
    ''' record generators run even when the account query returns nothing; in that case only I001,
    ''' I010, I030 and the I050 loop are skipped.
    ''' </summary>
    Private Sub BlocoI()
        Dim strSql As String = ""
        Dim rsPlanoContas As New ADODB.Recordset, rsLanctoContab As New ADODB.Recordset, rsSaldo As New ADODB.Recordset
        Dim strGrupoConta As String = "", strContaSintetica As String = ""
        Dim lngNumConta As Integer = 0
        Dim strGrauAnterior As String = "", strContaAnterior As String = ""
        Dim blnIncluirI150 As Boolean = True
        Dim strContaExclusao As String = "", strContaReceita As String = ""
        Dim datFim As Date


        ' The transaction spans the whole account loop and ends at the COMMIT after the recordset
        ' is closed; the records generated after that run outside it.
        classMySQL.Executar("START TRANSACTION;", True, True, 0)

        ' FCONT leaves out accounts whose code starts with 4 or 5, and limits rows to the current
        ' company unless blnPlanoUnico is set.
        If pTipoArquivo = "FCONT" Then 'New Layout
            strSql = "SELECT cpc.* FROM `" & strBD_PlanoContas & "`.plano_contas cpc " & _
                    "WHERE LEFT(CONTA, 1) NOT IN (4, 5) " & IIf(Not blnPlanoUnico, " and id_empresa=" & intIdEmpresa, "")
        Else
            ' SPED takes the company's own accounts plus every account of grau 5 or less, unless
            ' blnPlanoUnico is set, in which case no filter applies.
            strSql = "SELECT cpc.* FROM `" & strBD_PlanoContas & "`.plano_contas cpc" & _
                     IIf(Not blnPlanoUnico, " where (id_empresa=" & intIdEmpresa & " or grau<=5)", "")
        End If
        strSql = strSql & " ORDER BY cpc.conta"
        classMySQL.Consultar(strSql, rsPlanoContas, True)
        If rsPlanoContas.RecordCount > 0 Then
            'I001 - Registro de Abertura do Bloco I
            RegistroI001()

            'I010 - Identificação da Escrituração Contábil Digital
            RegistroI010()

            'I030 - Termo de Abertura e Identificação das Demonstrações Contábeis
            RegistroI030()

            'I050 - Plano de Contas Contábeis
            pstrMsgImportacao = "(I050: Plano de Contas)"
            ' Called with 0 and the record count before the loop and with 1 once per account
            ' inside it; DoEvents then keeps the form responsive during a long chart.
            AtualizarBarraProg(0, rsPlanoContas.RecordCount)
            Do While Not rsPlanoContas.EOF
                System.Windows.Forms.Application.DoEvents()
                AtualizarBarraProg(1, 0)


                Dim strConta As String = rsPlanoContas.Fields("conta").Value
                Dim strGrau As String = rsPlanoContas.Fields("grau").Value
                ' RetornaGrauConta derives the level from the code; when it differs from the
                ' stored grau, the derived value is used for everything below and is passed to
                ' AtualizaGrauConta.
                Dim intGrauConta As Integer = RetornaGrauConta(strConta)


                'Conta de receita para aquelas que forem patrimoniais
                If pTipoArquivo = "FCONT" Then 'New Layout
                    strContaReceita = classPrincipal.SetStringMySql(rsPlanoContas.Fields("conta_receita_fcont").Value.ToString(), False)
                Else
                    strContaReceita = classPrincipal.SetStringMySql(rsPlanoContas.Fields("conta_receita_ecd").Value.ToString(), False)
                End If


                ' grau is read as text and converted with CDbl, so a non-numeric grau raises an
                ' error here.
                If CDbl(strGrau) <> intGrauConta Then
                    strGrau = CStr(intGrauConta)
                    AtualizaGrauConta(strConta, intGrauConta)
                End If

               'Conta não pode ser excluida caso tenha lançamento no período
                strSql = "SELECT D.* FROM diario H, diario_det D "
                strSql = strSql & " WHERE H.id = D.id_diario"
                ' Backslashes and single quotes are doubled so the account code can sit inside a
                ' MySQL string literal.
                strSql = strSql & " AND D.conta_formatada = '" & Replace(Replace(strConta, "\", "\\"), "'", "''") & "'"
                ' Any journal entry dated on or before the final date counts; there is no lower
                ' date bound.
                strSql = strSql & " AND H.data <= '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"
                classMySQL.Consultar(strSql, rsLanctoContab, True)
                'Não tendo lançamento, verifica se saldo <> 0 somente para contas de compensação
                If rsLanctoContab.RecordCount = 0 Then
                    If CDbl(strGrau) = 7 Then
                        strSql = "SELECT * FROM saldo_bmp WHERE conta_formatada = '" & Replace(Replace(strConta, "\", "\\"), "'", "''") & "' and tipo='S' and imprimir=1"
                        ' anomes is compared as yyyyMM text, so string order matches month order.
                        strSql = strSql & " AND anomes <= '" & Format(dtpDataFinal.Value, "yyyyMM") & "'"
                        classMySQL.Consultar(strSql, rsSaldo, True)
                        If rsSaldo.RecordCount = 0 Then
                            ' Both recordsets are closed before skipping, because the same objects
                            ' are opened again for the next account.
                            rsSaldo.Close()
                            rsLanctoContab.Close()
                            rsPlanoContas.MoveNext()
                            Continue Do
                        End If
                        rsSaldo.Close()
                    End If
                End If
                rsLanctoContab.Close()

                ' Group code comes from the leading digits: 1 gives 01, 24 gives 03, any other 2
                ' gives 02, 6 or 7 gives 04, and 4 or 5 gives 05.
                If Mid(strConta, 1, 1) = "1" Then
                    strGrupoConta = "01"
                ElseIf Mid(strConta, 1, 1) = "2" Then
                    If Mid(strConta, 2, 1) = "4" Then
                        strGrupoConta = "03"
                    Else
                        strGrupoConta = "02"
                    End If
                ElseIf Mid(strConta, 1, 1) = "6" Or Mid(strConta, 1, 1) = "7" Then
                    strGrupoConta = "04"
                ElseIf Mid(strConta, 1, 1) = "4" Or Mid(strConta, 1, 1) = "5" Then
                    strGrupoConta = "05"
                End If

                ' The parent code keeps the segments above the account's level and zeroes the rest
                ' of the mask NNNN.N.NN.NN.NN.N.NNN. Example at grau 3: 1100.1.01.00.00.0.000
                ' becomes 1100.1.00.00.00.0.000.
                If CDbl(strGrau) = 1 Then
                    strContaSintetica = strConta
                    If strContaSintetica <> "" Then
                        ' At grau 1 the parent is found inside the first four digits by zeroing
                        ' the last nonzero one. Example: 1100 fails the checks on the 4th digit
                        ' and on digits 3–4, then digits 2–4 are not 000, so the parent is
                        ' 1000.0.00.00.00.0.000. A code such as 1000 gets an empty parent.
                        If Mid(strContaSintetica, 4, 1) <> "0" Then
                            strContaSintetica = Mid(strConta, 1, 3) & "0.0.00.00.00.0.000"
                        Else
                            If Mid(strContaSintetica, 3, 2) <> "00" Then
                                strContaSintetica = Mid(strConta, 1, 2) & "00.0.00.00.00.0.000"
                            Else
                                If Mid(strContaSintetica, 2, 3) <> "000" Then
                                    strContaSintetica = Mid(strConta, 1, 1) & "000.0.00.00.00.0.000"
                                Else
                                    strContaSintetica = ""
                                End If
                            End If
                        End If
                    End If
                ElseIf CDbl(strGrau) = 2 Then
                    strContaSintetica = Mid(strConta, 1, 5) & "0.00.00.00.0.000"
                ElseIf CDbl(strGrau) = 3 Then
                    strContaSintetica = Mid(strConta, 1, 7) & "00.00.00.0.000"
                ElseIf CDbl(strGrau) = 4 Then
                    strContaSintetica = Mid(strConta, 1, 10) & "00.00.0.000"
                ElseIf CDbl(strGrau) = 5 Then
                    strContaSintetica = Mid(strConta, 1, 13) & "00.0.000"
                ElseIf CDbl(strGrau) = 6 Then
                    strContaSintetica = Mid(strConta, 1, 16) & "0.000"
                ElseIf CDbl(strGrau) = 7 Then
                    strContaSintetica = Mid(strConta, 1, 18) & "000"
                End If

                lngNumConta = RetornaNivelConta(strConta, strGrau)


                ' I050 fields in order: start date, group code, account type, level from
                ' RetornaNivelConta, account code, parent code and trimmed description.
                lstrLayout = "|I050"
                lstrLayout &= "|" & Format(CDate(dtpDataInicial.Text), "ddMMyyyy")
                lstrLayout &= "|" & strGrupoConta
                lstrLayout &= "|" & rsPlanoContas.Fields("tipo").Value
                lstrLayout &= "|" & lngNumConta
                lstrLayout &= "|" & strConta
                lstrLayout &= "|" & strContaSintetica
                lstrLayout &= "|" & Trim(rsPlanoContas.Fields("descricao").Value)
                lstrLayout &= "|"

                Call AdicionaLinhaRegistro("I050")
                arquivo.WriteLine(lstrLayout)
                pintQtdlinhasBlocoI += 1

                strGrauAnterior = strGrau
                strContaAnterior = CStr(lngNumConta)

                ' The parent check is only made when a parent code was derived, so top-level
                ' accounts skip it.
                If strContaSintetica <> "" Then
                    VerificaContaSuperior(strContaSintetica)
                End If

                VerificaContaReceita(strConta, strContaReceita, rsPlanoContas.Fields("tipo").Value)


                ' I051 is written only for type A accounts with a referenced account. The second
                ' field is 1 for SPED and 10 otherwise, and the third field is left empty.
                If rsPlanoContas.Fields("tipo").Value = "A" And strContaReceita <> "" Then
                    'I051 - Plano de Contas Referenciado (ativo e passivo serão referenciadas ao mesmo registro)
                    lstrLayout = "|I051"
                    If pTipoArquivo = "SPED" Then
                        lstrLayout = lstrLayout & "|1"
                    Else
                        lstrLayout = lstrLayout & "|10"
                    End If
                    lstrLayout = lstrLayout & "|"
                    lstrLayout = lstrLayout & "|" & strContaReceita
                    lstrLayout = lstrLayout & "|"

                    Call AdicionaLinhaRegistro("I051")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoI += 1
                    blnIncluirI150 = False
                Else
                    blnIncluirI150 = True
                End If


                'I052 - Código de aglutinação
                If classPrincipal.ValidarCampo(rsPlanoContas.Fields("grupo_bp"), "") <> "" And pTipoArquivo = "SPED" And (rsPlanoContas.Fields("tipo").Value = "A" And strContaReceita <> "") Then
                    lstrLayout = "|I052"
                    lstrLayout = lstrLayout & "|"
                    lstrLayout = lstrLayout & "|" & Replace(rsPlanoContas.Fields("grupo_bp").Value, vbNewLine, "")
                    lstrLayout = lstrLayout & "|"

                    Call AdicionaLinhaRegistro("I052")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoI += 1
                End If

                If classPrincipal.ValidarCampo(rsPlanoContas.Fields("grupo_dre"), "") <> "" And pTipoArquivo = "SPED" And (rsPlanoContas.Fields("TIPO").Value = "A" And strContaReceita <> "") Then
                    lstrLayout = "|I052"
                    lstrLayout = lstrLayout & "|"
                    lstrLayout = lstrLayout & "|" & Replace(rsPlanoContas.Fields("grupo_dre").Value, vbNewLine, "")
                    lstrLayout = lstrLayout & "|"

                    Call AdicionaLinhaRegistro("I052")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoI += 1
                End If

                rsPlanoContas.MoveNext()
            Loop
        End If
        rsPlanoContas.Close()

        classMySQL.Executar("COMMIT;", True, True, 0)

        If pTipoArquivo = "FCONT" Then
            'I150 - Período do Balanço Patrimonial e das Demonstrações de Resultado Abrangido pelo Arquivo
            'I155 - Detalhe das Contas Analíticas do Balanço Patrimonial e das Demonstrações de Resultado
            Dim intLimiteFor As Integer = 0
            ' cmbApuracao index 1 gives four passes, one per quarter. Any other index gives a
            ' single pass, and only index 0 takes the annual start and end dates.
            If cmbApuracao.SelectedIndex = 1 Then intLimiteFor = 3
            For i As Integer = 0 To intLimiteFor
                lstrLayout = "|I150"

                'Data inicial e final caso seja anual
                If cmbApuracao.SelectedIndex = 0 Then
                    lstrLayout = lstrLayout & "|" & Format(CDate(dtpDataInicial.Text), "ddMMyyyy")
                    lstrLayout = lstrLayout & "|" & Format(CDate(dtpDataFinal.Text), "ddMMyyyy")
                Else 'Se for trimestral
                    ' Quarter i starts 3·i months after the start date and ends one day before the
                    ' month that follows two more months. With a start on the 1st of month 1 and i
                    ' = 1, the quarter runs from the 1st of month 4 to the last day of month 6.
                    lstrLayout = lstrLayout & "|" & Format(CDate(dtpDataInicial.Text).AddMonths(3 * i), "ddMMyyyy")
                    datFim = CDate(dtpDataInicial.Text).AddMonths(3 * i)
                    datFim = datFim.AddMonths(2)
                    datFim = datFim.AddMonths(1).AddDays(-1)
                    lstrLayout = lstrLayout & "|" & Format(datFim, "ddMMyyyy")
                End If

                lstrLayout = lstrLayout & "|"

                ' Each I150 is followed by its I155 details; the generator gets the quarter number
                ' starting at 1.
                Call AdicionaLinhaRegistro("I150")
                arquivo.WriteLine(lstrLayout)
                pintQtdlinhasBlocoI += 1

                'I155
                GerarArquivoI055((i + 1))
            Next
        Else
            'FATO(I150) JÁ VEM ALIMENTADO
            'I155 - Conforme layout, não é obrigatório alimentar o registro I155 de I156 até I159. Para evitar inconsistências
            GerarArquivoI055_SPED()
        End If


        ' FCONT uses a single entry generator, while SPED calls its generator twice, first with 1
        ' and then with 2, so the auxiliary journal comes after the main entries.
        If pTipoArquivo = "FCONT" Then
            'I200 - Lançamentos Contábeis e I250 - Partidas Dobradas
            GerarArquivoI200_I250()
        Else
            'I200 - Lançamentos Contábeis e I250 - Partidas Dobradas e I210 e I-510
            GerarArquivoI200_I250_SPED(1) 'Termo de Abertura e Lançamentos
            GerarArquivoI200_I250_SPED(2) 'Diário Auxiliar

        End If

        'I350 - Saldos da Conta - Escrituração Contábil Digital
        GerarArquivoI350_I355()

        'I990 – Encerramento do Bloco I
        RegistroI990()

    End Sub

    ''' <summary>
    ''' The counter is increased before the line is written. The built line stays in lstrLayout and
    ''' is also returned.
    ''' </summary>
    Private Function RegistroI001() As String
        pintQtdlinhasBlocoI += 1

        lstrLayout = "|I001"
        lstrLayout = lstrLayout & "|0"
        lstrLayout = lstrLayout & "|"

        Call AdicionaLinhaRegistro("I001")
        arquivo.WriteLine(lstrLayout)

        Return (lstrLayout)
    End Function

    ''' <summary>
    ''' Only SPED files get I010; otherwise nothing is written and the function returns whatever
    ''' lstrLayout already held. The second field is the fixed G, followed by pVersaoArquivo.
    ''' </summary>
    Private Function RegistroI010() As String
        If pTipoArquivo = "SPED" Then
            pintQtdlinhasBlocoI += 1

            lstrLayout = "|I010"
            lstrLayout = lstrLayout & "|G"
            lstrLayout = lstrLayout & "|" & pVersaoArquivo
            lstrLayout = lstrLayout & "|"

            Call AdicionaLinhaRegistro("I010")
            arquivo.WriteLine(lstrLayout)
        End If
        Return (lstrLayout)
    End Function

    Private Function RegistroI030() As String
        If pTipoArquivo = "SPED" Then
            pintQtdlinhasBlocoI += 1

            lstrLayout = "|I030"
            lstrLayout = lstrLayout & "|TERMO DE ABERTURA"
            lstrLayout = lstrLayout & "|" & txtNumeroLivro.Text.Trim()
            lstrLayout = lstrLayout & "|Escrituração Contábil Digital do Livro Diário Geral"
            ' The total line count is written as the literal token [QTDE_TOTAL_LINHA], not as a
            ' number.
            lstrLayout = lstrLayout & "|[QTDE_TOTAL_LINHA]"
            lstrLayout = lstrLayout & "|" & BuscarDadosEmpresa("razao_social")
            ' Punctuation is stripped from NIRE and CNPJ so only their characters without
            ' separators are written.
            lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("nire"), ".-")
            lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("cnpj"), "/.-")
            ' The NIRE filing date is formatted only when present; a non-empty value that CDate
            ' cannot parse raises an error.
            If BuscarDadosEmpresa("data_arquivo_nire") <> "" Then
                lstrLayout = lstrLayout & "|" & Format(CDate(BuscarDadosEmpresa("data_arquivo_nire")), "ddMMyyyy")
            Else
                lstrLayout = lstrLayout & "|"
            End If
            lstrLayout = lstrLayout & "|"
            lstrLayout = lstrLayout & "|" & BuscarDadosEmpresa("cidade")
            lstrLayout = lstrLayout & "|" & Format(dtpDataFinal.Value, "ddMMyyyy")

            ' The count of trailing empty fields depends on the version: 2.00 adds three, 3.00,
            ' 4.00 and 5.00 add one, and any other version adds none.
            If pVersaoArquivo = "2.00" Then
                lstrLayout = lstrLayout & "|"
                lstrLayout = lstrLayout & "|"
                lstrLayout = lstrLayout & "|"
            ElseIf pVersaoArquivo = "3.00" Then
                lstrLayout = lstrLayout & "|"
            ElseIf pVersaoArquivo = "4.00" Or pVersaoArquivo = "5.00" Then
                lstrLayout = lstrLayout & "|"
            End If

            Call AdicionaLinhaRegistro("I030")
            arquivo.WriteLine(lstrLayout)
        End If
        Return (lstrLayout)
    End Function


End Class
