' Substituto do mysqldump.exe (o cliente de back-up do MySQL para Windows) que o CTB.NET roda da
' pasta do programa (back-up diário e frmMySqlBackUp): entrega os mesmos argumentos ao cliente do
' MariaDB instalado (mariadb-dump) e devolve o código de saída dele. Como o mysqldump.exe no Windows,
' aceita o caminho de --result-file com "\"; e "-p" sem nada ("-p""" com a senha vazia) vale como
' senha vazia, em vez de pedir a senha no terminal.
Module Programa

    Function Main(ByVal args As String()) As Integer
        Dim strArgumentos As String = ""
        For Each strArg As String In args
            If strArg.StartsWith("--result-file=") Then strArg = strArg.Replace("\", IO.Path.DirectorySeparatorChar)
            If strArg = "-p" Then strArg = "--password="
            strArgumentos &= " " & Aspas(strArg)
        Next
        Try
            Using proc As Process = Process.Start(New ProcessStartInfo("mariadb-dump", strArgumentos) With {.UseShellExecute = False})
                proc.WaitForExit()
                Return proc.ExitCode
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("mysqldump: " & ex.Message)
            Return 2
        End Try
    End Function

    ' Um argumento entre aspas simples, que o Mono separa como o shell: ' vira '\''.
    Private Function Aspas(ByVal strArg As String) As String
        Return "'" & strArg.Replace("'", "'\''") & "'"
    End Function

End Module
