Public Class frmMySqlConfigEdit
    Inherits Form
    Public keyValue As String
    Public nomeAnterior As String
    Public inserindo As Boolean = True
End Class
