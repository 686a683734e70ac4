Imports Xunit
Imports CTB.NET

''' <summary>
''' Calls modLocal.validaCnpj directly without Programa.Entrar; punctuation is accepted, and a wrong
''' check digit or a short number is rejected.
''' </summary>
Public Class ValidaCnpjTests

    <Fact>
    Public Sub CnpjValidoComOuSemPontuacao()
        Assert.True(modLocal.validaCnpj("11.222.333/0001-81"))
        Assert.True(modLocal.validaCnpj("11222333000181"))
    End Sub

    <Fact>
    Public Sub CnpjComDigitoErradoOuTamanhoErrado()
        Assert.False(modLocal.validaCnpj("11.222.333/0001-82"))
        Assert.False(modLocal.validaCnpj("11.222.333/0001"))
    End Sub

End Class
