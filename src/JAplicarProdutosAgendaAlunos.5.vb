Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Cones
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Logs
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Reporting
Imports MilaLia.Reporting.Enums

Partial Public Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    Partial Private Class DadosLista
        Private _Agenda As Models.Agenda.Agenda
        Private _Situacao As String

        ''' <summary>
        ''' One list row per student. Values are stored as given, with no checks for Nothing or
        ''' empty text; Agenda and Situacao go through their property setters, so logic added there
        ''' also runs here.
        ''' </summary>
        Sub New(Agenda As Models.Agenda.Agenda, Processo As String, Nif As String, Nome As String, Selecionado As Boolean, situacao As String)
            Me.Agenda = Agenda
            Me.NumProcesso = Processo
            Me.Nif = Nif
            Me.Nome = Nome
            Me.Selecionado = Selecionado
            Me.Situacao = situacao
        End Sub

        Public Property Agenda As Models.Agenda.Agenda
            Get
                Return _Agenda
            End Get
            Set(value As Models.Agenda.Agenda)
                _Agenda = value
            End Set
        End Property

        Public Property Situacao As String
            Get
                Return _Situacao
            End Get
            Set(value As String)
                _Situacao = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Raised toward the host after saving; it carries no details of what was saved.
    ''' </summary>
    Public Delegate Sub GravouDadosEventHandler()
    ''' <summary>
    ''' Raised when the school year changes; the new year is passed as an Integer.
    ''' </summary>
    Public Delegate Sub MudouAnoLetivoEventHandler(AnoLetivo As Integer)

End Class
