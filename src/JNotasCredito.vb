' Lets a user issue a credit or debit note for one agenda (Agenda) and its student, using the form
' framework the file imports. PopulateForm loads the client list from the billing web service and
' from documents linked to the agenda, then fills the client, note-type, series and CAE combos.
' Lines are kept in LinhasAg (product lines) and LinhasComentarios (comment lines), and Preenche
' redraws the grid from both lists after every change. Creation runs in this order:
' BtCriarDoc_Click validates and asks for confirmation, CriarDocumento checks concurrency and the
' connection, and callprogressbar copies control values into the underscored fields.
' callprogressbar then runs Executar under a progress dialog, which creates the document through
' the web service, saves it locally and stamps the agenda lines. ConcluiuTarefa shows the errors
' and results, then empties both line lists.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Services
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports MilaLia
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Reporting

Public Class JNotasCredito
    Inherits FormBase

    ''' <summary>
    ''' Identification-database connection string, read in PopulateForm and passed to the product
    ''' service and to CriaDocumento.
    ''' </summary>
    Private CnnIdent As String = ""


    ''' <summary>
    ''' Supplies TipoDocs and the web-service credentials. PopulateForm sets it from the caller, but
    ''' PreencheComboSerie replaces it with serviceAcesso.Get(1), so every later lookup of TipoDocs
    ''' uses that record.
    ''' </summary>
    Private DadosAcesso As AcessoServico


    Private Agenda As DBASE.Models.Agenda.Agenda
    Private Aluno As DadosAluno
    ''' <summary>
    ''' Responsible persons for the student. Only the values are read here: their NIF and name
    ''' become clients, and their Country decides whether the NIF check is skipped.
    ''' </summary>
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)

    ''' <summary>
    ''' Product lines for the document. InserirLinhas replaces the whole list, while InseriuLinha
    ''' and RemoveLinha change it in place.
    ''' </summary>
    Private LinhasAg As List(Of DBASE.Models.Agenda.LinhaAgenda) = New List(Of DBASE.Models.Agenda.LinhaAgenda)
    ''' <summary>
    ''' Products keyed by product id. Every line in LinhasAg must be found here, or document
    ''' creation stops.
    ''' </summary>
    Private DcProdutos As Dictionary(Of Integer, Artigos) = New Dictionary(Of Integer, Artigos)
    ''' <summary>
    ''' Client key (NIF or client code) mapped to a display name. It is the data behind CmbClientes
    ''' and the source BtCriarDoc_Click uses to validate the selected client.
    ''' </summary>
    Private DcClientes As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Private ApiAgenda As DBASE.Services.Agendas.AgendaService

    Private dirtyWarning As New WarningOnDirty

    ''' <summary>
    ''' Raised after the form has closed and been disposed, when the agenda can no longer be saved.
    ''' </summary>
    Public Event ErroConcurrencial()

    ''' <summary>
    ''' Cleared at the start of each CriarDocumento run. Executar appends one row per outcome and
    ''' ConcluiuTarefa shows the list.
    ''' </summary>
    Private ListaResultados As New List(Of ResultadosFaturacao)


    Public Event GravouNotasCredito()

    Dim PopupResultados As New JResultadosFaturacao

    ''' <summary>
    ''' Names by NIF from the billing service, used to fill client names that come back blank.
    ''' </summary>
    Dim DcClientesServico As New Dictionary(Of String, String)

    ''' <summary>
    ''' Comment-only lines. The grid shows them with empty product, VAT and value cells, and they
    ''' are left out of the total.
    ''' </summary>
    Private LinhasComentarios As List(Of Domain.LinhasDocumento) = New List(Of Domain.LinhasDocumento)

    ''' <summary>
    ''' Built in JNotasCredito_Load and shown by btAdicionar. Its two items add a product line or a
    ''' comment line.
    ''' </summary>
    Dim ContextMenuStrip1 As ContextMenuStrip
    Dim ToolStripMenuItemProd As ToolStripMenuItem
    Dim ToolStripMenuItemComent As ToolStripMenuItem

    ''' <summary>
    ''' CAE codes returned by the service. An empty list hides the CAE controls and makes
    ''' GetMensagemErro_CAE return no warning.
    ''' </summary>
    Private _LstCAE As List(Of String)
    Private _Utilizador As String = ""
    Private _MotivoEmissao As String
    Private _RefTipoDocOrig As String
    Private _RefSerieDocOrig As String
    Private _RefNumDocOrig As String
    ''' <summary>
    ''' Evaluated once, when the form is constructed, for the school in the current session.
    ''' </summary>
    Private _usarInovarSIGE As Boolean = FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
    ''' <summary>
    ''' Passed to ConvertLinhaDocumento for every product line.
    ''' </summary>
    Private _usaQtVariavel As Boolean = ApplicationHelper.UsaQuantidadesNasNotasDeCredito(SessionHelper.NIFEscola)
    'variaveis para o progressbar
    Private _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' _DataDoc through _CAE, plus the _Ref fields, are copied from the controls by callprogressbar
    ''' so that Executar reads fields rather than controls.
    ''' </summary>
    Private _DataDoc As Date
    Private _SerieDoc As String = ""
    Private _Observacoes As String = ""
    Private _CAE As String = ""
    ''' <summary>
    ''' Set in callprogressbar and used for CriaDocumento and the agenda saves. _Utilizador, set in
    ''' PopulateForm, is used only for SaveDocumento.
    ''' </summary>
    Private Utilizador As String
    ''' <summary>
    ''' Set by CriarDocumento just before the progress run. Executar stops with an error message if
    ''' it is Nothing.
    ''' </summary>
    Private DCliente As Domain.DadosCliente = New Domain.DadosCliente
    ''' <summary>
    ''' Set by CriarDocumento. Executar builds its own local list with the same name and reads that
    ''' one instead.
    ''' </summary>
    Private LinhasDocumento As List(Of Domain.LinhasDocumento) = New List(Of Domain.LinhasDocumento)

    ''' <summary>
    ''' Order matters here: DcClientesServico must be loaded before PreencheComboClientes, which
    ''' uses it for blank names, and the note type must be bound before PreencheComboSerie, which
    ''' reads the selected type. If Agenda or Aluno is Nothing the method returns early and every
    ''' combo stays empty.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico,
                            ByVal Agenda As DBASE.Models.Agenda.Agenda,
                            ByVal Aluno As DadosAluno,
                            ByVal DcResponsaveis As Dictionary(Of Integer, Responsavel))


        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        DadosAcesso = Acesso


        Me.Agenda = Agenda
        Me.Aluno = Aluno


        If Me.Agenda Is Nothing Then Exit Sub
        If Me.Aluno Is Nothing Then Exit Sub
        Me.DcResponsaveis = DcResponsaveis
        Dim clientsService = New WsFaturacaoClientes(DadosAcesso)
        Dim received As String = ""
        DcClientesServico = New Dictionary(Of String, String)
        Dim ListaClientes = clientsService.GetListaClientes(received)
        ' A message from the service is only shown as a warning; whatever list came back is still
        ' read.
        If Not String.IsNullOrEmpty(received) Then MyMsg.W(received)
        For Each cli In ListaClientes
            ' The indexer is used instead of Add, so a duplicate NIF keeps the last name instead
            ' of throwing.
            DcClientesServico(cli.Nif) = cli.Nome
        Next

        AlteraNomesControlos()
        PreencheComboClientes()
        PreencheComboTipoNotas()
        PreencheComboSerie()
        PreencheComboCAE()
        ' Set here directly because CmbClientes_SelectedValueChanged ignores changes made while
        ' the combo is not focused.
        txtNif.Text = CmbClientes.SelectedValue

        Preenche()

        Dim AcessoDadosArtigos = New ArtigosServicos(CnnIdent)
        ApiAgenda = New DBASE.Services.Agendas.AgendaService
        DcProdutos = AcessoDadosArtigos.GetDcArtigos(False)

        _Utilizador = Utils.DaNomeUtilizador()

        dirtyWarning.SetWarningsToEnableTo(True)

        ' Shows the reason-for-issue panel for the schools and user type tested here. Only the
        ' IsNIF_Calbetix case makes the field mandatory in BtCriarDoc_Click.
        If (ApplicationHelper.IsNIF_Calbetix(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIFEvretix(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) OrElse SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIF_Zalrerio(SessionHelper.NIFEscola)) OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            pnlMotivoEstorno.Visible = True
        End If

        ' Shows the original-document reference fields. Their text is copied into
        ' Documento.RefTipoDocOrig, RefSerieDocOrig and RefDocOrig.
        If (SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFEvretix(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIF_Zalrerio(SessionHelper.NIFEscola)) OrElse FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            grpRefDocumento.Visible = True
        End If

        TrataVisibilidadeBotaoAdicionarProduto()

    End Sub

    Private Sub AlteraNomesControlos()
        lblCli.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Adds credit-note types first and debit-note types after them, using each type's code as the
    ''' value and its description as the text.
    ''' </summary>
    Private Sub PreencheComboTipoNotas()
        Dim dtTipoNotas As New DataTable

        dtTipoNotas.Columns.Add("ID", GetType(String))
        dtTipoNotas.Columns.Add("Descricao", GetType(String))

        dtTipoNotas.AcceptChanges()

        For Each Doc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = Faturacao.ExternalServices.TipoDoc.NotaCredito)
            dtTipoNotas.Rows.Add(Doc.CodTipoDoc, Doc.Descr)
        Next

        For Each Doc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = Faturacao.ExternalServices.TipoDoc.NotaDebito)
            dtTipoNotas.Rows.Add(Doc.CodTipoDoc, Doc.Descr)
        Next

        cmbTipoDocumento.DisplayMember = "Descricao"
        cmbTipoDocumento.ValueMember = "ID"
        cmbTipoDocumento.DataSource = dtTipoNotas

    End Sub

    ''' <summary>
    ''' Rebuilds DcClientes and binds it. A blank name falls back to the service name, and to an
    ''' empty string if the service has none.
    ''' </summary>
    Private Sub PreencheComboClientes()
        Dim dtClientes As New DataTable

        dtClientes.Columns.Add("ID", GetType(String))
        dtClientes.Columns.Add("Descricao", GetType(String))
        dtClientes.AcceptChanges()
        Dim descr As String
        CarregaClientes()
        For Each key In DcClientes.Keys
            descr = DcClientes(key)
            If descr = "" Then
                descr = Dictionaries.[Try](DcClientesServico, key, "")
            End If
            dtClientes.Rows.Add(key, descr)
        Next

        CmbClientes.DataSource = dtClientes
        CmbClientes.DisplayMember = "Descricao"
        CmbClientes.ValueMember = "ID"
    End Sub


    ''' <summary>
    ''' Lists only the series whose TipoDoc equals the selected note-type code, then tries to select
    ''' the default series for that code.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim serviceAcesso As AcessoAoServico = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())

        Dim listaSeries = serviceAcesso.GetListaSeries()
        Dim codTipoDoc As String = CStr(cmbTipoDocumento.SelectedValue)
        Dim listaSeriesPorDoc = listaSeries.FindAll(Function(x) x.TipoDoc = codTipoDoc)

        Dim dtSeries As New DataTable

        dtSeries.Columns.Add("ID", GetType(String))
        dtSeries.Columns.Add("Descricao", GetType(String))
        dtSeries.AcceptChanges()

        Dim Ano = Date.Today.Year.ToString

        For Each Serie In listaSeriesPorDoc
            dtSeries.Rows.Add(Serie.Serie, Serie.Serie & " - " & Serie.DescricaoSerie)
        Next

        dtSeries.AcceptChanges()

        cmbSerie.DataSource = dtSeries
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        Dim FS As FaturacaoService = New FaturacaoService
        ' Replaces the form-wide DadosAcesso with access record 1 before asking for the default
        ' series.
        DadosAcesso = serviceAcesso.Get(1)
        Dim SeriePorDefeito As String = FS.GetSeriePorDefeito(DadosAcesso, codTipoDoc)

        cmbSerie.SelectedValue = SeriePorDefeito

        ' Checks the series without a popup and only shows or hides the warning panel.
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)

    End Sub

    ''' <summary>
    ''' Clients are merged in this order: names from this agenda's documents, then the student, then
    ''' the responsible persons. Because of the ContainsKey checks, the first name seen for a key is
    ''' the one kept.
    ''' </summary>
    Private Sub CarregaClientes()
        DcClientes = New Dictionary(Of String, String)
        Dim ServiceDocs = New DBASE.Services.Documentos.DocumentosGeralService
        Dim AceitaNullNIF_CodCliente = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)
        ' The flag for schools that use the process number as the client code is passed straight
        ' to the query.
        Dim DcClientesAgenda = ServiceDocs.GetDcNIFNomesEmDocumentos(Agenda.ID, AceitaNullNIF_CodCliente)

        For Each Key In DcClientesAgenda.Keys
            Dim nome As String = DcClientesAgenda.Item(Key)
            If Not DcClientes.ContainsKey(Key) Then
                If String.IsNullOrEmpty(nome) Then
                    nome = Dictionaries.[Try](DcClientesServico, Key, "")
                End If
                DcClientes.Add(key:=Key, value:=nome)
            End If
        Next


        Dim ServiceAlunos = New AlunosService
        ' The student is read again by the agenda's IdAluno; this local variable hides the Aluno
        ' field.
        Dim Aluno = ServiceAlunos.GetAluno(Agenda.IdAluno, SessionHelper.NIFEscola)

        If Aluno Is Nothing = False Then

            If Not DcClientes.ContainsKey(Aluno.Nif) Then
                DcClientes.Add(key:=Aluno.Nif, value:=Aluno.Nome)
            End If
        End If

        For Each Resp In DcResponsaveis
            If Not DcClientes.ContainsKey(Resp.Value.Nif) Then
                DcClientes.Add(key:=Resp.Value.Nif, value:=Resp.Value.NomeResponsavel)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Any message returned in received is ignored; only the list itself matters.
    ''' </summary>
    Private Sub PreencheComboCAE()
        Dim clientsService = New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim received As String = ""

        _LstCAE = clientsService.GetCAE(received)

        If _LstCAE Is Nothing Then _LstCAE = New List(Of String)
        If _LstCAE.Count = 0 Then
            cmbCAE.Visible = False
            lblCae.Visible = False
            Return
        End If

        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        cmbCAE.Visible = True
        lblCae.Visible = True

        For Each cae In _LstCAE
            dt.Rows.Add(cae, cae)
        Next

        dt.AcceptChanges()

        cmbCAE.DataSource = dt
        cmbCAE.DisplayMember = "Descricao"
        cmbCAE.ValueMember = "ID"

        cmbCAE.SelectedItem = Nothing
        If _LstCAE.Count > 0 Then
            cmbCAE.SelectedValue = _LstCAE(0)
        End If

    End Sub

    ''' <summary>
    ''' Redraws the whole grid from LinhasAg and then LinhasComentarios. Each row's Tag holds its
    ''' source object, which is how the click handler tells product rows from comment rows.
    ''' </summary>
    Public Sub Preenche()

        dgImgEditar.Image = StylerInit.ImgEditCellDG
        dgImgApagar.Image = StylerInit.ImgDeleteCellDG

        DGLinhasDoc.Rows.Clear()

        For Each L In LinhasAg
            ' The value uses the "0.00" format in the current culture, followed by the currency,
            ' so 12.5 shows as 12.50 and then the school's currency.
            Dim N = DGLinhasDoc.Rows.Add(L.NomeProd, L.Descricao, L.Iva, L.Valor.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
            DGLinhasDoc.Rows(N).Tag = L

            DGLinhasDoc.Rows(N).Cells(dgTDescricao.Index).ToolTipText = L.Descricao
            DGLinhasDoc.Rows(N).Cells(dgtProduto.Index).ToolTipText = L.NomeProd
            DGLinhasDoc.Rows(N).Cells(dgImgEditar.Index).ToolTipText = "Editar linha"
            DGLinhasDoc.Rows(N).Cells(dgImgApagar.Index).ToolTipText = "Remover linha"

        Next

        For Each Linha In LinhasComentarios
            Dim N = DGLinhasDoc.Rows.Add("", Linha.Descricao, "", "")
            DGLinhasDoc.Rows(N).Tag = Linha

            DGLinhasDoc.Rows(N).Cells(dgTDescricao.Index).ToolTipText = Linha.Descricao
            DGLinhasDoc.Rows(N).Cells(dgImgEditar.Index).ToolTipText = "Editar linha"
            DGLinhasDoc.Rows(N).Cells(dgImgApagar.Index).ToolTipText = "Remover linha"

        Next

        ' Only product lines count toward the total: lines of 10.5 and 4.5 give 15.00.
        TxtTotal.Text = LinhasAg.Sum(Function(x) x.Valor).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)


    End Sub

    Private Sub BtCopiaLinhas_Click(sender As Object, e As EventArgs) Handles BtCopiaLinhas.Click

        Dim CodCli As String = Nothing
        Dim FrmLinhas As New JEscolherLinhas
        ' Under SIGE the selected client code is passed to the chooser before it is populated.
        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then
            CodCli = CmbClientes.SelectedValue
            FrmLinhas.CodCli = CodCli
        End If
        FrmLinhas.PopulateForm(Agenda)
        ' The handler is attached to a new chooser each time, so it fires once for each dialog.
        AddHandler FrmLinhas.Seleccionu, AddressOf InserirLinhas
        FrmLinhas.ShowDialog()

    End Sub

    ''' <summary>
    ''' Replaces the product lines with the chosen ones instead of merging them. Comment lines are
    ''' appended, except under SIGE, where both the existing list and the incoming list are cleared
    ''' so that no comments remain.
    ''' </summary>
    Private Sub InserirLinhas(ByVal Linhas As List(Of DBASE.Models.Agenda.LinhaAgenda), ByVal linhasComent As List(Of Domain.LinhasDocumento))
        LinhasAg = Linhas

        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then
            LinhasComentarios.Clear()
            linhasComent.Clear()
        End If
        LinhasComentarios.AddRange(linhasComent)
        Preenche()
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        ' Opens the menu anchored to the button at an offset of (10, 25).
        ContextMenuStrip1.Show(btAdicionar, New Point(10, 25))
    End Sub

    Private Sub InseriuLinha(ByVal Linha As DBASE.Models.Agenda.LinhaAgenda)
        LinhasAg.Add(Linha)
        Preenche()
        dirtyWarning.IsInEditMode = True
    End Sub

    ''' <summary>
    ''' Handles only the edit and delete image columns. The row is taken from CurrentRow and its Tag
    ''' decides which kind of line is affected.
    ''' </summary>
    Private Sub DGLinhasDoc_CellContentClick(sender As Object,
                                             e As DataGridViewCellEventArgs) Handles DGLinhasDoc.CellContentClick

        Dim DG As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 0 Then Exit Sub

        If TypeOf DG.Columns(e.ColumnIndex) Is DataGridViewImageColumn Then

            If e.RowIndex >= 0 Then
                Dim Linha As DataGridViewRow = DGLinhasDoc.CurrentRow
                Dim LinhaAgenda As DBASE.Models.Agenda.LinhaAgenda = TryCast(Linha.Tag, DBASE.Models.Agenda.LinhaAgenda)
                Dim LinhaDocComent = TryCast(Linha.Tag, Domain.LinhasDocumento)
                ' Rows whose Tag is neither kind of line are ignored.
                If LinhaAgenda Is Nothing And LinhaDocComent Is Nothing Then Return

                If e.ColumnIndex = dgImgEditar.Index Then
                    If LinhaAgenda IsNot Nothing Then
                        Dim FormLinha As New JEditarLinhaDocumento

                        FormLinha.PopulateForm(LinhaAgenda)

                        AddHandler FormLinha.GravouDados, AddressOf AtualizouLinha
                        ' For a line copied from an existing document (IDdoc set), the product,
                        ' VAT and description are locked, so only the other fields can be edited.
                        If Not String.IsNullOrEmpty(LinhaAgenda.IDdoc) Then
                            FormLinha.CmbProdutos.Enabled = False
                            FormLinha.CmbIVA.Enabled = False
                            FormLinha.TxtDescricao.Enabled = False
                        End If
                        FormLinha.ShowDialog()
                    End If


                    If LinhaDocComent IsNot Nothing Then
                        Dim FormLinha As New JEditarLinhaDocumentoComentario

                        FormLinha.PopulateForm(LinhaDocComent)

                        AddHandler FormLinha.GravouDados, AddressOf AtualizouLinhaComent

                        FormLinha.ShowDialog()
                    End If
                End If

                If e.ColumnIndex = dgImgApagar.Index Then
                    If LinhaAgenda IsNot Nothing Then
                        RemoveLinha(LinhaAgenda)
                    End If
                    If LinhaDocComent IsNot Nothing Then
                        ' Comment rows are removed from the grid directly, without a full redraw,
                        ' and only if they were found in the list.
                        If LinhasComentarios.Remove(LinhaDocComent) Then
                            DGLinhasDoc.Rows.Remove(Linha)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A line copied from a document is removed together with every line that has the same IDdoc.
    ''' For example, deleting one of three lines copied from document D1 removes all three. A manual
    ''' line, which has no IDdoc, is removed alone.
    ''' </summary>
    Private Sub RemoveLinha(ByVal Linha As DBASE.Models.Agenda.LinhaAgenda)
        If String.IsNullOrEmpty(Linha.IDdoc) Then
            LinhasAg.Remove(Linha)
        Else
            LinhasAg.RemoveAll(Function(x) x.IDdoc = Linha.IDdoc)
        End If
        Preenche()
    End Sub

    ''' <summary>
    ''' The edit form changes the same object in place, so redrawing the grid is enough.
    ''' </summary>
    Private Sub AtualizouLinha(ByVal Linha As DBASE.Models.Agenda.LinhaAgenda)
        Preenche()
    End Sub

    Private Sub AtualizouLinhaComent(ByVal Linha As Domain.LinhasDocumento)
        Preenche()
    End Sub

    ''' <summary>
    ''' Checks run in order, and each failure warns and returns: note type, clients, lines, selected
    ''' client, NIF, series, series validity and issue reason. Confirming then calls CriarDocumento.
    ''' </summary>
    Private Sub BtCriarDoc_Click(sender As Object, e As EventArgs) Handles BtCriarDoc.Click

        Dim codTipoDoc As String = CStr(cmbTipoDocumento.SelectedValue)

        Dim tipo = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
        If tipo Is Nothing Then Exit Sub

        ' Only inserted into the invalid-client message: "N" normally, empty when the school uses
        ' process numbers as client codes.
        Dim ChaveDenominadorNumerador As String = "N"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            ChaveDenominadorNumerador = ""
        End If

        If DcClientes.Count = 0 Then
            MyMsg.W("Indique o cliente")
            Return
        End If
        If LinhasAg.Count = 0 Then
            MyMsg.W("Não existem linhas para criar o documento")
            Return
        End If

        If CmbClientes.SelectedItem Is Nothing Then
            MyMsg.W("Indique o cliente")
            Return
        End If

        Dim idCli = CStr(CmbClientes.SelectedValue)
        ' Returns Nothing when the selected key is not in DcClientes.
        Dim cliente = Dictionaries.[Try](DcClientes, idCli, Nothing)
        If cliente Is Nothing Then
            MyMsg.W("Cliente " + ChaveDenominadorNumerador + " " + idCli + " Inválido ou inexistente")
            Return
        End If

        ' A responsible person with a non-empty Country other than the home code (PT, or PRT under
        ' SAGE) and a non-blank NIF is exempt from ValidaNIF. For example, a client whose Country
        ' is ES skips the Portuguese NIF check.
        Dim ListaNifsPermitidos As HashSet(Of String) = New HashSet(Of String)
        Dim CodPaisNIF As String = "PT"
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            CodPaisNIF = "PRT"
        End If

        For Each Resp In DcResponsaveis
            If Resp.Value.Country <> "" AndAlso Resp.Value.Country <> CodPaisNIF AndAlso Resp.Value.Nif <> "" Then
                ListaNifsPermitidos.Add(Resp.Value.Nif)
            End If
        Next
        If ListaNifsPermitidos.Contains(idCli) = False Then
            If Utils.ValidaNIF(idCli) = False Then
                MyMsg.W("O cliente " + cliente + ", NIF " + idCli + ", tem o NIF inválido")
                Return
            End If
        End If

        If cmbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série")
            Return
        End If

        ' Called with True here, so the specific series error also appears as a popup.
        If SeriesValidas(True) = False Then
            pnlSeriesInvalidas.Visible = True
            Return
        End If


        ' The motive is required only under IsNIF_Calbetix, though the panel is shown for more
        ' schools.
        If (ApplicationHelper.IsNIF_Calbetix(SessionHelper.NIFEscola) AndAlso txtMotivoEmissao.Text = "") Then
            MyMsg.W("Indique o motivo de emissão")
            Return
        End If

        Dim MsgDescr As String = "Deseja criar Nota de Crédito?"
        If tipo.TipoIdent = Faturacao.ExternalServices.TipoDoc.NotaDebito Then
            MsgDescr = "Deseja criar Nota de Débito?"
        End If

        ' A CAE mismatch is added above the confirmation question; it does not stop the user from
        ' confirming.
        Dim MsgCAE As String = GetMensagemErro_CAE()
        If MsgCAE <> "" Then MsgDescr = MsgCAE & vbCrLf & MsgDescr

        MyMsg.YN(MsgDescr, AddressOf CriarDocumento)
    End Sub
    ''' <summary>
    ''' Runs on the form before the background work starts, copying every control value that
    ''' Executar needs.
    ''' </summary>
    Private Sub callprogressbar()

        _DataDoc = DpDataDoc.Value
        ' A document dated today gets the current time; any other date keeps the time the picker
        ' holds.
        If _DataDoc = Date.Today Then
            _DataDoc = DateTime.Now
        End If
        _SerieDoc = cmbSerie.SelectedValue
        _Observacoes = txtObs.Text
        Utilizador = Utils.DaNomeUtilizador()
        _CAE = If(cmbCAE.SelectedItem IsNot Nothing, CStr(cmbCAE.SelectedValue), "")
        _MotivoEmissao = txtMotivoEmissao.Text
        _RefTipoDocOrig = txtRefTipoDoc.Text
        _RefSerieDocOrig = txtRefSerie.Text
        _RefNumDocOrig = txtRefNumero.Text

        Dim codTipoDoc As String = CStr(cmbTipoDocumento.SelectedValue)

        Dim tipo = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
        If tipo Is Nothing Then Exit Sub

        Dim pbar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        ' Run takes the work and the completion callback; ShowDialog keeps the dialog open while
        ' Executar reports its steps.
        pbar.Run(Sub() Executar(codTipoDoc, tipo.TipoIdent, pbar), Sub() ConcluiuTarefa())
        pbar.ShowDialog()

    End Sub

    ''' <summary>
    ''' Returns a warning text, or an empty string, by comparing the CAE of the source documents of
    ''' the copied lines with the selected CAE. For example, if the copied lines come from documents
    ''' with CAEs A and B, the message lists "A,B". If they all come from A and B is selected, it
    ''' names A.
    ''' </summary>
    Private Function GetMensagemErro_CAE() As String

        If _LstCAE.Count = 0 Then Return ""

        Dim FS As FaturacaoService = New FaturacaoService

        ' Only lines copied from documents (IDdoc set) are considered; manual lines have no source
        ' CAE.
        Dim ListaDocsVenda = LinhasAg.FindAll(Function(x) String.IsNullOrEmpty(x.IDdoc) = False)
        Dim ListaIdDocs As List(Of String) = ListaDocsVenda.Select(Function(x) x.IDdoc).Distinct().ToList()
        If ListaIdDocs.Count = 0 Then Return ""

        Dim Filtro As Domain.DadosFiltro = New Domain.DadosFiltro(ListaIdDocs)
        Dim DicoDocs = FS.GetDicIdDocDocumentosHistorico(ApplicationHelper.GetCnnStrIdent(), Filtro)
        Dim LstCaes = DicoDocs.Values.Where(Function(x) String.IsNullOrEmpty(x.CAE) = False).Select(Function(x) x.CAE).Distinct.ToList()

        If LstCaes.Count = 0 Then Return ""

        If cmbCAE.SelectedItem Is Nothing Then
            ' No CAE selected while the source documents carry one produces this notice instead of
            ' a mismatch message.
            Return "Não indicou o CAE pretendido. Se optar por emitir o documento será criado com o CAE principal."
        End If

        If LstCaes.Count > 1 Then Return String.Format("Existem CAEs ({0}) diferentes nos documentos copiados para o CAE que pretende aplicar.", String.Join(",", LstCaes))

        Dim CaeSelecionado As String = CStr(cmbCAE.SelectedValue)

        If LstCaes(0) <> CaeSelecionado Then Return String.Format("O CAE {0} do documento copiado é diferente do CAE que pretende aplicar.", LstCaes(0))

        Return ""
    End Function

    ''' <summary>
    ''' Progress runs from 0 to 6. Every exit path, including the early returns and the Finally
    ''' block, reports 6 so that the dialog completes.
    ''' </summary>
    Private Sub Executar(codTipoDoc As String, tipoIdent As Faturacao.ExternalServices.TipoDoc, ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        Dim totalSteps As Integer = 6
        pbar.SetMinMaxProgressBar(0, totalSteps)
        pbar.ReportProgress(0)

        If DCliente Is Nothing Then
            _ErroBarraProgresso = "O Cliente não está definido"
            pbar.ReportProgress(totalSteps)
            Return
        End If
        Dim DocGuid = Guid.NewGuid.ToString
        Dim ServiceDocsVenda As New DBASE.Services.Documentos.DocumentosVendaService
        Try
            ' The flag stays set while the document is being generated and is cleared in Finally.
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            ' Agenda lines are read fresh from the database, so RefLinhaAgenda points to those
            ' copies, which are later saved with the note references.
            Dim Linhas = ApiAgenda.GetLinhasAgendas(Agenda.ID)
            Dim LinhasDocumento As New List(Of Domain.LinhasDocumento)

            pbar.ReportProgress(1) 'step1

            Dim Produto As Artigos
            For Each LinhaAgenda In LinhasAg
                ' A single missing product stops the whole document and records a failed result
                ' instead of a partial document.
                Produto = Dictionaries.[Try](DcProdutos, LinhaAgenda.IdProduto, Nothing)
                If Produto Is Nothing Then
                    ListaResultados.Add(New ResultadosFaturacao("", "", False, "O Produto Id " & LinhaAgenda.IdProduto & " não existe.", DCliente.Nome, DCliente.Nif, "", "", "", 0, "", DCliente.Nif, "", False))
                    pbar.ReportProgress(totalSteps)
                    Exit Sub
                End If

                Dim Referencia As String = LinhaAgenda.Referencia
                If String.IsNullOrEmpty(Referencia) Then Referencia = Produto.Referencia
                Dim LinhaDocumento = LinhaAgenda.ConvertLinhaDocumento(Referencia, _usaQtVariavel)
                ' Matched by IdLinha and IDdoc. A line with no match keeps RefLinhaAgenda Nothing
                ' and is skipped when the agenda lines are stamped.
                Dim Linha = Linhas.Find(Function(x) x.IdLinha = LinhaAgenda.IdLinha And x.IDdoc = LinhaAgenda.IDdoc)
                LinhaDocumento.RefLinhaAgenda = Linha
                LinhaDocumento.IDDoc = LinhaAgenda.IDdoc
                LinhasDocumento.Add(LinhaDocumento)
            Next
            ' Comment lines are added after all product lines.
            For Each Linha In LinhasComentarios
                LinhasDocumento.Add(Linha)
            Next

            pbar.ReportProgress(2) 'step2

            Dim Documento = New Domain.Documento(DCliente, LinhasDocumento)
            Documento.TipoDocumento = codTipoDoc
            Documento.DataDoc = _DataDoc
            Documento.DocGuid = DocGuid
            Documento.Serie = _SerieDoc
            Documento.Obs = _Observacoes
            Documento.CAE = _CAE
            Documento.AnoEconomico = Agenda.AnoLetivo.ToString
            Documento.DescMotivoEs = _MotivoEmissao
            Documento.RefTipoDocOrig = _RefTipoDocOrig
            Documento.RefSerieDocOrig = _RefSerieDocOrig
            Documento.RefDocOrig = _RefNumDocOrig

            Dim clientsService = New WsFaturacaoDocumentosV2(DadosAcesso)
            Dim Resposta = clientsService.CriaDocumento(Documento, CnnIdent, Utilizador)

            pbar.ReportProgress(3) 'step3

            Dim DadosDeRegresso As Domain.Documento = Resposta.Dados
            ' No returned data means the service did not create the document; its message becomes
            ' the failed result.
            If DadosDeRegresso Is Nothing Then
                ListaResultados.Add(New ResultadosFaturacao("", "", False, Resposta.Message, DCliente.Nome, DCliente.Nif, "", "", "", 0, "", DCliente.Nif, "", False))
                pbar.ReportProgress(totalSteps)
                Exit Sub
            End If

            ' Stores a local record of the sale document, linked to this agenda's id and to the
            ' DocGuid sent to the service.
            Dim Doc As New DBASE.Models.Documentos.DocumentoDeVenda(0, DadosDeRegresso.IDdoc, DadosDeRegresso.Cliente.CodEntidade, DCliente.Nome, DCliente.Nif, DadosDeRegresso.TipoDocumento, DadosDeRegresso.TipoDocExterno, DadosDeRegresso.Serie, DadosDeRegresso.Numero, DadosDeRegresso.DataDoc, DadosDeRegresso.DataVencimento, DadosDeRegresso.TotalDocumento, DadosDeRegresso.Anulado, DadosDeRegresso.CAE, DocGuid, DadosDeRegresso.ModoPag, DadosDeRegresso.CondicoesPag, DadosDeRegresso.DataGravacao, DadosDeRegresso.DataAtualizacao, Agenda.ID, Documento.CDU_ANO, Documento.CDU_TURMA, Documento.NotaPagamento)
            ServiceDocsVenda.SaveDocumento(Doc, _Utilizador)

            pbar.ReportProgress(4) 'step4

            Dim LinhasDeAgenda As New List(Of DBASE.Models.Agenda.LinhaAgenda)

            'Preencher dados na Agenda
            For Each LinhaDoc In Documento.LinhasDoc

                If LinhaDoc.RefLinhaAgenda Is Nothing Then
                    Continue For
                End If

                ' The description is type, space, series, slash and number: type NC, series A and
                ' number 15 give "NC A/15".
                Dim Tipo As String = DadosDeRegresso.TipoDocumento
                If tipoIdent = Faturacao.ExternalServices.TipoDoc.NotaCredito Then
                    LinhaDoc.RefLinhaAgenda.IdDocNC = DadosDeRegresso.IDdoc
                    LinhaDoc.RefLinhaAgenda.DescrNC = Tipo & " " + DadosDeRegresso.Serie + "/" + CStr(DadosDeRegresso.Numero)
                ElseIf tipoIdent = Faturacao.ExternalServices.TipoDoc.NotaDebito Then
                    LinhaDoc.RefLinhaAgenda.IdDocND = DadosDeRegresso.IDdoc
                    LinhaDoc.RefLinhaAgenda.DescrND = Tipo & " " + DadosDeRegresso.Serie + "/" + CStr(DadosDeRegresso.Numero)
                End If

                LinhasDeAgenda.Add(LinhaDoc.RefLinhaAgenda)
            Next
            For Each LinhaAg In LinhasDeAgenda
                ApiAgenda.SaveLinhaAgenda(LinhaAg, Utilizador)
            Next


            ' The agenda is saved and the field is replaced with the returned instance.
            Agenda = ApiAgenda.SaveAgenda(Agenda, Utilizador)

            ' A success row is added only after the document, the agenda lines and the agenda have
            ' all been saved. An exception before this point leaves only the error text.
            ListaResultados.Add(New ResultadosFaturacao("", "", True, Resposta.Message, DCliente.Nome, DCliente.Nif, Doc.GetDescricaoDoc, DadosDeRegresso.IDdoc, DadosDeRegresso.TipoDocumento, DadosDeRegresso.Numero, DadosDeRegresso.Serie, DadosDeRegresso.Cliente.CodEntidade, DadosDeRegresso.TipoDocExterno, False))
            pbar.ReportProgress(5) 'step5

        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            ' The message and stack trace are shown by ConcluiuTarefa after the dialog finishes.
            _ErroBarraProgresso = ex.Message.ToString & vbNewLine & vbNewLine & ex.StackTrace.ToString
        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(totalSteps) 'laststep
        End Try
        ApplicationHelper.EstaAGerarDocumentoAgenda = False

    End Sub

    ''' <summary>
    ''' Shows any error first, then the results, adding a placeholder row if there are none. Both
    ''' line lists are then always emptied, whether or not creation succeeded.
    ''' </summary>
    Private Sub ConcluiuTarefa()

        If _ErroBarraProgresso <> "" Then
            Dim PAviso = New JAvisos
            PAviso.PopulateForm(New List(Of String)(New String() {_ErroBarraProgresso}))
            PAviso.ShowDialog()
        End If

        If ListaResultados.Count = 0 Then
            ListaResultados.Add(New ResultadosFaturacao("", "", True, "Não há resultados", "", "", "", "", "", 0, "", "", "", False))
        End If
        PopupResultados.PopulateForm(ListaResultados, DadosAcesso)
        PopupResultados.ShowDialog()
        LinhasAg.Clear()
        LinhasComentarios.Clear()
        Preenche()
    End Sub

    ''' <summary>
    ''' Runs after the user confirms. It builds the client and lines on the form, so that problems
    ''' are reported before the progress dialog opens.
    ''' </summary>
    Private Sub CriarDocumento()
        Dim NIFcliente = CStr(CmbClientes.SelectedValue)
        If String.IsNullOrEmpty(NIFcliente) Then Exit Sub

        Dim clienteDoc As New Domain.DadosCliente
        clienteDoc.Nif = NIFcliente
        clienteDoc.Nome = Dictionaries.[Try](DcClientes, NIFcliente, "")

        ' If the agenda can no longer be saved, the form closes and disposes itself before raising
        ' ErroConcurrencial.
        If ApplicationHelper.VerificaSePodeGravarAgenda(Agenda) = False Then
            Me.Close()
            Me.Dispose()
            RaiseEvent ErroConcurrencial()
            Exit Sub
        End If


        'Teste para evitar documentos sem cliente, em teste por erros de comunicacao com o Phc
        Dim mensagemclass As String = ""
        ' Stops before any work starts if the connection test fails, showing the message it
        ' returned.
        Dim Sucesso As Boolean = Utils.TestarLigacao(mensagemclass)
        If Sucesso = False Then
            MyMsg.W(mensagemclass)
            Exit Sub
        End If

        Dim _LinhasDocumento As List(Of Domain.LinhasDocumento) = New List(Of Domain.LinhasDocumento)

        Dim Produto As Artigos
        ' Applies the same product check as Executar, but warns on the form.
        For Each LinhaAgenda In LinhasAg
            Produto = Dictionaries.[Try](DcProdutos, LinhaAgenda.IdProduto, Nothing)
            If Produto Is Nothing Then
                MyMsg.W("O Produto Id " & LinhaAgenda.IdProduto & " não existe.")
                Exit Sub
            End If

            Dim Referencia As String = LinhaAgenda.Referencia
            If String.IsNullOrEmpty(Referencia) Then Referencia = Produto.Referencia
            Dim LinhaDocumento = LinhaAgenda.ConvertLinhaDocumento(Referencia, _usaQtVariavel)

            LinhaDocumento.IDDoc = LinhaAgenda.IDdoc
            _LinhasDocumento.Add(LinhaDocumento)
        Next
        For Each LinhaC In LinhasComentarios
            _LinhasDocumento.Add(LinhaC)

        Next


        DCliente = clienteDoc
        LinhasDocumento = _LinhasDocumento

        ' A new list for each run, so results from an earlier run are not shown again.
        ListaResultados = New List(Of ResultadosFaturacao)
        callprogressbar()

    End Sub

    ''' <summary>
    ''' Edits to the grid mark the form as changed, and BtCriarDoc is the control that carries the
    ''' warning.
    ''' </summary>
    Private Sub JNotasCredito_Load(sender As Object, e As EventArgs) Handles Me.Load

        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {DGLinhasDoc})
        dirtyWarning.SetWarningControl(BtCriarDoc)

        ContextMenuStrip1 = New ContextMenuStrip
        ToolStripMenuItemProd = New ToolStripMenuItem
        ToolStripMenuItemComent = New ToolStripMenuItem


        ContextMenuStrip1 = New ContextMenuStrip

        ToolStripMenuItemProd = New ToolStripMenuItem
        ToolStripMenuItemProd.Text = "Produto"
        ' The product item is disabled for Mocambique schools and the comment item under SIGE.
        ToolStripMenuItemProd.Enabled = (Not ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola))

        ToolStripMenuItemComent = New ToolStripMenuItem
        ToolStripMenuItemComent.Text = "Comentário"
        ToolStripMenuItemComent.Enabled = (Not FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola))

        ContextMenuStrip1.Items.AddRange(New ToolStripItem() {ToolStripMenuItemProd, ToolStripMenuItemComent})
        AddHandler ToolStripMenuItemProd.Click, AddressOf ToolStripMenuItemProd_Click
        AddHandler ToolStripMenuItemComent.Click, AddressOf ToolStripMenuItemComent_Click


    End Sub

    ''' <summary>
    ''' Only changes made by the user (combo focused) update txtNif; changes from binding in code
    ''' are ignored.
    ''' </summary>
    Private Sub CmbClientes_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbClientes.SelectedValueChanged
        If CmbClientes.Focused = False Then
            Exit Sub
        End If

        txtNif.Text = CmbClientes.SelectedValue
    End Sub

    ''' <summary>
    ''' Creates an empty agenda line for this agenda with a new GUID. The credit-note and debit-note
    ''' versions differ only in the two Boolean arguments that are swapped between them.
    ''' </summary>
    Private Sub ToolStripMenuItemProd_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim codTipoDoc As String = CStr(cmbTipoDocumento.SelectedValue)
        Dim tipo = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
        If tipo Is Nothing Then
            Exit Sub
        End If

        Dim FormLinha As New JEditarLinhaDocumento

        Dim Linha As DBASE.Models.Agenda.LinhaAgenda
        If tipo.TipoIdent = Faturacao.ExternalServices.TipoDoc.NotaCredito Then
            Linha = New DBASE.Models.Agenda.LinhaAgenda(0, Agenda.ID, 0, 0, "", "", "", 0, Date.Today, 0.0, 0, Date.Today, 0.0, "", 0.0, 1.0, True, 0.0, "", New Date(1900, 1, 1), False, "", "", 0.0, False, "", "", "", System.Guid.NewGuid().ToString, "", "", 0.0, False)
        Else
            Linha = New DBASE.Models.Agenda.LinhaAgenda(0, Agenda.ID, 0, 0, "", "", "", 0, Date.Today, 0.0, 0, Date.Today, 0.0, "", 0.0, 1.0, False, 0.0, "", New Date(1900, 1, 1), True, "", "", 0.0, False, "", "", "", System.Guid.NewGuid().ToString, "", "", 0.0, False)
        End If

        FormLinha.PopulateForm(Linha)
        ' The line reaches LinhasAg only if the edit form raises GravouDados.
        AddHandler FormLinha.GravouDados, AddressOf InseriuLinha
        FormLinha.ShowDialog()

    End Sub

    Private Sub ToolStripMenuItemComent_Click(ByVal sender As System.Object, ByVal e As EventArgs)

        ' An empty LinhasDocumento is edited and added only when the form raises GravouDados.
        Dim FormLinha As New JEditarLinhaDocumentoComentario
        FormLinha.PopulateForm(New Domain.LinhasDocumento)
        AddHandler FormLinha.GravouDados, AddressOf InseriuLinhaComent
        FormLinha.ShowDialog()
    End Sub

    Private Sub InseriuLinhaComent(ByVal Linha As Domain.LinhasDocumento)
        LinhasComentarios.Add(Linha)
        Preenche()
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub btConfigurarSeries_Click(sender As Object, e As EventArgs) Handles btConfigurarSeries.Click
        Dim FormConfigTipoDocs As New JConfigurarTipoDocs
        AddHandler FormConfigTipoDocs.ConfigurouSeries, AddressOf ConfigurouSeries
        FormConfigTipoDocs.PopulateForm()
        FormConfigTipoDocs.ShowDialog()
    End Sub

    ''' <summary>
    ''' After the series are configured, the series combo is reloaded, which also checks the
    ''' selection again.
    ''' </summary>
    Private Sub ConfigurouSeries()
        PreencheComboSerie()
    End Sub

    Private Sub cmbSerie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSerie.SelectedValueChanged
        If cmbSerie.Focused = False Then
            Exit Sub
        End If

        ' Focus guard: the check runs only for user changes and only toggles the warning panel.
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub


    ''' <summary>
    ''' Reads the access data and series again on every call. The checks run in order: at least one
    ''' document type and one series exist, the series exists for the type, the date falls within
    ''' its range, and a communication code is present when required. Each failure writes
    ''' lbErrosSeries, optionally shows a popup, and returns False.
    ''' </summary>
    Private Function SeriesValidas(ByVal MostrarErro As Boolean) As Boolean
        Dim serviceAcesso As AcessoAoServico = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim acessoAtual = serviceAcesso.Get(1)
        Dim listaSeries = serviceAcesso.GetListaSeries()
        Dim ListaTipoDocs = acessoAtual.TipoDocs
        ' Used only in the "no series" message.
        Dim Ano As Integer = DpDataDoc.Value.Year

        Dim msg As String = ""

        If ListaTipoDocs.Count = 0 Or listaSeries.Count = 0 Then
            msg = "Não existem séries definidas para o ano " & Ano
            lbErrosSeries.Text = msg
            Return False
        End If

        Dim CodTipoDoc As String = CStr(cmbTipoDocumento.SelectedValue)


        ' Stays Nenhum if the selected code is not configured, and is passed that way to
        ' ComunicaSerie.
        Dim TipoIdentTipDoc As TipoDoc = TipoDoc.Nenhum
        Dim cfgTipoDoc = acessoAtual.TipoDocs.FirstOrDefault(Function(x) x.CodTipoDoc = CodTipoDoc)
        If (cfgTipoDoc IsNot Nothing) Then
            TipoIdentTipDoc = cfgTipoDoc.TipoIdent
        End If

        Dim serie As String = CStr(cmbSerie.SelectedValue)
        ' Matched on both type code and series: series A for a type only configured with series B
        ' fails here.
        Dim serieDocAnoAtual = listaSeries.Find(Function(x) x.TipoDoc = CodTipoDoc And x.Serie = serie)
        If serieDocAnoAtual Is Nothing Then
            msg = "A série '" & serie & "' não é válida para o tipo de documento " & CodTipoDoc
            lbErrosSeries.Text = msg
            If MostrarErro Then MyMsg.W(msg)
            Return False
        End If

        Dim DataDoc As Date = DpDataDoc.Value.Date

        ' The range includes both ends, so a date equal to DataInicial or DataFinal passes.
        If Not (DataDoc >= serieDocAnoAtual.DataInicial And DataDoc <= serieDocAnoAtual.DataFinal) Then
            msg = "A série '" & serie & "' não é válida para o tipo de documento " & CodTipoDoc
            lbErrosSeries.Text = msg
            If MostrarErro Then MyMsg.W(msg)
            Return False
        End If

        ' From the year in this check onward, a series that must be communicated needs a non-empty
        ' CodigoAT.
        If DataDoc.Year >= 2023 AndAlso ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, TipoIdentTipDoc) Then

            If String.IsNullOrEmpty(serieDocAnoAtual.CodigoAT) Then
                msg = "A série '" & serie & "' não está comunicada para o tipo de documento " & CodTipoDoc
                lbErrosSeries.Text = msg
                If MostrarErro Then MyMsg.W(msg)
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' When the user changes the type, the add button and the series list are refreshed, because
    ''' both depend on the type.
    ''' </summary>
    Private Sub cmbTipoDocumento_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDocumento.SelectedValueChanged
        If cmbTipoDocumento.Focused = False Then
            Exit Sub
        End If
        TrataVisibilidadeBotaoAdicionarProduto()
        PreencheComboSerie()
    End Sub
    ''' <summary>
    ''' Under SIGE the add button is hidden for credit-note types. For example, a credit-note code
    ''' hides it and a debit-note code shows it; without SIGE it is always shown.
    ''' </summary>
    Private Sub TrataVisibilidadeBotaoAdicionarProduto()
        Dim TipoDoc As String = cmbTipoDocumento.SelectedValue
        Dim lstCodigosTpDocSemArtigos As List(Of String) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = Faturacao.ExternalServices.TipoDoc.NotaCredito).Select(Function(x) x.CodTipoDoc).ToList
        If lstCodigosTpDocSemArtigos.Contains(TipoDoc) AndAlso FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then
            btAdicionar.Visible = False
        Else
            btAdicionar.Visible = True
        End If
    End Sub

End Class
