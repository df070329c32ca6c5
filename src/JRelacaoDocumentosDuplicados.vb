' The project's own screen, missing from src (Faturacao.Web.JRelacaoDocumentosDuplicados): looks in the
' invoicing program for non-annulled documents that look issued twice (same client, document type, date
' and total) and shows them grouped.
Imports Faturacao.ExternalServices.Domain

Public Class JRelacaoDocumentosDuplicados
    Inherits MilaLia.Core.Web.FormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Looks for duplicates of all clients, or only of the given client (NIF/code).
    ''' </summary>
    Public Sub PopulateForm(acesso As AcessoServico, cliente As String)
        dgtContribuinte.HeaderText = ApplicationHelper.GetTxtEntidade(ApplicationHelper.NifSessao())
        DGDocumentos.Rows.Clear()
        If acesso Is Nothing Then
            MyMsg.W("Acesso ao serviço inválido")
            Exit Sub
        End If

        Dim entidades As New List(Of String)
        If Not String.IsNullOrWhiteSpace(cliente) Then entidades.Add(cliente.Trim())
        Dim ws As New Global.Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(acesso)
        Dim msg As String = ""
        Dim documentos = ws.GetDocumentosHistorico(msg, New DadosFiltro(entidades, True, New List(Of String), New List(Of String)))
        If documentos Is Nothing Then
            MyMsg.W(If(String.IsNullOrEmpty(msg), "Não foi possível obter os documentos.", msg))
            Exit Sub
        End If

        Dim moeda = ApplicationHelper.GetMoeda(ApplicationHelper.NifSessao())
        Dim grupos = documentos.Where(Function(d) d IsNot Nothing AndAlso Not d.Anulado).
            GroupBy(Function(d) New With {Key .Entidade = If(String.IsNullOrEmpty(d.NIF), d.Entidade, d.NIF), Key d.TipoDoc, Key .Data = d.DataDoc.Date, Key d.ValorTotal}).
            Where(Function(g) g.Count() > 1).
            OrderBy(Function(g) g.Key.Data).ToList()

        Dim n As Integer = 0
        For Each g In grupos
            n += 1
            For Each d In g.OrderBy(Function(x) x.Iddoc)
                Dim i = DGDocumentos.Rows.Add(n, d.GetNomeDoc(), d.DataDoc.ToString("dd-MM-yyyy"), d.NomeEnt, If(String.IsNullOrEmpty(d.NIF), d.Entidade, d.NIF),
                                              d.ValorTotal.ToString("0.00") & " " & moeda)
                DGDocumentos.Rows(i).Tag = d
            Next
        Next
        lblTitulo.Text = If(n = 0, "Não foram encontrados documentos duplicados.", "Grupos de documentos com o mesmo cliente, tipo, data e total: " & n)
    End Sub

End Class
