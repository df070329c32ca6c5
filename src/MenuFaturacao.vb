' Hosts the billing screens for one student, switching between financial, billing, current-account
' and query tabs. PopulateForm stores the school, user and exchange-rate values in the shared
' session and application helpers and keeps the student data in fields. It then hooks the
' tab-change event and fills whichever tab is showing. VerificaTabs fills only the selected tab's
' child control, and it runs again on every tab change. PopulateForm must run before any tab
' change, because the handler is attached there and the fields it reads are set there.
Imports Faturacao.Misc
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Dialogs.Web

Public Class MenuFaturacao
    Inherits MilaLia.Core.Web.UserControlBase
#Region "Variaveis Privadas"
    Private Aluno As DadosAluno
    Private CnnIdent As String = ""
    Private NomeAluno As String
    Private ListaAnosLetivos As List(Of Integer)
    Private DcProdutos As Dictionary(Of Integer, ExternalServices.Domain.Artigos)
    Private AnoLetivo As Integer
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService
    Private baseUrl As String = ""
    Private LstFiliacao As List(Of Responsavel)

    Private UtilizaProdutosExternos As Boolean

#End Region

#Region "Propriedades"

#End Region

#Region "Construtor"

    ''' <summary>
    ''' The connection check uses the ident connection string at construction time, before
    ''' PopulateForm has set any session values.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DBASE.BaseService.CheckConnection(ApplicationHelper.GetCnnStrIdent())

    End Sub


#End Region

#Region "Métodos Públicos"

    Public Sub PopulateForm(ByVal AnoLetivo As Integer, ByVal Aluno As DadosAluno, ByVal ListaAnosLetivos As List(Of Integer), ByVal LstFiliacao As List(Of Responsavel), EmailEscola As String, NIFEscola As String, CnnUtilizadores As String, pkUtilizador As Integer, dadosEmail As DadosEmailAlunos, taxaCambio As Double)
        ApplicationHelper.CnnUtilizadores = CnnUtilizadores
        SessionHelper.NIFEscola = NIFEscola
        SessionHelper.PKUtilizador = pkUtilizador
        SessionHelper.DadosEmailAlunos = dadosEmail
        ApplicationHelper.TaxaEuroMeticais = taxaCambio
        SessionHelper.AnoLetivoInteiro = AnoLetivo
        ' When the school's NIF marks process numbers as customer codes, the student's NIF is
        ' replaced by the process number. Later lookups by Aluno.Nif, such as the query tab's name
        ' map, then use that number.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            Aluno.Nif = CStr(Aluno.NumProcesso)
        End If
        CnnIdent = ApplicationHelper.GetCnnStrIdent
        ApiAgenda = New DBASE.Services.Agendas.AgendaService

        Dim srvArtigos As New API.V1.ArtigosServicos(CnnIdent)
        DcProdutos = srvArtigos.GetDcArtigos(False)

        ' This sets the school year on the caller's DadosAluno object, not on a copy.
        Aluno.AnoLetivo = AnoLetivo
        Me.Aluno = Aluno
        NomeAluno = Aluno.Nome
        Me.ListaAnosLetivos = ListaAnosLetivos
        Me.DcProdutos = DcProdutos
        Me.AnoLetivo = AnoLetivo

        ' A guardian NIF of "0" is blanked in place on the caller's list. A Nothing list is stored
        ' as it is.
        If Not LstFiliacao Is Nothing Then
            For Each r As Responsavel In LstFiliacao
                If r.Nif = "0" Then
                    r.Nif = ""
                End If
            Next
        End If

        Me.LstFiliacao = LstFiliacao

        AcessoServico.CheckMail(CnnIdent, EmailEscola)

        ' Each call attaches the handler again, so calling PopulateForm twice makes VerificaTabs
        ' run twice per tab change.
        AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControl1_Mudou
        Dim Avisos As String = ""

        ' Para esta escola esconder a Tab do CC
        If SessionHelper.NIFEscola = "600087611" Then TabCC.Visible = False

        ' SelectedIndexChanged does not fire for the tab already selected, so the initial tab is
        ' filled here.
        VerificaTabs()

        Dim LstAvisos As List(Of String) = Utils.DetetaDadosInvalidosParaCriarDocs(CnnIdent, Aluno.IdAluno, SessionHelper.NIFEscola)

        ' Warnings about invalid data appear in a modal dialog only after the tabs are filled. An
        ' empty list shows nothing.
        If LstAvisos.Count > 0 Then
            Dim d As New JAvisos
            d.PopulateForm(LstAvisos)
            d.ShowDialog()
        End If

    End Sub

#End Region

#Region "Eventos"

    Private Sub TabControl1_Mudou(sender As Object, e As EventArgs)
        VerificaTabs()
    End Sub
#End Region

#Region "Procedimentos Privados"

    ''' <summary>
    ''' Each branch compares SelectedItem with one tab, so at most one control is filled per call.
    ''' The agenda is fetched again on every visit.
    ''' </summary>
    Private Sub VerificaTabs()

        If TabControl1.SelectedItem Is TabFinaceiro Then
            ListaResponsaveis1.PopulateForm(Aluno, ListaAnosLetivos, AnoLetivo, LstFiliacao)
        End If

        If TabControl1.SelectedItem Is TabFaturacao Then
            ' A missing student gives id 0, and a missing service leaves Agenda as Nothing, which
            ' the control receives unchanged.
            Dim IdAluno As Integer = 0
            If Aluno IsNot Nothing Then IdAluno = Aluno.IdAluno
            Dim Agenda As DBASE.Models.Agenda.Agenda = Nothing
            If ApiAgenda IsNot Nothing Then Agenda = ApiAgenda.GetAgenda(IdAluno, AnoLetivo)
            LAgenda1.PopulateForm(Aluno, Agenda, AnoLetivo)
        End If

        If TabControl1.SelectedItem Is TabCC Then
            Dim IdAluno As Integer = 0
            If Aluno IsNot Nothing Then IdAluno = Aluno.IdAluno
            Dim Agenda As DBASE.Models.Agenda.Agenda = Nothing
            If ApiAgenda IsNot Nothing Then Agenda = ApiAgenda.GetAgenda(IdAluno, AnoLetivo)
            LContaCorrenteGeral1.PopulateForm(Aluno, Agenda)
        End If

        If TabControl1.SelectedItem Is TabConsulta Then
            Dim IdAluno As Integer = 0
            If Aluno IsNot Nothing Then IdAluno = Aluno.IdAluno
            Dim Agenda As DBASE.Models.Agenda.Agenda = Nothing
            If ApiAgenda IsNot Nothing Then Agenda = ApiAgenda.GetAgenda(IdAluno, AnoLetivo)

            ' Without an agenda the name map stays Nothing. Otherwise the student's own NIF is
            ' added when missing, so a student with NIF "123" and no documents under it still gets
            ' the entry ("123", Nome).
            Dim DcNIFNomes As Dictionary(Of String, String) = Nothing
            If Agenda IsNot Nothing Then
                Dim DocsGeralService As New DBASE.Services.Documentos.DocumentosGeralService
                DcNIFNomes = DocsGeralService.GetDcNIFNomesEmDocumentos(Agenda.ID, ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola))
                If Not DcNIFNomes.ContainsKey(Aluno.Nif) Then
                    DcNIFNomes.Add(Aluno.Nif, Aluno.Nome)
                End If
            End If

            ' The student map for the query control holds just this student, keyed by IdAluno.
            Dim DcAlunos As New Dictionary(Of Integer, DadosAluno)
            DcAlunos.Add(Aluno.IdAluno, Aluno)

            ListaMapasCtrl1.PopulateForm(AnoLetivo, Aluno.Nif, Aluno.Nome, DcAlunos, TipoMapas.MapasAluno, DcNIFNomes)
        End If
    End Sub

#End Region

End Class
