Public Class frmCadastroPlanoContas
    Inherits Form
End Class
