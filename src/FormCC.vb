' Hosts the current-accounts menu control and forwards the caller's school email, Inovar flag,
' school year and year list to it with full access.
Imports Faturacao.ExternalServices.Domain

Public Class FormCC


    Public Sub PopulateForm(_emailEscola As String, _utilizadorInovar As Boolean, _anoLetivo As Integer, listaAnosLetivos As List(Of Integer))

        Dim dadosEmailAluno As New DadosEmailAlunos
        Dim dcDadosAlunos = New Dictionary(Of String, DadosAluno)

        ' An empty string, an empty DadosEmailAlunos and an empty student dictionary are passed,
        ' so this form supplies no student data.
        MenuContasCorrentes1.PopulateForm(_emailEscola, _utilizadorInovar, _anoLetivo, String.Empty, TipoPerfilAcesso.AcessoTotal, dadosEmailAluno, listaAnosLetivos, dcDadosAlunos)


    End Sub
End Class
