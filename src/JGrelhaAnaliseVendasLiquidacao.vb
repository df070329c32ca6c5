' Passes the document list, date range, access data, student dictionary, CAE and flag unchanged to
' the contained grid's PopulateForm.
Imports Faturacao
Public Class JGrelhaAnaliseVendasLiquidacao

    Public Sub PopulateForm(ByVal LstDocumentos As List(Of ExternalServices.Domain.AnaliseVendasLiq), ByVal DataInicio As Date, ByVal DataTermo As Date, ByVal DadosAcesso As AcessoServico, ByVal DcAlunos As Dictionary(Of Integer, DadosAluno), ByVal CAE As String, ByVal ProcDataLiq As Boolean)
        ' The arguments are forwarded in the same order, so any filtering or validation happens
        ' inside GrelhaAnaliseVendasLiquidacao1.
        Me.GrelhaAnaliseVendasLiquidacao1.PopulateForm(LstDocumentos, DataInicio, DataTermo, DadosAcesso, DcAlunos, CAE, ProcDataLiq)
    End Sub

End Class
