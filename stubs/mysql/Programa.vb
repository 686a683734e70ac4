' Substituto do mysql.exe (o cliente de linha de comando do MySQL para Windows) que o CTB.NET roda
' da pasta do programa para restaurar um back-up (frmMySqlRestore): entrega os mesmos argumentos,
' a entrada padrão e o ambiente (MYSQL_PWD) ao cliente do MariaDB instalado (mariadb) e devolve o
' código de saída dele.
Module Programa

    Function Main(ByVal args As String()) As Integer
        Dim strArgumentos As String = ""
        For Each strArg As String In args
            strArgumentos &= " " & Aspas(strArg)
        Next
        Try
            ' sem redirecionar, o cliente herda a entrada e a saída deste processo
            Using proc As Process = Process.Start(New ProcessStartInfo("mariadb", strArgumentos) With {.UseShellExecute = False})
                proc.WaitForExit()
                Return proc.ExitCode
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("mysql: " & ex.Message)
            Return 2
        End Try
    End Function

    ' Um argumento entre aspas simples, que o Mono separa como o shell: ' vira '\''.
    Private Function Aspas(ByVal strArg As String) As String
        Return "'" & strArg.Replace("'", "'\''") & "'"
    End Function

End Module
