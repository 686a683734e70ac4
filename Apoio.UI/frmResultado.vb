Public Class frmResultado
    Inherits Form

    Public Sub New(ByVal strTitulo As String, ByVal strAbas() As String, ByVal strSQLs() As String, ByVal intLargura As Integer, ByVal intAltura As Integer, ByVal estado As FormWindowState)
        Throw New NotImplementedException()
    End Sub

End Class
