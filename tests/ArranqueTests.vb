Imports Xunit

Public Class ArranqueTests
    <Fact>
    Public Sub SemArgumentosIndicaUso()
        Assert.Equal(2, Host.Programa.Main(New String() {}))
    End Sub
End Class
