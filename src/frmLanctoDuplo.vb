Public Class frmLanctoDuplo
    Inherits Form
    Friend WithEvents txtValor As New TextBox
    Friend WithEvents txtDescricaoHistoricoDeb As New TextBox
    Friend WithEvents txtDescricaoHistoricoCred As New TextBox
    Friend WithEvents txtContaDebito As New TextBox
    Friend WithEvents dtpData As New DateTimePicker
    Friend WithEvents rbRegulatorio As New RadioButton
    Friend WithEvents rbSocietario As New RadioButton
    Friend WithEvents rbFiscal As New RadioButton
    Friend WithEvents rbFiscal2 As New RadioButton

    Public Sub Localizar(ByVal id As Double)
        Throw New NotImplementedException()
    End Sub
End Class
