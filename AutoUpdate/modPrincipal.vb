'Verificação e aplicação de atualizações automáticas do sistema.
'
'O servidor de atualizações tem, para cada programa, a pasta <servidor><strAssemblyName>/ com
'version.dat (a versão publicada) e update.dat (uma linha "arquivo;md5" por arquivo do programa,
'caminho relativo com "/"), além dos próprios arquivos. MontaUpdateDat gera os dois na pasta do
'programa, para serem publicados.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography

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
    ''' Endereço do servidor de atualizações (strPadrao, se não informado). A variável de ambiente
    ''' CTBNET_SERVIDOR o aponta para outro lugar (uma URL ou uma pasta local, terminada em "/").
    ''' </summary>
    Public Function EnderecoServidor(Optional ByVal strPadrao As String = "https://www.updates.example/update/") As String
        Dim strEndereco As String = Environment.GetEnvironmentVariable("CTBNET_SERVIDOR")
        If String.IsNullOrEmpty(strEndereco) Then strEndereco = strPadrao
        If Not strEndereco.EndsWith("/") Then strEndereco &= "/"
        Return strEndereco
    End Function

    ''' <summary>
    ''' Compara, numa thread à parte, a versão publicada (version.dat) com a do programa e
    ''' informa o resultado em strAtualizacaoDisponivel: "S" há atualização, "N" não há, "E" erro
    ''' (com o motivo em strMensagemErro). strParam não é usado (o chamador sempre passa "S").
    ''' </summary>
    Public Sub IniciaVerificacao(ByVal strParam As String)
        strMensagemErro = ""
        threadAutoUpdate = New System.Threading.Thread(AddressOf Verificar)
        threadAutoUpdate.IsBackground = True
        threadAutoUpdate.Start()
    End Sub

    Private Sub Verificar()
        Try
            Dim vPublicada As New Version(Trim(LerTexto(EnderecoServidor() & strAssemblyName & "/version.dat")))
            strAtualizacaoDisponivel = If(vPublicada > VersaoPrograma(), "S", "N")
        Catch ex As Exception
            strMensagemErro = ex.Message
            strAtualizacaoDisponivel = "E"
        End Try
    End Sub

    ' A versão do programa em execução: o assembly carregado de nome strAssemblyName.
    Private Function VersaoPrograma() As Version
        For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
            If String.Equals(asm.GetName().Name, strAssemblyName, StringComparison.OrdinalIgnoreCase) Then Return asm.GetName().Version
        Next
        Throw New InvalidOperationException("O programa `" & strAssemblyName & "` não foi encontrado.")
    End Function

    ''' <summary>
    ''' Gera na pasta do programa os arquivos de atualização nomeados em strArquivos
    ''' ("update.dat;version.dat"): o primeiro lista os arquivos da pasta (e subpastas, menos a de
    ''' back-up) com o MD5 de cada um; o segundo tem a versão do programa. strParam não é usado
    ''' (o chamador passa "").
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub MontaUpdateDat(ByVal strArquivos As String, ByVal strParam As String)
        ' O programa: o assembly de entrada ou, sem ele, quem chamou (como My.Application.Info).
        Dim asmPrograma As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetCallingAssembly())
        Dim vArquivos() As String = Split(strArquivos, ";")
        Dim strPasta As String = PastaPrograma()
        Dim vLinhas As New List(Of String)

        Try
            For Each strArquivo As String In Directory.GetFiles(strPasta, "*", SearchOption.AllDirectories)
                Dim strNome As String = strArquivo.Substring(strPasta.Length).Replace("\", "/")
                If vArquivos.Contains(strNome, StringComparer.OrdinalIgnoreCase) OrElse strNome.StartsWith("backup/", StringComparison.OrdinalIgnoreCase) _
                   OrElse strNome.EndsWith(".old") OrElse strNome.EndsWith(".novo") Then Continue For
                vLinhas.Add(strNome & ";" & HashArquivo(strArquivo))
            Next
            File.WriteAllLines(Path.Combine(strPasta, vArquivos(0)), vLinhas)
            File.WriteAllText(Path.Combine(strPasta, vArquivos(1)), asmPrograma.GetName().Version.ToString())

            MsgBox("Arquivos " & Join(vArquivos, " e ") & " gerados em " & strPasta & ".", MsgBoxStyle.Information, strNomeSistema)
        Catch ex As Exception
            MsgBox("Ocorreu um erro ao gerar os arquivos de atualização!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, strNomeSistema)
        End Try
    End Sub

    ''' <summary>
    ''' Baixa strUrl para strDestino mostrando o andamento em pgb, lbl1 (o arquivo) e lbl2 (os
    ''' bytes). Com bolUsarProxy, passa pelo proxy strProxyHost ("host:porta") com o usuário e a
    ''' senha dados. Num erro avisa o usuário e não deixa o arquivo pela metade.
    ''' </summary>
    Public Sub DownloadFile(ByVal strUrl As String, ByVal strDestino As String, ByVal pgb As ProgressBar, ByVal lbl1 As Label, ByVal lbl2 As Label, _
                            ByVal bolUsarProxy As Boolean, ByVal strProxyHost As String, ByVal strProxyUsuario As String, ByVal strProxySenha As String)
        Try
            Baixar(strUrl, strDestino, pgb, lbl1, lbl2, bolUsarProxy, strProxyHost, strProxyUsuario, strProxySenha)
        Catch ex As Exception
            MsgBox("Ocorreu um erro ao fazer o download do arquivo!" & vbCrLf & vbCrLf & strUrl & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, strNomeSistema)
        End Try
    End Sub

    Friend Sub Baixar(ByVal strUrl As String, ByVal strDestino As String, ByVal pgb As ProgressBar, ByVal lbl1 As Label, ByVal lbl2 As Label, _
                      ByVal bolUsarProxy As Boolean, ByVal strProxyHost As String, ByVal strProxyUsuario As String, ByVal strProxySenha As String)
        Dim requisicao As WebRequest = WebRequest.Create(strUrl)
        If bolUsarProxy Then
            Dim proxy As New WebProxy(strProxyHost, True)
            If strProxyUsuario <> "" Then proxy.Credentials = New NetworkCredential(strProxyUsuario, strProxySenha)
            requisicao.Proxy = proxy
        End If

        lbl1.Text = "Fazendo o download de " & strDestino.Substring(strDestino.LastIndexOfAny({"/"c, "\"c}) + 1) & "..."
        pgb.Minimum = 0
        pgb.Maximum = 100
        pgb.Value = 0
        Application.DoEvents()

        Using resposta As WebResponse = requisicao.GetResponse(), origem As Stream = resposta.GetResponseStream()
            Dim lngTotal As Long = resposta.ContentLength
            Dim lngLidos As Long = 0
            Dim vBuffer(65535) As Byte
            Dim intLidos As Integer
            Try
                Using destino As FileStream = File.Create(strDestino)
                    Do
                        intLidos = origem.Read(vBuffer, 0, vBuffer.Length)
                        If intLidos <= 0 Then Exit Do
                        destino.Write(vBuffer, 0, intLidos)
                        lngLidos += intLidos
                        If lngTotal > 0 Then pgb.Value = CInt(Math.Min(100, lngLidos * 100 \ lngTotal))
                        lbl2.Text = Format(lngLidos / 1024, "#,##0") & " KB" & If(lngTotal > 0, " de " & Format(lngTotal / 1024, "#,##0") & " KB", "")
                        Application.DoEvents()
                    Loop
                End Using
            Catch
                If File.Exists(strDestino) Then File.Delete(strDestino)
                Throw
            End Try
        End Using
        pgb.Value = pgb.Maximum
        Application.DoEvents()
    End Sub

    ' O texto (UTF-8) de um endereço do servidor.
    Friend Function LerTexto(ByVal strUrl As String) As String
        Using cliente As New WebClient()
            cliente.Encoding = System.Text.Encoding.UTF8
            Return cliente.DownloadString(strUrl)
        End Using
    End Function

    ' A pasta do programa, terminada no separador.
    Friend Function PastaPrograma() As String
        Dim strPasta As String = AppDomain.CurrentDomain.BaseDirectory
        If Not strPasta.EndsWith(Path.DirectorySeparatorChar) Then strPasta &= Path.DirectorySeparatorChar
        Return strPasta
    End Function

    Friend Function HashArquivo(ByVal strArquivo As String) As String
        Using algoritmo As MD5 = MD5.Create(), arquivo As FileStream = File.OpenRead(strArquivo)
            Return BitConverter.ToString(algoritmo.ComputeHash(arquivo)).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

End Module
