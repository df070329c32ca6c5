' Lets an operator choose a student's agenda for a school year and change the NIF stored on it.
' PopulateForm and the year combo handler both load that year's agendas and a dictionary of
' student data keyed by student id. The search dialog then sets AgendaEscolhida and fills the text
' boxes. Saving runs through a password dialog, a yes/no prompt and NIF validation before the
' agenda is saved, and it stops if no agenda has been chosen.
Imports System.Drawing
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Definitions
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq

Public Class CtrAlterarNifAgenda : Inherits MilaLia.Core.Web.UserControlBase

#Region "Properties"

    Public Shadows Event GravouDados(ByVal Msg As String, ByVal Documento As String, ByVal Total As Double, ByVal Id As String)

    'Case when the registry is changed by another user  
    Private dirtyWarning As New WarningOnDirty()
    ''' <summary>
    ''' Agendas of the selected year; AgendaEscolhida is taken from this list, so edits to it change
    ''' the listed object.
    ''' </summary>
    Private LstAgenda As New List(Of Agenda)
    ''' <summary>
    ''' Student data for the agendas in LstAgenda, passed to the search dialog.
    ''' </summary>
    Private DcAlunos As New Dictionary(Of Integer, DadosAluno)

    Public Event ErroConcurrencial()
    'Services
    Dim ApiAgenda As DBASE.Services.Agendas.AgendaService
    Dim AgendaEscolhida As Agenda

#End Region

    Dim _ListaAnosLetivos As List(Of Integer)

    ''' <summary>
    ''' Warnings stay off while the combo is filled so that loading does not count as an edit. The
    ''' combo must be filled before its SelectedValue is read.
    ''' </summary>
    Public Sub PopulateForm(ByVal ListaAnosLetivos As List(Of Integer))

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        ApiAgenda = New DBASE.Services.Agendas.AgendaService

        _ListaAnosLetivos = ListaAnosLetivos

        PrencheComboAnosLetivos()

        Dim IdianoLetivo As Integer = CmbAnoLetivo.SelectedValue

        LstAgenda = ApiAgenda.GetAgendasAnoLetivo(IdianoLetivo)

        'Dicionario ALunos
        Dim ListaIdAlunos = LstAgenda.Select(Function(x) x.IdAluno).Distinct().ToList()
        Dim SrvAluno As New AlunosService
        DcAlunos = SrvAluno.GetDcIdAlunos(ListaIdAlunos, SessionHelper.NIFEscola)

        AlteraNomesControlos()

        btProcurar.Image = MyResources.GetIcon(MyResourcesIcons.Find)

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub AlteraNomesControlos()

        'Atualizar Label para NIF ou codigocliente
        Dim NomeEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        lblNIF.Text = NomeEntidade

    End Sub

    Private Sub PrencheComboAnosLetivos()

        'Preenche combo de Anos Letivos
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)

        ' Selects the entry whose value equals the current calendar year. This does not reload
        ' agendas, because the change handler ignores an unfocused combo.
        CmbAnoLetivo.SelectedValue = DateTime.Today.Year

    End Sub

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click

        Dim ListaAluno As New JListaAlunos
        ListaAluno.PopulateForm(DcAlunos)

        ' Each click creates a new dialog, so each one gets its own handler.
        AddHandler ListaAluno.Seleccionou, AddressOf EscolheuAluno

        ListaAluno.ShowDialog()

    End Sub

    ''' <summary>
    ''' The label is "Cod. Ent." for schools that identify entities by code, and "NIF" otherwise.
    ''' </summary>
    Private Sub EscolheuAluno(Aluno As DadosAluno)

        Dim Concat As String = "NIF"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            Concat = "Cod. Ent."
        End If

        If Aluno Is Nothing Then Exit Sub

        'Procurar Agenda selecionada da lista de Agenda
        AgendaEscolhida = LstAgenda.Find(Function(x) x.IdAluno = Aluno.IdAluno)

        Dim aux As String = AgendaEscolhida.NIF

        ' If the NIFs differ, both are shown, e.g. agenda 111 and student 222 give "NIF
        ' Agenda=111, NIF Aluno= 222".
        If Aluno.Nif <> AgendaEscolhida.NIF Then
            aux = Concat & " Agenda=" & AgendaEscolhida.NIF & ", " & Concat & " Aluno= " & Aluno.Nif
        End If

        txtNIF.Text = aux

        'Atribuir
        TxtAluno.Text = Aluno.Nome

    End Sub

    ''' <summary>
    ''' Save chain: password dialog raises GravouDados, then MudarNIF asks for confirmation, then
    ''' ConfirmarGravar validates and saves.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        If AgendaEscolhida Is Nothing Then
            MyMsg.W("Indique a agenda que pretende alterar")
            Exit Sub
        End If

        Dim EcraPassword As New JPassUtilizadorInovar

        EcraPassword.PopulateForm()

        AddHandler EcraPassword.GravouDados, AddressOf MudarNIF

        EcraPassword.ShowDialog()

    End Sub

    Private Sub MudarNIF()

        Dim Concat As String = "NIF"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            Concat = "Cod. Ent."
        End If

        MyMsg.YN("Deseja alterar " & Concat & "?", AddressOf ConfirmarGravar)

    End Sub

    Private Sub ConfirmarGravar()

        Dim Concat As String = "NIF"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            Concat = "Cod. Ent."
        End If

        ' Saving is refused while agenda documents are being generated.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel gravar porque estão a ser emitidos documentos")
            Exit Sub
        End If

        If AgendaEscolhida Is Nothing Then Exit Sub

        'Verificacao do NIF
        Dim s As String = txtNIF.Text

        ' An empty value and one that fails ValidaNIF give the same warning.
        If String.IsNullOrWhiteSpace(s) Then
            MyMsg.W("O " & Concat & " é inválido")
            Exit Sub
        End If

        'Validar se o NIF passados tem o numero de caracteres
        If Not Utils.ValidaNIF(s) Then
            MyMsg.W("O " & Concat & " é inválido")
            Exit Sub
        End If

        'Mudar NIF
        AgendaEscolhida.NIF = s

        'Gravar
        ApiAgenda.SaveAgenda(AgendaEscolhida, Utils.DaNomeUtilizador)

    End Sub

    Private Sub CmbAnoLetivo_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAnoLetivo.SelectedValueChanged

        ' Only a user selection reloads the data, not the value set in PrencheComboAnosLetivos.
        If Not CmbAnoLetivo.Focused Then Exit Sub

        Dim IdianoLetivo As Integer = CmbAnoLetivo.SelectedValue

        LstAgenda = ApiAgenda.GetAgendasAnoLetivo(IdianoLetivo)

        'Dicionario ALunos
        Dim ListaIdAlunos = LstAgenda.Select(Function(x) x.IdAluno).Distinct().ToList()
        Dim SrvAluno As New AlunosService
        DcAlunos = SrvAluno.GetDcIdAlunos(ListaIdAlunos, SessionHelper.NIFEscola)

        ' The selection is cleared so a save cannot act on an agenda from the previous year.
        AgendaEscolhida = Nothing
        txtNIF.text = ""
        TxtAluno.Text = ""

    End Sub

End Class
