' Wraps ProcessarDocumentos1. PopulateForm passes the year and student dictionary unchanged to
' that control's own PopulateForm and does no work itself.
Imports Faturacao.ExternalServices.Domain

Public Class JProcessaDocs

#Region "EVENTOS"

    Public Event GravouDados()

#End Region

    Public Sub PopulateForm(ByVal AnoLetivo As Integer, ByVal DcAlunos As Dictionary(Of Integer, DadosAluno))
        ProcessarDocumentos1.PopulateForm(AnoLetivo, DcAlunos)

    End Sub


    Private Sub ProcessarDocumentos1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessarDocumentos1.Load

    End Sub
End Class
