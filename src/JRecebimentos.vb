Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.WebControls
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Modelos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JRecebimentos
    Inherits MilaLia.Core.Web.FormBase

#Region "Eventos"
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The guard skips the container when it was never created and during finalizer-only
        ' disposal, where other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs even when disposing is False, so the base form always gets its own cleanup.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim DadosAcesso As AcessoServico
    Dim Agenda As Faturacao.DBASE.Models.Agenda.Agenda
    Dim DcResponsaveis As Dictionary(Of Integer, Responsavel)

    ''' <summary>
    ''' Left as Nothing until loaded, unlike the lists below, which exist from construction.
    ''' </summary>
    Dim LPendendes As List(Of DocumentosPendentes)
    Dim dirtyWarning As New WarningOnDirty()
    Dim ListaResultados As New List(Of ResultadosFaturacao)

    Dim ApiAgenda As AgendaService
    ''' <summary>
    ''' One popup is created per form and reused for every save on this instance.
    ''' </summary>
    Dim PopupResultados As JResultadosFaturacao = New JResultadosFaturacao()
    ''' <summary>
    ''' Public and True by default; the owner can turn it off after construction.
    ''' </summary>
    Public DeixaEditarValorPendente As Boolean = True
    Dim DcNifs As New Dictionary(Of String, DadosCliente)
    Dim DcClientesServico As New Dictionary(Of String, DadosCliente)
    Dim _SerieDoc As String = ""
    Dim TipoDoc As String = ""
    Dim ListaModosPagamento As New List(Of ModosPagamento)
    Dim Angola As Boolean = False
    ''' <summary>
    ''' Built per form instance, so changing this list affects only this screen.
    ''' </summary>
    Dim ModoPagContaCaixa As New List(Of String)(New String() {"MB", "RPT"})
    Dim DataDocumentoEmitir As Date
    Dim ModoPag As String = ""
    Dim _ErroBarraProgresso As String = ""
    Dim LstDoc As New List(Of Documento)   'Lista de documentos servicos ou produtos
    ''' <summary>
    ''' Starts at zero, so no excess is assumed until one is set.
    ''' </summary>
    Dim _ValorExcesso As Double = 0
    ''' <summary>
    ''' Date fields default to Date.MinValue until assigned, so an unset date is not today.
    ''' </summary>
    Dim _DataDoc As Date
    Dim _ConfGeral As ConfiguracoesGerais
    Dim _ZenlevioCBranco As Boolean = False
    Dim _observacoes As String = ""
    Dim _temAcessoContasCaixa As Boolean = False
    Dim _usaAdiantamentos As Boolean = False

    Dim IDUtilizador As String
    Dim Utilizador As String

    Dim PBar As TaskBarEx.FrmProgressBar

    ''' <summary>
    ''' Starts as Nothing rather than an empty set, so any read before it is assigned throws; every
    ''' use must test for Nothing first.
    ''' </summary>
    Dim _hDocsDebitoDireto As HashSet(Of String) = Nothing

    ''' <summary>
    ''' VB runs the field initializers before this body, so the lists, dictionaries and results
    ''' popup already exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
