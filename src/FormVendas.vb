' Hosts the sales menu control, forwarding the caller's year, students, email and exchange rate
' with full access.
Imports Faturacao.ExternalServices.Domain

Public Class FormVendas

    Public Sub PopulateForm(_anoLetivo As Integer, _dcAlunos As Dictionary(Of Integer, DadosAluno), EmailEscola As String, taxaEurosMeticais As Double)
        Dim dadosEmailAluno As New DadosEmailAlunos


        ' The remaining arguments are an empty string and an empty DadosEmailAlunos.
        MenuVendas1.PopulateForm(_anoLetivo, _dcAlunos, String.Empty, TipoPerfilAcesso.AcessoTotal, dadosEmailAluno, EmailEscola, taxaEurosMeticais)
    End Sub
End Class
