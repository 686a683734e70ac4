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

    Public Sub IniciaVerificacao(ByVal strParam As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub MontaUpdateDat(ByVal strArquivos As String, ByVal strParam As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub DownloadFile(ByVal strUrl As String, ByVal strDestino As String, ByVal pgb As ProgressBar, ByVal lbl1 As Label, ByVal lbl2 As Label, _
                            ByVal bolUsarProxy As Boolean, ByVal strProxyHost As String, ByVal strProxyUsuario As String, ByVal strProxySenha As String)
        Throw New NotImplementedException()
    End Sub

End Module
