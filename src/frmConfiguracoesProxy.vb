Public Class frmConfiguracoesProxy
    Inherits Form
End Class
