Imports System.IO
Imports ADODB
Imports Modulos

Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

#Region "Bloco I"

#Region "I250"

    ''' <summary>
    ''' Writes the I250 lines of one header in the integracaoContabil database. When the entry has a
    ''' counterpart, debits and credits are netted per account and each line is paired with a
    ''' mirrored line on the counterpart account. Otherwise each detail row is written with its own
    ''' value and type.
    ''' </summary>
    Private Sub GerarArquivoI250(pCodLancamento As Integer, pTipoLancamento As String, pValorPorTipo As Double, pValorOriginal As Double, pTotalContrapartida As Double, pContaContrapartida As String, lpLctoSocietario As String, lQtdConta As Integer, Optional pTipoLancamentoAnterior As String = "")
        Dim strSQL As String = ""
        Dim rs_diario_det As New Recordset
        Dim LancouContrapartida As Boolean = False

        ' A counterpart exists when the original value differs from either the counterpart total
        ' or the per-type value. For example, original 1000, counterpart 1000 and per-type 600
        ' turns the flag on.
        If pValorOriginal <> pTotalContrapartida Or pValorOriginal <> pValorPorTipo Then
            LancouContrapartida = True
        End If

        'SELECT de acordo com o grupo de contas
        strSQL = "SELECT D.nr_conta, D.conta_formatada,"
        If LancouContrapartida = True Then
            ' With a counterpart, each account's rows are summed into separate credit and debit
            ' totals so they can be netted below.
            strSQL &= " SUM(if(D.deb_cred = 'C', D.valor, 0)) as totalCredito, SUM(if(D.deb_cred = 'D', D.valor, 0))  as totalDebito,"
        Else
            strSQL &= " D.VALOR,"
        End If
        strSQL &= " REPLACE(trim(D.DESC_HP), '\r\n', '') as DESC_HP, D.TIPO_LCTO, A.conta"
        strSQL &= " FROM `" & integracaoContabil & "`.CTB_DIARIO_DETAILS D "
        strSQL &= " LEFT JOIN `" & integracaoContabil & "`.ctb_apuracao A ON (D.nr_conta = A.conta)"
        strSQL &= " WHERE D.ID_HEADER = " & pCodLancamento

        If lpLctoSocietario = "S" Then
            ' For corporate entries, the two listed accounts get the condition id_header = -1,
            ' which cannot match the header already filtered on, so their rows drop out.
            strSQL &= " AND IF(D.nr_conta = '615.02.1.1.53.00.001' or D.nr_conta = '611.02.1.1.03.00.001', d.id_header = -1, true)"
        End If

        If LancouContrapartida = True Then
            ' The apuração type filter follows the entry type: 'I' when the current or previous
            ' type is "F", 'E' otherwise. Because this filters a LEFT JOIN column, accounts with
            ' no apuração row are also excluded.
            If pTipoLancamento = "F" Or pTipoLancamentoAnterior = "F" Then
                strSQL &= " AND A.tipo = 'I'"
            Else
                strSQL &= " AND A.tipo = 'E'"
            End If
            ' Grouping by account gives one netted row per account, which makes the SUM columns
            ' meaningful.
            strSQL &= " GROUP BY D.NR_CONTA"
        End If

        classMySQL.Consultar(strSQL, rs_diario_det, True)
        If rs_diario_det.RecordCount > 0 Then
            ' Havendo transferencia de recurso apenas (conta de contrapartida) -  14/02/2019
            While Not rs_diario_det.EOF
                Dim pcod_conta As String
                Dim mcod_conta_contra As String
                Dim tipo_lcto As String
                Dim totalGeral As Double

                pcod_conta = classPrincipal.ValidarCampo(rs_diario_det("NR_CONTA"))
                mcod_conta_contra = classPrincipal.ValidarCampo(rs_diario_det("conta"))
                tipo_lcto = classPrincipal.ValidarCampo(rs_diario_det("tipo_lcto"))

                totalGeral = 0
                ' Tem lançamento de contrapartida
                If LancouContrapartida = True Then

                    ' The smaller total is subtracted from the larger, and the side of the larger
                    ' becomes the type. For example, credit 500 and debit 200 give 300 "C". Equal
                    ' totals fall to the else branch and give 0 "D".
                    Dim totalDebito As Double = classPrincipal.ValidarCampo(rs_diario_det("totalDebito"))
                    Dim totalCredito As Double = classPrincipal.ValidarCampo(rs_diario_det("totalCredito"))

                    'Soma lançamentos de crédito e débito.
                    If totalCredito > totalDebito Then
                        totalGeral = totalCredito - totalDebito
                        tipo_lcto = "C"
                    Else
                        totalGeral = totalDebito - totalCredito
                        tipo_lcto = "D"
                    End If
                    If totalGeral < 0 Then
                        totalGeral = totalGeral * (-1)
                    End If
                Else
                    ' Lançamento sem contrapartida, lança imagem direto.
                    totalGeral = classPrincipal.ValidarCampo(rs_diario_det("valor"))
                End If

                ' Verifica se é encerramento de exercício
                If pTipoLancamento = "EF" And mcod_conta_contra = "" Then
                    ' For closing entries ("EF") whose account has no apuração row, the line is
                    ' booked to the expurgo account typed on the form.
                    pcod_conta = txtContrapartidaExpurgo.Text
                End If


                ' When the previous entry type was "F", the debit/credit side is inverted before
                ' writing.
                If pTipoLancamentoAnterior = "F" Then
                    If tipo_lcto = "D" Then tipo_lcto = "C" Else tipo_lcto = "D"
                End If

                lstrLayout = "|I250"
                lstrLayout &= "|" & pcod_conta
                lstrLayout &= "|"
                lstrLayout &= "|" & FormatValorSped(IIf(totalGeral < 0, totalGeral * (-1), totalGeral))
                lstrLayout &= "|" & tipo_lcto
                lstrLayout &= "|"
                lstrLayout &= "|"
                lstrLayout &= "|" & Trim(rs_diario_det.Fields("desc_hp").Value.ToString)
                lstrLayout &= "|"
                lstrLayout &= "|"
                AdicionaLinhaRegistro("I250")
                arquivo.WriteLine(lstrLayout)
                pintQtdlinhasBlocoI += 1

                ' The mirrored line carries the same amount with the opposite type. For example,
                ' 300 "C" on the account yields 300 "D" on the counterpart.
                If LancouContrapartida = True Then
                    'Valores da contra partida deve ser oposto ao da contranha.
                    tipo_lcto = IIf(tipo_lcto = "D", "C", "D")

                    'Grava o registro flegado
                    If pTipoLancamento = "EF" Or pContaContrapartida = "" Then
                        ' The parameter is passed ByVal, so this replacement stays local. Once
                        ' set, it also holds for the later rows of this loop.
                        pContaContrapartida = txtContrapartidaExpurgo.Text
                    End If

                    lstrLayout = "|I250"
                    lstrLayout &= "|" & pContaContrapartida
                    lstrLayout &= "|"
                    lstrLayout &= "|" & FormatValorSped(IIf(totalGeral < 0, totalGeral * (-1), totalGeral))
                    lstrLayout &= "|" & tipo_lcto
                    lstrLayout &= "|"
                    lstrLayout &= "|"
                    lstrLayout &= "|" & Trim(classPrincipal.ValidarCampo(rs_diario_det("desc_hp")))
                    lstrLayout &= "|"
                    lstrLayout &= "|"
                    AdicionaLinhaRegistro("I250")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoI += 1
                End If
                rs_diario_det.MoveNext()
            End While
        End If
        rs_diario_det.Close()
    End Sub

    ''' <summary>
    ''' Writes I200 headers and their I250 lines straight from the local diario tables. pTipo 1
    ''' selects ordinary entries; any other value selects only details whose history contains the
    ''' fiscal-year closing text. Each detail row becomes one I250, and an I200 precedes the rows of
    ''' each new entry id.
    ''' </summary>
    Private Sub GerarArquivoI200_I250_SPED(pTipo As Integer)
        Dim strSQL As String = ""
        Dim rs_diario As New Recordset
        Dim rs_apuracao_total As New Recordset

        Dim totalContraPartidaGrupo As Double = 0
        Dim contaComMaiorSaldoCredor As Double = 0
        Dim valorTotalLancamento As Double = 0
        Dim totalJaLancado As Double = 0

        Dim codLancamentoAnterior As String = ""

        ' The reads are wrapped in a transaction that is committed after the loop. The method does
        ' not issue a rollback.
        classMySQL.Executar("START TRANSACTION;", True, True)

        'SELECT de acordo com o grupo de contas
        strSQL = "select d.valor, c.id, data, deb_cred, descricao_historico_padrao, conta_formatada as conta,"

        strSQL &= "(SELECT SUM(d1.VALOR)"
        strSQL &= " FROM diario_det d1"
        strSQL &= " WHERE d1.id_diario = c.id) AS totalLancamento"
        strSQL &= " FROM diario c, diario_det d"
        strSQL &= " WHERE c.id=d.`id_diario`"
        strSQL &= " AND DATA BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"


        ' The history text decides which details are read. Ordinary runs exclude the closing text;
        ' closing runs require it.
        If pTipo = 1 Then
            strSQL &= " AND INSTR(d.`descricao_historico_padrao`, 'ENCERRAMENTO DO EXERCÍCIO') = 0"
        Else
            strSQL &= " AND INSTR(d.`descricao_historico_padrao`, 'ENCERRAMENTO DO EXERCÍCIO') > 0"
        End If
        ' Sorting by entry id keeps the detail rows of one entry together, so a change of id marks
        ' where a new I200 begins.
        strSQL &= " ORDER BY c.id"

        classMySQL.Consultar(strSQL, rs_diario, True)
        If rs_diario.RecordCount > 0 Then
            pstrMsgImportacao = "(I200: Lançamento Contábil)"
            AtualizarBarraProg(0, rs_diario.RecordCount)

            While rs_diario.EOF = False

                Dim totalLancamento As Double
                Dim num_lcto As String
                Dim tipoPartida As String
                Dim valor As Double
                Dim conta As String
                Dim tipoLancamento As String

                totalLancamento = classPrincipal.ValidarCampo(rs_diario("totalLancamento"))
                num_lcto = classPrincipal.ValidarCampo(rs_diario("id"))
                tipoPartida = classPrincipal.ValidarCampo(rs_diario("deb_cred"))

                valor = classPrincipal.ValidarCampo(rs_diario("valor"))

                conta = classPrincipal.ValidarCampo(rs_diario("conta"))

                tipoLancamento = IIf(pTipo = 1, "N", "E")

                ' In closing runs (pTipo 2), only the first entry gets an I200 because
                ' codLancamentoAnterior is then empty. All later closing rows are written as I250
                ' lines under that single header.
                If num_lcto <> codLancamentoAnterior Then
                    'QUANDO É UM NOVO LANÇAMENTO O REGISTRO FILHO DO TIPO I200 PRECISA SER LANÇADO
                    If pTipo = 1 Or codLancamentoAnterior = "" Then
                        'Ajusta campo ValorDebito/valorCredito, devido a novo calculo
                        If pTipo = 2 Then
                            ' For that single closing header, the amount is recomputed as the sum
                            ' of all closing details in the period, replacing the total of the
                            ' first entry alone.
                            strSQL = "SELECT SUM(d.valor) as totalLancamento"
                            strSQL &= " FROM `diario` c, `diario_det` d"
                            strSQL &= " WHERE c.id = d.id_diario"
                            strSQL &= " AND data BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"
                            strSQL &= " AND INSTR(d.descricao_historico_padrao, 'ENCERRAMENTO DO EXERCÍCIO') > 0  "
                            classMySQL.Consultar(strSQL, rs_apuracao_total, True)
                            If rs_apuracao_total.RecordCount > 0 Then
                                totalLancamento = classPrincipal.ValidarCampo(rs_apuracao_total("totalLancamento"))
                            End If
                            rs_apuracao_total.Close()
                        End If
                        lstrLayout = "|I200"
                        lstrLayout &= "|" & num_lcto
                        lstrLayout &= "|" & Format(classPrincipal.ValidarCampo(rs_diario("data")), "ddMMyyyy")
                        ' The total sums both sides of the entry, so it is halved. For example,
                        ' debit 150 plus credit 150 gives 300, and the I200 shows 150.
                        lstrLayout &= "|" & FormatValorSped(totalLancamento / 2)
                        lstrLayout &= "|" & tipoLancamento
                        lstrLayout &= "|"
                        AdicionaLinhaRegistro("I200")
                        arquivo.WriteLine(lstrLayout)
                        pintQtdlinhasBlocoI += 1

                    End If
                    codLancamentoAnterior = num_lcto
                End If

                ' Each detail row writes its absolute value with the detail's own debit/credit
                ' flag.
                lstrLayout = "|I250"
                lstrLayout &= "|" & conta
                lstrLayout &= "|"
                lstrLayout &= "|" & FormatValorSped(IIf(valor < 0, valor * (-1), valor))
                lstrLayout &= "|" & tipoPartida
                lstrLayout &= "|"
                lstrLayout &= "|"
                lstrLayout &= "|" & Trim(classPrincipal.ValidarCampo(rs_diario("descricao_historico_padrao")))
                lstrLayout &= "|"
                lstrLayout &= "|"
                AdicionaLinhaRegistro("I250")
                arquivo.WriteLine(lstrLayout)
                pintQtdlinhasBlocoI += 1

                ' DoEvents keeps the form responsive and lets the progress bar repaint during long
                ' exports.
                System.Windows.Forms.Application.DoEvents()
                AtualizarBarraProg(1)
                rs_diario.MoveNext()
            End While
        End If
        rs_diario.Close()
        classMySQL.Executar("COMMIT;", True, True)
    End Sub

    ''' <summary>
    ''' Writes I350 dates and I355 balances of result accounts taken from saldo_bmp. An annual
    ''' apuração (combo index 0) makes one pass; index 1 makes three passes, each with its own date
    ''' and anomes key.
    ''' </summary>
    Private Sub GerarArquivoI350_I355()
        Dim SQL As String = ""
        Dim rs_diario_det As New Recordset
        Dim rs_diario_det_apuracao As New Recordset

        Dim qtdeconta As Double = 0

        Dim totalCredito As Double = 0
        Dim totalDebito As Double = 0
        Dim totalContraPartida As Double = 0

        Dim QtdeTrimestres As Integer = 1

        Dim DatasI350 As Date

        Dim anomes As Double = 0

        Dim conta As String
        Dim val_atual As Double


        ' Only combo index 1 switches to three passes; any other index keeps a single pass.
        If cmbApuracao.SelectedIndex = 1 Then QtdeTrimestres = 3

        classMySQL.Executar("START TRANSACTION;", True, True)
        For i = 1 To QtdeTrimestres

            If cmbApuracao.SelectedIndex = 0 Then
                DatasI350 = dtpDataFinal.Value
                ' The annual key is the year followed by "13". For example, a final date in 2023
                ' gives anomes 202313.
                anomes = Year(dtpDataFinal.Value) & "13"
                SQL = "SELECT css.* FROM saldo_bmp css"
            Else
                'DEVE GERAR 3 REGISTROS I350, PARA CADA TRIMESTRE O ENCERRAMENTO DE CONTAS DE RESULTADO - TRIMESTRAL
                DatasI350 = CDate(dtpDataInicial.Text).AddMonths(3 * i)
                ' Traced with an initial date of 1 January 2023: for i = 1, adding 3, then 2, then
                ' 1 month and subtracting a day gives 30 June 2023. i = 2 gives 30 September and i
                ' = 3 gives 31 December.
                DatasI350 = DatasI350.AddMonths(2)
                DatasI350 = DatasI350.AddMonths(1).AddDays(-1)
                ' Each quarter reads the balances of its last month.
                anomes = Format(DatasI350, "yyyyMM")

                If i = QtdeTrimestres Then 'No último trimestre ele faz a apuração do total do trimestre
                    SQL = "SELECT css.* FROM saldo_bmp css"
                Else
                    SQL = "SELECT css.* FROM saldo_bmp css "
                End If
            End If

            ' Only grade-7 accounts above 6000 of type 'S' that have any non-zero balance or
            ' movement are read for the chosen anomes.
            SQL &= " WHERE css.conta_formatada > 6000 and (saldo_anterior<>0 or debito<>0 or credito<>0 or saldo_atual<>0) and grau=7"
            SQL &= " AND anomes = '" & anomes & "'"
            SQL &= " and css.tipo='S'"

            SQL &= " ORDER BY conta_formatada"
            classMySQL.Consultar(SQL, rs_diario_det, True)
            ' An I350 date line is written only when the period has balances, so there is never an
            ' I350 without I355 lines.
            If rs_diario_det.RecordCount > 0 Then
                lstrLayout = "|I350"
                lstrLayout &= "|" & Format(DatasI350, "ddMMyyyy")
                lstrLayout &= "|"
                AdicionaLinhaRegistro("I350")
                arquivo.WriteLine(lstrLayout)
                pintQtdlinhasBlocoI += 1
                pstrMsgImportacao = "(I350: Saldo das Contas de Resultado Antes do Encerramento)" & IIf(cmbApuracao.SelectedIndex = 1, " Trimestre: " & CStr(i), "")
                AtualizarBarraProg(0, rs_diario_det.RecordCount)

                While rs_diario_det.EOF = False
                    val_atual = classPrincipal.ValidarCampo(rs_diario_det("saldo_atual"))
                    conta = classPrincipal.ValidarCampo(rs_diario_det("conta_formatada"))
                    If val_atual < 0 Then
                        val_atual = val_atual * -1
                    End If

                    lstrLayout = "|I355"
                    lstrLayout &= "|" & conta
                    lstrLayout &= "|"
                    lstrLayout &= "|" & FormatValorSped(val_atual)
                    ' The side comes from the signed balance: zero or positive is "D", negative is
                    ' "C". The amount written is the absolute value computed above.
                    lstrLayout &= "|" & IIf(classPrincipal.ValidarCampo(rs_diario_det("saldo_atual")) >= 0, "D", "C")
                    lstrLayout &= "|"
                    AdicionaLinhaRegistro("I355")
                    arquivo.WriteLine(lstrLayout)
                    pintQtdlinhasBlocoI += 1

                    System.Windows.Forms.Application.DoEvents()
                    AtualizarBarraProg(1)
                    rs_diario_det.MoveNext()
                End While

            End If
            rs_diario_det.Close()
        Next
        classMySQL.Executar("COMMIT;", True, True)
    End Sub

    Private Function RegistroI990() As String
        pintQtdlinhasBlocoI += 1
        lstrLayout = "|I990"
        lstrLayout &= "|" & pintQtdlinhasBlocoI
        lstrLayout &= "|"
        AdicionaLinhaRegistro("I990")
        arquivo.WriteLine(lstrLayout)
        Return lstrLayout
    End Function

#End Region

#End Region

#Region "Bloco J"

    ''' <summary>
    ''' Writes the block J records in this fixed order, from J001 through the closing count of
    ''' RegistroJ990.
    ''' </summary>
    Private Sub BlocoJ()
        RegistroJ001()
        RegistroJ100()
        RegistroJ150()
        RegistroJ210()
        RegistroJ800()
        RegistroJ900()
        RegistroJ930()
        RegistroJ990()
    End Sub

    ''' <summary>
    ''' Writes J001 with indicator 0 and counts it in the block J total.
    ''' </summary>
    Private Function RegistroJ001() As String
        ' QUANDO FOR IMUNE, PREENCHER COM 1

        pintQtdlinhasBlocoJ += 1
        lstrLayout = "|J001"
        lstrLayout &= "|0"
        lstrLayout &= "|"
        AdicionaLinhaRegistro("J001")
        arquivo.WriteLine(lstrLayout)
        Return lstrLayout
    End Function

    ''' <summary>
    ''' Writes a fixed literal line with no data taken from the form, and counts it like any other
    ''' block J record.
    ''' </summary>
    Private Function RegistroJ800() As String
        'SPED 013 REGISTRO ALTERADO PARA: J800	099	00.000.000/0000-00	01-janeiro-2000	J800	31-dezembro-2000	OUTROS	Arquivos complementares
        pintQtdlinhasBlocoJ += 1

        lstrLayout = "|J800|099|OUTROS||x|J800FIM|"
        AdicionaLinhaRegistro("J800")
        arquivo.WriteLine(lstrLayout)
        Return lstrLayout
    End Function

    ''' <summary>
    ''' Writes J005 with the form's initial and final dates in ddMMyyyy followed by 1, only when
    ''' pTipoArquivo is "SPED". For other types, nothing is written or counted.
    ''' </summary>
    Private Function RegistroJ005() As String
        If pTipoArquivo = "SPED" Then
            pintQtdlinhasBlocoJ += 1
            lstrLayout = "|J005"
            lstrLayout &= "|" & Format(CDate(dtpDataInicial.Text), "ddMMyyyy")
            lstrLayout &= "|" & Format(CDate(dtpDataFinal.Text), "ddMMyyyy")
            lstrLayout &= "|1"
            lstrLayout &= "|"
            lstrLayout &= "|"
            AdicionaLinhaRegistro("J005")
            arquivo.WriteLine(lstrLayout)
        End If
        ' When no line was written, the value returned is whatever an earlier writer left in
        ' lstrLayout.
        Return lstrLayout
    End Function

#End Region
End Class
