Public Class frmRelRazao
    Inherits Form
End Class
