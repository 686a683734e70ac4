' Substituto do mysqldump.exe e do mysql.exe (os clientes de back-up e de linha de comando do
' MySQL para Windows) que o CTB.NET roda da pasta do programa (back-up diário, frmMySqlBackUp e
' frmMySqlRestore). Este código gera os dois executáveis (stubs/mysqldump e stubs/mysql): cada um
' entrega os mesmos argumentos, a entrada padrão e o ambiente (MYSQL_PWD) ao cliente do MariaDB
' instalado (mariadb-dump ou mariadb) e devolve o código de saída dele. Como o mysqldump.exe no
' Windows, aceita o caminho de --result-file com "\".
Module Programa

    Function Main(ByVal args As String()) As Integer
        Dim strNome As String = Reflection.Assembly.GetEntryAssembly().GetName().Name
        Dim strCliente As String = If(strNome = "mysqldump", "mariadb-dump", "mariadb")
        Dim strArgumentos As String = ""
        For Each strArg As String In args
            If strArg.StartsWith("--result-file=") Then strArg = strArg.Replace("\", IO.Path.DirectorySeparatorChar)
            strArgumentos &= " " & Aspas(strArg)
        Next
        Try
            ' sem redirecionar, o cliente herda a entrada e a saída deste processo
            Using proc As Process = Process.Start(New ProcessStartInfo(strCliente, strArgumentos) With {.UseShellExecute = False})
                proc.WaitForExit()
                Return proc.ExitCode
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(strNome & ": " & ex.Message)
            Return 2
        End Try
    End Function

    ' Um argumento entre aspas simples, que o Mono separa como o shell: ' vira '\''.
    Private Function Aspas(ByVal strArg As String) As String
        Return "'" & strArg.Replace("'", "'\''") & "'"
    End Function

End Module
