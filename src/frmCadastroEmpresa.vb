Public Class frmCadastroEmpresa
    Inherits Form
End Class
