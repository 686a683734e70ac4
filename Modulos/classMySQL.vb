' Acesso ao MySQL: uma única conexão (ADODB do projeto, sobre o MySqlConnector), aberta na
' primeira chamada e reaproveitada por todas as seguintes, porque o programa depende da sessão
' (USE `banco`, SET autocommit=0, START TRANSACTION, tabelas TEMPORARY).
'
' Os dois parâmetros booleanos de Executar (e o de Consultar), como os chamadores os usam:
'   - blnGravarErro: grava a falha na tabela `erro` da empresa (lida por frmRelErro). Os
'     chamadores sempre passam True; omitido, também grava.
'   - blnMostrarErro: mostra a falha ao usuário numa MsgBox. Omitido é False: as chamadas sem
'     os parâmetros estão em laços que contam as próprias falhas e avisam uma vez no fim
'     (frmTransfenciaAtividades, frmImportacaoContabAntigo, frmRelBalancete.Impressao), e as chamadas
'     (True, False) são ajustes que podem falhar sem importância (frmExportacaoSPEDContab.Bloco9EBotoes:
'     ADD INDEX repetido).

Imports System.Data.Common
Imports System.Net.NetworkInformation
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Public Module classMySQL

    ' Perfil ativo gravado por frmMySqlConfig.
    Private Const CHAVE_REGISTRO As String = "HKEY_CURRENT_USER\Software\Fabrikam Labs\CTB.NET"

    Private mConexao As ADODB.Connection

    ' Último id AUTO_INCREMENT gerado por tabela nesta conexão (GetLastInsertID).
    Private ReadOnly mUltimoId As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)

    ' INSERT [LOW_PRIORITY|DELAYED|HIGH_PRIORITY] [IGNORE] [INTO] tabela | `banco`.`tabela`
    Private ReadOnly rxInsert As New Regex("^\s*insert\s+(?:(?:low_priority|delayed|high_priority|ignore)\s+)*(?:into\s+)?((?:`[^`]+`|[\w$]+)(?:\s*\.\s*(?:`[^`]+`|[\w$]+))?)", RegexOptions.IgnoreCase)

    Private mMacAddress As String

    ''' <summary>
    ''' Executa um comando SQL. Retorna True se deu certo. dblRegistrosAfetados recebe o número de
    ''' linhas encontradas pelo comando (num UPDATE, as que casam com o WHERE, mesmo sem mudança).
    ''' </summary>
    Public Function Executar(ByVal strSQL As String, Optional ByVal blnGravarErro As Boolean = True, Optional ByVal blnMostrarErro As Boolean = False, Optional ByRef dblRegistrosAfetados As Double = 0) As Boolean
        dblRegistrosAfetados = 0
        Try
            Dim objAfetados As Object = 0
            Conexao().Execute(strSQL, objAfetados)
            dblRegistrosAfetados = CDbl(objAfetados)
        Catch ex As Exception
            TratarErro(ex, strSQL, blnGravarErro, blnMostrarErro)
            Return False
        End Try
        GuardarUltimoId(strSQL)
        Return True
    End Function

    ''' <summary>
    ''' Abre rs (cursor estático no cliente: RecordCount, MoveFirst/Last/Previous) com o resultado
    ''' do SELECT. Retorna True se deu certo. Um rs ainda aberto é fechado antes.
    ''' </summary>
    Public Function Consultar(ByVal strSQL As String, ByRef rs As ADODB.Recordset, Optional ByVal blnMostrarErro As Boolean = False) As Boolean
        Try
            If rs Is Nothing Then rs = New ADODB.Recordset
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            rs.Open(strSQL, Conexao(), ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Return True
        Catch ex As Exception
            TratarErro(ex, strSQL, True, blnMostrarErro)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fecha a conexão. A próxima chamada conecta de novo com o perfil ativo (lido outra vez do
    ''' registro, pois o usuário pode tê-lo trocado no login).
    ''' </summary>
    Public Sub Desconectar()
        If mConexao IsNot Nothing Then
            Try
                If mConexao.State = ADODB.ObjectStateEnum.adStateOpen Then mConexao.Close()
            Catch ex As Exception
            End Try
            mConexao = Nothing
        End If
        mUltimoId.Clear()
        mySqlHostName = ""
        mySqlPort = ""
        mySqlUserName = ""
        mySqlPassWord = ""
    End Sub

#Region "Uso interno da biblioteca"

    ' A conexão aberta, conectando se preciso.
    Friend Function Conexao() As ADODB.Connection
        If mConexao Is Nothing OrElse mConexao.State <> ADODB.ObjectStateEnum.adStateOpen Then
            Dim cn As New ADODB.Connection
            cn.ConnectionString = MontarStringConexao()
            cn.Open()
            mConexao = cn
        End If
        Return mConexao
    End Function

    ' SQL novo (da biblioteca e do programa), com os valores como parâmetros (? na ordem de valores).
    ' Retorna o Recordset (Nothing se falhou).
    Public Function ConsultarParametros(ByVal strSQL As String, ByVal blnMostrarErro As Boolean, ByVal ParamArray valores() As Object) As ADODB.Recordset
        Try
            Dim rs = MontarComando(Conexao(), strSQL, valores).Execute()
            If rs.State <> ADODB.ObjectStateEnum.adStateOpen Then Return Nothing
            Return rs
        Catch ex As Exception
            TratarErro(ex, strSQL, True, blnMostrarErro)
            Return Nothing
        End Try
    End Function

    ' Idem, para comandos. Retorna as linhas encontradas, ou -1 se falhou.
    Public Function ExecutarParametros(ByVal strSQL As String, ByVal blnMostrarErro As Boolean, ByVal ParamArray valores() As Object) As Double
        Try
            Dim objAfetados As Object = 0
            MontarComando(Conexao(), strSQL, valores).Execute(objAfetados)
            GuardarUltimoId(strSQL)
            Return CDbl(objAfetados)
        Catch ex As Exception
            TratarErro(ex, strSQL, True, blnMostrarErro)
            Return -1
        End Try
    End Function

    ' O último id gerado nesta conexão por um INSERT de Executar na tabela, escrita como o
    ' chamador a escreveu (`banco`.tabela ou tabela).
    Friend Function UltimoIdInserido(ByVal strTabela As String, ByRef dblId As Double) As Boolean
        Return mUltimoId.TryGetValue(NomeTabela(strTabela), dblId)
    End Function

#End Region

#Region "Funções privadas"

    Private Function MontarStringConexao() As String
        CarregarPerfil()
        Dim b As New DbConnectionStringBuilder()
        b("Server") = mySqlHostName
        b("Port") = If(Trim(mySqlPort) = "", "3306", Trim(mySqlPort))
        b("User ID") = mySqlUserName
        b("Password") = mySqlPassWord
        b("CharacterSet") = "utf8mb4"
        ' Os campos TINYINT(1) são comparados com 1 e 0 pelo código, não com True/False.
        b("TreatTinyAsBoolean") = "false"
        b("AllowUserVariables") = "true"
        b("ConvertZeroDateTime") = "true"
        ' Linhas encontradas (não só as alteradas): os chamadores testam 0 para decidir entre
        ' UPDATE e INSERT.
        b("UseAffectedRows") = "false"
        ' Sem limite de tempo: importações, OPTIMIZE TABLE e os relatórios do ano são longos.
        b("DefaultCommandTimeout") = "0"
        Return b.ConnectionString
    End Function

    ' Cada conexão nova usa o perfil ativo como está no registro (o usuário pode tê-lo trocado
    ' no login), com os padrões de frmMySqlConfig.
    Private Sub CarregarPerfil()
        mySqlHostName = LerRegistro("MySqlHostName", "127.0.0.1")
        mySqlUserName = LerRegistro("MySqlUserName", "root")
        mySqlPassWord = Crypt(LerRegistro("MySqlPassWord", ""))
        mySqlPort = LerRegistro("MySqlPort", "3306")
    End Sub

    Private Function LerRegistro(ByVal strNome As String, ByVal strPadrao As String) As String
        Dim valor As Object = Nothing
        Try
            valor = Registry.GetValue(CHAVE_REGISTRO, strNome, Nothing)
        Catch ex As Exception
        End Try
        If valor Is Nothing OrElse CStr(valor) = "" Then Return strPadrao
        Return CStr(valor)
    End Function

    Private Function MontarComando(ByVal cn As ADODB.Connection, ByVal strSQL As String, ByVal valores() As Object) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = cn
        cmd.CommandText = strSQL
        For Each valor As Object In valores
            Dim tipo As ADODB.DataTypeEnum
            Select Case True
                Case TypeOf valor Is Integer, TypeOf valor Is Short : tipo = ADODB.DataTypeEnum.adInteger
                Case TypeOf valor Is Long : tipo = ADODB.DataTypeEnum.adBigInt
                Case TypeOf valor Is Double, TypeOf valor Is Single : tipo = ADODB.DataTypeEnum.adDouble
                Case TypeOf valor Is Decimal : tipo = ADODB.DataTypeEnum.adDecimal
                Case TypeOf valor Is Date : tipo = ADODB.DataTypeEnum.adDate
                Case TypeOf valor Is Boolean : tipo = ADODB.DataTypeEnum.adBoolean
                Case Else : tipo = ADODB.DataTypeEnum.adVarWChar
            End Select
            cmd.Parameters.Append(cmd.CreateParameter("", tipo, ADODB.ParameterDirectionEnum.adParamInput, 0, valor))
        Next
        Return cmd
    End Function

    Private Sub GuardarUltimoId(ByVal strSQL As String)
        Dim m = rxInsert.Match(If(strSQL, ""))
        If Not m.Success Then Exit Sub
        Try
            Dim rs = Conexao().Execute("SELECT LAST_INSERT_ID()")
            mUltimoId(NomeTabela(m.Groups(1).Value)) = CDbl(rs.Fields(0).Value)
        Catch ex As Exception
        End Try
    End Sub

    ' `ctb` . `plano_contas` -> ctb.plano_contas
    Private Function NomeTabela(ByVal strTabela As String) As String
        Return Regex.Replace(If(strTabela, ""), "\s*\.\s*", ".").Replace("`", "").Trim()
    End Function

    Private Sub TratarErro(ByVal ex As Exception, ByVal strSQL As String, ByVal blnGravarErro As Boolean, ByVal blnMostrarErro As Boolean)
        If blnGravarErro Then GravarErro(ex.Message, strSQL)
        If blnMostrarErro Then
            MsgBox("Ocorreu um erro ao acessar o banco de dados." & vbCrLf & vbCrLf & ex.Message,
                   MsgBoxStyle.Critical, If(String.IsNullOrEmpty(strNomeSistema), "Erro", strNomeSistema))
        End If
    End Sub

    ' Grava a falha em `erro` do banco da empresa por uma conexão à parte: assim o registro
    ' sobrevive a um ROLLBACK da sessão principal e não muda o LAST_INSERT_ID dela.
    Private Sub GravarErro(ByVal strDescricao As String, ByVal strSQL As String)
        Dim strBanco As String = If(String.IsNullOrEmpty(strBancoDados), mySqlDataBase, strBancoDados)
        If String.IsNullOrEmpty(strBanco) Then Exit Sub
        ' Sem sessão aberta a falha é da própria conexão: não há onde gravar.
        If mConexao Is Nothing OrElse mConexao.State <> ADODB.ObjectStateEnum.adStateOpen Then Exit Sub

        Dim cn As New ADODB.Connection
        Try
            cn.ConnectionString = MontarStringConexao()
            cn.Open()
            MontarComando(cn, "INSERT INTO `" & strBanco.Replace("`", "``") & "`.`erro` " &
                          "(`data`, `descricao`, `sql`, `form`, `cod_usuario`, `login_usuario`, `nome_computador`, `mac_address`, `versao`, `resolvido`) " &
                          "VALUES (NOW(), ?, ?, ?, ?, ?, ?, ?, ?, 0)",
                          New Object() {strDescricao, If(strSQL, ""), NomeOrigem(), usuario.id, If(usuario.login, ""),
                                        Environment.MachineName, MacAddress(), Versao()}).Execute()
        Catch ex As Exception
        Finally
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Sub

    ' O tipo (formulário ou módulo) do programa que fez a chamada que falhou.
    Private Function NomeOrigem() As String
        Dim esta = Reflection.Assembly.GetExecutingAssembly()
        For Each quadro In New StackTrace().GetFrames()
            Dim metodo = quadro.GetMethod()
            If metodo Is Nothing OrElse metodo.DeclaringType Is Nothing Then Continue For
            Dim t As Type = metodo.DeclaringType
            If t.Assembly Is esta Then Continue For
            Do While t.DeclaringType IsNot Nothing
                t = t.DeclaringType
            Loop
            Return t.Name
        Next
        Return ""
    End Function

    Private Function Versao() As String
        Try
            Return Application.ProductVersion
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function MacAddress() As String
        If mMacAddress Is Nothing Then
            mMacAddress = ""
            Try
                For Each placa In NetworkInterface.GetAllNetworkInterfaces()
                    If placa.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                    Dim bytes = placa.GetPhysicalAddress().GetAddressBytes()
                    If bytes.Length = 0 Then Continue For
                    mMacAddress = String.Join("-", bytes.Select(Function(b) b.ToString("X2")))
                    Exit For
                Next
            Catch ex As Exception
            End Try
        End If
        Return mMacAddress
    End Function

#End Region

End Module
