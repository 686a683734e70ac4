' Estado global do programa (usuário, empresa, perfil de conexão), configurações gravadas no
' banco, ajudas para montar SQL e para os formulários, trilhas (auditoria, rastreamento) e os
' arquivos de back-up.

Imports System.Globalization
Imports System.IO
Imports System.IO.Compression

Public Module classPrincipal

#Region "Estado"

    Public usuario As New DadosUsuario

    Public strNomeSistema As String = "CTB.NET"
    Public pstrSistema As String = "CTB.NET"
    Public strTituloMensagem As String = "CTB.NET"

    ' Empresa selecionada (frmSelecionarRegional).
    Public strNomeEmpresa As String = ""
    Public strRazaoSocial As String = ""
    Public strBancoDados As String = ""
    Public strBD_PlanoContas As String = ""
    Public strPrefixoTabelas As String = "ctb"
    Public mySqlDataBase As String = ""

    ' Perfil da conexão. Vazio, classMySQL lê o perfil ativo do registro ao conectar.
    Public mySqlHostName As String = ""
    Public mySqlPort As String = ""
    Public mySqlUserName As String = ""
    Public mySqlPassWord As String = ""

    ' Tabela central das configurações comuns a todas as empresas.
    Private Const TABELA_CONFIG_PRINCIPAL As String = "`nss`.`configuracoes`"

    ' Chave de Crypt.
    Private Const CHAVE_CRYPT As String = "Fabrikam Labs - CTB.NET - Modulos"

#End Region

#Region "Configurações"

    ''' <summary>
    ''' O valor da chave em `configuracoes` do banco da empresa, no tipo da coluna tipo (String,
    ''' Integer, Double, Date ou Boolean); objPadrao se a chave não existe. p3 e p4 não são usados
    ''' (os chamadores sempre passam Nothing e "").
    ''' </summary>
    Public Function GetConfig(ByVal strChave As String, Optional ByVal objPadrao As Object = Nothing, Optional ByVal p3 As Object = Nothing, Optional ByVal p4 As String = "") As Object
        Dim rs = ConsultarParametros("SELECT `tipo`, `valor` FROM `configuracoes` WHERE `nome` = ?", False, strChave)
        If rs Is Nothing OrElse rs.EOF OrElse IsDBNull(rs.Fields("valor").Value) Then Return objPadrao
        Return ValorTipado(CStr(rs.Fields("valor").Value), rs.Fields("tipo").Value.ToString())
    End Function

    ''' <summary>Grava (insere ou atualiza) a chave em `configuracoes` do banco da empresa.</summary>
    Public Sub SetConfig(ByVal strChave As String, ByVal strTipo As String, ByVal objValor As Object, Optional ByVal strDescricao As String = "")
        GravarConfig("`configuracoes`", strChave, strTipo, objValor, strDescricao)
    End Sub

    ''' <summary>O valor da chave na configuração central (nss); "" se não existe.</summary>
    Public Function GetConfigPrincipal(ByVal strChave As String) As String
        Dim rs = ConsultarParametros("SELECT `valor` FROM " & TABELA_CONFIG_PRINCIPAL & " WHERE `nome` = ?", False, strChave)
        If rs Is Nothing OrElse rs.EOF OrElse IsDBNull(rs.Fields("valor").Value) Then Return ""
        Return CStr(rs.Fields("valor").Value)
    End Function

    ''' <summary>Grava (insere ou atualiza) a chave na configuração central (nss).</summary>
    Public Sub SetConfigPrincipal(ByVal strChave As String, ByVal objValor As Object, Optional ByVal strDescricao As String = "")
        GravarConfig(TABELA_CONFIG_PRINCIPAL, strChave, TipoDoValor(objValor), objValor, strDescricao)
    End Sub

    Private Sub GravarConfig(ByVal strTabela As String, ByVal strChave As String, ByVal strTipo As String, ByVal objValor As Object, ByVal strDescricao As String)
        Dim strValor = ValorTexto(objValor)
        ' Uma descrição vazia mantém a gravada.
        Dim dblLinhas = ExecutarParametros("UPDATE " & strTabela & " SET `tipo` = ?, `valor` = ?, `descricao` = COALESCE(NULLIF(?, ''), `descricao`) WHERE `nome` = ?",
                                           True, strTipo, strValor, If(strDescricao, ""), strChave)
        If dblLinhas = 0 Then
            ExecutarParametros("INSERT INTO " & strTabela & " (`nome`, `tipo`, `valor`, `descricao`) VALUES (?, ?, ?, ?)",
                               True, strChave, strTipo, strValor, If(strDescricao, ""))
        End If
    End Sub

    ' Texto gravado em `valor`: datas e números sem depender da cultura.
    Private Function ValorTexto(ByVal objValor As Object) As String
        If objValor Is Nothing OrElse IsDBNull(objValor) Then Return ""
        Select Case True
            Case TypeOf objValor Is Date
                Return CDate(objValor).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Case TypeOf objValor Is Boolean
                Return If(CBool(objValor), "True", "False")
            Case TypeOf objValor Is IFormattable
                Return DirectCast(objValor, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Case Else
                Return objValor.ToString()
        End Select
    End Function

    Private Function TipoDoValor(ByVal objValor As Object) As String
        Select Case True
            Case TypeOf objValor Is Integer, TypeOf objValor Is Short, TypeOf objValor Is Long, TypeOf objValor Is Byte
                Return "Integer"
            Case TypeOf objValor Is Double, TypeOf objValor Is Single, TypeOf objValor Is Decimal
                Return "Double"
            Case TypeOf objValor Is Date
                Return "Date"
            Case TypeOf objValor Is Boolean
                Return "Boolean"
            Case Else
                Return "String"
        End Select
    End Function

    ' O texto de `valor` no tipo de `tipo`; o próprio texto se não converter.
    Private Function ValorTipado(ByVal strValor As String, ByVal strTipo As String) As Object
        Dim s = strValor.Trim()
        Select Case LCase(Trim(strTipo))
            Case "integer"
                Dim i As Integer
                If Integer.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, i) Then Return i
            Case "double"
                Dim d As Double
                If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Case "date"
                Dim dt As Date
                If Date.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
                If Date.TryParse(s, dt) Then Return dt
            Case "boolean"
                Select Case LCase(s)
                    Case "true", "1", "-1", "s", "sim"
                        Return True
                    Case "false", "0", "n", "não", "nao", ""
                        Return False
                End Select
        End Select
        Return strValor
    End Function

#End Region

#Region "SQL"

    ''' <summary>
    ''' Um número como literal do MySQL, com ponto decimal e sem separador de milhar, qualquer que
    ''' seja a cultura. Texto (de um TextBox) é lido na cultura atual: "1.234,56" dá "1234.56".
    ''' Vazio ou NULL dá "0".
    ''' </summary>
    Public Function SetDoubleMySql(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return "0"
        If TypeOf valor Is String Then
            If Trim(CStr(valor)) = "" Then Return "0"
            valor = CDbl(valor)
        End If
        If TypeOf valor Is Decimal Then Return CDec(valor).ToString(CultureInfo.InvariantCulture)
        Return CDbl(valor).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' O texto pronto para ir entre aspas simples no SQL (barras e aspas escapadas). As aspas são
    ''' do chamador; com blnAspas = True a função também as põe.
    ''' </summary>
    Public Function SetStringMySql(ByVal valor As String, Optional ByVal blnAspas As Boolean = False) As String
        Dim s = If(valor, "").Replace("\", "\\").Replace("'", "''").Replace(ChrW(0), "\0")
        If blnAspas Then Return "'" & s & "'"
        Return s
    End Function

    ''' <summary>Data e hora do servidor MySQL (a hora local se a consulta falhar).</summary>
    Public Function GetDataHoraMySQL() As Date
        Dim rs = ConsultarParametros("SELECT NOW()", False)
        If rs Is Nothing OrElse rs.EOF Then Return Now
        Return CDate(rs.Fields(0).Value)
    End Function

    ''' <summary>
    ''' O id AUTO_INCREMENT do último INSERT feito por Executar (ou ExecutarParametros) nesta conexão na tabela (escrita
    ''' como no INSERT: "diario", "`ctb`.plano_contas"); sem ele, o MAX(id) da tabela.
    ''' </summary>
    Public Function GetLastInsertID(ByVal strTabela As String) As Double
        Dim dblId As Double
        If UltimoIdInserido(strTabela, dblId) Then Return dblId
        Dim rs As New ADODB.Recordset
        If Consultar("SELECT MAX(id) FROM " & strTabela, rs) AndAlso Not rs.EOF AndAlso Not IsDBNull(rs.Fields(0).Value) Then
            Return CDbl(rs.Fields(0).Value)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' O campo da primeira linha de "SELECT campo FROM tabela WHERE criterio", ou objPadrao se não
    ''' há linha, o valor é NULL ou a consulta falha.
    ''' </summary>
    Public Function GetValorCampoTabela(ByVal strCampo As String, ByVal strTabela As String, ByVal strCriterio As String, Optional ByVal objPadrao As Object = Nothing) As Object
        Dim rs As New ADODB.Recordset
        If Consultar("SELECT " & strCampo & " FROM " & strTabela & " WHERE " & strCriterio, rs) Then
            If Not rs.EOF AndAlso Not IsDBNull(rs.Fields(0).Value) Then Return rs.Fields(0).Value
        End If
        Return objPadrao
    End Function

    ''' <summary>O valor do campo (ADODB.Field, ou já o valor), ou objPadrao se é NULL.</summary>
    Public Function ValidarCampo(ByVal campo As Object, Optional ByVal objPadrao As Object = Nothing) As Object
        Dim valor As Object = campo
        If TypeOf campo Is ADODB.Field Then valor = DirectCast(campo, ADODB.Field).Value
        If valor Is Nothing OrElse IsDBNull(valor) Then Return objPadrao
        Return valor
    End Function

#End Region

#Region "Texto e datas"

    Public Function GetUltimoDiaMes(ByVal intMes As Integer, ByVal intAno As Integer) As Integer
        Return Date.DaysInMonth(intAno, intMes)
    End Function

    ''' <summary>O texto sem nenhum dos caracteres de strCaracteres.</summary>
    Public Function RetirarCaracter(ByVal strTexto As String, ByVal strCaracteres As String) As String
        Dim retirar = If(strCaracteres, "")
        Return New String(If(strTexto, "").Where(Function(c) retirar.IndexOf(c) < 0).ToArray())
    End Function

    ''' <summary>Só os dígitos do texto: "1102.1.01" dá "1102101".</summary>
    Public Function GetNumericFromString(ByVal strTexto As String) As String
        Return New String(If(strTexto, "").Where(Function(c) c >= "0"c AndAlso c <= "9"c).ToArray())
    End Function

    ''' <summary>
    ''' Cifra simétrica das senhas gravadas no registro: Crypt(Crypt(x)) = x. Cada caractere
    ''' visível ASCII (! a ~) ou Latin-1 (¡ a ÿ) vira outro do mesmo intervalo, pela posição e pela
    ''' chave; os demais (espaço, controles, outros alfabetos) ficam como estão.
    ''' </summary>
    Public Function Crypt(ByVal strTexto As String) As String
        If String.IsNullOrEmpty(strTexto) Then Return ""
        Dim saida = strTexto.ToCharArray()
        For i = 0 To saida.Length - 1
            Dim k = AscW(CHAVE_CRYPT(i Mod CHAVE_CRYPT.Length)) + 31 * i
            Dim c = AscW(saida(i))
            If c >= 33 AndAlso c <= 126 Then
                saida(i) = ChrW(33 + Espelhar(c - 33, k, 94))
            ElseIf c >= 161 AndAlso c <= 255 Then
                saida(i) = ChrW(161 + Espelhar(c - 161, k, 95))
            End If
        Next
        Return New String(saida)
    End Function

    ' (k - x) mod n: aplicada duas vezes devolve x.
    Private Function Espelhar(ByVal x As Integer, ByVal k As Integer, ByVal n As Integer) As Integer
        Return (((k - x) Mod n) + n) Mod n
    End Function

#End Region

#Region "Formulários"

    ''' <summary>
    ''' Limpa as entradas do formulário e dos contêineres dentro dele: caixas de texto, seleção
    ''' das ComboBox, CheckBox desmarcadas, itens de ListView e ListBox.
    ''' </summary>
    Public Sub LimparForm(ByVal frm As Form)
        LimparControles(frm)
    End Sub

    Private Sub LimparControles(ByVal pai As Control)
        For Each c As Control In pai.Controls
            If TypeOf c Is TextBoxBase Then
                DirectCast(c, TextBoxBase).Clear()
            ElseIf TypeOf c Is ComboBox Then
                Dim cmb = DirectCast(c, ComboBox)
                cmb.SelectedIndex = -1
                If cmb.DropDownStyle <> ComboBoxStyle.DropDownList Then cmb.Text = ""
            ElseIf TypeOf c Is CheckBox Then
                DirectCast(c, CheckBox).Checked = False
            ElseIf TypeOf c Is ListView Then
                DirectCast(c, ListView).Items.Clear()
            ElseIf TypeOf c Is ListBox Then
                Dim lst = DirectCast(c, ListBox)
                If lst.DataSource Is Nothing Then lst.Items.Clear()
            End If
            If c.HasChildren Then LimparControles(c)
        Next
    End Sub

    ''' <summary>
    ''' A mensagem com os campos obrigatórios vazios (pelo AccessibleDescription de cada um), ou ""
    ''' se todos estão preenchidos.
    ''' </summary>
    Public Function TestarCampos(ByVal ParamArray controles() As Control) As String
        Dim faltando As New List(Of String)
        For Each c In controles
            If c Is Nothing Then Continue For
            Dim texto = c.Text
            If TypeOf c Is MaskedTextBox Then
                Dim provedor = DirectCast(c, MaskedTextBox).MaskedTextProvider
                If provedor IsNot Nothing Then texto = provedor.ToString(False, False)
            End If
            If Trim(texto) = "" Then
                faltando.Add("- " & If(String.IsNullOrEmpty(c.AccessibleDescription), c.Name, c.AccessibleDescription))
            End If
        Next
        If faltando.Count = 0 Then Return ""
        Return "Preencha o(s) campo(s):" & vbCrLf & vbCrLf & String.Join(vbCrLf, faltando)
    End Function

    ''' <summary>
    ''' No KeyPress: deixa passar só dígitos e teclas de controle; com blnNegativo, também um sinal
    ''' de menos no início. As demais teclas são descartadas.
    ''' </summary>
    Public Sub SomenteInteger(ByRef KeyChar As Char, ByVal txt As TextBox, ByVal blnNegativo As Boolean)
        If Char.IsControl(KeyChar) OrElse (KeyChar >= "0"c AndAlso KeyChar <= "9"c) Then Exit Sub
        If KeyChar = "-"c AndAlso blnNegativo AndAlso PodeSinal(txt) Then Exit Sub
        KeyChar = ChrW(0)
    End Sub

    ''' <summary>
    ''' Como SomenteInteger, e ainda uma vírgula decimal (o separador da cultura atual).
    ''' </summary>
    Public Sub SomenteDouble(ByRef KeyChar As Char, ByVal txt As TextBox, ByVal blnNegativo As Boolean)
        Dim separador = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If separador.Length = 1 AndAlso KeyChar = separador(0) AndAlso Not TextoQueFica(txt).Contains(separador) Then Exit Sub
        SomenteInteger(KeyChar, txt, blnNegativo)
    End Sub

    ' O texto da caixa sem a parte selecionada (que a tecla vai substituir).
    Private Function TextoQueFica(ByVal txt As TextBox) As String
        If txt Is Nothing Then Return ""
        Return txt.Text.Remove(txt.SelectionStart, txt.SelectionLength)
    End Function

    Private Function PodeSinal(ByVal txt As TextBox) As Boolean
        Return txt Is Nothing OrElse (txt.SelectionStart = 0 AndAlso Not TextoQueFica(txt).Contains("-"))
    End Function

    Private Declare Unicode Function SetWindowThemeApi Lib "uxtheme.dll" Alias "SetWindowTheme" (ByVal hWnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer

    ''' <summary>
    ''' SetWindowTheme do Windows (uxtheme.dll). Onde ela não existe (Mono) não faz nada e retorna 0.
    ''' </summary>
    Public Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer
        Try
            Return SetWindowThemeApi(hWnd, pszSubAppName, pszSubIdList)
        Catch ex As DllNotFoundException
            Return 0
        Catch ex As EntryPointNotFoundException
            Return 0
        End Try
    End Function

#End Region

#Region "Trilhas"

    ''' <summary>Registra em `auditoria` a operação do usuário atual sobre o registro.</summary>
    Public Sub SalvarAuditoriaSimples(ByVal strTabela As String, ByVal intId As Integer, ByVal strOperacao As String, ByVal strCampo As String)
        ExecutarParametros("INSERT INTO `auditoria` (`tabela`, `id_registro`, `operacao`, `campo`, `id_usuario`, `login_usuario`, `data_hora`) VALUES (?, ?, ?, ?, ?, ?, NOW())",
                           False, If(strTabela, ""), intId, If(strOperacao, ""), If(strCampo, ""), usuario.id, If(usuario.login, ""))
    End Sub

    ''' <summary>Registra a mensagem em `rastreamento` com o usuário, o computador e a hora.</summary>
    Public Sub GravaRastreamento(ByVal strMensagem As String)
        ExecutarParametros("INSERT INTO `rastreamento` (`data_hora`, `id_usuario`, `login_usuario`, `mensagem`, `nome_computador`) VALUES (NOW(), ?, ?, ?, ?)",
                           False, usuario.id, If(usuario.login, ""), If(strMensagem, ""), Environment.MachineName)
    End Sub

#End Region

#Region "Arquivos"

    ''' <summary>Há em `backup` do plano de contas um back-up do banco no dia?</summary>
    Public Function BackupExiste(ByVal strBanco As String, ByVal dtData As Date) As Boolean
        Dim strTabela = If(String.IsNullOrEmpty(strBD_PlanoContas), "`backup`", "`" & strBD_PlanoContas.Replace("`", "``") & "`.`backup`")
        Dim rs = ConsultarParametros("SELECT COUNT(*) FROM " & strTabela & " WHERE `database` = ? AND `data` = ?", False, LCase(strBanco), dtData.Date)
        Return rs IsNot Nothing AndAlso Not rs.EOF AndAlso CDbl(rs.Fields(0).Value) > 0
    End Function

    ''' <summary>
    ''' Grava em strDestino (.dds) a cópia de strOrigem comprimida com GZip. Se falhar (a origem
    ''' não existe), não deixa destino: o chamador confere o tamanho com GetFileSize.
    ''' </summary>
    Public Sub CompactarArquivos(ByVal strOrigem As String, ByVal strDestino As String)
        Try
            Using origem = File.OpenRead(strOrigem), destino = File.Create(strDestino), gz As New GZipStream(destino, CompressionMode.Compress)
                origem.CopyTo(gz)
            End Using
        Catch ex As Exception
            Try
                If File.Exists(strDestino) Then File.Delete(strDestino)
            Catch exApagar As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Restaura em strDestino o arquivo comprimido por CompactarArquivos; com blnApagarOrigem,
    ''' apaga o .dds depois.
    ''' </summary>
    Public Sub DescompactarArquivos(ByVal strOrigem As String, ByVal strDestino As String, ByVal blnApagarOrigem As Boolean)
        Try
            Using origem = File.OpenRead(strOrigem), gz As New GZipStream(origem, CompressionMode.Decompress), destino = File.Create(strDestino)
                gz.CopyTo(destino)
            End Using
            If blnApagarOrigem Then File.Delete(strOrigem)
        Catch ex As Exception
            MsgBox("Não foi possível descompactar o arquivo " & strOrigem & "." & vbCrLf & vbCrLf & ex.Message,
                   MsgBoxStyle.Exclamation, strNomeSistema)
        End Try
    End Sub

    ''' <summary>O tamanho do arquivo em bytes; 0 se não existe.</summary>
    Public Function GetFileSize(ByVal strArquivo As String) As Long
        If Not File.Exists(strArquivo) Then Return 0
        Return New FileInfo(strArquivo).Length
    End Function

#End Region

#Region "Relatórios"

    ''' <summary>
    ''' A fonte de dados do sub-relatório de cabeçalho: uma linha com empresa, titulo, subtitulo,
    ''' tipo, usuario e data_hora.
    ''' </summary>
    Public Function GetCabecalhoRelatorio(ByVal strTitulo As String, ByVal strSubTitulo As String, ByVal strTipo As String) As Object
        Dim tabela As New DataTable("cabecalho")
        tabela.Columns.Add("empresa", GetType(String))
        tabela.Columns.Add("titulo", GetType(String))
        tabela.Columns.Add("subtitulo", GetType(String))
        tabela.Columns.Add("tipo", GetType(String))
        tabela.Columns.Add("usuario", GetType(String))
        tabela.Columns.Add("data_hora", GetType(Date))
        tabela.Rows.Add(If(String.IsNullOrEmpty(strRazaoSocial), strNomeEmpresa, strRazaoSocial),
                        strTitulo, strSubTitulo, strTipo, usuario.nome, Now)
        Return tabela
    End Function

#End Region

End Module

''' <summary>O usuário logado (classPrincipal.usuario), preenchido pelo login.</summary>
Public Class DadosUsuario
    Public id As Integer
    Public nome As String = ""
    Public login As String = ""
    Public perfil_menus As Integer
End Class
