Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE
Imports MilaLia.Core.Web
Imports Faturacao.Web.Utilidades
Imports Faturacao.Componentes
Imports Faturacao.API
Imports Faturacao.API.V2
Imports Faturacao.Common
Imports Faturacao.Middleware
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Infrastructure.ExternalServices
Imports Faturacao.Web.Implementacoes
Imports Faturacao.Services
Imports Evnelia
Imports MilaLia.Reporting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JDadosFaturar
    Inherits MilaLia.Core.Web.FormBase

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-owned components, so the
        ' guard avoids a NullReferenceException on disposal.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is True, so the base form always gets to release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkDefinirHora As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkGerarCobrancaDD As Gizmox.WebGUI.Forms.CheckBox

    Private ListaDocs As List(Of Faturacao.ExternalServices.Domain.Documento)
    Private DadosAcesso As AcessoServico

    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached, so raising it without a
    ''' subscriber is silent.
    ''' </summary>
    Public Event ConfirmarFaturarDocs As ConfirmarFaturarDocsEventHandler

    Private DcLinhasAgendas As Dictionary(Of Integer, List(Of Faturacao.DBASE.Models.Agenda.LinhaAgenda))
    Private DcAgendaAluno As Dictionary(Of Integer, Faturacao.ExternalServices.Domain.DadosAluno)
    ''' <summary>
    ''' This dictionary is created empty at construction and can be read at any time, unlike the
    ''' Dictionary fields above it declared without New, which start as Nothing.
    ''' </summary>
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel) = New Dictionary(Of Integer, Responsavel)
    Private DcProdutos As Dictionary(Of Integer, Artigos)
    Private ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    Private dirtyWarning As WarningOnDirty = New WarningOnDirty()
    Private DcIdAgendaAno As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' The key uses the default string comparer, which is ordinal and case-sensitive, so keys that
    ''' differ only in case or spacing are stored as separate entries.
    ''' </summary>
    Private DcNifsMandatos As New Dictionary(Of String, Mandatos)
    Private APIMandatos As Faturacao.API.V2.MandatosCliente
    Private FatServ As New Faturacao.Services.FaturacaoService

    Private LstAgendas As New List(Of Faturacao.DBASE.Models.Agenda.Agenda)

    Private LstDataUltimoDocFac As New List(Of Faturacao.ExternalServices.Domain.DataUltimoDocumento)
    Private LstDataUltimoDocNC As New List(Of Faturacao.ExternalServices.Domain.DataUltimoDocumento)

    Private Angola As Boolean = False

    ''' <summary>
    ''' Starts as an empty list, so it can be counted or iterated before anything is added, while
    ''' the two lists declared after it start as Nothing.
    ''' </summary>
    Private _LstErrosSeries As New List(Of String)
    Private _LstNotasCreditoProcessar As List(Of Faturacao.ExternalServices.Domain.Documento)
    Private _LstSeries As List(Of Faturacao.ExternalServices.Domain.SeriesDocs)
    ''' <summary>
    ''' List.Contains compares strings ordinally, so a payment-mode code matches an entry here only
    ''' on exact case.
    ''' </summary>
    Private _modoPagContaCaixaTalatona As New List(Of String)({"MB", "RPT"})
    Private _confGeral As Faturacao.ExternalServices.Domain.ConfiguracoesGerais
    Private _temAcessoContasCaixa As Boolean

    ''' <summary>
    ''' InitializeComponent must run before anything touches the controls, because every WithEvents
    ''' field below is Nothing until it is assigned there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
