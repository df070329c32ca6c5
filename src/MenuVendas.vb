' Hosts a tabbed sales menu: which pages are visible depends on the session's user type and
' configuration, and each page's control is filled with data the first time its tab is selected.
' PopulateForm must run first. It stores the connection string, user, email data, exchange rate
' and school year in shared helpers, keeps the year and student dictionary in fields, and fills
' the document-processing control. The tab handlers then pass that year and dictionary to each
' page's control. A student picked in a list dialog is loaded, with its agenda, into the billing
' and current-account controls.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Interfaces.Util
Imports Faturacao.Services
Imports Faturacao.Web.Relatorios
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Gateways
Imports Gizmox.WebGUI.Forms
Imports System.Data.SqlClient


Public Class MenuVendas

#Region "Variaveis"

    Dim AnoLetivo As Integer
    Dim DcAlunos As Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Each load flag starts True, meaning its page's control has not been filled yet.
    ''' TabControl1_SelectedIndexChanged sets a flag to False after that page's first selection, so
    ''' later visits keep what the control already shows.
    ''' </summary>
    Dim loadConsulta As Boolean = True
    Dim loadVendas As Boolean = True
    Dim loadUtilitarios As Boolean = True
    Dim loadAgendas As Boolean = True
    Dim loadLogEmail As Boolean = True
    Dim loadValidacoes As Boolean = True
    ''' <summary>
    ''' Set either by SetSelectedStudent or by EscolheuCliente. EscolheuCliente compares against it
    ''' to ignore picking the same student twice.
    ''' </summary>
    Dim SelectStudent As DadosAluno
    Dim loadMultas As Boolean = True
    ''' <summary>
    ''' Created only in PopulateForm, so a student must not be chosen before PopulateForm has run.
    ''' </summary>
    Dim ApiAgenda As AgendaService

#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Faturacao.DBASE.BaseService.CheckConnection(ApplicationHelper.GetCnnStrIdent())

    End Sub

    Public Sub PopulateForm(_anoLetivo As Integer, _dcAlunos As Dictionary(Of Integer, DadosAluno), cnnUtilizadores As String, pkUtilizador As Integer, dadosEmail As DadosEmailAlunos, EmailEscola As String, taxaEurosMeticais As Double)

        'Para ir buscar connectionStrings a Bd utilizadores:
        Utils.ApplicationHelper.CnnUtilizadores = cnnUtilizadores

        ' These shared session values are what later code reads back, for example
        ' SessionHelper.NIFEscola and the user-type checks below.
        Utils.SessionHelper.PKUtilizador = pkUtilizador

        Dim cnnInovarIdent As String = Utils.ApplicationHelper.GetCnnStrIdent()
        Dim msg As String = AcessoServico.CheckMail(cnnInovarIdent, EmailEscola)

        Utils.SessionHelper.DadosEmailAlunos = dadosEmail

        Utils.ApplicationHelper.TaxaEuroMeticais = taxaEurosMeticais

        Utils.SessionHelper.AnoLetivoInteiro = _anoLetivo
        'Configurar se tem acesso a tabPages de vendas
        Me.TabPageAlunos.Hide()
        Me.TabPageValidacoes.Hide()
        Me.TabPageAuxilios.Hide()

        ' The aid page is shown to Inovar users, and to administrator or services users only when
        ' the school NIF passes one of the two checks. For example, an administrator whose school
        ' NIF matches neither check keeps the aid page hidden.
        Dim temServicoAutomatico As Boolean = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIFLanriRex(SessionHelper.NIFEscola)
        If SessionHelper.TipoUtilizadorInovar Then
            Me.TabPageAuxilios.Show()
            Me.TabPageValidacoes.Show()
        ElseIf temServicoAutomatico AndAlso (SessionHelper.TipoUtilizadorProgramaAdministrador OrElse SessionHelper.TipoUtilizadorServicos) Then
            Me.TabPageAuxilios.Show()
        End If
        Me.TabPageValidacoes.Show()

        Dim isProgramadorOrServicosUser As Boolean = SessionHelper.TipoUtilizadorProgramaAdministrador OrElse SessionHelper.TipoUtilizadorServicos

        Dim SrvMultas As New MultasServices(cnnInovarIdent)
        'Ocultar o TAB de marcar multas para os clientes que não têm acesso caso tenha servico parametrizado
        Me.TabPageMultas.Visible = False
        ' An Inovar user always sees the fines page. A services user sees it only if a fines
        ' configuration exists, so a services user at a school with no configuration has the page
        ' hidden.
        If SessionHelper.TipoUtilizadorInovar OrElse (isProgramadorOrServicosUser AndAlso SrvMultas.ExisteConfig()) Then
            Me.TabPageMultas.Visible = True
        End If

        ApiAgenda = New AgendaService

        AnoLetivo = _anoLetivo
        DcAlunos = _dcAlunos

        'Aluno por processar
        Utils.ApplicationHelper.VerificaTrocaNIFPorNumProcesso(Utils.SessionHelper.NIFEscola, _dcAlunos) 'para converter NIFs anonimizados quando necessário

        ' The processing control is filled immediately. Clearing its flag stops the first
        ' selection of TabProcAgendas from loading the same data again.
        Me.ProcessarDocumentos1.PopulateForm(AnoLetivo, DcAlunos)
        loadAgendas = False

        Me.TabUtilitarios.Hide()

    End Sub

    Public Sub SetSelectedStudent(Aluno As DadosAluno)
        SelectStudent = Aluno
    End Sub

    ''' <summary>
    ''' Sets visibility independently of PopulateForm, so whichever of the two runs last decides
    ''' these three tabs.
    ''' </summary>
    Public Sub SetAccess(canAccessProcessamento As Boolean, canAccessVendas As Boolean, canAccessConsulta As Boolean)
        Me.TabVendas.Visible = canAccessVendas
        Me.TabProcAgendas.Visible = canAccessProcessamento
        Me.TabConsulta.Visible = canAccessConsulta
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        ' A tab with an empty name matches no case, so the handler returns without doing anything.
        If (Me.TabControl1.SelectedTab.Name = "") Then
            Return
        End If

        Select Case Me.TabControl1.SelectedTab.Name
            Case Me.TabConsulta.Name
                If loadConsulta Then
                    ListaMapasCtrl1.PopulateForm(AnoLetivo, "", "", DcAlunos, TipoMapas.MapasVendas, Nothing)
                End If
                loadConsulta = False
                Exit Sub

            Case Me.TabVendas.Name
                If loadVendas Then
                    Me.EmitirDocumentosVenda1.PopulateForm()
                End If
                loadVendas = False
                Exit Sub

            ' The utilities page has no lazy fill, and PopulateForm hides it.
            Case Me.TabUtilitarios.Name
                Exit Sub

            Case Me.TabProcAgendas.Name
                If loadAgendas Then
                    Me.ProcessarDocumentos1.PopulateForm(AnoLetivo, DcAlunos)
                End If
                loadAgendas = False
                Exit Sub

            Case Me.tabPageRegistoDeEmails.Name
                If loadLogEmail Then
                    logsEmails.PopulateForm()
                End If
                loadLogEmail = False
                Exit Sub

            Case Me.TabPageValidacoes.Name
                If loadValidacoes Then
                    CtrValidacoes1.PopulateForm(DcAlunos, AnoLetivo)
                End If
                loadValidacoes = False
                Exit Sub

            Case Me.TabPageMultas.Name
                If loadMultas Then
                    UCMarcarMultas1.PopulateForm(DcAlunos, AnoLetivo)
                End If
                loadMultas = False
                Exit Sub

        End Select

    End Sub

    Private Sub TabControl2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl2.SelectedIndexChanged

        If (Me.TabControl2.SelectedTab.Name = "") Then
            Return
        End If

        Select Case Me.TabControl2.SelectedTab.Name
            ' Unlike the pages in TabControl1, these two controls are refilled on every selection,
            ' so they always reflect the current fields.
            Case Me.TabMapas.Name
                ListaMapasCtrl1.PopulateForm(AnoLetivo, "", "", DcAlunos, TipoMapas.MapasVendas, Nothing)

            Case Me.TabEstatistica.Name
                Me.AnaliseVendasLiquidacao1.PopulateForm(DcAlunos, AnoLetivo)
                Exit Sub
        End Select

    End Sub

    Private Sub btnSelecionarAluno_Click(sender As Object, e As EventArgs) Handles btnSelecionarAluno.Click
        Dim Listaaluno As New JListaAlunos
        Listaaluno.PopulateForm(DcAlunos)
        ' The handler is attached before ShowDialog so that a selection made in the dialog reaches
        ' EscolheuCliente.
        AddHandler Listaaluno.Seleccionou, AddressOf EscolheuCliente

        Listaaluno.ShowDialog()

    End Sub


    Private Sub EscolheuCliente(aluno As DadosAluno)
        If aluno Is Nothing Then
            Return
        End If

        ' If a student with IdAluno 5 is already selected, picking 5 again returns early. Picking
        ' 7 continues and reloads the controls.
        If Not IsNothing(SelectStudent) Then
            If Not aluno.IdAluno = SelectStudent.IdAluno Then
                'ok
            Else
                Return
            End If
        End If

        SelectStudent = aluno
        Me.lblAlunoSeleciopnado.Text = aluno.Nome

        ' The agenda is fetched and the label is updated before the check below. If the selected
        ' student tab has no name, SelectStudent changes but the two controls keep the previous
        ' student's data.
        Dim agenda As DBASE.Models.Agenda.Agenda = ApiAgenda.GetAgenda(SelectStudent.IdAluno, AnoLetivo)

        If Me.TabControlAlunos.SelectedTab.Name = "" Then
            Exit Sub
        End If

        Me.ControloFaturacaoAluno.PopulateForm(SelectStudent, agenda, AnoLetivo)
        Me.ControloContaCorrenteAluno.PopulateForm(SelectStudent, agenda)


    End Sub

    Private Sub btProcurarDocumentosDuplicados_Click(sender As Object, e As EventArgs) Handles btProcurarDocumentosDuplicados.Click

        Dim frm As JRelacaoDocumentosDuplicados = New JRelacaoDocumentosDuplicados

        Dim service As AcessoAoServico = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' The record with id 1 is read through the identity connection and handed, with an empty
        ' second argument, to the duplicates dialog.
        Dim acesso As AcessoServico = service.Get(1)

        frm.PopulateForm(acesso, "")
        frm.ShowDialog()

    End Sub
End Class
