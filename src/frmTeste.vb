Imports Modulos
Imports GemBox.Spreadsheet
Imports ADODB
Imports System.IO.Compression
Imports System.IO


''' <summary>
''' Form of one-off maintenance routines, each behind its own button. Most read rows through
''' classMySQL.Consultar into an ADODB Recordset and issue one classMySQL.Executar statement per
''' row. The three spreadsheet importers read the file path left in txtOrigem by Button13.
''' LocalizarContaDE and LocalizarContaPARA fill the text boxes that Button7 later reads.
''' </summary>
Public Class frmTeste

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim conta As String = "615.05.1.1.01."
        ' Shows what modLocal.CompletaContaComZero returns for a fixed account code with the "A"
        ' argument, so the result can be checked by eye.
        MsgBox(modLocal.CompletaContaComZero(conta, "A"))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Shows a freshly generated GUID string.
        MsgBox(System.Guid.NewGuid.ToString)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim conta As String = "1102.1.01.05.00.0.000"
        ' Splitting on "." gives one element per level. The fixed code yields 7 elements: 1102, 1,
        ' 01, 05, 00, 0, 000.
        Dim vet() As String = Split(conta, ".")

        Dim ncta As String = ""

        Dim i As Integer
        For i = vet.Length - 1 To 0 Step -1
            ' Val of "00", "0" and "000" is 0, so those levels are blanked. Any zero level is
            ' dropped, not only trailing ones, so "1.0.2" becomes "1.2". A non-numeric level also
            ' has Val 0 and is dropped.
            If Val(vet(i)) = 0 Then
                vet(i) = Nothing
            End If
        Next
        For i = 0 To vet.Length - 1
            ' Comparing with Nothing treats Nothing as an empty string. Blanked levels and empty
            ' pieces from doubled dots are both skipped.
            If vet(i) <> Nothing Then
                ncta &= vet(i) & "."
            End If
        Next
        ' Removes the trailing dot, so the sample gives "1102.1.01.05". If every level was zero,
        ' ncta stays empty, and the guard keeps Left from getting a negative length.
        If ncta.Length > 0 Then
            ncta = Strings.Left(ncta, ncta.Length - 1)
        End If
        MsgBox(ncta)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim sql As String = "select id,conta from " & strBD_PlanoContas & ".plano_contas"
        Dim conta As String = ""
        Dim rs As New ADODB.Recordset
        ' Rows are processed only when Consultar returns True and the recordset is not empty.
        If (classMySQL.Consultar(sql, rs) = True) Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ' Computes the printable form of each account with RemoveZeroConta and writes
                    ' it to conta_impressao.
                    conta = RemoveZeroConta(rs("conta").Value)

                    sql = "update " & strBD_PlanoContas & ".plano_contas set "
                    ' When RemoveZeroConta returns an empty string, the raw conta is stored
                    ' instead, so conta_impressao is never left empty by this routine.
                    sql &= "conta_impressao='" & IIf(conta <> "", conta, rs("conta").Value.ToString) & "'"
                    sql &= " where id=" & rs("id").Value

                    Call classMySQL.Executar(sql)

                    rs.MoveNext()
                Loop
            End If
        End If

        MsgBox("fim")
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim frm As New frmLocalizarLancto

        ' Opens the entry lookup form modeless, owned by this form.
        frm.Show(Me)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        OpenFileDialog1.ShowDialog(Me)

        Dim arquivo As String = OpenFileDialog1.FileName
        ' A cancelled dialog leaves FileName empty, so nothing is loaded.
        If arquivo.Length = 0 Then
            Exit Sub
        End If
        Dim sql As String

        Dim ef As New GemBox.Spreadsheet.ExcelFile

        ' A name ending in "x" (such as .xlsx) is loaded with LoadXlsx; any other name goes to the
        ' older binary loader LoadXls.
        If LCase(Strings.Right(arquivo, 1)) = "x" Then
            ef.LoadXlsx(arquivo, XlsxOptions.None)
        Else
            ef.LoadXls(arquivo)
        End If
        Dim i As Integer
        ' Starts at row 2 because row 1 holds headers. Rows.Count is used as the last row address.
        For i = 2 To ef.Worksheets(0).Rows.Count
            ' Column S equal to "S" marks the account. Column A of the same row must hold its
            ' numeric id, or CLng throws.
            If ef.Worksheets(0).Cells("S" & i).Value = "S" Then
                sql = "update `" & strBD_PlanoContas & "`.plano_contas set "
                sql &= "bmp=1"

                sql &= " where id=" & CLng(ef.Worksheets(0).Cells("A" & i).Value)
                Call classMySQL.Executar(sql, True, True, 0)
            End If
        Next

        MsgBox("FINISHIIIMMMMMMMMMMM........")
    End Sub


    Private Sub btLimparContaDeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaDeb.Click
        ' Clears the old-plan (DE) selection that Button7 would read.
        txtCodigoDE.Text = ""
        txtContaDE.Text = ""
        txtDescricaoContaDE.Text = ""
    End Sub

    Private Sub btLimparContaCred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaCred.Click
        ' Clears the new-plan (PARA) selection that Button7 would read.
        txtCodigoPARA.Text = ""
        txtContaPara.Text = ""
        txtDescricaoContaPara.Text = ""
    End Sub


    ''' <summary>
    ''' Callback invoked by name from frmPesquisaSimples through p2MetodoOrigem. It loads one
    ''' account of plano_contas_antigo into the DE boxes.
    ''' </summary>
    Sub LocalizarContaDE(id As Double)
        Dim sql As String = "select conta_formatada,descricao from " & strBD_PlanoContas & ".plano_contas_antigo where id=" & id
        Dim rs As New Recordset

        ' The boxes are cleared first, so an id with no row, or a failed query, leaves all three
        ' empty rather than showing the previous account.
        Me.txtCodigoDE.Text = ""
        Me.txtContaDE.Text = ""
        Me.txtDescricaoContaDE.Text = ""

        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Me.txtCodigoDE.Text = id
                Me.txtContaDE.Text = rs("conta_formatada").Value.ToString
                Me.txtDescricaoContaDE.Text = rs("descricao").Value.ToString
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counterpart of LocalizarContaDE for the current plano_contas table. It fills the PARA boxes
    ''' from conta and descricao.
    ''' </summary>
    Sub LocalizarContaPARA(id As Double)
        Dim sql As String = "select conta,descricao from " & strBD_PlanoContas & ".plano_contas where id=" & id
        Dim rs As New Recordset

        Me.txtCodigoPARA.Text = ""
        Me.txtContaPara.Text = ""
        Me.txtDescricaoContaPara.Text = ""

        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Me.txtCodigoPARA.Text = id
                Me.txtContaPara.Text = rs("conta").Value.ToString
                Me.txtDescricaoContaPara.Text = rs("descricao").Value.ToString
            End If
        End If
    End Sub

    Private Sub btPesqContaCred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaCred.Click
        ' Opens the shared account search through PesquisarConta. It restricts results to grau=7
        ' and names the callback to run on this form.
        Call PesquisarConta(Me, "LocalizarContaPara", "grau=7")
    End Sub

    Private Sub btPesqContaDeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqContaDeb.Click
        ' Builds the search form by hand for the old plan table. It lists and filters on id,
        ' conta_formatada and descricao, limited to grau=7.
        Dim frmP As New Apoio.UI.frmPesquisaSimples
        Dim colunas(,) As String = New String(,) {{"Código", "D"}, {"Conta", "E"}}

        Dim colunasLista() As String = New String() {"`id`", "`conta_formatada`", "`descricao`"}
        Dim camposFiltro() As String = New String() {"`id`", "`conta_formatada`", "`descricao`"}


        frmP.p1FormOrigem = Me
        ' Must match the name of a method on this form. The search form calls it back with the
        ' chosen id.
        frmP.p2MetodoOrigem = "LocalizarContaDE"
        frmP.p3Tabela = "`" & strBD_PlanoContas & "`.plano_contas_antigo"
        frmP.p4CriterioOpcional = "grau=7"
        frmP.p5OrdemListagem = ""
        frmP.p6Colunas = colunas
        frmP.p7ColunasLista = colunasLista
        frmP.p8ColunasFiltro = camposFiltro
        ' Asks the search form to hand the selection back to p2MetodoOrigem instead of only
        ' listing rows.
        frmP.p9RetornarResultado = True
        frmP.Show(Me)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim sql As String = "update `" & strBD_PlanoContas & "`.plano_contas set "
        ' Links the pair in both directions: the new account gets id_pc_antigo and the old account
        ' gets id_plano_contas. Both code boxes must already be filled by the lookups, since their
        ' text goes straight into the statements.
        sql &= "id_pc_antigo=" & Me.txtCodigoDE.Text
        sql &= " where id=" & Me.txtCodigoPARA.Text
        Call classMySQL.Executar(sql, True, True, 0)

        sql = "update `" & strBD_PlanoContas & "`.plano_contas_antigo set "
        sql &= "id_plano_contas=" & Me.txtCodigoPARA.Text
        sql &= " where id=" & Me.txtCodigoDE.Text
        Call classMySQL.Executar(sql, True, True, 0)

        MsgBox("OK")
        ' After the link is written, both sides are cleared so the next pair starts empty.
        Me.txtCodigoDE.Text = ""
        Me.txtContaDE.Text = ""
        Me.txtDescricaoContaDE.Text = ""
        Me.txtCodigoPARA.Text = ""
        Me.txtContaPara.Text = ""
        Me.txtDescricaoContaPara.Text = ""

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Counts detail lines per journal header. The inner join leaves headers without details
        ' out, so their partida is not changed.
        Dim sql As String = "SELECT diario.id as id_d,COUNT(diario.id) as quant, partida " & _
                            "FROM diario_det, diario " & _
                            "WHERE diario.id=diario_det.id_diario " & _
                            "GROUP BY id_diario;"
        Dim rs As New Recordset
        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ' Exactly two lines marks the entry 'D'; any other count marks it 'S'. For
                    ' example, a header with 2 details becomes 'D' and one with 3 becomes 'S'.
                    If rs("quant").Value = 2 Then
                        Call classMySQL.Executar("update diario set partida='D' where id=" & rs("id_d").Value)
                    Else
                        Call classMySQL.Executar("update diario set partida='S' where id=" & rs("id_d").Value)
                    End If
                    rs.MoveNext()
                Loop
            End If
        End If
        MsgBox("MAMA")
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim sql As String = "select * from diario_det"
        Dim rs As New Recordset

        ' The mask comes from the conta.Mascara setting. txtConta is used only as a formatter
        ' here.
        Dim mas As String = classPrincipal.GetConfig("conta.Mascara")

        txtConta.Mask = mas

        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ' Assigning the raw value and reading Text back stores whatever form the mask
                    ' and the control's text format settings produce. This rewrites every detail
                    ' row.
                    txtConta.Text = rs("conta_formatada").Value
                    Call classMySQL.Executar("update diario_det set conta_formatada='" & txtConta.Text & "' where id=" & rs("id").Value)

                    rs.MoveNext()
                Loop
            End If
        End If

        MsgBox("FIM")
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim sql As String = "select * from diario d, diario_det t where d.id=t.id_diario"
        Dim rs As New Recordset
        Dim reg As Integer = 0
        Dim soc As Integer = 0
        If classMySQL.Consultar(sql, rs) = True Then
            ' There is no RecordCount check here; an empty result simply ends the loop because EOF
            ' is already True.
            Do While rs.EOF = False
                ' Two lookups per detail row fetch the account's regulatoria and societaria flags
                ' from the plan.
                reg = classPrincipal.GetValorCampoTabela("regulatoria", strBD_PlanoContas & ".plano_contas", "id=" & rs("id_conta").Value)
                soc = classPrincipal.GetValorCampoTabela("societaria", strBD_PlanoContas & ".plano_contas", "id=" & rs("id_conta").Value)
                ' An entry of tipo 'R' clears the account's societaria flag when it is set. An
                ' entry of tipo 'S' clears regulatoria instead. Any other tipo leaves both flags
                ' unchanged.
                If rs("tipo").Value = "R" And soc = 1 Then
                    Call classMySQL.Executar("update " & strBD_PlanoContas & ".plano_contas" & " set societaria=0 where id=" & rs("id_conta").Value)
                ElseIf rs("tipo").Value = "S" And reg = 1 Then
                    Call classMySQL.Executar("update " & strBD_PlanoContas & ".plano_contas" & " set regulatoria=0 where id=" & rs("id_conta").Value)
                End If
                rs.MoveNext()
            Loop

        End If
        MsgBox("FIM")
    End Sub

    ''' <summary>
    ''' This method has no Handles clause. Button11's Click event is bound to Button11_Click_1.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim vetor(3) As String
        vetor(0) = "X"
        vetor(1) = "Y"
        vetor(2) = "Z"
        vetor(3) = "H"

        MsgBox(vetor(0) & vbNewLine & vetor(1) & vbNewLine & vetor(2) & vbNewLine & vetor(3))

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ofd.ShowDialog(Me)

        ' Stores the chosen path. Button11_Click_1, Button12 and Button14 load their spreadsheet
        ' from txtOrigem.
        txtOrigem.Text = ofd.FileName

    End Sub

    Private Sub frmTeste_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the integration database that the importers write to, taken from the
        ' integracao.bd.ContabNSS setting.
        lblDestino.Text = "Destino: " & GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "")
    End Sub

    Private Sub Button11_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button11.Click

        Dim sql As String = ""
        Dim ef As New ExcelFile
        ' The integration database name is prefixed to every table in this routine.
        Dim myConsulta As String = GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "")
        Dim lin As Integer = 1
        Dim vConta As String = ""
        Dim vPeriodo As String = ""
        Dim vSaldoAnterior As Double = 0
        Dim vDebito As Double = 0
        Dim vCredito As Double = 0
        Dim vSaldoAtual As Double = 0

        ef.LoadXlsx(txtOrigem.Text, XlsxOptions.None)

        'EXCLUI SALDO IMPORTADO POSTERIORMENTE
        Call classMySQL.Executar("truncate " & myConsulta & ".ctb_saldos_societario", True, True, 0)


        ' With N sheet rows, the loop below adds 1 for each of the N-1 data rows, so Value goes
        ' from 1 up to exactly N.
        pgb.Minimum = 1
        pgb.Maximum = ef.Worksheets(0).Rows.Count
        pgb.Value = pgb.Minimum

        'INICIO DO FOR para fazer LEITURA DA PLANILHA
        For i = 2 To ef.Worksheets(0).Rows.Count
            ' lin starts at 1 and is incremented before use, so it always equals i. Rows 2 through
            ' Rows.Count are read.
            lin += 1
            ' Columns A to F hold account, period, opening balance, debit, credit and closing
            ' balance. An empty A or B cell has no value, so ToString throws.
            vConta = ef.Worksheets(0).Cells("A" & lin).Value.ToString
            vPeriodo = ef.Worksheets(0).Cells("B" & lin).Value.ToString
            vSaldoAnterior = ef.Worksheets(0).Cells("C" & lin).Value
            vDebito = ef.Worksheets(0).Cells("D" & lin).Value
            vCredito = ef.Worksheets(0).Cells("E" & lin).Value
            vSaldoAtual = ef.Worksheets(0).Cells("F" & lin).Value

            ' Periods 1 to 12 become the first day of that month of a fixed year, padded to two
            ' digits, so "3" becomes "-03-01" of that year. Period "13" maps to December 1 of the
            ' year before. A non-numeric period makes CDbl throw.
            If vPeriodo <> "13" Then
                vPeriodo = "2014-" & Format(CDbl(vPeriodo), "00") & "-01"
            Else
                vPeriodo = "2013-12-01"
            End If
            sql = "INSERT INTO " & myConsulta & ".ctb_saldos_societario SET "
            ' Text values pass through TextoSql. Numbers go through SetDoubleMySql so they are
            ' written in the form MySQL expects.
            sql &= "CONTA='" & TextoSql(vConta) & "',"
            sql &= "PERIODO='" & vPeriodo & "',"
            sql &= "SALDOANTERIOR=" & SetDoubleMySql(vSaldoAnterior) & ","
            sql &= "DEBITO=" & SetDoubleMySql(vDebito) & ","
            sql &= "CREDITO=" & SetDoubleMySql(vCredito) & ","
            sql &= "SALDOATUAL=" & SetDoubleMySql(vSaldoAtual)
            Call classMySQL.Executar(sql, True, True, 0)

            pgb.Value += 1

        Next
        MsgBox("SALDO IMPORTADO")
        ' Called only after the whole sheet is written. An exception inside the loop leaves the
        ' workbook open.
        ef.ClosePreservedXlsx()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim sql As String = ""
        Dim ef As New ExcelFile
        Dim myConsulta As String = GetConfig("integracao.bd.ContabNSS")
        Dim lin As Integer = 1
        Dim vDiario As New Recordset

        Dim vNumConta As String = ""
        Dim vData As Date
        Dim vVlr As Double = 0
        Dim vTipoLcto As String = ""
        Dim vDescHP As String = ""
        Dim vHistPadrao As String = ""
        Dim vFormaLcto As Integer = 0
        Dim vDebito As Double = 0
        Dim vCredito As Double = 0
        Dim idHeader As Double = 0

        ef.LoadXlsx(txtOrigem.Text, XlsxOptions.None)

        'EXCLUI DIARIO IMPORTADO POSTERIORMENTE
        Call classMySQL.Executar("truncate " & myConsulta & ".ctb_diario_details")
        Call classMySQL.Executar("truncate " & myConsulta & ".ctb_diario_header")

        pgb.Minimum = 1
        pgb.Maximum = ef.Worksheets(0).Rows.Count
        pgb.Value = pgb.Minimum

        'INICIO DO FOR para fazer LEITURA DA PLANILHA
        For i = 2 To ef.Worksheets(0).Rows.Count
            lin = lin + 1
            vNumConta = ef.Worksheets(0).Cells("A" & lin).Value.ToString
            vData = ef.Worksheets(0).Cells("C" & lin).Value
            vVlr = ef.Worksheets(0).Cells("D" & lin).Value
            vTipoLcto = ef.Worksheets(0).Cells("F" & lin).Value
            vDescHP = ef.Worksheets(0).Cells("G" & lin).Value
            vHistPadrao = ef.Worksheets(0).Cells("O" & lin).Value
            vFormaLcto = ef.Worksheets(0).Cells("P" & lin).Value

            ' Only "DB" counts as a debit; any other type in column F is added to the credit
            ' total.
            If vTipoLcto = "DB" Then
                vDebito += vVlr
            Else
                vCredito += vVlr
            End If

            ' idHeader is 0 at the start and after each balanced group, so the current row opens a
            ' new journal header.
            If idHeader = 0 Then
                ' MAX returns NULL on an empty table, which gives 1. If the query fails or returns
                ' no row, idHeader stays 0 and the header is written with id 0.
                sql = "SELECT MAX(id_header)+1 FROM " & myConsulta & ".ctb_diario_header"
                If classMySQL.Consultar(sql, vDiario) = True Then
                    If vDiario.RecordCount > 0 Then
                        If Not IsDBNull(vDiario.Fields(0).Value) Then
                            idHeader = vDiario.Fields(0).Value
                        Else
                            idHeader = 1
                        End If
                        vDiario.Close()
                    End If
                End If

                sql = "INSERT INTO " & myConsulta & ".ctb_diario_header SET "
                sql &= "id_header=" & idHeader & ","
                ' A 0 in column P gives forma_lcto 'S'; any other value gives 'D'. The header date
                ' comes from column C of the group's first row.
                sql &= "forma_lcto='" & IIf(vFormaLcto = 0, "S", "D") & "',"
                sql &= "data_lcto='" & Format(vData, "yyyy-MM-dd") & "',"
                sql &= "lcto_societario='S'"
                Call classMySQL.Executar(sql)
            End If

            sql = "INSERT INTO " & myConsulta & ".ctb_diario_details SET "
            sql &= "id_header=" & SetDoubleMySql(idHeader) & ","
            sql &= "nr_conta='" & TextoSql(vNumConta) & "',"
            sql &= "valor=" & SetDoubleMySql(vVlr) & ","
            sql &= "desc_hp='" & TextoSql(vDescHP) & "',"
            ' Only the first letter of the type is stored, so "DB" is stored as "D".
            sql &= "tipo_lcto='" & TextoSql(Mid(vTipoLcto, 1, 1)) & "'"

            Call classMySQL.Executar(sql)

            ' The debit and credit totals are never reset, so this compares whole-file totals so
            ' far, rounded to whole units. For rows DB 100, CR 60, CR 40, the totals meet at
            ' 100/100 after the third row, so the fourth row starts a new header.
            If System.Math.Round(vCredito) = System.Math.Round(vDebito) Then
                idHeader = 0
            End If

            pgb.Value += 1

        Next
        MsgBox("SALDO IMPORTADO")
        ef.ClosePreservedXlsx()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim sql As String = ""
        Dim ef As New ExcelFile
        Dim myConsulta As String = GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "")
        Dim lin As Integer = 1
        Dim vConta As String = ""
        Dim vDesc As String = ""
        Dim vGrau As String = ""
        Dim vTipo As String = ""
        ef.LoadXlsx(txtOrigem.Text, XlsxOptions.None)

        'EXCLUI PLANO DE CONTAS IMPORTADO POSTERIORMENTE
        Call classMySQL.Executar("truncate " & myConsulta & ".ctb_plano_contas", True, True, 0)

        pgb.Minimum = 1
        pgb.Maximum = ef.Worksheets(0).Rows.Count
        pgb.Value = pgb.Minimum

        'INICIO DO FOR para fazer LEITURA DA PLANILHA
        For i = 2 To ef.Worksheets(0).Rows.Count
            lin = lin + 1
            vConta = ef.Worksheets(0).Cells("A" & lin).Value.ToString
            vDesc = ef.Worksheets(0).Cells("B" & lin).Value.ToString
            vGrau = ef.Worksheets(0).Cells("C" & lin).Value.ToString
            vTipo = ef.Worksheets(0).Cells("D" & lin).Value.ToString
            sql = "INSERT INTO " & myConsulta & ".ctb_plano_contas SET "
            sql &= "CONTA='" & TextoSql(vConta) & "',"
            ' The column name contains accented letters, so it is quoted with backticks.
            sql &= "`DESCRIÇÃO`='" & TextoSql(vDesc) & "',"
            sql &= "GRAU='" & TextoSql(vGrau) & "',"
            sql &= "TIPO='" & TextoSql(vTipo) & "',"
            ' Every imported account is flagged as both regulatoria and societaria.
            sql &= "regulatoria='S',"
            sql &= "societaria='S'"
            Call classMySQL.Executar(sql, True, True, 0)

            pgb.Value += 1
        Next
        MsgBox("PLANO DE CONTAS IMPORTADO")
        ef.ClosePreservedXlsx()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        Dim sql As String = "select * from ctb_solralix_velho.diario d where anomes=201601"
        Dim rs As New Recordset
        Dim lastId As Double = 0


        ' Removes that month's local journal headers first, so a rerun does not duplicate them.
        Call classMySQL.Executar("delete from diario where anomes=201601")

        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ' Copies one source header with INSERT ... SELECT. Details are copied only
                    ' when this insert reports success.
                    sql = "insert into diario (data,tipo,partida,anomes,id_ficha,id_lote,id_string_lote,descricao_lote,conciliado,obs,id_origem,descricao_origem,string_origem,id_usuario,nome_usuario,data_hora_usuario) "
                    sql &= "(select data,tipo,partida,anomes,id_ficha,id_lote,id_string_lote,descricao_lote,conciliado,obs,id_origem,descricao_origem,string_origem,id_usuario,nome_usuario,data_hora_usuario from "
                    sql &= "ctb_solralix_velho.diario where ctb_solralix_velho.diario.id=" & rs("id").Value & ")"

                    If classMySQL.Executar(sql) = True Then
                        ' The new header id replaces the source id_diario in the copied details,
                        ' so each detail line points to its copied header.
                        lastId = classPrincipal.GetLastInsertID("diario")
                        sql = "insert into diario_det (id_diario,id_conta,descricao_conta,conta_formatada,valor,id_historico_padrao,descricao_historico_padrao,deb_cred,data_bmp) "
                        sql &= "(select " & lastId & ",id_conta,descricao_conta,conta_formatada,valor,id_historico_padrao,descricao_historico_padrao,deb_cred,data_bmp from "
                        sql &= "ctb_solralix_velho.diario_det where ctb_solralix_velho.diario_det.id_diario=" & rs("id").Value & ")"

                        Call classMySQL.Executar(sql)
                    End If
                    rs.MoveNext()
                Loop
            End If
        End If

        MsgBox("Acabou")
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim sql As String
        Dim rs As New Recordset
        sql = "select id_conta,conta_formatada,descricao_conta,tipo from diario c, diario_det d where c.id=d.id_diario group by conta_formatada,tipo"



        If classMySQL.Consultar(sql, rs, True) Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False

                    rs.MoveNext()
                Loop
            End If
        End If
    End Sub

    Private Shared Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        ' Backslashes are doubled and single quotes are doubled, which is the escaping used by
        ' MySQL string literals. For example, O'Neil\x becomes O''Neil\\x. Nothing becomes an
        ' empty string.
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click



    End Sub

    ''' <summary>
    ''' Compresses one file into a GZip stream written to the destination, optionally deleting the
    ''' source afterwards.
    ''' </summary>
    Private Sub CompactarArquivosZIP(ByVal nome_arq_origem As String, _
                                      ByVal nome_arq_destino As String, _
                                       ByVal apagar_arq_origem As Boolean)
        Dim arqtexto As FileStream = New FileStream(nome_arq_origem, FileMode.Open, FileAccess.Read)
        Dim arqcompact As FileStream = Nothing
        Try
            ' If the destination cannot be created, the already opened source is closed before the
            ' exception is rethrown.
            arqcompact = New FileStream(nome_arq_destino, FileMode.Create, FileAccess.Write)
        Catch
            arqtexto.Close()
            Throw
        End Try
        Dim sucesso As Boolean = False
        ' The leaveOpen argument of True keeps arqcompact open when the GZip stream closes, so it
        ' is closed separately below.
        Dim arqzip As GZipStream = New GZipStream(arqcompact, CompressionMode.Compress, True)
        Try

            ' The array is declared with upper bound 4096, giving 4097 elements. Reads use 4096 of
            ' them.
            Dim buffer(4096) As Byte : Dim bytesRead As Integer
            Do
                bytesRead = arqtexto.Read(buffer, 0, 4096) 'Lê o bloco do arquivo
                ' Read returns 0 only at end of the source.
                If bytesRead = 0 Then Exit Do 'Se o bloco não for lido corretamente o loop encerra
                arqzip.Write(buffer, 0, bytesRead) 'Escreve o bloco lido
            Loop
            sucesso = True
        Catch ex As Exception
            ' Errors are shown to the user rather than rethrown, so the caller cannot tell success
            ' from failure.
            MsgBox("Erro ao compactar o arquivo! " & ex.Message, MsgBoxStyle.Critical, "Erro!")
        Finally
            arqtexto.Close()
            ' Closing the GZip stream before its file writes the final compressed data into the
            ' file while it is still open.
            arqzip.Close()
            arqcompact.Close()
            'Apaga o arquivo original
            If apagar_arq_origem = True AndAlso sucesso Then Kill(nome_arq_origem)
        End Try
    End Sub


    ''' <summary>
    ''' Reverses CompactarArquivosZIP: it reads a GZip file and writes the expanded bytes to the
    ''' destination.
    ''' </summary>
    Private Sub DescompactarArquivosZIP(ByVal nome_arq_origem As String, _
                                        ByVal nome_arq_destino As String, _
                                        ByVal apagar_arq_origem As Boolean)
        ' All three streams are opened before the Try. A failure to open them throws to the caller
        ' instead of showing the message below.
        Dim arqcompact As FileStream = New FileStream(nome_arq_origem, FileMode.Open, FileAccess.Read)
        Dim arqdescompact As FileStream = New FileStream(nome_arq_destino, FileMode.Create, FileAccess.Write)
        Dim arqzip As GZipStream = New GZipStream(arqcompact, CompressionMode.Decompress, True)
        Dim sucesso As Boolean = False
        Try

            Dim buffer(4096) As Byte : Dim bytesRead As Integer
            Do
                ' Reads decompressed bytes; 0 means the compressed data is exhausted.
                bytesRead = arqzip.Read(buffer, 0, 4096) 'Lê o bloco do arquivo
                If bytesRead = 0 Then Exit Do 'Se o bloco não for lido corretamente o loop encerra
                arqdescompact.Write(buffer, 0, bytesRead) 'Escreve o bloco lido
            Loop
            sucesso = True
        Catch ex As Exception
            MsgBox("Erro ao descompactar o arquivo! " & ex.Message, MsgBoxStyle.Critical, "Erro!")
        Finally
            arqcompact.Close()
            arqdescompact.Close()
            'Apaga o arquivo original
            If apagar_arq_origem = True AndAlso sucesso Then Kill(nome_arq_origem)
        End Try
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim sql As String = ""
        Dim rs As New Recordset
        Dim rs2 As New Recordset

        '=========================================
        'Esta rotina grava: grupo_bp, grupo_dre, etc
        '=========================================

        sql = "select pc.id as id,pca.conta_formatada conta_antigo from " & strBD_PlanoContas & ".plano_contas pc, " & strBD_PlanoContas & ".plano_contas_antigo pca where pc.id_pc_antigo=pca.id"

        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    'ACHOU CONTA ANTIGA
                    sql = "select * from " & GetConfig("integracao.bd.ContabNSS") & ".ctb_plano_contas where CONTA='" & rs("conta_antigo").Value & "'"
                    If classMySQL.Consultar(sql, rs2) = True Then
                        If rs2.RecordCount > 0 Then
                            sql = "update " & strBD_PlanoContas & ".plano_contas set "
                            ' Copies seven classification columns from the old plan into the
                            ' current account.
                            sql &= "grupo_bp='" & rs2("grupo_bp").Value.ToString & "',"
                            sql &= "grupo_dre='" & rs2("grupo_dre").Value.ToString & "',"
                            sql &= "grupo_dva='" & rs2("grupo_dva").Value.ToString & "',"
                            sql &= "grupo_dmpl='" & rs2("grupo_dmpl").Value.ToString & "',"
                            sql &= "grupo_dfc='" & rs2("grupo_dfc").Value.ToString & "',"
                            sql &= "conta_receita_ecd='" & rs2("conta_receita_ecd").Value.ToString & "',"
                            sql &= "conta_receita_fcont='" & rs2("conta_receita_fcont").Value.ToString & "'"
                            sql &= " where id=" & rs("id").Value
                            Call classMySQL.Executar(sql)
                        End If
                        ' rs2 is reused for every account, so it is closed after each successful
                        ' lookup before the next Consultar.
                        rs2.Close()
                    End If
                    rs.MoveNext()
                Loop
            End If
        End If




        MsgBox("Fim")
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim sql As String = ""

        '==============================================
        'Esta rotina grava plano_contas_referencial
        '==============================================
        sql = "TRUNCATE " & strBD_PlanoContas & ".plano_contas_referencial;"
        Call classMySQL.Executar(sql, True, True, 0)

        sql = "INSERT INTO " & strBD_PlanoContas & ".plano_contas_referencial (id,descricao,somatorio,tipo,calculo,id_empresa) "
        ' nome is stored as descricao, and every copied row gets the same fixed id_empresa.
        sql &= "(SELECT id,nome,somatorio,tipo,calculo,177 FROM " & GetConfig("integracao.bd.ContabNSS", Nothing, Nothing, "") & ".`ctb_cadastro_dc`);"
        Call classMySQL.Executar(sql, True, True, 0)

        MsgBox("Fim")
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim cgemp As String = "ctb_syrivikbkp"

        Dim sql As String
        ' Selects the source headers of one fixed year whose id_origem is 1.
        sql = "select * from " & cgemp & ".diario where year(data)=2015 and id_origem=1"
        Dim rs As New Recordset
        Dim lastId As Double = 0


        If classMySQL.Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ' Copies each header with INSERT ... SELECT, including id_antigo. No rows are
                    ' removed beforehand, so each run adds another copy.
                    sql = "insert into diario (id_antigo,DATA,tipo,partida,anomes,id_ficha,id_lote,id_string_lote,descricao_lote,conciliado,obs,id_origem,descricao_origem,string_origem,id_usuario,nome_usuario,data_hora_usuario) "
                    sql &= "select id_antigo,DATA,tipo,partida,anomes,id_ficha,id_lote,id_string_lote,descricao_lote,conciliado,obs,id_origem,descricao_origem,string_origem,id_usuario,nome_usuario,data_hora_usuario from "
                    sql &= cgemp & ".diario where id=" & rs("id").Value

                    If classMySQL.Executar(sql) = True Then
                        ' The new header id replaces the source id_diario in the copied details,
                        ' including the old-account columns.
                        lastId = classPrincipal.GetLastInsertID("diario")
                        sql = "insert into diario_det (id_diario,id_conta,descricao_conta,conta_formatada,id_conta_antigo,conta_formatada_antigo,valor,id_historico_padrao,descricao_historico_padrao,deb_cred,data_bmp) "
                        sql &= "select " & lastId & ",id_conta,descricao_conta,conta_formatada,id_conta_antigo,conta_formatada_antigo,valor,id_historico_padrao,descricao_historico_padrao,deb_cred,data_bmp from "
                        sql &= cgemp & ".diario_det where id_diario=" & rs("id").Value

                        Call classMySQL.Executar(sql)
                    End If
                    rs.MoveNext()
                Loop
            End If
        End If

        MsgBox("vai tomar no cu galdetia")
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        'Regulatória
        Dim sql03 As String
        Dim tipo03 As String = "S"

        ' Sums, per month of a fixed year, the 'S' balances of accounts whose conta_impressao is
        ' exactly two characters starting with 2, such as "21" or "22". "2" and "211" are
        ' excluded. MySQL compares these text columns against numbers by conversion.
        sql03 = "SELECT anomes,SUM(b.saldo_anterior) saldo_anterior,SUM(debito) debito,SUM(credito) credito,SUM(saldo_atual) saldo_atual FROM saldo_bmp b WHERE b.tipo='" & tipo03 & "' AND LEFT(b.conta_impressao,1)=2 AND LENGTH(b.conta_impressao)=2 AND LEFT(anomes,4)=2016 GROUP BY anomes"
        Dim rs As New Recordset
        If classMySQL.Consultar(sql03, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    sql03 = "update saldo_bmp set "
                    sql03 &= "saldo_anterior=" & SetDoubleMySql(rs("saldo_anterior").Value) & ","
                    sql03 &= "debito=" & SetDoubleMySql(rs("debito").Value) & ","
                    sql03 &= "credito=" & SetDoubleMySql(rs("credito").Value) & ","
                    sql03 &= "saldo_atual=" & SetDoubleMySql(rs("saldo_atual").Value) & ","
                    sql03 &= "imprimir=1"

                    ' Each monthly total is written onto the row of the fixed id_conta for the
                    ' same month and tipo, which is also flagged imprimir=1.
                    sql03 &= " where id_conta=806 and anomes=" & rs("anomes").Value

                    sql03 &= " and tipo='" & tipo03 & "'"
                    Call classMySQL.Executar(sql03)
                    rs.MoveNext()
                Loop

            End If
        End If
    End Sub

End Class
