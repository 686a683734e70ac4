' Exports the balance of one month as a BMP XML file. Processar first checks the configured ANEEL
' code and can rebuild the monthly balances and BMP through modLocal. It then checks that total
' debit equals total credit, reads the account rows, asks for a folder and writes one conta
' element per row while the progress bar advances. December is exported as period yyyy13. Load
' sets the month picker from the "ano_mes" setting and hides the comparison checkbox from users
' other than ids 0 and 999.
Imports ADODB
Imports Modulos.classMySQL
Imports Modulos.classPrincipal
Imports System.IO
Imports System.Text
Imports GemBox.Spreadsheet
Public Class frmExportacaoBMP
    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub Processar()
        Dim codigo_ANEEL As String = GetConfig("ANEEL.codigo", "9999", Nothing, "")
        Dim rs As New Recordset
        ' Builds the first day of the month by putting "01/" before MM/yyyy, and relies on the
        ' current culture reading the day first. For March 2024 this gives 01/03/2024, and dtFim
        ' is 31/03/2024.
        Dim dtInicio As Date = CDate("01/" & Format(dtpMesAno.Value, "MM/yyyy"))
        Dim dtFim As Date = dtInicio.AddMonths(1).AddDays(-1)
        ' The numeric period is yyyyMM, such as 202403, and December replaces it with yyyy13
        ' further on.
        Dim anoMes As Double = CDbl(Format(dtpMesAno.Value, "yyyyMM"))
        ' "9999" is the fallback passed to GetConfig, so getting it back is treated as an unset
        ' code.
        If codigo_ANEEL = "9999" Then
            MsgBox("É necessário configurar o código ANEEL antes de continuar." & vbNewLine & vbNewLine & "Ferramentas->Configurações e altere a propriedade `ANEEL.codigo`.", MsgBoxStyle.Exclamation, "Informação requerida.")
            Exit Sub
        End If

        If MsgBox("Processar os saldos do BMP antes da geração?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then
            modLocal.ProcessarSaldoMensal(CDbl(Format(dtpMesAno.Value, "yyyyMM")), pgb, "R", dtInicio, dtFim, False)
            modLocal.ProcessarBMP(CDbl(Format(dtpMesAno.Value, "yyyyMM")), pgb, "R")
            ' For December the last month named in "ano_mes" is processed again with the final
            ' flag True. Its BMP is then stored as period 13 of that setting's year.
            If Month(dtpMesAno.Value) = 12 Then
                'Nota-se que todos os valores são anuais e não apenas do mes em questão, debito/credito
                'incluem todos os meses até o apurado.
                modLocal.ProcessarSaldoMensal(CDbl(GetConfig("ano_mes", Nothing, Nothing, "")), pgb, "R", dtInicio, dtFim, True) 'Ultimo mês processado
                'Exportar como competência 13
                modLocal.ProcessarBMP(CDbl(Strings.Left(GetConfig("ano_mes", Nothing, Nothing, ""), 4) & "13"), pgb, "R")

                ' From here on only the export reads period 13, and it takes the year from the
                ' picker.
                anoMes = CDbl(Format(dtpMesAno.Value, "yyyy") & "13") 'Apenas a exportação
            End If
        Else
            'Exportar como competência 13?
            If Month(dtpMesAno.Value) = 12 Then anoMes = CDbl(Format(dtpMesAno.Value, "yyyy") & "13") 'Apenas a exportação
        End If

        'Verificar se o BMP está com deb/cred igual, caso exista diferença mostrar para o usuário verificar e abortar a exportação
        Dim sSQL As String = ""
        ' Grouping by tipo yields at most one row. When no grau 7 row exists, the balance check is
        ' skipped.
        sSQL = "select sum(debito) deb, sum(credito) cred from saldo_bmp where anomes=" & anoMes & " and tipo='R' and grau=7 group by tipo"
        If Consultar(sSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                ' Both sums are rounded to cents before comparing, so 100.004 and 100.001 both
                ' become 100.00 and pass.
                If Math.Round(rs.Fields("deb").Value, 2) <> Math.Round(rs.Fields("cred").Value, 2) Then
                    MsgBox("Existem diferenças entre débito/crédito:" & vbNewLine & vbNewLine & "Débito : " & Format(rs.Fields("deb").Value, "Standard") & vbNewLine & "Crédito: " & Format(rs.Fields("cred").Value, "Standard") & vbNewLine & vbNewLine & "Verifique antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
                    rs.Close()
                    Exit Sub
                End If
            End If
            rs.Close()
        End If

        ' Joins the chart of accounts held in the strBD_PlanoContas database. It keeps only
        ' accounts flagged bmp_fixo or bmp that have at least one non-zero amount, in
        ' conta_formatada order.
        sSQL = "select * " & _
        "from saldo_bmp bmp,`" & strBD_PlanoContas & "`.plano_contas pc where anomes=" & anoMes & _
        " AND pc.id=bmp.id_conta AND (saldo_anterior<>0 or debito<>0 OR credito<>0 OR saldo_atual<>0) AND bmp.tipo='R' " & _
        "AND (pc.bmp_fixo = 1 OR pc.bmp=1) order by conta_formatada"
        'If para comparar com a versão antiga
        If chkBMP2014.Checked Then
            ' The comparison table is read with the plain yyyyMM period, never with yyyy13.
            sSQL = "select * from saldo_bmp_antigo where anomes=" & Format(dtpMesAno.Value, "yyyyMM")
        End If
        If Consultar(sSQL, rs, True) Then
            ' An empty result stops the run before any folder is asked for or any file is created.
            If rs.RecordCount <= 0 Then
                MsgBox("O Balancete não foi processado na competência " & Format(dtpMesAno.Value, "MM/yyyy") & ", execute o processamento antes de continuar.", MsgBoxStyle.Information, "Atenção")
                Exit Sub
            End If
        End If
        Dim strFile As String = ""
        If fbd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then strFile = fbd.SelectedPath
        If strFile.Length <= 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
            Exit Sub
        End If
        ' Adds a backslash unless the path already ends with one. For example, C:\out with code
        ' 1234, sigla ABC and March 2024 gives C:\out\APLBMP1234_ABC_202403_A.xml.
        strFile = strFile & IIf(Strings.Right(strFile, 1) = "\", "", "\") & "APLBMP" & codigo_ANEEL & "_" & BuscarDadosEmpresa("sigla") & "_" & Format(dtpMesAno.Value, "yyyyMM") & "_A.xml"
        ' The writer opens in append mode, so an older file is deleted first to start the output
        ' empty.
        If File.Exists(strFile) Then File.Delete(strFile)
        Dim oFile As New System.IO.StreamWriter(strFile, True, System.Text.Encoding.Default)
        Dim strRecargaSeparada As String = ""

        pgb.Value = 0
        pgb.Minimum = 0
        ' One step per row, so the bar is full when the loop ends.
        pgb.Maximum = rs.RecordCount

        oFile.Write("<BMP>" & vbNewLine)
        oFile.Write("<agente>" & vbNewLine)
        oFile.Write("<codigo_empresa>" & codigo_ANEEL & "</codigo_empresa>" & vbNewLine)
        oFile.Write("<ano>" & Format(dtpMesAno.Value, "yyyy") & "</ano>" & vbNewLine)
        ' The header month comes from the picker, so a December export says 12 even though it
        ' reads rows of period 13.
        oFile.Write("<mes>" & Format(dtpMesAno.Value, "MM") & "</mes>" & vbNewLine)
        oFile.Write("</agente>" & vbNewLine)
        oFile.Write("<contas>" & vbNewLine)
        While Not rs.EOF
            oFile.Write("<conta>" & vbNewLine)
            ' Dots are stripped from the printed account, so 1.1.2 becomes 112.
            oFile.Write("<numero>" & Replace(rs.Fields("conta_impressao").Value.ToString, ".", "") & "</numero>" & vbNewLine)
            ' Format uses the current culture, which decides the decimal separator written to the
            ' XML.
            oFile.Write("<debito>" & Format(rs.Fields("debito").Value, "0.00") & "</debito>" & vbNewLine)
            oFile.Write("<credito>" & Format(rs.Fields("credito").Value, "0.00") & "</credito>" & vbNewLine)
            oFile.Write("<saldo>" & Format(rs.Fields("saldo_atual").Value, "0.00") & "</saldo>" & vbNewLine)
            oFile.Write("</conta>" & vbNewLine)
            oFile.Write(strRecargaSeparada)

            'Se estiver comparando com o contábil 2014, ignora esta checagem pois a recarga foi reguardada no sistema
            If Not chkBMP2014.Checked Then
                ' A row that was included only through bmp=1 gets bmp_fixo set to 1, so the
                ' account stays in later exports even if bmp is cleared.
                If rs.Fields("bmp_fixo").Value = 0 Then 'Segmento 1.6.? + motivo
                    sSQL = "update `" & strBD_PlanoContas & "`.plano_contas set "
                    sSQL &= "bmp_fixo=1"
                    sSQL &= " where id=" & rs.Fields("id_conta").Value
                    Executar(sSQL, True, True, 0)
                End If
            End If

            Me.pgb.Value += 1
            rs.MoveNext()
        End While
        oFile.Write("</contas>" & vbNewLine)
        oFile.Write("</BMP>")
        ' Closing the writer flushes the closing tags to disk.
        oFile.Close()
        rs.Close()

        MsgBox("Arquivo BMP " & strFile & " gerado com sucesso.", MsgBoxStyle.Information, "Concluído.")
    End Sub

    Private Sub btExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExportar.Click
        Processar()
    End Sub

    Private Sub frmExportacaoBMP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.Owner Is Nothing Then
            Me.Owner.BringToFront()
            ' The form is disposed only when it was shown with an owner.
            Me.Dispose()
        End If
    End Sub

    Private Sub frmExportacaoBMP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Expects "ano_mes" as yyyyMM. For example, 202403 becomes 01/03/2024.
        Me.dtpMesAno.Value = CDate("01/" & Mid(GetConfig("ano_mes", Nothing, Nothing, ""), 5, 2) & "/" & Mid(GetConfig("ano_mes", Nothing, Nothing, ""), 1, 4))

        If Not (usuario.id = 0 Or usuario.id = 999) Then chkBMP2014.Visible = False
    End Sub
End Class
