Public Class frm2014RelPagar
    Inherits Form
End Class
