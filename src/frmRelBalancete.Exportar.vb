' Exports a month's account listing from the database to an .xlsx workbook built with
' GemBox.Spreadsheet, and drives the form's account-filter controls. Both export routines take the
' same path: ask for a folder, build a SQL select from the form's check boxes and radio buttons,
' write a title block and a header row, add one sheet row per record, then save under a
' timestamped name in that folder. ExportarSaldos puts three balance columns side by side from
' tmp_bmp_saldo after calling ProcessarRelSaldos. Exportar shows one balance type from saldo_bmp,
' with debit and credit totals. The account filter (a numeric range from two masked boxes, or the
' accounts listed in lvConta) is set up by the handlers at the end of the file.
Imports ADODB
Imports GemBox.Spreadsheet
Imports Modulos

Partial Public Class frmRelBalancete
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a workbook with one row per account, holding the regulatory, societary and fiscal
    ''' balances for the chosen month side by side. Any return before the save leaves no file
    ''' behind.
    ''' </summary>
    Private Sub ExportarSaldos()
        Dim strAux As String = ""
        Dim strArquivo As String = ""

        ' Only a confirmed dialog gives the folder, so a cancel leaves the path empty even though
        ' the dialog keeps the last chosen folder between calls.
        If fbd.ShowDialog(Me) = DialogResult.OK Then strArquivo = fbd.SelectedPath


        Dim SQL As String
        Dim SQLConta As String = ""
        Dim SQLGrau As String = ""
        Dim rst As Recordset
        Dim l As Double
        Dim debito As Double
        Dim credito As Double
        Dim titulo As String

        If strArquivo.Length <= 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", vbExclamation + vbOKOnly, "Atenção!")
            Exit Sub
        End If
        SQL = ""
        strAux = "_SALDOSRFS_"
        ' Called before the query is built and run, so whatever it prepares is in place before
        ' tmp_bmp_saldo is read for the month.
        ProcessarRelSaldos()
        SQL = ""

        SQL = "select * from tmp_bmp_saldo where "
        ' anomes is compared as a bare number made from year and month (yyyyMM). The tipo test
        ' accepts the three balance types shown in columns C to E.
        SQL &= "`anomes`=" & Format(dtpMesAno.Value, "yyyyMM") & " AND (`tipo`='F' or `tipo`='R' or `tipo`='S') "

        ' Unless zero balances were asked for, a row must carry some non-zero balance or have its
        ' imprimir flag set to 1.
        If Not chkSaldoZero.Checked Then SQLConta &= " and (`saldo_reg`<>0 or `saldo_fisc`<>0 or `saldo_soc`<>0 or imprimir=1)"

        ' Builds the list of account degrees from the check boxes. Each box adds its digit and a
        ' comma, except degree 7, which adds no comma. For example, boxes 1 and 3 give " and  grau
        ' IN (1,3," and the trailing comma is cut below.
        SQLGrau &= " and  grau IN ("
        If chkGrau1.Checked Then SQLGrau &= "1,"
        If chkGrau2.Checked Then SQLGrau &= "2,"
        If chkGrau3.Checked Then SQLGrau &= "3,"
        If chkGrau4.Checked Then SQLGrau &= "4,"
        If chkGrau5.Checked Then SQLGrau &= "5,"
        If chkGrau6.Checked Then SQLGrau &= "6,"
        If chkGrau7.Checked Then SQLGrau &= "7"
        If Microsoft.VisualBasic.Right(SQLGrau, 1) = "," Then
            SQLGrau = Microsoft.VisualBasic.Left(SQLGrau, SQLGrau.Length - 1)
        End If
        ' If no box was ticked, the clause still ends in "(" and the export stops before any query
        ' runs.
        If Microsoft.VisualBasic.Right(SQLGrau, 1) = "(" Then
            MsgBox("Selecione ao menos um grau de conta!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        SQLGrau &= ")"

        If chkConta.Checked Then
            If rbFaixa.Checked Then
                ' While the mask excludes literals, Text returns only the typed characters, so the
                ' bounds compare as plain numbers. The stored account, with its dots removed, is
                ' cast the same way. The mask is restored right after, so the boxes show their
                ' separators again.
                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals


                If txtContaInicial.Text.Length > 0 Then SQLConta &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & Replace(txtContaInicial.Text, ".", "")

                If txtContaFinal.Text.Length > 0 Then SQLConta &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & Replace(txtContaFinal.Text, ".", "")

                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals
            Else
                ' For each listed account code, every prefix level is added to the IN list, so the
                ' parent accounts come out too. For example, "1.2.3" adds '1', '1.2' and '1.2.3'.
                ' Quotes inside codes are doubled. A prefix shared by two accounts appears twice,
                ' which IN accepts.
                If lvConta.Items.Count > 0 Then
                    SQLConta &= " AND `conta_impressao` IN ("
                    Dim arrCodigo() As String
                    For Each item As ListViewItem In lvConta.Items
                        Dim strConta As String = ""

                        arrCodigo = Split(item.SubItems(1).Text, ".")
                        For Each cnt As String In arrCodigo
                            strConta &= cnt & "."
                            SQLConta &= "'" & Replace(Microsoft.VisualBasic.Left(strConta, strConta.Length - 1), "'", "''") & "', "
                        Next
                    Next
                    ' Removes the final ", " (two characters) left by the loop.
                    SQLConta = Microsoft.VisualBasic.Left(SQLConta, SQLConta.Length - 2)
                    SQLConta &= ")"
                End If
            End If
        End If

        ' The optional account clause goes before the degree clause. Both start with "and", so the
        ' order only affects the text.
        SQL &= SQLConta & SQLGrau

        SQL &= " ORDER BY conta_formatada"

        rst = New Recordset

        ' l is the last row number written so far. The header sits on sheet row 4, so the first
        ' record goes on row 5.
        l = 4
        debito = 0
        credito = 0
        titulo = "BALANCETE REG/SOC/FISCAL "

        titulo &= "MENSAL - " & Format(dtpMesAno.Value, "MM/yyyy")

        ' Adds a backslash only if the chosen folder lacks one. The name joins the report month,
        ' the upper-cased company name, the current date and time to the second, and strAux. For
        ' example: <folder>\Balancete_MMyyyy_NAME_yyyyMMdd_HHmmss_SALDOSRFS_.xlsx.
        strArquivo &= (IIf(Microsoft.VisualBasic.Right(strArquivo, 1) = "\", "", "\")) & "Balancete_" & Format(dtpMesAno.Value, "MMyyyy") & "_" & UCase(classPrincipal.strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & strAux & ".xlsx"

        Dim ws As New ExcelFile

        ws.Worksheets.Add("MESANO_" & Format(dtpMesAno.Value, "MMyyyy"))
        ' The title rows span the five data columns A to E.
        ws.Worksheets(0).Cells.GetSubrange("A1", "E1").Merged = True
        ws.Worksheets(0).Cells.GetSubrange("A2", "E2").Merged = True

        ws.Worksheets(0).Cells("A1").Style.Font.Size = 250
        ws.Worksheets(0).Cells("A1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("A1").Value = BuscarDadosEmpresa("razao_social")

        ws.Worksheets(0).Cells("A2").Style.Font.Size = 15 * 20
        ws.Worksheets(0).Cells("A2").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("A2").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("A2").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("A2").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("A2").Value = titulo

        ' Header row 4 is styled as white bold text on a black fill, cell by cell across A to E.
        ws.Worksheets(0).Cells("A4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("A4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("A4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("A4").Style.Font.Color = Color.White

        ws.Worksheets(0).Cells("B4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("B4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("B4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("B4").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("C4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("C4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("C4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("C4").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("D4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("D4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("D4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("D4").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("E4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("E4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("E4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("E4").Style.Font.Color = Color.White


        ws.Worksheets(0).Cells("A4").Value = "CONTA CONTÁBIL"
        ws.Worksheets(0).Cells("B4").Value = "CONTA CONTÁBIL"
        ws.Worksheets(0).Cells("C4").Value = "SALDO REG"
        ws.Worksheets(0).Cells("D4").Value = "SALDO SOC"
        ws.Worksheets(0).Cells("E4").Value = "SALDO FIC"

        ' Column B gets the widest setting because it holds the account description. The three
        ' balance columns share one width.
        ws.Worksheets(0).Columns(0).Width = 6000
        ws.Worksheets(0).Columns(1).Width = 15000

        ws.Worksheets(0).Columns(2).Width = 3900
        ws.Worksheets(0).Columns(3).Width = 3900
        ws.Worksheets(0).Columns(4).Width = 3900
        ' If the query fails, the loop is skipped and the file is still saved, holding only the
        ' title and header.
        If classMySQL.Consultar(SQL, rst, True) Then
            Do While Not rst.EOF
                ' Rows() is zero-based while "A" & l is one-based. So Rows(l), set before l is
                ' increased, is the same sheet row that the cells below fill. With l = 4, Rows(4)
                ' and "A5" are both sheet row 5. Degrees below 6 are set in bold.
                If rst.Fields("grau").Value < 6 Then
                    ws.Worksheets(0).Rows(l).Style.Font.Weight = ExcelFont.BoldWeight
                End If
                l += 1

                ws.Worksheets(0).Cells("A" & l).Value = rst.Fields("conta_impressao").Value
                ws.Worksheets(0).Cells("B" & l).Value = rst.Fields("descricao_conta").Value

                ws.Worksheets(0).Cells("C" & l).Value = rst.Fields("saldo_reg").Value
                ws.Worksheets(0).Cells("C" & l).Style.NumberFormat = "#,##0.00"
                ws.Worksheets(0).Cells("D" & l).Value = rst.Fields("saldo_soc").Value
                ws.Worksheets(0).Cells("D" & l).Style.NumberFormat = "#,##0.00"
                ws.Worksheets(0).Cells("E" & l).Value = rst.Fields("saldo_fisc").Value
                ws.Worksheets(0).Cells("E" & l).Style.NumberFormat = "#,##0.00"

                rst.MoveNext()
            Loop

            l += 1
        End If

        ' Any save error, such as a file that is locked or a folder that cannot be written to,
        ' only shows a message. No file is created then.
        Try
            ws.SaveXlsx(strArquivo)

            MsgBox("Arquivo " & strArquivo & " exportado com sucesso.", vbInformation + vbOKOnly, "Exportado")
        Catch ex As Exception
            MsgBox("Erro ao exportar o arquivo " & strArquivo & ".", vbExclamation + vbOKOnly, "Atenção")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a workbook for one balance type, chosen by the radio buttons. It shows the opening
    ''' balance, debit, credit and closing balance per account, plus a totals row.
    ''' </summary>
    Private Sub Exportar()
        Dim strAux As String = ""
        Dim strArquivo As String = ""

        If fbd.ShowDialog(Me) = DialogResult.OK Then strArquivo = fbd.SelectedPath


        Dim SQL As String
        Dim rst As Recordset
        Dim l As Double
        Dim debito As Double
        Dim credito As Double
        Dim titulo As String
        If strArquivo.Length <= 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", vbExclamation + vbOKOnly, "Atenção!")
            Exit Sub
        End If

        ' With chkSemEncerramento ticked, the month is replaced by the year followed by 13, so a
        ' period code of that form is read instead of the picked month.
        SQL = "select * from saldo_bmp where anomes=" & IIf(Not chkSemEncerramento.Checked, Format(dtpMesAno.Value, "yyyyMM"), Year(dtpMesAno.Value) & "13")
        ' Zero rows are dropped unless one of the four amounts is non-zero or imprimir is 1.
        If Not chkSaldoZero.Checked Then SQL &= " and (saldo_anterior<>0 or debito<>0 or credito<>0 or saldo_atual<>0 or imprimir=1)"
        ' The radio button picks both the tipo filter and the suffix in the file name. If none of
        ' the three named buttons is checked, tipo '2' is used.
        If rbRegulatorio.Checked Then
            SQL &= " and tipo='R'"
            strAux = "_REGULATORIO_"
        ElseIf rbFiscal.Checked Then
            SQL &= " and tipo='F'"
            strAux = "_FISCAL_"
        ElseIf rbSocietario.Checked Then
            SQL &= " and tipo='S'"
            strAux = "_SOCIETARIO_"
        Else
            SQL &= " and tipo='2'"
            strAux = "_FISCAL2_"
        End If

        If chkConta.Checked Then
            If rbFaixa.Checked Then
                txtContaInicial.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

                ' Same range handling as in ExportarSaldos: the digits only, compared with the
                ' dotless stored account cast to an unsigned number.
                If txtContaInicial.Text.Length > 0 Then SQL &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)>=" & Replace(txtContaInicial.Text, ".", "")
                If txtContaFinal.Text.Length > 0 Then SQL &= " and CAST(REPLACE(conta_formatada,'.','') AS UNSIGNED)<=" & Replace(txtContaFinal.Text, ".", "")

                txtContaInicial.TextMaskFormat = MaskFormat.IncludeLiterals
                txtContaFinal.TextMaskFormat = MaskFormat.IncludeLiterals
            Else
                ' Here the list filters on the first subitem as an id_conta value, without quotes
                ' and without the parent prefixes. The last comma is cut after the loop.
                If lvConta.Items.Count > 0 Then
                    SQL &= " and id_conta IN("
                    For Each item As ListViewItem In lvConta.Items()
                        SQL &= item.SubItems(0).Text & ","
                    Next
                    SQL = Microsoft.VisualBasic.Left(SQL, SQL.Length - 1)
                    SQL &= ")"
                End If
            End If
        End If

        SQL &= " ORDER BY conta_formatada"

        rst = New Recordset

        l = 4
        debito = 0
        credito = 0
        ' In the tipo '2' case no radio adds a word, so the title goes straight from "BALANCETE"
        ' to "MENSAL ANALÍTICO".
        titulo = "BALANCETE "
        If rbFiscal.Checked Then
            titulo &= "FISCAL "
        End If
        If rbRegulatorio.Checked Then
            titulo &= "REGULATÓRIO "
        End If
        If rbSocietario.Checked Then
            titulo &= "SOCIETÁRIO "
        End If
        titulo &= "MENSAL ANALÍTICO - " & Format(dtpMesAno.Value, "MM/yyyy")

        strArquivo &= (IIf(Microsoft.VisualBasic.Right(strArquivo, 1) = "\", "", "\")) & "Balancete_" & Format(dtpMesAno.Value, "MMyyyy") & "_" & UCase(classPrincipal.strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & strAux & ".xlsx"

        Dim ws As New ExcelFile

        ws.Worksheets.Add("MESANO_" & Format(dtpMesAno.Value, "MMyyyy"))
        ' Six data columns (A to F), so the title cells are merged one column wider than in
        ' ExportarSaldos.
        ws.Worksheets(0).Cells.GetSubrange("A1", "F1").Merged = True
        ws.Worksheets(0).Cells.GetSubrange("A2", "F2").Merged = True

        ws.Worksheets(0).Cells("A1").Style.Font.Size = 250
        ws.Worksheets(0).Cells("A1").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("A1").Value = BuscarDadosEmpresa("razao_social")

        ws.Worksheets(0).Cells("A2").Style.Font.Size = 15 * 20
        ws.Worksheets(0).Cells("A2").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("A2").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("A2").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("A2").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("A2").Value = titulo


        ws.Worksheets(0).Cells("A4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("A4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("A4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("A4").Style.Font.Color = Color.White

        ws.Worksheets(0).Cells("B4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("B4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("B4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("B4").Style.Font.Color = Color.White

        ws.Worksheets(0).Cells("C4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("C4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("C4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("C4").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("D4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("D4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("D4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("D4").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("E4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("E4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("E4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("E4").Style.Font.Color = Color.White
        ws.Worksheets(0).Cells("F4").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
        ws.Worksheets(0).Cells("F4").Style.Font.Weight = ExcelFont.BoldWeight
        ws.Worksheets(0).Cells("F4").Style.FillPattern.SetSolid(Color.Black)
        ws.Worksheets(0).Cells("F4").Style.Font.Color = Color.White

        ws.Worksheets(0).Cells("A4").Value = "CONTA CONTÁBIL"
        ws.Worksheets(0).Cells("B4").Value = "CONTA CONTÁBIL"
        ws.Worksheets(0).Cells("C4").Value = "SALDO ANTERIOR"
        ws.Worksheets(0).Cells("D4").Value = "DÉBITO"
        ws.Worksheets(0).Cells("E4").Value = "CRÉDITO"
        ws.Worksheets(0).Cells("F4").Value = "SALDO ATUAL"

        ws.Worksheets(0).Columns(0).Width = 6000
        ws.Worksheets(0).Columns(1).Width = 15000

        ws.Worksheets(0).Columns(2).Width = 3900
        ws.Worksheets(0).Columns(3).Width = 3900
        ws.Worksheets(0).Columns(4).Width = 3900
        ws.Worksheets(0).Columns(5).Width = 3900
        ' The same zero-based row and one-based cell pairing as in ExportarSaldos keeps the bold
        ' style on the row whose cells follow.
        If classMySQL.Consultar(SQL, rst, True) Then
            Do While Not rst.EOF
                If rst.Fields("grau").Value < 6 Then
                    ws.Worksheets(0).Rows(l).Style.Font.Weight = ExcelFont.BoldWeight
                End If
                l += 1

                ws.Worksheets(0).Cells("A" & l).Value = rst.Fields("conta_impressao").Value
                ws.Worksheets(0).Cells("B" & l).Value = rst.Fields("descricao_conta").Value

                ws.Worksheets(0).Cells("C" & l).Value = rst.Fields("saldo_anterior").Value
                ws.Worksheets(0).Cells("C" & l).Style.NumberFormat = "#,##0.00"
                ws.Worksheets(0).Cells("D" & l).Value = rst.Fields("debito").Value
                ws.Worksheets(0).Cells("D" & l).Style.NumberFormat = "#,##0.00"
                ws.Worksheets(0).Cells("E" & l).Value = rst.Fields("credito").Value
                ws.Worksheets(0).Cells("E" & l).Style.NumberFormat = "#,##0.00"
                ws.Worksheets(0).Cells("F" & l).Value = rst.Fields("saldo_atual").Value
                ws.Worksheets(0).Cells("F" & l).Style.NumberFormat = "#,##0.00"

                ' Only degree-7 rows are added to the totals. The higher-degree rows are left out
                ' of the sums, even though all degrees are listed on the sheet.
                If rst.Fields("grau").Value = 7 Then
                    debito = debito + rst.Fields("debito").Value
                    credito = credito + rst.Fields("credito").Value
                End If

                rst.MoveNext()
            Loop

            ' The totals go on the row after the last record, under the debit and credit columns.
            ' If no record was read, they land on row 5 as zeros.
            l += 1
            ws.Worksheets(0).Cells("D" & l).Style.Font.Weight = ExcelFont.BoldWeight
            ws.Worksheets(0).Cells("D" & l).Value = debito
            ws.Worksheets(0).Cells("D" & l).Style.NumberFormat = "#,##0.00"

            ws.Worksheets(0).Cells("E" & l).Style.Font.Weight = ExcelFont.BoldWeight
            ws.Worksheets(0).Cells("E" & l).Value = credito
            ws.Worksheets(0).Cells("E" & l).Style.NumberFormat = "#,##0.00"

        End If

        Try
            ws.SaveXlsx(strArquivo)

            MsgBox("Arquivo " & strArquivo & " exportado com sucesso.", vbInformation + vbOKOnly, "Exportado")
        Catch ex As Exception
            MsgBox("Erro ao exportar o arquivo " & strArquivo & ".", vbExclamation + vbOKOnly, "Atenção")
        End Try
    End Sub


    ''' <summary>
    ''' Enables the account group only while the filter is on. Focus goes to the range start box or
    ''' to the single-account box, depending on the chosen mode, with its text selected for typing
    ''' over.
    ''' </summary>
    Private Sub chkConta_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConta.CheckStateChanged
        If chkConta.Checked Then
            grpConta.Enabled = True
            If rbFaixa.Checked Then
                txtContaInicial.Select()
                txtContaInicial.SelectAll()
            Else
                txtConta.Select()
                txtConta.SelectAll()
            End If
        Else
            grpConta.Enabled = False
        End If
    End Sub
    Private Sub btLimparContaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaInicial.Click

        txtContaInicial.Text = ""

    End Sub

    Private Sub btLimparContaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparContaFinal.Click

        txtContaFinal.Text = ""

    End Sub

    ''' <summary>
    ''' Clears the account entry together with its code and description, so no stale pair remains.
    ''' </summary>
    Private Sub btLimparConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparConta.Click
        txtConta.Text = ""
        txtCodigoConta.Text = ""
        txtDescricao.Text = ""
    End Sub

    ''' <summary>
    ''' One handler serves both range boxes. The sender is used late-bound so that each box selects
    ''' its own text.
    ''' </summary>
    Private Sub txtContaInicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtContaFinal.GotFocus, txtContaInicial.GotFocus
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Enter completes a range from the digits typed. For example, "123" gives a start of 123
    ''' padded to 15 digits with zeros and an end padded to 15 digits with nines, covering every
    ''' account under that prefix. Input already 15 or more digits long is left unpadded.
    ''' </summary>
    Private Sub txtContaInicial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaInicial.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Stops the Enter key from reaching the masked box after the range has been filled
                ' in.
                e.SuppressKeyPress = True
                Dim strcnt As String

                strcnt = classPrincipal.GetNumericFromString(txtContaInicial.Text)
                txtContaInicial.Text = strcnt.PadRight(15, "0")
                txtContaFinal.Text = strcnt.PadRight(15, "9")
                txtContaFinal.Select()
            ' F3 opens the start-account search, as the button next to the box does.
            Case Keys.F3
                btPesqContaInicial.PerformClick()
        End Select
    End Sub

End Class
