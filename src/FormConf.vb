' Hosts the configuration menu control and passes it the caller's values, plus the shared users
' connection, full access and a one-item extra-activities list.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DTOs

Public Class FormConf

    Public Sub PopulateForm(_UtInovar As Boolean, _emailEscola As String, _ListaAnos As List(Of Integer), _AnoLetivo As Integer, _DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), taxaEurosMeticais as Double)

        Dim dadosEmailAluno As New DadosEmailAlunos


        Dim lista As New List(Of AtividadesExtraAluno)
        ' This single entry, dated today on both dates, is the only item in the extra-activities
        ' list the menu receives.
        lista.Add(New AtividadesExtraAluno(1, 12, "Teste", 51102, "51726", "Aluno", Date.Today, Date.Today))

        ' The Inovar flag comes before the email here, unlike in FormCC.
        MenuConfiguracao1.PopulateForm(_UtInovar, _emailEscola, _ListaAnos, _AnoLetivo, _DcIdAlunoDadosAnoLetivo, ApplicationHelper.CnnUtilizadores, TipoPerfilAcesso.AcessoTotal, dadosEmailAluno, taxaEurosMeticais, lista)


    End Sub
End Class
