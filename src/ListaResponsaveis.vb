' Shows a student's financial guardians and the payment plans in the student's agenda for one
' school year, and rebuilds that agenda from the plans ticked in the grid. PopulateForm must run
' first. It builds the API objects from the identification connection string, fills the year
' combo, loads that year's plans and calls Preenche, which loads or creates the agenda that later
' steps read from the Agenda field. It then syncs the student as a client of the external
' invoicing web service and loads the periodicity and discount settings. Saving runs
' BtGravar_Click, AlertarAvisos, ConfirmarAplicarPlanos and AplicaPlanosSeleccionados in turn, and
' MyMsg.YN callbacks resume the chain after each confirmation.
Imports System.Drawing
Imports System.Linq.Enumerable
Imports Faturacao.API.V1
Imports Faturacao.API.V2
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.DBASE.Services
Imports Faturacao.Web.Services
Imports Faturacao.Logs
Imports MilaLia.Core.Web
Imports System.Configuration
Imports Gizmox.WebGUI
Imports Gizmox.WebGUI.Common.Resources

Public Class ListaResponsaveis
    Inherits UserControlBase
    Public Event GravouDados()
    ''' <summary>
    ''' Connection string read from the "IdentificacaoCnnStr" entry in PopulateForm. It is passed to
    ''' every API constructor and to AplicarPlano, so no API call works before PopulateForm.
    ''' </summary>
    Private CnnIdent As String = ""
    Private ApiResponsaveis As ResponsaveisFinanceiros
    Private ApiPlanos As PlanosDePagamento
    Private ApiAgenda As AgendaService
    Private LstResp As New List(Of Responsavel)
    Private Aluno As DadosAluno
    ''' <summary>
    ''' Plans of the selected school year. PreenchePlanos filters this list by the search box, so it
    ''' must be reloaded whenever the year changes.
    ''' </summary>
    Private LstPlanos As New List(Of PlanoPagamento)
    Private LstAnos As New List(Of Integer)
    ''' <summary>
    ''' Agenda of the current student and year, set by Preenche and reassigned by AplicarPlano
    ''' calls. Plans, periodicity, discount and client sync all read or write this object.
    ''' </summary>
    Private Agenda As Faturacao.DBASE.Models.Agenda.Agenda
    ''' <summary>
    ''' True once Preenche has an agenda. It switches the save button label from generating to
    ''' regenerating.
    ''' </summary>
    Private TemAgenda As Boolean
    Private AnoLetivo As Integer
    ''' <summary>
    ''' Filiation list received from the caller and handed unchanged to each guardian edit dialog.
    ''' </summary>
    Private LstFiliacao As List(Of Responsavel)
    ''' <summary>
    ''' Access data for the invoicing web service. PopulateForm never leaves it Nothing: it falls
    ''' back to a new instance and fills in a default URL when WsUrl is empty.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Initialised to True and not changed in this class, so PopulateForm always attempts the
    ''' client check.
    ''' </summary>
    Private VerificaSeExistemClientes As Boolean = True
    Private AlunosServ As New AlunosService
    Private IDUtilizador As String = ""
    Private _Utilizador As String = ""
    Private ServDocGeral As New DocumentosGeralService

    ''' <summary>
    ''' Tracks unsaved periodicity edits. The constructor wires it to the periodicity combo and its
    ''' save button.
    ''' </summary>
    Private dirtyWarning As WarningOnDirty = New WarningOnDirty()

    ''' <summary>
    ''' Discount types for the year. PopulateForm keeps only the active ones before they fill the
    ''' discount combo.
    ''' </summary>
    Private _lstDados As New List(Of TipoTaxaDesconto)

    Private _serv As ProdutosGeralService = New ProdutosGeralService()
    ''' <summary>
    ''' Client record from the last lookup or creation in the external service. It is passed to the
    ''' code-change dialog and updated when the code changes.
    ''' </summary>
    Private _cliente As DadosCliente

    ''' <summary>
    ''' Entry point that must be called before any other member, because it creates the API objects
    ''' and the agenda. The order matters: the year combo is filled and selected before Preenche
    ''' reads CmbAnoLetivo.SelectedValue, LstPlanos is loaded before PreenchePlanos filters it, and
    ''' the client check and discount combo run after Preenche because both need Agenda.
    ''' </summary>
    Public Sub PopulateForm(ByVal Aluno As DadosAluno, LstAnosLetivos As List(Of Integer), AnoLetivo As Integer, ByVal LstFiliacao As List(Of Responsavel))

        ' Dirty warnings are switched off while the controls are filled programmatically and
        ' switched back on at the end, so the initial load does not count as an edit.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        ' Cleared so that a client from a previously shown student is not reused if the lookup
        ' below is skipped.
        _cliente = Nothing

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        ApiResponsaveis = New ResponsaveisFinanceiros(CnnIdent)
        ApiPlanos = New PlanosDePagamento(CnnIdent)
        ApiAgenda = New AgendaService()

        Dim AcessoServicoApi As AcessoAoServico = New AcessoAoServico(CnnIdent)
        DadosAcesso = AcessoServicoApi.Get(1)

        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        If DadosAcesso.WsUrl = "" Then DadosAcesso.WsUrl = "https://faturacao.example/portugal"

        ' For schools whose client code is the process number, the caller's Aluno object has its
        ' Nif overwritten with NumProcesso. Every later NIF check and web service call then uses
        ' the process number.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            Aluno.Nif = Aluno.NumProcesso
        End If

        Me.AnoLetivo = AnoLetivo
        LstAnos = LstAnosLetivos
        Me.Aluno = Aluno
        Me.LstFiliacao = LstFiliacao
        PreencheComboAnoLetivo()
        ' Set programmatically while the combo is not focused, so
        ' CmbAnoLetivo_SelectedValueChanged ignores it and no second reload happens.
        CmbAnoLetivo.SelectedValue = AnoLetivo
        Utils.PreencheComboPeriodicidade(cmbPeriodicidade)
        LstPlanos = ApiPlanos.GetAnoLetivo(AnoLetivo)
        Preenche()

        If VerificaSeExistemClientes Then VerificaSeClientesExistemNosServicosExternos()

        AlteraNomesControlos()
        BtEditarMandatoAluno.Image = MyResources.GetIcon(MyResourcesIcons.Lista)
        ' Mandates can only be edited for a saved student. A placeholder student with IdAluno 0
        ' leaves the button disabled.
        BtEditarMandatoAluno.Enabled = Me.Aluno.IdAluno > 0

        btProcurarPlano.Image = MyResources.GetIcon(MyResourcesIcons.Find)

        IDUtilizador = SessionHelper.PKUtilizador.ToString

        btRetirarRespAgenda.Visible = SessionHelper.TipoUtilizadorInovar
        pnlPeriodicidade.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola)

        ' Periodicity is restored only after Preenche has loaded or created the agenda.
        If Not Agenda Is Nothing Then
            cmbPeriodicidade.SelectedValue = Agenda.Periodicidade
        End If

        _lstDados = _serv.GetTiposTaxasDescontos(AnoLetivo)
        _lstDados = _lstDados.FindAll(Function(x) x.Ativo)
        PreencheComboDescontos()
        ' The discount panel is shown either to the TipoUtilizadorInovar session type or to
        ' schools with access to the new discount configuration.
        pnlDesconto.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.TemAcessoNovaConfiguracaoDesconto(SessionHelper.NIFEscola)

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub
    Private Sub AlteraNomesControlos()
        Dim Entidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = Entidade
    End Sub
    ''' <summary>
    ''' Links the student to a client in the external invoicing service. It first reads a shared
    ''' cache keyed by IdAluno, then looks the client up by NIF, and creates the client when none
    ''' exists. Both the lookup and the creation need an agenda and a valid, non-zero NIF; otherwise
    ''' the method returns without touching the code box.
    ''' </summary>
    Private Sub VerificaSeClientesExistemNosServicosExternos()
        If Agenda Is Nothing Then Exit Sub
        Dim WsCliente As New WsFaturacaoClientes(DadosAcesso)
        If Aluno.Nif = "0" Or Not Utils.ValidaNIF(Aluno.Nif) Then
            Exit Sub
        End If

        Dim TemDocumentosEmitidos As Boolean = ServDocGeral.AgendaTemDocumentos(Agenda.ID)

        ' An agenda saved with NIF "0" that already has documents gets the student's NIF stamped
        ' on it and is saved again, so it matches the client used from here on.
        If Agenda.NIF = "0" And TemDocumentosEmitidos And Aluno.Nif <> "0" Then
            Agenda.NIF = Aluno.Nif
            ApiAgenda.SaveAgenda(Agenda, "VerificaSeClientesExistemNosServicosExternos")
        End If

        ' The code box is reset before the lookup, so a stale code or yellow highlight never
        ' survives when a later step exits early.
        txtCodCliente.Text = ""
        txtCodCliente.BackColor = Color.White
        ToolTip1.SetToolTip(txtCodCliente, "")

        ' Cache hit: the code is shown and coloured, and no web service call is made. A student
        ' checked once in this process is not looked up again.
        If AlunosService.HashIdAlunoClienteCriado.ContainsKey(Aluno.IdAluno) Then

            Dim Codigo As String = AlunosService.HashIdAlunoClienteCriado(Aluno.IdAluno)

            txtCodCliente.Text = Codigo
            CheckCorTxtCodigoCliente(Codigo, Aluno.NumProcesso)
            Exit Sub

        End If

        Dim MsgErro As String = ""
        Dim Cliente As DadosCliente = WsCliente.GetClienteNif(Aluno.Nif, MsgErro)
        ' A missing client with an error message stops here. A missing client with no message
        ' means "not found" and leads to creating one below.
        If Cliente Is Nothing AndAlso Not String.IsNullOrEmpty(MsgErro) Then
            MyMsg.W(MsgErro)
            Exit Sub
        End If
        _cliente = Cliente

        ' Built from the student's data, carrying the existing CodEntidade when a client was
        ' found. It is either created as a new client or offered for an update after a name
        ' change.
        Dim ClienteParaGuardar As DadosCliente = DadosAlunoUtils.ConvertParaCliente(Aluno, SessionHelper.NIFEscola, DadosAcesso, Cliente?.CodEntidade)
        Dim GuardarCliente As Boolean = False

        If Cliente Is Nothing Then
            ClienteParaGuardar.Nif = Aluno.Nif
            GuardarCliente = True
        Else

            AlunosService.HashIdAlunoClienteCriado(Aluno.IdAluno) = Cliente.CodEntidade

            CheckCorTxtCodigoCliente(Cliente.CodEntidade, Aluno.NumProcesso)
            txtCodCliente.Text = Cliente.CodEntidade

            ClienteParaGuardar.CodEntidade = Cliente.CodEntidade

            ' The update is only offered when the stored name differs, documents already exist and
            ' the NIF is unchanged. The user's answer goes to ConfirmarGuardarCliente with
            ' ClienteParaGuardar as the state, and this method stops waiting for it.
            If Aluno.Nome <> Cliente.Nome And TemDocumentosEmitidos And Aluno.Nif = ClienteParaGuardar.Nif Then

                'Já tem documentos emitidos sob outro nome
                MyMsg.YN("O Aluno já tem documentos emitidos com o nome " & Cliente.Nome & ". O Nome foi alterado para " & Aluno.Nome & ". Deseja gravar com o novo nome?", AddressOf ConfirmarGuardarCliente, ClienteParaGuardar)

                Exit Sub

            End If

        End If

        ' For the TipoUtilizadorInovar session type the lookup and display above still happen, but
        ' nothing is written to the external service.
        If SessionHelper.TipoUtilizadorInovar Then
            Exit Sub
        End If

        If GuardarCliente Then
            WsCliente.GuardarCliente(ClienteParaGuardar, MsgErro)

            ' The new client's code is taken from ClienteParaGuardar after GuardarCliente. It is
            ' cached and shown only when that object then carries a non-empty CodEntidade.
            If Not String.IsNullOrEmpty(ClienteParaGuardar.CodEntidade) Then

                'add ao hash climentes criados!
                AlunosService.HashIdAlunoClienteCriado(Aluno.IdAluno) = ClienteParaGuardar.CodEntidade

                txtCodCliente.Text = ClienteParaGuardar.CodEntidade
                CheckCorTxtCodigoCliente(ClienteParaGuardar.CodEntidade, Aluno.NumProcesso)
            End If

            _cliente = ClienteParaGuardar

        End If
    End Sub

    ''' <summary>
    ''' Callback for the name-change question. It receives the client built in
    ''' VerificaSeClientesExistemNosServicosExternos as an Object and saves it to the external
    ''' service, showing any error message that comes back.
    ''' </summary>
    Private Sub ConfirmarGuardarCliente(C As Object)

        If SessionHelper.TipoUtilizadorInovar Then
            Exit Sub
        End If

        Dim DadosCliente As DadosCliente = TryCast(C, DadosCliente)
        If DadosCliente Is Nothing Then Exit Sub

        Dim WsCliente As New WsFaturacaoClientes(DadosAcesso)
        Dim Msg As String = ""
        WsCliente.GuardarCliente(DadosCliente, Msg)
        If Not String.IsNullOrEmpty(Msg) Then MyMsg.W(Msg)

    End Sub
    ''' <summary>
    ''' Loads the agenda for the student and the selected year, then refreshes the plan and guardian
    ''' grids and the save button. A Nothing student is replaced by an empty placeholder with
    ''' IdAluno 0, and the last block disables saving and adding for such a student.
    ''' </summary>
    Private Sub Preenche()
        If Aluno Is Nothing Then
            BtAvisos.Enabled = False
            BtGravar.Enabled = False
            btAdicionar.Enabled = False
            Aluno = New DadosAluno(0, "", "", "", "", "", "", 0, "", "", "")
        Else
            BtGravar.Enabled = True
            btAdicionar.Enabled = True
            BtAvisos.Enabled = True
        End If

        Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, CmbAnoLetivo.SelectedValue)

        ' A missing agenda is created and saved, then read back so that Agenda holds the stored
        ' record with its ID rather than the unsaved object.
        If Agenda Is Nothing Then
            Agenda = New Faturacao.DBASE.Models.Agenda.Agenda(0, CmbAnoLetivo.SelectedValue, Aluno.IdAluno, Aluno.Nif)
            ApiAgenda.SaveAgenda(Agenda, "MenuResponsaveis")
            Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, CmbAnoLetivo.SelectedValue)
        End If
        TemAgenda = Not (Agenda Is Nothing)
        PreenchePlanos()
        PreencheResponsaveis()
        TxtNumProc.Text = Aluno.NumProcesso.ToString
        ToolTip1.SetToolTip(BtGravar, "Gerar Agenda")
        BtGravar.Text = "Gerar Agenda"

        If TemAgenda Then
            ToolTip1.SetToolTip(BtGravar, "Regenerar Agenda")
            BtGravar.Text = "Regenerar Agenda"
        End If
        If Aluno.IdAluno = 0 Then
            BtGravar.Enabled = False
            btAdicionar.Enabled = False
        Else
            BtGravar.Enabled = True
            btAdicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the guardian grid from the service. Each row's Tag holds its Responsavel, and the
    ''' remove, edit and withdraw actions read the object from there.
    ''' </summary>
    Private Sub PreencheResponsaveis()
        dgImgEditar.Image = StylerInit.ImgEditCellDG
        dgImgRemover.Image = StylerInit.ImgDeleteCellDG
        DGResponsaveis.Rows.Clear()
        If Aluno Is Nothing Then Exit Sub
        LstResp = ApiResponsaveis.GetResponsaveisAluno(Aluno.IdAluno)
        If LstResp Is Nothing Then LstResp = New List(Of Responsavel)

        Dim Mandatoservice As MandatosCliente = New MandatosCliente(ApplicationHelper.GetCnnStrIdent())

        For Each Resp As Responsavel In LstResp
            Dim Parentesco As String = Resp.DescParentesco
            Dim Nif As String = Resp.Nif
            If Parentesco = "" Then Parentesco = Resp.Parentesco
            Dim Perc As Double = 0
            Dim DebitoDiretoAtivo As Boolean = False

            ' The direct debit flag comes from PagtmoDD when it has a value. Otherwise it comes
            ' from the active mandate for the guardian's NIF, one lookup per guardian, and stays
            ' False when there is no mandate.
            If Resp.PagtmoDD.HasValue Then
                'Ja foi obtido o pagamento direto
                DebitoDiretoAtivo = Resp.PagtmoDD.Value
            Else
                Dim Mandato = Mandatoservice.GetNIFAtivo(Resp.Nif)
                If Not Mandato Is Nothing Then
                    DebitoDiretoAtivo = Mandato.AutorizacaoAtiva
                End If
            End If

            ' The amount column always shows 0 formatted with two decimals plus the school
            ' currency, for example "0.00 EUR" if GetMoeda returns EUR. The fifth column is the
            ' inverse of FaturarEmNomeAluno.
            Dim NumR As Integer = DGResponsaveis.Rows.Add(Parentesco, Resp.NomeResponsavel, Perc.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), Resp.Nif, Not Resp.FaturarEmNomeAluno, Resp.ContribuicaoPerc, Resp.Email, DebitoDiretoAtivo)
      
            DGResponsaveis.Rows(NumR).Tag = Resp
            DGResponsaveis.Rows(NumR).Cells(dgImgRemover.Index).ToolTipText = "Remover"
            DGResponsaveis.Rows(NumR).Cells(dgImgEditar.Index).ToolTipText = "Editar"
        Next
    End Sub

    ''' <summary>
    ''' Fills the plan grid from LstPlanos, filtered by a case-insensitive substring match on the
    ''' search box; an empty box matches every plan. A plan is ticked when it is in the agenda.
    ''' Plans whose agenda lines only have invoices are shown unticked and brown, and other plans
    ''' appear only when "show all" is checked.
    ''' </summary>
    Private Sub PreenchePlanos()
        If CmbAnoLetivo.SelectedItem Is Nothing Then Exit Sub
        Dim AnoLetivo As Integer = CmbAnoLetivo.SelectedValue
        dgplanos.Rows.Clear()
        If Agenda Is Nothing Then Exit Sub

        Dim LstPlanosLetivo As List(Of PlanoPagamento) = LstPlanos.FindAll(Function(x) x.Nome.ToUpper.Contains(txtProcurarPlano.Text.ToUpper))

        Dim ApiLinhasAgenda As List(Of LinhaAgenda) = New List(Of LinhaAgenda)
        Dim LstIdPlano As List(Of Integer) = New List(Of Integer)

        If Not Agenda Is Nothing Then
            ApiLinhasAgenda = ApiAgenda.GetLinhasAgendas(Agenda.ID)
        End If

        If Not ApiLinhasAgenda Is Nothing Then LstIdPlano = ApiLinhasAgenda.Select(Function(x) x.IdPlano).Distinct.ToList
        For Each Plano As PlanoPagamento In LstPlanosLetivo
            Dim Nome As String = Plano.Nome
            Dim Id As Integer = Plano.Id
            Dim Marcado As Boolean = False
            Dim Associado As Boolean = False

            If Not Agenda Is Nothing Then

                Dim PlanoSoComFatura As Boolean = ApiAgenda.PlanoNaAgendaSoComFatura(Agenda, Id, ApiLinhasAgenda)
                Dim PlanoNaAgenda As Boolean = ApiAgenda.PlanoNaAgenda(Agenda, Id, ApiLinhasAgenda)

                ' An invoiced-only plan stays unticked. If it were ticked it would be re-applied
                ' on save, so only its colour marks it as linked.
                If PlanoSoComFatura Then
                    Marcado = False
                    Associado = True
                Else
                    If PlanoNaAgenda Then Marcado = True
                End If

                If Not cbxMostraTodosOsPlanosDisponiveis.Checked Then
                    If Not Marcado AndAlso Not Associado Then
                        Continue For
                    End If
                End If

            End If

            ' The Tag holds the PlanoPagamento, and the validation and apply loops skip any row
            ' without one.
            dgplanos.Rows.Add(Marcado, Plano.Nome, "")
            dgplanos.LastRow.Tag = Plano

            If Associado Then
                dgplanos.LastRow.Cells(1).Style.ForeColor = Color.Brown
            End If

        Next

    End Sub
    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, LstAnos, SessionHelper.NIFEscola)
    End Sub
    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        If Aluno Is Nothing Then Exit Sub
        ' New guardian with Id 0 linked to the current student. JEditarResponsaveis fills in the
        ' rest and reports back through Gravou.
        Dim Responsavel As Responsavel = New Responsavel(0, Aluno.IdAluno, "", "", 0, True, "", "", "", "", "", "", "", False, "", "")
        Dim F As JEditarResponsaveis = New JEditarResponsaveis
        AddHandler F.GravouDados, AddressOf Gravou
        F.PopulateForm(Responsavel, LstFiliacao, Aluno)
        F.ShowDialog()
    End Sub
    ''' <summary>
    ''' Handler for the guardian dialog's save event. It shows errors, and when the change affects
    ''' the agenda it offers to regenerate. Accepting clicks the save button, so the regeneration
    ''' passes through the same validation as a manual save. The guardian grid is reloaded in every
    ''' case.
    ''' </summary>
    Private Sub Gravou(ByVal Msg As String, Erros As Boolean, ExisteAlteracoesQueAlteramAgenda As Boolean)
        If Erros Then
            MyMsg.W(Msg)
        ElseIf ExisteAlteracoesQueAlteramAgenda Then
            Dim MsgNew As String = "Foram feitas alterações no responsável financeiro que influenciam a agenda do aluno. Para que as alterações surtam efeito, será necessário regenerar a agenda. Pretende fazê-lo agora?"
            MyMsg.YN(MsgNew, AddressOf ConfirmouRegenerarAgenda)
        End If

        PreencheResponsaveis()
    End Sub

    ''' <summary>
    ''' True when at least one plan row with a PlanoPagamento tag is ticked. BtAvisos_Click uses it
    ''' to refuse pre-validation when nothing is selected.
    ''' </summary>
    Private Function TemPlanosSelecionados() As Boolean
        Dim PresentIsChecked As Integer = 0
        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In dgplanos.Rows
            Dim Plano As PlanoPagamento = TryCast(row.Tag, PlanoPagamento)
            If Plano Is Nothing Then
                Continue For
            End If

            Dim IdPlano As Integer = Plano.Id
            Dim NomePlano As String = Plano.Nome
            Dim Marcado As Boolean = CBool(row.Cells(0).Value)

            Dim FullPlano = ApiPlanos.Get(IdPlano)

            If Marcado Then
                PresentIsChecked += 1
            End If
        Next

        Return PresentIsChecked > 0
    End Function
    ''' <summary>
    ''' Re-reads the agenda and its lines, then collects pre-validation messages for every tagged
    ''' plan row: apply checks for ticked rows, removal checks for unticked ones. It returns an
    ''' empty list when no year is selected.
    ''' </summary>
    Private Function ValidarPlanosSeleccionados() As List(Of String)
        Dim Msgs As New List(Of String)
        If CmbAnoLetivo.SelectedItem Is Nothing Then
            Return Msgs
        End If

        Dim AnoLetivo As Integer = CmbAnoLetivo.SelectedValue
        Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, AnoLetivo)
        Dim LinhasAgenda As List(Of LinhaAgenda) = ApiAgenda.GetLinhasAgendas(Agenda.ID)

        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In dgplanos.Rows
            Dim Plano As PlanoPagamento = TryCast(row.Tag, PlanoPagamento)
            If Plano Is Nothing Then
                Continue For
            End If

            Dim IdPlano As Integer = Plano.Id
            Dim NomePlano As String = Plano.Nome
            Dim Marcado As Boolean = CBool(row.Cells(0).Value)

            Dim FullPlano = ApiPlanos.Get(IdPlano)

            If Marcado Then
                Msgs.AddRange(ApiAgenda.PreValidarAplicarPlano(FullPlano, Agenda, Date.Today, LinhasAgenda))
            Else
                Msgs.AddRange(ApiAgenda.PreValidarRemovarPlano(FullPlano, Agenda, LinhasAgenda))
            End If

        Next
        Return Msgs
    End Function

    ''' <summary>
    ''' Writes the grid state to the agenda. Each ticked plan is applied, and each unticked plan is
    ''' removed with its invoiced lines kept. If nothing is ticked, AplicarPlano runs once with plan
    ''' id 0. Errors are collected into one message, and the form reloads at the end.
    ''' </summary>
    Private Sub AplicaPlanosSeleccionados()
        If CmbAnoLetivo.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim AnoLetivo As Integer = CmbAnoLetivo.SelectedValue
        Agenda = ApiAgenda.GetAgenda(Aluno.IdAluno, AnoLetivo)
        Dim Msg As String = ""
        Dim ContadorPlanosMarcados As Integer = 0
        _Utilizador = Utils.DaNomeUtilizador

        Dim LinhasAgenda As List(Of LinhaAgenda) = ApiAgenda.GetLinhasAgendas(Agenda.ID)

        Dim LogsServ As New LogsService

        ' IDs of plans that currently have live lines in the agenda (IdPlano above 0 and not
        ' removed). A removal is logged only for these, while DeletePlanoAgendaManterFaturas still
        ' runs for every unticked row.
        Dim LstIdPlano As New HashSet(Of Integer)

        If Not LinhasAgenda Is Nothing Then

            Dim LnhAgendaFiltrada As List(Of LinhaAgenda) = LinhasAgenda.FindAll(Function(x) x.IdPlano > 0 AndAlso x.PlanoRemovido = False)

            LstIdPlano = New HashSet(Of Integer)(LnhAgendaFiltrada.Select(Function(x) x.IdPlano).Distinct.ToList)

        End If

        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In dgplanos.Rows
            Dim Plano As PlanoPagamento = TryCast(row.Tag, PlanoPagamento)
            If Plano Is Nothing Then
                Continue For
            End If

            Dim IdPlano As Integer = Plano.Id
            Dim NomePlano As String = Plano.Nome
            Dim Marcado As Boolean = CBool(row.Cells(0).Value)

            If Marcado Then
                ContadorPlanosMarcados += 1
                Dim FullPlano = ApiPlanos.Get(IdPlano)

                ' A plan with no products adds an error line, but the AplicarPlano call below
                ' still runs for it.
                If Not FullPlano Is Nothing AndAlso FullPlano.LinhasPlano.Count = 0 Then
                    Msg &= "Erro ao aplicar Plano " & NomePlano & " à Agenda. Não existem Produtos no Plano " & vbCrLf
                End If

                ' AplicarPlano returns the updated agenda, which replaces the field. A Nothing
                ' result is reported, and for later unticked rows in the same loop the removal is
                ' skipped because Agenda is Nothing.
                Agenda = ApiAgenda.AplicarPlano(IdPlano, Aluno.IdAluno, AnoLetivo, Date.Now, Aluno.Nif, False, True, CnnIdent, _Utilizador, DadosAcesso)
                LogsServ.GravaLogAplicarPlano(IdPlano, IDUtilizador, "ListaResponsaveis ()=> AplicarPlanosSeleccionados", New List(Of Integer) From {Aluno.IdAluno}, _Utilizador)
                If Agenda Is Nothing Then
                    Msg &= "Erro ao aplicar Plano " & NomePlano & " à Agenda " & vbCrLf
                End If

            Else

                If Not Agenda Is Nothing Then

                    If LstIdPlano.Contains(IdPlano) Then
                        LogsServ.GravaLogRetirarPlanoAgenda(IdPlano, Agenda.ID, Plano.Nome, IDUtilizador, "ListaResponsaveis ()=> AplicarPlanosSeleccionados", _Utilizador)
                    End If

                    ApiAgenda.DeletePlanoAgendaManterFaturas(Agenda, IdPlano, LinhasAgenda, _Utilizador)
                End If
            End If

        Next
        ' With no ticked plan, AplicarPlano runs with id 0 and a False flag, where ticked plans
        ' pass True, so the agenda is rebuilt without plans.
        If ContadorPlanosMarcados = 0 Then
            If Not Agenda Is Nothing Then
                Agenda = ApiAgenda.AplicarPlano(0, Aluno.IdAluno, AnoLetivo, Date.Now, Aluno.Nif, False, False, CnnIdent, _Utilizador, DadosAcesso)
                LogsServ.GravaLogAplicarPlano(0, IDUtilizador, "ListaResponsaveis ()=> AplicarPlanosSeleccionados", New List(Of Integer) From {Aluno.IdAluno}, _Utilizador)
            End If
        End If


        If Msg <> "" Then
            MyMsg.W(Msg)
        Else
            MyMsg.W("Concluido")
        End If

        ' Plans are reloaded for the combo's year and Preenche re-reads the agenda, so the grid
        ' reflects what was actually stored.
        LstPlanos = ApiPlanos.GetAnoLetivo(CmbAnoLetivo.SelectedValue)
        Preenche()
    End Sub

    ''' <summary>
    ''' Pre-validates the grid and looks for messages containing "EXPIROU EM", ignoring case. When
    ''' one is found it asks the user, and accepting resumes at ConfirmarAplicarPlanos. It returns
    ''' True in that case so BtGravar_Click stops and leaves the continuation to the dialog
    ''' callback.
    ''' </summary>
    Private Function AlertarAvisos() As Boolean

        Dim Msgs As List(Of String) = ValidarPlanosSeleccionados()
        Dim PlanoExpirou As Boolean = Msgs.Exists(Function(x) x.ToUpper.Contains("EXPIROU EM"))

        If PlanoExpirou Then
            MyMsg.YN("Existem planos com produtos cuja data de aplicabilidade expirou. Esses produtos não serão aplicados. Utilize a opção Pré-Validar para identificar este casos. Deseja Continuar com o regenerar da agenda?", AddressOf ConfirmarAplicarPlanos)
        End If


        Return PlanoExpirou

    End Function

    ''' <summary>
    ''' Gate before regeneration, in this order: the student's data must be valid for creating
    ''' documents, the guardians' contribution percentages must add up, and the agenda must not have
    ''' been changed by another user since it was loaded. An existing agenda then needs one more
    ''' confirmation. Without an agenda, the trial agenda limit is checked and plans are applied
    ''' directly.
    ''' </summary>
    Private Sub ConfirmarAplicarPlanos()

        Dim Msgs As List(Of String) = Utils.DetetaDadosInvalidosParaCriarDocs(CnnIdent, Aluno.IdAluno, SessionHelper.NIFEscola)
        If Msgs.Count > 0 Then
            Dim J As JAvisos = New JAvisos
            J.PopulateForm(Msgs)
            J.ShowDialog()
            Exit Sub
        End If
        Dim Diferenca As Double = 0
        ' Diferenca is filled by the service, so the warning shows the gap reported there, for
        ' example 10 when the percentages add up to 90.
        Dim ValidarContribuicao As Boolean = ApiResponsaveis.TotalContribuicaoResponsaveisValido(Aluno.IdAluno, Diferenca)
        If Not ValidarContribuicao Then
            PreencheResponsaveis()
            MyMsg.W("A Soma Total da Percentagem não é válida. Faz uma diferença de " & Diferenca & "%")
            Exit Sub
        End If
        If Not Agenda Is Nothing Then

            ' When another user has changed the agenda, the save is refused and Preenche reloads
            ' it, so the user sees the current state before trying again.
            If Not ApplicationHelper.VerificaSePodeGravarAgenda(Agenda) Then
                MyMsg.W("Não pode Guardar porque houve alterações na agenda por parte de outro utilizador. A Agenda foi Recarregada")
                Preenche()
                Exit Sub
            End If
            MyMsg.YN("Regenerar Plano irá sobrepor/retirar os planos existentes. Dados com Faturas permanecem intactos", AddressOf AplicarPlano)
        Else

            If Not Utils.TemPermissaoParaAdicionarAgendas() Then
                MyMsg.W("Devido a estar a usar uma versão de teste já atingiu o máximo de agendas possíveis.")
                Exit Sub
            End If

            AplicaPlanosSeleccionados()
        End If

    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        If AlertarAvisos() Then
            Exit Sub
        End If

        ConfirmarAplicarPlanos()

    End Sub

    ''' <summary>
    ''' Only a focused combo reloads, so values set in code (as in PopulateForm) do not trigger a
    ''' second load. Plans must be reloaded before Preenche because PreenchePlanos filters
    ''' LstPlanos.
    ''' </summary>
    Private Sub CmbAnoLetivo_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAnoLetivo.SelectedValueChanged
        If CmbAnoLetivo.Focused = False Then Exit Sub
        LstPlanos = ApiPlanos.GetAnoLetivo(CmbAnoLetivo.SelectedValue)
        Preenche()
    End Sub

    ''' <summary>
    ''' Callback target for the regeneration confirmation in ConfirmarAplicarPlanos.
    ''' </summary>
    Private Sub AplicarPlano()
        AplicaPlanosSeleccionados()
    End Sub

    ''' <summary>
    ''' Runs after the user confirms removal. The guardian must be removable, and the external
    ''' service must remove the client by NIF, returning True with no message. Only then is the
    ''' guardian deleted locally and dropped from LstResp and the grid.
    ''' </summary>
    Private Sub RemoverResponsavel()

        Dim Row As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGResponsaveis.CurrentRow
        If Row Is Nothing Then Exit Sub
        Dim Responsavel As Responsavel = TryCast(Row.Tag, Responsavel)
        If Responsavel Is Nothing Then
            Exit Sub
        End If

        Dim PodeApagar As Boolean = ApiResponsaveis.PodeApagar(Responsavel.Id)
        If Not PodeApagar Then
            MyMsg.W("Não pode apagar este Responsável porque está associado a agendas de pagamento")
            Exit Sub
        End If


        Dim WsCliente As New WsFaturacaoClientes(DadosAcesso)
        Dim Msg As String = ""

        Dim Mensagem As Boolean = WsCliente.RemoveCliente(Responsavel.Nif, Msg)

        If Not String.IsNullOrEmpty(Msg) OrElse Not Mensagem Then
            MyMsg.W(Msg)
            Exit Sub
        End If

        ApiResponsaveis.Delete(Responsavel)
        LstResp.Remove(Responsavel)
        DGResponsaveis.Rows.Remove(Row)
    End Sub
    ''' <summary>
    ''' Opens the guardian dialog for the current row's Responsavel. Its save goes through Gravou
    ''' like a new guardian's does.
    ''' </summary>
    Private Sub EditarResponsavel()
        Dim Row As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGResponsaveis.CurrentRow
        If Row Is Nothing Then Exit Sub
        Dim Responsavel As Responsavel = TryCast(Row.Tag, Responsavel)
        If Responsavel Is Nothing Then
            Exit Sub
        End If

        If Aluno Is Nothing Then Exit Sub

        Dim J As New JEditarResponsaveis
        AddHandler J.GravouDados, AddressOf Gravou
        J.PopulateForm(Responsavel, LstFiliacao, Aluno)
        J.ShowDialog()
    End Sub

    Private Sub DGResponsaveis_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGResponsaveis.CellContentClick
        Dim DG As Gizmox.WebGUI.Forms.DataGridView = CType(sender, Gizmox.WebGUI.Forms.DataGridView)
        ' Only clicks on image columns in data rows count; a header click has a negative RowIndex.
        ' Removal asks for confirmation first, while editing opens at once.
        If TypeOf DG.Columns(e.ColumnIndex) Is Gizmox.WebGUI.Forms.DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then
            If e.ColumnIndex = dgImgRemover.Index Then
                MyMsg.YN("Remover Responsável?", New Action(AddressOf RemoverResponsavel))
            End If
            If e.ColumnIndex = dgImgEditar.Index Then
                EditarResponsavel()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the pre-validation messages for the grid in a dialog, or a single "no issues" line
    ''' when the list is empty. Nothing is saved.
    ''' </summary>
    Private Sub BtAvisos_Click(sender As Object, e As EventArgs) Handles BtAvisos.Click
        Dim TemPlanosMarcados = TemPlanosSelecionados()

        If Not TemPlanosMarcados Then
            MyMsg.W("Não existem Planos Seleccionados para Validar")
            Exit Sub
        End If

        Dim J As New Web.JAvisos
        Dim LstMsg = ValidarPlanosSeleccionados()

        If LstMsg.Count = 0 Then
            LstMsg.Add("Não há indicios de possiveis erros")
        End If

        J.PopulateForm(LstMsg)

        J.Text = "PRÉ-VALIDAÇÃO DE DADOS A APLICAR"
        J.ShowDialog()

    End Sub

    Private Sub BtEditarMandatoAluno_Click(sender As Object, e As EventArgs) Handles BtEditarMandatoAluno.Click

        ' A placeholder student with IdAluno 0 is ignored. The label in the error message follows
        ' the same school setting that made PopulateForm replace the NIF with the process number.
        If Aluno.IdAluno = 0 Then Exit Sub

        Dim ContribuinteOuNIf As String = "NIF"

        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            ContribuinteOuNIf = "Cod. Ent."
        End If

        If Not Utils.ValidaNIF(Aluno.Nif) Then
            MyMsg.W("O " & ContribuinteOuNIf & " é inválido")
            Exit Sub
        End If
        Dim J As New Web.JEditarMandatos
        ' The first argument is 0, and the dialog is opened for the student's NIF and name.
        J.PopulateForm(0, Aluno.IdAluno, Aluno.Nif, Aluno.Nome)

        J.ShowDialog()

    End Sub

    ''' <summary>
    ''' Any toggle of "show all" rebuilds the plan grid, which applies or drops the filter on
    ''' unlinked plans.
    ''' </summary>
    Private Sub cbxMostraTodosOsPlanosDisponiveis_CheckedChanged(sender As Object, e As EventArgs) Handles cbxMostraTodosOsPlanosDisponiveis.CheckedChanged
        Dim MostrarTodosOsPlanos As Boolean = cbxMostraTodosOsPlanosDisponiveis.Checked
        PreenchePlanos()
    End Sub

    Private Sub txtProcurarPlano_EnterKeyDown(ByVal objSender As System.Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtProcurarPlano.EnterKeyDown
        PreenchePlanos()
    End Sub

    Private Sub btProcurarPlano_Click(sender As Object, e As EventArgs) Handles btProcurarPlano.Click
        PreenchePlanos()
    End Sub

    ''' <summary>
    ''' Reached from Gravou when the user agrees to regenerate. It clicks the save button so the
    ''' full BtGravar_Click chain runs.
    ''' </summary>
    Private Sub ConfirmouRegenerarAgenda()
        BtGravar.PerformClick()
    End Sub

    ''' <summary>
    ''' Button shown only to the TipoUtilizadorInovar session type. It needs a selected row tagged
    ''' with a Responsavel and passes that object to the confirmation callback through a closure.
    ''' </summary>
    Private Sub btRetirarRespAgenda_Click(sender As Object, e As EventArgs) Handles btRetirarRespAgenda.Click

        If DGResponsaveis.CurrentRow Is Nothing Then
            MyMsg.W("Indique o responsável financeiro")
            Exit Sub
        End If

        Dim Responsavel As Responsavel = TryCast(DGResponsaveis.CurrentRow.Tag, Responsavel)

        If Responsavel Is Nothing Then
            MyMsg.W("Indique o responsável financeiro")
            Exit Sub
        End If

        MyMsg.YN("Deseja retirar este responsável da agenda?", Sub()
                                                                 RetirarResponsavel(Responsavel)
                                                               End Sub)

    End Sub

    ''' <summary>
    ''' Deletes the guardian and reloads the grid. Unlike RemoverResponsavel, it does not check
    ''' PodeApagar and makes no web service call.
    ''' </summary>
    Private Sub RetirarResponsavel(Resp As Responsavel)
        ApiResponsaveis.Delete(Resp)
        PreencheResponsaveis()
    End Sub

    ''' <summary>
    ''' Stores the chosen periodicity on the loaded agenda. Without an agenda nothing is saved.
    ''' </summary>
    Private Sub btGravarPeriodicidade_Click(sender As Object, e As EventArgs) Handles btGravarPeriodicidade.Click

        If Agenda Is Nothing Then
            Exit Sub
        End If

        Agenda.Periodicidade = cmbPeriodicidade.SelectedValue
        ApiAgenda.SaveAgenda(Agenda, Utils.DaNomeUtilizador)
        MyMsg.W("Dados gravados")

    End Sub

    ''' <summary>
    ''' Links the dirty warning to the periodicity combo and its save button once, at construction.
    ''' PopulateForm only switches the warnings off and on.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        dirtyWarning.SetWarningControl(btGravarPeriodicidade)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {cmbPeriodicidade})

    End Sub

    Private Sub cmbPeriodicidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPeriodicidade.SelectedValueChanged

        ' Only a focused combo marks the form dirty, so the value restored in PopulateForm does
        ' not.
        If Not cmbPeriodicidade.Focused Then Exit Sub

        dirtyWarning.IsInEditMode = True

    End Sub

    ''' <summary>
    ''' Binds the discount combo to a table with a blank first row (ID 0), so "no discount" can be
    ''' chosen, followed by the active discount types. The selection is cleared before the agenda's
    ''' IdDesconto is selected, so a stale selection is not kept. Agenda must already be loaded.
    ''' </summary>
    Private Sub PreencheComboDescontos()

        Dim dt As System.Data.DataTable = New System.Data.DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add(0, "")

        For Each item In _lstDados
            dt.Rows.Add(item.ID, item.GetDescricao())
        Next

        dt.AcceptChanges()

        cmbDesconto.DataSource = dt
        cmbDesconto.DisplayMember = "Descricao"
        cmbDesconto.ValueMember = "ID"

        cmbDesconto.SelectedItem = Nothing
        cmbDesconto.SelectedValue = Agenda.IdDesconto

    End Sub

    Private Sub btGravarDesconto_Click(sender As Object, e As EventArgs) Handles btGravarDesconto.Click

        ' Choosing the blank row stores 0 as the agenda's discount.
        Agenda.IdDesconto = cmbDesconto.SelectedValue

        ApiAgenda.SaveAgenda(Agenda, Utils.DaNomeUtilizador)

    End Sub


    ''' <summary>
    ''' Only the TipoUtilizadorInovar session type can open the code-change dialog. The dialog gets
    ''' _cliente as last set by the client check, and its AlterouCodigo event is handled by
    ''' AlterouCodigoCliente.
    ''' </summary>
    Private Sub txtCodCliente_DoubleClick(sender As Object, e As EventArgs) Handles txtCodCliente.DoubleClick

        If Not SessionHelper.TipoUtilizadorInovar Then
            Exit Sub
        End If

        Dim J As JAlterarCodigoCliente = New JAlterarCodigoCliente()
        J.PopulateForm(_cliente)

        AddHandler J.AlterouCodigo, AddressOf AlterouCodigoCliente

        J.ShowDialog()

    End Sub

    ''' <summary>
    ''' This updates the text box, _cliente and the Shared code cache with the new code.
    ''' </summary>
    Private Sub AlterouCodigoCliente(codigoAntigo As String, codigoNovo As String)

        txtCodCliente.Text = codigoNovo
        AlunosService.HashIdAlunoClienteCriado(Aluno.IdAluno) = codigoNovo

        If Not _cliente Is Nothing Then

            _cliente.CodEntidade = codigoNovo

        End If

        ' The yellow highlight is recomputed, because the new code may now match or differ from
        ' the process number.
        CheckCorTxtCodigoCliente(codigoNovo, Aluno.NumProcesso)
    End Sub

    ''' <summary>
    ''' Highlights the client code box in yellow when the service is set to use the process number
    ''' as client code and the code differs from it. The box is reset to white with no tooltip
    ''' first, so an earlier highlight never lingers.
    ''' </summary>
    Private Sub CheckCorTxtCodigoCliente(codigo As String, processo As String)

        txtCodCliente.BackColor = Color.White
        ToolTip1.SetToolTip(txtCodCliente, "")

        ' For one specific school NIF, the process number is left-padded with zeros to five
        ' characters before comparing. For example "42" becomes "00042", so code "00042" stays
        ' white and "42" turns yellow; process numbers of five or more characters are unchanged.
        If DadosAcesso.UsarProcessoCodCliente AndAlso SessionHelper.NIFEscola = "504768069" Then
            processo = processo.PadLeft(5, "0"c)
        End If

        If DadosAcesso.UsarProcessoCodCliente AndAlso codigo <> processo Then
            txtCodCliente.BackColor = Color.Yellow
        End If

    End Sub


End Class
