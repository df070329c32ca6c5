Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.Web.Services
Imports Faturacao.DBASE.Models.Agenda
Imports MilaLia.Core.Web.Controls
Imports Faturacao.ExternalServices.Domain

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only release the container when called from Dispose, not from a finalizer. components
        ' stays Nothing if no component was ever added to it, so it is checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is always asked to dispose, whatever the value of disposing, so its own
        ' cleanup also runs on the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblNumIrmaos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbNumIrmaos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbPeriodicidade As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblPeriodicidade As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlPeriodo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents selecaoProduto As SelecaoProduto
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtQuantidade As Gizmox.WebGUI.Forms.TextBox

    Private DadosAcesso As AcessoServico
    Private CnnIdent As String
    Private APIAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    ''' <summary>
    ''' These agenda lists and the service fields above them start as Nothing, unlike the lists
    ''' created with New further down. Code that reads them must run after they are assigned.
    ''' </summary>
    Private LstAgendas As List(Of Agenda)
    Private LstAgendasAplicar As List(Of Agenda)
    Private linhasAgenda As List(Of LinhaAgenda)
    Private AlunosServ As New AlunosService
    Private _ErroBarraProgresso As String = ""
    Private ListaDeProdutos As New List(Of Artigos)
    Private DcDados As New Dictionary(Of Integer, DadosLista)
    Public Event GravouDados As GravouDadosEventHandler
    Private ServCli As ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes

    Public Event MudouAnoLetivo As MudouAnoLetivoEventHandler

    ''' <summary>
    ''' This dictionary is created with the form and keyed by an Integer, so it exists before any
    ''' method runs. Adding the same key twice through Add throws.
    ''' </summary>
    Private _DcIdAlunoDadosAnoLetivo As New Dictionary(Of Integer, DadosAluno)

    Private _NIFEscola As String = ""
    Private _Utilizador As String = ""

    Private _ListaAnosLetivos As List(Of Integer)

    Private dirtyWarning As New WarningOnDirty()
    ''' <summary>
    ''' This starts as Nothing, not as an empty dictionary, so every read must test for Nothing
    ''' until a value is assigned.
    ''' </summary>
    Private _dicAlunosIrmaos As Dictionary(Of Integer, List(Of Integer)) = Nothing

    Private _ListaErros As New List(Of String)

    ''' <summary>
    ''' These three String lists start empty with every new form instance. They are not shared
    ''' between instances.
    ''' </summary>
    Private lstAnos As New List(Of String)
    Private lstTurmas As New List(Of String)
    Private lstSituacao As New List(Of String)

    ''' <summary>
    ''' Constructor code placed before InitializeComponent would run before the designer has set up
    ''' the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
