Public Class frmAtualizarPreDefinicoes
    Inherits Form
End Class
