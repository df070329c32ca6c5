' Rules the jobs depend on, in the program's own classes (Utils, ApplicationHelper).
Imports Faturacao.DBASE.Models.Planos
Imports Faturacao.Web
Imports Xunit

Public Class RegrasTests

    <Fact>
    Public Sub ValidaNifEIbanPeloDigitoDeControlo()
        ' Each valid/invalid pair differs only in its final character, so the assertions check
        ' that the last control digit alone decides the result, for the NIF and for the IBAN.
        Assert.True(Utils.ValidaNIF("245831720"))
        Assert.False(Utils.ValidaNIF("245831726"))
        Assert.True(Utils.IsValidIBAN("PT50000201231234567890154"))
        Assert.False(Utils.IsValidIBAN("PT50000201231234567890155"))
    End Sub

    <Fact>
    Public Sub VersaoDeTesteRecusaOSextoPlanoDoAno()
        ' The context has to exist before SessionHelper is written. The school year set next is
        ' the one whose plans the permission check counts.
        Host.Programa.CriaContexto()
        SessionHelper.AnoLetivoInteiro = 2090
        Dim api As New Faturacao.API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())
        Dim criados As New List(Of PlanoPagamento)
        Try
            For i = 1 To 5
                ' Permission is asserted before each of the five saves and refused after the
                ' fifth, so the limit tested is five plans in that year.
                Assert.True(Utils.TemPermissaoParaAdicionarPlanos())
                Dim p As New PlanoPagamento With {.Nome = "Plano limite " & i, .AnoLetivo = 2090}
                api.Save(p)
                criados.Add(p)
            Next
            Assert.False(Utils.TemPermissaoParaAdicionarPlanos())
        Finally
            ' Deleting the created plans lets a rerun start without the five plans already present
            ' for that year.
            criados.ForEach(Sub(p) api.Delete(p))
        End Try
    End Sub

    <Fact>
    Public Sub AgendaNaoSeGravaEnquantoOutroUtilizadorGeraDocumentos()
        Host.Programa.CriaContexto()
        Dim agenda As New Faturacao.DBASE.Models.Agenda.Agenda
        Assert.True(ApplicationHelper.VerificaSePodeGravarAgenda(agenda))
        ' EstaAGerarDocumentoAgenda is shared state. The Finally resets it so later agenda saves
        ' in the same process are not refused.
        ApplicationHelper.EstaAGerarDocumentoAgenda = True
        Try
            Assert.False(ApplicationHelper.VerificaSePodeGravarAgenda(agenda))
        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        End Try
    End Sub
End Class
