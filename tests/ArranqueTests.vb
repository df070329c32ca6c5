Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests in this assembly run one at a time because of the assembly-level CollectionBehavior
''' setting above.
''' </summary>
Public Class ArranqueTests
    <Fact>
    Public Sub SemArgumentosIndicaUso()
        ' Main must return exit code 2 when it gets an empty argument array.
        Assert.Equal(2, Host.Programa.Main(New String() {}))
    End Sub

    <Fact>
    Public Sub AbreMenuUtilizadoresComSessaoDoAnfitriao()
        Host.Programa.CriaContexto()
        Assert.Equal("500000000", Faturacao.Web.SessionHelper.NIFEscola)
        Dim ecra = Host.Programa.AbreEntrada(New String() {"MenuUtilizadores"})
        Assert.IsType(Of Faturacao.Web.MenuUtilizadores)(ecra)
    End Sub

    <Fact>
    Public Sub LeAlunosDaEscolaComCodigoPostal()
        Host.Programa.CriaContexto()
        ' Expects three students for the session's school; the one at index 1 must have postal
        ' code 1000-123 and Lisboa as its locality.
        Dim alunos = New Faturacao.Web.Services.AlunosService().GetDcAlunos(Faturacao.Web.SessionHelper.NIFEscola)
        Assert.Equal(3, alunos.Count)
        Assert.Equal("1000-123", alunos(1).CodPostal)
        Assert.Equal("Lisboa", alunos(1).Localidade)
    End Sub
End Class
