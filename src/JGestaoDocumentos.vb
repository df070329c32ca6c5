Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Common
Imports Faturacao.Web.PdfPrinter
Imports Telerik.Reporting
Imports Faturacao.Web.Domain
Imports InovarMais.Reporting
Imports System.ComponentModel
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.ExExcel.Services
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.Logs.Models
Imports Faturacao.Logs.Repository
Imports Faturacao.Web.PdfReader
Imports Faturacao.Web.Service
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.Web.App_Forms
Imports Faturacao.DBASE.Services.PedidosPagamento
Imports Faturacao.ExExcel
Imports InovarMais.Core.Domain
Imports PdfSharp.Pdf
Imports System.Net.Mail
Imports Faturacao.Web.forms
Imports Faturacao.ExternalServices.Services

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JGestaoDocumentos
    Inherits InovarMais.Core.Web.FormBase
    Implements ISecure

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed objects are released only when disposing is True; on a finalizer call (False)
        ' other managed objects may already be collected, so they are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base cleanup runs in both cases, after this form's components have been released.
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private DadosAcesso As AcessoServico
    Private _LstAgenda As List(Of Agenda)
    Private _LstIdsAgenda As List(Of Integer)
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)
    ''' <summary>
    ''' This is created at declaration, so it exists before InitializeComponent runs and before any
    ''' handler can read it. Keys are compared as strings, so the lookup is case-sensitive.
    ''' </summary>
    Private DcDocsCliente As New Dictionary(Of String, List(Of ExternalServices.Domain.Documento))
    Private ErroBarraProgresso As String = ""
    Private IdVia As Integer
    Private _ListaVendas As New List(Of DocumentoDeVenda)
    Private ListaAlunos As New List(Of ExternalServices.Domain.DadosAluno)
    Private AlunosServ As New Services.AlunosService
    Private ApiAgenda As AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As ExternalServices.Domain.DadosEmailAlunos
    Private _InicioC As Boolean = True

    ''' <summary>
    ''' The refresh flags all start True and stay that way until code sets them to False.
    ''' </summary>
    Private _NeedRefreshNotasCredito As Boolean = True
    Private _NeedRefreshNotasDebito As Boolean = True
    Private _NeedRefreshLiquidacoes As Boolean = True
    Private _NeedRefreshNotasLancamento As Boolean = True
    Private _NeedRefreshNotasPagamento As Boolean = True
    Private Ent As String = "NIF"
    Private IDUtilizador As String
    Private DadosLog As New List(Of GenericLog(Of EnvioDeEmail))
    Private taxaCambio As Double
    Private _ErroBarraProgressoTodasVendas As String = ""
    ''' <summary>
    ''' This starts as an empty list rather than Nothing, so a loop over it before any load finds no
    ''' items instead of throwing NullReferenceException.
    ''' </summary>
    Private TodosDocumentos As List(Of ExternalServices.Domain.Documento) = New List(Of ExternalServices.Domain.Documento)
    ''' <summary>
    ''' Both print options default to False, meaning no A5 format and no logo, until something sets
    ''' them.
    ''' </summary>
    Private FormatoA5 As Boolean = False
    Private ComLogotipo As Boolean = False
    Private Pdf As Byte()

    Private ConnIdent As String
    Private DicIdDocDetalheEnvio As New Dictionary(Of String, DetalhesEnvioDocEmail)

    Private _DataDocInicio As DateTime
    Private _DataDocFim As DateTime
    Private _DataFiltroInicio As DateTime
    Private _DataFiltroFim As DateTime
    Private _IdAluno As Integer
    Private _Utilizador As String = ""
    Private _hashDocsComNotas As New HashSet(Of String)

    ''' <summary>
    ''' Despite the name, this is a Dictionary and not a HashSet, so each key maps to one string
    ''' value. Calling Add with a key that is already present throws ArgumentException.
    ''' </summary>
    Private _hashIdsDocsReferencias As New Dictionary(Of String, String)
    Private _lstResultados As List(Of String)
    Private _erroBarraProgresso As String = ""

    ''' <summary>
    ''' Keys and values are both strings, and each key maps to one value.
    ''' </summary>
    Private _dcAlunoProcesso As New Dictionary(Of String, String)

    ''' <summary>
    ''' This default subject stays in use unless it is replaced before sending.
    ''' </summary>
    Private AssuntoEnvio As String = "Envio de Documentos"
    Private MensagemEnvio As String = ""
    Private EmailDe As String = ""
    Private TaskEmail As TaskService
    Private PopupMsgProgress As JMensagemProgess

    ''' <summary>
    ''' Field initializers run after the base constructor and before this body, so collections
    ''' declared with New already exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
