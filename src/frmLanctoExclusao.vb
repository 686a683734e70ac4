Public Class frmLanctoExclusao
    Inherits Form
End Class
