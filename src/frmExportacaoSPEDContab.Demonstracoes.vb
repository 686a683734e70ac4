' Writes the Block J lines of the SPED accounting export: the balance sheet (J100), the income
' statement (J150), and the J200/J210 pair built from the DMPL referential rows. Each method runs
' only when pTipoArquivo is "SPED". Each walks the referential plan rows of its type in id order
' and, per row, sums saldo_atual from saldo_bmp for the year's closing period at grau 7. Rows
' whose sum is zero produce no J100, J150 or J210 line. Each written line is registered through
' AdicionaLinhaRegistro, written to the shared arquivo writer and counted in pintQtdlinhasBlocoJ.
Imports System.IO
Imports ADODB
Imports Modulos

Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

#Region "Registro-Bloco J - Demonstrações Contábeis"
    ''' <summary>
    ''' Emits one J100 line for each BP referential row with a non-zero balance, giving the current
    ''' and prior balances as absolute values with a D/C indicator. Returns the form field
    ''' lstrLayout, which holds the last line built, or its earlier value if nothing was written.
    ''' </summary>
    Private Function RegistroJ100() As String
        Dim lstrSQL As String = ""
        Dim lrsCad As New Recordset
        Dim lrsGrupo As New Recordset
        ' Declared outside the loop, so an id that matches none of the branches below keeps the
        ' natureza set for the previous row.
        Dim lstrNatureza As String = ""
        Dim ldblSaldoGrupo As Double = 0
        Dim ldblSaldoResultado As Double = 0
        ' Makes RegistroJ005 run once, just before the first J100 line, so no J005 is written when
        ' every BP balance is zero.
        Dim lblnPrimeiro As Boolean = True
        Dim ldblSaldoPeriodoAnterior As Double = 0

        ' For any other file type nothing is queried or written, and the current lstrLayout is
        ' returned unchanged.
        If pTipoArquivo = "SPED" Then
            lstrSQL = "SELECT * FROM `" & strBD_PlanoContas & "`.`plano_contas_referencial` WHERE tipo = 'BP' " & _
                      "ORDER BY id  "
            Call classMySQL.Consultar(lstrSQL, lrsCad, True)
            If lrsCad.RecordCount > 0 Then
                pstrMsgImportacao = "(J100: Balanço Patrimonial)"
                Call AtualizarBarraProg(0, lrsCad.RecordCount)
                Do While Not lrsCad.EOF
                    Dim lstrConta As String = classPrincipal.ValidarCampo(lrsCad.Fields("id"), "")
                    Dim lstrNome As String = classPrincipal.ValidarCampo(lrsCad.Fields("descricao"), "")
                    ' somatorio "S" marks a row whose balance is the total of the group ids
                    ' listed, comma-separated, in calculo.
                    Dim lstrSomatorio As String = classPrincipal.ValidarCampo(lrsCad.Fields("somatorio"), "")
                    Dim lstrGrupoCalculo As String = classPrincipal.ValidarCampo(lrsCad.Fields("calculo"), "")

                    ldblSaldoGrupo = 0
                    ldblSaldoResultado = 0
                    If Mid(lstrConta, 1, 1) = "1" Then
                        If lstrConta = "1.0.00.0" Then
                            lstrNatureza = "1|1"
                        End If

                        If Mid(lstrConta, 1, 3) = "1.1" Then
                            If lstrConta = "1.1.00.0" Then
                                lstrNatureza = "2|1"
                            ElseIf lstrConta > "1.1.00.0" Then
                                lstrNatureza = "3|1"
                            End If
                        ElseIf Mid(lstrConta, 1, 3) = "1.2" Then
                            If lstrConta = "1.2.00.0" Then
                                lstrNatureza = "2|1"
                            ElseIf lstrConta = "1.2.01.0" Then
                                lstrNatureza = "3|1"
                            ElseIf lstrConta > "1.2.01.0" Then
                                lstrNatureza = "4|1"
                            End If
                        End If

                        ' Runs after the 1.2 branch has set "4|1" for this id and lowers it back
                        ' to level 3.
                        If lstrConta = "1.2.03.0" Then
                            lstrNatureza = "3|1"
                        End If
                    End If

                    If Mid(lstrConta, 1, 1) = "2" Then
                        If lstrConta = "2.0.00.0" Then
                            lstrNatureza = "1|2"
                        End If

                        If Mid(lstrConta, 1, 3) = "2.1" Then
                            If lstrConta = "2.1.00.0" Then
                                lstrNatureza = "2|2"
                            ElseIf lstrConta > "2.1.00.0" Then
                                lstrNatureza = "3|2"
                            End If
                        ElseIf Mid(lstrConta, 1, 3) = "2.2" Then
                            If lstrConta = "2.2.00.0" Then
                                lstrNatureza = "2|2"
                            ElseIf lstrConta = "2.2.01.0" Then
                                lstrNatureza = "3|2"
                            ElseIf lstrConta > "2.2.01.0" Then
                                lstrNatureza = "4|2"
                            End If
                        ElseIf Mid(lstrConta, 1, 3) = "2.3" Then
                            If lstrConta = "2.3.00.0" Then
                                lstrNatureza = "2|2"
                            ElseIf lstrConta > "2.3.00.0" Then
                                lstrNatureza = "3|2"
                            End If
                        End If
                    End If

                    ' Joins level-7 balances in saldo_bmp to the chart of accounts on the
                    ' formatted account code, then totals them by the referential BP group each
                    ' account maps to.
                    lstrSQL = "SELECT grupo_bp, SUM(saldo_atual) AS saldo_grupo"
                    lstrSQL = lstrSQL & " FROM saldo_bmp S, `" & strBD_PlanoContas & "`.plano_contas C"
                    lstrSQL = lstrSQL & " WHERE S.conta_formatada = C.CONTA"
                    ' Month "13" of the final date's year selects the closing-period balance. For
                    ' a year YYYY the filter is anomes = 'YYYY13'.
                    lstrSQL = lstrSQL & " AND anomes = '" & Format(dtpDataFinal.Value, "yyyy") & "13'"

                    If lstrSomatorio = "S" And lstrGrupoCalculo <> "" Then
                        lstrSQL = lstrSQL & " AND grupo_bp IN ('" & Replace(lstrGrupoCalculo, ",", "','") & "')"
                    Else
                        lstrSQL = lstrSQL & " AND grupo_bp = '" & lstrConta & "'"
                    End If

                    lstrSQL = lstrSQL & " and s.tipo='S' AND s.`grau` = 7"
                    ' With a per-company chart, balances are restricted to the current
                    ' intIdEmpresa.
                    If Not blnPlanoUnico Then lstrSQL = lstrSQL & " AND id_empresa=" & intIdEmpresa

                    ' Grouping returns one row per matched group, so the loop below adds up the
                    ' groups of a summed row.
                    lstrSQL = lstrSQL & " GROUP BY grupo_bp"
                    Call classMySQL.Consultar(lstrSQL, lrsGrupo, True)
                    If lrsGrupo.RecordCount > 0 Then
                        Do While Not lrsGrupo.EOF

                            ldblSaldoGrupo += classPrincipal.ValidarCampo(lrsGrupo.Fields("saldo_grupo"), "")
                            If lstrSomatorio = "N" Then
                                ldblSaldoResultado += classPrincipal.ValidarCampo(lrsGrupo.Fields("saldo_grupo"), "")
                            End If
                            lrsGrupo.MoveNext()
                        Loop
                    End If
                    lrsGrupo.Close()

                    ' The GoTo lands after the normal MoveNext, so this branch must advance the
                    ' cursor itself or the loop would repeat the same row forever. The progress
                    ' bar is still stepped so it reaches the total.
                    If ldblSaldoGrupo = 0 Then
                        lrsCad.MoveNext()
                        Application.DoEvents()
                        Call AtualizarBarraProg(1, 0)
                        GoTo ProximaConta
                    End If

                    If lblnPrimeiro Then
                        Call RegistroJ005()
                        lblnPrimeiro = False
                    End If

                    ' The prior balance is looked up with the same group column, calculo list and
                    ' somatorio flag used for the current balance.
                    ldblSaldoPeriodoAnterior = BuscaSaldoAnterior("grupo_bp", lstrGrupoCalculo, lstrConta, "saldo_bmp", lstrSomatorio)
                    lstrLayout = "|J100"
                    ' Amounts are written unsigned with a separate indicator: -1500.5 becomes
                    ' FormatValorSped(1500.5) with "C", while zero or a positive value gets "D".
                    lstrLayout &= "|" & lstrConta & "|" & lstrNatureza & "|" & lstrNome & "|" & FormatValorSped(IIf(ldblSaldoGrupo < 0, ldblSaldoGrupo * -1, ldblSaldoGrupo)) & "|" & IIf(ldblSaldoGrupo >= 0, "D", "C")
                    lstrLayout &= "|" & FormatValorSped(IIf(ldblSaldoPeriodoAnterior < 0, ldblSaldoPeriodoAnterior * -1, ldblSaldoPeriodoAnterior)) & "|" & IIf(ldblSaldoPeriodoAnterior >= 0, "D", "C") & "|"

                    ' The line is registered under J100 before it is written, and it also counts
                    ' toward the Block J total.
                    Call AdicionaLinhaRegistro("J100")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoJ += 1

                    Application.DoEvents()
                    Call AtualizarBarraProg(1, 0)

                    lrsCad.MoveNext()
ProximaConta:
                Loop
            End If

            ' Any error from Close is swallowed. Close is also attempted when the query returned
            ' no rows.
            Try
                lrsCad.Close()
            Catch ex As Exception

            End Try
        End If

        Return lstrLayout
    End Function

    ''' <summary>
    ''' Emits one J150 line for each DRE referential row with a non-zero balance. Totals marked
    ''' somatorio "S" are written at level 2 and other rows at level 3. No prior balance is looked
    ''' up here.
    ''' </summary>
    Private Function RegistroJ150() As String
        Dim lstrSQL As String = ""
        Dim lrsCad As New Recordset
        Dim lrsGrupo As New Recordset
        Dim lstrNatureza As String = ""
        Dim ldblSaldoGrupo As Double = 0
        Dim ldblSaldoResultado As Double = 0
        Dim lstrTabela As String = ""

        If pTipoArquivo = "SPED" Then
            ' This method does not call RegistroJ005. It relies on J100 having written it.
            lstrSQL = "SELECT * FROM `" & strBD_PlanoContas & "`.`plano_contas_referencial` WHERE tipo = 'DRE' " & _
                      " ORDER BY id  "
            Call classMySQL.Consultar(lstrSQL, lrsCad, True)
            If lrsCad.RecordCount > 0 Then
                lstrTabela = "saldo_bmp"
                pstrMsgImportacao = "(J150: Demonstração do Resultado do Exercício)"
                Call AtualizarBarraProg(0, lrsCad.RecordCount)
                Do While Not lrsCad.EOF
                    Dim lstrConta As String = classPrincipal.ValidarCampo(lrsCad.Fields("id"), "")
                    Dim lstrNome As String = classPrincipal.ValidarCampo(lrsCad.Fields("descricao"), "")
                    Dim lstrSomatorio As String = classPrincipal.ValidarCampo(lrsCad.Fields("somatorio"), "")
                    Dim lstrGrupoCalculo As String = classPrincipal.ValidarCampo(lrsCad.Fields("calculo"), "")

                    ldblSaldoGrupo = 0
                    ldblSaldoResultado = 0

                    ' Same year-end, grau 7 query as J100, but totalled by grupo_dre.
                    lstrSQL = "SELECT grupo_dre, SUM(saldo_atual) AS saldo_grupo"
                    lstrSQL = lstrSQL & " FROM saldo_bmp S, `" & strBD_PlanoContas & "`.plano_contas C"
                    lstrSQL = lstrSQL & " WHERE S.conta_formatada = C.CONTA"
                    lstrSQL = lstrSQL & " AND anomes = '" & Format(dtpDataFinal.Value, "yyyy") & "13'"

                    lstrSQL = lstrSQL & " and s.tipo='S' AND s.`grau` = 7"
                    ' A summed row with a calculo list totals every listed group. Any other row
                    ' matches only its own id.
                    If lstrSomatorio = "S" And lstrGrupoCalculo <> "" Then
                        lstrSQL = lstrSQL & " AND grupo_dre IN ('" & Replace(lstrGrupoCalculo, ",", "','") & "')"
                    Else
                        lstrSQL = lstrSQL & " AND grupo_dre = '" & lstrConta & "'"
                    End If

                    If Not blnPlanoUnico Then lstrSQL = lstrSQL & " AND id_empresa=" & intIdEmpresa

                    lstrSQL = lstrSQL & " GROUP BY grupo_dre"
                    Call classMySQL.Consultar(lstrSQL, lrsGrupo, True)
                    If lrsGrupo.RecordCount > 0 Then
                        Do While Not lrsGrupo.EOF

                            ldblSaldoGrupo += classPrincipal.ValidarCampo(lrsGrupo.Fields("saldo_grupo"), "")
                            If lstrSomatorio = "N" Then
                                ldblSaldoResultado += classPrincipal.ValidarCampo(lrsGrupo.Fields("saldo_grupo"), "")
                            End If
                            lrsGrupo.MoveNext()
                        Loop
                    End If
                    lrsGrupo.Close()

                    ' A zero total writes nothing for this row. Because the GoTo skips the
                    ' MoveNext further down, the cursor is advanced here.
                    If ldblSaldoGrupo = 0 Then
                        lstrNome = "Lucro (Prejuízo) antes da Reversão de Juros"

                        lrsCad.MoveNext()
                        Application.DoEvents()
                        Call AtualizarBarraProg(1, 0)
                        GoTo ProximaConta
                    End If

                    ' The level field is "2" for totals (somatorio "S") and "3" for detail rows.
                    ' The rest of the line is built the same way in both cases.
                    If lstrSomatorio <> "S" Then
                        lstrLayout = "|J150"
                        lstrLayout &= "|" & lstrConta & "|3|" & lstrNome & "|"
                        ' Here a negative total is flagged "R" instead of "C". Example: -200 is
                        ' written as FormatValorSped(200) with "R".
                        lstrLayout &= "" & FormatValorSped(IIf(ldblSaldoGrupo < 0, ldblSaldoGrupo * -1, ldblSaldoGrupo)) & "|" & IIf(ldblSaldoGrupo >= 0, "D", "R")
                        ' Closes the line with the remaining fields left empty.
                        lstrLayout &= "|||"
                    Else
                        lstrLayout = "|J150"
                        lstrLayout &= "|" & lstrConta & "|2|" & lstrNome & "|"
                        lstrLayout &= "" & FormatValorSped(IIf(ldblSaldoGrupo < 0, ldblSaldoGrupo * -1, ldblSaldoGrupo)) & "|" & IIf(ldblSaldoGrupo >= 0, "D", "R")
                        lstrLayout &= "|||"
                    End If

                    Call AdicionaLinhaRegistro("J150")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoJ += 1

                    Application.DoEvents()
                    Call AtualizarBarraProg(1, 0)

                    lrsCad.MoveNext()
ProximaConta:
                Loop
            End If

            Try
                lrsCad.Close()
            Catch ex As Exception

            End Try
        End If

        Return lstrLayout
    End Function

    ''' <summary>
    ''' Runs two passes over the DMPL referential rows. The first writes a J200 line (id and
    ''' description) for every row. The second writes a J210 line for each row with a non-zero
    ''' current balance, including its prior balance.
    ''' </summary>
    Private Function RegistroJ210() As String
        Dim lstrSQL As String = ""
        Dim lrsCad As New Recordset
        Dim lrsGrupo As New Recordset
        Dim lstrNatureza As String = ""
        Dim ldblSaldoGrupo As Double = 0
        Dim ldblSaldoResultado As Double = 0
        Dim lstrTabela As String = ""
        Dim ldblSaldoAnt As Double = 0

        If pTipoArquivo = "SPED" Then
            ' The ORDER BY id keeps the J200 lines and the J210 lines in the same account order.
            lstrSQL = "SELECT * FROM " & strBD_PlanoContas & ".plano_contas_referencial WHERE tipo = 'DMPL' " & _
                       " ORDER BY id  "
            Call classMySQL.Consultar(lstrSQL, lrsCad, True)
            If lrsCad.RecordCount > 0 Then


                lstrTabela = "saldo_bmp"
                pstrMsgImportacao = "(J210: Demonstração do Resultado do Exercício)"
                Call AtualizarBarraProg(0, lrsCad.RecordCount)


                Do While Not lrsCad.EOF
                    ' J200 lines are written for every row, whatever its balance, and before any
                    ' J210 line.
                    Me.lstrLayout = "|J200|" & classPrincipal.ValidarCampo(lrsCad.Fields("id"), "") & "|"
                    Me.lstrLayout &= classPrincipal.ValidarCampo(lrsCad.Fields("descricao"), "") & "|"
                    Call AdicionaLinhaRegistro("J200")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoJ += 1

                    Application.DoEvents()
                    Call AtualizarBarraProg(1, 0)
ProximaConta1:       lrsCad.MoveNext()
                Loop

                ' Rewinds the same recordset for the second pass instead of querying again. The
                ' progress bar is reset to the row count for that pass.
                lrsCad.MoveFirst()
                pstrMsgImportacao = "(J215: Demonstração do Resultado do Exercício)"
                Call AtualizarBarraProg(0, lrsCad.RecordCount)

                Do While Not lrsCad.EOF
                    Dim lstrConta As String = classPrincipal.ValidarCampo(lrsCad.Fields("id"), "")
                    Dim lstrNome As String = classPrincipal.ValidarCampo(lrsCad.Fields("descricao"), "")
                    Dim lstrSomatorio As String = classPrincipal.ValidarCampo(lrsCad.Fields("somatorio"), "")
                    Dim lstrGrupoCalculo As String = classPrincipal.ValidarCampo(lrsCad.Fields("calculo"), "")

                    ldblSaldoGrupo = 0
                    ldblSaldoResultado = 0

                    ' Same year-end, grau 7 query as J100, totalled by GRUPO_DMPL. The sum is read
                    ' back through the SALDOGRUPO alias.
                    lstrSQL = "SELECT GRUPO_DMPL, SUM(SALDO_ATUAL) AS SALDOGRUPO"
                    lstrSQL = lstrSQL & " FROM saldo_bmp S, `" & strBD_PlanoContas & "`.plano_contas C"
                    lstrSQL = lstrSQL & " WHERE S.CONTA_formatada = C.CONTA"
                    lstrSQL = lstrSQL & " AND anomes = '" & Format(dtpDataFinal.Value, "yyyy") & "13'"
                    lstrSQL = lstrSQL & " and s.tipo='S' AND s.`grau` = 7"
                    If lstrSomatorio = "S" And lstrGrupoCalculo <> "" Then
                        lstrSQL = lstrSQL & " AND GRUPO_DMPL IN ('" & Replace(lstrGrupoCalculo, ",", "','") & "')"
                    Else
                        lstrSQL = lstrSQL & " AND GRUPO_DMPL = '" & lstrConta & "'"
                    End If

                    If Not blnPlanoUnico Then lstrSQL = lstrSQL & " AND id_empresa=" & intIdEmpresa

                    lstrSQL = lstrSQL & " GROUP BY GRUPO_DMPL"
                    Call classMySQL.Consultar(lstrSQL, lrsGrupo, True)
                    If lrsGrupo.RecordCount > 0 Then
                        Do While Not lrsGrupo.EOF

                            ldblSaldoGrupo += classPrincipal.ValidarCampo(lrsGrupo.Fields("SALDOGRUPO"), "")
                            If lstrSomatorio = "N" Then
                                ldblSaldoResultado += classPrincipal.ValidarCampo(lrsGrupo.Fields("SALDOGRUPO"), "")
                            End If
                            lrsGrupo.MoveNext()
                        Loop
                    End If
                    lrsGrupo.Close()

                    ' A zero total skips the J210 line. The J200 line for this row has already
                    ' been written in the first pass.
                    If ldblSaldoGrupo = 0 Then
                        lstrNome = "Lucro (Prejuízo) antes da Reversão de Juros"

                        lrsCad.MoveNext()
                        Application.DoEvents()
                        Call AtualizarBarraProg(1, 0)
                        GoTo ProximaConta
                    End If

                    ' The prior balance is read from saldo_bmp, via lstrTabela, using the
                    ' GRUPO_DMPL column and this row's calculo and somatorio values.
                    ldblSaldoAnt = BuscaSaldoAnterior("GRUPO_DMPL", lstrGrupoCalculo, lstrConta, lstrTabela, lstrSomatorio)
                    If lstrSomatorio <> "S" Then
                        ' The line is "|J210|1|id|name|current|D/C|prior|D/C|". Each amount is
                        ' written unsigned, and its sign goes in the indicator that follows it.
                        lstrLayout = "|J210"
                        lstrLayout &= "|1|" & lstrConta & "|" & lstrNome & "|"
                        lstrLayout &= FormatValorSped(IIf(ldblSaldoGrupo < 0, ldblSaldoGrupo * -1, ldblSaldoGrupo)) & "|" & IIf(ldblSaldoGrupo >= 0, "D", "C")
                        lstrLayout &= "|" & FormatValorSped(IIf(ldblSaldoAnt < 0, ldblSaldoAnt * -1, ldblSaldoAnt)) & "|" & IIf(ldblSaldoAnt >= 0, "D", "C")
                    Else
                        lstrLayout = "|J210"
                        lstrLayout &= "|1|" & lstrConta & "|" & lstrNome & "|"
                        lstrLayout &= "" & FormatValorSped(IIf(ldblSaldoGrupo < 0, ldblSaldoGrupo * -1, ldblSaldoGrupo)) & "|" & IIf(ldblSaldoGrupo >= 0, "D", "C")
                        lstrLayout &= "|" & FormatValorSped(IIf(ldblSaldoAnt < 0, ldblSaldoAnt * -1, ldblSaldoAnt)) & "|" & IIf(ldblSaldoAnt >= 0, "D", "C")
                    End If
                    ' Adds the closing delimiter after the prior-balance indicator.
                    lstrLayout &= "|"
                    Call AdicionaLinhaRegistro("J210")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoJ += 1

                    Application.DoEvents()
                    Call AtualizarBarraProg(1, 0)

                    lrsCad.MoveNext()
ProximaConta:
                Loop
            End If

            Try
                lrsCad.Close()
            Catch ex As Exception

            End Try
        End If

        ' Returns the last J210 line built. If no J210 line was written, it returns the last J200
        ' line instead.
        Return lstrLayout
    End Function
#End Region
End Class
