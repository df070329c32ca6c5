Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ArranqueTests
    <Fact>
    Public Sub SemArgumentosIndicaUso()
        Assert.Equal(2, Host.Programa.Main(New String() {}))
    End Sub

    <Fact>
    Public Sub AbreMenuUtilizadoresComSessaoDoAnfitriao()
        Host.Programa.CriaContexto()
        Assert.Equal("500000000", Faturacao.Web.SessionHelper.NIFEscola)
        Dim ecra = Host.Programa.AbreEntrada(New String() {"MenuUtilizadores"})
        Assert.IsType(Of Faturacao.Web.MenuUtilizadores)(ecra)
    End Sub
End Class
