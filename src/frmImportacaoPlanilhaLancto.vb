Public Class frmImportacaoPlanilhaLancto
    Inherits Form
End Class
