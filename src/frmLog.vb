Public Class frmLog
    Inherits Form
    Public Sub New(ByVal strCaminhoLog As String)
        Throw New NotImplementedException()
    End Sub
End Class
