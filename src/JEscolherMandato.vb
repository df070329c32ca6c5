' Lists the mandates whose NIF belongs to a financial responsible of a given agenda, and reports
' the one the user double-clicks. PopulateForm must run first. It keeps the document, builds the
' services from the IdentificacaoCnnStr connection string, maps the agenda to its responsibles'
' NIFs and fills the grid through Preenche. Each grid row's Tag holds its Mandatos object. The
' double-click handler reads that Tag back, closes the form and raises EscolheuDados with the
' mandate and the stored document.
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.FRTDocumentos
Imports Faturacao.DBASE.Models.FRTIntegracao
Imports MilaLia.Servidor.Web.Common.DBConnections
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.FRTParamentros
Imports MilaLia.Servidor.Web.Common.Utils
Imports Faturacao.API.V2
Imports Faturacao.ExternalServices.Domain
Imports Gizmox.WebGUI.Forms

Public Class JEscolherMandato
    Inherits MilaLia.Core.Web.FormBase
    Private CnnIdent As String = ""
    Private LinhasAg As New List(Of LinhaAgenda)
    Private ApiAgenda As AgendaService
    Dim dirtyWarning As New WarningOnDirty
    Public Event ErroConcurrencial()
    Public Event EscolheuDados(Mandato As Mandatos, ByVal Doc As Documento)
    Private Doc As Documento
#Region "INIT"
    Public Sub PopulateForm(ByVal IdAgenda As Integer, ByVal Doc As Documento)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        Me.Doc = Doc
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Dim ApiArt As New ArtigosServicos(CnnIdent)
        ApiAgenda = New AgendaService()

        Dim ApiResp As New ResponsaveisFinanceiros(CnnIdent)
        Dim dcRespFin As Dictionary(Of Integer, Responsavel) = ApiResp.GetDc()

        Dim agendaAtual As Agenda = ApiAgenda.GetAgenda(IdAgenda)
        ' The single agenda is wrapped in a one-item list because the service takes a list of
        ' agendas and returns a NIF list per agenda.
        Dim dcIdAgendaNifs As Dictionary(Of Integer, List(Of String)) = ApiAgenda.GetDcIdAgendaNifsResponsaveis(New List(Of Agenda)({agendaAtual}), dcRespFin)

        Dim mandatosAPI As New MandatosCliente(CnnIdent)
        Dim dcMandatos As Dictionary(Of String, Mandatos) = mandatosAPI.GetDcNifsAtivos()

        ' Only the first entry's NIF list is used.
        Dim TupleListaNifs As List(Of String) = dcIdAgendaNifs.FirstOrDefault.Value
        ' Keeps every mandate whose NIF key is in that list, in the dictionary's enumeration
        ' order.
        Dim mandatosFaturacao = (From y In dcMandatos Where TupleListaNifs.Contains(y.Key)).Select(Function(x) x.Value).ToList
        Preenche(mandatosFaturacao)
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Public Sub Preenche(ByVal ListaMandatos As List(Of Mandatos))
        For Each e In ListaMandatos
            ' Rows.Add returns the new row's index, so the Tag lands on the row just added.
            Dim i = DGMandatos.Rows.Add(e.NomeCliente, e.GetMandatoStr, e.IBAN, e.BIC)
            DGMandatos.Rows(i).Tag = e
        Next
    End Sub
#End Region


    Private Sub JEscolherMandato_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub DGMandatos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGMandatos.CellDoubleClick
        ' Header clicks give a negative row index and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim fila As DataGridViewRow = DGMandatos.Rows(e.RowIndex)
        ' TryCast gives Nothing if the Tag is not a Mandatos, and the event then carries Nothing.
        Dim Linha As Mandatos = TryCast(fila.Tag, Mandatos)
        Me.Close()
        Me.Dispose()
        RaiseEvent EscolheuDados(Linha, Doc)
        Exit Sub
    End Sub


End Class
