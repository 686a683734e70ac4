'Verificação e aplicação de atualizações automáticas do sistema.
Public Module modPrincipal

    Public strAssemblyName As String
    Public strNomeSistema As String
    Public intIdEmpresa As Integer
    Public intIdUsuario As Integer

    Public strAtualizacaoDisponivel As String = ""
    Public bolVerificacaoInicial As Boolean
    Public strMensagemErro As String = ""
    Public threadAutoUpdate As System.Threading.Thread

    ''' <summary>
    ''' Endereço do servidor de atualizações. A variável de ambiente CTBNET_SERVIDOR o aponta para
    ''' outro lugar (uma URL ou uma pasta local, terminada em "/").
    ''' </summary>
    Public Function EnderecoServidor() As String
        Dim strEndereco As String = Environment.GetEnvironmentVariable("CTBNET_SERVIDOR")
        If String.IsNullOrEmpty(strEndereco) Then strEndereco = "http://www.updates.example/update/"
        Return strEndereco
    End Function

    ''' <summary>
    ''' Compara, numa thread à parte, a versão publicada (version.dat) com a do programa e
    ''' informa o resultado em strAtualizacaoDisponivel: "S" há atualização, "N" não há, "E" erro.
    ''' </summary>
    Public Sub IniciaVerificacao(ByVal strParam As String)
        strMensagemErro = ""
        threadAutoUpdate = New System.Threading.Thread(AddressOf Verificar)
        threadAutoUpdate.IsBackground = True
        threadAutoUpdate.Start()
    End Sub

    Private Sub Verificar()
        Try
            Dim strPublicada As String
            Using cliente As New System.Net.WebClient()
                strPublicada = Trim(cliente.DownloadString(EnderecoServidor() & strAssemblyName & "/version.dat"))
            End Using
            Dim vPublicada As New Version(strPublicada)
            Dim vAtual As Version = System.Reflection.Assembly.GetEntryAssembly().GetName().Version
            strAtualizacaoDisponivel = If(vPublicada > vAtual, "S", "N")
        Catch ex As Exception
            strMensagemErro = ex.Message
            strAtualizacaoDisponivel = "E"
        End Try
    End Sub

    Public Sub MontaUpdateDat(ByVal strArquivos As String, ByVal strParam As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub DownloadFile(ByVal strUrl As String, ByVal strDestino As String, ByVal pgb As ProgressBar, ByVal lbl1 As Label, ByVal lbl2 As Label, _
                            ByVal bolUsarProxy As Boolean, ByVal strProxyHost As String, ByVal strProxyUsuario As String, ByVal strProxySenha As String)
        Throw New NotImplementedException()
    End Sub

End Module
