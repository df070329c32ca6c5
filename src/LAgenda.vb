' The project's own screen, missing from src (Faturacao.Web.LAgenda): a student's payment agenda for a school
' year (Faturação tab of MenuFaturacao, the student tab of MenuVendas and the JAgenda window). Shows the lines
' grouped (GrupoLinhaAgenda) and opens the agenda's screens: create lines, invoice, advances, credit notes,
' receipts and document management.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices.Domain

''' <summary>
''' The student, agenda and year are kept in fields, and Recarrega rebuilds the list and totals from
''' the service; each save handler and most dialogs end by calling it.
''' </summary>
Public Class LAgenda
    Inherits MilaLia.Core.Web.UserControlBase

#Region "Variáveis"

    ''' <summary>
    ''' Aluno, Agenda and AnoLetivo are set by PopulateForm; Agenda is replaced by the value each
    ''' save returns.
    ''' </summary>
    Private Aluno As DadosAluno
    Private Agenda As Agenda
    Private AnoLetivo As Integer

    ''' <summary>
    ''' Connection identifier read once in PopulateForm and passed to every service built here.
    ''' </summary>
    Private CnnIdent As String = ""
    Private ApiAgenda As AgendaService
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Guardians keyed by their Id; the same dictionary is handed to the group panels and to the
    ''' credit note, receipt and document screens.
    ''' </summary>
    Private DcResponsaveis As New Dictionary(Of Integer, Responsavel)
    ''' <summary>
    ''' Raw lines of the agenda, used for the totals and the credit note by value list.
    ''' </summary>
    Private LstLinhas As New List(Of LinhaAgenda)
    ''' <summary>
    ''' Groups in display order; each group panel receives this list in AddRow.
    ''' </summary>
    Private LstAgrupada As New List(Of LinhaAgendaAgrupada)

#End Region

#Region "Construtor e preenchimento"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the student's agenda for the school year. With no agenda saved yet, it is looked up by student and
    ''' year; if there is none, it is created when the first line is added.
    ''' </summary>
    Public Sub PopulateForm(Aluno As DadosAluno, Agenda As Agenda, AnoLetivo As Integer)
        Me.Aluno = Aluno
        Me.Agenda = Agenda
        Me.AnoLetivo = AnoLetivo

        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        ApiAgenda = New AgendaService
        ' Without access data, an empty AcessoServico is used, so later calls get an object rather
        ' than Nothing.
        DadosAcesso = New AcessoAoServico(CnnIdent).Get(1)
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        ' The lookup by student and year runs only when the caller passes no agenda; it can still
        ' return Nothing when the student has none.
        If Me.Agenda Is Nothing AndAlso Aluno IsNot Nothing Then
            Me.Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, AnoLetivo)
        End If

        Dim NomeAluno As String = ""
        If Aluno IsNot Nothing Then NomeAluno = Aluno.Nome
        lblAluno.Text = NomeAluno & "  -  Ano letivo " & Utils.GetAnoLetivoTexto(AnoLetivo)

        Recarrega()
    End Sub

    ''' <summary>
    ''' Reads the agenda lines and the student's guardians again and rebuilds the list.
    ''' </summary>
    Private Sub Recarrega()
        ' All collections are replaced with new instances, so nothing from the previous load
        ' remains.
        LVAgenda.Items.Clear()
        LstLinhas = New List(Of LinhaAgenda)
        LstAgrupada = New List(Of LinhaAgendaAgrupada)
        DcResponsaveis = New Dictionary(Of Integer, Responsavel)

        If Aluno IsNot Nothing Then
            For Each r In New ResponsaveisFinanceiros(CnnIdent).GetResponsaveisAluno(Aluno.IdAluno)
                ' Assigning through the indexer lets a repeated Id overwrite the earlier entry
                ' instead of throwing.
                DcResponsaveis(r.Id) = r
            Next
        End If

        ' An ID of 0 means the agenda is not stored yet, so there are no lines to read.
        If Agenda IsNot Nothing AndAlso Agenda.ID > 0 Then
            ' The agenda is read again so that saves start from the current version.
            Dim AgendaAtual = ApiAgenda.GetAgenda(Agenda.ID)
            ' If the re-read returns Nothing, the previous agenda object is kept.
            If AgendaAtual IsNot Nothing Then Agenda = AgendaAtual
            LstLinhas = ApiAgenda.GetLinhasAgendas(Agenda.ID)
        End If

        ' Assigned before the loop, because AddRow passes LstAgrupada to each panel.
        LstAgrupada = AgrupaLinhas(LstLinhas)
        For Each Grupo In LstAgrupada
            AddRow(Grupo)
        Next

        AtualizaTotais()
        AtivaBotoes()
    End Sub

    Private Sub AtivaBotoes()
        ' Most buttons need a stored agenda; Add and the totals check need only the student,
        ' because GaranteAgenda creates the agenda on the first add.
        Dim TemAgenda As Boolean = Agenda IsNot Nothing AndAlso Agenda.ID > 0
        Dim TemAluno As Boolean = Aluno IsNot Nothing
        BtAdicionar.Enabled = TemAluno
        BtMultiproduto.Enabled = TemAgenda
        BtSelecionar.Enabled = TemAgenda
        BtFaturar.Enabled = TemAgenda
        BtEditarLinhaFaturar.Enabled = TemAgenda
        BtEditarAvancado.Enabled = TemAgenda
        BtDadosDocumento.Enabled = TemAgenda
        BtAdiantamento.Enabled = TemAgenda
        BtNotaCredito.Enabled = TemAgenda
        BtNotasCreditoValor.Enabled = TemAgenda
        BtListaNotasCredito.Enabled = TemAgenda
        BtRecibos.Enabled = TemAgenda
        BtDocumentos.Enabled = TemAgenda
        BtDesconto.Enabled = TemAgenda
        BtErrosTotais.Enabled = TemAluno
    End Sub

#End Region

#Region "Lista agrupada"

    ''' <summary>
    ''' Invoiced lines are grouped by document, lines being processed by the generation id, and the rest by
    ''' product and description. The lines' credit notes form groups of their own.
    ''' </summary>
    Private Function AgrupaLinhas(Linhas As List(Of LinhaAgenda)) As List(Of LinhaAgendaAgrupada)
        Dim DcGrupos As New Dictionary(Of String, LinhaAgendaAgrupada)
        Dim Ordem As New List(Of String)

        ' Lines are taken by expected invoicing date, and the Ordem list keeps each key's first
        ' appearance, so groups show in order of their earliest line.
        For Each Ln In Linhas.OrderBy(Function(x) x.DataFaturacaoEsperada)
            Dim Chave As String
            ' Key precedence: a document id or description, then the generation id, then product.
            ' Lines with IDdoc "7" and description "FT 1" share "D|7|FT 1"; a line with only
            ' LinhaGuid "g" gets "G|g"; an uninvoiced line of product 3 "Propina" gets
            ' "P|3|Propina".
            If Not String.IsNullOrEmpty(Ln.DescricaoDocumento) OrElse Not String.IsNullOrEmpty(Ln.IDdoc) Then
                Chave = "D|" & Ln.IDdoc & "|" & Ln.DescricaoDocumento
            ElseIf Not String.IsNullOrEmpty(Ln.LinhaGuid) Then
                Chave = "G|" & Ln.LinhaGuid
            Else
                Chave = "P|" & CStr(Ln.IdProduto) & "|" & Ln.NomeProd
            End If
            If Not DcGrupos.ContainsKey(Chave) Then
                DcGrupos(Chave) = New LinhaAgendaAgrupada With {.Linhas = New List(Of LinhaAgenda), .SaoNotasDeCredito = False}
                Ordem.Add(Chave)
            End If
            DcGrupos(Chave).Linhas.Add(Ln)

            ' A line credited by a note also joins the "N|" group of that note, so it appears in
            ' two groups.
            If Not String.IsNullOrEmpty(Ln.IdDocNC) Then
                Dim ChaveNC As String = "N|" & Ln.IdDocNC
                If Not DcGrupos.ContainsKey(ChaveNC) Then
                    DcGrupos(ChaveNC) = New LinhaAgendaAgrupada With {.Linhas = New List(Of LinhaAgenda), .SaoNotasDeCredito = True}
                    Ordem.Add(ChaveNC)
                End If
                DcGrupos(ChaveNC).Linhas.Add(Ln)
            End If
        Next

        ' Ordem is read rather than the dictionary, so the first-appearance order is kept.
        Return Ordem.Select(Function(k) DcGrupos(k)).ToList()
    End Function

    Private Function DescricaoGrupo(Grupo As LinhaAgendaAgrupada) As String
        ' Each group is created only when a line is added to it, so Linhas(0) exists; the first
        ' line stands for the whole group.
        Dim Ln As LinhaAgenda = Grupo.Linhas(0)
        If Grupo.SaoNotasDeCredito Then Return If(String.IsNullOrEmpty(Ln.DescrNC), "Nota de crédito", Ln.DescrNC)
        If Not String.IsNullOrEmpty(Ln.DescricaoDocumento) Then Return Ln.DescricaoDocumento
        If Not String.IsNullOrEmpty(Ln.LinhaGuid) Then Return "Em processamento - " & Ln.NomeProd
        ' Uninvoiced lines fall back to the free description when they have no product name.
        Return If(String.IsNullOrEmpty(Ln.NomeProd), Ln.Descricao, Ln.NomeProd)
    End Function

    ''' <summary>
    ''' AddRow compares the strings returned here to choose visibility and colour, so the wording
    ''' must match in both places.
    ''' </summary>
    Private Function EstadoGrupo(Grupo As LinhaAgendaAgrupada) As String
        Dim Ln As LinhaAgenda = Grupo.Linhas(0)
        If Grupo.SaoNotasDeCredito Then Return "Nota de crédito"
        ' Only DescricaoDocumento decides "Faturado"; a line grouped by IDdoc alone, with no
        ' description, shows as in processing or not yet invoiced.
        If Not String.IsNullOrEmpty(Ln.DescricaoDocumento) Then Return "Faturado"
        If Not String.IsNullOrEmpty(Ln.LinhaGuid) Then Return "Em processamento"
        Return "Por faturar"
    End Function

    Private Sub AddRow(Grupo As LinhaAgendaAgrupada)
        Dim Moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        Dim PanelGrupo As New GrupoLinhaAgenda
        PanelGrupo.LarguraLVpai = LVAgenda.Width
        PanelGrupo.PopulateForm(Agenda, LstAgrupada, Grupo, DcResponsaveis, Aluno)
        ' Any change made inside a panel triggers a full reload of the agenda.
        AddHandler PanelGrupo.AtualizarLista, AddressOf Recarrega

        Dim Estado As String = EstadoGrupo(Grupo)
        ' Groups not yet invoiced open at once, so their lines can be ticked for invoicing.
        PanelGrupo.Visible = (Estado = "Por faturar")

        Dim Total As Double
        ' Credit note groups add up the credited amounts; the others add up the line values.
        If Grupo.SaoNotasDeCredito Then
            Total = Grupo.Linhas.Sum(Function(x) x.ValorNC)
        Else
            Total = Grupo.Linhas.Sum(Function(x) x.Valor)
        End If

        ' Adding the panel with the text creates a panel item; TryCastObjectPanelTo gets the panel
        ' back from it.
        Dim Row As ListViewItem = LVAgenda.Items.Add(PanelGrupo, DescricaoGrupo(Grupo))
        ' The columns are the earliest expected date, the number of lines, the total with currency
        ' and the state.
        Row.SubItems.AddRange({Grupo.Linhas.Min(Function(x) x.DataFaturacaoEsperada).ToString("dd-MM-yyyy"),
                               Grupo.Linhas.Count.ToString, Total.ToString("0.00") & " " & Moeda, Estado})
        ' The group is kept in Tag for BtDadosDocumento_Click, which reads the chosen document
        ' from it.
        Row.Tag = Grupo
        Row.Font = New Font(Me.Font, FontStyle.Bold)
        If Grupo.SaoNotasDeCredito Then
            Row.ForeColor = Color.DarkRed
        ElseIf Estado = "Faturado" Then
            Row.ForeColor = Color.DarkGreen
        ElseIf Estado = "Em processamento" Then
            Row.ForeColor = Color.CornflowerBlue
        End If
        Row.ToolTipText = DescricaoGrupo(Grupo)
        Row.Update()
    End Sub

    Private Sub AtualizaTotais()
        Dim Moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        ' Lines of 100 and 50 with a document and 30 without give Total 180.00, Faturado 150.00
        ' and Por faturar 30.00; credited amounts are shown apart and are not subtracted.
        Dim Total As Double = LstLinhas.Sum(Function(x) x.Valor)
        Dim Faturado As Double = LstLinhas.Where(Function(x) Not String.IsNullOrEmpty(x.DescricaoDocumento)).Sum(Function(x) x.Valor)
        Dim Creditado As Double = LstLinhas.Where(Function(x) Not String.IsNullOrEmpty(x.IdDocNC)).Sum(Function(x) x.ValorNC)
        ' No saved agenda shows a message in place of zero totals.
        If Agenda Is Nothing OrElse Agenda.ID = 0 Then
            lblTotais.Text = "O aluno não tem agenda de pagamentos neste ano letivo."
        Else
            lblTotais.Text = "Total: " & Total.ToString("0.00") & " " & Moeda &
                             "   Faturado: " & Faturado.ToString("0.00") & " " & Moeda &
                             "   Por faturar: " & (Total - Faturado).ToString("0.00") & " " & Moeda &
                             "   Notas de crédito: " & Creditado.ToString("0.00") & " " & Moeda
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for plain items, for a Nothing item, and for panels of another type.
    ''' </summary>
    Function TryCastObjectPanelTo(Of T As Class)(ByVal item As ListViewItem) As T
        Dim ListViewPanel As ListViewPanelItem = TryCast(item, ListViewPanelItem)
        If ListViewPanel Is Nothing Then Return Nothing
        Return TryCast(ListViewPanel.Panel, T)
    End Function

    ''' <summary>
    ''' Only items carrying a GrupoLinhaAgenda panel are returned, in list order.
    ''' </summary>
    Private Function GetGrupos() As List(Of GrupoLinhaAgenda)
        Dim Lst As New List(Of GrupoLinhaAgenda)
        For Each Item As ListViewItem In LVAgenda.Items
            Dim Grupo = TryCastObjectPanelTo(Of GrupoLinhaAgenda)(Item)
            If Grupo IsNot Nothing Then Lst.Add(Grupo)
        Next
        Return Lst
    End Function

    ''' <summary>The lines ticked "Para Faturar" in all groups, in the order they appear.</summary>
    Private Function GetLinhasSeleccionadas() As List(Of LinhaAgenda)
        Dim Lst As New List(Of LinhaAgenda)
        For Each Grupo In GetGrupos()
            ' Each panel reports its own ticked lines.
            Lst.AddRange(Grupo.GetLinhasSeleccionadas())
        Next
        Return Lst
    End Function

    Private Function GetLinhaSeleccionadaUnica() As LinhaAgenda
        Dim Lst = GetLinhasSeleccionadas()
        ' Zero or several ticked lines both warn and return Nothing, and callers then stop.
        If Lst.Count <> 1 Then
            MyMsg.W("Selecione uma linha (e só uma) da agenda.")
            Return Nothing
        End If
        Return Lst(0)
    End Function

    Private Sub LVAgenda_Click(sender As Object, e As EventArgs) Handles LVAgenda.Click
        ' A click on an item without a group panel does nothing; otherwise the group opens or
        ' closes.
        Dim Grupo = TryCastObjectPanelTo(Of GrupoLinhaAgenda)(LVAgenda.SelectedItem)
        If Grupo Is Nothing Then Exit Sub
        Grupo.Visible = Not Grupo.Visible
    End Sub

    Private Sub LVAgenda_Resize(sender As Object, e As EventArgs) Handles LVAgenda.Resize
        ' Panels take their first width from LarguraLVpai in AddRow and follow later resizes
        ' through AjustaLV.
        For Each Grupo In GetGrupos()
            Grupo.AjustaLV(LVAgenda.Width)
        Next
    End Sub

#End Region

#Region "Gravação de linhas"

    ''' <summary>
    ''' Makes sure the student has an agenda saved for the school year (created empty, with the student's NIF).
    ''' </summary>
    Private Function GaranteAgenda() As Boolean
        ' Returns True only with an agenda whose ID is above 0.
        If Agenda IsNot Nothing AndAlso Agenda.ID > 0 Then Return True
        If Aluno Is Nothing Then
            MyMsg.W("Não indicou o Aluno")
            Return False
        End If
        ' Read again by student and year before creating, so an agenda stored since the screen
        ' opened is reused.
        Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, AnoLetivo)
        If Agenda IsNot Nothing AndAlso Agenda.ID > 0 Then Return True

        ' The limit is checked only when a new agenda is about to be created.
        If Not Utils.TemPermissaoParaAdicionarAgendas() Then
            MyMsg.W("Devido a estar a usar uma versão de teste já atingiu o máximo de agendas possíveis.")
            Return False
        End If
        Agenda = ApiAgenda.SaveAgenda(New Agenda(0, AnoLetivo, Aluno.IdAluno, Aluno.Nif), Utils.DaNomeUtilizador())
        ' When the save returns no stored agenda, the agenda is read once more by student and
        ' year.
        If Agenda Is Nothing OrElse Agenda.ID = 0 Then Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, AnoLetivo)
        Return Agenda IsNot Nothing AndAlso Agenda.ID > 0
    End Function

    Private Function PodeGravar() As Boolean
        ' Checks that the agenda has not changed since it was read; on a conflict the screen
        ' reloads so the user sees the current data, and the caller stops.
        If Not ApplicationHelper.VerificaSePodeGravarAgenda(Agenda) Then
            MyMsg.W("Não pode guardar porque houve alterações na agenda por parte de outro utilizador. A agenda foi recarregada")
            Recarrega()
            Return False
        End If
        Return True
    End Function

    ''' <summary>New lines created in JCriaLinhaAgenda, applied to the agenda as JMultiproduto does.</summary>
    Private Sub GravouLinhasNovas(Linhas As List(Of LinhaAgenda))
        ' An empty list stops here, before the version check.
        If Linhas Is Nothing OrElse Linhas.Count = 0 Then Exit Sub
        If Not PodeGravar() Then Exit Sub
        Dim User As String = Utils.DaNomeUtilizador()
        For Each Ln In Linhas
            ' Each line is applied to the agenda in memory; the agenda is saved once, after all of
            ' them.
            ApiAgenda.AplicarLinhaAgenda(Agenda, Ln, CnnIdent, User, False, Nothing, DadosAcesso)
        Next
        ' The returned agenda replaces the field, so the next version check starts from it.
        Agenda = ApiAgenda.SaveAgenda(Agenda, User)
        Recarrega()
    End Sub

    ''' <summary>Changed line (JEditarLinhaFaturar, JDadosDocumento): saves the line and the agenda.</summary>
    Private Sub GravouLinha(Linha As LinhaAgenda)
        If Linha Is Nothing Then Exit Sub
        If Not PodeGravar() Then Exit Sub
        Dim User As String = Utils.DaNomeUtilizador()
        ' The line is saved first, then the agenda.
        ApiAgenda.SaveLinhaAgenda(Linha, User)
        Agenda = ApiAgenda.SaveAgenda(Agenda, User)
        Recarrega()
    End Sub

    ''' <summary>Advanced edit: the line or, when Nothing comes, the list of grouped lines.</summary>
    Private Sub GravouLinhaAvancada(Linha As LinhaAgenda, LinhasAgr As List(Of LinhaAgenda))
        If Not PodeGravar() Then Exit Sub
        Dim User As String = Utils.DaNomeUtilizador()
        If Linha IsNot Nothing Then
            ' A line that may not be edited is skipped without a message.
            If ApiAgenda.PodeApagarEditarLinhaAgenda(Linha) Then ApiAgenda.SaveLinhaAgenda(Linha, User)
        ElseIf LinhasAgr IsNot Nothing Then
            For Each Ln In LinhasAgr
                ' Lines that may not be edited are skipped; the rest of the group is still saved.
                If Not ApiAgenda.PodeApagarEditarLinhaAgenda(Ln) Then Continue For
                ApiAgenda.SaveLinhaAgenda(Ln, User)
            Next
        End If
        ' The agenda is saved even when no line was.
        Agenda = ApiAgenda.SaveAgenda(Agenda, User)
        Recarrega()
    End Sub

#End Region

#Region "Linhas"

    Private Sub BtAdicionar_Click(sender As Object, e As EventArgs) Handles BtAdicionar.Click
        ' Can create the agenda, so JCriaLinhaAgenda always receives one with an ID.
        If Not GaranteAgenda() Then Exit Sub
        Dim frm As New JCriaLinhaAgenda
        frm.PopulateForm(Agenda)
        AddHandler frm.GravouDados, AddressOf GravouLinhasNovas
        frm.ShowDialog()
    End Sub

    Private Sub BtMultiproduto_Click(sender As Object, e As EventArgs) Handles BtMultiproduto.Click
        If Not GaranteAgenda() Then Exit Sub
        Dim frm As New JMultiproduto
        frm.PopulateForm(Agenda)
        ' No save event is handled for this dialog; the list is reloaded after it is shown.
        frm.ShowDialog()
        Recarrega()
    End Sub

    Private Sub BtSelecionar_Click(sender As Object, e As EventArgs) Handles BtSelecionar.Click
        ' Every group is opened, so the ticks are visible.
        For Each Grupo In GetGrupos()
            Grupo.Visible = True
            Grupo.SelecccionarLinhas()
        Next
    End Sub

    Private Sub BtEditarLinhaFaturar_Click(sender As Object, e As EventArgs) Handles BtEditarLinhaFaturar.Click
        Dim Linha = GetLinhaSeleccionadaUnica()
        If Linha Is Nothing Then Exit Sub
        Dim frm As New JEditarLinhaFaturar
        frm.PopulateForm(Agenda, Linha)
        AddHandler frm.GravouDados, AddressOf GravouLinha
        frm.ShowDialog()
    End Sub

    Private Sub BtEditarAvancado_Click(sender As Object, e As EventArgs) Handles BtEditarAvancado.Click
        Dim Linha = GetLinhaSeleccionadaUnica()
        If Linha Is Nothing Then Exit Sub
        ' The product dictionary is read on each click.
        Dim DcProdutos = New ArtigosServicos(CnnIdent).GetDcArtigos(False)
        ' Only invoice groups are searched, so a line that also sits in a credit note group is
        ' matched to its main group.
        Dim Grupo = LstAgrupada.Find(Function(g) Not g.SaoNotasDeCredito AndAlso g.Linhas.Contains(Linha))
        ' When no group holds the line, the dialog receives a list with only that line.
        Dim LinhasAgr As List(Of LinhaAgenda) = If(Grupo Is Nothing, New List(Of LinhaAgenda) From {Linha}, Grupo.Linhas)
        Dim frm As New JEditarLinhaAgendaAvancado
        frm.PopulateForm(Agenda, Linha, LinhasAgr, DcProdutos)
        AddHandler frm.GravouDados, AddressOf GravouLinhaAvancada
        frm.ShowDialog()
    End Sub

    ''' <summary>Document data of the invoiced line: the group (document) chosen in the list.</summary>
    Private Sub BtDadosDocumento_Click(sender As Object, e As EventArgs) Handles BtDadosDocumento.Click
        ' Uses the group selected in the list, not the ticked lines.
        Dim Item As ListViewItem = LVAgenda.SelectedItem
        Dim Grupo As LinhaAgendaAgrupada = Nothing
        If Item IsNot Nothing Then Grupo = TryCast(Item.Tag, LinhaAgendaAgrupada)
        ' The group must be a document: not a credit note, and its first line must have IDdoc.
        If Grupo Is Nothing OrElse Grupo.SaoNotasDeCredito OrElse String.IsNullOrEmpty(Grupo.Linhas(0).IDdoc) Then
            MyMsg.W("Selecione na agenda o documento que pretende corrigir.")
            Exit Sub
        End If
        Dim frm As New JDadosDocumento
        frm.PopulateForm(Grupo.Linhas(0))
        AddHandler frm.GravouDados, AddressOf GravouLinha
        frm.ShowDialog()
    End Sub

    Private Sub BtDesconto_Click(sender As Object, e As EventArgs) Handles BtDesconto.Click
        Dim frm As New JValorDescontoAluno
        frm.PopulateForm(Agenda)
        frm.ShowDialog()
        Recarrega()
    End Sub

    Private Sub BtAtualizar_Click(sender As Object, e As EventArgs) Handles BtAtualizar.Click
        Recarrega()
    End Sub

#End Region

#Region "Faturação"

    Private Sub BtFaturar_Click(sender As Object, e As EventArgs) Handles BtFaturar.Click
        Dim Linhas = GetLinhasSeleccionadas()
        If Linhas.Count = 0 Then
            MyMsg.W("Indique as linhas da agenda que pretende faturar.")
            Exit Sub
        End If
        ' Stops when document generation is already running.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        ' Both dictionaries hold one entry, keyed by this agenda's ID.
        Dim DcLinhas As New Dictionary(Of Integer, List(Of LinhaAgenda)) From {{Agenda.ID, Linhas}}
        Dim DcAluno As New Dictionary(Of Integer, DadosAluno) From {{Agenda.ID, Aluno}}
        Dim frm As New JDadosFaturar
        AddHandler frm.ConfirmarFaturarDocs, AddressOf ConfirmouFaturar
        frm.PopulateForm(DcLinhas, DcAluno, New List(Of Agenda) From {Agenda}, Nothing)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Creates the documents confirmed in JDadosFaturar (DocumentosService.CriaDocumentoVendaAgenda) and shows
    ''' the results.
    ''' </summary>
    Private Sub ConfirmouFaturar(Documentos As Object, GeraCobrancaDD As Boolean)
        ' Anything that is not a List(Of Documento) is treated as no documents.
        Dim ListaDocs As List(Of Documento) = TryCast(Documentos, List(Of Documento))
        If ListaDocs Is Nothing OrElse ListaDocs.Count = 0 Then
            MyMsg.W("Não existem documentos para processar.")
            Exit Sub
        End If
        ' The version check runs before any document is created.
        If Not PodeGravar() Then Exit Sub

        Dim Serv As New DocumentosService
        Dim Resultados As List(Of ResultadosFaturacao) = Serv.CriaDocumentoVendaAgenda(ListaDocs, New List(Of Agenda) From {Agenda}, DadosAcesso,
                                                                                         Utils.DaNomeUtilizador(), SessionHelper.PKUtilizador.ToString,
                                                                                         AnoLetivo, Utils.GetPhysicalWebPath(Me), Nothing,
                                                                                         SessionHelper.NIFEscola, GeraCobrancaDD)
        ' The agenda is reloaded before the results open, so the new documents already appear in
        ' the list.
        Recarrega()

        Dim frm As New JResultadosFaturacao
        frm.PopulateForm(Resultados, DadosAcesso)
        frm.ShowDialog()
    End Sub

    Private Sub BtAdiantamento_Click(sender As Object, e As EventArgs) Handles BtAdiantamento.Click
        Dim frm As New JCriarFaturasAdiantamentoAgenda
        frm.PopulateForm(Agenda)
        frm.ShowDialog()
        Recarrega()
    End Sub

#End Region

#Region "Notas de crédito, recibos e documentos"

    Private Sub BtNotaCredito_Click(sender As Object, e As EventArgs) Handles BtNotaCredito.Click
        Dim frm As New JNotasCredito
        frm.PopulateForm(DadosAcesso, Agenda, Aluno, DcResponsaveis)
        frm.ShowDialog()
        Recarrega()
    End Sub

    Private Sub BtNotasCreditoValor_Click(sender As Object, e As EventArgs) Handles BtNotasCreditoValor.Click
        ' Only lines with both a document id and a document description may be credited by value.
        Dim LinhasFaturadas = LstLinhas.FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc) AndAlso Not String.IsNullOrEmpty(x.DescricaoDocumento))
        If LinhasFaturadas.Count = 0 Then
            MyMsg.W("A agenda não tem linhas faturadas.")
            Exit Sub
        End If
        Dim frm As New JProcessarNotasCredito
        frm.PopulateForm(LinhasFaturadas)
        frm.ShowDialog()
        Recarrega()
    End Sub

    Private Sub BtListaNotasCredito_Click(sender As Object, e As EventArgs) Handles BtListaNotasCredito.Click
        Dim frm As New JListaNotasCredito
        frm.PopulateForm(DadosAcesso, Agenda, DcResponsaveis, Aluno)
        frm.ShowDialog()
    End Sub

    Private Sub BtRecibos_Click(sender As Object, e As EventArgs) Handles BtRecibos.Click
        ' The receipts screen takes an AgendaPagamento, so the agenda's fields are copied into a
        ' new one.
        Dim AgendaPag As New AgendaPagamento With {.ID = Agenda.ID, .AnoLetivo = Agenda.AnoLetivo, .IdAluno = Agenda.IdAluno, .NIF = Agenda.NIF}
        Dim frm As New JLiquidacoes
        frm.PopulateForm(DadosAcesso, AgendaPag, DcResponsaveis, Aluno)
        frm.ShowDialog()
    End Sub

    Private Sub BtDocumentos_Click(sender As Object, e As EventArgs) Handles BtDocumentos.Click
        Dim IdAluno As Integer = 0
        If Aluno IsNot Nothing Then IdAluno = Aluno.IdAluno
        ' With no school year set, the current calendar year is used.
        Dim Ano As Integer = If(AnoLetivo > 0, AnoLetivo, Date.Today.Year)
        Dim frm As New JGestaoDocumentos
        ' For year N, the range runs from 1 September of N to 31 August of N+1.
        frm.PopulateForm(New List(Of Integer) From {Agenda.ID}, DcResponsaveis, New Date(Ano, 9, 1), New Date(Ano + 1, 8, 31), IdAluno)
        frm.ShowDialog()
        Recarrega()
    End Sub

    ''' <summary>Fixes the values of lines that do not match the document total, in the years of the student's agendas.</summary>
    Private Sub BtErrosTotais_Click(sender As Object, e As EventArgs) Handles BtErrosTotais.Click
        Dim Anos As New List(Of Integer)
        If Aluno IsNot Nothing Then
            ' Distinct years of the student's agendas, newest first.
            Anos = ApiAgenda.GetAgendasAluno(Aluno.IdAluno).Select(Function(x) CInt(x.AnoLetivo)).Distinct().OrderByDescending(Function(x) x).ToList()
        End If
        ' If the agendas are for years A and B (A newer) and the positive AnoLetivo C is not among
        ' them, the list becomes C, A, B.
        If Not Anos.Contains(AnoLetivo) AndAlso AnoLetivo > 0 Then Anos.Insert(0, AnoLetivo)
        Dim frm As New JErrosTotalLinhaAgendaDocumento
        frm.PopulateForm(Anos)
        ' The agenda reloads only when the dialog reports a save.
        AddHandler frm.GravouDados, AddressOf Recarrega
        frm.ShowDialog()
    End Sub

#End Region

End Class
