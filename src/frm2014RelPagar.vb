Imports Modulos
Imports ADODB
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CTB.NET.modLocal

''' <summary>
''' Fornecedores à pagar da Contabilidade 2014: para a competência escolhida, cada conta do plano
''' antigo com FORNECEDOR na descrição e o seu saldo importado (saldo_antigo).
''' </summary>
Public Class frm2014RelPagar

    ''' <summary>
    ''' Closing only triggers the FormClosed handler, which handles the owner and disposal.
    ''' </summary>
    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' When the form was shown with an owner, the owner is brought back to the front and the form
    ''' is disposed on close. Without an owner, nothing is released here.
    ''' </summary>
    Private Sub frm2014RelPagar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frm2014RelPagar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The competence picker starts at DataInicialAberto, so the first print uses the opening
        ' date's month unless the user changes it.
        dtpMesAno.Value = DataInicialAberto
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        ' The wait window is shown with this form as its owner, and DoEvents lets it paint before
        ' the query blocks the UI thread.
        Dim frmAguarde As New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        frmAguarde.Show(Me)
        Application.DoEvents()

        ' Old balances are joined to the old chart in the strBD_PlanoContas database. The only
        ' parameter is the year and month as an integer, so March 2014 formats to "201403",
        ' becomes 201403 and is matched against s.anomes. Only accounts whose description contains
        ' FORNECEDOR are kept, in formatted-account order.
        Dim rs As Recordset = classMySQL.ConsultarParametros("SELECT pca.conta_formatada, pca.descricao, s.saldo_anterior, s.debito, s.credito, s.saldo_atual " & _
            "FROM saldo_antigo s INNER JOIN `" & modLocal.strBD_PlanoContas & "`.plano_contas_antigo pca ON pca.id=s.id_conta " & _
            "WHERE s.anomes=? AND pca.descricao LIKE '%FORNECEDOR%' ORDER BY pca.conta_formatada", True, CInt(Format(dtpMesAno.Value, "yyyyMM")))

        ' Nothing means the query failed, and zero rows means there are no matching balances for
        ' that month. In both cases no report is built.
        If rs Is Nothing Then
            MsgBox("Ocorreu um erro ao imprimir!", MsgBoxStyle.Critical)
        ElseIf rs.RecordCount = 0 Then
            MsgBox("Sem registros para imprimir!", MsgBoxStyle.Exclamation)
        ElseIf File.Exists(My.Application.Info.DirectoryPath & "\Rel\rel2014Pagar.rpt") Then
            ' The .rpt file is loaded from the Rel folder beside the executable, the same path
            ' whose existence was just checked.
            Dim rpt As New ReportDocument
            rpt.Load(My.Application.Info.DirectoryPath & "\Rel\rel2014Pagar.rpt")
            rpt.SetDataSource(rs)
            ' The header subreport gets its own data source: a title plus the competence as
            ' MM/yyyy, for example "Competência: 03/2014".
            rpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio("Fornecedores à Pagar", "Competência: " & Format(dtpMesAno.Value, "MM/yyyy"), "Contabilidade 2014"))

            Dim frmRel As New Apoio.UI.frmRelatorio
            ' The report form is shown without blocking, so this method continues and closes the
            ' wait window while the report stays open.
            frmRel.cryRpt = rpt
            frmRel.Show(Me)
        Else
            MsgBox("O arquivo `rel2014Pagar.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
        End If

        frmAguarde.Close()
    End Sub

End Class
