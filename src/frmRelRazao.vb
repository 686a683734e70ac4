Imports Modulos
Imports Modulos.classPrincipal
Imports ADODB
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports Apoio.UI
Imports CTB.NET.modLocal

''' <summary>
''' Razão: para cada conta do intervalo, o saldo anterior ao período (da tabela saldo do mês
''' anterior, mais os lançamentos do mês antes da data inicial) e os lançamentos do período em
''' ordem de data, com o saldo acumulado (débito soma, crédito subtrai).
''' </summary>
Public Class frmRelRazao

    ''' <summary>
    ''' Closing here raises FormClosed in the same way as pressing Escape.
    ''' </summary>
    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The owner is brought forward and the form disposed only when it was shown with an owner. A
    ''' form opened without one is left to the normal closing.
    ''' </summary>
    Private Sub frmRelRazao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmRelRazao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The period starts from DataInicialAberto and DataFinalAberto. The configured account mask
    ''' replaces the designer mask only when the setting holds some text, and both range boxes
    ''' always get the same mask.
    ''' </summary>
    Private Sub frmRelRazao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpInicial.Value = DataInicialAberto
        dtpFinal.Value = DataFinalAberto

        Dim strMascara As String = CStr(GetConfig("conta.Mascara", Nothing, Nothing, ""))
        If strMascara.Length > 0 Then
            txtContaInicial.Mask = strMascara
            txtContaFinal.Mask = strMascara
        End If
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Imprimir()
    End Sub

    ''' <summary>
    ''' Holds one account while the two recordsets are merged. SaldoAnterior grows with each line
    ''' dated before the period. Each Linhas array keeps the order read at 364, so indexes 3 and 4
    ''' are debit and credit in the loop at 373.
    ''' </summary>
    Private Class ContaRazao
        Public Descricao As String
        Public SaldoAnterior As Decimal
        Public Linhas As New List(Of Object()) ' data, id do lançamento, histórico, débito, crédito
    End Class

    ''' <summary>
    ''' Builds the filters, runs a balance query and a lines query, merges both into contas by
    ''' formatted account, then flattens them into tabela with a running balance and hands it to the
    ''' Crystal report.
    ''' </summary>
    Private Sub Imprimir()
        Dim frmAguarde As New frmAguarde("Aguarde! Imprimindo...")
        ' DoEvents lets the wait window paint before the queries block the UI thread.
        frmAguarde.Show(Me)
        Application.DoEvents()

        ' Como em ProcessarSaldoMensal: cada tipo soma os lançamentos dos tipos que o compõem.
        Dim strTipo As String = "R"
        Dim strTipos As String = "'R'"
        ' Defaults to type R. The balance row is read for the single strTipo, while lines are
        ' summed over strTipos; Fiscal, for example, reads saldo type F and sums R, S and F
        ' entries.
        If rbSocietario.Checked Then
            strTipo = "S"
            strTipos = "'R','S'"
        ElseIf rbFiscal.Checked Then
            strTipo = "F"
            strTipos = "'R','S','F'"
        ElseIf rbFiscal2.Checked Then
            strTipo = "2"
            strTipos = "'R','S','2'"
        End If

        ' Intervalo de contas pelos dígitos: da conta inicial em diante, até as contas que começam pela final.
        Dim strContaInicial As String = classPrincipal.GetNumericFromString(txtContaInicial.Text)
        Dim strContaFinal As String = classPrincipal.GetNumericFromString(txtContaFinal.Text)
        Dim strFiltroConta As String = ""
        Dim filtroConta As New List(Of Object)
        ' Comparisons are on digit strings, e.g. initial 1.1 gives "11", so "1105" passes and
        ' "1099" does not.
        If strContaInicial.Length > 0 Then
            strFiltroConta &= " AND REPLACE(x.conta_formatada,'.','')>=?"
            filtroConta.Add(strContaInicial)
        End If
        ' The account is cut to the length of the final digits, e.g. final 1.2 compares
        ' LEFT(...,2) with "12", so every 12xxx account passes and 13xxx does not.
        If strContaFinal.Length > 0 Then
            strFiltroConta &= " AND LEFT(REPLACE(x.conta_formatada,'.',''),?)<=?"
            filtroConta.Add(strContaFinal.Length)
            filtroConta.Add(strContaFinal)
        End If

        ' An initial date in March reads February's balance (yyyyMM of the previous month) and
        ' every line from 1 March.
        Dim dtMes As Date = New Date(dtpInicial.Value.Year, dtpInicial.Value.Month, 1)

        Dim tabela As New DataTable("razao")
        tabela.Columns.Add("conta_formatada", GetType(String))
        tabela.Columns.Add("descricao_conta", GetType(String))
        tabela.Columns.Add("data", GetType(Date))
        tabela.Columns.Add("id_lancto", GetType(Integer))
        tabela.Columns.Add("historico", GetType(String))
        tabela.Columns.Add("debito", GetType(Decimal))
        tabela.Columns.Add("credito", GetType(Decimal))
        tabela.Columns.Add("saldo", GetType(Decimal))

        ' Ordinal ordering on conta_formatada sets the print order of accounts, and this key joins
        ' balance rows to line rows.
        Dim contas As New SortedDictionary(Of String, ContaRazao)(StringComparer.Ordinal)

        ' Saldo do mês anterior ao da data inicial.
        Dim valores As New List(Of Object) From {CInt(Format(dtMes.AddMonths(-1), "yyyyMM")), strTipo}
        ' strFiltroConta sits at the end of each WHERE, so the filter values must follow the other
        ' parameters in this order.
        valores.AddRange(filtroConta)
        Dim rsSaldo As Recordset = classMySQL.ConsultarParametros("SELECT x.conta_formatada, pc.descricao, x.saldo_atual FROM saldo x LEFT JOIN `" & modLocal.strBD_PlanoContas & "`.plano_contas pc ON pc.id=x.id_conta WHERE x.anomes=? AND x.tipo=?" & strFiltroConta, True, valores.ToArray())

        ' Lançamentos desde o primeiro dia do mês: os anteriores à data inicial entram no saldo anterior.
        valores = New List(Of Object) From {dtMes, dtpFinal.Value.Date}
        valores.AddRange(filtroConta)
        Dim rsLinhas As Recordset = classMySQL.ConsultarParametros("SELECT x.conta_formatada, x.descricao_conta, d.data, d.id, x.descricao_historico_padrao, IF(x.deb_cred='D',x.valor,0) AS debito, IF(x.deb_cred='C',x.valor,0) AS credito FROM diario d, diario_det x WHERE d.id=x.id_diario AND x.id_conta>0 AND d.data BETWEEN ? AND ? AND d.tipo IN (" & strTipos & ")" & strFiltroConta & " ORDER BY x.conta_formatada, d.data, d.id, x.id", True, valores.ToArray())

        ' Either query returning Nothing stops the report before any row is read.
        If rsSaldo Is Nothing Or rsLinhas Is Nothing Then
            frmAguarde.Close()
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Do While Not rsSaldo.EOF
            ' A NULL saldo_atual adds no account here, though lines can still add it with a zero
            ' opening balance.
            If Not IsDBNull(rsSaldo.Fields("saldo_atual").Value) Then
                contas(rsSaldo.Fields("conta_formatada").Value.ToString) = New ContaRazao With {.Descricao = rsSaldo.Fields("descricao").Value.ToString, .SaldoAnterior = CDec(rsSaldo.Fields("saldo_atual").Value)}
            End If
            rsSaldo.MoveNext()
        Loop

        Do While Not rsLinhas.EOF
            Dim strConta As String = rsLinhas.Fields("conta_formatada").Value.ToString
            ' An account with no balance row starts at zero and takes its description from
            ' diario_det.
            If Not contas.ContainsKey(strConta) Then contas(strConta) = New ContaRazao With {.Descricao = rsLinhas.Fields("descricao_conta").Value.ToString}
            Dim decDebito As Decimal = CDec(rsLinhas.Fields("debito").Value)
            Dim decCredito As Decimal = CDec(rsLinhas.Fields("credito").Value)
            ' Example: opening 100 and a debit of 30 dated before the initial date give an opening
            ' balance of 130.
            If CDate(rsLinhas.Fields("data").Value) < dtpInicial.Value.Date Then
                contas(strConta).SaldoAnterior += decDebito - decCredito
            Else
                contas(strConta).Linhas.Add({rsLinhas.Fields("data").Value, rsLinhas.Fields("id").Value, rsLinhas.Fields("descricao_historico_padrao").Value.ToString, decDebito, decCredito})
            End If
            rsLinhas.MoveNext()
        Loop

        For Each conta In contas
            Dim decSaldo As Decimal = conta.Value.SaldoAnterior
            ' Accounts with no lines in the period and a zero opening balance are left out.
            If conta.Value.Linhas.Count = 0 And decSaldo = 0 Then Continue For
            ' The opening row has null date, id, debit and credit. The following rows add debit
            ' minus credit, e.g. 130, then debit 20 gives 150, then credit 50 gives 100.
            tabela.Rows.Add(conta.Key, conta.Value.Descricao, DBNull.Value, DBNull.Value, "Saldo anterior", DBNull.Value, DBNull.Value, decSaldo)
            For Each linha As Object() In conta.Value.Linhas
                decSaldo += CDec(linha(3)) - CDec(linha(4))
                tabela.Rows.Add(conta.Key, conta.Value.Descricao, linha(0), linha(1), linha(2), linha(3), linha(4), decSaldo)
            Next
        Next

        If tabela.Rows.Count = 0 Then
            MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
        ElseIf File.Exists(My.Application.Info.DirectoryPath & "\Rel\relRazao.rpt") Then
            Dim rptPrinc As New ReportDocument
            rptPrinc.Load(My.Application.Info.DirectoryPath & "\Rel\relRazao.rpt")
            rptPrinc.SetDataSource(tabela)
            rptPrinc.Subreports("cab_retrato.rpt").SetDataSource(GetCabecalhoRelatorio("Razão", _
                "Período de: " & Format(dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(dtpFinal.Value, "dd/MM/yyyy"), _
                "Razão"))

            Dim Visualizar As New Apoio.UI.frmRelatorio()
            Visualizar.cryRpt = rptPrinc
            Visualizar.Show(Me)
        Else
            MsgBox("O arquivo `relRazao.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
        End If

        ' The viewer is shown non-modally, so the wait window closes right after it opens.
        frmAguarde.Close()
    End Sub

End Class
