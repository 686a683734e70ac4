' Substituto do TeamViewer QuickSupport (TeamViewerQS_pt-YOUR_APP_ID.exe), o programa de
' assistência remota que Ajuda > Solicitar Assistência Remota baixa do servidor para a pasta do
' programa e inicia. Só diz que foi iniciado: na saída padrão e numa linha de TeamViewerQS.log,
' na sua pasta.
Module Programa

    Sub Main()
        Dim strMensagem As String = "Assistência remota (substituto do TeamViewer QuickSupport) iniciada em " & Now.ToString("dd/MM/yyyy HH:mm:ss") & "."
        Console.WriteLine(strMensagem)
        ' a pasta do executável (iniciado pelo programa com um caminho do Windows, com "\")
        Dim strPasta As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c))
        IO.File.AppendAllText(IO.Path.Combine(strPasta, "TeamViewerQS.log"), strMensagem & Environment.NewLine)
    End Sub

End Module
