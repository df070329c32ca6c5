Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports ServiceStack
Imports MilaLia.Core
Imports Faturacao.API.V1
Imports RelatoriosFaturacao
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProcessarDocumentos
    Inherits MilaLia.Core.Web.UserControlBase
    Implements ISecure

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer's component list only on an explicit Dispose call, not during
        ' finalization, and only when the designer actually created that list.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Kept outside the If so the base control's cleanup runs on both the disposing and the
        ' finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Variaveis"


    ''' <summary>
    ''' None of these reference fields has an initializer, so each list, dictionary and service
    ''' stays Nothing until it is assigned; reading one before then raises NullReferenceException.
    ''' </summary>
    Dim ApiPlanos As Faturacao.API.V1.PlanosDePagamento

    Dim ApiAgenda As AgendaService

    Dim ApiResponsaveis As Faturacao.API.V1.ResponsaveisFinanceiros

    Dim DadosAcesso As AcessoServico

    Dim DcProdutos As Dictionary(Of Int32, Artigos)
    ''' <summary>
    ''' Starts at 0 until a school year is assigned.
    ''' </summary>
    Dim AnoLetivo As Int32
    Dim AlunoSel As DadosAluno
    Dim DcAlunos As Dictionary(Of Int32, DadosAluno)


    Dim APIRemessa As API.V2.RemessasBanco
    Dim PhysicalPath As String
    Dim APIMandatos As API.V2.MandatosCliente

    Dim ListaDocs As List(Of Documento)

    Dim IDUtilizador As String
    Dim Utilizador As String
    Dim PBar As TaskBarEx.FrmProgressBar

    ''' <summary>
    ''' Unassigned DateTime fields hold DateTime.MinValue, so a range built before these are set
    ''' starts at the earliest representable date.
    ''' </summary>
    Private _DataInicial As DateTime
    Private _DataFinal As DateTime

    ''' <summary>
    ''' LISTA os produtos que estão na lista de produtos a repetir
    ''' </summary>
    Private _LstProdutosRepetidos As List(Of String)

    ''' <summary>
    ''' Lista as notas de credito para incluir no proceso da faturação
    ''' </summary>
    Private _LNC As List(Of Documento)
    ''' <summary>
    ''' Holds the same DateTime.MinValue default until a credit-note date is assigned.
    ''' </summary>
    Private DataNotaCredito As Date
    ''' <summary>
    ''' False until set.
    ''' </summary>
    Private IsNifPublico As Boolean
#End Region

End Class
