' Loads settlement lines from the billing documents web service, optionally keeps only those whose
' document id is in a given list, shows them in a grid and returns the chosen line through an
' event. PopulateForm must run first: it stores the access data and id filter that CarregaDados
' uses to fill the shared list, which PreencheRecibos then renders. Each grid row carries its line
' object in Tag, and the OK handler reads it back from there.
Option Explicit On
Option Strict On
Imports Faturacao
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Faturacao.DBASE

Public Class JListarRecibosDetalhes
    Inherits MilaLia.Core.Web.FormBase


#Region "Declarações"

    Dim DadosAcesso As AcessoServico
    Dim ErroBarraProgresso As String = ""

    Dim ApiAgenda As DBASE.Services.Agendas.AgendaService

    Private _ListaDocumentos As New List(Of ExternalServices.Domain.LinhasLiquidacao)
    Private _ListaIdsDocFiltrar As New List(Of String)

    Dim ConnIdent As String

#End Region

#Region "Inicialização"

    Public Sub PopulateForm(ByVal Acesso As AcessoServico, ByVal ListaIdsDocFiltrar As List(Of String))
        ' An empty list means no filtering; Nothing would fail at Count in CarregaDados.
        _ListaIdsDocFiltrar = ListaIdsDocFiltrar
        DadosAcesso = Acesso
        ApiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService
        ConnIdent = ApplicationHelper.CnnIdent()
        Call CarregaDados()
        Call PreencheRecibos()
    End Sub

    Private Sub CarregaDados()
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ErrosGetValores As String = ""
        _ListaDocumentos = ws.GetLinhasLiquidacoes(ErrosGetValores)
        ' Any error text is shown as a warning and the list is left empty, so the grid shows no
        ' rows.
        If Not String.IsNullOrEmpty(ErrosGetValores) Then
            MyMsg.W(ErrosGetValores)
            _ListaDocumentos = New List(Of ExternalServices.Domain.LinhasLiquidacao)
            Exit Sub
        End If
        If _ListaDocumentos Is Nothing Then
            _ListaDocumentos = New List(Of ExternalServices.Domain.LinhasLiquidacao)
        End If

        ' With ids {"A","B"}, only lines whose IdDoc is "A" or "B" remain.
        If _ListaIdsDocFiltrar.Count > 0 Then
            _ListaDocumentos = _ListaDocumentos.FindAll(Function(x) _ListaIdsDocFiltrar.Contains(x.IdDoc))
        End If

    End Sub

    Private Sub PreencheRecibos()
        DGLiquidacoes.Rows.Clear()
        For Each lin In _ListaDocumentos
            ' Amounts use two decimals, so 12.5 shows as "12.50".
            Dim ln As Integer = DGLiquidacoes.Rows.Add(New Object() {lin.GetNomeDocRecibo, lin.DataRecibo.ToString("dd-MM-yyyy"), lin.Entidade, lin.ValorRecibo.ToString("0.00"), lin.ValorRecebido.ToString("0.00"), lin.ValorPendente.ToString("0.00"), lin.GetNomeDocOrig()})
            DGLiquidacoes.Rows(ln).Tag = lin
        Next
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Dim Lin As Gizmox.WebGUI.Forms.DataGridViewRow = DGLiquidacoes.CurrentRow()
        If Lin Is Nothing Then
            Exit Sub
        End If

        ' TryCast gives Nothing if Tag is not a settlement line, so handlers may receive Nothing.
        Dim Linha As ExternalServices.Domain.LinhasLiquidacao = TryCast(Lin.Tag, ExternalServices.Domain.LinhasLiquidacao)
        Me.Close()
        Me.Dispose()

        ' Raised after the form is closed and disposed, so handlers get only the line.
        RaiseEvent EscolheuRecibo(Linha)

    End Sub

#End Region

#Region "Eventos"

    Public Event EscolheuRecibo(ByVal LinhaRec As ExternalServices.Domain.LinhasLiquidacao)

#End Region

End Class
