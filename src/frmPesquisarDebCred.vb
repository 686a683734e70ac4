Public Class frmPesquisarDebCred
    Inherits Form
End Class
