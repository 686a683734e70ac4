Imports System.IO
Imports System.Text
Imports Modulos


Partial Public Class frmExportacaoSPEDContab
    Inherits System.Windows.Forms.Form

    'variaveis para contar a  quantidade de line

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted MySQL literal;
    ''' appending "" turns Nothing into an empty string. Example: O'Neil becomes O''Neil, and a\b
    ''' becomes a\\b.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As Object) As String
        EscaparSql = Replace(Replace(valor & "", "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' If the account is not in the chart, inserts a placeholder "OUTRAS" row for it and sets
    ''' pErrosI050, which ValidaBlocos("I050") checks after the file is written.
    ''' </summary>
    Private Sub VerificaContaSuperior(ByVal pConta As String)
        Dim lstrSql As String = ""
        Dim pRsSped As New ADODB.Recordset
        Dim pGrau As Integer

        lstrSql = " SELECT * FROM `" & strBD_PlanoContas & "`.plano_contas" & _
                  " cr WHERE conta = '" & EscaparSql(pConta) & "'"

        classMySQL.Consultar(lstrSql, pRsSped)
        ' Only a missing account is inserted, so an existing row is never changed.
        If pRsSped.RecordCount = 0 Then
            pGrau = RetornaGrauConta(pConta)

            pErrosI050 = True


            '===============================================================================
            'Gerar Arquivo I050
            lstrSql = "INSERT INTO `" & strBD_PlanoContas & "`.plano_contas "
            lstrSql = lstrSql & "SET conta = '" & EscaparSql(pConta) & "', "
            lstrSql = lstrSql & "conta_impressao='" & EscaparSql(RemoveZeroConta(pConta)) & "',"
            lstrSql = lstrSql & " descricao = 'OUTRAS', "
            lstrSql = lstrSql & " grau =" & pGrau & ", "


            ' Grade 7 is the only grade stored as analytic ('A'); every other grade is synthetic
            ' ('S').
            If pGrau = 7 Then
                lstrSql = lstrSql & " tipo='A',"
            Else
                lstrSql = lstrSql & " tipo='S',"
            End If
            lstrSql = lstrSql & "regulatoria=1,"
            lstrSql = lstrSql & "societaria=0,"
            lstrSql = lstrSql & "retificadora=0,"
            lstrSql = lstrSql & "fiscal=0,"
            lstrSql = lstrSql & "fiscal2=0,"
            lstrSql = lstrSql & "bmp=0,"
            lstrSql = lstrSql & "bmp_fixo=0,"
            lstrSql = lstrSql & "ativo=1,"
            lstrSql = lstrSql & "id_usuario=" & classPrincipal.usuario.id & ","
            lstrSql = lstrSql & "data_hora_usuario='" & Format(classPrincipal.GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"
            ' Only grades 5 and up are marked as company accounts. They are tied to the current
            ' company only when blnPlanoUnico is False.
            If pGrau >= 5 Then
                lstrSql = lstrSql & ",conta_empresa=1"
                If Not blnPlanoUnico Then
                    lstrSql = lstrSql & ", id_empresa=" & intIdEmpresa
                End If
            End If
            classMySQL.Executar(lstrSql)
        End If
        ' Closed on both paths, whether or not a row was inserted.
        pRsSped.Close()
    End Sub
    ''' <summary>
    ''' Only warns; nothing is written. The message appears only for analytic accounts ("A") with an
    ''' empty revenue account.
    ''' </summary>
    Private Sub VerificaContaReceita(ByVal pConta As String, _
                                     ByVal pContaReceita As String, _
                                     ByVal pTipo As String)

        If pTipo = "A" And pContaReceita = "" Then
            MsgBox("Registro não encontrado no ctb_cadastro_cd:" & vbNewLine & vbNewLine & _
             "Conta: " & pConta & vbNewLine & _
             "Conta Receita: " & pContaReceita & vbNewLine & _
             "Tipo: " & pTipo, MsgBoxStyle.Exclamation, "Atenção")
        End If
    End Sub


    Private Sub frmExportacaoSPEDContab_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbTipoArquivo.SelectedIndex = 0
        cmbApuracao.SelectedIndex = 0
        ' CDate parses with the current culture, so these strings assume day/month order. The
        ' default period is the whole previous calendar year.
        dtpDataInicial.Value = CDate("01/01/" & Now.Year - 1)
        dtpDataFinal.Value = CDate("31/12/" & Now.Year - 1)

        txtNomeDiretor.Text = classPrincipal.GetConfig("empresa.Diretor.nome")
        txtCpfDiretor.Text = classPrincipal.GetConfig("empresa.Diretor.cpf")
        txtNomeContador.Text = classPrincipal.GetConfig("empresa.Contador.nome")
        txtCpfContador.Text = classPrincipal.GetConfig("empresa.Contador.cpf")
        txtCrcContador.Text = classPrincipal.GetConfig("empresa.Contador.crc")
        txtEmail.Text = classPrincipal.GetConfig("empresa.Contador.email")
        dtpValidadeCRC.Value = classPrincipal.GetConfig("empresa.Contador.validadeCRC", Now)
        txtNrControle.Text = classPrincipal.GetConfig("empresa.Contador.NrControle", "")

        LocalizarContasFCont()


        ' Index 0 set earlier is overwritten here, so the form opens with the second file type
        ' selected.
        cbTipoArquivo.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Lists the FCONT accounts stored for the current database. The list is cleared first so a
    ''' reload does not duplicate items.
    ''' </summary>
    Private Sub LocalizarContasFCont()
        Dim lstrSql As String
        Dim pRs As New ADODB.Recordset
        Dim pLiItem As New ListViewItem

        lstrSql = "select * from temp_conta_fcont where banco_antigo='" & EscaparSql(classPrincipal.strBancoDados) & "'"

        lvConta.Items.Clear()
        If classMySQL.Consultar(lstrSql, pRs) Then
            If pRs.RecordCount > 0 Then
                Do While Not pRs.EOF
                    pLiItem = lvConta.Items.Add(pRs.Fields("conta").Value.ToString())
                    pLiItem.SubItems.Add(pRs.Fields("tipo").Value.ToString())
                    pRs.MoveNext()
                Loop
            End If
        End If

    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts the folder dialog at the last folder saved in the registry, then stores the new
    ''' choice there. Returns False when the dialog is cancelled or the path is empty.
    ''' </summary>
    Private Function InformaCaminhoArquivo() As Boolean
        InformaCaminhoArquivo = True

        Dim strCaminhoArquivo As Object

        'caminho padrao onde será salvo o arquivo
        strCaminhoArquivo = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\WELDAVIK", "CaminhoArquivo", "")

        If strCaminhoArquivo <> "" Then
            sfd.SelectedPath = strCaminhoArquivo
        End If

        ' Name is the file type plus the server date, e.g. FCONT_yyyyMMdd.txt. A second run on the
        ' same day with the same type overwrites the file, because the writer opens with append
        ' set to False.
        nomeArquivo = pTipoArquivo & "_" & Format(classPrincipal.GetDataHoraMySQL(), "yyyyMMdd") & ".txt"

        If sfd.ShowDialog() <> DialogResult.OK Then Return False
        caminhoArquivo = sfd.SelectedPath

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\WELDAVIK", "CaminhoArquivo", caminhoArquivo)

        If caminhoArquivo = "" Then
            InformaCaminhoArquivo = False
        End If
    End Function

    ''' <summary>
    ''' Keeps a per-record-type line count in tmp_registro: inserts 1 the first time an id is seen,
    ''' otherwise adds 1. The id column holds at most 5 characters.
    ''' </summary>
    Private Sub AdicionaLinhaRegistro(ByVal registro As Object)
        Dim lstrSql As String = ""
        Dim rs As New ADODB.Recordset

        lstrSql = lstrSql & "SELECT id"
        lstrSql = lstrSql & " FROM tmp_registro"
        lstrSql = lstrSql & " WHERE id = '" & EscaparSql(registro) & "'"

        classMySQL.Consultar(lstrSql, rs)
        If rs.RecordCount > 0 Then
            lstrSql = "UPDATE tmp_registro SET "
            lstrSql = lstrSql & "qtdade = (qtdade + 1)"
            lstrSql = lstrSql & " WHERE id = '" & EscaparSql(registro) & "'"
        Else
            lstrSql = "INSERT INTO tmp_registro SET "
            lstrSql = lstrSql & "id = '" & EscaparSql(registro) & "', "
            lstrSql = lstrSql & " qtdade = 1"
        End If
        classMySQL.Executar(lstrSql)
    End Sub


    ''' <summary>
    ''' The pattern has no grouping, so the only '.' that can appear is the decimal separator, and
    ''' that depends on the current culture. Where it is '.', 1234.5 gives "1234.50" and then
    ''' "123450".
    ''' </summary>
    Public Function FormatValorSped(ByVal dblValor As Double) As String
        FormatValorSped = Replace$(Format(dblValor, "###########0.00"), ".", "")
    End Function

    Private Sub btProcessar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcessar.Click
        Dim ano As String
        Dim nAno As Double

        ano = Format(CDate(dtpDataInicial.Text), "yyyy")
        pTipoArquivo = cbTipoArquivo.Text

        ' The layout version is keyed on the year after the start date: a period starting in 2015
        ' gives 2016 and "4.00". Start years outside 2012–2016 leave pVersaoArquivo as it was.
        nAno = CDbl(ano) + 1
        Select Case nAno
            Case 2017
                pVersaoArquivo = "5.00"
            Case 2016
                pVersaoArquivo = "4.00"
            Case 2015
                pVersaoArquivo = "3.00"
            Case 2014
                pVersaoArquivo = "2.00"
            Case 2013
                pVersaoArquivo = "1.00"
        End Select

        'Salvar dados do diretor e contador
        classPrincipal.SetConfig("empresa.Diretor.nome", "String", txtNomeDiretor.Text)
        classPrincipal.SetConfig("empresa.Diretor.cpf", "String", txtCpfDiretor.Text)
        classPrincipal.SetConfig("empresa.Contador.nome", "String", txtNomeContador.Text)
        classPrincipal.SetConfig("empresa.Contador.cpf", "String", txtCpfContador.Text)
        classPrincipal.SetConfig("empresa.Contador.crc", "String", txtCrcContador.Text)
        classPrincipal.SetConfig("empresa.Contador.email", "String", txtEmail.Text)
        classPrincipal.SetConfig("empresa.Contador.validadeCRC", "String", dtpValidadeCRC.Value)
        classPrincipal.SetConfig("empresa.Contador.NrControle", "String", txtNrControle.Text)

        GerarArquivo()


    End Sub


    Private Sub GerarArquivo()
        Dim lstrSql As String = ""

        ' Counters and error flags are fields, so each run must reset them or a second run would
        ' carry over the totals and warnings of the first.
        pintQtdlinhasBloco0 = 0
        pintQtdlinhasBlocoI = 0
        pintQtdlinhasBlocoJ = 0
        pintQtdlinhasBlocoM = 0
        pintQtdlinhasBloco9 = 0

        pErrosI050 = False
        pErrosI051 = False


        'Caso não informar o caminho do arquivo nao gerar o arquivo
        If InformaCaminhoArquivo() = False Then
            Exit Sub
        End If

        ' A temporary table lives for the whole connection, and IF NOT EXISTS keeps any earlier
        ' copy. The DELETE clears the counts left by a previous run.
        lstrSql = "CREATE TEMPORARY TABLE IF NOT EXISTS `tmp_registro` ("
        lstrSql = lstrSql & " `id` varchar(5) NOT NULL,"
        lstrSql = lstrSql & " `qtdade` int(11) NOT NULL)"
        classMySQL.Executar(lstrSql)

        lstrSql = "DELETE FROM tmp_registro"
        classMySQL.Executar(lstrSql)


        ' Encoding.Unicode writes UTF-16 little-endian with a byte order mark.
        arquivo = New System.IO.StreamWriter(caminhoArquivo & "\" & nomeArquivo, False, System.Text.Encoding.Unicode)

        ' Blocks are written in file order 0, I, J, M, 9. Each block appends its record counts to
        ' tmp_registro as it goes.
        Bloco0()
        BlocoI()
        BlocoJ()
        BlocoM()
        Bloco9()


        ' The writer must be closed before GravarConfigArquivo opens the same path to fill in
        ' [QTDE_TOTAL_LINHA].
        arquivo.Close()

        'Grava Quantidade de Linhas no Arquivo
        GravarConfigArquivo("[QTDE_TOTAL_LINHA]", RetornaQtdLinhaRegistro(""), caminhoArquivo & "\" & nomeArquivo)

        ' Runs after the file is complete, using the flags set while the blocks were written.
        ValidaBlocos("I050")
        ValidaBlocos("I051")

        MsgBox("Fim do processamento. " & vbNewLine & vbNewLine & _
               "Arquivo Gerado: " & caminhoArquivo & "\" & nomeArquivo, MsgBoxStyle.Information, classPrincipal.pstrSistema)

    End Sub

    Private Sub Bloco0()
        'REGISTRO 0000: ABERTURA DO ARQUIVO DIGITAL E IDENTIFICAÇÃO DA ENTIDADE
        lstrLayout = "|0000"

        'REG REG Texto FIXO contendo “0000”
        'COD_VER	N	-	2	0	Código da versão do leiaute conforme a tabela indicada no Ato Declaratório
        'COD_FIN	N	-	1	0	1 - Remessa do arquivo original; Valor incluído no registro 0000 a partir do exercício de 2013.
        '2 - Remessa do arquivo retificador.
        'COD_FIN = 1 para arquivos originais (não retificadores)
        'COD_FIN = 2 para arquivos retificadores
        lstrLayout = lstrLayout & "|" & IIf(pTipoArquivo = "FCONT", "LALU", "LECD")
        lstrLayout = lstrLayout & "|" & Format(CDate(dtpDataInicial.Text), "ddMMyyyy")
        lstrLayout = lstrLayout & "|" & Format(CDate(dtpDataFinal.Text), "ddMMyyyy")
        lstrLayout = lstrLayout & "|" & BuscarDadosEmpresa("razao_social")
        lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("cnpj"), "/.-")
        lstrLayout = lstrLayout & "|" & BuscarDadosEmpresa("uf")
        lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("inscricao_estadual"), "/.-")
        lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("cod_cidade"), "/.-")
        lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("inscricao_municipal"), "/.-")
        'Y-Nesta posição deve ser preenchido, conforme definido
        'na versão 3.0.2, o código finalidade do arquivo, conforme a
        'nova Tabela 1.3.7 do item 6.2. Os valores válidos são
        '“0”, “1” ou “2”.
        If pTipoArquivo = "FCONT" Then
            lstrLayout = lstrLayout & "||0|"
        Else
            'cod_finalidade=0 - Livro diário sem escrituração auxiliar
            'cod_finalidade=1 - Livro diário com escrituração auxiliar                 
            'cod_finalidade=2 - Livro diário para abertura
            'cod_finalidade=3 - Livro diário com escrituração auxiliar para abertura   
            lstrLayout = lstrLayout & "||0|1|0||0|0||N|N|"
        End If

        'Mandar o registro para a tmp_registro
        AdicionaLinhaRegistro("0000")

        arquivo.WriteLine(lstrLayout)

        pintQtdlinhasBloco0 += 1

        ' Registers 0001, 0007 and 0990 are written only when the type is exactly "SPED".
        If pTipoArquivo = "SPED" Then
            'REGISTRO 0001: ABERTURA DO BLOCO 0
            lstrLayout = "|0001"

            'REG Texto FIXO contendo “0001”
            'IND_DAD N - 1 0 N Indicador de movimento: 0- Bloco com dados informados;
            'I - Bloco sem dados informados.
            lstrLayout = lstrLayout & "|0|"

            '3.1.2 Os campos do registro 0001 devem ser preenchidos conforme a
            '    tabela a seguir:
            '    O bloco 0 deve ser encerrado obrigatoriamente com o
            '    REG	          Nome	              Tipo	Tam	Dec	Obrig.	Conteúdo e Observação
            'IND_DAD             N indicador do Bloco 0

            'Mandar o registro para a tmp_registro
            AdicionaLinhaRegistro("0001")

            arquivo.WriteLine(lstrLayout)

            pintQtdlinhasBloco0 += 1

            lstrLayout = "|0007"
            '    REG	          Nome	              Tipo	Tam	Dec	Obrig.	Conteúdo e Observação
            'REG             Texto C “0007” 0007 S Registro que informa a identificação dos outros estabelecimentos que transmitirão os arquivos da ECD em nome do contribuinte

            lstrLayout = lstrLayout & "|" & BuscarDadosEmpresa("uf")
            lstrLayout = lstrLayout & "|" & classPrincipal.RetirarCaracter(BuscarDadosEmpresa("inscricao_estadual"), "/.-")
            lstrLayout = lstrLayout & "|"

            'Mandar o registro para a tmp_registro
            AdicionaLinhaRegistro("0007")

            arquivo.WriteLine(lstrLayout)

            pintQtdlinhasBloco0 += 1
            '''''''''''''''''''''''''''''''''''''''''''''''''''
            ' ENCERRRAMENTO DO BLOCO 0: REGISTRO 0990
            ' ENCERRAMENTO BLOCO 0: REGISTRO 0990
            ' ENCERRAMENTO BLOCO 0: REGISTRO 0990
            lstrLayout = "|0990"

            'QTD_LIN_0 N quantidade total de linhas do Bloco 0
            'Na escrituração do Livro Diário com escrituração auxiliar (Código_Finalidade=01,03) obrigatório informar o registro 0930: Identificação dos Signatários da escrituração
            lstrLayout = lstrLayout & "|" & pintQtdlinhasBloco0 + 1
            'obs:Este campo deve ser preenchido com a quantidade total de linhas existentes
            'no arquivo digital até a inclusão do Registro 0990, ou seja, abrange também as
            'linhas dos Registros 0000 e 0990.
            '3.1.5 OS campos do registro 0990 devem ser preenchidos conforme a tabela a seguir:

            '    REG	          Nome	              Tipo	Tam	Dec	Obrig.	Conteúdo e Observação
            'REG             Texto C “0990” 0990 S Texto fixo contendo “0990”
            'QTD_LIN_0       N C 9 0 S Quantidade total de linhas do Bloco 0
            'Mandar o registro para a tmp_registro
            lstrLayout = lstrLayout & "|"
            AdicionaLinhaRegistro("0990")

            arquivo.WriteLine(lstrLayout)

            ' Brings the counter up to the value written in 0990.
            pintQtdlinhasBloco0 += 1
        End If

    End Sub
End Class
