Public Class frmLogin
    Inherits Form
End Class
