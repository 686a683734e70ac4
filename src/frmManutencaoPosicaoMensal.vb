Public Class frmManutencaoPosicaoMensal
    Inherits Form
End Class
