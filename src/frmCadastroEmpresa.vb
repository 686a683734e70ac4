Imports System.IO
Imports Modulos

''' <summary>
''' Cadastros > Empresa: a linha de `empresa` do banco da empresa atual (a que frmSelecionarRegional
''' lê com o logotipo, e BuscarDadosEmpresa para o SPED e o BMP). O banco tem uma linha só, que o
''' programa exige para entrar: aqui ela só é alterada.
''' </summary>
Public Class frmCadastroEmpresa

    ' O logotipo gravado ou o escolhido em btLogotipo (a coluna não pode ficar NULL).
    Private bytLogotipo As Byte()

    Private Sub frmCadastroEmpresa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the first row of empresa is read. If the query fails or finds no row, every field
        ' stays empty, and the empty txtCodigo then makes Salvar do nothing.
        Dim rs As ADODB.Recordset = classMySQL.ConsultarParametros("select * from empresa", True)
        If rs Is Nothing OrElse rs.EOF Then Exit Sub

        txtCodigo.Text = rs("id_empresa").Value
        ' Concatenating with "" turns a DBNull column into an empty string instead of failing on
        ' assignment to Text.
        txtRazaoSocial.Text = rs("razao_social").Value & ""
        txtSigla.Text = rs("sigla").Value & ""
        txtCNPJ.Text = rs("cnpj").Value & ""
        txtCidade.Text = rs("cidade").Value & ""
        txtUF.Text = rs("uf").Value & ""
        txtCodCidade.Text = rs("cod_cidade").Value & ""
        txtInscricaoEstadual.Text = rs("inscricao_estadual").Value & ""
        txtInscricaoMunicipal.Text = rs("inscricao_municipal").Value & ""
        txtNIRE.Text = rs("nire").Value & ""
        ' Sem data, a caixa fica desmarcada e grava NULL.
        dtpDataNIRE.Checked = Not IsDBNull(rs("data_arquivo_nire").Value)
        ' The date is assigned only when the column is not NULL, because a DBNull can't be put
        ' into the picker's Value.
        If dtpDataNIRE.Checked Then dtpDataNIRE.Value = rs("data_arquivo_nire").Value
        txtFone.Text = rs("fone").Value & ""
        ' With a NULL logo, bytLogotipo stays Nothing and the picture box stays empty.
        If Not IsDBNull(rs("logotipo").Value) Then MostrarLogotipo(rs("logotipo").Value)
    End Sub

    Private Sub MostrarLogotipo(ByVal bytImagem As Byte())
        ' Image.FromStream lê do stream enquanto a imagem existir: ele fica aberto.
        picLogotipo.Image = Image.FromStream(New MemoryStream(bytImagem))
        bytLogotipo = bytImagem
    End Sub

    Private Sub btLogotipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLogotipo.Click
        Dim dlg As New OpenFileDialog
        dlg.Title = "Logotipo da empresa"
        dlg.Filter = "Imagens (*.png;*.jpg;*.bmp;*.gif)|*.png;*.jpg;*.jpeg;*.bmp;*.gif|Todos os arquivos (*.*)|*.*"
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Try
            ' Any failure while reading or decoding the file lands in the Catch, which leaves both
            ' the picture and bytLogotipo as they were.
            MostrarLogotipo(File.ReadAllBytes(dlg.FileName))
        Catch ex As Exception
            MsgBox("O arquivo " & dlg.FileName & " não é uma imagem válida.", MsgBoxStyle.Exclamation, "Atenção")
        End Try
    End Sub

    Private Sub Salvar()
        ' Nothing is saved unless a company row was loaded.
        If txtCodigo.Text = "" Then Exit Sub

        ' TestarCampos returns a message naming the required fields that are missing, or an empty
        ' string when all three are filled.
        Dim strErro As String = classPrincipal.TestarCampos(txtRazaoSocial, txtSigla, txtCNPJ)
        If strErro.Length > 0 Then
            MsgBox(strErro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If
        ' The CNPJ must pass validaCnpj as well as being filled.
        If Not validaCnpj(txtCNPJ.Text) Then
            MsgBox("CNPJ inválido!", MsgBoxStyle.Exclamation, "Atenção")
            txtCNPJ.Focus()
            Exit Sub
        End If

        Dim strSQL As String = "update empresa set razao_social=?,sigla=?,cnpj=?,cidade=?,uf=?,cod_cidade=?," &
            "inscricao_estadual=?,inscricao_municipal=?,nire=?,data_arquivo_nire=?,fone=?,logotipo=? where id_empresa=?"
        ' The arguments follow the order of the placeholders, with the id last for the WHERE
        ' clause. An unchecked NIRE date sends Nothing, which is stored as NULL. A result of zero
        ' or more counts as success; a negative result shows no message.
        If classMySQL.ExecutarParametros(strSQL, True, txtRazaoSocial.Text, txtSigla.Text, Trim(txtCNPJ.Text), txtCidade.Text,
                                         txtUF.Text, txtCodCidade.Text, txtInscricaoEstadual.Text, txtInscricaoMunicipal.Text,
                                         txtNIRE.Text, IIf(dtpDataNIRE.Checked, dtpDataNIRE.Value.Date, Nothing), txtFone.Text,
                                         bytLogotipo, CInt(txtCodigo.Text)) >= 0 Then
            MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information, "Salvo.")
        End If
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        Salvar()
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub frmCadastroEmpresa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmCadastroEmpresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Close()
        ElseIf e.KeyCode = Keys.S And e.Control Then
            e.SuppressKeyPress = True
            Salvar()
        End If
    End Sub

End Class
